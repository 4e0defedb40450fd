' Lets the user edit one staff member's approval amounts and approvers for a single voucher type,
' held in the public m_ApprovalInfo structure. Load reads that structure, so it must be filled
' before the form is shown. On load the Old_ values go into the controls and level 2 is forced on
' with a fixed ceiling. SeekDenpyo counts the staff member's vouchers in the header table for the
' type to decide whether OK is enabled. OK runs FncErrCheck, copies the controls into the New_
' fields, sets Henkou when any New_ value differs from its Old_ value, and closes with
' DialogResult.OK. The copy button opens FRM_M29_004 and, when a target staff code comes back,
' reloads the Old_ values from M29_TANTO through SeekTanto and m_dtTanto.
Option Strict Off
Option Explicit On
Public Class FRM_M29_003

    ''' <summary>
    ''' Shared by every handler: Load reads its Old_ fields into the controls, btnOk_Click writes
    ''' the New_ fields and Henkou, and btnFukusya_Click replaces TanCd, TanNm and the Old_ fields.
    ''' Because it is a public field of a structure type, the caller reads the results straight from
    ''' it after the dialog closes.
    ''' </summary>
    Public m_ApprovalInfo As typApprovalInfo
    ''' <summary>
    ''' Filled by SeekTanto with a table named TantoData, then disposed and set to Nothing in that
    ''' function's Finally block, so it is Nothing after every SeekTanto call.
    ''' </summary>
    Public m_ds As DataSet
    ''' <summary>
    ''' Holds the M29_TANTO rows for the copy target; btnFukusya_Click reads row 0 right after
    ''' SeekTanto returns 0.
    ''' </summary>
    Public m_dtTanto As DataTable


    ''' <summary>
    ''' Carries one staff member's setting for one voucher type in both directions. The Old_ fields
    ''' hold the values shown on entry and the New_ fields hold what the user confirmed. Each tier
    ''' has a flag, written as 1 or 0 by btnOk_Click, and an upper amount; levels 1 and 2 also have
    ''' a main and a substitute approver code.
    ''' </summary>
    Public Structure typApprovalInfo
        Dim TanCd As String
        Dim TanNm As String
        Dim ApprovalDenpyo As String
        Dim New_NotApprovalFl As Integer
        Dim New_NotApprovalKin As Decimal
        Dim New_FirstApprovalFl As Integer
        Dim New_FirstApprovalKin As Decimal
        Dim New_FirstApproverMain As String
        Dim New_FirstApproverSub As String
        Dim New_EndApprovalFl As Integer
        Dim New_EndApprovalKin As Decimal
        Dim New_EndApproverMain As String
        Dim New_EndApproverSub As String
        Dim Old_NotApprovalFl As Integer
        Dim Old_NotApprovalKin As Decimal
        Dim Old_FirstApprovalFl As Integer
        Dim Old_FirstApprovalKin As Decimal
        Dim Old_FirstApproverMain As String
        Dim Old_FirstApproverSub As String
        Dim Old_EndApprovalFl As Integer
        Dim Old_EndApprovalKin As Decimal
        Dim Old_EndApproverMain As String
        Dim Old_EndApproverSub As String
        Dim RowCount As Integer
        ''' <summary>
        ''' Set False on Load and set True by btnOk_Click when any of the ten compared New_ values
        ''' differs from its Old_ value; that handler never sets it back to False.
        ''' </summary>
        Dim Henkou As Boolean
    End Structure


    ''' <summary>
    ''' Fills the controls from the Old_ values, then asks SeekDenpyo whether this staff member has
    ''' vouchers of the current type with an APPROVAL_FL other than 0 or 4. When the count is zero,
    ''' OK is enabled and lblErrMsg is hidden; otherwise OK is disabled and lblErrMsg is shown.
    ''' Errors collect in strErrMsg and are shown after Me.Show, so the message box appears over the
    ''' visible form.
    ''' </summary>
    Private Sub FRM_M32_003_Load(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles MyBase.Load
        Dim strErrMsg As String = ""
        Try

            ' Registers the seven named amount and approver inputs with GcShortcut1 through
            ' CtlDef.SetShortcuts before any values are loaded.
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, New String() {"txtNotApprovalKin", "txtFirstApprovalKin", "txtEndApprovalKin", _
                                                                       "txtFirstApproverMain", "txtEndApproverMain", _
                                                                       "txtFirstApproverSub", "txtEndApproverSub"}, True)


            With Me.m_ApprovalInfo
                ' Without this placeholder, an empty TanCd would equal an empty approver box in
                ' FncErrCheck's self-approval checks and fail them; it also keeps the staff filter
                ' in SeekDenpyo non-blank.
                If Trim(.TanCd) = "" Then
                    .TanCd = "----dummy----"
                End If

                Me.lblTanNm.Text = .TanNm

                ' Option Strict Off lets the Integer flag convert to Boolean: 0 gives False and
                ' any other value gives True.
                Me.chkNotApprovalFl.Checked = (.Old_NotApprovalFl)
                Me.txtNotApprovalKin.Value = .Old_NotApprovalKin

                Me.chkFirstApprovalFl.Checked = (.Old_FirstApprovalFl)
                Me.txtFirstApprovalKin.Value = .Old_FirstApprovalKin
                Me.txtFirstApproverMain.Text = .Old_FirstApproverMain
                Call Me.txtFirstApproverMain.CdCheck()
                Me.txtFirstApproverSub.Text = .Old_FirstApproverSub
                Call Me.txtFirstApproverSub.CdCheck()

                ' Level 2 is always on with a ceiling of 99999999999, whatever Old_EndApprovalFl
                ' and Old_EndApprovalKin hold. FncErrCheck compares the other amounts against this
                ' same literal, so both places must change together.
                Me.chkEndApprovalFl.Checked = True
                Me.txtEndApprovalKin.Value = 99999999999
                Me.txtEndApproverMain.Text = .Old_EndApproverMain
                Call Me.txtEndApproverMain.CdCheck()
                Me.txtEndApproverSub.Text = .Old_EndApproverSub
                Call Me.txtEndApproverSub.CdCheck()

                .Henkou = False  ''2013/12/10 非選択から選択に変わったことを判断するため追加

            End With


            Dim strTableNm As String = ""
            Dim blnApprovalOK As Boolean = False
            ' Maps ApprovalDenpyo to the header table that SeekDenpyo counts in; for example "4"
            ' gives D06_JYU_HD. Any other code leaves strTableNm empty. FncErrCheck repeats this
            ' mapping, so the two must stay in step.
            Select Case Me.m_ApprovalInfo.ApprovalDenpyo
                Case "C"
                    strTableNm = "D01_MIT_HD"
                Case "4"
                    strTableNm = "D06_JYU_HD"
                Case "5"
                    strTableNm = "D11_URI_HD"
                Case "0"
                    strTableNm = "D21_HTU_HD"
                Case "1"
                    strTableNm = "D31_SIR_HD"
            End Select

            ' A nonzero return means SeekDenpyo caught an exception; its message is already in
            ' strErrMsg, which the Finally block shows.
            If Me.SeekDenpyo(Me.m_ApprovalInfo.TanCd.Trim, _
                             strTableNm, _
                             blnApprovalOK, _
                             strErrMsg) <> 0 Then
                Exit Sub
            End If

            ' blnApprovalOK is True only when no voucher for this staff code has an APPROVAL_FL
            ' other than 0 or 4, so only then can the setting be saved.
            Me.btnOK.Enabled = blnApprovalOK
            If blnApprovalOK Then
                Me.lblErrMsg.Visible = False
            Else
                Me.lblErrMsg.Visible = True
            End If

            ' Runs the check-box handler once so the amount and approver boxes match the loaded
            ' flags even though no check state was changed by the user. For an unchecked flag it
            ' sets the amount to zero and clears the level-1 approvers that were just loaded.
            Call Me.chkNotApprovalFl_CheckedChanged(Nothing, Nothing)

            ' Gives the first focus to the no-approval check box; its GotFocus also fills
            ' lblSetumei through NrmCtl_GetForcus.
            Me.ActiveControl = Me.chkNotApprovalFl

        Catch ex As Exception
            ' The StackTrace is built inside this method, so GetFrame(0) is this method's own
            ' frame. The message therefore ends with the form's type name and the method name.
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                Me.Show()
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    ''' <summary>
    ''' F5, F11 and Escape run the OK, copy and cancel handlers with Nothing for both arguments.
    ''' Enter moves focus from each listed box to the next, and from txtEndApproverSub to OK; on any
    ''' other control Enter does nothing here.
    ''' </summary>
    Private Sub FRM_M32_003_KeyDown(ByVal sender As Object, _
                                ByVal e As System.Windows.Forms.KeyEventArgs) Handles MyBase.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                Me.btnOk_Click(Nothing, Nothing)
            Case Keys.F11
                e.Handled = True
                Me.btnFukusya_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Me.btnClose_Click(Nothing, Nothing)
            Case Keys.Enter
                ' txtNotApprovalKin jumps to the level-1 check box, not to its amount box, and
                ' txtFirstApprovalKin jumps straight to the level-1 main approver.
                Select Case Me.ActiveControl.Name
                    Case "txtNotApprovalKin"
                        Me.ActiveControl = Me.chkFirstApprovalFl
                    Case "txtFirstApprovalKin"
                        Me.ActiveControl = Me.txtFirstApproverMain
                    Case "txtFirstApproverMain"
                        Me.ActiveControl = Me.txtFirstApproverSub
                    Case "txtFirstApproverSub"
                        Me.ActiveControl = Me.txtEndApproverMain
                    Case "txtEndApproverMain"
                        Me.ActiveControl = Me.txtEndApproverSub
                    Case "txtEndApproverSub"
                        Me.ActiveControl = Me.btnOK
                End Select
        End Select
    End Sub

    ''' <summary>
    ''' Shows help text in lblSetumei for the control whose name is passed; a name that matches no
    ''' case leaves the label blank, because it is cleared first.
    ''' </summary>
    Private Sub ShowSetumei(ByVal PI_CtrlName As String, _
                        Optional ByVal PI_Row As Integer = -1, _
                        Optional ByVal PI_Col As Integer = -1)

        Me.lblSetumei.Text = ""
        Select Case PI_CtrlName
            Case Me.chkNotApprovalFl.Name
                Me.lblSetumei.Text = "【承認なしチェック】承認なしの金額を設定する場合は、チェックをＯＮにします"
            Case Me.chkFirstApprovalFl.Name
                Me.lblSetumei.Text = "【承認レベル1チェック】承認レベル1の金額や承認者を設定する場合は、チェックをＯＮにします"

            Case Me.txtNotApprovalKin.Name
                Me.lblSetumei.Text = "【伝票合計金額(税抜)以下：承認なし】承認なしの上限金額を入力します"
            Case Me.txtFirstApprovalKin.Name
                Me.lblSetumei.Text = "【伝票合計金額(税抜)以下：承認レベル1】承認レベル1で承認する上限金額を入力します"
            ' The level-1 range starts one above the no-approval amount. For example, with
            ' txtNotApprovalKin at 100000 and txtFirstApprovalKin at 500000 the text reads 100,001
            ' up to 500,000. When the lower amount is zero, the start of the range is left open.
            Case Me.txtFirstApproverMain.Name
                If Me.txtNotApprovalKin.Value.Value = 0 Then
                    Me.lblSetumei.Text = "【承認レベル1承認者】合計金額が   ～ " & Format(Me.txtFirstApprovalKin.Value, "#,##0") & "円となる伝票の承認を行う担当者を登録します"
                Else
                    Me.lblSetumei.Text = "【承認レベル1承認者】合計金額が" & Format(Me.txtNotApprovalKin.Value.Value + 1, "#,##0") & "円 ～ " & Format(Me.txtFirstApprovalKin.Value, "#,##0") & "円となる伝票の承認を行う担当者を登録します"
                End If
            ' Level 2 starts one above the highest lower tier that has an amount. If level 1 has a
            ' non-zero amount, it starts above level 1; otherwise above the no-approval amount;
            ' and if both are zero, the start is open. For example, level 1 at 500000 gives
            ' 500,001 up to the txtEndApprovalKin value, which is 99,999,999,999 after Load.
            Case Me.txtEndApproverMain.Name
                If Me.txtFirstApprovalKin.Value.Value = 0 Then
                    If Me.txtNotApprovalKin.Value.Value = 0 Then
                        Me.lblSetumei.Text = "【承認レベル2承認者】合計金額が　～ " & Format(Me.txtEndApprovalKin.Value, "#,##0") & "円となる伝票の承認を行う担当者を登録します"
                    Else
                        Me.lblSetumei.Text = "【承認レベル2承認者】合計金額が" & Format(Me.txtNotApprovalKin.Value.Value + 1, "#,##0") & "円 ～ " & Format(Me.txtEndApprovalKin.Value, "#,##0") & "円となる伝票の承認を行う担当者を登録します"
                    End If
                Else
                    Me.lblSetumei.Text = "【承認レベル2承認者】合計金額が" & Format(Me.txtFirstApprovalKin.Value.Value + 1, "#,##0") & "円 ～ " & Format(Me.txtEndApprovalKin.Value, "#,##0") & "円となる伝票の承認を行う担当者を登録します"
                End If
            Case Me.txtFirstApproverSub.Name
                Me.lblSetumei.Text = "【承認レベル1代理承認者】承認レベル1承認者の代わりに承認を行う担当者を登録します"
            Case Me.txtEndApproverSub.Name
                Me.lblSetumei.Text = "【承認レベル2代理承認者】承認レベル2承認者の代わりに承認を行う担当者を登録します"


            Case Me.btnOK.Name
                Me.lblSetumei.Text = "【ＯＫ】入力/変更内容を保存します"
            Case Me.btnFukusya.Name
                Me.lblSetumei.Text = "【複写】この承認設定をコピーして他担当者の承認設定を行います"
            Case Me.btnClose.Name
                Me.lblSetumei.Text = "【キャンセル】入力/変更内容を破棄して伝票指定に戻ります"

        End Select
    End Sub

    ''' <summary>
    ''' One handler serves the focus of all listed controls and passes the focused control's name to
    ''' ShowSetumei. txtEndApprovalKin and chkEndApprovalFl are not listed, so focusing them leaves
    ''' the previous text in place.
    ''' </summary>
    Private Sub NrmCtl_GetForcus(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnOK.GotFocus, btnClose.GotFocus, btnFukusya.GotFocus, txtFirstApprovalKin.GotFocus, txtFirstApproverMain.GotFocus, txtFirstApproverSub.GotFocus, txtEndApproverMain.GotFocus, txtEndApproverSub.GotFocus, txtNotApprovalKin.GotFocus, chkNotApprovalFl.GotFocus, chkFirstApprovalFl.GotFocus
        Call Me.ShowSetumei(DirectCast(sender, System.Windows.Forms.Control).Name)
    End Sub

    ''' <summary>
    ''' Validates with FncErrCheck, which shows its own message and returns below zero on failure.
    ''' On success it copies the controls into the New_ fields, turns check states into 1 or 0,
    ''' marks Henkou on any difference from the Old_ values, and closes with DialogResult.OK.
    ''' </summary>
    Private Sub btnOk_Click(ByVal sender As System.Object, _
                              ByVal e As System.EventArgs) Handles btnOK.Click

        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Const strErrTitle As String = "担当者登録"

        Try

            ' Exit Sub still runs the Finally block. There, intRtn is -255 and strErrMsg is empty,
            ' so the form stays open and FncErrCheck's message is not shown a second time.
            If Me.FncErrCheck < 0 Then
                Exit Sub
            End If

            With Me.m_ApprovalInfo
                If (Me.chkNotApprovalFl.Checked) Then
                    .New_NotApprovalFl = 1
                Else
                    .New_NotApprovalFl = 0
                End If
                ' Under Option Strict Off the control's Value is converted to Decimal here. A
                ' disabled amount box holds 0, because the check-box handler sets it to zero when
                ' it is unchecked.
                .New_NotApprovalKin = Me.txtNotApprovalKin.Value

                If (Me.chkFirstApprovalFl.Checked) Then
                    .New_FirstApprovalFl = 1
                Else
                    .New_FirstApprovalFl = 0
                End If
                .New_FirstApprovalKin = Me.txtFirstApprovalKin.Value
                .New_FirstApproverMain = Me.txtFirstApproverMain.Text
                .New_FirstApproverSub = Me.txtFirstApproverSub.Text

                If (Me.chkEndApprovalFl.Checked) Then
                    .New_EndApprovalFl = 1
                Else
                    .New_EndApprovalFl = 0
                End If
                .New_EndApprovalKin = Me.txtEndApprovalKin.Value
                .New_EndApproverMain = Me.txtEndApproverMain.Text
                .New_EndApproverSub = Me.txtEndApproverSub.Text

                ' These comparisons only ever set Henkou to True, so a single difference is
                ' enough; for example, clearing just txtFirstApproverSub marks a change.
                If .Old_NotApprovalFl <> .New_NotApprovalFl Then
                    .Henkou = True
                End If
                If .Old_NotApprovalKin <> .New_NotApprovalKin Then
                    .Henkou = True
                End If

                If .Old_FirstApprovalFl <> .New_FirstApprovalFl Then
                    .Henkou = True
                End If
                If .Old_FirstApprovalKin <> .New_FirstApprovalKin Then
                    .Henkou = True
                End If
                If .Old_FirstApproverMain <> .New_FirstApproverMain Then
                    .Henkou = True
                End If
                If .Old_FirstApproverSub <> .New_FirstApproverSub Then
                    .Henkou = True
                End If

                ' The level-2 flag and amount are fixed by Load at 1 and the ceiling. Any Old_
                ' value that differs from those, from the caller or from M29_TANTO, therefore
                ' marks a change even when the user edited nothing.
                If .Old_EndApprovalFl <> .New_EndApprovalFl Then
                    .Henkou = True
                End If
                If .Old_EndApprovalKin <> .New_EndApprovalKin Then
                    .Henkou = True
                End If
                If .Old_EndApproverMain <> .New_EndApproverMain Then
                    .Henkou = True
                End If
                If .Old_EndApproverSub <> .New_EndApproverSub Then
                    .Henkou = True
                End If

            End With

            intRtn = 0

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            ' This is reached only when every step in the Try finished. DialogResult is set before
            ' Close so the caller sees OK.
            If intRtn = 0 Then
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, strErrTitle, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End If
            End If

        End Try

    End Sub

    ''' <summary>
    ''' Opens FRM_M29_004 modally with this staff member's code, name and Old_ approver codes. When
    ''' it returns without a copy target, TanCd and TanNm are taken back from its m_Src fields.
    ''' Otherwise the form switches to the target staff, reloads the target's Old_ values for the
    ''' current voucher type from M29_TANTO, and reruns FncErrCheck.
    ''' </summary>
    Private Sub btnFukusya_Click(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles btnFukusya.Click
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Const strErrTitle As String = "担当者登録"

        Try

            Dim FRM_M32_004_ As New FRM_M29_004()
            FRM_M32_004_.m_SrcTanCd = Me.m_ApprovalInfo.TanCd
            FRM_M32_004_.m_SrcTanNm = Me.m_ApprovalInfo.TanNm
            FRM_M32_004_.m_SrcFirstAppproverMain = Me.m_ApprovalInfo.Old_FirstApproverMain
            FRM_M32_004_.m_SrcFirstAppproverSub = Me.m_ApprovalInfo.Old_FirstApproverSub
            FRM_M32_004_.m_SrcEndAppproverMain = Me.m_ApprovalInfo.Old_EndApproverMain
            FRM_M32_004_.m_SrcEndAppproverSub = Me.m_ApprovalInfo.Old_EndApproverSub


            FRM_M32_004_.ShowDialog()

            ' An empty m_CopyTanCd is taken as no target chosen; TanCd and TanNm are then reread
            ' from the dialog's m_Src fields.
            If FRM_M32_004_.m_CopyTanCd = "" Then
                Me.m_ApprovalInfo.TanCd = FRM_M32_004_.m_SrcTanCd
                Me.m_ApprovalInfo.TanNm = FRM_M32_004_.m_SrcTanNm
            Else
                Me.m_ApprovalInfo.TanCd = FRM_M32_004_.m_CopyTanCd
                Me.m_ApprovalInfo.TanNm = FRM_M32_004_.m_CopyTanNm
                Me.lblTanNm.Text = FRM_M32_004_.m_CopyTanNm

                With Me.m_ApprovalInfo
                    Dim objDR As DataRow
                    Dim strTableKbn As String = ""

                    Dim blnApprovalOK As Boolean = False
                    ' Maps ApprovalDenpyo to the column prefix in M29_TANTO. For example, "5"
                    ' gives URI_ and columns such as URI_NOT_APPROVAL_FL. The codes are the same
                    ' ones Load and FncErrCheck map to header tables.
                    Select Case m_ApprovalInfo.ApprovalDenpyo
                        Case "C"
                            strTableKbn = "MIT_"
                        Case "4"
                            strTableKbn = "JYU_"
                        Case "5"
                            strTableKbn = "URI_"
                        Case "0"
                            strTableKbn = "HTU_"
                        Case "1"
                            strTableKbn = "SIR_"
                    End Select

                    If Me.SeekTanto(Me.m_ApprovalInfo.TanCd.Trim, _
                                     strTableKbn, _
                                     blnApprovalOK, _
                                     strErrMsg) <> 0 Then
                        Exit Sub
                    End If

                    ' Row 0 is the target's row from the query filtered on TAN_CD and KAISYA_CD. A
                    ' column holding DBNull cannot convert into these Integer, Decimal or String
                    ' fields, and the exception raised is caught below.
                    objDR = Me.m_dtTanto.Rows(0)
                    .Old_NotApprovalFl = objDR(strTableKbn & "NOT_APPROVAL_FL")
                    .Old_NotApprovalKin = objDR(strTableKbn & "NOT_APPROVAL_KIN")

                    .Old_FirstApprovalFl = objDR(strTableKbn & "FIRST_APPROVAL_FL")
                    .Old_FirstApprovalKin = objDR(strTableKbn & "FIRST_APPROVAL_KIN")
                    .Old_FirstApproverMain = objDR(strTableKbn & "FIRST_APPROVER_MAIN")
                    .Old_FirstApproverSub = objDR(strTableKbn & "FIRST_APPROVER_SUB")

                    .Old_EndApprovalFl = objDR(strTableKbn & "END_APPROVAL_FL")
                    .Old_EndApprovalKin = objDR(strTableKbn & "END_APPROVAL_KIN")
                    .Old_EndApproverMain = objDR(strTableKbn & "END_APPROVER_MAIN")
                    .Old_EndApproverSub = objDR(strTableKbn & "END_APPROVER_SUB")

                End With

                ' Rechecks against the new TanCd. This also reruns the SeekDenpyo count, so OK and
                ' lblErrMsg now reflect the target staff member, and any message is shown by
                ' FncErrCheck itself.
                Me.FncErrCheck()

            End If

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            ' intRtn stays -255 in this handler, so this branch only shows strErrMsg when it is
            ' set, and the form stays open for the user to confirm with OK.
            If intRtn = 0 Then
                DialogResult = System.Windows.Forms.DialogResult.OK
                Me.Close()
            Else
                If strErrMsg <> "" Then
                    MessageBox.Show(strErrMsg, strErrTitle, _
                                    MessageBoxButtons.OK, _
                                    MessageBoxIcon.Exclamation)
                End If
            End If

        End Try
    End Sub

    ''' <summary>
    ''' Stores the current level-2 main approver text in New_EndApproverMain, then closes with
    ''' DialogResult Cancel; the other New_ fields keep whatever they held before.
    ''' </summary>
    Private Sub btnClose_Click(ByVal sender As System.Object, _
                               ByVal e As System.EventArgs) Handles btnClose.Click
        Me.m_ApprovalInfo.New_EndApproverMain = Me.txtEndApproverMain.Text
        Me.Close()
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
    End Sub

    ''' <summary>
    ''' エラーチェック
    ''' </summary>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function FncErrCheck() As Integer

        ' Returns 0 when the form passes every check and -255 otherwise, showing the first failing
        ' message and moving focus to the offending control. Checks run in this order: the
        ' SeekDenpyo count, then required approvers, then no self-approval, then main differs from
        ' substitute, then each amount below the next tier, then level 1 differs from level 2.
        Dim strErrMsg As String = ""
        Dim intRtn As Integer = -255
        Const strErrTitle As String = "担当者登録"


        Try

            Dim strTableNm As String = ""
            Dim blnApprovalOK As Boolean = False

            Select Case Me.m_ApprovalInfo.ApprovalDenpyo
                Case "C"
                    strTableNm = "D01_MIT_HD"
                Case "4"
                    strTableNm = "D06_JYU_HD"
                Case "5"
                    strTableNm = "D11_URI_HD"
                Case "0"
                    strTableNm = "D21_HTU_HD"
                Case "1"
                    strTableNm = "D31_SIR_HD"
            End Select
            ' When SeekDenpyo throws, Exit Try leaves intRtn at -255, and the Finally block shows
            ' the message it placed in strErrMsg.
            If Me.SeekDenpyo(Me.m_ApprovalInfo.TanCd.Trim, _
                 strTableNm, _
                 blnApprovalOK, _
                 strErrMsg) <> 0 Then
                Exit Try
            End If
            Me.btnOK.Enabled = blnApprovalOK
            If blnApprovalOK Then
                Me.lblErrMsg.Visible = False
            Else
                Me.lblErrMsg.Visible = True
                ' When the staff member has vouchers counted by SeekDenpyo, this check fails
                ' without a message box: strErrMsg stays empty and only lblErrMsg becomes visible.
                Exit Try
            End If


            '承認レベル2の入力チェック
            If Me.txtEndApproverMain.Text = "" Then
                strErrMsg = "承認レベル2の承認者を入力してください"
                Me.ActiveControl = Me.txtEndApproverMain
                Exit Try
            End If

            '承認レベル1必須
            If Me.chkFirstApprovalFl.Checked = True Then
                If Me.txtFirstApproverMain.Text = "" Then
                    strErrMsg = "承認レベル1の承認者を入力してください"
                    Me.ActiveControl = Me.chkFirstApprovalFl
                    Exit Try
                End If
            End If

            '自身を承認者に設定していないかを確認
            If Me.txtFirstApproverMain.Text = Me.m_ApprovalInfo.TanCd Then
                strErrMsg = "自身を承認者へ設定することはできません"
                Me.ActiveControl = Me.txtFirstApproverMain
                Exit Try
            End If
            If Me.txtFirstApproverSub.Text = Me.m_ApprovalInfo.TanCd Then
                strErrMsg = "自身を承認者へ設定することはできません"
                Me.ActiveControl = Me.txtFirstApproverSub
                Exit Try
            End If
            If Me.txtEndApproverMain.Text = Me.m_ApprovalInfo.TanCd Then
                strErrMsg = "自身を承認者へ設定することはできません"
                Me.ActiveControl = Me.txtEndApproverMain
                Exit Try
            End If
            If Me.txtEndApproverSub.Text = Me.m_ApprovalInfo.TanCd Then
                strErrMsg = "自身を承認者へ設定することはできません"
                Me.ActiveControl = Me.txtEndApproverSub
                Exit Try
            End If

            '承認者と代理承認者が同じでないかを確認
            If Me.txtFirstApproverMain.Text <> "" And Me.txtFirstApproverSub.Text <> "" AndAlso Me.txtFirstApproverMain.Text = Me.txtFirstApproverSub.Text Then
                strErrMsg = "承認者と代理承認者を同じ担当者にすることはできません"
                Me.ActiveControl = Me.txtFirstApproverMain
                Exit Try
            End If
            If Me.txtEndApproverMain.Text <> "" And Me.txtEndApproverSub.Text <> "" AndAlso Me.txtEndApproverMain.Text = Me.txtEndApproverSub.Text Then
                strErrMsg = "承認者と代理承認者を同じ担当者にすることはできません"
                Me.ActiveControl = Me.txtEndApproverMain
                Exit Try
            End If

            '金額の大小チェック
            If Me.chkFirstApprovalFl.Checked = True Then
                ' The level-1 amount must be below the fixed level-2 ceiling set in Load:
                ' 99999999998 passes and 99999999999 fails.
                If Not (Me.txtFirstApprovalKin.Value < 99999999999) Then
                    strErrMsg = "金額は承認レベル2の金額より少なくしてください"
                    Me.ActiveControl = Me.txtFirstApprovalKin
                    Exit Try
                End If
            End If
            ' The no-approval amount must be strictly below the level-1 amount when level 1 is on,
            ' and always below the level-2 ceiling. For example, 100000 against 500000 passes,
            ' while 500000 against 500000 fails.
            If (Me.chkNotApprovalFl.Checked = True) Then
                If Me.chkFirstApprovalFl.Checked = True Then
                    If Not (Me.txtNotApprovalKin.Value < Me.txtFirstApprovalKin.Value) Then
                        strErrMsg = "金額は承認レベル1の金額より少なくしてください"
                        Me.ActiveControl = Me.txtNotApprovalKin
                        Exit Try
                    End If
                End If
                If Not (Me.txtNotApprovalKin.Value < 99999999999) Then
                    strErrMsg = "金額は承認レベル2の金額より少なくしてください"
                    Me.ActiveControl = Me.txtNotApprovalKin
                    Exit Try
                End If
            End If

            If Me.chkFirstApprovalFl.Checked = True Then
                '２担当者名が同じでないかを確認
                If Me.txtFirstApproverMain.Text = Me.txtEndApproverMain.Text Then
                    strErrMsg = "承認レベル1と承認レベル2を同じ担当者にすることはできません"
                    Me.ActiveControl = Me.txtEndApproverMain
                    Exit Try
                End If

                If Me.txtEndApproverSub.Text <> "" Then
                    If Me.txtFirstApproverSub.Text = Me.txtEndApproverSub.Text Then
                        strErrMsg = "承認レベル1と承認レベル2を同じ担当者にすることはできません"
                        Me.ActiveControl = Me.txtEndApproverSub
                        Exit Try
                    End If
                End If
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally

            ' Re-enables the form before showing a message, for validation failures and exceptions
            ' alike. A failure with an empty message returns -255 without a message box.
            If strErrMsg <> "" Then
                Me.Enabled = True
                MessageBox.Show(strErrMsg, strErrTitle, _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Bound to both check boxes, so any change reapplies both rules. An unchecked no-approval box
    ''' disables its amount and sets it to 0. An unchecked level-1 box disables and clears the
    ''' level-1 amount, both approver codes and their name labels. Checking a box again only enables
    ''' its inputs and does not restore the cleared values.
    ''' </summary>
    Private Sub chkNotApprovalFl_CheckedChanged(ByVal sender As Object, _
                              ByVal e As System.EventArgs) Handles chkNotApprovalFl.CheckedChanged, chkFirstApprovalFl.CheckStateChanged
        If chkNotApprovalFl.Checked Then
            Me.txtNotApprovalKin.Enabled = True
        Else
            Me.txtNotApprovalKin.Enabled = False
            Me.txtNotApprovalKin.Value = 0
        End If

        If Me.chkFirstApprovalFl.Checked Then
            Me.txtFirstApprovalKin.Enabled = True
            Me.txtFirstApproverMain.Enabled = True
            Me.txtFirstApproverSub.Enabled = True
        Else
            Me.txtFirstApprovalKin.Enabled = False
            Me.txtFirstApproverMain.Enabled = False
            Me.txtFirstApproverSub.Enabled = False
            Me.txtFirstApprovalKin.Value = 0
            Me.txtFirstApproverMain.Text = ""
            Me.lblFirstApproverMain.Text = ""
            Me.txtFirstApproverSub.Text = ""
            Me.lblFirstApproverSub.Text = ""
        End If
    End Sub

    ''' <summary>
    ''' Counts rows in the given header table for this staff code and company whose APPROVAL_FL is
    ''' neither 0 nor 4, and sets PI_HenkouFl True only when that count is zero. It returns 0 unless
    ''' an exception is thrown. When the query call reports failure, PI_HenkouFl stays False and
    ''' PO_ErrMsg gets a message, but the return value is still 0.
    ''' </summary>
    Public Function SeekDenpyo(ByVal PI_TanCd As String, _
                        ByVal PI_TableNm As String, _
                        ByRef PI_HenkouFl As Boolean, _
                        ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255


        Dim sbSQL As New System.Text.StringBuilder

        Dim objDs As DataSet = Nothing

        Try

            ' Both ByRef outputs are reset first, so the caller gets False and an empty message
            ' unless a result below sets them.
            PO_ErrMsg = ""
            PI_HenkouFl = False

            '*******************
            'データ読込
            '*******************

            sbSQL.Length = 0
            sbSQL.AppendLine(" SELECT  ")
            sbSQL.AppendLine(" COUNT(APPROVAL_FL) AS CNT ")
            sbSQL.AppendLine(" FROM " & PI_TableNm & "  ")
            sbSQL.AppendLine(" WHERE  ")
            ' Single quotes in the staff code and the company code are doubled so each value stays
            ' inside its SQL string literal; the table name is inserted exactly as passed.
            sbSQL.AppendLine(" TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND  ")
            sbSQL.AppendLine(" (APPROVAL_FL <> " & CStr(0) & " AND  ")
            sbSQL.AppendLine(" APPROVAL_FL <> " & CStr(4) & ") AND  ")
            sbSQL.AppendLine(" KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            objDs = New DataSet
            If FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, objDs, "") = 0 Then
                ' A COUNT query returns one row, so Rows(0) is read directly. For example, two
                ' matching vouchers give a CNT of 2 and leave the flag False.
                If CInt(objDs.Tables(0).Rows(0).Item("CNT")) = 0 Then
                    PI_HenkouFl = True
                End If
            Else
                PO_ErrMsg = "登録済み伝票の取得に失敗しました" & vbCrLf & PI_TableNm
            End If

            intRtn = 0
        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            Try
                ' The DataSet is disposed here on every path, and any error raised while disposing
                ' is ignored.
                If Not objDs Is Nothing Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return intRtn

    End Function

    ''' <summary>
    ''' Loads the ten approval columns with the given prefix from M29_TANTO, for this staff code and
    ''' company, into m_ds as table TantoData, and keeps that table in m_dtTanto. PI_HenkouFl
    ''' becomes True and the function returns 0 only when the query call returns 0; otherwise it
    ''' returns -255 with PO_ErrMsg set.
    ''' </summary>
    Public Function SeekTanto(ByVal PI_TanCd As String, _
                          ByVal PI_DenType As String, _
                          ByRef PI_HenkouFl As Boolean, _
                          ByRef PO_ErrMsg As String) As Integer

        Dim intRtn As Integer = -255

        Dim sbSQL As New System.Text.StringBuilder


        Try

            PO_ErrMsg = ""
            PI_HenkouFl = False

            '*******************
            'データ読込
            '*******************

            sbSQL.Length = 0
            sbSQL.AppendLine(" SELECT  ")
            ' PI_DenType is the column prefix; for example, SIR_ makes this line select
            ' SIR_NOT_APPROVAL_FL. It must end with an underscore to form the column names that
            ' btnFukusya_Click reads.
            sbSQL.AppendLine(" " & PI_DenType & "NOT_APPROVAL_FL ,")
            sbSQL.AppendLine(" " & PI_DenType & "NOT_APPROVAL_KIN ,")
            sbSQL.AppendLine(" " & PI_DenType & "FIRST_APPROVAL_FL ,")
            sbSQL.AppendLine(" " & PI_DenType & "FIRST_APPROVAL_KIN ,")
            sbSQL.AppendLine(" " & PI_DenType & "FIRST_APPROVER_MAIN ,")
            sbSQL.AppendLine(" " & PI_DenType & "FIRST_APPROVER_SUB ,")
            sbSQL.AppendLine(" " & PI_DenType & "END_APPROVAL_FL ,")
            sbSQL.AppendLine(" " & PI_DenType & "END_APPROVAL_KIN ,")
            sbSQL.AppendLine(" " & PI_DenType & "END_APPROVER_MAIN ,")
            sbSQL.AppendLine(" " & PI_DenType & "END_APPROVER_SUB")

            sbSQL.AppendLine(" FROM M29_TANTO  ")
            sbSQL.AppendLine(" WHERE  ")
            sbSQL.AppendLine(" TAN_CD = '" & Replace(PI_TanCd, "'", "''") & "' AND  ")
            sbSQL.AppendLine(" KAISYA_CD ='" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")


            Me.m_ds = New DataSet
            If FK01.gcnnMain.ExecuteAdapter(sbSQL.ToString, Me.m_ds, "TantoData") = 0 Then
                PI_HenkouFl = True
            Else
                PO_ErrMsg = "複写先の担当者ﾃﾞｰﾀの取得に失敗しました"
                Exit Try
            End If
            ' The table is kept in m_dtTanto because the Finally block below disposes m_ds and
            ' sets it to Nothing, so callers read the rows only through m_dtTanto.
            Me.m_dtTanto = Me.m_ds.Tables("TantoData")


            intRtn = 0


        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            Try
                If Not Me.m_ds Is Nothing Then
                    Me.m_ds.Dispose()
                    Me.m_ds = Nothing
                End If
            Catch ex As Exception

            End Try
        End Try
        Return intRtn

    End Function


    ''' <summary>
    ''' Builds the designer controls first, because lblSetumei exists only after InitializeComponent
    ''' has run, then clears the help text.
    ''' </summary>
    Public Sub New()
        MyClass.InitializeComponent()
        Dim strErrMsg As String = ""

        Try
            Me.lblSetumei.Text = ""          '説明文の消去

        Catch ex As Exception
            Dim objStackTrace As New System.Diagnostics.StackTrace
            Dim objStackFrame As System.Diagnostics.StackFrame = objStackTrace.GetFrame(0)
            strErrMsg = ex.Message + vbCrLf & vbCrLf & objStackFrame.GetMethod.ReflectedType.ToString & vbCrLf & _
                        objStackFrame.GetMethod.Name
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, "担当者登録", _
                                MessageBoxButtons.OK, _
                                MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
