' Builds the daily transaction summary (取引日計表) screen. The user picks a business unit, a slip-date
' range and a transaction type; the search then fills m_ds with one DataTable per slip category,
' and the results are laid out on a fixed 38-row spread as column pairs of label and amount.
' MakeTorihikiList runs once from the constructor and fixes which slip code goes to which spread
' row. The ShowData_* methods read m_ds against those row lists and write the detail rows plus the
' totals in rows 34 to 37. F10 and F11 are enabled only after a successful display; they copy the
' spread cell by cell into an Excel template through PrintCommon and PrintData, then print,
' preview or save it. Window placement, the preview choice and the GyoZei option are read from the
' program's ini file in Load and the constructor, and written back in FormClosing.
Imports System.IO
Imports FarPoint.Win.Spread
Public Class FRM_LU44_001
    Inherits FRM_COM01_001

    ''' <summary>
    ''' Screen name shown as the title of every message box this form raises.
    ''' </summary>
    Private Const C_GAMEN_NAME As String = "取引日計表"

    ''' <summary>
    ''' These style names are registered on spd1 in SetSpdDefine and later assigned to columns by
    ''' name in ShowData, so a name changed in one place must be changed in the other.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText" '文字列セル
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight" '文字列セル(右詰め)
    Private Const C_STYLENAME_TEXT_CNTER As String = "styTextCnter" '文字列セル(センタリング)
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency" '金額セル

    Private Const C_XLS_SHEET_NM As String = "取引日計表"
    ''' <summary>
    ''' Row count passed to Page.Repeat in PrintData for the Excel template page.
    ''' </summary>
    Private Const C_DSN_PAGEROW As Integer = 50
    ''' <summary>
    ''' Fixed row count of the spread. Detail rows use rows 0 to 32, and rows 34 to 37 hold
    ''' subtotals and totals. ShowData colours the last four rows (38 - 4 = 34 through 37) as the
    ''' totals band, so changing this value moves that band.
    ''' </summary>
    Private Const C_MAX_ROW As Integer = 38

    Dim ds As DataSet = New DataSet()
    Private m_mode As MyMode     'フォームの表示状態

    '個人的な定数、変数の定義
    '・データを取得する対象となるデータセット名の定数
    '  (この画面内で一時的に利用するデータセット)
    Private m_ds As DataSet = Nothing               '条件に会う全てのデータが入ったデータセット

    Private m_Design_StartRow As Integer
    Private m_Design_Rows As Integer
    Private m_Design_KeiRows As Integer
    Private m_Design_PageRow As Integer

    ''' <summary>
    ''' Row maps for the six slip categories, filled only by MakeTorihikiList. Each entry pairs a
    ''' slip code with its label and spread row. MakeTorihikiList only appends, so a second call
    ''' would list every row twice.
    ''' </summary>
    Private m_ptList_Uri As New List(Of typTorihikiPoint)
    Private m_ptList_Sir As New List(Of typTorihikiPoint)
    Private m_ptList_Nyk As New List(Of typTorihikiPoint)
    Private m_ptList_Sha As New List(Of typTorihikiPoint)
    Private m_ptList_Nsk As New List(Of typTorihikiPoint)
    Private m_ptList_Prd As New List(Of typTorihikiPoint)

    ''' <summary>
    ''' Left column of each category's label/amount pair, indexed by the i that ShowData passes to
    ''' the ShowData_* methods; the amount always sits in the next column. Indexes 4 and 5 share
    ''' columns 8 and 9, and the stock-movement and production rows are placed on different rows so
    ''' they do not overwrite each other.
    ''' </summary>
    Private m_colIdx(5) As Integer

    ''' <summary>
    ''' Excel template file name built in the constructor. PrintCommon checks that it exists under
    ''' gstrXlsDirNm, and PrintData opens it as the report file.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' One spread row for a slip code. denkuCd is matched against the DENKU_CD column.
    ''' ShowData_NykSha strips a _MAE suffix before querying, while the _IN and _OUT suffixes of the
    ''' stock rows are queried as written. y is the 0-based spread row for both the label and the
    ''' amount.
    ''' </summary>
    Public Structure typTorihikiPoint
        Dim denkuCd As String
        Dim torihikiNm As String
        Dim y As Integer
    End Structure

    '処理モードの定義
    Private Enum MyMode As Integer
        ''' <summary>
        ''' SubChangeMode switches the panels and function keys per mode; only Hyoji enables F10 and
        ''' F11.
        ''' </summary>
        InitErr     '初期処理エラー（何もできない）
        Init        '初期処理完了時
        Hyoji       '印刷処理完了時
    End Enum

    ''' <summary>
    ''' Prepares the form before Load: template name, spread styles, the saved search option, the
    ''' business-unit combo, the row maps and the column map. An exception shows its message and
    ''' sets DialogResult to Abort. The early exits after SetSpdDefine or MakeTorihikiList rely on
    ''' those methods' own messages, so msgText stays empty and DialogResult is not changed on those
    ''' paths.
    ''' </summary>
    Public Sub New()
        InitializeComponent()

        Dim intRtn As Integer
        Dim msgText As String = ""
        Dim msgTitle As String = ""

        ' The template name joins the program ID and program name, so program ID P with name N
        ' gives FkHb_ListFmt_P_N.xlsx.
        Try
            '汎用プログラムからIniに書いてある名前を該当するプログラムにコピーする。
            m_ExcelTemplateNm = "FkHb_ListFmt" & "_" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '画面の初期化
            '  画面の表示状態を初期化中に設定
            Me.Text = lblFrmTitle.Text
            ' The search panel stays hidden until SubChangeMode(Init) in Load shows it; Fill
            ' docking makes it take whatever client area the title and foot panels leave.
            pnl1.Visible = False
            pnl1.Dock = System.Windows.Forms.DockStyle.Fill

            'Spread関連のパラメータを初期化します
            intRtn = SetSpdDefine()
            ' SetSpdDefine has already shown any error, so leaving here skips the rest of the
            ' setup without a second message.
            If intRtn <> 0 Then
                Exit Sub
            End If

            'コントロールを一番後ろへ
            pnl1.SendToBack()
            ' WinForms docks controls from the back of the z-order forward. After these three
            ' calls pnlTitle is laid out first, then pnlFoot, and the Fill-docked pnl1 receives
            ' the remaining space.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            '画面独自の初期化処理
            '  検索条件部分の初期化処理

            '  各種変数の初期化
            m_Joken.Initialize()

            '  最後に使っていた条件等をiniファイルから読み込む
            ReadIni()

            ' m_Joken.Initialize runs before ReadIni, so the GyoZei value just read from the ini
            ' is not reset. The combo is filled first and then set to the entry whose code matches
            ' m_Joken.JigyouCd.
            FK04.FK04_SetCombo_Jigyou(True, msgText, cboJigyou)
            FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)

            '取引種別(スプレッドの出力行番号)対応表の作成
            intRtn = MakeTorihikiList()
            ' Every ShowData_* method walks these lists, so a failure here leaves the form unable
            ' to display results.
            If intRtn < 0 Then
                Exit Sub
            End If

            ' Maps category index to left column: index 0 gives columns 0/1, 2 gives 2/3, 1 gives
            ' 4/5, 3 gives 6/7, and both 4 and 5 give 8/9. The sheet therefore needs at least ten
            ' columns.
            m_colIdx(0) = 0
            m_colIdx(2) = 2
            m_colIdx(1) = 4
            m_colIdx(3) = 6
            m_colIdx(4) = 8
            m_colIdx(5) = 8

        Catch ex As Exception
            ' StackTrace(0) taken inside Catch has this method as frame 0, so the message ends
            ' with the declaring class name and this method's name. Every method in this form
            ' builds its error text this way.
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            ' Abort marks the form as failed for whoever shows it; the form itself is not closed
            ' here.
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    ''' <summary>
    ''' Runs after the constructor. It registers this program as active, applies shortcuts, restores
    ''' the saved window state and preview choice, and presets the date range to the current month.
    ''' Any failure, whether an early exit or an exception, leaves blnInitOK False, and Finally then
    ''' switches to InitErr so every function key except F12 is disabled.
    ''' </summary>
    Private Sub FRM_LU44_001_Load(ByVal sender As Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim nowDate As Date = Now
        ' Takes the current date as text, removes its slashes, has Com06 reformat it as a slash
        ' year-month, then parses that back into a Date and formats it as yyyyMM. The result is
        ' the six-digit year-month used to build both default dates.
        Dim strYM As String = CDate(Com06.ToYMDFormat(Replace(nowDate.ToString, "/", ""), Com06.FORMAT_DATE_TYPE.SLASH_YM)).ToString("yyyyMM")
        Dim intRtn As Integer
        Dim strErrMsg As String = ""

        'フォームオープン時の初期処理
        Dim blnInitOK As Boolean = False

        Dim op_sign As String = ""

        Try
            'プログラムの起動場所をアクティブにする
            intRtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
            ' On failure this exits with blnInitOK still False, so Finally puts the form into
            ' InitErr.
            If intRtn < 0 Then Exit Sub

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '保存してあった画面の最大化/最小化状態(通常はWindowState.Maximized)にする
            intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", op_sign)
            ' VB's And evaluates both operands, which is harmless here. op_sign is compared
            ' against CStr of the enum, which is the enum's numeric text.
            If intRtn = 0 And op_sign <> "" Then
                ' A saved Maximized state is reapplied. A saved Minimized state restores nothing,
                ' so the form opens at its designer size. Any other saved value restores the saved
                ' size and position.
                If op_sign = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf op_sign = CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                Else
                    '起動時の大きさを引き継ぐ場合
                    '保存してあった画面の位置と大きさを復元する
                    intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", op_sign)
                    If intRtn = 0 And op_sign <> "" Then
                        ' CInt throws on text that is not a number. The exception is caught below
                        ' and the form falls into InitErr.
                        Me.Width = CInt(op_sign)
                    End If
                    intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", op_sign)
                    If intRtn = 0 And op_sign <> "" Then
                        Me.Height = CInt(op_sign)
                    End If
                    intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", op_sign)
                    If intRtn = 0 And op_sign <> "" Then
                        Me.Top = CInt(op_sign)
                    End If
                    intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", op_sign)
                    If intRtn = 0 And op_sign <> "" Then
                        Me.Left = CInt(op_sign)
                    End If
                End If
            End If

            intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", op_sign)
            ' Only the stored value "2" turns preview off; a missing key or any other value leaves
            ' preview on, matching the "1"/"2" written in FormClosing.
            If intRtn = 0 And op_sign = "2" Then
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            '初期表示=====================================================
            txtDenYmd_F.Text = strYM & "01"
            ' The From date is the first of the month (yyyyMM & "01"). The To date is whatever
            ' Com06_99toDD returns for the same year-month with day "99".
            txtDenYmd_T.Text = Com06.Com06_99toDD(strYM & "99")

            SubChangeMode(MyMode.Init)

            blnInitOK = True
        Catch ex As Exception
            Dim st As New StackTrace(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            ' Also covers the early Exit Sub after FK01_UpdateActivePG, where no message text is
            ' set.
            If blnInitOK = False Then
                SubChangeMode(MyMode.InitErr)
            End If
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' InitErr may already have been applied above; setting it again only repeats the
                ' same button changes.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Stores the window state, size, position and preview choice under this form's name in the
    ''' program ini file, then saves the search option through WriteIni. Load and ReadIni read the
    ''' same keys back on the next open.
    ''' </summary>
    Private Sub FRM_LU44_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        Dim strErrMsg As String = ""

        '保存する時は、常に、WindowState.Normalに戻す。
        '戻しておかないと、次のオープン時にその状態でWindow作成され、その後通常に戻すと悲惨なことになる。
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)

        '画面の位置と大きさを保存する
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        ' Preview is stored as "1" or "2" because Load treats only "2" as off.
        If chkPreview.Checked Then
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "2")
        End If

        '画面独自の検索条件部分を保存する
        Call WriteIni()
    End Sub

    ''' <summary>
    ''' F1 runs the same search as the search button. It is ignored while a drop-down list is open,
    ''' so the key reaches the list, and while the form is disabled, which btnSearch_Click and the
    ''' output handlers do during processing.
    ''' </summary>
    Private Sub FRM_LU44_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        '集計キー処理
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            'コンボボックス表示中なら検索は実行しない
            Exit Sub
        End If

        If Me.Enabled = False Then
            '処理中なら検索は実行しない
            Exit Sub
        End If

        Select Case e.KeyCode
            Case Keys.F1
                ' Handled stops further processing of F1 after the search has been started.
                e.Handled = True
                Call Me.btnSearch_Click(Nothing, Nothing)
        End Select

    End Sub

    '**********************************************************************************
    '処理名　：Spreadの初期設定（項目の設定）（引数版）
    '
    '戻り値　：0:正常、0以外：異常
    '**********************************************************************************
    Private Function SetSpdDefine() As Integer
        Dim intRtn As Integer
        Dim msgText As String = ""

        '戻り値の初期化
        SetSpdDefine = -255

        Try

            ' The sheet tab strip is shown even though only one sheet is used.
            spd1.TabStripPolicy = TabStripPolicy.Always

            'スプレッドの初期設定（親クラスの処理を呼ぶ）
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            spd1_Sheet1.OperationMode = OperationMode.Normal
            spd1_Sheet1.RowHeader.Visible = False                   '行ヘッダ非表示

            ' Each style registration is checked in turn; the first failure leaves the Try with
            ' the default failure value, and any text the helper put in msgText is shown in
            ' Finally.
            intRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT, msgText, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try
            intRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_RIGHT, msgText, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try
            intRtn = SpdComm.AddNamedStyle_Text(spd1, C_STYLENAME_TEXT_CNTER, msgText, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center)
            If intRtn <> 0 Then Exit Try
            ' Currency style for the amount columns, with a value range of plus or minus
            ' 99,999,999,999,999.
            intRtn = SpdComm.AddNamedStyle_Currency(spd1, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, msgText, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, CellType.LeadingZero.UseRegional)
            If intRtn <> 0 Then Exit Try

            SetSpdDefine = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If (msgText <> "") Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Opens the detail dialog FRM_LU44_002 modally. Only an OK result reruns the search;
    ''' cancelling leaves the current display unchanged. The dialog is disposed in Finally on every
    ''' path.
    ''' </summary>
    Private Sub btnSyosai_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSyosai.Click
        Dim msgText As String = ""
        Dim fForm As FRM_LU44_002 = Nothing

        Try
            fForm = New FRM_LU44_002

            Dim dlgRtn As DialogResult
            dlgRtn = fForm.ShowDialog(Me)
            If dlgRtn <> Windows.Forms.DialogResult.OK Then
                Exit Sub
            End If

            '集計ボタンを実行
            Call Me.btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
            ' Resets the form here in case the exception came from the search call after it had
            ' disabled the form.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If fForm IsNot Nothing Then
                fForm.Dispose()
                fForm = Nothing
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Runs a search and displays the result: validate the input, fetch into m_ds, check for data,
    ''' fill the spread, then switch to Hyoji. The form is disabled and the spread hidden for the
    ''' duration. Every Exit Sub still passes through Finally, which closes the progress dialog and
    ''' re-enables the form.
    ''' </summary>
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click

        Dim msgText As String = ""
        Dim intRtn As Integer

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The spread stays hidden if any step fails, so results from a previous search are not
            ' left visible after a failed search.
            spd1.Visible = False

            'エラーチェック
            intRtn = FncErrCheck()
            ' FncErrCheck has already shown its message and re-enabled the form, so this just
            ' stops.
            If intRtn < 0 Then
                Exit Sub
            End If

            '集計中・・・処理中メッセージ画面表示
            m_frmSyori = New FRM_COM09_001(Me, True, _
                            "データ取得中", _
                            "データ表示中")
            ' The progress dialog is created with two step captions (fetching and displaying).
            ' ShowData later sets its bar and counts one step per category. m_frmSyori is shared
            ' with PrintCommon and the output handlers, which close it in their Finally blocks.
            m_frmSyori.SetBarValue(1, 0, 0)

            '読込処理実行
            intRtn = GetTorihikiData()
            ' GetTorihikiData reports its own errors; the progress dialog is closed in Finally
            ' below.
            If intRtn < 0 Then
                Exit Sub
            End If

            '画面データのクリア
            If m_ds.Tables.Count = 0 Then
                ' No tables at all means nothing was fetched; this shows the zero-results message
                ' in Finally.
                msgText = "集計結果は０件でした。"
                Exit Sub
            End If

            ' Results are also treated as empty when tables exist but every one of them has zero
            ' rows; a single non-empty table is enough to display.
            Dim flgNone As Boolean = True
            For i As Integer = 0 To m_ds.Tables.Count - 1
                If m_ds.Tables(i).Rows.Count <> 0 Then
                    flgNone = False
                    Exit For
                End If
            Next
            If flgNone Then
                msgText = "集計結果は０件でした。"
                Exit Sub
            End If

            '取得データを画面に展開
            intRtn = ShowData()
            ' ShowData also sets its own message for a user cancel, so only the exit is needed
            ' here.
            If intRtn < 0 Then
                Exit Sub
            End If

            spd1.Visible = True
            'セル初期化方法
            spd1.ActiveSheet.SetActiveCell(0, 0)
            ' Setting the active cell twice, first aligned top/left and then to the nearest
            ' position, scrolls the spread back to its top-left corner after it is refilled.
            spd1.ShowActiveCell(VerticalPosition.Top, HorizontalPosition.Left)
            spd1.ActiveSheet.SetActiveCell(0, 0)
            spd1.ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
            FK01_FncToTopGamen(Me.Handle, msgText)

            ' Closed here on success and set to Nothing, so the Finally check below skips a second
            ' Close.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            ' Errors while closing the progress dialog are deliberately swallowed so that the form
            ' is always re-enabled afterwards.
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '**********************************************************************************
    '処理名　：エラーチェック
    '
    '戻り値　：0:正常、0以外：異常
    '**********************************************************************************
    Private Function FncErrCheck() As Integer

        ' Validates the date range before any fetch. Returns 0 when valid; otherwise it moves
        ' focus to the offending box, shows the message itself and returns -255.
        Dim msgText As String = ""

        'エラーチェック（該当データなしは別なため、エラーチェック時点ではOK）
        FncErrCheck = -255

        Try
            ' Checks run in order, so only the first problem found is reported.
            If txtDenYmd_F.Text.Trim = "" Then
                Me.ActiveControl = txtDenYmd_F
                msgText = "伝票日付(From)の入力は必須です"
            ElseIf txtDenYmd_T.Text.Trim = "" Then
                Me.ActiveControl = txtDenYmd_T
                msgText = "伝票日付(To)の入力は必須です"
            ElseIf txtDenYmd_F.Text > txtDenYmd_T.Text Then
                Me.ActiveControl = txtDenYmd_F
                msgText = "伝票日付の範囲指定が不正です"
            Else
                FncErrCheck = 0
                Exit Try
            End If

            ' Re-enables the form before showing the message, because the caller disabled it and
            ' the user must be able to correct the input.
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            msgText = ""        '再度ここでメッセージを出さない

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Copies the on-screen conditions into m_Joken and rebuilds m_ds through the inherited
    ''' GetData, which reads m_Joken. Returns 0 on success and -255 otherwise; any message from
    ''' GetData is shown here.
    ''' </summary>
    Private Function GetTorihikiData() As Integer
        Dim msgText As String = ""
        Dim intRtn As Integer

        '処理結果=False（既定値）
        GetTorihikiData = -255

        Try
            '画面の検索条件を取得
            m_Joken.JigyouNm = cboJigyou.SelectedItem.Text
            ' Throws if nothing is selected in the combo; the exception is caught below and
            ' reported with this method's name.
            m_Joken.JigyouCd = cboJigyou.SelectedItem.Tag.ToString
            m_Joken.DenYmdFr = txtDenYmd_F.Text
            m_Joken.DenYmdTo = txtDenYmd_T.Text

            ' The first checked radio button wins. When none of Kake, Cash or Mae is checked, the
            ' filter falls back to All.
            Select Case True
                Case radTorihikiKake.Checked
                    m_Joken.Torihiki = enmJokenTorihiki.Kake
                Case radTorihikiCash.Checked
                    m_Joken.Torihiki = enmJokenTorihiki.Cash
                Case radTorihikiMae.Checked
                    m_Joken.Torihiki = enmJokenTorihiki.Mae
                Case Else
                    m_Joken.Torihiki = enmJokenTorihiki.All
            End Select

            ' The previous result set is disposed and replaced before each fetch, so a failed
            ' fetch leaves an empty DataSet rather than old data.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet()

            ' GetData fills m_ds and returns a negative value on failure, with its text placed in
            ' msgText.
            intRtn = GetData(m_ds, msgText)
            If intRtn < 0 Then
                Exit Function
            End If

            GetTorihikiData = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Rebuilds the whole spread from m_ds. It resets the sheet to C_MAX_ROW empty rows, styles
    ''' each column pair, and calls the category writer for i = 0 to 5, updating the progress dialog
    ''' after each one. A user cancel is checked between categories. Finally it colours the totals
    ''' band and switches to Hyoji.
    ''' </summary>
    Private Function ShowData() As Integer
        Dim msgText As String = ""
        Dim intRtn As Integer
        Dim generalNsk As Decimal

        ShowData = -255

        Try
            m_frmSyori.SetBarValue(5, 0, 0)

            With spd1_Sheet1
                ' Setting RowCount to 0 first clears all cell values, styles and borders from the
                ' previous search before the fixed rows are recreated.
                .RowCount = 0
                .RowCount = C_MAX_ROW

                For i As Integer = 0 To 5
                    ' i = 5 is skipped because production shares columns 8/9 with index 4, which
                    ' are already styled in the previous pass.
                    If i <> 5 Then
                        .Cells(0, m_colIdx(i), .RowCount - 1, m_colIdx(i)).StyleName = C_STYLENAME_TEXT
                        .Cells(0, m_colIdx(i), .RowCount - 1, m_colIdx(i)).BackColor = gcolorLightBlue
                        .Cells(0, m_colIdx(i) + 1, .RowCount - 1, m_colIdx(i) + 1).StyleName = C_STYLENAME_CURRENCY
                        ' Draws horizontal lines inside the amount column from row 0 to the last
                        ' row, and no outline.
                        Call SpdWriteKeisen(0, m_colIdx(i) + 1, .RowCount, 1, False, False, False, False, False, True)
                    End If

                    Select Case i
                        Case 0, 1
                            intRtn = ShowData_UriSir(i)
                            If intRtn < 0 Then Exit Function
                        Case 2, 3
                            intRtn = ShowData_NykSha(i)
                            If intRtn < 0 Then Exit Function
                        Case 4
                            ' The stock-movement total is reset before ShowData_Nsk fills it by
                            ' reference, then handed to ShowData_Prd for the combined total. This
                            ' is why 4 must run before 5.
                            generalNsk = 0
                            intRtn = ShowData_Nsk(i, generalNsk)
                            If intRtn < 0 Then Exit Function
                        Case 5
                            intRtn = ShowData_Prd(i, generalNsk)
                            If intRtn < 0 Then Exit Function
                    End Select

                    '進捗ダイアログの表示を１つ進める
                    m_frmSyori.CountUp(1)
                    ' DoEvents lets the progress dialog repaint and register a cancel click during
                    ' the loop.
                    Application.DoEvents()

                    ' A cancel leaves the spread partly filled and returns -255, so
                    ' btnSearch_Click keeps it hidden.
                    If m_frmSyori.CancelClicked Then
                        msgText = "処理を中止しました。"
                        Exit Function
                    End If
                Next i

                ' Colours rows RowCount-4 to RowCount-1 (34 to 37 with 38 rows) across every
                ' column.
                .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                .Cells(.RowCount - 4, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore

            End With

            SubChangeMode(MyMode.Hyoji)

            ShowData = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the sales or purchase column. Each slip code gets its pre-tax amount (ZEIOFF) on its
    ''' row, and the base codes also get tax (ZEI) on the row below. It then writes the pre-tax
    ''' total in row 34, the tax total in row 35 and their sum in row 37.
    ''' </summary>
    Private Function ShowData_UriSir(ByVal PI_typeNo As enmDataType) As Integer
        Dim msgText As String = ""
        Dim ptList As List(Of typTorihikiPoint)
        Dim intRtn As Integer
        ' Holds a spread row number despite its name.
        Dim dblWork As Integer

        ShowData_UriSir = -255

        'データが取れた場合の処理
        Dim zeioff As Decimal = 0
        Dim zei As Decimal = 0

        Try
            If PI_typeNo = enmDataType.Uri Then
                ptList = m_ptList_Uri
            Else
                ptList = m_ptList_Sir
            End If

            ' Tables are looked up by the category number converted to text, so GetData must name
            ' each table by its category number.
            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            ' The list is chosen by comparing with enmDataType.Uri, and every other value gets the
            ' purchase list.
            Dim x As Integer = m_colIdx(PI_typeNo)
            Dim dr() As DataRow

            With spd1_Sheet1
                For i As Integer = 0 To ptList.Count - 1
                    Dim pt As typTorihikiPoint = ptList(i)

                    .Cells(pt.y, x).Text = pt.torihikiNm
                    .Cells(pt.y, x + 1).Value = 0
                    ' Only the first matching row is read for each code. A code with no row keeps
                    ' the 0 written just above.
                    dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "'")
                    If dr.Length <> 0 Then
                        .Cells(pt.y, x + 1).Value = CDec(dr(0).Item("ZEIOFF"))
                        zeioff += CDec(dr(0).Item("ZEIOFF"))
                    End If

                    '[消費税]は売上・仕入時だけ表示させる
                    '症状：消費税をエクセル出力すると、消費税金額が入っていないときは０円が入っている
                    If pt.denkuCd = "510" Or pt.denkuCd = "520" Or pt.denkuCd = "530" _
                        Or pt.denkuCd = "110" Or pt.denkuCd = "120" Or pt.denkuCd = "130" Then
                        ' Only the base codes 510/520/530 and 110/120/130 get a tax row; returns,
                        ' discounts and expenses leave the row below empty.
                        .Cells(pt.y + 1, x + 1).Value = 0
                        If dr.Length <> 0 Then
                            .Cells(pt.y + 1, x + 1).Value = CDec(dr(0).Item("ZEI"))
                            zei += CDec(dr(0).Item("ZEI"))
                        End If
                    End If

                    ' Draws a bottom line under the two-row block (amount row plus tax row) in the
                    ' label column.
                    Call SpdWriteKeisen(pt.y, x, 2, 1, False, False, False, True, False, False)

                Next i

                '取引単位の小計(取引金額合計)と消費税の合計
                '上の行に適用できる罫線(KeyArea範囲)＋元の罫線色を設定
                dblWork = 34
                .Cells(dblWork, x).Text = "* 取引金額合計 *"     'NO.130 2012/05/24
                ' Example: if 510 has ZEIOFF 1000 and ZEI 100 and 520 has ZEIOFF 500 and ZEI 50,
                ' row 34 shows 1500, row 35 shows 150 and row 37 shows 1650.
                .Cells(dblWork, x + 1).Value = zeioff
                ' The top line here separates the detail rows from the totals.
                Call SpdWriteKeisen(dblWork, x, 2, 1, True, False, False, True, False, False)

                dblWork = 35
                .Cells(dblWork, x).Text = "* 消費税合計 *"       'NO.130 2012/05/24
                .Cells(dblWork, x + 1).Value = zei

                dblWork = 37
                If PI_typeNo = enmDataType.Uri Then
                    .Cells(dblWork, x).Text = "* 売上合計 *"        'NO.130 2012/05/24
                Else
                    .Cells(dblWork, x).Text = "* 仕入合計 *"        'NO.130 2012/05/24
                End If
                .Cells(dblWork, x + 1).Value = zeioff + zei

            End With

            ShowData_UriSir = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the receipt or payment column. Under the Cash filter it writes nothing, leaving the
    ''' column empty. Otherwise it fills each code's row according to three rules (advance rows,
    ''' transfer rows, everything else), then writes the column total in row 37. Row 34 gets only a
    ''' border in this column.
    ''' </summary>
    Private Function ShowData_NykSha(ByVal PI_typeNo As enmDataType) As Integer
        Dim msgText As String = ""
        Dim ptList As List(Of typTorihikiPoint)
        Dim intRtn As Integer

        ShowData_NykSha = -255

        Dim dblWork As Decimal = 0

        Try
            If PI_typeNo = enmDataType.Nyk Then
                ptList = m_ptList_Nyk
            Else
                ptList = m_ptList_Sha
            End If

            ' Returns success early, so ShowData continues with an empty but styled column.
            If m_Joken.Torihiki = enmJokenTorihiki.Cash Then
                ShowData_NykSha = 0
                Exit Function
            End If


            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            Dim x As Integer = m_colIdx(PI_typeNo)

            Dim dr() As DataRow
            Dim dblKin As Decimal

            With spd1_Sheet1
                For i As Integer = 0 To ptList.Count - 1
                    Dim pt As typTorihikiPoint = ptList(i)

                    .Cells(pt.y, x).Text = pt.torihikiNm
                    .Cells(pt.y, x + 1).Value = 0
                    ' Advance-transfer rows (689_MAE, 389_MAE) are skipped under the Kake filter.
                    ' Otherwise they re-query the plain code and show its amount with the sign
                    ' reversed.
                    If pt.denkuCd.EndsWith("_MAE") Then
                        If m_Joken.Torihiki <> enmJokenTorihiki.Kake Then
                            dr = dt.Select("DENKU_CD = '" & pt.denkuCd.Replace("_MAE", "") & "'")
                            If dr.Length <> 0 Then
                                '前受/前払取り込み符号反転(マイナスをプラス・プラスをマイナス)
                                .Cells(pt.y, x + 1).Value = CDec(dr(0).Item("KIN")) * -1
                                ' Example: with the All filter and code 689 at KIN 3000, row 18
                                ' shows 3000, row 32 shows -3000, and the pair adds 0 to the
                                ' column total.
                                dblWork += CDec(dr(0).Item("KIN")) * -1
                            End If
                        End If
                    ElseIf pt.denkuCd = "689" Or pt.denkuCd = "389" Then
                        If m_Joken.Torihiki <> enmJokenTorihiki.Mae Then
                            dr = dt.Select("DENKU_CD = '" & pt.denkuCd.Replace("_MAE", "") & "'")
                            If dr.Length <> 0 Then
                                .Cells(pt.y, x + 1).Value = CDec(dr(0).Item("KIN"))
                                dblWork += CDec(dr(0).Item("KIN"))
                            End If
                        End If
                    Else
                        ' Some rows gather several codes. For example, 612 also sums 621, 622 and
                        ' 623, and 617 also sums 631, with the same pattern for 312 and 317 on the
                        ' payment side.
                        Select Case pt.denkuCd
                            Case "612"
                                dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "' OR DENKU_CD = '621' OR DENKU_CD = '622' OR DENKU_CD = '623'")
                            Case "617"
                                dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "' OR DENKU_CD = '631'")
                            Case "312"
                                dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "' OR DENKU_CD = '321' OR DENKU_CD = '322' OR DENKU_CD = '323'")
                            Case "317"
                                dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "' OR DENKU_CD = '331'")
                            Case Else
                                dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "'")
                        End Select
                        If dr.Length <> 0 Then
                            dblKin = 0
                            ' Unlike the other writers, this branch adds up every matching row
                            ' instead of taking only the first.
                            For j As Integer = 0 To dr.Length - 1
                                '減額・割引の場合の符号を反転-変更なし （社内打合せ NO.130 2012/05/23) *勘定奉行上マイナスとしている為
                                dblKin += CDec(dr(j).Item("KIN"))       '符号反転はしない修正 2012/05/23
                            Next j

                            .Cells(pt.y, x + 1).Value = dblKin
                            dblWork += dblKin
                        End If
                    End If

                    Call SpdWriteKeisen(pt.y, x, 2, 1, False, False, False, True, False, False)
                Next i

                '取引単位の小計(取引金額合計)の上の行に適用できる罫線(KeyArea範囲)＋元の罫線色を設定
                Call SpdWriteKeisen(34, x, 2, 1, True, False, False, True, False, False)

                '入金合計・支払合計
                'NO.130 掛取引で 入金合計・支払合計を追加する 2012/05/24
                Dim y As Integer = 37
                If PI_typeNo = enmDataType.Nyk Then
                    .Cells(y, x).Text = "* 入金合計 *"           '新規NO 130 2012/05/24
                Else
                    .Cells(y, x).Text = "* 支払合計 *"           '新規NO 130 2012/05/24
                End If
                ' The total at row 37 is the sum of all values written above, including the
                ' reversed advance rows.
                .Cells(y, x + 1).Value = dblWork

            End With

            ShowData_NykSha = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the stock in/out column: one KIN amount per code on rows 0 to 6, and their sum at row
    ''' 34. The sum is also returned through PO_GokeiKin for ShowData_Prd.
    ''' </summary>
    Private Function ShowData_Nsk(ByVal PI_typeNo As enmDataType,
                                   ByRef PO_GokeiKin As Decimal) As Integer
        Dim msgText As String = ""
        Dim ptList As List(Of typTorihikiPoint)
        Dim intRtn As Integer

        ShowData_Nsk = -255

        Dim dblWork As Decimal = 0

        Try
            ' Zeroed first so the caller receives 0 rather than a stale value if this method
            ' fails.
            PO_GokeiKin = 0

            ptList = m_ptList_Nsk

            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            Dim x As Integer = m_colIdx(PI_typeNo)

            Dim dr() As DataRow

            With spd1_Sheet1
                For i As Integer = 0 To ptList.Count - 1
                    Dim pt As typTorihikiPoint = ptList(i)

                    .Cells(pt.y, x).Text = pt.torihikiNm
                    .Cells(pt.y, x + 1).Value = 0
                    ' The 713_IN and 713_OUT rows are queried with their suffixes, so the stock
                    ' table must carry those exact codes.
                    dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "'")
                    If dr.Length <> 0 Then
                        .Cells(pt.y, x + 1).Value = CDec(dr(0).Item("KIN"))
                        dblWork += CDec(dr(0).Item("KIN"))
                    End If
                    Call SpdWriteKeisen(pt.y, x, 2, 1, False, False, False, True, False, False)
                Next i

                Dim y As Integer = 34
                .Cells(y, x).Text = "* 入出庫合計 *"     'NO.130 2012/05/24
                .Cells(y, x + 1).Value = dblWork

            End With

            ' Only set after the whole column has been written.
            PO_GokeiKin = dblWork

            ShowData_Nsk = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes the production row (code A10 at row 12) into the same columns as the stock movements.
    ''' It puts the production total at row 35 and, at row 37, that total plus PI_NskGokeiKin from
    ''' ShowData_Nsk.
    ''' </summary>
    Private Function ShowData_Prd(ByVal PI_typeNo As enmDataType,
                                   ByVal PI_NskGokeiKin As Decimal) As Integer
        Dim msgText As String = ""
        Dim ptList As List(Of typTorihikiPoint)
        Dim intRtn As Integer

        ShowData_Prd = -255

        Dim dblWork As Decimal = 0

        Try
            ptList = m_ptList_Prd

            Dim dt As DataTable = m_ds.Tables(CStr(PI_typeNo))
            Dim x As Integer = m_colIdx(PI_typeNo)

            Dim dr() As DataRow

            With spd1_Sheet1
                For i As Integer = 0 To ptList.Count - 1
                    Dim pt As typTorihikiPoint = ptList(i)

                    .Cells(pt.y, x).Text = pt.torihikiNm
                    .Cells(pt.y, x + 1).Value = 0
                    dr = dt.Select("DENKU_CD = '" & pt.denkuCd & "'")
                    If dr.Length <> 0 Then
                        .Cells(pt.y, x + 1).Value = CDec(dr(0).Item("KIN"))
                        dblWork += CDec(dr(0).Item("KIN"))
                    End If
                    ' Unlike the other writers, this draws both top and bottom lines around its
                    ' block.
                    Call SpdWriteKeisen(pt.y, x, 2, 1, True, False, False, True, False, False)
                Next i

                '取引単位の小計(取引金額合計)の上の行に適用できる罫線(KeyArea範囲)＋元の罫線色を設定
                Call SpdWriteKeisen(34, x, 2, 1, True, False, False, True, False, False)

                Dim y As Integer = 35
                .Cells(y, x).Text = "* 生産合計 *"           '新規NO130 2012/05/24
                .Cells(y, x + 1).Value = dblWork

                y = 37
                .Cells(y, x).Text = "* 入出庫・生産合計 *"     'NO.130 2012/05/24
                ' Example: stock total 2000 and production 5000 give 7000 at row 37.
                .Cells(y, x + 1).Value = dblWork + PI_NskGokeiKin

            End With

            ' Repeats the mode switch that ShowData also makes after the loop.
            SubChangeMode(MyMode.Hyoji)

            ShowData_Prd = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Draws thin gray lines on a cell range of spd1_Sheet1 starting at the given top-left cell and
    ''' spanning the given row and column counts. Each flag adds one side; a False flag passes
    ''' Nothing for that side. Returns 0, or -255 after showing an error.
    ''' </summary>
    Private Function SpdWriteKeisen(ByVal PI_TopRow As Integer, _
                                  ByVal PI_LeftCol As Integer, _
                                  ByVal PI_RowCount As Integer, _
                                  ByVal PI_ColCoount As Integer, _
                                  ByVal PI_LineTop As Boolean, _
                                  ByVal PI_LineLeft As Boolean, _
                                  ByVal PI_LineRight As Boolean, _
                                  ByVal PI_LineBottom As Boolean, _
                                  ByVal PI_InnerV As Boolean, _
                                  ByVal PI_InnerH As Boolean) As Integer

        Dim msgText As String = ""
        Dim intRtn As Integer

        SpdWriteKeisen = -255

        Try
            '罫線を設定する
            Dim KeyTopSide As FarPoint.Win.ComplexBorderSide = Nothing
            Dim KeyLeftSide As FarPoint.Win.ComplexBorderSide = Nothing
            Dim KeyRightSide As FarPoint.Win.ComplexBorderSide = Nothing
            Dim KeyBottomSide As FarPoint.Win.ComplexBorderSide = Nothing

            With spd1_Sheet1
                ' The range starts at (PI_TopRow, PI_LeftCol) and spans PI_RowCount rows by
                ' PI_ColCoount columns; for example (34, 4, 2, 1) covers rows 34 and 35 of column
                ' 4.
                Dim KeyArea As New FarPoint.Win.Spread.Model.CellRange(PI_TopRow, PI_LeftCol, PI_RowCount, PI_ColCoount)
                If PI_LineTop Then
                    KeyTopSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineLeft Then
                    KeyLeftSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineRight Then
                    KeyRightSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                If PI_LineBottom Then
                    KeyBottomSide = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                ' ComplexBorder takes its sides in the order left, top, right, bottom, which is
                ' why the variables are passed in this order.
                .SetOutlineBorder(KeyArea, New FarPoint.Win.ComplexBorder(KeyLeftSide, KeyTopSide, KeyRightSide, KeyBottomSide))

                Dim KeyInsideH_side As FarPoint.Win.ComplexBorderSide = Nothing
                If PI_InnerV Then
                    KeyInsideH_side = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                Dim KeyInsideV_side As FarPoint.Win.ComplexBorderSide = Nothing
                If PI_InnerH Then
                    KeyInsideV_side = New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, Color.Gray)
                End If
                ' For the inside border, PI_InnerV fills the first (left) side argument and
                ' PI_InnerH the fourth (bottom) one.
                .SetInsideBorder(KeyArea, New FarPoint.Win.ComplexBorder(KeyInsideH_side, Nothing, Nothing, KeyInsideV_side))
            End With

            SpdWriteKeisen = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Keeps To from being earlier than From by copying From into it. Because this is a string
    ''' comparison, an empty To also compares as earlier and is filled with From.
    ''' </summary>
    Private Sub txtDenYmd_F_Validated(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtDenYmd_F.Validated
        If txtDenYmd_T.Text < txtDenYmd_F.Text Then
            txtDenYmd_T.Text = txtDenYmd_F.Text
        End If
    End Sub

    '**********************************************************************************
    '処理名　：モード別表示処理
    '関数名　：SubChangeMode
    '引数１　：PI_Mode     : 表示モード(MyMode)
    '戻り値　：-
    '**********************************************************************************
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim msgText As String = ""

        Try
            '表示モード別の処理
            Select Case PI_Mode
                ' After an initialisation error everything is hidden and F5 to F11 are disabled,
                ' leaving only F12 to close the form.
                Case MyMode.InitErr     '初期処理でエラー
                    pnl1.Visible = False
                    spd1.Visible = False

                    'ボタン
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    'F12=終了

                Case MyMode.Init     '初期処理完了時
                    ' Ready for input: the conditions panel shows, no results are shown yet, and
                    ' focus goes to the business-unit combo.
                    pnl1.Visible = True
                    spd1.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                    Me.ActiveControl = cboJigyou

                Case MyMode.Hyoji    '印刷処理完了時
                    ' Results are shown; only F10 (print) and F11 (Excel) are enabled, since both
                    ' read the filled spread.
                    spd1.Visible = True

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)


                ' An unknown mode shows an error, but m_mode is still set to it below.
                Case Else
                    msgText = "入力パラメータが不正です。" & vbCrLf _
                            & "PI_Mode = " & PI_Mode & "  SubChangeModeプロシージャ"
            End Select

            ' m_mode records the last mode applied.
            m_mode = PI_Mode
            Exit Sub
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5, F6, F8 and F9 have no action on this screen; SubChangeMode also keeps them disabled.
    ''' </summary>
    Protected Overrides Sub SubF5Syori()
        'nop
    End Sub
    Protected Overrides Sub SubF6Syori()
        'nop
    End Sub
    Protected Overrides Sub SubF8Syori()
        'nop
    End Sub
    Protected Overrides Sub SubF9Syori()
        'nop
    End Sub

    ''' <summary>
    ''' Prints or previews the report. It picks a printer, makes it the default, builds the report
    ''' from the spread through PrintCommon, then either shows the preview or prints directly.
    ''' Finally restores the default printer and closes any leftover progress dialog.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim intRtn As Integer
        Dim msgText As String = ""
        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            Dim printerName As String = ""
            Dim isSameName As Boolean = False
            Dim oneNm As String = ""
            ' Reads the printer name saved under ZenkaiPrinterName for this form.
            Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", printerName)

            '前回と同じ又は指定のプリンタが設定されているかチェック
            Dim firstPNm As String = ""
            ' Com02_CheckWanPrinter returns a printer name, or an empty string, and sets oneNm.
            ' oneNm is used when the returned name is empty.
            firstPNm = Com02.Com02_CheckWanPrinter(printerName, oneNm, isSameName)
            If firstPNm <> "" Then
            Else
                firstPNm = oneNm

                ' Direct printing with no printer stops here. With preview on, an empty printer
                ' name is allowed and the run continues.
                If Not chkPreview.Checked And firstPNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & "プリンタを設定してください", C_GAMEN_NAME, MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If

            ' Finally below switches the default back to gstrDefaultPrinterNm on every path,
            ' including this method's early exits.
            Call FK01_SetDefaultPrinter(firstPNm)

            ' PrintCommon returns its error text in msgText, which is shown in Finally.
            intRtn = PrintCommon(False, msgText)
            If intRtn < 0 Then
                Exit Sub
            End If

            ' The preview takes the sheet name, an output path in the temp folder named after the
            ' sheet, and the chosen printer.
            Dim pView As FRM_COM01_Preview = _
                New FRM_COM01_Preview(C_XLS_SHEET_NM, _
                                      gstrMyTmpDirNm & "\" & C_XLS_SHEET_NM, _
                                      firstPNm)
            Try
                pView.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                ' The preview checkbox chooses between an interactive preview and printing
                ' straight to the printer.
                If chkPreview.Checked Then
                    pView.ShowDialog(Me)
                Else
                    pView.PrintDirect()
                End If
            Finally
                pView.Dispose()
                pView = Nothing
            End Try
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                ' A failed PrintCommon can leave its progress dialog open; it is closed here.
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the displayed report to an .xlsx file chosen by the user, then opens that file. It
    ''' uses the same PrintCommon pipeline as printing, with a preview object that writes to the
    ''' chosen path instead of a printer.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim intRtn As Integer
        Dim msgText As String = ""

        Try
            ' The sheet has no rows when nothing has been displayed, which SubChangeMode normally
            ' prevents by keeping F11 disabled.
            If spd1_Sheet1.RowCount = 0 Then
                msgText = "出力するデータがありません"
                Exit Try
            End If

            Dim rtnFilePath As String = ""
            ' Suggests 取引日計表.xlsx in the temp folder; a negative result, such as a cancelled
            ' dialog, ends the export.
            intRtn = Com08.COM08_ShowOpenFileDialog("保存先のファイルを指定してください", _
                                             "取引日計表.xlsx", gstrMyTmpDirNm, rtnFilePath, msgText)

            If intRtn < 0 Then
                Exit Try
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            ' The form is disabled only after the file is chosen, so the dialog stays usable.
            intRtn = PrintCommon(True, msgText)
            If intRtn < 0 Then
                Exit Try
            End If

            Dim pView As FRM_COM01_Preview = _
                New FRM_COM01_Preview(C_XLS_SHEET_NM, _
                                      rtnFilePath, _
                                      "")
            Try
                pView.SetDocument(XlsxReport1.GetDocument(C_XLS_SHEET_NM))

                ' The path passed at construction is where ExcelOutDirect writes the file.
                pView.ExcelOutDirect()
            Finally
                pView.Dispose()
                pView = Nothing
            End Try

            ' Opens the saved file with the application Windows associates with it.
            System.Diagnostics.Process.Start(rtnFilePath)
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    Call FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Shared by print and export. It checks that the Excel template exists, opens a progress
    ''' dialog, and runs PrintData. Errors come back through PO_ErrMsg for the caller to show. On
    ''' failure the progress dialog is left open in m_frmSyori, and the callers' Finally blocks
    ''' close it.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                                ByRef PO_ErrMsg As String) As Integer
        Dim intRtn As Integer

        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            ' A missing template returns -255 with the full expected path in the message.
            intRtn = Com05.Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False)
            If intRtn <> 0 Then
                Dim tmp As String = m_ExcelTemplateNm
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf _
                    & "(" & gstrXlsDirNm & "\" & tmp & ")"
                Exit Try
            End If

            ' This replaces m_frmSyori; the search's dialog has already been closed by then.
            m_frmSyori = New FRM_COM09_001(Me, True, _
                           "データ出力中")

            m_frmSyori.SetBarValue(1, 0, 0)

            intRtn = PrintData(PI_ForExcel)
            If intRtn < 0 Then
                Exit Try
            End If

            'Helpボタンをtopへ (2011/02/04) ADD
            FK01_FncToTopGamen(Me.Handle, PO_ErrMsg)

            ' Closed only on success; failed runs leave it for the caller.
            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
            ' The error text goes back through PO_ErrMsg and is not shown here.
            Exit Function
        Finally
        End Try
    End Function

    ''' <summary>
    ''' Fills the loaded template from the spread: header markers first (company, business unit,
    ''' transaction filter, date range, creation date), then every label and amount cell. A user
    ''' cancel is checked after each cell. Returns 0 when complete and -255 on cancel or error,
    ''' showing its own message.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim msgText As String = ""
        Dim intRtn As Integer

        PrintData = -255

        Try
            With XlsxReport1

                ' The progress bar maximum is set from the number of tables in m_ds.
                m_frmSyori.SetBarValue(m_ds.Tables.Count - 1, 0, 0) '#### 2011/02/25 ADD

                ' The template under gstrXlsDirNm becomes the report file, and the sheet named
                ' C_XLS_SHEET_NM in it is used as the page.
                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(C_XLS_SHEET_NM)
                .Report.File()

                .Page.Start(C_XLS_SHEET_NM, "1") 'ここにデータが2種類設定できる
                ' Repeats the page layout for C_DSN_PAGEROW rows.
                .Page.Repeat(1, C_DSN_PAGEROW)

                ' Cells are located by marker text in the template (such as **会社名), so the
                ' template must contain these exact markers.
                .Cell("**会社名", 0, 0).Value = gstrKaiMei
                .Cell("**営業所名", 0, 0).Value = m_Joken.JigyouNm
                ' Prints the filter that m_Joken stored at search time, not the current radio
                ' selection.
                Select Case m_Joken.Torihiki
                    Case enmJokenTorihiki.Kake
                        .Cell("**取引対象", 0, 0).Value = "取引対象：掛"
                    Case enmJokenTorihiki.Cash
                        .Cell("**取引対象", 0, 0).Value = "取引対象：現金"
                    Case enmJokenTorihiki.Mae
                        .Cell("**取引対象", 0, 0).Value = "取引対象：前受"
                    Case Else
                        .Cell("**取引対象", 0, 0).Value = "取引対象：全て"
                End Select

                ' Uses the dates from the last search, so input changed since then does not reach
                ' the report.
                .Cell("**伝票日付", 0, 0).Value = "範囲 ： " & Com06.Com06_DayFmt(m_Joken.DenYmdFr) & " ～ " & Com06.Com06_DayFmt(m_Joken.DenYmdTo)
                .Cell("**作成日", 0, 0).Value = Format(Now(), "yyyy/MM/dd") & "作成"

                ' Steps through the even columns, so each pass reads one label column x and its
                ' amount column x+1. Example: spread cell (row 8, column 4) goes to the **取引区分名
                ' cell at (4, 8), and its amount from column 5 goes to **取引金額 at (4, 8).
                For x As Integer = 0 To spd1_Sheet1.ColumnCount - 1 Step 2
                    For y As Integer = 0 To spd1_Sheet1.RowCount - 1
                        ' The number format is set on rows y and y+1 of the amount marker.
                        .Cell("**取引金額", x, y).Attr.Format = "#,##0"
                        .Cell("**取引金額", x, y + 1).Attr.Format = "#,##0"

                        .Cell("**取引区分名", x, y).Value = spd1_Sheet1.Cells(y, x).Text
                        ' Value, not Text, is copied for amounts so the Excel cell receives a
                        ' number and the #,##0 format applies.
                        .Cell("**取引金額", x, y).Value = spd1_Sheet1.Cells(y, x + 1).Value

                        ' CountUp(0) does not move the bar; together with DoEvents it keeps the
                        ' dialog responsive during the cell loop.
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()
                        ' A cancel stops the copy part-way; Finally still ends the page and the
                        ' report.
                        If m_frmSyori.CancelClicked Then
                            msgText = "処理を中止しました。"
                            Exit Try
                        End If
                    Next y
                Next x

                .Page.End()
                .Report.End()
            End With

            PrintData = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            ' End is called again here so a cancelled or failed run also closes the page and the
            ' report. On the normal path this repeats the calls above, and any error from them is
            ' swallowed.
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Builds the fixed layout: each list entry ties a slip code to its label and spread row. Sales
    ''' and purchases use 12 rows each at even rows 0 to 22, leaving the odd row below for tax.
    ''' Receipts and payments use 17 rows each at rows 0 to 32. Stock movement uses rows 0 to 6, and
    ''' production uses row 12. Rows 34 to 37 stay free for totals.
    ''' </summary>
    Private Function MakeTorihikiList() As Integer
        Dim msgText As String = ""

        '処理結果=False（既定値）
        MakeTorihikiList = -255

        Try
            '売上伝票の並び
            With m_ptList_Uri
                ' typTorihikiPoint is a structure, so Add stores a copy; the fresh New before each
                ' entry clears all fields of tmp.
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                tmp.denkuCd = "510"
                tmp.y = 0
                tmp.torihikiNm = "掛売上"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "511"
                tmp.y = 2
                tmp.torihikiNm = "掛売上返品"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "512"
                tmp.y = 4
                tmp.torihikiNm = "掛売上値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "513"
                tmp.y = 6
                tmp.torihikiNm = "掛売上経費"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "520"
                tmp.y = 8
                tmp.torihikiNm = "現金売上"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "521"
                tmp.y = 10
                tmp.torihikiNm = "現金売上返品"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "522"
                tmp.y = 12
                tmp.torihikiNm = "現金売上値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "523"
                tmp.y = 14
                tmp.torihikiNm = "現金売上経費"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "530"
                tmp.y = 16
                tmp.torihikiNm = "前受売上"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "531"
                tmp.y = 18
                tmp.torihikiNm = "前受売上返品"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "532"
                tmp.y = 20
                tmp.torihikiNm = "前受売上値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "533"
                tmp.y = 22
                tmp.torihikiNm = "前受売上経費"
                .Add(tmp)

            End With

            '入金伝票の並び
            With m_ptList_Nyk
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                tmp.denkuCd = "612"
                tmp.y = 0
                tmp.torihikiNm = "現金"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "613"
                tmp.y = 2
                tmp.torihikiNm = "小切手"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "610"
                tmp.y = 4
                tmp.torihikiNm = "振込"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "614"
                tmp.y = 6
                tmp.torihikiNm = "手形"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "611"
                tmp.y = 8
                tmp.torihikiNm = "振込手数料"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "618"
                tmp.y = 10
                tmp.torihikiNm = "相殺"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "617"
                tmp.y = 12
                tmp.torihikiNm = "値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "61A"
                tmp.y = 14
                tmp.torihikiNm = "為替差損"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "61B"
                tmp.y = 16
                tmp.torihikiNm = "為替差益"
                .Add(tmp)

                ' 689 appears here as a plain transfer row and again at row 32 as 689_MAE.
                ' ShowData_NykSha writes it once as read and once with the sign reversed.
                tmp = New typTorihikiPoint
                tmp.denkuCd = "689"
                tmp.y = 18
                tmp.torihikiNm = "前受金振替"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "682"
                tmp.y = 20
                tmp.torihikiNm = "前受現金"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "683"
                tmp.y = 22
                tmp.torihikiNm = "前受小切手"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "680"
                tmp.y = 24
                tmp.torihikiNm = "前受振込"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "684"
                tmp.y = 26
                tmp.torihikiNm = "前受手形"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "681"
                tmp.y = 28
                tmp.torihikiNm = "前受振込手数料"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "687"
                tmp.y = 30
                tmp.torihikiNm = "前受値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                ' The _MAE suffix marks this row for sign reversal in ShowData_NykSha; the suffix
                ' is removed before the table is queried.
                tmp.denkuCd = "689_MAE"
                tmp.y = 32
                tmp.torihikiNm = "前受金振替"
                .Add(tmp)

            End With

            '仕入伝票の並び
            With m_ptList_Sir
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                tmp.denkuCd = "110"
                tmp.y = 0
                tmp.torihikiNm = "掛仕入"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "111"
                tmp.y = 2
                tmp.torihikiNm = "掛仕入返品"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "112"
                tmp.y = 4
                tmp.torihikiNm = "掛仕入値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "113"
                tmp.y = 6
                tmp.torihikiNm = "掛仕入経費"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "120"
                tmp.y = 8
                tmp.torihikiNm = "現金仕入"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "121"
                tmp.y = 10
                tmp.torihikiNm = "現金仕入返品"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "122"
                tmp.y = 12
                tmp.torihikiNm = "現金仕入値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "123"
                tmp.y = 14
                tmp.torihikiNm = "現金仕入経費"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "130"
                tmp.y = 16
                tmp.torihikiNm = "前払仕入"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "131"
                tmp.y = 18
                tmp.torihikiNm = "前払仕入返品"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "132"
                tmp.y = 20
                tmp.torihikiNm = "前払仕入値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "133"
                tmp.y = 22
                tmp.torihikiNm = "前払仕入経費"
                .Add(tmp)

            End With

            '出金伝票の並び
            With m_ptList_Sha
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                tmp.denkuCd = "312"
                tmp.y = 0
                tmp.torihikiNm = "現金"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "313"
                tmp.y = 2
                tmp.torihikiNm = "小切手"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "310"
                tmp.y = 4
                tmp.torihikiNm = "振込"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "314"
                tmp.y = 6
                tmp.torihikiNm = "手形"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "311"
                tmp.y = 8
                tmp.torihikiNm = "振込手数料"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "318"
                tmp.y = 10
                tmp.torihikiNm = "相殺"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "317"
                tmp.y = 12
                tmp.torihikiNm = "値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "31A"
                tmp.y = 14
                tmp.torihikiNm = "為替差損"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "31B"
                tmp.y = 16
                tmp.torihikiNm = "為替差益"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "389"
                tmp.y = 18
                tmp.torihikiNm = "前払金振替"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "382"
                tmp.y = 20
                tmp.torihikiNm = "前払現金"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "383"
                tmp.y = 22
                tmp.torihikiNm = "前払小切手"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "380"
                tmp.y = 24
                tmp.torihikiNm = "前払振込"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "384"
                tmp.y = 26
                tmp.torihikiNm = "前払手形"
                .Add(tmp)

                tmp = New typTorihikiPoint
                tmp.denkuCd = "381"
                tmp.y = 28
                tmp.torihikiNm = "前払振込手数料"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "387"
                tmp.y = 30
                tmp.torihikiNm = "前払値引"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "389_MAE"
                tmp.y = 32
                tmp.torihikiNm = "前払金振替"
                .Add(tmp)

            End With

            '入出庫伝票の並び
            With m_ptList_Nsk
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                ' 713 appears twice, as 713_IN and 713_OUT. ShowData_Nsk queries these suffixed
                ' codes literally.
                tmp.denkuCd = "713_IN"
                tmp.y = 0
                tmp.torihikiNm = "棚卸調整入庫"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "711"
                tmp.y = 2
                tmp.torihikiNm = "その他入庫"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "713_OUT"
                tmp.y = 4
                tmp.torihikiNm = "棚卸調整出庫"
                .Add(tmp)
                tmp = New typTorihikiPoint
                tmp.denkuCd = "712"
                tmp.y = 6
                tmp.torihikiNm = "その他出庫"
                .Add(tmp)

            End With

            '生産伝票の並び
            With m_ptList_Prd
                Dim tmp As New typTorihikiPoint

                tmp = New typTorihikiPoint
                tmp.denkuCd = "A10"
                ' Row 12 in columns 8/9 is free because the stock-movement rows stop at row 6.
                tmp.y = 12
                tmp.torihikiNm = "生産"
                .Add(tmp)

            End With

            MakeTorihikiList = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf _
                & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf _
                & st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Sets m_Joken.GyoZei from the ini key GyoZei: "1" gives True, and a missing key or any other
    ''' value gives False. Called from the constructor after m_Joken.Initialize.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim msgText As String = ""
        Dim intRtn As Integer
        Dim op_sign As String = ""

        '処理結果=False（既定値）
        ReadIni = -255

        Try
            intRtn = Com05.Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GyoZei", op_sign)
            If intRtn = 0 And op_sign = "1" Then
                m_Joken.GyoZei = True
            Else
                m_Joken.GyoZei = False
            End If

            ReadIni = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf & _
            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
            st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Writes m_Joken.GyoZei back as "1" or "0" for ReadIni; called from FormClosing.
    ''' </summary>
    Private Function WriteIni() As Integer
        Dim msgText As String = ""

        WriteIni = -255

        Try
            If m_Joken.GyoZei Then
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GyoZei", "1")
            Else
                Call Com05.Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GyoZei", "0")
            End If

            WriteIni = 0
        Catch ex As Exception
            Dim st As New StackTrace(0)
            msgText = ex.Message & vbCrLf & vbCrLf & _
            st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
            st.GetFrame(0).GetMethod.Name
        Finally
            If msgText <> "" Then
                MessageBox.Show(msgText, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Errors raised by the Excel report component are passed to Com02_JudgeVBReportError for
    ''' handling.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport7.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02.Com02_JudgeVBReportError(XlsxReport1, e)
    End Sub
End Class
