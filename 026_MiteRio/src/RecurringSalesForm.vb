' Builds the recurring sales creation screen. The user enters a posting month, a posting type
' (recurring sales or advance billing) and a customer code, searches, reviews the matching rows in
' a spreadsheet and confirms with F5 to create the sales slips. The constructor restores the
' window layout and the saved posting type from the program INI file, prepares the grid styles,
' and looks up the user's right to program D45 and the path to its executable; FormClosing writes
' the same INI keys back. SubChangeMode records the screen mode in m_mode, which gates F1 and
' decides which function buttons work. A search runs FncErrCheck, ReadData and ShowData in that
' order, and double-clicking a row starts the D45 executable with that row's data number and waits
' for it to register itself.
Imports GrapeCity.Spreadsheet.Win
Imports FarPoint.Win.Spread

Public Class RecurringSalesForm
    ''' <summary>
    ''' 売上入力起動
    ''' </summary>
    Private Const C_URIINP_PGID As String = "D45"
    ''' <summary>
    ''' Joined to gstrExeDirNm by Com05_PathBuild in the constructor to form m_exePath_KykInp, the
    ''' file that Process.Start runs on a row double-click.
    ''' </summary>
    Private Const C_URIINP_EXENAME As String = "FkHb_D45.exe"

    ''' <summary>
    ''' スタイル名称
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    ''' <summary>
    ''' These names are registered as named styles in SetSpdDefine and assigned by name in ShowData,
    ''' so both places must use the same constants.
    ''' </summary>
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    ''' <summary>
    ''' Registered with AddNamedStyle_Currency in SetSpdDefine and applied only to the YoteiKin
    ''' column.
    ''' </summary>
    Private Const C_STYLENAME_CURRENCY As String = "styCurrencyTextCnter"

    ''' <summary>
    ''' 列位置(スプレッド)
    ''' </summary>
    Private Enum enmCol
        ''' <summary>
        ''' The values double as spreadsheet column indexes: DataNo is 0 and SeqskCd is 8. ListEnd
        ''' is 9, the number of data columns. ShowData writes cells by these indexes, so the order
        ''' must match the sheet layout. SetSpdDefine relies on the same layout: it freezes the
        ''' first three columns and hides index 0.
        ''' </summary>
        DataNo = 0      '売上データNo
        TokskCd         '得意先コード
        TokskRm         '得意先略名
        KykNo           '契約No
        HinCd           '商品コード
        HinNm           '品名１
        UriYmd          '今回売上日
        YoteiKin        '今回売上額
        SeqskCd         '請求先コード
        ListEnd         'カラム終了
    End Enum

    ''' <summary>
    ''' 画面モード定数
    ''' </summary>
    Private Enum MyMode
        ''' <summary>
        ''' InitErr is 0, so a fresh MyMode variable holds this value until SubChangeMode assigns
        ''' another.
        ''' </summary>
        InitErr = 0     '初期処理エラー
        Joken           '検索条件入力モード
        Results         '検索結果表示モード
    End Enum

    ''' <summary>
    ''' Filled by FK01_GetKengen in the constructor. The double-click handler opens D45 only if
    ''' FK01_Kengen_CanEdit or FK01_Kengen_CanSyokai accepts this value.
    ''' </summary>
    Private m_nKyokaKbn_KykInp As Integer   '売上入力起動時の権限
    ''' <summary>
    ''' Built once in the constructor and passed to Process.Start unchanged on every double-click.
    ''' </summary>
    Private m_exePath_KykInp As String      '売上入力起動パス名

    ''' <summary>
    ''' Read by the F1 handler, which runs a search only in Joken mode. If Load exits before calling
    ''' SubChangeMode, the field stays at InitErr and F1 does nothing.
    ''' </summary>
    Private m_mode As MyMode                'フォーム制御用(画面表示モード)
    ''' <summary>
    ''' Replaced on every search; ReadData disposes the previous DataSet before creating a new one.
    ''' </summary>
    Private m_ds As DataSet                 '検索結果

    ''' <summary>
    ''' コンストラクタ(デフォルト)
    ''' </summary>
    Public Sub New()

        MyBase.New()

        'この呼び出しはデザイナで必要です。
        InitializeComponent()

        'InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Dim strWork As String = ""
        Try
            Me.Text = lblFrmTitle.Text

            'ウィンドウの状態・位置・サイズを復元
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            Dim ret As Integer
            ' A saved Maximized state is restored as is. A saved Minimized state is ignored, so
            ' the form opens at its designer size and position. Any other state restores width,
            ' height, top and left, each only when its key reads back without error and is
            ' non-empty.
            ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWork)
            If ret = 0 And strWork <> "" Then
                If strWork = CStr(FormWindowState.Maximized) Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWork <> CStr(FormWindowState.Minimized) Then
                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWork)
                    If ret = 0 And strWork <> "" Then
                        Me.Width = CInt(strWork)
                    End If

                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWork)
                    If ret = 0 And strWork <> "" Then
                        Me.Height = CInt(strWork)
                    End If

                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWork)
                    If ret = 0 And strWork <> "" Then
                        Me.Top = CInt(strWork)
                    End If

                    ret = Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWork)
                    If ret = 0 And strWork <> "" Then
                        Me.Left = CInt(strWork)
                    End If
                End If
            End If

            '背面パネルを最背面へ移動
            pnl1.SendToBack()
            ' Sending the three panels to the back in this order leaves the title panel at the
            ' very back. Docked controls added later then lay out inside the space the panels
            ' leave.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '契約クラスインスタンス生成
            ContractData = New CLS_D45_Kyk(gcnnMain)

            '売上クラスインスタンス生成
            m_clsUri = New CLS_D11_Uri(gcnnMain)

            '得意先クラスインスタンス生成
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)

            'スプレッドクリア
            ResultSpread.Visible = False
            ' The grid stays hidden until a search succeeds. SetSpdDefine shows its own error
            ' message, so the constructor only stops here.
            ResultSpread.Dock = DockStyle.Fill
            If Me.SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '売上入力起動権限取得
            If FK01_GetKengen(C_URIINP_PGID, gstrInpMan, m_nKyokaKbn_KykInp, strErrMsg) <> 0 Then
                Exit Sub
            End If

            '売上入力PG PATH取得
            Call Com05_PathBuild(gstrExeDirNm, C_URIINP_EXENAME, m_exePath_KykInp)

            '計上月
            txtKeijoYm.orgSetYmFormat()
            ' Defaults to the current month as six digits. The invariant culture keeps the digits
            ' Gregorian whatever the user's regional settings are.
            txtKeijoYm.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)

            '得意先
            Me.txtTokskCd.Text = ""
            Me.lblTokskNm.Text = ""
            ' Both options are set on the customer code box before any input happens.
            Me.txtTokskCd.m_GaikokuCheckOn = Ctl_GcCdBox.GaikokuCheckOnOff.GaikokuCheckOn
            Me.txtTokskCd.m_GaikokuLockOn = Ctl_GcCdBox.GaikokuLockOn_Status.GaikokuLockOn

            '契約加算区分
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "KykUriType", strWork) = 0 AndAlso strWork = "1" Then
                radKykUriType_MaeSeiq.Checked = True
            Else
                radKykUriType_TeikiUri.Checked = True
            End If

            'タイトルメニュー項目作成
            titleMenu.Visible = True
            ' Must run only once per form, because each call adds another Click handler to every
            ' menu item.
            SetMyTitleMenu()

        Catch ex As Exception
            ' Every handler in this form builds its error text the same way: the exception
            ' message, a blank line, then the declaring type and method from frame 0 of a new
            ' StackTrace.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort is set only when strErrMsg is non-empty, that is after an exception or an
                ' error text returned by FK01_GetKengen.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームロード時処理
    ''' </summary>
    Private Sub RecurringSalesForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Dim nRet As Integer
        Dim frm As Form
        Try
            '起動中PG更新
            nRet = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
            If nRet < 0 Then Exit Sub

            frm = Me
            ' CtlDef.SetShortcuts receives the form through the Form-typed local frm.
            Call CtlDef.SetShortcuts(frm, GcShortcut1, Nothing, True)

            '検索条件入力モードに遷移
            Call SubChangeMode(MyMode.Joken)
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Reached after any exception in Load. It hides the main panel and disables F5 to
                ' F11.
                Call SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' フォームクロージング時処理
    ''' </summary>
    Private Sub RecurringSalesForm_FormClosing(sender As Object, e As FormClosingEventArgs) Handles MyBase.FormClosing
        ' Logs the end of the operation, then saves the same keys the constructor reads.
        ' WindowState is saved even when minimized; the constructor ignores that value on the next
        ' start.
        FK01_WriteOpeLog("終了", "")

        'ウィンドウの状態・位置・サイズを保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        '契約加算区分
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "KykUriType", If(radKykUriType_TeikiUri.Checked, "0", "1"))
    End Sub

    ''' <summary>
    ''' フォームキーダウン処理
    ''' </summary>
    Private Sub RecurringSalesForm_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown
        ' Keys are ignored while a custom control's dropdown is open. They are also ignored while
        ' the form is disabled, for example during a search, a slip creation or a launch, so F1
        ' cannot start a second search.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' e.Handled is already set, so F1 is consumed even in Results mode, where it does
                ' nothing.
                If m_mode <> MyMode.Joken Then
                    Exit Sub
                End If
                ' Runs the same path as clicking the search button; the Nothing arguments are not
                ' used by the handler.
                Me.btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    ''' <summary>
    ''' スプレッド関連初期処理
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        ' The function returns -255 unless every step below succeeds. The constructor treats any
        ' non-zero result as fatal.
        SetSpdDefine = -255

        Try
            'スプレッド表示設定
            ResultSpread.TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
            Call SpdComm.SetFocusIndicator(ResultSpread)
            Call SpdComm.ChangeInputmap(ResultSpread)

            '列幅変更可・行高変更不可
            spd1_Sheet1.Columns.Default.Resizable = True
            ' Columns can be widened but rows keep a fixed height. Three columns are frozen:
            ' DataNo (hidden), TokskCd and TokskRm, following the enmCol order.
            spd1_Sheet1.Rows.Default.Resizable = False

            '固定列設定(売上データNo・得意先コード・得意先略名)
            spd1_Sheet1.FrozenColumnCount = 3

            '行ヘッダー非表示
            spd1_Sheet1.RowHeader.Visible = False

            '売上データNo列を非表示
            spd1_Sheet1.Columns(0).Visible = False

            '名前付きスタイル設定をする
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT, strErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' Each style call reports failure through a non-zero return and leaves text in
            ' strErrMsg, which the Finally block shows. The function then keeps -255.
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Function
            If SpdComm.AddNamedStyle_Text(ResultSpread, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Function
            ' Amounts are limited to fourteen nines either side of zero.
            If SpdComm.AddNamedStyle_Currency(ResultSpread, C_STYLENAME_CURRENCY, 0, -99999999999999, 99999999999999, True,
                                              strErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center,
                                              FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Function

            'エラーなしの為、戻り値に０をセット
            SetSpdDefine = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 検索ボタンクリック時処理
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""

        Try
            ' The criteria are logged before validation, so failed searches are logged too.
            FK01_WriteOpeLog("検索", "計上月: " & txtKeijoYm.Text.Trim &
                             ", 計上形式: " & If(radKykUriType_TeikiUri.Checked, "定期売上", "前受請求") &
                             ", 得意先ｺｰﾄﾞ: " & txtTokskCd.Text.Trim)

            '画面のコントロールを制御
            Me.Enabled = False
            ' The form is disabled for the whole search. The Finally block re-enables it and
            ' restores the cursor on every exit path, including the early Exit Sub returns.
            Me.Cursor = Cursors.WaitCursor

            '検索キー項目チェック
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its own message and set the focus, so strErrMsg
                ' stays empty here and no second message appears.
                Exit Sub
            End If

            'スプレッドの表示を消す
            ResultSpread.Visible = False

            'データ取得中の旨を表示する
            If m_frmSyori Is Nothing Then
                ' The progress form is created only if none is open. The Finally block closes it
                ' and clears the reference, so each search starts without one.
                m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ取得中", "データ表示中"}) '検索中を表示するフォームをオープンする
                m_frmSyori.SetBarValue(1, 0, 0)
            End If

            '検索処理の内容を実行する
            If ReadData() < 0 Then
                ' ReadData shows its own error, so this exit leaves strErrMsg empty.
                Exit Sub
            End If

            ' An empty result is reported through strErrMsg, so the Finally block shows the
            ' message after closing the progress form. The grid stays hidden and the mode stays
            ' Joken.
            If ContractTable.Rows.Count = 0 Then
                strErrMsg = "集計結果は０件でした。"
                Me.ActiveControl = txtKeijoYm
                Exit Sub
            End If

            '取得したデータをスプレッドへ表示する
            If ShowData() < 0 Then
                ' ShowData reports its own errors; the grid is not made visible on failure.
                Exit Sub
            End If

            'スプレッドを表示する
            ResultSpread.Visible = True
            ' Activating row 0, column 1 and scrolling it to the top-left scrolls the grid fully
            ' to its first row and visible column. The active cell then moves back to column 0,
            ' the hidden DataNo column, with minimal scrolling.
            ResultSpread.ActiveSheet.SetActiveCell(0, 1)
            ResultSpread.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            ResultSpread.ActiveSheet.SetActiveCell(0, 0)
            ResultSpread.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)

            '画面のコントロールを制御
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            '検索結果表示モードに遷移
            Call SubChangeMode(MyMode.Results)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            '検索中の表示を閉じる
            If m_frmSyori IsNot Nothing Then
                ' Closed on every exit, whether the search succeeded, found nothing or threw an
                ' exception.
                m_frmSyori.Close()
                m_frmSyori = Nothing
            End If
            '画面のコントロールを制御
            Me.Enabled = True
            ' Repeats the re-enabling done on success, so early exits also leave the form usable.
            Me.Cursor = System.Windows.Forms.Cursors.Default
            ' Only the zero-rows notice and exception text reach here. Messages from FncErrCheck,
            ' ReadData and ShowData were already shown inside those functions.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 検索条件チェック
    ''' </summary>
    Private Function FncErrCheck() As Integer

        Dim strErrMsg As String = ""
        ' The function returns -255 for any failed check or a declined confirmation, and 0 only
        ' after all checks pass. Each failing check shows its own message and moves focus to the
        ' month box first.
        FncErrCheck = -255

        Dim strUnyoDate As String = ""

        Try
            '得意先チェック
            txtTokskCd.CdCheck()

            '運用日付を求める
            Call FK01_GetUnyoInfoComm(strUnyoDate)

            '計上月
            If Trim(txtKeijoYm.Text) = "" Then
                ' A blank month is rejected before the range checks, which build dates from the
                ' month text.
                Me.ActiveControl = Me.txtKeijoYm
                MessageBox.Show("計上月を指定してください", "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '入力可能年月日下限チェック
            If gunyINP_MIN_YMD.Trim <> "" AndAlso txtKeijoYm.Text + "01" < gunyINP_MIN_YMD Then
                ' Appending "01" to the six-digit month gives its first day as yyyyMMdd. The range
                ' bound is compared as a plain string, which matches calendar order only when both
                ' values are eight digits. An empty bound skips the check.
                Me.ActiveControl = txtKeijoYm
                MessageBox.Show("計上月が入力可能年月日範囲外のため、続行できません", "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '入力可能年月日上限チェック
            If gunyINP_MAX_YMD.Trim <> "" AndAlso gunyINP_MAX_YMD < Com06_99toDD(txtKeijoYm.Text + "99") Then
                ' Com06_99toDD receives the month with day "99", and the message refers to the
                ' month's last day. The upper bound must not be earlier than that result. An empty
                ' bound skips the check.
                Me.ActiveControl = txtKeijoYm
                MessageBox.Show("計上月（末日）が入力可能年月日範囲外のため、続行できません", "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Function
            End If

            '来月以降の場合は確認メッセージを表示する
            '※来月でも再作成を可能にするため
            If Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) < Trim(txtKeijoYm.Text) Then
                ' Both sides are six-digit yyyyMM strings, so the text comparison follows calendar
                ' order. Only a later month asks for confirmation; the current and earlier months
                ' pass without a prompt, and answering No keeps -255.
                If MessageBox.Show("指定された計上月が来月以降の年月ですがよろしいですか", "定期売上作成",
                                MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    Me.ActiveControl = txtKeijoYm
                    Exit Function
                End If
            End If

            'エラーなしの為、戻り値に０をセット
            FncErrCheck = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 検索処理
    ''' </summary>
    Private Function ReadData() As Integer
        Dim strErrMsg As String = ""
        ReadData = -255

        Try
            '検索条件の保持
            m_Joken.KeijoYm = txtKeijoYm.Text.Trim
            m_Joken.KykUriTypeFl = If(radKykUriType_TeikiUri.Checked, genmKykUriTypeFl.TeikiUri, genmKykUriTypeFl.MaeSieq)
            m_Joken.TokskCd = txtTokskCd.Text.Trim

            ' The previous result set is disposed before a new empty DataSet is filled, so only
            ' one is held at a time.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            '検索処理
            If GetData(m_ds, strErrMsg) < 0 Then
                ' When GetData fails, any message it leaves in strErrMsg is shown by the Finally
                ' block.
                Exit Function
            End If

            'エラーなしの為、戻り値に０をセット
            ReadData = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' データを元にスプレッドへ表示
    ''' </summary>
    Private Function ShowData() As Integer

        Dim strErrMsg As String = ""
        Dim rowIdx As Integer
        ShowData = -255

        Try
            With spd1_Sheet1
                Dim dr As DataRow
                Dim curGull As Decimal

                ' Sizing the sheet to the table means a new search drops the rows of the previous
                ' one.
                .RowCount = ContractTable.Rows.Count

                ' Every data cell first gets the left-aligned text style. The two narrower ranges
                ' that follow override it, so this order must be kept. For example, with 3 rows,
                ' Cells(0, 0, 2, ColumnCount - 1) covers all cells, then column KykNo becomes
                ' right-aligned and column YoteiKin becomes currency.
                .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).StyleName = C_STYLENAME_TEXT
                .Cells(0, enmCol.KykNo, .RowCount - 1, enmCol.KykNo).StyleName = C_STYLENAME_TEXT_RIGHT
                .Cells(0, enmCol.YoteiKin, .RowCount - 1, enmCol.YoteiKin).StyleName = C_STYLENAME_CURRENCY

                For rowIdx = 0 To ContractTable.Rows.Count - 1
                    dr = ContractTable.Rows(rowIdx)

                    ' DATA_NO, KYK_NO and HIN_CD are trimmed. Customer, name and billing codes are
                    ' copied as stored. The hidden DataNo cell is the key that a row double-click
                    ' passes to D45.
                    .Cells(rowIdx, enmCol.DataNo).Text = dr("DATA_NO").ToString.Trim
                    .Cells(rowIdx, enmCol.TokskCd).Text = dr("TOKSK_CD").ToString
                    .Cells(rowIdx, enmCol.TokskRm).Text = dr("TOKSK_RM").ToString
                    .Cells(rowIdx, enmCol.KykNo).Text = dr("KYK_NO").ToString.Trim
                    .Cells(rowIdx, enmCol.HinCd).Text = dr("HIN_CD").ToString.Trim
                    .Cells(rowIdx, enmCol.HinNm).Text = dr("HIN_NM1").ToString
                    ' The raw URI_YMD text passes through Com06_DayFmt for display.
                    .Cells(rowIdx, enmCol.UriYmd).Text = Com06_DayFmt(dr("URI_YMD").ToString)
                    ' The amount is stored as a Decimal Value rather than Text so that the
                    ' currency cell type formats it. A DBNull amount makes CDec throw, and the
                    ' Catch block reports it.
                    curGull = CDec(dr("YOTEI_KIN"))
                    .Cells(rowIdx, enmCol.YoteiKin).Value = curGull
                    .Cells(rowIdx, enmCol.SeqskCd).Text = dr("SEQSK_CD").ToString
                Next
            End With

            'エラーなしの為、戻り値に０をセット
            ShowData = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' 画面モードによる画面の初期化
    ''' </summary>
    ''' <param name="PI_Mode">画面モード</param>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            ' Each mode sets the panel, grid and F5 to F11 button states in full, so no earlier
            ' mode's settings carry over. After the Select, m_mode records the requested mode.
            Select Case PI_Mode
                Case MyMode.InitErr
                    '初期処理エラー時
                    Me.pnl1.Visible = False

                    ' Initialization error: the main panel is hidden and every function button is
                    ' disabled.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Joken
                    '検索条件入力モード
                    Me.pnl1.Visible = True
                    SetChildCtrlEnabled(pnlJoken, True)
                    Me.ResultSpread.Visible = False

                    ' Search mode: criteria are editable, the grid is hidden and all function
                    ' buttons are off. Focus goes to the posting month.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = txtKeijoYm

                Case MyMode.Results
                    '検索結果表示モード
                    SetChildCtrlEnabled(pnlJoken, False)
                    Me.ResultSpread.Visible = True

                    ' Results mode locks the criteria and enables only F5 (create slips) and F6
                    ' (clear). F7 to F11 stay off, so the empty F8 to F11 overrides are never
                    ' triggered through these buttons.
                    Call SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    Call SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = Me.ResultSpread

                Case Else
                    '入力パラメータが不正です
                    strErrMsg = "入力パラメータが不正です。" & vbNewLine &
                                "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"

            End Select

            '画面モードを保持する
            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' コンテナ内の子コントロールの使用可否を一括設定
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, PI_ChildEnabled As Boolean)

        ' The method walks only the controls inside the container, not the container itself, so
        ' pnlJoken keeps its own Enabled state and color.
        For Each ctrl As Control In PI_Container.Controls
            Select Case True
                Case TypeOf ctrl Is System.Windows.Forms.Panel,
                     TypeOf ctrl Is System.Windows.Forms.GroupBox
                    ' Nested panels and group boxes are handled depth-first, so their children are
                    ' set before the container itself changes.
                    If ctrl.HasChildren Then SetChildCtrlEnabled(ctrl, PI_ChildEnabled)
                    ctrl.Enabled = PI_ChildEnabled
                    ' Locked containers take CtlDef.lockedBackColor, and unlocked ones return to
                    ' Transparent. Other controls only change Enabled.
                    ctrl.BackColor = If(PI_ChildEnabled, Color.Transparent, CtlDef.lockedBackColor)
                Case Else
                    ctrl.Enabled = PI_ChildEnabled
            End Select
        Next

    End Sub

    ''' <summary>
    ''' F5(更新)ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim nRet As Integer

        Try
            ' The confirmation shows spd1_Sheet1.RowCount, which is the row count from the last
            ' ShowData. Answering anything other than Yes leaves the screen unchanged.
            If MessageBox.Show("検索結果に表示している" & spd1_Sheet1.RowCount & "件の売上伝票を行います。よろしいですか？",
                               "定期売上作成",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub

            ' A "実行" entry is logged before the update, and a "作成成功" entry only after DataUpdate
            ' succeeds.
            FK01_WriteOpeLog("実行", "計上月: " & txtKeijoYm.Text.Trim &
                             ", 計上形式: " & If(radKykUriType_TeikiUri.Checked, "定期売上", "前受請求") &
                             ", 得意先ｺｰﾄﾞ: " & txtTokskCd.Text.Trim &
                             ", 表示件数: " & spd1_Sheet1.RowCount)

            '画面のコントロールを制御
            Me.Enabled = False
            ' The form stays disabled while DataUpdate runs; the Finally block re-enables it.
            Me.Cursor = Cursors.WaitCursor

            '売上伝票作成処理
            nRet = DataUpdate(strErrMsg)
            ' On a negative result, the Finally block shows any message DataUpdate left in
            ' strErrMsg, and the screen stays in Results mode.
            If nRet < 0 Then Exit Sub

            ' The same criteria text is repeated so the success entry can be matched with the
            ' preceding "実行" entry.
            FK01_WriteOpeLog("作成成功", "計上月: " & txtKeijoYm.Text.Trim &
                             ", 計上形式: " & If(radKykUriType_TeikiUri.Checked, "定期売上", "前受請求") &
                             ", 得意先ｺｰﾄﾞ: " & txtTokskCd.Text.Trim &
                             ", 表示件数: " & spd1_Sheet1.RowCount)

            'データ表示をクリア
            Call SubChangeMode(MyMode.Joken)

            ' The grid is hidden before this message, so the rows just processed are no longer
            ' shown.
            MessageBox.Show("対象の売上伝票を作成しました", "定期売上作成",
                            MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            '進捗バーを閉じる
            Try
                ' The inner Try keeps a failure while closing the progress form from skipping the
                ' re-enable and the error message that follow.
                If m_frmSyori IsNot Nothing Then
                    '先頭画面を取得できた場合、先頭画面へ遷移(進捗バー削除やカーソル状態復元などを行う)
                    Dim strErr As String = ""
                    ' FK01_FncToTopGamen is called before the progress form is closed; its error
                    ' text in strErr is not used.
                    Call FK01_FncToTopGamen(Me.Handle, strErr)
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try


            '画面のコントロールを制御
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F6(クリア)ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF6Syori()
        ' Clearing only returns to search mode. The criteria keep their values and the grid is
        ' simply hidden.
        Dim strErrMsg As String = ""

        Try
            'データ表示をクリア
            Call SubChangeMode(MyMode.Joken)

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F8ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>
    ''' F9ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF9Syori()

    End Sub


    ''' <summary>
    ''' F10ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>
    ''' F11ボタンクリック時処理
    ''' </summary>
    Protected Overrides Sub SubF11Syori()

    End Sub


    ''' <summary>
    ''' スプレッドのセルダブルクリック時
    ''' </summary>
    Private Sub ResultSpread_CellDoubleClick(sender As Object, e As CellClickEventArgs) Handles ResultSpread.CellDoubleClick
        ' Double-clicking a row launches D45 with the row's data number and waits up to about five
        ' seconds for it to register in C14_ACTIVE_PG.
        Dim nHwnd As IntPtr
        Dim strErrMsg As String = ""
        Dim rt As Integer

        Try
            'フォーム処理権限チェック
            If Not (FK01_Kengen_CanEdit(m_nKyokaKbn_KykInp) Or FK01_Kengen_CanSyokai(m_nKyokaKbn_KykInp)) Then Exit Sub

            '売上データNo
            Dim sKey As String = Trim(Me.ResultSpread.ActiveSheet.Cells(e.Row, 0).Text)
            ' The key comes from column 0, the hidden DataNo cell, read even if another column was
            ' clicked. A blank key does nothing.
            If sKey = "" Then Exit Sub

            '画面のコントロールを制御
            Me.Enabled = False
            ' The form is disabled from here on; the Finally block re-enables it on every exit.
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            '起動パラメータをセット
            Dim sBuf As String = gstrKaiCd + " " + gstrInpMan + " " + gstrTanmatu + " " + gstrTanmatuName + " 0 即時修正 " + sKey

            '表示制御
            rt = FK01_FncCheckHyojiPG(C_URIINP_PGID, nHwnd, strErrMsg)
            ' A negative result exits with whatever text the check left in strErrMsg. The result
            ' 15 shows a message asking the user to close the input screen first.
            If rt < 0 Then Exit Sub
            If rt = 15 Then
                MessageBox.Show("契約入力画面は表示中です。先に契約入力画面を閉じてください",
                                "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub
            End If

            ' Both strings are passed empty and filled by FK01_FncEntry_PGID. accessHandle names
            ' the program in the message when the registration is refused.
            Dim parentHandle As String = ""
            Dim accessHandle As String = ""

            'ActivePG登録
            rt = FK01_FncEntry_PGID(C_URIINP_PGID, parentHandle, accessHandle, strErrMsg, False)
            ' A positive result means the program is running on another terminal and gets the
            ' message below. A negative result keeps the call's own error text.
            If rt <> 0 Then
                If rt > 0 Then
                    strErrMsg = "他の端末で 『" & accessHandle & "』 が起動されているため、" & vbNewLine &
                       "この端末で 『契約入力』 を起動することはできません。"
                End If
                Exit Sub
            End If

            '起動
            If System.Diagnostics.Process.Start(m_exePath_KykInp, sBuf) Is Nothing Then
                ' The launch is treated as failed when Process.Start returns Nothing; its message
                ' is prepended to any existing text.
                strErrMsg = "プログラムの起動に失敗しました。" & vbNewLine & strErrMsg
            Else
                ' Each pass sleeps 100 ms before querying. Result 15 adds one to loopCnt, and the
                ' loop gives up when loopCnt reaches 51, after at least 5.1 seconds of sleeping.
                ' On timeout strErrMsg is empty, so no message appears.
                Dim loopCnt As Integer = 0  '念の為タイムアウト処理
                Do
                    '待機
                    System.Threading.Thread.Sleep(100)

                    ' 0 means D45 has registered a window handle for this terminal and company.
                    rt = ReadPgHandle(C_URIINP_PGID, strErrMsg)
                    Select Case rt
                        Case 0 '正常
                            Exit Do

                        Case 15 'ログイン情報未登録
                            loopCnt += 1
                            If loopCnt > 50 Then Exit Do

                        Case Else  'エラー終了
                            ' ReadPgHandle has already shown its own message in its Finally block,
                            ' so the text is cleared here to avoid showing it twice.
                            strErrMsg = ""
                            Exit Sub
                    End Select
                Loop
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            '画面のコントロールを制御
            Me.Enabled = True
            Me.Cursor = System.Windows.Forms.Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' 起動PG情報読込
    ''' </summary>
    ''' <param name="PI_PgId">売上入力PGID</param>
    ''' <returns>戻り値：0=正常読込, 15=ログイン情報未登録</returns>
    Private Function ReadPgHandle(ByVal PI_PgId As String, ByRef PO_ErrMsg As String) As Integer
        ' Returns -255 for a blank program ID or a failed query, 15 when ExecuteAdapter returns
        ' Com01Err.Inv, and 0 otherwise.
        Dim rtn As Com01Def.Com01Err
        Dim selSql As String
        Dim ds As DataSet = Nothing
        Dim rt As Integer = -255

        Try
            PO_ErrMsg = ""

            ' The ID is trimmed before both the blank check and the query.
            PI_PgId = Trim(PI_PgId)
            PO_ErrMsg = ""
            ' A blank ID returns -255 with a message, which the Finally block shows.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Return rt
            End If

            selSql = ""
            ' Matches a row only when its HWND is non-zero, so an entry registered without a
            ' window handle does not count as started.
            selSql = selSql & "SELECT HWND FROM C14_ACTIVE_PG "
            selSql = selSql & " WHERE"
            selSql = selSql & "   HWND <> 0 AND "
            ' Single quotes in each value are doubled before being placed in the SQL text.
            selSql = selSql & "   PG_ID = '" & Replace(PI_PgId, "'", "''") & "' AND "
            selSql = selSql & "   TANID = '" & Replace(gstrTanmatu, "'", "''") & "' AND "
            selSql = selSql & "   KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            ds = New DataSet
            ' A negative return is a read failure. The other values are compared against
            ' Com01Err.Inv below.
            rtn = gcnnMain.ExecuteAdapter(selSql, ds, "")
            If rtn < 0 Then
                PO_ErrMsg = "起動PGテーブルの読み込みに失敗しました。"
                Return rt
            End If

            ' The 15 return sets no message, so the polling loop in the double-click handler keeps
            ' waiting silently.
            If rtn = Com01Def.Com01Err.Inv Then
                'ログイン情報未登録
                Return 15
            End If

            'エラーなしの為、戻り値に０をセット
            rt = 0
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If PO_ErrMsg <> "" Then
                MessageBox.Show(PO_ErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        ' Reached after the error Return statements and after the Catch block, which both leave rt
        ' at -255, and after the normal path with 0.
        Return rt
    End Function

    ''' <summary>
    ''' タイトルメニュー準備
    ''' </summary>
    Private Sub SetMyTitleMenu()

        Dim strErrMsg As String = ""
        Try
            ' FK01_SetTitleMenu fills the title menu first, so the loops below see the finished
            ' item list.
            FK01_SetTitleMenu(titleMenu)

            'ToolStripMenuItemのイベント設定
            For i As Integer = 0 To titleMenu.Items.Count - 1 'メニュー項目
                ' Only ToolStripMenuItem entries at the top level get the handler, and so do their
                ' direct dropdown items. Deeper submenu items are not wired.
                If TypeOf (titleMenu.Items(i)) Is ToolStripMenuItem Then 'トップメニュー
                    AddHandler CType(titleMenu.Items(i), ToolStripMenuItem).Click, AddressOf TitleMenuItem_Click

                    ' ToolStripMenuItemのコントロールを取得
                    Dim oParentMenuItem As ToolStripMenuItem = CType(titleMenu.Items(i), ToolStripMenuItem)
                    ' Every dropdown entry gets the handler, whatever its type, because
                    ' DropDownItems is not filtered.
                    For j As Integer = 0 To oParentMenuItem.DropDownItems.Count - 1
                        AddHandler oParentMenuItem.DropDownItems(j).Click, AddressOf TitleMenuItem_Click
                    Next
                End If
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' タイトルメニュークリック処理
    ''' </summary>
    Private Sub TitleMenuItem_Click(sender As Object, e As EventArgs)
        Dim strErrMsg As String = ""
        Try
            ' The sender is cast to ToolStripMenuItem; any exception is reported by the Catch
            ' block.
            Dim oMenu As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
            ' The Tag is treated as the program key passed to FK01_OpenPg. Items without a Tag,
            ' such as parents of dropdowns, do nothing when clicked.
            If oMenu.Tag IsNot Nothing Then
                Me.Cursor = Cursors.WaitCursor
                FK01_OpenPg(CStr(oMenu.Tag))
                ' The wait cursor stays for one second after FK01_OpenPg returns, blocking the UI
                ' thread for that time.
                Threading.Thread.Sleep(1000)
                Me.Cursor = Cursors.Default
            End If

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            strErrMsg = ex.Message + vbNewLine + vbNewLine + st.GetMethod.ReflectedType.ToString + vbNewLine + st.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "定期売上作成",
                                MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The default cursor is restored here as well, so an exception thrown by FK01_OpenPg
            ' does not leave the wait cursor showing.
            Me.Cursor = Cursors.Default
        End Try
    End Sub

End Class
