''' <summary>請求書 DL18 (012 MDL_DL18_001 with FkCommon's MDL_FK26_SEIQ): the invoice data, SEIQ_FL and the shared settings.</summary>
<Collection("db")>
Public Class DL18Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '請求先 ZT901（得意先 ZT902 も ZT901 に請求）の 2026/04 締: 売上・契約（税は別行）・入金と請求残高
    Private Shared Sub InsertSlips()
        ' ZT902 carries SEQSK_CD ZT901, so its sale is billed to ZT901, and the customer range
        ' used below returns one billing row.
        DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, SEQSK_CD) VALUES ('0001', 'ZT901', '請求先', 'ZT901'), ('0001', 'ZT902', '支店', 'ZT901')")
        ' Both slip codes get GENKAKE_FL 1. The assertions below show that only sales lines with
        ' such a code are read, so the 590 and 591 lines have no row here and are left out unless
        ' the remark (590) is asked for.
        DbFixture.Exec("INSERT INTO C06_DENKU (KAISYA_CD, DENKU_CD, DENKU_RM, GENKAKE_FL) VALUES ('0001', 'Z10', '掛売', 1), ('0001', 'Z60', '入金', 1)")
        DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, SEQSK_CD, DEN_YMD, DEN_NO, TOKSK_CD, KEIJO_FL, SIME_YMD) VALUES ('0001', 99001, 'ZT901', '20260410', 5001, 'ZT902', 1, '20260499')")
        ' The slip has three lines: the Z10 line of 2000, a 590 line of 0 that is read only when
        ' the remark is printed, and a 591 line of 500 that is never read.
        DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN) VALUES ('0001', 99001, 1, 1, 'Z10', 2000), ('0001', 99001, 2, 2, '590', 0), ('0001', 99001, 3, 3, '591', 500)")
        DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, SEQSK_CD, TOKSK_CD, DENKU_CD, KIN, IKKATUZEI, TAX_PROC_FL, KYK_URI_TYPE_FL, SIME_YMD) VALUES ('0001', 99101, 7001, '20260401', 'ZT901', 'ZT901', 'Z10', 30000, 3000, 1, 1, '20260499')")
        DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, SEQSK_CD, TOKSK_CD, DEN_YMD, DEN_NO, SIME_YMD) VALUES ('0001', 99201, 'ZT901', 'ZT901', '20260420', 6001, '20260499')")
        DbFixture.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, LINE_NO, DENKU_CD, KIN) VALUES ('0001', 99201, 1, 1, 'Z60', 10000)")
        ' ZEIOFF plus IKKATUZEI gives 2000+200=2200 for the sale and 30000+3000=33000 for the
        ' contract, and the payment counts as -10000. Row 99000 sits on the carry-forward date and
        ' row 99002 in the next closing, so both fall outside the balance.
        DbFixture.Exec("INSERT INTO R12_SEIQ (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, SEIQ_YMD, ZEIOFF, IKKATUZEI) VALUES " &
                       "('0001', '5', 99000, 'Z10', 'ZT901', '20260331', 777, 0), ('0001', '5', 99001, 'Z10', 'ZT901', '20260499', 2000, 200), " &
                       "('0001', 'H', 99101, 'Z10', 'ZT901', '20260499', 30000, 3000), ('0001', '6', 99201, 'Z60', 'ZT901', '20260499', -10000, 0), ('0001', '5', 99002, 'Z10', 'ZT901', '20260599', 999, 0)")
        ' This is the 5000 carried forward that opens the balance asserted in the test.
        DbFixture.Exec("INSERT INTO M63_SEQSK_ZAN (KAISYA_CD, SEQSK_CD, ST_SEZN_YMD, ST_SEZN_KIN) VALUES ('0001', 'ZT901', '20260331', 5000)")
    End Sub

    ''' <summary>
    ''' It removes the rows InsertSlips adds, keyed by the same codes and DATA_NO values, and is
    ''' called from Finally so a failed assertion still cleans up.
    ''' </summary>
    Private Shared Sub DeleteSlips()
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD LIKE 'ZT9%'")
        DbFixture.Exec("DELETE FROM C06_DENKU WHERE KAISYA_CD = '0001' AND DENKU_CD IN ('Z10', 'Z60')")
        DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO = 99001")
        DbFixture.Exec("DELETE FROM D12_URI_BD WHERE DATA_NO = 99001")
        DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE DATA_NO = 99101")
        DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE DATA_NO = 99201")
        DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE DATA_NO = 99201")
        ' Deleting by billing customer covers all five R12_SEIQ rows inserted above, including the
        ' two outside the closing.
        DbFixture.Exec("DELETE FROM R12_SEIQ WHERE SEQSK_CD = 'ZT901'")
        DbFixture.Exec("DELETE FROM M63_SEQSK_ZAN WHERE SEQSK_CD = 'ZT901'")
    End Sub

    '締日で請求先と残高を読み（F5）、選んだ請求先の売上・契約・入金の明細を読む（F6）
    <Fact>
    Public Sub GetData_Seiqsyo_ReadsSalesContractTaxLineAndPayments()
        Dim strMsg As String = ""
        Try
            InsertSlips()
            ' Initialize resets the shared conditions before the closing date and the ZT9..ZT99
            ' range are set. The range takes in both ZT901 and ZT902, yet one row comes back
            ' because ZT902 bills to ZT901.
            MDL_FK26_SEIQ.gusrFK26_Joken.Initialize()
            MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd = "20260430"
            MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdFr = "ZT9"
            MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdTo = "ZT99"
            Assert.Equal(0, MDL_FK26_SEIQ.FK26_GetData_Seqsk(strMsg))
            Assert.Equal(1, MDL_FK26_SEIQ.gdtFK26_Seqsk.Rows.Count)
            '繰越 5000 + 4月締の 2200 + 33000 - 10000（繰越日以前と5月締は入らない）
            Assert.Equal(30200D, CDec(MDL_FK26_SEIQ.gdtFK26_Seqsk.Rows(0)("KONZAN")))

            ' The billing list read by FK26_GetData_Seqsk becomes the print selection whose
            ' details GetData_Seiqsyo reads.
            MDL_DL18_001.m_dtPrintOn = MDL_FK26_SEIQ.gdtFK26_Seqsk
            MDL_DL18_Main.m_Joken.Initialize()
            MDL_DL18_Main.m_Joken.injiNykMei = True
            ' GetData_Seiqsyo is run with a processing form set in m_frmSyori, and the Finally
            ' block closes that form.
            MDL_DL18_Main.m_frmSyori = New FRM_COM09_001(Nothing, True, "請求データの読込")
            Assert.Equal(0, MDL_DL18_001.GetData_Seiqsyo(strMsg))
            Dim dtUri As DataTable = MDL_DL18_001.m_dsSeq.Tables("SeqUriage")
            '売上は現掛区分の行だけ（摘要 590・除外 591 は入らない）、契約は本体行と一括税の行
            Assert.Equal({"5:1", "H:1", "H:" & FK01.gunyTAX_LAST_LINE_NO}, dtUri.Rows.Cast(Of DataRow).Select(Function(r) r("DEN_BNR_CD") & ":" & r("LINE_NO")).ToArray)
            ' The contract body line keeps IKKATUZEI 0, while the 3000 sits on the separate tax
            ' line numbered FK01.gunyTAX_LAST_LINE_NO.
            Assert.Equal({0D, 3000D}, {CDec(dtUri.Rows(1)("IKKATUZEI")), CDec(dtUri.Rows(2)("IKKATUZEI"))})
            ' The payment comes back as the positive body amount 10000, not as the -10000 of
            ' R12_SEIQ.
            Assert.Equal(10000D, CDec(MDL_DL18_001.m_dsSeq.Tables("SeqNyukin").Rows(0)("KIN")))
            ' Three rows are expected, the same count as the seeded sale, contract and payment
            ' slips.
            Assert.Equal(3, MDL_DL18_001.m_dtSeqskDen.Rows.Count)

            '摘要を印字するときは 590 の行も読む
            MDL_DL18_Main.m_Joken.injiTekiyo = True
            Assert.Equal(0, MDL_DL18_001.GetData_Seiqsyo(strMsg))
            ' With the remark printed, the 590 line is added to the three earlier rows, giving
            ' four.
            Assert.Equal(4, MDL_DL18_001.m_dsSeq.Tables("SeqUriage").Rows.Count)
        Finally
            If MDL_DL18_Main.m_frmSyori IsNot Nothing Then MDL_DL18_Main.m_frmSyori.Close()
            DeleteSlips()
        End Try
    End Sub

    '請求済: 途中の請求先が消えていれば全体を戻し、消えた請求先を伝える
    <Fact>
    Public Sub UpdateFl_SEIQ_FL_RollsBackWhenACustomerIsGone()
        Dim strMsg As String = ""
        Try
            ' SEIQ_FL is left unset here, and the first check below shows it reads 0.
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD) VALUES ('0001', 'ZT901', 'ZT901')")
            Dim dt As New DataTable
            dt.Columns.Add("SEQSK_CD", GetType(String))
            dt.Rows.Add("ZT901")
            dt.Rows.Add("ZT9XX")
            MDL_DL18_001.m_dtPrintOn = dt
            ' ZT901 comes first and exists, but ZT9XX does not. The -255 result with ZT901 still
            ' at 0 shows that the already updated first row was rolled back with the whole run.
            Assert.Equal(-255, MDL_DL18_001.UpdateFl_SEIQ_FL(strMsg))
            Assert.Equal("他の端末または他の処理により削除されています（得意先コード= ZT9XX）", strMsg)
            Assert.Equal(0, CInt(DbFixture.Scalar("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT901'")))
            ' Dropping the missing customer leaves only ZT901, and this time it gets SEIQ_FL 1.
            dt.Rows.RemoveAt(1)
            Assert.Equal(0, MDL_DL18_001.UpdateFl_SEIQ_FL(strMsg))
            Assert.Equal(1, CInt(DbFixture.Scalar("SELECT SEIQ_FL FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT901'")))
        Finally
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT901'")
        End Try
    End Sub

    '共有設定: 保存した印字条件が次の起動（Joken.Initialize）で戻る
    <Fact>
    Public Sub SharedSettings_WrittenAndReadBack()
        Try
            With MDL_DL18_Main.m_Joken
                .Initialize()
                .injiKubunKisai = False
                .injiNykMei = True
                .koSort = MDL_DL18_001.enmKoSort.YmdToksk
                .gokeiUriOnly = True
                .FuyoFukumu = True
                .SurInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Zero
                .TankaInjiDecZero = MDL_DL18_001.enmInjiDecimalZero.Nasi
            End With
            ' WriteUnyo_Kyoyu stores the conditions in C15_UNYO under PG_ID DL18, and 16 rows is
            ' the count the table holds after one save.
            MDL_DL18_001.WriteUnyo_Kyoyu()
            Assert.Equal(16, CInt(DbFixture.Scalar("SELECT COUNT(*) FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'DL18'")))
            ' A fresh Joken instance means the values asserted below come from C15_UNYO through
            ' Initialize and not from fields left on the old object.
            MDL_DL18_Main.m_Joken = New MDL_DL18_001.Joken
            MDL_DL18_Main.m_Joken.Initialize()
            With MDL_DL18_Main.m_Joken
                ' injiTekiyo was never set before saving, so it reads back as False.
                Assert.Equal({False, True, True, True, False}, {.injiKubunKisai, .injiNykMei, .gokeiUriOnly, .FuyoFukumu, .injiTekiyo})
                Assert.Equal(MDL_DL18_001.enmKoSort.YmdToksk, .koSort)
                Assert.Equal({MDL_DL18_001.enmInjiDecimalZero.Zero, MDL_DL18_001.enmInjiDecimalZero.Nasi}, {.SurInjiDecZero, .TankaInjiDecZero})
            End With
        Finally
            ' Removing the saved rows keeps later calls to Joken.Initialize from reading these
            ' values back.
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'DL18'")
        End Try
    End Sub

End Class
