''' <summary>LU54 伝票リレー一覧 (031): base slip lines with the lines of the slips related to them.</summary>
<Collection("db")>
Public Class LU54Tests

    ''' <summary>
    ''' Takes the "db" collection's DbFixture from xUnit and keeps nothing of it.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '受注 1 行（数量 10）と、その受注明細から作られた売上 2 伝票（No 9・10、数量 4 と 3）
    Private Shared Function Search(ByVal PI_Setup As Action(Of FRM_LU54_001)) As FRM_LU54_001
        ' Opens the screen with the December 2026 range that covers every slip WithSlips inserts,
        ' lets the caller set the rest, and runs the search; the caller must close and dispose the
        ' returned form.
        Dim frm As New FRM_LU54_001
        frm.Show()
        frm.txtDenYmdFr.Value = New Date(2026, 12, 1)
        frm.txtDenYmdTo.Value = New Date(2026, 12, 31)
        ' Runs after the dates, so a setup may still change them.
        PI_Setup(frm)
        MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
        Return frm
    End Function

    ''' <summary>
    ''' Inserts one order and two sales slips, runs the test, and always deletes them again, lines
    ''' before headers.
    ''' </summary>
    Private Shared Sub WithSlips(ByVal PI_Test As Action)
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T985', '戊')")
            ' JYU_NO is padded with spaces to nine characters; the screen shows it as 998501.
            DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 998501, 998501, '   998501', '20261201', 'T985')")
            DbFixture.Exec("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_NM1, NOUKI_YMD, SUR) VALUES ('0001', 998501, 1, 1, '梨', '20261215', 10)")
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 998502, 9, '20261205', 'T985'), ('0001', 998503, 10, '20261206', 'T985')")
            DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_NM1, SUR, JDATA_NO, JMEI_SEQ) VALUES " &
                           "('0001', 998502, 1, 1, '梨', 4, 998501, 1), ('0001', 998503, 1, 1, '梨', 3, 998501, 1)")
            PI_Test()
        Finally
            DbFixture.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = '0001' AND DATA_NO IN (998502, 998503)")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO IN (998502, 998503)")
            DbFixture.Exec("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = '0001' AND JDATA_NO = 998501")
            DbFixture.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 998501")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T985'")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'LU54'")
        End Try
    End Sub

    '受注基準：受注明細の受注残数（10 - 4 - 3）と、つながる売上 2 伝票が明細の行に並ぶ
    <Fact>
    Public Sub Search_OrderLineWithItsSales()
        WithSlips(Sub()
                      ' Set before Search creates the form.
                      FK01.gstrPgID = "LU54"
                      Using closer As New MsgBoxCloser
                          Using frm As FRM_LU54_001 = Search(Sub(f)
                                                                 f.radJyu.Checked = True
                                                                 f.chkUri.Checked = True
                                                             End Sub)
                              Dim sh As FarPoint.Win.Spread.SheetView = frm.spdMain.Sheets(0)
                              ' One row for each related sales slip.
                              Assert.Equal(2, sh.RowCount)
                              Assert.Equal("998501", sh.Cells(0, 2).Text)
                              Assert.Equal(3D, CDec(sh.Cells(0, 8).Value))
                              ' Column 20 holds the sales slip No, 9 before 10.
                              Assert.Equal({"9", "10"}, {sh.Cells(0, 20).Text, sh.Cells(1, 20).Text})
                              frm.Close()
                          End Using
                          ' Every message shown must mention "libwin32"; any other message fails
                          ' the test.
                          Assert.DoesNotContain(closer.Texts, Function(t) Not t.Contains("libwin32"))
                      End Using
                  End Sub)
    End Sub

    '売上基準で売上No 9～10：数字の伝票Noは数の大きさで比べる（「9」＞「10」で範囲エラーにしない）
    <Fact>
    Public Sub Search_SalesNumberRangeComparedAsNumbers()
        WithSlips(Sub()
                      FK01.gstrPgID = "LU54"
                      Using closer As New MsgBoxCloser
                          Using frm As FRM_LU54_001 = Search(Sub(f)
                                                                 f.radUri.Checked = True
                                                                 f.chkJyu.Checked = True
                                                                 ' As text, "9" sorts after "10", so a string compare
                                                                 ' would see this range as reversed.
                                                                 f.txtDenNoFr.Text = "9"
                                                                 f.txtDenNoTo.Text = "10"
                                                             End Sub)
                              Dim sh As FarPoint.Win.Spread.SheetView = frm.spdMain.Sheets(0)
                              ' The two sales rows come in numeric order, 9 then 10.
                              Assert.Equal({"9", "10"}, {sh.Cells(0, 2).Text, sh.Cells(1, 2).Text})
                              ' Column 11 of the first row links it to the order.
                              Assert.Equal("998501", sh.Cells(0, 11).Text)
                              frm.Close()
                          End Using
                          Assert.DoesNotContain(closer.Texts, Function(t) t.Contains("範囲指定が不正"))
                      End Using
                  End Sub)
    End Sub

End Class
