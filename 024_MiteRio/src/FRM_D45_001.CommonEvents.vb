' Event handlers for the header of a sales-contract entry form. Opening a lookup field's dropdown
' or typing a full-width space in it is redirected to that field's own KeyDown handler, so it
' opens the same lookup dialog as F4. Other handlers turn Enter into focus movement, trim text
' when a field is left, and enable the update button once a field is edited. In the Edit_1 and
' Delete_1 modes, choosing or typing a contract number loads that contract's header into the
' fields and into m_Target, then SubModeEdit_2 moves the form to Edit_2 or Delete_2. Choosing an
' estimate line copies its customer, billing code and tax setting into the header and m_Target,
' and locks the customer code while the link stands. The handlers share m_Mode, m_Target and the
' controls' Modified flags; the loaders reset Modified so that loaded values do not count as user
' edits.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports FkHBCom.Format
Imports FkHBCom.Common

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "定数定義"
#End Region

    '売上契約

#Region "コントロール操作関連イベント"

    ''' <summary>
    ''' Stops the dropdown from opening and runs the field's F4 path instead, so a mouse click on
    ''' the drop button gives the same lookup as the F4 key. The handlers are called directly with a
    ''' KeyEventArgs made here, so setting Handled on it has no effect on any real keystroke.
    ''' </summary>
    Private Sub NrmCtrl_DropDownOpening(sender As Object, e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles _
       txtKykNo.DropDownOpening, _
       txtTokskCd.DropDownOpening, _
       txtTanCd.DropDownOpening, _
       txtNounyuCd.DropDownOpening, _
       txtTekiCd.DropDownOpening, _
       txtMitNo.DropDownOpening, _
       txtBusyoCd.DropDownOpening, _
       txtHinCd.DropDownOpening
        'ドロップダウンで開かせない->Cancel設定
        e.Cancel = True

        'フォーカスは残すがF4と同じ処理をする
        Dim KeyE As New KeyEventArgs(Keys.F4)
        ' Dispatches by control name; each of the eight subscribed controls has a case. txtKykNo
        ' goes to txtDenNo_KeyDown, which is the KeyDown handler for that field.
        Select Case CType(sender, Control).Name
            Case txtKykNo.Name : txtDenNo_KeyDown(sender, KeyE)
            Case txtMitNo.Name : txtMitNo_KeyDown(sender, KeyE)
            Case txtTokskCd.Name : txtTokskCd_KeyDown(sender, KeyE)
            Case txtHinCd.Name : txtHinCd_KeyDown(sender, KeyE)
            Case txtTanCd.Name : txtTanCd_KeyDown(sender, KeyE)
            Case txtNounyuCd.Name : txtNounyuCd_KeyDown(sender, KeyE)
            Case txtBusyoCd.Name : txtBusyoCd_KeyDown(sender, KeyE)
            Case txtTekiCd.Name : txtTekiCd_KeyDown(sender, KeyE)
        End Select
    End Sub

    Private Sub NrmCtl_GotFocus(sender As System.Object, e As System.EventArgs) Handles _
                                    txtKykNo.GotFocus, _
                                    txtDenYmd.GotFocus, _
                                    txtSimeYmd.GotFocus, _
                                    txtTokskCd.GotFocus, _
                                    txtTanCd.GotFocus, _
                                    txtNounyuCd.GotFocus, _
                                    txtNounyuNm1.GotFocus, _
                                    txtAdr2.GotFocus, _
                                    txtAdr1.GotFocus, _
                                    txtNounyuNm2.GotFocus, _
                                    txtPostNo.GotFocus, _
                                    txtTelNo.GotFocus, _
                                    txtTikuCd.GotFocus, _
                                    txtTokskTno.GotFocus, _
                                    txtTekiCd.GotFocus, _
                                    txtTekiNm1.GotFocus, _
                                    txtTekiNm2.GotFocus, _
                                    btnMemo.GotFocus, _
                                    txtKenmei.GotFocus, _
                                    txtMitNo.GotFocus, _
                                    cboTaxProcFl.GotFocus, _
                                    txtKykYmd.GotFocus, _
                                    txtFaxNo.GotFocus, _
                                    txtBusyoNm.GotFocus, _
                                    txtBusyoCd.GotFocus, _
                                    txtTokskNm2.GotFocus, _
                                    txtTokskNm1.GotFocus, _
                                    txtGotantou.GotFocus, _
                                    txtKikaku.GotFocus, _
                                    txtHinNm1.GotFocus, _
                                    txtHinCd.GotFocus, _
                                    txtKikanYmTo.GotFocus, _
                                    txtKikanYmFrom.GotFocus, _
                                    txtZei.GotFocus, _
                                    txtGenZeioff.GotFocus, _
                                    txtKin.GotFocus, _
                                    txtGentanka.GotFocus, _
                                    txtTanka.GotFocus, _
                                    txtSur.GotFocus, _
                                    btnMakeUriYotei.GotFocus, _
                                    cboKazei.GotFocus, _
                                    cboTaniNm.GotFocus, _
                                    txtKeijoDD.GotFocus, _
                                    txtKaisu.GotFocus, _
                                    radKykUriType_MaeSeiq.GotFocus, _
                                    radKykUriType_TeikiUri.GotFocus, _
                                    btnF5.GotFocus, _
                                    btnF6.GotFocus, _
                                    btnF7.GotFocus, _
                                    btnF8.GotFocus, _
                                    btnF9.GotFocus, _
                                    btnF10.GotFocus, _
                                    btnF11.GotFocus, _
                                    btnF12.GotFocus
        ' Passes the focused control's name to ShowSetumei, with -1 for both extra arguments, each
        ' time one of these controls or function buttons receives focus.
        ShowSetumei(CType(sender, System.Windows.Forms.Control).Name, -1, -1)

        ' For date controls other than the two period fields, selects two characters starting at
        ' position 4 of the text, so typing replaces that part of the date first. The period
        ' fields keep the control's default selection.
        If sender IsNot txtKikanYmFrom AndAlso sender IsNot txtKikanYmTo AndAlso TypeOf sender Is Ctl_GcColorDate Then
            Dim cGcSpr As Ctl_GcColorDate = CType(sender, Ctl_GcColorDate)
            ' An empty date has no value, so the default caret is left as it is.
            If Not IsNothing(cGcSpr.Value) Then
                cGcSpr.SelectionStart = 4
                cGcSpr.SelectionLength = 2
            End If
            cGcSpr = Nothing
        End If
    End Sub

    Private Sub hdCtl_GotFocus(sender As System.Object, e As System.EventArgs) Handles _
                                    txtDenYmd.GotFocus, _
                                    txtSimeYmd.GotFocus, _
                                    txtTanCd.GotFocus, _
                                    txtNounyuCd.GotFocus, _
                                    txtNounyuNm1.GotFocus, _
                                    txtAdr2.GotFocus, _
                                    txtAdr1.GotFocus, _
                                    txtNounyuNm2.GotFocus, _
                                    txtPostNo.GotFocus, _
                                    txtTelNo.GotFocus, _
                                    txtTikuCd.GotFocus, _
                                    txtTokskTno.GotFocus, _
                                    txtTekiCd.GotFocus, _
                                    txtTekiNm1.GotFocus, _
                                    txtTekiNm2.GotFocus, _
                                    txtKenmei.GotFocus, _
                                    txtKykYmd.GotFocus, _
                                    txtFaxNo.GotFocus, _
                                    txtBusyoNm.GotFocus, _
                                    txtBusyoCd.GotFocus, _
                                    txtGotantou.GotFocus
    End Sub

    ''' <summary>
    ''' Any user edit in the listed header fields enables the update button. The event fires when
    ''' Modified goes either way, but only a change to True acts, so the many places below that
    ''' reset Modified to False never disable the button again.
    ''' </summary>
    Private Sub NrmCtl_ModifiedChanged(sender As System.Object, e As System.EventArgs) Handles _
                                    txtKykNo.ModifiedChanged, _
                                    txtDenYmd.ModifiedChanged, _
                                    txtSimeYmd.ModifiedChanged, _
                                    txtTokskCd.ModifiedChanged, _
                                    txtTanCd.ModifiedChanged, _
                                    txtNounyuCd.ModifiedChanged, _
                                    txtNounyuNm1.ModifiedChanged, _
                                    txtAdr2.ModifiedChanged, _
                                    txtAdr1.ModifiedChanged, _
                                    txtNounyuNm2.ModifiedChanged, _
                                    txtPostNo.ModifiedChanged, _
                                    txtTelNo.ModifiedChanged, _
                                    txtTikuCd.ModifiedChanged, _
                                    txtTokskTno.ModifiedChanged, _
                                    txtTekiCd.ModifiedChanged, _
                                    txtTekiNm1.ModifiedChanged, _
                                    txtTekiNm2.ModifiedChanged, _
                                    txtKenmei.ModifiedChanged, _
                                    txtMitNo.ModifiedChanged, _
                                    cboTaxProcFl.ModifiedChanged, _
                                    txtKykYmd.ModifiedChanged, _
                                    txtFaxNo.ModifiedChanged, _
                                    txtBusyoNm.ModifiedChanged, _
                                    txtBusyoCd.ModifiedChanged, _
                                    txtTokskNm2.ModifiedChanged, _
                                    txtTokskNm1.ModifiedChanged, _
                                    txtGotantou.ModifiedChanged, _
                                    txtKikaku.ModifiedChanged, _
                                    txtHinNm1.ModifiedChanged, _
                                    txtHinCd.ModifiedChanged, _
                                    txtKikanYmTo.ModifiedChanged, _
                                    txtKikanYmFrom.ModifiedChanged, _
                                    txtGenZeioff.ModifiedChanged, _
                                    txtKin.ModifiedChanged, _
                                    txtGentanka.ModifiedChanged, _
                                    txtTanka.ModifiedChanged, _
                                    txtSur.ModifiedChanged, _
                                    cboKazei.ModifiedChanged, _
                                    cboTaniNm.ModifiedChanged, _
                                    txtKeijoDD.ModifiedChanged
        ' Select Case True with TypeOf tests each custom control type in turn and takes the first
        ' match. A sender of none of these five types is ignored.
        Select Case True

            Case TypeOf sender Is Ctl_GcColorText
                If CType(sender, Ctl_GcColorText).Modified = True Then ChangeKosinBtnStateToCanUse()

            Case TypeOf sender Is Ctl_GcColorNum
                If CType(sender, Ctl_GcColorNum).Modified = True Then ChangeKosinBtnStateToCanUse()

            Case TypeOf sender Is Ctl_GcColorDate
                If CType(sender, Ctl_GcColorDate).Modified = True Then ChangeKosinBtnStateToCanUse()

            Case TypeOf sender Is Ctl_GcColorCombo
                If CType(sender, Ctl_GcColorCombo).Modified = True Then ChangeKosinBtnStateToCanUse()

            Case TypeOf sender Is Ctl_GcCdBox
                If CType(sender, Ctl_GcCdBox).Modified = True Then ChangeKosinBtnStateToCanUse()

        End Select
    End Sub


    'Enterキーの代わりにTab遷移
    Private Sub NrmCtl_KeyDown(sender As Object, e As KeyEventArgs) Handles _
                                    txtDenYmd.KeyDown, _
                                    txtSimeYmd.KeyDown, _
                                    txtNounyuNm1.KeyDown, _
                                    txtAdr2.KeyDown, _
                                    txtAdr1.KeyDown, _
                                    txtNounyuNm2.KeyDown, _
                                    txtPostNo.KeyDown, _
                                    txtTelNo.KeyDown, _
                                    txtTikuCd.KeyDown, _
                                    txtTokskTno.KeyDown, _
                                    txtTekiNm1.KeyDown, _
                                    txtTekiNm2.KeyDown, _
                                    btnMemo.KeyDown, _
                                    txtKenmei.KeyDown, _
                                    txtKykYmd.KeyDown, _
                                    txtFaxNo.KeyDown, _
                                    txtBusyoNm.KeyDown, _
                                    txtBusyoCd.KeyDown, _
                                    txtTokskNm2.KeyDown, _
                                    txtTokskNm1.KeyDown, _
                                    txtGotantou.KeyDown, _
                                    txtKikaku.KeyDown, _
                                    txtHinNm1.KeyDown, _
                                    txtKikanYmTo.KeyDown, _
                                    txtKikanYmFrom.KeyDown, _
                                    txtZei.KeyDown, _
                                    txtGenZeioff.KeyDown, _
                                    txtKin.KeyDown, _
                                    txtGentanka.KeyDown, _
                                    txtTanka.KeyDown, _
                                    txtSur.KeyDown, _
                                    btnMakeUriYotei.KeyDown, _
                                    txtKeijoDD.KeyDown, _
                                    txtZeioff.KeyDown

        'ドロップダウン実施中は対象外
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            ' Only Enter is handled; every other key passes through to the control unchanged.
            ' While a dropdown is open the whole block is skipped, so Enter can commit the
            ' dropdown's choice instead of moving focus.
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Marking the key handled keeps the control from also processing Enter after
                    ' focus has moved.
                    e.Handled = True
                    ' Not e.Shift makes Enter move forward and Shift+Enter move backward. The
                    ' sender's own TabStop value is passed along with the move.
                    SetFocusToNextControl(Me, CType(sender, System.Windows.Forms.Control), _
                                            Not e.Shift, CType(sender, System.Windows.Forms.Control).TabStop, True)

            End Select
        End If

    End Sub

    Private Sub txtNrmCtrl_KeyPress(sender As System.Object, e As System.Windows.Forms.KeyPressEventArgs) Handles _
                                    txtTokskCd.KeyPress, _
                                    txtTanCd.KeyPress, _
                                    txtNounyuCd.KeyPress, _
                                    txtTekiCd.KeyPress, _
                                    txtMitNo.KeyPress, _
                                    txtBusyoCd.KeyPress, _
                                    txtHinCd.KeyPress
        'メニュー項目はここにキーを押すとメニューを開くため処理を中止する
        If e.KeyChar = "　" Then
            ' Swallows the full-width space character and, for the six cases listed, runs the
            ' field's Space path as if the Space key had been pressed. That opens the lookup
            ' dialog. txtHinCd is subscribed but has no case, so for it the character is only
            ' swallowed.
            e.Handled = True
            Dim KeyE As New KeyEventArgs(Keys.Space)
            Select Case CType(sender, Control).Name
                Case txtMitNo.Name : txtMitNo_KeyDown(sender, KeyE)
                Case txtTokskCd.Name : txtTokskCd_KeyDown(sender, KeyE)
                Case txtTanCd.Name : txtTanCd_KeyDown(sender, KeyE)
                Case txtNounyuCd.Name : txtNounyuCd_KeyDown(sender, KeyE)
                Case txtBusyoCd.Name : txtBusyoCd_KeyDown(sender, KeyE)
                Case txtTekiCd.Name : txtTekiCd_KeyDown(sender, KeyE)
            End Select
        End If

    End Sub

    ''' <summary>
    ''' Strips leading and trailing blanks from free-text header fields when focus leaves them.
    ''' Values stored later then carry no surrounding spaces. Every listed sender is cast to
    ''' GcTextBox.
    ''' </summary>
    Private Sub txtNrmCtl_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles _
                                            txtNounyuNm1.Validating, _
                                            txtAdr2.Validating, _
                                            txtAdr1.Validating, _
                                            txtNounyuNm2.Validating, _
                                            txtPostNo.Validating, _
                                            txtTelNo.Validating, _
                                            txtTokskTno.Validating, _
                                            txtTekiNm1.Validating, _
                                            txtTekiNm2.Validating, _
                                            txtKenmei.Validating, _
                                            txtFaxNo.Validating, _
                                            txtBusyoNm.Validating, _
                                            txtTokskNm2.Validating, _
                                            txtTokskNm1.Validating, _
                                            txtGotantou.Validating, _
                                            txtKikaku.Validating, _
                                            txtHinNm1.Validating, _
                                            txtKeijoDD.Validating

        Dim txtCtl As GrapeCity.Win.Editors.GcTextBox
        txtCtl = CType(sender, GrapeCity.Win.Editors.GcTextBox)
        txtCtl.Text = txtCtl.Text.Trim

    End Sub

    Private Sub cboTaniNm_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles cboTaniNm.Validating
        ' Trims the unit name, passes it through Com06_StrCut with 4 and "L", and trims the result
        ' again before writing it back.
        cboTaniNm.Text = Com06_StrCut(cboTaniNm.Text.Trim, 4, "L", False).Trim
    End Sub

    '編集不可能なコンボ
    '先頭ブランク以外を選択中の場合、DeleteキーとBackSpaceキーで先頭ブランクに戻す
    Private Sub cboUnEditableFirstBlank_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles cboEditor_Hinsyu.KeyDown
        '親クラス。編集不可にしていてもDeleteキーで先頭が選択されるため。
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False Then
            ' Back and Delete return the non-editable combo to its first entry, which is blank.
            ' All other keys are left to the control.
            Select Case e.KeyCode
                Case Keys.Back, Keys.Delete
                    ' The key is swallowed even when the combo is disabled or read-only, so in
                    ' those states Back and Delete do nothing at all.
                    e.Handled = True    'DeleteキーやBackSpaceキーを消す
                    Dim cboCtl2 As Ctl_GcColorCombo
                    cboCtl2 = CType(sender, Ctl_GcColorCombo)
                    If cboCtl2.Enabled = True AndAlso cboCtl2.ReadOnly = False Then
                        ' Only a real change of selection sets Modified. Pressing Delete while the
                        ' blank entry is already selected leaves the combo untouched.
                        If cboCtl2.SelectedIndex <> 0 Then
                            cboCtl2.SelectedIndex = 0
                            cboCtl2.Modified = True
                        End If
                    End If
                    cboCtl2 = Nothing
            End Select
        End If
    End Sub
#End Region

#Region "伝票番号操作"
    '***********************************************************************************
    '処理概要　：　伝票番号のKeyDownイベント関数
    '戻り値　　：　なし
    '***********************************************************************************
    Private Sub txtDenNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtKykNo.KeyDown

        Dim RtnDataStr As New List(Of ContractSearch.ContractRecord)

        Dim fn_str As String = ""
        Try

            Dim RtnCode As Integer

            ' F4 and Space open the contract lookup. Enter either loads the typed number or moves
            ' focus, depending on the mode.
            Select Case e.KeyCode
                Case Keys.F4, Keys.Space
                    ' No lookup in a read-only number field. No lookup in Add_1 when
                    ' m_Saiban.SAIBANHOU equals FKDef.genmSaibanHou.Nyuryoku. Exit Sub still runs
                    ' the Finally block, where an empty fn_str shows nothing.
                    If txtKykNo.ReadOnly = True Then Exit Sub
                    If m_Mode = MyMode.Add_1 AndAlso m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then Exit Sub

                    e.Handled = True

                    ' A nonzero result means the dialog was cancelled or returned nothing, so the
                    ' mode stays as it is.
                    RtnCode = SansyoSet_ByDenNo()
                    If RtnCode <> 0 Then Exit Sub   '参照中止

                    ' After a successful lookup, the first-stage modes move to their second stage:
                    ' Edit_1 becomes Edit_2 and Delete_1 becomes Delete_2. Other modes are not
                    ' changed.
                    If m_Mode = MyMode.Edit_1 Then
                        SubModeEdit_2(MyMode.Edit_2)
                    ElseIf m_Mode = MyMode.Delete_1 Then
                        SubModeEdit_2(MyMode.Delete_2)
                    End If

                Case Keys.Enter
                    Select Case m_Mode
                        Case MyMode.Edit_1, MyMode.Delete_1
                            e.Handled = True
                            ' Runs the Validating logic at once, so a typed number is looked up
                            ' and loaded before the mode check below. Passing Nothing is harmless
                            ' because txtDenNo_Validating never reads its event argument.
                            ' Validation does nothing if the field was not modified.
                            txtDenNo_Validating(sender, Nothing)

                            ' A blank number on Enter opens the lookup dialog instead. Its return
                            ' value is ignored, because the next test only checks whether a number
                            ' ended up in the field.
                            If Trim(txtKykNo.Text) = "" Then SansyoSet_ByDenNo()

                            ' The mode advances only when a number is present, either typed and
                            ' validated or picked in the dialog. If the dialog was cancelled, the
                            ' form stays in Edit_1 or Delete_1.
                            If Trim(txtKykNo.Text) <> "" Then
                                If m_Mode = MyMode.Edit_1 Then
                                    SubModeEdit_2(MyMode.Edit_2)
                                Else
                                    SubModeEdit_2(MyMode.Delete_2)
                                End If
                            End If

                        Case Else
                            e.Handled = True
                            ' In every other mode, Enter simply moves focus forward, or backward
                            ' with Shift, like the shared Enter handler.
                            SetFocusToNextControl(Me, CType(sender, System.Windows.Forms.Control),
                                                    Not e.Shift, CType(sender, System.Windows.Forms.Control).TabStop, True)
                    End Select

            End Select

        Catch ex As Exception
            ' Frame 0 of a stack trace taken inside the Catch block is this method itself, so the
            ' message names this handler and its class under the exception text.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            fn_str = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            ' A message box appears only when the Catch block filled fn_str.
            If fn_str <> "" Then MessageBox.Show(fn_str, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    Private Sub txtDenNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtKykNo.Validating

        Dim fn_str As String = ""
        Dim nRtnCode As Integer

        Dim RtnDataStr As New List(Of CLS_D45_Kyk.gtypKykHd)

        ' Acts only after a user edit. Values put in by the loaders have Modified reset to False,
        ' so they do not trigger a second search.
        If txtKykNo.Modified = False Then Exit Sub

        Select Case m_Mode

            Case MyMode.Edit_1, MyMode.Delete_1

                ' Clearing the number in an edit or delete stage also clears the loaded header and
                ' resets m_Target.
                If txtKykNo.Text = "" Then
                    DenNo_Clear()
                Else
                    ' Search conditions are reset first, then both ends of the range are set to
                    ' the typed number, which gives an exact-match search.
                    With m_clsKyk.m_Joken
                        .Initialize()
                        .KykNo_Fr = txtKykNo.Text
                        .KykNo_To = txtKykNo.Text

                        '契約伝票の検索順
                        .OrderBy = "H.DEN_YMD DESC, H.DATA_NO DESC"
                    End With

                    '   複 ･･･ 15 → データーが0件の時は、このエラーコードを返します。

                    nRtnCode = m_clsKyk.GetDenpyoLst(RtnDataStr, fn_str, True)
                    ' 0 means at least one header row came back. 15 clears the header without a
                    ' message. Any other code clears the header and shows the fn_str message
                    ' filled in by GetDenpyoLst.
                    If nRtnCode = 0 Then
                        ' With one match, row 0 is used. With several, ShowSansyoForDenNo is given
                        ' the list and nSelIdx; row 0 is the newest under the sort order set
                        ' above.
                        Dim nSelIdx As Integer = 0
                        If RtnDataStr.Count > 1 Then
                            'ここでヘッダー情報の参照画面を表示する
                            ShowSansyoForDenNo(RtnDataStr, nSelIdx)

                        End If
                        With RtnDataStr(nSelIdx)
                            ' Replaces the typed text with the stored contract number and copies
                            ' the header fields. The Modified flags are then reset so that the
                            ' loaded values do not enable the update button.
                            txtKykNo.Text = .KYK_NO             '契約№ + 枝番
                            txtMitNo.Text = .MIT_NO             '見積№

                            txtMitNo.Modified = False

                            ' A line number of 0 means no estimate line is linked, so the label is
                            ' shown blank instead of "0".
                            If .MIT_LINE_NO = 0 Then
                                lblMitLineNo.Text = ""
                            Else
                                lblMitLineNo.Text = CStr(.MIT_LINE_NO)
                            End If

                            txtTokskCd.Text = .TOKSK_CD         '得意先コード
                            txtTokskCd.Modified = False

                            txtTokskNm1.Text = .TOKSK_NM1       '得意先名１
                            txtTokskNm1.Modified = False

                            txtTokskNm2.Text = .TOKSK_NM2       '得意先名２
                            txtTokskNm2.Modified = False

                            lblSeqskCd.Text = .SEQSK_CD         '請求先コード

                            SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)     '消費税処理区分（ComboBox）

                            ' Only TeikiUri selects the scheduled-sales option; any other flag
                            ' value, including unexpected ones, shows the MaeSeiq option.
                            Select Case .KYK_URI_TYPE_FL      '契約売上区分フラグ
                                Case FKDef.genmKykUriTypeFl.TeikiUri : radKykUriType_TeikiUri.Checked = True
                                Case Else : radKykUriType_MaeSeiq.Checked = True
                            End Select
                        End With

                        ' m_Target keeps the loaded contract's key and source values (data number,
                        ' tax flag, memo, sales type and estimate link) for the later steps that
                        ' use them.
                        With m_Target                                       '取込内容の保持
                            .DATA_NO = RtnDataStr(nSelIdx).DATA_NO          '伝票№
                            .TAX_PROC_FL = RtnDataStr(nSelIdx).TAX_PROC_FL  '消費税処理区分（DBの値0,1を保持）
                            .MEMO = RtnDataStr(nSelIdx).MEMO                '参照元メモ

                            .KYK_URI_TYPE_FL = RtnDataStr(nSelIdx).KYK_URI_TYPE_FL      '契約売上区分フラグ
                            .MDATA_NO = RtnDataStr(nSelIdx).MDATA_NO                    '見積伝票№
                            .MMEI_SEQ = RtnDataStr(nSelIdx).MMEI_SEQ                    '見積伝票明細SeqNo
                        End With

                    ElseIf nRtnCode = 15 Then
                        DenNo_Clear()
                    Else
                        DenNo_Clear()
                        MessageBox.Show(fn_str, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    End If
                End If

            ' In Add modes the number is only trimmed; no search is made.
            Case Else
                With txtKykNo
                    .Text = .Text.Trim
                End With

        End Select

        ' Reached on every path except the early exit, so the same text does not trigger another
        ' search when focus next leaves.
        txtKykNo.Modified = False

    End Sub

    ''' <summary>
    ''' Opens the contract search dialog and returns its result code, where 0 means a record was
    ''' chosen. On success it loads the first returned record into the fields and m_Target.
    ''' </summary>
    Private Function SansyoSet_ByDenNo() As Integer   '参照
        Dim RtnDatas As New List(Of ContractSearch.ContractRecord)
        Dim nRtn As Integer = -255

        ' All three initial search conditions are passed as OutOfUse. The -255 start value is
        ' always overwritten by this call.
        nRtn = ContractSearch.ShowSansyo(Me, RtnDatas, ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.OutOfUse, ContractSearch.genmFK03KykInitialCond_KykSumi.OutOfUse, ContractSearch.genmFK03KykInitialCond_LogData.OutOfUse)

        SansyoSet_ByDenNo = nRtn

        ' Brings this form back to the front after the dialog closes.
        FK01.FK01_FncToTopGamen(Me.Handle, "")

        If nRtn = 0 Then
            ' Only the first returned record, RtnDatas(0), is used. Modified is reset so that
            ' leaving the field does not search again.
            txtKykNo.Text = RtnDatas(0).KYK_NO
            txtKykNo.Modified = False

            ' In Add_2 only the contract number is taken; the rest of the header and m_Target are
            ' left as they are.
            If m_Mode <> MyMode.Add_2 Then
                With RtnDatas(0)
                    txtMitNo.Text = .MIT_NO
                    txtMitNo.Modified = False

                    If .MIT_LINE_NO = 0 Then
                        lblMitLineNo.Text = ""
                    Else
                        lblMitLineNo.Text = CStr(.MIT_LINE_NO)
                    End If

                    txtTokskCd.Text = .TOKSK_CD         '得意先コード
                    txtTokskCd.Modified = False

                    txtTokskNm1.Text = .TOKSK_NM1       '得意先名１
                    txtTokskNm1.Modified = False

                    txtTokskNm2.Text = .TOKSK_NM2       '得意先名２
                    txtTokskNm2.Modified = False

                    lblSeqskCd.Text = .SEQSK_CD         '請求先コード

                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)     '消費税処理区分（ComboBox）

                    Select Case .KYK_URI_TYPE_FL      '契約売上区分フラグ
                        Case FKDef.genmKykUriTypeFl.TeikiUri : radKykUriType_TeikiUri.Checked = True
                        Case Else : radKykUriType_MaeSeiq.Checked = True
                    End Select
                End With

                With m_Target                                           '取込内容の保持
                    .DATA_NO = RtnDatas(0).DATA_NO                  '伝票№
                    .TAX_PROC_FL = RtnDatas(0).TAX_PROC_FL          '消費税処理区分（DBの値0,1を保持）
                    .MEMO = RtnDatas(0).MEMO                        '参照元メモ

                    .KYK_URI_TYPE_FL = RtnDatas(0).KYK_URI_TYPE_FL  '契約売上区分フラグ
                    .MDATA_NO = RtnDatas(0).MDATA_NO                '見積伝票№
                    .MMEI_SEQ = RtnDatas(0).MMEI_SEQ                '見積伝票明細SeqNo
                End With
            End If
            ' m_bAutoDenpyoBox records whether the last lookup from this field returned a record:
            ' True after success, False after a cancel or failure.
            m_bAutoDenpyoBox = True
        Else
            m_bAutoDenpyoBox = False
        End If

    End Function

    ''' <summary>
    ''' Empties the contract number and every header field that a contract load fills. The tax combo
    ''' goes back to DenSoto, and m_Target is reinitialized, so no key from a previous contract
    ''' survives.
    ''' </summary>
    Private Sub DenNo_Clear()

        ' txtKykNo.Modified is not reset here. When called from txtDenNo_Validating, the reset at
        ' the end of that method covers it.
        txtKykNo.Text = ""

        txtMitNo.Text = ""                      '見積№
        txtMitNo.Modified = False

        lblMitLineNo.Text = ""                      '見積行№

        txtTokskCd.Text = ""                    '得意先コード
        txtTokskCd.Modified = False

        txtTokskNm1.Text = ""                   '得意先名１
        txtTokskNm1.Modified = False

        txtTokskNm2.Text = ""
        txtTokskNm2.Modified = False

        lblSeqskCd.Text = ""                    '請求先コード
        '消費税処理区分
        Call SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.DenSoto)
        m_Target.Initialize()
    End Sub

#End Region

#Region "見積№操作"
    '***********************************************************************************
    '処理概要　：　見積№のKeyDownイベント関数
    '戻り値　　：　なし
    '***********************************************************************************
    Private Sub txtMitNo_KeyDown(sender As Object, e As System.Windows.Forms.KeyEventArgs) Handles txtMitNo.KeyDown

        ' F4 and Space open the estimate-line dialog. Enter validates the number in Add_1 and then
        ' chooses where focus goes.
        Dim RtnCode As Integer
        Dim MieMeiDatas As New FK03MitMei2.gtypFK03MitMei2

        Select Case e.KeyCode
            Case Keys.Space, Keys.F4
                If txtMitNo.ReadOnly = True Then Exit Sub

                'F4ダイアログを表示
                e.Handled = True
                ' With a blank field the dialog opens with an empty filter and False. Otherwise
                ' the trimmed number is passed together with True.
                If txtMitNo.Text.Trim = "" Then
                    RtnCode = FK03MitMei2.ShowSansyo(Me, MieMeiDatas, "", False)
                Else
                    RtnCode = FK03MitMei2.ShowSansyo(Me, MieMeiDatas, txtMitNo.Text.Trim, True)
                End If

                FK01.FK01_FncToTopGamen(Me.Handle, "")

                '取込実行
                If RtnCode = 0 Then
                    ' On success the estimate line is copied into the header. Focus then jumps
                    ' straight to whichever sales-type option is checked, skipping the fields in
                    ' between.
                    HdInput_On_MitNo_Input(MieMeiDatas)

                    If radKykUriType_TeikiUri.Checked Then
                        radKykUriType_TeikiUri.Focus()      '定期売上にフォーカスセット
                    Else
                        radKykUriType_MaeSeiq.Focus()       '前請求にフォーカスセット
                    End If
                End If

            Case Keys.Enter
                '新規モードの時、伝票№入力欄でENTER押下時に検索かけて該当が１件だけの場合はそのデータを設定する
                If m_Mode = MyMode.Add_1 Then txtMitNo_Validating(sender, Nothing)

                ' A remaining number sends focus to the checked sales-type option. A blank number
                ' falls through to normal Enter movement.
                If txtMitNo.Text.Trim <> "" Then
                    If radKykUriType_TeikiUri.Checked Then
                        radKykUriType_TeikiUri.Focus()      '定期売上にフォーカスセット
                    Else
                        radKykUriType_MaeSeiq.Focus()       '前請求にフォーカスセット
                    End If
                Else

                    ' If the key was already marked handled, no further focus move is made.
                    If e.Handled Then Exit Sub

                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, System.Windows.Forms.Control), _
                                            Not e.Shift, CType(sender, System.Windows.Forms.Control).TabStop, True)
                End If
        End Select

    End Sub

    ''' <summary>
    ''' In Add_1 any change of the estimate number cuts the link to the previously chosen estimate
    ''' line: the line label and m_Target's MDATA_NO and MMEI_SEQ are cleared. This also fires when
    ''' code sets the text, so callers must set the text before the line data. The customer code is
    ''' locked while a number is present and unlocked when the number is blank.
    ''' </summary>
    Private Sub txtMitNo_TextChanged(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtMitNo.TextChanged

        If m_Mode = MyMode.Add_1 Then
            lblMitLineNo.Text = ""                      '見積行№

            '取込内容の保持
            m_Target.MDATA_NO = 0                                               '見積伝票№
            m_Target.MMEI_SEQ = 0                                               '見積伝票明細SeqNo

            If Trim(txtMitNo.Text) = "" Then
                txtTokskCd.ReadOnly = False

            Else
                txtTokskCd.ReadOnly = True

            End If
        End If

    End Sub

    '***********************************************************************************
    '処理概要　：　見積№のValidatingイベント関数
    '戻り値　　：　なし
    '***********************************************************************************
    Private Sub txtMitNo_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtMitNo.Validating

        ' A user edit is handled in the first block, which in Add_1 resolves the number to an
        ' estimate line. With no edit, the link is refreshed from the current number and line
        ' label.
        Dim nRtnCode As Integer
        Dim MieMeiDatas As New FK03MitMei2.gtypFK03MitMei2

        If txtMitNo.Modified = True Then
            If m_Mode = MyMode.Add_1 Then

                ' A number with a blank line label means no line has been chosen yet, so the
                ' dialog is shown to pick one.
                If txtMitNo.Text <> "" AndAlso lblMitLineNo.Text = "" Then
                    'どの明細行の指定もない場合（伝票№のみ入力されたままEnterやタブキーにより抜けた場合）
                    'F4ダイアログを表示
                    If txtMitNo.Text.Trim = "" Then
                        nRtnCode = FK03MitMei2.ShowSansyo(Me, MieMeiDatas, "", False)
                    Else
                        nRtnCode = FK03MitMei2.ShowSansyo(Me, MieMeiDatas, txtMitNo.Text.Trim, True)
                    End If

                    FK01.FK01_FncToTopGamen(Me.Handle, "")

                    ' 100 is the no-match result: the number and line label are cleared. 0 means a
                    ' line was chosen and it is imported. Any other code leaves the fields
                    ' unchanged.
                    If nRtnCode = 100 Then      '「対象なし」エラーの場合
                        txtMitNo.Text = ""
                        lblMitLineNo.Text = ""
                    ElseIf nRtnCode = 0 Then      '「取込実行」エラーの場合
                        HdInput_On_MitNo_Input(MieMeiDatas)
                    End If
                ElseIf txtMitNo.Text <> "" AndAlso lblMitLineNo.Text <> "" Then
                    ' With both the number and the line label present, that single line is read
                    ' again. Results 0 and 15 both lead to an import; any other code leaves the
                    ' header unchanged.
                    nRtnCode = FK03MitMei2.GetOneLine(txtMitNo.Text, lblMitLineNo.Text, MieMeiDatas)
                    If nRtnCode = 0 Or nRtnCode = 15 Then
                        HdInput_On_MitNo_Input(MieMeiDatas)
                    End If
                Else
                    ' A blank number removes the estimate link and unlocks the customer code.
                    HdInput_On_MitNo_Clear()
                End If
            End If

            ' Reset so the same edit is not resolved again when focus next leaves.
            txtMitNo.Modified = False

            Exit Sub
        End If

        '編集不具合対応 2012/03/01 ここから 
        If txtMitNo.Text <> "" AndAlso lblMitLineNo.Text <> "" Then

            ' Without a user edit, runs in every mode. If both the number and the line label are
            ' present, the line is re-read and imported again.
            nRtnCode = FK03MitMei2.GetOneLine(txtMitNo.Text, lblMitLineNo.Text, MieMeiDatas)
            If nRtnCode = 0 Or nRtnCode = 15 Then
                HdInput_On_MitNo_Input(MieMeiDatas)
            End If

        Else
            ' Otherwise the link is cleared. m_Target's estimate keys become 0 and txtTokskCd is
            ' made editable, even when the field was never touched.
            HdInput_On_MitNo_Clear()
        End If
        '編集不具合対応 2012/03/01 ここまで

    End Sub

    '見積情報の取込
    Private Sub HdInput_On_MitNo_Input(ByVal PI_MieMei As FK03MitMei2.gtypFK03MitMei2)

        Dim fn_str As String = ""

        Try

            '***********************************
            'ヘッダー画面/項目
            '***********************************
            txtMitNo.Text = PI_MieMei.MIT_NO                                '見積№

            ' txtMitNo.Text is set first, because in Add_1 the TextChanged handler clears the line
            ' label and the estimate keys on every text change. Everything below rewrites them
            ' afterwards.
            txtMitNo.Modified = False

            ' The line number is shown even when it is 0. The contract loaders, by contrast, blank
            ' it for 0.
            lblMitLineNo.Text = CStr(PI_MieMei.LINE_NO)                     '見積行№

            txtTokskCd.Text = PI_MieMei.TOKSK_CD                            '得意先コード
            ' Only the customer code's Modified flag is reset here. The two customer name fields
            ' are set without a reset.
            txtTokskCd.Modified = False

            txtTokskNm1.Text = PI_MieMei.TOKSK_NM1                          '得意先名１
            txtTokskNm2.Text = PI_MieMei.TOKSK_NM2                          '得意先名２

            '   見積にある請求先コードを優先
            lblSeqskCd.Text = PI_MieMei.SEQSK_CD                            '請求先コード

            '消費税処理区分
            SetSelectedIndex_CboTaxProcFl(PI_MieMei.TAX_PROC_FL)     '消費税処理区分（ComboBox）


            '取込内容の保持

            m_Target.MDATA_NO = PI_MieMei.MDATA_NO                          '見積伝票№
            ' The estimate keys and tax flag are stored in m_Target only after the number text has
            ' been set, since TextChanged in Add_1 zeroes MDATA_NO and MMEI_SEQ. Setting them
            ' earlier would lose them.
            m_Target.MMEI_SEQ = PI_MieMei.MMEI_SEQ                          '見積伝票明細SeqNo
            m_Target.TAX_PROC_FL = PI_MieMei.TAX_PROC_FL                    '消費税処理区分（DBの値0,1を保持）

            '   得意先コードは入力制限とする
            txtTokskCd.ReadOnly = True

        Catch ex As Exception
            ' Builds the same error text as the other handlers, naming this method and its class
            ' under the exception message.
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            fn_str = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            ' The message is shown only if an exception was caught.
            If fn_str <> "" Then MessageBox.Show(fn_str, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub

    '見積情報のクリア
    Private Sub HdInput_On_MitNo_Clear()

        ' Removes the estimate link in every mode and unlocks the customer code. It sets
        ' explicitly what TextChanged would reset only in Add_1.
        Dim fn_str As String = ""

        Try

            '***********************************
            'ヘッダー画面/項目
            '***********************************

            txtMitNo.Text = ""                      '見積№
            ' Modified is reset so that emptying the number here does not count as a user edit at
            ' the next validation.
            txtMitNo.Modified = False

            lblMitLineNo.Text = ""                  '見積行№

            '取込内容の保持
            m_Target.MDATA_NO = 0                   '見積伝票№
            ' 0 in both keys means no estimate line is linked.
            m_Target.MMEI_SEQ = 0                   '見積伝票明細SeqNo

            '   得意先コードの入力制限を解除
            txtTokskCd.ReadOnly = False

        Catch ex As Exception
            Dim st As System.Diagnostics.StackTrace = New System.Diagnostics.StackTrace()
            Dim sf As System.Diagnostics.StackFrame = st.GetFrame(0)
            ' Same error-text construction as the other handlers, naming this clear routine.
            fn_str = ex.Message() + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            ' Reports only a caught exception; an empty fn_str shows nothing.
            If fn_str <> "" Then MessageBox.Show(fn_str, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

    End Sub
#End Region

#Region "得意先操作"
    ''' <summary>
    ''' Double-clicking a filled customer code opens the customer registration program for that
    ''' code.
    ''' </summary>
    Private Sub txtTokskCd_DoubleClick(sender As Object, e As EventArgs) Handles txtTokskCd.DoubleClick
        ' Does nothing when the customer code is blank, so the master program always receives a
        ' code.
        If txtTokskCd.Text.Trim <> "" Then
            ' Only opens it when FK01_Kengen_CanUse allows the permission level held in
            ' m_nKyokaKbn_TokMst.
            If FK01.FK01_Kengen_CanUse(m_nKyokaKbn_TokMst) = True Then
                ' The program is started without waiting, so this form stays usable while it runs.
                ' The trimmed customer code is passed as its argument.
                KickMstExe_NoWait("得意先登録", C_TOKMST_PGID, C_TOKMST_EXENAME, txtTokskCd.Text.Trim)
            End If
        End If
    End Sub
#End Region

End Class
End Namespace
