' Runs the overlay editors that sit on top of the spread grid spd1, the function-key actions, and
' the setup of editor limits, the tax combo and the named grid styles. spd1_EnterCell shows the
' editor for the cell being entered, and spd1_LeaveCell hides it. spd1_LeftChange and
' spd1_TopChange move the editor when the grid scrolls. Leaving pnlBd_Spd writes the editor value
' back into the grid. Each editor KeyDown handler passes any key it does not mark as handled to
' FncItiranKeyDown, the same routine spd1_KeyDown uses. The handlers share m_curRow, m_curCol,
' m_curEditor, m_SpdInfo and the mouse flag m_SpdMouseDownFlg.
Option Explicit On
Imports FarPoint.Win.Spread.CellType

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "コントロールイベントプロシージャ"
#Region "編集コントロール用イベント"
    ''' <summary>
    ''' The editor's Tag holds the field index into m_SpdInfo.Fld. Space or F4 on field 7 opens the
    ''' warehouse search; for every other field and key, Handled stays False, so the key goes to
    ''' FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Cd.KeyDown

        Const THIS_METHOD_NAME As String = "txtEditorStr_Cd_KeyDown"

        Dim ErrMessage As String = ""
        Dim ctrlTextBox As Ctl_GcColorText = Me.txtEditorStr_Cd

        Try
            ' Rounds m_curRow down to the first grid row of its record, because each record spans
            ' DanSuu grid rows. For example, with DanSuu 2 and m_curRow 5 this gives 5 - 1 = 4. A
            ' DanSuu of 0 makes Mod throw, which the Catch below turns into a message box.
            Dim intSpdDan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            ' Tag must convert to a valid index into Fld, or the lookup throws and the user sees
            ' the error message instead of any key action.
            Dim typSpdItemInfo As SpdComm2.gtypSpdFldInfo _
                        = Me.m_SpdInfo.Fld(CInt(ctrlTextBox.Tag))

            Dim canInput_ As Boolean = SpdComm.GetCellState_Editable(Me.spd1_Main, intSpdDan + typSpdItemInfo.Dan, typSpdItemInfo.Retu)

            Const blnAddModeShiborikomi As Boolean = False

            Select Case e.KeyCode
                Case Keys.Space, Keys.F4

                    '検索可能項目以外、戻る
                    Select Case CInt(Me.txtEditorStr_Cd.Tag)
                        Case 7
                            ' Handled is set before the search runs, so FncItiranKeyDown is
                            ' skipped for this key even when the search is cancelled.
                            e.Handled = True
                            ' The code editor's current text is handed to the warehouse search.
                            ' Only an OK result changes the code, so cancelling leaves the cell as
                            ' it was.
                            If FK02.FK02_Search_Souko(Me.txtEditorStr_Cd.Text, _
                                                      True, _
                                                      FK02.FK02Siyokbn.SiyoOn, _
                                                      Me.m_Tanto.JIGYOU_CD) = FK02.FK02Result.OK Then
                                '----------------------------------------------
                                'CDに倉庫コード、名称を戻す。戻した結果変化あり）
                                '----------------------------------------------
                                With Me.txtEditorStr_Cd
                                    ' The code returned by the search replaces the editor text,
                                    ' and Modified is raised so the editor reads as changed. The
                                    ' value is then pushed into the grid.
                                    .Text = FK02.gusrFK02_Souko.SOUKO_CD
                                    .Modified = True
                                End With
                                '編集コントロールの値をSPREADに設定
                                Me.CellUpdateFromEditor(Nothing)

                                '抽出条件は検索していないので倉庫名は戻さない
                                Me.txtEditorStr_Nm.Modified = False
                            End If
                        Case Else

                    End Select

                ' Enter, Delete and Back set nothing here, so they fall through to
                ' FncItiranKeyDown below.
                Case Keys.Enter

                    If Me.txtEditorStr_Cd.ReadOnly = False Then
                        Select Case CInt(Me.txtEditorStr_Cd.Tag)
                        End Select
                    End If

                Case Keys.Delete, Keys.Back

            End Select

            ' This is the single handoff to the list-wide key handling, which runs only for keys
            ' that no branch above consumed.
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message carries the reflected
            ' class and method name. The error is shown in Finally and not rethrown, so an
            ' exception never leaves the event handler.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' A full-width space from the IME would otherwise be typed into the code. It is swallowed and
    ''' replayed as a Keys.Space KeyDown, so it opens the search like Space does. The replayed args
    ''' are new, so if the search branch does not handle them, Keys.Space goes on to
    ''' FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Cd_KeyPress(sender As Object, e As KeyPressEventArgs) Handles txtEditorStr_Cd.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True    '設定しないと全角スペースが入力される
            Dim KeyEventArgs__1 As New KeyEventArgs(Keys.Space)
            Call txtEditorStr_Cd_KeyDown(sender, KeyEventArgs__1)  'Spaceと同じ動作をさせる
        End If
    End Sub
    ''' <summary>
    ''' Same frame as the code editor, but no branch sets Handled, so every key pressed in the name
    ''' editor reaches FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorStr_Nm_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorStr_Nm.KeyDown

        Const THIS_METHOD_NAME As String = "txtEditorStr_Nm_KeyDown"

        Dim ErrMessage As String = ""
        Dim ctrlTextBox As Ctl_GcColorText = Me.txtEditorStr_Nm

        Try
            ' Same record-start rounding as in the code editor, with the same divide-by-zero case
            ' when DanSuu is 0.
            Dim intSpdDan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Dim typSpdItemInfo As SpdComm2.gtypSpdFldInfo _
                        = Me.m_SpdInfo.Fld(CInt(ctrlTextBox.Tag))
            Dim canInput_ As Boolean = SpdComm.GetCellState_Editable(Me.spd1_Main, intSpdDan + typSpdItemInfo.Dan, typSpdItemInfo.Retu)

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4
                    Select Case CInt(Me.txtEditorStr_Nm.Tag)
                        Case Else

                    End Select

                Case Keys.Delete, Keys.Back
                    Select Case CInt(Me.txtEditorStr_Nm.Tag)
                        Case Else

                    End Select

            End Select
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Bound to both KeyDown and KeyDownArrow of the numeric editor. No branch sets Handled, so
    ''' every key, arrows included, reaches FncItiranKeyDown.
    ''' </summary>
    Private Sub txtEditorNum_KeyDown(sender As Object, e As KeyEventArgs) Handles txtEditorNum.KeyDown, txtEditorNum.KeyDownArrow

        Const THIS_METHOD_NAME As String = "txtEditorNum_KeyDown"

        Dim ErrMessage As String = ""
        Dim ctrlTextBox As Ctl_GcColorNum = Me.txtEditorNum

        Try
            Dim intSpdDan As Integer = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)
            Const canInput_ As Boolean = True

            Select Case e.KeyCode

                Case Keys.Delete, Keys.Back
                    With ctrlTextBox
                        ' Tells a whole-value delete from a partial one. An empty editor also
                        ' counts as a whole-value delete, since both strings are then empty.
                        If .SelectedText = .Text Then
                            '全選択 or 全削除 の場合

                            Select Case CInt(Me.txtEditorNum.Tag)
                                Case Else

                            End Select
                        Else
                            '部分選択 or 部分削除 の場合は、通常の処理
                        End If
                    End With

                Case Keys.OemPlus, Keys.Add
                    With Me.txtEditorNum
                        Select Case CInt(Me.txtEditorNum.Tag)
                            Case Else

                        End Select
                    End With

                Case Keys.F4, Keys.Space
                    Select Case CInt(Me.txtEditorNum.Tag)
                        Case Else

                    End Select

            End Select
            If e.Handled = False Then
                Call FncItiranKeyDown(sender, e)
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        Finally
            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    ''' <summary>
    ''' Although the handler is named for a generic combo, Handles binds it only to cboEditor_Tani.
    ''' A full-width space opens the list when it is closed and closes it when it is open, and it is
    ''' never typed as a character. The sender is cast to Ctl_GcColorCombo, so binding it to another
    ''' control type would throw.
    ''' </summary>
    Private Sub cboEditableType_KeyPress(sender As Object, e As KeyPressEventArgs) Handles cboEditor_Tani.KeyPress
        If e.KeyChar = "　" Then
            e.Handled = True    '設定しないと全角スペースが入力される
            With DirectCast(sender, Ctl_GcColorCombo)
                .DroppedDown = Not .DroppedDown 'スペースの効果をトグルにする
            End With
        End If
    End Sub

#End Region

#Region "Spreadコントロール用イベント"

    'スプレッドシート内のボタンがクリックされているか否かを調べる
    'もし、クリックされていれば、スプレッドシート内のボタンがクリックされた動作を行う
    Private Sub spd1_ButtonClicked(sender As Object, e As FarPoint.Win.Spread.EditorNotifyEventArgs) _
            Handles spd1.ButtonClicked
        Const THIS_METHOD_NAME As String = "spd1_ButtonClicked"

        Dim Col As Integer, Dan As Integer

        ' Turns the clicked grid row and column into the field number Col and the value Dan
        ' through the ByRef arguments, using the layout in m_SpdInfo. Col is then matched against
        ' the field indexes below.
        Call SpdComm2.GetSpdFldIdx(m_SpdInfo, e.Row, e.Column, Col, Dan)

        Select Case CInt(Col)

            '============================================
            '＊＊＊ 項目IDの判定 ＊＊＊
            '============================================

            Case 0
                'チェックボックスがクリックされた
                Call SpdInput_On_DelChk(Dan) '削除行チェックボックスON
                ' After a delete-row check changes, the update button is made usable so the change
                ' can be saved.
                Call ChangeKosinBtnStateToCanUse()

            Case 10
                '摘要欄フリーコメント選択ボタンクリック
                Call RefreshTotal(-1)
                ' A click on the comment button recalculates totals with -1 and then enables the
                ' update button, in that order.
                Call ChangeKosinBtnStateToCanUse()

            Case Else
        End Select

    End Sub
    Private Sub spd1_EnabledChanged(sender As Object, e As EventArgs) Handles spd1.EnabledChanged
    End Sub
    '==============================================================================
    ' ＜ 機能 ＞   スプレッドのEnterイベント
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub spd1_Enter(sender As Object, e As EventArgs) Handles spd1.Enter
        ' m_SpdMouseDownFlg is set only by spd1_MouseDown. When it is False, focus is sent on to
        ' the current editor, as long as that editor exists and is visible and enabled, so typed
        ' keys go into the editor rather than the grid.
        If m_SpdMouseDownFlg = False Then
            If Not m_curEditor Is Nothing AndAlso m_curEditor.Visible AndAlso m_curEditor.Enabled Then
                m_curEditor.Focus()
            End If
        End If
        ' The flag is always cleared, so the next Enter is judged without a stale mouse state.
        m_SpdMouseDownFlg = False
    End Sub
    '==============================================================================
    ' ＜ 機能 ＞   スプレッドのセル移動後イベント
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub spd1_EnterCell(sender As Object, e As FarPoint.Win.Spread.EnterCellEventArgs) _
        Handles spd1.EnterCell

        Const THIS_METHOD_NAME As String = "EnterCell"

        m_SpdMouseDownFlg = False

        ' Clearing the flag here too means a cell change started by the mouse does not affect a
        ' later keyboard entry into the grid.
        Call ShowEditor(e.Row, e.Column, True, False) 'エディタ表示
    End Sub
    '스프레드 키다운
    Private Sub spd1_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) _
        Handles spd1.KeyDown

        Call FncItiranKeyDown(sender, e)

    End Sub

    Private Sub spd1_LeaveCell(sender As Object, e As FarPoint.Win.Spread.LeaveCellEventArgs) _
        Handles spd1.LeaveCell
        m_SpdMouseDownFlg = False
        ' The editor of the cell being left is hidden here, and spd1_EnterCell then shows the one
        ' for the new cell, so only one editor is up at a time.
        Call HideEditor(True)
    End Sub
    '==============================================================================
    ' ＜ 機能 ＞   スプレッドシート左端移動イベント
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub spd1_LeftChange(sender As Object, e As FarPoint.Win.Spread.LeftChangeEventArgs) _
        Handles spd1.LeftChange
        ' Frozen columns do not scroll sideways, so the editor only needs moving when the current
        ' column lies at or beyond FrozenColumnCount. With 2 frozen columns, m_curCol 1 is skipped
        ' and m_curCol 2 is resized.
        If Not (m_curEditor Is Nothing) AndAlso m_curCol >= spd1_Main.FrozenColumnCount Then
            ResizeEditor() 'エディタサイズ再設定
        End If
    End Sub
    Private Sub spd1_MouseDown(sender As Object, e As MouseEventArgs) Handles spd1.MouseDown
        ' This flag is read by spd1_Enter and cleared by spd1_Enter, spd1_EnterCell and
        ' spd1_LeaveCell.
        m_SpdMouseDownFlg = True
    End Sub

    '==============================================================================
    ' ＜ 機能 ＞   スプレッドのTopChangeイベント(マウスホイール・縦スクロールバー操作を捕らえる)
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub spd1_TopChange(sender As Object, e As FarPoint.Win.Spread.TopChangeEventArgs) _
        Handles spd1.TopChange
        ' Same rule vertically: only rows at or beyond FrozenRowCount move when the grid scrolls,
        ' so only then is the editor repositioned.
        If Not (m_curEditor Is Nothing) AndAlso m_curRow >= spd1_Main.FrozenRowCount Then
            ResizeEditor() 'エディタサイズ再設定
        End If
    End Sub
#End Region

#Region "Borderパネル用イベント"
    Private Sub pnlBd_Spd_Leave(sender As Object, e As EventArgs) Handles pnlBd_Spd.Leave
        ' When focus leaves the grid's border panel, the open editor's value is written into the
        ' grid. The control now active is passed along.
        Call CellUpdateFromEditor(Me.ActiveControl)
    End Sub

#End Region

#End Region

#Region "ファンクション"
    ''' <summary>
    ''' F5 commits only in the three second-stage modes: Add_2 inserts, Edit_2 updates and Delete_2
    ''' deletes. In any other mode the key does nothing.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Select Case m_Mode
            Case MyMode.Add_2 'データ追加処理
                Call SubDataInsert()
            Case MyMode.Edit_2
                Call SubDataUpdate()
            Case MyMode.Delete_2
                Call SubDataDelete()
            Case Else
                Return
        End Select

    End Sub
    Protected Overrides Sub SubF6Syori()
        ' F6 resets the screen to its initial mode.
        Call SubModeInit()
    End Sub
    Protected Overrides Sub SubF7Syori()
        ' F7 enters add mode.
        Call SubModeAdd_1()
    End Sub
    Protected Overrides Sub SubF8Syori()
        ' F8 and F9 share SubModeEdit_1 and differ only in the mode passed: Edit_1 for edit and
        ' Delete_1 for delete.
        Call SubModeEdit_1(MyMode.Edit_1)
    End Sub
    Protected Overrides Sub SubF9Syori()
        Call SubModeEdit_1(MyMode.Delete_1)
    End Sub
    Protected Overrides Sub SubF10Syori()
        Const THIS_METHOD_NAME As String = "SubF10Syori"

        Dim ErrMessage As String = ""
        Dim CopyDataSetFrm As FRM_D45_004 = Nothing

        Try
            ' The shared g_CopySetting is filled with the current contract's number, customer
            ' names and tax flag, the sale type of m_Target and the newly chosen customer, all
            ' before the copy dialog is created.
            With g_CopySetting
                .Old_DATA_NO = m_KykOld.DATA_NO
                .Old_TOKSK_CD = m_KykOld.TOKSK_CD
                .Old_TOKSK_NM1 = m_KykOld.TOKSK_NM1
                .Old_TOKSK_NM2 = m_KykOld.TOKSK_NM2
                .Old_TAX_PROC_FL = m_KykOld.TAX_PROC_FL
                .KYK_URI_TYPE_FL = m_Target.KYK_URI_TYPE_FL
                .New_TOKSK_CD = m_Toksk.CD.Trim
                .New_TAX_PROC_FL = m_Toksk.TAX_PROC_FL
            End With
            CopyDataSetFrm = New FRM_D45_004(m_clsToksk)
            CopyDataSetFrm.ShowDialog(Me)

            ' Any result other than OK leaves without copying. The Finally block still disposes
            ' the dialog, because the variable is still set.
            If CopyDataSetFrm.DialogResult <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            ' The dialog is disposed and cleared before the copy-add runs, so the Finally block
            ' does not dispose it a second time.
            CopyDataSetFrm.Dispose()
            CopyDataSetFrm = Nothing

            Call SubModeCopyAdd_2()

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ErrMessage = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name

        Finally
            ' Dispose errors are swallowed here so that a real error message from the Try still
            ' reaches the MessageBox below.
            If CopyDataSetFrm IsNot Nothing Then
                Try
                    CopyDataSetFrm.Dispose()
                    CopyDataSetFrm = Nothing
                Catch ex As Exception
                End Try
            End If

            If ErrMessage <> "" Then
                MessageBox.Show(ErrMessage, _
                                C_GAMEN_NAME, _
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    ''' <summary>
    ''' F11 has no action on this screen.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
    End Sub
#End Region

#Region "コントロールの設定用メソッド"
    '==============================================================================
    ' ＜ 機能 ＞   非Spread上のコントロールアイテム属性設定サブルーチン
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub SetNrmCtlProperty()

        ' Sets the format, IME mode and length of the controls outside the grid. Every date editor
        ' here is bounded to 1901/01/01 through 2999/12/31.
        With Me.txtMitNo 'フォーマット
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
        End With
        Me.txtMitNo.MaxLength = 9               '見積№

        With Me.txtTokskCd                      '得意先コード
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        Me.txtTokskNm1.MaxLength = 100          '得意先名１
        Me.txtTokskNm2.MaxLength = 100          '得意先名２

        With Me.txtDenYmd                       '見積日付
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        With Me.txtKykYmd                       '契約日付
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        With Me.txtKikanYmFrom                  '契約期間
            ' orgSetYmFormat is applied to both ends of the contract period before the shared date
            ' bounds are set.
            .orgSetYmFormat()                               'フォーマットセット
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        With Me.txtKikanYmTo
            .orgSetYmFormat()                               'フォーマットセット
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        '計上月
        With txtKaisu
            ' Bounded to 0 through 99999, with 4 input digits, no decimals and comma grouping for
            ' display.
            .orgMinValue = 0
            .orgMaxValue = 99999
            .SetInputFields(4, 0, "")
            .SetDisplayFields(0, ",")

        End With

        '締日
        With Me.txtSimeYmd
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        '品コード
        With Me.txtHinCd
            .Format = FK01.gusrEditerCharSet_MstCd.Format   'フォーマット
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        '品名
        Me.txtHinNm1.MaxLength = 40

        '規格
        Me.txtKikaku.MaxLength = 20
        '数量
        With Me.txtSur
            ' The quantity editor uses the same decimal count, FK01.gKetaSUR_SYOSU_DISP, for input
            ' and display, as does the grid's C_STYLENAME_SUR style. This keeps the editor and the
            ' grid showing quantities alike.
            .orgMinValue = -9999999
            .orgMaxValue = 9999999
            .SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
            .SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
        End With

        '単価
        Call Me.SetPropaty_Tanka(Me.txtTanka)
        '原単価
        Call Me.SetPropaty_Tanka(Me.txtGentanka)

        '金額
        Call Me.SetPropaty_Kin(Me.txtKin)
        '原価外税（粗利）
        Call Me.SetPropaty_Kin(Me.txtGenZeioff)
        '税抜売上
        Call Me.SetPropaty_Kin(Me.txtZeioff)
        '消費税
        Call Me.SetPropaty_Kin(Me.txtZei)
        '粗利額
        Call Me.SetPropaty_Kin(Me.txtArari)

        '得意先担当者コード
        Me.txtTanCd.MaxLength = 4
        Me.txtGotantou.MaxLength = 100           '御担当者

        With Me.txtNounyuCd                     '納入先コード
            .Format = FK01.gusrEditerCharSet_MstCd.Format
            .ImeMode = FK01.gusrEditerCharSet_MstCd.ImeMode
            .MaxLength = 14
        End With

        Me.txtNounyuNm1.MaxLength = 100          '納入先名称１
        Me.txtNounyuNm2.MaxLength = 100          '納入先名称２

        Me.txtPostNo.MaxLength = 8              '郵便番号
        Me.txtAdr1.MaxLength = 100              '住所１
        Me.txtAdr2.MaxLength = 100              '住所２

        Me.txtTelNo.MaxLength = 20              '電話番号
        Me.txtFaxNo.MaxLength = 20              'FAX番号

        '部署コード
        Me.txtBusyoCd.MaxLength = 7
        Me.txtBusyoNm.MaxLength = 60

        '地区コード
        Me.txtTikuCd.MaxLength = 4

        '納入先－住所
        Me.txtTokskTno.MaxLength = 60

        '件名
        Me.txtKenmei.MaxLength = 40
        '摘要
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm2.MaxLength = 20

        '作業管理（エディタ部）
        With txtEditorYmd
            .orgMinValue = "1901/01/01"                     '最小値
            .orgMaxValue = "2999/12/31"                     '最大値
        End With

        ' Both key-area and header-area groups get the same child AllowDrop setup, and this is
        ' done last, after every control's own properties.
        Call InitChildCtrlAllowDrop(grpKey)
        Call InitChildCtrlAllowDrop(grpHd)

    End Sub

    '==============================================================================================
    ' ＜ 機能 ＞   金額プロパティを設定する
    ' ＜ 戻り値 ＞
    '==============================================================================================
    Private Sub SetPropaty_Kin(ByRef PI_CtrlKin As Ctl_GcColorNum)
        ' Sets both the org and the plain minimum and maximum to ±99999999999, which is 11 nines
        ' and matches the 11 input digits. The D suffix makes these Decimal literals, since the
        ' value does not fit in Integer. The same range is used by the grid's C_STYLENAME_KIN and
        ' C_STYLENAME_GENKA styles.
        With PI_CtrlKin
            .orgMinValue = -99999999999D '最小値
            .orgMaxValue = 99999999999D  '最大値
            .MinValue = -99999999999D    '最小値
            .MaxValue = 99999999999D     '最大値
            .SetInputFields(11, 0, "")
            .SetDisplayFields(0, ",")
        End With
    End Sub
    Private Sub SetPropaty_Tanka(ByRef PI_CtrlTanka As Ctl_GcColorNum)

        '単価（ｴﾃﾞｨﾀｰ用）//////////////
        With PI_CtrlTanka
            ' The price range is ±999999999, 9 nines, matching the 9 input digits. The decimals
            ' come from FK01.gKetaTANKA_SYOSU_DISP, the same count used by the grid's
            ' C_STYLENAME_TANKA and C_STYLENAME_GEN_TANKA styles.
            .orgMinValue = -999999999                       '最小値
            .orgMaxValue = 999999999                        '最大値
            .MinValue = -999999999                          '最小値
            .MaxValue = 999999999                           '最大値
            .SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")          '全体桁数、小数部桁数
            .SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
        End With

    End Sub

    '==============================================================================
    ' ＜ 機能 ＞   固定コンボボックスのリスト設定
    '
    ' ＜ 戻り値 ＞ 0:正常終了、0以外:異常終了
    '==============================================================================
    Private Function SetStaticCombo(ByRef PO_ErrMsg As String) As Integer
        Const THIS_METHOD_NAME As String = "SetStaticCombo"

        ' The result starts at -255 and becomes 0 only after every item has been added. Any
        ' exception leaves -255, with the message and location in PO_ErrMsg.
        Dim intRet As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            '税処理区分
            With Me.cboTaxProcFl
                ' Items are cleared first, so calling this again does not duplicate them. The
                ' order of the four AddList calls fixes indexes 0 to 3, which
                ' SetSelectedIndex_CboTaxProcFl relies on.
                .Items.Clear()
                .AddList("請求時外税", FKDef.genmTaxProcFl.SeiqSoto)
                .AddList("伝票毎外税", FKDef.genmTaxProcFl.DenSoto)
                .AddList("伝票毎内税", FKDef.genmTaxProcFl.DenUti)
                .AddList("税計算なし", FKDef.genmTaxProcFl.Nasi)
            End With

            intRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        End Try

        Return intRet

    End Function

    '==============================================================================
    ' ＜ 機能 ＞   税処理区分コンボボックスの選択設定
    '
    ' ＜ 戻り値 ＞ なし
    '==============================================================================
    Private Sub SetSelectedIndex_CboTaxProcFl(PI_TaxProcFl As FKDef.genmTaxProcFl)
        ' The index follows the item order in SetStaticCombo. Any value other than the first
        ' three, Nasi included, selects index 3.
        Select Case PI_TaxProcFl
            Case FKDef.genmTaxProcFl.SeiqSoto
                Me.cboTaxProcFl.SelectedIndex = 0
            Case FKDef.genmTaxProcFl.DenSoto
                Me.cboTaxProcFl.SelectedIndex = 1
            Case FKDef.genmTaxProcFl.DenUti
                Me.cboTaxProcFl.SelectedIndex = 2
            Case Else
                Me.cboTaxProcFl.SelectedIndex = 3
        End Select
        ' The flag value itself is stored in m_Target, not the index, so a value that fell into
        ' Case Else is kept exactly as it was passed.
        m_Target.TAX_PROC_FL = PI_TaxProcFl
    End Sub

#End Region

#Region "Spreadコントロールの設定用メソッド"
    '==============================================================================
    ' ＜ 機能 ＞   Spread用名前付きスタイル生成メソッド
    '
    ' ＜ 戻り値 ＞ 0:正常終了、0以外:異常終了
    '==============================================================================
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) _
            As Integer
        Const THIS_METHOD_NAME As String = "SpdMakeNamedStyle"

        ' Each AddNamedStyle helper returns 0 on success. A non-zero result exits the Try before
        ' intRet is set to 0, so the caller gets -255 along with whatever text PO_ErrMsg holds at
        ' that point.
        Dim intRet As Integer = -255

        Try
            'エラーメッセージクリア
            PO_ErrMsg = ""

            ' チェックボックス
            If SpdComm.AddNamedStyle_CheckBox(Me.spd1, C_STYLENAME_CHK, PO_ErrMsg, False, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' テキストボックス
            '   左寄せ
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '   中央寄せ
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try
            '   右寄せ
            If SpdComm.AddNamedStyle_Text(Me.spd1, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' 年月日
            If SpdComm.AddNamedStyle_DateTime(Me.spd1, C_STYLENAME_YMD, PO_ErrMsg, DateTimeFormat.LongDate, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then Exit Try

            ' 金額
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_KIN, 0, _
                    -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            ' 整数
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER, 0, _
                    -999999999, 999999999, False, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            ' This style differs from C_STYLENAME_INTEGER only in the seventh argument, which is
            ' False here, and in LeadingZero.No. The range and alignment are the same.
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_INTEGER_HIDE_ZERO, 0, _
                    -999999999, 999999999, False, PO_ErrMsg, False, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.No) <> 0 Then Exit Try

            ' 数量
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, _
                    -9999999, 9999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try
            ' 重量
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, _
                    -9999999, 9999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            ' 単価
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
                    -999999999, 999999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            '原価
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GENKA, 0, _
                    -99999999999, 99999999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            '原単価
            If SpdComm.AddNamedStyle_Currency(Me.spd1, C_STYLENAME_GEN_TANKA, FK01.gKetaTANKA_SYOSU_DISP, _
                    -999999999, 999999999, True, PO_ErrMsg, True, True, True, _
                    FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, LeadingZero.Yes) <> 0 Then Exit Try

            ' This line is reached only when every style above returned 0.
            intRet = 0

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                          sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                          sf.GetMethod.Name
        End Try

        Return intRet

    End Function

#End Region

End Class
End Namespace
