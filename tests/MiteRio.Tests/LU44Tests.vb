''' <summary>LU44 取引日計表 (030): the day's sales by slip kind with the tax under the kind of sale, and the saved line-tax setting.</summary>
<Collection("db")>
Public Class LU44Tests

    ''' <summary>
    ''' Takes the "db" collection's DbFixture from xUnit and keeps nothing of it.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '保存した行税計算の設定（ini の GyoZei）は画面を開いても残り、掛売上の消費税は行の税（一括税ではなく）を 510 の下に出す
    <Fact>
    Public Sub Search_SalesWithLineTaxAsSaved()
        Try
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, KEIJO_FL, GENKAKE_FL) VALUES ('0001', 998601, '20261203', 1, 1)")
            ' Line tax 80 and lump tax 100 differ, so the amount shown under the row tells which
            ' one the screen used.
            DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, ZEIOFF, ZEI, IKKATUZEI) VALUES ('0001', 998601, 1, '510', 1000, 80, 100)")
            FK01.gstrPgID = "LU44"
            ' Written before the form is created, so the opened screen starts with the saved
            ' setting; the Finally writes "0" back for the tests that follow.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_LU44_001", "GyoZei", "1")
            Using closer As New MsgBoxCloser, frm As New FRM_LU44_001
                frm.Show()
                frm.txtDenYmd_F.Value = New Date(2026, 12, 1)
                frm.txtDenYmd_T.Value = New Date(2026, 12, 31)
                MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
                Assert.Equal("掛売上", frm.spd1_Sheet1.Cells(0, 0).Text)
                Assert.Equal(1000D, CDec(frm.spd1_Sheet1.Cells(0, 1).Value))
                ' Row 1, just below 掛売上, carries 80, the line tax.
                Assert.Equal(80D, CDec(frm.spd1_Sheet1.Cells(1, 1).Value))
                frm.Close()
            End Using
        Finally
            Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_LU44_001", "GyoZei", "0")
            DbFixture.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 998601")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 998601")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'LU44'")
        End Try
    End Sub

    '前受・前払の絞り込みでは、389 は 689 と同じく符号を反転した前払の行だけに出て、支払合計に一度だけ入る
    <Fact>
    Public Sub Search_AdvanceFilterCountsTransferCode389Once()
        Try
            DbFixture.Exec("INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, DEN_YMD, SHADEN_SYU_FL) VALUES ('0001', 998651, '20261203', 4)")
            ' One payment line of code 389 with -500.
            DbFixture.Exec("INSERT INTO D82_SHA_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN) VALUES ('0001', 998651, 1, '389', -500)")
            FK01.gstrPgID = "LU44"
            Using closer As New MsgBoxCloser, frm As New FRM_LU44_001
                frm.Show()
                frm.radTorihikiMae.Checked = True
                frm.txtDenYmd_F.Value = New Date(2026, 12, 1)
                frm.txtDenYmd_T.Value = New Date(2026, 12, 31)
                MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
                Dim sh As FarPoint.Win.Spread.SheetView = frm.spd1_Sheet1
                ' Finds the column of the label in row 37, so the test relies on the payment total
                ' sitting on that row; the value is in the next column, and First throws if no
                ' cell has the label.
                Dim x As Integer = Enumerable.Range(0, sh.ColumnCount).First(Function(c) sh.Cells(37, c).Text = "* 支払合計 *")
                ' The sign is flipped once: -(-500) = 500; counting the line twice would give
                ' 1000.
                Assert.Equal(500D, CDec(sh.Cells(37, x + 1).Value))
                frm.Close()
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D82_SHA_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 998651")
            DbFixture.Exec("DELETE FROM D81_SHA_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 998651")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'LU44'")
        End Try
    End Sub

End Class
