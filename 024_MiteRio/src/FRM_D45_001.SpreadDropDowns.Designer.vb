Imports GrapeCity.Win.Editors

Namespace MiteRio
Partial Class FRM_D45_001
    Inherits FRM_COM01_001

    Friend WithEvents txtEditorStr_Nm As Ctl_GcColorText
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents bgwKick_WithWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents txtMitNo As Ctl_GcColorText
    Friend WithEvents lbMitNo_Title As Label
    Friend WithEvents cboEditor_Syukka As Ctl_GcColorCombo
    Friend WithEvents DropDownButton7 As DropDownButton
    Friend WithEvents DropDownButton9 As DropDownButton
    Friend WithEvents DropDownButton8 As DropDownButton
    Friend WithEvents DropDownButton6 As DropDownButton
    Friend WithEvents DropDownButton5 As DropDownButton
    Friend WithEvents DropDownButton4 As DropDownButton
    Friend WithEvents DropDownButton2 As DropDownButton
    Friend WithEvents DropDownButton3 As DropDownButton
    Friend WithEvents DropDownButton1 As DropDownButton
    Friend WithEvents GcShortcut1 As GcShortcut
    Friend WithEvents cboTaxProcFl As Ctl_GcColorCombo
    Friend WithEvents txtKykYmd As Ctl_GcColorDate
    Friend WithEvents lblHaitYmd As Label
    Friend WithEvents txtFaxNo As Ctl_GcColorText
    Friend WithEvents pnlHdLine_6 As Panel
    Friend WithEvents txtBusyoNm As Ctl_GcColorText
    Friend WithEvents txtBusyoCd As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As DropDownButton
    Friend WithEvents lblBusyo_Title As Label
    Friend WithEvents pnlHdLine_8 As Panel
    Friend WithEvents txtTokskNm2 As Ctl_GcColorText
    Friend WithEvents txtTokskNm1 As Ctl_GcColorText
    Friend WithEvents bgwKick_NoWait As System.ComponentModel.BackgroundWorker
    Friend WithEvents cboEditor_Kazei As Ctl_GcColorCombo
End Class
End Namespace
