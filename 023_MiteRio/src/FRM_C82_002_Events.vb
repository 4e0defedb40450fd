' Handles the form's screen events. On load the window placement is restored from the program's
' ini file, and on closing it is written back. F5 and Escape act as the OK and Cancel shortcuts.
' Code fields send drop-down clicks and full-width spaces to their own KeyDown handlers instead of
' opening a list. Focus changes show the field's explanation, item edits enable the OK button, and
' disabling the form shows a wait cursor and a progress animation. Load and closing use the same
' ini section (the form name) and the same keys, so the two key lists must stay in step.
Option Explicit On

Imports System.Data.SqlClient
Imports System.ComponentModel

Partial Public Class FRM_C82_002

    '==============================================================================
    '　処　理：ロード
    '　戻　値：
    '　その他：
    '==============================================================================
    Private Sub FRM_C82_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim RtnVal As Integer
        Dim strErrMsg As String = ""
        Dim strTmp As String = ""

        Try
            '前回のウィンドウ状態復元
            RtnVal = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", strTmp)
            ' A failed read or a non-numeric value skips the whole restore, so the form keeps its
            ' designer size and position.
            If RtnVal = 0 AndAlso IsNumeric(strTmp) Then
                Select Case CInt(strTmp)
                    ' Maximized ignores the saved bounds. Minimized restores nothing, so the form
                    ' never reopens minimized or at the bounds it had while minimized.
                    Case Windows.Forms.FormWindowState.Maximized
                        Me.WindowState = Windows.Forms.FormWindowState.Maximized

                    Case Windows.Forms.FormWindowState.Minimized
                        '処理なし

                    Case Else
                        ' In any other state each bound is applied on its own. For example, if
                        ' GamenWidth is missing or not numeric, Left, Top and Height are still
                        ' applied.
                        RtnVal = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", strTmp)
                        If RtnVal = 0 AndAlso IsNumeric(strTmp) Then Me.Left = CInt(strTmp)
                        RtnVal = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", strTmp)
                        If RtnVal = 0 AndAlso IsNumeric(strTmp) Then Me.Top = CInt(strTmp)
                        RtnVal = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", strTmp)
                        If RtnVal = 0 AndAlso IsNumeric(strTmp) Then Me.Width = CInt(strTmp)
                        RtnVal = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", strTmp)
                        If RtnVal = 0 AndAlso IsNumeric(strTmp) Then Me.Height = CInt(strTmp)

                End Select
            End If

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with this class name
            ' and the method name.
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & (New StackTrace).GetFrame(0).GetMethod.ReflectedType.ToString _
                        & vbCrLf _
                        & (New StackTrace).GetFrame(0).GetMethod.Name

        Finally
            ' Any error is only reported, and the form still opens.
            If strErrMsg <> "" Then
                ' Load runs before the form is first displayed, so it is shown first and the
                ' message box appears over a visible form.
                Me.Show()
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    '==============================================================================
    '　処　理：Enabledイベント
    '　戻　値：
    '　その他：Enabledをfalseにしても表示は残るため Cursor を変更
    '　　　　：　アニメも開始
    '==============================================================================
    Private Sub FRM_C82_001_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        ' A disabled form stays drawn on screen, so the wait cursor and animation are what show
        ' that it is busy. EndDsp and StartDsp follow the Enabled value, so each change of state
        ' starts or stops the animation once.
        With Me
            If .Enabled = True Then
                .Cursor = Cursors.Default
                .Ani_ProgressRev1.EndDsp()
            Else
                .Cursor = Cursors.WaitCursor
                .Ani_ProgressRev1.StartDsp()
            End If
        End With
    End Sub

    '==============================================================================
    '　処　理：キーダウンイベント
    '　戻　値：
    '　その他：
    '==============================================================================
    Private Sub FRM_C82_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each key acts only while its button is enabled. F5 does nothing while OK is disabled, as
        ' it is right after initialization.
        Select Case e.KeyCode
            Case Keys.F5
                '確定       
                If btnOk.Enabled = True Then
                    e.Handled = True
                    ' Focus moves to the button first, so the field being left gets its Validating
                    ' event (for example, 摘要 is trimmed) before SubOkSyori reads the values.
                    btnOk.Focus()
                    SubOkSyori()
                End If

            Case Keys.Escape
                'ｷｬﾝｾﾙ      
                If btnCancel.Enabled = True Then
                    e.Handled = True
                    btnCancel.Focus()
                    ' Close raises FormClosing, so cancelling with Escape still saves the window
                    ' placement.
                    Me.Close()
                End If

            Case Else
                '処理なし

        End Select
    End Sub

    '==============================================================================
    '　処　理：クローズイベント
    '　戻　値：
    '　その他：
    '==============================================================================
    Private Sub FRM_C82_002_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' Position and size are saved even while maximized or minimized. Load ignores the
            ' bounds in those states, so their values do no harm.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", CInt(Me.WindowState))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", CStr(Me.Left))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", CStr(Me.Top))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", CStr(Me.Width))
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", CStr(Me.Height))

        Catch ex As Exception
            '画面項目の設定取得に失敗してもエラーとはしない

        End Try
    End Sub


#Region "項目入力制御コントロールイベント"

#Region "ドロップダウンオープン"
    '==============================================================================
    '　処　理：ドロップダウンをオープンしようとするイベント
    '　戻　値：
    '　その他：ドロップダウンはオープンせずにポップアップ画面を開く
    '==============================================================================
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) _
            Handles _
                txtKariKmkCd.DropDownOpening, txtKariBunKmkCd1.DropDownOpening, txtKariHjoCd.DropDownOpening, txtKariBmnCd.DropDownOpening, txtKariBunKmkCd2.DropDownOpening, _
                txtKasiBmnCd.DropDownOpening, txtKasiBunKmkCd2.DropDownOpening, txtKasiBunKmkCd1.DropDownOpening, txtKasiHjoCd.DropDownOpening, txtKasiKmkCd.DropDownOpening
        'ドロップボタンを無効化
        e.Cancel = True

        'F4キーイベントを起動
        Dim F4KeyEventArgs As New System.Windows.Forms.KeyEventArgs(Keys.F4)
        ' The list itself never opens. The field's own KeyDown handler is called with an F4 key
        ' instead, so clicking the drop-down button and pressing F4 take the same path. A sender
        ' whose name matches no case does nothing.
        Select Case DirectCast(sender, System.Windows.Forms.Control).Name
            Case txtKariBmnCd.Name : txtKariBmnCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKasiBmnCd.Name : txtKasiBmnCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKariKmkCd.Name : txtKariKmkCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKasiKmkCd.Name : txtKasiKmkCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKariHjoCd.Name : txtKariHjoCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKasiHjoCd.Name : txtKasiHjoCd_KeyDown(sender, F4KeyEventArgs)
            Case txtKariBunKmkCd1.Name : txtKariBunKmkCd1_KeyDown(sender, F4KeyEventArgs)
            Case txtKariBunKmkCd2.Name : txtKariBunKmkCd2_KeyDown(sender, F4KeyEventArgs)
            Case txtKasiBunKmkCd1.Name : txtKasiBunKmkCd1_KeyDown(sender, F4KeyEventArgs)
            Case txtKasiBunKmkCd2.Name : txtKasiBunKmkCd2_KeyDown(sender, F4KeyEventArgs)
        End Select
    End Sub
#End Region

#Region "得フォーカス"
    '==============================================================================
    '　処　理：フォーカス取得イベント
    '　戻　値：
    '　その他：説明を表示
    '==============================================================================
    Private Sub NrmCtl_GotFocus(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles _
                btnOk.GotFocus, btnCancel.GotFocus, txtDenpyoFl.GotFocus, txtDenpyoNo.GotFocus,
                txtDenpyoYmd.GotFocus, chkKariHjoFl.GotFocus, chkKariBmnFl.GotFocus, txtKariJigyo.GotFocus,
                txtTekiyou.GotFocus, txtKariZeiKeisan.GotFocus, txtKariZei.GotFocus, txtKasiZeiKeisan.GotFocus,
                txtKasiZei.GotFocus, chkKariBunFl.GotFocus, cboKessanFl.GotFocus, txtKariKmkCd.GotFocus,
                txtKariBunKmkCd1.GotFocus, txtKariHjoCd.GotFocus, txtKariBmnCd.GotFocus, txtKariBunKmkCd2.GotFocus,
                txtKasiBmnCd.GotFocus, txtKasiBunKmkCd2.GotFocus, txtKasiBunKmkCd1.GotFocus, txtKasiHjoCd.GotFocus,
                txtKasiKmkCd.GotFocus, chkKasiBunFl.GotFocus, chkKasiBmnFl.GotFocus, chkKasiHjoFl.GotFocus,
                txtKasiJigyo.GotFocus, txtKasiZeiKbn.GotFocus, txtKasiGak.GotFocus, txtKariZeiKbn.GotFocus,
                txtKariGak.GotFocus

        '説明を表示する
        ShowSetumei(DirectCast(sender, System.Windows.Forms.Control).Name)

        ' TypeName returns the runtime class name, so only a control whose class is exactly
        ' Ctl_GcColorDate takes this branch.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With DirectCast(sender, Ctl_GcColorDate)
                ' An empty date is skipped, so a blank field gets no selection.
                If Not IsNothing(.Value) Then
                    '日付の場合は月をｾﾚｸﾄする
                    .SelectionStart = 4
                    ' Selects the two characters from offset 4, the month part named in the
                    ' comment above, so typing replaces it straight away.
                    .SelectionLength = 2
                End If
            End With
        End If

    End Sub
#End Region

#Region "変更"
    '==============================================================================
    '　処　理：更新イベント
    '　戻　値：
    '　その他：確定ボタンを押せるようにする
    '==============================================================================
    Private Sub NrmCtl_ModifiedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) _
            Handles _
                  txtTekiyou.ModifiedChanged, cboKessanFl.ModifiedChanged, txtKariKmkCd.ModifiedChanged, txtKariBunKmkCd1.ModifiedChanged,
                  txtKariHjoCd.ModifiedChanged, txtKariBmnCd.ModifiedChanged, txtKariBunKmkCd2.ModifiedChanged, txtKasiBmnCd.ModifiedChanged,
                  txtKasiBunKmkCd2.ModifiedChanged, txtKasiBunKmkCd1.ModifiedChanged, txtKasiHjoCd.ModifiedChanged, txtKasiKmkCd.ModifiedChanged

        '変更検出フラグをTRUEにする
        Dim bModified As Boolean = False

        ' ModifiedChanged fires both when Modified turns on and when it turns off, so the flag is
        ' read back from the control. A class not listed here leaves it False.
        Select Case TypeName(sender)
            Case "Ctl_GcColorText"
                bModified = DirectCast(sender, Ctl_GcColorText).Modified
            Case "Ctl_GcColorNum"
                bModified = DirectCast(sender, Ctl_GcColorNum).Modified
            Case "Ctl_GcColorDate"
                bModified = DirectCast(sender, Ctl_GcColorDate).Modified
            Case "Ctl_GcColorCombo"
                bModified = DirectCast(sender, Ctl_GcColorCombo).Modified
            Case "Ctl_GcCdBox"
                bModified = DirectCast(sender, Ctl_GcCdBox).Modified
        End Select

        ' Only a change to True enables OK. Going back to unmodified never disables it here.
        If bModified = True Then
            'OKボタンを使用可にする
            ChangeOkBtnStateToCanUse()
        End If
    End Sub

#End Region

#End Region

#Region "Validating"
    '==============================================================================
    '　処　理：キープレスイベント
    '　戻　値：
    '　その他：全角空白の場合はズームを開く
    '==============================================================================
    Private Sub txtNrmCtrl_KeyPress(sender As Object, e As KeyPressEventArgs) _
            Handles txtKariKmkCd.KeyPress, txtKariBunKmkCd1.KeyPress, txtKariHjoCd.KeyPress, txtKariBmnCd.KeyPress, txtKariBunKmkCd2.KeyPress, txtKasiBmnCd.KeyPress, txtKasiBunKmkCd2.KeyPress, txtKasiBunKmkCd1.KeyPress, txtKasiHjoCd.KeyPress, txtKasiKmkCd.KeyPress
        ' Only the full-width space is caught. Setting Handled keeps it out of the text, and the
        ' field's KeyDown handler receives a Space key instead. This is the same path as the
        ' drop-down case, with Space in place of F4.
        Select Case e.KeyChar
            Case "　"
                '全角空白の場合で、コード欄の場合はズームへ
                e.Handled = True
                Dim F3KeyEventArgs As New System.Windows.Forms.KeyEventArgs(Keys.Space)
                ' Unlisted senders are ignored, but the space is still swallowed because Handled
                ' was already set.
                Select Case DirectCast(sender, System.Windows.Forms.Control).Name
                    Case txtKariBmnCd.Name : txtKariBmnCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKasiBmnCd.Name : txtKasiBmnCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKariKmkCd.Name : txtKariKmkCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKasiKmkCd.Name : txtKasiKmkCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKariHjoCd.Name : txtKariHjoCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKasiHjoCd.Name : txtKasiHjoCd_KeyDown(sender, F3KeyEventArgs)
                    Case txtKariBunKmkCd1.Name : txtKariBunKmkCd1_KeyDown(sender, F3KeyEventArgs)
                    Case txtKariBunKmkCd2.Name : txtKariBunKmkCd2_KeyDown(sender, F3KeyEventArgs)
                    Case txtKasiBunKmkCd1.Name : txtKasiBunKmkCd1_KeyDown(sender, F3KeyEventArgs)
                    Case txtKasiBunKmkCd2.Name : txtKasiBunKmkCd2_KeyDown(sender, F3KeyEventArgs)
                End Select

        End Select
    End Sub

    '==============================================================================
    '　処　理：検証キャンセルイベント
    '　戻　値：
    '　その他：前後のスペースを除く
    '==============================================================================
    Private Sub txtNrmCtl_Validating(sender As Object, e As CancelEventArgs) Handles txtTekiyou.Validating
        ' Trim removes leading and trailing white space, full-width spaces included, so the box
        ' keeps the trimmed value whenever focus leaves it.
        Dim gcTxt As GrapeCity.Win.Editors.GcTextBox = DirectCast(sender, GrapeCity.Win.Editors.GcTextBox)
        gcTxt.Text = gcTxt.Text.Trim
    End Sub
#End Region

#Region "チェックボックス"

    '==============================================================================
    '　処　理：チェック時
    '　戻　値：
    '　その他：
    '==============================================================================
    Private Sub chkKariBmnFl_CheckedChanged(sender As Object, e As EventArgs) Handles chkKariBmnFl.CheckedChanged
        ' Checking "no department" clears and locks the code. Unchecking only unlocks it, so the
        ' cleared code stays empty.
        If chkKariBmnFl.Checked = True Then
            '部門なしの場合
            txtKariBmnCd.Text = ""
            txtKariBmnCd.ReadOnly = True
        Else
            txtKariBmnCd.ReadOnly = False
        End If
        ' OK is enabled in both directions. Because MyInitialize calls this handler, it has to
        ' disable OK again afterwards.
        ChangeOkBtnStateToCanUse()
    End Sub
#End Region

End Class
