''' <summary>LU25 定期売上予定表 (002): the scheduled lines of the contracts in the chosen order.</summary>
<Collection("db")>
Public Class LU25Tests

    ''' <summary>
    ''' xUnit hands in the shared DbFixture of the "db" collection; nothing of it is kept, since the
    ''' tests use DbFixture's shared members.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '商品順の帳票は商品コード順（同じ商品は売上日順）。明細から作った売上伝票No が付き、自社計が最後
    <Fact>
    Public Sub GetData_ProductLayout_SortsByProduct()
        ' The Finally deletes every row this test inserts, even when an insert or an assert fails
        ' partway.
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T8021', '予定商事')")
            ' Two contracts of the same customer: 9021 sells product HB and 9022 product HA, so in
            ' product order all of 9022's lines come before 9021's.
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, TOKSK_CD, HIN_CD) VALUES ('0001', 9021, '   800021', '20260501', 'T8021', 'HB'), ('0001', 9022, '   800022', '20260501', 'T8021', 'HA')")
            ' Lines dated 5/10 (100) for 9021, and 5/20 (200) and 5/15 (300) for 9022; by product,
            ' then by date, the order is 5/15, 5/20, 5/10.
            DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, KYK_NO, LINE_NO, URI_YMD, YOTEI_KIN) VALUES " &
                           "('0001', 9021, 1, '   800021', 1, '20260510', 100), ('0001', 9022, 1, '   800022', 1, '20260520', 200), ('0001', 9022, 2, '   800022', 2, '20260515', 300)")
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, KYK_DATA_NO, KYK_MEI_SEQ) VALUES ('0001', 9821, 821, 9021, 1)")
            ' m_Joken is shared module state, so it is reset first to drop values left by other
            ' tests.
            MDL_LU25_Main.m_Joken.Initialize()
            MDL_LU25_Main.m_Joken.Tyohyo = SalesPlanData.PrintTarget.HinUriYmd
            MDL_LU25_Main.m_Joken.UriYmFr = "202605"
            MDL_LU25_Main.m_Joken.UriYmTo = "202605"
            MDL_LU25_Main.m_Joken.TokskCd = "T8021"
            Dim ds As New DataSet, strMsg As String = ""
            Assert.True(SalesPlanData.GetData(ds, strMsg) >= 0, strMsg)
            Dim rows = ds.Tables(0).Rows
            ' Three lines plus the total row.
            Assert.Equal(4, rows.Count)
            Assert.Equal({"20260515", "20260520", "20260510"}, {CStr(rows(0)("URI_YMD")), CStr(rows(1)("URI_YMD")), CStr(rows(2)("URI_YMD"))})
            ' Row 2 is the HB line of contract 9021, the only line with a slip.
            Assert.Equal("821", CStr(rows(2)("URI_DEN_NO")))
            ' The total row sums 100 + 200 + 300 = 600.
            Assert.Equal(600D, CDec(rows(3)("YOTEI_KIN")))
        Finally
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO IN (9021, 9022)")
            DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO IN (9021, 9022)")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO = 9821")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'T8021'")
        End Try
    End Sub

    '集計で一覧が出た後、0件の集計ではエクセル（F11）が前の一覧を出せない
    <Fact>
    Public Sub Search_EmptyResultAfterAListDisablesTheExcelOutput()
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T8025', '予定商事')")
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, TOKSK_CD, HIN_CD) VALUES ('0001', 9025, '   800025', '20260501', 'T8025', 'HA')")
            DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, KYK_NO, LINE_NO, URI_YMD, YOTEI_KIN) VALUES ('0001', 9025, 1, '   800025', 1, '20260510', 100)")
            FK01.gstrPgID = "LU25"
            Using msg As New MsgBoxCloser, frm As New RegularSalesScheduleForm
                frm.Show()
                frm.txtUriYmFr.Value = New Date(2026, 5, 1)
                frm.txtUriYmTo.Value = New Date(2026, 5, 1)
                ' The order matters: T8025 has a line and lists it, then T8026 has none, and F11
                ' must turn off instead of offering the earlier list.
                For Each strTokskCd As String In {"T8025", "T8026"}
                    frm.txtTokskCd.Text = strTokskCd
                    MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
                    Assert.Equal(strTokskCd = "T8025", frm.Controls.Find("btnF11", True)(0).Enabled)
                Next
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO = 9025")
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 9025")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'T8025'")
        End Try
    End Sub

End Class
