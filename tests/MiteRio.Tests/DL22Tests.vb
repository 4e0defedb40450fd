''' <summary>海外文書（発注） DL22 (018 MDL_DL22_001): orders to foreign suppliers, their lines and the issued flag.</summary>
<Collection("db")>
Public Class DL22Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '未発行の承認済み海外発注を検索し、明細（通貨記号つき、091 の行を除く）を読み、発行済にすると未発行から消える
    <Fact>
    Public Sub PurchaseOrder_SearchLinesAndIssue()
        Dim ds As New DataSet, strMsg As String = ""
        Try
            ' ZT9S1 is foreign (GAIKOKU_FL 1) and ZT9S2 is not. The currency ZUS supplies the
            ' symbol and decimal places that are joined onto the lines.
            DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, GAIKOKU_FL) VALUES ('0001', 'ZT9S1', 1), ('0001', 'ZT9S2', 0)")
            DbFixture.Exec("INSERT INTO M65_TUKA (KAISYA_CD, TUKA_CD, TUKA_KIGO, KIN_KETA) VALUES ('0001', 'ZUS', '$', 2)")
            ' Of the three orders, only 99301 has both a foreign supplier and APPROVAL_FL 4. 99302
            ' fails on the supplier and 99303 fails on the approval value.
            DbFixture.Exec("INSERT INTO D21_HTU_HD (KAISYA_CD, DATA_NO, HDATA_NO, HTU_NO, SIRSK_CD, APPROVAL_FL, HTU_STATE, TUKA_CD) VALUES " &
                           "('0001', 99301, 99301, '1', 'ZT9S1', 4, 2, 'ZUS'), ('0001', 99302, 99302, '2', 'ZT9S2', 4, 2, ''), ('0001', 99303, 99303, '3', 'ZT9S1', 1, 2, 'ZUS')")
            ' Order 99301 has a 110 line and a 091 line, and only the 110 line is expected back.
            DbFixture.Exec("INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, LINE_NO, DENKU_CD) VALUES ('0001', 99301, 1, 1, '110'), ('0001', 99301, 2, 2, '091'), ('0001', 99302, 1, 1, '110'), ('0001', 99303, 1, 1, '110')")
            MDL_DL22_Main.m_Joken.Initialize()
            Assert.Equal(0, MDL_DL22_001.GetData_Denpyo(ds, strMsg))
            Assert.Equal({99301}, MDL_DL22_Main.m_dtDenpyo.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("HDATA_NO"))).ToArray)

            ' The search result becomes the print selection whose lines GetData_Meisai reads into
            ' m_dtMeisai.
            MDL_DL22_Main.m_dtPrintOn = MDL_DL22_Main.m_dtDenpyo
            Assert.Equal(0, MDL_DL22_001.GetData_Meisai(ds, strMsg))
            Assert.Equal(1, MDL_DL22_Main.m_dtMeisai.Rows.Count)
            Assert.Equal({"$", "2"}, {CStr(MDL_DL22_Main.m_dtMeisai.Rows(0)("TUKA_KIGO")), CStr(MDL_DL22_Main.m_dtMeisai.Rows(0)("KIN_KETA"))})

            ' Once UpdateFl_PurchaseOrder marks 99301 as issued, the same search returns nothing.
            Assert.Equal(0, MDL_DL22_001.UpdateFl_PurchaseOrder(99301, strMsg))
            Assert.Equal(0, MDL_DL22_001.GetData_Denpyo(ds, strMsg))
            Assert.Equal(0, MDL_DL22_Main.m_dtDenpyo.Rows.Count)
        Finally
            DbFixture.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD LIKE 'ZT9%'")
            DbFixture.Exec("DELETE FROM M65_TUKA WHERE KAISYA_CD = '0001' AND TUKA_CD = 'ZUS'")
            DbFixture.Exec("DELETE FROM D21_HTU_HD WHERE DATA_NO BETWEEN 99301 AND 99303")
            DbFixture.Exec("DELETE FROM D22_HTU_BD WHERE HDATA_NO BETWEEN 99301 AND 99303")
        End Try
    End Sub

End Class
