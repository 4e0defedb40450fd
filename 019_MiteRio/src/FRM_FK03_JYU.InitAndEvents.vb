' Sets up a record-selection form: a FarPoint grid whose columns bind to DataSet fields named
' after colIdx members, plus search-condition controls configured from the initial-condition
' structure passed to the constructor. The constructor stores that structure before MyInitialize
' reads it; Load then restores column widths and window geometry from an INI section named after
' the form and its owner, and may run a search at once. Function keys mirror the buttons and act
' only when the matching button is enabled. A user close is normally turned into Hide, so the form
' keeps its last SQL and DataSet, and a later Load can redisplay results without querying again.
' Disposed frees the DataSet and writes the geometry back to the INI section.
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread

Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    ' 初期条件


    ' 検索された際の、おおもとのデータテーブル

    ' おおもとのデータテーブルのデータ取得に用いたSELECT SQL
    Private m_sSql As String = ""

    ' データ選択前にスプレッドのカレントいち
    Private m_nSelectRowIdx As Integer = -1

    ' 画面起動から初回のコールかどうか
    Private m_IsFirstCall As Boolean = True
    ' 起動されたコールが更新のみを行うかどうか
    Private m_RefreshOnly_On_Knsk As Boolean = False
    ''' <summary>
    ''' Default search start as a yyyyMMdd string: day 1 of the server's current month, moved back
    ''' three months by MyInitialize. AddMonths handles the year change, so server month 2 gives
    ''' month 11 of the previous year. The default end (below) is empty, meaning no upper bound.
    ''' </summary>
    Private m_sSearchYmd_1_Def As String = ""
    Private m_sSearchYmd_2_Def As String = ""


    '  グループボックス詳細高さ
    Private m_nGrpJoken2Height_Disp As Integer = 190
    '  グループボックス最小高さ
    Private m_nGrpJoken2Height_Hide As Integer = 20
    ''' <summary>
    ''' Starts True. F8 and btnSyousai flip it through DispJoken2, and the first Load applies it
    ''' after ShrinkJoken2Panel.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = True        '詳細検索指定表示中かどうかのフラグ

    ''' <summary>
    ''' Stays empty until the first Load sets it to "&lt;form name&gt; &lt;= &lt;owner name&gt;", so
    ''' each calling form keeps separate geometry. Disposed writes the INI only when this is
    ''' non-empty, so a form that never loaded saves nothing.
    ''' </summary>
    Private m_sIniSectionNm As String = ""
    Private m_sBgErrMsg As String = ""

    ''' <summary>
    ''' Both failure paths, a non-zero MyInitialize result and an exception, end in the Finally
    ''' block. There the message is shown and DialogResult is set to Abort so the caller can tell
    ''' that setup failed.
    ''' </summary>
    Sub New(ByVal PI_InitialCond As FK03Jyu.gtypFK03JyuInitialCond)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""

        Try
            ' Must be assigned before MyInitialize, which reads CanMultiSelect, Default_LogData,
            ' Default_JyuState and CanUseDenpyoHyouji from it.
            m_InitialCond = PI_InitialCond

            If MyInitialize(sErrMsg) <> 0 Then
                Exit Sub
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the running method, so the message names this class
            ' and its constructor.
            Dim stack As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbNewLine & vbNewLine & stack.GetMethod().ReflectedType.ToString & vbNewLine & stack.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the setup steps in a fixed order: grid, control formats, shortcuts, combos, default
    ''' dates, InitJoken, then visibility rules. Every step that reports an error returns at once
    ''' and leaves its text in PO_ErrMsg.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        ' The result starts as -255, so every early Exit Function reports failure along with
        ' the message in PO_ErrMsg.
        MyInitialize = -255


        Dim stack As StackFrame

        Try

            PO_ErrMsg = ""

            '******************************************************************
            '   画面表示初期化
            '******************************************************************
            '-----------------------------------------
            ' 各スプレッドの初期化　ここから
            '-----------------------------------------
            ' タブ常時表示
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            ' Fills the spread to its container, so resizing the form resizes the grid.
            spd1.Dock = DockStyle.Fill

            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                ' In FarPoint, index -1 addresses every column or row. Data columns can be
                ' resized; row headers, rows and header rows cannot.
                .Columns(-1).Resizable = True

                .RowHeader.Columns(-1).Resizable = False

                ' デフォルトの高さ
                .Rows.Default.Height = 20

                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' 選択を行単位で見せる。
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows

                ' シングルセレクトなのか、マルチプルセレクトなのか
                If m_InitialCond.CanMultiSelect Then
                    ' MultiSelect lets several rows be chosen. The select-all/none buttons and the
                    ' Alt+A/Alt+C keys exist only for this mode.
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    ' RowMode selects one whole row at a time.
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If

                ' Automatic column generation, cell typing and sizing are off, so binding a
                ' DataSource keeps exactly the colIdx columns and their set widths and types.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                ' One column per colIdx member below ColCnt. Each column binds by the member's name,
                ' so the DataSet column names must match the enum names.
                .ColumnCount = colIdx.ColCnt
                For ii As Integer = 0 To colIdx.ColCnt - 1
                    .Columns(ii).DataField = CType(ii, colIdx).ToString
                Next

                ' The grid starts with no rows; rows appear only after a search binds data.
                .DataSource = Nothing
                .RowCount = 0

            End With

            ' コントロールの書式設定
            SetNrmCtlProperty()

            ' ショートカットキー設定
            ' ショートカットキー用Shortcut オブジェクトの初期化
            If SetShortcutsAll(PO_ErrMsg) <> 0 Then
                ' Exits with the result still -255; PO_ErrMsg already holds the callee's message.
                ' The later Exit Function lines work the same way.
                Exit Function
            End If

            ' 事業区分コンボボックス初期設定
            If FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, Me.cboJigyou) < 0 Then
                Exit Function
            End If

            ' 品種コンボボックス初期設定
            If FK04.FK04_SetCombo_HinSyu(True, "4", PO_ErrMsg, Me.cboHinSyu) < 0 Then
                Exit Function
            End If

            ' 検索期間デフォルト値の設定
            '   始まり日： サーバー時間の月初め日から３ヵ月前を自動設定
            m_sSearchYmd_1_Def = Format(CDate(gcnnMain.GetSvrTime(False)), "yyyy/MM") & "/01"
            ' 通常の検索期間デフォルトは３ヶ月分とする
            m_sSearchYmd_1_Def = Com06_ToDate(gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            '   終わり日： なし
            m_sSearchYmd_2_Def = ""


            ' 検索条件を初期化
            InitJoken()

            '　使いそうもない検索条件を使用不能にする。
            If DispSetting_By_DenpyoKinou(PO_ErrMsg) <> 0 Then
                Exit Function
            End If

            '   ログデータを含むか
            If m_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.OutOfUse Then
                ' With log data out of use, the log-data filter panel is both hidden and disabled.
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False
                End With

                ' 受注一覧にも、ログデータ有り無しを表す列がない
                spd1_Main.Columns(0).Visible = False
            Else
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True
                End With

                ' 受注一覧にも、ログデータ有り無しを表す列がある
                spd1_Main.Columns(0).Visible = True
            End If

            '   契約の受注状態のことはいじれない様にする。
            If (m_InitialCond.Default_JyuState And 128) = 128 Then
                ' When bit 128 of Default_JyuState is set, the order-state controls are disabled
                ' so the caller's preset cannot be changed.
                ChangeEnabled_JyuState(False)
            End If

            ' 複数選択の抽出結果行可能
            If m_InitialCond.CanMultiSelect Then
                ' Visibility follows the selection mode chosen for the grid above.
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            '   伝票表示を押せるか
            If m_InitialCond.CanUseDenpyoHyouji Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False

            End If

            '------------------------------------------------
            '　選択ボタンは使えなくてもいい
            '------------------------------------------------
            btnSelect.Enabled = False

            ' 0 is returned only when every setup step above succeeded.
            MyInitialize = 0

        Catch ex As Exception
            ' A caught exception also leaves the result at -255 and reports the message together
            ' with this method's name.
            stack = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & stack.GetMethod().ReflectedType.ToString & vbNewLine & stack.GetMethod().Name

        End Try

    End Function


    ''' <summary>
    ''' The first Load restores layout and geometry. A later Load reuses m_sSql and m_ds when both
    ''' exist (SearchData(True)); otherwise it searches only when the global setting asks for it.
    ''' </summary>
    Private Sub FRM_FK03_JYU_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Load

        If m_IsFirstCall Then
            '------------------------------------
            ' フォームのサイズ設定復元
            '------------------------------------
            Dim sErrMsg As String = ""
            Dim sVal As String = ""
            Dim nRet As Integer

            ' Me.Owner is dereferenced here, so the form is expected to be shown with an owner.
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name


            ' 列の幅を復元
            RestoreColWidth()

            ' １回目呼び出し発生
            nRet = ShrinkJoken2Panel(sErrMsg)
            ' A panel error is reported, but loading goes on.
            If nRet <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '   詳細検索条件の高さも復元
            DispJoken2(m_IsDispJoken2)

            '   WindowState
            nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sVal)
            ' The saved value is the integer of FormWindowState. Maximized is reapplied. A saved
            ' Minimized is not restored; the form is placed at the top right instead. Any other
            ' number restores left, top, width and height, each only if its own key reads as
            ' numeric.
            If nRet = 0 AndAlso IsNumeric(sVal) Then
                Select Case CInt(sVal)
                    Case FormWindowState.Maximized
                        Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                    Case FormWindowState.Minimized
                        COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
                    Case Else
                        '   画面左上座標復元(NORMAL)
                        nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Left = CInt(sVal)
                        End If

                        nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Top = CInt(sVal)
                        End If
                        '   画面サイズ復元(NORMAL)
                        nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Width = CInt(sVal)
                        End If

                        nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sVal)
                        If nRet = 0 AndAlso IsNumeric(sVal) Then
                            Me.Height = CInt(sVal)
                        End If
                End Select
            Else
                ' A missing or non-numeric WindowState, for example on the first run, falls back
                ' to the top-right placement.
                COM09_LocateForm(Me, Com09_PosH.Right, Com09_PosV.Top)
            End If

            '------------------------------------
            ' 特殊処理
            '------------------------------------
            If gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                ' 検索する
                SearchData(False)
            End If

        Else
            ' A previous search left both the SQL and its DataSet, so only the display logic runs
            ' again.
            If m_sSql <> "" AndAlso m_ds IsNot Nothing Then
                ' 前回検索とは未検索の条件を確認済みなので、
                ' ここでは、SELECT文を発行せず、結果表示ロジックのみを実行する
                SearchData(True)
            Else
                If gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                    ' 検索する
                    SearchData(False)
                End If
            End If
        End If

        ' Set after every branch, so only the first Load counts as the first call.
        m_IsFirstCall = False

    End Sub

    ''' <summary>
    ''' Code that disables the form gets the wait cursor and progress animation automatically;
    ''' re-enabling the form stops both.
    ''' </summary>
    Private Sub FRM_FK03_JYU_EnabledChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.EnabledChanged
        With Me
            If .Enabled = True Then
                .Cursor = System.Windows.Forms.Cursors.Default
                .Ani_ProgressRev1.EndDsp()

            Else
                .Cursor = System.Windows.Forms.Cursors.WaitCursor
                .Ani_ProgressRev1.StartDsp()
            End If
        End With
    End Sub

    ''' <summary>
    ''' Each key first checks that its button is enabled, so a disabled button also disables its
    ''' shortcut. It then moves focus to that button and runs the same routine as the click.
    ''' </summary>
    Private Sub FRM_FK03_JYU_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled = True Then
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData(False)
                End If
            Case Keys.F8
                If btnSyousai.Enabled = True Then
                    e.Handled = True
                    btnSyousai.Focus()

                    Me.DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F10
                ' F10 also checks CanUseDenpyoHyouji, even though the button is already hidden
                ' when that flag is off.
                If btnDenpyo.Enabled = True AndAlso m_InitialCond.CanUseDenpyoHyouji Then
                    e.Handled = True
                    btnDenpyo.Focus()

                    Call DenpyoHyouji()
                End If
            ' Alt+A selects all rows and Alt+C selects none, in multi-select mode only.
            Case Keys.A
                If e.Alt = True Then
                    If btnAll.Enabled = True AndAlso m_InitialCond.CanMultiSelect Then
                        e.Handled = True
                        btnAll.Focus()

                        SelectRowsAllOrNone(True)
                    End If
                End If
            Case Keys.C
                If e.Alt = True Then
                    If btnNone.Enabled = True AndAlso m_InitialCond.CanMultiSelect Then
                        e.Handled = True
                        btnNone.Focus()

                        SelectRowsAllOrNone(False)
                    End If
                End If
            Case Keys.F5
                If btnSelect.Enabled = True Then
                    e.Handled = True
                    btnSelect.Focus()

                    SelectData()
                End If
            ' Close goes through FormClosing, which normally hides the form instead of closing it.
            Case Keys.Escape
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    btnCancel.Focus()

                    Me.Close()
                End If
        End Select
    End Sub

    ''' <summary>
    ''' Closes driven by Windows shutdown, an MDI parent, Task Manager or the owner go ahead. Any
    ''' other close is cancelled and the form is hidden, unless LetFormClose is set.
    ''' </summary>
    Private Sub FRM_FK03_JYU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Select Case e.CloseReason
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, _
                 CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
            Case Else
                If FK03Jyu.m_SansyoInfo.LetFormClose = False Then
                    With spd1_Main
                        If m_InitialCond.CanMultiSelect Then
                            If .SelectionCount > 0 Then
                                ' Multi-select keeps the row of the first selection range, and
                                ' single-select keeps the active row. Either falls back to -1 when
                                ' nothing is chosen.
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

    ''' <summary>
    ''' Any exception raised while saving is caught and ignored, so disposal always completes. The
    ''' position and size are written whatever the WindowState is, so a maximized form saves its
    ''' maximized bounds.
    ''' </summary>
    Private Sub FRM_FK03_JYU_Disposed(ByVal sender As Object, ByVal e As System.EventArgs) Handles Me.Disposed
        Try
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Geometry is saved only if Load built the section name.
            If m_sIniSectionNm <> "" Then
                ' 列の幅を保存
                SaveColWidth()

                '   WindowState
                Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))

                '   画面左上座標保存(normalである前提で保存)
                Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))

                '   画面サイズ保存(normalである前提で保存)
                Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception

        End Try
    End Sub

    Private Sub NrmCtl_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtNoukiYmd_Fr.GotFocus, txtJyuYmd_Fr.GotFocus, txtNoukiYmd_To.GotFocus, txtJyuYmd_To.GotFocus, txtLastChgYmd_Fr.GotFocus


        ' The handler is shared by several date fields, so it checks the type before casting. An
        ' empty value leaves the caret as it is; otherwise two characters starting at position 4
        ' are selected.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If IsNothing(.Value) Then
                Else
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Delete and Backspace reset the combo to item 0. Modified is set only when the index actually
    ''' changes. The key is marked handled even when the combo is read-only or disabled.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboHinSyu.KeyDown, cboJigyou.KeyDown
        ' ドロップダウン表示中は何もしない
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            ' While the list is dropped down, the keys are left to the list.
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    If .Enabled AndAlso .ReadOnly = False Then
                        If .SelectedIndex <> 0 Then
                            .SelectedIndex = 0
                            .Modified = True
                        End If
                    End If
                End With

        End Select

    End Sub

#Region "検索条件 ボタン押下イベントハンドラ"

    ''' <summary>
    ''' Same action as F1.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Call SearchData(False)
    End Sub

    ''' <summary>
    ''' Same toggle as F8: shows or hides the detailed-condition panel.
    ''' </summary>
    Private Sub btnSyousai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyousai.Click
        Call Me.DispJoken2(Not m_IsDispJoken2)
    End Sub

    ''' <summary>
    ''' Resets the search conditions without touching the grid's current results.
    ''' </summary>
    Private Sub btnJokenInit_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

#End Region

End Class
