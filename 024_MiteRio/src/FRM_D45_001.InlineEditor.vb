' Provides in-cell editing for the spd1_Main grid. A single floating editor control is chosen for
' the current cell, loaded from that cell, laid over it, and written back when it is hidden or
' when the user moves to another cell. m_curEditor, m_curRow and m_curCol are shared by every
' routine here. SetEditor must run first: it picks the editor and stores the field index in its
' Tag, and CellUpdateFromEditor later reads that Tag to find the target column. A write-back
' changes the grid only when the editor reports Modified. When it does, field-specific
' recalculation runs and the update button is enabled. FncItiranKeyDown turns Enter and the arrow
' keys into write, hide and show-at-next-cell sequences.
Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001


#Region "Spread Editor制御"


    ''' <summary>
    ''' Chooses the editor for the current cell and leaves it in m_curEditor. It resets to Nothing
    ''' first, so a cell that is not editable, or whose field has no case below, ends with no
    ''' editor. The five numeric fields share the single txtEditorNum control, which is reconfigured
    ''' on every call.
    ''' </summary>
    Private Sub SetEditor()

        Const PROCNAME As String = "SetEditor"

        Dim lsErr As String = ""
        Dim liFldIdx As Integer

        Dim isEditable As Boolean

        Try

            m_curEditor = Nothing
            ' A negative row or column means there is no current cell. Exit Try still runs
            ' Finally, and with lsErr empty no message is shown.
            If m_curRow < 0 OrElse m_curCol < 0 Then Exit Try


            ' Maps the grid row and column to a field index through m_SpdInfo. The Select Case
            ' below and the Tag assignment both depend on this value.
            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, liFldIdx, 0)

            '各列のEditable状態を取得する。
            isEditable = SpdComm.GetCellState_Editable(spd1_Main, m_curRow, m_curCol)

            ' Each case assigns an editor only when the cell is editable. A read-only cell
            ' therefore leaves m_curEditor as Nothing.
            Select Case liFldIdx
                Case fldId.URI_YMD
                    '日付エディター
                    If isEditable Then
                        m_curEditor = txtEditorYmd
                    End If

                Case fldId.YOTEI_SUR
                    '数量エディター
                    '数量エディターを更新（小数桁数を再設定）
                    If isEditable Then
                        ' Because txtEditorNum is shared, every case must set the same set of
                        ' properties. If a case skipped one, such as the side-button visibility,
                        ' it would keep the value left by the previous field. The range of
                        ' ±9,999,999 agrees with the 7 passed as the first argument of
                        ' SetInputFields. Decimal places come from FK01.gKetaSUR_SYOSU_DISP.
                        txtEditorNum.orgMinValue = -9999999D
                        txtEditorNum.orgMaxValue = 9999999D
                        txtEditorNum.SetInputFields(7, FK01.gKetaSUR_SYOSU_DISP, "")
                        txtEditorNum.SetDisplayFields(FK01.gKetaSUR_SYOSU_DISP, ",")
                        txtEditorNum.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                        txtEditorNum.ReadOnly = False
                        m_curEditor = txtEditorNum
                    End If


                Case fldId.YOTEI_TANKA
                    '単価エディター
                    '単価エディターを更新（小数桁数を再設定）
                    If isEditable Then
                        ' Unit price allows nine digits, ±999,999,999, with the same decimal
                        ' setting as the display. It is the only numeric field here whose side
                        ' button is shown.
                        txtEditorNum.orgMinValue = -999999999D
                        txtEditorNum.orgMaxValue = 999999999D
                        txtEditorNum.SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                        txtEditorNum.SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                        txtEditorNum.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                        txtEditorNum.ReadOnly = False
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.YOTEI_KIN
                    '金額エディター
                    '金額エディターを更新（小数桁数を再設定）
                    If isEditable Then
                        ' Amount allows eleven digits, ±99,999,999,999, with zero decimal places
                        ' for both input and display.
                        txtEditorNum.orgMinValue = -99999999999D
                        txtEditorNum.orgMaxValue = 99999999999D
                        txtEditorNum.SetInputFields(11, 0, "")
                        txtEditorNum.SetDisplayFields(0, ",")
                        txtEditorNum.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                        txtEditorNum.ReadOnly = False
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.YOTEI_GENTANKA
                    '約単価エディター
                    If isEditable Then
                        ' Same range and decimals as unit price, but with the side button hidden.
                        txtEditorNum.orgMinValue = -999999999D
                        txtEditorNum.orgMaxValue = 999999999D
                        txtEditorNum.SetInputFields(9, FK01.gKetaTANKA_SYOSU_DISP, "")
                        txtEditorNum.SetDisplayFields(FK01.gKetaTANKA_SYOSU_DISP, ",")
                        txtEditorNum.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                        txtEditorNum.ReadOnly = False
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.YOTEI_GEN_ZEIOFF
                    '原価エディター
                    If isEditable Then
                        ' Same configuration as the amount field: eleven digits and no decimals.
                        txtEditorNum.orgMinValue = -99999999999D
                        txtEditorNum.orgMaxValue = 99999999999D
                        txtEditorNum.SetInputFields(11, 0, "")
                        txtEditorNum.SetDisplayFields(0, ",")
                        txtEditorNum.SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                        txtEditorNum.ReadOnly = False
                        m_curEditor = txtEditorNum
                    End If
                Case fldId.SOUKO_CD
                    '倉庫エディター
                    If isEditable Then
                        ' Code editor: at most 4 characters, no spaces, IME disabled, and the side
                        ' button shown and enabled. ReadOnly evaluates to False here, because this
                        ' block only runs when isEditable is True.
                        With txtEditorStr_Cd
                            .MaxLength = 4
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
                            .Format = FK01.gusrEditerCharSet_MstCd.Format
                            .ImeMode = Windows.Forms.ImeMode.Disable
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.ShowAlways
                            .ReadOnly = Not isEditable
                            .SideButtons(0).Enabled = True
                        End With

                        m_curEditor = txtEditorStr_Cd
                    End If
                ' Uses the literal field index 9 rather than a fldId member. CellUpdateFromEditor
                ' matches the same literal, so the two must be changed together.
                Case 9
                    '摘要エディター
                    If isEditable Then
                        ' Free-text editor: up to 20 characters, spaces allowed at both ends,
                        ' Hiragana IME, and no side button.
                        With txtEditorStr_Nm
                            .MaxLength = 20
                            .ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
                            .Format = ""
                            .AllowSpace = GrapeCity.Win.Editors.AllowSpace.Both
                            .ImeMode = Windows.Forms.ImeMode.Hiragana
                            .SideButtons(0).Visible = GrapeCity.Win.Editors.ButtonVisibility.NotShown
                            .ReadOnly = False
                        End With

                        m_curEditor = txtEditorStr_Nm
                    End If

            End Select

            ' Enables drop on a string editor only when its first side button is visible. In
            ' practice that means the code editor (ShowAlways) and not the name editor (NotShown).
            ' AllowDrop is never set back to False here.
            If m_curEditor Is txtEditorStr_Cd OrElse m_curEditor Is txtEditorStr_Nm Then
                If CType(m_curEditor, Ctl_GcColorText).SideButtons.Count > 0 _
                        AndAlso CType(m_curEditor, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                    CType(m_curEditor, Ctl_GcColorText).DropDown.AllowDrop = True
                End If
            End If


            If m_curEditor IsNot Nothing Then
                ' The field index travels with the editor in its Tag. CellUpdateFromEditor reads
                ' it back instead of recomputing it from m_curRow and m_curCol.
                m_curEditor.Tag = liFldIdx
            End If

        Catch ex As Exception
            ' Common error pattern: frame 0 of a StackTrace built inside the Catch is this method,
            ' so its type and name are appended to the message. The exception is shown in Finally
            ' and not rethrown.
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lsErr <> "" Then
                MessageBox.Show(lsErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' セル内容からEditorの値を設定する（カレントセル）
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub EditorUpdateFromCell()

        Const PROCNAME As String = "EditorUpdateFromCell"

        Dim lsErr As String = ""

        Try


            ' Exit Sub inside Try still runs Finally. No message appears because lsErr is still
            ' empty.
            If m_curEditor Is Nothing Then Exit Sub

            Dim liFldIdx As Integer

            SpdComm2.GetSpdFldIdx(m_SpdInfo, m_curRow, m_curCol, liFldIdx, 0)

            If TypeOf m_curEditor Is Ctl_GcColorText Then
                ' Setting Text marks the control as modified, so Modified is cleared right after.
                ' Without that reset, CellUpdateFromEditor would write the unchanged value back
                ' and trigger recalculation.
                CType(m_curEditor, Ctl_GcColorText).Text = SpdComm.GetCellValue_String(spd1_Main, m_curRow, m_curCol)

                '↑でmodifiedがtrueになっているので
                CType(m_curEditor, Ctl_GcColorText).Modified = False

            ElseIf TypeOf m_curEditor Is Ctl_GcColorNum Then
                Dim decVal As Decimal
                ' Reads the current cell as a Decimal for the numeric editor.
                decVal = SpdComm.GetCellValue_Decimal(spd1_Main, m_curRow, m_curCol)

                With CType(m_curEditor, Ctl_GcColorNum)
                    '↓ValueSign.Both を設定しているので、マイナスで表示されてしまう
                    .ValueSign = GrapeCity.Win.Editors.ValueSignControl.Both
                    ' ValueSign is set to Both before Value so that negative cell values are
                    ' accepted. Modified is then cleared, so only user edits count as a change.
                    .Value = decVal
                    '↑でmodifiedがtrueになっているので
                    .Modified = False
                End With

            ElseIf TypeOf m_curEditor Is Ctl_GcColorDate Then

                ' The date editor is filled through its Text from the cell's date value, and its
                ' Modified flag is cleared in the same way.
                CType(m_curEditor, Ctl_GcColorDate).Text = SpdComm.GetCellValue_Date(spd1_Main, m_curRow, m_curCol)

                '↑でmodifiedがtrueになっているので
                CType(m_curEditor, Ctl_GcColorDate).Modified = False
            ElseIf TypeOf m_curEditor Is Ctl_GcColorCombo Then

            End If


        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lsErr <> "" Then
                MessageBox.Show(lsErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' 表示中のEditorのサイズをカレントセルのサイズに合わせる
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ResizeEditor()

        Const PROCNAME As String = "ResizeEditor"

        Dim CellRect As System.Drawing.Rectangle = New System.Drawing.Rectangle

        If m_curEditor IsNot Nothing Then

            ' Gets the on-screen rectangle of the current cell. This routine has no Try block, so
            ' errors here reach the caller.
            CellRect = SpdComm.GetCellRectangle(spd1, spd1_Main, m_curRow, m_curCol)

            With m_curEditor
                ' Insets the editor 2 pixels on each side so the cell's grid lines stay visible.
                ' Example: a cell at (100,50) of size 80×20 gives an editor at (102,52) of size
                ' 76×16.
                .Width = CellRect.Width - 4
                .Height = CellRect.Height - 4
                .Left = CellRect.Left + 2
                .Top = CellRect.Top + 2
            End With
        End If

    End Sub

    ''' <summary>
    ''' Editorを非表示にする（カレントセルの値を更新後）
    ''' </summary>
    ''' <param name="PI_SpdFocus">Trueの場合、Editor非表示後、Spreadにフォーカスを移動します。<br></br>
    ''' （デフォルトはTrue)</param>
    ''' <remarks></remarks>
    Private Sub HideEditor(Optional PI_SpdFocus As Boolean = True)

        Const PROCNAME As String = "HideEditor"

        Dim lsErr As String = ""

        Try


            ' Without an active editor, nothing is written or hidden.
            If m_curEditor Is Nothing Then Exit Sub
            ' The value is written to the cell before the editor is hidden. m_curEditor is cleared
            ' only at the end, because CellUpdateFromEditor needs it. If an exception occurs
            ' before that point, m_curEditor keeps its editor.
            Call CellUpdateFromEditor()
            Call m_curEditor.Hide()

            If PI_SpdFocus Then
                ' Callers that move focus themselves pass False so spd1 does not take focus.
                Call spd1.Focus()
            End If
            ' Clearing the shared editor marks that no cell is being edited until SetEditor runs
            ' again.
            m_curEditor = Nothing

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lsErr <> "" Then
                MessageBox.Show(lsErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Editorの値をセルに設定する（カレントセル）
    ''' </summary>
    ''' <remarks></remarks>
    ''' <param name="PI_NewFocusCtl">
    '''          引数を省略すると EditBaseオブジェクト にフォーカスが残る
    '''          </param>
    ''' 
    Private Sub CellUpdateFromEditor(Optional ByVal PI_NewFocusCtl As Control = Nothing)

        Const PROCNAME As String = "CellUpdateFromEditor"

        Dim lsErr As String = ""
        Dim liFldIdx As Integer = -1
        Dim liDan As Integer

        Dim blChange As Boolean = False
        Dim lsVal As String = ""
        Dim decVal As Decimal = Nothing
        Dim blYoteiCalc As Boolean = False


        Try

            ' No editor means nothing to write. Exit Try skips straight to Finally.
            If m_curEditor Is Nothing Then Exit Try

            ' Switching ActiveControl to btnF12 and then back makes the editor lose focus, which
            ' raises its Leave and Validating events before its value is read below. Focus then
            ' returns to the editor, or goes to PI_NewFocusCtl when one is given.
            Me.ActiveControl = btnF12


            If PI_NewFocusCtl Is Nothing Then
                Me.ActiveControl = m_curEditor
            Else
                Me.ActiveControl = PI_NewFocusCtl
            End If


            ' liDan is the first grid row of the record block containing the current row, with
            ' DanSuu rows per record. Example: DanSuu = 2 and m_curRow = 5 give 5 − 1 = 4. Each
            ' field's .Dan offset is then added to reach its row.
            liDan = m_curRow - (m_curRow Mod m_SpdInfo.DanSuu)


            ' The Tag set by SetEditor holds the field index. A non-numeric Tag leaves -1, which
            ' is reported just below.
            If IsNumeric(m_curEditor.Tag) Then liFldIdx = CType(m_curEditor.Tag, Integer)


            ' Exit Sub still runs Finally, so lsErr is shown as a warning.
            If liFldIdx = -1 Then
                lsErr = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                Exit Sub
            End If


            ' Collects the Modified flag and the value according to the editor's type. Text and
            ' date values go into lsVal and numbers into decVal.
            Select Case True
                Case TypeOf m_curEditor Is Ctl_GcColorText
                    With CType(m_curEditor, Ctl_GcColorText)
                        blChange = .Modified
                        lsVal = .Text

                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorNum
                    With CType(m_curEditor, Ctl_GcColorNum)
                        blChange = .Modified
                        decVal = .Value

                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorDate
                    With CType(m_curEditor, Ctl_GcColorDate)
                        blChange = .Modified
                        ' A date editor with no Value leaves lsVal empty, and that empty string is
                        ' what gets written to the cell.
                        If .Value IsNot Nothing Then lsVal = Trim(.Text)
                    End With
                Case TypeOf m_curEditor Is Ctl_GcColorCombo
                    With CType(m_curEditor, Ctl_GcColorCombo)
                        blChange = .Modified
                        If .DropDownStyle = ComboBoxStyle.DropDownList Then
                            '選択中の項目番号を取得
                            Dim selIdx As Integer = .SelectedIndex
                            '選択項目のTAG値を取得
                            Dim selTag As String = CType(.SelectedItem.Tag, String)
                            '選択項目の表示テキストを取得
                            Dim selTxt As String = .SelectedItem.Text

                        Else
                            '下記プロパティはレスポンスが遅い
                            '.SelectedTag	選択中のTagプロパティ値	非共有	String
                            '.SelectedText	選択中の表示テキスト	非共有	String
                            lsVal = Trim(.Text)
                        End If
                    End With
            End Select


            ' An unmodified editor causes no write, no recalculation and no change to the update
            ' button.
            If blChange = False Then Exit Try

            Select Case liFldIdx
                Case fldId.URI_YMD
                    With m_SpdInfo.Fld(fldId.URI_YMD)
                        '日付データ
                        Call SpdComm.SetCellValue_Date(spd1_Main, liDan + .Dan, .Retu, lsVal, blYoteiCalc)
                        '最終行で日付を設定した場合は、行を追加する
                        If blYoteiCalc Then
                            ' The flag returned through the last argument of SetCellValue_Date
                            ' tells whether the cell changed. A new row is appended only when that
                            ' flag is set, the block starts at the last grid row, and adding rows
                            ' is permitted.
                            If liDan = spd1_Main.RowCount - 1 AndAlso m_GamenKyoka.RowAdd Then

                                If m_GamenKyoka.RowDel Then
                                    ' Before appending, the delete-check cell of the current block
                                    ' is unlocked and made editable, but only when row deletion is
                                    ' permitted.
                                    spd1_Main.Cells(liDan + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu).Locked = False
                                    '行削除区分を編集可にする
                                    Call SpdComm.SetCellState_Editable(spd1_Main, liDan + m_SpdInfo.Fld(fldId.DelChk).Dan, m_SpdInfo.Fld(fldId.DelChk).Retu, True)

                                End If

                                ' Appends at index RowCount, which is after the last row, and then
                                ' renumbers the rows.
                                Call SpdAddNewRow(spd1_Main.RowCount)
                                Call SpdReNumber()
                            End If
                        End If
                    End With
                Case fldId.YOTEI_SUR
                    With m_SpdInfo.Fld(fldId.YOTEI_SUR)
                        '数量
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, liDan + .Dan, .Retu, decVal, blYoteiCalc)
                        If blYoteiCalc Then
                            ' Each numeric field runs its own recalculation for the block, and
                            ' only when the cell value actually changed.
                            Call SpdInput_On_Sur_Bd(liDan)
                        End If
                    End With
                Case fldId.YOTEI_TANKA
                    With m_SpdInfo.Fld(fldId.YOTEI_TANKA)
                        '単価
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, liDan + .Dan, .Retu, decVal, blYoteiCalc)
                        If blYoteiCalc Then
                            Call SpdInput_On_Tanka(liDan)
                        End If
                    End With
                Case fldId.YOTEI_KIN
                    With m_SpdInfo.Fld(fldId.YOTEI_KIN)
                        '金額
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, liDan + .Dan, .Retu, decVal, blYoteiCalc)
                        If blYoteiCalc Then
                            Call SpdInput_On_Kin(liDan)
                        End If
                    End With
                Case fldId.YOTEI_GENTANKA
                    With m_SpdInfo.Fld(fldId.YOTEI_GENTANKA)
                        '約単価
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, liDan + .Dan, .Retu, decVal, blYoteiCalc)
                        If blYoteiCalc Then
                            Call SpdInput_On_GenTanka(liDan)
                        End If
                    End With
                Case fldId.YOTEI_GEN_ZEIOFF
                    With m_SpdInfo.Fld(fldId.YOTEI_GEN_ZEIOFF)
                        '原価
                        Call SpdComm.SetCellValue_Decimal(spd1_Main, liDan + .Dan, .Retu, decVal, blYoteiCalc)

                        If blYoteiCalc Then
                            Call SpdInput_On_Genka(liDan)
                        End If
                    End With
                Case fldId.SOUKO_CD
                    ' Looks up the typed code. The cell then receives the code left in the shared
                    ' FK02.gusrFK02_Souko result, not the raw editor text.
                    Call FK02.FK02_Search_Souko(txtEditorStr_Cd.Text.Trim(), False, FK02.FK02Siyokbn.SiyoAll, "")

                    With m_SpdInfo.Fld(fldId.SOUKO_CD)

                        Call SpdComm.SetCellValue_String(spd1_Main, liDan + .Dan, .Retu, FK02.gusrFK02_Souko.SOUKO_CD, blYoteiCalc)
                        ' When the code cell changed, the name cell is filled from the same lookup
                        ' result. False is passed as its change flag, so this second write is not
                        ' counted as a change.
                        If blYoteiCalc Then
                            With m_SpdInfo.Fld(fldId.SOUKO_RM)
                                Call SpdComm.SetCellValue_String(spd1_Main, liDan + .Dan, .Retu, FK02.gusrFK02_Souko.SOUKO_RM, False)
                            End With
                        End If
                    End With
                ' Field 9 is written as a plain string to the column described by
                ' m_SpdInfo.Fld(9).
                Case 9
                    With m_SpdInfo.Fld(liFldIdx)
                        '摘要
                        Call SpdComm.SetCellValue_String(spd1_Main, liDan + .Dan, .Retu, lsVal, blYoteiCalc)
                    End With
                ' A Tag index with no case here is reported, and the cell stays unwritten.
                Case Else
                    lsErr = "カレントセルに該当するスプレッド項目Idxがありません。(CellUpdateFromEditor関数)" & vbCrLf & "m_curEditor.Tag = " & CStr(m_curEditor.Tag)
                    Exit Sub
            End Select


            'コントロールの値に変更がある場合、データ更新・変更フラグをON
            If blYoteiCalc Then

                ' The update button is enabled only when a write actually changed a cell.
                Call ChangeKosinBtnStateToCanUse()
            End If

        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally


            If lsErr <> "" Then
                MessageBox.Show(lsErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
        End Try

    End Sub


#End Region

    ''' <summary>
    ''' Editorコントロール固有事項
    ''' </summary>
    ''' <param name="keyData"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Protected Overrides Function ProcessDialogKey(keyData As Keys) As Boolean
        ' Characters 4 to 9 of the active control's name are compared with "Editor". Example:
        ' "txtEditorNum" yields "Editor". For such a control, Tab moves focus to the next control
        ' after spd1 and returns True, so the base class does not handle the key.
        If Mid(Me.ActiveControl.Name, 4, 6) = "Editor" Then
            If keyData = Keys.Tab Then
                Call Com09.SetFocusToNextControl(Me, spd1, True, True, True)
                Return True
            Else
                Return MyBase.ProcessDialogKey(keyData)
            End If
        Else
            Return MyBase.ProcessDialogKey(keyData)
        End If
    End Function

    ''' <summary>
    ''' Handles keys pressed in an editor and returns e.Handled. True tells the caller to discard
    ''' the key.
    ''' </summary>
    Private Function FncItiranKeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) As Boolean
        '機能   : [KeyDown] イベントプロシージャ
        '引数   : e : イベントパラメータ
        '         e.KeyCode      = キーコード
        '         e.KeyData      = KeyDownでは、キーコードと同じ
        '         e.KeyValue     = KeyDownでは、キーコードと同じ
        '         e.Modifiers    = 装飾キーの状態
        '         e.Shift        = Shiftキーが押されていればTrue
        '         e.Control      = Ctrlキーが押されていればTrue
        '         e.Alt          = Altキーが押されていればTrue
        '戻り値 : True = キーを捨てる / False = キーを返却

        Const PROCNAME As String = "FncItiranKeyDown"

        Dim lsErr As String = ""
        Dim liNextDan As Integer
        Dim liNextRetu As Integer

        Try

            ' While the editor's drop-down is open, keys belong to the drop-down and are returned
            ' unhandled.
            If CtlDef.GetCustomControlIsDroppedDown(sender) = True Then
                Exit Try
            End If

            Select Case e.KeyCode
                Case Keys.Enter
                    ' Ctrl+Enter or Shift+Enter moves back to the previous input cell, and the
                    ' value is written first. If the search returns the current cell, there is no
                    ' previous cell: the key stays unhandled and the editor remains.
                    If e.Control = True OrElse e.Shift Then
                        '一覧の入力コントロールからShift+Enterで入力可能な前の項目へフォーカスを移す。
                        Call CellUpdateFromEditor()

                        Call SpdComm2.SearcBackCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If
                        e.Handled = True

                        ' Hides the editor, which writes back again, then activates the target
                        ' cell and shows the editor there. Enter passes True as the fourth
                        ' argument to ShowEditor, while the arrow keys pass False.
                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, True)

                    Else
                        '一覧の入力コントロールからEnterで入力可能な次の項目へフォーカスを移す。
                        Call CellUpdateFromEditor()
                        ' Plain Enter searches forward with NextEditableNoSkip, using the same
                        ' pattern: write, stop if no other cell is found, then hide, activate and
                        ' show.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.NextEditableNoSkip, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, True)
                    End If
                Case Keys.Up
                    '一覧の入力コントロールから↑キーで上の項目へフォーカスを移す。
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then
                        ' On the first row Up does nothing, and the key stays unhandled.
                        If m_curRow = 0 Then Exit Try

                        ' The arrow keys do not call CellUpdateFromEditor directly. The write
                        ' happens inside HideEditor, and only when a target cell is found.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Up, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, False)

                    End If

                Case Keys.Down
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '一覧の入力コントロールから↓キーで次の項目へフォーカスを移す。
                        If m_curRow = spd1_Main.RowCount - 1 Then Exit Try

                        ' Down is ignored on the last grid row. Otherwise it searches downward and
                        ' moves in the same way as Up.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Down, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, False)

                    End If
                Case Keys.Left
                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '一覧の入力コントロールから←キーで入力可能な前の項目へフォーカスを移す。
                        If m_curCol = 0 Then Exit Try

                        ' Left leaves the cell only when the editor is read-only, or its caret is
                        ' at position 0 with nothing selected. Example: with text "123" and the
                        ' caret at 2, Exit Try leaves the key unhandled and the caret moves within
                        ' the text.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                '入力可能ならカーソルが先頭文字にいちばん左のセルへフォーカス移動しない
                                If .ReadOnly OrElse (.SelectionStart = 0 And .SelectionLength = 0) Then

                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                '入力可能ならカーソルが先頭文字にいちばん左のセルへフォーカス移動しない
                                If .ReadOnly OrElse (.SelectionStart = 0 And .SelectionLength = 0) Then

                                Else
                                    Exit Try
                                End If
                            End With
                        End If


                        ' Searches leftward from the current cell. A result equal to the current
                        ' cell means there is nowhere to move.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Left, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, False)


                    End If

                Case Keys.Right

                    If e.Control = False AndAlso e.Alt = False AndAlso e.Shift = False Then

                        '一覧の入力コントロールから→キーで入力可能な次の項目へフォーカスを移す。
                        If m_curCol = m_SpdInfo.ColCnt_Dsp - 1 Then Exit Try

                        ' Right leaves the cell only when the editor is read-only, or its caret is
                        ' at the end with nothing selected. Example: with text "123", only caret
                        ' position 3 moves focus to the next cell. The last displayed column is
                        ' checked first.
                        If TypeOf sender Is GrapeCity.Win.Editors.GcTextBox Then
                            With CType(sender, GrapeCity.Win.Editors.GcTextBox)
                                '入力可能ならカーソルが最終文字のいちばん右のセルへフォーカス移動しない
                                If .ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                Else
                                    Exit Try
                                End If
                            End With
                        ElseIf TypeOf sender Is GrapeCity.Win.Editors.GcNumber Then
                            With CType(sender, GrapeCity.Win.Editors.GcNumber)
                                '入力可能ならカーソルが最終文字のいちばん右のセルへフォーカス移動しない
                                If .ReadOnly OrElse (.SelectionStart = .Text.Length And .SelectionLength = 0) Then

                                Else
                                    Exit Try
                                End If
                            End With
                        End If

                        ' Searches rightward. Like the other directions, it moves only when a
                        ' different cell is found.
                        Call SpdComm2.SearchNextCell(m_SpdInfo, spd1_Main, m_curRow, m_curCol, SpdComm2.SearchDirection.Right, liNextDan, liNextRetu)
                        If liNextDan = m_curRow AndAlso liNextRetu = m_curCol Then
                            Exit Try
                        End If

                        e.Handled = True

                        Call HideEditor()
                        spd1_Main.SetActiveCell(liNextDan, liNextRetu)
                        Call ShowEditor(liNextDan, liNextRetu, True, False)

                    End If

                ' Any other key is left unhandled for the editor to process.
                Case Else

            End Select
        Catch ex As Exception
            Dim st As New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            lsErr = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If lsErr <> "" Then
                MessageBox.Show(lsErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If

        End Try
        ' Every early exit leaves e.Handled as it arrived. Only a successful move to another cell
        ' sets it to True.
        Return e.Handled
    End Function

End Class
End Namespace
