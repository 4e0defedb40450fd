''' <summary>The main menu (017 frmSysMenu): rights filtering at start and the approval notices.</summary>
<Collection("db")>
Public Class MenuTests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    Private Shared Function FindButton(ByVal PI_Parent As System.Windows.Forms.Control, ByVal PI_Tag As String) As System.Windows.Forms.Control
        For Each ctl As System.Windows.Forms.Control In PI_Parent.Controls
            If TypeOf ctl Is System.Windows.Forms.Button AndAlso CStr(ctl.Tag) = PI_Tag Then Return ctl
            Dim ctlFound As System.Windows.Forms.Control = FindButton(ctl, PI_Tag)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

    'メニューを開くと、C12 に無いプログラムは隠れ、権限の無いもの（担当者別の権限で不可のものも）は使えない
    <Fact>
    Public Sub Load_ShowsOnlyTheProgramsTheStaffMayUse()
        Dim strInpMan As String = FK01.gstrInpMan
        Try
            DbFixture.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, PG_ID, TAN_CD, KYOKA_KBN) VALUES ('0001', 'D16', '', 1), ('0001', 'DL11', '', 1), ('0001', 'DL11', 'ZT01', 0)")
            FK01.gstrInpMan = "ZT01"
            Using frm As New frmSysMenu
                frm.Show()
                System.Windows.Forms.Application.DoEvents()
                Assert.False(FindButton(frm, "D01").Visible)
                Assert.True(FindButton(frm, "D16").Visible AndAlso FindButton(frm, "D16").Enabled)
                Assert.True(FindButton(frm, "DL11").Visible)
                Assert.False(FindButton(frm, "DL11").Enabled)
                Assert.False(FindButton(frm, "DL18").Enabled)
            End Using
        Finally
            FK01.gstrInpMan = strInpMan
            DbFixture.Exec("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND PG_ID IN ('D16', 'DL11')")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE INPMAN = 'ZT01'")
        End Try
    End Sub

    '承認待ちの通知: ログイン担当者を承認者にしている担当者の、承認の途中（保存・承認完了以外）の伝票を数える
    <Fact>
    Public Sub Notice_CountsTheSlipsAwaitingTheLoginApprover()
        Dim strInpMan As String = FK01.gstrInpMan
        Dim enmUri As FKDef.genmSiyoKbn = FK01.gunyURI_APPROVAL_DENPYO
        Dim intKensuu As Integer, blnApprover As Boolean
        Try
            DbFixture.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, URI_END_APPROVER_MAIN) VALUES ('0001', 'ZT01', 'テスト', 'ZT02'), ('0001', 'ZT03', 'テスト', '')")
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, TAN_CD, APPROVAL_FL) VALUES " &
                           "('0001', 90001, 'ZT01', 1), ('0001', 90002, 'ZT01', 2), ('0001', 90003, 'ZT01', 0), ('0001', 90004, 'ZT01', 4), ('0001', 90005, 'ZT03', 1)")
            FK01.gunyURI_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn
            Using frm As New frmSysMenu
                FK01.gstrInpMan = "ZT02"
                frm.textKousin(2, intKensuu, blnApprover)
                Assert.True(blnApprover)
                Assert.Equal(2, intKensuu)
                FK01.gstrInpMan = "ZT09"
                intKensuu = 0
                frm.textKousin(2, intKensuu, blnApprover)
                Assert.False(blnApprover)
                Assert.Equal(0, intKensuu)
            End Using
        Finally
            FK01.gstrInpMan = strInpMan
            FK01.gunyURI_APPROVAL_DENPYO = enmUri
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO BETWEEN 90001 AND 90005")
            DbFixture.Exec("DELETE FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD IN ('ZT01', 'ZT03')")
        End Try
    End Sub

End Class
