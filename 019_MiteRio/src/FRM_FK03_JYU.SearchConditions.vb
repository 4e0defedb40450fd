' Handles the search-condition side of this form: key and click handlers, setup of the condition
' inputs, resetting them to defaults, range validation, persisting grid column widths, and
' starting the background search. A search flows through SearchData, which clears the grid, runs
' ErrCheck_Joken and MakeSqlRead (which fills m_sSql), replaces m_ds and starts bgwKnsk; if
' anything fails before the worker starts, its Finally block re-enables the form and moves focus
' to the offending control. The detail condition area is toggled by DispJoken2 using
' m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel recomputes after DispSetting_By_DenpyoKinou has
' hidden unused fields, so that order matters. Column widths go to and from the INI file under
' keys built from the colIdx enum names.
Partial Public Class FRM_FK03_JYU
    Inherits Form

#Region "イベント"

    Private Sub txtInpmanCd_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles txtInpmanCd.KeyDown
        ' While GetCustomControlIsDroppedDown reports an open list, the handler returns early so
        ' Enter stays with that list.
        If GetCustomControlIsDroppedDown(sender) Then Exit Sub
        Select Case e.KeyCode
            Case Keys.Enter
                ' Marking Enter handled stops the control's own Enter processing, so only the
                ' focus move below happens.
                e.Handled = True
                If e.Shift Then
                    ' Arguments mean backward, tab stops only, nested containers included, wrap
                    ' around; so Shift+Enter goes to the previous tab stop.
                    Me.SelectNextControl(sender, False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        ' btnSelect is switched off by SearchData whenever no search was started, so
        ' double-clicking a cleared grid does nothing.
        If btnSelect.Enabled Then SelectData()
    End Sub

    ''' <summary>
    ''' Keeps each visible column at least 5 wide after a drag; 5 is also the smallest width
    ''' RestoreColWidth will accept from the INI file.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        Dim wCe As FarPoint.Win.Spread.ColumnWidthChangeExtents
        Dim Ci As Integer
        With spd1_Main
            For Each wCe In e.ColumnList
                For Ci = wCe.FirstColumn To wCe.LastColumn
                    With .Columns(Ci)
                        ' Hidden columns keep whatever width they have, so only columns the user
                        ' can see are clamped.
                        If .Visible AndAlso .Width < 5.0 Then
                            .Width = 5.0
                        End If
                    End With
                Next
            Next
        End With

    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown
        ' Enter acts like the Select button, and marking it handled stops the grid from also
        ' moving to the next row.
        If e.KeyCode = Keys.Enter AndAlso btnSelect.Enabled Then
            e.Handled = True
            SelectData()
        End If
    End Sub

    Private Sub btnDenpyo_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(sender As System.Object, e As System.EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

#End Region

    ''' <summary>
    ''' Sets input limits: number ranges take up to 9 characters, date ranges accept 1901/01/01 to
    ''' 2999/12/31, and amount ranges take plus or minus 99999999999 with no decimals.
    ''' </summary>
    Private Sub SetNrmCtlProperty()

        With txtJyuNo_Fr
            .Format = gusrEditerCharSet_DenNo.Format       ' txtJyuNo_Frの書式設定
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            ' ErrCheck_Joken pads these values to 9 characters before comparing, so this limit
            ' keeps padded values the same length.
            .MaxLength = 9
        End With
        With txtJyuNo_To
            .Format = gusrEditerCharSet_DenNo.Format       ' txtJyuNo_Toの書式設定
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        With txtJyuYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtJyuYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ' The last-change date has only a lower bound, so it has no range check in ErrCheck_Joken.
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNoukiYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtNoukiYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With


        With txtDenpyoKin_Fr            ' 伝票金額
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            ' Allowing the field to be emptied matters because ErrCheck_Joken treats an empty
            ' bound as no bound and skips the range check.
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With
        With txtDenpyoKin_To            ' 伝票金額
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True
            .SetInputFields(11, 0, "")
        End With

    End Sub

    ''' <summary>
    ''' Returns 0 on success and -255 with PO_ErrMsg set on any exception. txtInpmanCd gets its own
    ''' shortcut setup first, and its name is then passed in the list given to SetShortcuts for the
    ''' whole form.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        SetShortcutsAll = -255

        Dim sCtlNms As List(Of String) = New List(Of String)

        Try

            PO_ErrMsg = ""
            sCtlNms.Clear()

            sCtlNms.Add(txtInpmanCd.Name)

            SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)

            SetShortcuts(Me, GcShortcut1, sCtlNms.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class and method name; the other catch blocks build their messages the same way.
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' For columns 0 to 17, reads "ColWidth_" plus the colIdx name of the column and applies it
    ''' only to visible columns whose stored value is numeric and at least 5. A stored "3" or a
    ''' missing key leaves the designer width, while "120" sets 120.
    ''' </summary>
    Private Sub RestoreColWidth()

        Dim wErrMsg As String = ""
        Dim wIniValue As String = ""
        Dim wRet As Integer
        Dim wColNo As Integer

        Try
            For wColNo = 0 To 17
                With spd1_Main.Columns(wColNo)
                    If .Visible Then
                        wRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(wColNo, colIdx).ToString, wIniValue)
                        ' IsNumeric runs first, and AndAlso stops before CInt when it fails. CInt
                        ' rounds fractional text, so a stored "85.5" becomes 86 and "84.5" becomes
                        ' 84.
                        If wRet = 0 AndAlso IsNumeric(wIniValue) AndAlso CInt(wIniValue) >= 5 Then
                            .Width = CInt(wIniValue)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            wErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Writes all 18 columns, hidden ones included, as CStr of the width. There is no Try here, so
    ''' an exception from Com05_IniSet goes to the caller.
    ''' </summary>
    Private Sub SaveColWidth()

        Dim wColNo As Integer

        For wColNo = 0 To 17
            Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(wColNo, colIdx).ToString, CStr(spd1_Main.Columns(wColNo).Width))
        Next

    End Sub


    ''' <summary>
    ''' A disabled state panel gets lockedBackColor, and an enabled one goes back to Transparent so
    ''' the parent background shows through.
    ''' </summary>
    Private Sub ChangeEnabled_JyuState(ByVal PI_Enabled As Boolean)

        With pnlJyuState
            If PI_Enabled Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    ''' <summary>
    ''' Shows or hides the detail condition area by resizing grpJoken2 to one of two stored heights
    ''' and disabling the hidden panel. m_IsDispJoken2 records the state, which SearchData reads
    ''' before moving focus into the area. The button caption shows the sign for the next toggle.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        If PI_IsDisp Then
            With pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Disp
            btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            grpJoken2.Height = m_nGrpJoken2Height_Hide
            btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If

    End Sub

    ''' <summary>
    ''' Resets every condition to its startup default; errors are reported in a message box instead
    ''' of being returned.
    ''' </summary>
    Private Sub InitJoken()

        Dim wErrMsg As String = ""

        Try

            With txtTokskCd
                ' CdCheck runs after the code is cleared, so anything it derives from the code is
                ' recomputed for the empty value.
                .Text = "" : .CdCheck()
            End With
            txtTokskNm_Like.Text = ""

            txtJDataNo_Fr.Text = ""
            txtJDataNo_To.Text = ""

            ' Default_JyuState is a bit set: 1, 2, 4 and 8 each tick one box, so 6 ticks Mit and
            ' Jyu only. A value of 0 unticks all four, and ErrCheck_Joken then refuses to search
            ' until one is ticked.
            chkJyuState_Nai.Checked = (m_InitialCond.Default_JyuState And 1) = 1
            chkJyuState_Mit.Checked = (m_InitialCond.Default_JyuState And 2) = 2
            chkJyuState_Jyu.Checked = (m_InitialCond.Default_JyuState And 4) = 4
            chkJyuState_Sit.Checked = (m_InitialCond.Default_JyuState And 8) = 8

            txtJyuNo_Fr.Text = ""
            txtJyuNo_To.Text = ""

            ' Any value other than Mi or All, including an unknown one, falls back to
            ' radSyukkaFl_Any.
            Select Case m_InitialCond.Default_SyukkaFl
                Case FK03Jyu.genmFK03InitialCond_SyukkaFl.Mi : radSyukkaFl_Mi.Checked = True
                Case FK03Jyu.genmFK03InitialCond_SyukkaFl.All : radSyukkaFl_All.Checked = True
                Case Else : radSyukkaFl_Any.Checked = True
            End Select

            txtJyuYmd_Fr.Text = m_sSearchYmd_1_Def
            txtJyuYmd_To.Text = m_sSearchYmd_2_Def

            txtLastChgYmd_Fr.Text = ""

            If m_InitialCond.Default_LogData = FK03Jyu.genmFK03JyuInitialCond_LogData.Include Then
                radLogData_Include.Checked = True
            Else
                radLogData_Declude.Checked = True
            End If

            txtNoukiYmd_Fr.Text = "" : txtNoukiYmd_To.Text = ""

            txtBusyoNm_Like.Text = ""

            With txtNounyuCd
                .Text = "" : .CdCheck()
            End With

            txtGotantou_Like.Text = ""

            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                ' With the LoginJigyou setting, the combo is positioned on gstrInpJigyou through
                ' FK04_GetComboSelectIndex; otherwise it goes to the first item.
                FK04_GetComboSelectIndex(cboJigyou, gstrInpJigyou, True, 0, 0)
            Else
                cboJigyou.SelectedIndex = 0
            End If

            With txtBukaCd
                .Text = "" : .CdCheck()
            End With
            With txtTanCd
                .Text = "" : .CdCheck()
            End With

            txtTekiNm_Like.Text = ""

            txtTokskTno.Text = ""

            With txtHinCd
                .Text = "" : .CdCheck()
            End With

            txtKenmei_Like.Text = ""
            txtHinNm_Like.Text = ""
            ' Setting index 0 needs at least one item; an empty combo throws, and the Catch below
            ' shows the exception message.
            cboHinSyu.SelectedIndex = 0

            txtBikou_Like.Text = ""

            txtDenpyoKin_Fr.Text = "" : txtDenpyoKin_To.Text = ""

            radCheckMk_Any.Checked = True

            With txtInpmanCd
                .Text = "" : .CdCheck()
            End With

            ' The default sort is by change date, newest first.
            radSortField_ChgYmd.Checked = True

            radSortOrder_Desc.Checked = True

        Catch ex As Exception
            Dim sTrace As New StackTrace()
            Dim sFrame As StackFrame = sTrace.GetFrame(0)

            wErrMsg = ex.Message & vbNewLine & vbNewLine _
                    & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                    & sFrame.GetMethod.Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Hides condition inputs, their labels and grid columns 5, 9 and 13 according to global
    ''' feature flags, and renames the due-date label when the detail flag is on. Returns 0, or -255
    ''' with PO_ErrMsg. Hidden grid columns are then skipped by RestoreColWidth and by the
    ''' minimum-width rule.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        DispSetting_By_DenpyoKinou = -255

        Try

            PO_ErrMsg = ""

            If gunyUSE_KENMEI <> genmKyokaKbn.Ari Then
                lblKenmei_Title.Visible = False
                With txtKenmei_Like
                    .Enabled = False
                    .Visible = False
                End With
                lblKenmei_Fukumu.Visible = False
                spd1_Main.Columns(5).Visible = False
            End If

            If gkinoJYU_USE_NOUNYUSAKI = False Then
                lblNounyu_Title.Visible = False
                With txtNounyuCd
                    .Enabled = False
                    .Visible = False
                End With
                lblNounyuRm.Visible = False
                spd1_Main.Columns(9).Visible = False
            End If

            If gkinoJYU_USE_TOKSKTNO = False Then
                lblTokskTno_Title.Visible = False
                With txtTokskTno
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(13).Visible = False
            End If

            ' Unlike the three blocks above, this flag hides only condition controls and no grid
            ' column.
            If gkinoJYU_USE_TEKIYOU = False Then
                lblTekiNm_Title.Visible = False
                With txtTekiNm_Like
                    .Enabled = False
                    .Visible = False
                End With
                lblTekiNm_Fukumu.Visible = False
            End If

            If gkinoJYU_USE_NOUKIMEISAI Then
                lblNouki_Title.Text = "明細納期"
            End If

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' First pass: each direct child of pnlJoken2 whose type name is exactly "Panel" is disabled
    ''' and given height 0 if none of its children is visible, and a panel with no children at all
    ''' is collapsed too. Second pass: the lowest bottom edge among those panels plus 24 becomes the
    ''' shown height. For example, bottoms of 30, 30 (collapsed) and 90 give 114.
    ''' </summary>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer

        ShrinkJoken2Panel = -255

        Dim wHasVisiDescendant As Boolean
        Dim wCtl As Control
        Dim wMaxBottom As Integer
        Dim wCtl2 As Control = New Control

        wCtl = New Control
        wMaxBottom = 0

        Try
            PO_ErrMsg = ""

            'Panelのenabled状態とheightを実状に合わせる
            For Each wCtl2 In pnlJoken2.Controls
                ' The check uses the exact type name, so a class derived from Panel does not match
                ' and is left untouched.
                If wCtl2.GetType.Name = "Panel" Then
                    wHasVisiDescendant = False
                    For Each wCtl In wCtl2.Controls
                        ' Visible reads false whenever any parent is hidden, so this has to run
                        ' while pnlJoken2 is displayed; otherwise every inner panel would
                        ' collapse.
                        If wCtl.Visible Then
                            wHasVisiDescendant = True : Exit For
                        End If
                    Next
                    If wHasVisiDescendant = False Then
                        With wCtl2
                            .Enabled = False : .Height = 0
                        End With
                    End If
                End If
            Next

            'Panelのうち一番下にあるコントロールの下端位置(Top + Height)を求める
            For Each wCtl2 In pnlJoken2.Controls
                If wCtl2.GetType.Name = "Panel" Then
                    With wCtl2
                        If .Top + .Height > wMaxBottom Then
                            wMaxBottom = .Top + .Height
                        End If
                    End With
                End If
            Next
            '求めた下端位置(即ちPanelの高さ)に24pixelの余裕をみたものをもとの高さに置き換える
            m_nGrpJoken2Height_Disp = CInt(wMaxBottom) + 24

            ShrinkJoken2Panel = 0

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Trims every text condition in place, so the user sees the trimmed values and later steps
    ''' read them. It then runs the range checks in order, and the first failure sets PO_ErrMsg and
    ''' PO_FocusCtl and leaves the result at -255. It returns 0 only when every check passes, and a
    ''' check is skipped when either bound is empty.
    ''' </summary>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer

        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            With txtTokskCd
                .Text = .Text.Trim
            End With
            With txtTokskNm_Like
                .Text = .Text.Trim
            End With
            With txtJDataNo_Fr
                .Text = .Text.Trim
            End With
            With txtJDataNo_To
                .Text = .Text.Trim
            End With
            With txtJyuNo_Fr
                .Text = .Text.Trim
            End With
            With txtJyuNo_To
                .Text = .Text.Trim
            End With
            With txtNounyuCd
                .Text = .Text.Trim
            End With
            With txtBusyoNm_Like
                .Text = .Text.Trim
            End With
            With txtGotantou_Like
                .Text = .Text.Trim
            End With
            With txtBukaCd
                .Text = .Text.Trim
            End With
            With txtTanCd
                .Text = .Text.Trim
            End With
            With txtTekiNm_Like
                .Text = .Text.Trim
            End With
            With txtTokskTno
                .Text = .Text.Trim
            End With
            With txtHinCd
                .Text = .Text.Trim
            End With
            With txtKenmei_Like
                .Text = .Text.Trim
            End With
            With txtHinNm_Like
                .Text = .Text.Trim
            End With
            With txtBikou_Like
                .Text = .Text.Trim
            End With
            With txtInpmanCd
                .Text = .Text.Trim
            End With

            If txtJDataNo_Fr.Text <> "" AndAlso txtJDataNo_To.Text <> "" Then
                ' Compared as integers, so "9" to "10" passes. Non-numeric text makes CInt throw;
                ' the Catch then returns the exception text with no focus control.
                If CInt(txtJDataNo_Fr.Text) > CInt(txtJDataNo_To.Text) Then
                    PO_ErrMsg = "見積Noの範囲指定が不正です。"
                    PO_FocusCtl = txtJDataNo_To
                    Exit Try
                End If
            End If

            ' With all four boxes unticked no row could match, so this is rejected and focus goes
            ' to chkJyuState_Mit.
            If chkJyuState_Nai.Checked = False AndAlso _
               chkJyuState_Mit.Checked = False AndAlso _
               chkJyuState_Jyu.Checked = False AndAlso _
               chkJyuState_Sit.Checked = False Then
                PO_ErrMsg = "状況が全てOFFだと該当するデータはありません。"
                PO_FocusCtl = chkJyuState_Mit
                Exit Try
            End If

            If txtJyuNo_Fr.Text <> "" AndAlso txtJyuNo_To.Text <> "" Then
                ' Numbers are compared as text padded with spaces to 9 characters, so "99" becomes
                ' "       99" and sorts before "      100". Without the padding, "99" would sort
                ' after "100".
                If txtJyuNo_Fr.Text.PadLeft(9) > txtJyuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "受注Noの範囲指定が不正です。"
                    PO_FocusCtl = txtJyuNo_To
                    Exit Try
                End If
            End If

            If Trim(txtJyuYmd_Fr.Text) <> "" AndAlso Trim(txtJyuYmd_To.Text) <> "" Then
                ' This is a plain string comparison, so it matches date order only while both
                ' values share a fixed-width year-first form such as 1901/01/01.
                If txtJyuYmd_Fr.Text > txtJyuYmd_To.Text Then
                    PO_ErrMsg = "受注日の範囲指定が不正です。"
                    PO_FocusCtl = txtJyuYmd_To
                    Exit Try
                End If
            End If

            If Trim(txtNoukiYmd_Fr.Text) <> "" AndAlso Trim(txtNoukiYmd_To.Text) <> "" Then
                If txtNoukiYmd_Fr.Text > txtNoukiYmd_To.Text Then
                    PO_ErrMsg = "納期の範囲指定が不正です。"
                    PO_FocusCtl = txtNoukiYmd_To
                    Exit Try
                End If
            End If

            If txtDenpyoKin_Fr.Text <> "" AndAlso txtDenpyoKin_To.Text <> "" Then
                ' Compared as Decimal, so a range of -5 to 3 passes and 3 to -5 is rejected.
                If CDec(txtDenpyoKin_Fr.Text) > CDec(txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = txtDenpyoKin_To
                    Exit Try
                End If
            End If

            ErrCheck_Joken = 0

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Disables the form and starts bgwKnsk. When PI_RefreshOnly is True, validation and SQL
    ''' building are skipped and the query reuses m_sSql from the previous search. Once the worker
    ''' has started, the Finally block leaves the form disabled, so re-enabling has to happen when
    ''' the background work ends.
    ''' </summary>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        Dim wErrMsg As String = ""
        Dim wFocusCtl As Control = Nothing
        Dim wBgwStarted As Boolean = False

        Try
            Me.Enabled = False
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            ' The grid is emptied before validation, so a rejected search also leaves it empty.
            spd1_Main.RowCount = 0

            If m_RefreshOnly_On_Knsk = False Then
                If ErrCheck_Joken(wFocusCtl, wErrMsg) <> 0 Then Exit Try
                If MakeSqlRead(m_sSql, wErrMsg) <> 0 Then
                    Exit Try
                End If
            End If

            ' The previous DataSet is disposed before a new empty one replaces it for the worker
            ' to fill.
            If m_ds IsNot Nothing Then
                m_ds.Dispose() : m_ds = Nothing
            End If
            m_ds = New DataSet

            ' RunWorkerAsync throws if the worker is still busy; that reaches the Catch and the
            ' cleanup below, although the disabled form normally prevents a second start.
            bgwKnsk.RunWorkerAsync()

            wBgwStarted = True

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            wErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name

        Finally
            ' Runs only when the worker never started: it clears the results, m_sSql and the
            ' Select button, then re-enables the form. The two inner Try blocks keep a failure
            ' here from stopping the error message.
            If wBgwStarted = False Then
                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = "" : btnSelect.Enabled = False
                Catch ex As Exception
                End Try
                Me.Enabled = True
                Try
                    If wFocusCtl IsNot Nothing Then
                        ' When the error control's direct parent name starts with pnlJoken2, the
                        ' detail area is opened first. A control in a hidden, disabled panel
                        ' cannot take focus.
                        If wFocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            '左詳細パネルにフォーカスを当てようとしている状況下、左詳細パネルが非表示なら
                            If Not m_IsDispJoken2 Then DispJoken2(True)
                        End If
                        If wFocusCtl.Enabled Then wFocusCtl.Focus()
                    End If
                    wFocusCtl = Nothing
                Catch ex As Exception
                End Try
                If wErrMsg <> "" Then MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

    ''' <summary>
    ''' Selecting all first clears the selection, then adds one range covering every row and column,
    ''' so repeated clicks do not stack duplicate ranges. With zero rows nothing is added.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim wErrMsg As String = ""

        Try
            Dim wsht As FarPoint.Win.Spread.SheetView = spd1_Main

            If PI_Select Then
                wsht.Models.Selection.ClearSelection()
                If wsht.RowCount > 0 Then
                    wsht.Models.Selection.AddSelection(0, 0, wsht.RowCount, wsht.ColumnCount)
                End If
            Else
                wsht.Models.Selection.ClearSelection()
            End If
            wsht = Nothing

        Catch ex As Exception
            Dim sTrace As New StackTrace
            Dim sFrame As StackFrame = sTrace.GetFrame(0)
            wErrMsg = ex.Message & vbNewLine & vbNewLine _
                & sFrame.GetMethod.ReflectedType.ToString & vbNewLine _
                & sFrame.GetMethod.Name
        Finally
            If wErrMsg <> "" Then
                MessageBox.Show(wErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub

End Class
