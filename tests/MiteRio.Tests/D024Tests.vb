''' <summary>
''' 024's modules as their screens call them: D16 売上消込 (reading a payment and its customer's open
''' sales, writing the clearing), D51 棚卸 (the stock-count work table and the counts), D73 FB入金
''' インポート (reading FB files, matching payers and expected amounts), and D71's 売上伝票指定 screen.
''' </summary>
<Collection("db")>
Public Class D024Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' D16 売上消込
    '-------------------------------------------------------------------------------------------------
    '請求先 ZT01 の売上 2 伝票（明細 3 行、課税区分 ZT1）と入金 1 件 3,500
    Private Shared Sub InsertD16Rows(ByVal PI_KazeiCd As String)
        ' Seeds customer ZT01, who bills itself, with balance date 20261031, the same SeznYmd that
        ' ReadD16 passes. It also adds slip category ZT1 with GENKAKE_FL 1 and tax category ZT1.
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL) VALUES ('0001', 'ZT01', 'テスト', 'ZT01', 1)")
        DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD) VALUES ('0001', 'ZT01', '20261031')")
        DbFixture.Exec("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, GENKAKE_FL) VALUES ('0001', 'ZT1', 1)")
        DbFixture.Exec("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM) VALUES ('ZT1', '課税')")
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, SEQSK_CD, TOKSK_CD, GENKAKE_FL, KEIJO_FL) VALUES " &
                       "('0001', 99101, 501, '20261110', '20261199', 'ZT01', 'ZT01', 1, 1), ('0001', 99102, 502, '20261120', '20261199', 'ZT01', 'ZT01', 1, 1)")
        ' PI_KazeiCd reaches only the first line of slip 99101, through @p0, so "ZZZ", which has
        ' no M01 row, leaves just that line without a tax category. The lines total 1000 + 1000 +
        ' 3000 = 5000 against a 3500 payment.
        DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN, KAZEI_CD) VALUES " &
                       "('0001', 99101, 1, 1, 'ZT1', 1000, @p0), ('0001', 99101, 2, 2, 'ZT1', 1000, 'ZT1'), ('0001', 99102, 1, 1, 'ZT1', 3000, 'ZT1')", PI_KazeiCd)
        DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SEQSK_CD, TOKSK_CD) VALUES ('0001', 99601, 701, '20261201', 'ZT01', 'ZT01')")
        DbFixture.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN) VALUES ('0001', 99601, 1, '610', 3500)")
    End Sub

    ''' <summary>
    ''' Deletes clearings first, then the payment, then the sales lines and headers, then the
    ''' masters. Each test calls this in Finally, so it also clears what a failed test left behind.
    ''' </summary>
    Private Shared Sub DeleteD16Rows()
        DbFixture.Exec("DELETE FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601")
        DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE DATA_NO = 99601")
        DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 99601")
        DbFixture.Exec("DELETE FROM D12_URI_BD WHERE DATA_NO IN (99101, 99102)")
        DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO IN (99101, 99102)")
        DbFixture.Exec("DELETE FROM M01_KAZEI_HD WHERE KAZEI = 'ZT1'")
        DbFixture.Exec("DELETE FROM C06_DENKU WHERE DENKU_CD = 'ZT1'")
        DbFixture.Exec("DELETE FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'ZT01'")
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'ZT01'")
    End Sub

    '入金を読んで請求先の消込対象を読む（画面の F5 表示）
    Private Shared Function ReadD16(ByRef PO_UriHd() As MiteRio.MDL_D16_001.gtypUriHd, ByRef PO_ErrMsg As String, Optional ByVal PI_Status As Boolean = True) As Integer
        ' Puts a fresh CLS_D71_Nyk on the shared connection into the module before payment 99601
        ' is read, so nothing carries over from an earlier call.
        MiteRio.MDL_D16_001.m_clsNyk = New CLS_D71_Nyk(FK01.gcnnMain)
        Assert.Equal(0, MiteRio.MDL_D16_001.Read_NykData(99601, PO_ErrMsg))
        Dim joken As New MiteRio.MDL_D16_001.gtypReadJoken
        joken.Initialize()
        ' The three status filters are ticked or cleared together.
        joken.KesiKbn_Mi = PI_Status : joken.KesiKbn_Itibu = PI_Status : joken.KesiKbn_All = PI_Status
        joken.SeznYmd = "20261031"
        Return MiteRio.MDL_D16_001.Read_UriKesiData(joken, PO_UriHd, PO_ErrMsg)
    End Function

    '明細に今回の消込額を入れる（画面の今回消込欄の入力）
    Private Shared Sub SetKesi(ByRef PO_UriHd() As MiteRio.MDL_D16_001.gtypUriHd, ByVal PI_Hd As Integer, ByVal PI_Bd As Integer, ByVal PI_Kin As Decimal)
        ' Marks the line and its slip as changed, as an entry on the screen does; the indexes
        ' start at 1.
        PO_UriHd(PI_Hd).UriBd(PI_Bd).KonKesiKin = PI_Kin
        PO_UriHd(PI_Hd).UriBd(PI_Bd).HenkoFlg = True
        PO_UriHd(PI_Hd).HenkoFlg = True
    End Sub

    '消込を書き（追加）、読み直して変え（更新と 0 での削除）、その状況が読み直しに出る
    <Fact>
    Public Sub D16_UpdateDbFromArray_AddsChangesAndRemovesClearings()
        Dim strMsg As String = ""
        Dim uriHd() As MiteRio.MDL_D16_001.gtypUriHd = Nothing
        Try
            InsertD16Rows("ZT1")
            Assert.Equal(0, ReadD16(uriHd, strMsg))
            ' The returned array holds its slips from index 1. A Length of 3 therefore means two
            ' slips, 99101 and 99102.
            Assert.Equal(2, uriHd.Length - 1)
            ' Clears 1000 + 1000 on 99101 and 1500 of 99102's 3000, which uses exactly the 3500
            ' payment.
            SetKesi(uriHd, 1, 1, 1000)
            SetKesi(uriHd, 1, 2, 1000)
            SetKesi(uriHd, 2, 1, 1500)
            Assert.Equal(0, MiteRio.MDL_D16_001.UpdateDbFromArray(uriHd, FK01.gcnnMain.GetSvrTime(False), strMsg))
            Assert.Equal(3500D, CDec(DbFixture.Scalar("SELECT SUM(KESI_KIN) FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601 AND DEN_BNR_CD = '5'")))

            Assert.Equal(0, ReadD16(uriHd, strMsg))
            ' On re-reading, 99101 is fully cleared and 99102 is half cleared.
            Assert.Equal(MiteRio.MDL_D16_001.genmKesiKbn.All, uriHd(1).KesiKbn)
            Assert.Equal(MiteRio.MDL_D16_001.genmKesiKbn.Itibu, uriHd(2).KesiKbn)
            SetKesi(uriHd, 1, 1, 0)
            SetKesi(uriHd, 2, 1, 2500)
            Assert.Equal(0, MiteRio.MDL_D16_001.UpdateDbFromArray(uriHd, FK01.gcnnMain.GetSvrTime(False), strMsg))
            Assert.Equal(2L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601")))
            Assert.Equal(2500D, CDec(DbFixture.Scalar("SELECT KESI_KIN FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601 AND DATA_NO = 99102")))
            ' Scalar gives Nothing when no row matches, which shows the zeroed line's row is
            ' deleted.
            Assert.Null(DbFixture.Scalar("SELECT KESI_KIN FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601 AND DATA_NO = 99101 AND MEI_SEQ = 1"))
        Finally
            DeleteD16Rows()
        End Try
    End Sub

    '消込状況の条件を三つとも外すと、状況で絞らずに読む
    <Fact>
    Public Sub D16_ReadUriKesiData_WithNoStatusTickedReadsAll()
        Dim strMsg As String = ""
        Dim uriHd() As MiteRio.MDL_D16_001.gtypUriHd = Nothing
        Try
            InsertD16Rows("ZT1")
            ' All three filters are cleared, and both slips are still read.
            Assert.True(ReadD16(uriHd, strMsg, False) = 0, strMsg)
            Assert.Equal(2, uriHd.Length - 1)
        Finally
            DeleteD16Rows()
        End Try
    End Sub

    '入金が他端末で消されていれば、消込は書かずに失敗で返る
    <Fact>
    Public Sub D16_UpdateDbFromArray_RefusesADeletedPayment()
        Dim strMsg As String = ""
        Dim uriHd() As MiteRio.MDL_D16_001.gtypUriHd = Nothing
        Try
            InsertD16Rows("ZT1")
            Assert.Equal(0, ReadD16(uriHd, strMsg))
            SetKesi(uriHd, 1, 1, 1000)
            ' The payment header is deleted between the read and the write.
            DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 99601")
            Assert.NotEqual(0, MiteRio.MDL_D16_001.UpdateDbFromArray(uriHd, FK01.gcnnMain.GetSvrTime(False), strMsg))
            Assert.Contains("削除されています", strMsg)
            ' No clearing row is written at all.
            Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM D16_URI_KESI WHERE NYUKN_DATA_NO = 99601")))
        Finally
            DeleteD16Rows()
        End Try
    End Sub

    '課税区分の無い明細が消込対象にあると、読込は失敗で返る（メッセージだけ立てて続けない）
    <Fact>
    Public Sub D16_ReadUriKesiData_FailsOnALineWithoutTaxCategory()
        Dim strMsg As String = ""
        Dim uriHd() As MiteRio.MDL_D16_001.gtypUriHd = Nothing
        Try
            ' "ZZZ" leaves one line of 99101 without a tax category.
            InsertD16Rows("ZZZ")
            Assert.NotEqual(0, ReadD16(uriHd, strMsg))
            Assert.Contains("課税区分が空白", strMsg)
        Finally
            DeleteD16Rows()
        End Try
    End Sub

    '画面: 今回消込に数値でない入力は画面の数値のメッセージになり、そのまま F5 表示で読み直しても次の表のクリックで落ちない
    <Fact>
    Public Sub D16_Screen_NonNumericEntryGetsTheMessage_AndF5Reloads()
        ' gstrAddParam is shared, so it is saved and restored in Finally.
        Dim strParam() As String = FK01.gstrAddParam
        Try
            InsertD16Rows("ZT1")
            MiteRio.MDL_D16_001.m_clsNyk = New CLS_D71_Nyk(FK01.gcnnMain)
            ' The second element carries payment number 99601 to the form.
            FK01.gstrAddParam = {"", "99601"}
            Using closer As New MsgBoxCloser, frm As New MiteRio.FRM_D16_001
                frm.Show()
                ' DoEvents lets the shown form handle its pending messages before grd is read.
                System.Windows.Forms.Application.DoEvents()
                ' grd is a non-public property, so it is read by reflection.
                Dim grd = CType(frm.GetType.GetProperty("grd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(frm), System.Windows.Forms.DataGridView)
                ' There is one grid row per sales line: 2 + 1 = 3.
                Assert.Equal(3, grd.Rows.Count)
                grd.CurrentCell = grd.Rows(0).Cells("KON_KESI")
                grd.BeginEdit(True)
                ' Typing "abc" into row 1's KON_KESI cell and ending the edit triggers the numeric
                ' check.
                grd.EditingControl.Text = "abc"
                grd.EndEdit()
                Assert.Contains(closer.Texts, Function(t) t.Contains("今回消込には数値を入力して下さい。（1行目）"))
                ' After F5 reloads, moving to row 2 must not throw, and the row count must stay 3.
                CType(frm.Controls.Find("btnF5", True)(0), System.Windows.Forms.Button).PerformClick()
                grd.CurrentCell = grd.Rows(1).Cells("KON_KESI")
                Assert.Equal(3, grd.Rows.Count)
            End Using
        Finally
            FK01.gstrAddParam = strParam
            DeleteD16Rows()
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' D51 棚卸
    '-------------------------------------------------------------------------------------------------
    '倉庫 ZS1 の棚卸ワークは ZS1 に在庫のある商品だけ（ほかの倉庫の開始残高の商品は入らない）、数えた数量は合計に出る
    <Fact>
    Public Sub D51_WorkTableHoldsTheWarehousesStock_AndTheCounts()
        Dim strMsg As String = ""
        Dim ds As DataSet = Nothing
        Try
            DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, ZAIKO_YOUHI, SIYO_KBN) VALUES ('0001', 'ZH01', 1, 1), ('0001', 'ZH02', 1, 1), ('0001', 'ZH03', 1, 1)")
            ' ZS1 holds ZH01's opening stock of 10 (no slip: DEN_BNR_CD '' and DATA_NO 0) and a
            ' slip of 20 for ZH02 dated 20261201. ZS2 holds ZH03's opening stock of 7.
            DbFixture.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, DEN_YMD, INOUT_YMD, SUR, ZEIOFF) VALUES " &
                           "('0001', 'ZS1', 'ZH01', '', 0, '', '', '', 10, 1200), ('0001', 'ZS1', 'ZH02', '1', 99001, 'Z11', '20261201', '20261201', 20, 3000), " &
                           "('0001', 'ZS2', 'ZH03', '', 0, '', '', '', 7, 840)")
            ' The shared conditions are reset and then set to warehouse ZS1 and date 20261214
            ' before the work table is built.
            MiteRio.MDL_D51_Main.m_Joken.Initialize()
            MiteRio.MDL_D51_Main.m_Joken.SoukoCd = "ZS1"
            MiteRio.MDL_D51_Main.m_Joken.DenYmd = "20261214"
            Assert.Equal(0, MiteRio.MDL_D51_001.FncMakeWk_All(strMsg))
            ' Records ZH01's counted quantity 9 and amount 1080 in the work table.
            Assert.Equal(0, MiteRio.MDL_D51_001.FncUpdateWK("0", "ZH01", 9, 1080, strMsg))
            Assert.Equal(0, MiteRio.MDL_D51_001.GetTanaWK(ds, strMsg))

            Dim rows As DataRow() = ds.Tables(0).Select("HIN_CD LIKE 'ZH%'", "HIN_CD")
            ' ZH03, stocked only in ZS2, is absent. ZH01 carries the recorded 9 and 1080, and
            ' uncounted ZH02 shows SUR 0.
            Assert.Equal({"ZH01", "ZH02"}, rows.Select(Function(r) CStr(r("HIN_CD")).Trim).ToArray)
            Assert.Equal(9D, CDec(rows(0)("SUR")))
            Assert.Equal(1080D, CDec(rows(0)("ZEIOFF")))
            Assert.Equal(0D, CDec(rows(1)("SUR")))
        Finally
            ' Work rows are removed by TANID 'PC01'.
            DbFixture.Exec("DELETE FROM WD15_TANA WHERE TANID = 'PC01'")
            DbFixture.Exec("DELETE FROM R31_SOUKO_HIN WHERE HIN_CD LIKE 'ZH%'")
            DbFixture.Exec("DELETE FROM M52_HIN WHERE HIN_CD LIKE 'ZH%'")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' D73 FB入金インポート
    '-------------------------------------------------------------------------------------------------
    Private Shared ReadOnly m_Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)

    '固定長の項目（数字は 0 詰め、ほかは空白詰め）をつないだ 200 バイトのレコード
    Private Shared Function FbRec(ByVal ParamArray PI_Items() As Object) As String
        ' Takes (value, width) pairs. An Integer value is left-padded with zeros, so (1234567, 10)
        ' gives "0001234567"; any other value is padded on the right with spaces to the width in
        ' bytes. The total must come to 200 bytes, which catches a wrong layout in the test data.
        Dim sb As New Text.StringBuilder
        For i As Integer = 0 To PI_Items.Length - 1 Step 2
            Dim strVal As String = CStr(PI_Items(i))
            Dim intLen As Integer = CInt(PI_Items(i + 1))
            ' Only Integer values get zeros, so a numeric string such as "081214" must already be
            ' full width.
            If TypeOf PI_Items(i) Is Integer Then strVal = strVal.PadLeft(intLen, "0"c) Else strVal &= Space(intLen - m_Sjis.GetByteCount(strVal))
            sb.Append(strVal)
        Next
        Assert.Equal(200, m_Sjis.GetByteCount(sb.ToString))
        Return sb.ToString
    End Function

    '入出金取引明細（種別 03）のファイル: 口座 0001-001-1-1234567 への振込（入払区分 1・取引区分 11）と出金 1 件
    Private Shared Sub WriteNyusyuFile(ByVal PI_Path As String, ByVal ParamArray PI_Furikomi() As Object)
        Dim recs As New List(Of String)
        ' The header carries bank "0001", branch "001", account type "1" and number 1234567,
        ' written as ten digits.
        recs.Add(FbRec("1", 1, "03", 2, "0", 1, "081214", 6, "081201", 6, "081214", 6, "0001", 4, "ﾃｽﾄｷﾞﾝｺｳ", 15, "001", 3, "ﾎﾝﾃﾝ", 15, "", 3, "1", 1, 1234567, 10, "", 40, "", 2, 0, 14, "", 71))
        ' PI_Furikomi comes in triples of date, amount and payer name. Each triple becomes one
        ' record numbered i + 1 (1, 4, …), and the date fills both date fields.
        For i As Integer = 0 To PI_Furikomi.Length - 1 Step 3
            recs.Add(FbRec("2", 1, i + 1, 8, PI_Furikomi(i), 6, PI_Furikomi(i), 6, "1", 1, "11", 2, PI_Furikomi(i + 1), 12, 0, 12, "", 12, "", 11, "", 10, PI_Furikomi(i + 2), 48, "", 71))
        Next
        ' A record with "2" in the in/out field: a withdrawal of 5000 that the read must skip.
        recs.Add(FbRec("2", 1, 99, 8, "081203", 6, "081203", 6, "2", 1, "11", 2, 5000, 12, 0, 12, "", 12, "", 11, "", 10, "ｼﾕﾂｷﾝ", 48, "", 71))
        ' Closing records "8" and "9", each padded with 199 spaces.
        recs.Add(FbRec("8", 1, "", 199))
        recs.Add(FbRec("9", 1, "", 199))
        ' Every record, the last included, ends with CRLF, and the file is written in the same
        ' encoding used to size the fields.
        IO.File.WriteAllText(PI_Path, String.Join(vbCrLf, recs) & vbCrLf, m_Sjis)
    End Sub

    'フォルダのFBファイルを読む（画面の F5 読込）
    Private Shared Function ReadFb(ByVal PI_Dir As String, ByRef PO_ErrMsg As String) As DataTable
        ' Sets the modules' shared readers, conditions and m_frmSyori before GetData runs. The
        ' form is disposed in Finally even when the assertion throws.
        MiteRio.MDL_D73_001.m_clsToksk = New CLS_M32_Toksk(FK01.gcnnMain)
        MiteRio.MDL_D73_001.m_clsKoza = New CLS_M24_Koza(FK01.gcnnMain)
        MiteRio.MDL_D73_001.m_clsNengo = New CLS_C21_Nengo(FK01.gcnnMain)
        MiteRio.MDL_D73_Main.m_Joken.Initialize()
        MiteRio.MDL_D73_Main.m_frmSyori = New FRM_COM09_001(Nothing, True)
        Try
            Assert.Equal(FKDef.RTN_OK, MiteRio.MDL_D73_001.GetData(PI_Dir, Nothing, PO_ErrMsg))
            ' The rows read are taken from m_dtFB.
            Return MiteRio.MDL_D73_001.m_dtFB
        Finally
            MiteRio.MDL_D73_Main.m_frmSyori.Dispose()
        End Try
    End Function

    '2 つのファイルの振込: 振込依頼人名で親の請求先を引き当て、回収予定額との差は手数料の範囲なら手数料にし、
    '引き当てられない振込は対象外で「請求先自動引当不能」、出金は読まない
    <Fact>
    Public Sub D73_GetData_MatchesPayersAndExpectedAmounts()
        Dim strMsg As String = ""
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "D024Tests_fb")
        ' Both settings are shared, so they are saved here and restored in Finally.
        Dim enmAuto As FKDef.genmKyokaKbn = FK01.gunyFB_NYUKIN_TESURYO_AUTO
        Dim decMax As Decimal = FK01.gunyFB_NYUKIN_TESURYO_MAX
        Try
            IO.Directory.CreateDirectory(strDir)
            ' Writes two files: fb1 with transfers of 10560 and 3300, and fb2 with 22000. The
            ' assertions expect the six-digit dates to come back as 20261201, 20261205 and
            ' 20261210.
            WriteNyusyuFile(IO.Path.Combine(strDir, "fb1.txt"), "081201", 10560, "ﾃｽﾄｼﾖｳｼﾞ", "081205", 3300, "ﾐﾄｳﾛｸ")
            WriteNyusyuFile(IO.Path.Combine(strDir, "fb2.txt"), "081210", 22000, "ﾃｽﾄｼﾖｳｼﾞ")
            ' Parent ZT11 and child ZT12 share the payer name, and the match must pick the parent.
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL, IRAININ_NM) VALUES " &
                           "('0001', 'ZT11', '親', 'ZT11', 1, 'ﾃｽﾄｼﾖｳｼﾞ'), ('0001', 'ZT12', '子', 'ZT11', 0, 'ﾃｽﾄｼﾖｳｼﾞ')")
            DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) VALUES ('0001', 'ZT11', '20261031', 0)")
            ' 11000 is expected from ZT11.
            DbFixture.Exec("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_KIN) VALUES ('0001', 'ZT11', '20261199', '20261130', 11000)")
            FK01.gunyFB_NYUKIN_TESURYO_AUTO = FKDef.genmKyokaKbn.Ari
            FK01.gunyFB_NYUKIN_TESURYO_MAX = 880

            Dim dt As DataTable = ReadFb(strDir, strMsg)
            ' Three transfers are read across the two files; each file's withdrawal is dropped.
            Assert.Equal(3, dt.Rows.Count)
            ' 11000 - 10560 = 440 is within the 880 limit, so the row becomes a target with a 440
            ' fee and no remark.
            Dim drFee As DataRow = dt.Select("FURI_YMD = '20261201'")(0)
            Assert.Equal("ZT11", CStr(drFee("TOKSK_CD")))
            Assert.Equal(1, CInt(drFee("TAISYO_FL")))
            Assert.Equal(11000D, CDec(drFee("KAISYU_KIN")))
            Assert.Equal(440D, CDec(drFee("TESU_KIN")))
            Assert.Equal("", CStr(drFee("BIKOU")))
            Dim drNone As DataRow = dt.Select("FURI_YMD = '20261205'")(0)
            Assert.Equal("", CStr(drNone("TOKSK_CD")))
            Assert.Equal(0, CInt(drNone("TAISYO_FL")))
            Assert.Equal("請求先自動引当不能", CStr(drNone("BIKOU")))
            ' 22000 against the expected 11000 gives no fee and the remark "入金超過".
            Dim drOver As DataRow = dt.Select("FURI_YMD = '20261210'")(0)
            Assert.Equal(0D, CDec(drOver("TESU_KIN")))
            Assert.Equal("入金超過", CStr(drOver("BIKOU")))
        Finally
            FK01.gunyFB_NYUKIN_TESURYO_AUTO = enmAuto
            FK01.gunyFB_NYUKIN_TESURYO_MAX = decMax
            If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
            DbFixture.Exec("DELETE FROM R13_KAISYU_YOTEI WHERE SEQSK_CD = 'ZT11'")
            DbFixture.Exec("DELETE FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'ZT11'")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD IN ('ZT11', 'ZT12')")
        End Try
    End Sub

    '口座で引き当てる設定では、FBの入金口座（銀行・支店・種目・番号）の口座コードを持つ請求先を引き当てる
    <Fact>
    Public Sub D73_GetData_ByAccount_FindsTheCustomerOfTheAccountCode()
        Dim strMsg As String = ""
        Dim strDir As String = IO.Path.Combine(IO.Path.GetTempPath(), "D024Tests_fbkoza")
        Dim enmSearch As FKDef.genmFBNyukinSeqskSearchKbn = FK01.gunyFB_NYUKIN_SEARCH_SEQSK
        Try
            IO.Directory.CreateDirectory(strDir)
            WriteNyusyuFile(IO.Path.Combine(strDir, "fb1.txt"), "081201", 5000, "ﾄﾞｺｶﾉｶｲｼﾔ")
            ' This account matches the header's bank, branch, type and number.
            DbFixture.Exec("INSERT INTO M24_KOZA (KAISYA_CD, KOZA_CD, BANK_CD, SITEN_CD, KOZA_SYU, KOZA_NO) VALUES ('0001', 'ZK1', '0001', '001', 1, '1234567')")
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL, KOZA_CD) VALUES ('0001', 'ZT21', '口座の得意先', 'ZT21', 1, 'ZK1')")
            FK01.gunyFB_NYUKIN_SEARCH_SEQSK = CType(1, FKDef.genmFBNyukinSeqskSearchKbn)

            Dim dt As DataTable = ReadFb(strDir, strMsg)
            Assert.Equal(1, dt.Rows.Count)
            ' The payer name matches nobody, so ZT21 is found through the account code.
            Assert.Equal("ZT21", CStr(dt.Rows(0)("TOKSK_CD")))
            ' The file holds the number as ten zero-padded digits, "0001234567", so leading zeros
            ' are trimmed before comparing.
            Assert.Equal("1234567", CStr(dt.Rows(0)("KOZA_NO")).TrimStart("0"c))
        Finally
            FK01.gunyFB_NYUKIN_SEARCH_SEQSK = enmSearch
            If IO.Directory.Exists(strDir) Then IO.Directory.Delete(strDir, True)
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'ZT21'")
            DbFixture.Exec("DELETE FROM M24_KOZA WHERE KOZA_CD = 'ZK1'")
        End Try
    End Sub

    '-------------------------------------------------------------------------------------------------
    ' D71 入金入力－売上伝票指定（FRM_D71_002）
    '-------------------------------------------------------------------------------------------------
    '起動（FkHb_D71_002 の MDL_Main、プロジェクト内のモジュール）が入れる請求先・通貨を入れて画面を開き、検索の終わりを待つ
    Private Shared Function OpenD71_002(ByVal PI_SeqskCd As String, ByVal PI_Mdl As Type, Optional ByVal PI_TukaCd As String = "JPY") As MiteRio.FRM_D71_002
        Dim strMsg As String = ""
        Dim clsToksk As New CLS_M32_Toksk(FK01.gcnnMain)
        ' Loads the customer; its myData goes into Seqsk.
        Assert.Equal(0, clsToksk.GetOneToksk(PI_SeqskCd, strMsg, MstDef.defFindSiyoKbn.All))
        ' All fields are set on this one boxed copy, which is then stored back into
        ' g_UriDenSelect. Without that store, the changes would stay in the copy.
        Dim sel As ValueType = CType(PI_Mdl.GetField("g_UriDenSelect").GetValue(Nothing), ValueType)    'Object の変数では構造体が複写される
        For Each strFld As String In {"SimeYmd_Fr", "SimeYmd_To", "UriYmd_Fr", "UriYmd_To", "UriTanCd"}
            sel.GetType.GetField(strFld).SetValue(sel, "")
        Next
        sel.GetType.GetField("Seqsk").SetValue(sel, clsToksk.myData)
        sel.GetType.GetField("TUKA_CD").SetValue(sel, PI_TukaCd)
        ' SelLst gets a new empty list of the nested typUriDen, built with MakeGenericType because
        ' that type is found only at run time.
        sel.GetType.GetField("SelLst").SetValue(sel, Activator.CreateInstance(GetType(List(Of )).MakeGenericType(PI_Mdl.GetNestedType("typUriDen"))))
        PI_Mdl.GetField("g_UriDenSelect").SetValue(Nothing, sel)
        ' The currency list holds only the chosen code.
        PI_Mdl.GetField("g_TukaLst").SetValue(Nothing, New List(Of MDL_FK25.gtypFK25Tuka) From {New MDL_FK25.gtypFK25Tuka With {.TUKA_CD = PI_TukaCd}})
        Dim frm As New MiteRio.FRM_D71_002(0)
        frm.Show()
        Dim dtmEnd As Date = Now.AddSeconds(30)
        ' Pumps messages in 50 ms steps until the form is enabled again, or for at most 30
        ' seconds. After 30 seconds the form is returned as it stands.
        Do While Not frm.Enabled AndAlso Now < dtmEnd
            System.Windows.Forms.Application.DoEvents()
            Threading.Thread.Sleep(50)
        Loop
        Return frm
    End Function

    '選べる伝票の無い請求先でも開いて OK でき、伝票 2 件の請求先では開いた時に何も選ばれていない（合計 0）
    <Fact>
    Public Sub D71_002_OpensWithNothingSelected_AndOkWorksWithNoSlips()
        ' MDL_Main is looked up by name in the form's assembly.
        Dim mdl As Type = GetType(MiteRio.FRM_D71_002).Assembly.GetType("MiteRio.MDL_Main")
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL) VALUES ('0001', 'ZT31', 'テスト', 'ZT31', 1), ('0001', 'ZT32', 'テスト', 'ZT32', 1)")
            ' ZT32's two slips come to 1000 + 100 and 3000 + 300.
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIME_YMD, SEQSK_CD, TOKSK_CD, GENKAKE_FL, TUKA_CD, CNTER) VALUES " &
                           "('0001', 99131, 531, '20261201', '20261299', 'ZT32', 'ZT32', 1, 'JPY', 1), ('0001', 99132, 532, '20261205', '20261299', 'ZT32', 'ZT32', 1, 'JPY', 1)")
            DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, ZEIOFF, IKKATUZEI, GAI_KIN) VALUES ('0001', 99131, 1, 1, 1000, 100, 0), ('0001', 99132, 1, 1, 3000, 300, 0)")
            Using closer As New MsgBoxCloser
                Using frm As MiteRio.FRM_D71_002 = OpenD71_002("ZT31", mdl)
                    ' Pressing OK with an empty list must still work.
                    CType(frm.Controls.Find("btnOk", True)(0), System.Windows.Forms.Button).PerformClick()
                End Using
                ' g_UriDenSelect is read again because the copy made when opening the form does
                ' not see what the form stored.
                Dim sel As Object = mdl.GetField("g_UriDenSelect").GetValue(Nothing)
                Assert.True(CBool(sel.GetType.GetField("IsOkClick").GetValue(sel)))

                Using frm As MiteRio.FRM_D71_002 = OpenD71_002("ZT32", mdl)
                    ' Both slips are listed, and the total starts at "0".
                    Assert.Equal(2, CType(frm.Controls.Find("spd1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.RowCount)
                    Assert.Equal("0", frm.Controls.Find("lblUriGokei_Yen", True)(0).Text)
                End Using
                ' No message box appeared in either case.
                Assert.Empty(closer.Texts)
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D12_URI_BD WHERE DATA_NO IN (99131, 99132)")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO IN (99131, 99132)")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD IN ('ZT31', 'ZT32')")
        End Try
    End Sub

    '契約（円建て）は、円を選んだときだけ一覧に出て、外貨の合計には入らない
    <Fact>
    Public Sub D71_002_ListsYenContractsOnlyForYen()
        Dim mdl As Type = GetType(MiteRio.FRM_D71_002).Assembly.GetType("MiteRio.MDL_Main")
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD, OYA_FL) VALUES ('0001', 'ZT33', 'テスト', 'ZT33', 1)")
            ' A contract for ZT33 with KYK_URI_TYPE_FL 1 and an amount of 5000.
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, SEQSK_CD, TOKSK_CD, KYK_URI_TYPE_FL, KIN) VALUES ('0001', 99133, '000099133', '20261201', 'ZT33', 'ZT33', 1, 5000)")
            Using closer As New MsgBoxCloser
                For Each strTuka As String In {"JPY", "USD"}
                    Using frm As MiteRio.FRM_D71_002 = OpenD71_002("ZT33", mdl, strTuka)
                        Assert.Empty(closer.Texts)
                        ' The contract is listed as one row under JPY and as no row under USD.
                        Assert.Equal(If(strTuka = "JPY", 1, 0), CType(frm.Controls.Find("spd1", True)(0), FarPoint.Win.Spread.FpSpread).ActiveSheet.RowCount)
                    End Using
                Next
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 99133")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD = 'ZT33'")
        End Try
    End Sub

End Class
