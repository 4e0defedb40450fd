' Drives a search screen that fetches voucher data for a chosen kind and shows it, with related
' records, in the spread grid. The constructor restores window bounds from the ini file, reads the
' user's permission level for seven program IDs, defines the grid and fills default criteria. Load
' registers the active program and enters Init mode, and FormClosing writes the bounds and
' settings back. A search, from the button or F1, runs FncErrCheck, logs the criteria, opens a
' progress form, then calls GetDenData and ShowData_Meisai before switching to Hyoji mode. Every
' method collects its error text in strMsg and shows it once in Finally.
Option Strict Off
Option Explicit On
Imports FarPoint.Win.Spread

Partial Public Class FRM_LU54_001
    Inherits FRM_COM01_001

#Region "ユーザー表示権限"
#End Region
    Private m_prtJoken As New System.Text.StringBuilder

    ''' <summary>
    ''' A failed step skips the rest of the setup. The form is aborted only when strMsg is
    ''' non-empty, so a failing SetSpdDefine, which shows its own message and returns without
    ''' touching this strMsg, leaves the form open.
    ''' </summary>
    Public Sub New()
        MyBase.New()


        'この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' strData receives the value of each Com05_IniGet call in turn. Every read is checked for
        ' a zero return and non-empty text before use.
        Dim strMsg As String = ""
        Dim strData As String = ""

        Try
            Me.Text = Me.lblFrmTitle.Text
            Me.pnl1.Visible = False
            Me.pnl1.Dock = DockStyle.Fill

            Call InitChildCtrlAllowDrop(New Control() {Me.Panel1}) 'ドラッグアンドドロップを実現する　2016.10.27

            'ウィンドウステート復元
            If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "WindowState", strData) = 0 And strData <> "" Then
                ' FormClosing writes these keys with CStr of the same enum, so the stored text
                ' matches. A maximized window is restored without bounds. A minimized one restores
                ' nothing and opens at designer size. Any other state restores the four saved
                ' bounds.
                If strData = CStr(System.Windows.Forms.FormWindowState.Maximized) Then
                    Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                ElseIf strData <> CStr(System.Windows.Forms.FormWindowState.Minimized) Then
                    '大きさ復元
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", strData) = 0 And strData <> "" Then
                        ' CInt throws on non-numeric ini text, which goes to Catch and aborts the
                        ' form.
                        Me.Width = CInt(strData)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", strData) = 0 And strData <> "" Then
                        Me.Height = CInt(strData)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenTop", strData) = 0 And strData <> "" Then
                        Me.Top = CInt(strData)
                    End If
                    If Com05_IniGet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", strData) = 0 And strData <> "" Then
                        Me.Left = CInt(strData)
                    End If
                End If
            End If

            ' The condition is reset here because the business-unit combo selection near the end
            ' of setup reads m_Joken.DenJigyouCd.
            m_Joken.Initialize()

            ' WinForms docks controls from the back of the z-order forward. This order lets
            ' pnlTitle and pnlFoot take their space before the Fill-docked pnl1 takes what is
            ' left.
            Me.pnl1.SendToBack()
            Me.pnlFoot.SendToBack()
            Me.pnlTitle.SendToBack()

            ' The grid stays hidden until a search has filled it.
            Me.spdMain.Visible = False
            Me.spdMain.Dock = DockStyle.Fill
            'スプレッドの初期設定
            If SetSpdDefine() <> 0 Then
                Exit Try
            End If
            'ユーザー表示権限取得
            If FK01_GetKengen(C_JYU_PGID, gstrInpMan, m_nKyokaKbn_Jyu, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_URI_PGID, gstrInpMan, m_nKyokaKbn_Uri, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_HTU_PGID, gstrInpMan, m_nKyokaKbn_Htu, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_SIR_PGID, gstrInpMan, m_nKyokaKbn_Sir, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_NSK_PGID, gstrInpMan, m_nKyokaKbn_Nsk, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_KYK_PGID, gstrInpMan, m_nKyokaKbn_Kyk, strMsg) <> 0 Then
                Exit Try
            End If
            If FK01_GetKengen(C_PRD_PGID, gstrInpMan, m_nKyokaKbn_Prd, strMsg) <> 0 Then
                Exit Try
            End If

            Me.radJyu.Checked = True

            ' ReadIni runs after the radio default, so whatever it restores is applied over that
            ' default.
            Call ReadIni()

            ' The check box appears only when the periodic-sales option is Ari.
            Me.chkKyk.Visible = False
            If gunyTEIKI_URI_OPTION = FKDef.genmTeikiUriOption.Ari Then
                Me.chkKyk.Visible = True
            End If


            '初期値セット
            Me.txtDenNoFr.Text = ""
            ' The text fields below are set after ReadIni, so each opening starts with these
            ' values whatever was saved.
            Me.txtDenNoTo.Text = ""

            ' Sets the start date to the first day of the current month as yyyyMMdd. The invariant
            ' culture keeps the digits Gregorian under any user locale.
            Me.txtDenYmdFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "01"
            ' Passes the same year and month with day 99 to Com06_99toDD, and the result becomes
            ' the end of the date range.
            Me.txtDenYmdTo.Text = Com06_99toDD(txtDenYmdFr.Text.Substring(0, 6) & "99")
            Me.txtTokskCd.Text = ""
            ' CdCheck is run on each cleared code box so the control re-evaluates its now-blank
            ' value.
            Me.txtTokskCd.CdCheck()
            Me.txtSirskCd.Text = ""
            Me.txtSirskCd.CdCheck()
            Me.txtHinCd.Text = ""
            Me.txtHinCd.CdCheck()

            'コンボセット
            Call FK04_SetCombo_Jigyou(True, strMsg, Me.cboJigyou)
            ' Selects the combo item matching the code reset in m_Joken.
            Call FK04_GetComboSelectIndex(Me.cboJigyou, m_Joken.DenJigyouCd, True, 0, 0)

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the running method, so the message names this class
            ' and the constructor.
            strMsg = ex.Message & vbNewLine & vbNewLine _
                            & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                            & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = DialogResult.Abort
            End If
        End Try

    End Sub

    '------------------------------------------------------------------------------------------------------------
    '   機能: フォームロードイベント
    '------------------------------------------------------------------------------------------------------------
    Private Sub FRM_LU54_001_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            ' Only a negative return counts as failure here. Setup steps elsewhere in this file
            ' treat any nonzero return as an error.
            If FK01_UpdateActivePG(gstrPgID, Me.Handle, strMsg) < 0 Then
                Exit Try
            End If
            SetShortcuts(Me, Me.GcShortcut1, Nothing, True)

            '各処理モードへ移行
            Call SubChangeMode(MyMode.Init)


        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                            & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                            & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On error the form moves to InitErr mode instead of Init.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------
    '   機能: フォームクローズイベント
    '------------------------------------------------------------------------------------------------------------
    Private Sub FRM_LU54_001_FormClosing(ByVal sender As Object, ByVal e As System.Windows.Forms.FormClosingEventArgs) Handles MyBase.FormClosing
        ' Runs on every close, including after an aborted setup. A minimized window is saved as
        ' such, so the next opening restores no bounds.
        FK01_WriteOpeLog("終了", "")
        'ウィンドウステート保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        '大きさ保存
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05_IniSet(gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))

        ' WriteIni runs after the bounds are saved and is the counterpart of ReadIni in the
        ' constructor.
        Call WriteIni()

    End Sub
    '------------------------------------------------------------------------------------------------------------
    '   機能: フォームキーダウンイベント
    '   引数: e As System.Windows.Forms.KeyEventArgs
    '------------------------------------------------------------------------------------------------------------
    Private Sub FRM_LU54_001_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown

        ' While a custom control's dropdown is open, keys go to the dropdown and are not handled
        ' here.
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then
            Exit Sub
        End If
        If Me.Enabled = False Then
            Exit Sub
        End If

        '各キー押下処理    変更があればForm_ShortCutも同時に変更する
        Select Case e.KeyCode
            Case Keys.Enter
                ' Enter is handled only on cboJigyou. There it moves focus forward among tab
                ' stops, wrapping past the last one.
                Select Case Me.ActiveControl.Name
                    Case "cboJigyou"
                        e.Handled = True
                        MyBase.SelectNextControl(Me.cboJigyou, True, True, True, True)
                End Select

            Case Keys.F1
                e.Handled = True
                ' The search handler ignores its arguments, so passing Nothing runs the same path
                ' as a button click.
                btnSearch_Click(Nothing, Nothing)
        End Select
    End Sub

    '-----------------------------------------------------------------------
    '　機能: スプレッド定義
    '　戻値: 0:正常　0以外：エラー
    '-----------------------------------------------------------------------
    Private Function SetSpdDefine() As Integer

        Dim strMsg As String = ""

        Const PG_COL As Integer = 0
        Const YEAR_COL As Integer = 10
        Const DATE_COL As Integer = 19
        Const JIYU_COL As Integer = 28
        Const HIN_COL As Integer = 37
        Const YOTEI_COL As Integer = 46
        Const JISSI_COL As Integer = 55
        Const JUMBI_COL As Integer = 64

        SetSpdDefine = -255

        Try
            With Me.spdMain
                .TabStripPolicy = TabStripPolicy.Always
                .TabStripPlacement = TabStripPlacement.Top
                'フォーカスセル表示設定
                SpdComm.SetFocusIndicator(Me.spdMain)
                SpdComm.ChangeInputmap(Me.spdMain)

                ' Only sheet 0 is configured.
                For ii As Integer = 0 To 0
                    With .Sheets(ii)
                        .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                        .OperationMode = FarPoint.Win.Spread.OperationMode.Normal
                        .RowHeader.Visible = False
                    End With
                Next ii
                '文字列
                'Name Style
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT, strMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If

                '文字列(右揃え)
                'Name Style
                If SpdComm.AddNamedStyle_Text(Me.spdMain, C_STYLENAME_TEXT_RIGHT, strMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then
                    Exit Try
                End If
                '数量
                'Name Style
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_SUR, gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If
                '単価
                'Name Style
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_TANKA, gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If
                '金額
                'Name Style
                If SpdComm.AddNamedStyle_Currency(Me.spdMain, C_STYLENAME_KIN, 0, -99999999999999.0, 99999999999999.0, True, strMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then
                    Exit Try
                End If
            End With

            With spdMain.Sheets(0)
                ' The upper bound 72 is JUMBI_COL plus 8, the last column of the last group. Sheet
                ' 0 needs columns up to that index.
                For ii As Integer = 10 To 72
                    .ColumnHeader.Columns(ii).BackColor = gcolorLightBlue
                Next
                .Columns(PG_COL).Visible = False
                .Columns(PG_COL + 1).Visible = False
                .Columns(YEAR_COL).Visible = False
                .Columns(DATE_COL).Visible = False
                .Columns(JIYU_COL).Visible = False
                .Columns(HIN_COL).Visible = False
                .Columns(YOTEI_COL).Visible = False
                .Columns(JISSI_COL).Visible = False
                .Columns(JUMBI_COL).Visible = False
            End With

            SetSpdDefine = 0

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                            & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                            & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function

    '-----------------------------------------------------------------------
    '   機能: メインボタンクリック
    '   引数: sender As System.Object  :イベントソース
    '         e As System.EventArgs    :イベント引数
    ' 　戻値: なし
    '-----------------------------------------------------------------------
    Private Sub btnSearch_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSearch.Click
        Dim strMsg As String = ""

        Try
            ' The form is disabled for the whole search and re-enabled in Finally on every path.
            Me.Enabled = False
            Me.Cursor = Cursors.WaitCursor

            'エラーチェック
            If FncErrCheck() < 0 Then
                Exit Try
            End If
            ' The log line uses the label of the selected voucher kind. If none of these four
            ' radios is checked, nothing is logged.
            Select Case True
                Case radJyu.Checked
                    FK01_WriteOpeLog("集計", radJyu.Text & ", 受注No: " & Me.txtDenNoFr.Text & " ～ " & Me.txtDenNoTo.Text & ", 受注日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text)
                Case radUri.Checked
                    FK01_WriteOpeLog("集計", radUri.Text & ", 売上No: " & Me.txtDenNoFr.Text & " ～ " & Me.txtDenNoTo.Text & ", 売上日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text)
                Case radHtu.Checked
                    FK01_WriteOpeLog("集計", radHtu.Text & ", 発注No: " & Me.txtDenNoFr.Text & " ～ " & Me.txtDenNoTo.Text & ", 発注日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text)
                Case radSir.Checked
                    FK01_WriteOpeLog("集計", radSir.Text & ", 仕入No: " & Me.txtDenNoFr.Text & " ～ " & Me.txtDenNoTo.Text & ", 仕入日: " & Me.txtDenYmdFr.Text & " ～ " & Me.txtDenYmdTo.Text)
            End Select

            spdMain.Visible = False
            ' Clearing the rows first means an empty or failed search never shows results from an
            ' earlier run.
            spdMain.ActiveSheet.RowCount = 0

            'フォーム表示
            m_frmSyori = New FRM_COM09_001(Me, True, New String() {"基準伝票データ取得中", "リレーデータ取得中", "データ表示中"})
            m_frmSyori.SetBarValue(1, 0, 0)

            'データ取得
            If GetDenData() < 0 Then
                Exit Try
            End If
            'データ検索時の警告
            If m_ds.Tables("TAISYO").Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If
            If m_ds.Tables("TAISYO").Rows.Count = 0 And m_ds.Tables("RELAY").Rows.Count = 0 Then
                strMsg = "集計結果は０件でした。"
                Exit Try
            End If

            m_frmSyori.SetBarValue(1, 0, 0)
            ' 動的処理 --------------------------
            'データ表示
            If ShowData_Meisai() < 0 Then
                Exit Try
            End If

            'フォーム表示
            spdMain.Visible = True
            m_frmSyori.CountUp(3)
            ' DoEvents lets a pending click on the progress form's cancel button register before
            ' CancelClicked is read.
            Application.DoEvents()
            If m_frmSyori.CancelClicked = True Then
                strMsg = "処理を中止しました。"
                Exit Try
            End If

            'First行へ移動
            spdMain.ActiveSheet.SetActiveCell(0, 1)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
            spdMain.ActiveSheet.SetActiveCell(0, 0)
            spdMain.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Bottom, FarPoint.Win.Spread.HorizontalPosition.Right)

            FK01_FncToTopGamen(Me.Handle, strMsg)
            m_frmSyori.Close()
            ' Setting the field to Nothing here keeps Finally from closing the progress form a
            ' second time.
            m_frmSyori = Nothing

            Me.Enabled = True
            Me.Cursor = Cursors.Default
            ' Hyoji mode is reached only when every step above has succeeded.
            SubChangeMode(MyMode.Hyoji)

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                        & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            Try
                ' On an early exit or an exception the progress form is still open and is closed
                ' here. Errors from closing it are ignored so the form is still re-enabled.
                If m_frmSyori IsNot Nothing Then
                    FK01_FncToTopGamen(Me.Handle, "")
                    m_frmSyori.Close()
                    m_frmSyori = Nothing
                End If
            Catch ex As Exception
            End Try
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub
    '-----------------------------------------------------------------------
    '   機能: エラーチェック
    ' 　戻値: 0：正常、0以外：エラー
    '    検索キー：txtDenNoFr.Text, txtDenNoTo.Text, txtDenYmdFr.Text, txtDenYmdTo.Text
    '-----------------------------------------------------------------------
    Private Function FncErrCheck() As Integer
        Dim strMsg As String = ""

        FncErrCheck = -255

        Try
            '伝票NoとＣＤの必須チェック
            If chkJyu.Checked = False And chkUri.Checked = False And chkKyk.Checked = False And chkHtu.Checked = False And chkSir.Checked = False And chkPrd.Checked = False And chkSyukko.Checked = False Then
                Me.ActiveControl = Me.chkJyu
                strMsg = "リレー表示はどれか１つ以上チェックを付けてください"
                Exit Try
            End If
            ' The range is checked only when both ends are filled.
            If Trim(txtDenNoFr.Text) <> "" And Trim(txtDenNoTo.Text) <> "" Then
                Select Case True
                    Case radJyu.Checked
                        ' The {0, 9} format right-aligns the text in nine characters, so "9" gets
                        ' eight leading spaces and "10" seven, and the space sorts before '1'. For
                        ' this kind and for Htu the raw text is padded, so surrounding spaces
                        ' shift the alignment. Text longer than nine characters is not padded.
                        If String.Format("{0, " & 9 & "}", txtDenNoFr.Text) > String.Format("{0, " & 9 & "}", txtDenNoTo.Text) Then
                            Me.ActiveControl = Me.txtDenNoTo
                            strMsg = "伝票Noの範囲指定が不正です"
                            GoTo ERR_DISP
                        End If
                    Case radHtu.Checked
                        If String.Format("{0, " & 9 & "}", txtDenNoFr.Text) > String.Format("{0, " & 9 & "}", txtDenNoTo.Text) Then
                            Me.ActiveControl = Me.txtDenNoTo
                            strMsg = "伝票Noの範囲指定が不正です"
                            GoTo ERR_DISP
                        End If
                    Case radUri.Checked, radSir.Checked
                        ' The digit-only numbers are padded to width 9 like the others, so they
                        ' compare by numeric size ("9" before "10").
                        If String.Format("{0, " & 9 & "}", Me.txtDenNoFr.Text.Trim) > String.Format("{0, " & 9 & "}", Me.txtDenNoTo.Text.Trim) Then
                            Me.ActiveControl = Me.txtDenNoTo
                            strMsg = "伝票Noの範囲指定が不正です"
                            GoTo ERR_DISP
                        End If
                End Select
            End If
            ' yyyyMMdd strings of equal length sort in date order, so plain string comparison
            ' orders the dates.
            If Trim(txtDenYmdFr.Text) <> "" And Trim(txtDenYmdTo.Text) <> "" Then
                If txtDenYmdFr.Text > txtDenYmdTo.Text Then
                    Me.ActiveControl = Me.txtDenYmdTo
                    strMsg = "伝票日付の範囲指定が不正です"
                    GoTo ERR_DISP
                End If
            End If

            FncErrCheck = 0
            Exit Try

ERR_DISP:
            ' The form is re-enabled before the message box so the dialog's owner can take input
            ' again.
            Me.Enabled = True
            Me.Cursor = Cursors.Default
            MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

            ' Clearing strMsg keeps Finally from showing the same message again. The result stays
            ' -255, so the caller stops the search.
            strMsg = ""

        Catch ex As Exception
            strMsg = ex.Message & vbNewLine & vbNewLine _
                        & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() _
                        & vbNewLine & New StackTrace().GetFrame(0).GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM_MEI, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Function
End Class
