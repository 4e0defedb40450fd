<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    Friend WithEvents tlpFoot As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents btnSelect As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnlTitle As System.Windows.Forms.Panel
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents Ani_ProgressRev1 As MiteRio.Ani_ProgressRev
    Friend WithEvents grpJoken1 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken1 As System.Windows.Forms.Panel
    Friend WithEvents grpJoken2 As System.Windows.Forms.GroupBox
    Friend WithEvents pnlJoken2 As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents txtTokskCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents Label12 As System.Windows.Forms.Label
    Friend WithEvents txtJyuNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents pnlSyukkaFl As System.Windows.Forms.Panel
    Friend WithEvents pnlJyuState As System.Windows.Forms.Panel
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents txtJyuYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents txtJyuYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents btnSearch As System.Windows.Forms.Button
    Friend WithEvents pnlSortField As System.Windows.Forms.Panel
    Friend WithEvents pnlSortOrder As System.Windows.Forms.Panel
    Friend WithEvents btnSyousai As System.Windows.Forms.Button
    Friend WithEvents btnAll As System.Windows.Forms.Button
    Friend WithEvents btnNone As System.Windows.Forms.Button
    Friend WithEvents btnDenpyo As System.Windows.Forms.Button
    Friend WithEvents grpKekka As System.Windows.Forms.GroupBox
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Main As FarPoint.Win.Spread.SheetView
    Friend WithEvents pnlJoken2Line_4 As System.Windows.Forms.Panel
    Friend WithEvents pnlJoken2Line_3 As System.Windows.Forms.Panel
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents lblBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_2 As System.Windows.Forms.Panel
    Friend WithEvents lblNounyuRm As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblNounyu_Title As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_1 As System.Windows.Forms.Panel
    Friend WithEvents txtNoukiYmd_To As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtNoukiYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents lblNouki_Title As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_8 As System.Windows.Forms.Panel
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents txtInpmanCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label27 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_7 As System.Windows.Forms.Panel
    Friend WithEvents pnlCheckMk As System.Windows.Forms.Panel
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents txtBikou_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_6 As System.Windows.Forms.Panel
    Friend WithEvents cboHinSyu As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtHinNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents pnlJoken2Line_5 As System.Windows.Forms.Panel
    Friend WithEvents lblKenmei_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtKenmei_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents lblKenmei_Title As System.Windows.Forms.Label
    Friend WithEvents lblHinRm As System.Windows.Forms.Label
    Friend WithEvents txtHinCd As MiteRio.Ctl_GcCdBox
    Friend WithEvents Label18 As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTokskTno_Title As System.Windows.Forms.Label
    Friend WithEvents lblTekiNm_Fukumu As System.Windows.Forms.Label
    Friend WithEvents txtTekiNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents lblTekiNm_Title As System.Windows.Forms.Label
    Friend WithEvents radSyukkaFl_Any As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyukkaFl_All As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSyukkaFl_Mi As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Desc As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenNo As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortField_DenYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCheckMk_Off As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCheckMk_On As MiteRio.Ctl_ColorRadio
    Friend WithEvents radCheckMk_Any As MiteRio.Ctl_ColorRadio
    Friend WithEvents radSortOrder_Asc As MiteRio.Ctl_ColorRadio
    Friend WithEvents chkJyuState_Mit As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkJyuState_Sit As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkJyuState_Jyu As MiteRio.Ctl_ColorCheck
    Friend WithEvents bgwKnsk As System.ComponentModel.BackgroundWorker
    Friend WithEvents bgwKick As System.ComponentModel.BackgroundWorker
    Friend WithEvents pnlLogData As System.Windows.Forms.Panel
    Friend WithEvents radLogData_Declude As MiteRio.Ctl_ColorRadio
    Friend WithEvents radLogData_Include As MiteRio.Ctl_ColorRadio
    Friend WithEvents lblLogData_Title As System.Windows.Forms.Label
    Friend WithEvents txtJDataNo_To As MiteRio.Ctl_GcColorText
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtJDataNo_Fr As MiteRio.Ctl_GcColorText
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents chkJyuState_Nai As MiteRio.Ctl_ColorCheck
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents txtTokskNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents txtLastChgYmd_Fr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents radSortField_ChgYmd As MiteRio.Ctl_ColorRadio
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents txtGotantou_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label26 As System.Windows.Forms.Label
    Friend WithEvents btnJokenInit As System.Windows.Forms.Button
    Friend WithEvents txtDenpyoKin_To As MiteRio.Ctl_GcColorNum
    Friend WithEvents txtDenpyoKin_Fr As MiteRio.Ctl_GcColorNum
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label30 As System.Windows.Forms.Label
    Friend WithEvents txtBusyoNm_Like As MiteRio.Ctl_GcColorText
    Friend WithEvents Label31 As System.Windows.Forms.Label
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkTop100 As MiteRio.Ctl_ColorCheck
End Class
