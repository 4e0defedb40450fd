' Lets the user pick sales slips and contract rows of one billing customer for a payment entry,
' showing them in a Spread grid with running totals of the current selection. Load takes the
' customer and the last search conditions from the shared g_UriDenSelect record, fills the
' controls and runs a search. The OK action writes the conditions, the three totals and each
' selected row's DATA_NO and CNTER back to that record before closing. A search builds two SQL
' texts on the UI thread, a BackgroundWorker runs them as one UNION into m_ds, and the completion
' handler binds the grid and reselects rows already in the selection list. The form stays disabled
' while a search runs, which also drives the wait cursor and progress animation, and window bounds
' and column widths are kept in the program's ini file between openings.
Imports System.ComponentModel
Imports System.Text
Imports FarPoint.Win.Spread.Model
Imports GrapeCity.Win.Editors

Namespace MiteRio
Public Class FRM_D71_002
#Region "コンストラクタ"
    ''' <summary>
    ''' コンストラクタ
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New(PI_TargetNykDataNo As Integer)

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim strErrMsg As String = ""
        Try
            ' The payment data number is kept for MakeSqlRead, which uses it to exclude slips that
            ' carry clearing rows from any other payment.
            m_nTargetNykDataNo = PI_TargetNykDataNo
        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
        Finally
            ' A failure message is shown before the form is displayed, and the dialog result is
            ' set to Abort.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub
#End Region

#Region "定数、Enum、構造体"
    '''------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 定数定義
    ''' </summary>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------------------------------------------------------------------------------
    Private Const C_GAMEN_NAME As String = "入金入力－売上伝票指定"
    ''' <summary>
    ''' Lower bound for a visible column's width: the width-changed handler raises narrower columns
    ''' to it, and RestoreColWidth ignores saved widths below it.
    ''' </summary>
    Private Const C_DISPCOL_WIDTH_MIN As Integer = 5    ' 列幅最小値

    '''------------------------------------------------------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 列Index
    ''' </summary>
    ''' <remarks></remarks>
    '''------------------------------------------------------------------------------------------------------------------------------------------
    Private Enum colIdx
        ''' <summary>
        ''' Member order is the grid column order. SpdInitialize binds each column to the data field
        ''' of the member's own name, so each name must match a column alias returned by the SQL;
        ''' for example, column 1 binds to DEN_NO.
        ''' </summary>
        KESI_KBN
        DEN_NO
        DEN_YMD_Dsp
        SIME_YMD_Dsp
        DENPYO_KIN_YEN
        TUKA_CD
        RATE
        DENPYO_KIN_GAIKA
        LINE_CNT
        LINE1_HIN_NM
        ''' <summary>
        ''' ColCnt is not a column: it equals the number of members before it (10) and sizes the
        ''' grid and the width loops.
        ''' </summary>
        ColCnt
    End Enum
#End Region

#Region "メンバー変数"
    ''' <summary>
    ''' Current search result: replaced on every search, disposed on close, and read by grid row
    ''' index in RefreshTotal and SubOkSyori, so grid row n must stay data row n.
    ''' </summary>
    Private m_ds As DataSet = Nothing
    ''' <summary>
    ''' SQL texts are built on the UI thread by SearchData and read by bgwKnsk_DoWork, which joins
    ''' them with UNION; m_sSql is the sales-slip half and m_sSql_Mae the contract half.
    ''' </summary>
    Private m_sSql As String = ""
    Private m_sSql_Mae As String = ""
    ''' <summary>
    ''' Written by the worker thread and read by RunWorkerCompleted to report why a search failed.
    ''' </summary>
    Private m_sBgErrMsg As String = ""
    ''' <summary>
    ''' Clearing rows carrying this payment number do not exclude a slip from the list; clearing
    ''' rows of any other payment do.
    ''' </summary>
    Private m_nTargetNykDataNo As Integer = 0
    Private m_SimeYmdPrm(1) As Object                   ' 請求締日（自・至）の SQL パラメータ（@p0, @p1）
#End Region

#Region "フォームイベント処理"
    '-----------------------------------------------------------------------------------------------
    ' Form.Load
    '-----------------------------------------------------------------------------------------------
    Private Sub FRM_D71_002_Load(sender As Object, e As EventArgs) _
        Handles Me.Load
        Dim strErrMsg As String = ""
        Dim strBufData As String = ""
        Dim ctlFocus As Control = Nothing
        Dim skipFocusSettingFlg As Boolean = False

        ' Order matters here: SpdInitialize sets the column count that RestoreColWidth and the
        ' currency-column hiding rely on, and the combo is filled before an index is chosen from
        ' it.
        Try

            '初期処理　START
            SetNrmCtlProperty()         ' 通常コントロールのプロパティ設定
            ' Any failed init step leaves skipFocusSettingFlg False, so Finally disables the main
            ' panel and OK while the form stays open.
            If SetShortcutsAll(strErrMsg) <> RTN_OK Then     ' ショートカット設定
                Exit Try
            End If

            ' Spread初期設定
            If SpdInitialize(strErrMsg) <> RTN_OK Then
                Exit Try
            End If
            '初期処理　END

            ' コントロール初期設定

            ' 通貨ComboBox初期化
            With cboTuka
                .Items.Clear()
                ' One entry per currency in g_TukaLst, in list order, so a combo index is also an
                ' index into g_TukaLst, which MakeSqlRead, SubOkSyori and SetNumericLabelText rely
                ' on.
                For i As Integer = 0 To MDL_Main.g_TukaLst.Count - 1
                    .AddList(MDL_Main.g_TukaLst(i).TUKA_CD, MDL_Main.g_TukaLst(i).TUKA_CD)
                Next
                ' Index 0 is only a starting value; the saved currency replaces it further down.
                .SelectedIndex = 0
            End With

            ' 前回表示時の列幅を復元
            RestoreColWidth()

            '-----------------
            ' 自画面の表示位置
            '-----------------
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBufData) = 0 AndAlso
                IsNumeric(strBufData) Then

                ' The value is the integer of FormWindowState saved on closing. 1 (Minimized) is
                ' not restored, and the form is placed at the top right instead; 2 is Maximized.
                ' Anything else, such as 0 for Normal, restores the saved bounds.
                Dim tmpIWindowStateValue As Integer = CInt(strBufData)

                Select Case tmpIWindowStateValue

                    Case 1
                        Com09.COM09_LocateForm(CType(Me, Form), Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)

                    Case 2
                        ' Form.WindowState_Maximizedを設定すると最大化できないため、正しい設定順序で設定するよう変更
                        Me.WindowState = FormWindowState.Maximized

                    Case Else
                        '他の場合はLeft,Top,Width,Heightを読む
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBufData) = 0 AndAlso
                            IsNumeric(strBufData) Then

                            ' Each bound is applied on its own, so a missing or non-numeric key
                            ' keeps that designer value while the other bounds are still restored.
                            Me.Left = CInt(strBufData)

                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBufData) = 0 AndAlso
                            IsNumeric(strBufData) Then

                            Me.Top = CInt(strBufData)

                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBufData) = 0 AndAlso
                            IsNumeric(strBufData) Then

                            Me.Width = CInt(strBufData)

                        End If

                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBufData) = 0 AndAlso
                            IsNumeric(strBufData) Then

                            Me.Height = CInt(strBufData)

                        End If

                End Select

            Else
                ' No usable saved state, as on a first opening, falls back to the top-right
                ' placement.
                Com09.COM09_LocateForm(CType(Me, Form), Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            ' g_UriDenSelect holds the conditions saved by the previous OK, so reopening the
            ' screen repeats the last search.
            With g_UriDenSelect
                'V1.2 請求先ヘッダ表示追加
                lblSeqskCd.Text = .Seqsk.CD.Trim
                lblSeqskNm1.Text = .Seqsk.NM1.Trim
                lblSeqskNm2.Text = .Seqsk.NM2.Trim

                '--condition
                txtSimeYmd_Fr.Text = Com06.Com06_99toDD(.SimeYmd_Fr)
                ' Closing dates are stored in the 99-for-month-end form and are converted back to
                ' a real day for the date boxes; SimeYmd99 does the reverse on search and OK.
                txtSimeYmd_To.Text = Com06.Com06_99toDD(.SimeYmd_To)
                txtDenYmd_Fr.Text = .UriYmd_Fr
                txtDenYmd_To.Text = .UriYmd_To
                txtTanCd.Text = .UriTanCd
                txtTanCd.CdCheck()
                ' FK25_GetTukaIdx maps the saved currency code to its combo position.
                cboTuka.SelectedIndex = FK25_GetTukaIdx(g_TukaLst, .TUKA_CD)

                '--- 表示制御
                '・通貨：自社・請求先双方ともに国内企業の場合、非表示

                If g_UriDenSelect.Seqsk.GAIKOKU_FL = 0 Then
                    ' For a customer with GAIKOKU_FL 0, the currency, rate and foreign-amount
                    ' columns and the currency selector and foreign total are hidden, but the
                    ' search still filters on whichever currency the combo holds.
                    spd1_Main.Columns(colIdx.TUKA_CD).Visible = False
                    spd1_Main.Columns(colIdx.RATE).Visible = False
                    spd1_Main.Columns(colIdx.DENPYO_KIN_GAIKA).Visible = False
                    lblTuka_Title.Visible = False
                    cboTuka.Visible = False

                    lblUriGokei_Gaika_Title.Visible = False
                    lblUriGokei_Gaika.Visible = False

                End If
            End With

            '-----------------------------
            ' 画面の全コントロールの表示
            '-----------------------------
            Me.Show()

            ' 検索ボタン押下
            SearchData()

            ' Reaching here means every init step succeeded and the search was started, so Finally
            ' leaves the panel enabled and focuses the grid.
            ctlFocus = spd1
            skipFocusSettingFlg = True

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            ' Failure path: pnl1 is disabled and hidden and OK is turned off, so nothing can be
            ' confirmed.
            If skipFocusSettingFlg = False Then
                With pnl1
                    .Enabled = False
                    .Visible = False
                End With
                btnOk.Enabled = False
            End If


            ' Focus errors are swallowed so they cannot stop the error message that follows from
            ' being shown.
            Try
                '-----------------------------
                ' 画面の全コントロールの表示 
                '-----------------------------
                Me.Show()

                '-------------------------
                ' カーソル位置 
                '-------------------------
                If Not IsNothing(ctlFocus) AndAlso ctlFocus.Enabled = True Then
                    ctlFocus.Focus()
                Else
                    ' Without a usable target, focus moves to the next tab stop after pnlTitle.
                    Me.SelectNextControl(pnlTitle, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
                ctlFocus = Nothing
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                ' The form is shown first so the message box appears over a visible form.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    ' Form.EnableChanged
    '-----------------------------------------------------------------------------------------------
    Private Sub FRM_D71_002_EnabledChanged(sender As Object, e As EventArgs) _
            Handles Me.EnabledChanged
        ' Every Enabled toggle doubles as the busy indicator: SearchData disables the form and the
        ' worker's completion handler enables it again, which starts and stops the wait cursor and
        ' progress animation.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    '-----------------------------------------------------------------------------------------------
    ' Form.KeyDown
    '-----------------------------------------------------------------------------------------------
    Private Sub FRM_D71_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut acts only when its button is enabled, moves focus to that button and then
        ' runs the same routine as the button's Click; Handled stops the key from reaching the
        ' focused control.
        Select Case e.KeyCode
            Case Keys.F1        ' F1：検索
                If btnSearch.Enabled Then       ' ボタン有効の場合
                    e.Handled = True      ' この時点でキーイベントを無効にする
                    btnSearch.Focus()
                    SearchData()
                End If

            ' A and C act only with Alt held; plain A or C falls through untouched.
            Case Keys.A       ' Alt+A：全選択
                If e.Alt = True And
                    btnAll.Enabled Then         ' ボタン有効の場合
                    e.Handled = True      ' この時点でキーイベントを無効にする
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If

            Case Keys.C      ' Alt+C：全選択解除
                If e.Alt = True And
                    btnNone.Enabled Then         ' ボタン有効の場合
                    e.Handled = True      ' この時点でキーイベントを無効にする
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If

            Case Keys.F5      ' F5：OK
                If btnOk.Enabled Then         ' ボタン有効の場合
                    e.Handled = True         ' この時点でキーイベントを無効にする
                    btnOk.Focus()
                    SubOkSyori()
                End If

            ' Escape closes without touching g_UriDenSelect, so the previous selection list and
            ' IsOkClick are left as they were.
            Case Keys.Escape    ' Esc：キャンセル
                If btnCancel.Enabled Then         ' ボタン有効の場合
                    e.Handled = True         ' この時点でキーイベントを無効にする
                    btnCancel.Focus()
                    Me.Close()
                End If

            Case Else

        End Select
    End Sub

    '-----------------------------------------------------------------------------------------------
    ' Form.FormClosing
    '-----------------------------------------------------------------------------------------------
    Private Sub FRM_D71_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        ' Runs on every close, whether by OK or cancel; any exception is swallowed, so saving
        ' settings can never keep the form open.
        Try
            '表示した検索INFOのDS廃棄
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' 列幅
            SaveColWidth()

            '自画面のサイズと位置の退避(次回起動用)
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(CInt(Me.WindowState)))

            ' Bounds are written even when the form is minimized or maximized, but Load reads them
            ' back only when the saved state is neither 1 nor 2.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))

            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))

            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
        End Try
    End Sub
#End Region

#Region "各Control イベント処理"
#Region "通常コントロール"
    '-----------------------------------------------------------------------------------------------
    ' Control.GotFocus
    '-----------------------------------------------------------------------------------------------
    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) _
            Handles txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus
        ' When a date is present, entering the box selects the two characters starting at offset 4
        ' of its text; an empty box keeps the default caret.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            Dim dtTxt As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            If IsNothing(dtTxt.Value) = False Then
                dtTxt.SelectionStart = 4
                dtTxt.SelectionLength = 2
            End If
            dtTxt = Nothing
        End If
    End Sub
#End Region

#Region "検索条件"
    '-----------------------------------------------------------------------------------------------
    ' Control.KeyDown：KeyEventArgs
    '-----------------------------------------------------------------------------------------------
    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTuka.KeyDown
        '''直前にドロップダウン・リストを閉じるためのW-ENTER時はここに来てしまう
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then
            ' While the dropdown is open the key belongs to the list, so nothing is reset.
            Exit Sub
        End If

        Select Case e.KeyCode
            ' Back or Delete resets the combo to its first item instead of editing text, and
            ' Modified is raised; combos that are disabled, read-only or already on the first item
            ' are left alone.
            Case Keys.Back, Keys.Delete
                e.Handled = True
                Dim oCbo As Ctl_GcColorCombo = CType(sender, Ctl_GcColorCombo)
                If oCbo.Enabled = True AndAlso
                    oCbo.ReadOnly = False AndAlso
                    oCbo.SelectedIndex <> 0 Then
                    oCbo.SelectedIndex = 0
                    oCbo.Modified = True
                End If
                oCbo = Nothing
        End Select
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        'データ抽出～表示
        SearchData()
    End Sub
#End Region

#Region "spd1"
    ''' <summary>
    ''' Only visible columns are clamped: a user drag to width 2 is raised to 5, while hidden
    ''' columns may keep any width. ColumnList can hold several ranges, and each is walked from
    ''' FirstColumn to LastColumn.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        With spd1_Main
            For Each extents As FarPoint.Win.Spread.ColumnWidthChangeExtents In e.ColumnList
                For i As Integer = extents.FirstColumn To extents.LastColumn
                    With .Columns(i)
                        If .Visible = True Then
                            If .Width < C_DISPCOL_WIDTH_MIN Then
                                .Width = C_DISPCOL_WIDTH_MIN
                            End If
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_SelectionChanged(sender As Object, e As FarPoint.Win.Spread.SelectionChangedEventArgs) Handles spd1.SelectionChanged
        ' Any change of grid selection recomputes the three totals from the selected rows.
        RefreshTotal()
    End Sub
#End Region

    '-----------------------------------------------------------------------------------------------
    ' Control.Click：EventArgs
    '-----------------------------------------------------------------------------------------------
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Same path as F5.
        SubOkSyori()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

#Region "メソッド"
    '-----------------------------------------------------------------------------------------------
    ' 通常コントロールのプロパティ設定
    '-----------------------------------------------------------------------------------------------
    Private Sub SetNrmCtlProperty()
        ' Date bounds for the sales-date boxes; the staff code box is capped at 4 characters
        ' below.
        With Me.txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With Me.txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        txtTanCd.MaxLength = 4

    End Sub

    '-----------------------------------------------------------------------------------------------
    ' ショートカットのセット【全体】
    '-----------------------------------------------------------------------------------------------
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        ' Starts at -255 so any exception returns a non-OK code with PO_ErrMsg set; the empty
        ' exclusion list means no shortcut key is skipped.
        Dim nFncRtn As Integer = -255
        Dim strErrMsg As String = ""
        Dim noSetKeyAry As New List(Of String)

        Try
            PO_ErrMsg = ""

            noSetKeyAry.Clear()

            CtlDef.SetShortcuts(Me, GcShortcut1, noSetKeyAry.ToArray, True)
            nFncRtn = RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            PO_ErrMsg = strErrMsg
        End Try

        Return nFncRtn
    End Function

    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer

        Dim nFncRtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            PO_ErrMsg = ""

            ' The tab strip is always shown, and the grid is docked to fill its parent so it
            ' resizes with the form.
            With spd1
                .TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
                .Dock = DockStyle.Fill                                       ' Dockプロパティで自動リサイズ

                SpdComm.SetFocusIndicator(spd1)
                SpdComm.ChangeInputmap(spd1)
                With spd1_Main
                    ' Index -1 addresses all columns or rows. Users can resize data columns, but
                    ' not the row-header width, row heights or column-header height.
                    .Columns(-1).Resizable = True
                    .RowHeader.Columns(-1).Resizable = False

                    CType(.Rows.Default, FarPoint.Win.Spread.Row).Height = 20
                    .Rows(-1).Resizable = False
                    .ColumnHeader.Rows(-1).Resizable = False

                    ' Whole-column blocks and extended multi-row selection let the user pick any
                    ' set of rows; RefreshTotal and SubOkSyori walk the resulting selection
                    ' ranges.
                    spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns    ' 列選択可能
                    .OperationMode = FarPoint.Win.Spread.OperationMode.ExtendedSelect

                    ' グリッドのデータ連結を使用して、下記項目をセルにバインドする
                    .AutoGenerateColumns = False        ' オートコラム生成を無効化（設定したDataGridColumnStyleのみ有効化）
                    .DataAutoCellTypes = False          ' オートセルタイプを無効化
                    .DataAutoSizeColumns = False        ' オートサイズ列を無効化

                    ' Must come before the DataField loop and before any code indexes
                    ' spd1_Main.Columns by colIdx.
                    .ColumnCount = colIdx.ColCnt

                    Dim idxCol As Integer
                    For idxCol = 0 To colIdx.ColCnt - 1
                        ' Binds columns by name: for example, column 0 to KESI_KBN and column 9 to
                        ' LINE1_HIN_NM. Query columns without a member, such as DATA_NO and CNTER,
                        ' stay in m_ds with no grid column.
                        .Columns(idxCol).DataField = CType(idxCol, colIdx).ToString
                    Next

                    ' The grid starts empty; RunWorkerCompleted binds m_ds later.
                    .DataSource = Nothing
                    .RowCount = 0
                End With

            End With

            nFncRtn = RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            PO_ErrMsg = strErrMsg
        End Try

        Return nFncRtn

    End Function

    ''' <summary>
    ''' 前回表示時の列幅復元処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub RestoreColWidth()
        Dim strErrMsg As String = ""

        Dim strBufData As String = "" 'V1.3

        Try
            ' Reads the key ColWidth_ plus the column's enum name, for example ColWidth_DEN_NO. A
            ' width is applied only to visible columns and only if the key is found, numeric and
            ' at least the minimum, so a saved 3 is ignored and the designer width kept.
            For i As Integer = 0 To colIdx.ColCnt - 1
                With spd1_Main.Columns(i)
                    If .Visible = True Then
                        If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, strBufData) = RTN_OK AndAlso
                            IsNumeric(strBufData) AndAlso
                            CInt(strBufData) >= C_DISPCOL_WIDTH_MIN Then

                            ' 列幅に設定されている場合は設定する(N0.13)
                            .Width = CInt(strBufData)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            ' Errors are reported but do not stop Load, which calls this without checking a
            ' result.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 列幅保存処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SaveColWidth()
        ' Writes every column's width, visible or hidden, under the same keys RestoreColWidth
        ' reads.
        For i As Integer = 0 To colIdx.ColCnt - 1
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "ColWidth_" & CType(i, colIdx).ToString, CStr(spd1_Main.Columns(i).Width))
        Next

    End Sub

    ''' <summary>
    ''' [Label]名称の数値設定
    ''' </summary>
    ''' <param name="PI_Label">[in]設定先ラベル</param>
    ''' <param name="PI_Value">[in]設定値</param>
    ''' <remarks></remarks>
    Private Sub SetNumericLabelText(PI_Label As Label, PI_Value As Object)
        ' A null label is left alone. Negative numbers turn the text red; non-numeric values leave
        ' the label blank and black.
        If PI_Label IsNot Nothing Then

            With PI_Label
                '----- マイナス時の文字色設定
                If IsNumeric(PI_Value) AndAlso
                    CDec(PI_Value) < 0 Then
                    .ForeColor = Color.Red
                Else
                    .ForeColor = Color.Black
                End If

                '----- データ設定
                .Text = ""
                ' Only the foreign-currency total uses the selected currency's KIN_KETA decimals:
                ' with KIN_KETA 2, 1234.5 becomes 1,234.50. Every other label rounds to whole
                ' units, so 1234.5 becomes 1,235.
                If IsNumeric(PI_Value) Then
                    'V1.1 外貨チェック判断不備解消20160516
                    If PI_Label.Name = lblUriGokei_Gaika.Name Then
                        '外貨の場合、書式はFK25_Mstの情報から取得する
                        Dim strFmt As String = "#,##0"
                        With g_TukaLst(cboTuka.SelectedIndex)
                            If .KIN_KETA > 0 Then
                                strFmt = strFmt & "." & New String("0"c, .KIN_KETA)
                            End If
                        End With

                        .Text = Format(CDec(PI_Value), strFmt)
                    Else
                        ' SubOkSyori reads these texts back with CDec, so the totals it saves are
                        ' these rounded figures.
                        .Text = Format(CDec(PI_Value), "#,##0")
                    End If

                End If

            End With

        End If
    End Sub

    ''' <summary>
    ''' 入力エラーチェック 
    ''' </summary>
    ''' <param name="PO_ErrMsg">[out]エラーメッセージ</param>
    ''' <param name="PO_FocusCtl">エラー時フォーカスセットコントロール格納バッファ</param>
    ''' <returns>RTN_OK:エラーなし、C_ERROR_BACK_INPUT_ERR:入力エラー、C_ERROR_BACK_SYS_ERR_START以降:システムエラー</returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Returns RTN_OK or -255. On a range error, PO_ErrMsg and PO_FocusCtl are set so
        ' SearchData can report the error and focus the To box.
        Dim nFncRtn As Integer = -255
        Dim strErrMsg As String = ""

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            'trim
            With Me.txtTanCd
                ' Trims in place, so both the SQL condition and the saved UriTanCd use the trimmed
                ' code.
                .Text = .Text.Trim
            End With

            '両方入力の場合、大小比較
            If Trim(Me.txtDenYmd_Fr.Text) <> "" AndAlso
                Trim(Me.txtDenYmd_To.Text) <> "" AndAlso
                Me.txtDenYmd_Fr.Text > Me.txtDenYmd_To.Text Then

                ' The dates are compared as text, not as dates, so the check depends on both boxes
                ' producing the same fixed-width format; an empty side skips the check.
                PO_ErrMsg = "売上日の範囲指定が不正です。"
                PO_FocusCtl = Me.txtDenYmd_To
                Exit Try
            End If

            nFncRtn = RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            PO_ErrMsg = strErrMsg

        End Try

        Return nFncRtn

    End Function

    ''' <summary>
    ''' Validates, builds both SQL texts, replaces m_ds and starts the worker. On success, cleanup
    ''' and re-enabling belong to RunWorkerCompleted. Otherwise Finally clears the grid, disables
    ''' OK, re-enables the form, focuses any reported control and shows the message.
    ''' </summary>
    Private Sub SearchData()
        Dim strErrMsg As String = ""
        Dim ctlFocus As Control = Nothing
        Dim SkipFocusSettingFlg As Boolean = False

        Try
            '表示エリアクリア
            Me.Enabled = False
            ' Disabling here also starts the busy indicator through EnabledChanged; the grid is
            ' emptied before the new query.
            spd1_Main.RowCount = 0

            '入力チェック ----------------------------------------
            If ErrCheck_Joken(ctlFocus, strErrMsg) <> RTN_OK Then
                Exit Try
            End If

            'SQL文作成 ----------------------------------------
            m_SimeYmdPrm(0) = SimeYmd99(txtSimeYmd_Fr)
            m_SimeYmdPrm(1) = SimeYmd99(txtSimeYmd_To)
            If MakeSqlRead(m_sSql, strErrMsg) <> RTN_OK Then
                Exit Try
            End If
            If MakeSqlRead_Mae(m_sSql_Mae, strErrMsg) <> RTN_OK Then
                Exit Try
            End If

            '検索データの格納領域 ----------------------------------------
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' ## 検索処理 ----------------------------
            bgwKnsk.RunWorkerAsync()

            ' From here the worker owns completion, so Finally must not re-enable the form while
            ' the query runs.
            SkipFocusSettingFlg = True

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            '後続処理がない場合のリセット並びにカーソル設定処理
            If SkipFocusSettingFlg = False Then
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""

                    btnOk.Enabled = False
                Catch ex As Exception

                End Try

                Me.Enabled = True                   ' フォームのコントロールを使用可

                Try
                    If Not IsNothing(ctlFocus) AndAlso
                        ctlFocus.Enabled = True Then
                        ctlFocus.Focus()                ' フォームのコントロールをフォーカスセット
                    End If
                    ctlFocus = Nothing
                Catch ex As Exception

                End Try

                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Builds the sales-slip half of the query: one row per sales header of the billing customer,
    ''' with its body totals, clearing status and first-line item name, filtered by the screen
    ''' conditions.
    ''' </summary>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim nFncRtn As Integer = -255
        Dim strErrMsg As String = ""

        Dim sbSql As New StringBuilder()
        Dim sWhere As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            'CONDITION部分 -----------------------------------
            sbSql.Length = 0
            ' Each condition line ends in AND, and the company code comes last without one, so
            ' conditions can be added or skipped freely as long as that line stays last.
            sbSql.AppendLine(" D11.GENKAKE_FL = " & 1 & " AND ")  ' 現掛フラグ指定
            ' Quotes are doubled in the customer and staff codes; date and currency texts are
            ' inserted as they stand.
            sbSql.AppendLine(" D11.SEQSK_CD = '" & Replace(g_UriDenSelect.Seqsk.CD.Trim, "'", "''") & "' AND ")         ' 請求先指定
            '-- Where
            '売上日FROM-TO
            If Trim(Me.txtDenYmd_Fr.Text) <> "" Then
                sbSql.AppendLine(" D11.DEN_YMD >= '" & Me.txtDenYmd_Fr.Text & "' AND ")
            End If
            If Trim(Me.txtDenYmd_To.Text) <> "" Then
                sbSql.AppendLine(" D11.DEN_YMD <= '" & Me.txtDenYmd_To.Text & "' AND ")
            End If

            '請求締日FROM-TO（末日は 99）
            If Me.txtSimeYmd_Fr.Value.HasValue Then
                ' The placeholders match m_SimeYmdPrm(0) and (1), which SearchData sets from the
                ' same boxes.
                sbSql.AppendLine(" D11.SIME_YMD >= @p0 AND ")
            End If
            If Me.txtSimeYmd_To.Value.HasValue Then
                sbSql.AppendLine(" D11.SIME_YMD <= @p1 AND ")
            End If

            '売上担当者
            If Trim(Me.txtTanCd.Text) <> "" Then
                sbSql.AppendLine(" D11.TAN_CD = '" & Replace(Trim(Me.txtTanCd.Text), "'", "''") & "' AND ")
            End If

            '通貨
            sbSql.AppendLine(" D11.TUKA_CD = '" & g_TukaLst(cboTuka.SelectedIndex).TUKA_CD & "' AND ")
            sbSql.AppendLine(" D11.KAISYA_CD = '" & gstrKaiCd & "' ")

            ' The same condition text is reused in both subqueries and the outer WHERE, so the
            ' aggregates cover only headers that pass the filter.
            sWhere = sbSql.ToString

            '基本SQL部分 -----------------------------
            sbSql.Length = 0

            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" D11.KAISYA_CD, ")
            sbSql.AppendLine(" D11.DATA_NO, ")

            '--売上日
            sbSql.AppendLine(" D11.DEN_YMD, ")

            ' Blank placeholders are filled with formatted dates in DoWork after the fetch.
            sbSql.AppendLine(" '' AS DEN_YMD_Dsp, ")


            '--請求締日
            sbSql.AppendLine(" D11.SIME_YMD, ")

            sbSql.AppendLine(" '' AS SIME_YMD_Dsp, ")

            '--伝票No
            sbSql.AppendLine(" D11.DEN_NO, ")

            '--通貨コード
            sbSql.AppendLine(" D11.TUKA_CD, ")

            '--レート
            sbSql.AppendLine(" D11.RATE, ")
            sbSql.AppendLine(" D11.CNTER, ")


            '--伝票金額計
            sbSql.AppendLine(" D12_G.LINE_CNT, ")
            sbSql.AppendLine(" D12_G.DENPYO_KIN_YEN, ")
            sbSql.AppendLine(" D12_G.DENPYO_KIN_GAIKA, ")
            ' Sales slips contribute 0 to DENPYO_KIN_MAE; only contract rows carry a value in that
            ' total.
            sbSql.AppendLine(" 0 AS DENPYO_KIN_MAE, ")

            '--消込区分
            sbSql.AppendLine(" (CASE ")
            ' Compares the slip's yen total with its summed clearing amount. No clearing rows or a
            ' sum of 0 gives a blank; 10000 against 10000 gives 済; 10000 against 4000 gives 一部.
            sbSql.AppendLine("   WHEN (D16_G.DENPYO_KESI_KIN IS NULL) THEN '' ")
            sbSql.AppendLine("   WHEN (D16_G.DENPYO_KESI_KIN = 0) THEN '' ")
            sbSql.AppendLine("   WHEN (D12_G.DENPYO_KIN_YEN = D16_G.DENPYO_KESI_KIN) THEN '済' ")
            sbSql.AppendLine("   ELSE '一部' ")
            sbSql.AppendLine("  END) AS KESI_KBN, ")

            '１行目商品名
            sbSql.AppendLine(" ISNULL(D12_L1.HIN_NM1, '') AS LINE1_HIN_NM ")

            '-- 基本SQLFROM部分
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D11_URI_HD AS D11 ")

            sbSql.AppendLine(" INNER JOIN ")
            '--売上ボディ_集計
            sbSql.AppendLine("  (")      ' サブクエリスタート
            sbSql.AppendLine()
            sbSql.AppendLine("--- 売上ボディ_集計 ")
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, ")
            sbSql.AppendLine(" (CASE ")
            ' When TAX_PROC_FL is 1 or 3, the line count is one less than the body rows, so 4 body
            ' rows report 3; otherwise every body row counts. TAX_PROC_FL is in the GROUP BY so
            ' the CASE can use it.
            sbSql.AppendLine("   WHEN D11.TAX_PROC_FL IN (" & 1 & _
                                                  ", " & 3 & ") THEN COUNT(D12.MEI_SEQ) - 1 ")

            '--1.1 一括税率端数処理追加
            sbSql.AppendLine("   ELSE COUNT(D12.MEI_SEQ) ")
            sbSql.AppendLine("  END) AS LINE_CNT, ")
            ' A slip's yen total is ZEIOFF plus IKKATUZEI summed over its body rows.
            sbSql.AppendLine(" SUM(D12.ZEIOFF + D12.IKKATUZEI) AS DENPYO_KIN_YEN, ")
            sbSql.AppendLine(" SUM(D12.GAI_KIN) AS DENPYO_KIN_GAIKA ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D11_URI_HD AS D11 ")
            sbSql.AppendLine(" INNER JOIN D12_URI_BD AS D12 ON ")
            sbSql.AppendLine("  (D11.KAISYA_CD = D12.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D12.DATA_NO) ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(sWhere)

            '   GroupBy
            sbSql.AppendLine("GROUP BY ")
            sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, D11.TAX_PROC_FL ")

            sbSql.AppendLine()
            sbSql.AppendLine("  ) AS D12_G ON ")        ' サブクエリエンド
            sbSql.AppendLine("  (D11.KAISYA_CD = D12_G.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D12_G.DATA_NO) ")

            ' The LEFT JOIN keeps slips with no clearing rows; their DENPYO_KESI_KIN is NULL,
            ' which the CASE above turns into a blank.
            sbSql.AppendLine(" LEFT JOIN ")
            '--売上消込データ_集計
            sbSql.AppendLine("  (")      ' サブクエリスタート
            sbSql.AppendLine()
            sbSql.AppendLine("--- 売上消込データ_集計 ")
            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO, ")
            sbSql.AppendLine(" SUM(D16.KESI_KIN) AS DENPYO_KESI_KIN ")
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D11_URI_HD AS D11 ")
            sbSql.AppendLine(" INNER JOIN D16_URI_KESI AS D16 ON ")
            sbSql.AppendLine("  (D11.KAISYA_CD = D16.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D16.DATA_NO) ")
            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(sWhere)
            '   GroupBy
            sbSql.AppendLine("GROUP BY ")
            sbSql.AppendLine(" D11.KAISYA_CD, D11.DATA_NO ")

            sbSql.AppendLine()
            sbSql.AppendLine("  ) AS D16_G ON ")    ' サブクエリエンド
            sbSql.AppendLine("  (D11.KAISYA_CD = D16_G.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D16_G.DATA_NO) ")

            ' The body row with LINE_NO 1 supplies the first item name; a slip without one shows
            ' an empty name through ISNULL.
            sbSql.AppendLine(" LEFT JOIN D12_URI_BD AS D12_L1 ON ")
            sbSql.AppendLine("  (D11.KAISYA_CD = D12_L1.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D12_L1.DATA_NO AND ")
            sbSql.AppendLine("   D12_L1.LINE_NO = 1) ")

            '-- 選択伝票明細以外で消込が存在する伝票は除く
            sbSql.AppendLine(" LEFT JOIN D16_URI_KESI AS D16_Other ON ")
            ' Any clearing row of this slip from a payment other than m_nTargetNykDataNo makes
            ' D16_Other non-null, and the outer WHERE drops the slip. Slips cleared only by this
            ' payment, or not at all, keep exactly one row.
            sbSql.AppendLine("  (D11.KAISYA_CD = D16_Other.KAISYA_CD AND ")
            sbSql.AppendLine("   D11.DATA_NO = D16_Other.DATA_NO AND ")
            sbSql.AppendLine("   D16_Other.NYUKN_DATA_NO <> " & CType(m_nTargetNykDataNo, String) & ") ")

            sbSql.AppendLine("WHERE ")
            ' The outer query repeats the shared conditions because the subqueries filter only
            ' what they aggregate.
            sbSql.AppendLine(" D16_Other.DATA_NO IS NULL AND ")
            sbSql.AppendLine(sWhere)

            PO_Sql = sbSql.ToString

            nFncRtn = RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            PO_ErrMsg = strErrMsg
        End Try

        Return nFncRtn
    End Function


    ''' <summary>
    ''' Builds the contract half: one row per contract header of the billing customer, shaped to the
    ''' same columns as MakeSqlRead so the two can be joined with UNION.
    ''' </summary>
    Private Function MakeSqlRead_Mae(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        Dim nFncRtn As Integer = -255
        Dim strErrMsg As String = ""

        Dim sbSql As New StringBuilder()
        Dim sWhere As String = ""

        Try
            PO_Sql = ""
            PO_ErrMsg = ""

            'CONDITION部分 -----------------------------------
            sbSql.Length = 0
            sbSql.AppendLine(" D45.KYK_URI_TYPE_FL = " & 1 & " AND ")    '契約売上タイプ指定
            ' Contract rows are always in yen, so they are listed only when yen is selected.
            If g_TukaLst(cboTuka.SelectedIndex).TUKA_CD <> FK01.GC_TUKA_CD_JPY Then sbSql.AppendLine(" 1 = 0 AND ")
            ' The 1 = 0 line added for non-yen currencies keeps the WHERE valid while returning no
            ' contract rows.
            sbSql.AppendLine(" D45.SEQSK_CD = '" & Replace(g_UriDenSelect.Seqsk.CD.Trim, "'", "''") & "' AND ")         ' 請求先指定
            '-- Where
            '売上日FROM-TO
            If Trim(Me.txtDenYmd_Fr.Text) <> "" Then
                ' The contract date KYK_YMD stands in for the sales date, so the same date boxes
                ' filter both halves.
                sbSql.AppendLine(" D45.KYK_YMD >= '" & Me.txtDenYmd_Fr.Text & "' AND ")
            End If
            If Trim(Me.txtDenYmd_To.Text) <> "" Then
                sbSql.AppendLine(" D45.KYK_YMD <= '" & Me.txtDenYmd_To.Text & "' AND ")
            End If

            '請求締日FROM-TO（末日は 99）
            If Me.txtSimeYmd_Fr.Value.HasValue Then
                sbSql.AppendLine(" D45.SIME_YMD >= @p0 AND ")
            End If
            If Me.txtSimeYmd_To.Value.HasValue Then
                sbSql.AppendLine(" D45.SIME_YMD <= @p1 AND ")
            End If

            '売上担当者
            If Trim(Me.txtTanCd.Text) <> "" Then
                sbSql.AppendLine(" D45.TAN_CD = '" & Replace(Trim(Me.txtTanCd.Text), "'", "''") & "' AND ")
            End If

            ' The company code is the last condition and has no trailing AND.
            sbSql.AppendLine(" D45.KAISYA_CD = '" & gstrKaiCd & "' ")

            sWhere = sbSql.ToString

            '基本SQL部分 -----------------------------
            sbSql.Length = 0

            sbSql.AppendLine("SELECT ")
            sbSql.AppendLine(" D45.KAISYA_CD, ")
            sbSql.AppendLine(" D45.DATA_NO, ")

            '--売上日
            sbSql.AppendLine(" D45.KYK_YMD AS DEN_YMD, ")

            sbSql.AppendLine(" '' AS DEN_YMD_Dsp, ")


            '--請求締日
            sbSql.AppendLine(" D45.SIME_YMD, ")

            sbSql.AppendLine(" '' AS SIME_YMD_Dsp, ")

            '--契約No
            sbSql.AppendLine(" D45.KYK_NO, ")

            '--通貨コード
            sbSql.AppendLine(" 'JPY' AS TUKA_CD, ")

            '--レート
            sbSql.AppendLine(" 1.0000 AS RATE, ")
            sbSql.AppendLine(" D45.CNTER, ")

            '--伝票金額計
            sbSql.AppendLine(" 1 AS LINE_CNT, ")
            ' Every amount column carries KIN, with rate 1.0000 and one line, and DENPYO_KIN_MAE
            ' is what makes these rows count in the third total. Selecting a 10000 slip and a 5000
            ' contract gives a yen total of 15000 and a third total of 5000.
            sbSql.AppendLine(" D45.KIN AS DENPYO_KIN_YEN, ")
            sbSql.AppendLine(" D45.KIN AS DENPYO_KIN_GAIKA, ")
            sbSql.AppendLine(" D45.KIN AS DENPYO_KIN_MAE, ")


            '--消込区分
            sbSql.AppendLine("  '' AS KESI_KBN, ")

            '１行目商品名
            sbSql.AppendLine(" D45.HIN_NM1 AS LINE1_HIN_NM ")

            '-- 基本SQLFROM部分
            sbSql.AppendLine("FROM ")
            sbSql.AppendLine(" D45_KYK_HD AS D45 ")

            sbSql.AppendLine("WHERE ")
            sbSql.AppendLine(sWhere)

            PO_Sql = sbSql.ToString

            nFncRtn = RTN_OK

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name
            PO_ErrMsg = strErrMsg
        End Try

        Return nFncRtn
    End Function

    ''' <summary>
    ''' 請求締日の入力（yyyyMMdd、末日は 99。未入力は ""）
    ''' </summary>
    Private Function SimeYmd99(ByVal PI_Txt As Ctl_GcColorDate) As String
        ' The invariant culture keeps the yyyyMMdd digits independent of the machine's calendar
        ' settings; the result becomes both a SQL parameter and a saved condition.
        If Not PI_Txt.Value.HasValue Then Return ""
        Return Com06_DDto99(PI_Txt.Value.Value.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture))
    End Function

    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim strErrMsg As String = ""

        Try
            With spd1_Main
                If PI_Select = True Then
                    ' Clearing before select-all matters because RefreshTotal walks every
                    ' selection range: without it, a 1000 slip already selected would be added
                    ' twice, giving 2000.
                    .Models.Selection.ClearSelection()      ' いったんクリア（以前の選択を解除）

                    '全選択
                    If .RowCount > 0 Then
                        ' One block from row 0, column 0, spanning all rows and columns.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    '全解除
                    .Models.Selection.ClearSelection()
                End If
            End With

            ' Totals are recomputed here after the selection is changed in code.
            RefreshTotal()

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Sums the three amount columns over every row of every selection range; with nothing
    ''' selected, all three labels show 0.
    ''' </summary>
    Private Sub RefreshTotal()
        Dim strErrMsg As String = ""
        Dim nSumKin As Decimal = 0
        Dim nSumKinGai As Decimal = 0
        Dim nSumKinMae As Decimal = 0
        Try
            With spd1_Main
                For Each rangeInfo As CellRange In .GetSelections
                    For idxRow As Integer = rangeInfo.Row To rangeInfo.Row + rangeInfo.RowCount - 1

                        ' The grid row index is used directly as the DataTable row index.
                        Dim drVw As DataRow = m_ds.Tables(0).Rows(idxRow)

                        nSumKin = nSumKin + CDec(drVw.Item("DENPYO_KIN_YEN"))
                        nSumKinGai = nSumKinGai + CDec(drVw.Item("DENPYO_KIN_GAIKA"))
                        nSumKinMae = nSumKinMae + CDec(drVw.Item("DENPYO_KIN_MAE"))

                    Next
                Next

            End With

            '売上合計(円)
            SetNumericLabelText(lblUriGokei_Yen, nSumKin)

            '売上合計(外貨)
            SetNumericLabelText(lblUriGokei_Gaika, nSumKinGai)

            '売上合計(本体売上)
            SetNumericLabelText(lblUriGokei_Mae, nSumKinMae)

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    '-----------------------------------------------------------------------------------------------
    ' OK押下後のメイン処理
    '-----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' OK押下後のメイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub SubOkSyori()
        Dim strErrMsg As String = ""

        Dim sel As typUriDen = Nothing

        Try
            ' The previous list is cleared first, so it ends up holding exactly the rows selected
            ' now.
            g_UriDenSelect.SelLst.Clear()

            With g_UriDenSelect
                ' The conditions are saved back so Load restores them on the next opening.
                .UriYmd_Fr = txtDenYmd_Fr.Text
                .UriYmd_To = txtDenYmd_To.Text
                .UriTanCd = txtTanCd.Text
                .SimeYmd_Fr = SimeYmd99(txtSimeYmd_Fr)
                .SimeYmd_To = SimeYmd99(txtSimeYmd_To)
                .TUKA_CD = g_TukaLst(cboTuka.SelectedIndex).TUKA_CD

                ' Totals are parsed from the label texts, so they carry the display rounding of
                ' SetNumericLabelText.
                .UriGokei_Yen = CDec(lblUriGokei_Yen.Text)
                .UriGokei_Gaika = CDec(lblUriGokei_Gaika.Text)
                .UriGokei_Mae = CDec(lblUriGokei_Mae.Text)

            End With

            With spd1_Main
                For Each rangeInfo As CellRange In .GetSelections
                    For idxRow As Integer = rangeInfo.Row To rangeInfo.Row + rangeInfo.RowCount - 1

                        ' Each row of each selection range adds one entry, in range order;
                        ' RunWorkerCompleted later matches entries to rows by DATA_NO alone.
                        sel.DATA_NO = CInt(m_ds.Tables(0).Rows(idxRow).Item("DATA_NO"))
                        sel.CNTER = CInt(m_ds.Tables(0).Rows(idxRow).Item("CNTER"))

                        g_UriDenSelect.SelLst.Add(sel)

                    Next
                Next

            End With

            ' Only this path sets IsOkClick here; closing by Cancel or Escape leaves it unchanged.
            g_UriDenSelect.IsOkClick = True

            ' Close raises FormClosing, which disposes m_ds after the values above have been
            ' copied out.
            Me.Close()

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

#Region "BackgroundWorkerイベントハンドラ "
#Region "検索btn押下時"
    '-----------------------------------------------------------------------------------------------
    ' DoWork
    '-----------------------------------------------------------------------------------------------
    ''' <summary>
    ''' 検索btn押下時のメイン処理
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub bgwKnsk_DoWork(sender As Object, e As DoWorkEventArgs) Handles bgwKnsk.DoWork
        Try
            ' Runs off the UI thread. e.Result starts as Err, so any early exit or exception
            ' reaches RunWorkerCompleted as a failure.
            e.Result = Com01Def.Com01Err.Err
            m_sBgErrMsg = ""
            Dim nFncRtn As Com01Def.Com01Err
            Dim strSql As String = m_sSql & vbNewLine
            ' UNION also merges identical rows. ORDER BY applies to the combined result, sorting
            ' by DEN_YMD and then DATA_NO, names present in both halves.
            strSql = strSql & " UNION " & vbNewLine
            strSql = strSql & m_sSql_Mae & vbNewLine
            strSql = strSql & "ORDER BY  DEN_YMD ASC, DATA_NO ASC "

            ' SQLの実行
            nFncRtn = gcnnMain.ExecuteAdapter(strSql, m_ds, "", m_SimeYmdPrm)

            ' Ok and Inv both continue to the display-column step; any other code leaves Result as
            ' Err with a read-failure message.
            Select Case nFncRtn
                Case Com01Def.Com01Err.Ok
                    e.Result = Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    e.Result = Com01Def.Com01Err.Inv
                Case Else
                    ' DBエラー
                    m_sBgErrMsg = "データの読み込みに失敗しました。"
                    Exit Try
            End Select

            ' 表示用列のセット
            For i As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                With m_ds.Tables(0).Rows(i)
                    ' The closing date is converted from its 99 form to a real day before
                    ' formatting.
                    .Item("DEN_YMD_Dsp") = Com06_DayFmt(CStr(.Item("DEN_YMD")))
                    .Item("SIME_YMD_Dsp") = Com06_DayFmt(Com06_99toDD(CStr(.Item("SIME_YMD"))))
                End With
            Next

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            m_sBgErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        End Try

    End Sub

    '-----------------------------------------------------------------------------------------------
    ' ProgressChanged
    '-----------------------------------------------------------------------------------------------
    Private Sub bgwKnsk_ProgressChanged(sender As Object, e As ProgressChangedEventArgs) _
        Handles bgwKnsk.ProgressChanged
    End Sub

    '-----------------------------------------------------------------------------------------------
    ' RunWorkerCompleted
    '-----------------------------------------------------------------------------------------------
    Private Sub bgwKnsk_RunWorkerCompleted(sender As Object, e As RunWorkerCompletedEventArgs) _
        Handles bgwKnsk.RunWorkerCompleted
        Dim strErrMsg As String = ""
        Dim SkipFocusSettingFlg As Boolean = False

        Try

            ' An Err result is shown with the worker's message, or with a generic one when none
            ' was set.
            If CInt(e.Result) = Com01Def.Com01Err.Err Then
                ' DB Error
                If m_sBgErrMsg <> "" Then
                    strErrMsg = m_sBgErrMsg
                Else
                    strErrMsg = "バックグラウンド処理でエラーが発生しました。"
                End If

                Exit Try

            End If

            ' Binding happens only on success; the columns pick up data through the DataField
            ' names set in SpdInitialize.
            spd1_Main.DataSource = m_ds

            '★選択済み行を選択状態にするために、グリッドを検索してチェックする
            If m_ds.Tables(0).Rows.Count > 0 Then

                ' Rows whose DATA_NO is already in SelLst are reselected, so reopening after OK
                ' shows the previous choice. Each row stops at its first match, giving one
                ' single-row range per matching row.
                For idxDr As Integer = 0 To m_ds.Tables(0).Rows.Count - 1
                    Dim dr As DataRow = m_ds.Tables(0).Rows(idxDr)

                    For idxList As Integer = 0 To g_UriDenSelect.SelLst.Count - 1
                        If CInt(dr.Item("DATA_NO")) = g_UriDenSelect.SelLst(idxList).DATA_NO Then
                            With spd1_Main
                                .Models.Selection.AddSelection(idxDr, 0, 1, .ColumnCount)
                            End With
                            Exit For
                        End If
                    Next idxList

                Next idxDr

            End If

            ' Totals are recalculated from the restored selection, and OK is enabled only after a
            ' successful load.
            RefreshTotal()

            btnOk.Enabled = True

            SkipFocusSettingFlg = True

        Catch ex As Exception
            Dim stTrace As New StackTrace(0)
            Dim stFrame As StackFrame = stTrace.GetFrame(0)
            strErrMsg = ex.Message & vbNewLine & vbNewLine & stFrame.GetMethod.ReflectedType.ToString & vbNewLine & stFrame.GetMethod.Name

        Finally

            '後続処理がない場合のリセット並びにカーソル設定処理
            Try
                ' On failure the grid, result and SQL text are cleared and OK is disabled.
                If SkipFocusSettingFlg = False Then
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""

                    btnOk.Enabled = False
                End If
            Catch ex As Exception

            End Try

            ' Re-enabling stops the busy indicator through EnabledChanged; this runs after both
            ' success and failure.
            Me.Enabled = True               ' フォームのコントロールを使用可
            Me.Show()

            Try
                ' Focus goes to the grid when it has rows, otherwise to the next tab stop after
                ' the condition panel pnlJoken.
                If spd1_Main.RowCount > 0 Then
                    spd1.Focus()
                Else
                    Me.SelectNextControl(pnlJoken, True, True, True, True)
                    Me.ActiveControl.Focus()
                End If
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

#End Region

End Class
End Namespace
