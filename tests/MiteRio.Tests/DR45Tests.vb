''' <summary>DR45 契約更新履歴照会 (004): a contract's revisions from the logs and the current data.</summary>
<Collection("db")>
Public Class DR45Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    Private Shared Sub InsertContract()
        ' KYK_NO is stored right-aligned with leading spaces to nine characters, while the test
        ' types the bare six digits, so the lookup has to match the two.
        DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, DEN_YMD, KYK_YMD, TOKSK_CD, KIKAN_YM_FROM, KIKAN_YM_TO, KAISU, TANKA, KIN, MEMO) VALUES ('0001', 9011, '   800011', '20260501', '20260501', 'T8011', '202605', '202606', 2, 10000, 20000, 'memo')")
        DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, URI_YMD, YOTEI_KIN) VALUES ('0001', 9011, 1, 1, '20260525', 10000), ('0001', 9011, 2, 2, '20260625', 10000)")
        ' There are two logs. LOG_FL 1 (new) at the first MNT_YMD has one line of 8000, and LOG_FL
        ' 2 (after change) at the second has two lines of 10000. Each DR46 line carries the
        ' MNT_YMD of its own revision.
        DbFixture.Exec("INSERT INTO DR45_KYK_HD_LOG (KAISYA_CD, DATA_NO, MNT_YMD, LOG_FL, KYK_NO, DEN_YMD, TOKSK_CD, KAISU, TANKA, KIN) VALUES " &
                       "('0001', 9011, '2026-05-01 10:00:00', 1, '   800011', '20260501', 'T8011', 1, 8000, 8000), ('0001', 9011, '2026-05-02 11:30:00', 2, '   800011', '20260501', 'T8011', 2, 10000, 20000)")
        DbFixture.Exec("INSERT INTO DR46_KYK_BD_LOG (KAISYA_CD, DATA_NO, MEI_SEQ, MNT_YMD, LINE_NO, URI_YMD, YOTEI_KIN) VALUES " &
                       "('0001', 9011, 1, '2026-05-01 10:00:00', 1, '20260525', 8000), ('0001', 9011, 1, '2026-05-02 11:30:00', 1, '20260525', 10000), ('0001', 9011, 2, '2026-05-02 11:30:00', 2, '20260625', 10000)")
        ' Sales slip 811 points at contract line MEI_SEQ 1 through KYK_DATA_NO and KYK_MEI_SEQ,
        ' which is why only the first grid row shows a slip number.
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, KYK_DATA_NO, KYK_MEI_SEQ) VALUES ('0001', 9811, 811, 9011, 1)")
    End Sub

    Private Shared Sub DeleteContract()
        DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 9011")
        DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO = 9011")
        DbFixture.Exec("DELETE FROM DR45_KYK_HD_LOG WHERE DATA_NO = 9011")
        DbFixture.Exec("DELETE FROM DR46_KYK_BD_LOG WHERE DATA_NO = 9011")
        DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO = 9811")
        ' This clears the operation-log rows under program id DR45, the id the tests put in
        ' FK01.gstrPgID.
        DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'DR45'")
    End Sub

    '契約No を入れると履歴2件と現在が並び、各版の明細はその版の MNT_YMD のログ明細。売上伝票No も出る
    <Fact>
    Public Sub ContractNo_ShowsEachRevisionWithItsOwnLines()
        Try
            InsertContract()
            FK01.gstrPgID = "DR45"
            ' MsgBoxCloser collects the text of any message box raised meanwhile, and the empty
            ' Texts check below shows that none came up.
            Using closer As New MsgBoxCloser, frm As New ContractHistoryForm
                frm.Show()
                frm.ContractNoBox.Text = "800011"
                ' Modified is set so that the Validating handler, which is called directly here,
                ' treats the box as edited.
                frm.ContractNoBox.Modified = True
                MsgBoxCloser.CallPrivate(frm, "txtDenNo_Validating", frm.ContractNoBox, New System.ComponentModel.CancelEventArgs)
                MsgBoxCloser.CallPrivate(frm, "SubModeRirekiDsp")
                ' There are three revisions: the two logs plus the current data, which differs
                ' from the newest log in MEMO, KYK_YMD and the period columns. The display starts
                ' on the current data.
                Assert.Equal("3", frm.lblRirekiCnt.Text)
                Assert.Equal("現在", frm.lblLogFl.Text)
                Assert.Equal(2, frm.spd1_Main.RowCount)
                Assert.Equal("811", frm.spd1_Main.Cells(0, 10).Text)
                Assert.Equal("", frm.spd1_Main.Cells(1, 10).Text)
                Assert.Equal("2026年05月", frm.lblKikanYmFrom.Text)

                ' Moving to the first revision shows the new-entry log with its single line of
                ' 8000, taken from the log lines of that MNT_YMD.
                MsgBoxCloser.CallPrivate(frm, "SubMoveBtnSyori", frm.btnMoveFirst)
                Assert.Equal("新規", frm.lblLogFl.Text)
                Assert.Equal(1, frm.spd1_Main.RowCount)
                Assert.Equal(8000D, CDec(frm.spd1_Main.Cells(0, 3).Value))
                Assert.Empty(closer.Texts)
                frm.Close()
            End Using
        Finally
            DeleteContract()
        End Try
    End Sub

    '現在のデータが最新のログと同じなら、現在は別の版として並べない
    <Fact>
    Public Sub CurrentDataEqualToTheNewestLog_IsNotShownTwice()
        Try
            InsertContract()
            ' Blanking the columns the log rows leave unset makes the header equal to the newest
            ' log, whose KAISU, TANKA and KIN of 2, 10000 and 20000 already match.
            DbFixture.Exec("UPDATE D45_KYK_HD SET MEMO = '', KYK_YMD = '', KIKAN_YM_FROM = '', KIKAN_YM_TO = '' WHERE DATA_NO = 9011")
            FK01.gstrPgID = "DR45"
            Using closer As New MsgBoxCloser, frm As New ContractHistoryForm
                frm.Show()
                frm.ContractNoBox.Text = "800011"
                frm.ContractNoBox.Modified = True
                MsgBoxCloser.CallPrivate(frm, "txtDenNo_Validating", frm.ContractNoBox, New System.ComponentModel.CancelEventArgs)
                MsgBoxCloser.CallPrivate(frm, "SubModeRirekiDsp")
                ' Only the two logs are counted, and the display starts on the newest one.
                Assert.Equal("2", frm.lblRirekiCnt.Text)
                Assert.Equal("修正後", frm.lblLogFl.Text)
                frm.Close()
            End Using
        Finally
            DeleteContract()
        End Try
    End Sub

End Class
