''' <summary>
''' Shows the change history of one record, looked up by the code typed in txtCd, one revision at a
''' time in the spd1 grid. The constructor builds the grid through SetSpdDefine; Load restores
''' window geometry and column widths from the program's ini file and enters Init mode, and
''' FormClosing writes the same values back. Entering a code (Enter, btnHyoji or a SansyoSelected
''' event) runs ShowData, which fills m_ds through MDL_MR32_001.GetData, keeps its Main and Sub
''' tables in m_dtMain and m_dtSub, and has MoveRecord display the last row. btnPrev and btnAfter
''' then step m_rowIdx through m_dtMain, and each step repaints the grid with that revision's values
''' and highlights fields that differ.
''' </summary>
Public Class FRM_MR32_001
    ''' <summary>
    ''' Named styles registered on spd1 by SetSpdDefine; the names serve only as keys in those two
    ''' registration calls.
    ''' </summary>
    Private Const C_STYLENAME_TEXT As String = "styText"
    Private Const C_STYLENAME_INTEGER As String = "styNum"

    ''' <summary>
    ''' Filled by MDL_MR32_001.GetData in ShowData; ShowData checks Tables(0) for the empty case and
    ''' takes the tables named Main and Sub for display.
    ''' </summary>
    Private m_ds As New DataSet   'データセット（データ取得時）
    ''' <summary>
    ''' Position of the displayed revision in m_dtMain; MoveRecord keeps it between 0 and Rows.Count
    ''' - 1, and the counter label shows it plus one.
    ''' </summary>
    Private m_rowIdx As Integer     '現在インデックス(0Base)
    '------------------------------------------------------------------------------------------------
    'MainDB
    Private m_dtMain As DataTable
    'SubDB
    Private m_dtSub As DataTable

    ''' <summary>
    ''' Column positions in spd1_Sheet1: column 0 holds the DataRow column name that MoveRecord
    ''' looks up, 1 the caption copied into the row header, 2 the values of the current revision, 3
    ''' the values after a change, and 4 a column shaded with the locked back colour. SetSpdDefine
    ''' hides columns 0 and 1.
    ''' </summary>
    Private Enum enmCol
        FieldNm = 0
        FieldKm = 1
        MainVal = 2
        AftVal = 3
        Setumei = 4
    End Enum

    ''' <summary>
    ''' Screen states applied by SubChangeMode: InitErr hides the input panel, Init waits for a code
    ''' with the grid hidden, and Show makes the grid visible.
    ''' </summary>
    Private Enum MyMode
        InitErr = 0
        Init = 1
        Show = 2
    End Enum
    Private m_mode As MyMode
    ''' <summary>
    ''' Navigation targets for MoveRecord; EndRec is handled by its Case Else branch.
    ''' </summary>
    Private Enum enmRec
        TopRec = 0
        EndRec = 1
        PrevRec = 2
        NextRec = 3
    End Enum

    ''' <summary>
    ''' Builds the grid before the form is shown; if SetSpdDefine fails, the constructor stops
    ''' before the header fields are cleared, and SetSpdDefine has already shown its own message.
    ''' </summary>
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim wkstrDBErrMsg As String = ""
        Try
            ' The form caption copies the title label so both read the same.
            Me.Text = lblFrmTitle.Text
            '中央に寄せるパネルの配置調整
            pnlFoot.SendToBack()
            ' Pushing the footer and title panels to the back of the z-order makes them dock to
            ' their edges first, so pnl1 and spd1, filled below, take only the space that remains.
            pnlTitle.SendToBack()
            pnl1.Dock = DockStyle.Fill
            spd1.Dock = DockStyle.Fill

            'Spdの初期設定
            If SetSpdDefine() <> 0 Then
                Exit Sub
            End If

            ' Header fields start empty and both navigation buttons start disabled because no
            ' history is loaded yet; MoveRecord sets them once a record is shown.
            txtCd.Text = ""
            lblLogFl.Text = ""
            lblInpman.Text = ""
            txtUpdTime.Text = ""
            lblCounter.Text = "  0/  0"
            btnAfter.Enabled = False
            btnPrev.Enabled = False

            '初期カーソル設定
            spd1_Sheet1.SetActiveCell(0, 2)
            ' Cell (0, 2) is the first row of the MainVal column, which is the first column left
            ' visible after SetSpdDefine hides columns 0 and 1; ShowActiveCell scrolls it into
            ' view.
            spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)

        Catch ex As Exception
            ' A StackTrace built here has this method as frame 0, so the message ends with this
            ' class and method name after the exception text.
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            ' A captured error is shown, and DialogResult is set to Abort to mark the failed
            ' construction.
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the form as the active program, then reads saved geometry from the ini section
    ''' named after the form and switches to Init mode.
    ''' </summary>
    Private Sub FRM_MR32_001_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim wkstrDBErrMsg As String = ""
        Dim wkstrTmp As String = ""
        Try
            'アクティブページであることの宣言
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, Me.Handle, wkstrDBErrMsg) < 0 Then
                ' A negative result skips all ini restoring and the Init mode switch; the Finally
                ' block shows wkstrDBErrMsg if the call left text in it.
                Exit Sub
            End If
            'ショートカットの設定
            CtlDef.SetShortcuts(Me, GcShortcut1, New String() {"txtCd"}, True)

            Dim intRet As Integer

            'Iniの取得
            '-------------------------------------------------------------------------------
            '   フォームサイズ
            '-------------------------------------------------------------------------------
            'WindowState
            intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                , Name _
                                , "WindowState" _
                                , wkstrTmp)
            ' A value counts only when the read returns 0 and the text is not empty. The compared
            ' string is CStr of a FormWindowState as FormClosing saved it. "2" (Maximized)
            ' maximizes the form, and "1" (Minimized) keeps the designer size. Anything else, such
            ' as "0" for Normal, restores the saved width, height, top and left. The column widths
            ' below are restored in all three cases, but not when WindowState itself is missing.
            If intRet = 0 And wkstrTmp <> "" Then
                If wkstrTmp = CStr(2) Then
                    'IniがMaximizeの場合
                    Me.WindowState = FormWindowState.Maximized
                ElseIf wkstrTmp <> CStr(1) Then
                    '-----------------------------------------------------------------------
                    '   ストアドする幅・高さ（通常時）
                    '-----------------------------------------------------------------------
                    'Width
                    intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                        , Me.Name _
                                        , "GamenWidth" _
                                        , wkstrTmp)
                    If intRet = 0 And wkstrTmp <> "" Then
                        ' CInt raises on non-numeric text; the exception goes to the Catch below,
                        ' which reports it and skips the remaining settings and the Init mode
                        ' switch.
                        Me.Width = CInt(wkstrTmp)
                    End If
                    'Height
                    intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                        , Me.Name _
                                        , "GamenHeight" _
                                        , wkstrTmp)
                    If intRet = 0 And wkstrTmp <> "" Then
                        Me.Height = CInt(wkstrTmp)
                    End If
                    'Top
                    intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                        , Me.Name _
                                        , "GamenTop" _
                                        , wkstrTmp)
                    If intRet = 0 And wkstrTmp <> "" Then
                        Me.Top = CInt(wkstrTmp)
                    End If
                    'Left
                    intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                        , Me.Name _
                                        , "GamenLeft" _
                                        , wkstrTmp)
                    If intRet = 0 And wkstrTmp <> "" Then
                        Me.Left = CInt(wkstrTmp)
                    End If
                End If
                '-----------------------------------------------------------------------
                '   列幅
                '-----------------------------------------------------------------------
                'Width
                intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                    , Me.Name _
                                    , "ColWidthMain" _
                                    , wkstrTmp)
                ' Only the three visible data columns keep user widths; the hidden columns 0 and 1
                ' are never stored.
                If intRet = 0 And wkstrTmp <> "" Then
                    spd1_Sheet1.Columns(enmCol.MainVal).Width = CInt(wkstrTmp)
                End If
                'Width
                intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                    , Me.Name _
                                    , "ColWidthSub" _
                                    , wkstrTmp)
                If intRet = 0 And wkstrTmp <> "" Then
                    spd1_Sheet1.Columns(enmCol.AftVal).Width = CInt(wkstrTmp)
                End If
                'Width
                intRet = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath _
                                    , Me.Name _
                                    , "ColWidthSetumei" _
                                    , wkstrTmp)
                If intRet = 0 And wkstrTmp <> "" Then
                    spd1_Sheet1.Columns(enmCol.Setumei).Width = CInt(wkstrTmp)
                End If
            End If

            ' Init mode hides the grid and focuses txtCd until a code is entered.
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Logs the close and saves the values Load reads back, all under the section named after the
    ''' form. Size and position are written even when the form is maximized; Load ignores them in
    ''' that case because it reads WindowState "2".
    ''' </summary>
    Private Sub FRM_MR32_001_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        'ログ出力
        FK01.FK01_WriteOpeLog("終了", "")

        'WindowStateの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "WindowState" _
                    , CStr(Me.WindowState))
        '-------------------------------------------------------------------------------
        '   ストアドする幅・高さ
        '-------------------------------------------------------------------------------
        'Widthの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "GamenWidth" _
                    , CStr(Me.Width))
        'Heightの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "GamenHeight" _
                    , CStr(Me.Height))
        'Topの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "GamenTop" _
                    , CStr(Me.Top))
        'Leftの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "GamenLeft" _
                    , CStr(Me.Left))
        '-------------------------------------------------------------------------------
        '   列幅
        '-------------------------------------------------------------------------------
        'Widthの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "ColWidthMain" _
                    , CStr(spd1_Sheet1.Columns(enmCol.MainVal).Width))
        'Widthの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "ColWidthSub" _
                    , CStr(spd1_Sheet1.Columns(enmCol.AftVal).Width))
        'Widthの保存
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath _
                    , Me.Name _
                    , "ColWidthSetumei" _
                    , CStr(spd1_Sheet1.Columns(enmCol.Setumei).Width))
    End Sub

    Private Sub FRM_MR32_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = False Then
            If Me.Enabled = True Then

                Select Case e.KeyCode
                    Case Keys.Up
                    Case Keys.Down
                    Case Keys.PageUp
                    Case Keys.PageDown
                    Case Keys.Enter
                        If Me.ActiveControl.Name = spd1.Name Then
                        End If
                    Case Keys.F1
                    Case Keys.F2
                    Case Keys.F3
                    Case Keys.F4
                    Case Keys.F5
                    Case Keys.F6
                    Case Keys.F7
                    Case Keys.F8
                    Case Keys.F9
                    Case Keys.F10
                    Case Keys.F11
                    Case Keys.F12
                End Select
            End If
        End If
    End Sub
    ''' <summary>
    ''' Configures spd1 and its two named styles. The result stays -255 unless every step finishes,
    ''' and then becomes 0; the constructor checks this value.
    ''' </summary>
    Private Function SetSpdDefine() As Integer
        Dim wkstrDBErrMsg As String = ""
        SetSpdDefine = -255
        Try
            'タブの切り替え方法をカスタマイズ
            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always

            '行選択フォーカス表示仕様
            SpdComm.SetFocusIndicator(spd1)
            '入力時タブの移動方向
            SpdComm.ChangeInputmap(spd1)

            'ブロック選択の種類
            spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
            'セル参照形式
            spd1.ActiveSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1

            'TipPolicy
            spd1.TextTipPolicy = FarPoint.Win.Spread.TextTipPolicy.Floating

            ' Single-cell selection, with block selection turned off above, lets only one cell be
            ' selected at a time.
            With spd1.ActiveSheet.Models.Selection
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
            End With

            spd1.ActiveSheet.OperationMode = FarPoint.Win.Spread.OperationMode.Normal

            'スタイル定義追加
            'styText
            If SpdComm.AddNamedStyle_Text(spd1 _
                                       , C_STYLENAME_TEXT _
                                       , wkstrDBErrMsg _
                                       , 255 _
                                       , True _
                                       , FarPoint.Win.Spread.CellHorizontalAlignment.Left _
                                       , FarPoint.Win.Spread.CellVerticalAlignment.Center) <> 0 Then
                ' A non-zero result from a style helper stops setup with -255; any text the helper
                ' placed in wkstrDBErrMsg is shown by the Finally block.
                Exit Function
            End If
            'styNum
            If SpdComm.AddNamedStyle_Currency(spd1 _
                                   , C_STYLENAME_INTEGER _
                                   , 0 _
                                   , 0 _
                                   , 999999999.0# _
                                   , True _
                                   , wkstrDBErrMsg _
                                   , True _
                                   , True _
                                   , True _
                                   , FarPoint.Win.Spread.CellHorizontalAlignment.Right _
                                   , FarPoint.Win.Spread.CellVerticalAlignment.Center _
                                    , FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                Exit Function
            End If

            With spd1_Sheet1
                Dim i As Integer

                ' Each designer-defined row copies its caption from column 1 into the row header,
                ' so the hidden column still drives the visible row labels; with RowCount 0
                ' nothing is copied.
                For i = 0 To .RowCount - 1
                    .RowHeader.Cells(i, 0).Text = .Cells(i, 1).Text
                Next
            End With

            ' Column 0 holds the DataRow column names that MoveRecord uses and column 1 the
            ' captions, so both stay in the sheet but out of view.
            spd1_Sheet1.Columns(0).Visible = False
            spd1_Sheet1.Columns(1).Visible = False
            spd1_Sheet1.Columns(4).BackColor = CtlDef.lockedBackColor


            SetSpdDefine = 0
        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Function

    ''' <summary>
    ''' Applies the visibility and function-key state for the given mode and records the mode in
    ''' m_mode.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim wkstrDBErrMsg As String = ""
        Try
            '--------------------------------------------------------------------------------------------------------------------
            'コマンドボタンの状態を設定
            Select Case PI_Mode
                ' InitErr hides the whole input panel and sets F5 to F11 out of use, leaving
                ' nothing to act on.
                Case MyMode.InitErr
                    pnl1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                ' Init shows the code entry header but hides the grid until data exists.
                Case MyMode.Init
                    pnl1.Visible = True
                    pnlHd.Visible = True
                    spd1.Visible = False
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)
                    ActiveControl = txtCd
                ' Show only reveals the grid; button states and panel visibility from the previous
                ' mode stay as they were.
                Case MyMode.Show
                    spd1.Visible = True

                Case Else
                    ' An unknown value is reported in a message box, and the value is still stored
                    ' in m_mode below.
                    wkstrDBErrMsg = "入力パラメータが不正です。PI_Mode = " & CStr(PI_Mode)
            End Select
            m_mode = PI_Mode
        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
    Private Function FncShowItiran() As Integer
        Dim wkstrDBErrMsg As String = ""
        FncShowItiran = -255
        Try
            '処理中はDisable
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor
            Ani_ProgressRev1.StartDsp()

            spd1_Sheet1.RowCount = 0

            bgWorkerHyoji.RunWorkerAsync()

            FncShowItiran = 0
        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
            'Disableを解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()
        Finally
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Function

    Protected Overrides Sub SubF5Syori()
    End Sub

    Protected Overrides Sub SubF6Syori()
        Dim wkstrDBErrMsg As String = ""


        Try

        Finally
            'Disableを解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Protected Overrides Sub SubF7Syori()
    End Sub

    Protected Overrides Sub SubF8Syori()
    End Sub
    Protected Overrides Sub SubF9Syori()
    End Sub

    Protected Overrides Sub SubF10Syori()
    End Sub

    Protected Overrides Sub SubF11Syori()
    End Sub
    ''' <summary>
    ''' A non-empty code loads its history; an empty code instead passes a synthesized Space key
    ''' event to txtCd.ShowSansyo.
    ''' </summary>
    Private Sub btnHyoji_Click(sender As Object, e As EventArgs) Handles btnHyoji.Click
        Dim wkstrDBErrMsg As String = ""
        Try
            If txtCd.Text <> "" Then
                ShowData()
            Else
                txtCd.ShowSansyo(New KeyEventArgs(Keys.Space))
            End If
        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            'Disableを解除
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Loads the history for the code in txtCd and shows its last revision. The operation log is
    ''' written before the fetch, so an attempt is logged even when it returns no rows.
    ''' </summary>
    Private Sub ShowData()
        Dim wkstrDBErrMsg As String = ""
        Try
            'ログ出力
            FK01.FK01_WriteOpeLog("表示", "得意先コード: " & txtCd.Text)
            'データ取得

            If MDL_MR32_001.GetData(txtCd.Text, m_ds, wkstrDBErrMsg) < 0 Then
                ' A negative GetData result ends here; the Finally block still restores the form
                ' state and shows any message in wkstrDBErrMsg.
                Return
            End If

            'インデックス
            If m_ds.Tables(0).Rows.Count = 0 Then
                ' With no rows, the header is reset, the grid is hidden, and focus returns to
                ' txtCd with its text selected for retyping.
                lblLogFl.Text = ""
                lblInpman.Text = ""
                txtUpdTime.Text = ""
                lblCounter.Text = "  0 /   0"
                btnAfter.Enabled = False
                btnPrev.Enabled = False
                spd1.Visible = False
                MessageBox.Show("変更履歴はありませんでした", "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ActiveControl = txtCd
                txtCd.SelectAll()
            Else
                ' Both tables are kept in fields because MoveRecord reads them on every Prev or
                ' Next click. EndRec selects the last row, so m_rowIdx starts at Rows.Count - 1
                ' and btnAfter ends up disabled.
                m_dtMain = m_ds.Tables("Main")
                m_dtSub = m_ds.Tables("Sub")

                MoveRecord(enmRec.EndRec)
            End If

        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            'Disableを解除
            Me.Enabled = True
            ' These restores run on every path through ShowData, including the early return.
            Me.Cursor = Cursors.Default
            Ani_ProgressRev1.EndDsp()

            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Moves m_rowIdx according to PI_iti, then repaints the grid and header from row m_rowIdx of
    ''' m_dtMain. For changes it pairs that row with the matching m_dtSub row, and it compares
    ''' against the previous revision to highlight differences. m_dtMain must already be set by
    ''' ShowData.
    ''' </summary>
    Private Sub MoveRecord(PI_iti As enmRec)
        Dim wkstrDBErrMsg As String = ""

        Try
            '---------------------------------------------------------------------------
            '位置設定
            Select Case PI_iti
                Case enmRec.PrevRec
                    ' At the first row, Prev only disables btnPrev and returns before any repaint;
                    ' Next does the same at the last row with btnAfter.
                    If m_rowIdx <> 0 Then
                        m_rowIdx -= 1
                    Else
                        btnPrev.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.NextRec
                    If m_rowIdx <> m_dtMain.Rows.Count - 1 Then
                        m_rowIdx += 1
                    Else
                        btnAfter.Enabled = False
                        Exit Sub
                    End If
                Case enmRec.TopRec
                    ' TopRec and the Case Else branch (EndRec) move only when m_dtMain has rows;
                    ' an empty table returns without repainting. For example, with 5 rows EndRec
                    ' sets m_rowIdx to 4.
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = 0
                    Else
                        Exit Sub
                    End If
                Case Else
                    If m_dtMain.Rows.Count <> 0 Then
                        m_rowIdx = m_dtMain.Rows.Count - 1
                    Else
                        Exit Sub
                    End If
            End Select
            '---------------------------------------------------------------------------

            'データセットから読み込み

            Dim wkrowM As DataRow = m_dtMain.Rows(m_rowIdx)
            ' LOG_FL decides the heading. An Add row shows its values under 新規登録 with the after
            ' column hidden. An UpdBefore row shows the before values with the after column
            ' visible. A Del row shows the deleted content with the after column hidden.
            Dim wkLogFl As MstDef.defLogFl = CType(wkrowM.Item("LOG_FL"), MstDef.defLogFl)
            Select Case wkLogFl
                Case MstDef.defLogFl.Add : lblLogFl.Text = "新規" : lblLogFl.ForeColor = Color.Blue
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "新規登録"
                Case MstDef.defLogFl.UpdBefore : lblLogFl.Text = "変更" : lblLogFl.ForeColor = Color.Green
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = True
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "変更前"
                Case MstDef.defLogFl.Del : lblLogFl.Text = "削除" : lblLogFl.ForeColor = Color.Red
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                    spd1_Sheet1.Columns(enmCol.MainVal).Label = "削除内容"
            End Select

            Dim wkRowS As DataRow
            wkRowS = Nothing

            ' The label text set above is the branch key here. A change row's after-values come
            ' from the Sub row whose CNTER equals this row's NEW_CNTER; when none matches, the
            ' after column is hidden and wkRowS stays Nothing.
            If lblLogFl.Text = "変更" Then
                Dim wkSelRows As DataRow() = m_dtSub.Select("CNTER = " & CStr(CInt(wkrowM("NEW_CNTER"))))
                If wkSelRows.Length > 0 Then
                    wkRowS = wkSelRows(0)
                Else
                    spd1_Sheet1.Columns(enmCol.AftVal).Visible = False
                End If
            End If

            '変更前（前回リビジョン）
            Dim wkRowPrevS As DataRow = Nothing
            ' For changes and deletions after the first row, the baseline is the previous m_dtMain
            ' row. If that row is itself an UpdBefore, its matching Sub row replaces it, so the
            ' comparison is against the values just after the previous change. For example, with
            ' rows Add, UpdBefore and Del, viewing index 2 compares the deleted values with the
            ' Sub row of index 1.
            If m_rowIdx <> 0 AndAlso (lblLogFl.Text = "変更" Or lblLogFl.Text = "削除") Then
                wkRowPrevS = m_dtMain.Rows(m_rowIdx - 1)
                Dim wkLogFl2 As MstDef.defLogFl = CType(wkRowPrevS.Item("LOG_FL"), MstDef.defLogFl)
                If wkLogFl2 <> 0 AndAlso wkLogFl2 = MstDef.defLogFl.UpdBefore Then
                    Dim wkSelRowsP As DataRow() = m_dtSub.Select("CNTER = " & CStr(CInt(wkRowPrevS("NEW_CNTER"))))
                    If wkSelRowsP.Length > 0 Then
                        wkRowPrevS = wkSelRowsP(0)
                    End If
                End If
            End If

            ' Each sheet row names its DataRow column in hidden column 0; a name missing from the
            ' table raises, and the Catch block reports it.
            For i As Integer = 0 To spd1_Sheet1.RowCount - 1
                Dim FieldNm As String = spd1_Sheet1.Cells(i, 0).Text

                spd1_Sheet1.Cells(i, enmCol.MainVal).Text = wkrowM(FieldNm).ToString
                Select Case FieldNm
                    ' Two code fields show their paired name column in parentheses; for example,
                    ' code 123 with name X displays as "123 (X)". The comparisons below still use
                    ' the raw column values, so a change in the name column alone is not
                    ' highlighted.
                    Case "EIG_TNT_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = wkrowM(FieldNm).ToString & " (" & wkrowM("EIG_TNT_NM").ToString & ")"
                    Case "SOUSAI_SIRSK_CD"
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = wkrowM(FieldNm).ToString & " (" & wkrowM("SIRSK_RM").ToString & ")"
                    Case Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).Text = wkrowM(FieldNm).ToString
                End Select

                If wkRowS IsNot Nothing Then
                    Select Case FieldNm
                        Case "EIG_TNT_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = wkRowS(FieldNm).ToString & " (" & wkRowS("EIG_TNT_NM").ToString & ")"
                        Case "SOUSAI_SIRSK_CD"
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = wkRowS(FieldNm).ToString & " (" & wkRowS("SIRSK_RM").ToString & ")"
                        Case Else
                            spd1_Sheet1.Cells(i, enmCol.AftVal).Text = wkRowS(FieldNm).ToString

                    End Select

                    ' After-values that differ from the before-values are drawn red on MistyRose.
                    ' Equal ones are reset to black on white, because cells keep the colours of
                    ' the revision shown before.
                    If wkrowM(FieldNm).ToString <> wkRowS(FieldNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.MistyRose
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Red
                    Else
                        spd1_Sheet1.Cells(i, enmCol.AftVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.AftVal).ForeColor = Color.Black
                    End If
                End If

                ' Main values that differ from the baseline revision are drawn blue on LightCyan.
                ' Without a baseline (an Add row, or any row at index 0), every cell is reset to
                ' black on white.
                If wkRowPrevS IsNot Nothing Then
                    If wkrowM(FieldNm).ToString <> wkRowPrevS(FieldNm).ToString Then
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.LightCyan
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Blue
                    Else
                        spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                        spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                    End If
                Else
                    spd1_Sheet1.Cells(i, enmCol.MainVal).BackColor = Color.White
                    spd1_Sheet1.Cells(i, enmCol.MainVal).ForeColor = Color.Black
                End If
            Next


            ' Each part is right-aligned to three characters; for example, index 4 of 12 rows
            ' gives "  5/ 12".
            lblCounter.Text = String.Format("{0,3}", m_rowIdx + 1) & "/" & String.Format("{0,3}", m_dtMain.Rows.Count)

            ' For a change with a matched Sub row, the input person and update time come from that
            ' Sub row; otherwise they come from the Main row. The time uses the invariant culture,
            ' so its separators do not follow the user's locale.
            If CInt(wkrowM.Item("LOG_FL")) = MstDef.defLogFl.UpdBefore AndAlso wkRowS IsNot Nothing Then
                lblInpman.Text = wkRowS.Item("INP_NM").ToString
                txtUpdTime.Text = CDate(wkRowS.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            Else
                lblInpman.Text = wkrowM.Item("INP_NM").ToString
                txtUpdTime.Text = CDate(wkrowM.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            End If


            '前後ボタンの制御
            If m_rowIdx = 0 Then
                ' Button enablement matches the bounds checked at the top, so an enabled Prev or
                ' Next button always has a row to move to.
                btnPrev.Enabled = False
            Else
                btnPrev.Enabled = True
            End If
            If m_rowIdx = m_dtMain.Rows.Count - 1 Then
                btnAfter.Enabled = False
            Else
                btnAfter.Enabled = True
            End If

            ' Show mode makes the grid visible, and the Finally block uses that visibility to
            ' decide where focus goes.
            SubChangeMode(MyMode.Show)

        Catch ex As Exception
            Dim stMsg As String = ex.Message & vbCrLf & vbCrLf
            Dim st = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            stMsg += sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            wkstrDBErrMsg = stMsg
        Finally
            ' Focus goes to the grid when it is visible; otherwise it returns to txtCd with its
            ' text selected.
            If wkstrDBErrMsg <> "" Then
                MessageBox.Show(wkstrDBErrMsg, "得意先履歴照会", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If spd1.Visible = True Then
                ActiveControl = spd1
            Else
                ActiveControl = txtCd
                txtCd.SelectAll()
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Enter with a non-empty code loads the history, and e.Handled marks the key as consumed by
    ''' this handler; Enter on an empty code does nothing.
    ''' </summary>
    Private Sub txtCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtCd.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            If txtCd.Text <> "" Then
                '表示
                ShowData()
            End If
        End If
    End Sub

    ''' <summary>
    ''' Loads the history for the text now in txtCd, not for the Cd argument, and only when that
    ''' text is not empty.
    ''' </summary>
    Private Sub txtCd_SansyoSelected(ByRef sender As Object, ByVal Cd As String) Handles txtCd.SansyoSelected
        If txtCd.Text <> "" Then
            ShowData()
        End If
    End Sub

    ''' <summary>
    ''' MoveRecord does all the navigation, including the end-of-list case.
    ''' </summary>
    Private Sub btnAfter_Click(sender As Object, e As EventArgs) Handles btnAfter.Click
        MoveRecord(enmRec.NextRec)
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        MoveRecord(enmRec.PrevRec)
    End Sub

End Class
