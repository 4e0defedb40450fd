' Runs the main menu form's extra menu commands and its timer-driven panel of approval-waiting
' notices. The menu handlers open local manuals, a support tool and a FAQ page, or launch child
' programs. Before a launch the handler registers the program ID, and its Finally clears that
' registration when no process was started. On each Timer1 tick the old notice labels in
' pnlInfoMain are removed, SyouninTsuti rebuilds a header plus one LinkLabel per slip kind with
' pending items, and textKousin supplies each kind's approver flag and count. Clicking a notice
' stores a slip-kind code in FK01.gstrTsutiDenpyo and passes it to the approval program, while the
' ApproveLinkLabel array, m_ds and mstrPgid are form fields shared across these calls.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    ''---------------------------------------------------------------------
    ''   定数定義
    ''---------------------------------------------------------------------
    '----------------------

    'Windows フォーム デザイナーで必要です。

    ''----------------------------------------------------------------------------
    ''  取説マニュアル クリック
    ''      Args    :   I   sender      :   コントロールのインスタンス 
    ''                      e           :   イベントのインスタンス
    ''----------------------------------------------------------------------------
    Private Sub ToolStripMenuItem_SousaManual_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_SousaManual.Click
        ' strMsg doubles as the error flag: the Finally block shows a box only when some path left
        ' text in it.
        Dim strMsg As String = ""
        Try
            ' The relative path is resolved against the process's current directory, not the
            ' executable's folder.
            System.Diagnostics.Process.Start("..\Manual\S_mokuji(hyojun).htm")
        Catch ex As Exception
            ' Frame 0 of a trace taken inside the Catch is this handler itself, so the message
            ' ends with this form's type name and the handler's name, not the place deeper down
            ' where the exception arose.
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Launches program C16. It either brings a running copy forward, or registers the ID, starts
    ''' the executable with login parameters and waits for its window handle; every early Exit Sub
    ''' still passes through the Finally, which restores the form and shows any message.
    ''' </summary>
    Private Sub menuItemopelog_Click(sender As Object, e As EventArgs) Handles menuItemOpelog.Click
        Dim iRtn As Integer
        Dim strExeFilePath As String
        Dim strFullPath As String
        Dim strParam As String
        Dim lngHwnd As IntPtr
        Dim strPgNm As String
        ' Becomes True only after Process.Start returns a process; the Finally reads it to decide
        ' whether to unregister the program ID.
        Dim blnStartFlg As Boolean = False
        Dim blnAnotherUser As Boolean
        Dim strMsg As String = ""
        Try
            strMsg = ""
            Const strPgId As String = "C16"
            Dim strPgPrm, strPgTitle As String
            strPgPrm = ""
            strPgTitle = ""
            ' Cleared first so the Finally only unregisters an ID that this click actually wrote.
            Me.mstrPgid = ""

            ''マウスカーソルを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            sender.GetType()

            ' Rows.Find searches the table's primary key, so the program table needs one set; a
            ' missing row ends with the not-found message.
            Dim drPg As DataRow = MDL_Menu_001.m_dsPg.Tables(0).Rows.Find(strPgId)
            If drPg Is Nothing Then
                strMsg = "クリックしたボタンのプログラム情報が見つかりません"
                Exit Sub
            End If
            strPgNm = Trim(CStr(drPg.Item("PG_NM")))
            ' The executable name comes from the row's PG_ID; a PG_ID of C16 gives FkHb_C16.exe.
            strExeFilePath = "FkHb_" & CStr(drPg.Item("PG_ID")) & ".exe"

            '3.プログラムの実行状態を確認する。
            '--------------------------------------
            iRtn = FK01.FK01_FncCheckHyojiPG(strPgId, lngHwnd, strMsg)
            ' A negative result ends the handler, and whatever text the check put in strMsg is
            ' shown by the Finally.
            If iRtn < 0 Then
                Exit Sub
            End If
            ' Result 15 is treated as already showing: the existing window is raised and nothing
            ' is started.
            If iRtn = 15 Then
                ''フォームが表示してあれば最前面に移動する
                ''------------------------------
                If FK01.FK01_FncToTopGamen(lngHwnd, strMsg) < 0 Then  ''FK01_FncToTopGamen関数
                    Exit Sub
                End If

                ''1.終了
                ''-------
                ''マウスカーソルを砂時計からデフォルトに戻す
                Me.Enabled = True
                ' Restoring here as well as in the Finally is harmless; the Finally repeats the
                ' same three steps.
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()

                Exit Sub
            End If

            ''2相対パスから絶対パスに変換
            ''-------------------------
            strFullPath = ""
            ' strFullPath receives the absolute path built from the executable folder; the process
            ' scan below compares against it.
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strExeFilePath, strFullPath)

            ' A second running-copy check by process path; any failure inside this scan is
            ' swallowed so the launch continues.
            Try
                Dim myItr As Integer
                Dim ps As Process() = Process.GetProcesses()
                Dim p As Process
                For myItr = 0 To ps.Length - 1
                    p = ps(myItr)
                    Dim myPath As String
                    Try
                        ' MainModule throws Win32Exception for processes whose modules cannot be
                        ' read; treating those as an empty path means they never match.
                        myPath = p.MainModule.FileName
                    Catch ex As System.ComponentModel.Win32Exception
                        myPath = ""
                    End Try
                    ' Only an exact string match of the full path counts as the same program.
                    If myPath = strFullPath Then
                        FK01.FK01_WriteJikkoLog("プロセスからアクティブにしました " & strFullPath)

                        ' AppActivate with the process ID brings that process's window forward
                        ' instead of starting a second copy.
                        AppActivate(p.Id)
                        ''マウスカーソルを砂時計からデフォルトに戻す
                        Me.Enabled = True
                        Me.Cursor = Cursors.Default
                        Ani_ProgressRev1.EndDsp()
                        Exit Sub
                    End If
                Next
            Catch ex As Exception
            End Try

            ' The child receives four space-separated arguments in fixed order: gstrKaiCd,
            ' gstrInpMan, gstrTanmatu, gstrTanmatuName.
            strParam = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName

            '4.起動中でない場合、該当プログラム情報をデータベースに書き込む
            '--------------------------------------------------
            If FK01.gstrTanmatu <> "AS01" Then      'デバッグの為
                ' Registration is skipped for terminal AS01, so on that terminal mstrPgid stays
                ' empty and the Finally never clears anything.
                iRtn = FK01.FK01_FncEntry_PGID(strPgId, strPgPrm, strPgTitle, strMsg, blnAnotherUser)
                Select Case iRtn
                    Case 0      '書込み成功の場合、プログラムIDをここで退避することにより、ハンドルをメニュー側に取得する
                        Me.mstrPgid = strPgId
                    Case Is > 0 '排他エラー(処理終了)
                        ' blnAnotherUser, set by the entry call, picks which of the two refusal
                        ' messages is shown; strPgTitle, also filled by that call, names the other
                        ' program.
                        If blnAnotherUser = True Then
                            strMsg = "『" + strPgTitle + "』 が表示中のため、" + vbCrLf +
                                   "『" + strPgNm + "』 を起動することはできません。"
                        Else
                            strMsg = "他の端末で 『" + strPgTitle + "』 が起動されているため、" + vbCrLf +
                                     "この端末で 『" + strPgNm + "』 を起動することはできません。"
                        End If
                        Exit Sub
                    ' Zero and positive results are handled above, so this covers negative ones;
                    ' the entry call's own text in strMsg is shown.
                    Case Else
                        Exit Sub
                End Select
            End If

            ''パラメータ引数付で子プロセス起動
            ''----------------------------------
            Dim prcRun As System.Diagnostics.Process = System.Diagnostics.Process.Start(strFullPath, strParam)
            ' Process.Start can return Nothing when no new process is created; the failure text is
            ' put in front of any existing message.
            If prcRun Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If
            ' Disposing only releases this Process object's handle; the child keeps running.
            prcRun.Dispose()
            ' From here on a later failure no longer unregisters the program ID.
            blnStartFlg = True

            ' RunWorkerAsync throws if the worker is still busy; that lands in the Catch and is
            ' reported, and the ID stays registered because blnStartFlg is already True.
            bgWorker.RunWorkerAsync()

            ''5.プロセスのハンドルを取得する
            ''------------------------------
            Dim lngCnt As Integer = 0
            ' Polls for the child's handle every 100 ms. Result 15 means not yet available, and
            ' after 51 such results (about 5.1 s) the loop gives up without a message; 0 ends it,
            ' and any other result exits with the read's message.
            Do
                System.Threading.Thread.Sleep(100)
                iRtn = MDL_Main.ReadPgHandle("C16", strMsg)
                Select Case iRtn
                    Case 0
                        Exit Do
                    Case 15
                        lngCnt = lngCnt + 1
                        If lngCnt > 50 Then
                            Exit Do
                        End If
                    Case Else
                        Exit Sub
                End Select
            Loop

        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            ''マウスカーソルを砂時計からデフォルトに戻す
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Unregisters only when this click wrote the ID (mstrPgid set at Case 0) but no
            ' process was started, for example when Process.Start returned Nothing.
            If blnStartFlg = False And Trim(mstrPgid) <> "" Then
                If FK01.FK01_FncClear_PGID(mstrPgid, strMsg) < 0 Then
                    MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub


    ''----------------------------------------------------------------------------
    ''  取説 LornefenSupport クリック
    ''      Args    :   I   sender      :   コントロールのインスタンス 
    ''                      e           :   イベントのインスタンス
    ''----------------------------------------------------------------------------
    Private Sub ToolStripMenuItem_LornefenSupport_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_LornefenSupport.Click
        Dim strMsg As String = ""
        Try
            ' Same pattern as the manual item, starting the support tool from the relative Manual
            ' folder.
            System.Diagnostics.Process.Start("..\Manual\lornefen_Suport.exe")
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Rebuilds the approval notice panel on each tick, unless approval notices are turned off
    ''' entirely.
    ''' </summary>
    Private Sub Timer1_Tick(sender As Object, e As EventArgs) Handles Timer1.Tick
        Dim msg As String
        msg = ""
        Try
            ' 承認通知表示しない の場合、何もしません
            ' 承認通知表示する   の場合、通知表示します
            If FK01.gunySYOUNIN_OPTION = FKDef.genmSyouninOption.Nasi Or
                                    (FK01.gunyMIT_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                                    FK01.gunyJYU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                                    FK01.gunyURI_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                                    FK01.gunyHTU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff And
                                    FK01.gunySIR_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOff) Then
                ' When notices are off, the labels from the last rebuild stay on the panel
                ' unchanged.
                Exit Sub
            End If
            ' Indices 0 to 5 cover the header and the five slip-kind slots that SyouninTsuti
            ' creates.
            For i As Integer = 0 To 5
                pnlInfoMain.Controls.Remove(ApproveLinkLabel(i))
                ' Slots for kinds with no pending items are never created, so they stay Nothing
                ' and are skipped here.
                If ApproveLinkLabel(i) IsNot Nothing Then
                    ApproveLinkLabel(i).Dispose()
                End If
            Next i
            Dim tmpPOPoint As Point = New Point(4, 8)
            Dim tmpPOIsApprover As Boolean = True
            ' The point is passed ByRef and comes back as the next free position below the last
            ' label; this caller ignores it and the approver flag.
            SyouninTsuti(tmpPOPoint, tmpPOIsApprover)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            msg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If msg <> "" Then
                MessageBox.Show(msg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' Runs two queries for one slip kind: first whether the login user is an approver for it, and
    ''' only if so a count of pending slips. Both results come back through the ByRef arguments.
    ''' </summary>
    Public Function textKousin(PI_Den_Syurui As Integer, ByRef PO_Kensuu As Integer, ByRef PO_IsApprover As Boolean) As String

        ''@@@処理概要@@@
        ''各伝票の承認待ちを点検する

        ''@@@引数説明@@@
        ''PI_Den_Syurui   :   IN  :   0:見積:1:受注:2:売上:3:発注:4:仕入
        ''PO_Kensuu       :   OUT :   見積、受注、売上、発注、仕入の事件数
        ''PO_IsApprover   :   OUT :   true:その件がいますよ

        Dim PO_Msg As String = ""
        Dim PO_RecordCount As Integer = -255
        ' The function result is fixed at "-255" here and never reassigned, so every path returns
        ' that string and callers use the ByRef outputs instead.
        textKousin = CStr(PO_RecordCount)

        Try
            ' Reset first so a value left over from the caller's previous kind never carries over.
            PO_IsApprover = False
            ' A PI_Den_Syurui outside 0 to 4 matches no Case, leaving the flag False and PO_Kensuu
            ' untouched.
            Select Case PI_Den_Syurui
                Case 0 '見積
                    ' When this kind's approval option is off, nothing is queried and the outputs
                    ' stay False and unchanged.
                    If FK01.gunyMIT_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn Then
                        ' m_ds is a form field replaced before each query, so after this method it
                        ' holds the last query's result.
                        m_ds = New DataSet
                        '承認者判定
                        Dim strSQL = MDL_Menu_001.MakeSql_MIT_Tanto()
                        ''SQL文実行
                        Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
                            ' An Inv result leaves the flag False and skips the count without any
                            ' message.
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                PO_IsApprover = True
                                Dim strSQL2 As String = ""
                                m_ds = New DataSet
                                ' PO_Kensuu is only passed to the count builder and this method
                                ' never assigns it, so without an Ok approver result it keeps the
                                ' caller's value.
                                strSQL2 = MDL_Menu_001.CountSql_MIT_Tanto(PO_Kensuu)
                                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL2, m_ds, "")
                                    Case Com01Def.Com01Err.Ok
                                    ' Both Ok and Inv are accepted for the count query; any other
                                    ' result reports a read failure.
                                    Case Com01Def.Com01Err.Inv
                                    Case Else
                                        PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                        Exit Function
                                End Select
                            Case Else
                                PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                ' Exit Function still runs the Finally, which shows this message.
                                Exit Function
                        End Select
                    Else
                        Exit Select
                    End If
                ' Same two-step check as the 見積 branch, using the 受注 option flag and query
                ' builders.
                Case 1 '受注
                    If FK01.gunyJYU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn Then
                        m_ds = New DataSet
                        '承認者判定
                        Dim strSQL = MDL_Menu_001.MakeSql_JYU_Tanto()
                        ''SQL文実行
                        Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                PO_IsApprover = True
                                Dim strSQL2 As String = ""
                                m_ds = New DataSet
                                strSQL2 = MDL_Menu_001.CountSql_JYU_Tanto(PO_Kensuu)
                                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL2, m_ds, "")
                                    Case Com01Def.Com01Err.Ok
                                    Case Com01Def.Com01Err.Inv
                                    Case Else
                                        PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                        Exit Function
                                End Select
                            Case Else
                                PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                Exit Function
                        End Select
                    Else
                        Exit Select
                    End If
                ' Same two-step check for 売上.
                Case 2 '売上
                    If FK01.gunyURI_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn Then
                        m_ds = New DataSet
                        '承認者判定
                        Dim strSQL = MDL_Menu_001.MakeSql_URI_Tanto()
                        ''SQL文実行
                        Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                PO_IsApprover = True
                                Dim strSQL2 As String = ""
                                m_ds = New DataSet
                                strSQL2 = MDL_Menu_001.CountSql_URI_Tanto(PO_Kensuu)
                                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL2, m_ds, "")
                                    Case Com01Def.Com01Err.Ok
                                    Case Com01Def.Com01Err.Inv
                                    Case Else
                                        PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                        Exit Function
                                End Select
                            Case Else
                                PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                Exit Function
                        End Select
                    Else
                        Exit Select
                    End If
                ' Same two-step check for 発注.
                Case 3 '発注
                    If FK01.gunyHTU_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn Then
                        m_ds = New DataSet
                        '承認者判定
                        Dim strSQL = MDL_Menu_001.MakeSql_HTU_Tanto()
                        ''SQL文実行
                        Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
                            Case Com01Def.Com01Err.Inv
                            Case Com01Def.Com01Err.Ok
                                PO_IsApprover = True
                                Dim strSQL2 As String = ""
                                m_ds = New DataSet
                                strSQL2 = MDL_Menu_001.CountSql_HTU_Tanto(PO_Kensuu)
                                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL2, m_ds, "")
                                    Case Com01Def.Com01Err.Ok
                                    Case Com01Def.Com01Err.Inv
                                    Case Else
                                        PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                        Exit Function
                                End Select
                            Case Else
                                PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                Exit Function
                        End Select
                    Else
                        Exit Select
                    End If
                ' Same two-step check for 仕入.
                Case 4 '仕入
                    If FK01.gunySIR_APPROVAL_DENPYO = FKDef.genmSiyoKbn.SiyoOn Then
                        m_ds = New DataSet
                        '承認者判定
                        Dim strSQL = MDL_Menu_001.MakeSql_SIR_Tanto()
                        ''SQL文実行
                        Select Case FK01.gcnnMain.ExecuteAdapter(strSQL, m_ds, "")
                            Case Com01Def.Com01Err.Inv

                            Case Com01Def.Com01Err.Ok
                                PO_IsApprover = True
                                Dim strSQL2 As String = ""
                                m_ds = New DataSet
                                strSQL2 = MDL_Menu_001.CountSql_SIR_Tanto(PO_Kensuu)
                                Select Case FK01.gcnnMain.ExecuteAdapter(strSQL2, m_ds, "")
                                    Case Com01Def.Com01Err.Ok
                                    Case Com01Def.Com01Err.Inv
                                    Case Else
                                        PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                        Exit Function
                                End Select
                            Case Else
                                PO_Msg = "ログイン担当者のデータの読み込みに失敗しました。"
                                Exit Function
                        End Select
                    Else
                        Exit Select
                    End If

            End Select
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_Msg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If PO_Msg <> "" Then
                ' Errors here use C_MODULE_NAME as the title and an Error icon, unlike the menu
                ' handlers.
                MessageBox.Show(PO_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Error)
            End If
        End Try

    End Function
    ''' <summary>
    ''' Builds the notice labels into pnlInfoMain, starting at PO_xy, as a timestamp header followed
    ''' by one clickable label per slip kind with pending slips, stacked downward. On return PO_xy
    ''' is the next free position and PO_IsApprover tells whether the user approves any kind.
    ''' </summary>
    Public Function SyouninTsuti(ByRef PO_xy As Point, ByRef PO_IsApprover As Boolean) As String
        ''@@@引数説明@@@
        ''PO_IsApprover   :   OUT :   true:その件がいますよ

        Dim blnIsApprover As Boolean
        Dim PO_Msg As String = ""
        Dim PO_RecordCount As Integer = -255

        Try
            PO_IsApprover = False
            '現在時刻を取得する
            Dim dtmNow As System.DateTime = System.DateTime.Now
            Dim ply As System.Drawing.Size
            ' A fresh six-slot array replaces the old one; only the array reference changes, so
            ' labels already on the panel stay there unless the caller removed them first.
            ApproveLinkLabel = New LinkLabel(5) {}
            ApproveLinkLabel(0) = New LinkLabel
            ' Concatenating dtmNow formats it with the current culture's date and time format.
            ApproveLinkLabel(0).Text = dtmNow & "の承認待ち情報"
            ApproveLinkLabel(0).AutoSize = False
            ' An empty link area leaves no clickable text, and with black colour and no underline
            ' the header reads as plain text.
            ApproveLinkLabel(0).LinkArea = New System.Windows.Forms.LinkArea(0, 0)
            ApproveLinkLabel(0).ForeColor = Color.Black
            ApproveLinkLabel(0).LinkBehavior = LinkBehavior.NeverUnderline
            Dim BangoHeight As Integer = 16
            '行高さ計算
            Dim BangoFontHeight As Integer
            Dim BangoFontHeight1 As Double
            ' 16 / 32 = 0.5, Ceiling gives 1, plus 1 gives 2, times 6 gives a 12 px label height,
            ' or one drawn line of the panel's font where taller (mono draws no text in less).
            BangoFontHeight1 = BangoHeight / 32
            BangoFontHeight = Math.Ceiling((BangoFontHeight1)) + 1
            Dim BangoFontHeight2 As Integer = Math.Max((BangoFontHeight) * 6, TextRenderer.MeasureText("■", pnlInfoMain.Font).Height)
            ' With AutoSize off the label keeps this fixed 207 px width and the computed height.
            ApproveLinkLabel(0).Size = New System.Drawing.Size(207, BangoFontHeight2)
            ApproveLinkLabel(0).Location = PO_xy
            pnlInfoMain.Controls.Add(ApproveLinkLabel(0))
            ply = ApproveLinkLabel(0).Size
            PO_xy = ApproveLinkLabel(0).Location
            ' The next label goes its height + 10 px lower. With 12 px labels and the timer's start
            ' of (4, 8), labels sit at y = 8, 30, 52, and so on.
            PO_xy = New Point(4, PO_xy.Y + ply.Height + 10)

            ' The header also gets the click handler, but its Tag is Nothing, so
            ' ApproveLinkLabel_Click reaches Case Else and returns after briefly showing the wait
            ' cursor.
            AddHandler ApproveLinkLabel(0).Click, AddressOf ApproveLinkLabel_Click
            For i As Integer = 0 To 4
                '承認待ちの件数
                Dim PO_Kensuu As Integer = 0
                ' The string result is discarded; only the ByRef count and flag are used.
                textKousin(i, PO_Kensuu, blnIsApprover)
                ' The overall flag is an OR over all five kinds.
                If blnIsApprover Then
                    PO_IsApprover = True
                End If

                '件数が0の場合
                If PO_Kensuu = 0 Then
                    ' Kinds with no count add no label and do not advance PO_xy, so the shown
                    ' labels stay packed without gaps.
                    Continue For
                End If
                ' Using slot i + 1 keeps index 0 for the header; if only 受注 and 仕入 have counts,
                ' slots 2 and 5 are filled and slots 1, 3 and 4 stay Nothing.
                ApproveLinkLabel(i + 1) = New LinkLabel
                Select Case i
                    Case 0 '見積
                        ApproveLinkLabel(i + 1).Name = "LinkLabel_Approve_Mit"
                        ApproveLinkLabel(i + 1).Text = PO_Kensuu & "件の見積伝票が承認待ちです。"
                        ' ApproveLinkLabel_Click switches on this Tag string to choose the
                        ' slip-kind code.
                        ApproveLinkLabel(i + 1).Tag = "Approve0"
                    Case 1 '受注
                        ApproveLinkLabel(i + 1).Name = "LinkLabel_Approve_Jyu"
                        ApproveLinkLabel(i + 1).Text = PO_Kensuu & "件の受注伝票が承認待ちです。"
                        ApproveLinkLabel(i + 1).Tag = "Approve1"
                    Case 2 '売上
                        ApproveLinkLabel(i + 1).Name = "LinkLabel_Approve_Uri"
                        ApproveLinkLabel(i + 1).Text = PO_Kensuu & "件の売上伝票が承認待ちです。"
                        ApproveLinkLabel(i + 1).Tag = "Approve2"
                    Case 3 '発注
                        ApproveLinkLabel(i + 1).Name = "LinkLabel_Approve_Htu"
                        ApproveLinkLabel(i + 1).Text = PO_Kensuu & "件の発注伝票が承認待ちです。"
                        ApproveLinkLabel(i + 1).Tag = "Approve3"
                    Case 4 '仕入
                        ApproveLinkLabel(i + 1).Name = "LinkLabel_Approve_Sir"
                        ApproveLinkLabel(i + 1).Text = PO_Kensuu & "件の仕入伝票が承認待ちです。" + vbCrLf + ""
                        ApproveLinkLabel(i + 1).Tag = "Approve4"
                End Select
                '----------------------------------------------
                ApproveLinkLabel(i + 1).AutoSize = False
                ApproveLinkLabel(i + 1).LinkBehavior = LinkBehavior.HoverUnderline
                Dim Height As Integer = 16
                '行高さ計算
                Dim RowHeight As Integer
                Dim RowHeight1 As Double
                RowHeight1 = Height / 32
                RowHeight = Math.Ceiling((RowHeight1)) + 1
                ' Same height rule as the header, so every label is at least one line of the
                ' panel's font.
                Dim RokugatuPage_rowheight2 As Integer = Math.Max((RowHeight) * 6, TextRenderer.MeasureText("■", pnlInfoMain.Font).Height)
                ApproveLinkLabel(i + 1).Size = New System.Drawing.Size(207, RokugatuPage_rowheight2)
                ApproveLinkLabel(i + 1).Location = PO_xy
                pnlInfoMain.Controls.Add(ApproveLinkLabel(i + 1))
                ply = ApproveLinkLabel(i + 1).Size
                PO_xy = ApproveLinkLabel(i + 1).Location
                PO_xy = New Point(4, PO_xy.Y + ply.Height + 10)
                ''イベントうごく
                AddHandler ApproveLinkLabel(i + 1).Click, AddressOf ApproveLinkLabel_Click
            Next i
            ' Counts are requested only after an Ok approver query, so a False flag here also
            ' means no count labels were added; the blank header still occupies the first slot.
            If Not PO_IsApprover Then
                ApproveLinkLabel(0).Text = ""
            End If
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            PO_Msg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If PO_Msg <> "" Then
                MessageBox.Show(PO_Msg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Error)

            End If
        End Try
        ' Always returns "-255"; the real results go through the ByRef arguments.
        Return CStr(PO_RecordCount)
    End Function

    ''' <summary>
    ''' Launches the approval program for the clicked notice, passing the slip kind as a fifth
    ''' argument. Unlike the C16 handler, it leaves the form disabled with the wait display running
    ''' after a successful start, and restores them only when nothing was started.
    ''' </summary>
    Private Sub ApproveLinkLabel_Click(sender As Object, e As EventArgs)
        Dim blnStartFlg As Boolean
        Dim blnAnotherUser As Boolean
        Dim strExeFilePath As String   ' 子プロセスモジュール名称格納用
        Dim strChildPrm As String
        Dim strPgPrm As String
        Dim strPnm As String
        Dim strProgramName As String = "承認確認"

        Dim strExeName As String = "FkHB_F81.exe"
        Dim strPgid As String = C_PGID_APPROVE
        Dim strMsg As String = ""    ''エラーMsg格納用

        Try
            ''初期化----------------------------------------------------------------------
            strMsg = ""
            blnStartFlg = False
            strPgPrm = ""
            strPnm = ""
            ' Cleared so the Finally unregisters only an ID written during this click.
            Me.mstrPgid = ""
            ''*****----------------------------------------------------------------------
            ''マウスカーソルを砂時計にする
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
            ''********----------------------------------------------------------------------

            ''2相対パスから絶対パスに変換
            ''-------------------------
            strExeFilePath = ""
            Call Com05.Com05_PathBuild(FK01.gstrExeDirNm, strExeName, strExeFilePath)
            ''*****************************************************************

            Select Case CStr(DirectCast(sender, LinkLabel).Tag)
                ' Each Tag set by SyouninTsuti maps to a three-letter code stored globally and
                ' appended to the child's arguments; a Tag of Approve3 gives htu.
                Case "Approve0" '見積
                    FK01.gstrTsutiDenpyo = "mit"
                Case "Approve1" '受注
                    FK01.gstrTsutiDenpyo = "jyu"
                Case "Approve2" '売上
                    FK01.gstrTsutiDenpyo = "uri"
                Case "Approve3" '発注
                    FK01.gstrTsutiDenpyo = "htu"
                Case "Approve4" '仕入
                    FK01.gstrTsutiDenpyo = "sir"
                Case Else
                    ' Any other Tag, including the header's Nothing, exits here with mstrPgid
                    ' still empty and blnStartFlg False, so the Finally only re-enables the form.
                    Exit Sub
            End Select
            ''************************************************************************
            strChildPrm = FK01.gstrKaiCd + " " + FK01.gstrInpMan + " " + FK01.gstrTanmatu + " " + FK01.gstrTanmatuName + " " + FK01.gstrTsutiDenpyo
            ''*************************************************************************
            '4.起動中でない場合、該当プログラム情報をデータベースに書き込む
            '--------------------------------------------------
            If FK01.gstrTanmatu <> "AS01" Then      'デバッグの為
                ' Registration uses C_PGID_APPROVE and is skipped on terminal AS01, as in the C16
                ' handler; strPnm comes back from the call and names the other program in the
                ' refusal messages.
                Dim RetInt = FK01.FK01_FncEntry_PGID(strPgid, strPgPrm, strPnm, strMsg, blnAnotherUser)
                Select Case RetInt
                    Case 0      '書込み成功の場合、プログラムIDをここで退避することにより、ハンドルをメニュー側に取得する
                        Me.mstrPgid = strPgid
                    Case Is > 0 '排他エラー(処理終了)
                        If blnAnotherUser = True Then
                            strMsg = "『" + strPnm + "』 が表示中のため、" + vbCrLf +
                                   "『" + strProgramName + "』 を起動することはできません。"
                        Else
                            strMsg = "他の端末で 『" + strPnm + "』 が起動されているため、" + vbCrLf +
                                     "この端末で 『" + strProgramName + "』 を起動することはできません。"
                        End If
                        Exit Sub
                    Case Else
                        Exit Sub
                End Select
            End If
            ''****************************************************************
            ''パラメータ引数付で子プロセス起動
            ''----------------------------------
            Dim prcRun As System.Diagnostics.Process = System.Diagnostics.Process.Start(strExeFilePath, strChildPrm)
            If prcRun Is Nothing Then
                strMsg = "プログラムの起動に失敗しました。" & vbCrLf & strMsg
                Exit Sub
            End If
            ' Releases only the Process object; the child keeps running.
            prcRun.Dispose()
            blnStartFlg = True
            ' Unlike the C16 handler, no handle polling follows the worker start.
            Me.bgWorker.RunWorkerAsync()
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            'メッセージ開示
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            'プロセスに起動したフラグががFalse、及び、PgIDが存在する場合、PGIDを抹消する
            If blnStartFlg = False And Trim(mstrPgid) <> "" Then
                ' Clears the registration when it was written but the start failed or threw before
                ' blnStartFlg was set.
                If FK01.FK01_FncClear_PGID(mstrPgid, strMsg) < 0 Then
                    MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If

            ' After a successful start the form stays disabled here, because nothing in this
            ' method re-enables it.
            If blnStartFlg = False Then
                ''マウスカーソルを砂時計からデフォルトに戻す
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                Ani_ProgressRev1.EndDsp()
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Wired to btnInfo.Click; the work is done by TsutiKousin.
    ''' </summary>
    Private Sub btnKousin_Click(sender As Object, e As EventArgs) Handles btnInfo.Click
        TsutiKousin()
    End Sub

    Private Sub ToolStripMenuItem_FAQ_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_FAQ.Click
        Dim strMsg As String = ""

        Try
            ' Both settings are read into FK01 globals before the URL is built from them; strMsg
            ' is handed to both reads, and any text it holds at the end is shown even when the
            ' page opened.
            FK01.FK01_GetUnyoInfoOne("", "", "FAQ_VerNo", FK01.gstrFAQ_VerNo, strMsg, "", "", "")
            FK01.FK01_GetUnyoInfoOne("", "", "FAQ_UserId", FK01.gstrFAQ_UserId, strMsg, "", "", "")
            FK01.gstrFAQ_Url = FK01.GetFAQ_Url(FK01.gstrFAQ_VerNo, FK01.gstrFAQ_UserId)

            ' Process.Start is given the URL itself, so the system's handler for that address
            ' opens it.
            System.Diagnostics.Process.Start(FK01.gstrFAQ_Url)
        Catch ex As Exception
            Dim stTrace As StackTrace = New StackTrace
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strMsg = ex.Message + vbCrLf + vbCrLf + stFrame.GetMethod().ReflectedType.ToString() + vbCrLf + stFrame.GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs each time this menu is clicked, so the three company and slip-data items are re-enabled
    ''' or disabled from the current FK01.gstrInpMan before the submenu is used; only the exact code
    ''' "9999" enables them.
    ''' </summary>
    Private Sub 処理会社CToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles 処理会社CToolStripMenuItem.Click
        If FK01.gstrInpMan = "9999" Then
            menuItemInsKaisya.Enabled = True
            menuItemDelKaisya.Enabled = True
            menuItemDelDenData.Enabled = True
        Else
            menuItemInsKaisya.Enabled = False
            menuItemDelKaisya.Enabled = False
            menuItemDelDenData.Enabled = False
        End If
    End Sub

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()>
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        ' components is disposed only on explicit disposal, not from a finalizer; the base class
        ' then disposes the form's controls.
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

End Class
