''' <summary>
''' C30 データ削除 (022): up to the cut-off date, the billing and payment balances are carried forward
''' (M63/M64 from the ledgers) and the closed slips of each ticked kind are deleted, all in one transaction
''' (MDL_C30_Main.C30_DelData, which the screen's F5 runs).
''' </summary>
<Collection("db")>
Public Class C30Tests
    Implements IDisposable

    ''' <summary>
    ''' xUnit builds a new instance for each test, so this seeding runs before every test and
    ''' Dispose runs after it. The module's shared cut-off date is set here. The seeded billing
    ''' partners are ZC01 (SIME_TYPE 0) and ZC02 (SIME_TYPE 2), and the payment partner is ZC09;
    ''' each gets a balance row dated 20250331.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
        MDL_C30_Main.m_DelSetlYmd = "20260331"
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL, SIME_TYPE) VALUES ('0001', 'ZC01', '締', 'ZC01', 1, 0), ('0001', 'ZC02', '都度', 'ZC02', 1, 2)")
        DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIHSK_CD, OYA_FL, SIME_TYPE) VALUES ('0001', 'ZC09', '仕入先', 'ZC09', 1, 0)")
        ' Opening balances are 1000 for ZC01 and 500 for ZC02, in both ST_URZN_KIN and
        ' ST_SEZN_KIN. The carry-forward test adds to these figures.
        DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, ST_MAZN_YMD) VALUES " &
                       "('0001', 'ZC01', '20250331', 1000, '20250331', 1000, '20250331'), ('0001', 'ZC02', '20250331', 500, '20250331', 500, '20250331')")
        ' ZC09 starts at 3000 in ST_KAZN_KIN and ST_SHZN_KIN, with 100 in ST_MIZN_KIN.
        DbFixture.Exec("INSERT INTO M64_SIHSK_ZAN (KAISYA_CD, SIHSK_CD, ST_KAZN_YMD, ST_KAZN_KIN, ST_MIZN_KIN, ST_SHZN_YMD, ST_SHZN_KIN) VALUES ('0001', 'ZC09', '20250331', 3000, 100, '20250331', 3000)")
    End Sub

    ''' <summary>
    ''' Deletes everything the tests may insert: partner and ledger rows by the 'ZC' code prefix,
    ''' slips by DATA_NO above 99000, and the whole WC30_DEL_DENPYO table. This runs after each test
    ''' even when an assertion failed, so rows a test expected to be deleted cannot leak into the
    ''' next test.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        For Each strSql As String In {"DELETE FROM M32_TOKSK WHERE TOKSK_CD LIKE 'ZC%'", "DELETE FROM M42_SIRSK WHERE SIRSK_CD LIKE 'ZC%'",
                                      "DELETE FROM M63_SEQSK_ZAN WHERE SEQSK_CD LIKE 'ZC%'", "DELETE FROM M64_SIHSK_ZAN WHERE SIHSK_CD LIKE 'ZC%'",
                                      "DELETE FROM R11_URINYUKN WHERE SEQSK_CD LIKE 'ZC%'", "DELETE FROM R12_SEIQ WHERE SEQSK_CD LIKE 'ZC%'",
                                      "DELETE FROM R13_KAISYU_YOTEI WHERE SEQSK_CD LIKE 'ZC%'", "DELETE FROM R21_SIRSHA WHERE SIHSK_CD LIKE 'ZC%'",
                                      "DELETE FROM R22_SIHA WHERE SIHSK_CD LIKE 'ZC%'", "DELETE FROM D01_MIT_HD WHERE DATA_NO > 99000",
                                      "DELETE FROM D06_JYU_HD WHERE DATA_NO > 99000", "DELETE FROM D07_JYU_BD WHERE JDATA_NO > 99000",
                                      "DELETE FROM D11_URI_HD WHERE DATA_NO > 99000", "DELETE FROM D12_URI_BD WHERE DATA_NO > 99000",
                                      "DELETE FROM D71_NYUKN_HD WHERE DATA_NO > 99000", "DELETE FROM D16_URI_KESI WHERE DATA_NO > 99000",
                                      "DELETE FROM D21_HTU_HD WHERE DATA_NO > 99000", "DELETE FROM D31_SIR_HD WHERE DATA_NO > 99000",
                                      "DELETE FROM D81_SHA_HD WHERE DATA_NO > 99000", "DELETE FROM D36_SIR_KESI WHERE SHA_DATA_NO > 99000",
                                      "DELETE FROM D41_NYUSYU_HD WHERE DATA_NO > 99000", "DELETE FROM D61_PRD_HD WHERE DATA_NO > 99000",
                                      "DELETE FROM D45_KYK_HD WHERE DATA_NO > 99000", "DELETE FROM WC30_DEL_DENPYO"}
            DbFixture.Exec(strSql)
        Next
    End Sub

    ''' <summary>
    ''' Passes the kinds as a new list, with Nothing as the second argument. Any message at all
    ''' fails the test here; the return code goes back to the caller to check.
    ''' </summary>
    Private Shared Function Run(ByVal ParamArray PI_Kinds() As String) As Integer
        Dim strMsg As String = ""
        Dim intRet As Integer = MDL_C30_Main.C30_DelData(New List(Of String)(PI_Kinds), Nothing, strMsg)
        Assert.Equal("", strMsg)
        Return intRet
    End Function

    ''' <summary>
    ''' Flattens a query result into one string, joining columns with "/" and rows with a space. An
    ''' empty result is therefore "", and one comparison checks both values and row order; for
    ''' example, rows (ZC01, 1700) and (ZC02, 830) become "ZC01/1700 ZC02/830".
    ''' </summary>
    Private Shared Function Rows(ByVal PI_Sql As String) As String
        Dim ds As New DataSet
        FK01.gcnnMain.ExecuteAdapter(PI_Sql, ds, "")
        Return String.Join(" ", ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join("/", r.ItemArray)))
    End Function

    '残高マスタにまだ行のない都度の請求先・支払先があっても、繰り越しは止まらない
    <Fact>
    Public Sub DelData_PartnersWithoutBalanceRowAreSkipped()
        ' Two partners with SIME_TYPE 2 and no row in M63 or M64.
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL, SIME_TYPE) VALUES ('0001', 'ZC04', '都度新', 'ZC04', 1, 2)")
        DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_NM1, SIHSK_CD, OYA_FL, SIME_TYPE) VALUES ('0001', 'ZC08', '都度仕入先', 'ZC08', 1, 2)")
        Assert.Equal(0, Run("支払"))
        ' The run succeeds and creates no balance row for either partner.
        Assert.Equal("", Rows("SELECT SEQSK_CD FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'ZC04' UNION ALL SELECT SIHSK_CD FROM M64_SIHSK_ZAN WHERE SIHSK_CD = 'ZC08'"))
    End Sub

    '請求先（締め: 最終請求締日に、都度: 基準日に）と支払先の残高を繰り越し、基準日までの締済み伝票を種類ごとに消す
    <Fact>
    Public Sub DelData_CarriesTheBalancesAndDeletesEachKind()
        ' ZC01 is billed 2000 + 200 and -1500, all closed on 20260399, plus 700 closed on 20260499
        ' after the cut-off. ZC02 has 300 + 30 dated 20260315.
        DbFixture.Exec("INSERT INTO R12_SEIQ (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, TOKSK_CD, SEIQ_YMD, ZEIOFF, IKKATUZEI) VALUES " &
                       "('0001', '5', 99501, '511', 'ZC01', 'ZC01', '20260399', 2000, 200), ('0001', '6', 99701, '610', 'ZC01', 'ZC01', '20260399', -1500, 0), " &
                       "('0001', '5', 99502, '511', 'ZC01', 'ZC01', '20260499', 700, 0), ('0001', '5', 99511, '511', 'ZC02', 'ZC02', '20260315', 300, 30)")
        DbFixture.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, DEN_YMD, ZEIOFF, IKKATUZEI, KEIJO_FL) VALUES " &
                       "('0001', '5', 99501, '511', 'ZC01', '20260210', 2000, 200, 1), ('0001', '6', 99701, '610', 'ZC01', '20260315', -1500, 0, 1), " &
                       "('0001', '5', 99502, '511', 'ZC01', '20260410', 700, 0, 1), ('0001', '5', 99511, '511', 'ZC02', '20260315', 300, 30, 1)")
        ' ZC09's payments closed on 20260399 are 5000 and -4000.
        DbFixture.Exec("INSERT INTO R22_SIHA (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SIHSK_CD, SIRSK_CD, SIH_SIMYMD, ZEIOFF) VALUES " &
                       "('0001', '1', 99301, '111', 'ZC09', 'ZC09', '20260399', 5000), ('0001', '3', 99351, '310', 'ZC09', 'ZC09', '20260399', -4000)")
        DbFixture.Exec("INSERT INTO R21_SIRSHA (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SIHSK_CD, DEN_YMD, KAIK_ZEIOFF, KEIJO_FL) VALUES " &
                       "('0001', '1', 99301, '111', 'ZC09', '20260220', 5000, 1), ('0001', '3', 99351, '310', 'ZC09', '20260320', -4000, 1)")
        ' One collection schedule closes inside the cut-off and one closes after it.
        DbFixture.Exec("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD) VALUES ('0001', 'ZC01', '20260399', '20260430'), ('0001', 'ZC01', '20260499', '20260531')")
        ' Each slip table gets a row dated on or before 20260331. Where a survivor is expected, it
        ' also gets one dated after; D61 is judged by END_YMD and D45 by KIKAN_YM_TO.
        DbFixture.Exec("INSERT INTO D01_MIT_HD (KAISYA_CD, DATA_NO, MDATA_NO, DEN_YMD) VALUES ('0001', 99801, 99801, '20260310'), ('0001', 99802, 99802, '20260410')")
        DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_YMD) VALUES ('0001', 99601, 99601, '20260301')")
        DbFixture.Exec("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, SYUKKA_FL) VALUES ('0001', 99601, 1, 1, 1)")
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, SEQSK_CD, DEN_YMD, SIME_YMD, KEIJO_FL, GENKAKE_FL, JDATA_NO) VALUES " &
                       "('0001', 99501, 1, 'ZC01', '20260210', '20260399', 1, 1, 99601), ('0001', 99502, 2, 'ZC01', '20260410', '20260499', 1, 1, 0)")
        DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, ZEIOFF, IKKATUZEI) VALUES ('0001', 99501, 1, 2000, 200), ('0001', 99502, 1, 700, 0)")
        DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, SEQSK_CD, DEN_YMD, SIME_YMD) VALUES ('0001', 99701, 'ZC01', '20260315', '20260399')")
        DbFixture.Exec("INSERT INTO D16_URI_KESI (KAISYA_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, NYUKN_DATA_NO) VALUES ('0001', '5', 99501, 1, 99701)")
        DbFixture.Exec("INSERT INTO D21_HTU_HD (KAISYA_CD, DATA_NO, HDATA_NO, DEN_YMD) VALUES ('0001', 99201, 99201, '20260201')")
        DbFixture.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, SIHSK_CD, DEN_YMD, SIME_YMD, KEIJO_FL, HDATA_NO) VALUES ('0001', 99301, 1, 'ZC09', '20260220', '20260399', 1, 99201)")
        DbFixture.Exec("INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, SIHSK_CD, DEN_YMD, SIME_YMD) VALUES ('0001', 99351, 'ZC09', '20260320', '20260399')")
        DbFixture.Exec("INSERT INTO D41_NYUSYU_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES ('0001', 99401, '20260105')")
        DbFixture.Exec("INSERT INTO D61_PRD_HD (KAISYA_CD, DATA_NO, PRD_STATE, END_YMD) VALUES ('0001', 99601, 2, '20260320'), ('0001', 99602, 2, '20260420')")
        DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, SEQSK_CD, KYK_YMD, KIKAN_YM_TO) VALUES ('0001', 99451, 'ZC01', '', '202603'), ('0001', 99452, 'ZC01', '20250401', '202712')")
        ' The run must leave C_sqlTimeout as it found it. Setting 77 makes any overwrite by the
        ' run show up, and the saved value is restored in Finally.
        Dim intTimeout As Integer = Com01Def.C_sqlTimeout
        Try
            Com01Def.C_sqlTimeout = 77
            Assert.Equal(0, Run(MDL_C30_Main.C_DEL_DENPYO))
            Assert.Equal(77, Com01Def.C_sqlTimeout)
        Finally
            Com01Def.C_sqlTimeout = intTimeout
        End Try

        ' ZC01 closes by period, so its balance moves to the last closing date 20260399: 1000 +
        ' 2000 + 200 - 1500 = 1700, without the 700 closed later. ZC02 is dated at the cut-off,
        ' with ST_URZN_KIN 500 + 300 + 30 = 830 while ST_SEZN_KIN becomes 330. ST_MAZN_KIN is 0
        ' for both partners.
        Assert.Equal("ZC01/20260399/1700/20260399/1700/20260399/0 ZC02/20260331/830/20260331/330/20260331/0",
                     Rows("SELECT SEQSK_CD, ST_URZN_YMD, ST_URZN_KIN, ST_SEZN_YMD, ST_SEZN_KIN, ST_MAZN_YMD, ST_MAZN_KIN FROM M63_SEQSK_ZAN WHERE SEQSK_CD LIKE 'ZC%' ORDER BY 1"))
        ' For ZC09, 3000 + 5000 - 4000 = 4000 in both balances. ST_MIZN_KIN stays 100, and both
        ' dates become 20260399.
        Assert.Equal("ZC09/20260399/4000/100/20260399/4000", Rows("SELECT SIHSK_CD, ST_KAZN_YMD, ST_KAZN_KIN, ST_MIZN_KIN, ST_SHZN_YMD, ST_SHZN_KIN FROM M64_SIHSK_ZAN WHERE SIHSK_CD = 'ZC09'"))
        ' Only the schedule closing after the cut-off remains.
        Assert.Equal("20260499", Rows("SELECT SIME_YMD FROM R13_KAISYU_YOTEI WHERE SEQSK_CD = 'ZC01'"))
        ' The expected survivors are quote 99802, sale 99502 with its line, contract 99452 running
        ' to 202712, and production 99602. R11 and R12 rows are keyed as DEN_BNR_CD followed by
        ' DATA_NO, so '5' and 99502 read as 599502. ZC01's 599501 and 699701 are gone, ZC02's
        ' 599511 stays, and no D06, D16, D21, D31, D41, D71, D81, R21 or R22 row remains.
        Assert.Equal("D01/99802 D11/99502 D12/99502 D45/99452 D61/99602 R11/599502 R11/599511 R12/599502 R12/599511",
                     Rows("SELECT 'D01', DATA_NO FROM D01_MIT_HD WHERE DATA_NO > 99000 UNION ALL SELECT 'D06', DATA_NO FROM D06_JYU_HD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'D11', DATA_NO FROM D11_URI_HD WHERE DATA_NO > 99000 UNION ALL SELECT 'D12', DATA_NO FROM D12_URI_BD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'D16', DATA_NO FROM D16_URI_KESI WHERE DATA_NO > 99000 UNION ALL SELECT 'D21', DATA_NO FROM D21_HTU_HD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'D31', DATA_NO FROM D31_SIR_HD WHERE DATA_NO > 99000 UNION ALL SELECT 'D41', DATA_NO FROM D41_NYUSYU_HD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'D45', DATA_NO FROM D45_KYK_HD WHERE DATA_NO > 99000 UNION ALL SELECT 'D61', DATA_NO FROM D61_PRD_HD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'D71', DATA_NO FROM D71_NYUKN_HD WHERE DATA_NO > 99000 UNION ALL SELECT 'D81', DATA_NO FROM D81_SHA_HD WHERE DATA_NO > 99000 " &
                          "UNION ALL SELECT 'R11', (DEN_BNR_CD || DATA_NO)::int FROM R11_URINYUKN WHERE SEQSK_CD LIKE 'ZC%' UNION ALL SELECT 'R12', (DEN_BNR_CD || DATA_NO)::int FROM R12_SEIQ WHERE SEQSK_CD LIKE 'ZC%' " &
                          "UNION ALL SELECT 'R2x', DATA_NO FROM R21_SIRSHA WHERE SIHSK_CD LIKE 'ZC%' UNION ALL SELECT 'R2x', DATA_NO FROM R22_SIHA WHERE SIHSK_CD LIKE 'ZC%' ORDER BY 1, 2"))
    End Sub

    '支払の削除は、その支払に付いた仕入消込（SHA_DATA_NO で指す行）も消す
    <Fact>
    Public Sub DelData_DeletesTheOffsetsOfDeletedPayments()
        ' A payment closed on 20250331, before the cut-off, plus a purchase offset that points at
        ' it through SHA_DATA_NO.
        DbFixture.Exec("INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, SIHSK_CD, DEN_YMD, SIME_YMD) VALUES ('0001', 99351, 'ZC09', '20250320', '20250331')")
        DbFixture.Exec("INSERT INTO D36_SIR_KESI (KAISYA_CD, DEN_BNR_CD, DATA_NO, MEI_SEQ, SHA_DATA_NO) VALUES ('0001', '1', 99301, 1, 99351)")

        Assert.Equal(0, Run("支払"))

        ' Both the payment and its offset must be gone.
        Assert.Equal("", Rows("SELECT DATA_NO FROM D81_SHA_HD WHERE DATA_NO = 99351 UNION ALL SELECT DATA_NO FROM D36_SIR_KESI WHERE SHA_DATA_NO = 99351"))
    End Sub

    '期限切れの未契約を選ぶ条件は自社の契約だけに掛かる（他社の同じ番号で自社の有効な契約を消さない）
    <Fact>
    Public Sub DelData_LeavesOtherCompaniesContractsOut()
        ' Both companies use DATA_NO 99452. 0001's contract runs to 202712; 0002's has no KYK_YMD
        ' and runs to 202601.
        DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, SEQSK_CD, KYK_YMD, KIKAN_YM_TO) VALUES ('0001', 99452, 'ZC01', '20250401', '202712'), ('0002', 99452, 'ZC99', '', '202601')")

        Assert.Equal(0, Run("契約"))

        ' Both rows must remain. 0001's contract is still running, and 0002's row is left alone
        ' although only it meets the expiry condition.
        Assert.Equal("0001 0002", Rows("SELECT KAISYA_CD FROM D45_KYK_HD WHERE DATA_NO = 99452 ORDER BY 1"))
    End Sub

End Class
