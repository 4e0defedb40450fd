''' <summary>
''' The shared lookups of FkCommon: the code box, the master search dialog, the slip lookups FK03 (発注・受注・
''' 仕入・売上), the contract lookup ContractSearch with FRM_FK03_KYK, the list dialog FK05, and CLS_M20_Jigyou.
''' Dialogs are driven as a user does through a timer that acts on the open dialog while ShowDialog runs.
''' </summary>
<Collection("db")>
Public Class LookupTests

    ''' <summary>
    ''' Slips in these tests are dated today; the invariant format info keeps the Gregorian yyyyMMdd
    ''' form whatever the thread's culture, and the value is fixed once for the whole run.
    ''' </summary>
    Private Shared ReadOnly s_Ymd As String = Now.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)

    ''' <summary>
    ''' Takes the "db" collection's DbFixture from xUnit and keeps nothing of it.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    '画面の部品（WithEvents はプロパティ、それ以外はフィールド）
    Private Shared Function Member(ByVal PI_Obj As Object, ByVal PI_Name As String) As Object
        ' Both public and non-public instance members are searched; a name that is neither a
        ' property nor a field makes GetField return Nothing, and the GetValue call then throws.
        Dim flg As Reflection.BindingFlags = Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Public
        Dim prop As Reflection.PropertyInfo = PI_Obj.GetType.GetProperty(PI_Name, flg)
        If prop IsNot Nothing Then Return prop.GetValue(PI_Obj)
        Return PI_Obj.GetType.GetField(PI_Name, flg).GetValue(PI_Obj)
    End Function

    ''' <summary>
    ''' Only non-public instance methods are found, so a public one fails the same way; Invoke
    ''' copies ByRef results back into PI_Args, which Found relies on.
    ''' </summary>
    Private Shared Function CallPrivate(ByVal PI_Obj As Object, ByVal PI_Name As String, ByVal ParamArray PI_Args() As Object) As Object
        Return PI_Obj.GetType.GetMethod(PI_Name, Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).Invoke(PI_Obj, PI_Args)
    End Function

    '画面の検索 SQL（MakeSqlRead）を実行し、指定列の値を返す
    Private Shared Function Found(ByVal PI_Form As Object, ByVal PI_Col As String) As String()
        ' After the call, args(0) holds the SQL that MakeSqlRead built; the array has two elements
        ' to match its two arguments.
        Dim args() As Object = {"", ""}
        Assert.Equal(0, CInt(CallPrivate(PI_Form, "MakeSqlRead", args)))
        Dim ds As New DataSet
        Dim rc As Com01Def.Com01Err = FK01.gcnnMain.ExecuteAdapter(CStr(args(0)), ds, "")
        Assert.True(rc = Com01Def.Com01Err.Ok OrElse rc = Com01Def.Com01Err.Inv, FK01.gcnnMain.ErrorMessage)
        ' Values are trimmed and sorted, so padded numbers such as '    99001' compare as "99001"
        ' and the query's own order does not matter.
        Return ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CStr(r(PI_Col)).Trim).OrderBy(Function(s) s).ToArray
    End Function

    'ダイアログを開いている間、PI_Step を 0.1 秒ごとに呼ぶ（True で終わり）。20 秒で開いている画面を閉じる
    Private Shared Sub WhileShown(ByVal PI_Show As Action, ByVal PI_Step As Func(Of Boolean))
        ' ShowDialog blocks this thread, but its message loop still fires this WinForms timer on
        ' the same thread, so each step runs while the dialog is open.
        Dim sw As Stopwatch = Stopwatch.StartNew
        Dim tmr As New System.Windows.Forms.Timer With {.Interval = 100}
        AddHandler tmr.Tick, Sub()
                                 ' The timer stops during the step, so a slow step, or one that
                                 ' opens a message box, is not entered again by the next tick; it
                                 ' restarts only when the step returns False.
                                 tmr.Stop()
                                 ' After 20 s, every open modal form is closed, which ends
                                 ' ShowDialog, and the step is not called again.
                                 If sw.ElapsedMilliseconds > 20000 Then
                                     For Each frm As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms.Cast(Of System.Windows.Forms.Form).ToArray
                                         ' Only modal forms are closed, so owner forms that were
                                         ' not shown modally stay open.
                                         If frm.Modal Then frm.Close()
                                     Next
                                 ElseIf Not PI_Step() Then
                                     tmr.Start()
                                 End If
                             End Sub
        ' Started before PI_Show, since PI_Show does not return until the dialog closes.
        tmr.Start()
        Try
            PI_Show()
        Finally
            tmr.Dispose()
        End Try
    End Sub

    '得意先コードを入れて抜けると略称が出る。無いコードは消え、略称も消える
    <Fact>
    Public Sub CdCheck_FillsTheNameLabel()
        Try
            ' ZT01 has the short name テスト得意先, the value the label must show.
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'ZT01', 'ZT01', 'テスト得意先株式会社', 'テスト得意先')")
            Using box As New Ctl_GcCdBox, lbl As New System.Windows.Forms.Label
                box.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
                box.orgLabelRm = lbl
                ' With this on, an unknown code is wiped from the box as well as its name from the
                ' label.
                box.orgInvalidCdClear = True
                box.Text = "ZT01"
                ' CdCheck is called directly instead of moving the focus.
                box.CdCheck()
                Assert.Equal("テスト得意先", lbl.Text)
                ' ZT99 is not in M32_TOKSK.
                box.Text = "ZT99"
                box.CdCheck()
                Assert.Equal({"", ""}, {box.Text, lbl.Text})
            End Using
        Finally
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT01'")
        End Try
    End Sub

    'マスタ検索: 得意先の検索画面で全検索して選ぶと、得意先の内容が返る
    <Fact>
    Public Sub SearchToksk_PicksFromTheSearchDialog()
        ' Starts at -1, so a lookup that never sets it fails the assert on 0.
        Dim intRtn As Integer = -1
        Try
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, TOKSK_KM, TOKSK_NM1, TOKSK_RM) VALUES ('0001', 'ZT01', 'ZT01', 'ﾃｽﾄ', 'テスト得意先株式会社', 'テスト得意先')")
            Dim blnSearched As Boolean = False
            ' With True, the call shows FRM_FK02_001 and blocks until it closes; the step drives
            ' the dialog.
            WhileShown(Sub() intRtn = FK02.FK02_Search_Toksk("", True),
                       Function()
                           Dim frm As System.Windows.Forms.Form = System.Windows.Forms.Application.OpenForms.OfType(Of FRM_FK02_001).FirstOrDefault
                           ' Waits while the dialog is missing, hidden or disabled.
                           If frm Is Nothing OrElse Not frm.Visible OrElse Not frm.Enabled Then Return False
                           ' The first ready tick runs the F4 search; the pick waits for a later
                           ' tick, by which time the search call has returned and the list is
                           ' filled.
                           If Not blnSearched Then
                               blnSearched = True
                               CallPrivate(frm, "btnSearchF4_Click", frm, EventArgs.Empty)
                               Return False
                           End If
                           With CType(Member(frm, "spdMain"), FarPoint.Win.Spread.FpSpread).ActiveSheet
                               For intRow As Integer = 0 To .RowCount - 1
                                   ' Makes the ZT01 row active; if several rows match, the last
                                   ' one wins, and if none does, the active row is left as it was.
                                   If .Cells(intRow, 0).Text.Trim = "ZT01" Then .SetActiveCell(intRow, 0)
                               Next
                           End With
                           CallPrivate(frm, "btnOk_Click", frm, EventArgs.Empty)
                           Return True
                       End Function)
            Assert.Equal(0, intRtn)
            ' The pick is read back from the shared FK02.gusrFK02_Toksk.
            Assert.Equal({"ZT01", "テスト得意先株式会社"}, {FK02.gusrFK02_Toksk.TOKSK_CD, FK02.gusrFK02_Toksk.TOKSK_NM1})
        Finally
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD = 'ZT01'")
        End Try
    End Sub

    '得意先の相殺仕入先名は、請求先のではなく得意先自身の相殺仕入先のもの
    <Fact>
    Public Sub SearchToksk_OffsettingSupplierNameIsTheCustomersOwn()
        Try
            DbFixture.Exec("INSERT INTO M42_SIRSK (KAISYA_CD, SIRSK_CD, SIRSK_RM) VALUES ('0001', 'ZS1', '相殺A'), ('0001', 'ZS2', '相殺B')")
            ' ZT01 bills to ZT02; ZT01's own offsetting supplier is ZS1 and ZT02's is ZS2, so the
            ' two answers can be told apart.
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, SEQSK_CD, SOUSAI_SIRSK_CD) VALUES ('0001', 'ZT02', 'ZT02', 'ZS2'), ('0001', 'ZT01', 'ZT02', 'ZS1')")
            ' A code with False reads the customer without a dialog, so no WhileShown is needed.
            Assert.Equal(0, FK02.FK02_Search_Toksk("ZT01", False))
            Assert.Equal({"ZS1", "相殺A"}, {FK02.gusrFK02_Toksk.SOUSAI_SIRSK_CD, FK02.gusrFK02_Toksk.SOUSAI_SIRSK_RM})
        Finally
            DbFixture.Exec("DELETE FROM M32_TOKSK WHERE KAISYA_CD = '0001' AND TOKSK_CD IN ('ZT01', 'ZT02')")
            DbFixture.Exec("DELETE FROM M42_SIRSK WHERE KAISYA_CD = '0001' AND SIRSK_CD IN ('ZS1', 'ZS2')")
        End Try
    End Sub

    '発注検索: 画面で検索して選ぶと、選んだ発注が返る
    <Fact>
    Public Sub FK03Htu_ShowSansyo_SearchAndPick()
        Dim lst As New List(Of FK03Htu.gtypFK03Htu), intRtn As Integer = -1
        Try
            DbFixture.Exec("INSERT INTO D21_HTU_HD (KAISYA_CD, DATA_NO, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_NM1) VALUES ('0001', 99001, 99001, '    99001', '" & s_Ymd & "', 'ZT発注先')")
            ' Called before the run and again in Finally, so the module's lookup state, whether
            ' left by other tests or by this one, does not carry over.
            FK03Htu.EndSansyo()
            Dim blnSearched As Boolean = False
            ' A new form that is never shown serves as the owner.
            WhileShown(Sub() intRtn = FK03Htu.ShowSansyo(New System.Windows.Forms.Form, lst),
                       Function()
                           ' The dialog is read from FK03Htu.m_SansyoForm rather than from the
                           ' open forms.
                           Dim frm As FRM_FK03_HTU = FK03Htu.m_SansyoForm
                           If frm Is Nothing OrElse Not frm.Visible OrElse Not frm.Enabled Then Return False
                           If Not blnSearched Then
                               blnSearched = True
                               CType(Member(frm, "txtSirskNm_Like"), System.Windows.Forms.Control).Text = "ZT発注先"
                               ' Filters on the supplier name and runs the search; SelectData
                               ' waits for the next tick.
                               CallPrivate(frm, "SearchData", False)
                               Return False
                           End If
                           CallPrivate(frm, "SelectData")
                           Return True
                       End Function)
            Assert.Equal(0, intRtn)
            ' The HTU_NO comes back padded and is trimmed for the compare.
            Assert.Equal({"99001"}, lst.Select(Function(r) r.HTU_NO.Trim).ToArray)
        Finally
            FK03Htu.EndSansyo()
            DbFixture.Exec("DELETE FROM D21_HTU_HD WHERE KAISYA_CD = '0001' AND HDATA_NO = 99001")
        End Try
    End Sub

    '発注検索の SQL: 削除ログは含めるときだけ、生産No で絞れる、無い仕入先名では出ない
    <Fact>
    Public Sub FK03Htu_SearchSql()
        Try
            ' The live order carries production No 7001 for the txtPrdNo filter below.
            DbFixture.Exec("INSERT INTO D21_HTU_HD (KAISYA_CD, DATA_NO, HDATA_NO, HTU_NO, DEN_YMD, SIRSK_NM1, PDEN_NO) VALUES ('0001', 99001, 99001, '    99001', '" & s_Ymd & "', 'ZT発注先', 7001)")
            ' Two log rows with LOG_FL 4 (99002) and 2 (99003); only 99002 is expected in any
            ' result, and 99003 never is.
            DbFixture.Exec("INSERT INTO DR21_HTU_HD_LOG (KAISYA_CD, HDATA_NO, MNT_YMD, LOG_FL, HTU_NO, DEN_YMD, SIRSK_NM1) VALUES " &
                           "('0001', 99002, now(), 4, '    99002', '" & s_Ymd & "', 'ZT発注先'), ('0001', 99003, now(), 2, '    99003', '" & s_Ymd & "', 'ZT発注先')")
            ' Every value of both state conditions, with log rows included, so the first search
            ' lists both the live order and the log row.
            Dim cond As New FK03Htu.gtypFK03HtuInitialCond With {.Default_HtuState = FK03Htu.genmFK03HtuStateBit.Any, .Default_NyuukaFl = FK03Htu.genmFK03InitialCond_NyuukaFl.Any,
                                                                .Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.Include}
            ' The form is created but never shown; Found builds and runs its SQL from the control
            ' values alone.
            Using frm As New FRM_FK03_HTU(cond)
                CType(Member(frm, "txtSirskNm_Like"), System.Windows.Forms.Control).Text = "ZT発注先"
                Assert.Equal({"99001", "99002"}, Found(frm, "HTU_NO"))
                '上位１００件の発注日順・発注No順も、削除ログを含めて引ける
                CType(Member(frm, "radSortField_DenYmd"), System.Windows.Forms.RadioButton).Checked = True
                Assert.Equal({"99001", "99002"}, Found(frm, "HTU_NO"))
                CType(Member(frm, "radSortField_DenNo"), System.Windows.Forms.RadioButton).Checked = True
                Assert.Equal({"99001", "99002"}, Found(frm, "HTU_NO"))
                ' The log row has no production No, so only the live order is left.
                CType(Member(frm, "txtPrdNo"), System.Windows.Forms.Control).Text = "7001"
                Assert.Equal({"99001"}, Found(frm, "HTU_NO"))
                ' Cleared first, so the next check changes only the log option.
                CType(Member(frm, "txtPrdNo"), System.Windows.Forms.Control).Text = ""
                CType(Member(frm, "radLogData_Declude"), System.Windows.Forms.RadioButton).Checked = True
                ' With log rows dropped, only the live order remains.
                Assert.Equal({"99001"}, Found(frm, "HTU_NO"))
                CType(Member(frm, "txtSirskNm_Like"), System.Windows.Forms.Control).Text = "ZT無い"
                Assert.Empty(Found(frm, "HTU_NO"))
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D21_HTU_HD WHERE KAISYA_CD = '0001' AND HDATA_NO = 99001")
            DbFixture.Exec("DELETE FROM DR21_HTU_HD_LOG WHERE KAISYA_CD = '0001' AND HDATA_NO IN (99002, 99003)")
        End Try
    End Sub

    '受注検索の SQL: 削除ログは含めるときだけ、無い得意先名では出ない。伝票金額（桁区切りで表示）で絞れる
    <Fact>
    Public Sub FK03Jyu_SearchSql()
        Try
            ' TOTAL_KIN 2750 is the amount the range checks below test against.
            DbFixture.Exec("INSERT INTO D06_JYU_HD (KAISYA_CD, DATA_NO, JDATA_NO, JYU_NO, DEN_YMD, TOKSK_NM1, TOTAL_KIN) VALUES ('0001', 99001, 99001, '    99001', '" & s_Ymd & "', 'ZT受注先', 2750)")
            DbFixture.Exec("INSERT INTO DR06_JYU_HD_LOG (KAISYA_CD, JDATA_NO, MNT_YMD, LOG_FL, JYU_NO, DEN_YMD, TOKSK_NM1) VALUES ('0001', 99002, now(), 4, '    99002', '" & s_Ymd & "', 'ZT受注先')")
            Dim cond As New FK03Jyu.gtypFK03JyuInitialCond With {.Default_JyuState = FK03Jyu.genmFK03JyuStateBit.Any, .Default_SyukkaFl = FK03Jyu.genmFK03InitialCond_SyukkaFl.Any,
                                                                .Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.Include}
            Using frm As New FRM_FK03_JYU(cond)
                CType(Member(frm, "txtTokskNm_Like"), System.Windows.Forms.Control).Text = "ZT受注先"
                Assert.Equal({"99001", "99002"}, Found(frm, "JYU_NO"))
                CType(Member(frm, "radLogData_Declude"), System.Windows.Forms.RadioButton).Checked = True
                Assert.Equal({"99001"}, Found(frm, "JYU_NO"))
                CallPrivate(frm, "SetNrmCtlProperty")
                ' The range 2000 to 3000 contains 2750; the log row is already left out by the
                ' option set above.
                CType(Member(frm, "txtDenpyoKin_Fr"), Ctl_GcColorNum).Value = 2000
                CType(Member(frm, "txtDenpyoKin_To"), Ctl_GcColorNum).Value = 3000
                Assert.Equal({"99001"}, Found(frm, "JYU_NO"))
                ' A range of 2800 to 3000 leaves 2750 outside.
                CType(Member(frm, "txtDenpyoKin_Fr"), Ctl_GcColorNum).Value = 2800
                Assert.Empty(Found(frm, "JYU_NO"))
                CType(Member(frm, "txtTokskNm_Like"), System.Windows.Forms.Control).Text = "ZT無い"
                Assert.Empty(Found(frm, "JYU_NO"))
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D06_JYU_HD WHERE KAISYA_CD = '0001' AND JDATA_NO = 99001")
            DbFixture.Exec("DELETE FROM DR06_JYU_HD_LOG WHERE KAISYA_CD = '0001' AND JDATA_NO = 99002")
        End Try
    End Sub

    '仕入検索の SQL と選択: 計上済で絞れる、削除ログは含めるときだけ。複数選択で両方の伝票が返る
    <Fact>
    Public Sub FK03Sir_SearchSqlAndSelect()
        Try
            ' The live slip has KEIJO_FL 1; the log row below has no KEIJO_FL.
            DbFixture.Exec("INSERT INTO D31_SIR_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, SIRSK_NM1, KEIJO_FL) VALUES ('0001', 99001, 99001, '" & s_Ymd & "', 'ZT仕入先', 1)")
            DbFixture.Exec("INSERT INTO DR31_SIR_HD_LOG (KAISYA_CD, DATA_NO, MNT_YMD, LOG_FL, DEN_NO, DEN_YMD, SIRSK_NM1) VALUES ('0001', 99002, now(), 4, 99002, '" & s_Ymd & "', 'ZT仕入先')")
            ' With CanMultiSelect set, both selected rows come back below.
            Dim cond As New FK03Sir.gtypFK03SirInitialCond With {.Default_KeijoFl = FK03Sir.genmFK03InitialCond_KeijoFl.Any, .CanMultiSelect = True,
                                                                .Default_LogData = FK03Sir.genmFK03SirInitialCond_LogData.Include}
            Using frm As New FRM_FK03_SIR(cond)
                CType(Member(frm, "txtSirskNm_Like"), System.Windows.Forms.Control).Text = "ZT仕入先"
                Assert.Equal({"99001", "99002"}, Found(frm, "DEN_NO"))
                CType(Member(frm, "radKeijoFl_Mi"), System.Windows.Forms.RadioButton).Checked = True
                ' Only the log slip 99002 is left under radKeijoFl_Mi, since the live one has
                ' KEIJO_FL 1.
                Assert.Equal({"99002"}, Found(frm, "DEN_NO"))
                CType(Member(frm, "radLogData_Declude"), System.Windows.Forms.RadioButton).Checked = True
                ' That option with log rows dropped leaves nothing.
                Assert.Empty(Found(frm, "DEN_NO"))
                ' Both options go back to including everything before the rows are selected.
                CType(Member(frm, "radLogData_Include"), System.Windows.Forms.RadioButton).Checked = True
                CType(Member(frm, "radKeijoFl_Any"), System.Windows.Forms.RadioButton).Checked = True
                '選んだ行（全行）が FK03Sir に返る
                FK03Sir.m_SansyoInfo.Initialize()
                ' The search is done by hand here: the SQL is built and run, then the result is
                ' put into the private m_ds and bound to the sheet before the rows are selected.
                Dim args() As Object = {"", ""}
                CallPrivate(frm, "MakeSqlRead", args)
                Dim ds As New DataSet
                FK01.gcnnMain.ExecuteAdapter(CStr(args(0)), ds, "")
                frm.GetType.GetField("m_ds", Reflection.BindingFlags.Instance Or Reflection.BindingFlags.NonPublic).SetValue(frm, ds)
                CType(Member(frm, "spd1_Main"), FarPoint.Win.Spread.SheetView).DataSource = ds
                ' Selects every row, then SelectData passes them to FK03Sir.m_SansyoInfo.
                CallPrivate(frm, "SelectRowsAllOrNone", True)
                CallPrivate(frm, "SelectData")
                Assert.True(FK03Sir.m_SansyoInfo.IsSelected)
                Assert.Equal({99001, 99002}, FK03Sir.m_SansyoInfo.SelLst.Select(Function(r) r.DEN_NO).OrderBy(Function(n) n).ToArray)
            End Using
        Finally
            ' The shared selection is cleared, so no later test sees it.
            FK03Sir.m_SansyoInfo.Initialize()
            DbFixture.Exec("DELETE FROM D31_SIR_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 99001")
            DbFixture.Exec("DELETE FROM DR31_SIR_HD_LOG WHERE KAISYA_CD = '0001' AND DATA_NO = 99002")
        End Try
    End Sub

    '売上検索の SQL: 削除ログは含めるときだけ、無い得意先名では出ない
    <Fact>
    Public Sub FK03Uri_SearchSql()
        Try
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, DEN_NO, DEN_YMD, TOKSK_NM1) VALUES ('0001', 99001, 99001, '" & s_Ymd & "', 'ZT売上先')")
            DbFixture.Exec("INSERT INTO DR11_URI_HD_LOG (KAISYA_CD, DATA_NO, MNT_YMD, LOG_FL, DEN_NO, DEN_YMD, TOKSK_NM1) VALUES ('0001', 99002, now(), 4, 99002, '" & s_Ymd & "', 'ZT売上先')")
            Dim cond As New FK03Uri.gtypFK03UriInitialCond With {.Default_KeijoFl = FK03Uri.genmFK03InitialCond_KeijoFl.Any,
                                                                .Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.Include}
            Using frm As New FRM_FK03_URI(cond)
                CType(Member(frm, "txtTokskNm_Like"), System.Windows.Forms.Control).Text = "ZT売上先"
                Assert.Equal({"99001", "99002"}, Found(frm, "DEN_NO"))
                CType(Member(frm, "radLogData_Declude"), System.Windows.Forms.RadioButton).Checked = True
                Assert.Equal({"99001"}, Found(frm, "DEN_NO"))
                CType(Member(frm, "txtTokskNm_Like"), System.Windows.Forms.Control).Text = "ZT無い"
                Assert.Empty(Found(frm, "DEN_NO"))
            End Using
        Finally
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 99001")
            DbFixture.Exec("DELETE FROM DR11_URI_HD_LOG WHERE KAISYA_CD = '0001' AND DATA_NO = 99002")
        End Try
    End Sub

    '契約検索: 画面で契約Noを入れて検索し、選ぶと契約が返る（削除ログも出る）。中止は 100
    <Fact>
    Public Sub ContractSearch_ShowSansyo_SearchAndPick()
        Dim lst As New List(Of ContractSearch.ContractRecord), intRtn As Integer = -1
        Try
            ' Contract 99002 exists only as a log row, so the pick must come from the log.
            DbFixture.Exec("INSERT INTO DR45_KYK_HD_LOG (KAISYA_CD, DATA_NO, MNT_YMD, LOG_FL, KYK_NO, KYK_YMD, TOKSK_NM1) VALUES ('0001', 99002, now(), 4, '    99002', '" & s_Ymd & "', 'ZT契約先')")
            ContractSearch.EndSansyo()
            Dim blnSearched As Boolean = False
            ' The optional arguments in between are skipped; only the log-data option is set, to
            ' Include.
            WhileShown(Sub() intRtn = ContractSearch.ShowSansyo(New System.Windows.Forms.Form, lst, , , ContractSearch.genmFK03KykInitialCond_LogData.Include),
                       Function()
                           Dim frm As FRM_FK03_KYK = ContractSearch.m_SansyoForm
                           ' Unlike the other steps, this one checks only that the dialog is
                           ' visible.
                           If frm Is Nothing OrElse Not frm.Visible Then Return False
                           If Not blnSearched Then
                               blnSearched = True
                               CType(Member(frm, "txtKykNo_Fr"), System.Windows.Forms.Control).Text = "99002"
                               CType(Member(frm, "txtKykNo_To"), System.Windows.Forms.Control).Text = "99002"
                               CallPrivate(frm, "SearchData", False)
                               Return False
                           End If
                           CallPrivate(frm, "SelectData")
                           Return True
                       End Function)
            Assert.Equal(0, intRtn)
            Assert.Equal({"99002"}, lst.Select(Function(r) r.KYK_NO.Trim).ToArray)
            ' The log row inserted with LOG_FL 4 comes back as genmLogKbn.Delete.
            Assert.Equal(FKDef.genmLogKbn.Delete, lst(0).LOG_FL)
            ' A second lookup with the default options; the step closes the dialog without
            ' selecting anything.
            WhileShown(Sub() intRtn = ContractSearch.ShowSansyo(New System.Windows.Forms.Form, lst),
                       Function()
                           If ContractSearch.m_SansyoForm Is Nothing OrElse Not ContractSearch.m_SansyoForm.Visible Then Return False
                           ContractSearch.m_SansyoForm.Close()
                           Return True
                       End Function)
            Assert.Equal(100, intRtn)
        Finally
            ContractSearch.EndSansyo()
            DbFixture.Exec("DELETE FROM DR45_KYK_HD_LOG WHERE KAISYA_CD = '0001' AND DATA_NO = 99002")
        End Try
    End Sub

    '契約Noの履歴（契約更新履歴照会が呼ぶ）: 現データと削除ログ、見積明細は自社の行だけを結ぶ、無い契約Noは 15
    <Fact>
    Public Sub ContractSearch_GetDenpyoLstWithLog()
        Dim lst As New List(Of ContractSearch.ContractRecord), strMsg As String = ""
        Try
            DbFixture.Exec("INSERT INTO D45_KYK_HD (KAISYA_CD, DATA_NO, KYK_NO, KYK_YMD, MDATA_NO, MMEI_SEQ) VALUES ('0001', 99001, '    99001', '" & s_Ymd & "', 99001, 1)")
            ' A log row with the same contract No, under DATA_NO 99002.
            DbFixture.Exec("INSERT INTO DR45_KYK_HD_LOG (KAISYA_CD, DATA_NO, MNT_YMD, LOG_FL, KYK_NO, KYK_YMD) VALUES ('0001', 99002, now(), 4, '    99001', '" & s_Ymd & "')")
            ' Two estimate lines share MDATA_NO 99001 and MMEI_SEQ 1, one in company 0001 (LINE_NO
            ' 3) and one in ZT99 (LINE_NO 8).
            DbFixture.Exec("INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO) VALUES ('0001', 99001, 1, 3), ('ZT99', 99001, 1, 8)")
            Assert.Equal(0, ContractSearch.GetDenpyoLstWithLog("99001", lst, strMsg))
            ' Each entry reads LOG_FL:DATA_NO:MIT_LINE_NO; the live row takes LINE_NO 3 only, with
            ' no entry for 8, and the log row, which has no estimate, shows 0.
            Assert.Equal({"0:99001:3", "4:99002:0"}, lst.Select(Function(r) CInt(r.LOG_FL) & ":" & r.DATA_NO & ":" & r.MIT_LINE_NO).OrderBy(Function(s) s).ToArray)
            Assert.Equal(15, ContractSearch.GetDenpyoLstWithLog("99009", lst, strMsg))
        Finally
            DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE KAISYA_CD = '0001' AND DATA_NO = 99001")
            DbFixture.Exec("DELETE FROM DR45_KYK_HD_LOG WHERE KAISYA_CD = '0001' AND DATA_NO = 99002")
            DbFixture.Exec("DELETE FROM D02_MIT_BD WHERE MDATA_NO = 99001")
        End Try
    End Sub

    '一覧選択: 選んだ行の位置が返る
    <Fact>
    Public Sub FK05_ShowSansyo_ReturnsThePickedRow()
        Dim styles As New FK05.gtypFK05ColStyles, lst As New List(Of FK05.gtypFK05Data), intIdx As Integer = -1, intRtn As Integer = -1
        styles.Initialize()
        styles.Col_0.Title = "契約No" : styles.Col_0.Width = 80 : styles.Col_0.Visible = True
        ' Three rows, 101 to 103, in column 0.
        For Each strNo As String In {"101", "102", "103"}
            Dim rec As New FK05.gtypFK05Data
            rec.Initialize()
            rec.Fld_0 = strNo
            lst.Add(rec)
        Next
        WhileShown(Sub() intRtn = FK05.ShowSansyo(New System.Windows.Forms.Form, "契約No", styles, lst, intIdx),
                   Function()
                       Dim frm As FRM_FK05_001 = System.Windows.Forms.Application.OpenForms.OfType(Of FRM_FK05_001).FirstOrDefault
                       If frm Is Nothing OrElse Not frm.Visible Then Return False
                       ' Row 2 is the third row, 103; the OK button is clicked through
                       ' PerformClick.
                       CType(Member(frm, "spdMain"), FarPoint.Win.Spread.FpSpread).ActiveSheet.SetActiveCell(2, 0)
                       CType(Member(frm, "btnOk"), System.Windows.Forms.Button).PerformClick()
                       Return True
                   End Function)
        ' 0 for the pick, and the zero-based row index 2.
        Assert.Equal({0, 2}, {intRtn, intIdx})
    End Sub

    '事業所マスタ: 他で更新された（カウンタが古い）更新は -100、使用中のコードの削除は -105
    <Fact>
    Public Sub M20Jigyou_StaleUpdateAndDeleteInUse()
        Dim cls As New CLS_M20_Jigyou(FK01.gcnnMain), rec As New CLS_M20_Jigyou.gtypJigyou, strMsg As String = ""
        Try
            rec.CD = "ZT1" : rec.NM = "テスト事業所" : rec.RM = "テスト"
            rec.PRINT_MOJI1 = "" : rec.PRINT_MOJI2 = "" : rec.PRINT_MOJI3 = "" : rec.PRINT_MOJI4 = "" : rec.PRINT_MOJI5 = ""
            rec.TRK_YMD = "" : rec.MNT_YMD = "" : rec.INPMAN = ""
            Assert.Equal(0, cls.FncInsert(rec, True, strMsg))
            ' rec is read back, so the update starts from the stored row.
            Assert.Equal(0, cls.GetOneJigyou("ZT1", rec, strMsg))
            rec.NM = "更新1"
            Assert.Equal(0, cls.FncUpdate(rec, True, strMsg))
            rec.NM = "更新2"
            ' The same rec is sent again without being read back after the first update, and this
            ' stale update is refused.
            Assert.Equal(-100, cls.FncUpdate(rec, True, strMsg))
            ' A department that uses ZT1 puts the code in use.
            DbFixture.Exec("INSERT INTO M28_BUKA (KAISYA_CD, BUKA_CD, BUKA_NM, JIGYOU_CD) VALUES ('0001', 'ZT1', 'テスト部課', 'ZT1')")
            Assert.Equal(-105, cls.FncDelete("ZT1", True, strMsg))
            ' Neither the refused update nor the refused delete changed the row, which keeps the
            ' name from the first update.
            Assert.Equal("更新1", CStr(DbFixture.Scalar("SELECT JIGYOU_NM FROM M20_JIGYOUSYO WHERE KAISYA_CD = '0001' AND JIGYOU_CD = 'ZT1'")))
        Finally
            ' The department goes first, then the office it uses.
            DbFixture.Exec("DELETE FROM M28_BUKA WHERE KAISYA_CD = '0001' AND BUKA_CD = 'ZT1'")
            DbFixture.Exec("DELETE FROM M20_JIGYOUSYO WHERE KAISYA_CD = '0001' AND JIGYOU_CD = 'ZT1'")
        End Try
    End Sub

End Class
