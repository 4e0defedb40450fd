''' <summary>M021 決算年月日変換 (032): F5 changes a settle date in C02_HANB_NDO and in every table of M021_CODE_CHANGE_TABLE.</summary>
<Collection("db")>
Public Class M021Tests

    ''' <summary>
    ''' The DbFixture argument comes in through xUnit constructor injection for the "db" collection.
    ''' The body keeps nothing from it; the tests reach the database through DbFixture's shared Exec
    ''' and Scalar.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '旧決算年月日 2028/03/99 を新 2028/02/29 にして F5 を実行し、出たメッセージを返す（PI_Check は画面を閉じる前に呼ぶ）
    Private Shared Function RunF5(Optional ByVal PI_Check As Action(Of FRM_M021_001) = Nothing) As List(Of String)
        ' The program ID is set to M021 before the form exists. Cleanup deletes C16_OPE_LOG rows
        ' by PG_ID = 'M021', so the two values must stay the same.
        FK01.gstrPgID = "M021"
        ' The closer is opened first and is still alive when the form is disposed. Its Texts list
        ' is what RunF5 returns to the test.
        Using closer As New MsgBoxCloser, frm As New FRM_M021_001
            'InitDisplay（Load）は FK01_Initialize(True) で起動引数を読むので、画面は表示せずに 旧決算年月日の一覧を作って F5 の処理を呼ぶ
            MsgBoxCloser.CallPrivate(frm, "InitCombo")
            ' The combo text is set directly instead of picking an item. "2028/03/99" corresponds
            ' to the SETL_YMD code 20280399 that each test inserts into C02_HANB_NDO.
            frm.cboSettlingDayOld.Text = "2028/03/99"
            ' From a new date of 2028/02/29, the tests expect two values. The new settle code is
            ' the year and month with 99 (20280299), and the year's TO_YMD is the full date
            ' (20280229).
            frm.txtSettlingDayNew.Value = New Date(2028, 2, 29)
            ' SubF5Syori is private, so it is invoked by reflection. The texts of any messages it
            ' raises end up in closer.Texts.
            MsgBoxCloser.CallPrivate(frm, "SubF5Syori")
            ' The check runs before Close, so it sees the combo exactly as F5 rebuilt it.
            If PI_Check IsNot Nothing Then PI_Check(frm)
            frm.Close()
            ' Texts is read inside the Using block, before the closer is disposed.
            Return closer.Texts
        End Using
    End Function

    ''' <summary>
    ''' The deletes cover both the old and the new settle codes of both years, so rows survive no
    ''' matter where a test fails. The WM021_CODE_CHANGE_CD work table is emptied completely, which
    ''' lets the third test seed it freely.
    ''' </summary>
    Private Shared Sub Cleanup()
        DbFixture.Exec("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD IN ('20280399', '20280299', '20290399', '20290299')")
        DbFixture.Exec("DELETE FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND SETL_YMD IN ('20280399', '20280299', '20290399', '20290299')")
        DbFixture.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND JDATA_NO IN (90901, 90902, 90903)")
        DbFixture.Exec("DELETE FROM M021_RIREKI WHERE KAISYA_CD = '0001'")
        DbFixture.Exec("DELETE FROM WM021_CODE_CHANGE_CD")
        DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE PG_ID = 'M021'")
    End Sub

    '2028/03/99 の期を 2028/02/29 に変える: 販売年度、採番管理子、その期間の受注伝票の決算年月日と履歴が変わり、期間外の伝票はそのまま
    <Fact>
    Public Sub F5_ChangesTheSettleDate_InTheYearAndTheListedTables()
        Try
            ' One sales year for company 0001. It has old code 20280399 and runs from 20270401 to
            ' 20280331, so the new end moves the year's last month.
            DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, KISU, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_12) VALUES ('0001', '20280399', 2, '20270401', '20280331', '20270499', '20280399')")
            DbFixture.Exec("INSERT INTO C04_SAIBANKO (KAISYA_CD, DEN_BNR_CD, SETL_YMD) VALUES ('0001', '4', '20280399')")
            DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_YMD, SETL_YMD) VALUES ('0001', 90901, 90901, '20270415', '20280399'), ('0001', 90902, 90902, '20280320', '20280399')")
            Dim texts As List(Of String) = RunF5(Sub(frm)
                                                     '変換後の一覧は販売年度の今の決算年月日だけ（新しい順）
                                                     Assert.Equal(CInt(DbFixture.Scalar("SELECT COUNT(*) FROM C02_HANB_NDO WHERE KAISYA_CD = '0001'")), frm.cboSettlingDayOld.Items.Count)
                                                     Assert.Equal("2028/02/99", frm.cboSettlingDayOld.Items(0).Text)
                                                 End Sub)
            ' The completion message among the caught texts shows that F5 reached the end of its
            ' update.
            Assert.Contains(texts, Function(t) t.Contains(M021_Const.CMSG_I_UPD_END))
            Assert.Equal("20280229", CStr(DbFixture.Scalar("SELECT TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD = '20280299'")))
            Assert.Equal(1L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4' AND SETL_YMD = '20280299'")))
            Assert.Equal("20280299", CStr(DbFixture.Scalar("SELECT SETL_YMD FROM D06_JYU_HD WHERE JDATA_NO = 90901")))
            Assert.Equal("20280399", CStr(DbFixture.Scalar("SELECT SETL_YMD FROM D06_JYU_HD WHERE JDATA_NO = 90902")))
            ' A history row in M021_RIREKI is keyed by the new settle code.
            Assert.Equal("9999", CStr(DbFixture.Scalar("SELECT UPD_TAN_CD FROM M021_RIREKI WHERE KAISYA_CD = '0001' AND NEW_SETL_YMD = '20280299'")))
        Finally
            Cleanup()
        End Try
    End Sub

    '後の期が有れば、その期も含めて変える: 採番管理子は各期の旧コードから新コードへ、受注伝票は伝票日付の入る新しい期へ
    <Fact>
    Public Sub F5_ChangesEveryFollowingYear_InTheListedTables()
        Try
            ' The second year starts the day after the first ends. Both must get new codes:
            ' 20280399 becomes 20280299, and 20290399 becomes 20290299.
            DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, KISU, FROM_YMD, TO_YMD, MON_SIMYMD_1, MON_SIMYMD_12) VALUES " &
                           "('0001', '20280399', 2, '20270401', '20280331', '20270499', '20280399'), ('0001', '20290399', 3, '20280401', '20290331', '20280499', '20290399')")
            DbFixture.Exec("INSERT INTO C04_SAIBANKO (KAISYA_CD, DEN_BNR_CD, SETL_YMD) VALUES ('0001', '4', '20280399'), ('0001', '4', '20290399')")
            DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, DEN_YMD, SETL_YMD) VALUES ('0001', 90903, 90903, '20280320', '20280399')")
            Assert.Contains(RunF5(), Function(t) t.Contains(M021_Const.CMSG_I_UPD_END))
            ' string_agg with ORDER BY gives one string in a fixed order. The IN list includes the
            ' old codes, so a numbering row left on an old code would appear in the string and
            ' fail the check.
            Assert.Equal("20280299,20290299", CStr(DbFixture.Scalar("SELECT string_agg(SETL_YMD, ',' ORDER BY SETL_YMD) FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = '4' AND SETL_YMD IN ('20280399', '20280299', '20290399', '20290299')")))
            Assert.Equal("20290299", CStr(DbFixture.Scalar("SELECT SETL_YMD FROM D06_JYU_HD WHERE JDATA_NO = 90903")))
        Finally
            Cleanup()
        End Try
    End Sub

    '期の行を作れなければ（販売年度の開始日が空）、作業テーブルにも書かずに止まる
    <Fact>
    Public Sub F5_StopsWhenAYearCannotBeBuilt()
        Try
            ' FROM_YMD is empty, so F5 cannot build the year row.
            DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, KISU, FROM_YMD, TO_YMD) VALUES ('0001', '20280399', 2, '', '20280331')")
            DbFixture.Exec("INSERT INTO WM021_CODE_CHANGE_CD (OLD_SETL_YMD, NEW_SETL_YMD, NEW_AD_START, NEW_AD_END) VALUES ('19990399', '19990299', '19980401', '19990228')")
            Assert.DoesNotContain(RunF5(), Function(t) t.Contains(M021_Const.CMSG_I_UPD_END))
            Assert.Equal(1L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM WM021_CODE_CHANGE_CD WHERE OLD_SETL_YMD = '19990399'")))
            ' LIKE '2028%' finds the year whatever its code is. It must still hold the old code
            ' 20280399.
            Assert.Equal("20280399", CStr(DbFixture.Scalar("SELECT SETL_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = '0001' AND SETL_YMD LIKE '2028%'")))
        Finally
            Cleanup()
        End Try
    End Sub

End Class
