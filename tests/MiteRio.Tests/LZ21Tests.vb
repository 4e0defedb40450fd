''' <summary>商品損益一覧表 LZ21 (007, C#): the work tables that ProfitLossQueries.RebuildWorkTables builds.</summary>
<Collection("db")>
Public Class LZ21Tests

    ''' <summary>
    ''' Takes the "db" collection's DbFixture from xUnit and keeps nothing of it.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '在庫のある商品（標準原価・最終仕入・倉庫移動平均）、期間 2026/05: 開始残高、期間前の仕入、期間内の仕入と売上
    Private Shared Sub InsertRows()
        ' Three stocked products in the order the comment above lists them; standard cost 100 for
        ' ZL01 and purchase prices 90, 50 and 90, of which ZL02's 50 is used when it has no
        ' purchase before a date.
        DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_RM, ZAIKO_YOUHI, TANA_HOU, HGEN_TNK_NUKI, HSIR_TNK_NUKI) VALUES " &
                       "('0001', 'ZL01', '標準', 1, 0, 100, 90), ('0001', 'ZL02', '最終', 1, 1, 40, 50), ('0001', 'ZL03', '倉庫平均', 1, 12, 80, 90)")
        ' Z11 is the kind of the purchase lines and Z51 the kind of the sales lines below.
        DbFixture.Exec("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, SUR_FUGO, URIK_FUGO, KAIK_FUGO, TANKA_UPD_FL) VALUES " &
                       "('0001', 'Z11', 1, 0, 1, 1), ('0001', 'Z51', 1, 1, 0, 0)")
        ' Movements in warehouse S01: opening stock on 4/01 (10, 5, 4), ZL02 purchases on 4/10 and
        ' 5/10, and on 5/15 sales of ZL01 (-3, with stock date 6/02) and ZL03 (-2).
        DbFixture.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, DEN_YMD, INOUT_YMD, SUR, ZEIOFF) VALUES " &
                       "('0001', 'S01', 'ZL01', '', 0, '', '20260401', '20260401', 10, 1000), ('0001', 'S01', 'ZL02', '', 0, '', '20260401', '20260401', 5, 250), " &
                       "('0001', 'S01', 'ZL03', '', 0, '', '20260401', '20260401', 4, 400), ('0001', 'S01', 'ZL02', '1', 99001, 'Z11', '20260410', '20260410', 10, 600), " &
                       "('0001', 'S01', 'ZL02', '1', 99002, 'Z11', '20260510', '20260510', 10, 700), ('0001', 'S01', 'ZL01', '5', 99003, 'Z51', '20260515', '20260602', -3, -300), " &
                       "('0001', 'S01', 'ZL03', '5', 99003, 'Z51', '20260515', '20260515', -2, -200)")
        DbFixture.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES ('0001', 99001, '20260410'), ('0001', 99002, '20260510')")
        DbFixture.Exec("INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, DENKU_CD, SUR, TANKA, ZEIOFF) VALUES " &
                       "('0001', 99001, 1, 1, 'ZL02', 'Z11', 10, 60, 600), ('0001', 99002, 1, 1, 'ZL02', 'Z11', 10, 70, 700)")
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD) VALUES ('0001', 99003, '20260515')")
        DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, HIN_CD, DENKU_CD, SUR, ZEIOFF) VALUES " &
                       "('0001', 99003, 1, 'ZL01', 'Z51', 3, 450), ('0001', 99003, 2, 'ZL03', 'Z51', 2, 300)")
    End Sub

    ''' <summary>
    ''' Clears the work tables first, then the slips, movements, kinds and products the test added.
    ''' </summary>
    Private Shared Sub DeleteRows()
        DbFixture.Exec("DELETE FROM WLZ21_SONEKI WHERE TANID = 'PC01'")
        DbFixture.Exec("DELETE FROM WLZ21_SONEKI_2 WHERE TANID = 'PC01'")
        DbFixture.Exec("DELETE FROM D12_URI_BD WHERE DATA_NO = 99003")
        DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO = 99003")
        DbFixture.Exec("DELETE FROM D32_SIR_BD WHERE DATA_NO IN (99001, 99002)")
        DbFixture.Exec("DELETE FROM D31_SIR_HD WHERE DATA_NO IN (99001, 99002)")
        DbFixture.Exec("DELETE FROM R31_SOUKO_HIN WHERE HIN_CD LIKE 'ZL%'")
        DbFixture.Exec("DELETE FROM C06_DENKU WHERE DENKU_CD IN ('Z11', 'Z51')")
        DbFixture.Exec("DELETE FROM M52_HIN WHERE HIN_CD LIKE 'ZL%'")
    End Sub

    ''' <summary>The batch as the screen's F5 runs it, for 2026/05 (day before: 2026/04/30); returns the result.</summary>
    Private Shared Function Rebuild(ByRef PO_ErrMsg As String) As Integer
        MDL_LZ21_Main.m_Joken.Initialize()
        ' The day before the period starts, the date at which the opening stock is valued.
        MDL_LZ21_Main.m_Joken.KikanFrZen = "20260430"
        MDL_LZ21_Main.m_Joken.KikanFr = "20260501"
        MDL_LZ21_Main.m_Joken.KikanTo = "20260531"
        ' A FRM_COM09_001 is put into the shared m_frmSyori for the run and disposed in Finally,
        ' whatever the batch returns.
        MDL_LZ21_Main.m_frmSyori = New FRM_COM09_001(Nothing, True)
        Try
            Return ProfitLossQueries.RebuildWorkTables(PO_ErrMsg)
        Finally
            MDL_LZ21_Main.m_frmSyori.Dispose()
        End Try
    End Function

    Private Shared Function Wk2(ByVal PI_HinCd As String, ByVal PI_Col As String) As Decimal
        Return CDec(DbFixture.Scalar("SELECT " & PI_Col & " FROM WLZ21_SONEKI_2 WHERE TANID = 'PC01' AND HIN_CD = @p0", PI_HinCd))
    End Function

    '前期末・期末の在庫金額を評価方法ごとに（標準原価×数量、最終仕入単価×数量、倉庫移動平均は受払の金額）、売上・仕入は期間内の伝票から
    <Fact>
    Public Sub Rebuild_ValuesTheStockByEachMethod()
        Dim strMsg As String = ""
        Try
            ' Inside Try, so DeleteRows also runs when an insert fails partway.
            InsertRows()
            Assert.Equal(0, Rebuild(strMsg))
            ' ZL01 at standard cost 100: 10 × 100 = 1000 at 4/30, and after 3 are sold in May, 7 ×
            ' 100 = 700; the sales come from D12, 3 for 450.
            Assert.Equal({10D, 1000D, 7D, 700D, 3D, 450D}, {Wk2("ZL01", "ZEN_ZAN_SUR"), Wk2("ZL01", "ZEN_ZAN_KIN"), Wk2("ZL01", "KON_ZAN_SUR"), Wk2("ZL01", "KON_ZAN_KIN"), Wk2("ZL01", "URI_SUR"), Wk2("ZL01", "URI_KIN")})
            '最終仕入: 前期末は 4/10 の単価 60、期末は 5/10 の単価 70
            Assert.Equal(60D, CDec(DbFixture.Scalar("SELECT LSR_TANKA_FROM FROM WLZ21_SONEKI WHERE TANID = 'PC01' AND HIN_CD = 'ZL02'")))
            ' ZL02 at last purchase price: 5 + 10 = 15 at 4/30, × 60 = 900, and 15 + 10 = 25, × 70
            ' = 1750; the May purchase is 10 for 700.
            Assert.Equal({15D, 900D, 25D, 1750D, 10D, 700D}, {Wk2("ZL02", "ZEN_ZAN_SUR"), Wk2("ZL02", "ZEN_ZAN_KIN"), Wk2("ZL02", "KON_ZAN_SUR"), Wk2("ZL02", "KON_ZAN_KIN"), Wk2("ZL02", "SIR_SUR"), Wk2("ZL02", "SIR_KIN")})
            ' ZL03 takes the amounts of the movements: 400 at the start and 400 - 200 = 200 at the
            ' end, and ZAIKO_KIN comes to -200, the same as 200 - 400.
            Assert.Equal({400D, 200D, -200D}, {Wk2("ZL03", "ZEN_ZAN_KIN"), Wk2("ZL03", "KON_ZAN_KIN"), Wk2("ZL03", "ZAIKO_KIN")})
            Assert.Equal("倉庫移動平均", CStr(DbFixture.Scalar("SELECT TANA_HOU_NM FROM WLZ21_SONEKI_2 WHERE TANID = 'PC01' AND HIN_CD = 'ZL03'")))
        Finally
            DeleteRows()
        End Try
    End Sub

    '在庫計算基準が入荷日なら、期間内の伝票でも入荷が期間後（6/2）の出庫は期末在庫を減らさない。最終仕入の無い時点は商品の仕入単価
    <Fact>
    Public Sub Rebuild_HaitYmdBasisAndNoLastPurchase()
        Dim strMsg As String = ""
        ' FK01.gunyZAIKO_KJN is global state, so its value is kept here and put back in Finally.
        Dim enmKjn As FKDef.genmZaikoKjn = FK01.gunyZAIKO_KJN
        Try
            InsertRows()
            ' Removing the 4/10 purchase leaves ZL02 with no purchase before the period.
            DbFixture.Exec("DELETE FROM R31_SOUKO_HIN WHERE HIN_CD = 'ZL02' AND DATA_NO = 99001")
            DbFixture.Exec("DELETE FROM D32_SIR_BD WHERE DATA_NO = 99001")
            FK01.gunyZAIKO_KJN = FKDef.genmZaikoKjn.HaitYmd
            Assert.Equal(0, Rebuild(strMsg))
            ' The ZL01 sale's stock date 6/02 is after 5/31, so the closing stock stays 10 × 100 =
            ' 1000, not the 7 and 700 of the other test.
            Assert.Equal({10D, 1000D}, {Wk2("ZL01", "KON_ZAN_SUR"), Wk2("ZL01", "KON_ZAN_KIN")})
            ' With no last purchase, ZL02's opening stock uses its purchase price 50: 5 × 50 =
            ' 250.
            Assert.Equal({5D, 250D}, {Wk2("ZL02", "ZEN_ZAN_SUR"), Wk2("ZL02", "ZEN_ZAN_KIN")})
        Finally
            FK01.gunyZAIKO_KJN = enmKjn
            DeleteRows()
        End Try
    End Sub

End Class
