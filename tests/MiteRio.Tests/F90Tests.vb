''' <summary>F90 BtoB受注インポート (027): the cart lines are listed, then F5 imports them as order slips.</summary>
<Collection("db")>
Public Class F90Tests

    ''' <summary>
    ''' These values are fixed once per test instance, so the cart's HTU_YMD and both order numbers
    ''' are built from the same server date.
    ''' </summary>
    Private ReadOnly m_Today As String
    Private ReadOnly m_HtuA As String
    Private ReadOnly m_HtuB As String

    Public Sub New(ByVal fx As DbFixture)
        m_Today = FK01.gcnnMain.GetSvrTime(True)
        ' The two order numbers differ only in the A/B character near the end; Substring(10) of
        ' m_HtuA is what the header's TOKSK_TNO is compared with.
        m_HtuA = "BB" & m_Today & "00000000A901"
        m_HtuB = "BB" & m_Today & "00000000B901"
    End Sub

    'マスタとカート（受注A: 2 行、受注B: 1 行）を作り、一覧を表示して、PI_HoldHtuNo の行を 保留 にして F5 で取り込む
    Private Function RunImport(ByVal PI_TokskCd As String, ByVal PI_SoryoHinCd As String, ByVal PI_HoldHtuNo As String) As List(Of String)
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, EIG_TNT_CD, GENKAKE_FL, TAX_PROC_FL) VALUES ('0001', 'T901', 'テスト商事', 'テスト', 'T9SQ', '9999', 1, 1)")
        ' Z9SR is the item most tests pass as the shipping item; Cleanup removes both items
        ' through the Z9% pattern.
        DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, TANI_NM, LEAD_TIME, GENKA_HOU, HGEN_TNK_NUKI) VALUES ('0001', 'Z901', 'ペン', '本', 2, 0, 60), ('0001', 'Z9SR', '送料', '式', 0, 0, 0)")
        DbFixture.Exec("INSERT INTO M01_KAZEI_HD (KAZEI, KAZEI_RM, ZEIBUN) VALUES ('Z1', '課税10%', 1)")
        DbFixture.Exec("INSERT INTO M01_KAZEI_BD (KAZEI, SEKOU, ZEIRIT) VALUES ('Z1', '20191001', 10)")
        ' SORYO_HIN_CD in this single settings row decides whether a shipping line is made;
        ' Cleanup empties the whole table.
        DbFixture.Exec("INSERT INTO App_BB01_UNYO (SORYO_HIN_CD, KIBOU_NOUKI_HYOJI) VALUES (@p0, 1)", PI_SoryoHinCd)
        ' Both order A rows carry GOKEI_SORYO_NUKI 500; the net 1,000 + 1,000 + 500 = 2,500 plus
        ' 10% tax gives the 2,750 header total. Every row starts at STATE 2.
        DbFixture.Exec("INSERT INTO App_BB11_CartList (RECORD_NO, TOKSK_CD, HTU_YMD, HTU_NO, HIN_CD, OUTHIN_NM, SUR, TANI_NM, TANKA_NUKI, KIN_NUKI, KIBOU_NOUKI_YMD," &
                       " GOKEI_SORYO_NUKI, SORYO_KAZEI_URICD, SORYO_ZEIRIT, TAX_PROC_FL, KAZEI_URICD, ZEIRIT, STATE) VALUES " &
                       "('R901', @p0, @p1, @p2, 'Z901', 'ペン', 10, '本', 100, 1000, '2030/01/01', 500, 'Z1', 10, 1, 'Z1', 10, 2)," &
                       "('R902', @p0, @p1, @p2, 'Z901', 'ペン', 5, '本', 200, 1000, '', 500, 'Z1', 10, 1, 'Z1', 10, 2)," &
                       "('R903', @p0, @p1, @p3, 'Z901', 'ペン', 3, '本', 100, 300, '', 0, 'Z1', 10, 1, 'Z1', 10, 2)", PI_TokskCd, m_Today, m_HtuA, m_HtuB)
        FK01.gstrPgID = "F90"
        Using closer As New MsgBoxCloser, frm As New BtoBOrderImportForm
            frm.Show()
            ' The check for 3 rows guards the hold loop, which matches rows by the HtuNoFll text
            ' of the list.
            MsgBoxCloser.CallPrivate(frm, "FncShowItiran")
            With frm.spdMain.ActiveSheet
                Assert.Equal(3, .RowCount)
                For i As Integer = 0 To .RowCount - 1
                    ' SyoriFL 3 is the hold value; the held row's cart STATE is expected to stay
                    ' at 2.
                    If .Cells(i, BtoBOrderImportForm.enmCol.HtuNoFll).Text = PI_HoldHtuNo Then .Cells(i, BtoBOrderImportForm.enmCol.SyoriFL).Value = 3
                Next
            End With
            MsgBoxCloser.CallPrivate(frm, "SubF5Syori")
            frm.Close()
            Return closer.Texts
        End Using
    End Function

    ''' <summary>
    ''' PI_DataNo and PI_Nen are the order numbering pair (DEN_BNR_CD "4") taken by Counters before
    ''' the run; writing them back undoes the numbers the import took.
    ''' </summary>
    Private Sub Cleanup(ByVal PI_DataNo As Object, ByVal PI_Nen As Object)
        ' The body rows are deleted first because they are found through the headers' JDATA_NO;
        ' the T9% pattern also covers the unknown customer T9XX.
        DbFixture.Exec("DELETE FROM D07_JYU_BD WHERE KAISYA_CD = '0001' AND JDATA_NO IN (SELECT JDATA_NO FROM D06_JYU_HD WHERE TOKSK_CD LIKE 'T9%')")
        DbFixture.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND TOKSK_CD LIKE 'T9%'")
        DbFixture.Exec("DELETE FROM App_BB11_CartList WHERE RECORD_NO LIKE 'R90%'")
        DbFixture.Exec("DELETE FROM App_BB01_UNYO")
        DbFixture.Exec("DELETE FROM M01_KAZEI_BD WHERE KAZEI = 'Z1'")
        DbFixture.Exec("DELETE FROM M01_KAZEI_HD WHERE KAZEI = 'Z1'")
        DbFixture.Exec("DELETE FROM M52_HIN WHERE KAISYA_CD = '0001' AND HIN_CD LIKE 'Z9%'")
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T901'")
        DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'F90'")
        DbFixture.Exec("UPDATE C03_SAIBANOYA SET DATA_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4'", PI_DataNo)
        DbFixture.Exec("UPDATE C04_SAIBANKO SET NEN_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4' AND SETL_YMD = '20270399'", PI_Nen)
    End Sub

    ''' <summary>
    ''' This reads the numbering pair before each test so that Cleanup can restore it; 20270399 is
    ''' the same SETL_YMD key the F35 and Fk01 tests read.
    ''' </summary>
    Private Function Counters() As Object()
        Return New Object() {DbFixture.Scalar("SELECT DATA_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4'"),
                             DbFixture.Scalar("SELECT NEN_NO FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4' AND SETL_YMD = '20270399'")}
    End Function

    '受注A だけが 1 枚の受注伝票（商品 2 行・送料 1 行・伝票外税の消費税行）になり、そのカート行は取込済、保留の受注B は残る
    'ヘッダには受注照会が読む請求先・行数（消費税行を除く）・取引金額合計が入る
    <Fact>
    Public Sub Import_MakesOneOrder_AndKeepsTheHeldOneBack()
        Dim c() As Object = Counters()
        Try
            ' Order B is held, so only order A's two cart rows, R901 and R902, are left to import.
            Dim texts As List(Of String) = RunImport("T901", "Z9SR", m_HtuB)
            Assert.Contains(texts, Function(t) t.Contains("1件の受注伝票を作成しました"))

            Dim ds As New DataSet
            FK01.gcnnMain.ExecuteAdapter("SELECT B.DENKU_CD, B.HIN_CD, B.KIN, B.ZEI, B.IKKATUZEI, B.B_RECORD_NO, H.TOKSK_TNO, H.APPROVAL_FL," &
                                         " H.SEQSK_CD, H.LINE_CNT, H.TOTAL_KIN FROM D06_JYU_HD AS H" &
                                         " INNER JOIN D07_JYU_BD AS B ON B.KAISYA_CD = H.KAISYA_CD AND B.JDATA_NO = H.JDATA_NO" &
                                         " WHERE H.KAISYA_CD = '0001' AND H.TOKSK_CD = 'T901' ORDER BY B.JMEI_SEQ", ds, "")
            Dim rows = ds.Tables(0).Rows
            ' There are four body rows in JMEI_SEQ order: R901's line, R902's line, the shipping
            ' line and the 961 tax line.
            Assert.Equal(4, rows.Count)
            ' TOKSK_TNO keeps the order number without its first ten characters.
            Assert.Equal(m_HtuA.Substring(10), CStr(rows(0)("TOKSK_TNO")))
            Assert.Equal(CInt(FKDef.genmApprovalFl.EndApprove), CInt(rows(0)("APPROVAL_FL")))
            ' LINE_CNT is 3: the two item lines and the shipping line, but not the tax line.
            ' TOTAL_KIN is 2,500 plus the 250 tax.
            Assert.Equal({"T9SQ", "3", "2750"}, {CStr(rows(0)("SEQSK_CD")), CStr(rows(0)("LINE_CNT")), CDec(rows(0)("TOTAL_KIN")).ToString("0")})
            Assert.Equal("R902", CStr(rows(1)("B_RECORD_NO")))
            Assert.Equal("Z9SR", CStr(rows(2)("HIN_CD")))
            ' Shipping is 500 even though both order A rows carry 500, so it is taken once per
            ' order, not summed per line.
            Assert.Equal(500D, CDec(rows(2)("KIN")))
            Assert.Equal("961", CStr(rows(3)("DENKU_CD")))
            ' 250 is 10% of 2,500 (1,000 + 1,000 + 500), and all of it sits on the tax line as
            ' IKKATUZEI.
            Assert.Equal(250D, CDec(rows(3)("IKKATUZEI")))
            ' The imported R901 goes from STATE 2 to 3, while R903 of the held order stays at 2.
            Assert.Equal(3, CInt(DbFixture.Scalar("SELECT STATE FROM App_BB11_CartList WHERE RECORD_NO = 'R901'")))
            Assert.Equal(2, CInt(DbFixture.Scalar("SELECT STATE FROM App_BB11_CartList WHERE RECORD_NO = 'R903'")))
        Finally
            Cleanup(c(0), c(1))
        End Try
    End Sub

    '送料商品が設定されていなければ送料行は作らない（最後の商品行を二重に登録しない）
    <Fact>
    Public Sub Import_WithoutShippingItem_AddsNoShippingLine()
        Dim c() As Object = Counters()
        Try
            RunImport("T901", "", m_HtuB)
            ' With no shipping item only two item lines and the tax line remain, and the tax falls
            ' to 10% of 2,000, which is 200.
            Assert.Equal(3L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM D07_JYU_BD AS B INNER JOIN D06_JYU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.JDATA_NO = B.JDATA_NO WHERE H.TOKSK_CD = 'T901'")))
            Assert.Equal(200D, CDec(DbFixture.Scalar("SELECT B.IKKATUZEI FROM D07_JYU_BD AS B INNER JOIN D06_JYU_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.JDATA_NO = B.JDATA_NO WHERE H.TOKSK_CD = 'T901' AND B.DENKU_CD = '961'")))
        Finally
            Cleanup(c(0), c(1))
        End Try
    End Sub

    '登録されていない得意先の行があれば何も登録せず、カートもそのままで、エラーログに行番号と理由を書く
    <Fact>
    Public Sub Import_WithUnknownCustomer_WritesNothingAndLogsTheError()
        Dim c() As Object = Counters()
        Try
            ' T9XX has no M32_TOKSK row, and no order is held, so the error has to stop both
            ' orders.
            Dim texts As List(Of String) = RunImport("T9XX", "Z9SR", "")
            Dim strMsg As String = texts.First(Function(t) t.Contains("取込データにエラーがありました"))
            ' The log path lies between "詳細は " (4 characters) and " を参照"; the file is read with
            ' the system default encoding and then deleted.
            Dim strPath As String = strMsg.Substring(strMsg.IndexOf("詳細は ") + 4)
            strPath = strPath.Substring(0, strPath.IndexOf(" を参照"))
            Assert.Contains("に登録されていない得意先です", IO.File.ReadAllText(strPath, System.Text.Encoding.Default))
            IO.File.Delete(strPath)
            Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM D06_JYU_HD WHERE TOKSK_CD LIKE 'T9%'")))
            ' All three cart rows stay at STATE 2, so the failed run changed none of them.
            Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM App_BB11_CartList WHERE RECORD_NO LIKE 'R90%' AND STATE <> 2")))
        Finally
            Cleanup(c(0), c(1))
        End Try
    End Sub

    '発注日の無いカート行も一覧に出る（所定納期は空欄）
    <Fact>
    Public Sub List_ShowsALineWithoutOrderDate()
        Dim c() As Object = Counters()
        Try
            ' Only the item master is set up, because this test only lists rows and never imports.
            DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, TANI_NM, LEAD_TIME, GENKA_HOU, HGEN_TNK_NUKI) VALUES ('0001', 'Z901', 'ペン', '本', 2, 0, 60)")
            DbFixture.Exec("INSERT INTO App_BB11_CartList (RECORD_NO, TOKSK_CD, HTU_YMD, HTU_NO, HIN_CD, OUTHIN_NM, SUR, TANI_NM, TANKA_NUKI, KIN_NUKI, KIBOU_NOUKI_YMD," &
                           " GOKEI_SORYO_NUKI, SORYO_KAZEI_URICD, SORYO_ZEIRIT, TAX_PROC_FL, KAZEI_URICD, ZEIRIT, STATE) VALUES " &
                           "('R901', 'T901', '', @p0, 'Z901', 'ペン', 10, '本', 100, 1000, '', 0, 'Z1', 10, 1, 'Z1', 10, 2)", m_HtuA)
            FK01.gstrPgID = "F90"
            Using closer As New MsgBoxCloser, frm As New BtoBOrderImportForm
                frm.Show()
                MsgBoxCloser.CallPrivate(frm, "FncShowItiran")
                ' Listing a row that has an empty HTU_YMD must not show any message box.
                Assert.Empty(closer.Texts)
                Assert.Equal(1, frm.spdMain.ActiveSheet.RowCount)
                Assert.Equal("", frm.spdMain.ActiveSheet.Cells(0, BtoBOrderImportForm.enmCol.KaitoNouki).Text)
                frm.Close()
            End Using
        Finally
            Cleanup(c(0), c(1))
        End Try
    End Sub

End Class
