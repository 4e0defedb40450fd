''' <summary>LU20 回収予定表 (013): 入金作成 from the checked schedule rows, and its check against the current billing.</summary>
<Collection("db")>
Public Class LU20Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    ''' <summary>
    ''' The schedule is fixed at 1,600 and the advance part at 600, so PI_UrikKin 1,000 matches it
    ''' and 1,100 does not.
    ''' </summary>
    Private Shared Sub WithSchedule(ByVal PI_UrikKin As Decimal, ByVal PI_Test As Action)
        Try
            ' T984 is its own billing customer, and TOKSK_KM is the field the kana-ordered list
            ' sorts by.
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM, TOKSK_KM, SEQSK_CD, OYA_FL, SIME_TYPE, SIME_YMD1) VALUES ('0001', 'T984', '丁', 'ﾃｲ', 'T984', 1, 0, 99)")
            DbFixture.Exec("INSERT INTO R13_KAISYU_YOTEI (KAISYA_CD, SEQSK_CD, SIME_YMD, KAISYU_YMD, KAISYU_KIN, KAISYU_SYU_FL) VALUES ('0001', 'T984', '20261199', '20261220', 1600, 1)")
            ' The billing splits into DEN_BNR_CD 5 / 510 for the receivable part and H / H21 for
            ' the 600 advance part; their sum is what gets compared with KAISYU_KIN.
            DbFixture.Exec("INSERT INTO R12_SEIQ (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD, SEQSK_CD, SEIQ_YMD, ZEIOFF, IKKATUZEI) VALUES " &
                           "('0001', '5', 998401, '510', 'T984', '20261199', @p0, 0), ('0001', 'H', 998402, 'H21', 'T984', '20261199', 600, 0)", PI_UrikKin)
            PI_Test()
        Finally
            ' The body rows are deleted first because they are found through T984's headers.
            DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = '0001' AND DATA_NO IN (SELECT DATA_NO FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T984')")
            DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T984'")
            For Each strTbl As String In {"R11_URINYUKN", "R12_SEIQ", "R14_URINYUKNMAE", "R13_KAISYU_YOTEI"}
                DbFixture.Exec("DELETE FROM " & strTbl & " WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T984'")
            Next
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'T984'")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'LU20'")
        End Try
    End Sub

    '検索して全選択し、F5 入金作成（確認は Yes）。メッセージを返す
    Private Shared Function SearchAndCreate(ByVal PI_Tyohyo As MDL_LU20_001.TyohyoSyu) As List(Of String)
        FK01.gstrPgID = "LU20"
        Using closer As New MsgBoxCloser, frm As New FRM_LU20_001
            frm.Show()
            ' SelectedIndex is set straight from the TyohyoSyu value, so the enum order has to
            ' follow the combo's items.
            frm.cboTyohyo.SelectedIndex = PI_Tyohyo
            frm.txtKikanFr.Value = New Date(2026, 12, 1)
            frm.txtKikanTo.Value = New Date(2026, 12, 31)
            frm.txtSimeYmd.Value = New Date(2026, 11, 30)
            frm.chkShowAddNykDen.Checked = True
            frm.txtNykYmd.Value = New Date(2026, 12, 20)
            MsgBoxCloser.CallPrivate(frm, "btnSearch_Click", Nothing, EventArgs.Empty)
            ' btnAll_Click selects every listed row before F5 creates the slips.
            MsgBoxCloser.CallPrivate(frm, "btnAll_Click", frm.btnAll, EventArgs.Empty)
            MsgBoxCloser.CallPrivate(frm, "SubF5Syori")
            frm.Close()
            Return closer.Texts
        End Using
    End Function

    '請求額の売掛分 1000・前受分 600、回収予定 振込 1600：前受の伝区 680 に 600、振込 610 に 1000 の入金伝票
    '（カナ順の一覧でも請求先コードで作る）
    <Fact>
    Public Sub F5_MakesPaymentSlipWithAdvancePart()
        WithSchedule(1000D, Sub()
                                Dim texts As List(Of String) = SearchAndCreate(MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm)
                                Assert.Contains(texts, Function(t) t.Contains("1件の入金伝票を作成しました"))
                                ' The header takes txtNykYmd as DEN_YMD, and its TOTAL_KIN is the
                                ' full 1,600 of the schedule.
                                Assert.Equal("20261220|20261299|1600", DbFixture.Scalar("SELECT DEN_YMD || '|' || SIME_YMD || '|' || CAST(TOTAL_KIN AS integer) FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T984'"))
                                ' The 600 advance part goes on 680 first, and the remaining 1,000
                                ' on 610.
                                Assert.Equal("680:600,610:1000", DbFixture.Scalar("SELECT string_agg(B.DENKU_CD || ':' || CAST(B.KIN AS integer), ',' ORDER BY B.MEI_SEQ) FROM D72_NYUKN_BD AS B " &
                                                                                  "INNER JOIN D71_NYUKN_HD AS H ON H.KAISYA_CD = B.KAISYA_CD AND H.DATA_NO = B.DATA_NO WHERE H.SEQSK_CD = 'T984'"))
                            End Sub)
    End Sub

    '回収予定額と現在の請求額が違えば作らない
    <Fact>
    Public Sub F5_RefusesWhenBillingChanged()
        WithSchedule(1100D, Sub()
                                Dim texts As List(Of String) = SearchAndCreate(MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskCd)
                                ' With 1,100 the billing adds up to 1,700 against the 1,600
                                ' scheduled, so no header is written.
                                Assert.Contains(texts, Function(t) t.Contains("回収予定額と現在の請求額が異なる"))
                                Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND SEQSK_CD = 'T984'")))
                            End Sub)
    End Sub

    '営業担当者別の一覧でも、営業担当の無い請求先が出て入金伝票を作れる
    <Fact>
    Public Sub F5_ByRepListsACustomerWithoutARep()
        WithSchedule(1000D, Sub()
                                ' T984 has no EIG_TNT_CD, yet it must still be listed and paid in
                                ' this list type.
                                Dim texts As List(Of String) = SearchAndCreate(MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd)
                                Assert.Contains(texts, Function(t) t.Contains("1件の入金伝票を作成しました"))
                            End Sub)
    End Sub

End Class
