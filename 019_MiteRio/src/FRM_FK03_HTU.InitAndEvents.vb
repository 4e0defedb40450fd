' Sets up and drives a search-and-pick dialog whose grid rows the user can choose. The constructor
' stores the initial conditions and calls MyInitialize, which configures the grid, fills the
' combos, computes the default search date and shows or hides controls according to those
' conditions. The first Load builds an ini section name from this form and its owner, then
' restores column widths, the detail panel and window placement from that section. Later Loads
' only repeat or start a search. FormClosing may hide the form instead of closing it, and Disposed
' writes the widths and placement back to the same section.
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Public Class FRM_FK03_HTU
    Inherits System.Windows.Forms.Form


#Region "リテラル"

    '（固有）
    '*************************************
    ' デフォルト検索範囲
    '    サーバ当日日付の 3ヶ月前 の月の01日
    '*************************************
    Private m_sSearchYmd_1_Def As String = "" ' 検索範囲Fr(月の日付部分は 01 固定)
    ''' <summary>
    ''' Both defaults are assigned in MyInitialize just before InitJoken is called; the To value is
    ''' always reset to an empty string there.
    ''' </summary>
    Private m_sSearchYmd_2_Def As String = "" ' 検索範囲To(常に空白)

    '*************************************
    ' 条件パネル高さ
    '*************************************
    Private m_nGrpJoken2Height_Disp As Integer = 190 ' 表示する時の高さ
    Private m_nGrpJoken2Height_Hide As Integer = 20  ' 隠す時の高さ

#End Region

#Region "メンバ変数"

    ''' <summary>
    ''' Starts True; Load passes it to DispJoken2 on the first call, and F8 and btnSyousai pass its
    ''' negation to toggle the detail panel.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = True

    ' 送信するデータセット（検索結果）

    ' 検索SQL ※送信(次機能activeFormの"new"時)に「現在日時」を取得し直す必要があると思われる
    Private m_sSql As String = ""

    ' 前回選択していた行の行Index
    Private m_nSelectRowIdx As Integer = -1

    '------------------------------------------------------------------------------------------------------------
    ' 再検索専用、且つ最終更新日時を取得して楽観排他制御を行う為の変数
    '
    Private m_IsFirstCall As Boolean = True                 ' Load時に呼ばれた?
    Private m_RefreshOnly_On_Knsk As Boolean = False        ' 開始時に最終更新日時を取得する場合 True
    '
    ' 一度 false にすると true にしない…という特殊仕様  2016.04.25
    '------------------------------------------------------------------------------------------------------------

    Private m_sIniSectionNm As String = "" ' 位置関連の情報を格納する iniファイルセクション名

    Private m_sBgErrMsg As String = "" ' バックグラウンド処理(bgwKnsk, bgwKick)のエラーメッセージ

#End Region

#Region "コンストラクタ"

    ''' <summary>
    ''' m_InitialCond must be assigned before MyInitialize runs, because MyInitialize reads
    ''' CanMultiSelect, Default_LogData, Default_HtuState and CanUseDenpyoHyouji from it.
    ''' </summary>
    Public Sub New(ByVal PI_InitialCond As FK03Htu.gtypFK03HtuInitialCond)

        ' この呼び出しは、Windows フォーム デザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim sErrMsg As String = ""

        ' When MyInitialize fails it fills sErrMsg through its ByRef parameter. Exit Sub still
        ' runs Finally, so that message is shown and DialogResult becomes Abort, the same as for
        ' an exception caught here.
        Try
            ' 初期条件を設定
            m_InitialCond = PI_InitialCond

            ' 各項目の初期化(初期条件の検索区分に依存)
            If MyInitialize(sErrMsg) <> 0 Then Exit Sub

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the running method, so the message ends with this
            ' class name and the constructor's method name.
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If

        End Try

    End Sub

#End Region

#Region "メソッド"

    ''' <summary>
    ''' Returns 0 only when every step succeeds. Each Exit Try leaves the preset -255 and whatever
    ''' message the failing helper put in PO_ErrMsg. The combo builders fail only on negative
    ''' results; the other helpers fail on any non-zero result.
    ''' </summary>
    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer

        Const C_MTHDNM As String = "MyInitialize"

        ' Preset to failure so that an early Exit Try or an exception both return -255 without
        ' extra code.
        MyInitialize = -255
        Dim nRtn As Integer

        Try

            PO_ErrMsg = ""

            '------------------------------------------------------------------
            ' スプレッド各種初期設定
            '------------------------------------------------------------------
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main

                ' 列ヘッダの行の高さ・行の高さを変更不許可
                .Columns(-1).Resizable = True
                ' Only data columns stay resizable, so the column widths that are saved to and
                ' restored from the ini file are the only layout the user can change.
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False

                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns

                ' Modeによって...
                If m_InitialCond.CanMultiSelect Then
                    ' マルチ選択ならば、複数行選択
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    ' シングル選択ならば、行選択のみ
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If

                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False

                ' Each of the 18 columns is bound by name: column i takes the name of colIdx value
                ' i as its DataField. The DataSource must therefore supply columns named exactly
                ' like the colIdx members. With AutoGenerateColumns off, any other columns are not
                ' shown.
                .ColumnCount = 18

                For i As Integer = 0 To 17
                    .Columns(i).DataField = CType(i, colIdx).ToString
                Next

                ' The grid starts with no source and no rows; btnSelect stays disabled until data
                ' is shown.
                .DataSource = Nothing
                .RowCount = 0

            End With

            '------------------------------------------------------------------
            ' NrmCtlプロパティ設定
            '------------------------------------------------------------------
            SetNrmCtlProperty()

            '------------------------------------------------------------------
            ' ShortCutキー設定
            '------------------------------------------------------------------
            nRtn = SetShortcutsAll(PO_ErrMsg)
            ' A non-zero result from SetShortcutsAll aborts initialization with the message that
            ' helper set.
            If nRtn <> 0 Then Exit Try

            '------------------------------------------------------------------
            ' 事業(コード)コンボクリア ⇒ 作成 
            '------------------------------------------------------------------
            nRtn = FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou)
            ' Only a negative result aborts here, so a non-negative result from the combo builder
            ' lets initialization continue.
            If nRtn < 0 Then Exit Try

            '------------------------------------------------------------------
            ' 品種(コード)コンボクリア ⇒ 作成
            ' ※ 通常品種マスタ(ISHUM)を参照 → 選択した際事業 ⇒ 品種に再設定
            '------------------------------------------------------------------
            nRtn = FK04.FK04_SetCombo_HinSyu(True, "0", PO_ErrMsg, cboHinSyu)
            If nRtn < 0 Then Exit Try

            '------------------------------------------------------------------
            ' 検索条件初期設定
            '------------------------------------------------------------------
            ' デフォルト検索範囲 デフォルト設定
            m_sSearchYmd_1_Def = Com06.Com06_ToDate( _
                  FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", _
                  Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-3).ToString( _
                  "yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            ' The From default above takes the first seven characters of the server time (year and
            ' month) plus "/01", moves that date back three months and formats it as yyyyMMdd. A
            ' server date in May gives the 1st of February of the same year; one in February gives
            ' the 1st of November of the previous year.
            m_sSearchYmd_2_Def = ""

            '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
            ' 条件パネル(以下Jokenと記載)項目の初期化
            InitJoken()
            '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^


            '------------------------------------------------------------------
            ' その他設定・初期化
            '------------------------------------------------------------------
            ' 初期設定を元に "検索条件初期設定：伝票検索機能より実行"チェックまで実施
            nRtn = DispSetting_By_DenpyoKinou(PO_ErrMsg)
            ' This runs after InitJoken; a non-zero result aborts initialization with the message
            ' set by the callee.
            If nRtn <> 0 Then Exit Try

            ' LOGデータを利用可否
            If m_InitialCond.Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.OutOfUse Then
                ' 利用不可ならば、パネルごと見えなくし、「状態」選択時のみ使われるスプレッドの列も隠す
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                ' Column 0 is hidden together with the log-data panel, because it is only used
                ' when that panel's state option is in use.
                spd1_Main.Columns(0).Visible = False
            Else
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(0).Visible = True
            End If

            ' Htu書込み推奨なら、「状態」選択を無効に
            If (m_InitialCond.Default_HtuState And &H80) = &H80 Then
                ' Only bit &H80 of Default_HtuState is tested and the other bits are ignored: &H81
                ' disables the state choice, while &H01 leaves it enabled.
                ChangeEnabled_HtuState(False)
            End If

            ' Modeによって...
            If m_InitialCond.CanMultiSelect Then
                ' マルチ選択ならば、「すべて選択」「すべて解除」があり
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                ' シングル選択ならば、「すべて選択」「すべて解除」ナシ
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            ' 伝票が選択できるならば、「伝票表示」ボタンあり
            If m_InitialCond.CanUseDenpyoHyouji Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            '------------------------------------------------------------------
            ' OKボタンをオフ(初期表示ではデータが表示されていないため)
            '------------------------------------------------------------------
            btnSelect.Enabled = False

            ' 成功
            MyInitialize = 0

        Catch ex As Exception
            Dim st As New StackTrace() : Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name

        End Try

    End Function

#End Region

#Region "イベント処理部"

#Region "フォームイベント"

    Private Sub FRM_FK03_HTU_Load(sender As Object, e As System.EventArgs) Handles Me.Load

#Region "変数宣言"

        Const C_MTHDNM As String = "Load"

#End Region

        Dim sErrMsg As String = ""
        Dim nRtn As Integer
        Dim sRet As String = ""


        ' The section name joins this form's Name with its Owner's Name, so each calling form
        ' keeps its own widths and placement. The form must therefore be shown with an Owner on
        ' this first call.
        If m_IsFirstCall Then

            ' Iniセクション名が未決定ならば、決定
            '  htuForm を呼んだ form名 が望ましい
            m_sIniSectionNm = Me.Name & " <= " & Me.Owner.Name

            ' 列幅を復帰
            RestoreColWidth()

            '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
            ' (条件パネル縮小)
            '  条件パネル(下方のパネル)を縮小
            '^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^^
            nRtn = ShrinkJoken2Panel(sErrMsg)
            ' A failure to shrink the panel only shows a message; Load carries on.
            If nRtn <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            '----------------------------------------------------------------------
            ' Joken2(詳細条件)パネルの表示設定
            '  先に表示/非表示(下の)設定をする
            '----------------------------------------------------------------------
            DispJoken2(m_IsDispJoken2)

            ' ウインドウ位置復元
            ' Iniファイル設定(FORMの位置,サイズ設定)が優先
            nRtn = Com05.Com05_IniGet( _
                  FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sRet)
            If nRtn = 0 AndAlso IsNumeric(sRet) Then

                ' The saved value is the numeric FormWindowState written by Disposed. 2
                ' (Maximized) is restored as maximized. 1 (Minimized) is not restored and places
                ' the form at the top right instead. 0 (Normal) falls to Case Else, which restores
                ' position and size.
                Select Case CInt(sRet)

                    Case 2
                        ' 最大化
                        Me.WindowState = FormWindowState.Maximized

                    Case 1
                        ' 規定値で表示 ※右上表示
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                    Case Else
                        ' ウィンドウ状態記録値がそれ以外の場合、正規に復元を試みる

                        ' ｳｨﾝﾄﾞｳの位置(左)
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sRet)
                        ' Each key is applied on its own, so a missing or non-numeric key keeps
                        ' the designer value for that property only.
                        If nRtn = 0 AndAlso IsNumeric(sRet) Then
                            Me.Left = CInt(sRet)
                        End If

                        ' ｳｨﾝﾄﾞｳの位置(上)
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sRet)
                        If nRtn = 0 AndAlso IsNumeric(sRet) Then
                            Me.Top = CInt(sRet)
                        End If

                        ' ｳｨﾝﾄﾞｳの幅
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sRet)
                        If nRtn = 0 AndAlso IsNumeric(sRet) Then
                            Me.Width = CInt(sRet)
                        End If

                        ' ｳｨﾝﾄﾞｳの高さ
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sRet)
                        If nRtn = 0 AndAlso IsNumeric(sRet) Then
                            Me.Height = CInt(sRet)
                        End If

                End Select

            Else
                ' Iniにデータ無し(初使用時)
                ' ※右上表示
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

            End If

            ' The first search runs automatically only when the global initial-search permission
            ' is Ari.
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then

                SearchData(False)

            End If

        Else

            '　初回以降(処理を受ける場合に行うことがないので継承元の初回以降の処理は持たない)

            ' アクティブFORM
            If m_sSql <> "" AndAlso Not m_ds Is Nothing Then

                ' 検索条件あり & データあり
                SearchData(True)

            Else

                ' 検索フォームかつ検索条件なし(データは必然的になし ⇒ 左のIF分岐)

                If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then

                    ' On later calls, a previous search that left both SQL and a dataset is re-run
                    ' through SearchData(True) above. Otherwise the same auto-search rule as on
                    ' the first call applies.
                    SearchData(False)

                End If

            End If

        End If

        ' Cleared after either branch, so the ini restore and the section-name setup run only once
        ' per form instance.
        m_IsFirstCall = False

    End Sub

    ' 処理中状態にする
    Private Sub FRM_FK03_HTU_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' Any code that disables the form gets the wait cursor and progress animation for free;
        ' enabling the form again ends both.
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

    ''##########################################################################################
    ''概要:伝票項目でキーパス操作を行う
    ''##########################################################################################
    Private Sub FRM_FK03_HTU_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Each shortcut acts only when its button is enabled, and moves focus to that button
        ' before acting. F10, Alt+A and Alt+C also check the mode flags, because MyInitialize only
        ' hides those buttons without disabling them.
        Select Case (e.KeyCode)
            Case System.Windows.Forms.Keys.F1   ' 検索
                If Me.btnSearch.Enabled = True Then
                    e.Handled = True
                    Me.btnSearch.Focus()
                    Call SearchData(False)
                End If

            Case System.Windows.Forms.Keys.F8   ' 詳細条件
                If Me.btnSyousai.Enabled = True Then
                    e.Handled = True
                    btnSyousai.Focus()
                    Call DispJoken2(Not m_IsDispJoken2)
                End If

            Case System.Windows.Forms.Keys.F10  ' 伝票表示
                If Me.btnDenpyo.Enabled = True AndAlso m_InitialCond.CanUseDenpyoHyouji Then
                    e.Handled = True
                    Me.btnDenpyo.Focus()
                    Call DenpyoHyouji()
                End If

            Case System.Windows.Forms.Keys.A    ' すべて選択
                If e.Alt = True And Me.btnAll.Enabled = True And m_InitialCond.CanMultiSelect Then
                    e.Handled = True
                    Me.btnAll.Focus()
                    Call SelectRowsAllOrNone(True)
                End If

            Case System.Windows.Forms.Keys.C    ' すべて解除
                If e.Alt = True And Me.btnNone.Enabled = True And m_InitialCond.CanMultiSelect Then
                    e.Handled = True
                    Me.btnNone.Focus()
                    Call SelectRowsAllOrNone(False)
                End If

            Case System.Windows.Forms.Keys.F5   ' 選択
                If Me.btnSelect.Enabled = True Then
                    e.Handled = True
                    Me.btnSelect.Focus()
                    Call SelectData()
                End If

            ' Close raises FormClosing, which may hide the form instead of closing it.
            Case System.Windows.Forms.Keys.Escape   ' 取消
                If Me.btnCancel.Enabled = True Then
                    e.Handled = True
                    Me.btnCancel.Focus()
                    ' 取消
                    Me.Close()
                End If

        End Select

    End Sub


    ''' <summary>
    ''' Closes started by the system, an MDI parent, the task manager or the owner always go ahead.
    ''' Any other close is turned into a Hide when LetFormClose is False, and the selected row is
    ''' remembered in m_nSelectRowIdx (-1 when there is none).
    ''' </summary>
    Private Sub FRM_FK03_HTU_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

#Region "変数宣言"

        Const C_MTHDNM As String = "Me_Closing"

#End Region

        Select Case (e.CloseReason)
            Case System.Windows.Forms.CloseReason.WindowsShutDown,
                        System.Windows.Forms.CloseReason.MdiFormClosing,
                        System.Windows.Forms.CloseReason.TaskManagerClosing,
                        System.Windows.Forms.CloseReason.FormOwnerClosing
                Exit Sub
        End Select

        With Me

            ' (フォームを閉じてはいけない場合)
            If FK03Htu.m_SansyoInfo.LetFormClose = False Then

                With Me.spd1_Main

                    If m_InitialCond.CanMultiSelect Then
                        ' マルチセレクト ⇒ 選択行が複数の場合、最初の行を選択行とする
                        If .SelectionCount > 0 Then
                            ' In multi-select mode this is the starting row of the first selection
                            ' block, not necessarily the topmost selected row.
                            m_nSelectRowIdx = .GetSelection(0).Row
                        Else
                            m_nSelectRowIdx = -1
                        End If

                    ElseIf .ActiveRowIndex >= 0 Then
                        ' シングルセレクト ⇒ Active行(無ければ -1)
                        m_nSelectRowIdx = .ActiveRowIndex
                    Else
                        m_nSelectRowIdx = -1
                    End If

                End With

                ' フォームを閉じない
                e.Cancel = True

                ' 自フォームを隠す。
                Me.Hide()

            End If

        End With

    End Sub

    ''' <summary>
    ''' Settings are saved only when m_sIniSectionNm was set, which happens on the first Load.
    ''' WindowState is written as its numeric value for Load to read back. Exceptions are swallowed
    ''' so that disposal always completes.
    ''' </summary>
    Private Sub FRM_FK03_HTU_Disposed(sender As Object, e As System.EventArgs) Handles Me.Disposed

#Region "変数宣言"

        Const C_MTHDNM As String = "Me_Disposed"

#End Region

        Try

            ' データセットが存在する場合、Disposeする
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            '列幅等を記録する iniファイルセクション名が取得できている場合
            If m_sIniSectionNm <> "" Then
                ' 列幅を記録
                SaveColWidth()

                ' ウィンドウステータス保存
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(Me.WindowState))
                ' ウィンドウ位置･サイズ
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If

        Catch ex As Exception

        End Try

    End Sub

#End Region

#Region "コントロールイベント"

#Region "全般処理"

    ''' <summary>
    ''' 日付項目 全選択 ※フォーカス受取時
    ''' </summary>
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles _
            txtHtuYmd_Fr.GotFocus, txtHtuYmd_To.GotFocus _
            , txtNoukiYmd_To.GotFocus, txtNoukiYmd_Fr.GotFocus _
            , txtLastChgYmd_Fr.GotFocus

        ' Runs only when a value is present, selecting the fifth and sixth characters (zero-based
        ' start 4, length 2) so typing replaces that part of the date.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    ' ※月と日付選択
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub

    ''' <summary>
    ''' Delete or Backspace resets the combo to index 0 and marks it Modified. The key is consumed
    ''' even when the combo is disabled or read-only, but then nothing changes. It is ignored while
    ''' the list is dropped down.
    ''' </summary>
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles cboJigyou.KeyDown, cboHinSyu.KeyDown

        ' ドロップ中ならば何もしない
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        ' ###################################################################################################

        Select Case e.KeyCode

            Case Keys.Delete, Keys.Back
                ' ======================
                ' DeleteもしくはBackキー
                ' ======================

                e.Handled = True

                '  Modify従属項目またはReadOnlyならば何もしない
                With DirectCast(sender, Ctl_GcColorCombo)
                    If .Enabled AndAlso Not .ReadOnly Then

                        ' もう選択状態が空白ならば何もしない
                        If .SelectedIndex = 0 Then Exit Select

                        ' 空白を選択し、Modifyフラグ操作
                        .SelectedIndex = 0

                        .Modified = True
                    End If
                End With

        End Select

    End Sub

#End Region

    Private Sub btnSearch_Click(sender As Object, e As System.EventArgs) Handles btnSearch.Click
        Call SearchData(False)
    End Sub

    ''詳細条件表示・非表示
    Private Sub btnSyousai_Click(sender As Object, e As System.EventArgs) Handles btnSyousai.Click
        ' Toggles the detail panel with the same call as the F8 shortcut.
        Call DispJoken2(Not m_IsDispJoken2)
    End Sub

    ''条件初期化
    Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click

        ' Resets the condition panel to the same defaults MyInitialize applied.
        Call InitJoken()
    End Sub


#Region "コントロールイベント　条件パネル"

    ' (文字列項目でEnter時)
    Private Sub txtInpmanCd_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown

        ' ドロップ中ならば何もしない
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Enter
                ' =====
                ' Enter
                ' =====
                e.Handled = True ' 音出し予防

                ' メインコントロール以外でシフトキーを押されていれば、前項目へ移動
                If e.Shift Then
                    ' Shift+Enter moves to the previous tab stop, wrapping around and looking into
                    ' nested containers; plain Enter jumps straight to the search button.
                    Me.SelectNextControl(CType(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If

        End Select

    End Sub
#End Region


#Region "コントロールイベント　スプレッド"

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick

        ' Double-clicking a cell selects only while btnSelect is enabled, so it does nothing
        ' before data is shown.
        If btnSelect.Enabled Then
            Call SelectData()
        End If

    End Sub

#End Region

#End Region

#End Region

End Class
