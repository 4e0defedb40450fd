' Partial form class covering the startup and event wiring of a searchable list screen, with its
' grid, its condition panel and a window layout that persists between runs. The constructor sets
' every field and then runs MyInitialize. MyInitialize configures the grid, combos, default search
' date and the optional controls from the initial conditions passed in. Load restores the layout
' from an INI section named after this form and its owner. Keys and buttons funnel into shared
' routines such as SearchData, SelectData and DispJoken2. A user close hides the form unless
' FK03Sir.m_SansyoInfo.LetFormClose is set, and Disposed writes the layout back.
Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

    Public Sub New(PI_InitialCond As FK03Sir.gtypFK03SirInitialCond)
        MyBase.New()
        ' Fields are given their starting values before InitializeComponent runs, so any handler
        ' fired during control setup sees defined values. m_nSelectRowIdx = -1 means no row is
        ' chosen, and m_IsFirstCall = True makes the first Load take the full setup branch.
        m_sSearchYmd_1_Def = ""
        m_sSearchYmd_2_Def = ""
        m_nGrpJoken2Height_Disp = 171
        m_nGrpJoken2Height_Hide = 20
        m_IsDispJoken2 = True
        m_ds = Nothing
        m_sSql = ""
        m_nSelectRowIdx = -1
        m_IsFirstCall = True
        m_RefreshOnly_On_Knsk = False
        m_sIniSectionNm = ""
        m_sBgErrMsg = ""
        InitializeComponent()
        Dim sErrMsg As String = ""

        Try
            m_InitialCond = PI_InitialCond
            ' MyInitialize returns 0 only when every step succeeds and otherwise leaves its
            ' message in sErrMsg, which the Finally block reports.
            If MyInitialize(sErrMsg) <> 0 Then Exit Try

        Catch ex As Exception
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString + vbCrLf + sf.GetMethod.Name
        Finally
            ' Any message, whether from MyInitialize or from the Catch, is shown, and DialogResult
            ' is set to Abort so the caller can tell that setup failed.
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

    Private Function MyInitialize(ByRef PO_ErrMsg As String) As Integer
        ' The default of -255 is returned for any early Exit Try or exception; only the final
        ' assignment near the end turns it into success.
        Dim nRet As Integer = -255
        Dim nRtn As Integer
        Dim i As Integer

        Try
            PO_ErrMsg = ""

            spd1.TabStripPolicy = FarPoint.Win.Spread.TabStripPolicy.Always
            spd1.Dock = DockStyle.Fill
            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)

            With spd1_Main
                .Columns(-1).Resizable = True
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' Whole-row selection plus MultiSelect or RowMode decides how FormClosing reads
                ' the chosen row later: from GetSelection in multi-select mode, or from
                ' ActiveRowIndex otherwise.
                spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Rows
                If m_InitialCond.CanMultiSelect Then
                    .OperationMode = FarPoint.Win.Spread.OperationMode.MultiSelect
                Else
                    .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
                End If
                ' Automatic column generation is off, so exactly 18 columns exist and column i
                ' binds to the field named by colIdx value i. A DataSource column with no matching
                ' colIdx name is not displayed.
                .AutoGenerateColumns = False
                .DataAutoCellTypes = False
                .DataAutoSizeColumns = False
                .ColumnCount = 18
                For i = 0 To 17
                    .Columns(i).DataField = CType(i, colIdx).ToString
                Next
                .DataSource = Nothing
                .RowCount = 0
            End With
            ' Column 4 is always hidden, while column 0 is shown or hidden further down depending
            ' on the log-data setting.
            spd1_Main.Columns(4).Visible = False

            SetNrmCtlProperty()

            ' Shortcut setup treats any nonzero return as failure, whereas the combo loaders below
            ' fail only on a negative return, so zero or positive results are accepted.
            nRtn = SetShortcutsAll(PO_ErrMsg)
            If nRtn <> 0 Then Exit Try

            nRtn = FK04.FK04_SetCombo_Jigyou(True, PO_ErrMsg, cboJigyou)
            If nRtn < 0 Then Exit Try

            nRtn = FK04.FK04_SetCombo_HinSyu(True, "5", PO_ErrMsg, cboHinSyu)
            If nRtn < 0 Then Exit Try

            ' The server time's first seven characters plus "/01" give the first day of the
            ' current month, which is then moved back three months and formatted as yyyyMMdd. A
            ' server time in the fifth month, for example, gives the first day of the second
            ' month. InitJoken is called after this, so the default is ready before the conditions
            ' are reset.
            m_sSearchYmd_1_Def = Com06.Com06_ToDate(FK01.gcnnMain.GetSvrTime(False).Substring(0, 7) & "/01", Com06.DATESTR_TYPE.SLASH_YMD).AddMonths(-3).ToString("yyyyMMdd", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            m_sSearchYmd_2_Def = ""
            InitJoken()

            nRtn = DispSetting_By_DenpyoKinou(PO_ErrMsg)
            If nRtn <> 0 Then Exit Try

            ' When log data is out of use, its label and panel are both hidden and disabled, so
            ' they cannot take focus or input.
            If m_InitialCond.Default_LogData = FK03Sir.genmFK03SirInitialCond_LogData.OutOfUse Then
                lblLogData_Title.Visible = False
                With pnlLogData
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(0).Visible = False
            Else
                lblLogData_Title.Visible = True
                With pnlLogData
                    .Enabled = True
                    .Visible = True
                End With
                spd1_Main.Columns(0).Visible = True
            End If

            If m_InitialCond.CanMultiSelect Then
                btnAll.Visible = True
                btnNone.Visible = True
            Else
                btnAll.Visible = False
                btnNone.Visible = False
            End If

            If m_InitialCond.CanUseDenpyoHyouji Then
                btnDenpyo.Visible = True
            Else
                btnDenpyo.Visible = False
            End If

            ' Select starts disabled, and the Enter, double-click and F5 paths all check
            ' btnSelect.Enabled before calling SelectData.
            btnSelect.Enabled = False

            nRet = 0

        Catch ex As Exception
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try

        Return nRet
    End Function

    Private Sub FRM_FK03_SIR_Load(sender As Object, e As EventArgs) Handles Me.Load
        Dim nRtn As Integer
        Dim sErrMsg As String = ""
        Dim sValue As String = ""

        If m_IsFirstCall Then
            ' The INI section name combines this form's name with its owner's name, so each
            ' calling screen keeps its own layout. Owner must be set before the form is shown,
            ' because Owner.Name is read here.
            m_sIniSectionNm = Me.Name & " <= " & Owner.Name

            RestoreColWidth()

            ' A failure to shrink the condition panel is reported but does not stop the rest of
            ' the load.
            nRtn = ShrinkJoken2Panel(sErrMsg)
            If nRtn <> 0 Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            DispJoken2(m_IsDispJoken2)

            nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", sValue)
            If nRtn = 0 AndAlso IsNumeric(sValue) Then
                ' The stored value is a FormWindowState number. 2 (Maximized) is restored as is, 1
                ' (Minimized) places the form at the right and top instead of reopening it
                ' minimized, and 0 (Normal) restores each saved bound that is present and numeric.
                Select Case CInt(sValue)
                    Case 2
                        Me.WindowState = FormWindowState.Maximized
                    Case 1
                        Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
                    Case Else
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", sValue)
                        If nRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Left = CInt(sValue)
                        End If
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", sValue)
                        If nRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Top = CInt(sValue)
                        End If
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", sValue)
                        If nRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Width = CInt(sValue)
                        End If
                        nRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", sValue)
                        If nRtn = 0 AndAlso IsNumeric(sValue) Then
                            Me.Height = CInt(sValue)
                        End If
                End Select
            Else
                ' With no usable saved state, as on the first run, the form is placed at the right
                ' and top.
                Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            End If

            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
                SearchData(False)
            End If
        ElseIf m_sSql <> "" AndAlso m_ds IsNot Nothing Then
            SearchData(True)
        ElseIf FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then
            SearchData(False)
        End If

        m_IsFirstCall = False
    End Sub

    Private Sub FRM_FK03_SIR_EnabledChanged(sender As Object, e As EventArgs) Handles Me.EnabledChanged
        With Me
            ' Disabling the form switches to the wait cursor and starts the progress animation,
            ' and re-enabling reverses both, so long work can signal itself just by toggling
            ' Enabled.
            If .Enabled Then
                .Cursor = Cursors.Default
                .Ani_ProgressRev1.EndDsp()
            Else
                .Cursor = Cursors.WaitCursor
                .Ani_ProgressRev1.StartDsp()
            End If
        End With
    End Sub

    Private Sub FRM_FK03_SIR_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Each shortcut runs only when its button is enabled, focuses that button and then calls
        ' the same routine as its Click handler, so keyboard and mouse take identical paths.
        ' Setting Handled stops the key from going on to the focused control.
        Select Case e.KeyCode
            Case Keys.F1
                If btnSearch.Enabled Then
                    e.Handled = True
                    btnSearch.Focus()
                    SearchData(False)
                End If
            Case Keys.F8
                If btnSyousai.Enabled Then
                    e.Handled = True
                    btnSyousai.Focus()
                    DispJoken2(Not m_IsDispJoken2)
                End If
            Case Keys.F10
                If btnDenpyo.Enabled AndAlso m_InitialCond.CanUseDenpyoHyouji Then
                    e.Handled = True
                    btnDenpyo.Focus()
                    DenpyoHyouji()
                End If
            Case Keys.A
                ' Alt+A and Alt+C also require multi-select mode, matching the visibility set for
                ' btnAll and btnNone in MyInitialize.
                If e.Alt And m_InitialCond.CanMultiSelect And btnAll.Enabled Then
                    e.Handled = True
                    btnAll.Focus()
                    SelectRowsAllOrNone(True)
                End If
            Case Keys.C
                If e.Alt And m_InitialCond.CanMultiSelect And btnNone.Enabled Then
                    e.Handled = True
                    btnNone.Focus()
                    SelectRowsAllOrNone(False)
                End If
            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    btnSelect.Focus()
                    SelectData()
                End If
            Case Keys.Escape
                If btnCancel.Enabled Then
                    e.Handled = True
                    btnCancel.Focus()
                    Me.Close()
                End If
        End Select
    End Sub

    Private Sub FRM_FK03_SIR_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' Closes driven by the system, the MDI parent or the owner form go ahead unchanged.
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
            Case Else
                ' Any other close, such as the Cancel button, Escape or the window's close box, is
                ' cancelled and the form is hidden instead, so its grid and search state stay
                ' alive for the next show. The chosen row index, or -1 when none, is recorded
                ' first.
                If Not FK03Sir.m_SansyoInfo.LetFormClose Then
                    With spd1_Main
                        If m_InitialCond.CanMultiSelect Then
                            If .SelectionCount > 0 Then
                                m_nSelectRowIdx = .GetSelection(0).Row
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        Else
                            If .ActiveRowIndex >= 0 Then
                                m_nSelectRowIdx = .ActiveRowIndex
                            Else
                                m_nSelectRowIdx = -1
                            End If
                        End If
                    End With
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    Private Sub FRM_FK03_SIR_Disposed(sender As Object, e As EventArgs) Handles Me.Disposed
        Try
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If

            ' Layout is saved only when Load set the INI section name. A form disposed before
            ' loading therefore writes nothing. Any error while saving is ignored so that disposal
            ' finishes.
            If m_sIniSectionNm <> "" Then
                SaveColWidth()
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "WindowState", CStr(CInt(Me.WindowState)))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenLeft", CStr(Me.Left))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenTop", CStr(Me.Top))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenWidth", CStr(Me.Width))
                Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "GamenHeight", CStr(Me.Height))
            End If
        Catch ex As Exception
        End Try
    End Sub

    Private Sub NrmCtl_GotFocus(sender As Object, e As EventArgs) Handles txtLastChgYmd_Fr.GotFocus, txtDenYmd_Fr.GotFocus, txtDenYmd_To.GotFocus
        ' The sender is matched by type name, and text is selected only when the date control
        ' holds a value: two characters starting at index 4.
        If TypeName(sender) = "Ctl_GcColorDate" Then
            With CType(sender, Ctl_GcColorDate)
                If Not IsNothing(.Value) Then
                    .SelectionStart = 4
                    .SelectionLength = 2
                End If
            End With
        End If
    End Sub

    Private Sub cboUnEditableFirstBlank_KeyDown(sender As Object, e As KeyEventArgs) Handles cboJigyou.KeyDown, cboHinSyu.KeyDown
        ' Keys typed while the dropdown list is open are left to the list.
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Delete, Keys.Back
                e.Handled = True
                With CType(sender, Ctl_GcColorCombo)
                    ' Delete or Backspace resets the combo to its first item and marks it
                    ' Modified. It does nothing when the combo is disabled, read-only or already
                    ' on index 0.
                    If .Enabled AndAlso Not .ReadOnly AndAlso .SelectedIndex <> 0 Then
                        .SelectedIndex = 0
                        .Modified = True
                    End If
                End With
        End Select
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(sender As Object, e As EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(sender As Object, e As EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    Private Sub txtInpmanCd_KeyDown(sender As Object, e As KeyEventArgs) Handles txtInpmanCd.KeyDown
        If CtlDef.GetCustomControlIsDroppedDown(sender) Then Exit Sub

        Select Case e.KeyCode
            Case Keys.Return
                e.Handled = True
                ' Shift+Enter moves focus back to the previous control in tab order. A plain Enter
                ' moves to the search button without running the search.
                If e.Shift Then
                    Me.SelectNextControl(CType(sender, Control), False, True, True, True)
                Else
                    btnSearch.Focus()
                End If
        End Select
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If btnSelect.Enabled Then
            SelectData()
        End If
    End Sub

    Private Sub spd1_ColumnWidthChanged(sender As Object, e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged
        Dim ext As FarPoint.Win.Spread.ColumnWidthChangeExtents
        Dim i As Integer

        With spd1_Main
            For Each ext In e.ColumnList
                For i = ext.FirstColumn To ext.LastColumn
                    With .Columns(i)
                        ' Visible columns cannot be dragged narrower than 5 pixels, so a user
                        ' cannot lose a column by shrinking it to nothing. Hidden columns are
                        ' skipped.
                        If .Visible AndAlso .Width < 5 Then
                            .Width = 5
                        End If
                    End With
                Next
            Next
        End With
    End Sub

    Private Sub spd1_KeyDown(sender As Object, e As KeyEventArgs) Handles spd1.KeyDown
        ' Enter in the grid confirms the selection in the same way as F5 or a double-click, but
        ' only when Select is enabled.
        If e.KeyCode = Keys.Return AndAlso btnSelect.Enabled Then
            e.Handled = True
            SelectData()
        End If
    End Sub

    Private Sub btnDenpyo_Click(sender As Object, e As EventArgs) Handles btnDenpyo.Click
        DenpyoHyouji()
    End Sub

    Private Sub btnAll_Click(sender As Object, e As EventArgs) Handles btnAll.Click
        SelectRowsAllOrNone(True)
    End Sub

    Private Sub btnNone_Click(sender As Object, e As EventArgs) Handles btnNone.Click
        SelectRowsAllOrNone(False)
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub
End Class
