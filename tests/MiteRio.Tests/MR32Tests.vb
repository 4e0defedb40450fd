''' <summary>MR32 得意先履歴照会 (003): a customer's newest revision is shown first; &lt; steps back through the revisions.</summary>
<Collection("db")>
Public Class MR32Tests

    ''' <summary>
    ''' The DbFixture comes in by constructor injection for the "db" collection and is not kept.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    ''' <summary>
    ''' RowOf scans column 0 for the field name and returns the first matching row. It returns -1 if
    ''' the name is absent, and then the Cells call in the test throws instead of reading a wrong
    ''' row.
    ''' </summary>
    Private Shared Function RowOf(ByVal PI_Sheet As FarPoint.Win.Spread.SheetView, ByVal PI_FieldNm As String) As Integer
        For i As Integer = 0 To PI_Sheet.RowCount - 1
            If PI_Sheet.Cells(i, 0).Text = PI_FieldNm Then Return i
        Next
        Return -1
    End Function

    '変更前の行は、その後の最初の変更後の行と対になる（カウンタが飛んでいても）。変わった項目の変更後は赤
    <Fact>
    Public Sub ShowData_PairsEachRevisionWithItsAfterValues()
        Try
            ' The log rows use counters 1, 3 and 4, with 2 missing. The first change pairs the
            ' counter-1 row with the counter-3 row (TELNO 03-1 to 03-2). The second pairs counter
            ' 3 with counter 4 (ADR1 東京 to 大阪).
            DbFixture.Exec("INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, CNTER, LOG_FL, TELNO, ADR1, INPMAN) VALUES " &
                           "('0001', 'T901', 1, 0, '03-1', '東京', '9999'), ('0001', 'T901', 1, 1, '03-1', '東京', '9999'), ('0001', 'T901', 3, 2, '03-2', '東京', '9999')," &
                           "('0001', 'T901', 3, 1, '03-2', '東京', '9999'), ('0001', 'T901', 4, 2, '03-2', '大阪', '9999')")
            ' PG_ID MR32 matches the C16_OPE_LOG cleanup in Finally.
            FK01.gstrPgID = "MR32"
            Using closer As New MsgBoxCloser, frm As New FRM_MR32_001
                frm.Show()
                frm.txtCd.Text = "T901"
                MsgBoxCloser.CallPrivate(frm, "ShowData")
                Dim sh As FarPoint.Win.Spread.SheetView = frm.spd1_Sheet1
                ' The counter shows the current and total revisions, right-aligned, so "  3/  3"
                ' is the newest of three.
                Assert.Equal("  3/  3", frm.lblCounter.Text)
                Assert.Equal("大阪", sh.Cells(RowOf(sh, "ADR1"), 3).Text)
                ' ADR1 changed in this revision, so its after value is red. TELNO did not change,
                ' so it stays black.
                Assert.Equal(System.Drawing.Color.Red, sh.Cells(RowOf(sh, "ADR1"), 3).ForeColor)
                Assert.Equal(System.Drawing.Color.Black, sh.Cells(RowOf(sh, "TELNO"), 3).ForeColor)

                ' Stepping back shows revision 2. Column 2 holds the before value and column 3 the
                ' after value, and TELNO's change is now the red one.
                MsgBoxCloser.CallPrivate(frm, "btnPrev_Click", Nothing, EventArgs.Empty)
                Assert.Equal("  2/  3", frm.lblCounter.Text)
                Assert.Equal("03-1", sh.Cells(RowOf(sh, "TELNO"), 2).Text)
                Assert.Equal("03-2", sh.Cells(RowOf(sh, "TELNO"), 3).Text)
                Assert.Equal(System.Drawing.Color.Red, sh.Cells(RowOf(sh, "TELNO"), 3).ForeColor)
                ' None of the steps above raised a message.
                Assert.Empty(closer.Texts)
                frm.Close()
            End Using
        Finally
            DbFixture.Exec("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T901'")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'MR32'")
        End Try
    End Sub

    '変更後の行が見つからない変更は、変更後の列を隠し、自分の行の入力者と日時で表示する
    <Fact>
    Public Sub ShowData_ChangeWithoutAfterRow()
        Try
            DbFixture.Exec("INSERT INTO MR32_TOKSK_LOG (KAISYA_CD, TOKSK_CD, CNTER, LOG_FL, TELNO, ADR1, INPMAN) VALUES " &
                           "('0001', 'T902', 1, 0, '03-1', '東京', '9999'), ('0001', 'T902', 2, 1, '03-2', '東京', '9999')")
            FK01.gstrPgID = "MR32"
            Using closer As New MsgBoxCloser, frm As New FRM_MR32_001
                frm.Show()
                frm.txtCd.Text = "T902"
                MsgBoxCloser.CallPrivate(frm, "ShowData")
                Assert.Empty(closer.Texts)
                ' The revision with no after row still counts, making 2 of 2.
                Assert.Equal("  2/  2", frm.lblCounter.Text)
                Assert.NotEqual("", frm.txtUpdTime.Text)
                ' Column 3, the after column, is hidden for this revision.
                Assert.False(frm.spd1_Sheet1.Columns(3).Visible)
                frm.Close()
            End Using
        Finally
            DbFixture.Exec("DELETE FROM MR32_TOKSK_LOG WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T902'")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'MR32'")
        End Try
    End Sub

End Class
