' Handles the header inputs of a single-line entry screen: customer, billing type, item, billing
' period, amounts, tax, contract and slip dates, and staff. Code lookups run through the FK02
' search routines, and the selected record is copied into the screen's text boxes. Each Validating
' handler acts only when the editor's Modified flag is set and clears the flag afterwards, so a
' lookup or recalculation runs once per edit. Amount fields read quantity, price and month count
' and recalculate with AutoCalc_Hd_Kin before HdInput_On_Kin runs. The shared state is m_Toksk,
' m_Tanto and m_Target, which later calculations and searches read.
Imports GrapeCity.Win.Editors

Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "【得意先コード】"
    '******************************************************************************
    '''	<summary>得意先コード_KeyDownイベント</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">		KeyEventArgs</param>
    ''' <remarks>
    ''' Keysデータを使用し F3、F4、Spaceが押下された時、
    ''' 検索画面を表示する。
    ''' </remarks>
    '''******************************************************************************
    Private Sub txtTokskCd_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtTokskCd.KeyDown

        ' The code is captured before any key is handled and then given to the search screen as
        ' its starting point (gusrFK02_TokskCdTop), even if later steps change or clear the box.
        Dim wTokskCd_Bef As String = txtTokskCd.Text  '得意先コードBEFORE

        ' Keys not listed here are left unhandled, so they reach the editor as normal.
        Select Case e.KeyCode
            ' F3：得意先マスタへ遷移
            Case Keys.F3
                ' 権限なしの場合、処理抜け
                If txtTokskCd.Text.Trim = "" OrElse FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_TokMst) = False Then Exit Sub

                ' The F3 check exits before this line when the code is blank or the user lacks
                ' master permission, so in those cases the key stays unhandled.
                e.Handled = True

                'マスタ画面呼出し(デフォルト検索）
                Call KickMstExe_NoWait("得意先登録", _
                                     C_TOKMST_PGID, _
                                     C_TOKMST_EXENAME, _
                                     txtTokskCd.Text.Trim)

                ' F4,SPACE：検索画面表示
            Case Keys.F4, Keys.Space
                ' ReadOnlyの場合、処理抜け
                If DirectCast(txtTokskCd, EditBase).ReadOnly Then Exit Sub

                ' The key is marked handled before the search opens, so a Space press never types
                ' a blank into the code.
                e.Handled = True

                ' The value assigned here is the pre-keypress code from the top of the handler,
                ' not whatever the search leaves behind.
                FK02.gusrFK02_TokskCdTop = wTokskCd_Bef

                '検索画面を呼出し
                If FK02.FK02_Search_Toksk(txtTokskCd.Text, True, FK02.FK02Siyokbn.SiyoOn, _
                                m_sKnskInitJigyouCd, 1, 3) _
                           = 0 Then

                    '表示部入力制御：得意先コード_入力時イベントをコールする
                    Call HdInput_On_TokskCd_Input(FK02.gusrFK02_Toksk.TOKSK_CD)

                    '表示部入力制御：得意先コード_入力時イベント後、
                    '得意先がクリアされていれば処理抜け
                    If txtTokskCd.Text = "" Then
                        ' HdInput_On_TokskCd_Input clears the box when the selected code cannot be
                        ' loaded, so focus stays here instead of moving on with an empty customer.
                        Exit Sub
                    End If

                    ' With Shift held, Not e.Shift makes focus move backwards.
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                End If

            ' Return in add mode first runs the normal lookup. If that leaves the box empty, for
            ' example after a blank or unknown code, the search screen opens as a fallback. Focus
            ' moves only once a customer is filled in.
            Case Keys.Return

                ' Outside add mode, or when the box is read-only, this block is skipped, Handled
                ' stays False, and the block at the end only moves focus.
                If m_Mode = MyMode.Add_1 AndAlso Not DirectCast(txtTokskCd, EditBase).ReadOnly Then

                    e.Handled = True

                    ' Validating is called directly to run the lookup on Enter without waiting for
                    ' focus to leave. The CancelEventArgs is passed as Nothing, which is possible
                    ' because that handler never reads it.
                    txtTokskCd_Validating(sender, Nothing)

                    '得意先がクリアされていれば検索画面を表示
                    If Trim(txtTokskCd.Text) = "" Then

                        ' The search screen is seeded with the code typed before this key press,
                        ' not the cleared box.
                        gusrFK02_TokskCdTop = wTokskCd_Bef

                        '検索画面を呼出し
                        If FK02_Search_Toksk(txtTokskCd.Text, True, FK02Siyokbn.SiyoOn, _
                                        m_sKnskInitJigyouCd, 1, 3) _
                                   = 0 Then

                            '表示部入力制御：得意先コード_入力時イベントをコールする
                            Call HdInput_On_TokskCd_Input(FK02.gusrFK02_Toksk.TOKSK_CD)
                        End If
                    End If

                    ' Handled is already True here, so returning leaves focus on the empty
                    ' customer box.
                    If Trim(txtTokskCd.Text) = "" Then Exit Sub

                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

                End If

                ' This runs only on paths that did not set Handled, i.e. not in add mode or when
                ' the box is read-only. In those cases Enter just moves focus.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub
    ''' <summary>
    ''' [ 表示部入力制御 ] 得意先_Validating
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks>
    ''' 表示部入力制御：得意先コード_入力時処理を行う</remarks>
    Private Sub txtTokskCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtTokskCd.Validating

        ' The message stays empty unless an exception is caught, so the Finally block shows at
        ' most one dialog. The catch builds it from frame 0 of a new StackTrace, which is this
        ' method itself, so the dialog names this handler, not the method that threw.
        Dim wMsg As String = ""
        Try

            ' Gating on Modified means moving focus through the box without editing it triggers no
            ' lookup and does not overwrite loaded names.
            If DirectCast(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = True Then

                ' A non-empty code is looked up. An emptied box clears the customer fields.
                If txtTokskCd.Text <> "" Then
                    '表示部入力制御：得意先コード_入力時取得処理　押下時
                    Call HdInput_On_TokskCd_Input(txtTokskCd.Text)
                Else
                    '表示部入力制御：得意先コード_クリア時処理　押下時
                    Call HdInput_On_TokskCd_Clear()
                End If

                ' Resetting the flag makes a second Validating, such as the direct call from the
                ' Return key, skip the lookup.
                DirectCast(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = False

            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' [ 表示部入力制御 ] 得意先コード_入力時処理
    ''' </summary>
    ''' <param name="PI_TokskCd">検索結果（得意先コード）</param>
    ''' <remarks>
    ''' ロジック<para>
    ''' ・検索結果　→　明細表示エリアへコピー</para>
    ''' </remarks>
    Private Sub HdInput_On_TokskCd_Input(ByVal PI_TokskCd As String)

        ' Failures are reported by the same catch-and-dialog pattern as the Validating handler.
        Dim wMsg As String = ""
        Try

            '得意先情報の取得（得意先コード、選択項目、使用項目）
            If GetTokskStruct(PI_TokskCd, "", MstDef.defFindSiyoKbn.SiyoOn) = 0 Then

                ' GetTokskStruct returned 0 and is read here as having loaded the record into
                ' m_Toksk. Later amount and closing-date calculations read KNG_HSU_FL and
                ' SIME_TYPE from it.
                With m_Toksk

                    ' 得意先
                    txtTokskCd.Text = .CD.Trim
                    ' The code was just written from the record, so the flag is cleared to stop
                    ' the next Validating from loading the same customer again.
                    DirectCast(txtTokskCd, GrapeCity.Win.Editors.EditBase).Modified = False
                    txtTokskNm1.Text = .NM1.Trim
                    txtTokskNm2.Text = .NM2.Trim
                    ' The customer's SEQSK_CD is shown as read-only text alongside the names.
                    lblSeqskCd.Text = .SEQSK_CD.Trim

                    '課税区分
                    SetSelectedIndex_CboTaxProcFl(.TAX_PROC_FL)

                    ' The loaded customer's tax flag is also stored directly in m_Target, the
                    ' record the screen builds, next to the combo selection above.
                    m_Target.TAX_PROC_FL = m_Toksk.TAX_PROC_FL

                End With
            Else
                ' A non-zero lookup result takes the same path as an emptied box, so an unknown
                ' code clears the customer section, including the code just typed.
                Call HdInput_On_TokskCd_Clear()
            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf & stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name
        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' [ 表示部入力制御 ] 得意先コード_クリア時処理
    ''' </summary>
    ''' <remarks>
    ''' ロジック<para>
    ''' ・得意先マスタ明細クリア</para>
    ''' </remarks>
    Private Sub HdInput_On_TokskCd_Clear()

        ' Failures are reported with the same frame-0 message pattern used elsewhere in this
        ' class.
        Dim wMsg As String = ""

        Try

            '＜得意先＞

            '得意先コード／名称／内税区分
            txtTokskCd.Text = ""
            ' m_Toksk is not reset here, so values read from it later, such as the rounding flag
            ' used for amounts, still come from the last customer loaded.
            txtTokskNm1.Text = ""
            txtTokskNm2.Text = ""
            ' Clears the SEQSK_CD label shown next to the names.
            lblSeqskCd.Text = ""
            ' With no customer, the tax combo returns to DenSoto as its default.
            SetSelectedIndex_CboTaxProcFl(FKDef.genmTaxProcFl.DenSoto)

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region

 
#Region "【契約料：前請／定期請】"
    ''' <summary>
    ''' [ 表示部入力制御 ] 契約料：売上　前請／定期請_KeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radKykAdd_TeikiUri_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles radKykUriType_TeikiUri.KeyDown, radKykUriType_MaeSeiq.KeyDown

        ' Only Return is handled. Arrow keys keep their usual behaviour of moving between the two
        ' radio buttons.
        Select Case e.KeyCode

            ' In add mode, Enter on the billing type moves straight into adding the detail line
            ' through SubModeAdd_2. In other modes it only moves focus.
            Case Keys.Return
                If m_Mode = MyMode.Add_1 Then
                    ' Setting Handled keeps the Enter key from being processed again by the
                    ' control after the mode change.
                    e.Handled = True '複数データを扱わないため、直接２ページ目で明細追加

                    '表示部制御：明細追加初期状態処理
                    Call SubModeAdd_2()
                Else
                    ' Outside add mode, Enter works like Tab.
                    e.Handled = True

                    '次の項目へフォーカス移動
                    Call SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If

        End Select

    End Sub

    ''' <summary>
    ''' [ 表示部入力制御 ] 契約料：売上　前請／定期請_CheckChanged
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub radKykAdd_TeikiUri_CheckedChanged(sender As Object, e As EventArgs) _
        Handles radKykUriType_TeikiUri.CheckedChanged, radKykUriType_MaeSeiq.CheckedChanged

        ' This runs for both buttons, both when one is checked and when the other is unchecked.
        ' Because it always reads the current state of the TeikiUri button, the flag ends up
        ' correct whichever event fires last.
        Select Case True

            '「定期請」
            Case radKykUriType_TeikiUri.Checked
                ' Stored directly in m_Target, so the billing type needs no separate validation
                ' step.
                m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.TeikiUri

                '「前請」
            Case Else
                ' Any state other than TeikiUri checked, including neither button checked, is
                ' stored as MaeSieq.
                m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq

        End Select

    End Sub
#End Region

#Region "【品名コード】"
    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ] 品名コード_DoubleClickイベント</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">		EventArgs</param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtHinCd_DoubleClick(sender As Object, e As EventArgs) Handles txtHinCd.DoubleClick

        ' 権限なしの場合、処理抜け
        If txtHinCd.Text.Trim = "" OrElse FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_HinMst) = False Then Exit Sub

        'マスタ画面呼出し(デフォルト検索）
        Call KickMstExe_NoWait("商品登録", _
                             C_HINMST_PGID, _
                             C_HINMST_EXENAME, _
                             txtHinCd.Text.Trim)

    End Sub

    '******************************************************************************
    '''	<summary> [ 表示部入力制御 ] 品名コード_KeyDownイベント</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">		KeyEventArgs</param>
    '''	<remarks>
    ''' Keysデータを使用し Spaceが押下された時、
    ''' 検索画面を表示する。
    ''' </remarks>
    '''******************************************************************************
    Private Sub txtHinCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtHinCd.KeyDown

        ' Captured before any key is handled, but the item search here does not receive it.
        Dim wHinCd_Bef As String = txtHinCd.Text  '品名コードBEFORE
        ' Holds the search limits for the item search. It is filled only in the branches that open
        ' the search.
        Dim wJoken As New typHinKnskInitJoken

        ' Keys not listed are left unhandled and reach the editor as normal.
        Select Case e.KeyCode

            ' F3：品名マスタへ遷移
            Case Keys.F3
                ' 権限なしの場合、処理抜け
                If txtHinCd.Text.Trim = "" OrElse FK01.FK01_Kengen_CanUse(Me.m_nKyokaKbn_HinMst) = False Then Exit Sub

                ' The permission check above exits first, so F3 with a blank code or no permission
                ' is left unhandled.
                e.Handled = True

                'マスタ画面呼出し(デフォルト検索）
                Call KickMstExe_NoWait("商品登録", _
                                     C_HINMST_PGID, _
                                     C_HINMST_EXENAME, _
                                     txtHinCd.Text.Trim)

                ' F4,SPACE：検索画面表示
            Case Keys.F4, Keys.Space

                ' ReadOnlyの場合、処理抜け
                If DirectCast(txtHinCd, EditBase).ReadOnly Then Exit Sub

                ' Marked handled before searching, so Space never reaches the text box.
                e.Handled = True

                ' The search is limited by the logged-in staff's office code (m_Tanto.JIGYOU_CD)
                ' and the customer code now on screen. Changing staff through txtTanCd therefore
                ' changes which office this search uses.
                wJoken.Initialize(m_Tanto.JIGYOU_CD, txtTokskCd.Text)

                'KEY項目チェック
                If FK02.FK02_Search_Hin(txtHinCd.Text, True, FK02.FK02Siyokbn.SiyoOn, _
                                        wJoken.TokskCd, "", _
                                        wJoken.JigyouCd, 0, 0, 0, "", wJoken.SyokeihiCheckOn, wJoken.SyokeihiLockOn) _
                         = 0 Then

                    '表示部入力制御：品名コード_入力時イベントをコールする
                    Call HdInput_On_HinCd_Input(FK02.gusrFK02_Hin)

                    ' The item was chosen from the search, so the flag is cleared to keep
                    ' txtHinCd_Validating from looking it up a second time.
                    DirectCast(txtHinCd, GrapeCity.Win.Editors.EditBase).Modified = False

                End If

            ' In add mode, Enter runs the lookup first and opens the search only if the box ends
            ' up empty. Because Handled is already True afterwards, the block below does not move
            ' focus on this path.
            Case Keys.Return
                ' This block is skipped outside add mode or when the box is read-only, and the
                ' block at the end then moves focus.
                If m_Mode = MyMode.Add_1 AndAlso Not DirectCast(txtHinCd, EditBase).ReadOnly Then

                    e.Handled = True

                    ' Called directly with a Nothing CancelEventArgs; the handler never reads its
                    ' arguments.
                    txtHinCd_Validating(sender, Nothing)

                    ' 品名がクリアされていれば検索画面を表示
                    If Trim(txtHinCd.Text) = "" Then
                        ' Same customer and office limits as the F4/Space branch.
                        wJoken.Initialize(m_Tanto.JIGYOU_CD, txtTokskCd.Text)
                        If FK02.FK02_Search_Hin(txtHinCd.Text, True, FK02.FK02Siyokbn.SiyoOn, _
                                                wJoken.TokskCd, "", _
                                                wJoken.JigyouCd, 0, 0, 0, "", wJoken.SyokeihiCheckOn, wJoken.SyokeihiLockOn) _
                           = 0 Then

                            '表示部入力制御：品名コード_入力時イベントをコールする
                            Call HdInput_On_HinCd_Input(FK02.gusrFK02_Hin)

                            ' Cleared for the same reason as after the F4/Space search.
                            DirectCast(txtHinCd, GrapeCity.Win.Editors.EditBase).Modified = False

                        End If
                    End If

                End If

                ' Reached with Handled still False only outside add mode or when the box is
                ' read-only, where Enter just moves focus.
                If e.Handled = False Then
                    e.Handled = True
                    SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                End If
        End Select

    End Sub

    '******************************************************************************
    '''	<summary>入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    ''' <param name="e"></param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtHinCd_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtHinCd.Validating
        ' 変更ありの場合
        If DirectCast(txtHinCd, EditBase).Modified Then
            ' A non-empty code is looked up. An emptied box clears the item fields.
            If txtHinCd.Text <> "" Then
                ' Add mode searches only items flagged in use (SiyoOn). Other modes search with
                ' SiyoAll, so a saved line can still show an item that is no longer flagged in
                ' use.
                If Me.m_Mode = MyMode.Add_1 Then
                    ' Both searches pass True/False as False, unlike the key handlers, and send no
                    ' customer or office limits. The result code is not checked here;
                    ' FK02.gusrFK02_Hin is passed to the input routine as the search left it.
                    FK02_Search_Hin(txtHinCd.Text, False, FK02Siyokbn.SiyoOn, "", "", "", 0, 0, 0, "", 0, 0)
                Else
                    FK02_Search_Hin(txtHinCd.Text, False, FK02Siyokbn.SiyoAll, "", "", "", 0, 0, 0, "", 0, 0)
                End If
                'コード入力時処理
                Call HdInput_On_HinCd_Input(FK02.gusrFK02_Hin)

            Else
                HdInput_On_HinCd_Clear()
            End If
            ' cboKazei's flag is cleared as well, so its own Validating handler will not call
            ' HdInput_On_Kin again for this item entry.
            DirectCast(cboKazei, EditBase).Modified = False
            DirectCast(txtHinCd, EditBase).Modified = False
        End If
    End Sub


#End Region


#Region "【期限】期間年月"
    ''' <summary>
    ''' One handler serves both ends of the period, so editing either month recalculates the month
    ''' count (txtKaisu) and, when it can, the amounts.
    ''' </summary>
    Private Sub txtKikanYmFrom_ValueChanged(sender As Object, e As EventArgs) _
               Handles txtKikanYmFrom.ValueChanged, txtKikanYmTo.ValueChanged
        ' Although named intKin and intGenKin, these hold Decimal amounts returned from
        ' AutoCalc_Hd_Kin.
        Dim wTukisu As Integer, intKin As Decimal, intGenKin As Decimal

        If txtKikanYmFrom.Value.HasValue = True Then
            If txtKikanYmTo.Value.HasValue = True Then
                wTukisu = CalcTukisu(txtKikanYmFrom.Text, txtKikanYmTo.Text)
                ' The count is written to txtKaisu first, because both amount calculations below
                ' read txtKaisu.Value.
                txtKaisu.Value = wTukisu

                ' Quantity, unit price and month count are read with .Value.Value, so each amount
                ' is recalculated only when its fields hold a value.
                If txtSur.Value.HasValue AndAlso txtTanka.Value.HasValue Then
                    ' The sales amount is rounded with the loaded customer's rounding flag
                    ' (m_Toksk.KNG_HSU_FL).
                    AutoCalc_Hd_Kin(txtSur.Value.Value, txtTanka.Value.Value, txtKaisu.Value.Value, m_Toksk.KNG_HSU_FL, intKin)
                    txtKin.Value = intKin

                    ' The cost amount needs a cost unit price as well. It always uses the fixed
                    ' UpDown rounding, not the customer's flag.
                    If txtGentanka.Value.HasValue Then
                        AutoCalc_Hd_Kin(txtSur.Value.Value, txtGentanka.Value.Value, txtKaisu.Value.Value, FKDef.genmKngHsuFl.UpDown, intGenKin)
                        txtGenZeioff.Value = intGenKin
                    End If

                    ' Runs only after both amounts are written, so the follow-up calculation sees
                    ' the new values.
                    Call HdInput_On_Kin()
                End If

            Else
                ' An incomplete period sets the count to 0 and leaves the existing amounts
                ' unchanged.
                txtKaisu.Value = 0
            End If
        Else
            txtKaisu.Value = 0
        End If
    End Sub
    ''' <summary>
    ''' Returns the number of months from PI_FromYM to PI_ToYM, counting both end months. Slashes
    ''' are removed from the year-month text. "01" is added to the start, and "99" is added to the
    ''' end and passed through Com06_99toDD before both are parsed.
    ''' </summary>
    Public Function CalcTukisu(ByVal PI_FromYM As String, ByVal PI_ToYM As String) As Integer
        Dim wRet As Integer = 0
        Dim wMsg As String = ""
        Try

            ' Only Year and Month of the parsed dates are used below, so the day added does not
            ' affect the count.
            Dim wFromDate = Com06_StrToDate(PI_FromYM.Replace("/", "") + "01")
            Dim wToDate = Com06_StrToDate(Com06_99toDD(PI_ToYM.Replace("/", "") + "99"))

            ' Month difference is (to month + 12 × year difference) − from month. Example: from
            ' month 11 of year Y to month 2 of year Y+1 gives 2 + 12 − 11 = 3.
            wRet = ((((wToDate.Month) + ((wToDate.Year) - (wFromDate.Year)) * 12)) - wFromDate.Month)
            ' Adding 1 counts both ends: the example gives 4, and the same month gives 1. A start
            ' after the end gives a negative difference, which becomes 0.
            If wRet < 0 Then wRet = 0 Else wRet = wRet + 1

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

        ' If anything in the Try block throws, wRet has not been assigned yet, so the result is 0
        ' after the dialog.
        Return wRet
    End Function
#End Region

#Region "【計上日】計上日"
    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ] 計上日_入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">	    CancelEventArgs</param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtKeijoDD_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles txtKeijoDD.Validating

        ' Uses the same catch-and-dialog pattern as the other handlers.
        Dim wMsg As String = ""
        Try

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "【数量】数量、単価、金額、消費税、源泉"
    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ] 数量_入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">	    CancelEventArgs</param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtSur_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
            Handles txtSur.Validating

        ' Failures are shown through the same frame-0 dialog pattern.
        Dim wMsg As String = ""
        Try

            ' The quantity recalculation is done entirely in HdInput_On_Sur. The flag is reset
            ' afterwards so an unchanged field is not recalculated again.
            If DirectCast(txtSur, GrapeCity.Win.Editors.EditBase).Modified = True Then
                Call HdInput_On_Sur()
                DirectCast(txtSur, GrapeCity.Win.Editors.EditBase).Modified = False
            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ] 単価_入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">	    CancelEventArgs</param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtTanka_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtTanka.Validating

        Dim wMsg As String = ""
        Try

            If DirectCast(txtTanka, GrapeCity.Win.Editors.EditBase).Modified = True Then

                ' Filled by AutoCalc_Hd_Kin through its last argument, then copied into txtKin.
                Dim wKin As Decimal

                ' Quantity, unit price and month count are read with .Value.Value and no HasValue
                ' check. If any of them is empty, the nullable read throws
                ' InvalidOperationException, which the catch below shows as a dialog, and txtKin
                ' is left unchanged.
                AutoCalc_Hd_Kin(txtSur.Value.Value, txtTanka.Value.Value, txtKaisu.Value.Value, _
                                m_Toksk.KNG_HSU_FL, wKin)

                ' The amount is written before HdInput_On_Kin, so that routine works from the
                ' recalculated amount.
                txtKin.Value = wKin

                Call HdInput_On_Kin()

                ' Reset only after success. If an exception occurs, the flag stays set and the
                ' next Validating tries again.
                DirectCast(txtTanka, GrapeCity.Win.Editors.EditBase).Modified = False

            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ] 金額_入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">	    CancelEventArgs</param>
    '''	<remarks></remarks>
    '''******************************************************************************
    Private Sub txtKin_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
        Handles txtKin.Validating

        Dim wMsg As String = ""
        Try

            ' An amount typed by hand is kept as entered. Only the values that depend on it are
            ' refreshed by HdInput_On_Kin.
            If DirectCast(txtKin, GrapeCity.Win.Editors.EditBase).Modified = True Then

                Call HdInput_On_Kin()

                DirectCast(txtKin, GrapeCity.Win.Editors.EditBase).Modified = False

            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Recalculates the cost amount (txtGenZeioff) from quantity, cost unit price and month count,
    ''' always with UpDown rounding, then refreshes the dependent values. Like the unit-price
    ''' handler, it reads the nullable values without a HasValue check, so an empty field ends in
    ''' the error dialog.
    ''' </summary>
    Private Sub txtGentanka_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
                       Handles txtGentanka.Validating
        Dim wMsg As String = ""
        Try
            If DirectCast(txtGentanka, GrapeCity.Win.Editors.EditBase).Modified = True Then

                Dim wGenKin As Decimal

                AutoCalc_Hd_Kin(txtSur.Value.Value, txtGentanka.Value.Value, txtKaisu.Value.Value,
                                FKDef.genmKngHsuFl.UpDown, wGenKin)

                ' Written before HdInput_On_Kin so the refresh uses the new cost amount.
                txtGenZeioff.Value = wGenKin

                Call HdInput_On_Kin()

                ' Reset only on success, so a failed calculation is tried again on the next
                ' Validating.
                DirectCast(txtGentanka, GrapeCity.Win.Editors.EditBase).Modified = False

            End If
        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' An edited cost amount is kept as typed. Only the values that depend on it are refreshed.
    ''' </summary>
    Private Sub txtGenZeioff_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
                        Handles txtGenZeioff.Validating
        Dim wMsg As String = ""
        Try
            If DirectCast(txtGenZeioff, GrapeCity.Win.Editors.EditBase).Modified = True Then

                Call HdInput_On_Kin()

                DirectCast(txtGenZeioff, GrapeCity.Win.Editors.EditBase).Modified = False

            End If
        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
    ''' <summary>
    ''' A changed tax selection refreshes the amounts. txtHinCd_Validating clears this combo's
    ''' Modified flag after loading an item, so a tax change that comes with an item does not
    ''' trigger this handler.
    ''' </summary>
    Private Sub cboKazei_Validating(sender As Object, e As System.ComponentModel.CancelEventArgs) _
                        Handles cboKazei.Validating
        Dim wMsg As String = ""
        Try
            If DirectCast(cboKazei, GrapeCity.Win.Editors.EditBase).Modified = True Then

                Call HdInput_On_Kin()

                DirectCast(cboKazei, GrapeCity.Win.Editors.EditBase).Modified = False

            End If
        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub
#End Region


#Region "【課税区分】課税区分"
    ''' <summary>
    ''' [ 表示部入力制御 ] 課税区分_KeyDownイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboTaxProcFl_KeyDown(sender As Object, e As KeyEventArgs) Handles cboTaxProcFl.KeyDown, cboKazei.KeyDown, cboTaniNm.KeyDown

        ' Failures are shown through the same frame-0 dialog pattern.
        Dim wMsg As String = ""
        Try

            ' ドロップダウン表示中は処理を行わない
            If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

            Select Case e.KeyCode

                ' Enter / 次の項目へフォーカス移動
                Case Keys.Return
                    ' As with the billing-type radio buttons, Enter in add mode goes straight to
                    ' adding the detail line.
                    If m_Mode = MyMode.Add_1 Then
                        e.Handled = True '複数データを扱わないため、直接２ページ目で明細追加

                        '表示部制御：明細追加初期状態処理
                        Call SubModeAdd_2()
                    Else
                        e.Handled = True

                        '次の項目へフォーカス移動
                        Call SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)
                    End If

            End Select

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    ''' <summary>
    ''' [ 表示部入力制御 ] 課税区分_SelectedIndexChangedイベント
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub cboTaxProcFl_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboTaxProcFl.SelectedIndexChanged

        ' Every item's Tag is expected to hold a genmTaxProcFl value, which is cast and stored in
        ' m_Target. This handler has no exception handling of its own, so an item without a
        ' suitable Tag, or a change that leaves no item selected, raises an exception here.
        m_Target.TAX_PROC_FL = CType(cboTaxProcFl.SelectedItem.Tag, FKDef.genmTaxProcFl)

    End Sub

#End Region

#Region "契約開始日"
    '******************************************************************************
    '''	<summary>[ 表示部入力制御 ]契約日_入力チェック処理(ﾌｫｰｶｽ移動時)</summary>
    '''	<param name="sender">	sender</param>
    '''	<param name="e">		EventArgs</param>
    ''' <remarks></remarks>
    '''******************************************************************************
    Private Sub txtKykYmd_Validated(sender As Object, e As EventArgs) Handles txtKykYmd.Validated

        ' Failures are shown through the same frame-0 dialog pattern.
        Dim wMsg As String = ""
        ' Filled by FK01_CalcSimeYmd through its last argument.
        Dim wSimeYmd As String = ""

        Try

            ' Uses Validated, so this runs after focus has left and the contract date has been
            ' accepted. The Modified flag still stops repeat work on an unchanged date.
            If CType(txtKykYmd, EditBase).Modified = True Then

                If Trim(txtKykYmd.Text) <> "" Then

                    ' The closing date is worked out from the contract date, the loaded customer's
                    ' SIME_TYPE and the values in m_SimeYmdChkArgs. txtSimeYmd changes only when
                    ' the routine returns 0, so a failed calculation leaves the previous closing
                    ' date shown.
                    If FK01_CalcSimeYmd(txtKykYmd.Text, m_Toksk.SIME_TYPE, m_SimeYmdChkArgs.SIME_YMD, m_SimeYmdChkArgs.KET_MD, wSimeYmd) = 0 Then

                        txtSimeYmd.Text = wSimeYmd

                    End If

                End If

                ' Runs even when the contract date was cleared, passing the slip date and contract
                ' date in the same order as txtDenYmd_Validated.
                ResetKjnDate(txtDenYmd.Text, txtKykYmd.Text)
                CType(txtKykYmd, EditBase).Modified = False
            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
    ''' <summary>
    ''' Recalculates with ResetKjnDate whenever the slip date has been edited, using the same
    ''' arguments as the contract-date handler so either edit gives a consistent result.
    ''' </summary>
    Private Sub txtDenYmd_Validated(sender As Object, e As EventArgs) Handles txtDenYmd.Validated

        Dim wMsg As String = ""

        Try

            If CType(txtDenYmd, EditBase).Modified = True Then

                ResetKjnDate(txtDenYmd.Text, txtKykYmd.Text)
                ' Reset after the recalculation so leaving an unchanged slip date does nothing.
                CType(txtDenYmd, EditBase).Modified = False

            End If

        Catch ex As Exception
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

#Region "担当者"
    ''' <summary>
    ''' Handles key input on the staff code. F4/Space open the staff search, and the selected staff
    ''' replaces m_Tanto. Enter moves focus.
    ''' </summary>
    Private Sub txtTanCd_KeyDown(sender As Object, e As KeyEventArgs) _
        Handles txtTanCd.KeyDown

        ' Failures are shown through the same frame-0 dialog pattern.
        Dim wMsg As String = ""
        Try

            Select Case e.KeyCode

                Case Keys.Space, Keys.F4 'SPACE、F4：検索画面遷移(ReadOnlyでない場合)

                    ' Exit Try skips to Finally with an empty message, so a read-only box leaves
                    ' the key unhandled and shows no dialog.
                    If DirectCast(txtTanCd, EditBase).ReadOnly = True Then Exit Try

                    e.Handled = True

                    '検索画面を呼出し
                    If FK02_Search_Tanto(txtTanCd.Text, True, FK02Siyokbn.SiyoOn,
                        "", m_sKnskInitJigyouCd) = 0 Then

                        ' The comparison runs before the text box is overwritten, so the update
                        ' button is enabled only when a different staff member was chosen.
                        If txtTanCd.Text <> gusrFK02_Tanto.TAN_CD Then
                            Call ChangeKosinBtnStateToCanUse()
                        End If

                        '表示部入力制御：担当者コード_入力時イベントをコールする
                        m_Tanto = gusrFK02_Tanto

                        ' The search result replaces the whole m_Tanto record. Its JIGYOU_CD then
                        ' limits the item search in txtHinCd_KeyDown.
                        With m_Tanto

                            txtTanCd.Text = .TAN_CD
                            ' Cleared because the code came from the search rather than from
                            ' typing.
                            DirectCast(txtTanCd, EditBase).Modified = False

                            '担当者略称を表示
                            lblTanRm.Text = .TAN_RM

                            '事業所略称を表示
                            lblJigyouRm.Text = .JIGYOU_RM

                            ' The staff Validating handler is called directly with a Nothing
                            ' CancelEventArgs, right after the Modified flag was cleared.
                            txtTanCd_Validating(txtTanCd, Nothing)

                        End With

                    End If

                ' Enter always moves focus here, whatever the mode or read-only state.
                Case Keys.Return
                    e.Handled = True

                    '次の項目にフォーカスを移動する
                    Call SetFocusToNextControl(Me, CType(sender, Control), Not e.Shift, CType(sender, Control).TabStop, True)

            End Select

        Catch ex As Exception
            ' The message names this handler, because frame 0 of a new StackTrace is the current
            ' method.
            Dim stk As StackFrame
            stk = New StackTrace().GetFrame(0)
            wMsg = ex.Message & vbCrLf & vbCrLf &
                    stk.GetMethod.ReflectedType.ToString & vbCrLf & stk.GetMethod.Name

        Finally
            If wMsg <> "" Then
                MessageBox.Show(wMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub
#End Region
   
End Class
End Namespace
