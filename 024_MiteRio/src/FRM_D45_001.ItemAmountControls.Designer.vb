Namespace MiteRio
Partial Class FRM_D45_001
    Inherits FRM_COM01_001

    Friend WithEvents pnlHdLine_5 As Panel
    Friend WithEvents lblGotantou_Sama As Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantou_Title As Label
    Friend WithEvents chkSokuden_Kyk As Ctl_ColorCheck
    Friend WithEvents pnlSokuden As Panel
    Friend WithEvents lblDenpyoInfo As Label
    Friend WithEvents lblMemo As Label
    Friend WithEvents lblDenpyoSyu As Label
    Friend WithEvents Label4 As Label
    Friend WithEvents txtKikaku As Ctl_GcColorText
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents Label3 As Label
    Friend WithEvents txtHinNm1 As Ctl_GcColorText
    Friend WithEvents txtHinCd As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label1 As Label
    Friend WithEvents txtKikanYmTo As Ctl_GcColorDate
    Friend WithEvents txtKikanYmFrom As Ctl_GcColorDate
    Friend WithEvents txtZei As Ctl_GcColorNum
    Friend WithEvents txtGenZeioff As Ctl_GcColorNum
    Friend WithEvents txtKin As Ctl_GcColorNum
    Friend WithEvents txtGentanka As Ctl_GcColorNum
    Friend WithEvents txtTanka As Ctl_GcColorNum
    Friend WithEvents txtSur As Ctl_GcColorNum
    Friend WithEvents Label12 As Label
    Friend WithEvents lblZeiTitle As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents btnMakeUriYotei As Button
    Friend WithEvents cboKazei As Ctl_GcColorCombo
    Friend WithEvents cboTaniNm As Ctl_GcColorCombo
End Class
End Namespace
