' Implements the collection schedule form. It restores layout and options from the program's ini
' file, checks the search range, and copies the inputs into m_Joken. MDL_LU20_001.GetData then
' loads one or more DataTables into m_ds. ShowData clones the hidden template sheet 0 of spdMain
' once per table and fills each copy. The same m_ds feeds the F10 print path (PrintCommon,
' PrintData, KaiPage, PrintKeisen), which writes through XlsxReport1 onto a template sheet, while
' F11 exports the grid. When the create-payment column is shown, F5 gathers the checked rows in
' SetNykData, validates each against master data and current billed amounts, and passes the list
' to MDL_LU20_002.MakeNykDenpyo, while SubChangeMode switches panels and function keys between the
' InitErr, Init and Hyoji states.
Option Explicit On

Imports System.Drawing
Imports GrapeCity.Win.Editors
Imports GrapeCity.Spreadsheet.Data
Imports GrapeCity.Spreadsheet

''' <summary>
''' Overrides the base form's function-key hooks SubF5Syori to SubF11Syori; m_Joken, m_ds and
''' m_frmSyori are declared outside this class and are shared by every stage here, from search to
''' grid, print and slip creation.
''' </summary>
Public Class FRM_LU20_001
    Inherits FRM_COM01_001

#Region "共通定数"

    '***スプレッド関連***
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_TEXT_RIGHT As String = "styTextRight"
    Private Const C_STYLENAME_TEXT_CENTER As String = "styTextCenter"
    ''' <summary>
    ''' Named styles registered on spdMain by SetSpdDefine and assigned per cell in ShowData;
    ''' btnAll_Click recognises selectable cells only by the C_STYLENAME_CHECK name, so the names
    ''' must stay consistent between these places.
    ''' </summary>
    Private Const C_STYLENAME_CHECK As String = "styCheck"
    Private Const C_STYLENAME_CURRENCY As String = "styCurrency"
    Private Const C_COLWIDTH_YMD As Integer = 80
    Private Const C_COLWIDTH_SEQSKCD As Integer = 115
    Private Const C_COLWIDTH_KIN As Integer = 105

#End Region

#Region "定数・変数定義"
    '   各処理モードに対応する数値を宣言(0 から順番に数値を指定する 2行目以降)

    Private Enum MyMode As Integer
        ''' <summary>
        ''' InitErr hides the panels and grid and disables every function key; Init shows the
        ''' condition panel only; Hyoji shows the grid and enables the output keys.
        ''' </summary>
        InitErr  'Form_Loadエラー
        Init     '初期状態
        Hyoji    '一覧表示
    End Enum


    ''' <summary>
    ''' Column indexes of each spdMain sheet; they must match the column layout of template sheet 0,
    ''' because ShowData copies that sheet and writes cells by these indexes. ShowData always hides
    ''' the first two columns and hides either KaisyuYmd1 or KaisyuYmd2 depending on the chosen
    ''' order.
    ''' </summary>
    Private Enum enmCol
        EigTntCd = 0
        EigTntRm
        KaisyuYmd1
        SeqskCd
        SeqskRm
        KaisyuYmd2
        ''' <summary>
        ''' In ShowData this column receives one of three things per row: the NYK_SUMI text, an
        ''' unchecked check box, or a locked blank cell; SetNykData and btnAll_Click rely on that
        ''' mix.
        ''' </summary>
        AddNykDen
        KaisyuKin
        Furikomi
        Genkin
        Tegata
        Kogitte
        Koufuri
        Sonota
        SimeYmd
        ListEnd
    End Enum

    '出力エクセルシート名
    Private Const C_XLS_SHEET_NM1 As String = "回収予定表_予定日・コード順"
    ''' <summary>
    ''' PrintCommon picks C_XLS_SHEET_NM1 for the date-first orders and this sheet for every other
    ''' order; both names must exist as sheets in the template workbook.
    ''' </summary>
    Private Const C_XLS_SHEET_NM2 As String = "回収予定表_コード・予定日順"

    ''' <summary>
    ''' Copied into the m_Design_* fields by PrintCommon. With start row 9 and 54 rows per page,
    ''' KaiPage starts a new page once m_xlsOutRowCount reaches 45, because 45 + 9 = 54.
    ''' </summary>
    Private Const C_DSN_START_ROW As Integer = 9 'デザインの開始帳票行
    Private Const C_DSN_ROWS As Integer = 1 'デザインの行数
    ''' <summary>
    ''' Borders in PrintKeisen and the bold range for total rows in PrintData span columns 1 up to
    ''' this count.
    ''' </summary>
    Private Const C_DSN_COLS As Integer = 11 'デザインの列数
    Private Const C_DSN_PAGEROW As Integer = 54  'デザインのページあたりの行数

    Public Const C_XLS_CONVERT_FILENM As String = "\FkHb_HenkanMacro.xlsm"
    Public Const C_XLS_CONVERT_MACRONM As String = "gSubConvert_FromVBReport"

    '   現在のモード
    Private m_mode As MyMode
    '入金作成権限
    Private m_Kengen_NykAdd As Boolean

    'プリントオプション情報 エクセル時の条件部分
    Private m_prtJoken As New System.Text.StringBuilder
    'Excel出力行数
    Private m_xlsOutRowCount As Integer
    ''' <summary>
    ''' Template workbook file name built in New from gstrPgID and gstrPgNm, e.g. an ID "X" and name
    ''' "Y" give "FkHb_ListFmtX_Y.xlsx"; SubF10Syori, PrintCommon and PrintData look for it in
    ''' gstrXlsDirNm.
    ''' </summary>
    Public m_ExcelTemplateNm As String

    ''' <summary>
    ''' The m_Design_* fields are loaded from the C_DSN_* constants and the order-dependent sheet
    ''' name in PrintCommon before PrintData runs; KaiPage and PrintKeisen read them, so calling
    ''' those before PrintCommon would work with zeros.
    ''' </summary>
    Private m_Design_StartRow As Integer '帳票に出力する開始行番号   
    Private m_Design_Rows As Integer '帳票出力対象セル行数
    Private m_Design_Cols As Integer '帳票出力対象セル列数
    Private m_Design_PageRow As Integer '帳票1ページあたりの行数（”改”ページコマンドの行数）
    Private m_Design_ShtNm As String 'デザインシート名 
#End Region

#Region "Form_Loadイベント"
    ''' <summary>
    ''' Restores the form in a fixed order: window geometry, the two check boxes, the
    ''' payment-creation permission, the template name, m_Joken defaults plus ReadIni, spread
    ''' styles, then default condition values. Any message left in strErrMsg is shown in Finally and
    ''' the DialogResult becomes Abort; an early Exit Sub still passes through Finally and skips the
    ''' remaining steps.
    ''' </summary>
    Public Sub New()
        MyBase.New()

        '	この呼び出しは Windows フォーム デザイナに必要です。

        InitializeComponent()
        '   InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strErrMsg As String = ""

        Dim strWinSt As String = ""

        Try

            Me.Text = lblFrmTitle.Text
            pnl1.Visible = False
            'フォームを一旦パネル１の大きさにする
            pnl1.Dock = DockStyle.Fill


            'フォームの大きさを復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strWinSt) = 0 _
            And strWinSt <> "" Then
                ' The saved value is the numeric FormWindowState written in FormClosing and is
                ' compared with the enum values; a maximized form ignores the saved size, and a
                ' saved minimized state restores nothing, so the form keeps its designer size.
                If strWinSt = FormWindowState.Maximized Then
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strWinSt <> FormWindowState.Minimized Then
                    '通常
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strWinSt) = 0 _
                     And strWinSt <> "" Then
                        ' Each dimension is applied only when its key was read and is non-empty,
                        ' so a partly filled ini still restores the keys it has.
                        Me.Width = CInt(strWinSt)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strWinSt) = 0 _
                    And strWinSt <> "" Then
                        Me.Height = strWinSt
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strWinSt) = 0 _
                    And strWinSt <> "" Then
                        Me.Top = strWinSt
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strWinSt) = 0 _
                     And strWinSt <> "" Then
                        Me.Left = strWinSt
                    End If

                End If
            End If

            'プレビューあり：デフォルトON
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "Preview", strWinSt) = 0 _
            And strWinSt = "0" Then
                ' Only an explicit "0" turns preview off; a missing key, a failed read or any
                ' other text leaves it on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'チェック表示：デフォルトON
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ShowAddNykDen", strWinSt) = 0 _
            And strWinSt = "0" Then
                ' Same rule as preview: only "0" unchecks; the value is overwritten again near the
                ' end of New.
                chkShowAddNykDen.Checked = False
            Else
                chkShowAddNykDen.Checked = True
            End If

            '-- 入金作成権限を取得
            Dim kengenLvl As Integer
            ' On a non-zero result the constructor stops here; whatever the lookup put into
            ' strErrMsg is shown by Finally, and a non-empty message aborts the form.
            If FK01_GetKengen("D71", gstrInpMan, kengenLvl, strErrMsg) <> 0 Then
                Exit Sub
            End If
            ' Cached once for the life of the form; SubF5Syori refuses to create slips when this
            ' is False without asking the permission service again.
            m_Kengen_NykAdd = FK01_Kengen_CanAdd(kengenLvl)

            'エクセルテンプレートシート名
            m_ExcelTemplateNm = "FkHb_ListFmt" & gstrPgID & "_" & gstrPgNm & ".xlsx"

            '条件クラス初期化
            m_Joken.Initialize()

            ' ReadIni runs after m_Joken.Initialize, so the saved Jogai_All0 value overrides
            ' whatever Initialize set.
            ReadIni()

            ' The SendToBack sequence sets the z-order that WinForms docking uses to lay out
            ' pnlTitle, pnlFoot, pnl1 and the filled spdMain.
            pnl1.SendToBack()
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()
            spdMain.Visible = False
            spdMain.Dock = DockStyle.Fill

            ' The named styles must exist before ShowData assigns them; SetSpdDefine shows its own
            ' message on failure, so New leaves with strErrMsg empty and the form is not aborted.
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            '集計条件項目部クリア
            Me.cboTyohyo.SelectedIndex = 0 '予定日・コード順
            ' The default range is the current month: From is yyyyMM followed by 01, and To is the
            ' same month with day 99, which Com06_99toDD converts into a real date.
            Me.txtKikanFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01" '当月1日～
            Me.txtKikanTo.Text = Com06_99toDD(Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "99") '当月末～
            Me.cboNyukinGrpKbn.Items.Clear()
            '入金グループコンボボックス
            FK04_SetCombo_NyukinGrp(True, strErrMsg, Me.cboNyukinGrpKbn)
            ' Index 0 requires FK04_SetCombo_NyukinGrp to have added at least one item;
            ' GetKaisyuYoteiData later reads SelectedItem.Text from this combo.
            Me.cboNyukinGrpKbn.SelectedIndex = 0
            '請求先
            Me.txtSeqskCdFr.Text = ""
            Me.txtSeqskCdFr.CdCheck()
            Me.txtSeqskCdTo.Text = ""
            Me.txtSeqskCdTo.CdCheck()

            'コンボボックス初期化
            FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou)
            ' Selects the entry matching m_Joken.TokJigyouCd; GetKaisyuYoteiData later writes the
            ' chosen item's Tag back into that same field.
            FK04_GetComboSelectIndex(cboJigyou, m_Joken.TokJigyouCd, True, -1, 0)
            chkShowAddNykDen.Checked = False
            ' The handler is called directly so txtNykYmd ends up read-only even if the assignment
            ' above raised no CheckedChanged.
            chkShowAddNykDen_CheckedChanged(Nothing, Nothing)
            txtNykYmd.Text = ""
            txtSimeYmd.Text = ""

        Catch ex As Exception
            ' This pattern, repeated in each handler, appends the declaring type and name of frame
            ' 0 of a fresh StackTrace to the exception message before it is shown.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                '初期表示データエラー
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Registers the program as active, wires the shortcut keys and enters Init mode; an exception
    ''' switches to InitErr, which disables every function key.
    ''' </summary>
    Private Sub FRM_LU20_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""

        Try
            '稼働状況更新：更新したら制御を戻す
            Dim lngFuncRtn As Long
            lngFuncRtn = FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
            ' A negative result leaves without a message and without any mode change, so the form
            ' keeps the state the constructor gave it.
            If lngFuncRtn < 0 Then Exit Sub

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes the window state and size, both check boxes and, through WriteIni,
    ''' m_Joken.Jogai_All0, so that New and ReadIni restore them at the next start; values are saved
    ''' as they are at closing, including a minimized state.
    ''' </summary>
    Private Sub FRM_LU20_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing

        FK01_WriteOpeLog("終了", "")

        'フォームの大きさを保存
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", Me.WindowState)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", Me.Width)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", Me.Height)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", Me.Top)
        Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", Me.Left)

        'プレビューあり
        If chkPreview.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'チェック表示
        If chkShowAddNykDen.Checked = True Then
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ShowAddNykDen", "1")
        Else
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ShowAddNykDen", "0")
        End If

        WriteIni()

    End Sub

    ''' <summary>
    ''' F1 starts a search from anywhere unless one of the custom controls has its drop-down open,
    ''' in which case the key is left to that control; nothing happens while the form is disabled
    ''' during a search or output.
    ''' </summary>
    Private Sub FRM_LU20_001_KeyDown(sender As Object, e As KeyEventArgs) Handles MyBase.KeyDown

        If GetCustomControlIsDroppedDown(Me.ActiveControl) Then Exit Sub

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                Call btnSearch_Click(Nothing, Nothing)

            Case Keys.Enter
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        e.Handled = True
                        ' Enter on the preview check box moves focus to the next control, wrapping
                        ' around at the end.
                        SelectNextControl(chkPreview, True, True, True, True)
                End Select

        End Select


    End Sub

#End Region

#Region "初期処理"

    ''' <summary>
    ''' Prepares template sheet 0 that ShowData clones: R1C1 references, no row header, five named
    ''' styles and column merging. It returns 0 only after every step succeeds; a non-zero helper
    ''' result stays in lngFncRtn and Exit Try skips the remaining steps.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim strErrMsg As String = ""
        Dim lngFncRtn As Long = -255

        Try
            With spdMain
                .TabStripPlacement = FarPoint.Win.Spread.TabStripPlacement.Bottom
                Call SetFocusIndicator(spdMain)
                'メニューコマンドの無効化（自動生成）
                Call ChangeInputmap(spdMain)

                .Sheets(0).ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .Sheets(0).OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                .Sheets(0).RowHeader.Visible = False

                ' The three text styles differ only in horizontal alignment; the error text from
                ' each helper call is shown by Finally.
                lngFncRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Left, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngFncRtn <> 0 Then
                    Exit Try
                End If

                lngFncRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_RIGHT, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngFncRtn <> 0 Then
                    Exit Try
                End If

                lngFncRtn = SpdComm.AddNamedStyle_Text(spdMain, C_STYLENAME_TEXT_CENTER, strErrMsg, 255, True, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngFncRtn <> 0 Then
                    Exit Try
                End If

                lngFncRtn = SpdComm.AddNamedStyle_CheckBox(spdMain, C_STYLENAME_CHECK, strErrMsg, False, FarPoint.Win.Spread.CellHorizontalAlignment.Center, FarPoint.Win.Spread.CellVerticalAlignment.Center)
                If lngFncRtn <> 0 Then
                    Exit Try
                End If

                ' Currency style accepting values between -99999999999999 and 99999999999999;
                ' ShowData assigns it to the amount cells from KaisyuKin to Sonota.
                lngFncRtn = SpdComm.AddNamedStyle_Currency(spdMain, C_STYLENAME_CURRENCY, 0, -99999999999999.0, 99999999999999.0, True, strErrMsg, True, True, True, FarPoint.Win.Spread.CellHorizontalAlignment.Right, FarPoint.Win.Spread.CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.UseRegional)
                If lngFncRtn <> 0 Then
                    Exit Try
                End If
                With spdMain.Sheets(0)
                    ' Merge policy Always joins vertically adjacent equal cells in these four
                    ' columns, so a date or billing code repeated over several rows is displayed
                    ' once.
                    .SetColumnMerge(enmCol.KaisyuYmd1, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    .SetColumnMerge(enmCol.SeqskCd, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    .SetColumnMerge(enmCol.SeqskRm, FarPoint.Win.Spread.Model.MergePolicy.Always)
                    .SetColumnMerge(enmCol.KaisyuYmd2, FarPoint.Win.Spread.Model.MergePolicy.Always)
                End With


                lngFncRtn = 0

            End With

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return lngFncRtn

    End Function


    ''' <summary>
    ''' カスタムコントロールを取得し、DroppedDwonしている場合にtrueを返す
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function GetCustomControlIsDroppedDown(ByVal sender As Object) As Boolean

        Dim rtn As Boolean = False

        If sender Is Nothing Then Return rtn

        ' Matching uses the exact runtime type name, so a subclass of these controls is reported
        ' as not dropped down; a Nothing sender returns False.
        Dim txt As String = sender.GetType().Name

        Select Case txt
            Case "Ctl_GcColorText"
                If CType(sender, Ctl_GcColorText).DroppedDown = True Then rtn = True
            Case "Ctl_GcColorDate"
                If CType(sender, Ctl_GcColorDate).DroppedDown = True Then rtn = True
            Case "Ctl_GcColorNum"
                If CType(sender, Ctl_GcColorNum).DroppedDown = True Then rtn = True
            Case "Ctl_GcColorCombo"
                If CType(sender, Ctl_GcColorCombo).DroppedDown = True Then rtn = True
        End Select

        Return rtn

    End Function

#End Region

#Region "クリック処理"

#Region "Excel系以外（ボタン・メニュー）"

    ''' <summary>
    ''' Opens FRM_LU20_002 modally and reruns the search only when it returns OK; the dialog is
    ''' disposed in Finally on every path.
    ''' </summary>
    Private Sub btnSyosai_Click(sender As Object, e As EventArgs) Handles btnSyosai.Click
        Dim strErrMsg As String = ""
        Dim frm As FRM_LU20_002 = Nothing
        Dim dlgRtn As DialogResult

        Try
            frm = New FRM_LU20_002()

            dlgRtn = frm.ShowDialog(Me)

            If dlgRtn <> Windows.Forms.DialogResult.OK Then Exit Sub

            btnSearch_Click(Nothing, Nothing)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If frm IsNot Nothing Then
                frm.Dispose()
                frm = Nothing
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Runs the whole search: back to Init, validation, a log entry, a two-step progress form,
    ''' loading m_ds, filling the grid and switching to Hyoji. Every early Exit Sub goes through
    ''' Finally, which closes a still-open progress form, re-enables the form and shows strErrMsg if
    ''' it was set.
    ''' </summary>
    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        Dim strErrMsg As String = ""
        Dim hwnd As IntPtr

        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            '最初の画面に戻す
            SubChangeMode(MyMode.Init)

            '必須・型チェック（項目関連チェック）
            If FncErrCheck() < 0 Then
                ' FncErrCheck has already shown its message and re-enabled the form, so nothing
                ' more is needed here.
                Exit Sub
            End If

            FK01_WriteOpeLog("集計", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & _
                                     ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            spdMain.Visible = False
            '処理中表示
            m_frmSyori = New FRM_COM09_001(Me, True, _
                                           New String() {"データ取得中", "データ表示中"})
            ' The two step labels match the two CountUp calls: step 0 inside GetKaisyuYoteiData
            ' and step 1 after ShowData.
            m_frmSyori.SetBarValue(1, 0, 0)

            '--- データ取得
            If GetKaisyuYoteiData() < 0 Then
                Exit Sub
            End If

            'データがない場合
            If m_ds.Tables.Count < 1 Then
                ' No tables at all is reported as a zero result.
                strErrMsg = "集計結果は０件でした。"
                Exit Sub
            End If
            ' An empty first table skips ShowData and any message and jumps to FinishNoMsg, which
            ' still switches to Hyoji.
            If m_ds.Tables(0).Rows.Count = 0 Then
                GoTo FinishNoMsg
            End If

            m_frmSyori.SetBarValue(1, 0, 0)

            '--- 一覧表示
            If ShowData() < 0 Then
                Exit Sub
            End If
            spdMain.Visible = True

            ' DoEvents lets the progress form process its Cancel button before CancelClicked is
            ' read.
            m_frmSyori.CountUp(1)
            Application.DoEvents()

            'キャンセルが押されたら
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Sub
            End If

            ' Activating (0,1) at top-left and then (0,0) at bottom-right leaves the first cell
            ' active after first bringing row 0 to the top-left of the view.
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Top,
                                   FarPoint.Win.Spread.HorizontalPosition.Left)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom,
                                   FarPoint.Win.Spread.HorizontalPosition.Right)
' Normal end for both the filled and the empty result: the progress form is closed and cleared
' here, so Finally does not close it a second time.
FinishNoMsg:
            '現在最前面になっている画面をもっとも手前にする
            hwnd = Me.Handle
            Call FK01_FncToTopGamen(hwnd, strErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                ' Only a path that left early still has m_frmSyori set; errors while closing it
                ' are swallowed so the form is always re-enabled below.
                If m_frmSyori IsNot Nothing Then
                    '現在最前面になっている画面をもっとも手前にする
                    hwnd = Me.Handle
                    Dim strDummy As String = ""
                    Call FK01_FncToTopGamen(hwnd, strDummy)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try

            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "----- 内部処理関数 -----"

#Region "----- 画面 -----"

    ''' <summary>
    ''' 入力の必須及びチェック（関連チェック）
    ''' </summary>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer
        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer = -255

        Try
            '--- 項目関連チェック ---

            If Trim(txtKikanFr.Text) <> "" And Trim(txtKikanTo.Text) <> "" _
            AndAlso txtKikanFr.Text > txtKikanTo.Text Then
                ' The range checks compare raw texts as strings, which orders fixed-width yyyyMMdd
                ' dates correctly; codes also compare as text, so "10" sorts before "9". A blank
                ' bound skips its range check.
                Me.ActiveControl = txtKikanFr
                strErrMsg = "回収予定日の範囲指定が不正です"
            ElseIf Trim(txtSeqskCdFr.Text) <> "" And Trim(txtSeqskCdTo.Text) <> "" _
            AndAlso txtSeqskCdFr.Text > txtSeqskCdTo.Text Then
                Me.ActiveControl = txtSeqskCdFr
                strErrMsg = "請求先の範囲指定が不正です"
            ElseIf chkShowAddNykDen.Checked = True AndAlso txtNykYmd.Text.Trim = "" Then
                ' The payment date and the closing date are required only when the create column
                ' will be shown, because SetNykData and SubF5Syori use txtNykYmd and txtSimeYmd.
                Me.ActiveControl = txtNykYmd
                strErrMsg = "入金作成チェック表示がチェックONの場合、作成する入金伝票の入金日を指定してください"
            ElseIf chkShowAddNykDen.Checked = True AndAlso txtSimeYmd.Text.Trim = "" Then
                Me.ActiveControl = txtSimeYmd
                strErrMsg = "入金作成チェック表示がチェックONの場合、検索条件の請求締日を指定してください"
            End If

            ' Only the first failing check is reported; the message is shown here and then cleared
            ' so Finally does not show it twice, and the form is re-enabled because
            ' btnSearch_Click disabled it.
            If strErrMsg <> "" Then
                '-- エラーメッセージ表示
                Me.Enabled = True
                Me.Cursor = Cursors.Default
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                strErrMsg = ""
            Else
                ' Returns 0 only when no check failed; otherwise -255.
                lngFncRtn = 0
            End If
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return lngFncRtn

    End Function

    ''' <summary>
    ''' 回収予定データ取得
    ''' </summary>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function GetKaisyuYoteiData() As Integer
        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer = -255

        ' The conditions go into m_Joken because MDL_LU20_001.GetData receives only the DataSet
        ' and the message. ShowData, PrintCommon, PrintData and SubChangeMode later read the same
        ' m_Joken values, so they describe the last search rather than the current inputs. The
        ' combo index is cast straight to TyohyoSyu, so the combo's item order must match that
        ' enum.
        Try
            '検索条件セット
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LU20_001.TyohyoSyu)
            m_Joken.YoteiYmdFr = Trim(txtKikanFr.Text)
            m_Joken.YoteiYmdTo = Trim(txtKikanTo.Text)
            m_Joken.SimeYmd = Trim(txtSimeYmd.Text)
            m_Joken.SeqskCdFr = Trim(txtSeqskCdFr.Text)
            m_Joken.SeqskCdTo = Trim(txtSeqskCdTo.Text)
            ' Both combos must have a selected item here; New selects index 0 in the group combo
            ' and an entry by code in the business combo.
            m_Joken.NyukinGrpKbn = cboNyukinGrpKbn.SelectedItem.Text.Trim()
            m_Joken.ShowAddNykDen = chkShowAddNykDen.Checked
            m_Joken.NykYmd = txtNykYmd.Text.Trim()
            m_Joken.TokJigyouCd = CStr(cboJigyou.SelectedItem.Tag)

            m_frmSyori.SetBarValue(1, 0, 0)

            ' The previous DataSet is disposed before a new one is created, so the grid and the
            ' print path see only the latest result.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            If MDL_LU20_001.GetData(m_ds, strErrMsg) < 0 Then
                ' On a negative result the message GetData put into strErrMsg is shown by Finally
                ' and -255 is returned.
                Exit Try
            End If

            m_frmSyori.CountUp(0)
            Application.DoEvents()

            'キャンセルが押されたら
            If m_frmSyori.CancelClicked Then
                strErrMsg = "処理を中止しました。"
                Exit Try
            End If

            lngFncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngFncRtn

    End Function

    ''' <summary>
    ''' 一覧表示
    ''' </summary>
    ''' <returns>0=正常  0以外=異常</returns>
    ''' <remarks></remarks>
    Private Function ShowData() As Integer
        Dim strErrMsg As String = ""
        Dim lngFncRtn As Integer = -255

        Try
            'コピー元以外のシートを削除
            For shtIdx As Integer = spdMain.Sheets.Count - 1 To 1 Step -1
                spdMain.Sheets.RemoveAt(shtIdx)
            Next

            ' One sheet per DataTable: sheet 0 is serialised to XML and loaded back as a new
            ' SheetView, then named after the table via SpdComm.CheckSameSheetNm.
            For tbl As Integer = 0 To m_ds.Tables.Count - 1
                Dim newSheet As FarPoint.Win.Spread.SheetView = Nothing
                newSheet = CType(FarPoint.Win.Serializer.LoadObjectXml(GetType(FarPoint.Win.Spread.SheetView), _
                                 FarPoint.Win.Serializer.GetObjectXml(spdMain.Sheets(0), "CopySheet"), "CopySheet"), FarPoint.Win.Spread.SheetView)
                If newSheet Is Nothing Then
                    strErrMsg = "シートのコピーに失敗しました"
                    Exit Try
                End If
                newSheet.SheetName = SpdComm.CheckSameSheetNm(spdMain, m_ds.Tables(tbl).TableName, False, 0)
                newSheet.Visible = True
                spdMain.Sheets.Add(newSheet)
                spdMain.ActiveSheet = spdMain.Sheets(spdMain.Sheets.Count - 1)

                With spdMain.ActiveSheet
                    ' The clone starts empty; each data row is appended at the end, so gyoIdx is
                    ' always the newly added last row.
                    .RowCount = 0
                    .RowHeader.Visible = False
                    .Columns(enmCol.EigTntCd).Visible = False
                    .Columns(enmCol.EigTntRm).Visible = False

                    Dim dtTmp As System.Data.DataTable
                    Dim gyoIdx As Integer
                    Dim gokeiStartRow As Integer

                    ' Date-first orders hide the second date column and code-first orders hide the
                    ' first. Kana orders show the billing code too, in kana order.
                    Select Case m_Joken.Tyohyo
                        Case MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskCd, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.SeqskCd_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_SeqskCd_YoteiYmd
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                            .Columns(enmCol.KaisyuYmd2).Visible = False
                        Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd
                            .Columns(enmCol.KaisyuYmd1).Visible = False
                    End Select

                    '入金作成欄の表示／非表示
                    If m_Joken.ShowAddNykDen Then
                        .Columns(enmCol.AddNykDen).Visible = True
                    Else
                        .Columns(enmCol.AddNykDen).Visible = False
                    End If

                    dtTmp = m_ds.Tables(tbl)
                    gyoIdx = 0
                    For intIndex As Integer = 0 To dtTmp.Rows.Count - 1
                        .AddRows(.RowCount, 1)
                        gyoIdx = .RowCount - 1

                        ' Styles are set before values so the check, text and currency cell types
                        ' apply to what is written next.
                        .Cells(gyoIdx, enmCol.KaisyuYmd1).StyleName = C_STYLENAME_TEXT
                        .Cells(gyoIdx, enmCol.SeqskCd).StyleName = C_STYLENAME_TEXT
                        .Cells(gyoIdx, enmCol.SeqskRm).StyleName = C_STYLENAME_TEXT
                        .Cells(gyoIdx, enmCol.KaisyuYmd2).StyleName = C_STYLENAME_TEXT
                        .Cells(gyoIdx, enmCol.SimeYmd).StyleName = C_STYLENAME_TEXT
                        .Cells(gyoIdx, enmCol.AddNykDen).StyleName = C_STYLENAME_TEXT_CENTER
                        .Cells(gyoIdx, enmCol.KaisyuKin, gyoIdx, enmCol.Sonota).StyleName = C_STYLENAME_CURRENCY

                        .Cells(gyoIdx, enmCol.KaisyuYmd1).Text = dtTmp.Rows(intIndex).Item("KAISYU_YMD1").ToString
                        .Cells(gyoIdx, enmCol.SeqskCd).Text = dtTmp.Rows(intIndex).Item("SEQSK_CD").ToString
                        .Cells(gyoIdx, enmCol.SeqskRm).Text = dtTmp.Rows(intIndex).Item("SEQSK_RM").ToString
                        .Cells(gyoIdx, enmCol.KaisyuYmd2).Text = dtTmp.Rows(intIndex).Item("KAISYU_YMD2").ToString

                        '入金作成欄
                        If dtTmp.Rows(intIndex).Item("NYK_SUMI").ToString.Trim <> "" Then
                            ' Three cases for the create column: a non-blank NYK_SUMI is shown as
                            ' locked text; otherwise a row with any non-zero FURIKOMI, GENKIN,
                            ' TEGATA, KOGITTE or KOUFURI gets an unchecked box; otherwise the cell
                            ' stays blank and locked. SONOTA alone never makes a row selectable.
                            .Cells(gyoIdx, enmCol.AddNykDen).Text = dtTmp.Rows(intIndex).Item("NYK_SUMI").ToString
                            .Cells(gyoIdx, enmCol.AddNykDen).BackColor = CtlDef.lockedBackColor
                        ElseIf CDec(dtTmp.Rows(intIndex).Item("FURIKOMI")) <> 0 _
                        OrElse CDec(dtTmp.Rows(intIndex).Item("GENKIN")) <> 0 _
                        OrElse CDec(dtTmp.Rows(intIndex).Item("TEGATA")) <> 0 _
                        OrElse CDec(dtTmp.Rows(intIndex).Item("KOGITTE")) <> 0 _
                        OrElse CDec(dtTmp.Rows(intIndex).Item("KOUFURI")) <> 0 Then
                            .Cells(gyoIdx, enmCol.AddNykDen).StyleName = C_STYLENAME_CHECK
                            .Cells(gyoIdx, enmCol.AddNykDen).Value = False
                        Else
                            .Cells(gyoIdx, enmCol.AddNykDen).BackColor = CtlDef.lockedBackColor
                        End If

                        ' Amounts are stored as values, not text, so SetNykData can read them back
                        ' with CDec.
                        .Cells(gyoIdx, enmCol.KaisyuKin).Value = dtTmp.Rows(intIndex).Item("KAISYU_KIN")
                        .Cells(gyoIdx, enmCol.Furikomi).Value = dtTmp.Rows(intIndex).Item("FURIKOMI")
                        .Cells(gyoIdx, enmCol.Genkin).Value = dtTmp.Rows(intIndex).Item("GENKIN")
                        .Cells(gyoIdx, enmCol.Tegata).Value = dtTmp.Rows(intIndex).Item("TEGATA")
                        .Cells(gyoIdx, enmCol.Kogitte).Value = dtTmp.Rows(intIndex).Item("KOGITTE")
                        .Cells(gyoIdx, enmCol.Koufuri).Value = dtTmp.Rows(intIndex).Item("KOUFURI")
                        .Cells(gyoIdx, enmCol.Sonota).Value = dtTmp.Rows(intIndex).Item("SONOTA")
                        .Cells(gyoIdx, enmCol.SimeYmd).Text = dtTmp.Rows(intIndex).Item("SIME_YMD").ToString
                    Next

                    '合計行
                    If (m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_SeqskCd_YoteiYmd _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm _
                    Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd) _
                    And tbl = m_ds.Tables.Count - 1 Then
                        ' For the four EigTanto orders the last table ends with two total rows;
                        ' every other sheet ends with one. The trailing rows are frozen and
                        ' coloured, e.g. a sheet of 10 rows in the two-row case gets rows 8 and 9
                        ' coloured.
                        .FrozenTrailingRowCount = 2
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 2, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    Else
                        .FrozenTrailingRowCount = 1
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).BackColor = gcolorGokeiBack
                        .Cells(.RowCount - 1, 0, .RowCount - 1, .ColumnCount - 1).ForeColor = gcolorGokeiFore
                    End If

                    ' gokeiStartRow is the first total row, e.g. 10 rows with 2 frozen gives 8;
                    ' the create column there is reset to blank centred text, which replaces any
                    ' check style, so btnAll_Click never toggles a total row.
                    gokeiStartRow = .RowCount - .FrozenTrailingRowCount
                    .Cells(gokeiStartRow, enmCol.AddNykDen, .RowCount - 1, enmCol.AddNykDen).StyleName = C_STYLENAME_TEXT_CENTER
                    .Cells(gokeiStartRow, enmCol.AddNykDen, .RowCount - 1, enmCol.AddNykDen).Text = ""
                    .Cells(gokeiStartRow, enmCol.AddNykDen, .RowCount - 1, enmCol.AddNykDen).BackColor = gcolorGokeiBack
                    .Cells(gokeiStartRow, enmCol.AddNykDen, .RowCount - 1, enmCol.AddNykDen).ForeColor = gcolorGokeiFore
                End With
            Next

            ' Template sheet 0 is hidden and the first result sheet becomes active; SetNykData and
            ' btnAll_Click accordingly start their loops at sheet index 1.
            spdMain.Sheets(0).Visible = False
            spdMain.ActiveSheetIndex = 1

            ' ShowData switches to Hyoji itself; btnSearch_Click switches again after the progress
            ' form closes.
            SubChangeMode(MyMode.Hyoji)

            lngFncRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        Return lngFncRtn

    End Function
#End Region

#End Region

#End Region

#Region "ファンクションキー押下処理"

    ''' <summary>
    ''' 入金作成処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF5Syori()
        ' Checks run in this order, each ending the method with its own message: payment date
        ' entered, within gunyINP_MIN_YMD and gunyINP_MAX_YMD, permission held, a confirmation
        ' when the payment date is on or before the closing date, and a final confirmation. Only
        ' then is the form disabled and SetNykData called.
        Dim strErrMsg As String = ""

        Dim lngFncRtn As Long '関数戻り値
        Dim aryNykData As New Collections.Generic.List(Of MDL_LU20_002.NykDenInfo)
        Dim nykDenRows As Integer
        Dim lngHnd As IntPtr
        Dim unyouInfo As String
        Try
            unyouInfo = ""
            '運用情報（担当者、プロジェクト名）退避
            FK01_GetUnyoInfoComm(unyouInfo)

            If txtNykYmd.Text.Trim = "" Then
                MessageBox.Show("作成する伝票の入金日を指定してください", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtNykYmd
                Exit Sub
            End If

            '入力可能年月日範囲チェック
            If (Trim(gunyINP_MIN_YMD) <> "" AndAlso txtNykYmd.Text.Trim < gunyINP_MIN_YMD) OrElse
             (Trim(gunyINP_MAX_YMD) <> "" AndAlso gunyINP_MAX_YMD < txtNykYmd.Text.Trim) Then
                ' String comparison of the fixed-width dates; a blank limit disables its side of
                ' the check.
                MessageBox.Show("指定された入金日が入力可能年月日範囲外のため、入金伝票を作成できません。",
                                "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.ActiveControl = txtNykYmd
                Exit Sub
            End If

            If m_Kengen_NykAdd = False Then

                MessageBox.Show("入金伝票の作成権限がないため入金伝票を作成できません。入金入力の追加権限がある担当者で実行してください", _
                                "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Exit Sub
            End If

            '早期入金アラート（入金日が検索条件の請求締日以前の場合）
            If txtNykYmd.Text.Trim <= txtSimeYmd.Text.Trim Then
                If MessageBox.Show("指定された入金日が検索条件の請求締日以前です。このまま処理を続行しますか？", "回収予定表", MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.No Then
                    Exit Sub
                End If
            End If

            'アラートメッセージ
            If MessageBox.Show("入金伝票を作成します。" & vbCrLf & vbCrLf & _
                               "　・【その他】に集計されている金額は作成されません。" & vbCrLf & _
                               "　・入金方法が手形の場合、手形NO設定しません。" & vbCrLf & _
                               "　　必要に応じ伝票自動作成後、手動にて手形情報を登録してください。" & vbCrLf & vbCrLf & _
                               "このまま処理を続行しますか？ ",
                               "回収予定表",
                               MessageBoxButtons.YesNo, MessageBoxIcon.Asterisk) = Windows.Forms.DialogResult.No Then
                Exit Sub
            End If

            ' The form stays disabled while slips are built; Finally re-enables it on every exit
            ' path.
            Me.Enabled = False

            '作成処理で使う配列にセット
            lngFncRtn = SetNykData(aryNykData, strErrMsg)
            ' SetNykData stops at the first row that fails validation, and this method then leaves
            ' before MakeNykDenpyo, so either every checked row passes or no slip is made; the
            ' message is shown by Finally.
            If lngFncRtn < 0 Then
                Exit Sub
            End If

            If aryNykData.Count = 0 Then
                MessageBox.Show("入金伝票作成対象のデータはありませんでした。", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)

                Exit Sub
            End If

            ' One operation-log entry per slip candidate, written before creation starts.
            For i As Integer = 0 To aryNykData.Count - 1
                FK01_WriteOpeLog("入金作成", "入金日: " & aryNykData(i).NykYmd & ", 請求先コード: " & aryNykData(i).SeqskCd)
            Next

            ' MakeNykDenpyo reports in nykDenRows how many slips it made; any non-zero return
            ' leaves its message for Finally.
            lngFncRtn = MDL_LU20_002.MakeNykDenpyo(Me, aryNykData, nykDenRows, strErrMsg)
            If lngFncRtn <> 0 Then
                Exit Sub
            End If

            Me.Enabled = True
            '現在最前面になっている画面をもっとも手前にする
            lngHnd = Me.Handle
            unyouInfo = ""
            Call FK01_FncToTopGamenEx(lngHnd, unyouInfo)
            Me.Show()
            ' Returning to Init hides the grid, so a new search is needed to rebuild the check
            ' boxes before creating again.
            SubChangeMode(MyMode.Init)

            ' nykDenRows can be 0 even with candidates in the list, hence the separate message.
            If nykDenRows = 0 Then
                MessageBox.Show("入金ﾃﾞｰﾀ作成対象の予定ﾃﾞｰﾀはありませんでした。", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            Else
                MessageBox.Show(nykDenRows & "件の入金伝票を作成しました。", "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Asterisk)
            End If


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            ' Finally brings the form to the front and shows it again on every path, including
            ' after the same calls on the normal path.
            lngHnd = Me.Handle
            unyouInfo = ""
            Call FK01_FncToTopGamenEx(lngHnd, unyouInfo)
            Me.Show()

            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' 入力クリア処理
    ''' </summary>
    ''' <remarks></remarks>
    Protected Overrides Sub SubF6Syori()

        ' F6 returns to Init, which re-enables the condition inputs that Hyoji locks while the
        ' create column is shown.
        SubChangeMode(MyMode.Init)

    End Sub

    ''' <summary>
    ''' F8 and F9 are disabled in every mode by SubChangeMode, so these overrides stay empty.
    ''' </summary>
    Protected Overrides Sub SubF8Syori()


    End Sub

    Protected Overrides Sub SubF9Syori()


    End Sub

    ''' <summary>
    ''' Prints or previews the report built from m_ds: checks the template, picks a printer, makes
    ''' it the default for the run, builds the workbook through PrintCommon and hands the document
    ''' to FRM_COM01_Preview. Finally restores gstrDefaultPrinterNm on every path, including errors
    ''' and early exits.
    ''' </summary>
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""


        Try
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                strErrMsg = _
                        "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Sub
            End If

            FK01_WriteOpeLog("印刷", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            Dim prtNm As String = ""
            Dim isWanPrinter As Boolean = False
            Dim wk As String = ""
            ' The printer used last time (ZenkaiPrinterName) goes through Com02_CheckWanPrinter;
            ' when it returns an empty name the fallback in wk is used. Having no printer is
            ' accepted only with preview on.
            Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiPrinterName", prtNm)
            Dim usePrtNm As String = ""
            usePrtNm = Com02_CheckWanPrinter(prtNm, wk, isWanPrinter)
            If usePrtNm = "" Then
                usePrtNm = wk
                If chkPreview.Checked = False And usePrtNm = "" Then
                    MessageBox.Show("使えるプリンタがありませんでした。印刷を中止します" & vbCrLf & _
                                    "プリンタを設定してください", "回収予定表", MessageBoxButtons.OK)
                    Exit Sub
                End If
            End If
            'デフォルトプリンタ変更
            FK01_SetDefaultPrinter(usePrtNm)

            ' False selects printing rather than Excel output, so PrintData and KaiPage do not
            ' fill the per-sheet name cell.
            If PrintCommon(False, strErrMsg) < 0 Then
                Exit Sub
            End If

            Dim frm2 As FRM_COM01_Preview
            frm2 = New FRM_COM01_Preview("回収予定表", gstrMyTmpDirNm & "\回収予定表", usePrtNm)
            Try
                ' The document is fetched under the same name PrintData passed to Report.Start;
                ' frm2 is disposed whatever happens.
                frm2.SetDocument(XlsxReport1.GetDocument("回収予定表"))

                If chkPreview.Checked = True Then
                    frm2.ShowDialog(Me)
                Else
                    frm2.PrintDirect()
                End If
            Finally
                frm2.Dispose()
                frm2 = Nothing
            End Try


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            'デフォルトプリンタ戻し
            FK01_SetDefaultPrinter(gstrDefaultPrinterNm)

            Try
                If m_frmSyori IsNot Nothing Then
                    '現在最前面になっている画面をもっとも手前にする
                    Dim lngHnd As IntPtr = Me.Handle
                    Dim strDummy As String = ""
                    Call FK01_FncToTopGamen(lngHnd, strDummy)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Exports the grid directly through SetExceDirectOut with a condition header of one line per
    ''' item built by AppendLine; only the active sheet's row count is checked before export.
    ''' </summary>
    Protected Overrides Sub SubF11Syori()
        Dim strErrMsg As String = ""

        Try
            If spdMain.ActiveSheet.RowCount = 0 Then
                strErrMsg = "出力するデータがありません"
                Exit Sub
            End If

            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            FK01_WriteOpeLog("エクセル", "回収予定日: " & txtKikanFr.Text & " ～ " & txtKikanTo.Text & ", 請求先コード: " & txtSeqskCdFr.Text & " ～ " & txtSeqskCdTo.Text)

            m_prtJoken.Length = 0

            m_prtJoken.Length = 0
            m_prtJoken.AppendLine(cboTyohyo.SelectedItem.Text & " ")
            Dim strFr As String
            Dim strTo As String
            If txtKikanFr.Text.Trim = "" Then
                strFr = ""
            Else
                ' DisplayText gives the formatted date shown in the control; a blank input prints
                ' as an empty end of the range.
                strFr = DirectCast(txtKikanFr, Ctl_GcColorDate).DisplayText
            End If
            If txtKikanTo.Text.Trim = "" Then
                strTo = ""
            Else
                strTo = DirectCast(txtKikanTo, Ctl_GcColorDate).DisplayText
            End If
            m_prtJoken.AppendLine("回収予定日: " & _
                strFr & "～" & strTo & " ")
            m_prtJoken.AppendLine("請求先: " & _
                txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & _
                txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)

            ' SetExceDirectOut receives the grid and the condition text; whatever it reports in
            ' strErrMsg is shown by Finally.
            Call SetExceDirectOut(Me, "回収予定表", spdMain, m_prtJoken, strErrMsg)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                If m_frmSyori IsNot Nothing Then
                    '現在最前面になっている画面をもっとも手前にする
                    Dim lngHnd As IntPtr = Me.Handle
                    Dim strDummy As String = ""
                    Call FK01_FncToTopGamen(lngHnd, strDummy)

                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception

            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Shared print setup: verifies the template, opens the progress form, builds m_prtJoken as one
    ''' line, loads the design fields, picks the template sheet by order and runs PrintData. It
    ''' returns 0 only when PrintData succeeds; when PrintData fails it returns -255 with PO_ErrMsg
    ''' empty, as PrintData has already shown its message.
    ''' </summary>
    Protected Function PrintCommon(ByVal PI_ForExcel As Boolean, _
                             ByRef PO_ErrMsg As String) As Integer

        PrintCommon = -255

        Try
            PO_ErrMsg = ""

            If Com05_CheckFileExist(gstrXlsDirNm & "\" & m_ExcelTemplateNm, False) <> 0 Then
                PO_ErrMsg = "デザインファイルがありません" & vbCrLf & _
                        "(" & gstrXlsDirNm & "\" & m_ExcelTemplateNm & ")"
                Exit Function
            End If
            '処理中表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"データ出力中"})
            ' Single-step progress form; PrintData sets its range to the total row count.
            m_frmSyori.SetBarValue(1, 0, 0)

            'プリントオプション情報１
            '   Ｅｘｃｅｌ、印刷で使用するのでJoken情報と別に保持
            m_prtJoken.Length = 0
            ' Append rather than AppendLine, as used in SubF11Syori, keeps the conditions on one
            ' line for the printed header cell.
            m_prtJoken.Append(cboTyohyo.SelectedItem.Text & " ")
            Dim strFr As String
            Dim strTo As String
            If txtKikanFr.Text.Trim = "" Then
                strFr = ""
            Else
                strFr = DirectCast(txtKikanFr, Ctl_GcColorDate).DisplayText
            End If
            If txtKikanTo.Text.Trim = "" Then
                strTo = ""
            Else
                strTo = DirectCast(txtKikanTo, Ctl_GcColorDate).DisplayText
            End If
            m_prtJoken.Append("回収予定日: " & _
                strFr & "～" & strTo & " ")
            m_prtJoken.Append("請求先: " & _
                txtSeqskCdFr.Text & " " & lblSeqskRmFr.Text & "～" & _
                txtSeqskCdTo.Text & " " & lblSeqskRmTo.Text)

            'デザイン読込関係設定
            m_Design_StartRow = C_DSN_START_ROW
            ' The constants are copied into fields so KaiPage and PrintKeisen share one set of
            ' values during this run.
            m_Design_Rows = C_DSN_ROWS
            m_Design_Cols = C_DSN_COLS
            m_Design_PageRow = C_DSN_PAGEROW

            ' Date-first orders, with or without EigTanto, use sheet C_XLS_SHEET_NM1; every other
            ' order uses C_XLS_SHEET_NM2.
            If m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskCd _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskCd _
            Or m_Joken.Tyohyo = MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm Then
                m_Design_ShtNm = C_XLS_SHEET_NM1

            Else
                m_Design_ShtNm = C_XLS_SHEET_NM2
            End If

            ' PrintData shows its own messages, so nothing is added to PO_ErrMsg here.
            If PrintData(PI_ForExcel) < 0 Then
                Exit Function
            End If

            '現在最前面になっている画面をもっとも手前にする
            Dim lngHnd As IntPtr = Me.Handle
            ' The progress form is closed here on success; the caller's Finally closes it if an
            ' exception left it open.
            Call FK01_FncToTopGamen(lngHnd, PO_ErrMsg)

            m_frmSyori.Close()
            m_frmSyori = Nothing

            PrintCommon = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function


    ''' <summary>
    ''' Writes m_ds into XlsxReport1 from the design sheet: a repeated page block, header cells per
    ''' page, then one bordered design row per data row, with a forced new page for every table
    ''' after the first. m_xlsOutRowCount is the row offset on the current page and is reset per
    ''' table and at each break. Finally always ends the page and report, so a cancel or error still
    ''' closes them.
    ''' </summary>
    Private Function PrintData(ByVal PI_ForExcel As Boolean) As Integer
        Dim strErrMsg As String = ""
        Dim dtTmp As System.Data.DataTable
        Dim intIndex As Integer
        Dim intIndex_Kei As Integer
        ' Placeholders for the previous code and date: a row repeating the previous value leaves
        ' that cell blank, while the first row prints both unless it holds this same text.
        Dim strBefCd As String = "12345678901234567890"
        Dim strBefYmd As String = "12345678901234567890"
        Dim strYmd As String = ""

        PrintData = -255

        Try
            With XlsxReport1
                'プログレスバー
                Dim rc As Integer = 0
                ' The progress range is the total row count over all tables, matching one CountUp
                ' per written row.
                For i As Integer = 0 To m_ds.Tables.Count - 1
                    rc += m_ds.Tables(i).Rows.Count
                Next
                m_frmSyori.SetBarValue(rc, 0, 0)

                .FileName = gstrXlsDirNm & "\" & m_ExcelTemplateNm
                .Report.Start(AdvanceSoftware.VBReport.ReportMode.Macro, "回収予定表")
                .Report.File()
                .Page.Start(m_Design_ShtNm, "1")
                ' KaiPage makes the same Repeat call after each Page.Next, so every page starts
                ' from the same block of m_Design_PageRow rows.
                .Page.Repeat(1, m_Design_PageRow)

                '<改ページ数>のデータテーブルを処理
                For tbl As Integer = 0 To m_ds.Tables.Count - 1
                    dtTmp = m_ds.Tables(tbl)

                    ' Each table after the first always starts a new page through the forced
                    ' KaiPage call, which also writes the group header and, for Excel output, the
                    ' sheet-name cell.
                    If tbl <> 0 Then
                        KaiPage(dtTmp.Rows(0).Item("GRP_CD"), dtTmp.Rows(0).Item("GRP_RM"), True, PI_ForExcel)
                    End If

                    '<会社コード>
                    .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                    '<会社略名>
                    .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                    '<条件>
                    .Cell("**条件", 0, 0).Value = m_prtJoken
                    '<作成日>
                    .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                    'グループ（会社部署支所）コード
                    .Cell("**グループコード", 0, 0).Value = dtTmp.Rows(0).Item("GRP_CD")
                    'グループ（会社部署支所）略名
                    .Cell("**グループ略名", 0, 0).Value = dtTmp.Rows(0).Item("GRP_RM")

                    Select Case m_Joken.Tyohyo
                        Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm, _
                             MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                            .Cell("**請求先コードタイトル", 0, 0).Value = "請求先コード"

                        Case Else
                            .Cell("**請求先コードタイトル", 0, 0).Value = "請求先コード"
                    End Select


                    If PI_ForExcel = True Then
                        '<エクセル出力時改シート名>
                        .Cell("**エクセル出力時改シート名", 0, 0).Value = dtTmp.Rows(0).Item("GRP_RM")
                    End If

                    ' The row offset restarts for each table; KaiPage also resets it on a break.
                    m_xlsOutRowCount = 0
                    For intIndex = 0 To dtTmp.Rows.Count - 1

                        ' The first row of a table never breaks, because the forced break already
                        ' happened, and the last row never breaks either, so the final row stays
                        ' on the current page. With the constants the row at offset 45 triggers
                        ' the break; after it the previous code and date are reset so the new page
                        ' shows them again.
                        If intIndex <> 0 And intIndex <> dtTmp.Rows.Count - 1 Then
                            If KaiPage(dtTmp.Rows(intIndex).Item("GRP_CD"), dtTmp.Rows(intIndex).Item("GRP_RM"), _
                                                 False, False) = True Then
                                strBefCd = "12345678901234567890"
                                strBefYmd = "12345678901234567890"
                            End If
                        End If

                        intIndex_Kei = m_xlsOutRowCount

                        ' Number formats are set per row because each row is written at its own
                        ' offset intIndex_Kei below the named template cells.
                        .Cell("**回収予定額", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**振込", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**現金", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**手形", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**小切手", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**口振", 0, intIndex_Kei).Attr.Format = "#,##0"
                        .Cell("**その他", 0, intIndex_Kei).Attr.Format = "#,##0"

                        If strBefCd <> CStr(dtTmp.Rows(intIndex).Item("SEQSK_CD")) Then
                            '<請求先コード>
                            .Cell("**請求先コード", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("SEQSK_CD")
                            '<請求先略名>
                            .Cell("**請求先略名", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("SEQSK_RM")
                        End If

                        ' The printed date is KAISYU_YMD1, or KAISYU_YMD2 when the first is blank.
                        If CStr(dtTmp.Rows(intIndex).Item("KAISYU_YMD1")).Trim = "" Then
                            strYmd = dtTmp.Rows(intIndex).Item("KAISYU_YMD2")
                        Else
                            strYmd = dtTmp.Rows(intIndex).Item("KAISYU_YMD1")
                        End If
                        ' Consecutive rows with the same date print it once, e.g. dates d, d, e
                        ' print d on the first row, nothing on the second and e on the third.
                        If strBefYmd <> strYmd Then
                            '<回収予定日>
                            .Cell("**回収予定日", 0, intIndex_Kei).Value = strYmd
                        End If

                        '**回収予定額	Number(25,3)	#,##0
                        '<回収予定額>
                        .Cell("**回収予定額", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("KAISYU_KIN")

                        '**振込	Number(25,3)	#,##0
                        '<振込>
                        .Cell("**振込", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("FURIKOMI")

                        '**現金	Number(25,3)	#,##0
                        '<現金>
                        .Cell("**現金", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("GENKIN")

                        '**手形	Number(25,3)	#,##0
                        '<手形>
                        .Cell("**手形", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("TEGATA")

                        '**小切手	Number(25,3)	#,##0
                        '<小切手>
                        .Cell("**小切手", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("KOGITTE")

                        '**口振	Number(25,3)	#,##0
                        '<口振>
                        .Cell("**口振", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("KOUFURI")

                        '**その他	Number(25,3)	#,##0
                        '<その他>
                        .Cell("**その他", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("SONOTA")

                        .Cell("**請求締日", 0, intIndex_Kei).Value = dtTmp.Rows(intIndex).Item("SIME_YMD")

                        '２件以上：合計の時
                        If CStr(dtTmp.Rows(intIndex).Item("SEQSK_CD")).LastIndexOf("計＊") <> -1 Then
                            ' A row whose SEQSK_CD contains "計＊" is bolded across columns 1 to
                            ' m_Design_Cols; its row is m_Design_StartRow + m_xlsOutRowCount - 1,
                            ' e.g. offset 0 gives 8 and offset 5 gives 13, the same row
                            ' PrintKeisen borders.
                            Dim rw As Integer = m_Design_StartRow + m_xlsOutRowCount - 1
                            .Pos(1, rw, m_Design_Cols, rw + (m_Design_Rows - 1)).Attr.FontStyle = AdvanceSoftware.VBReport.FontStyle.Bold
                        End If

                        '罫線
                        If Me.PrintKeisen < 0 Then
                            ' A border failure returns -255 through Finally; PrintKeisen has
                            ' already shown its message.
                            Exit Function
                        End If

                        ' Advances by one design block after the borders and bold text have used
                        ' the current offset.
                        m_xlsOutRowCount += m_Design_Rows
                        m_frmSyori.CountUp(0)
                        Application.DoEvents()

                        'キャンセルが押されたら
                        If m_frmSyori.CancelClicked Then
                            ' A cancel shows its message in Finally and returns -255; PrintCommon
                            ' then stops before the document is printed.
                            strErrMsg = "処理を中止しました。"
                            Exit Function
                        End If

                        ' The previous code and date are kept only to suppress repeats on the next
                        ' row.
                        strBefCd = dtTmp.Rows(intIndex).Item("SEQSK_CD")
                        strBefYmd = strYmd
                    Next

                Next
                ' Page.End and Report.End are called again in Finally, where any error from the
                ' repeated calls is ignored.
                .Page.End()
                .Report.End()

            End With

            PrintData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            Try
                XlsxReport1.Page.End()
                XlsxReport1.Report.End()
            Catch ex As Exception

            End Try

            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Starts a new page when forced or when the next block would not fit: rowNo is the sheet row
    ''' the block would start on, and a break happens when it reaches m_Design_PageRow or the
    ''' block's last row would pass it. With the constants, offset 44 gives rowNo 53 and fits,
    ''' offset 45 gives 54 and breaks. On a break it rewrites the header cells, optionally the
    ''' sheet-name cell, resets m_xlsOutRowCount and returns True; otherwise it returns False and
    ''' writes nothing.
    ''' </summary>
    Private Function KaiPage(ByVal PI_GroupCd As String, ByVal PI_GroupRm As String, _
                                         ByVal PI_MustKaiPage As Boolean, ByVal PI_ReplaceKaiSheetNm As Boolean) As Boolean

        KaiPage = False

        Dim rowNo As Integer = m_xlsOutRowCount + m_Design_StartRow
        If PI_MustKaiPage = True _
        Or rowNo >= m_Design_PageRow _
        Or rowNo + (m_Design_Rows - 1) > m_Design_PageRow Then
            '行数がページの制限を超えてたら「改」ページ
            With XlsxReport1
                .Page.Next(True)
                .Page.Repeat(1, m_Design_PageRow)

                '<会社コード>
                .Cell("**会社コード", 0, 0).Value = gstrKaiCd
                '<会社略名>
                .Cell("**会社略名", 0, 0).Value = gstrKaiRyk
                '<条件>
                .Cell("**条件", 0, 0).Value = m_prtJoken
                '<作成日>
                .Cell("**作成日", 0, 0).Value = Now.ToString("yyyy/MM/dd", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "作成"

                'グループ（会社部署支所）コード
                .Cell("**グループコード", 0, 0).Value = PI_GroupCd
                'グループ（会社部署支所）略名
                .Cell("**グループ略名", 0, 0).Value = PI_GroupRm

                Select Case m_Joken.Tyohyo
                    Case MDL_LU20_001.TyohyoSyu.SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.YoteiYmd_SeqskKm, _
                             MDL_LU20_001.TyohyoSyu.EigTanto_SeqskKm_YoteiYmd, MDL_LU20_001.TyohyoSyu.EigTanto_YoteiYmd_SeqskKm
                        .Cell("**請求先コードタイトル", 0, 0).Value = "請求先コード"

                    Case Else
                        .Cell("**請求先コードタイトル", 0, 0).Value = "請求先コード"
                End Select


                If PI_ReplaceKaiSheetNm = True Then
                    '<エクセル出力時改シート名>
                    .Cell("**エクセル出力時改シート名", 0, 0).Value = PI_GroupRm
                End If

                m_xlsOutRowCount = 0
                KaiPage = True
            End With
        End If

    End Function

    ''' <summary>
    ''' Draws thin black borders on the current design block, starting at row m_Design_StartRow +
    ''' m_xlsOutRowCount - 1, so it must run before m_xlsOutRowCount advances. Returns 0 on success
    ''' and -255 after showing an error.
    ''' </summary>
    Private Function PrintKeisen() As Integer
        Dim strErrMsg As String = ""

        PrintKeisen = -255

        Try
            ' A right line over the whole range separates every column, top and bottom lines close
            ' the block, a left line sits on column 1, and the final right line repeats the last
            ' column's edge.
            With Me.XlsxReport1
                '罫線
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1).Attr.LineTop(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1), m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineBottom(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(1, m_Design_StartRow + m_xlsOutRowCount - 1, 1, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineLeft(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)
                .Pos(m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1, m_Design_Cols, m_Design_StartRow + m_xlsOutRowCount - 1 + (m_Design_Rows - 1)).Attr.LineRight(AdvanceSoftware.VBReport.BorderStyle.Thin, AdvanceSoftware.VBReport.xlColor.Black)

            End With
            PrintKeisen = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    ''' <summary>
    ''' Report errors raised by XlsxReport1 are passed with the component to
    ''' Com02_JudgeVBReportError.
    ''' </summary>
    Private Sub XlsxReport1_Error(ByVal sender As Object, ByVal e As AdvanceSoftware.VBReport.ReportErrorEventArgs) Handles XlsxReport1.Error
        Call Com02_JudgeVBReportError(Me.XlsxReport1, e)
    End Sub

    ''' <summary>
    ''' After leaving the From box, keeps the code range ordered: when To sorts before From as text,
    ''' To and its name label copy From. E.g. From "200" and To "150" make To "200"; From "9" and To
    ''' "10" make To "9" because "10" sorts first as text.
    ''' </summary>
    Private Sub txtSeqskCdFr_Validated(sender As Object, e As EventArgs) Handles txtSeqskCdFr.Validated
        If Me.txtSeqskCdTo.Text < Me.txtSeqskCdFr.Text Then
            Me.txtSeqskCdTo.Text = Me.txtSeqskCdFr.Text
            Me.lblSeqskRmTo.Text = Me.lblSeqskRmFr.Text
        End If
    End Sub
    ''' <summary>
    ''' Reads ZenkaiZeroJogai into m_Joken.Jogai_All0: only the exact text "True" sets it, any other
    ''' non-empty text clears it, and an empty or unread value leaves what Initialize set. Returns 0
    ''' unless an exception occurred.
    ''' </summary>
    Private Function ReadIni() As Integer
        Dim strErrMsg As String = ""
        Dim strBuf As String = ""
        Dim lngMyRtn As Integer = -255

        Try

            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", strBuf) >= 0 And strBuf <> "" Then
                If strBuf = "True" Then
                    m_Joken.Jogai_All0 = True
                Else
                    m_Joken.Jogai_All0 = False
                End If
            End If
            lngMyRtn = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

        Return lngMyRtn

    End Function

    ''' <summary>
    ''' Saves m_Joken.Jogai_All0 under the key ReadIni reads; FormClosing calls it after the window
    ''' settings.
    ''' </summary>
    Private Function WriteIni() As Integer

        Dim strErrMsg As String = ""

        WriteIni = -255

        Try
            Call Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "ZenkaiZeroJogai", m_Joken.Jogai_All0)
            WriteIni = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

#End Region

    ''' <summary>
    ''' Collects a NykDenInfo for each checked create cell on result sheets 1 onward. It first
    ''' requires automatic slip numbering for kind "6" dated by the server time. Each checked row is
    ''' then validated against the billing master, the computed closing date, the current billed
    ''' amounts and, when gunyTEIKI_URI_OPTION is Ari, later sales slips. The first failing row sets
    ''' PO_ErrMsg and returns -255, which makes the caller discard the list; success returns 0.
    ''' </summary>
    Private Function SetNykData(ByRef PO_nykDenInfo As System.Collections.Generic.List(Of MDL_LU20_002.NykDenInfo), _
                                ByRef PO_ErrMsg As String) As Integer

        SetNykData = -255

        Try

            PO_ErrMsg = ""
            Dim saibanRec As FK01.typSaiban
            Dim lngFncRtn As Integer
            Dim decUrikSeiqKin As Decimal
            Dim decMaeuSeiqKin As Decimal
            lngFncRtn = FK01.FK01_GetSaiban(False, "6", Format(CDate(gcnnMain.GetSvrTime(False)), "yyyyMMdd"),
                                                       saibanRec.SAIBANHOU, saibanRec.DATA_NO, saibanRec.DEN_NO, PO_ErrMsg, saibanRec.MIN_NO, saibanRec.MAX_NO)
            If lngFncRtn <> 0 Then
                Exit Function
            End If
            ' Manual numbering (Nyuryoku) cannot give slip numbers automatically, so the whole run
            ' is refused before any row is read.
            If saibanRec.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                PO_ErrMsg = "採番方法が手入力のため入金伝票を自動作成できません"
                Exit Function

            End If

            Dim syoriZumi As Boolean
            For i As Integer = 1 To spdMain.Sheets.Count - 1
                With spdMain.Sheets(i)
                    For gyoIdx As Integer = 0 To .RowCount - 1
                        '処理済みの場合は除く
                        syoriZumi = False
                        ' Rows showing "済" or "済※" from ShowData's NYK_SUMI text are skipped
                        ' before their value is read.
                        If .Cells(gyoIdx, enmCol.AddNykDen).Text = "済" Then
                            syoriZumi = True
                        ElseIf .Cells(gyoIdx, enmCol.AddNykDen).Text = "済※" Then
                            syoriZumi = True
                        End If

                        If syoriZumi Then
                            Continue For
                        End If

                        '入金作成欄：チェックON　のものが対象
                        If CBool(.Cells(gyoIdx, enmCol.AddNykDen).Value) Then
                            ' 請求先マスタ取得（採番のために必要）
                            FK02_Search_Seqsk(.Cells(gyoIdx, enmCol.SeqskCd).Text.Trim(), False, FK02Siyokbn.SiyoAll, "", 0, 0)
                            ' FK02_Search_Seqsk leaves its result in gusrFK02_Seqsk, which is
                            ' tested here and copied into seqskRec below; a master set to SiyoOff
                            ' stops the whole run.
                            If gusrFK02_Seqsk.SIYO_KBN = genmSiyoKbn.SiyoOff Then

                                PO_ErrMsg = "使用区分が「使用しない」に設定されているため入金伝票を登録できません" & vbCrLf &
                                            "(" & .Cells(gyoIdx, enmCol.SeqskRm).Text.Trim() & "、請求先ｺｰﾄﾞ= " &
                                            .Cells(gyoIdx, enmCol.SeqskCd).Text.Trim() & " )"
                                Exit Function
                            End If

                            Dim nykDenInfo As New MDL_LU20_002.NykDenInfo
                            With nykDenInfo
                                .Initialize()
                                ' Amounts are read from the grid cells, so they are exactly the
                                ' values ShowData displayed for this row.
                                .SeqskCd = spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskCd).Text.Trim()
                                .NykYmd = txtNykYmd.Text.Trim()
                                .Furikomi = CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.Furikomi).Value)
                                .Genkin = CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.Genkin).Value)
                                .Tegata = CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.Tegata).Value)
                                .Kogitte = CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.Kogitte).Value)
                                .Koufuri = CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.Koufuri).Value)
                                .seqskRec = gusrFK02_Seqsk

                                With .simeYmdChkArgs
                                    ' The closing arguments copy the master's closing days, padded
                                    ' to two digits (5 becomes "05"), and collection codes into
                                    ' the arrays FK01_CalcSimeYmd receives; KAISYU_CD index 0
                                    ' takes KAISYU_CD_TUDO.
                                    .SIME_TYPE = nykDenInfo.seqskRec.SIME_TYPE
                                    .KAISYU_CD(0) = nykDenInfo.seqskRec.KAISYU_CD_TUDO
                                    .SIME_YMD(1) = nykDenInfo.seqskRec.SIME_YMD1.ToString.PadLeft(2, "0"c)
                                    .KAISYU_CD(1) = nykDenInfo.seqskRec.KAISYU_CD1.Trim()
                                    .SIME_YMD(2) = nykDenInfo.seqskRec.SIME_YMD2.ToString.PadLeft(2, "0"c)
                                    .KAISYU_CD(2) = nykDenInfo.seqskRec.KAISYU_CD2.Trim()
                                    .SIME_YMD(3) = nykDenInfo.seqskRec.SIME_YMD3.ToString.PadLeft(2, "0"c)
                                    .KAISYU_CD(3) = nykDenInfo.seqskRec.KAISYU_CD3.Trim()
                                    .KET_MD(0) = nykDenInfo.seqskRec.CHUKET_MD.Trim()
                                    .KET_KAISYU_CD(0) = nykDenInfo.seqskRec.CHUKET_KAISYU_CD.Trim()
                                    .KET_MD(1) = nykDenInfo.seqskRec.HONKET_MD.Trim()
                                    .KET_KAISYU_CD(1) = nykDenInfo.seqskRec.HONKET_KAISYU_CD.Trim()
                                End With

                                ' The closing date is computed from the payment date, not taken
                                ' from the row's SimeYmd, and is then converted with Com06_DDto99.
                                If FK01_CalcSimeYmd(.NykYmd _
                                             , .simeYmdChkArgs.SIME_TYPE _
                                             , .simeYmdChkArgs.SIME_YMD _
                                             , .simeYmdChkArgs.KET_MD _
                                             , .simeYmd) <> 0 Then
                                    PO_ErrMsg = "締日を算出できませんでした。" & vbCrLf & "(請求先ｺｰﾄﾞ= " & .SeqskCd & " )"
                                    Exit Function
                                End If

                                .simeYmd = Com06_DDto99(.simeYmd)

                                ' A confirmed billing date on the master blocks the slip when the
                                ' computed closing date is on or before it; both sides pass
                                ' through Com06_99toDD so they compare as fixed-width dates.
                                If .seqskRec.SEIQ_KAKUTEI_YMD.Trim() <> "" _
                                AndAlso Com06_99toDD(.simeYmd.Trim()) <= Com06_99toDD(.seqskRec.SEIQ_KAKUTEI_YMD.Trim()) Then
                                    ' 請求確定日が入っている場合、締め日以前の場合エラーとする
                                    PO_ErrMsg = "請求確定済みのため入金伝票を登録できません" & vbCrLf &
                                    "(" & spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskRm).Text.Trim() & "、請求先ｺｰﾄﾞ= " &
                                    spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskCd).Text.Trim() & " )"
                                    Exit Function
                                End If

                                ' 現在の請求金額をMSへ問い合わせ（前受分、実績分）
                                lngFncRtn = MDL_LU20_002.Read_SeiqKin_R12(.SeqskCd, spdMain.Sheets(i).Cells(gyoIdx, enmCol.SimeYmd).Text,
                                                                          decUrikSeiqKin, decMaeuSeiqKin, PO_ErrMsg)
                                ' Read_SeiqKin_R12 returns the two current billed parts for the
                                ' row's displayed SimeYmd; their sum must equal the grid's
                                ' KaisyuKin.
                                If lngFncRtn < 0 Then
                                    Exit Function
                                End If
                                '回収予定額と現在の請求額が異なる場合、エラーとする
                                If (CDec(spdMain.Sheets(i).Cells(gyoIdx, enmCol.KaisyuKin).Value)) <> (decUrikSeiqKin + decMaeuSeiqKin) Then
                                    ' E.g. KaisyuKin 10000 with 8000 plus 2000 passes; 8000 plus
                                    ' 1500 fails with this message, whose middle line depends on
                                    ' gunyTEIKI_URI_OPTION.
                                    PO_ErrMsg = "回収予定額と現在の請求額が異なるため、入金伝票を登録できません。" & vbCrLf
                                    If gunyTEIKI_URI_OPTION = FKDef.genmTeikiUriOption.Ari Then
                                        PO_ErrMsg = PO_ErrMsg & "請求締切処理後に売上伝票または契約伝票を変更している可能性があります。" & vbCrLf & vbCrLf
                                    Else
                                        PO_ErrMsg = PO_ErrMsg & "請求締切処理後に売上伝票を変更している可能性があります。" & vbCrLf & vbCrLf
                                    End If
                                    PO_ErrMsg = PO_ErrMsg & "請求締切処理を実行して回収予定データを再作成してください。" & vbCrLf & vbCrLf
                                    PO_ErrMsg = PO_ErrMsg & "(" & spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskRm).Text.Trim() & "、請求先ｺｰﾄﾞ= " &
                                                spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskCd).Text.Trim() & " )"
                                    Exit Function
                                End If
                                ' The current billed amounts are kept on the entry for
                                ' MakeNykDenpyo.
                                .urikSeiqKin = decUrikSeiqKin
                                .maeuSeiqKin = decMaeuSeiqKin

                                ' Read_MaeUri_D11 returning 0 means a matching sales slip exists
                                ' and stops the run; a negative return is an error; any other
                                ' return lets the row pass.
                                If gunyTEIKI_URI_OPTION = FKDef.genmTeikiUriOption.Ari Then
                                    ' 前受請求の契約伝票から作られた、入金日以降の売上日の売上伝票がある場合、エラーとする
                                    lngFncRtn = MDL_LU20_002.Read_MaeUri_D11(.SeqskCd, .NykYmd, PO_ErrMsg)
                                    If lngFncRtn < 0 Then
                                        Exit Function
                                    End If
                                    If lngFncRtn = 0 Then  ' 該当する伝票があった場合、メッセージ追加のうえ、エラー戻り
                                        PO_ErrMsg = "前受請求の契約伝票から作られた、入金日以降の売上日の売上伝票がある" &
                                                    "ため入金伝票を作成できません。"
                                        PO_ErrMsg &= vbCrLf & vbCrLf & "先に該当の売上伝票を削除してください。"
                                        PO_ErrMsg &= vbCrLf & "(" & spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskRm).Text.Trim() & "、請求先ｺｰﾄﾞ= " & spdMain.Sheets(i).Cells(gyoIdx, enmCol.SeqskCd).Text.Trim() & " )"
                                        Exit Function
                                    End If
                                End If

                            End With
                            ' A checked row is added only if one of the five amounts is non-zero;
                            ' SONOTA is never copied into the entry.
                            If nykDenInfo.Furikomi <> 0 _
                            OrElse nykDenInfo.Genkin <> 0 _
                            OrElse nykDenInfo.Tegata <> 0 _
                            OrElse nykDenInfo.Kogitte <> 0 _
                            OrElse nykDenInfo.Koufuri <> 0 Then
                                PO_nykDenInfo.Add(nykDenInfo)
                            End If

                        End If

                    Next
                End With


            Next

            SetNykData = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        End Try

    End Function

    ''' <summary>
    ''' Handles both select-all and clear-all: the sender decides the value, and only cells styled
    ''' C_STYLENAME_CHECK change, so locked, already processed and total rows keep their state.
    ''' </summary>
    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click, btnNone.Click
        Dim strErrMsg As String = ""

        Try
            Dim part As Boolean

            If sender Is btnAll Then
                part = True
            Else
                part = False
            End If

            For shtIdx As Integer = 1 To spdMain.Sheets.Count - 1
                With spdMain.Sheets(shtIdx)
                    For gyoIdx As Integer = 0 To .RowCount - 1
                        If .Cells(gyoIdx, enmCol.AddNykDen).StyleName = C_STYLENAME_CHECK Then

                            .Cells(gyoIdx, enmCol.AddNykDen).Value = part

                        End If
                    Next
                End With
            Next


        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' A failure here also switches to InitErr, which disables every function key.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' With the box off the payment date cannot be typed; FncErrCheck requires it only when the box
    ''' is on.
    ''' </summary>
    Private Sub chkShowAddNykDen_CheckedChanged(sender As Object, e As EventArgs) Handles chkShowAddNykDen.CheckedChanged
        '入金日入力コントロールのReadOnly制御
        txtNykYmd.ReadOnly = (Not chkShowAddNykDen.Checked)
    End Sub

#Region "Sub"

    ''' <summary>
    ''' Sets panel visibility and the F5 to F11 button states through SyoriBtnChg for each mode. In
    ''' Hyoji the create options (pnlNykDenInfo, F5, F6) appear and Panel1's inputs are locked only
    ''' when the last search asked for the create column, read from m_Joken rather than the check
    ''' box. An unknown mode shows a message but is still stored in m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)

        Dim strErrMsg As String = ""

        Try
            Select Case PI_Mode
                Case MyMode.InitErr

                    pnl1.Visible = False
                    pnlNykDenInfo.Visible = False
                    spdMain.Visible = False

                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Init
                    '初期値表示
                    pnl1.Visible = True
                    ' Init re-enables the Panel1 inputs that Hyoji may have disabled.
                    SetChildCtrlEnabled(Panel1, True)
                    pnlNykDenInfo.Visible = False
                    spdMain.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Hyoji

                    If m_Joken.ShowAddNykDen Then
                        SetChildCtrlEnabled(Panel1, False)
                        pnlNykDenInfo.Visible = True
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    Else
                        pnlNykDenInfo.Visible = False
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    End If

                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.CanUse)
                    spdMain.Visible = True
                    Me.ActiveControl = spdMain

                Case Else
                    strErrMsg = "入力パラメータが不正です。" & _
                                vbCrLf & "PI_Mode = " & PI_Mode & _
                                "  SubChangeModeプロシージャ"
            End Select

            m_mode = PI_Mode

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            strErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name

        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "回収予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Enables or disables input controls under a container, chosen by exact type name, and
    ''' recurses only into Panel and GroupBox children that have controls; labels and other types
    ''' are left unchanged.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)

        For Each ctl As Control In PI_Container.Controls
            Select Case TypeName(ctl)
                Case "Ctl_GcColorText", "Ctl_GcColorNum", "Ctl_GcColorDate", "Ctl_GcColorCombo",
                     "Ctl_GcCdBox", "Ctl_ColorCheck", "Ctl_ColorRadio",
                     "Button"
                    '子コントロールの入力可否制御
                    ctl.Enabled = PI_ChildEnabled
                Case "Panel", "GroupBox"
                    'コンテナの子コントロールを処理
                    Dim tmp As String = ctl.Name
                    If ctl.HasChildren Then
                        SetChildCtrlEnabled(ctl, PI_ChildEnabled)
                    End If
            End Select
        Next

    End Sub

#End Region



End Class
