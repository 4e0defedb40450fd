' Runs a search dialog that lists records in a Spread grid and lets the user pick one or more of
' them. The constructor stores the initial condition and calls MyInitialize, which sets up the
' grid, the combo boxes, the default dates and which buttons show. Load then restores the column
' widths and the window geometry from an ini section keyed by the form and owner names, and may
' run a first search. Closing normally hides the form and keeps its row index, so that a later
' show refreshes the last search. Disposal frees m_ds and writes the geometry back to the ini
' file.
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors
Imports MiteRio.FK01
Imports MiteRio.FK03Uri
Imports MiteRio.FK04
Imports MiteRio.Com05
Imports MiteRio.Com06
Imports MiteRio.Com09

Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    '''' <summary>検索条件（実施日From）（システムエラー発生時に代入）</summary>
    ''' <remarks></remarks>
    Private m_sSearchYmd_1_Def As String = ""

    '''' <summary>検索条件（実施日To）（システムエラー発生時に代入）</summary>
    ''' <remarks></remarks>
    Private m_sSearchYmd_2_Def As String = ""
    Private m_nGrpJoken2Height_Disp As Integer = 171
    Private m_nGrpJoken2Height_Hide As Integer = 20
    ''' <summary>
    ''' Load passes this to DispJoken2 the first time, and the F8 key and btnSyousai call DispJoken2
    ''' with its negation to toggle the panel.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = True

    ''' <summary>検索実行に使ったSQL</summary>
    Private m_sSql As String = ""

    '''' <summary>キャンセル時のSPREADの行番号（キャンセル時に代入。ウインドウを再表示する際、再設定に使う）</summary>
    Private m_nSelectRowIdx As Integer = -1

    '''' <summary>初回のロード時か（ロード時に初期設定を行う為）</summary>
    Private m_IsFirstCall As Boolean = True

    '''' <summary>選択処理バックグラウンド処理実行中か</summary>
    Private m_RefreshOnly_On_Knsk As Boolean = False

    ''' <summary>
    ''' Load sets this on the first call to "&lt;form name&gt; &lt;= &lt;owner name&gt;", so each
    ''' owner form gets its own ini section. It stays empty until then, and Disposed saves nothing
    ''' while it is empty.
    ''' </summary>
    Private m_sIniSectionNm As String = ""

    '''' <summary>キック(検索)処理のスレッドのエラーメッセージ</summary>
    Private m_sBgErrMsg As String = ""

    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <param name="PI_InitialCond"></param>
    ''' <remarks></remarks>
    Public Sub New(ByVal PI_InitialCond As gtypFK03UriInitialCond)

        ' この呼び出しはデザイナで必要です。
        InitializeComponent()

        '------------------------------------------------------------------------------
        ' ●　本処理
        '------------------------------------------------------------------------------
        Dim sMsg As String = ""

        ' MyInitialize reports failure through its return value and sMsg. Only exceptions thrown
        ' here in the constructor reach the Catch below.
        Try

            '初回実行時にキック
            m_InitialCond = PI_InitialCond

            If MyInitialize(sMsg) <> 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message gets the exception
            ' text followed by the class name and method name.
            Dim objStkFrm As System.Diagnostics.StackFrame = _
                (New System.Diagnostics.StackTrace).GetFrame(0)
            sMsg = ex.Message & vbCrLf & vbCrLf & _
                objStkFrm.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objStkFrm.GetMethod().Name

        Finally
            ' The Finally covers both a caught exception and a non-zero MyInitialize result. Any
            ' non-empty message is shown, and DialogResult is set to Abort so the caller can
            ' detect the failed setup.
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' フォームの初期化
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function MyInitialize( _
       ByRef PO_ErrMsg As String _
    ) As Integer

        '*** 関数名を入れる ***
        Const THIS_FUNCTION_NAME As String = "MyInitialize"

        ' The result starts at -255 and becomes 0 only at the end, so every Exit Function and
        ' every exception returns -255 with PO_ErrMsg set by the failing callee or by the Catch.
        MyInitialize = -255

        Try
            PO_ErrMsg = ""

            'スプレッドの初期設定
            With spd1
                '座標やセルの結合をデザイナで定義した場合に有効です。
                .TabStripPolicy = TabStripPolicy.Always
                .Dock = DockStyle.Fill
                SetFocusIndicator(spd1)
                ChangeInputmap(spd1)
            End With

            With spd1_Main
                '列幅を変更できるようにする
                .Columns(-1).Resizable = True
                '行ヘッダーのサイズ変更不可
                .RowHeader.Columns(-1).Resizable = False
                '行の高さ
                .Rows.Default.Height = 20
                '行の高さを変更できないようにする
                .Rows(-1).Resizable = False
                'ヘッダ列の高さを変更できないようにする
                .ColumnHeader.Rows(-1).Resizable = False
                ' Selection always covers whole rows. CanMultiSelect decides whether several rows
                ' can be selected or only the active row is used.
                spd1.SelectionBlockOptions = SelectionBlockOptions.Rows
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = OperationMode.MultiSelect
                Else
                    .OperationMode = OperationMode.RowMode
                End If
                '列自動生成されない
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                ' Each of the 18 columns binds to the data field named after the colIdx member
                ' with the same value. For example, column 0 binds to the field named CType(0,
                ' colIdx).ToString(), so the source table's column names must match the colIdx
                ' member names.
                .ColumnCount = 18
                For ci As Integer = 0 To 17
                    .Columns(ci).DataField = CType(ci, colIdx).ToString()
                Next
                'データソース設定
                .DataSource = Nothing
                .RowCount = 0
            End With
            ' Column 4 is hidden in every mode.
            spd1_Main.Columns(4).Visible = False

            '条件設定
            SetNrmCtlProperty()
            '画面のイベントに初期設定
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                ' The callee has already filled PO_ErrMsg, so the function just returns -255.
                Exit Function
            End If

            '------------------------------------------------------------------
            ''コンボボックスに値設定
            'リサイク事業部
            If FK04_SetCombo_Jigyou(True, PO_ErrMsg, _
                cboJigyou) < 0 Then

                Exit Function

            End If

            '品種
            If FK04_SetCombo_HinSyu(True, "5", PO_ErrMsg, _
                cboHinSyu) < 0 Then

                Exit Function

            End If

            '検索条件初期設定（システムエラー発生時に設定する値）
            '検索条件（最終更新日）
            m_sSearchYmd_1_Def = _
                Com06_ToDate(gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", DATESTR_TYPE.SLASH_YMD) _
                    .AddMonths(-3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' The From default above takes the server time's first seven characters, adds "/01" to
            ' reach the first day of that month, goes back three months and formats the result as
            ' yyyyMMdd. This needs the server string to start with a slash-separated year and
            ' month. The To default stays empty.
            m_sSearchYmd_2_Def = ""

            '検索条件に初期値設定
            InitJoken()

            '印刷・伝票処理可能状態によりボタン・リストの制御
            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            '印刷・伝票処理区分によりログ処理のリストの制御
            If m_InitialCond.Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.OutOfUse Then
                'ログデータリストを使用不にする
                Me.lblLogData_Title.Visible = False
                ' When the log setting is OutOfUse, the title, the panel and the LOG_FL_Dsp grid
                ' column are all hidden, and the panel is also disabled so it cannot take focus.
                With Me.pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(colIdx.LOG_FL_Dsp).Visible = False
            Else
                'ログデータリストを使用可にする
                Me.lblLogData_Title.Visible = True
                With Me.pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(colIdx.LOG_FL_Dsp).Visible = True
            End If

            '複数選択ができる場合全選択・全解除ボタンを表示する
            If m_InitialCond.CanMultiSelect Then
                ' The Alt+A and Alt+C shortcuts check CanMultiSelect on their own, so hiding these
                ' buttons does not rely on the buttons alone.
                Me.btnAll.Visible = True
                Me.btnNone.Visible = True
            Else
                Me.btnAll.Visible = False
                Me.btnNone.Visible = False
            End If

            '伝票処理区分に値がある場合、伝票表示ボタンを表示する
            If m_InitialCond.CanUseDenpyoHyouji Then
                Me.btnDenpyo.Visible = True
            Else
                Me.btnDenpyo.Visible = False
            End If

            '選択ボタンはデータ選択中のみ有効
            Me.btnSelect.Enabled = False

            MyInitialize = 0

        Catch ex As Exception
            Dim objStkFrm As System.Diagnostics.StackFrame = _
                (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                objStkFrm.GetMethod().ReflectedType.ToString() & vbCrLf & _
                objStkFrm.GetMethod().Name
        End Try

    End Function

    ''' <summary>
    ''' ロード時初回実行のキック処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub FRM_FK03_URI_Load(ByVal sender As Object,
                                  ByVal e As System.EventArgs) Handles MyBase.Load

        Dim sMsg As String = ""
        Dim sValue As String = ""

        If Me.m_IsFirstCall Then
            ' This reads Me.Owner.Name, so the form must be shown with an owner.
            m_sIniSectionNm = Me.Name + " <= " + Me.Owner.Name

            '列幅
            RestoreColWidth()

            '詳細パネル内のコントロールの現在の状態に合わせ
            '詳細パネル内のコントロール表示の初期設定を行う
            Dim iRtn As Integer
            ' A failure here only shows a warning, and loading goes on.
            iRtn = ShrinkJoken2Panel(sMsg)
            If iRtn <> 0 Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Warning)
            End If
            '詳細パネルの表示初期設定
            DispJoken2(m_IsDispJoken2)

            'Formの表示位置はiniに指定がある場合そこを優先
            iRtn = Com05_IniGet(gstrMyPgIniFullPath, _
               m_sIniSectionNm, "WindowState", sValue)
            ' Disposed stores WindowState as its integer value, and that value is read back here.
            ' Maximized is restored as is. Minimized is not restored; the form is placed at the
            ' top right instead. Any other value reads the four geometry keys, and each key is
            ' skipped if it is missing or not numeric.
            If iRtn = 0 AndAlso IsNumeric(sValue) Then
                Select Case CInt(sValue)
                    Case FormWindowState.Maximized
                        Me.WindowState = FormWindowState.Maximized
                    Case FormWindowState.Minimized
                        'OwnerのFormによって画面右上に表示
                        Com09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case Else
                        iRtn = Com05_IniGet(gstrMyPgIniFullPath, _
                            m_sIniSectionNm, "GamenLeft", sValue)
                        If iRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Left = CInt(sValue)
                        End If

                        iRtn = Com05_IniGet(gstrMyPgIniFullPath, _
                            m_sIniSectionNm, "GamenTop", sValue)
                        If iRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Top = CInt(sValue)
                        End If

                        iRtn = Com05_IniGet(gstrMyPgIniFullPath, _
                            m_sIniSectionNm, "GamenWidth", sValue)
                        If iRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Width = CInt(sValue)
                        End If

                        iRtn = Com05_IniGet(gstrMyPgIniFullPath, _
                            m_sIniSectionNm, "GamenHeight", sValue)
                        If iRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Height = CInt(sValue)
                        End If
                End Select

            Else
                'OwnerのFormによって画面右上に表示
                Com09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            '初回で、初期検索処理が「あり」の場合、検索実行
            If gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari Then
                ' The first search runs only when the global initial-search setting is Ari.
                SearchData(False)
            End If

        Else
            ' Later Loads follow a Hide from FormClosing. When an earlier search left SQL and data
            ' behind, that search is refreshed.
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                'スプレッドソース再設定（マルチセレクトの設定は以下の設定を行うとバグで消えるため）
                SearchData(True)
            ElseIf gunyDENPYO_KENSAKU_INIT_ON = genmKyokaKbn.Ari Then
                SearchData(False)
            End If
        End If

        ' This is cleared after either branch, so later shows never repeat the ini restore or set
        ' m_sIniSectionNm again.
        Me.m_IsFirstCall = False

    End Sub

    ''' <summary>
    ''' Whatever disables the form gets the wait cursor and the progress animation at the same time,
    ''' and enabling the form again stops both.
    ''' </summary>
    Private Sub FRM_FK03_URI_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        With Me
            If .Enabled Then
                .Cursor = Cursors.Default
                .Ani_ProgressRev1.EndDsp()
            Else
                .Cursor = Cursors.WaitCursor
                .Ani_ProgressRev1.StartDsp()
            End If
        End With
    End Sub

    Private Sub FRM_FK03_URI_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles MyBase.KeyDown

        Select Case e.KeyCode
            ' In a single-line If, every statement after Then joined by colons is conditional.
            ' Each shortcut checks that its button is enabled, moves focus to that button, then
            ' runs the same routine as the button's click.
            Case Keys.F1 : If btnSearch.Enabled Then e.Handled = True : btnSearch.Focus() : SearchData(False)
            Case Keys.F8 : If btnSyousai.Enabled Then e.Handled = True : btnSyousai.Focus() : DispJoken2(Not m_IsDispJoken2)
            ' F10 also needs CanUseDenpyoHyouji, because the button is hidden rather than disabled
            ' when that flag is off.
            Case Keys.F10 : If btnDenpyo.Enabled And m_InitialCond.CanUseDenpyoHyouji Then e.Handled = True : btnDenpyo.Focus() : DenpyoHyouji()

            Case Keys.A
                If e.Alt And m_InitialCond.CanMultiSelect And btnAll.Enabled Then e.Handled = True : btnAll.Focus() : SelectRowsAllOrNone(True)
            Case Keys.C
                If e.Alt And m_InitialCond.CanMultiSelect And btnNone.Enabled Then e.Handled = True : btnNone.Focus() : SelectRowsAllOrNone(False)

            Case Keys.F5 : If btnSelect.Enabled Then e.Handled = True : btnSelect.Focus() : SelectData()
            Case Keys.Escape : If btnCancel.Enabled Then e.Handled = True : btnCancel.Focus() : Me.Close()
        End Select
    End Sub

    Private Sub FRM_FK03_URI_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' Closes started by shutdown, the MDI parent, Task Manager or the owner form fall
            ' through and close for real.
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
            Case Else
                ' Unless LetFormClose is set, closing is cancelled and the form is hidden, so the
                ' instance and its data survive for the next show. m_nSelectRowIdx keeps the row
                ' to restore: the first selection block's row in multi-select mode, otherwise the
                ' active row, or -1 when there is none.
                If Not FK03Uri.m_SansyoInfo.LetFormClose Then
                    'ウィンドウを閉じようとしている時の選択行位置の記録
                    With Me.spd1_Main
                        If m_InitialCond.CanMultiSelect Then
                            '複数選択可能な場合、アクティブ行が関係無いので、主キー値設定用変数に選択行の複数行取得
                            If .SelectionCount > 0 Then
                                m_nSelectRowIdx = .GetSelection(0).Row
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        Else
                            If .ActiveRowIndex >= 0 Then
                                m_nSelectRowIdx = .ActiveRowIndex
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        End If
                    End With
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    Private Sub FRM_FK03_URI_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        ' Exceptions are swallowed so that disposal never throws.
        Try
            'フォームクローズ時に参照画面データテーブルに保持している一覧データをクリア
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            'フォーム終了時Iniへの「色々」記録
            If Me.m_sIniSectionNm <> "" Then
                ' Saving happens only after Load has set the section name. The geometry saved
                ' while maximized is still written, but Load reads it back only for the normal
                ' state.
                SaveColWidth()
                Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.m_sIniSectionNm, "WindowState", CStr(CInt(Me.WindowState)))
                Com05_IniSet(gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05_IniSet(gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05_IniSet(gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05_IniSet(gstrMyPgIniFullPath, Me.m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception

        End Try
    End Sub

    ''' <summary>
    ''' NumericUpDown,DateTimePickerコントロールフォーカス取得時の全選択処理
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) _
                Handles txtLastChgYmd_Fr.GotFocus, txtDenYmd_To.GotFocus, txtDenYmd_Fr.GotFocus

        ' The type name is compared as a string. When the date box has a value, the two characters
        ' starting at index 4 are selected on focus.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim dte As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If Not IsNothing(dte.Value) Then
                dte.SelectionStart = 4
                dte.SelectionLength = 2
            End If
        End If

    End Sub

#Region "編集不可コンボボックスの空ラベル選択制御追加"
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) _
                Handles cboJigyou.KeyDown, cboHinSyu.KeyDown
        ' Keys are ignored while the drop-down list is open, so the list keeps its own navigation.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub
        Dim ctl As Ctl_GcColorCombo

        'DeleteキーかBackspaceキーの場合、選択インデックスを0にする
        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                ' The key is marked handled before the Enabled and ReadOnly check, so Delete and
                ' Backspace are swallowed even when the combo cannot change.
                e.Handled = True
                ctl = CType(sender, Ctl_GcColorCombo)
                If Not ctl.Enabled OrElse ctl.ReadOnly Then Exit Sub
                If ctl.SelectedIndex <> 0 Then
                    ' Index 0 is the blank first entry. Modified is set only when the index
                    ' actually changes.
                    ctl.SelectedIndex = 0
                    ctl.Modified = True
                End If
        End Select
    End Sub
#End Region

    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        If e.KeyCode = Keys.Return Then
            e.Handled = True
            ' Shift+Enter moves back to the previous tab stop, searching nested controls and
            ' wrapping around. Plain Enter jumps to the search button.
            If e.Shift Then
                Me.SelectNextControl(CType(sender, Control), False, True, True, True)
            Else
                btnSearch.Focus()
            End If
        End If
    End Sub

#Region "キー上下での全選択"
    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As CellClickEventArgs) Handles spd1.CellDoubleClick
        ' btnSelect is enabled only while data is selected, so a double-click on an empty grid
        ' does nothing.
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    ''' <summary>
    ''' 最小幅の制御
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        With Me.spd1_Main
            For Each extChg As ColumnWidthChangeExtents In e.ColumnList
                For iCol As Integer = extChg.FirstColumn To extChg.LastColumn
                    With .Columns(iCol)
                        ' Only visible columns are held at a minimum width of 5. Hidden columns
                        ' keep whatever width they have.
                        If .Visible AndAlso .Width < 5 Then
                            .Width = 5
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        If e.KeyCode = Keys.Return Then
            ' Enter is consumed only when a selection can be made. Otherwise the grid handles it
            ' normally.
            If btnSelect.Enabled Then
                e.Handled = True
                SelectData()
            End If
        End If
    End Sub
#End Region

    Private Sub btnDenpyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' Close passes through FormClosing, so it usually hides the form rather than disposing it.
        Me.Close()
    End Sub

End Class
