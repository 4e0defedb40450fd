''' <summary>BIデータエクスポート (019 BI01): the three CSV files of the batch mode, their generations, and the range checks.</summary>
<Collection("db")>
Public Class Bi01Tests

    ''' <summary>
    ''' Each test that writes files creates this folder and removes it with its contents in Finally;
    ''' Batch points the ini's export folder here, so the CSV files land only in this folder.
    ''' </summary>
    Private ReadOnly m_Dir As String = System.IO.Path.Combine(System.IO.Path.GetTempPath(), "bi01test")

    ''' <summary>
    ''' The body is empty: taking the DbFixture lets xUnit build the shared fixture of the "db"
    ''' collection first, which logs in and connects before any test runs.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '得意先・仕入先（月末締め翌月末振込）、在庫商品 ZH1（標準原価 100）と ZH2（倉庫移動平均）、売上・受注残・発注残・回収/支払予定・受払
    Private Shared Sub InsertRows()
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, SIME_TYPE, SIME_YMD1, KAISYU_CD1) VALUES ('0001', 'ZT1', '得意先""A""', 0, 99, 'ZK')")
        DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_RM, SIME_TYPE, SIME_YMD1, KAISYU_CD1) VALUES ('0001', 'ZS1', '仕入先B', 0, 99, 'ZK')")
        DbFixture.Exec("INSERT INTO M23_KAISYU (KAISYA_CD, KAISYU_CD, LINE_NO, MIN_KIN, MAX_KIN, KAISYU_MON_1, KAISYU_DAY_1, KAISYU_SYU_FL_1) VALUES ('0001', 'ZK', 1, 0, 999999999, 1, 99, 1)")
        DbFixture.Exec("INSERT INTO M50_SOUKO (KAISYA_CD, SOUKO_CD) VALUES ('0001', 'ZT1')")
        DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_RM, ZAIKO_YOUHI, TANA_HOU, HGEN_TNK_NUKI, HIRI_SUR) VALUES ('0001', 'ZH1', '商品A', 1, 0, 100, 1), ('0001', 'ZH2', '商品B', 1, 12, 0, 1)")
        DbFixture.Exec("INSERT INTO M53_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, ST_KAZN_YMD, ST_KAZN_SUR, ST_KAZN_KIN_NUKI) VALUES ('0001', 'ZT1', 'ZH1', '20260331', 10, 1000), ('0001', 'ZT1', 'ZH2', '20260331', 10, 4500)")
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SETL_YMD, SEQSK_CD, TOKSK_CD) VALUES ('0001', 90001, 1001, '20261110', '20270399', 'ZT1', 'ZT1')")
        ' The sale gives the sales CSV row ",5,12,5,7": quantity 5, 12,345 yen as 12 thousand,
        ' cost 5,000 as 5 thousand, and 12 - 5 = 7.
        DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, HIN_CD, SOUKO_CD, SUR, ZEIOFF, GEN_ZEIOFF) VALUES ('0001', 90001, 1, 1, 'ZH1', 'ZT1', 5, 12345, 5000)")
        DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, JYU_NO, JYU_STATE, GENKAKE_FL, SEQSK_CD, TOKSK_CD) VALUES ('0001', 90001, 90001, 2001, 3, 1, 'ZT1', 'ZT1')")
        ' The backlog line gives ",3,30,9,21,0" in the sales CSV (30,000 and 9,000 in thousands,
        ' 30 - 9 = 21). In the collection CSV the amount with tax is used instead: 30,000 + 3,000
        ' gives 33.
        DbFixture.Exec("INSERT INTO D07_JYU_BD (KAISYA_CD, JDATA_NO, JMEI_SEQ, LINE_NO, HIN_CD, NOUKI_YMD, SUR, ZEIOFF, ZEI, GEN_ZEIOFF) VALUES ('0001', 90001, 1, 1, 'ZH1', '20261220', 3, 30000, 3000, 9000)")
        DbFixture.Exec("INSERT INTO D21_HTU_HD (KAISYA_CD, DATA_NO, HDATA_NO, HTU_STATE, GENKAKE_FL, SIHSK_CD) VALUES ('0001', 90001, 90001, 2, 1, 'ZS1')")
        ' 20,000 + 2,000 gives the purchase backlog of 22 thousand in the payment column of the
        ' collection CSV.
        DbFixture.Exec("INSERT INTO D22_HTU_BD (KAISYA_CD, HDATA_NO, HMEI_SEQ, NOUKI_YMD, ZEIOFF, ZEI) VALUES ('0001', 90001, 1, '20261225', 20000, 2000)")
        DbFixture.Exec("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN) VALUES ('0001', 'ZT1', 90001, '20261199', '20261299', 1, 54321)")
        ' 1,499 yen comes out as 1 thousand. The second row, 400 yen, comes out as 0 thousand and
        ' gets no line of its own.
        DbFixture.Exec("INSERT INTO R23_KESAI_YOTEI (KAISYA_CD, SIHSK_CD, DATA_NO, SIME_YMD, KAISYU_YMD, KAISYU_SYU_FL, KAISYU_KIN) VALUES ('0001', 'ZS1', 90001, '20261199', '20270131', 1, 1499), ('0001', 'ZS1', 90002, '20261199', '20270228', 2, 400)")
        '仕入 20、売上 -5、製品入庫 4 と移動入庫 6、部材出庫 -2 と移動出庫 -3
        DbFixture.Exec("INSERT INTO R31_SOUKO_HIN (KAISYA_CD, SOUKO_CD, HIN_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, DEN_YMD, INOUT_YMD, SUR) VALUES " &
                       "('0001', 'ZT1', 'ZH1', '1', 90001, '100', '20261001', '20261001', 20), ('0001', 'ZT1', 'ZH1', '5', 90001, '500', '20261110', '20261110', -5), " &
                       "('0001', 'ZT1', 'ZH1', '7', 90002, 'A10', '20261005', '20261005', 4), ('0001', 'ZT1', 'ZH1', '7', 90003, '711', '20261006', '20261006', 6), " &
                       "('0001', 'ZT1', 'ZH1', '7', 90004, 'A11', '20261007', '20261007', -2), ('0001', 'ZT1', 'ZH1', '7', 90005, '712', '20261008', '20261008', -3), " &
                       "('0001', 'ZT1', 'ZH2', '1', 90006, '100', '20261001', '20261001', 5)")
    End Sub

    ''' <summary>
    ''' Besides the Z rows, this clears the BI01 work tables of terminal PC01, the terminal
    ''' DbFixture sets, so a batch run by one test leaves nothing for the next.
    ''' </summary>
    Private Shared Sub DeleteRows()
        For Each strSql As String In {"M32_TOKSK WHERE TOKSK_CD = 'ZT1'", "M42_SIRSK WHERE SIRSK_CD = 'ZS1'", "M23_KAISYU WHERE KAISYU_CD = 'ZK'",
                                      "M50_SOUKO WHERE SOUKO_CD = 'ZT1'", "M52_HIN WHERE HIN_CD IN ('ZH1', 'ZH2')", "M53_SOUKO_HIN WHERE SOUKO_CD = 'ZT1'",
                                      "D11_URI_HD WHERE DATA_NO = 90001", "D12_URI_BD WHERE DATA_NO = 90001", "D06_JYU_HD WHERE DATA_NO = 90001",
                                      "D07_JYU_BD WHERE JDATA_NO = 90001", "D21_HTU_HD WHERE DATA_NO = 90001", "D22_HTU_BD WHERE HDATA_NO = 90001",
                                      "R13_KAISYU_YOTEI WHERE DATA_NO = 90001", "R23_KESAI_YOTEI WHERE DATA_NO IN (90001, 90002)", "R31_SOUKO_HIN WHERE SOUKO_CD = 'ZT1'",
                                      "WBI01_SIME_YMD WHERE TANID = 'PC01'", "WBI01_KAISYU_YOTEI WHERE TANID = 'PC01'", "WBI01_ZAIKO_1 WHERE TANID = 'PC01'"}
            DbFixture.Exec("DELETE FROM " & strSql)
        Next
    End Sub

    ''' <summary>BatchStart as Main calls it (no form), with the ini's export folder pointed at the test's folder.</summary>
    Private Function Batch(ByVal PI_Uri As String, ByVal PI_Kai As String, ByVal PI_Zai As String, ByRef PO_ErrMsg As String,
                           Optional ByVal PI_DenYmdFr As String = "20260601", Optional ByVal PI_Rireki As Integer = 3) As Integer
        ' The ini's current export folder is read first so that Finally can write it back, even
        ' when BatchStart throws.
        Dim strDir As String = ""
        Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, "FRM_BI01_001", "DirNm", strDir)
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_BI01_001", "DirNm", m_Dir)
        MDL_BI01_Main.m_IsBatch = True
        Try
            ' The arguments are, in order: the sales set (flag, from, fixed to 20270531), the
            ' collection set (20260901-20270831), the stock set (20260401-20261130), then the
            ' generation count and the message.
            Return MDL_BI01_001.BatchStart(PI_Uri, PI_DenYmdFr, "20270531", PI_Kai, "20260901", "20270831", PI_Zai, "20260401", "20261130", PI_Rireki, PO_ErrMsg)
        Finally
            ' This is reset here so that later tests which drive the screen do not run in batch
            ' mode.
            MDL_BI01_Main.m_IsBatch = False
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, "FRM_BI01_001", "DirNm", strDir)
        End Try
    End Function

    '閏年の翌年2月末の決算期は、前期の決算日（2月29日）の翌日から始まる
    <Fact>
    Public Sub KikanSet_StartsTheDayAfterALeapYearSettlement()
        Dim joken As MDL_BI01_001.Joken = MDL_BI01_Main.m_joken
        Try
            ' The settlement period ends 2025-02-28, so the period before it ends on the leap day
            ' 2024-02-29. The first period in the list must therefore start 20240301.
            DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) VALUES ('0001', '20250299', '20240301', '20250228')")
            MDL_BI01_Main.m_joken.ZaiYmdFr = "20240301"
            MDL_BI01_Main.m_joken.ZaiYmdTo = "20250228"
            Dim strMsg As String = ""
            Assert.True(MDL_BI01_001.chkZai_KikanSet(strMsg) = 0, strMsg)
            ' The period list is private and static, so it is read by reflection. KIKAN_FROM is
            ' read late-bound from its first element.
            Dim kikan As Object = CType(GetType(MDL_BI01_001).GetField("m_KikanLst", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Static).GetValue(Nothing), IList)(0)
            Assert.Equal("20240301", CStr(kikan.GetType.GetField("KIKAN_FROM").GetValue(kikan)))
        Finally
            MDL_BI01_Main.m_joken = joken
            DbFixture.Exec("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD = '20250299'")
        End Try
    End Sub

    Private Function ReadCsv(ByVal PI_Name As String) As String()
        ' The CSV files are read as UTF-16 (Encoding.Unicode), the encoding these assertions
        ' expect the export to write.
        Return System.IO.File.ReadAllLines(System.IO.Path.Combine(m_Dir, PI_Name), System.Text.Encoding.Unicode)
    End Function

    '一括出力: 売上粗利・回収支払予定・在庫分析の3ファイル（千円単位、各行の項目数は見出しと同じ）
    <Fact>
    Public Sub Batch_WritesTheThreeCsvFiles()
        Dim strMsg As String = ""
        System.IO.Directory.CreateDirectory(m_Dir)
        Try
            InsertRows()
            Assert.Equal(0, Batch("uri_on", "kai_on", "zai_on", strMsg))

            Dim strUri() As String = ReadCsv("売上粗利分析用.csv")
            ' The file has a header, the order-backlog line and the sale line, in that order.
            Assert.Equal(3, strUri.Length)
            '受注残（数量 3、30,000 円、原価 9,000 円）と売上（5、12,345 円、原価 5,000 円）: 年月・四半期・年・決算年と千円単位の金額
            Assert.StartsWith("""受注"",""0001 ", strUri(1))
            Assert.Contains("""202612"",""3Q"",""2026"",""2027"",""ZT1 得意先" & ChrW(&H201D) & "A" & ChrW(&H201D) & """", strUri(1))
            Assert.EndsWith(",3,30,9,21,0", strUri(1))
            Assert.Contains("""202611"",""3Q"",""2026"",""2027""", strUri(2))
            Assert.EndsWith(",5,12,5,7,0", strUri(2))

            '受注残は翌月末に 33（千円）、発注残 22、回収予定 54、支払予定 1。400 円は 0 千円で出ない
            Dim strKai() As String = ReadCsv("回収支払予定確認用.csv")
            ' Twelve characters cover the two quoted kind fields and their commas. The lines must
            ' come as collection/backlog, collection/sales, payment/backlog, payment/sales.
            Assert.Equal({"""回収"",""受発注残"",", """回収"",""売上仕入"",", """支払"",""受発注残"",", """支払"",""売上仕入"","},
                         strKai.Skip(1).Select(Function(s) s.Substring(0, 12)).ToArray())
            ' The backlog delivery of 20261220 is collected at the end of the next month,
            ' 20270131, with 33 in the collection column and 0 in the payment column.
            Assert.EndsWith("""20270131"",""202701"",""2027"",""1:振込"",33,0", strKai(1))
            Assert.EndsWith("""1:振込"",54,0", strKai(2))
            Assert.EndsWith("""1:振込"",0,22", strKai(3))
            Assert.EndsWith("""1:振込"",0,1", strKai(4))
            ' Each line must split into as many fields as the header. A stray comma in a quoted
            ' value would break this.
            Assert.All(strKai, Sub(s) Assert.Equal(strKai(0).Split(","c).Length, s.Split(","c).Length))

            '入荷 = 仕入 20 + 製品入庫 4 + 移動入庫 6、出荷 = 売上 5 + 部材 2 + 移動 3、残 = 10 + 30 - 10
            Dim strZai() As String = ReadCsv("在庫分析用.csv")
            Assert.Equal(3, strZai.Length)
            ' "自社" is the company name already in the seed data; this test does not insert it.
            Assert.StartsWith("""2027"",""0001 自社"",""ZH1 商品A"",", strZai(1))
            ' For ZH1: 10 opening, 30 in, 10 out, 30 left, unit price 100, 3 thousand yen.
            Assert.EndsWith(",0,12,5,7,10,30,10,30,100,3,"""","""",0,5", strZai(1))
            '倉庫移動平均の在庫単価は残高金額 4500 / 残高数量 15
            Assert.EndsWith(",0,0,0,0,10,5,0,15,300,5,"""","""",0,0", strZai(2))
            Assert.All(strZai, Sub(s) Assert.Equal(strZai(0).Split(","c).Length, s.Split(","c).Length))
        Finally
            DeleteRows()
            System.IO.Directory.Delete(m_Dir, True)
        End Try
    End Sub

    '出力世代数 2: 前回のファイルは _2 に、前々回は _3 に残る
    <Fact>
    Public Sub Batch_KeepsOlderFilesAsGenerations()
        Dim strMsg As String = ""
        System.IO.Directory.CreateDirectory(m_Dir)
        Try
            InsertRows()
            ' Three runs with the sale at 1,000, 2,000 and 3,000 yen and 2 generations leave three
            ' files. The newest holds 3 (3 - 5 = -2 gross), _2 holds 2 and _3 holds 1.
            For intKin As Integer = 1000 To 3000 Step 1000
                DbFixture.Exec("UPDATE D12_URI_BD SET ZEIOFF = @p0 WHERE DATA_NO = 90001", intKin)
                Assert.Equal(0, Batch("uri_on", "kai_off", "zai_off", strMsg, PI_Rireki:=2))
            Next
            Assert.EndsWith(",5,3,5,-2,0", ReadCsv("売上粗利分析用.csv")(2))
            Assert.EndsWith(",5,2,5,-3,0", ReadCsv("売上粗利分析用_2.csv")(2))
            Assert.EndsWith(",5,1,5,-4,0", ReadCsv("売上粗利分析用_3.csv")(2))
            ' Only the sales set was on, so no stock file is written.
            Assert.False(System.IO.File.Exists(System.IO.Path.Combine(m_Dir, "在庫分析用.csv")))
        Finally
            DeleteRows()
            System.IO.Directory.Delete(m_Dir, True)
        End Try
    End Sub

    '集計結果が0件の組は、メッセージを返して出力しない
    <Fact>
    Public Sub Batch_StopsOnAnEmptyResult()
        Dim strMsg As String = ""
        System.IO.Directory.CreateDirectory(m_Dir)
        Try
            ' This range (20270101-20270531) is valid but holds no rows: the sale is dated
            ' 20261110 and the delivery 20261220. No rows are inserted here, so only the folder
            ' needs removing.
            Assert.Equal(-255, Batch("uri_on", "kai_off", "zai_off", strMsg, "20270101"))
            Assert.Equal("売上粗利分析用の集計結果は０件でした。", strMsg)
            Assert.False(System.IO.File.Exists(System.IO.Path.Combine(m_Dir, "売上粗利分析用.csv")))
        Finally
            System.IO.Directory.Delete(m_Dir, True)
        End Try
    End Sub

    '日付範囲: 逆転は出力しない（一括）。画面ではチェックの付いた組の範囲だけを見る
    <Fact>
    Public Sub RangeChecks_BatchAndScreen()
        Dim strMsg As String = ""
        ' From 20270601 is after the fixed to-date 20270531, so the range is reversed and rejected
        ' before any output.
        Assert.Equal(-255, Batch("uri_on", "kai_off", "zai_off", strMsg, "20270601"))
        Assert.Equal("売上日/納期の範囲指定が不正です", strMsg)

        Dim mi As System.Reflection.MethodInfo = GetType(FRM_BI01_001).GetMethod("FncErrCheck", System.Reflection.BindingFlags.NonPublic Or System.Reflection.BindingFlags.Instance)
        Dim args() As Object = {""}
        '画面の初期値は前月を含む年度から作る: その年度が無い日に動くときは仮の年度を置く
        DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) SELECT '0001', '99999999', '00000000', '99999999' " &
                       "WHERE NOT EXISTS (SELECT 1 FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND FROM_YMD <= @p0 AND TO_YMD >= @p0)", Now.AddMonths(-1).ToString("yyyyMMdd"))
        Try
            Using frm As New FRM_BI01_001
                frm.chkUri.Checked = False
                frm.chkKai.Checked = True
                frm.txtDenYmdFr.Text = "20261201"
                frm.txtDenYmdTo.Text = "20261101"
                ' With sales unchecked, the reversed sales dates are not checked and the result is
                ' 0. Checking sales with the same dates then gives -255.
                Assert.Equal(0, CInt(mi.Invoke(frm, args)))
                frm.chkUri.Checked = True
                Assert.Equal(-255, CInt(mi.Invoke(frm, args)))
                Assert.Equal("売上日/納期の範囲指定が不正です", CStr(args(0)))
            End Using
        Finally
            DbFixture.Exec("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD = '99999999'")
        End Try
    End Sub

End Class
