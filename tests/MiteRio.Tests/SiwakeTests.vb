''' <summary>
''' 奉行仕訳作成 (F22: MDL_F22_001.SiwakeProc as FRM_F22_001's F5 runs it) and 奉行仕訳科目設定 (C82: CLS_C82_Bugyo).
''' The slips, masters and account mapping are the test's own rows (company 0001, June 2026) and are removed afterwards.
''' </summary>
<Collection("db")>
Public Class SiwakeTests
    Implements IDisposable

    ''' <summary>
    ''' Fixed temp file that SiwakeProc writes through g_sSiwakeTxt_FullPath; RunSiwake reads it
    ''' back and Dispose deletes it.
    ''' </summary>
    Private ReadOnly m_Path As String = IO.Path.Combine(IO.Path.GetTempPath(), "f22_siwake_test.txt")
    ''' <summary>
    ''' Holds the global's value from before the constructor changes it, so Dispose can put it back
    ''' for the other tests in the "db" collection.
    ''' </summary>
    Private ReadOnly m_Akakuro As FKDef.genmAkakuroTenkiKbn = FK01.gunyAKAKUROTENKI_KBN

    Public Sub New(ByVal fx As DbFixture)
        ' Master rows use codes that start with Z, so Dispose can remove exactly these rows. The
        ' customer's BUGYO_HJO of 21 is the sub-account that appears in the DataNo summary text
        ' the Tekiyou test expects.
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, BUGYO_HJO) VALUES ('0001', 'ZT01', '21')")
        DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, BUGYO_HJO) VALUES ('0001', 'ZS01', '31')")
        DbFixture.Exec("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUGYO_BMN) VALUES ('0001', 'ZB1', '100')")
        ' There are three slip kinds, all with SIWAKE_FL 1. Z51 has category 5, which is the
        ' category the C82 test passes to GetMstLst.
        DbFixture.Exec("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, DEN_BNR_CD, SIWAKE_FL) VALUES " &
                       "('0001', 'Z51', '掛売上', '5', 1), ('0001', 'Z11', '掛仕入', '1', 1), ('0001', 'Z31', '振込支払', '3', 1)")
        ' Account codes are stored with a leading space. LinesOf trims the output fields, so the
        ' journal assertions compare "135", while the C82 test reads the stored " 135" directly.
        DbFixture.Exec("INSERT INTO C82_BUGYO (KAISYA_CD, TENKI_KBN, DENKU_CD, KARI_KMK, KASI_KMK) VALUES " &
                       "('0001', 1, 'Z51', ' 135', ' 500'), ('0001', 1, 'Z11', ' 510', ' 300'), ('0001', 1, 'Z31', ' 300', ' 111')")
        ' xUnit builds a new instance for each Fact, so every test starts from these globals:
        ' period 2026-06-01 to 06-30, slip transfer for sales, purchases and payments, none for
        ' receipts, and DataNo summaries. A test overrides only the kinds it needs.
        FK01.gunyAKAKUROTENKI_KBN = FKDef.genmAkakuroTenkiKbn.Ari
        g_nOutKbn = genmOutKbn.Mi
        g_sDenYmdFr = "20260601"
        g_sDenYmdTo = "20260630"
        g_sSiwakeTxt_FullPath = m_Path
        g_nUriTenkiKbn = genmTenkiKbn.Denpyo : g_nNykTenkiKbn = genmTenkiKbn.None
        g_nSirTenkiKbn = genmTenkiKbn.Denpyo : g_nShaTenkiKbn = genmTenkiKbn.Denpyo
        g_nUriTekiyou = genmTekiyou.DataNo
    End Sub

    ''' <summary>
    ''' Only the two globals that tests change away from this state are reset here. The others are
    ''' set again by the next constructor.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        FK01.gunyAKAKUROTENKI_KBN = m_Akakuro
        g_nUriTekiyou = genmTekiyou.DataNo
        ' Every slip uses a data number from 99101 to 99199, so one range delete per table clears
        ' both the live rows and the history rows.
        For Each strTbl As String In {"D11_URI_HD", "D12_URI_BD", "DR11_URI_HD_LOG", "DR12_URI_BD_LOG", "D31_SIR_HD", "D32_SIR_BD", "D81_SHA_HD", "D82_SHA_BD"}
            DbFixture.Exec("DELETE FROM " & strTbl & " WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 99101 AND 99199")
        Next
        DbFixture.Exec("DELETE FROM C82_BUGYO WHERE KAISYA_CD = '0001' AND DENKU_CD LIKE 'Z%'")
        DbFixture.Exec("DELETE FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD LIKE 'Z%'")
        ' SiwakeProc records each run in C33_KOUSIN. That record is found by the period start that
        ' the constructor set.
        DbFixture.Exec("DELETE FROM C33_KOUSIN WHERE KAISYA_CD = '0001' AND KIKAN_FROM = '20260601'")
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT01'")
        DbFixture.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD = 'ZS01'")
        DbFixture.Exec("DELETE FROM M28_BUKA WHERE KAISYA_CD = '0001' AND BUKA_CD = 'ZB1'")
        ' File.Delete does not throw when the file is absent, for example when a test failed
        ' before SiwakeProc wrote it.
        IO.File.Delete(m_Path)
    End Sub

    ''' <summary>A sales slip (header and one line), live or as a history row of the given time.</summary>
    Private Shared Sub InsertUri(ByVal PI_DataNo As Integer, ByVal PI_Kin As Integer, ByVal PI_TensoFl As Integer,
                                 Optional ByVal PI_LogYmd As String = Nothing, Optional ByVal PI_LogFl As Integer = 0)
        ' With no PI_LogYmd the slip goes to the live tables D11/D12. With a time it goes to the
        ' _LOG history tables with LOG_FL, and that time becomes MNT_YMD.
        Dim strLog As String = If(PI_LogYmd Is Nothing, "", "_LOG")
        Dim strHd As String = If(PI_LogYmd Is Nothing, "D11_URI_HD", "DR11_URI_HD_LOG")
        ' DEN_NO is set equal to the data number, so LinesOf can find a slip's lines by its data
        ' number.
        DbFixture.Exec("INSERT INTO " & strHd & " (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, TOKSK_CD, BUKA_CD, TAX_PROC_FL, KEIJO_FL, TENSO_FL, TEKI_NM1, TEKI_NM2, MNT_YMD" &
                       If(strLog = "", "", ", LOG_FL") & ") VALUES ('0001', @p0, '20260610', @p1, 'ZT01', 'ZB1', 1, 1, @p2, '摘要1', '摘要2', @p3" &
                       If(strLog = "", "", ", " & PI_LogFl) & ")",
                       PI_DataNo, PI_DataNo, PI_TensoFl, CDate(If(PI_LogYmd, "2026/06/10 10:00:00")))
        ' A history header with LOG_FL 4 gets no detail line. The first test uses one for 99103,
        ' which has no live row, and expects only the red line for its earlier 7000.
        If PI_LogFl = 4 Then Exit Sub
        ' Writes one line of kind Z51 with KIN and ZEIOFF both equal to the amount and ZEI 0. A
        ' history line also carries MNT_YMD.
        DbFixture.Exec("INSERT INTO " & If(strLog = "", "D12_URI_BD", "DR12_URI_BD_LOG") & " (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, ZEIOFF, ZEI" &
                       If(strLog = "", "", ", MNT_YMD") & ") VALUES ('0001', @p0, 1, 'Z51', @p1, @p1, 0" & If(strLog = "", "", ", @p2") & ")",
                       PI_DataNo, PI_Kin, CDate(If(PI_LogYmd, "2026/06/10 10:00:00")))
    End Sub

    ''' <summary>
    ''' The default processing time falls after every slip and history time the tests insert. A
    ''' repeated run in one test passes a later time.
    ''' </summary>
    Private Function RunSiwake(Optional ByVal PI_SyoriTime As String = "2026/07/01 09:00:00") As String()
        Dim strMsg As String = ""
        ' SiwakeProc must return 0; otherwise its message becomes the failure text. Only then is
        ' the whole output file read.
        Assert.True(0 = SiwakeProc(Nothing, PI_SyoriTime, strMsg), strMsg)
        Return IO.File.ReadAllLines(m_Path)
    End Function

    ''' <summary>The line of the slip number; its fields (伝票No 3, 借方科目 5, 借方金額 7, 貸方科目 13, 貸方金額 15, 摘要 20).</summary>
    Private Shared Function LinesOf(ByVal PI_Lines() As String, ByVal PI_DenNo As String) As String()()
        ' Splits each line on commas, trims every field and keeps the lines whose field 3 equals
        ' the slip number. File order is kept, so for 99102 the red line comes before the black
        ' one.
        Return PI_Lines.Select(Function(l) l.Split(","c).Select(Function(f) f.Trim).ToArray).Where(Function(f) f(3) = PI_DenNo).ToArray
    End Function

    '未転記分を赤黒で: 新しい売上・仕入・支払は黒、転記後に変えた売上は前回分の赤と今回の黒、消した売上は前回分の赤。
    '転記した伝票とその履歴は転記済になり、実行の条件が仕訳作成更新履歴に残る
    <Fact>
    Public Sub SiwakeProc_WritesTheJournalAndMarksTheSlipsTransferred()
        ' 99101 is new and untransferred (TENSO_FL 0), giving one black line. 99102 is live with
        ' TENSO_FL 2 plus a transferred 15000 history, giving red -15000 then black 20000. 99103
        ' exists only as history, a transferred 7000 and then a LOG_FL 4 header, giving red -7000.
        InsertUri(99101, 10000, 0)
        InsertUri(99102, 20000, 2)
        InsertUri(99102, 15000, 1, "2026/06/05 10:00:00")
        InsertUri(99103, 7000, 1, "2026/06/05 10:00:00")
        InsertUri(99103, 7000, 2, "2026/06/20 10:00:00", 4)
        ' Purchase of 5000 plus 500 tax, and a payment of 5500 with kind Z31.
        DbFixture.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, SIRSK_CD, BUKA_CD, TAX_PROC_FL, KEIJO_FL) VALUES ('0001', 99104, '20260612', 99104, 'ZS01', 'ZB1', 1, 1)")
        DbFixture.Exec("INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, ZEIOFF, ZEI) VALUES ('0001', 99104, 1, 'Z11', 5000, 5000, 500)")
        DbFixture.Exec("INSERT INTO D81_SHA_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, SIRSK_CD, BUKA_CD) VALUES ('0001', 99105, '20260615', 99105, 'ZS01', 'ZB1')")
        DbFixture.Exec("INSERT INTO D82_SHA_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN) VALUES ('0001', 99105, 1, 'Z31', 5500)")

        ' 1 + 2 + 1 + 1 + 1 = 6 lines expected in all, as checked below.
        Dim strLines() As String = RunSiwake()

        ' The Z51 mapping gives debit 135 and credit 500, each for the full 10000.
        Assert.Equal({"135", "10000", "500", "10000"}, {LinesOf(strLines, "99101")(0)(5), LinesOf(strLines, "99101")(0)(7), LinesOf(strLines, "99101")(0)(13), LinesOf(strLines, "99101")(0)(15)})
        '変更: 前回の 15000 を赤（負の金額）で取り消し、今回の 20000 を黒で
        Dim f99102()() As String = LinesOf(strLines, "99102")
        Assert.Equal(2, f99102.Length)
        Assert.Equal({"135", "-15000", "500"}, {f99102(0)(5), f99102(0)(7), f99102(0)(13)})
        Assert.Equal({"135", "20000", "500"}, {f99102(1)(5), f99102(1)(7), f99102(1)(13)})
        Assert.Equal({"135", "-7000", "500"}, {LinesOf(strLines, "99103")(0)(5), LinesOf(strLines, "99103")(0)(7), LinesOf(strLines, "99103")(0)(13)})
        ' Fields 7 and 8 hold the debit amount 5000 and the tax 500. The credit field 15 holds
        ' their sum, 5500.
        Assert.Equal({"510", "5000", "500", "300", "5500"}, {LinesOf(strLines, "99104")(0)(5), LinesOf(strLines, "99104")(0)(7), LinesOf(strLines, "99104")(0)(8), LinesOf(strLines, "99104")(0)(13), LinesOf(strLines, "99104")(0)(15)})
        Assert.Equal({"300", "5500", "111"}, {LinesOf(strLines, "99105")(0)(5), LinesOf(strLines, "99105")(0)(7), LinesOf(strLines, "99105")(0)(13)})
        Assert.Equal(6, strLines.Length)

        ' After the run, every header in the range, live or history, has TENSO_FL 1. This includes
        ' 99102, which was 2, and the LOG_FL 4 history header.
        For Each strTbl As String In {"D11_URI_HD", "DR11_URI_HD_LOG", "D31_SIR_HD", "D81_SHA_HD"}
            Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM " & strTbl & " WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 99101 AND 99199 AND TENSO_FL <> 1")))
        Next
        Assert.Equal(1L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM C33_KOUSIN WHERE KAISYA_CD = '0001' AND KIKAN_FROM = '20260601' AND TEKIYOU_URI = @p0", CInt(genmTekiyou.DataNo))))
        '二度目は出力するものが無い
        Dim strMsg As String = ""
        ' Nothing is left untransferred, so the second run returns 15 instead of 0.
        Assert.Equal(15, SiwakeProc(Nothing, "2026/07/01 09:05:00", strMsg))
    End Sub

    '売上 出力なし・仕入 伝票転記: 仕入は仕入の転記種類で書かれ、書いた仕入だけが転記済になる（出力しない売上は未転記のまま）
    <Fact>
    Public Sub SiwakeProc_PurchasePassFollowsThePurchaseSetting()
        ' This sales slip stays untransferred because the sales setting is None in this test.
        InsertUri(99121, 1000, 0)
        DbFixture.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_YMD, DEN_NO, SIRSK_CD, BUKA_CD, TAX_PROC_FL, KEIJO_FL) VALUES ('0001', 99122, '20260612', 99122, 'ZS01', 'ZB1', 1, 1)")
        DbFixture.Exec("INSERT INTO D32_SIR_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN, ZEIOFF, ZEI) VALUES ('0001', 99122, 1, 'Z11', 5000, 5000, 500)")
        ' Purchases keep the constructor's Denpyo setting, so only 99122 should be written.
        g_nUriTenkiKbn = genmTenkiKbn.None : g_nShaTenkiKbn = genmTenkiKbn.None

        Dim f()() As String = LinesOf(RunSiwake(), "99122")
        Assert.Equal({"510", "5000", "500", "300", "5500"}, {f(0)(5), f(0)(7), f(0)(8), f(0)(13), f(0)(15)})
        Assert.Equal(1, CInt(DbFixture.Scalar("SELECT TENSO_FL FROM D31_SIR_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 99122")))
        Assert.Equal(0, CInt(DbFixture.Scalar("SELECT TENSO_FL FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 99121")))
    End Sub

    '摘要: 科目設定に摘要が無ければ摘要設定に従う（データNo: 得意先・奉行補助・伝票No・データNo、摘要: 伝票の摘要1＋摘要2）
    <Fact>
    Public Sub SiwakeProc_TekiyouFollowsTheSetting()
        ' TekiNm joins TEKI_NM1 and TEKI_NM2 as they were inserted.
        InsertUri(99111, 1000, 0)
        g_nUriTekiyou = genmTekiyou.TekiNm
        Assert.Equal("摘要1摘要2", LinesOf(RunSiwake(), "99111")(0)(20))
        ' Resetting TENSO_FL lets the second run pick up the same slip again, at a later
        ' processing time.
        DbFixture.Exec("UPDATE D11_URI_HD SET TENSO_FL = 0 WHERE KAISYA_CD = '0001' AND DATA_NO = 99111")
        g_nUriTekiyou = genmTekiyou.DataNo
        ' The expected text is customer code, BUGYO_HJO 21, two spaces, DEN_NO, then the data
        ' number in parentheses. Both numbers are 99111 because InsertUri makes them equal.
        Assert.Equal("ZT01 21  99111(99111)", LinesOf(RunSiwake("2026/07/01 09:10:00"), "99111")(0)(20))
    End Sub

    'C82 更新: 読んだ後に他で更新された行は -100（中断）になり、同じ更新の追加分も取り消される
    <Fact>
    Public Sub C82Write_StaleCounterInterruptsTheWholeUpdate()
        Dim cls As New CLS_C82_Bugyo(FK01.gcnnMain)
        Dim lst As New List(Of CLS_C82_Bugyo.gtypBugyoKmk)
        Dim strMsg As String = ""
        ' Category "5" with kind 1 must return 0 and load the Z51 row inserted by the constructor.
        Assert.Equal(0, cls.GetMstLst("5", 1, lst, strMsg))
        Dim kmkAdd As CLS_C82_Bugyo.gtypBugyoKmk = lst.First(Function(k) k.DENKU_CD.Trim = "Z51")
        ' kmkAdd is turned into an add instruction for TENKI_KBN 2, a key that does not exist yet.
        kmkAdd.TENKI_KBN = 2 : kmkAdd.KAISYA_CD = "0001" : kmkAdd.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Add
        Dim kmkUpd As CLS_C82_Bugyo.gtypBugyoKmk = lst.First(Function(k) k.DENKU_CD.Trim = "Z51")
        kmkUpd.KARI_KMK = "136" : kmkUpd.KousinSiji = CLS_C82_Bugyo.enmKouSiji.Upd
        ' Raising CNTER after the list was read makes the counter held in kmkUpd outdated, as if
        ' another user had saved the row.
        DbFixture.Exec("UPDATE C82_BUGYO SET CNTER = CNTER + 1 WHERE KAISYA_CD = '0001' AND TENKI_KBN = 1 AND DENKU_CD = 'Z51'")

        Dim lstUpd As New List(Of CLS_C82_Bugyo.gtypBugyoKmk) From {kmkAdd, kmkUpd}
        ' The add comes before the outdated update in the list. The result -100 must leave the
        ' stored row at " 135" and leave no TENKI_KBN 2 row, so the add was rolled back too.
        Assert.Equal(-100, cls.WriteFromList(lstUpd, "2026/07/01 09:00:00", True, strMsg))
        Assert.Equal(" 135", CStr(DbFixture.Scalar("SELECT KARI_KMK FROM C82_BUGYO WHERE KAISYA_CD = '0001' AND TENKI_KBN = 1 AND DENKU_CD = 'Z51'")))
        Assert.Null(DbFixture.Scalar("SELECT KARI_KMK FROM C82_BUGYO WHERE KAISYA_CD = '0001' AND TENKI_KBN = 2 AND DENKU_CD = 'Z51'"))
    End Sub

End Class
