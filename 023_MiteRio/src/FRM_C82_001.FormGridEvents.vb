' Handles the form and grid events for a screen built around a FarPoint Spread grid, where an
' editor control floats over the active cell. The constructor prepares input controls, grid
' styles, permissions and the business object. Load restores the window placement from an INI
' file, sets defaults and enters key-input mode, or switches to the init-error mode if any step
' fails. FormClosing asks before discarding input and writes the placement back under the same INI
' keys. The grid handlers keep m_curRow and m_curCol in step with the active cell, hide and
' re-show the editor as cells and sheets change, and use m_SpdMouseDownFlg to tell a mouse click
' from keyboard entry into the grid.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports System.Reflection
Imports System.ComponentModel

Partial Public Class FRM_C82_001
    Inherits MiteRio.FRM_COM01_001

    ''' <summary>
    ''' Window handle; when nonzero, FormClosing passes it to FK01_FncToTopGamenEx, and zero skips
    ''' that call.
    ''' </summary>
    Private m_Yobidasimoto_Handle As Integer = 0
    'スプレッド用
    Private m_curRow As Integer = -1
    ''' <summary>
    ''' m_curRow and m_curCol hold the cell the editor belongs to; they start at -1 until a sheet
    ''' change or cell entry sets them, and btnEditor_Click and txtEditor_GotFocus read them.
    ''' </summary>
    Private m_curCol As Integer = -1
    ''' <summary>
    ''' Set by MouseDown and cleared by Enter, EnterCell and LeaveCell; while it is True, spd1_Enter
    ''' leaves focus on the grid instead of moving it to the editor.
    ''' </summary>
    Private m_SpdMouseDownFlg As Boolean = False
    '振分へのイベントを定義

    Private m_BsmUpdLst As List(Of CLS_C82_Bugyo.gtypBugyoKmk) = New List(Of CLS_C82_Bugyo.gtypBugyoKmk)      'フォーカスが離れる前の分析行

#Region "FRM定数"
#End Region

#Region "FRM構造体定義"
#End Region

#Region "FRM定数定義"
#End Region

#Region "FRM変数定義"
#End Region

    ''' <summary>
    ''' Public wrappers that let code outside the form raise these events, passing the form itself
    ''' as the argument.
    ''' </summary>
    Public Sub RaiseEvent_AfterBgwKousin()
        RaiseEvent AfterBgwKousin(Me)
    End Sub

    Public Sub RaiseEvent_AfterBgwKick()
        RaiseEvent AfterBgwKick(Me)
    End Sub

#Region "FRMコンストラクタ"
    Public Sub New()
        Dim strMsg As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' Whatever text strMsg holds when Finally runs is shown, and DialogResult is set to Abort,
        ' so both an exception and a helper that fills strMsg before an early Exit Sub abort the
        ' form.
        Try
            '自画面情報初期設定
            Me.Text = Me.lblFrmTitle.Text

            lblSetumei.Text = ""

            '入力項目最大文字数、文字列種別を設定
            Call SetNrmCtlMaxLength()
            Call SetNrmCtlCharSetting()

            'スプレッドのセル情報を初期化
            Dim recValue As Integer
            ' A nonzero return ends construction here, which skips the permission lookup and the
            ' creation of m_clsBugyo; Finally still runs.
            recValue = SpdMakeNamedStyle(strMsg)
            If recValue <> 0 Then Exit Sub

            'スプレッドの情報を設定
            recValue = SetSpdInfo(strMsg)
            If recValue <> 0 Then Exit Sub

            m_Kengen.Syokai = FK01_Kengen_CanSyokai(-1)
            m_Kengen.Excute = FK01_Kengen_CanExecute(-1)

            'ビジネスロジッククラス作成
            m_clsBugyo = New CLS_C82_Bugyo(gcnnMain)

        Catch ex As Exception
            ' GetFrame(0) of a new stack trace is the current method, so the message names this
            ' class and method after the exception text.
            Dim stack2 As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     stack2.GetMethod().ReflectedType.ToString() + vbCrLf + _
                     stack2.GetMethod().Name

        Finally
            If Not (strMsg = "") Then
                'メッセージを表示する
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "FRMイベント処理"
    Private Sub FRM_C82_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim sErrMsg As String = ""
        Dim recValue As Integer
        Dim sRtnKey As String = ""
        ' Set to True only after every step succeeds, so any Exit Sub or exception leaves it False
        ' and Finally switches to MyMode.InitErr.
        Dim loadComplete As Boolean = False

        Try
            '★★★起動中PG一覧の製作メニューにハンドルを設定
            recValue = FK01_UpdateActivePG(gstrPgID, Me.Handle, sErrMsg)
            ' This call fails on a negative result, while the steps after it fail on any nonzero
            ' result.
            If (recValue < 0) Then Exit Sub

            'ショートカットキー設定
            recValue = SetShortcutsAll(sErrMsg)
            If recValue <> 0 Then Exit Sub

            recValue = SetStaticCombo(sErrMsg)
            If recValue <> 0 Then Exit Sub

            m_GamenKyoka.Initialize()

            'スプレッド初期表示
            recValue = SpdInitialize(sErrMsg)
            If recValue <> 0 Then Exit Sub

            'スプレッドシートコピー
            recValue = SpdCopySheet(sErrMsg)
            If recValue <> 0 Then Exit Sub

            '★★★前回サイズ・位置を復元
            recValue = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", sRtnKey)
            ' The stored value is a FormWindowState code, as FormClosing writes it. A value of 2
            ' maximizes the form and skips the position keys, and 1 skips them while leaving the
            ' default placement. Any other number restores each of Left, Top, Width and Height
            ' whose key reads back as numeric; for example, "0" with GamenLeft "100" sets Left to
            ' 100.
            If recValue = 0 AndAlso IsNumeric(sRtnKey) Then
                Select Case CInt(sRtnKey)
                    Case 2: Me.WindowState = FormWindowState.Maximized : GoTo SET_SIZE_END
                    Case 1: GoTo SET_SIZE_END
                End Select
                recValue = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", sRtnKey)
                If recValue = 0 AndAlso IsNumeric(sRtnKey) Then Me.Left = CInt(sRtnKey)
                recValue = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", sRtnKey)
                If recValue = 0 AndAlso IsNumeric(sRtnKey) Then Me.Top = CInt(sRtnKey)
                recValue = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", sRtnKey)
                If recValue = 0 AndAlso IsNumeric(sRtnKey) Then Me.Width = CInt(sRtnKey)
                recValue = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", sRtnKey)
                If recValue = 0 AndAlso IsNumeric(sRtnKey) Then Me.Height = CInt(sRtnKey)
            End If
SET_SIZE_END:

            '部門の使用
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                lblBmnSiyo.Text = "有り"
            Else
                lblBmnSiyo.Text = "無し"
            End If

            'デフォルト値セット
            g_nTenkiKbn = genmTenkiKbn.Denpyo

            '★★★初期画面設定
            cboTenkiKbn.SelectedIndex = CInt(g_nTenkiKbn)

            '初期モード設定
            Call SubModeKeyInp()

            loadComplete = True

        Catch ex As Exception
            Dim stack2 As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      stack2.GetMethod().ReflectedType.ToString() + vbCrLf + _
                      stack2.GetMethod().Name
        Finally
            If Not loadComplete Then
                SubChangeMode(MyMode.InitErr)
            End If

            ' Show comes before the message box so that the form is visible behind the error
            ' during Load.
            If sErrMsg <> "" Then
                'メッセージを表示する
                Me.Show()
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Disabling the form shows the wait cursor and starts the progress animation; enabling it
    ''' reverses both.
    ''' </summary>
    Private Sub FRM_C82_001_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.EnabledChanged
        With Me
            If (.Enabled = True) Then
                .Cursor = Cursors.Default
                .Ani_ProgressRev1.EndDsp()
            Else
                .Cursor = Cursors.WaitCursor
                .Ani_ProgressRev1.StartDsp()
            End If
        End With
    End Sub

    Private Sub FRM_C82_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' A confirmation is asked only in DataInp mode while btnF5 is enabled; answering anything
        ' but Yes cancels the close before the placement is saved.
        Select Case m_Mode
            Case MyMode.DataInp
                If Me.btnF5.Enabled Then
                    If MessageBox.Show("入力内容を破棄して、終了してもよろしいですか？", _
                            C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then
                        e.Cancel = True
                        Exit Sub
                    End If
                End If
        End Select

        Try
            ' WindowState is saved as its integer code so that the Select Case in Load can read it
            ' back; exceptions below are swallowed so that closing is never blocked.
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

            If (m_Yobidasimoto_Handle <> 0) Then
                FK01_FncToTopGamenEx(CType(m_Yobidasimoto_Handle, IntPtr), "")
            End If

        Catch ex As Exception
        End Try

    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnF5.GotFocus, btnF6.GotFocus, btnF7.GotFocus, btnF8.GotFocus, btnF9.GotFocus, btnF10.GotFocus, btnF11.GotFocus, btnF12.GotFocus, cboTenkiKbn.GotFocus
        ' Shows the description for the focused control by name; -1 for the row and column means
        ' no grid cell.
        ShowSetumei(CType(sender, Control).Name, -1, -1)

        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

#End Region

#Region " フォーカス遷移処理 "

    Private Sub cboTenkiKbn_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboTenkiKbn.KeyDown
        ' While the dropdown is open, Enter is left to the combo; otherwise it is consumed and the
        ' screen moves to data-input mode.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                e.Handled = True
                Call SubModeDataInp()
        End Select
    End Sub

#End Region

#Region "グリッドエディタテキストボックス"
    Private Sub cboTenkiKbn_SelectedIndexChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles cboTenkiKbn.SelectedIndexChanged
        ' SelectedIndex is cast directly to the enum, so the combo items must be in genmTenkiKbn
        ' order; Load uses the reverse mapping when it sets SelectedIndex from g_nTenkiKbn.
        g_nTenkiKbn = CType(cboTenkiKbn.SelectedIndex, MDL_Main.genmTenkiKbn)
    End Sub

    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditor.GotFocus
        ' The description is looked up by the current cell rather than by control name.
        Call ShowSetumei("", m_curRow, m_curCol)
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub txtEditor_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles btnEditor.KeyDown
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub

        ' Keys reach the shared grid key handler only when no dropdown is open and no earlier
        ' handler has consumed them.
        If Not e.Handled Then FncItiranKeyDown(sender, e)
    End Sub

    Private Sub btnEditor_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnEditor.Click
        Dim sErrMsg As String = ""
        Dim nFldIdx As Integer

        Try
            ' Only the last output of GetSpdFldIdx is used here, and it is passed to
            ' ShowKobetuGamen.
            Call GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, 0, nFldIdx)
            ' A nonzero result returns early, so the update button stays in its current state.
            If ShowKobetuGamen(nFldIdx, sErrMsg) <> 0 Then
                Exit Sub
            End If

            '「更新」ボタンの利用可
            Call ChangeKosinBtnStateToCanUse()

        Catch ex As Exception
            'エラー情報を返す
            Dim stack2 As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      stack2.GetMethod().ReflectedType.ToString() + vbCrLf + _
                      stack2.GetMethod().Name
        Finally
            If sErrMsg <> "" Then
                'メッセージを表示する
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "グリッドイベント定義"

    Private Sub spd1_ActiveSheetChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.ActiveSheetChanged
        ' The editor of the old sheet is hidden first. The new sheet index is then stored as a
        ' DenBnrIdx, which relies on the sheet order matching that enum. Finally the editor is
        ' re-shown at the new sheet's active cell.
        Call HideEditor(True)
        g_nDenBnrIdx = CType(spd1.ActiveSheetIndex, DenBnrIdx)

        With spd1.ActiveSheet
            m_curRow = .ActiveRowIndex
            m_curCol = .ActiveColumnIndex
        End With

        'エディタ表示
        ShowEditor(m_curRow, m_curCol, True)
    End Sub

    Private Sub spd1_ButtonClicked(ByVal sender As System.Object, ByVal e As FarPoint.Win.Spread.EditorNotifyEventArgs) Handles spd1.ButtonClicked
        Dim nItmIdx As Integer
        Dim nFldIdx As Integer

        ' Here the fourth argument is the field index and the fifth is the item index within it;
        ' only field 4 reacts to a button click.
        Call GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, nFldIdx, nItmIdx)
        Select Case nFldIdx
            Case 4      '削除
                Call SpdInput_On_DelChk(spd1.ActiveSheet, nItmIdx)

        End Select
    End Sub

    Private Sub spd1_CellClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellClick
        Dim sErrMsg As String = ""

        Try
            ' The row menu appears only for a right-click on a row header while editing is
            ' allowed, and only after ChangeMenuEnabled succeeds for that row.
            If e.RowHeader AndAlso e.Button = MouseButtons.Right AndAlso m_GamenKyoka.EditValue Then
                If ChangeMenuEnabled(e.Row, sErrMsg) <> 0 Then Exit Sub
                mnuSpd.Show(spd1, e.X, e.Y)
            End If

        Catch ex As Exception
            Dim stack2 As StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      stack2.GetMethod().ReflectedType.ToString() + vbCrLf + _
                      stack2.GetMethod().Name
        Finally
            If (sErrMsg <> "") Then
                'メッセージを表示する
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub spd1_Enter(ByVal sender As Object, ByVal e As System.EventArgs) Handles spd1.Enter
        ' Keyboard entry into the grid passes focus to the editor if it is visible and enabled;
        ' entry by mouse click keeps focus on the grid. The flag is reset in either case.
        If Not m_SpdMouseDownFlg Then
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        m_SpdMouseDownFlg = False
    End Sub

    Private Sub spd1_EnterCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.EnterCellEventArgs) Handles spd1.EnterCell
        ' Clearing the flag here and in LeaveCell means a click affects only the Enter event that
        ' directly follows it.
        m_SpdMouseDownFlg = False

        'エディタ表示
        Call ShowEditor(e.Row, e.Column, True)
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        FncItiranKeyDown(sender, e)
    End Sub

    Private Sub spd1_LeaveCell(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeaveCellEventArgs) Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False

        'エディタ非表示
        Call HideEditor(True)
    End Sub

    Private Sub spd1_LeftChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.LeftChangeEventArgs) Handles spd1.LeftChange
        'エディタ再配置
        If Not m_curEditor Is Nothing AndAlso m_curCol >= spd1.ActiveSheet.FrozenColumnCount Then
            Call ResizeEditor()
        End If
    End Sub

    Private Sub spd1_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs) Handles spd1.MouseDown
        m_SpdMouseDownFlg = True
    End Sub

    Private Sub spd1_TopChange(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.TopChangeEventArgs) Handles spd1.TopChange
        'エディタ再配置
        If Not m_curEditor Is Nothing AndAlso m_curRow >= spd1.ActiveSheet.FrozenRowCount Then
            Call ResizeEditor()
        End If
    End Sub

#End Region

#Region "グリッド上のコントロールからフォーカス"
    Private Sub pnlBd_Spd_Leave(ByVal sender As Object, ByVal e As System.EventArgs) Handles pnlKmk.Leave
    End Sub
#End Region

End Class
