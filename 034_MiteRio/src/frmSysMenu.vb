' Drives the main menu window. On load it reads operation settings through FK01, builds the
' processing buttons with SetSyoriBtn, trims the window height, writes connection and login
' details to the status bar, and selects the first category button so its menu appears. On closing
' it asks FK01 whether another screen is open, and cancels the close for result 15 or 7. The page
' buttons move tab1 one page forward or back. Each handler puts any error text in pstrMsg, and its
' Finally block shows that text only when the string is not empty.
Imports GrapeCity.Win.Editors
Imports GrapeCity.Win.EditorsFp
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Buttons
Imports FarPoint.Win.Spread
Imports FarPoint.CalcEngine
Imports System.Runtime.InteropServices

Partial Public Class frmSysMenu
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Designer-created controls; WithEvents lets the Handles clauses below bind their events.
    ''' </summary>
    Friend WithEvents Button10 As System.Windows.Forms.Button
    Friend WithEvents その他SToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents menuItemTanmatu As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button56 As System.Windows.Forms.Button
    Friend WithEvents Button58 As System.Windows.Forms.Button
    Friend WithEvents Button60 As System.Windows.Forms.Button
    Friend WithEvents Button75 As System.Windows.Forms.Button
    Friend WithEvents Button74 As System.Windows.Forms.Button
    Friend WithEvents Button71 As System.Windows.Forms.Button
    Friend WithEvents Button70 As System.Windows.Forms.Button
    Friend WithEvents Button68 As System.Windows.Forms.Button
    Friend WithEvents Button65 As System.Windows.Forms.Button
    Friend WithEvents Button64 As System.Windows.Forms.Button
    Friend WithEvents Button90 As System.Windows.Forms.Button
    Friend WithEvents Button89 As System.Windows.Forms.Button
    Friend WithEvents Button88 As System.Windows.Forms.Button
    Friend WithEvents Button83 As System.Windows.Forms.Button
    Friend WithEvents Button82 As System.Windows.Forms.Button
    Friend WithEvents Button81 As System.Windows.Forms.Button
    Friend WithEvents Button92 As System.Windows.Forms.Button
    Friend WithEvents Button93 As System.Windows.Forms.Button
    Friend WithEvents Button109 As System.Windows.Forms.Button
    Friend WithEvents Button94 As System.Windows.Forms.Button
    Friend WithEvents Button91 As System.Windows.Forms.Button
    Friend WithEvents Button110 As System.Windows.Forms.Button
    Friend WithEvents Button111 As System.Windows.Forms.Button
    Friend WithEvents Button113 As System.Windows.Forms.Button
    Friend WithEvents Button112 As System.Windows.Forms.Button
    Friend WithEvents menuItemAutoUpdate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Button116 As System.Windows.Forms.Button
    Friend WithEvents Button115 As System.Windows.Forms.Button
    Friend WithEvents Button114 As System.Windows.Forms.Button
    Friend WithEvents Button118 As System.Windows.Forms.Button
    Friend WithEvents Button117 As System.Windows.Forms.Button
    Friend WithEvents Button119 As System.Windows.Forms.Button
    Friend WithEvents Button120 As System.Windows.Forms.Button
    Friend WithEvents Button121 As System.Windows.Forms.Button
    Friend WithEvents Button122 As System.Windows.Forms.Button
    Friend WithEvents Button124 As System.Windows.Forms.Button
    Friend WithEvents Button125 As System.Windows.Forms.Button
    Friend WithEvents Button126 As System.Windows.Forms.Button
    Friend WithEvents Label23 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label17 As System.Windows.Forms.Label
    Friend WithEvents Button123 As System.Windows.Forms.Button

    ''' <summary>
    ''' Allows or cancels the close depending on the result of FK01_FncCheckHyojiPG. The form is
    ''' disabled and shows a wait cursor while the check runs.
    ''' </summary>
    Private Sub frmSysMenu_FormClosing(ByVal sender As System.Object, ByVal e As System.Windows.Forms.FormClosingEventArgs)
        Dim intRet As Integer   '実行結果
        Dim pobjPrev As IntPtr  '復元対象の画面のプロセスのm_Formのハンドル
        Dim pstrMsg As String = ""  'エラーメッセージ

        Try

            ' Disabling blocks further input during the check. Every path that cancels the close
            ' turns it back on; when the close goes ahead, the form simply closes while still
            ' disabled.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            '子画面が表示されている場合は、そのハンドルをpobjPrevに返す
            intRet = FK01.FK01_FncCheckHyojiPG("", pobjPrev, pstrMsg)
            ' A negative result is a failed check. Its message is shown here and pstrMsg is
            ' cleared so Finally does not show it again. A negative value never equals 15 or 7, so
            ' the close then continues.
            If intRet < 0 Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Error)
                pstrMsg = ""

            End If

            ' Result 15 means another screen is still showing; the user is warned and that screen
            ' is brought to the front.
            If intRet = 15 Then  '他の様式が表示されている時

                'メッセージを表示してから最前面に移動
                MessageBox.Show("表示中の画面があります。" & vbCrLf & _
                               "メインメニュー終了の前に終了してください。", C_MSGBOX_TITLE, _
                               MessageBoxButtons.OK, MessageBoxIcon.Warning)

                intRet = FK01.FK01_FncToTopGamen(pobjPrev, pstrMsg)
                ' If bringing the screen forward fails, the form is restored and the close
                ' cancelled. The error that FK01 left in pstrMsg is then shown by Finally.
                If intRet < 0 Then
                    Me.Enabled = True
                    Me.Cursor = Cursors.Default
                    e.Cancel = True
                    Exit Sub

                End If

                ' Setting 7 sends this case through the shared restore-and-cancel branch below,
                ' rather than repeating it.
                intRet = 7

            End If

            ' Result 7, from the check or set above, keeps the menu open. Any other non-negative
            ' result lets the close proceed.
            If intRet = 7 Then '中止して起動済みの画面を前面に持っていく場合
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                e.Cancel = True

            End If

        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Frame 0 is this handler, so the message names the form type and the method where the
            ' exception was caught.
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            pstrMsg = ex.Message & vbCrLf & vbCrLf & _
                      frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            'エラーが発生している場合はメッセージを表示
            If pstrMsg <> "" Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try

    End Sub

    ''' <summary>
    ''' Each step depends on the one before it. A negative return from GetUnyoInfoComm or
    ''' SetSyoriBtn exits early, and those calls are expected to have filled pstrMsg. The Finally
    ''' block then shows that message and hides the category buttons and tab1.
    ''' </summary>
    Private Sub frmSysMenu_Load(ByVal sender As Object, ByVal e As System.EventArgs)
        Dim intRet As Integer   '返り値
        Dim pstrMsg As String = ""  'エラーメッセージを受け取る変数

        Try

            '運用・その他(メニュー別表示)をDBよりセット
            intRet = FK01.FK01_GetUnyoInfoComm(pstrMsg)
            If intRet < 0 Then
                Exit Sub

            End If

            ' Builds the processing buttons from the settings loaded just above, so it must run
            ' after FK01_GetUnyoInfoComm.
            intRet = SetSyoriBtn(pstrMsg)
            If intRet < 0 Then
                Exit Sub

            End If

            'タイトル設定
            Me.Text = "メインメニュー    " & FK01.gstrFormCaption

            'メニューの高さの調整
            Me.Height = Me.Height - (tab1.Size.Height - tab1.TabPages(0).Size.Height)

            ' The connection label depends on the DB server flag: Cloud shows SQL Azure, and any
            ' other value shows LAN.
            If FK01.gcnnMain.m_DBServerFl = Com01Def.genmDBServerFl.Cloud Then
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + FK01.gstrTanmatuName & "  /Connection : SQL Azure"

            Else
                stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 : " + FK01.gstrTanmatuName & "  /Connection : LAN"

            End If

            'ステータスバーの表示(ログイン、端末名)
            stlblTanmatu.Text = stlblTanmatu.Text + "  /ﾛｸﾞｲﾝ ： " + FK01.gstrInpMan + " " + m_InpManNm

            '最初に表示される分類メニューを選択して表示させる
            radBunrui0.Checked = True
            ' CheckedChanged fires only when the value actually changes. Calling the handler
            ' directly still builds the first category menu even when radBunrui0 was already
            ' checked.
            radBunrui_CheckedChanged(radBunrui0, Nothing)


        Catch ex As Exception
            ' Frame 0 is this Load handler, so the message names where the exception occurred.
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            pstrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            'エラーが発生している場合はメッセージを表示
            If pstrMsg <> "" Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                ' After any load error, all eight category buttons and tab1 are hidden. The user
                ' is left with a menu that offers no choices instead of a half-built one.
                radBunrui0.Visible = False  '大分類ボタンを非表示に
                radBunrui1.Visible = False
                radBunrui2.Visible = False
                radBunrui3.Visible = False
                radBunrui4.Visible = False
                radBunrui5.Visible = False
                radBunrui6.Visible = False
                radBunrui7.Visible = False

                tab1.Visible = False

            End If
        End Try
    End Sub

    ''' <summary>
    ''' Close raises FormClosing, which may cancel the close if another screen is open. The catch
    ''' only covers exceptions thrown during that call.
    ''' </summary>
    Private Sub btnEnd_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEnd0.Click
        Dim pstrMsg As String = ""  'エラーメッセージを受け取る変数

        Try
            Me.Close()

        Catch ex As Exception
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Dim trace As New StackTrace
            Dim frame As StackFrame = trace.GetFrame(0)
            pstrMsg = ex.Message & vbCrLf & vbCrLf & _
                      frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            'エラーが発生している場合はメッセージを表示
            If pstrMsg <> "" Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            End If

        End Try
    End Sub

    Private Sub btnPageNext_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPageNext.Click
        Dim pstrMsg As String = ""  'エラーメッセージを受け取る変数

        Try
            ' Moves one page forward. If the new index is rejected and an exception is thrown, the
            ' message is shown by Finally.
            tab1.SelectedIndex = tab1.SelectedIndex + 1

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            pstrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            'エラーが発生している場合はメッセージを表示
            If pstrMsg <> "" Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnPagePrev_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnPagePrev.Click
        Dim pstrMsg As String = ""  'エラーメッセージを受け取る変数

        Try
            ' Moves one page back. Any exception from the index change is reported by Finally, in
            ' the same way as the next-page button.
            tab1.SelectedIndex = tab1.SelectedIndex - 1

        Catch ex As Exception
            Dim frame As StackFrame = New StackTrace().GetFrame(0)
            pstrMsg = ex.Message & vbCrLf & vbCrLf & frame.GetMethod.ReflectedType.ToString & vbCrLf & frame.GetMethod.Name

        Finally
            'エラーが発生している場合はメッセージを表示
            If pstrMsg <> "" Then
                MessageBox.Show(pstrMsg, C_MSGBOX_TITLE, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
