' Drives a contract update history inquiry form: loading, enabling, key handling and closing, the
' contract number box, the memo button, the record move buttons, and the setup helpers for the
' detail spread. Load runs its setup steps in a fixed order. Each step returns 0 on success, and
' the first failure stops the sequence and switches the form to the init-error mode. A contract is
' chosen by typing a number, which Validating looks up, or through the ContractSearch lookup
' screen opened by F4, Space, a full-width space or the drop-down. Either way the chosen record
' fills the key labels and m_nDataNo through SetKeyKoumoku_bySelLst. ContractNoBox.Modified is the
' shared flag that keeps a lookup from running twice for one edit. Window state and bounds are
' saved to the program's INI file on closing and read back on the next load.
Imports GrapeCity.Win.Editors
Imports MiteRio.SpdComm
Imports MiteRio.SpdComm2
Imports FarPoint.Win.Spread.CellType
Imports FarPoint.Win.Spread
Imports FarPoint.Win
Imports System.ComponentModel

Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001
#Region "メンバー定数定義"
#End Region

#Region "メンバー変数定義"
#End Region
    ''' <summary>フォームイベント（フォームロード）処理</summary>
    ''' <remarks></remarks>
    Private Sub FRM_DR45_001_Load(sender As System.Object, e As System.EventArgs) Handles MyBase.Load
        ' Collects the error text from whichever step fails; the Finally block shows it only when
        ' it is non-empty.
        Dim lErrMsg As String = ""
        Dim lWork As String = ""
        ' Becomes True only after every step has run, so any early Exit Try or exception leaves it
        ' False and triggers the init-error mode in Finally.
        Dim lRtn_True As Boolean = False

        Try
            'アクティブPG更新
            Dim lPgId As String = FK01.gstrPgID
            Dim lMyHandle As IntPtr = Me.Handle
            ' A negative result from the active-program update aborts loading before any control
            ' is set up. The message it writes into lErrMsg is shown in Finally.
            If FK01.FK01_UpdateActivePG(lPgId, lMyHandle, lErrMsg) < 0 Then
                Exit Try
            End If

            '-------------------------------------------------------------------------------
            ' ショートカットをまとめて設定する
            '-------------------------------------------------------------------------------
            If SetShortcutsAll(lErrMsg) <> 0 Then Exit Try

            '-------------------------------------------------------------------------------
            ' 起動された伝票機能によって、グリッドや伝票No検索窓を初期化する
            '-------------------------------------------------------------------------------
            If DispSetting_By_DenpyoKinou(lErrMsg) <> 0 Then Exit Try

            '-------------------------------------------------------------------------------
            ' ヘッダー部縮小
            '------------------------------------------------------------------------------- 
            If ShrinkHeaderPanel(lErrMsg) <> 0 Then Exit Try

            '-------------------------------------------------------------------------------
            ' スプレッド初期処理
            '-------------------------------------------------------------------------------
            If SpdInitialize(lErrMsg) <> 0 Then Exit Try

            '-------------------------------------------------------------------------------
            ' 画面のサイズ位置の復元
            '-------------------------------------------------------------------------------
            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState", lWork) = 0 _
                Then
                ' WindowState was saved as its integer value by FormClosing. Non-numeric or
                ' missing INI values leave the designer defaults in place.
                If IsNumeric(lWork) = True Then
                    Select Case CInt(lWork)
                        ' A saved minimized state restores nothing, so the form opens at its
                        ' designer size and position rather than minimized.
                        Case System.Windows.Forms.FormWindowState.Minimized       '最小化
                            '復元しない
                        Case System.Windows.Forms.FormWindowState.Maximized       '最大化
                            ' For a maximized state the saved bounds are ignored. Example:
                            ' WindowState=2 maximizes the form, and GamenLeft/Top/Width/Height are
                            ' never read.
                            Me.WindowState = System.Windows.Forms.FormWindowState.Maximized
                        ' Normal (0) and any other number fall here. Each bound is read and
                        ' applied on its own, so a missing or non-numeric key leaves only that one
                        ' property unchanged.
                        Case Else                                                 '通常の大きさ
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft", lWork) = 0 Then
                                If IsNumeric(lWork) = True Then Me.Left = CInt(lWork)
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop", lWork) = 0 Then
                                If IsNumeric(lWork) = True Then Me.Top = CInt(lWork)
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth", lWork) = 0 Then
                                If IsNumeric(lWork) = True Then Me.Width = CInt(lWork)
                            End If
                            If Com05_IniGet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight", lWork) = 0 Then
                                If IsNumeric(lWork) = True Then Me.Height = CInt(lWork)
                            End If
                    End Select
                End If
            End If

            '-------------------------------------------------------------------------------
            ' 変数の初期化(F6)
            '-------------------------------------------------------------------------------
            m_fntBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Or FontStyle.Bold)
            ' Both fonts are derived from btnMoveFirst's font and keep its family and size; the
            ' form's other methods use them to render emphasis.
            m_fntUnBold = New System.Drawing.Font(btnMoveFirst.Font, btnMoveFirst.Font.Style Xor FontStyle.Bold)

            ' A data number of 0 means no contract is selected; SetKeyKoumoku_Clear resets it to
            ' the same value.
            m_nDataNo = 0

            '☆キー項目
            ContractNoBox.Text = ""
            ' Blanks every key label so that no stale designer text shows before a contract is
            ' chosen.
            QuoteNoLabel.Text = ""
            lblMitLineNo.Text = ""
            lblTokskCd.Text = ""
            lblTokskNm1.Text = ""
            lblTokskNm2.Text = ""
            TaxClassLabel.Text = ""
            SequenceDestinationCodeLabel.Text = ""

            '-------------------------------------------------------------------------------
            ' 画面モードは 0:キー入力 とする
            '-------------------------------------------------------------------------------
            SubModeKeyInp()

            ' Reached only when every setup step above returned 0 and no exception occurred.
            lRtn_True = True
        Catch ex As Exception
            ' Frame 0 of a stack trace taken here is this handler itself, so the message names
            ' this class and method after the exception text.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            lErrMsg = ex.Message & vbNewLine & vbNewLine & _
                    sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                    sf.GetMethod().Name
        Finally
            '初期化に失敗した場合の処理
            If lRtn_True = False Then
                ' Any setup failure, whether a nonzero step result or an exception, puts the form
                ' into the init-error mode before a message is shown.
                Call SubChangeMode(MyMode.InitErr)
            End If
            If lErrMsg <> "" Then
                ' The form is shown first so that the message box appears over a visible window
                ' while Load is still running.
                Me.Show()
                MessageBox.Show(lErrMsg, "契約更新履歴照会", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>フォームイベント（フォームの入力状態切り替え完了）処理</summary>
    ''' <remarks>フォームの入力状態が切り替わった時に発生します</remarks>
    Private Sub FRM_DR45_001_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles Me.EnabledChanged
        ' The form's Enabled state doubles as a busy indicator: disabling it shows the wait cursor
        ' and starts the progress animation, and re-enabling reverses both.
        If Me.Enabled = True Then
            Me.Cursor = Cursors.Default
            '進捗バー非表示
            Ani_ProgressRev1.EndDsp()
        Else
            Me.Cursor = Cursors.WaitCursor
            '進捗バー表示
            Ani_ProgressRev1.StartDsp()
        End If
    End Sub

    ''' <summary>フォームイベント（キー押下）処理</summary>
    ''' <remarks>キーが押されたときに発生します</remarks>
    Private Sub FRM_DR45_001_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Ctrl plus an arrow key acts like clicking a move button. The key is consumed only when
        ' that button is enabled, so disabled navigation lets the key pass through.
        Select Case e.KeyCode
            ' Ctrl+Up maps to the first record and Ctrl+Down to the last. Ctrl+Left and Ctrl+Right
            ' map to the previous and next records.
            Case Keys.Up
                If e.Control = True And btnMoveFirst.Enabled = True Then
                    e.Handled = True
                    ' Focus moves to the button before the move runs, matching where focus would
                    ' be after a mouse click on it.
                    btnMoveFirst.Focus()
                    SubMoveBtnSyori(btnMoveFirst)
                End If
            Case Keys.Left
                If e.Control = True And btnMovePrevious.Enabled = True Then
                    e.Handled = True
                    btnMovePrevious.Focus()
                    SubMoveBtnSyori(btnMovePrevious)
                End If
            Case Keys.Right
                If e.Control = True And btnMoveNext.Enabled = True Then
                    e.Handled = True
                    btnMoveNext.Focus()
                    SubMoveBtnSyori(btnMoveNext)
                End If
            Case Keys.Down
                If e.Control = True And btnMoveLast.Enabled = True Then
                    e.Handled = True
                    btnMoveLast.Focus()
                    SubMoveBtnSyori(btnMoveLast)
                End If
            Case Else
                'NOP
        End Select

    End Sub

    ''' <summary>フォームイベント（フォームクローズ）処理</summary>
    ''' <remarks>フォームが閉じるときに発生します</remarks>
    Private Sub FRM_DR45_001_FormClosing(sender As System.Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        ' All closing work is wrapped in a Try with an empty Catch, so a failed log write or INI
        ' write never stops the form from closing.
        Try
            '-------------------------------------------------------------------------------
            ' 操作ログ書き込み(終了)
            '-------------------------------------------------------------------------------
            FK01.FK01_WriteOpeLog("終了", "")

            ' Ends the ContractSearch lookup session that the F4, Space and Enter paths open.
            ContractSearch.EndSansyo()

            ' The state is stored as an integer so that Load can compare it against the
            ' FormWindowState values.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "WindowState",
                                CInt(WindowState))

            ' Bounds are written in every state, but Load applies them only when the saved state
            ' is neither minimized nor maximized.
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenLeft",
                                CInt(Me.Left))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenTop",
                                CInt(Me.Top))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenWidth",
                                CInt(Me.Width))
            Com05_IniSet(FK01.gstrMyPgIniFullPath, Me.Name, "GamenHeight",
                            CInt(Me.Height))

            '-------------------------------------------------------------------------------
            ' 呼出元ハンドルがある場合は、前面に移動。
            '-------------------------------------------------------------------------------
            If m_Yobidasimoto_Handle <> IntPtr.Zero Then

                ' When this form was opened from another screen, that caller's window is brought
                ' to the front as this one closes.
                Dim lHwnd As IntPtr = m_Yobidasimoto_Handle
                Dim lRrn As String = ""
                FK01.FK01_FncToTopGamenEx(lHwnd, lRrn)

            End If

        Catch ex As Exception
        End Try

    End Sub
#Region "コントロールイベント（入力コントロール系）処理"
    ''' <summary>ドロップダウンオープンイベント</summary>
    ''' <remarks>ドロップダウンリストの処理をF4キーイベントに移譲してキャンセルする</remarks>
    Private Sub NrmCtrl_DropDownOpening(sender As System.Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles ContractNoBox.DropDownOpening
        ' Cancelling the built-in drop-down and routing the event through the F4 branch of
        ' txtDenNo_KeyDown makes the side button open the ContractSearch lookup instead of the
        ' editor's own list.
        e.Cancel = True  '２重ドロップダウン防止
        Dim lWork As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.F4)
        ' The name check limits the redirect to ContractNoBox even though the handler takes any
        ' sender.
        If CType(sender, System.Windows.Forms.Control).Name = ContractNoBox.Name Then txtDenNo_KeyDown(sender, lWork)
    End Sub

    ''' <summary>入力コントロールフォーカス取得イベント</summary>
    ''' <remarks>対象コントロールがフォーカスを取得する際に発生します</remarks>
    Private Sub NrmCtl_GotFocus(sender As System.Object, e As System.EventArgs) _
        Handles ContractNoBox.GotFocus _
                 , btnF10.GotFocus _
                 , btnF11.GotFocus _
                 , btnF12.GotFocus _
                 , btnF5.GotFocus _
                 , btnF6.GotFocus _
                 , btnF7.GotFocus _
                 , btnF8.GotFocus _
                 , btnF9.GotFocus _
                 , btnMoveFirst.GotFocus _
                 , btnMoveNext.GotFocus _
                 , btnMoveLast.GotFocus _
                 , btnMovePrevious.GotFocus

        '-------------------------------------------------------------------------------
        '  コントロールがフォーカスを取得した後の制約メッセージを設定する
        '-------------------------------------------------------------------------------
        ShowSetumei(CType(sender, System.Windows.Forms.Control).Name, -1, -1)

    End Sub

    ''' <summary>入力コントロールキー押下イベント</summary>
    ''' <remarks>対象コントロールがキーが押下された際に発生します</remarks>
    Private Sub NrmCtl_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs)
    End Sub

    ''' <summary>入力コントロールキー押下イベント</summary>
    ''' <remarks>対象コントロールがキーが押下された際に発生します</remarks>
    Private Sub txtNrmCtrl_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) _
                          Handles ContractNoBox.KeyPress
        ' A full-width space (U+3000) is swallowed and turned into a Space key event, which opens
        ' the lookup just as F4 does.
        If CStr(e.KeyChar) = "　" Then
            e.Handled = True
            '全角スペースなら補助機能を呼び出す

            Dim lWork As New System.Windows.Forms.KeyEventArgs(System.Windows.Forms.Keys.Space)
            If CType(sender, System.Windows.Forms.Control).Name = ContractNoBox.Name Then txtDenNo_KeyDown(sender, lWork)
        Else
            '半角スペース・その他のキーの場合は、普通に入力する
        End If
    End Sub

    ''' <summary>入力コントロールキー押下イベント</summary>
    ''' <remarks>対象コントロールがキーが押下された際に発生します</remarks>
    Private Sub txtDenNo_KeyDown(sender As System.Object, e As System.Windows.Forms.KeyEventArgs) Handles ContractNoBox.KeyDown

        ' Filled by ContractSearch.ShowSansyo. Item(0) is read only when ShowSansyo returns 0.
        Dim lSelDtLst As New List(Of ContractSearch.ContractRecord)

        Select Case e.KeyCode
            ' Enter validates first, then opens the lookup only if the box is still blank, and
            ' finally shows the history when a contract number is present.
            Case Keys.Enter
                e.Handled = True
                '-------------------------------------------------------------------------------
                '  検証処理を実行する
                '-------------------------------------------------------------------------------
                txtDenNo_Validating(sender, Nothing)

                ' The box is blank here either because nothing was typed or because validation
                ' found no match and cleared it.
                If Trim(ContractNoBox.Text) = "" Then
                    Dim lRtn As Integer

                    ' The lookup is opened with the sales-type and finished-contract conditions
                    ' set to OutOfUse and log data included. The same arguments are used by the
                    ' F4/Space branch.
                    lRtn = ContractSearch.ShowSansyo(Me, lSelDtLst, ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.OutOfUse, ContractSearch.genmFK03KykInitialCond_KykSumi.OutOfUse, ContractSearch.genmFK03KykInitialCond_LogData.Include)

                    '-------------------------------------------------------------------------------
                    '  戻ってきたらメイン画面をTOPへ
                    '-------------------------------------------------------------------------------
                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    ' A return of 0 means a record was chosen; any other value is treated as
                    ' cancel and fills nothing.
                    If lRtn = 0 Then  '0:選択なり 　0以外：キャンセル
                        SetKeyKoumoku_bySelLst(lSelDtLst.Item(0))
                        ' Records whether the contract number box was filled from a lookup
                        ' selection (True) or the lookup was cancelled (False).
                        m_bAutoDenpyoBox = True
                    Else  '0:選択なり 　0以外：キャンセル
                        'キャンセル押されたら終了
                        m_bAutoDenpyoBox = False
                    End If
                End If

                ' Runs whether the number was typed and validated or picked from the lookup. A
                ' cancelled lookup on a blank box skips it.
                If Trim(ContractNoBox.Text) <> "" Then
                    SubModeRirekiDsp()

                End If

            ' F4 and Space open the lookup only while the box is editable. On a read-only box the
            ' keys are left unhandled.
            Case Keys.F4, Keys.Space
                If ContractNoBox.ReadOnly = False Then
                    e.Handled = True

                    Dim lRtn As Integer

                    '-------------------------------------------------------------------------------
                    '  照会画面を呼び出し
                    '-------------------------------------------------------------------------------
                    lRtn = ContractSearch.ShowSansyo(Me, lSelDtLst, ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.OutOfUse, ContractSearch.genmFK03KykInitialCond_KykSumi.OutOfUse, ContractSearch.genmFK03KykInitialCond_LogData.Include)

                    '-------------------------------------------------------------------------------
                    '  戻ってきたらメイン画面をTOPへ
                    '-------------------------------------------------------------------------------
                    FK01.FK01_FncToTopGamen(Me.Handle, "")


                    If lRtn = 0 Then  '0:選択なり 　0以外：キャンセル
                        SetKeyKoumoku_bySelLst(lSelDtLst.Item(0))
                        m_bAutoDenpyoBox = True
                        ' Unlike the Enter branch, history display here follows immediately after
                        ' a successful selection, with no second check of the box text.
                        SubModeRirekiDsp()
                    Else  '0:選択なり 　0以外：キャンセル
                        'キャンセル押されたら終了
                        m_bAutoDenpyoBox = False
                    End If

                End If

            Case Else
                'NOP
        End Select

    End Sub

    ''' <summary>入力コントロール検証処理</summary>
    ''' <remarks>対象コントロールが検証処理を実行</remarks>
    Private Sub txtDenNo_Validating(sender As System.Object, e As System.ComponentModel.CancelEventArgs) Handles ContractNoBox.Validating
        Dim strErrMsg As String = ""
        Dim nKensu As Integer
        Dim lSelDtLst As New List(Of ContractSearch.ContractRecord)

        ' Modified is True only after the user edits the text. Programmatic fills in
        ' SetKeyKoumoku_bySelLst and SetKeyKoumoku_Clear reset it, so those fills do not trigger a
        ' fresh lookup.
        If ContractNoBox.Modified = True Then

            If ContractNoBox.Text <> "" Then
                ' A return of 0 means at least one matching record was loaded into lSelDtLst;
                ' strErrMsg carries the reason for any other code.
                nKensu = ContractSearch.GetDenpyoLstWithLog(ContractNoBox.Text, lSelDtLst, strErrMsg)
                If nKensu = 0 Then  '1件でも取得できていればよい
                    Dim lInt As Integer = 0
                    ' With two or more matches the user picks one through ShowSansyoForDenNo. With
                    ' exactly one match, lInt stays 0 and that record is used.
                    If lSelDtLst.Count > 1 Then  '該当件数が２件以上ある場合は照会検索
                        ShowSansyoForDenNo(lSelDtLst, lInt)
                    End If
                    '呼び出しフォームがなんらかの原因で選択されなかった場合は
                    ' ０番目の要素を選ぶ
                    SetKeyKoumoku_bySelLst(lSelDtLst.Item(lInt))
                Else
                    '''該当なし
                    SetKeyKoumoku_Clear()

                    ' Code 15 means no matching record: the fields are cleared silently. Any other
                    ' nonzero code shows the message returned by the lookup.
                    If nKensu = 15 Then  '取得件数無し
                    Else
                        MessageBox.Show(strErrMsg, "契約更新履歴照会", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                    End If
                End If
            Else
                ' Erasing the number by hand also clears all key labels and resets m_nDataNo to 0.
                SetKeyKoumoku_Clear()
            End If
            ' Clearing the flag here keeps the same edit from being looked up again on the next
            ' Validating.
            ContractNoBox.Modified = False  '一度処理を行ったらfalse
        Else
            'nop
        End If
    End Sub

    ''' <summary>伝票処理キーイベント処理（キー項目設定）</summary>
    ''' <remarks></remarks>
    Private Sub SetKeyKoumoku_bySelLst(ByRef PI_selLst As ContractSearch.ContractRecord)
        '-------------------------------------------------------------------------------
        '''  ☆値のセット
        '-------------------------------------------------------------------------------

        ContractNoBox.Text = PI_selLst.KYK_NO
        ' Reset after the Text assignment so that the programmatic fill does not count as a user
        ' edit in txtDenNo_Validating.
        ContractNoBox.Modified = False
        ' Keeps the selected record's data number in the form state; Load and SetKeyKoumoku_Clear
        ' reset this value to 0.
        m_nDataNo = PI_selLst.DATA_NO
        QuoteNoLabel.Text = PI_selLst.MIT_NO
        ' A quote line number of 0 is shown as a blank label rather than "0".
        If PI_selLst.MIT_LINE_NO = 0 Then
            '''0はブランク表示
            lblMitLineNo.Text = ""
        Else
            lblMitLineNo.Text = PI_selLst.MIT_LINE_NO
        End If
        lblTokskCd.Text = PI_selLst.TOKSK_CD

        lblTokskNm1.Text = PI_selLst.TOKSK_NM1
        lblTokskNm2.Text = PI_selLst.TOKSK_NM2
        SetZeiKbnText(PI_selLst.TAX_PROC_FL)
        '-------------------------------------------------------------------------------
        '''  ☆保持処理＆画面項目値セット
        '-------------------------------------------------------------------------------
        Select Case PI_selLst.KYK_URI_TYPE_FL
            ' A sales type flag of 0 shows 定期売上. Every other value, including unexpected ones,
            ' shows 前受請求.
            Case 0
                lblKykUriType.Text = "定期売上"
            Case Else
                lblKykUriType.Text = "前受請求"
        End Select

        SequenceDestinationCodeLabel.Text = PI_selLst.SEQSK_CD

    End Sub

    ''' <summary>伝票処理キーイベント処理（キー項目設定 クリア）</summary>
    ''' <remarks></remarks>
    Private Sub SetKeyKoumoku_Clear()
        '-------------------------------------------------------------------------------
        '''  ☆値のセット
        '-------------------------------------------------------------------------------

        ContractNoBox.Text = ""
        ' Reset after clearing the text so that the clear itself is not taken as an edit by the
        ' next Validating.
        ContractNoBox.Modified = False
        ' Returns the data number to 0, the same no-contract value Load sets.
        m_nDataNo = 0
        QuoteNoLabel.Text = ""
        lblMitLineNo.Text = ""
        lblTokskCd.Text = ""

        lblTokskNm1.Text = ""
        lblTokskNm2.Text = ""
        TaxClassLabel.Text = ""
        ' Besides the labels Load blanks, this also blanks the contract sales type label that
        ' SetKeyKoumoku_bySelLst fills.
        lblKykUriType.Text = ""
        SequenceDestinationCodeLabel.Text = ""
    End Sub

    ''' <summary>メモボタンクリックイベント処理</summary>
    ''' <remarks></remarks>
    Private Sub btnMemo_Click(sender As System.Object, e As System.EventArgs) Handles btnMemo.Click

        Dim strErrMsg As String = ""
        ' Declared outside the Try so that Finally can see whether the memo form was already
        ' disposed.
        Dim fmMemoEntry As FRM_DR45_002 = Nothing

        Try
            '-------------------------------------------------------------------------------
            ' メモ編集画面を起動する
            '-------------------------------------------------------------------------------
            fmMemoEntry = New FRM_DR45_002
            ' The memo editor is modal and owned by this form, so this form stays blocked until
            ' the editor closes.
            fmMemoEntry.ShowDialog(Me)

            fmMemoEntry.Dispose()
            ' Setting the variable to Nothing after the normal Dispose tells Finally not to
            ' dispose the form a second time.
            fmMemoEntry = Nothing

            '-------------------------------------------------------------------------------
            ' 次項目移動
            '-------------------------------------------------------------------------------
            SelectNextControl(btnMemo, True, True, True, True)

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            strErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                        sf.GetMethod().Name

        Finally
            'Disposeを呼んでいない場合(処理が正常に通らなかった場合)はここで破棄する
            If fmMemoEntry IsNot Nothing Then
                ' Reached with a live reference only when an exception skipped the normal Dispose.
                ' Errors from this cleanup are swallowed so the message below still shows.
                Try
                    fmMemoEntry.Dispose()
                    fmMemoEntry = Nothing
                Catch ex As Exception
                End Try
            End If

            '-------------------------------------------------------------------------------
            ' エラーメッセージの表示
            '-------------------------------------------------------------------------------
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "契約更新履歴照会", System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>スプレッドイベント（使用可能状態変更完了）処理</summary>
    ''' <remarks></remarks>
    Private Sub spd1_EnabledChanged(sender As System.Object, e As System.EventArgs) Handles DetailSpread.EnabledChanged

    End Sub

    ''' <summary>スプレッドイベント（フォーカス取得）処理</summary>
    ''' <remarks>スプレッドにフォーカスを取得した時のイベントを発生する</remarks>
    Private Sub spd1_GotFocus(sender As System.Object, e As System.EventArgs) Handles DetailSpread.GotFocus
        ' The spread reports focus the same way as the input controls, passing -1 for both
        ' position arguments.
        ShowSetumei(CType(sender, System.Windows.Forms.Control).Name, -1, -1)
    End Sub

#End Region

#Region "コントロールイベント（ボタン系）処理"
    ''' <summary>移動ボタンクリックイベント処理（全項目→再表示）</summary>
    ''' <remarks></remarks>
    Private Sub btnMove_Click(sender As System.Object, e As System.EventArgs) Handles btnMoveFirst.Click, btnMovePrevious.Click, btnMoveLast.Click, btnMoveNext.Click
        '移動ボタン押下処理
        SubMoveBtnSyori(DirectCast(sender, System.Windows.Forms.Button))
    End Sub

#End Region


#Region "画面モード別処理（オーバーライド）"
    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF5Syori()

    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF6Syori()
        ' F6 resets the screen through SubModeInit. The other function-key overrides here have
        ' empty bodies and do nothing.
        SubModeInit()
    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF7Syori()

    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF8Syori()

    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF9Syori()

    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF10Syori()

    End Sub

    ''' <summary>画面モードキー入力時処理（オーバーライド）</summary>
    ''' <remarks>キー入力時に変更する固有の処理を記入します</remarks>
    Protected Overrides Sub SubF11Syori()

    End Sub

#End Region

#Region "サブルーチン"
    ''' <summary>入力コントロールプロパティ設定</summary>
    ''' <remarks>前もって入力コントロールにプロパティを設定する</remarks>
    Private Sub SetNrmCtlProperty()
        '-------------------------------------------------------------------------------
        ' コントロール内にDropDownを対象としてDropDownオープン抑止プロパティを設定
        '-------------------------------------------------------------------------------
        InitChildCtrlAllowDrop(grpKey)
    End Sub

    ''' <summary>コンテナ直下のコントロールのAllowDropを変更する</summary>
    ''' <param name="PI_Container">コントロール格納変数（可変長）</param>
    ''' <remarks></remarks>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As System.Windows.Forms.Control)
        'PI_Containerの数だけ走査
        For i As Integer = 0 To PI_Container.Length - 1
            'ひとつのPI_Container内のすべてのコントロールを走査
            For Each ctlChild As System.Windows.Forms.Control In PI_Container(i).Controls
                'すべてのコントロールを判定する
                Select Case True
                    ' An editor gets AllowDrop on its drop-down only when it has at least one side
                    ' button and the first one is not NotShown. Editors without a visible button
                    ' are left unchanged.
                    Case TypeOf ctlChild Is Ctl_GcColorText
                        '入力系コントロール内のDropDownを設定対象とする
                        If CType(ctlChild, Ctl_GcColorText).SideButtons.Count > 0 _
                            AndAlso CType(ctlChild, Ctl_GcColorText).SideButtons(0).Visible <> GrapeCity.Win.Editors.ButtonVisibility.NotShown Then
                            CType(ctlChild, Ctl_GcColorText).DropDown.AllowDrop = True
                        End If
                    ' Only Panel and GroupBox children are searched recursively. Other container
                    ' types, and the controls inside them, are skipped.
                    Case TypeOf ctlChild Is System.Windows.Forms.Panel OrElse TypeOf ctlChild Is System.Windows.Forms.GroupBox
                        'コンテナ内にコンテナ内にコントロールがある場合は再帰的にチェック
                        If ctlChild.HasChildren = True Then
                            ' Passes the child container as a single-item ParamArray, so nested
                            ' levels are walked depth-first.
                            InitChildCtrlAllowDrop(ctlChild)
                        End If
                End Select
            Next
        Next i
    End Sub


    ''' <summary>スプレッド用名称付スタイル作成</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 成功 , 0以外 = 失敗</returns>
    ''' <remarks></remarks>
    Private Function SpdMakeNamedStyle(ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure value, and only the final line of the Try sets 0. Any Exit Try
        ' therefore returns -255 with the helper's message in PO_ErrMsg.
        SpdMakeNamedStyle = -255

        Try
            PO_ErrMsg = ""

            'チェックボックス用
            If AddNamedStyle_CheckBox(DetailSpread, C_STYLENAME_CHK, PO_ErrMsg, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            'テキスト
            If AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Left, CellVerticalAlignment.Center) <> 0 Then Exit Try
            ' The three text styles differ only in horizontal alignment (left, centre, right);
            ' each allows 255 characters.
            If AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT_MID, PO_ErrMsg, 255, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try
            If AddNamedStyle_Text(DetailSpread, C_STYLENAME_TEXT_RIGHT, PO_ErrMsg, 255, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center) <> 0 Then Exit Try

            'ＹＭＤ
            If AddNamedStyle_DateTime(DetailSpread, C_STYLENAME_YMD, PO_ErrMsg, FarPoint.Win.Spread.CellType.DateTimeFormat.ShortDate, True, CellHorizontalAlignment.Center, CellVerticalAlignment.Center) <> 0 Then Exit Try

            '金額用
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_KIN, 0, -99999999999.0, 99999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            '数量・金額
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_INTEGER, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '数量・金額　ゼロ表示なし
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_INTEGER_HIDE_ZERO, 0, -999999999.0, 999999999.0, False, PO_ErrMsg, False, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.No) <> 0 Then Exit Try
            '数量
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_SUR, FK01.gKetaSUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '重量
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_JUR, FK01.gKetaJUR_SYOSU_DISP, -9999999.0, 9999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try
            '単価
            If AddNamedStyle_Currency(DetailSpread, C_STYLENAME_TANKA, FK01.gKetaTANKA_SYOSU_DISP, -999999999.0, 999999999.0, True, PO_ErrMsg, True, True, True, CellHorizontalAlignment.Right, CellVerticalAlignment.Center, FarPoint.Win.Spread.CellType.LeadingZero.Yes) <> 0 Then Exit Try

            SpdMakeNamedStyle = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                               sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                               sf.GetMethod().Name
        Finally

        End Try
    End Function


    ''' <summary>スプレッドフィールド情報設定</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0 = 成功 , 0以外 = 失敗</returns>
    ''' <remarks></remarks>
    Private Function SetSpdInfo(ByRef PO_ErrMsg As String) As Integer
        ' Follows the same convention as the other helpers: -255 until every field is defined,
        ' then 0.
        SetSpdInfo = -255

        Try
            PO_ErrMsg = ""

            With m_SpdInfo
                ' One tier per row; column counts start at 0 and grow as the loops below place
                ' fields.
                .DanSuu = 1
                .ColCnt_Dsp = 0
                .ColCnt_All = 0
                ' fldId values 0 through URI_DEN_NO are the displayed fields. The values after it, up
                ' to Dummy, are hidden. The enum order is therefore the
                ' column order.
                .FldCnt_Dsp = fldId.URI_DEN_NO + 1
                ' Example: if URI_DEN_NO were 10 and Dummy 11, 11 fields would be displayed, 12
                ' defined in all, and Fld sized 0 to 11.
                .FldCnt_All = fldId.Dummy + 1

                ' Fld is indexed directly by fldId, so its length must be FldCnt_All for every
                ' enum value to have a slot.
                ReDim .Fld(.FldCnt_All - 1)

                ' Cells with no field use the plain text style and an empty value.
                .BlankCellStyleNm = C_STYLENAME_TEXT
                .BlankCellValue = ""
            End With

            'グローバル変数に定数以外の代入はしないこと

            'スプレッドの項目定義
            Dim LSpdCol As Integer = 0
            Dim i As Integer = 0

            ' The loop completes only if every value from 0 through URI_DEN_NO matches one of the
            ' eleven named cases. An unmatched value sets the mismatch message and stops with
            ' -255.
            For i = 0 To fldId.URI_DEN_NO
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString

                    .IsDisp = True
                    .IsSkip = True
                    .CanEditAsNewRow = False

                    ' Retu takes the current column before the case adds 1, so the n-th displayed
                    ' field (counting from 0) lands in column n. For example, the third field
                    ' lands in column 2.
                    .Retu = LSpdCol
                    .Dan = 0

                    Select Case i
                        ' Date column, shown with the short date format and blank in a new row.
                        Case fldId.URI_YMD
                            .CellStyleNm = C_STYLENAME_YMD
                            .ValueAsNewRow = ""

                            LSpdCol = LSpdCol + 1
                        ' Numeric columns start at 0D in a new row and use the quantity, unit
                        ' price or money styles. Both cost fields reuse the unit price and money
                        ' styles.
                        Case fldId.YOTEI_SUR
                            .CellStyleNm = C_STYLENAME_SUR
                            .ValueAsNewRow = 0D  '数量
                            LSpdCol = LSpdCol + 1
                        Case fldId.YOTEI_TANKA
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D  '単価
                            LSpdCol = LSpdCol + 1
                        Case fldId.YOTEI_KIN
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                            LSpdCol = LSpdCol + 1
                        Case fldId.YOTEI_GENTANKA
                            .CellStyleNm = C_STYLENAME_TANKA
                            .ValueAsNewRow = 0D
                            LSpdCol = LSpdCol + 1
                        Case fldId.YOTEI_GEN_ZEIOFF
                            .CellStyleNm = C_STYLENAME_KIN
                            .ValueAsNewRow = 0D
                            LSpdCol = LSpdCol + 1

                        ' Warehouse code and name are plain left-aligned text columns.
                        Case fldId.SOUKO_CD
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            LSpdCol = LSpdCol + 1
                        Case fldId.SOUKO_RM
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            LSpdCol = LSpdCol + 1

                        Case fldId.BIKOU
                            .CellStyleNm = C_STYLENAME_TEXT
                            .ValueAsNewRow = ""
                            ' BIKOU and STOP_FL are the only displayed fields with
                            ' CanEditAsNewRow True.
                            .CanEditAsNewRow = True
                            LSpdCol = LSpdCol + 1
                        Case fldId.STOP_FL
                            .CellStyleNm = C_STYLENAME_CHK
                            .ValueAsNewRow = False
                            .CanEditAsNewRow = True
                            LSpdCol = LSpdCol + 1
                        ' The sales document number is text but right-aligned, through the
                        ' TEXT_RIGHT style.
                        Case fldId.URI_DEN_NO
                            .CellStyleNm = C_STYLENAME_TEXT_RIGHT
                            .ValueAsNewRow = ""
                            LSpdCol = LSpdCol + 1
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select

                    '全体の列数・段数を更新
                    If .Retu + .ColSpan > m_SpdInfo.ColCnt_Dsp Then
                        ' Both counts track the widest displayed span. Example: a field at column
                        ' 3 with a span of 1 raises both counts to 4.
                        m_SpdInfo.ColCnt_Dsp = .Retu + .ColSpan
                        m_SpdInfo.ColCnt_All = .Retu + .ColSpan
                    End If

                End With
            Next

            '*非表示フィールドは別途・・・
            Dim LFldNO As Integer = -1

            ' Hidden fields are placed after the displayed ones. LSpdCol is no longer incremented,
            ' so every hidden field shares the first column past the displayed columns.
            For i = fldId.URI_DEN_NO + 1 To fldId.Dummy
                With m_SpdInfo.Fld(i)
                    .Initialize()
                    .Nm = CType(i, fldId).ToString

                    .Retu = LSpdCol
                    .Dan = LFldNO
                    .IsDisp = False
                    .IsSkip = True
                    .CanEditAsNewRow = False
                    .Retu = LSpdCol
                    .Dan = 0

                    Select Case i
                        ' Dummy is the only value accepted in the hidden range. Any other value
                        ' between URI_DEN_NO and Dummy fails with the mismatch message.
                        Case fldId.Dummy
                            .CellStyleNm = C_STYLENAME_INTEGER
                            .ValueAsNewRow = 0
                        Case Else
                            PO_ErrMsg = "スプレッド項目情報の設定ロジックに不具合がありました。（→ SetSpdFldInfo）" & vbNewLine & _
                                        "fldId列挙体の定義内容とSetSpdFldInfo関数の内部ロジックとの間で不整合が生じています。"
                            Exit Try
                    End Select


                    '全体の列数・段数を更新
                    If .Retu + 1 > m_SpdInfo.ColCnt_All Then
                        m_SpdInfo.ColCnt_All = .Retu + 1
                    End If

                End With
            Next


            SetSpdInfo = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                               sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                               sf.GetMethod().Name
        Finally

        End Try
    End Function

    ''' <summary>ショートカットKeyをまとめて設定する</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns> 0:正常終了　0以外:異常終了</returns>
    ''' <remarks></remarks>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        SetShortcutsAll = -255
        ' Holds the names of button controls to leave out of the shortcut setup. It is left empty,
        ' so no button is excluded.
        Dim LExStr As New List(Of String)

        Try
            PO_ErrMsg = ""
            LExStr.Clear()

            '-------------------------------------------------------------------------------
            '　除外するボタンコントロールがある場合は、以下に設定　ex:「btnControl.Name」
            '-------------------------------------------------------------------------------
            'nop

            '-------------------------------------------------------------------------------
            ' ショートカットキー設定
            '-------------------------------------------------------------------------------
            SetShortcuts(Me, GcShortcut1, LExStr.ToArray, False)

            SetShortcutsAll = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                               sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                               sf.GetMethod().Name
        Finally

        End Try
    End Function

    ''' <summary>起動された伝票機能によって、グリッドや伝票No検索窓を初期化する</summary>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常終了　0以外:異常終了（エラーメッセージ有り）</returns>
    ''' <remarks>
    ''' </remarks>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Sets nothing in its body: the Try only clears PO_ErrMsg and sets 0, so Load always
        ' proceeds past this step.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            DispSetting_By_DenpyoKinou = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                               sf.GetMethod().ReflectedType.ToString & vbNewLine & _
                               sf.GetMethod().Name
        Finally

        End Try
    End Function
#End Region
End Class
