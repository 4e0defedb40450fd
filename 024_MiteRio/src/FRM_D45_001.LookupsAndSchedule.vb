' Drives the header inputs, memo and sales-schedule generation of this entry form. The staff,
' delivery, department and description code boxes each pair a Validating handler with a KeyDown
' handler. Validating looks the typed code up through an FK02 search with its third argument
' False. Space or F4 runs the same search with True, and the result is read back from FK02's
' shared gusrFK02_* records. Only the KeyDown paths and the memo and schedule buttons call
' ChangeKosinBtnStateToCanUse. btnMakeUriYotei rebuilds m_KykNew.Bd, which feeds the grid, and the
' grid editors route their drop-down and key events into this form's F4 and list-key handlers.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports GrapeCity.Win.Editors
Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001

#Region "入力制御"
    ''' <summary>
    ''' Runs only when Modified is set, so leaving the box without editing keeps the current staff.
    ''' A zero return from FK02_Search_Tanto is treated as a match. Any other return, or an empty
    ''' box, resets m_Tanto and blanks the code and both labels.
    ''' </summary>
    Private Sub txtTanCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTanCd.Validating
        Dim strMsg As String = ""    'メッセージ
        Try
            '担当者マスタ検索
            If txtTanCd.Modified Then
                If txtTanCd.Text <> "" Then
                    If FK02.FK02_Search_Tanto(txtTanCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "", "") = 0 Then
                        ' m_Tanto keeps the matched staff after FK02's shared record is reused by
                        ' later searches; txtNounyuCd_KeyDown reads its JIGYOU_CD.
                        m_Tanto = gusrFK02_Tanto
                        With m_Tanto
                            ' The box is rewritten with the code from the search result, so it
                            ' shows the stored form of the code rather than what was typed.
                            txtTanCd.Text = .TAN_CD
                            lblTanRm.Text = .TAN_RM
                            lblJigyouRm.Text = .JIGYOU_RM
                        End With
                    Else
                        m_Tanto.Initialize()
                        txtTanCd.Text = ""
                        lblTanRm.Text = ""
                        lblJigyouRm.Text = ""
                    End If
                Else
                    m_Tanto.Initialize()
                    txtTanCd.Text = ""
                    lblTanRm.Text = ""
                    lblJigyouRm.Text = ""
                End If
                ' Clearing Modified makes the next Validating skip the lookup until the user types
                ' again.
                txtTanCd.Modified = False
            End If
        Catch ex As Exception
            ' GetFrame(0) is this handler itself, so the message reads: exception text, a blank
            ' line, the declaring class, then the method name. It is only stored here and shown by
            ' Finally.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf _
            + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Enter moves focus, backwards with Shift because Not e.Shift is passed as the direction.
    ''' Space or F4 searches unless the box is read-only. Every other key exits untouched and
    ''' reaches the text box normally.
    ''' </summary>
    Private Sub txtNounyuCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtNounyuCd.KeyDown
        Dim p As typNounyuKnskInitJoken
        p = New typNounyuKnskInitJoken
        Dim Strvalue As String = txtNounyuCd.Text
        Dim strMsg As String = ""

        Try
            'キー押下判定　エンターorスペースorF4　検索実行
            Select Case e.KeyCode
                Case Keys.Enter
                    ' Marking the key handled keeps the text box from also acting on Enter.
                    e.Handled = True
                    Call SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    ' Exit Try jumps to Finally; strMsg is still empty there, so no message
                    ' appears.
                    Exit Try
                Case Keys.Space, Keys.F4
                    If txtNounyuCd.ReadOnly = True Then Exit Try
                    e.Handled = True

                Case Else
                    Exit Try
            End Select

            ' The search filter depends on FK01.gunyKNSK_INIT_URI_NOUNYU. TanJigyou narrows by the
            ' chosen staff's JIGYOU_CD and Toksk narrows by the customer code box. Any other
            ' setting leaves both as Initialize set them.
            p.Initialize()

            If FK01.gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.TanJigyou Then
                p.JigyouCd = m_Tanto.JIGYOU_CD
            ElseIf FK01.gunyKNSK_INIT_URI_NOUNYU = FKDef.genmKnskInitUriNounyu.Toksk Then
                p.TokskCd = txtTokskCd.Text
            End If
            ' The typed text is handed to the FK02 module through this shared field before the
            ' search call.
            FK02.gusrFK02_NounyuCdTop = Strvalue

            If FK02.FK02_Search_Nounyusaki(p.TokskCd, txtNounyuCd.Text, True, FK02.FK02Siyokbn.SiyoOn, p.JigyouCd) = 0 Then
                ' The comparison runs before the box is overwritten, so the update button is
                ' enabled only when a different code is picked. Picking the code already shown
                ' changes nothing.
                If txtNounyuCd.Text <> FK02.gusrFK02_Nounyu.NOUNYU_CD Then ChangeKosinBtnStateToCanUse()

                With FK02.gusrFK02_Nounyu
                    ' Modified is cleared right after the assignment so the Validating that
                    ' follows does not look the code up a second time.
                    txtNounyuCd.Text = .NOUNYU_CD : txtNounyuCd.Modified = False
                    txtNounyuNm1.Text = .NOUNYU_NM1
                    txtNounyuNm2.Text = .NOUNYU_NM2
                    txtPostNo.Text = .POST_NO
                    txtAdr1.Text = .ADR1
                    txtAdr2.Text = .ADR2
                    txtTelNo.Text = .TELNO
                    txtFaxNo.Text = .FAXNO

                End With
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Unlike the Space/F4 search, this lookup passes empty customer and business-unit filters, so
    ''' the code alone decides the match. A failed lookup blanks the code and every address field.
    ''' These paths never enable the update button.
    ''' </summary>
    Private Sub txtNounyuCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtNounyuCd.Validating
        Dim strMsg As String = ""    'メッセージ
        Try
            '納品先マスタ検索
            If txtNounyuCd.Modified Then
                If txtNounyuCd.Text <> "" Then
                    If FK02.FK02_Search_Nounyusaki("", txtNounyuCd.Text, False, FK02.FK02Siyokbn.SiyoOn, "") = 0 Then
                        With FK02.gusrFK02_Nounyu
                            txtNounyuCd.Text = .NOUNYU_CD
                            txtNounyuNm1.Text = .NOUNYU_NM1
                            txtNounyuNm2.Text = .NOUNYU_NM2
                            txtPostNo.Text = .POST_NO
                            txtAdr1.Text = .ADR1
                            txtAdr2.Text = .ADR2
                            txtTelNo.Text = .TELNO
                            txtFaxNo.Text = .FAXNO
                        End With
                    Else
                        txtNounyuCd.Text = ""
                        txtNounyuNm1.Text = ""
                        txtNounyuNm2.Text = ""
                        txtPostNo.Text = ""
                        txtAdr1.Text = ""
                        txtAdr2.Text = ""
                        txtTelNo.Text = ""
                        txtFaxNo.Text = ""
                    End If
                Else
                    ' Emptying the code asks before clearing the rest. Answering No leaves the
                    ' names and address in place beside an empty code.
                    If MessageBox.Show("コード以外の納入先情報も表示クリアしますか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) = Windows.Forms.DialogResult.Yes Then
                        txtNounyuNm1.Text = ""
                        txtNounyuNm2.Text = ""
                        txtPostNo.Text = ""
                        txtAdr1.Text = ""
                        txtAdr2.Text = ""
                        txtTelNo.Text = ""
                        txtFaxNo.Text = ""
                    End If
                End If
                txtNounyuCd.Modified = False
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same key rules as the delivery box, but FK02_Search_Busyo takes no extra filter.
    ''' </summary>
    Private Sub txtBusyoCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtBusyoCd.KeyDown
        Dim strMsg As String = ""

        Try
            'キー押下判定　エンターorスペースorF4　検索実行
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Call SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    Exit Try
                Case Keys.Space, Keys.F4
                    If txtBusyoCd.ReadOnly = True Then Exit Try
                    e.Handled = True

                Case Else
                    Exit Try
            End Select

            If FK02.FK02_Search_Busyo(txtBusyoCd.Text, True) = 0 Then
                ' The update button is enabled only when the chosen department code differs from
                ' the text already in the box.
                If txtBusyoCd.Text <> FK02.gusrFK02_Busyo.BNR_CD Then ChangeKosinBtnStateToCanUse()
                With FK02.gusrFK02_Busyo
                    txtBusyoCd.Text = .BNR_CD : txtBusyoCd.Modified = False
                    txtBusyoNm.Text = .BNR_NM
                End With
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' An empty code clears nothing here, and txtBusyoNm keeps its old text. Only a failed lookup
    ''' blanks both the code and the name.
    ''' </summary>
    Private Sub txtBusyoCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtBusyoCd.Validating
        Dim strMsg As String = ""    'メッセージ
        Try
            '部署マスタ検索
            If txtBusyoCd.Modified Then
                If txtBusyoCd.Text <> "" Then
                    If FK02.FK02_Search_Busyo(txtBusyoCd.Text, False) = 0 Then
                        With FK02.gusrFK02_Busyo
                            txtBusyoCd.Text = .BNR_CD
                            txtBusyoNm.Text = .BNR_NM
                        End With
                    Else
                        txtBusyoCd.Text = ""
                        txtBusyoNm.Text = ""
                    End If
                End If
                txtBusyoCd.Modified = False
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Uses the same Enter, Space/F4 and read-only rules as the other code boxes; the matched
    ''' record is read from gusrFK02_Tekiyou.
    ''' </summary>
    Private Sub txtTekiCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtTekiCd.KeyDown
        Dim strMsg As String = ""

        Try
            'キー押下判定　エンターorスペースorF4　検索実行
            Select Case e.KeyCode
                Case Keys.Enter
                    e.Handled = True
                    Call SetFocusToNextControl(Me, sender, Not e.Shift, CType(sender, Control).TabStop, True)
                    Exit Try
                Case Keys.Space, Keys.F4
                    If txtTekiCd.ReadOnly = True Then Exit Try
                    e.Handled = True

                Case Else
                    Exit Try
            End Select

            If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, True) = 0 Then
                ' The update button is enabled only when the picked description code differs from
                ' the current text.
                If txtTekiCd.Text <> FK02.gusrFK02_Tekiyou.TEKI_CD Then ChangeKosinBtnStateToCanUse()
                With FK02.gusrFK02_Tekiyou
                    txtTekiCd.Text = .TEKI_CD : txtTekiCd.Modified = False
                    txtTekiNm1.Text = .TEKI_NM1
                    txtTekiNm2.Text = .TEKI_NM2
                End With
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' As with the department box, an empty code leaves both name boxes unchanged, and a failed
    ''' lookup clears all three.
    ''' </summary>
    Private Sub txtTekiCd_Validating(ByVal sender As Object, ByVal e As System.ComponentModel.CancelEventArgs) Handles txtTekiCd.Validating
        Dim strMsg As String = ""    'メッセージ
        Try
            '摘要マスタ検索
            If txtTekiCd.Modified Then
                If txtTekiCd.Text <> "" Then
                    If FK02.FK02_Search_Tekiyou(txtTekiCd.Text, False) = 0 Then
                        With FK02.gusrFK02_Tekiyou
                            txtTekiCd.Text = .TEKI_CD
                            txtTekiNm1.Text = .TEKI_NM1
                            txtTekiNm2.Text = .TEKI_NM2
                        End With
                    Else
                        txtTekiCd.Text = ""
                        txtTekiNm1.Text = ""
                        txtTekiNm2.Text = ""
                    End If
                End If
                txtTekiCd.Modified = False
            End If
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' The memo reaches FRM_D45_002 and comes back through MDL_Main.g_sMemo. Nothing changes unless
    ''' the dialog returns OK with a different text.
    ''' </summary>
    Private Sub btnMemo_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnMemo.Click
        Dim strMsg As String = ""
        Dim frm As FRM_D45_002 = Nothing
        Try
            ' g_sMemo is loaded before the dialog is created and compared against m_Target.MEMO
            ' after it closes.
            MDL_Main.g_sMemo = m_Target.MEMO
            frm = New FRM_D45_002
            frm.ShowDialog(Me)
            If frm.DialogResult = Windows.Forms.DialogResult.OK Then
                If MDL_Main.g_sMemo <> m_Target.MEMO Then
                    m_Target.MEMO = MDL_Main.g_sMemo
                    ' The button label and colour follow whether the trimmed memo is empty, so a
                    ' memo of only spaces counts as none.
                    If m_Target.MEMO.Trim = "" Then
                        Me.btnMemo.Text = "メモ 無"
                        Me.btnMemo.BackColor = CtlDef.btnColorMemoOff
                    Else
                        btnMemo.Text = "メモ 有"
                        btnMemo.BackColor = CtlDef.btnColorMemoOn
                    End If

                    ' Each CR and each LF becomes its own space, so a CRLF line break shows as two
                    ' spaces in the one-line label.
                    lblMemo.Text = m_Target.MEMO.Trim.Replace(vbCr, " ").Replace(vbLf, " ")
                    ChangeKosinBtnStateToCanUse()
                End If
            End If
            ' Disposing and clearing frm here means the Finally cleanup only acts when an
            ' exception skipped this point.
            frm.Dispose()
            frm = Nothing
            SetFocusToNextControl(Me, Me.btnMemo, True, True, True)
        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            Dim sMsg As String = ex.Message + vbCrLf + vbCrLf _
            + frame.GetMethod().ReflectedType.ToString + vbCrLf + frame.GetMethod().Name
            strMsg = sMsg
        Finally
            ' Dispose errors are swallowed so they cannot replace the message collected in strMsg.
            If frm Is Nothing = False Then
                Try
                    frm.Dispose()
                    frm = Nothing
                Catch ex As Exception
                End Try
            End If
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' Checks the product, the month count and the posting day, then asks before overwriting
    ''' existing rows. After that it rebuilds every schedule row and loads the grid. There is no
    ''' Catch, so Finally re-enables the form and sets focus even when an exception passes through.
    ''' </summary>
    Private Sub btnMakeUriYotei_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnMakeUriYotei.Click
        Dim strMsg As String = ""    'メッセージ
        Dim SetFoc As Control = Nothing

        Try
            If txtHinCd.Text = "" Then
                MessageBox.Show("商品を指定してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                SetFoc = txtHinCd : Exit Try
            End If

            ' A zero count with an empty From month sends focus to From; otherwise it goes to To.
            ' A missing posting day sends focus to the day box.
            If txtKaisu.Value <= 0 OrElse txtKeijoDD.Text.Trim = "" Then
                MessageBox.Show("期間と計上日を入力してください。" & _
                                "入力済みの場合は期間の指定が正しいか確認してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                If txtKaisu.Value <= 0 Then
                    If txtKikanYmFrom.Text.Trim = "" Then
                        SetFoc = txtKikanYmFrom
                    Else
                        SetFoc = txtKikanYmTo
                    End If
                Else
                    SetFoc = txtKeijoDD
                End If
                Exit Try
            End If
            '32:99計上対応
            If (CInt(txtKeijoDD.Text) < 1 OrElse 27 < CInt(txtKeijoDD.Text)) AndAlso CInt(txtKeijoDD.Text) <> 99 Then
                MessageBox.Show("計上日には 1～27 または 99 を指定してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                SetFoc = txtKeijoDD : Exit Try
            End If

            If m_KykNew.Bd.Count > 0 Then
                ' Declining leaves the existing rows untouched and returns focus to the product
                ' box.
                If MessageBox.Show("既に売上予定行が作成されています。" & _
                                   "続行すると売上予定が全て再設定されますがよろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> Windows.Forms.DialogResult.Yes Then
                    SetFoc = txtHinCd : Exit Try
                End If
            End If

            ' The form stays disabled while rows are rebuilt; Finally always turns it back on.
            Me.Enabled = False
            HideEditor(False)

            ' Existing rows are discarded, so the loop replaces the whole schedule.
            m_KykNew.Bd.Clear()

            ' The _wk values stay fixed as the dividend for each share, while sngRemGaku and
            ' sngRemGenkin_ZeiOff count down what is left for the last row.
            Dim sngRemGaku_wk As Decimal = txtKin.Value
            Dim sngRemGaku As Decimal = sngRemGaku_wk
            Dim sngRemGenkin_ZeiOff_wk As Decimal = txtGenZeioff.Value
            Dim sngRemGenkin_ZeiOff As Decimal = sngRemGenkin_ZeiOff_wk
            Dim clsKykBd As CLS_D45_Kyk.gtypKykBd

            Dim intKaisu As Integer = txtKaisu.Value
            Dim strYMD As String
            ' One row is built per month, and LINE_NO runs from 1 to txtKaisu.
            For intIdx As Integer = 1 To intKaisu
                clsKykBd = New CLS_D45_Kyk.gtypKykBd
                clsKykBd.Initialize()
                clsKykBd.LINE_NO = intIdx
                clsKykBd.MDATA_NO = m_Target.MDATA_NO
                ' PadLeft(9) right-aligns the estimate number in nine characters with leading
                ' spaces.
                clsKykBd.MIT_NO = txtMitNo.Text.Trim.PadLeft(9)
                clsKykBd.MMEI_SEQ = m_Target.MMEI_SEQ
                ' Row intIdx falls intIdx-1 months after the From month, formatted yyyyMM with
                ' invariant culture. The day is appended as two digits, so 5 becomes "05" and 99
                ' stays "99". The result then passes through Com06_99toDD.
                strYMD = CDate(txtKikanYmFrom.Value).AddMonths(intIdx - 1).ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & CInt(txtKeijoDD.Text).ToString("0#")
                clsKykBd.URI_YMD = Com06.Com06_99toDD(strYMD)
                clsKykBd.YOTEI_SUR = txtSur.Value
                ' TeikiUri prices each row per unit: quantity times unit price, rounded by
                ' AutoCalc_Kin using the customer's KNG_HSU_FL, with the product's warehouse.
                ' Every other type splits txtKin and txtGenZeioff evenly over the months.
                Select Case m_Target.KYK_URI_TYPE_FL
                    Case FKDef.genmKykUriTypeFl.TeikiUri          '売上ｾｯﾄ自動
                        clsKykBd.YOTEI_TANKA = txtTanka.Value
                        Call AutoCalc_Kin(txtSur.Value, clsKykBd.YOTEI_TANKA, m_Toksk.KNG_HSU_FL, clsKykBd.YOTEI_KIN)
                        clsKykBd.YOTEI_GENTANKA = txtGentanka.Value
                        Call AutoCalc_Kin(txtSur.Value, clsKykBd.YOTEI_GENTANKA, m_Toksk.KNG_HSU_FL, clsKykBd.YOTEI_GEN_ZEIOFF)
                        clsKykBd.SOUKO_CD = m_Hin.SOUKO_CD
                        clsKykBd.SOUKO_RM = m_Hin.M50_SOUKO_RM
                    Case Else       'デポ常員「仮」
                        If intIdx <> intKaisu Then  '最終行以外
                            ' Non-final rows get the total divided by the count, rounded to zero
                            ' decimals. If 1000 over 3 rounds to 333, rows 1 and 2 get 333 each
                            ' and the last row gets 1000 - 666 = 334.
                            clsKykBd.YOTEI_KIN = Com07.COM07_RoundDecimal(sngRemGaku_wk / intKaisu, 0, Com07.Com07_RoundKbn.UpDown, False)
                            clsKykBd.YOTEI_GEN_ZEIOFF = Com07.COM07_RoundDecimal(sngRemGenkin_ZeiOff_wk / intKaisu, 0, Com07.Com07_RoundKbn.UpDown, False)
                            sngRemGaku -= clsKykBd.YOTEI_KIN
                            sngRemGenkin_ZeiOff -= clsKykBd.YOTEI_GEN_ZEIOFF
                        Else
                            ' The last row takes the remainder, so row amounts always add up
                            ' exactly to txtKin and txtGenZeioff whatever the rounding did.
                            clsKykBd.YOTEI_KIN = sngRemGaku
                            clsKykBd.YOTEI_GEN_ZEIOFF = sngRemGenkin_ZeiOff
                        End If

                        ' In this branch each row's unit price equals its amount, and no warehouse
                        ' is set.
                        clsKykBd.YOTEI_TANKA = clsKykBd.YOTEI_KIN
                        clsKykBd.YOTEI_GENTANKA = clsKykBd.YOTEI_GEN_ZEIOFF
                        clsKykBd.SOUKO_CD = ""
                        clsKykBd.SOUKO_RM = ""
                End Select
                clsKykBd.BIKOU = ""
                clsKykBd.STOP_FL = 0

                m_KykNew.Bd.Add(clsKykBd)
            Next

            ' A non-zero return stops before totals, grid focus and the update button; whatever is
            ' in strMsg is shown by Finally.
            If SetSpdFromList(m_KykNew.Bd, strMsg) <> 0 Then Exit Try

            RefreshTotal(-1)
            SetFoc = spd1

            ChangeKosinBtnStateToCanUse()
        Finally
            Me.Enabled = True
            Try
                ' Focus goes to the control picked above if it is enabled, otherwise to the next
                ' control after pnlHd. Errors while focusing are ignored.
                If SetFoc Is Nothing = False AndAlso SetFoc.Enabled = True Then
                    SetFoc.Focus()
                Else
                    SetFocusToNextControl(Me, pnlHd, True, True, True)
                End If
                SetFoc = Nothing
            Catch Ex As Exception
            End Try
            If strMsg <> "" Then
                Call MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' プルダウンのフォーカス時にプルダウンを開かずに処理
    ''' </summary>
    Private Sub txtEditor_DropDownOpen(ByVal sender As System.Object, ByVal e As GrapeCity.Win.Editors.DropDownOpeningEventArgs) Handles _
                    txtEditorStr_Cd.DropDownOpening, txtEditorNum.DropDownOpening, txtEditorStr_Nm.DropDownOpening
        ' The drop-down is cancelled and the matching KeyDown handler is called with a made-up F4
        ' key. This way, opening the list runs the same search as pressing F4.
        e.Cancel = True
        Dim newE As New System.Windows.Forms.KeyEventArgs(Keys.F4)
        Select Case CType(sender, Control).Name
            Case txtEditorStr_Cd.Name
                txtEditorStr_Cd_KeyDown(sender, newE)
            Case txtEditorStr_Nm.Name
                txtEditorStr_Nm_KeyDown(sender, newE)
            Case txtEditorNum.Name
                txtEditorNum_KeyDown(sender, newE)
        End Select
    End Sub
    ''' <summary>
    ''' フォカーサス取得時に説明をクリア
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    ''' <remarks></remarks>
    Private Sub txtEditor_GotFocus(ByVal sender As Object, ByVal e As System.EventArgs) Handles _
            txtEditorStr_Cd.GotFocus, txtEditorNum.GotFocus, txtEditorStr_Nm.GotFocus, _
            txtEditorYmd.GotFocus, cboEditor_Syukka.GotFocus, cboEditor_Denku.GotFocus, _
            cboEditor_Tani.GotFocus, cboEditor_Hinsyu.GotFocus, cboEditor_Kazei.GotFocus

        ' Passing an empty text clears the explanation for the current cell at m_curRow and
        ' m_curCol.
        Call ShowSetumei("", m_curRow, m_curCol)

        '日付の場合
        If TypeOf m_curEditor Is Ctl_GcColorDate Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    ' For a date editor holding a value, the caret selects the two characters
                    ' starting at position 4 of its text.
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub txtEditor_KeyDown(ByVal sender As System.Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles _
            cboEditor_Syukka.KeyDown, txtEditorYmd.KeyDown, cboEditor_Denku.KeyDown, _
            cboEditor_Tani.KeyDown, cboEditor_Hinsyu.KeyDown, cboEditor_Kazei.KeyDown
        ' Keys are forwarded to FncItiranKeyDown only while the control's list is closed and
        ' nothing else handled them, so keys used inside an open list stay there.
        If CtlDef.GetCustomControlIsDroppedDown(sender) = False AndAlso e.Handled = False Then Call FncItiranKeyDown(sender, e)
    End Sub

    Private Sub txtEditorStr_Cd_DoubleClick(ByVal sender As Object, ByVal e As System.EventArgs) Handles txtEditorStr_Cd.DoubleClick
        Dim intRslt As Integer = CInt(txtEditorStr_Cd.Tag)
    End Sub
#End Region

End Class
End Namespace
