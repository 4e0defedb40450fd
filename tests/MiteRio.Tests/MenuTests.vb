''' <summary>The main menu (017 frmSysMenu): rights filtering at start, the approval notices, the terminal's row and test-data delete.</summary>
<Collection("db")>
Public Class MenuTests

    ''' <summary>
    ''' The DbFixture comes in by constructor injection for the "db" collection and is not kept.
    ''' </summary>
    Public Sub New(ByVal fx As DbFixture)
    End Sub

    ''' <summary>
    ''' FindButton searches depth-first through nested containers and returns the first Button whose
    ''' Tag matches. It returns Nothing if none does, so a missing button fails the test with an
    ''' exception at the Visible or Enabled read.
    ''' </summary>
    Private Shared Function FindButton(ByVal PI_Parent As System.Windows.Forms.Control, ByVal PI_Tag As String) As System.Windows.Forms.Control
        For Each ctl As System.Windows.Forms.Control In PI_Parent.Controls
            If TypeOf ctl Is System.Windows.Forms.Button AndAlso CStr(ctl.Tag) = PI_Tag Then Return ctl
            Dim ctlFound As System.Windows.Forms.Control = FindButton(ctl, PI_Tag)
            If ctlFound IsNot Nothing Then Return ctlFound
        Next
        Return Nothing
    End Function

    'メニューを開くと、C12 に無いプログラムは隠れ、権限の無いもの（担当者別の権限で不可のものも）は使えない
    <Fact>
    Public Sub Load_ShowsOnlyTheProgramsTheStaffMayUse()
        ' FK01.gstrInpMan is a shared global. It is saved here and restored in Finally so the next
        ' tests see the usual staff.
        Dim strInpMan As String = FK01.gstrInpMan
        Try
            DbFixture.Exec("INSERT INTO M30_KENGEN (KAISYA_CD, PG_ID, TAN_CD, KYOKA_KBN) VALUES ('0001', 'D16', '', 1), ('0001', 'DL11', '', 1), ('0001', 'DL11', 'ZT01', 0)")
            FK01.gstrInpMan = "ZT01"
            Using frm As New frmSysMenu
                frm.Show()
                ' DoEvents lets the work queued during Show run before the buttons are checked.
                System.Windows.Forms.Application.DoEvents()
                Assert.False(FindButton(frm, "D01").Visible)
                Assert.True(FindButton(frm, "D16").Visible AndAlso FindButton(frm, "D16").Enabled)
                Assert.True(FindButton(frm, "DL11").Visible)
                Assert.False(FindButton(frm, "DL11").Enabled)
                ' DL18 has no M30_KENGEN row here and is expected to be disabled.
                Assert.False(FindButton(frm, "DL18").Enabled)
            End Using
        Finally
            FK01.gstrInpMan = strInpMan
            DbFixture.Exec("DELETE FROM M30_KENGEN WHERE KAISYA_CD = '0001' AND PG_ID IN ('D16', 'DL11')")
            DbFixture.Exec("DELETE FROM C16_OPE_LOG WHERE INPMAN = 'ZT01'")
        End Try
    End Sub

    '操作ログのプログラムが起動できなければ、登録した起動中の行を消して、ほかのプログラムを塞がない
    <Fact>
    Public Sub OpeLog_FailedStartLeavesNoActiveRow()
        Try
            DbFixture.Exec("INSERT INTO C12_PROGRAM (KAISYA_CD, PG_ID, PG_NM, SIYO_KBN) VALUES ('0001', 'C16', '操作ログ', 1)")
            Using frm As New frmSysMenu, closer As New MsgBoxCloser
                frm.Show()
                System.Windows.Forms.Application.DoEvents()
                MsgBoxCloser.CallPrivate(frm, "menuItemopelog_Click", frm, EventArgs.Empty)
                Assert.NotEmpty(closer.Texts)
            End Using
            ' No C14_ACTIVE_PG row for terminal PC01 and C16 may remain after the failed start.
            Assert.Equal(0L, CLng(DbFixture.Scalar("SELECT COUNT(*) FROM C14_ACTIVE_PG WHERE KAISYA_CD = '0001' AND TANID = 'PC01' AND PG_ID = 'C16'")))
        Finally
            DbFixture.Exec("DELETE FROM C14_ACTIVE_PG WHERE PG_ID = 'C16'")
            DbFixture.Exec("DELETE FROM C12_PROGRAM WHERE KAISYA_CD = '0001' AND PG_ID = 'C16'")
        End Try
    End Sub

    '承認待ちの通知: ログイン担当者を承認者にしている担当者の、承認の途中（保存・承認完了以外）の伝票を数える
    <Fact>
    Public Sub Notice_CountsTheSlipsAwaitingTheLoginApprover()
        Dim strInpMan As String = FK01.gstrInpMan
        ' The sales approval setting is a shared global. It is saved and restored in Finally.
        Dim enmUri As FKDef.genmSiyoKbn = FK01.gunyURI_APPROVAL_DENPYO
        Dim intKensuu As Integer, blnApprover As Boolean
        Try
            DbFixture.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM, URI_END_APPROVER_MAIN) VALUES ('0001', 'ZT01', 'テスト', 'ZT02'), ('0001', 'ZT03', 'テスト', '')")
            ' There are four slips of ZT01, each with a different APPROVAL_FL, and one slip of
            ' ZT03.
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO, TAN_CD, APPROVAL_FL) VALUES " &
                           "('0001', 90001, 'ZT01', 1), ('0001', 90002, 'ZT01', 2), ('0001', 90003, 'ZT01', 0), ('0001', 90004, 'ZT01', 4), ('0001', 90005, 'ZT03', 1)")
            ' Sales approval is switched on so that textKousin counts sales slips at all.
            FK01.gunyURI_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn
            Using frm As New frmSysMenu
                FK01.gstrInpMan = "ZT02"
                ' The count and the approver flag come back through intKensuu and blnApprover.
                frm.textKousin(2, intKensuu, blnApprover)
                Assert.True(blnApprover)
                ' ZT02 is ZT01's approver, and two of ZT01's four slips are expected. ZT03's slip
                ' is not counted because ZT03 names no approver.
                Assert.Equal(2, intKensuu)
                FK01.gstrInpMan = "ZT09"
                intKensuu = 0
                frm.textKousin(2, intKensuu, blnApprover)
                Assert.False(blnApprover)
                Assert.Equal(0, intKensuu)
            End Using
        Finally
            FK01.gstrInpMan = strInpMan
            FK01.gunyURI_APPROVAL_DENPYO = enmUri
            DbFixture.Exec("DELETE FROM D11_URI_HD WHERE DATA_NO BETWEEN 90001 AND 90005")
            DbFixture.Exec("DELETE FROM M29_TANTO WHERE KAISYA_CD = '0001' AND TAN_CD IN ('ZT01', 'ZT03')")
        End Try
    End Sub

    'メニューを起動すると、端末管理（C01_TANMATU）のその端末の行が稼動中になり、会社・担当者・PC名が入る
    <Fact>
    Public Sub Main_RecordsTheTerminalAsActive()
        Try
            ' This is a blank terminal row that the menu process has to fill in.
            DbFixture.Exec("INSERT INTO C01_TANMATU (RISID) VALUES ('ZT19')")
            Dim psi As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName,
                                            """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "FkHb_Menu.exe") & """ 0001 9999 ZT19 PC01") With {.UseShellExecute = False}
            Using prc As Process = Process.Start(psi)
                Dim strRow As String = ""
                ' The loop polls up to 300 times at 100 ms, about 30 seconds. It stops early once
                ' ACTKBN reads 1 or the process has exited.
                For intWait As Integer = 1 To 300
                    strRow = CStr(DbFixture.Scalar("SELECT ACTKBN || ',' || KAISYA_CD || ',' || INPMAN || ',' || NETBIOS FROM C01_TANMATU WHERE RISID = 'ZT19'"))
                    If strRow.StartsWith("1") OrElse prc.HasExited Then Exit For
                    Threading.Thread.Sleep(100)
                Next
                ' The menu is killed so it does not outlive the test while still holding the
                ' terminal row.
                If Not prc.HasExited Then prc.Kill()
                Assert.Equal("1,0001,9999,PC01", strRow)
            End Using
        Finally
            DbFixture.Exec("DELETE FROM C01_TANMATU WHERE RISID = 'ZT19'")
        End Try
    End Sub

    '会社選択で会社を切り替えると、端末管理の行の会社も切り替わる
    <Fact>
    Public Sub KaisyaSet_SwitchesTheTerminalsCompany()
        Try
            DbFixture.Exec("INSERT INTO M02_KAISYA (KAISYA_CD, KAISYA_NM) VALUES ('ZK19', 'テスト会社')")
            DbFixture.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) SELECT 'ZK19', PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY = 'KESSAN_MD'")
            DbFixture.Exec("INSERT INTO C02_HANB_NDO (KAISYA_CD, SETL_YMD, FROM_YMD, TO_YMD) SELECT 'ZK19', SETL_YMD, FROM_YMD, TO_YMD FROM C02_HANB_NDO WHERE KAISYA_CD = '0001'")
            ' The loop switches to ZK19 and then back to 0001, leaving the global company where
            ' the other tests expect it.
            For Each strKaiCd As String In {"ZK19", "0001"}
                Using frm As New frmKaisyaSet, msg As New MsgBoxCloser
                    Dim lst As System.Windows.Forms.ListBox = CType(frm.Controls.Find("lstKaisya", True)(0), System.Windows.Forms.ListBox)
                    ' FindString selects the first list item whose text starts with the company
                    ' code.
                    lst.SelectedIndex = lst.FindString(strKaiCd)
                    MsgBoxCloser.CallPrivate(frm, "btnOK_Click", Nothing, EventArgs.Empty)
                    Assert.Empty(msg.Texts)
                End Using
                Assert.Equal(strKaiCd, FK01.gstrKaiCd)
                ' After each switch, PC01's terminal row carries the new company and stays active.
                Assert.Equal(strKaiCd & ",1", CStr(DbFixture.Scalar("SELECT KAISYA_CD || ',' || ACTKBN FROM C01_TANMATU WHERE RISID = 'PC01'")))
            Next
        Finally
            ' PC01's row is reset so that no active terminal row is left behind.
            DbFixture.Exec("UPDATE C01_TANMATU SET ACTKBN = 0, NETBIOS = ' ', KAISYA_CD = ' ', INPMAN = ' ' WHERE RISID = 'PC01'")
            DbFixture.Exec("DELETE FROM C02_HANB_NDO WHERE KAISYA_CD = 'ZK19'")
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = 'ZK19'")
            DbFixture.Exec("DELETE FROM M02_KAISYA WHERE KAISYA_CD = 'ZK19'")
        End Try
    End Sub

    '自動更新設定のパスワードは運用設定（Menu / ADMIN_PWD）の値で通り、コピー元が書かれる
    <Fact>
    Public Sub AutoUpdate_AcceptsThePasswordKeptInTheSettings()
        Try
            DbFixture.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) VALUES ('0001', 'Menu', '', 'ADMIN_PWD', 'ZPW19')")
            Using frm As New frmAutoUpdate, msg As New MsgBoxCloser
                frm.Controls.Find("txtPcNm", True)(0).Text = "ZPC19"
                frm.Controls.Find("txtPassword", True)(0).Text = "zpw19"
                MsgBoxCloser.CallPrivate(frm, "btnOK_Click", Nothing, EventArgs.Empty)
                Assert.Empty(msg.Texts)
            End Using
            ' OK writes the PC name as COPY_MOTO_PC. The cleanup also removes COPY_MOTO_DIR in
            ' case OK writes that key too.
            Assert.Equal("ZPC19", CStr(DbFixture.Scalar("SELECT UNYO_VAL FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'Menu' AND UNYO_KEY = 'COPY_MOTO_PC'")))
        Finally
            DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND PG_ID = 'Menu' AND UNYO_KEY IN ('ADMIN_PWD', 'COPY_MOTO_PC', 'COPY_MOTO_DIR')")
        End Try
    End Sub

    'テストデータ削除（処理中の会社）: 伝票とともに、伝票から作った台帳・予定（R*）の行も消え、マスタは残る
    <Fact>
    Public Sub DelDenData_DeletesTheLedgerRowsWithTheSlips()
        Try
            ' The slip and the R11 ledger row share DATA_NO 1 under ZK19.
            DbFixture.Exec("INSERT INTO D11_URI_HD (KAISYA_CD, DATA_NO) VALUES ('ZK19', 1)")
            DbFixture.Exec("INSERT INTO R11_URINYUKN (KAISYA_CD, DEN_BNR_CD, DATA_NO, DENKU_CD) VALUES ('ZK19', '5', 1, '10')")
            ' This staff master row must survive the delete.
            DbFixture.Exec("INSERT INTO M29_TANTO (KAISYA_CD, TAN_CD, TAN_NM) VALUES ('ZK19', 'ZT01', 'テスト')")
            ' The delete works on the current company, so it is switched to ZK19 here and back to
            ' 0001 in Finally.
            FK01.gstrKaiCd = "ZK19"
            Using frm As New frmDelDenData, msg As New MsgBoxCloser
                MsgBoxCloser.CallPrivate(frm, "btnDelete_Click", Nothing, EventArgs.Empty)
            End Using
            ' The expected counts are 0 slips, 0 ledger rows and 1 staff row.
            Assert.Equal("0,0,1", CStr(DbFixture.Scalar("SELECT (SELECT COUNT(*) FROM D11_URI_HD WHERE KAISYA_CD = 'ZK19') || ',' || " &
                                                     "(SELECT COUNT(*) FROM R11_URINYUKN WHERE KAISYA_CD = 'ZK19') || ',' || (SELECT COUNT(*) FROM M29_TANTO WHERE KAISYA_CD = 'ZK19')")))
        Finally
            FK01.gstrKaiCd = "0001"
            ' Each table is cleared of ZK19 rows, including any C16_OPE_LOG rows the delete may
            ' add, so a failed assertion leaves nothing behind.
            For Each strTable As String In {"D11_URI_HD", "R11_URINYUKN", "M29_TANTO", "C16_OPE_LOG"}
                DbFixture.Exec("DELETE FROM " & strTable & " WHERE KAISYA_CD = 'ZK19'")
            Next
        End Try
    End Sub

End Class
