''' <summary>M29 担当者登録－承認設定 (005): FRM_M29_003 for one staff member and slip kind, started by MDL_M29_Main.</summary>
<Collection("db")>
Public Class M29Tests

    ''' <summary>
    ''' The DbFixture is taken by constructor injection for the "db" collection and is not kept.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    Private Shared Sub AddStaff()
        ' ZM01's saved order approver is ZM03. ZM02 and ZM03 exist so they can be entered as
        ' approvers in the form.
        DbFixture.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, JYU_END_APPROVER_MAIN) VALUES ('0001', 'ZM01', '山田', 'ZM03'), ('0001', 'ZM02', '佐藤', ''), ('0001', 'ZM03', '鈴木', '')")
    End Sub

    Private Shared Sub RemoveStaff()
        ' LIKE 'ZM%' removes all three staff rows that AddStaff inserts.
        DbFixture.Exec("DELETE FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD LIKE 'ZM%'")
    End Sub

    '受注の承認設定を開くと保存済みの値が入り、OK した承認なし金額と承認者が担当者マスタに書かれる
    <Fact>
    Public Sub Ok_WritesTheSettingsOfTheSlipKind()
        Try
            AddStaff()
            Using closer As New MsgBoxCloser, frm As New FRM_M29_003
                Dim strMsg As String = ""
                Assert.Equal(0, MDL_M29_Main.SetApprovalInfo(frm, "ZM01", "4", strMsg))
                frm.Show()
                Assert.Equal("ZM03", frm.txtEndApproverMain.Text)
                frm.chkNotApprovalFl.Checked = True
                frm.txtNotApprovalKin.Value = 50000D
                frm.txtEndApproverMain.Text = "ZM02"
                MsgBoxCloser.CallPrivate(frm, "btnOk_Click", Nothing, EventArgs.Empty)
                Assert.Equal(System.Windows.Forms.DialogResult.OK, frm.DialogResult)
                Assert.True(frm.m_ApprovalInfo.Henkou)
                ' The database is written by WriteApprovalInfo from m_ApprovalInfo, which is
                ' called here after OK.
                Assert.Equal(0, MDL_M29_Main.WriteApprovalInfo(frm.m_ApprovalInfo, strMsg))
            End Using
            Assert.Equal(50000D, CDec(DbFixture.Scalar("SELECT JYU_NOT_APPROVAL_KIN FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD = 'ZM01'")))
            Assert.Equal("ZM02", CStr(DbFixture.Scalar("SELECT JYU_END_APPROVER_MAIN FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD = 'ZM01'")))
            Assert.Equal(0, CInt(DbFixture.Scalar("SELECT MIT_NOT_APPROVAL_FL FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD = 'ZM01'")))
        Finally
            RemoveStaff()
        End Try
    End Sub

    'OK できないもの: 承認レベル2の承認者なし、承認なしの金額が承認レベル1の金額以上
    <Fact>
    Public Sub Ok_RefusesMissingApproverAndAmountsOutOfOrder()
        Try
            AddStaff()
            Using closer As New MsgBoxCloser, frm As New FRM_M29_003
                ' An empty string is passed for the message argument. The return value of 0 is
                ' still expected.
                Assert.Equal(0, MDL_M29_Main.SetApprovalInfo(frm, "ZM01", "4", ""))
                frm.Show()
                frm.txtEndApproverMain.Text = ""
                ' FncErrCheck returns -255 on a failed check. The last caught text tells which
                ' rule failed.
                Assert.Equal(-255, CInt(MsgBoxCloser.CallPrivate(frm, "FncErrCheck")))
                Assert.Contains("承認レベル2の承認者を入力してください", closer.Texts.Last)

                frm.txtEndApproverMain.Text = "ZM02"
                frm.chkNotApprovalFl.Checked = True
                frm.txtNotApprovalKin.Value = 50000D
                frm.chkFirstApprovalFl.Checked = True
                frm.txtFirstApprovalKin.Value = 50000D
                frm.txtFirstApproverMain.Text = "ZM03"
                ' Both amounts are 50000. An equal amount is refused, so the no-approval amount
                ' must be strictly below the level-1 amount.
                Assert.Equal(-255, CInt(MsgBoxCloser.CallPrivate(frm, "FncErrCheck")))
                Assert.Contains("金額は承認レベル1の金額より少なくしてください", closer.Texts.Last)

                frm.txtNotApprovalKin.Value = 40000D
                ' At 40000 against 50000 every check passes, and FncErrCheck returns 0.
                Assert.Equal(0, CInt(MsgBoxCloser.CallPrivate(frm, "FncErrCheck")))
            End Using
        Finally
            RemoveStaff()
        End Try
    End Sub

End Class
