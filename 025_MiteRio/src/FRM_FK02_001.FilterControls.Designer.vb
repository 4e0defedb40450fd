Partial Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnAlphaY As System.Windows.Forms.Button
    Friend WithEvents btnAlphaZ As System.Windows.Forms.Button
    Friend WithEvents btnKanaHenko As System.Windows.Forms.Button
    Friend WithEvents btnNum6 As System.Windows.Forms.Button
    Friend WithEvents btnNum5 As System.Windows.Forms.Button
    Friend WithEvents btnNum7 As System.Windows.Forms.Button
    Friend WithEvents btnNum4 As System.Windows.Forms.Button
    Friend WithEvents btnNum8 As System.Windows.Forms.Button
    Friend WithEvents btnNum3 As System.Windows.Forms.Button
    Friend WithEvents btnNum9 As System.Windows.Forms.Button
    Friend WithEvents btnNum2 As System.Windows.Forms.Button
    Friend WithEvents btnNum1 As System.Windows.Forms.Button
    Friend WithEvents btnNum0 As System.Windows.Forms.Button
    Friend WithEvents cboSortKey As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboSortType As MiteRio.Ctl_GcColorCombo
    Friend WithEvents cboBasyo As MiteRio.Ctl_GcColorCombo
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkKousei_Set As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkKousei_Kansei As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkKousei_Nasi As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblHinBnrNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd4 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd5 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm6 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd6 As MiteRio.Ctl_GcCdBox
    Friend WithEvents lblGaikoku As System.Windows.Forms.Label
    Friend WithEvents pnlGaikoku As System.Windows.Forms.Panel
    Friend WithEvents chkGaikoku_Yes As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkGaikoku_No As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblTitleTuka As System.Windows.Forms.Label
    Friend WithEvents lblTuka As System.Windows.Forms.Label
    Friend WithEvents chkTop100 As MiteRio.Ctl_ColorCheck
    Friend WithEvents lblSyokeihiTitle As System.Windows.Forms.Label
    Friend WithEvents pnlSyokeihi As System.Windows.Forms.Panel
    Friend WithEvents chkSyokeihiOn As MiteRio.Ctl_ColorCheck
    Friend WithEvents chkSyokeihiOff As MiteRio.Ctl_ColorCheck
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Panel1 As System.Windows.Forms.Panel
End Class
