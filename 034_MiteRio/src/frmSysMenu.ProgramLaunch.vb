' Launches programs from the main menu form and keeps its buttons in step with the current
' settings. Each menu button's Tag is a key into MDL_Menu_001.m_dsPg, which gives the program name
' and the PG_ID used to build an FkHb_<PG_ID>.exe path. btnSyori_Click does one of three things:
' it brings an already shown or already running program to the front, or it registers the key
' through FK01_FncEntry_PGID, starts the executable and hands off to bgWorker. bgWorker polls
' C14_ACTIVE_PG through ReadPgHandle, and the form stays disabled until RunWorkerCompleted
' re-enables it, with mstrPgid carrying the registered key between these steps. SetSyoriBtn calls
' MDL_Main.ReadC12_PROGRAM and then rebuilds every panel's buttons, so it runs again after a
' company change; the radio-button and tab handlers switch pages and move focus into them.
Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "定数宣言 - メッセージ番号"
    ''' <summary>
    ''' Caption used by every message box in these handlers.
    ''' </summary>
    Private Const C_MSGBOX_TITLE As String = "メインメニュー"  'MSGBOXタイトル
#End Region

#Region "定数宣言 - プロセス"
    ''' <summary>
    ''' Tag values that SetSyoriBtn recognises. The four *_SETTEI IDs form one group and the four
    ''' *_SAKUSEI IDs another, and a button in either group is retagged to the member chosen by
    ''' FK01.gunyKAIKEI_SOFT.
    ''' </summary>
    Private Const C_PGID_YAYOI_SETTEI As String = "F21"
    Private Const C_PGID_YAYOI_SAKUSEI As String = "C81"
    Private Const C_PGID_BUGYO_SETTEI As String = "F22"
    Private Const C_PGID_BUGYO_SAKUSEI As String = "C82"
    Private Const C_PGID_BUGYO_I_SETTEI As String = "F23"
    Private Const C_PGID_BUGYO_I_SAKUSEI As String = "C83"
    Private Const C_PGID_DAIJIN_SETTEI As String = "F24"
    Private Const C_PGID_DAIJIN_SAKUSEI As String = "C84"
    ''' <summary>
    ''' Buttons tagged with either of these are hidden when FK01.gunyMIHARAI_OPTION is Nasi.
    ''' </summary>
    Private Const C_PGID_MIHARAI_ZAN As String = "LS33"
    Private Const C_PGID_MIHARAI_MOTO As String = "LS34"
    ''' <summary>
    ''' Hidden by SetSyoriBtn when the main connection's m_DBServerFl is Cloud.
    ''' </summary>
    Private Const C_PGID_DB_BACKUP As String = "F15"
#End Region

#Region "インナー変数定義"
    ''' <summary>
    ''' Holds the button key registered by FK01_FncEntry_PGID for the launch in progress, and is
    ''' blank when nothing is registered. If the launch fails, the click handler's Finally block
    ''' uses it to clear the registration. After a successful start, bgWorker_DoWork polls with it,
    ''' so it must be set before RunWorkerAsync.
    ''' </summary>
    Private mstrPgid As String                      '対象プロセス
#End Region

    Friend WithEvents pnlMaster As System.Windows.Forms.Panel
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents pnlUri2 As System.Windows.Forms.Panel
    Friend WithEvents pnlSystem As System.Windows.Forms.Panel


    '[Ver3.0.0] 全面改修
    Private Sub btnSyori_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        Button4.Click, Button3.Click, Button2.Click, btnD06.Click, Button6.Click, Button5.Click, Button9.Click, Button8.Click, _
        Button11.Click, Button7.Click, Button15.Click, Button14.Click, Button13.Click, Button12.Click, Button20.Click, Button22.Click, _
        Button21.Click, Button29.Click, Button30.Click, Button31.Click, Button32.Click, Button33.Click, Button36.Click, Button43.Click, _
        Button44.Click, Button46.Click, Button47.Click, btnD21.Click, Button34.Click, Button53.Click, Button54.Click, Button57.Click, _
        Button61.Click, Button63.Click, Button66.Click, Button67.Click, Button62.Click, Button69.Click, Button72.Click, Button73.Click, _
        Button59.Click, Button76.Click, Button77.Click, Button78.Click, Button79.Click, Button80.Click, Button84.Click, Button85.Click, _
        Button86.Click, Button87.Click, Button26.Click, Button27.Click, Button28.Click, Button42.Click, Button37.Click, Button39.Click, _
        Button40.Click, Button41.Click, Button95.Click, Button96.Click, Button97.Click, Button98.Click, Button99.Click, Button100.Click, _
        Button101.Click, Button102.Click, Button103.Click, Button104.Click, Button105.Click, Button106.Click, Button107.Click, Button108.Click, _
        Button1.Click, Button24.Click, Button23.Click, Button19.Click, Button18.Click, Button17.Click, Button16.Click, Button35.Click, _
        Button25.Click, Button49.Click, Button48.Click, Button45.Click, Button38.Click, Button55.Click, Button50.Click, Button51.Click, _
        Button52.Click, Button10.Click, Button56.Click, Button58.Click, Button60.Click, Button75.Click, Button74.Click, Button71.Click, _
        Button70.Click, Button68.Click, Button65.Click, Button64.Click, Button90.Click, Button89.Click, Button88.Click, Button83.Click, _
        Button82.Click, Button81.Click, Button92.Click, Button93.Click, Button109.Click, Button94.Click, Button91.Click, Button110.Click, _
        Button111.Click, Button113.Click, Button112.Click, Button116.Click, Button115.Click, Button114.Click, Button118.Click, Button117.Click, _
        Button119.Click, Button120.Click, Button121.Click, Button122.Click, Button124.Click, Button125.Click, Button126.Click
        ' Becomes True only after the process has started and polling has begun. While it is
        ' False, the Finally block undoes the registration itself and re-enables the form.
        Dim blnErr As Boolean
        Dim dr As DataRow
        Dim strPgid As String
        Dim intRtn As Integer
        Dim strBtnNm As String
        Dim strErrMsg As String = ""
        Dim strProcessFilePath As String
        Dim strPgKey As String                  'PGID + _ + PrimaryKey値
        Dim strExistPgNm As String              '同じプロセスを保有するPG名
        Dim blnSameProcessFl As Boolean         '同一プロセス呼出フラグ  False:異なるプロセスにより呼び出し  True:同一プロセスにより呼び出し  プロセスの状態が強制終了などにより不安定な場合、プロセス再起動するか選択する
        Dim strArg As String
        Dim btn As System.Windows.Forms.Button

        Dim hPg As IntPtr

        Try
            strErrMsg = ""
            blnErr = False
            strPgKey = ""
            strExistPgNm = ""
            mstrPgid = ""

            ' The form is disabled and the wait animation started. Every exit must undo this,
            ' either in the Finally block or, after a successful start, in
            ' bgWorker_RunWorkerCompleted.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            'ボタン名からPGIDを取得
            btn = CType(sender, System.Windows.Forms.Button)
            strBtnNm = CStr(btn.Tag)
            ' The Tag is looked up as the primary-key value of m_dsPg's first table. Rows.Find
            ' needs that table to have a primary key, and it returns Nothing when no row has this
            ' key.
            dr = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find(strBtnNm)
            If dr Is Nothing Then
                strErrMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If
            ' PG_NM is the display name; here it is used only in the refusal messages below.
            strPgid = Trim(CStr(dr.Item("PG_NM")))

            'プロセスのEXEファイル名を取得する
            strProcessFilePath = "FkHb_" & CStr(dr.Item("PG_ID")) & ".exe"

            '呼び出し元PGが表示中の場合は最前面に表示する
            intRtn = FK01.FK01_FncCheckHyojiPG(strBtnNm, hPg, strErrMsg)
            ' A negative result stops the launch, and whatever FK01_FncCheckHyojiPG put into
            ' strErrMsg is shown by the Finally block.
            If intRtn < 0 Then
                Exit Sub
            End If
            ' 15 means a screen for this key is already shown, so hPg is used to bring it to the
            ' front instead of starting another copy. Re-enabling here and again in Finally does
            ' no harm: blnErr is still False and mstrPgid still blank, so nothing is cleared.
            If intRtn = 15 Then
                If FK01.FK01_FncToTopGamen(hPg, strErrMsg) < 0 Then
                    Exit Sub
                End If

                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
                Exit Sub
            End If

            '呼び出すアプリケーションのフルパスを作成
            strArg = ""

            ' strArg is compared with process paths and passed to Process.Start below, so this
            ' call must leave the executable's full path in it.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strProcessFilePath, strArg)


            '既に該当プロセスが存在しているか同一プログラム
            For Each wkp As Process In Process.GetProcesses()
                Dim strWkPath As String

                Try
                    ' MainModule throws Win32Exception for processes this one cannot inspect.
                    ' Those get a blank path instead of ending the scan.
                    strWkPath = wkp.MainModule.FileName
                Catch ex As System.ComponentModel.Win32Exception
                    'ローカルシステムや他のセッションのプロセスは取得できない [vb.net プロセスのフルパス FileName 取得]
                    strWkPath = ""
                End Try

                ' An executable already running from the same full path is activated by process
                ' ID. No new copy is started and no registration is made.
                If strWkPath = strArg Then
                    FK01.FK01_WriteJikkoLog("プロセスからアクティブにしました " & strArg)
                    AppActivate(wkp.Id)

                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    Ani_ProgressRev1.EndDsp()
                    Exit Sub
                End If
            Next

            'プログラムの起動
            Dim argF03 As String
            ' Arguments for the started program: company code, input user, terminal and terminal
            ' name, joined by single spaces.
            argF03 = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName

            ' The key is registered before the program starts. blnSameProcessFl selects which
            ' refusal message to build when the result is positive.
            intRtn = FK01.FK01_FncEntry_PGID(strBtnNm, strPgKey, strExistPgNm, strErrMsg, blnSameProcessFl)

            ' On 0 the key is recorded in mstrPgid so a later failure can clear it. On a positive
            ' result another program holds the key, on this terminal when blnSameProcessFl is set
            ' and otherwise on another terminal. A negative result exits with whatever error text
            ' the call returned.
            Select Case intRtn
                Case 0
                    mstrPgid = strBtnNm
                Case Is > 0
                    If blnSameProcessFl Then
                        strErrMsg = "『" & strExistPgNm & "』 が表示中のため、" & vbCrLf & _
                                    "『" & strPgid & "』 を起動することはできません。"
                    Else
                        strErrMsg = "他の端末で 『" & strExistPgNm & "』 が起動されているため、" & vbCrLf & _
                                    "この端末で 『" & strPgid & "』 を起動することはできません。"
                    End If

                    Exit Sub
                Case Else
                    Exit Sub
            End Select

            ' Process.Start returns Nothing when no new process resource is started. That case
            ' counts as failure, so the registration made above is cleared in Finally because
            ' blnErr is still False.
            If System.Diagnostics.Process.Start(strArg, argF03) Is Nothing = True Then
                strErrMsg = "プログラムの起動に失敗しました。" & vbCrLf & strErrMsg
                Exit Sub
            End If

            ' From here on, Finally neither clears the registration nor re-enables the form.
            ' bgWorker_RunWorkerCompleted restores the form once polling ends.
            blnErr = True

            ' Polling runs off the UI thread, so the message loop keeps running while ReadPgHandle
            ' waits for a nonzero HWND row.
            bgWorker.RunWorkerAsync()

        Catch ex As Exception
            ' A StackTrace(0) taken here has this method at frame 0, so the message ends with this
            ' class and method name. The other handlers build their messages the same way.
            Dim st As New System.Diagnostics.StackTrace(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
            Exit Sub
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            ' Example: FK01_FncEntry_PGID returns 0 (mstrPgid holds the key) but Process.Start
            ' fails. blnErr is False, so the registration is cleared here and the form is
            ' re-enabled below. If the entry call had refused, mstrPgid would still be blank and
            ' nothing would be cleared.
            If blnErr = False And Trim(mstrPgid) <> "" Then
                intRtn = FK01.FK01_FncClear_PGID(mstrPgid, strErrMsg)
                If intRtn < 0 Then
                    MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            If blnErr = False Then
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    Private Sub radBunrui_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles _
        radBunrui0.CheckedChanged, radBunrui1.CheckedChanged, radBunrui2.CheckedChanged, radBunrui3.CheckedChanged, _
        radBunrui4.CheckedChanged, radBunrui5.CheckedChanged, radBunrui6.CheckedChanged, radBunrui7.CheckedChanged

        Dim pnl As Panel = Nothing
        Dim intIdx As Integer
        Dim strErrMsg As String = ""

        Try
            ' CheckedChanged also fires for the radio button losing its check, so only the newly
            ' checked one acts. Its Tag is the tab index.
            If CType(sender, System.Windows.Forms.RadioButton).Checked = True Then
                tab1.SelectedIndex = CInt(CType(sender, System.Windows.Forms.RadioButton).Tag)
                ' Only tabs 0 and 2 to 6 have a focus panel. For index 1 or any other value, pnl
                ' stays Nothing and focus is left where it is.
                Select Case tab1.SelectedIndex
                    Case 0
                        pnl = Me.pnlUri1
                    Case 2
                        pnl = Me.pnlSir
                    Case 3
                        pnl = Me.pnlZaiko1
                    Case 4
                        pnl = Me.pnlKaikei
                    Case 5
                        pnl = Me.pnlMaster
                    Case 6
                        pnl = Me.pnlSystem
                End Select

                If pnl Is Nothing = False Then
                    ' Focus goes to the first Button in the panel's control collection whose
                    ' TabIndex is 0. If no button has TabIndex 0, focus does not move.
                    For intIdx = 0 To pnl.Controls.Count - 1
                        If TypeOf pnl.Controls(intIdx) Is Button And pnl.Controls(intIdx).TabIndex = 0 Then
                            Me.ActiveControl = pnl.Controls(intIdx)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub radBunrui0_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
        radBunrui0.KeyDown, radBunrui1.KeyDown, radBunrui2.KeyDown, radBunrui3.KeyDown, _
        radBunrui4.KeyDown, radBunrui5.KeyDown, radBunrui6.KeyDown, radBunrui7.KeyDown
        Dim pnl As Panel = Nothing
        Dim intIdx As Integer
        Dim strErrMsg As String = ""

        Try
            ' Enter on a category radio button opens its tab and moves focus into it, just as a
            ' check change does.
            If e.KeyCode = Keys.Enter Then
                tab1.SelectedIndex = CInt(CType(sender, System.Windows.Forms.RadioButton).Tag)
                Select Case tab1.SelectedIndex
                    Case 0
                        pnl = Me.pnlUri1
                    Case 2
                        pnl = Me.pnlSir
                    Case 3
                        pnl = Me.pnlZaiko1
                    Case 4
                        pnl = Me.pnlKaikei
                    Case 5
                        pnl = Me.pnlMaster
                    Case 6
                        pnl = Me.pnlSystem
                End Select

                If pnl Is Nothing = False Then
                    ' Enter is marked handled only when a panel was found. For tab 1 or an
                    ' unmapped index, the key goes on to default processing.
                    e.Handled = True

                    For intIdx = 0 To pnl.Controls.Count - 1
                        If TypeOf pnl.Controls(intIdx) Is Button And pnl.Controls(intIdx).TabIndex = 0 Then
                            Me.ActiveControl = pnl.Controls(intIdx)
                            Exit For
                        End If
                    Next
                End If
            End If
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)

            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks C14_ACTIVE_PG for a row with a nonzero HWND for this program ID, terminal and
    ''' company. It returns 15 when ExecuteAdapter returns Com01Err.Inv, and 0 for any other
    ''' non-negative query result. It returns -255 for a blank ID, a negative query result or an
    ''' exception, with PO_ErrMsg set in each of those cases. The HWND value itself is never read;
    ''' callers act only on the return code.
    ''' </summary>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim strSql As String

        ' Default for every path that leaves the Try early.
        ReadPgHandle = -255

        Try
            PO_ErrMsg = ""

            ' Trimmed so that an ID of only spaces is refused like a blank one.
            PI_PgId = Trim(PI_PgId)

            PO_ErrMsg = ""

            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If

            'Select文
            strSql = ""
            strSql = strSql & "SELECT HWND FROM C14_ACTIVE_PG "
            strSql = strSql & " WHERE"
            strSql = strSql & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled before it is placed between quotes in the
            ' SQL text.
            strSql = strSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & "   TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & "   KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "
            ds = New DataSet
            intRtn = FK01.gcnnMain.ExecuteAdapter(strSql, ds, "")

            If intRtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Exit Try
            End If

            ' Com01Err.Inv maps to 15, which bgWorker_DoWork treats as "no matching row yet, keep
            ' polling".
            If intRtn = Com01Def.Com01Err.Inv Then
                ReadPgHandle = 15
                Exit Try
            End If

            ReadPgHandle = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name


        Finally
            ' Disposal errors are swallowed so they cannot replace the return code already set.
            Try
                If ds Is Nothing = False Then
                    ds.Dispose()
                End If

            Catch ex As Exception
            End Try
        End Try

    End Function

    ''' <summary>
    ''' Runs on the worker thread after a successful start. Each pass sleeps 100 ms and then calls
    ''' ReadPgHandle with mstrPgid.
    ''' </summary>
    Private Sub bgWorker_DoWork(ByVal sender As Object, ByVal e As System.ComponentModel.DoWorkEventArgs) Handles bgWorker.DoWork

        Dim intRtn As Integer        '関数戻り値
        Dim strErrMgs As String = ""

        Try
            e.Result = -255

            intRtn = -255

            '短い間隔で起動中のプロセスのプロセスハンドルをチェック
            For intIdx As Integer = 0 To 200    '0.1秒×200回＝最大20秒を目安にプロセスがアクティブになるのを待つ
                Threading.Thread.Sleep(100)
                intRtn = Me.ReadPgHandle(mstrPgid, strErrMgs)

                ' A result of 0 ends the wait. Any code other than 15, including -255 errors, also
                ' ends it and leaves strErrMgs for the Finally block. Only 15 keeps polling, so a
                ' row that never appears stops after the last pass with no message.
                Select Case intRtn
                    Case Is = 0
                        'プロセスハンドルセット後抜ける
                        Exit Sub
                    Case Is <> 15   '該当データ無し以外は終了
                        Exit Sub
                End Select
            Next

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMgs = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMgs <> "" Then
                MessageBox.Show(strErrMgs, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub bgWorker_ProgressChanged(ByVal sender As Object, ByVal e As System.ComponentModel.ProgressChangedEventArgs) Handles bgWorker.ProgressChanged

    End Sub

    ''' <summary>
    ''' Undoes the disabling done in btnSyori_Click once polling has ended, whatever the outcome. It
    ''' is the only place the form is re-enabled after a successful start.
    ''' </summary>
    Private Sub bgWorker_RunWorkerCompleted(ByVal sender As Object, ByVal e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgWorker.RunWorkerCompleted
        Dim strErrMgs As String = ""

        Try

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMgs = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If strErrMgs <> "" Then
                MessageBox.Show(strErrMgs, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '[Ver3.0.0]全面改修
    Private Sub menuItemKaisya_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemKaisya.Click
        Dim hPg As IntPtr
        Dim intRtn As Integer
        Dim strErrMsg As String = ""

        Try
            ' Called with a blank key. A result of 15 blocks the company change while any screen
            ' is shown.
            intRtn = FK01.FK01_FncCheckHyojiPG("", hPg, strErrMsg)
            If intRtn < 0 Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Stop)
                Exit Sub
            End If

            If intRtn = 15 Then
                MessageBox.Show("表示中の画面があります。" & vbCrLf & "先に全ての画面を閉じてください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Exit Sub
            End If

            Dim dlgRslt As System.Windows.Forms.DialogResult
            Dim dlgKaisyaSet As New frmKaisyaSet

            ' The dialog result is not checked, so the caption, shared information and buttons are
            ' refreshed whether or not the dialog was confirmed.
            dlgRslt = dlgKaisyaSet.ShowDialog()
            dlgKaisyaSet.Dispose()

            '[Ver3.0.0]
            Me.Text = "メインメニュー    " & FK01.gstrFormCaption

            '会社セット後、画面表示ボタンの状態をセット
            intRtn = FK01.FK01_GetUnyoInfoComm(strErrMsg)
            ' If this refresh fails, SetSyoriBtn is not run and the Finally block shows the error
            ' text.
            If intRtn < 0 Then
                Exit Sub
            End If
            intRtn = SetSyoriBtn(strErrMsg)
            If intRtn < 0 Then
                Exit Sub
            End If

            '会社変更後は先頭タブをアクティブに
            Me.radBunrui0.Checked = True
            ' Called directly because setting Checked raises CheckedChanged only when radBunrui0
            ' was not already checked. The handler does not use e, so Nothing is passed.
            radBunrui_CheckedChanged(Me.radBunrui0, Nothing)

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '[Ver3.0.0]
    Private Sub btnSyori0_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim btn As Button = DirectCast(sender, Button)

        ' Enabled buttons get a light green fill and disabled ones silver.
        If btn.Enabled Then
            btn.BackColor = Color.FromArgb(153, 221, 187)
        Else
            btn.BackColor = Color.Silver
        End If
    End Sub

    ''' <summary>
    ''' Returns 0 once every panel's buttons are set, or -255 if MDL_Main.ReadC12_PROGRAM fails or
    ''' an exception occurs, with PO_ErrMsg holding the reason. Each button's Tag is taken as a
    ''' program ID, adjusted by the rules below and looked up in m_dsPg. A found row makes the
    ''' button visible with that row's PG_NM as caption; no row hides the button.
    ''' </summary>
    Private Function SetSyoriBtn(ByRef PO_ErrMsg As String) As Integer

        Dim btn As Button
        Dim dr As DataRow
        Dim intRtn As Integer
        Dim pnlTgt As Panel = Nothing   '処理対象パネル

        Dim intIdx As Integer
        Dim intIdx2 As Integer

        Dim strPG_ID As String

        SetSyoriBtn = -255

        Try
            PO_ErrMsg = ""

            'C12_PROGRAMの読み込み
            intRtn = MDL_Main.ReadC12_PROGRAM(PO_ErrMsg)
            If intRtn < 0 Then
                Exit Try
            End If

            For intIdx = 0 To 7
                Select Case intIdx
                    Case 0 : pnlTgt = pnlUri1
                    Case 1 : pnlTgt = pnlUri2
                    Case 2 : pnlTgt = pnlSir
                    Case 3 : pnlTgt = pnlZaiko1
                    Case 4 : pnlTgt = pnlKaikei
                    Case 5 : pnlTgt = pnlMaster
                    Case 6 : pnlTgt = pnlSystem
                End Select

                For intIdx2 = 0 To pnlTgt.Controls.Count - 1
                    If TypeOf pnlTgt.Controls(intIdx2) Is Button Then
                        btn = DirectCast(pnlTgt.Controls(intIdx2), Button)

                        strPG_ID = CStr(btn.Tag)

                        ' Example: with gunyKAIKEI_SOFT = Bugyo, a button tagged F21 is retagged
                        ' F22 and takes row F22's caption and permission. After a later change to
                        ' Daijin, the same button (now F22) is still in the group and becomes F24.
                        ' For any other setting the Tag is left unchanged and only the lookup key
                        ' becomes 99999999, so a later refresh can still retag it.
                        Select Case strPG_ID
                            Case C_PGID_YAYOI_SETTEI, C_PGID_BUGYO_SETTEI, C_PGID_BUGYO_I_SETTEI, C_PGID_DAIJIN_SETTEI
                                If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                                    strPG_ID = C_PGID_YAYOI_SETTEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                                    strPG_ID = C_PGID_BUGYO_SETTEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                                    strPG_ID = C_PGID_BUGYO_I_SETTEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                                    strPG_ID = C_PGID_DAIJIN_SETTEI
                                    btn.Tag = strPG_ID
                                Else
                                    strPG_ID = "99999999"
                                End If
                            Case C_PGID_YAYOI_SAKUSEI, C_PGID_BUGYO_SAKUSEI, C_PGID_BUGYO_I_SAKUSEI, C_PGID_DAIJIN_SAKUSEI
                                If FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Yayoi Then
                                    strPG_ID = C_PGID_YAYOI_SAKUSEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo Then
                                    strPG_ID = C_PGID_BUGYO_SAKUSEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Bugyo_i Then
                                    strPG_ID = C_PGID_BUGYO_I_SAKUSEI
                                    btn.Tag = strPG_ID
                                ElseIf FK01.gunyKAIKEI_SOFT = FKDef.genmKaikeiSoft.Daijin Then
                                    strPG_ID = C_PGID_DAIJIN_SAKUSEI
                                    btn.Tag = strPG_ID
                                Else
                                    strPG_ID = "99999999"
                                End If
                            Case C_PGID_MIHARAI_ZAN, C_PGID_MIHARAI_MOTO
                                If FK01.gunyMIHARAI_OPTION = FKDef.genmMiharaiOption.Nasi Then
                                    ' Only the lookup key changes. The Tag stays, so the button
                                    ' can reappear when the option changes.
                                    strPG_ID = "99999999"
                                End If
                        End Select

                        'DBバックアップは Local DB の時のみ表示
                        If strPG_ID = C_PGID_DB_BACKUP Then
                            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                                strPG_ID = "99999999"
                            End If
                        End If

                        ' Any key with no row hides the button, including 99999999 unless m_dsPg
                        ' holds that key.
                        dr = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find(strPG_ID)

                        If dr Is Nothing = False Then
                            btn.Visible = True
                            btn.Text = CStr(dr.Item("PG_NM"))

                            '[Ver2.1.0.0]フォント変更
                            If Com06.GetByteLength(btn.Text) > 18 Then
                                btn.Font = New Font("ＭＳ ゴシック", 9.75!, FontStyle.Regular, GraphicsUnit.Point, CType(128, Byte))
                            End If

                            '実行権限に応じて起動可能かを設定  統括者ならすべて起動可
                            If FK01.gstrInpMan = "9999" Then
                                btn.Enabled = True
                            Else
                                ' A KYOKA_KBN_Login of -1 means the row's KYOKA_KBN is passed to
                                ' FK01_Kengen_CanUse. Any other KYOKA_KBN_Login value is passed as
                                ' it is.
                                If CInt(dr.Item("KYOKA_KBN_Login")) = -1 Then  'ログイン者の権限適用
                                    btn.Enabled = FK01.FK01_Kengen_CanUse(CInt(dr.Item("KYOKA_KBN")))
                                Else
                                    btn.Enabled = FK01.FK01_Kengen_CanUse(CInt(dr.Item("KYOKA_KBN_Login")))
                                End If
                            End If
                        Else
                            btn.Visible = False
                        End If
                    End If
                Next
            Next

            SetSyoriBtn = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Prev and Next are enabled only on the first two pages: page 0 can go forward and page 1
    ''' back. Pages 2 to 6 disable both, and other indexes leave them unchanged.
    ''' </summary>
    Private Sub tab1_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles tab1.SelectedIndexChanged
        Select Case tab1.SelectedIndex
            Case 0
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = True
            Case 1
                btnPagePrev.Enabled = True
                btnPageNext.Enabled = False
            Case 2
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = False
            Case 3
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = False
            Case 4
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = False
            Case 5
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = False
            Case 6
                btnPagePrev.Enabled = False
                btnPageNext.Enabled = False
        End Select

    End Sub

    Private Sub menuItemTanmatu_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemTanmatu.Click
        Dim strErrMsg As String = ""

        Try
            Dim dlgTanmatuState As New frmTanmatuState
            ' Shown modally and disposed as soon as it closes; errors from either step are
            ' reported in Finally.
            dlgTanmatuState.ShowDialog()
            dlgTanmatuState.Dispose()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    Private Sub menuItemAutoUpdate_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles menuItemAutoUpdate.Click
        Dim strErrMsg As String = ""

        Try
            Dim dlgAutoUpdate As New frmAutoUpdate

            ' Shown modally and disposed when closed. Nothing on this form is refreshed
            ' afterwards.
            dlgAutoUpdate.ShowDialog()
            dlgAutoUpdate.Dispose()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetFrame(0).GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


End Class
