' Runs the spreadsheet part of this form: one in-cell editor button placed over spd1, arrow-key
' and Enter navigation between cells, help text in lblSetumei, and the switch between the key
' input mode and the data input mode. ShowEditor records the target cell in m_curRow and m_curCol
' and then calls SetEditor to choose the editor for that cell. ResizeEditor then lays the editor
' over the cell, and HideEditor hides it and clears m_curEditor. While btnEditor has focus,
' ProcessDialogKey hands keys to FncItiranKeyDown, which looks up the next cell through SpdComm2
' and then runs HideEditor before ShowEditor. The three mode routines load or reset data and
' finish with SubChangeMode, which reads and writes m_Mode.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.Model
Imports FarPoint.Win.Spread.CellType
Imports System.Data.SqlTypes

Partial Public Class FRM_C82_001
    Inherits MiteRio.FRM_COM01_001

    '-----------------------------------------------------------------------
    '   変数宣言（モジュールレベル）
    '-----------------------------------------------------------------------

    '-----------------------------------------------------------------------
    '   処理モードの定義
    '-----------------------------------------------------------------------

    Private Sub InitChildCtrlModified(ByVal ParamArray PI_Container() As System.Windows.Forms.Control)
        ' Clears the Modified flag on the custom input controls in every container passed,
        ' descending into Panel and GroupBox children; other container types are not searched.
        Dim intLoopI As Integer
        Dim cntCtrl As System.Windows.Forms.Control

        For intLoopI = 0 To PI_Container.Length - 1
            For Each cntCtrl In PI_Container(intLoopI).Controls
                ' TypeName gives the exact runtime class name, so a control derived from one of
                ' these classes under another name matches no case and keeps its flag.
                Select Case TypeName(cntCtrl)
                    Case "Ctl_GcColorText"
                        CType(cntCtrl, Ctl_GcColorText).Modified = False
                    Case "Ctl_GcColorNum"
                        CType(cntCtrl, Ctl_GcColorNum).Modified = False
                    Case "Ctl_GcColorDate"
                        CType(cntCtrl, Ctl_GcColorDate).Modified = False
                    Case "Ctl_GcColorCombo"
                        CType(cntCtrl, Ctl_GcColorCombo).Modified = False
                    Case "Ctl_GcCdBox"
                        CType(cntCtrl, Ctl_GcCdBox).Modified = False
                    Case "Panel", "GroupBox"
                        If cntCtrl.HasChildren = True Then
                            ' The child container is passed as a one-element ParamArray, so the
                            ' same loop handles any depth of nesting.
                            InitChildCtrlModified(cntCtrl)
                        End If
                End Select
            Next cntCtrl
        Next intLoopI
    End Sub

    '-----------------------------------------------------------------------
    '［機能］  引き落とし後の処理でのみ更新ボタンの状態を戻す
    '［引数］  なし
    '［戻値］  なし
    '-----------------------------------------------------------------------
    Private Sub ChangeKosinBtnStateToCanUse()
        ' Turns F5 back on only when all four checks hold: data input mode, update allowed for the
        ' screen, the button is currently disabled, and the user has execute rights. Nothing in
        ' this method ever disables it.
        If m_Mode = MyMode.DataInp Then
            If m_GamenKyoka.DbKousin = True Then                    '起動カーソルテーブル内容により、更新処理の可否を判断　'061013
                If btnF5.Enabled = False Then
                    If m_Kengen.Excute = True Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    End If
                End If
            End If
        End If
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ エディタを表示します
    '-----------------------------------------------------------------------
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, _
        Optional ByVal PI_EditorFocus As Boolean = True)

        Dim strErr As String = ""

        Try
            ' SetEditor and ResizeEditor read these fields, so they must be set before either is
            ' called.
            m_curCol = PI_Col
            m_curRow = PI_Row
            ' Cleared first so that if SetEditor fails partway, the check below finds no editor
            ' and stops instead of reusing the previous one.
            m_curEditor = Nothing
            If PI_EditorFocus Then
                ' An empty control name sends ShowSetumei to its field-index branch, so the help
                ' text follows the cell at PI_Row and PI_Col.
                ShowSetumei("", PI_Row, PI_Col)
            End If

            With spd1
                ' A negative row or column means no active cell; SetEditor then returns no editor
                ' and the method ends early.
                If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End If
            End With
            SetEditor()
            ' Cells without an editor are only activated and scrolled into view; nothing is drawn
            ' over them.
            If m_curEditor Is Nothing Then Exit Sub

            ResizeEditor()
            m_curEditor.Show()
            ' With PI_EditorFocus False, which SubModeDataInp uses, the editor is shown but
            ' keyboard focus stays where it was.
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If
        Catch ex As Exception
            ' Frame 0 of a StackTrace built here is this method itself, so the message names
            ' ShowEditor wherever the exception arose.
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            ' The early Exit Sub above also passes through here, but strErr is still empty then,
            ' so no message is shown.
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ エディタを設定します
    '-----------------------------------------------------------------------
    Private Sub SetEditor()

        Dim intFldIdx As Integer
        Dim strErr As String = ""

        Try
            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    ' Cells that SpdComm reports as not editable never get an editor.
                    If SpdComm.GetCellState_Editable(.ActiveSheet, m_curRow, m_curCol) Then
                        'フィールド位置を取得
                        SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, intFldIdx, 0)

                        ' intFldIdx holds the value GetSpdFldIdx leaves in it (0 if untouched);
                        ' only field 3, the edit column, is given an editor.
                        Select Case intFldIdx
                            Case 3  '編集
                                ' The caption is set again on every call, so anything that changed
                                ' it earlier is undone.
                                btnEditor.Text = "編集"

                                m_curEditor = btnEditor
                            Case Else
                                m_curEditor = Nothing
                        End Select
                    Else
                        m_curEditor = Nothing
                    End If
                End With
            Else
                m_curEditor = Nothing
            End If

            If m_curEditor IsNot Nothing Then
                ' Tag carries the field index, 3 in the only current case, along with the editor
                ' control.
                m_curEditor.Tag = intFldIdx
            End If
        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ エディタのサイズ変更を行います
    '-----------------------------------------------------------------------
    Private Sub ResizeEditor()

        Dim rect As New Rectangle

        If m_curEditor Is Nothing Then Exit Sub

        ' The rectangle is in spd1's client coordinates, and the editor's Left and Top use that
        ' same space.
        rect = SpdComm.GetCellRectangle(spd1, spd1.ActiveSheet, m_curRow, m_curCol)

        '【参考】Buttonはふちが無いので、設定値をそのままセットしないと
        'サイズが１ピクセルちいさくなる
        If TypeOf m_curEditor Is Button Then
            ' A Button fills the whole cell. Other editors are inset by 2 pixels on each side: a
            ' 100×20 cell at (50,30) gives a 96×16 editor at (52,32).
            With m_curEditor
                .Width = rect.Width
                .Height = rect.Height
                .Left = rect.Left
                .Top = rect.Top
            End With
        Else
            With m_curEditor
                .Width = rect.Width - 4
                .Height = rect.Height - 4
                .Left = rect.Left + 2
                .Top = rect.Top + 2
            End With
        End If
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ エディタを非表示とします
    '-----------------------------------------------------------------------
    Private Sub HideEditor(Optional ByVal PI_SpdFocus As Boolean = True)

        Dim strErr As String = ""

        Try
            If m_curEditor Is Nothing Then Exit Sub

            ' With PI_SpdFocus True, focus goes back to the spreadsheet, so the arrow-key handling
            ' below can hide the editor and then show it again elsewhere.
            m_curEditor.Hide()
            If PI_SpdFocus Then
                spd1.Focus()
            End If

            ' After this, a second HideEditor call does nothing, and ResizeEditor also exits until
            ' SetEditor assigns a new editor.
            m_curEditor = Nothing
        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '［機能］     ダイアログキー操作の処理上書き
    '［引数］     なし
    '［戻値］     なし
    '-----------------------------------------------------------------------
    Protected Overrides Function ProcessDialogKey(ByVal keyData As System.Windows.Forms.Keys) As Boolean

        ' Only btnEditor and controls named like "xxxEditor" get special handling; every other key
        ' path goes to the base class unchanged.
        If TypeOf Me.ActiveControl Is System.Windows.Forms.Button Then
            If CType(Me.ActiveControl, System.Windows.Forms.Button).Name = "btnEditor" Then
                ' When FncItiranKeyDown moves to another cell or sheet, control falls to Return
                ' True and the key is consumed.
                If FncItiranKeyDown(btnEditor, New KeyEventArgs(keyData)) = True Then
                Else
                    If keyData = Keys.Tab Then
                        ' Passing spd1 as the start control moves Tab to the control that follows
                        ' the spreadsheet in tab order, wrapping if needed, and this key is also
                        ' consumed.
                        Me.SelectNextControl(spd1, True, True, True, True)
                    Else
                        Return MyBase.ProcessDialogKey(keyData)
                    End If
                End If
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        ElseIf Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Me.SelectNextControl(spd1, True, True, True, True)
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If

        ' Reached only after a Tab move or a navigation that FncItiranKeyDown handled; returning
        ' True stops the base form from acting on the key.
        Return True

    End Function

    '-----------------------------------------------------------------------
    '［機能］     スプレッドキー操作の処理(一覧)
    '［引数］     なし
    '［戻値］     なし
    '-----------------------------------------------------------------------
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) As Boolean

        ' Returns e.Handled. It is True only when a move to another cell or sheet took place, and
        ' ProcessDialogKey uses it to decide whether to swallow the key.
        Dim strErr As String = ""
        Dim intRow As Integer
        Dim intCol As Integer

        Try
            '---------------------------------------------
            '   ドロップダウンリストが開かれている場合は
            '   処理を抜ける
            '---------------------------------------------
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            Else
                '-------------------------------------------
                '	 押されたキーのコードを調べる
                '-------------------------------------------
                Select Case e.KeyCode
                    Case Keys.Enter
                        ' Enter with any modifier is left to the default handling.
                        If e.Control Or e.Alt Or e.Shift Then Exit Select

                        With m_SpdInfo
                            ' NextEditableNoSkip asks SpdComm2 for the next editable cell after
                            ' the current one; the result is returned in intRow and intCol.
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1.ActiveSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, intRow, intCol)
                        End With
                        ' If the search returns the current cell there is nowhere to go, so the
                        ' key stays unhandled.
                        If intRow = m_curRow AndAlso intCol = m_curCol Then Exit Select

                        e.Handled = True
                        ' Order matters: the old editor is hidden while m_curRow and m_curCol
                        ' still point at the old cell, then the new cell is made active, then
                        ' ShowEditor records it and builds the editor there.
                        Call HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(intRow, intCol)
                        Call ShowEditor(intRow, intCol, True)
                    Case Keys.Up
                        If e.Control Or e.Alt Or e.Shift Then Exit Select

                        ' Row 0 is the top edge, so Up is left unhandled there without a search.
                        If m_curRow = 0 Then Exit Select
                        With m_SpdInfo
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1.ActiveSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, intRow, intCol)
                        End With
                        If intRow = m_curRow AndAlso intCol = m_curCol Then Exit Select

                        e.Handled = True
                        Call HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(intRow, intCol)
                        Call ShowEditor(intRow, intCol, True)
                    Case Keys.Down
                        If e.Control Or e.Alt Or e.Shift Then Exit Select

                        ' The last row is found from the sheet's RowCount; for 10 rows, Down does
                        ' nothing on row 9.
                        If m_curRow = spd1.ActiveSheet.RowCount - 1 Then Exit Select
                        With m_SpdInfo
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1.ActiveSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, intRow, intCol)
                        End With
                        If intRow = m_curRow AndAlso intCol = m_curCol Then Exit Select

                        e.Handled = True
                        Call HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(intRow, intCol)
                        Call ShowEditor(intRow, intCol, True)
                    Case Keys.Left
                        If e.Control Or e.Alt Or e.Shift Then Exit Select

                        ' Column 0 is the left edge.
                        If m_curCol = 0 Then Exit Select
                        ' For a text box, Left leaves the cell only when the box is read-only or
                        ' the caret is at position 0 with no selection; otherwise the key just
                        ' moves the caret inside the text.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .ReadOnly Then
                                    'スルー
                                ElseIf (.SelectionStart = 0) And (.SelectionLength = 0) Then
                                    'スルー
                                Else
                                    Exit Select
                                End If
                            End With
                        End If
                        With m_SpdInfo
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1.ActiveSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, intRow, intCol)
                        End With
                        If intRow = m_curRow AndAlso intCol = m_curCol Then Exit Select

                        e.Handled = True
                        Call HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(intRow, intCol)
                        Call ShowEditor(intRow, intCol, True)
                    Case Keys.Right
                        If e.Control Or e.Alt Or e.Shift Then Exit Select

                        ' The right edge is the last displayed column in m_SpdInfo.ColCnt_Dsp, not
                        ' the sheet's ColumnCount; with ColCnt_Dsp = 6, Right stops at column 5.
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Select
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
                                If .ReadOnly Then
                                    'スルー
                                ElseIf (.SelectionStart = .Text.Length) And (.SelectionLength = 0) Then
                                    'スルー
                                Else
                                    Exit Select
                                End If
                            End With
                        End If
                        With m_SpdInfo
                            SpdComm2.SearchNextCell(m_SpdInfo, spd1.ActiveSheet, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, intRow, intCol)
                        End With
                        If intRow = m_curRow AndAlso intCol = m_curCol Then Exit Select

                        e.Handled = True
                        Call HideEditor(True)
                        spd1.ActiveSheet.SetActiveCell(intRow, intCol)
                        Call ShowEditor(intRow, intCol, True)
                    Case Keys.PageUp
                        ' Only Ctrl+PageUp with no Alt or Shift changes sheets; each sheet holds
                        ' one voucher class.
                        If Not (e.Control And Not e.Alt And Not e.Shift) Then Exit Select

                        e.Handled = True
                        With spd1
                            ' On the first sheet the index stays 0, but the key is still marked
                            ' handled.
                            If .ActiveSheetIndex > 0 Then .ActiveSheetIndex -= 1
                        End With
                    Case Keys.PageDown
                        If Not (e.Control And Not e.Alt And Not e.Shift) Then Exit Select

                        e.Handled = True
                        With spd1
                            ' With 5 sheets, index 4 is the last one and PageDown leaves it there.
                            If .ActiveSheetIndex < .Sheets.Count - 1 Then .ActiveSheetIndex += 1
                        End With
                End Select
            End If

        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' Returned even after an exception, so a failed move still reports whatever Handled was
        ' set to before the error.
        Return e.Handled
    End Function

    '-----------------------------------------------------------------------
    '［機能］ 説明文をセットする
    '［引数］ PI_CtrlName 対象コントロール
    '         PI_Row      対象行
    '         PI_Col      対象列
    '［戻値］ なし
    '-----------------------------------------------------------------------
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
        Optional ByVal PI_Row As Integer = -1, Optional ByVal PI_Col As Integer = -1)
        '説明変数定義
        Dim intFldIdx As Integer

        ' Cleared first, so any case below that sets nothing leaves the label blank.
        lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case "cboTenkiKbn"
                lblSetumei.Text = "【転記種類】リストから選択してください"
            Case btnF5.Name
                lblSetumei.Text = "【更新】仕訳科目の登録/修正/削除を行います。最終的にこのボタンを押さない限り、システムには反映されません"
            Case btnF6.Name
                lblSetumei.Text = "【取消】入力/変更内容を破棄して転記種類選択に戻ります"
            ' F7 to F11 have their own empty cases, so they leave the label blank instead of
            ' falling into the spreadsheet branch with row and column -1.
            Case btnF7.Name '   未使用
            Case btnF8.Name '   未使用
            Case btnF9.Name '   未使用
            Case btnF10.Name
            Case btnF11.Name
            Case btnF12.Name
                lblSetumei.Text = "【終了】入力/変更内容を破棄してこの画面を終了します"

            ' Any other name, including the empty string from ShowEditor, is treated as a
            ' spreadsheet cell and looked up by field index.
            Case Else
                'フィールド位置を取得
                SpdComm2.GetSpdFldIdx(m_SpdInfo, PI_Row, PI_Col, intFldIdx, 0)

                Select Case intFldIdx
                    Case 3  '編集
                        lblSetumei.Text = "【編集】仕訳科目の情報を編集するための個別設定画面を表示します"
                    Case 4  '削除
                        lblSetumei.Text = "【削除】この伝区の仕訳科目の情報を削除する場合はチェックをつけて下さい。" _
                            & "削除するとその伝区は仕訳出力されなくなります"
                    Case Else
                        ' When no cell was given (both -1), a control that is not listed above
                        ' leaves the label blank.
                        If PI_Row <> -1 AndAlso PI_Col <> -1 Then
                            lblSetumei.Text = "【科目情報】各伝区の仕訳科目の情報を表示しています。内容を編集したい場合はその行の編集ボタンを押してください"
                        End If
                End Select
        End Select
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ キー入力モードの処理
    '［引数］
    '［戻値］
    '-----------------------------------------------------------------------
    Private Sub SubModeKeyInp()

        ' Sets up the key input screen, where the transfer kind is chosen, then shows the form and
        ' focuses the combo box.
        Dim strErr As String = ""
        Dim ctrlFocus As System.Windows.Forms.Control = Nothing

        '---------------------------------------------
        '       コントロールを初期化
        '---------------------------------------------
        Try
            ' The label shows whether department use is set, as read from the FK01 setting.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                lblBmnSiyo.Text = "有り"
            Else
                lblBmnSiyo.Text = "無し"
            End If

            ' The global transfer kind is reset to voucher, and the combo's SelectedIndex is given
            ' that same value, so the list order must match the enum values.
            g_nTenkiKbn = genmTenkiKbn.Denpyo         '転記種別初期化：伝票

            cboTenkiKbn.SelectedIndex = g_nTenkiKbn
            ctrlFocus = cboTenkiKbn

            Call SubChangeMode(MyMode.KeyInp)

            ' Exit Sub still runs the Finally block, so the form is shown and focused on success
            ' too.
            Exit Sub

        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            ' Errors during Show or Focus are ignored here so the main error message below can
            ' still be shown.
            Try
                Call Me.Show()
                If ctrlFocus IsNot Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    ' Fallback: focus moves to the first tab stop inside pnlKey.
                    Me.SelectNextControl(pnlKey, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                ctrlFocus = Nothing

            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ データ入力モードの処理
    '［引数］
    '［戻値］
    '-----------------------------------------------------------------------
    Private Sub SubModeDataInp()

        ' Loads the data into the spreadsheet sheets and enters data input mode. When a read or
        ' fill step fails, it stops without changing mode and shows the message from strErr.
        Dim strErr As String = ""
        Dim nErrPsn As Integer
        Dim ctrlFocus As System.Windows.Forms.Control = Nothing
        Dim intIdx As Integer

        Try
            ' The form is disabled while data loads and is turned back on in Finally on every exit
            ' path, including the early Exit Sub lines.
            Me.Enabled = False

            Call HensuuClear_On_DataInput()

            '-------------------------------------------
            '   スプレッドに双振テーブルの情報をセット
            '-------------------------------------------
            'データの読込
            nErrPsn = Read_C82_BUGYO(strErr)
            ' A negative result from the reader ends the load; any text it put in strErr is shown
            ' by the Finally block.
            If nErrPsn < 0 Then
                Exit Sub
            Else
                '伝票分類毎にスプレッドへ設定
                For intIdx = 0 To 4         'intIdx(0:売掛 1:現金 2:買掛 3:手形 4:振替)
                    nErrPsn = SetSpdFromList(CType(intIdx, DenBnrIdx), strErr)
                    If nErrPsn <> 0 Then
                        Exit Sub
                    End If
                Next
            End If
            ' The first sheet and g_nDenBnrIdx are set together so the active sheet and the
            ' current voucher class agree.
            spd1.ActiveSheetIndex = 0
            g_nDenBnrIdx = DenBnrIdx.Uri

            With spd1.ActiveSheet
                ' The editor goes on whatever cell is active after loading, and it is shown
                ' without taking focus.
                m_curRow = .ActiveRowIndex
                m_curCol = .ActiveColumnIndex
            End With
            Call ShowEditor(m_curRow, m_curCol, False)

            Call SubChangeMode(MyMode.DataInp)

            Exit Sub

        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            ' Always run, so a failed load still leaves the form usable.
            Me.Enabled = True

            Try
                ' ctrlFocus is not set anywhere in this method, so focus moves to the first tab
                ' stop inside pnlKmk.
                If ctrlFocus IsNot Nothing AndAlso ctrlFocus.Enabled Then
                    ctrlFocus.Focus()
                Else
                    Me.SelectNextControl(pnlKmk, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If

                ctrlFocus = Nothing

            Catch ex As Exception
            End Try

            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '-----------------------------------------------------------------------
    '［機能］ ＩＮＩＴボタンの処理
    '［引数］
    '［戻値］
    '-----------------------------------------------------------------------
    Private Sub SubModeInit()

        ' Handles the init button: only in data input mode does it return to key input mode, and
        ' other modes ignore it.
        Dim strErr As String = ""

        Try
            Select Case m_Mode
                Case MyMode.DataInp
                    ' The discard prompt appears only while F5 is enabled; answering No keeps data
                    ' input mode and all entered data.
                    If btnF5.Enabled Then
                        If MessageBox.Show("入力内容を破棄し、転記種類選択へ戻ります。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) _
                           <> Windows.Forms.DialogResult.Yes Then
                            Exit Sub
                        End If
                    End If
                    Call SubChangeMode(MyMode.KeyInp)
                    ' After the mode switch, focus returns to the transfer-kind combo so a new
                    ' kind can be chosen.
                    cboTenkiKbn.Focus()
            End Select
            Exit Sub

        Catch ex As Exception
            Dim trace As New StackTrace
            strErr = ex.Message & vbCrLf & vbCrLf & _
                trace.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                trace.GetFrame(0).GetMethod.Name
        Finally
            If strErr <> "" Then
                MessageBox.Show(strErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
End Class
