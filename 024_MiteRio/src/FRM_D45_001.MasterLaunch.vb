' Launches master executables from this form, handles the follow-up after background work, and
' builds and dispatches the title bar menu. The no-wait path, KickMstExe_NoWait, disables the form
' and checks the target with CheckHyojiPG. It then claims the program ID through
' FK01_FncEntry_PGID, starts the process, and lets bgwKick_NoWait poll ReadPgHandle; that worker's
' completion handler re-enables the form. The wait-mode worker starts the process described in
' m_BgKick_WithWait and blocks until it exits, then RunWorkerCompleted raises AfterBgwKick, whose
' handler ends in SubAfterKousinBtn. SubAfterKousinBtn reads the shared m_BgKousin state to switch
' screen mode, restore focus and show the collected errors.
Option Explicit On

Imports System.Threading

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread.Model

Imports FKCom.Util

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "メンバー定数定義"
#End Region                'メンバー定数定義

#Region "メンバー構造体定義"
#End Region                'メンバー構造体定義

#Region "メンバー変数定義"

#End Region                'メンバー変数定義


#Region "プロパティ"
#End Region                'プロパティ

    ''' <summary>
    ''' Returns 0 only when the check call reports 0, and -255 otherwise, with PO_ErrMsg holding any
    ''' helper or exception text. On 15 the target window is brought forward. With an empty
    ''' PI_SyoriNm the user only gets a notice and the result is -255. With a process name the user
    ''' is asked to close the screen and press OK, and the loop checks again, so it repeats until
    ''' the check stops returning 15 or the user cancels.
    ''' </summary>
    Private Function CheckHyojiPG(PI_TargetPgId As String, PI_TargetPgNm As String, PI_SyoriNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim funcRet As Integer, smpMode As Integer, Handle As IntPtr
        smpMode = 0

        ' Every exit through Ext keeps -255, so only the Exit Do on a 0 check reaches funcRet = 0.
        funcRet = -255
        Try

            'Initialize
            PO_ErrMsg = ""

            'Execute
            Do
                ' The Handle passed to the check is the one handed to FK01_FncToTopGamen in the 15
                ' case; any result other than 0 or 15 leaves with -255.
                smpMode = FK01.FK01_FncCheckHyojiPG(PI_TargetPgId, Handle, PO_ErrMsg)
                Select Case smpMode

                    'No error
                    Case 0
                        Exit Do

                    '表示中
                    Case 15

                        If FK01.FK01_FncToTopGamen(Handle, PO_ErrMsg) < 0 Then
                            GoTo Ext
                        End If

                        If PI_SyoriNm = "" Then
                            MessageBox.Show(PI_TargetPgNm & "画面は表示中です。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                            GoTo Ext
                        End If
                        ' OK does not leave the loop: control goes back to the check call, so the
                        ' user is asked again while the screen is still shown.
                        If MessageBox.Show(PI_TargetPgNm & "画面は表示中です。" &
                                           PI_TargetPgNm & "画面を閉じてからOKボタンをクリックしてください。" & vbCrLf &
                                           PI_SyoriNm & "をしない場合は「キャンセル」をクリックしてください",
                            C_GAMEN_NAME, MessageBoxButtons.OKCancel, MessageBoxIcon.Exclamation) = Windows.Forms.DialogResult.Cancel Then
                            GoTo Ext
                        End If

                    Case Else
                        GoTo Ext
                End Select
            Loop

            'Set

            'Return
            funcRet = 0
            '100
            Exit Try

        Catch Excep As Exception
            ' Frame 0 of a new StackTrace is this method, so the text ends with the exception
            ' message, a blank line, the declaring type and the method name; every catch block
            ' here builds its message this way.
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
Ext:
        Return funcRet
    End Function

#Region "契約一覧明細の単純再表示"

#End Region '契約一覧明細の単純再表示

#Region "ターゲットの表示"

#End Region 'ターゲットの表示

#Region "明細修正"

#End Region '明細修正

#Region "終了ボタン処理"

#End Region '終了ボタン処理

#Region "DB更新"

#End Region 'DB更新

#Region "マスター起動(Wait有り)"

    ''' <summary>
    ''' Runs on the worker thread, so it touches no controls and reports only through
    ''' m_BgKick_WithWait. IsKickOk is True from a successful start until the process exits, and
    ''' both flags are cleared after a normal exit, which the AfterBgwKick handler reads to decide
    ''' whether the program ID still needs releasing.
    ''' </summary>
    Private Sub bgwKick_WithWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_WithWait.DoWork

        Dim errMsg As String
        errMsg = ""

        Try

            Dim exeCmdLine As String
            exeCmdLine = m_BgKick_WithWait.ExeCmdLine

            'マスターの起動
            Dim kickProc As System.Diagnostics.Process
            kickProc = System.Diagnostics.Process.Start(m_BgKick_WithWait.ExeFullPath, exeCmdLine)
            m_BgKick_WithWait.IsKickOk = True

            '終了待ち
            kickProc.WaitForExit()
            ' Dispose releases only the Process object after the wait; the flags change only once
            ' the launched program has exited.
            kickProc.Dispose()
            m_BgKick_WithWait.IsKickOk = False
            m_BgKick_WithWait.IsEntryOk = False

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' Errors are appended with a blank-line separator rather than overwritten, so text
            ' already in ErrMsg survives and is shown together in SubAfterKousinBtn.
            If errMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= errMsg
            End If
        End Try

    End Sub

    Private Sub bgwKick_WithWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_WithWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Raising AfterBgwKick here hands the follow-up to FRM_D45_001_AfterBgwKick on the UI thread.
    ''' </summary>
    Private Sub bgwKick_WithWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_WithWait.RunWorkerCompleted
        RaiseEvent AfterBgwKick(sender)
    End Sub

#End Region 'マスター起動(Wait有り)

#Region "マスター起動(Wait無し)"

    ''' <summary>
    ''' Starts a master program without waiting for it to end. The command line is gstrKaiCd,
    ''' gstrInpMan, gstrTanmatu, gstrTanmatuName, 0 and the trimmed PI_Cd, separated by spaces. The
    ''' form is disabled first and, on success, stays disabled until
    ''' bgwKick_NoWait_RunWorkerCompleted re-enables it. Every failure, including the GoTo Ext
    ''' jumps, passes through Finally, which restores window order, re-enables the form and shows
    ''' errMsg when set; a blank PI_Cd ends with no message.
    ''' </summary>
    Private Sub KickMstExe_NoWait(PI_MstPgName As String, PI_MstPgId As String, PI_MstExeName As String, PI_Cd As String)

        Dim errMsg As String, funcRet As Integer, exeFullPath As String, exeCmdLine As String
        Dim target_PGID As String, who_ACTIVE As String
        Dim beEntry_PG As Boolean, beStartPg As Boolean
        Dim bSuccess As Boolean

        errMsg = ""
        exeFullPath = ""
        exeCmdLine = ""
        target_PGID = ""
        who_ACTIVE = ""
        beEntry_PG = False
        beStartPg = False
        bSuccess = False

        Try

            'Initialize
            With m_BgKick_NoWait
                ' The shared state is reset and filled before anything can fail, because the poll
                ' and its completion handler read TargetPgId and TaskType.
                .Initialize()
                .TaskType = bgKickType.Mst_NoWait
                .TargetPgId = PI_MstPgId
            End With

            Me.Enabled = False

            '前処理
            If PI_Cd.Trim = "" Then
                GoTo Ext
            End If

            '起動するEXEファイルのパスを作成します
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, PI_MstExeName, exeFullPath)

            '起動するEXEファイルに渡すコマンドラインを作成します
            exeCmdLine = FK01.gstrKaiCd & " " & FK01.gstrInpMan & " " & FK01.gstrTanmatu & " " & FK01.gstrTanmatuName & " " & CStr(0) & " " & PI_Cd.Trim

            'Check Active
            If CheckHyojiPG(PI_MstPgId, PI_MstPgName, "", errMsg) <> 0 Then
                ' With an empty process name, CheckHyojiPG only notifies when the screen is
                ' already displayed, so the launch is abandoned rather than waiting for it to
                ' close.
                GoTo Ext
            End If

            '全ての前面PGをTOP_Gamenへ
            If FK01.FK01_FncToTopGamen(Me.Handle, errMsg) < 0 Then
                ' A failure here stops before the program ID is claimed, so Finally has nothing to
                ' release.
                GoTo Ext
            End If

            '現在、マスター入力を起動している端末がある場合
            funcRet = FK01.FK01_FncEntry_PGID(PI_MstPgId, target_PGID, who_ACTIVE, errMsg, False)
            ' A positive result replaces errMsg with a message naming who_ACTIVE as returned by
            ' the call; a negative result keeps the helper's own text.
            If funcRet <> 0 Then
                If funcRet > 0 Then
                    errMsg = "他の端末で 『" & who_ACTIVE & "』 が起動されているため、" & vbCrLf &
                             "この端末で 『" & PI_MstPgName & "』 を起動することはできません。"
                End If
                GoTo Ext
            End If
            ' From here the claim exists, and beEntry_PG together with beStartPg decides in
            ' Finally whether it is cleared.
            beEntry_PG = True

            'マスターの起動
            Dim startedProc As System.Diagnostics.Process = System.Diagnostics.Process.Start(exeFullPath, exeCmdLine)
            ' Process.Start can return Nothing without throwing, which is reported as a launch
            ' failure.
            If startedProc Is Nothing Then
                errMsg = "『" & PI_MstPgName & "』の起動に失敗しました。"
                GoTo Ext
            End If
            ' Disposing releases only this form's Process object; the started program keeps
            ' running.
            startedProc.Dispose()
            beStartPg = True

            'バックグラウンド処理
            bgwKick_NoWait.RunWorkerAsync()
            ' bSuccess is set only after the worker is queued, so Finally leaves the form disabled
            ' for the completion handler to re-enable.
            bSuccess = True

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If Not bSuccess Then

                '後処理

                '全ての前面PGを最前面へ
                FK01.FK01_FncToTopGamen(Me.Handle, "")

                Me.Enabled = True

                'エラーメッセージの表示
                If errMsg <> "" Then
                    MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

                'PG起動管理の解除
                If beEntry_PG = True Then
                    ' The claim is released only when it was made but the program never started;
                    ' once the program runs the entry is left in place.
                    If beStartPg = False Then
                        ' errMsg is reused, so a release failure is shown in its own box after any
                        ' earlier message.
                        funcRet = FK01.FK01_FncClear_PGID(PI_MstPgId, errMsg)
                        If funcRet <> 0 Then
                            MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                        End If
                    End If
                End If
            End If
        End Try
Ext:
    End Sub

    ''' <summary>
    ''' Polls ReadPgHandle every 100 ms for the target ID. A 0 result, or 501 results of 15 (about
    ''' 50 seconds at 100 ms each), ends the loop with e.Result 0. Any other result or an exception
    ''' leaves e.Result at -255 with the message in ErrMsg, which the completion handler reports.
    ''' </summary>
    Private Sub bgwKick_NoWait_DoWork(sender As Object, e As System.ComponentModel.DoWorkEventArgs) Handles bgwKick_NoWait.DoWork

        Try

            e.Result = -255
            m_BgKick_NoWait.ErrMsg = ""

            'while
            Dim emg As Integer = 0
            Do While True

                'Sleep(0.1秒)
                Sleep(100)

                'Pg管理マスタ(起動PG)の読み込み
                Select Case ReadPgHandle(m_BgKick_NoWait.TargetPgId, m_BgKick_NoWait.ErrMsg)

                    Case 0
                        Exit Do
                    Case 15
                        emg = emg + 1
                        If emg > 500 Then
                            'タイムアウト
                            Exit Do
                        End If

                    Case Else
                        Exit Sub
                End Select
            Loop

            'Return
            e.Result = 0
            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            m_BgKick_NoWait.ErrMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try

    End Sub

    Private Sub bgwKick_NoWait_ProgressChanged(sender As Object, e As System.ComponentModel.ProgressChangedEventArgs) Handles bgwKick_NoWait.ProgressChanged

    End Sub

    ''' <summary>
    ''' Any non-zero result is reported, preferring the worker's ErrMsg and falling back to a
    ''' generic text when it is empty. The form is re-enabled only for the Mst_NoWait task type,
    ''' matching the disable done in KickMstExe_NoWait.
    ''' </summary>
    Private Sub bgwKick_NoWait_RunWorkerCompleted(sender As Object, e As System.ComponentModel.RunWorkerCompletedEventArgs) Handles bgwKick_NoWait.RunWorkerCompleted
        Dim errMsg As String
        errMsg = ""

        Try

            If CInt(e.Result) <> 0 Then

                If m_BgKick_NoWait.ErrMsg <> "" Then
                    errMsg = m_BgKick_NoWait.ErrMsg
                Else
                    errMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

            End If

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If m_BgKick_NoWait.TaskType = bgKickType.Mst_NoWait Then
                Me.Enabled = True
            End If

            '後処理
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Returns 0 once the query runs with an Ok status and 15 when ExecuteAdapter reports Inv. It
    ''' returns -255 for an empty ID, any other status or an exception, with PO_ErrMsg set in those
    ''' cases. The DataSet is disposed in Finally, and any disposal error is ignored.
    ''' </summary>
    Private Function ReadPgHandle(PI_PgId As String, ByRef PO_ErrMsg As String) As Integer

        Dim funcRet As Integer, strSql As String, Com01Err As Com01Def.Com01Err
        Dim recTable As DataSet

        recTable = Nothing

        funcRet = -255
        Try

            PO_ErrMsg = ""

            'Check
            PI_PgId = Trim(PI_PgId)
            ' The ID is trimmed before the empty check, so an ID of only spaces counts as missing.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                GoTo Ext
            End If

            'SQL文の作成
            strSql = ""
            strSql = strSql & "SELECT HWND "
            strSql = strSql & "FROM C14_ACTIVE_PG "
            strSql = strSql & "WHERE "
            strSql = strSql & " HWND <> 0 AND "
            ' Single quotes in each value are doubled before being embedded, so an ID of A'B is
            ' sent as 'A''B'.
            strSql = strSql & " PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            strSql = strSql & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' "

            '起動PGの読み込み
            recTable = New DataSet

            Com01Err = FK01.gcnnMain.ExecuteAdapter(strSql, recTable, "")
            If Com01Err <> Com01Def.Com01Err.Ok Then
                If Com01Err = Com01Def.Com01Err.Inv Then
                    funcRet = 15
                    GoTo Ext
                Else
                    PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                    GoTo Ext
                End If
            End If

            funcRet = 0
            '100

            Exit Try

        Catch Excep As Exception

            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            PO_ErrMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            'Cleanup
            Try
                If recTable IsNot Nothing Then
                    recTable.Dispose()
                    recTable = Nothing
                End If
            Catch ex As Exception
            End Try

        End Try
Ext:
        Return funcRet
    End Function

#End Region 'マスター起動(Wait無し)

#Region "マスター起動後処理(Wait有り)"

    ''' <summary>
    ''' Runs on the UI thread after the wait-mode worker completes. The ID is released only when
    ''' IsEntryOk is set while IsKickOk is off; after a normal exit DoWork has cleared both, so
    ''' nothing is released. Release errors are appended to m_BgKick_WithWait.ErrMsg rather than
    ''' shown here. bNoAfter is never set True, so SubAfterKousinBtn runs on every path and displays
    ''' the collected text.
    ''' </summary>
    Private Sub FRM_D45_001_AfterBgwKick(ByRef sender As Object) Handles Me.AfterBgwKick

        Dim errMsg As String
        Dim bNoAfter As Boolean
        errMsg = ""
        bNoAfter = False

        Try

            'PG起動管理の解除
            If m_BgKick_WithWait.IsEntryOk AndAlso Not m_BgKick_WithWait.IsKickOk Then
                m_BgKick_WithWait.IsKickOk = False
                m_BgKick_WithWait.IsEntryOk = False
                FK01.FK01_FncClear_PGID(m_BgKick_WithWait.TargetPgId, errMsg)
                If errMsg <> "" Then
                    If m_BgKick_WithWait.ErrMsg <> "" Then
                        m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                    End If
                    m_BgKick_WithWait.ErrMsg &= errMsg
                    ' Clearing errMsg after moving it into ErrMsg stops Finally from appending the
                    ' same text twice.
                    errMsg = ""
                End If
            End If

            Select Case m_BgKick_WithWait.TaskType
                Case Else
            End Select

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            If errMsg <> "" Then
                If m_BgKick_WithWait.ErrMsg <> "" Then
                    m_BgKick_WithWait.ErrMsg &= vbCrLf & vbCrLf
                End If
                m_BgKick_WithWait.ErrMsg &= errMsg
            End If

            '後処理
            If Not bNoAfter Then
                SubAfterKousinBtn()
            End If
        End Try

    End Sub

#End Region 'マスター起動後処理(Wait有り)

#Region "商品起動後処理(Wait無し)"
#End Region '商品起動後処理(Wait無し)

#Region "更新後処理"

    ''' <summary>
    ''' Finishes an update cycle from m_BgKousin: Ok or Warikomi results switch the mode and pick
    ''' the control to focus, and other results change nothing. Finally always restores window
    ''' order, shows and re-enables the form, sets focus and shows the pending messages.
    ''' </summary>
    Private Sub SubAfterKousinBtn()

        Dim errMsg As String
        errMsg = ""

        Try

            Select Case m_BgKousin.Result
                Case bgKousinResult.Ok, bgKousinResult.Warikomi

                    '複写元伝票の削除確認
                    If m_BgKousin.TaskType = bgKousinType.DataInsert AndAlso m_bCopyAddExMode AndAlso m_BgKousin.Result = bgKousinResult.Ok AndAlso
                       MessageBox.Show("複写元の伝票を削除しますか？" & vbCrLf & vbCrLf &
                                       "（｢はい｣を押した場合は、複写元の伝票を削除モードで自動表示" & vbCrLf &
                                       "　しますので、そこで[更新]ボタンを押せば削除されます。）",
                                       C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Information) = Windows.Forms.DialogResult.Yes Then
                        ' The prompt appears only for an insert in copy-add mode with an Ok
                        ' result. Yes reopens the source slip in Delete_2 mode, and Exit Sub still
                        ' runs Finally, so the form is shown and re-enabled.
                        SubModeQuickEdit_2(MDL_Main.g_CopySetting.Old_DATA_NO, MyMode.Delete_2)
                        Exit Sub
                    End If

                    Select Case m_BgKousin.TaskType
                        Case bgKousinType.DataInsert
                            ' Warikomi also returns to Add_1 but skips keeping the slip date and
                            ' resetting DATA_NO, which happen only on Ok.
                            SubChangeMode(MyMode.Add_1)
                            If m_BgKousin.Result = bgKousinResult.Ok Then
                                m_KjnDate.DefaultDenYmd = m_KykNew.DEN_YMD
                                m_Target.DATA_NO = 0
                            End If
                            ' Unless numbering is Nyuryoku, the next number is the saved KYK_NO
                            ' plus one: "0123" becomes 123 and then "124", so leading zeros are
                            ' not kept.
                            If m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                                If m_BgKousin.Result = bgKousinResult.Ok Then
                                    With txtKykNo
                                        .Text = CStr(CInt(m_KykNew.KYK_NO.Trim) + 1)
                                        .Modified = False
                                    End With
                                End If
                                ' Focus goes to txtMitNo when it holds text, otherwise txtTokskCd;
                                ' under Nyuryoku it goes to txtKykNo.
                                If txtMitNo.Text.Trim <> "" Then
                                    m_BgKousin.FocusCtl = txtMitNo
                                Else
                                    m_BgKousin.FocusCtl = txtTokskCd
                                End If
                            Else
                                m_BgKousin.FocusCtl = txtKykNo
                            End If

                        Case bgKousinType.DataUpdate
                            SubChangeMode(MyMode.Edit_1)
                            m_BgKousin.FocusCtl = txtKykNo

                        Case bgKousinType.DataDelete
                            SubChangeMode(MyMode.Delete_1)
                            m_BgKousin.FocusCtl = txtKykNo
                    End Select
            End Select

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            '全ての前面PGを最前面へ
            FK01.FK01_FncToTopGamenEx(Me.Handle, "")
            MyBase.Show()
            Me.Enabled = True

            'フォーカスの設定
            Try
                ' A FocusRow other than -1 wins and reopens the editor on that spread cell;
                ' otherwise the saved control gets focus only if enabled. FocusCtl is cleared so
                ' it does not carry into the next cycle, and focus errors are ignored.
                If m_BgKousin.FocusRow <> -1 Then
                    HideEditor(False)
                    spd1.Focus()
                    ShowEditor(m_BgKousin.FocusRow, m_BgKousin.FocusCol, True, False)
                ElseIf m_BgKousin.FocusCtl IsNot Nothing AndAlso m_BgKousin.FocusCtl.Enabled Then
                    m_BgKousin.FocusCtl.Focus()
                End If
                m_BgKousin.FocusCtl = Nothing
            Catch ex As Exception
            End Try

            'エラーメッセージの表示
            If m_BgKousin.ErrMsg <> "" Then
                ' The update's own message gets its own box first. Kick errors are then placed
                ' before any local error, separated by a blank line, in a second box.
                MessageBox.Show(m_BgKousin.ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If errMsg = "" Then
                errMsg = m_BgKick_WithWait.ErrMsg
            ElseIf m_BgKick_WithWait.ErrMsg <> "" Then
                errMsg = m_BgKick_WithWait.ErrMsg & vbCrLf & vbCrLf & errMsg
            End If
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '伝票番号入力ボックスの自動表示
            If m_bAutoDenpyoBox AndAlso m_BgKousin.Result = bgKousinResult.Ok Then
                ' With the automatic slip box on and an Ok result, an F4 press on txtKykNo is
                ' simulated, but only when the mode is now Edit_1 or Delete_1.
                If m_Mode = MyMode.Edit_1 OrElse m_Mode = MyMode.Delete_1 Then
                    txtDenNo_KeyDown(txtKykNo, New KeyEventArgs(Keys.F4))
                End If
            End If
        End Try

    End Sub

#End Region '更新後処理

#Region "タイトルメニュー"

    ''' <summary>
    ''' FK01_SetTitleMenu fills titleMenu first, then the form adds its own items. The closing loop
    ''' wires TitleMenuItem_Click to each top-level ToolStripMenuItem and each of its direct
    ''' drop-down items, including those added by FK01_SetTitleMenu. Items nested deeper get no
    ''' handler.
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim errMsg As String
        errMsg = ""

        Dim MyMenu11 As ToolStripMenuItem
        Dim MyMenu12 As ToolStripMenuItem
        Dim MyMenu13 As ToolStripMenuItem
        Dim MyMenu14 As ToolStripMenuItem
        Dim MyMenu15 As ToolStripMenuItem
        Dim MyMenu21 As ToolStripMenuItem
        Dim MyMenu22 As ToolStripMenuItem

        Try

            FK01.FK01_SetTitleMenu(titleMenu)

            '---------------------
            '前伝票(J)
            MyMenu11 = New ToolStripMenuItem
            ' TitleMenuItem_Click matches items by these Text values, so a renamed item needs the
            ' same change in its Select Case, including the & marker.
            MyMenu11.Text = "前伝票(&J)"
            titleMenu.Items.Add(MyMenu11)

            '---------------------
            '後伝票(K)
            MyMenu12 = New ToolStripMenuItem
            MyMenu12.Text = "後伝票(&K)"
            titleMenu.Items.Add(MyMenu12)


            '---------------------
            'その他(O)
            MyMenu13 = New ToolStripMenuItem
            MyMenu13.Text = "その他(&O)"
            titleMenu.Items.Add(MyMenu13)

            ' 伝票設定
            MyMenu14 = New ToolStripMenuItem
            MyMenu14.Text = "伝票設定(&D)"
            MyMenu13.DropDownItems.Add(MyMenu14)

            ' フォントサイズ大
            MyMenu15 = New ToolStripMenuItem
            MyMenu15.Text = "フォントサイズ大(&B)"
            MyMenu13.DropDownItems.Add(MyMenu15)

            ' フォントサイズ小
            MyMenu21 = New ToolStripMenuItem
            MyMenu21.Text = "フォントサイズ小(&S)"
            MyMenu13.DropDownItems.Add(MyMenu21)

            ' 明細列幅クリア
            MyMenu22 = New ToolStripMenuItem
            MyMenu22.Text = "明細列幅クリア(&W)"
            MyMenu13.DropDownItems.Add(MyMenu22)


            Dim wi As Integer
            For wi = 0 To titleMenu.Items.Count - 1
                If TypeOf titleMenu.Items(wi) Is ToolStripMenuItem Then
                    AddHandler DirectCast(titleMenu.Items(wi), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click
                    Dim wItem As ToolStripMenuItem
                    wItem = titleMenu.Items(wi)
                    Dim wj As Integer
                    For wj = 0 To wItem.DropDownItems.Count - 1
                        AddHandler wItem.DropDownItems(wj).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            '後処理
            'エラーメッセージの表示
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' An item with a Tag opens a program via FK01_OpenPg and holds the wait cursor for one second;
    ''' Exit Sub still runs Finally, which resets the cursor. Items built in SetMyTitleMenu carry no
    ''' Tag, so they fall to the Select Case on Text, where unmatched texts such as the その他(&amp;O)
    ''' parent do nothing.
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As System.EventArgs)

        Dim errMsg As String

        errMsg = ""

        Try


            Dim tg As ToolStripMenuItem
            tg = sender
            If tg.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01.FK01_OpenPg(tg.Tag)
                Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
                Exit Sub
            End If

            Select Case tg.Text

                Case "伝票設定(&D)"  ' 伝票設定
                    HideEditor(True)

                    ' Before the dialog opens, the editor is hidden and the active cell moved to
                    ' the current row at the first field's column. After OK, display settings
                    ' apply first, then the optional header shrink, then function settings.
                    spd1.ActiveSheet.SetActiveCell(m_curRow, m_SpdInfo.Fld(0).Retu)
                    Using wFRM_D45_002 As New FRM_D45_011
                    If wFRM_D45_002.ShowDialog() = System.Windows.Forms.DialogResult.OK Then
                        Call ChangeFromSettei_Hyoji()
                        ' The header is shrunk only when the panel is visible and the mode is not
                        ' InitErr, Add_1, Edit_1 or Delete_1.
                        If grpHd.Visible = True AndAlso Me.m_Mode <> MyMode.InitErr AndAlso Me.m_Mode <> MyMode.Add_1 AndAlso Me.m_Mode <> MyMode.Edit_1 AndAlso Me.m_Mode <> MyMode.Delete_1 Then
                            Call ShrinkHeaderPanel(errMsg)
                        End If

                        Call ChangeFromSettei_Kinou()

                    End If
                    End Using

                Case "フォントサイズ大(&B)" 'フォントサイズ大
                    ' The size changes by one unit per click from the current form font, so 9
                    ' becomes 10 here and 8 in the next case.
                    Call ChangeFromSettei_FontSize(Me.Font.Size + 1)

                Case "フォントサイズ小(&S)" 'フォントサイズ小
                    Call ChangeFromSettei_FontSize(Me.Font.Size - 1)

                Case "明細列幅クリア(&W)" '明細列幅クリア
                    Call SetspdWidthClear()
                Case "前伝票(&J)"
                    Call MoveDenpyo(0)

                Case "後伝票(&K)"
                    Call MoveDenpyo(1)

                Case Else

            End Select

            '100
            Exit Try

        Catch Excep As Exception
            Dim st As StackFrame = (New StackTrace).GetFrame(0)
            errMsg = Excep.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally

            '後処理
            'エラーメッセージの表示
            If errMsg <> "" Then
                MessageBox.Show(errMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Resetting the cursor here covers every path, including an exception while the wait
            ' cursor is showing.
            Me.Cursor = Cursors.Default
        End Try

    End Sub

#End Region 'タイトルメニュー

End Class
End Namespace
