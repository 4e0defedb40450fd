Imports FarPoint
Imports GrapeCity.Win.Editors

Partial Public Class RegularSalesScheduleForm
    Inherits FRM_COM01_001

    '----------------------------------------------------------------------------------------------------------------------
    'Win-ONE HOME用の定数
    '----------------------------------------------------------------------------------------------------------------------

    '----------------------------------------------------------------------------------------------------------------------
    'COM07に渡すパラメータに付記する条件設定文字列
    '----------------------------------------------------------------------------------------------------------------------
    Private m_prtJoken As New System.Text.StringBuilder

    '----------------------------------------------------------------------------------------------------------------------
    'コンストラクタ／デストラクタ
    '----------------------------------------------------------------------------------------------------------------------
    Public Sub New()

        InitializeComponent()

        ' Any message left here when Finally runs is shown and aborts the form.
        Dim strMsg As String = ""
        ' Reused as the output of every ini read below.
        Dim strBuff As String = ""

        Try
            ' The window text is copied from the designer's title label.
            Me.Text = lblFrmTitle.Text

            'ウィンドウの非表示（チラツキ防止）
            pnl1.Visible = False
            pnl1.Dock = DockStyle.Fill

            'フォームの位置と大きさをiniファイルから読み込む
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strBuff) = 0 And strBuff <> "" Then
                ' WindowState is stored as the enum's number string, as FormClosing writes it, so
                ' the comparison is against CStr of the enum and not its name.
                If strBuff = CStr(FormWindowState.Maximized) Then
                    ' A maximized window skips the saved size and position.
                    Me.WindowState = FormWindowState.Maximized
                ElseIf strBuff <> CStr(FormWindowState.Minimized) Then
                    ' Each bound is applied only when the read returns 0 and a non-empty value,
                    ' and otherwise the designer value stays.
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strBuff) = 0 And strBuff <> "" Then
                        ' CInt throws on a non-numeric ini value; the Catch then shows the message
                        ' and the form is aborted.
                        Me.Width = CInt(strBuff)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strBuff) = 0 And strBuff <> "" Then
                        Me.Height = CInt(strBuff)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strBuff) = 0 And strBuff <> "" Then
                        Me.Top = CInt(strBuff)
                    End If
                    If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strBuff) = 0 And strBuff <> "" Then
                        Me.Left = CInt(strBuff)
                    End If
                End If
            End If
            'プレビュー
            If Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", strBuff) = 0 And strBuff = "0" Then
                ' Only an exact "0" turns preview off; a missing key or any other value leaves it
                ' on.
                chkPreview.Checked = False
            Else
                chkPreview.Checked = True
            End If

            'Excel帳票テンプレート名設定
            m_ExcelTemplateNm = GC_XLS_TEMPLATE_FIX & FK01.gstrPgID & "_" & FK01.gstrPgNm & ".xlsx"

            ' m_Joken is initialized before ReadIni, and the business office combo and txtTanCd
            ' below read from it, so these steps must keep this order.
            m_Joken.Initialize()
            '----------------------------------------------------------------------------------------------------------------------
            ' iniファイルの読込及び設定／作成
            '----------------------------------------------------------------------------------------------------------------------
            ReadIni()

            'パネルのレイアウト
            pnl1.SendToBack()
            ' Each SendToBack moves its panel behind the others, leaving pnlTitle rearmost and
            ' pnl1 frontmost; WinForms docks rearmost controls first, so the Fill pnl1 gets the
            ' space the other panels leave.
            pnlFoot.SendToBack()
            pnlTitle.SendToBack()

            'spdの表示設定
            SalesPlanSpread.Visible = False
            ' Docked to fill while still hidden, like pnl1 above.
            SalesPlanSpread.Dock = DockStyle.Fill

            'Spread初期設定
            If SetSpdDefine() <> 0 Then
                ' This Exit Sub still runs Finally, but the form is aborted only if strMsg was
                ' set.
                Exit Sub
            End If

            '----------------------------------------------------------------------------------------------------------------------
            'アクセス可否チェック
            '----------------------------------------------------------------------------------------------------------------------
            'データ入力権限取得
            If FK01.FK01_GetKengen(C_KYKINP_PGID, _
                                    FK01.gstrInpMan, _
                                    _kykInpPermissionKind, strMsg) <> 0 Then
                ' The permission kind stored here is what the spread double-click handler checks
                ' before opening the contract entry screen.
                Exit Sub
            End If

            ' m_exePath_KykInp is the program the double-click handler starts with Process.Start.
            Com05.Com05_PathBuild(FK01.gstrExeDirNm, _
                                  C_KYKINP_EXENAME, _
                                  m_exePath_KykInp)


            '----------------------------------------------------------------------------------------------------------------------
            '帳票名コンボの作成
            '----------------------------------------------------------------------------------------------------------------------
            PrintTargetComboBox.Items.Clear()
            ' The first entry shows blank full-width text and maps to the UriYmd layout, which
            ' SelectedIndex = 0 makes the default.
            PrintTargetComboBox.AddList("　　", SalesPlanData.PrintTarget.UriYmd)
            ' Each entry pairs its shown text with a PrintTarget value, and PrintCommon picks the
            ' design sheet from m_Joken.Tyohyo by these same values.
            PrintTargetComboBox.AddList("契約No", SalesPlanData.PrintTarget.KykNoUriYmd)
            PrintTargetComboBox.AddList("得意先", SalesPlanData.PrintTarget.TokskUriYmd)
            PrintTargetComboBox.AddList("商品", SalesPlanData.PrintTarget.HinUriYmd)
            PrintTargetComboBox.SelectedIndex = 0

            txtUriYmFr.orgSetYmFormat()
            ' InvariantInfo keeps yyyyMM in Gregorian digits whatever the user's culture or
            ' calendar. Both ends default to the current month, a one-month range.
            txtUriYmFr.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtUriYmTo.orgSetYmFormat()
            txtUriYmTo.Text = Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            txtTokskCd.Text = ""
            txtTokskCd.CdCheck()
            txtHinCd.Text = ""
            txtHinCd.CdCheck()

            ' Starts both contract boxes empty; their Validated handlers pad any typed number to 9
            ' characters so the two compare in numeric order.
            ContractNoFromBox.Text = ""
            ContractNoToBox.Text = ""

            '事業所コンボ設定 ---------------------------
            FK04.FK04_SetCombo_Jigyou(True, strMsg, BusinessComboBox)
            ' Selects the office saved in m_Joken.DenJigyouCd, which ReadIni ran before.
            FK04.FK04_GetComboSelectIndex(BusinessComboBox, m_Joken.DenJigyouCd, True, -1, 0)
            '------------------------------------------------------------------

            txtTanCd.Text = m_Joken.DenTanCd
            ' Loads the saved person code only after ReadIni, as the order note above requires.
            txtTanCd.CdCheck()


        Catch ex As Exception
            ' Frame 0 is the constructor, so the message names this class and New.
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                ' C_XLS_SHEET_NM doubles as the caption of every message box on this screen.
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' The caller must check DialogResult, since the form is still created after an
                ' error here.
                Me.DialogResult = DialogResult.Abort
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Registers the active program, sets the shortcut keys and puts the screen into Init mode, in
    ''' that order.
    ''' </summary>
    Private Sub RegularSalesScheduleForm_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strMsg As String = ""

        Try
            'アクティブなPG
            If FK01.FK01_UpdateActivePG(FK01.gstrPgID, MyBase.Handle, strMsg) < 0 Then
                ' A negative result leaves without a message and without SubChangeMode, so the
                ' screen keeps its constructor state.
                Exit Sub
            End If

            'フォームのショートカットキー設定
            CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            '画面初期化
            SubChangeMode(MyMode.Init)

        Catch ex As Exception
            strMsg = ex.Message & vbCrLf & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & _
                     New StackTrace().GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_XLS_SHEET_NM, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' On any load error the screen goes into InitErr mode instead of Init.
                SubChangeMode(MyMode.InitErr)
            End If
        End Try
    End Sub

    Private Sub RegularSalesScheduleForm_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        ' Logs the close before the window settings are saved.
        FK01.FK01_WriteOpeLog("終了", "")

        'フォームの位置と大きさをiniファイルに書き込む
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CStr(Me.WindowState))
        ' Size and position are saved even when maximized; the constructor then ignores them,
        ' since it restores them only for a state that is neither Maximized nor Minimized.
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
        Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
        ' Writes "1" or "0" to match the exact "0" test in the constructor.
        If chkPreview.Checked = True Then
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "1")
        Else
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "Preview", "0")
        End If

        'tripの設定（tripに渡すデータは条件退避情報に記録）
        WriteIni()
    End Sub

    ''' <summary>
    ''' Handles Enter on chkPreview and F1 here, and leaves every other key to the focused control.
    ''' </summary>
    Private Sub RegularSalesScheduleForm_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown
        'コンボリスト表示中は何もしない
        If GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then Exit Sub
        'コントロールが不能なら何もしない
        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Enter
                ' Only the preview check box gets its own Enter handling; Enter in other controls
                ' keeps their own behaviour.
                Select Case Me.ActiveControl.Name
                    Case "chkPreview"
                        'Enterキーが入力された時の動作が　FUSIONの動作と異なるため
                        'チェックボックス入力後の動作を次の項目に設定
                        '他の項目と動作が異なる(暫定)  id:4 2013/01/15
                        e.Handled = True
                        ' Moves forward to the next tab stop, into nested controls, wrapping at
                        ' the end.
                        Me.SelectNextControl(chkPreview, True, True, True, True)
                End Select

            Case Keys.F1
                ' Handled stops F1 from reaching the focused control, and the search click handler
                ' is then called with Nothing for sender and e.
                e.Handled = True
                '一覧ボタンClick
                btnSearch_Click(Nothing, Nothing)

        End Select
    End Sub
End Class
