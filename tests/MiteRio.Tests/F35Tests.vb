''' <summary>F35 定期売上作成 (026): the contract lines due in the month and not yet billed, F5's sales slip, and the advance slips' tax.</summary>
<Collection("db")>
Public Class F35Tests

    ''' <summary>
    ''' The fixture parameter is only there so the "db" collection hands it over; every test reaches
    ''' the database through DbFixture's shared members, so nothing is stored here.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '計上月の予定のうち、売上伝票を作った明細と停止した明細は出ない
    <Fact>
    Public Sub GetData_LeavesOutBilledAndStoppedLines()
        ' Every row inserted below is keyed by 9031, 9831 or T8031, and the Finally block deletes
        ' by those keys, so the rows go even when an assert fails.
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, SIYO_KBN) VALUES ('0001', 'T8031', '作成商事', 1)")
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, TOKSK_CD, KYK_URI_TYPE_FL) VALUES ('0001', 9031, '   800031', '20260501', 'T8031', 0)")
            DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, URI_YMD, YOTEI_KIN, STOP_FL) VALUES " &
                           "('0001', 9031, 1, 1, '20260605', 100, 0), ('0001', 9031, 2, 2, '20260615', 200, 0), ('0001', 9031, 3, 3, '20260625', 300, 1), ('0001', 9031, 4, 4, '20260705', 400, 0)")
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, KYK_DATA_NO, KYK_MEI_SEQ) VALUES ('0001', 9831, 831, 9031, 1)")
            ' m_Joken is module-level state, so it is reset before this test sets the month and
            ' customer.
            MDL_F35_Main.m_Joken.Initialize()
            MDL_F35_Main.m_Joken.KeijoYm = "202606"
            MDL_F35_Main.m_Joken.TokskCd = "T8031"
            Dim ds As New DataSet, strMsg As String = ""
            ' The order is fetch first, then drop the lines that already have a slip; the result
            ' is read from MDL_F35_Main.ContractTable, not from ds.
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

    '定期売上の計上月を検索して F5 作成：契約の明細から掛売上の伝票（商品行と消費税行）ができ、
    '在庫管理の商品は倉庫の受払に出庫（-3）、売掛と請求の累計に伝区ごとの行（初期データの伝区の符号で）が入る
    <Fact>
    Public Sub SearchAndF5_WritesTheCreditSlipOfTheDueLine()
        ' gstrPgID is global and is set to "F35" below, so its value is kept here and put back in
        ' Finally.
        Dim strPgId As String = FK01.gstrPgID
        ' This captures the sales numbering pair (DEN_BNR_CD "5") before F5 takes numbers from it;
        ' Finally writes both values back.
        Dim saiban() As Object = {DbFixture.Scalar("SELECT DATA_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'"),
                                  DbFixture.Scalar("SELECT NEN_NO FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5' AND SETL_YMD = '20270399'")}
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, OYA_FL, SIME_YMD1, TAX_PROC_FL, TAX_HSU_FL, SIYO_KBN, EIG_TNT_CD) " &
                           "VALUES ('0001', 'T8032', '定期商事', '定期', 'T8032', 1, 20, 1, 2, 1, '9999')")
            ' ZAIKO_YOUHI 1 puts the item under stock control, which is why a row in R31_SOUKO_HIN
            ' is expected.
            DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, KAZEI_URICD, SIYO_KBN, ZAIKO_YOUHI) VALUES ('0001', 'T8032H', '保守', 'A1', 1, 1)")
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, SEQSK_CD, TOKSK_CD, HIN_CD, HIN_NM1, KAZEI_CD, TAX_PROC_FL, KAISU, KYK_URI_TYPE_FL) " &
                           "VALUES ('0001', 9032, '   800032', '20261101', 'T8032', 'T8032', 'T8032H', '保守', 'A1', 1, 1, 0)")
            ' 3 × 3,335 gives the 10,005 that the tax check works from, and the date 20261205
            ' falls in the month 202612 searched below.
            DbFixture.Exec("INSERT INTO D46_KYK_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, URI_YMD, SOUKO_CD, YOTEI_SUR, YOTEI_TANKA, YOTEI_KIN) VALUES ('0001', 9032, 1, 1, '20261205', 'S832', 3, 3335, 10005)")
            FK01.gstrPgID = "F35"
            ' MsgBoxCloser collects the texts of the message boxes shown while it is alive, so
            ' Texts.Last is the message F5 ends with.
            Using closer As New MsgBoxCloser, frm As New RecurringSalesForm
                frm.Show()
                frm.txtKeijoYm.Text = "202612"
                frm.radKykUriType_TeikiUri.Checked = True
                frm.txtTokskCd.Text = "T8032"
                ' The handlers are private, so they are called by name in the order a user would
                ' press them: search, then F5.
                MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
                MsgBoxCloser.CallPrivate(frm, "SubF5Syori")
                Assert.StartsWith("対象の売上伝票を作成しました", closer.Texts.Last)
            End Using
            '請求先の締日（20日）の掛売上、消費税は得意先の端数処理（10,005 の 10% = 1,000.5 → 1,001）で消費税行に
            Dim ds As New DataSet
            ' Header and body rows are joined by DATA_NO and sorted by MEI_SEQ, so the 510 line
            ' comes before the 961 line.
            FK01.gcnnMain.ExecuteAdapter("SELECT H.GENKAKE_FL, H.SIME_YMD, B.DENKU_CD, B.KIN, B.ZEI, B.IKKATUZEI FROM D11_URI_HD AS H INNER JOIN D12_URI_BD AS B ON B.DATA_NO = H.DATA_NO " &
                                         "WHERE H.KYK_DATA_NO = 9032 AND H.KYK_MEI_SEQ = 1 ORDER BY B.MEI_SEQ", ds, "")
            ' Each row becomes its trimmed values joined by spaces; the 510 line holds the 1,001
            ' as ZEI, and the 961 line holds it as IKKATUZEI with KIN 0.
            Assert.Equal({"1 20261220 510 10005 1001 0", "1 20261220 961 0 0 1001"},
                         ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) String.Join(" ", r.ItemArray.Select(Function(v) CStr(v).Trim))).ToArray)
            ' The warehouse row is −3, the quantity of 3 taken out of S832, under the same
            ' DENKU_CD 510 as the slip line.
            Assert.Equal("S832:510:-3", DbFixture.Scalar("SELECT R.SOUKO_CD || ':' || R.DENKU_CD || ':' || CAST(R.SUR AS integer) FROM R31_SOUKO_HIN AS R INNER JOIN D11_URI_HD AS H ON H.DATA_NO = R.DATA_NO WHERE H.KYK_DATA_NO = 9032"))
            ' The same check runs on both tables: 510 gives 10,005 and 961 gives 0 + 1,001 from
            ' ZEIOFF + IKKATUZEI.
            For Each strTbl As String In {"R11_URINYUKN", "R12_SEIQ"}
                Assert.Equal("510:10005,961:1001", DbFixture.Scalar("SELECT string_agg(DENKU_CD || ':' || CAST(ZEIOFF + IKKATUZEI AS integer), ',' ORDER BY DENKU_CD) FROM " & strTbl & " WHERE SEQSK_CD = 'T8032'"))
            Next
        Finally
            FK01.gstrPgID = strPgId
            ' This removes any F35 row left in C14_ACTIVE_PG for terminal PC01, so the
            ' active-program table is as it was before the form ran.
            DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'F35' AND TANID = 'PC01'")
            For Each strTbl As String In {"R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE", "R13_KAISYU_YOTEI"}
                DbFixture.Exec("DELETE FROM " & strTbl & " WHERE SEQSK_CD = 'T8032'")
            Next
            ' The headers come last in this list because every DELETE finds its DATA_NO through
            ' D11_URI_HD; deleting the headers first would leave the other rows unmatched.
            For Each strTbl As String In {"D12_URI_BD", "DR12_URI_BD_LOG", "DR11_URI_HD_LOG", "R31_SOUKO_HIN", "D11_URI_HD"}
                DbFixture.Exec("DELETE FROM " & strTbl & " WHERE DATA_NO IN (SELECT DATA_NO FROM D11_URI_HD WHERE KYK_DATA_NO = 9032)")
            Next
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 9032")
            DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO = 9032")
            DbFixture.Exec("DELETE FROM M53_SOUKO_HIN WHERE HIN_CD = 'T8032H'")
            DbFixture.Exec("DELETE FROM M52_HIN WHERE HIN_CD = 'T8032H'")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'T8032'")
            ' The numbering pair read at the start is written back, which undoes the numbers that
            ' slip creation took.
            DbFixture.Exec("UPDATE C03_SAIBANOYA SET DATA_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5'", saiban(0))
            DbFixture.Exec("UPDATE C04_SAIBANKO SET NEN_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '5' AND SETL_YMD = '20270399'", saiban(1))
        End Try
    End Sub

    '前受請求の最終回：外税の伝票は税の行に端数を含めた税を一括税で入れ、内税の伝票は明細の税を一括税にする
    <Fact>
    Public Sub SetMaeSeiqLastZei_PutsTheRemainderOnTheTaxLineOrTheLine()
        ' The header and its lines are built in memory only, so SetMaeSeiqLastZei is tested
        ' without any database rows.
        Dim hd As New CLS_D11_Uri.gtypUriHd
        hd.Initialize()
        Dim bd As New CLS_D11_Uri.gtypUriBd
        bd.Initialize()
        hd.Bd.Add(bd)
        bd.ZEI = 90
        hd.Bd.Add(bd)
        hd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenSoto
        Dim strMsg As String = ""
        ' The final tax of 91 is passed in; with DenSoto, Bd(1) ends with ZEI 0 and IKKATUZEI 91,
        ' so the 90 already there is replaced, not added to.
        Assert.Equal(0, ContractBilling.SetMaeSeiqLastZei(hd, 91D, strMsg))
        Assert.Equal(0D, hd.Bd(1).ZEI)
        Assert.Equal(91D, hd.Bd(1).IKKATUZEI)

        ' The same hd, already changed by the first call, is used again with DenUti, and the 45
        ' lands on Bd(0).IKKATUZEI.
        hd.TAX_PROC_FL = FKDef.genmTaxProcFl.DenUti
        Assert.Equal(0, ContractBilling.SetMaeSeiqLastZei(hd, 45D, strMsg))
        Assert.Equal(45D, hd.Bd(0).IKKATUZEI)
    End Sub

End Class
