Namespace MiteRio
Partial Class FRM_D45_001
    Inherits MiteRio.FRM_COM01_001

    Friend WithEvents lblTelFaxNo_Title As System.Windows.Forms.Label
    Friend WithEvents pnlHdLine_7 As System.Windows.Forms.Panel
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents lblTiku_Title As System.Windows.Forms.Label
    Friend WithEvents lblTikuNm As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents lblTekiyou_Title As System.Windows.Forms.Label
    Friend WithEvents txtTekiCd As Ctl_GcColorText
    Friend WithEvents txtTekiNm1 As Ctl_GcColorText
    Friend WithEvents txtTekiNm2 As Ctl_GcColorText
    Friend WithEvents btnMemo As System.Windows.Forms.Button
    Friend WithEvents pnlSetumei As System.Windows.Forms.Panel
    Friend WithEvents lblSetumei As System.Windows.Forms.Label
    Friend WithEvents grpBd As System.Windows.Forms.GroupBox
    Friend WithEvents pnlBd_Total As System.Windows.Forms.Panel
    Friend WithEvents lblArariRitu As System.Windows.Forms.Label
    Friend WithEvents lblSumKin As System.Windows.Forms.Label
    Friend WithEvents lblSumKin_Title As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka As System.Windows.Forms.Label
    Friend WithEvents lblSumGenka_Title As System.Windows.Forms.Label
    Friend WithEvents bgwKousin As System.ComponentModel.BackgroundWorker
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblMode As System.Windows.Forms.Label
    Friend WithEvents mnuSpd As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ToolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents pnlBd_Spd As System.Windows.Forms.Panel
    Friend WithEvents txtEditorStr_Cd As Ctl_GcColorText
    Friend WithEvents cboEditor_Tani As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Hinsyu As Ctl_GcColorCombo
    Friend WithEvents cboEditor_Denku As Ctl_GcColorCombo
    Friend WithEvents txtEditorYmd As Ctl_GcColorDate
    Friend WithEvents txtEditorNum As Ctl_GcColorNum

End Class
End Namespace
