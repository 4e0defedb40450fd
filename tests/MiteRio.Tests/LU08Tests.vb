''' <summary>LU08 売上入金日計表 (001): the work table built per amount column and read back per day, per page key.</summary>
<Collection("db")>
Public Class LU08Tests

    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '画面の F5 と同じ順：端末のワークをクリアし、金額項目ごとにワークを作り、日ごとの表を読む
    Private Shared Function RunJob(ByVal PI_Group As MDL_LU08_001.enmGroupKey, ByVal PI_JogaiAllZero As Boolean) As DataSet
        Dim strMsg As String = ""
        Dim ds As New DataSet
        MDL_LU08_Main.m_Joken.Initialize()
        MDL_LU08_Main.m_Joken.DenYmdFr = "20260105"
        MDL_LU08_Main.m_Joken.DenYmdTo = "20260107"
        MDL_LU08_Main.m_Joken.TokskCdFr = "T981"
        MDL_LU08_Main.m_Joken.TokskCdTo = "T982"
        MDL_LU08_Main.m_Joken.groupKey = PI_Group
        MDL_LU08_Main.m_Joken.kaiPage = (PI_Group <> MDL_LU08_001.enmGroupKey.none)
        MDL_LU08_Main.m_Joken.JogaiAllZero = PI_JogaiAllZero
        MDL_LU08_Main.m_Joken.JigyouCd = ""
        ' m_frmSyori is set for the whole job, then closed and cleared in Finally, even when an
        ' assert fails.
        MDL_LU08_Main.m_frmSyori = New FRM_COM09_001(Nothing, True)
        Try
            ' Clearing this terminal's work rows first keeps a previous run's amounts out of the
            ' totals.
            Assert.Equal(0, FK06_ClearWkTbl("WLU08_URI_NIKKEI", strMsg))
            ' There is one build pass per sales column and one per receipt column; strMsg is shown
            ' as the assert message when a pass fails.
            For Each strCol As String In MDL_LU08_001.m_uriCol
                Assert.True(MDL_LU08_001.FncMakeWkTbl_Uri(strCol, strMsg) = 0, strMsg)
            Next
            For Each strCol As String In MDL_LU08_001.m_nykCol
                Assert.True(MDL_LU08_001.FncMakeWkTbl_Nyk(strCol, strMsg) = 0, strMsg)
            Next
            Assert.True(MDL_LU08_001.GetData(ds, strMsg) = 0, strMsg)
        Finally
            MDL_LU08_Main.m_frmSyori.Close()
            MDL_LU08_Main.m_frmSyori = Nothing
        End Try
        Return ds
    End Function

    ''' <summary>
    ''' This inserts two customers, three sales slips and one receipt, runs the test, then removes
    ''' them and this terminal's work rows.
    ''' </summary>
    Private Shared Sub WithSlips(ByVal PI_Test As Action)
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_RM) VALUES ('0001', 'T981', '甲'), ('0001', 'T982', '乙')")
            ' 998103 has KEIJO_FL 0, so its 9,000 must not appear in any total.
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_YMD, KEIJO_FL, TOKSK_CD) VALUES ('0001', 998101, '20260105', 1, 'T981'), " &
                           "('0001', 998102, '20260107', 1, 'T982'), ('0001', 998103, '20260107', 0, 'T982')")
            ' The lines are 510 with 1,000 (+100 tax), 511 with −200 (−20), and 530 with 500
            ' (+50); the totals below come from these.
            DbFixture.Exec("INSERT INTO D12_URI_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, ZEIOFF, IKKATUZEI) VALUES " &
                           "('0001', 998101, 1, '510', 1000, 100), ('0001', 998101, 2, '511', -200, -20), ('0001', 998102, 1, '530', 500, 50), ('0001', 998103, 1, '510', 9000, 900)")
            DbFixture.Exec("INSERT INTO D71_NYUKN_HD (KAISYA_CD, DATA_NO, DEN_YMD, TOKSK_CD) VALUES ('0001', 998101, '20260107', 'T981')")
            DbFixture.Exec("INSERT INTO D72_NYUKN_BD (KAISYA_CD, DATA_NO, MEI_SEQ, DENKU_CD, KIN) VALUES ('0001', 998101, 1, '612', 700), ('0001', 998101, 2, '610', 300)")
            PI_Test()
        Finally
            DbFixture.Exec("DELETE FROM D72_NYUKN_BD WHERE KAISYA_CD = '0001' AND DATA_NO = 998101")
            DbFixture.Exec("DELETE FROM D71_NYUKN_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 998101")
            DbFixture.Exec("DELETE FROM D12_URI_BD WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 998101 AND 998103")
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO BETWEEN 998101 AND 998103")
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD IN ('T981', 'T982')")
            DbFixture.Exec("DELETE FROM WLU08_URI_NIKKEI WHERE TANID = 'PC01'")
        End Try
    End Sub

    '改ページなし・ゼロ日除外：伝票のある日だけ、伝区ごとの列に分かれ、計上しない伝票は入らず、合計行が付く
    <Fact>
    Public Sub GetData_DaysWithSlipsAndTotalRow()
        WithSlips(Sub()
                      Dim dt As DataTable = RunJob(MDL_LU08_001.enmGroupKey.none, True).Tables(0)
                      ' With JogaiAllZero the 6th has no slips and is dropped; the last row has an
                      ' empty YMD and is the total row.
                      Assert.Equal({"20260105", "20260107", ""}, dt.Rows.Cast(Of DataRow).Select(Function(r) r("YMD").ToString).ToArray)
                      Dim tot As DataRow = dt.Rows(2)
                      Assert.Equal("合計", tot("MD"))
                      ' 1,500 = 1,000 (510) + 500 (530); 1,300 = 1,500 − 200; and 1,430 adds the
                      ' tax 100 − 20 + 50 = 130.
                      Assert.Equal(1500D, CDec(tot("URI_URIAGE")))
                      Assert.Equal(-200D, CDec(tot("URI_HENPIN")))
                      Assert.Equal(1300D, CDec(tot("URI_JUN_URIAGE")))
                      Assert.Equal(1430D, CDec(tot("URI_GOKEI")))
                      ' In this data 612 fills NYK_GENKIN and 610 fills NYK_FURIKOMI.
                      Assert.Equal(700D, CDec(tot("NYK_GENKIN")))
                      Assert.Equal(300D, CDec(tot("NYK_FURIKOMI")))
                      Assert.Equal(1000D, CDec(tot("NYK_GOKEI")))
                      ' Row 1 is 20260107, a Wednesday.
                      Assert.Equal("(水)", dt.Rows(1)("YOUBI"))
                  End Sub)
    End Sub

    '得意先で改ページ・ゼロ日も出す：得意先ごとの表に期間の全日と合計行、最後の表に会社計行
    <Fact>
    Public Sub GetData_PerCustomerAllDaysAndCompanyTotal()
        WithSlips(Sub()
                      Dim ds As DataSet = RunJob(MDL_LU08_001.enmGroupKey.Toksk, False)
                      ' There is one table per customer, named by code and short name.
                      Assert.Equal({"T981 甲", "T982 乙"}, ds.Tables.Cast(Of DataTable).Select(Function(t) t.TableName).ToArray)
                      Dim dt1 As DataTable = ds.Tables(0)
                      ' All three days appear because JogaiAllZero is False, and the receipt of
                      ' the 7th is on row 2.
                      Assert.Equal({"01/05", "01/06", "01/07", "合計"}, dt1.Rows.Cast(Of DataRow).Select(Function(r) r("MD").ToString).ToArray)
                      Assert.Equal(1000D, CDec(dt1.Rows(2)("NYK_GOKEI")))
                      Dim dt2 As DataTable = ds.Tables(1)
                      ' The last table ends with the company total for both customers: sales of
                      ' 1,000 from T981 and 500 from T982, and the single receipt of 1,000.
                      Assert.Equal("会社計", dt2.Rows(dt2.Rows.Count - 1)("MD"))
                      Assert.Equal(1500D, CDec(dt2.Rows(dt2.Rows.Count - 1)("URI_URIAGE")))
                      Assert.Equal(1000D, CDec(dt2.Rows(dt2.Rows.Count - 1)("NYK_GOKEI")))
                  End Sub)
    End Sub

End Class
