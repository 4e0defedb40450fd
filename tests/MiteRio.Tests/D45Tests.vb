''' <summary>
''' D45 契約入力 (024's FRM_D45_001 with 016's CLS_D45_Kyk): a contract entered on the screen and saved by F5,
''' the schedule builder of both 計上形式, the billing checks of the screen and of the class, the update and
''' delete with their counters and logs, and the copy to another customer.
''' </summary>
<Collection("db")>
Public Class D45Tests
    Implements IDisposable

    ''' <summary>
    ''' These codes are fixed test customers and a fixed product. DeleteRows repeats the two
    ''' customer codes as literals in its SQL, so if either constant changes, those literals must
    ''' change with it.
    ''' </summary>
    Private Const C_TOK As String = "ZK45"
    Private Const C_TOK2 As String = "ZK46"
    Private Const C_HIN As String = "ZK45H"

    ''' <summary>
    ''' The global program id and permission value are saved at construction so Dispose can restore
    ''' them. OpenForm sets gstrPgID and passes glngKyokaKbn to FK01_GetKengen, so both may differ
    ''' after a test.
    ''' </summary>
    Private ReadOnly m_PgId As String = FK01.gstrPgID
    Private ReadOnly m_Kyoka As Integer = FK01.glngKyokaKbn

    '画面の Load が書く担当者の画面設定（C15_UNYO、PG D45）がテストの前から有ったか
    Private ReadOnly m_HadSettei As Boolean

    Public Sub New(ByVal fx As DbFixture)
        ' This records whether program D45 already had a settings row before the test. Dispose
        ' then deletes that row only when the form's Load created it, and leaves an existing row
        ' alone.
        m_HadSettei = DbFixture.Scalar("SELECT UNYO_KEY FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'D45'") IsNot Nothing
    End Sub

    ''' <summary>
    ''' xUnit creates and disposes one instance per test, so this runs after every test. It puts the
    ''' globals back and removes a D45 settings row that did not exist before.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        FK01.gstrPgID = m_PgId
        FK01.glngKyokaKbn = m_Kyoka
        If Not m_HadSettei Then DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'D45'")
    End Sub

    '得意先 ZK45（月締め・伝票毎外税）、複写先 ZK46、商品 ZK45H（売価 1,200・原価 500）
    Private Shared Function InsertMasters() As Object()
        ' Each customer is inserted with itself as billing customer, because @p0 fills both
        ' TOKSK_CD and SEQSK_CD. The billing-check tests update only ZK45 and rely on this.
        For Each strCd As String In New String() {C_TOK, C_TOK2}
            DbFixture.Exec("INSERT INTO M32_TOKSK (KAISYA_CD, TOKSK_CD, TOKSK_NM1, TOKSK_RM, SEQSK_CD, SIME_TYPE, SIME_YMD1, TAX_PROC_FL, SIYO_KBN, OYA_FL) " &
                           "VALUES ('0001', @p0, 'テスト契約先', 'テスト', @p0, 0, 99, 1, 1, 1)", strCd)
        Next
        ' OpenAdd2's amounts all come from this row. The selling price is 1200 and the cost is
        ' 500, so quantity 2 over 4 months gives 1200 × 2 × 4 = 9600.
        DbFixture.Exec("INSERT INTO M52_HIN (KAISYA_CD, HIN_CD, HIN_NM, TANI_NM, HURI_TNK_NUKI, HGEN_TNK_NUKI, KAZEI_URICD, SIYO_KBN) " &
                       "VALUES ('0001', @p0, '保守', '月', 1200, 500, 'A1', 1)", C_HIN)
        ' Reads the 'H' numbering counters after the masters are inserted and before any contract
        ' is saved. Element 0 is the parent DATA_NO and element 1 is the child NEN_NO for SETL_YMD
        ' 20270399. DeleteRows writes them back in that same order.
        Return New Object() {DbFixture.Scalar("SELECT DATA_NO FROM C03_SAIBANOYA WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = 'H'"),
                             DbFixture.Scalar("SELECT NEN_NO FROM C04_SAIBANKO WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = 'H' AND SETL_YMD = '20270399'")}
    End Function

    Private Shared Sub DeleteRows(ByVal PI_Saiban() As Object)
        ' The detail-log delete finds its rows through DR45_KYK_HD_LOG. The header-log rows it
        ' reads are removed only later, at the DR45 delete, so that step must stay after this one.
        Const C_DATA As String = "(SELECT DATA_NO FROM DR45_KYK_HD_LOG WHERE TOKSK_CD IN ('ZK45', 'ZK46'))"
        DbFixture.Exec("DELETE FROM DR46_KYK_BD_LOG WHERE DATA_NO IN " & C_DATA)
        ' Contract details are found through their headers. They must therefore be deleted before
        ' the D45_KYK_HD rows are deleted below.
        DbFixture.Exec("DELETE FROM D46_KYK_BD WHERE DATA_NO IN (SELECT DATA_NO FROM D45_KYK_HD WHERE TOKSK_CD IN ('ZK45', 'ZK46'))")
        DbFixture.Exec("DELETE FROM R12_SEIQ WHERE TOKSK_CD IN ('ZK45', 'ZK46')")
        DbFixture.Exec("DELETE FROM D45_KYK_HD WHERE TOKSK_CD IN ('ZK45', 'ZK46')")
        DbFixture.Exec("DELETE FROM DR45_KYK_HD_LOG WHERE TOKSK_CD IN ('ZK45', 'ZK46')")
        DbFixture.Exec("DELETE FROM M52_HIN WHERE HIN_CD = @p0", C_HIN)
        DbFixture.Exec("DELETE FROM M32_TOKSK WHERE TOKSK_CD IN ('ZK45', 'ZK46')")
        ' Resetting both counters to the values captured before the test undoes any numbers the
        ' saves took. The next test then starts from the same counters.
        DbFixture.Exec("UPDATE C03_SAIBANOYA SET DATA_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = 'H'", PI_Saiban(0))
        DbFixture.Exec("UPDATE C04_SAIBANKO SET NEN_NO = @p0 WHERE KAISYA_CD = '0001' AND DEN_BNR_CD = 'H' AND SETL_YMD = '20270399'", PI_Saiban(1))
    End Sub

    Private Shared Function Fld(ByVal PI_Frm As Object, ByVal PI_Name As String) As Object
        ' Reads a private instance field by reflection. If the field is renamed, GetField returns
        ' Nothing and the call fails at run time with a NullReferenceException, not at compile
        ' time.
        Return PI_Frm.GetType.GetField(PI_Name, Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(PI_Frm)
    End Function

    '起動と同じ：プログラム D45、担当者 9999 の権限で画面を開く（Load）
    Private Shared Function OpenForm() As FRM_D45_001
        Dim strMsg As String = ""
        ' The program id is set before the permission lookup and before Show. This way both the
        ' lookup and the form's Load see program D45.
        FK01.gstrPgID = "D45"
        ' The test stops here unless the permission lookup for staff 9999 returns 0. The form is
        ' never opened without that permission.
        Assert.Equal(0, FK01.FK01_GetKengen("D45", "9999", FK01.glngKyokaKbn, strMsg))
        Dim frm As New FRM_D45_001
        ' Show runs Load. Load writes the staff member's screen-settings row that Dispose may
        ' later delete.
        frm.Show()
        Return frm
    End Function

    '画面を開き、得意先と計上形式を入れて Enter（Add_2）、商品・数量・期間・計上日（末日）を入れる
    Private Shared Function OpenAdd2(ByVal PI_MaeSeiq As Boolean) As FRM_D45_001
        ' Calls the private handlers in the order the screen runs them: customer input, then
        ' SubModeAdd_2 for Enter, then product, quantity, period and staff. Filling body fields
        ' before SubModeAdd_2 would skip the add-mode setup.
        Dim frm As FRM_D45_001 = OpenForm()
        frm.radKykUriType_MaeSeiq.Checked = PI_MaeSeiq
        frm.radKykUriType_TeikiUri.Checked = Not PI_MaeSeiq
        frm.txtTokskCd.Text = C_TOK
        MsgBoxCloser.CallPrivate(frm, "HdInput_On_TokskCd_Input", C_TOK)
        MsgBoxCloser.CallPrivate(frm, "SubModeAdd_2")
        frm.txtDenYmd.Value = New Date(2026, 12, 1)
        frm.txtHinCd.Text = C_HIN
        ' The product and staff Validating handlers are reached only with Modified set to True.
        ' Setting Text alone does not look up the master.
        frm.txtHinCd.Modified = True
        MsgBoxCloser.CallPrivate(frm, "txtHinCd_Validating", frm.txtHinCd, New System.ComponentModel.CancelEventArgs)
        frm.txtSur.Value = 2
        MsgBoxCloser.CallPrivate(frm, "HdInput_On_Sur")
        ' A period from October 2026 to January 2027 counts as 4 months, which the first test
        ' checks through txtKaisu.
        frm.txtKikanYmFrom.Value = New Date(2026, 10, 1)
        frm.txtKikanYmTo.Value = New Date(2027, 1, 1)
        ' Day "99" makes the schedule use each month's last day. The schedule dates checked later
        ' are 20261031 through 20270131.
        frm.txtKeijoDD.Text = "99"
        frm.txtTanCd.Text = "9999"
        frm.txtTanCd.Modified = True
        MsgBoxCloser.CallPrivate(frm, "txtTanCd_Validating", frm.txtTanCd, New System.ComponentModel.CancelEventArgs)
        Return frm
    End Function

    '定期売上の契約を画面で入れ、売上予定作成で月ごとの予定行（数量×単価、月末）を作り、F5 で登録する
    <Fact>
    Public Sub NewContract_ScheduleAndF5_WritesContractLinesAndLogs()
        Dim saiban() As Object = InsertMasters()
        Try
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenAdd2(False)
                ' The unit price 1200 comes from the product master. The amount is 1200 × 2 units
                ' × 4 months = 9600.
                Assert.Equal(1200D, frm.txtTanka.Value)
                Assert.Equal(4, frm.txtKaisu.Value)
                Assert.Equal(9600D, frm.txtKin.Value)
                MsgBoxCloser.CallPrivate(frm, "btnMakeUriYotei_Click", Nothing, EventArgs.Empty)
                Dim lstBd As List(Of CLS_D45_Kyk.gtypKykBd) = CType(Fld(frm, "m_KykNew"), CLS_D45_Kyk.gtypKykHd).Bd
                ' One schedule line is made per month, dated at month end. Each line's amount is 2
                ' × 1200 = 2400, and the four lines add up to the contract's 9600.
                Assert.Equal({"20261031", "20261130", "20261231", "20270131"}, lstBd.Select(Function(b) b.URI_YMD).ToArray)
                Assert.All(lstBd, Sub(b) Assert.Equal(2400D, b.YOTEI_KIN))

                ' SubF5Syori is invoked by reflection. The loop then pumps messages, for up to 30
                ' seconds, while the form is disabled. The next assert fails if the form is still
                ' disabled when that time runs out.
                frm.GetType.GetMethod("SubF5Syori", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)
                Dim dtmEnd As Date = Now.AddSeconds(30)
                Do While Not frm.Enabled AndAlso Now < dtmEnd
                    System.Windows.Forms.Application.DoEvents()
                    Threading.Thread.Sleep(50)
                Loop
                Assert.True(frm.Enabled)
            End Using
            ' These reads run after the form has been disposed, so they see only what F5 committed
            ' to the database.
            Dim intDataNo As Integer = CInt(DbFixture.Scalar("SELECT DATA_NO FROM D45_KYK_HD WHERE TOKSK_CD = @p0", C_TOK))
            Assert.Equal("H01", CStr(DbFixture.Scalar("SELECT DENKU_CD FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)).Trim)
            ' The lump-sum tax 960 is one tenth of the 9600 contract amount.
            Assert.Equal(960D, CDec(DbFixture.Scalar("SELECT IKKATUZEI FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)))
            Assert.Equal("D45", CStr(DbFixture.Scalar("SELECT MNT_PG_ID FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)))
            Assert.Equal(9, CStr(DbFixture.Scalar("SELECT KYK_NO FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)).Length)
            Assert.Equal(9600D, CDec(DbFixture.Scalar("SELECT SUM(YOTEI_KIN) FROM D46_KYK_BD WHERE DATA_NO = @p0", intDataNo)))
            ' An insert writes one header log row with LOG_FL 1. It also writes one detail log row
            ' for each of the four schedule lines.
            Assert.Equal(1, CInt(DbFixture.Scalar("SELECT LOG_FL FROM DR45_KYK_HD_LOG WHERE DATA_NO = @p0", intDataNo)))
            Assert.Equal(4L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM DR46_KYK_BD_LOG WHERE DATA_NO = @p0", intDataNo)))
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '期間を変えると、原価単価が空でも金額を新しい月数で計算し直す
    <Fact>
    Public Sub PeriodChange_RecalculatesTheAmountWithoutACostPrice()
        Dim saiban() As Object = InsertMasters()
        Try
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenAdd2(False)
                ' The cost price is cleared first to show that the amount recalculation does not
                ' need a cost.
                frm.txtGentanka.Value = Nothing
                ' Only the Value is set here; no handler is called. The new month count and amount
                ' must therefore come from the control's own value change: December gives 3 months
                ' and 1200 × 2 × 3 = 7200.
                frm.txtKikanYmTo.Value = New Date(2026, 12, 1)
                Assert.Equal(3, frm.txtKaisu.Value)
                Assert.Equal(7200D, frm.txtKin.Value)
            End Using
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '数量を変えると、数量別単価の無い商品でも金額・原価・消費税を新しい数量で計算し直す
    <Fact>
    Public Sub QuantityChange_RecalculatesTheAmountsWithAMasterPrice()
        Dim saiban() As Object = InsertMasters()
        Try
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenAdd2(False)
                frm.txtSur.Value = 3
                ' Modified must be True for txtSur_Validating to recalculate. With quantity 3 over
                ' 4 months, the amount is 1200 × 3 × 4 = 14400, the cost is 500 × 3 × 4 = 6000,
                ' and the tax is 10% of 14400 = 1440.
                frm.txtSur.Modified = True
                MsgBoxCloser.CallPrivate(frm, "txtSur_Validating", frm.txtSur, New System.ComponentModel.CancelEventArgs)
                Assert.Equal({14400D, 6000D, 1440D}, {frm.txtKin.Value.Value, frm.txtGenZeioff.Value.Value, frm.txtZei.Value.Value})
            End Using
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '前受請求の売上予定作成は契約金額を月数で均等に割り、端数を最終行に寄せる
    <Fact>
    Public Sub MaeSeiqSchedule_SplitsTheAmountWithTheRemainderOnTheLastLine()
        Dim saiban() As Object = InsertMasters()
        Try
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenAdd2(True)
                frm.txtKikanYmTo.Value = New Date(2026, 12, 1)
                Assert.Equal(3, frm.txtKaisu.Value)
                ' 10000 over 3 months gives 3333 per line with a remainder of 1. The remainder
                ' goes to the last line, making it 3334. That line's YOTEI_TANKA follows its
                ' amount, not the master price.
                frm.txtKin.Value = 10000
                MsgBoxCloser.CallPrivate(frm, "btnMakeUriYotei_Click", Nothing, EventArgs.Empty)
                Dim lstBd As List(Of CLS_D45_Kyk.gtypKykBd) = CType(Fld(frm, "m_KykNew"), CLS_D45_Kyk.gtypKykHd).Bd
                Assert.Equal({3333D, 3333D, 3334D}, lstBd.Select(Function(b) b.YOTEI_KIN).ToArray)
                Assert.Equal(3334D, lstBd(2).YOTEI_TANKA)
            End Using
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '前受請求：請求先の請求確定済の締日以前は画面が断り、請求締切済の締日は確かめる
    <Fact>
    Public Sub MaeSeiq_BillingChecksOfTheScreen()
        Dim saiban() As Object = InsertMasters()
        Try
            ' The customer is its own billing customer. Its confirmed closing is the October
            ' period and its closed-billing date is the November period.
            DbFixture.Exec("UPDATE M32_TOKSK SET SEIQ_KAKUTEI_YMD = '20261099', SEIQ_SIM_YMD = '20261199' WHERE TOKSK_CD = @p0", C_TOK)
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenAdd2(True)
                Dim strWrn As String = "", strErr As String = ""
                ' Check_SeiqKakutei returns 100 for 20261031, which falls within the confirmed
                ' October closing. It returns 0 for 20261130, which is after it.
                Assert.Equal(100, CInt(MsgBoxCloser.CallPrivate(frm, "Check_SeiqKakutei", "20261031", strErr)))
                Assert.Equal(0, CInt(MsgBoxCloser.CallPrivate(frm, "Check_SeiqKakutei", "20261130", strErr)))
                ' The arguments are passed as an array so the ByRef outputs come back in it.
                ' args(1) holds the warning text after the call.
                Dim args() As Object = {"20261130", strWrn, strErr}
                ' November is past the confirmed date but within the closed date. The check passes
                ' (returns 0) but leaves a warning; December, after both dates, leaves no warning.
                Assert.Equal(0, CInt(MsgBoxCloser.CallPrivate(frm, "Check_SeiqSime", args)))
                Assert.Contains("請求締切済み", CStr(args(1)))
                args = {"20261231", "", ""}
                MsgBoxCloser.CallPrivate(frm, "Check_SeiqSime", args)
                Assert.Equal("", CStr(args(1)))
            End Using
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    ''' <summary>
    ''' Builds a three-line contract without the screen. Each line is 1000, totalling KIN 3000 with
    ''' tax 300. The line dates are built from the loop counter: ii = 1 gives "2026" &amp; 10 &amp;
    ''' "25" = "20261025". Advance billing uses slip type H21, and scheduled sales use H01.
    ''' </summary>
    Private Shared Function NewHd(ByVal PI_UriType As FKDef.genmKykUriTypeFl, ByVal PI_SimeYmd As String) As CLS_D45_Kyk.gtypKykHd
        Dim hd As New CLS_D45_Kyk.gtypKykHd
        hd.Initialize()
        hd.KAISYA_CD = "0001" : hd.DEN_YMD = "20261201" : hd.KYK_YMD = "20261101" : hd.SETL_YMD = "20270399" : hd.MON_SIMYMD = "20261299"
        hd.KYK_URI_TYPE_FL = PI_UriType : hd.DENKU_CD = If(PI_UriType = FKDef.genmKykUriTypeFl.MaeSieq, "H21", "H01")
        hd.TOKSK_CD = C_TOK : hd.SEQSK_CD = C_TOK : hd.SIME_YMD = PI_SimeYmd : hd.KIN = 3000 : hd.ZEIOFF = 3000 : hd.IKKATUZEI = 300
        hd.KAZEI_CD = "A1" : hd.ZEIRIT = 10 : hd.INPMAN = "9999"
        For ii As Integer = 1 To 3
            Dim bd As New CLS_D45_Kyk.gtypKykBd
            bd.Initialize()
            bd.LINE_NO = ii : bd.MEI_SEQ = ii : bd.URI_YMD = "2026" & (9 + ii) & "25" : bd.YOTEI_SUR = 1 : bd.YOTEI_KIN = 1000
            ' Every line is marked Add. Max_MEI_SEQ is set to 3, equal to the highest MEI_SEQ
            ' given.
            bd.INPMAN = "9999" : bd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Add
            hd.Bd.Add(bd)
        Next
        hd.Max_MEI_SEQ = 3
        Return hd
    End Function

    '更新は CNTER を確かめて上げ（古い CNTER は断る）、明細の追加・変更・削除を書き、削除は契約と明細を消す。どれも履歴を残す
    <Fact>
    Public Sub UpdateAndDelete_CheckCountersAndWriteLogs()
        Dim saiban() As Object = InsertMasters()
        Dim cls As New CLS_D45_Kyk(FK01.gcnnMain)
        Dim strMsg As String = "", strWrn As String = ""
        Try
            Dim hd As CLS_D45_Kyk.gtypKykHd = NewHd(FKDef.genmKykUriTypeFl.TeikiUri, "")
            ' InsertOneDenpyo fills hd.DATA_NO, which the rest of the test uses to find the rows.
            Assert.Equal(0, cls.InsertOneDenpyo(hd, FK01.gcnnMain.GetSvrTime(False), True, strMsg, strWrn))
            Dim intDataNo As Integer = hd.DATA_NO

            Dim rd As New CLS_D45_Kyk.gtypKykHd
            Assert.Equal(0, cls.GetOneDenpyo(intDataNo, rd, strMsg))
            Assert.Equal(3, rd.Bd.Count)
            ' The clone keeps the counter as it was read. It is used later to attempt an update
            ' with an outdated counter.
            Dim stale As CLS_D45_Kyk.gtypKykHd = rd.Clone
            rd.KENMEI = "変更"
            Dim bd As CLS_D45_Kyk.gtypKykBd = rd.Bd(0) : bd.YOTEI_KIN = 1500 : bd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Upd : rd.Bd(0) = bd
            bd = rd.Bd(2) : bd.KousinSiji = CLS_D45_Kyk.enmKouSiji.Del : rd.Bd(2) = bd
            Assert.Equal(0, cls.UpdateOneDenpyo(rd, FK01.gcnnMain.GetSvrTime(False), True, strMsg))
            Assert.Equal(1, CInt(DbFixture.Scalar("SELECT CNTER FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)))
            Assert.Equal(2500D, CDec(DbFixture.Scalar("SELECT SUM(YOTEI_KIN) FROM D46_KYK_BD WHERE DATA_NO = @p0", intDataNo)))

            stale.KENMEI = "古い"
            ' The stale copy still carries CNTER 0 while the row now holds 1. The update is
            ' refused with RTN_TIMEOVER, and KENMEI keeps the earlier "変更".
            Assert.Equal(FKDef.RTN_TIMEOVER, cls.UpdateOneDenpyo(stale, FK01.gcnnMain.GetSvrTime(False), True, strMsg))
            Assert.Equal("変更", CStr(DbFixture.Scalar("SELECT KENMEI FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo)))

            ' The contract is read again so the delete carries the current counter.
            Assert.Equal(0, cls.GetOneDenpyo(intDataNo, rd, strMsg))
            Assert.Equal(0, cls.DeleteOneDenpyo(rd, FK01.gcnnMain.GetSvrTime(False), True, strMsg))
            Assert.Null(DbFixture.Scalar("SELECT DATA_NO FROM D45_KYK_HD WHERE DATA_NO = @p0", intDataNo))
            Assert.Null(DbFixture.Scalar("SELECT DATA_NO FROM D46_KYK_BD WHERE DATA_NO = @p0", intDataNo))
            ' There is one header log row for each accepted operation, in LOG_SEQ order: insert 1,
            ' update 2, delete 4. The refused stale update adds none.
            Assert.Equal("1,2,4", String.Join(",", From r As DataRow In LogRows(intDataNo) Select CStr(r(0))))
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    Private Shared Function LogRows(ByVal PI_DataNo As Integer) As DataRowCollection
        Dim ds As New DataSet
        ' Reads only LOG_FL, so r(0) in the caller is that flag.
        FK01.gcnnMain.ExecuteAdapter("SELECT LOG_FL FROM DR45_KYK_HD_LOG WHERE DATA_NO = @p0 ORDER BY LOG_SEQ", ds, "", PI_DataNo)
        Return ds.Tables(0).Rows
    End Function

    '前受請求の登録：請求確定済の締日は断って何も書かず、後の締日は請求累計と得意先の締後変更を書く
    <Fact>
    Public Sub MaeSeiqInsert_RefusesAConfirmedClosingAndWritesTheBilling()
        Dim saiban() As Object = InsertMasters()
        Dim cls As New CLS_D45_Kyk(FK01.gcnnMain)
        Dim strMsg As String = "", strWrn As String = ""
        Try
            DbFixture.Exec("UPDATE M32_TOKSK SET SEIQ_KAKUTEI_YMD = '20261199', SEIQ_SIM_YMD = '20261299' WHERE TOKSK_CD = @p0", C_TOK)
            Dim hd As CLS_D45_Kyk.gtypKykHd = NewHd(FKDef.genmKykUriTypeFl.MaeSieq, "20261199")
            ' The contract's closing 20261199 equals the confirmed date, so the insert returns
            ' -255 with a message. No contract row is written.
            Assert.Equal(-255, cls.InsertOneDenpyo(hd, FK01.gcnnMain.GetSvrTime(False), True, strMsg, strWrn))
            Assert.Contains("請求確定済み", strMsg)
            Assert.Null(DbFixture.Scalar("SELECT DATA_NO FROM D45_KYK_HD WHERE TOKSK_CD = @p0", C_TOK))

            hd = NewHd(FKDef.genmKykUriTypeFl.MaeSieq, "20261299")
            ' A closing of 20261299, after the confirmed date, is accepted. The billing row takes
            ' the contract's tax of 300, and the customer's after-closing change flag becomes 1
            ' because 20261299 equals its closed-billing date.
            Assert.Equal(0, cls.InsertOneDenpyo(hd, FK01.gcnnMain.GetSvrTime(False), True, strMsg, strWrn))
            Assert.Equal(300D, CDec(DbFixture.Scalar("SELECT ZEI FROM R12_SEIQ WHERE DEN_BNR_CD = 'H' AND DATA_NO = @p0", hd.DATA_NO)))
            Assert.Equal(1, CInt(DbFixture.Scalar("SELECT SIME_GO_HENKO_FL FROM M32_TOKSK WHERE TOKSK_CD = @p0", C_TOK)))
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '複写（F10）：複写元を開き、新しい得意先を選ぶと、明細のない新規伝票（得意先を入れ替え、他の見出しは複写元のまま）になる
    <Fact>
    Public Sub CopyToAnotherCustomer_StartsANewContractForIt()
        Dim saiban() As Object = InsertMasters()
        Dim cls As New CLS_D45_Kyk(FK01.gcnnMain)
        Dim strMsg As String = "", strWrn As String = ""
        Try
            Dim hd As CLS_D45_Kyk.gtypKykHd = NewHd(FKDef.genmKykUriTypeFl.TeikiUri, "")
            hd.HIN_CD = C_HIN : hd.KENMEI = "複写元"
            Assert.Equal(0, cls.InsertOneDenpyo(hd, FK01.gcnnMain.GetSvrTime(False), True, strMsg, strWrn))
            Using closer As New MsgBoxCloser, frm As FRM_D45_001 = OpenForm()
                ' The saved contract is opened directly in edit mode, giving F10 a source to copy.
                MsgBoxCloser.CallPrivate(frm, "SubModeQuickEdit_2", hd.DATA_NO, 5)   'MyMode.Edit_2
                ' SubF10Syori does not return until the customer dialog FRM_D45_004 is answered. A
                ' Windows Forms timer ticks on the UI thread during that wait, types ZK46 and
                ' presses OK. The dialog's control is reached through GetProperty because Fld
                ' reads fields only.
                Dim tmr As New System.Windows.Forms.Timer With {.Interval = 200}
                AddHandler tmr.Tick, Sub()
                                         For Each f As System.Windows.Forms.Form In System.Windows.Forms.Application.OpenForms
                                             If TypeOf f Is FRM_D45_004 AndAlso f.Visible Then
                                                 CType(f.GetType.GetProperty("txtTokskCd", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).GetValue(f), System.Windows.Forms.Control).Text = C_TOK2
                                                 MsgBoxCloser.CallPrivate(f, "btnOk_Click", Nothing, EventArgs.Empty)
                                                 Exit For
                                             End If
                                         Next
                                     End Sub
                tmr.Start()
                frm.GetType.GetMethod("SubF10Syori", Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance).Invoke(frm, Nothing)
                tmr.Stop()
                Dim kykNew As CLS_D45_Kyk.gtypKykHd = CType(Fld(frm, "m_KykNew"), CLS_D45_Kyk.gtypKykHd)
                Assert.Equal(C_TOK2, kykNew.TOKSK_CD)
                ' DATA_NO 0 with no detail lines means the copy is an unsaved new contract. KENMEI
                ' is still taken from the source.
                Assert.Equal(0, kykNew.DATA_NO)
                Assert.Equal("複写元", kykNew.KENMEI)
                Assert.Empty(kykNew.Bd)
                Assert.True(CBool(Fld(frm, "m_bCopyAddExMode")))
                Assert.Equal(C_TOK2, frm.txtTokskCd.Text)
            End Using
        Finally
            DeleteRows(saiban)
        End Try
    End Sub

    '見積明細検索：伝票日付順を指定すると、見積日の順に並ぶ（見積No 順とは逆の 2 件）
    <Fact>
    Public Sub FK03MitMei2_SortByDenYmd_ListsByQuoteDate()
        ' The two quotes are numbered in the opposite order to their dates: 99861 is dated
        ' December and 99862 November. Sorting by slip date must therefore list 99862 first.
        DbFixture.Exec("INSERT INTO D01_MIT_HD (KAISYA_CD, DATA_NO, MDATA_NO, MIT_NO, DEN_YMD, TOKSK_CD) VALUES " &
                       "('0001', 99861, 99861, '     9861', '20261201', @p0), ('0001', 99862, 99862, '     9862', '20261101', @p0)", C_TOK)
        DbFixture.Exec("INSERT INTO D02_MIT_BD (KAISYA_CD, MDATA_NO, MMEI_SEQ, LINE_NO, DENKU_CD) VALUES ('0001', 99861, 1, 1, 'C10'), ('0001', 99862, 1, 1, 'C10')")
        Try
            ' The search condition is shared state. It is reset in Finally so later tests do not
            ' inherit the customer and sort order.
            With FK03MitMei2.m_JokenFk03MitMei2
                .Initialize()
                .TOKSK_CD = C_TOK
                .SortField = FK03MitMei2.genmFK03MitMei2Sort.DEN_YMD
            End With
            Dim strSql As String = "", strMsg As String = "", ds As New DataSet
            Assert.Equal(0, FK03MitMei2.MakeSqlRead_FK03MitMei2(strSql, strMsg))
            Assert.Equal(Com01Def.Com01Err.Ok, FK01.gcnnMain.ExecuteAdapter(strSql, ds, ""))
            Assert.Equal({99862, 99861}, ds.Tables(0).Rows.Cast(Of DataRow).Select(Function(r) CInt(r("MDATA_NO"))).ToArray)
        Finally
            FK03MitMei2.m_JokenFk03MitMei2.Initialize()
            DbFixture.Exec("DELETE FROM D02_MIT_BD WHERE MDATA_NO IN (99861, 99862)")
            DbFixture.Exec("DELETE FROM D01_MIT_HD WHERE DATA_NO IN (99861, 99862)")
        End Try
    End Sub

End Class
