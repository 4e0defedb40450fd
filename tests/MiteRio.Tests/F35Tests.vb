''' <summary>F35 定期売上作成 (026): the contract lines due in the month and not yet billed, and the advance slips' tax.</summary>
<Collection("db")>
Public Class F35Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '計上月の予定のうち、売上伝票を作った明細と停止した明細は出ない
    <Fact>
    Public Sub GetData_LeavesOutBilledAndStoppedLines()
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, SIYO_KBN) VALUES ('0001', 'T8031', '作成商事', 1)")
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, TOKSK_CD, KYK_URI_TYPE_FL) VALUES ('0001', 9031, '   800031', '20260501', 'T8031', 0)")
            DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, URI_YMD, YOTEI_KIN, STOP_FL) VALUES " &
                           "('0001', 9031, 1, 1, '20260605', 100, 0), ('0001', 9031, 2, 2, '20260615', 200, 0), ('0001', 9031, 3, 3, '20260625', 300, 1), ('0001', 9031, 4, 4, '20260705', 400, 0)")
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, KYK_DATA_NO, KYK_MEI_SEQ) VALUES ('0001', 9831, 831, 9031, 1)")
            MDL_F35_Main.m_Joken.Initialize()
            MDL_F35_Main.m_Joken.KeijoYm = "202606"
            MDL_F35_Main.m_Joken.TokskCd = "T8031"
            Dim ds As New DataSet, strMsg As String = ""
            Assert.Equal(0, ContractBilling.GetData(ds, strMsg))
            Assert.Equal(0, ContractBilling.SetData_SakuseiZumiRemove(strMsg))
            Assert.Equal({2}, MDL_F35_Main.ContractTable.Rows.Cast(Of DataRow).Select(Function(r) CInt(r("MEI_SEQ"))).ToArray)
        Finally
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 9031")
            DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO = 9031")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO = 9831")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'T8031'")
        End Try
    End Sub

    '前受請求の最終回：外税の伝票は税の行に端数を含めた税を一括税で入れ、内税の伝票は明細の税を一括税にする
    <Fact>
    Public Sub SetMaeSeiqLastZei_PutsTheRemainderOnTheTaxLineOrTheLine()
        Dim hd As New CLS_D11_Uri.gtypUriHd
        hd.Initialize()
        Dim bd As New CLS_D11_Uri.gtypUriBd
        bd.Initialize()
        hd.Bd.Add(bd)
        bd.ZEI = 90
        hd.Bd.Add(bd)
        hd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
        Dim strMsg As String = ""
        Assert.Equal(0, ContractBilling.SetMaeSeiqLastZei(hd, 91D, strMsg))
        Assert.Equal(0D, hd.Bd(1).ZEI)
        Assert.Equal(91D, hd.Bd(1).IKKATUZEI)

        hd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti
        Assert.Equal(0, ContractBilling.SetMaeSeiqLastZei(hd, 45D, strMsg))
        Assert.Equal(45D, hd.Bd(0).IKKATUZEI)
    End Sub

End Class
