''' <summary>
''' Runs the detailed-settings dialog for the delivery-note output, using m_Joken as the shared
''' condition record that the dialog loads into the controls and writes back from them. The
''' constructor fills the four printer combos from the settings file and copies m_Joken into the
''' controls through InitControl. It then collapses the first condition group. On OK, btnOk_Click
''' pads the order-number range, validates it, and copies the controls back into m_Joken through
''' SetJoken. It then saves the four printer names and calls WriteUnyo_Kyoyu before closing with
''' DialogResult.OK. Each helper returns 0 on success and -255 on failure, and puts any exception
''' text in its ByRef message, which the caller's Finally block displays.
''' </summary>
Public Class FRM_DL11_002
    ''' <summary>
    ''' Full designer height of grpJoken1, captured once in the constructor before the group is
    ''' first collapsed; DispJoken1 derives its shift distance from it.
    ''' </summary>
    Private m_Height_Joken1 As Integer
    ''' <summary>
    ''' Tracks whether grpJoken1 is expanded. It starts False, so the constructor's DispJoken1 call
    ''' collapses the group.
    ''' </summary>
    Private m_IsDispJoken1 As Boolean = False
    ''' <summary>
    ''' Four combos (indices 0 to 3), indexed in step with MDL_DL11_Main.m_iniKeyPrinterNm, so slot
    ''' ii is always read and saved under key ii.
    ''' </summary>
    Private m_cboPrinter(3) As Ctl_GcColorCombo

    Private Sub FRM_DL11_002_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' While a custom control's dropdown is open, the key is left alone so the dropdown closes
        ' without the dialog acting on Escape or F5.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) = True Then '-----#639 addStart 2020/2/21-----
            '他のコントロールのプルダウンが下りている場合はプルダウンを消すだけ消して閉じない
        ElseIf Me.Enabled = True Then
            Select Case e.KeyCode
                Case Keys.Escape
                    e.Handled = True
                    ' Escape closes through the cancel path, so nothing is written back to m_Joken
                    ' or the settings file.
                    btnCancel_Click(Nothing, Nothing)
                Case Keys.F5
                    e.Handled = True
                    ' F5 runs the same save path as the OK button.
                    btnOk_Click(Nothing, Nothing)
            End Select
        End If

    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim strMsg As String = ""
        Try
            Call FK01_WriteOpeLog("設定", "詳細設定の保存")

            ' Runs both Validated handlers first so the range check and SetJoken see the width-9
            ' padded order numbers, even if focus never left those boxes.
            txtJyuNoFr_Validated(Nothing, Nothing)
            txtJyuNoTo_Validated(Nothing, Nothing)

            ' ErrCheck shows its own message box for a bad range and leaves strMsg empty, so the
            ' Finally block shows nothing more. If ErrCheck raised an exception, strMsg holds the
            ' text and is shown there.
            If ErrCheck(strMsg) < 0 Then Exit Sub

            ' m_Joken is updated before anything is written, so the printer names and the
            ' WriteUnyo_Kyoyu call below follow the newly saved conditions.
            If SetJoken(strMsg) < 0 Then Exit Sub

            ' プリンタ名
            ' *****************************************************************************
            ' *　プリンタもレポートと同じ設定フォルダへ　その２        11/07/28 - 11/07/28
            ' ****************************************************************************
            Dim ii As Integer = 0
            Do
                ' The section name comes from this form's name with "002" replaced by "001"
                ' (FRM_DL11_002 becomes FRM_DL11_001). Printer choices therefore land in the
                ' companion form's section, the same place InitPrinter reads them from.
                Com05_IniSet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL11_Main.m_iniKeyPrinterNm(ii), m_cboPrinter(ii).SelectedItem.Text)
                ii = ii + 1
            Loop While ii <= 3

            ' Called only after m_Joken has been refreshed by SetJoken.
            Call MDL_DL11_001.WriteUnyo_Kyoyu()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()
        Catch ex As Exception
            Dim st As New StackTrace()
            ' The StackTrace is built inside the Catch, so frame 0 is this method; the message
            ' gets the class and method name appended to help locate the failure.
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim strMsg As String = ""
        Try
            ' Registers the form's shortcuts with GcShortcut1 before the controls are filled.
            Call SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' The array must be filled before InitPrinter, which reads each slot from 0 to 3.
            m_cboPrinter(0) = cboPrinter_Nouhin
            m_cboPrinter(1) = cboPrinter_NouhinHikae '---2019/04/01--- 
            m_cboPrinter(2) = cboPrinter_Seikyu '---2019/04/01--- 
            m_cboPrinter(3) = cboPrinter_3ren '---2019/04/01--- 

            ' InitControl copies m_Joken into the controls. If it fails, the rest of the setup is
            ' skipped and the Finally block reports the error.
            If InitControl(strMsg) < 0 Then Exit Sub

            If InitPrinter(strMsg) < 0 Then Exit Sub

            ' The height is read before DispJoken1 shrinks the group. Reading it afterwards would
            ' store the collapsed height of 20 and make the shift distance zero.
            m_Height_Joken1 = grpJoken1.Height
            ' m_IsDispJoken1 is False here, so this collapses grpJoken1 and moves the lower groups
            ' and Panel1 up.
            Call DispJoken1(m_IsDispJoken1)

            Me.ActiveControl = txtJyuNoFr

        Catch ex As Exception
            Dim st As New StackTrace()
            strMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Abort lets the code that opened the dialog tell that setup failed, as opposed to
                ' OK or a plain close.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If

        End Try
    End Sub
    Private Function ErrCheck(ByRef PO_ErrMsg As String) As Integer
        ' Starts at the failure value and becomes 0 only when every check passes, so both the
        ' range error and an exception return -255.
        ErrCheck = -255
        Try
            PO_ErrMsg = ""

            ' The free-text fields are trimmed in place so the user sees exactly what SetJoken
            ' will store.
            txtTokskNm.Text = Trim(txtTokskNm.Text)
            txtNonyuNm.Text = Trim(txtNonyuNm.Text)
            txtTokskTno.Text = Trim(txtTokskTno.Text)
            txtTekiyo.Text = Trim(txtTekiyo.Text)
            txtHinNm.Text = Trim(txtHinNm.Text)
            txtKenmei.Text = Trim(txtKenmei.Text)
            txtBikou.Text = Trim(txtBikou.Text)

            ' The range is checked only when both ends are filled; an open-ended range is
            ' accepted.
            If Trim(txtJyuNoFr.Text) <> "" And Trim(txtJyuNoTo.Text) <> "" Then
                ' This is a text comparison on the padded values, so numbers of different lengths
                ' order by length first. For example, "       12" sorts before "      123" because
                ' a space sorts before a digit.
                If txtJyuNoFr.Text > txtJyuNoTo.Text Then
                    Me.ActiveControl = txtJyuNoTo
                    MessageBox.Show("受注Noの範囲指定が不正です", "納品書", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                    Exit Function
                End If
            End If


            ErrCheck = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function
    'プリンタ一覧を表示
    Private Function InitPrinter(ByRef PO_ErrMsg As String) As Integer
        InitPrinter = -255
        Dim strMsg As String = ""

        Try
            Dim ii As Integer = 0
            Do

                ' Alias for the combo being filled in this pass.
                Dim m_Printer As Ctl_GcColorCombo = m_cboPrinter(ii)

                Dim strDefaultPrinter As String = ""
                Dim wrk As String = ""

                ' *****************************************************************************
                ' *　プリンタもレポートと同じ設定フォルダへ　その２        11/07/28 - 11/07/28
                ' ****************************************************************************
                If Com05_IniGet(gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), MDL_DL11_Main.m_iniKeyPrinterNm(ii), strMsg) = 0 _
                        And strMsg <> "" Then
                    strDefaultPrinter = Trim(strMsg)
                End If

                'チェンジプリンター.IniのWANを検索して 
                Dim strWanPrinter As String = ""
                Dim blnWan As Boolean = False
                ' Looks up the saved printer among the WAN entries. A non-empty result takes
                ' priority over the local default selection below.
                strWanPrinter = Com02_CheckWanPrinter(strDefaultPrinter, "", blnWan)

                'プリンタ名一覧を取得
                Dim ary() As String = FK04_GetPrinter(wrk)

                For jj As Integer = 0 To ary.Length - 1
                    ' Each printer name serves as both the display text and the value. The list is
                    ' only added to, which is why this runs once from the constructor.
                    m_Printer.AddList(ary(jj), ary(jj))
                Next

                'チェンジプリンター.Iniにエントリーあり
                If strWanPrinter <> "" Then
                    With m_Printer
                        ' Selects the WAN printer name in the combo.
                        Call FK04_GetComboSelectIndex(m_Printer, strWanPrinter, True, 0, 1)
                    End With
                Else
                    'チェンジプリンター.Iniにエントリーなし
                    With m_Printer
                        ' Selects the name held in wrk.
                        Call FK04_GetComboSelectIndex(m_Printer, wrk, True, 0, 1)

                        ' If no item matched, the first printer is chosen so the combo is never
                        ' left empty while printers exist. Saving reads SelectedItem.Text for
                        ' every combo.
                        If m_Printer.SelectedIndex = -1 And m_Printer.Items.Count > 0 Then
                            m_Printer.SelectedIndex = 0
                        End If
                    End With
                End If

                ii = ii + 1
            Loop While ii <= 3

            InitPrinter = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer
        InitControl = -255
        Try
            With m_Joken
                ' Loads each field of m_Joken into its control; SetJoken performs the reverse
                ' mapping field for field.
                txtAnnai.Text = .Annai

                Select Case .SurInjiDecZero
                    Case MDL_DL11_001.enmInjiDecimalZero.Zero
                        radSurDecInjiZero.Checked = True
                    Case MDL_DL11_001.enmInjiDecimalZero.Space
                        radSurDecInjiSpace.Checked = True
                    ' Any value other than Zero or Space selects the "none" radio, so an
                    ' unexpected stored value is saved back as Nasi.
                    Case Else
                        radSurDecInjiNasi.Checked = True
                End Select

                Select Case .TankaInjiDecZero
                    Case MDL_DL11_001.enmInjiDecimalZero.Zero
                        radTankaDecInjiZero.Checked = True
                    Case MDL_DL11_001.enmInjiDecimalZero.Space
                        radTankaDecInjiSpace.Checked = True
                    Case Else
                        radTankaDecInjiNasi.Checked = True
                End Select

                chkInjiHinCd.Checked = .InjiHinCd
                chkInjiHinNm2.Checked = .InjiHinNm2
                ' The check box caption comes from gstrKIKAKU_TITLE rather than fixed designer
                ' text.
                chkInjiHinNm2.Text = gstrKIKAKU_TITLE
                chkInjiKubunKisai.Checked = .injiKubunKisai
                chkInjiTaxInvoiceNo.Checked = .injiTaxInvoiceNo
                chkWrOn_Nouhin.Checked = .WrOn_Nouhin
                chkWrOn_NouhinHikae.Checked = .WrOn_NouhinHikae
                chkWrOn_Seikyu.Checked = .WrOn_Seikyu
                chkWrOn_3ren.Checked = .WrOn_3ren
                chkWrOn_Nouhin_Sd.Checked = .WrOn_Nouhin_Sd
                chkWrOn_NouhinHikae_Sd.Checked = .WrOn_NouhinHikae_Sd
                chkWrOn_Seikyu_Sd.Checked = .WrOn_Seikyu_Sd
                chkWrOn_3ren_Sd.Checked = .WrOn_3ren_Sd

                ' The stored order numbers go in as they are, already padded, and are re-padded
                ' when validated.
                txtJyuNoFr.Text = .JyuNoFr
                txtJyuNoTo.Text = .JyuNoTo
                txtTokskNm.Text = .TokskNm_Like
                txtNonyuCd.Text = .NounyuCd
                ' CdCheck is called right after each code text is set, the same way for delivery,
                ' department, staff, item and entry-person codes.
                txtNonyuCd.CdCheck()
                txtNonyuNm.Text = .NounyuNm_Like
                txtBukaCd.Text = .BukaCd
                txtBukaCd.CdCheck()
                txtTantoCd.Text = .TanCd
                txtTantoCd.CdCheck()
                txtTekiyo.Text = .Tekiyou_Like
                txtTokskTno.Text = .TokskTno_Like
                txtHinCd.Text = .HinCd
                txtHinCd.CdCheck()
                txtHinNm.Text = .HinNm_Like
                txtKenmei.Text = .Kenmei_Like
                txtBikou.Text = .Bikou_Like

                Select Case .Mark
                    Case MDL_DL11_001.enmMark.MarkOn
                        radMarkOn.Checked = True
                    Case MDL_DL11_001.enmMark.MarkOff
                        radoMarkOff.Checked = True
                    ' Any stored mark value other than MarkOn or MarkOff shows as "all".
                    Case Else
                        radMarkAll.Checked = True
                End Select

                txtInpman.Text = .Inpman
                txtInpman.CdCheck()

                chkPrintAtesaki.Checked = .printAtesaki
                chkPrintKin.Checked = .printKin
                chkPrintDenYmd.Checked = .printDenYmd '----#789 addStart 2020/03/12-----

                chkSortTokskCd.Checked = .SortTokskCd

                chkSokudenPreviewOn.Checked = .SokudenPreviewOn '---2019/04/22----

            End With

            ' Web-report check boxes are shown only when the web-report option is on. Their values
            ' are loaded above and saved by SetJoken either way, so hidden options keep what
            ' m_Joken held.
            If gunyWEB_REPORT_OPTION = FKDef.genmWebReportOption.Ari Then '---2019/04/01--- If文まるごと追加
                lblWebReport.Visible = True
                chkWrOn_Nouhin.Visible = True
                chkWrOn_NouhinHikae.Visible = True
                chkWrOn_Seikyu.Visible = True
                chkWrOn_3ren.Visible = True

                lblWebReport_Sd.Visible = True '---2019/04/22----
                chkWrOn_Nouhin_Sd.Visible = True '---2019/04/22----
                chkWrOn_NouhinHikae_Sd.Visible = True '---2019/04/22----
                chkWrOn_Seikyu_Sd.Visible = True '---2019/04/22----
                chkWrOn_3ren_Sd.Visible = True '---2019/04/22----
            Else
                lblWebReport.Visible = False
                chkWrOn_Nouhin.Visible = False
                chkWrOn_NouhinHikae.Visible = False
                chkWrOn_Seikyu.Visible = False
                chkWrOn_3ren.Visible = False

                lblWebReport_Sd.Visible = False '---2019/04/22----
                chkWrOn_Nouhin_Sd.Visible = False '---2019/04/22----
                chkWrOn_NouhinHikae_Sd.Visible = False '---2019/04/22----
                chkWrOn_Seikyu_Sd.Visible = False '---2019/04/22----
                chkWrOn_3ren_Sd.Visible = False '---2019/04/22----

            End If

            InitControl = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try

    End Function

    ''' <summary>
    ''' 条件項目設定（サブ関数）
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer
        SetJoken = -255
        Try
            With m_Joken
                .Annai = txtAnnai.Text.Trim

                ' Select Case True takes the first checked radio in listed order; with neither
                ' checked, the value defaults to Nasi.
                Select Case True
                    Case radSurDecInjiZero.Checked
                        .SurInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Zero  '---#528 Change---
                    Case radSurDecInjiSpace.Checked
                        .SurInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Space '---#528 Change---
                    Case Else
                        .SurInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Nasi '---#528 Change---
                End Select

                Select Case True
                    Case radTankaDecInjiZero.Checked
                        .TankaInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Zero  '---#528 Change---
                    Case radTankaDecInjiSpace.Checked
                        .TankaInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Space '---#528 Change---
                    Case Else
                        .TankaInjiDecZero = MDL_DL11_001.enmInjiDecimalZero.Nasi '---#528 Change---
                End Select

                .InjiHinCd = chkInjiHinCd.Checked
                .InjiHinNm2 = chkInjiHinNm2.Checked
                .injiKubunKisai = chkInjiKubunKisai.Checked
                .injiTaxInvoiceNo = chkInjiTaxInvoiceNo.Checked

                .WrOn_Nouhin = chkWrOn_Nouhin.Checked '---2019/04/01---
                .WrOn_NouhinHikae = chkWrOn_NouhinHikae.Checked '---2019/04/01---
                .WrOn_Seikyu = chkWrOn_Seikyu.Checked '---2019/04/01---
                .WrOn_3ren = chkWrOn_3ren.Checked '---2019/04/01---

                .WrOn_Nouhin_Sd = chkWrOn_Nouhin_Sd.Checked '---2019/04/22---
                .WrOn_NouhinHikae_Sd = chkWrOn_NouhinHikae_Sd.Checked '---2019/04/22---
                .WrOn_Seikyu_Sd = chkWrOn_Seikyu_Sd.Checked '---2019/04/22---
                .WrOn_3ren_Sd = chkWrOn_3ren_Sd.Checked '---2019/04/22---

                ' The order numbers are stored untrimmed, keeping the width-9 padding from the
                ' Validated handlers, while the other text fields are trimmed.
                .JyuNoFr = txtJyuNoFr.Text
                .JyuNoTo = txtJyuNoTo.Text
                .TokskNm_Like = txtTokskNm.Text.Trim
                .NounyuCd = txtNonyuCd.Text.Trim
                .NounyuNm_Like = txtNonyuNm.Text.Trim
                .BukaCd = txtBukaCd.Text.Trim
                .TanCd = txtTantoCd.Text.Trim
                .Tekiyou_Like = txtTekiyo.Text.Trim
                .TokskTno_Like = txtTokskTno.Text.Trim
                .HinCd = txtHinCd.Text.Trim
                .HinNm_Like = txtHinNm.Text.Trim
                .Kenmei_Like = txtKenmei.Text.Trim
                .Bikou_Like = txtBikou.Text.Trim

                ' Same first-checked rule: MarkOn, then MarkOff, otherwise All.
                Select Case True
                    Case radMarkOn.Checked
                        .Mark = MDL_DL11_001.enmMark.MarkOn
                    Case radoMarkOff.Checked
                        .Mark = MDL_DL11_001.enmMark.MarkOff
                    Case Else
                        .Mark = MDL_DL11_001.enmMark.All
                End Select

                .Inpman = txtInpman.Text.Trim

                .printAtesaki = chkPrintAtesaki.Checked
                .printKin = chkPrintKin.Checked
                .printDenYmd = chkPrintDenYmd.Checked '----#789 addStart 2020/03/12-----

                .SortTokskCd = chkSortTokskCd.Checked
                .SokudenPreviewOn = chkSokudenPreviewOn.Checked '---2019/04/22---

            End With

            SetJoken = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

    ''' <summary>
    ''' 受注Noの開始を可変フォーマット
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtJyuNoFr_Validated(sender As Object, e As EventArgs) Handles txtJyuNoFr.Validated
        With txtJyuNoFr
            .Text = Trim(.Text)
            ' Builds the format "{0, 9}", which right-aligns the text in nine characters. For
            ' example, "123" becomes six spaces followed by "123"; text of nine or more characters
            ' is unchanged.
            .Text = String.Format("{0, " & CType(9, String) & "}", .Text)
        End With

        '終了にひっぱられる
        If txtJyuNoTo.Text < txtJyuNoFr.Text Then txtJyuNoTo.Text = txtJyuNoFr.Text

    End Sub

    ''' <summary>
    ''' 受注Noの終了を可変フォーマット
    ''' </summary>
    ''' <param name="sender"></param>
    ''' <param name="e"></param>
    Private Sub txtJyuNoTo_Validated(sender As Object, e As EventArgs) Handles txtJyuNoTo.Validated
        ' Same width-9 padding as the start value, without touching the other box.
        With txtJyuNoTo
            .Text = Trim(.Text)
            .Text = String.Format("{0, " & CType(9, String) & "}", .Text)
        End With
    End Sub

    Private Sub btnKyouyu_Click(sender As Object, e As EventArgs) Handles btnKyouyu.Click
        ' Toggles from the current state. This keeps expand and collapse alternating, which
        ' DispJoken1 depends on because each call moves controls relative to where they are now.
        Call DispJoken1(Not m_IsDispJoken1)
    End Sub

    ''' <summary>
    ''' 条件　１
    ''' </summary>
    ''' <param name="PI_IsDisp"></param>
    ''' <remarks></remarks>
    Private Sub DispJoken1(ByVal PI_IsDisp As Boolean)
        ' A collapsed group is 20 high, so the form and everything below grpJoken1 move by the
        ' full height minus 20. For example, a 180-high group gives a shift of 160.
        Dim x As Integer = m_Height_Joken1 - 20

        If PI_IsDisp Then

            grpJoken1.Height = m_Height_Joken1
            btnKyouyu.Text = "非表示"
            ' The form grows by the same amount the lower groups move down, so Panel1 stays inside
            ' the form.
            Me.Height = Me.Height + x
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y + x)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y + x)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y + x) '--2019/04/01--- 
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y + x)

            m_IsDispJoken1 = True
        Else
            grpJoken1.Height = 20
            btnKyouyu.Text = "表示"
            ' Calling this twice with False would shrink the form and lift the controls twice.
            ' Callers therefore pass the opposite of m_IsDispJoken1, as btnKyouyu_Click does.
            Me.Height = Me.Height - x
            grpJoken2.Location = New Point(grpJoken2.Location.X, grpJoken2.Location.Y - x)
            grpJoken3.Location = New Point(grpJoken3.Location.X, grpJoken3.Location.Y - x)
            grpJoken4.Location = New Point(grpJoken4.Location.X, grpJoken4.Location.Y - x) '--2019/04/01--- 
            Panel1.Location = New Point(Panel1.Location.X, Panel1.Location.Y - x)

            m_IsDispJoken1 = False
        End If
    End Sub


End Class
