' Switches the form between modes and sets up its spread and child controls. SubChangeMode takes a
' MyMode value and does the following: it shows or hides the key, header and body groups, sets
' read-only and enabled states on the key fields, sets each of the function keys F5 to F11 through
' SyoriBtnChg, updates the mode and info labels, and records the mode in m_Mode as its last step.
' The "_1" modes show only the key group; the "_2" modes lock the key panel and show the header
' and body groups. The recursive helpers walk Panel and GroupBox children to toggle Enabled, reset
' Modified or turn on AllowDrop. SpdInitialize hides spread columns that no displayed field
' covers, and ShowEditor moves the active cell and overlays m_curEditor on it.
Imports System.ComponentModel
Imports FarPoint.Win.Spread
Imports GrapeCity.Win.Editors


Namespace MiteRio
Partial Public Class FRM_D45_001
    Inherits FRM_COM01_001


    '===========================================================================================
    ' 変数定義
    '===========================================================================================

    '===========================================================================================
    ' 定数定義
    '===========================================================================================


    '============================================================================================================================
    '   Accessor
    '============================================================================================================================

#Region "Accessor"
#End Region

    '============================================================================================================================
    '   Constructor
    '============================================================================================================================

#Region "Constructor"
#End Region

    '============================================================================================================================
    '   Method
    '============================================================================================================================

#Region "Method"

#Region "画面・モード操作"
    ''' <summary>
    ''' Because m_Mode is assigned only after every step succeeds, an exception leaves m_Mode at the
    ''' previous mode even though some controls may already have changed.
    ''' </summary>
    Private Sub SubChangeMode(ByVal PI_Mode As MyMode)
        Dim w_ErrMsg As String = ""
        Try
            Select Case PI_Mode
                Case MyMode.InitErr
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    With grpKey
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    ' In this branch every one of the function keys F5 to F11 is set to OutOfUse.
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_1
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    SetChildCtrlEnabled(CType(pnlKey, Control), True)
                    ' The key number is typed by hand only when SAIBANHOU is Nyuryoku; otherwise
                    ' the field is read-only and its title changes to the provisional-number
                    ' caption.
                    If m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        lblDenNo_Title.Text = "契約No"
                        txtKykNo.ReadOnly = False
                    Else
                        lblDenNo_Title.Text = "仮No"
                        txtKykNo.ReadOnly = True
                    End If
                    ' The side button uses visibility value 0 here and value 1 in the Edit_1 and
                    ' Delete_1 branch. InitChildCtrlAllowDrop skips any text box whose first side
                    ' button has value 0.
                    txtKykNo.SideButtons(0).Visible = CType(0, ButtonVisibility)
                    txtMitNo.ReadOnly = False
                    ' The customer code can be typed only while txtMitNo is blank after trimming,
                    ' so a text of spaces only also counts as blank.
                    If Trim(txtMitNo.Text) = "" Then
                        txtTokskCd.ReadOnly = False
                    Else
                        txtTokskCd.ReadOnly = True
                    End If
                    txtTokskNm1.ReadOnly = False
                    txtTokskNm2.ReadOnly = False
                    pnlKykUriType.Enabled = True
                    pnlKykUriType.BackColor = Color.Transparent
                    cboTaxProcFl.ReadOnly = False
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.InUse)
                    ' CInt(True) is -1 in VB, so multiplying by -1 maps a set flag to state value
                    ' 1 and a cleared flag to 0. Here either the Edit flag or the Syokai flag
                    ' makes F8 value 1.
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                ' Edit and Delete share their setup; only F8 and F9 differ below. The key that
                ' belongs to the current mode is InUse, and the other key follows its m_Kengen
                ' flag.
                Case MyMode.Edit_1, MyMode.Delete_1
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", False)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The key panel's children are enabled before individual fields are made
                    ' read-only, because the "_2" modes leave them disabled.
                    SetChildCtrlEnabled(CType(pnlKey, Control), True)
                    lblDenNo_Title.Text = "契約No"
                    txtKykNo.ReadOnly = False
                    txtKykNo.SideButtons(0).Visible = CType(1, ButtonVisibility)
                    txtMitNo.ReadOnly = True
                    txtTokskCd.ReadOnly = True
                    txtTokskNm1.ReadOnly = True
                    txtTokskNm2.ReadOnly = True
                    pnlKykUriType.Enabled = False
                    pnlKykUriType.BackColor = CtlDef.lockedBackColor
                    cboTaxProcFl.ReadOnly = True
                    With grpBd
                        .Enabled = False
                        .Visible = False
                    End With
                    With grpHd
                        .Enabled = False
                        .Visible = False
                    End With
                    SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(m_Kengen.Add) * -1, SyoriBtnState))
                    If PI_Mode = MyMode.Edit_1 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.InUse)
                        SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(m_Kengen.Delete) * -1, SyoriBtnState))
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(m_Kengen.Edit Or m_Kengen.Syokai) * -1, SyoriBtnState))
                        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.InUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case MyMode.Add_2, MyMode.Edit_2, MyMode.Delete_2
                    FK01.FK01_SetMenuItemEnable(titleMenu, "得意先債権情報を表示(&U)", True)
                    With grpKey
                        .Enabled = True
                        .Visible = True
                    End With
                    ' The key panel is disabled first and chosen fields are re-enabled after it.
                    ' Reversing the order would let the recursive disable overwrite them.
                    SetChildCtrlEnabled(CType(pnlKey, Control), False)
                    ' Because And does not short-circuit, SAIBANHOU is read even when the mode is
                    ' not Add_2.
                    If PI_Mode = MyMode.Add_2 And m_Saiban.SAIBANHOU = FKDef.genmSaibanHou.Nyuryoku Then
                        With txtKykNo
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    ' The customer code stays enabled but read-only, so it shows normally without
                    ' being editable.
                    With txtTokskCd
                        .Enabled = True
                        .ReadOnly = True
                    End With
                    If PI_Mode <> MyMode.Delete_2 Then
                        With txtTokskNm1
                            .Enabled = True
                            .ReadOnly = False
                        End With
                        With txtTokskNm2
                            .Enabled = True
                            .ReadOnly = False
                        End With
                    End If
                    pnlKykUriType.Enabled = False
                    pnlKykUriType.BackColor = CtlDef.lockedBackColor
                    ' The close-date label and its field appear only when the contract's
                    ' KYK_URI_TYPE_FL equals MaeSieq.
                    lblSimeYmd_Title.Visible = (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq)
                    txtSimeYmd.Visible = (m_Target.KYK_URI_TYPE_FL = FKDef.genmKykUriTypeFl.MaeSieq)
                    With grpHd
                        .Enabled = True
                        .Visible = True
                    End With
                    ShrinkHeaderPanel("")
                    With grpBd
                        .Enabled = True
                        .Visible = True
                    End With
                    ' Once m_KykNew.ExistUriden is true, the schedule-making button is disabled.
                    ' The same flag also locks txtKykYmd when KYK_URI_TYPE_FL is 0.
                    btnMakeUriYotei.Enabled = Not m_KykNew.ExistUriden
                    Hyoji_chkChangeSeiq(PI_Mode)
                    If m_Target.KYK_URI_TYPE_FL = 0 Then
                        txtKykYmd.Enabled = Not m_KykNew.ExistUriden
                    End If
                    ' When EditValue is false, this block runs after the re-enabling above, so it
                    ' overrides it: every header child is disabled and the name fields are
                    ' disabled again.
                    If Not m_GamenKyoka.EditValue Then
                        SetChildCtrlEnabled(CType(pnlHd, Control), False)
                        txtTokskNm1.Enabled = False
                        txtTokskNm2.Enabled = False
                    End If
                    ' In Edit_2, F5 starts as OutOfUse. ChangeKosinBtnStateToCanUse can switch it
                    ' to CanUse later.
                    If PI_Mode = MyMode.Edit_2 Then
                        SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.OutOfUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F5, CType(CInt(m_GamenKyoka.DbKousin) * -1, SyoriBtnState))
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.CanUse)
                    ' These calls have no *-1, so a matching mode gives state value -1 and any
                    ' other mode gives 0. This differs from the 1/0 mapping used elsewhere in the
                    ' method.
                    SyoriBtnChg(SyoriBtnIdxCom.F7, CType(CInt(PI_Mode = MyMode.Add_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F8, CType(CInt(PI_Mode = MyMode.Edit_2), SyoriBtnState))
                    SyoriBtnChg(SyoriBtnIdxCom.F9, CType(CInt(PI_Mode = MyMode.Delete_2), SyoriBtnState))
                    ' F10 is offered only while editing, when the Add flag is set and SAIBANHOU is
                    ' not Nyuryoku.
                    If PI_Mode = MyMode.Edit_2 AndAlso m_Kengen.Add AndAlso m_Saiban.SAIBANHOU <> FKDef.genmSaibanHou.Nyuryoku Then
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
                    Else
                        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
                    End If
                    SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

                Case Else
                    ' The method does not return here. The label steps below still run and blank
                    ' the labels, m_Mode still takes this value, and the message is shown in
                    ' Finally.
                    w_ErrMsg = "入力パラメータが不正です。" & vbCrLf & "PI_Mode = " & CInt(PI_Mode) & "  SubChangeModeプロシージャ"
            End Select

            ' The three mode pairs map to a caption and a colour, for example Edit_1 and Edit_2
            ' both give the edit caption with gcolorModeEdt. Any other value clears the caption
            ' and makes the background transparent.
            With lblMode
                Select Case PI_Mode
                    Case MyMode.Add_1, MyMode.Add_2
                        .Text = "新規伝票"
                        .BackColor = FK01.gcolorModeNew
                    Case MyMode.Edit_1, MyMode.Edit_2
                        .Text = "伝票修正"
                        .BackColor = FK01.gcolorModeEdt
                    Case MyMode.Delete_1, MyMode.Delete_2
                        .Text = "伝票削除"
                        .BackColor = FK01.gcolorModeDel
                    Case Else
                        .Text = ""
                        .BackColor = Color.Transparent
                End Select
            End With

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The import caption appears only for an existing contract loaded into
                    ' m_KykOld whose IMPORT_FL is nonzero.
                    If m_KykOld.IMPORT_FL <> 0 Then
                        lblDenpyoSyu.Text = "インポート"
                    Else
                        lblDenpyoSyu.Text = ""
                    End If
                Case Else
                    lblDenpyoSyu.Text = ""
            End Select

            Select Case PI_Mode
                Case MyMode.Edit_2, MyMode.Delete_2
                    ' The update time and the entry person come from m_KykOld, so it must be
                    ' loaded before this method switches into Edit_2 or Delete_2.
                    lblDenpyoInfo.Text = "更新日時：" & m_KykOld.CHG_YMD & vbCrLf & "入力担当者：" & m_KykOld.INPMAN_RM
                Case Else
                    lblDenpyoInfo.Text = ""
            End Select

            m_Mode = PI_Mode

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message names the declaring class
            ' and the method.
            Dim w_sf As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_sf.GetMethod.ReflectedType.ToString & vbCrLf & w_sf.GetMethod.Name
        Finally
            If w_ErrMsg <> "" Then
                ' The Finally block reports both the invalid-mode message and any caught
                ' exception, in one exclamation dialog titled C_GAMEN_NAME.
                MessageBox.Show(w_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "画面の初期化処理"
    ''' <summary>
    ''' Returns 0 on success. If an exception occurs, it returns -255 with the message in PO_ErrMsg.
    ''' </summary>
    Private Function SpdInitialize(ByRef PO_ErrMsg As String) As Integer
        Dim w_Ret As Integer = -255
        Try
            PO_ErrMsg = ""
            spd1.TabStripPolicy = CType(1, TabStripPolicy)
            spd1.Dock = DockStyle.Fill

            Dim w_i As Integer
            Dim w_DspFlg() As Boolean
            Dim w_FldIdx As Integer

            SpdComm.SetFocusIndicator(spd1)
            SpdComm.ChangeInputmap(spd1)
            spd1.SelectionBlockOptions = SelectionBlockOptions.None

            With spd1_Main
                .ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
                .SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
                .SelectionUnit = FarPoint.Win.Spread.Model.SelectionUnit.Cell
                .OperationMode = OperationMode.Normal
                .RowHeader.Columns(-1).Resizable = False
                .Rows.Default.Height = 20
                .Rows(-1).Resizable = False
                .ColumnHeader.Rows(-1).Resizable = False
                ' Columns from ColCnt_Dsp to ColCnt_All - 1 exist but are always hidden. Only the
                ' first ColCnt_Dsp columns can become visible.
                .ColumnCount = m_SpdInfo.ColCnt_All
                .Columns(m_SpdInfo.ColCnt_Dsp, m_SpdInfo.ColCnt_All - 1).Visible = False
            End With

            ' w_DspFlg holds one flag per displayable column, and a column stays visible only if
            ' some displayed field marks it.
            ReDim w_DspFlg(m_SpdInfo.ColCnt_Dsp - 1)
            For w_i = 0 To w_DspFlg.Length - 1
                w_DspFlg(w_i) = False
            Next w_i

            ' Exactly fields 0 to 11 are read, so m_SpdInfo.Fld needs at least 12 entries. Each
            ' field with IsDisp set marks its ColSpan columns starting at Retu; for example, Retu
            ' 2 with ColSpan 3 marks columns 2, 3 and 4.
            For w_FldIdx = 0 To 11
                With m_SpdInfo.Fld(w_FldIdx)
                    If .IsDisp Then
                        ' Retu + ColSpan - 1 must be below ColCnt_Dsp. If it is not, the index
                        ' error is caught and the method returns -255.
                        For w_i = .Retu To .Retu + .ColSpan - 1
                            w_DspFlg(w_i) = True
                        Next w_i
                    End If
                End With
            Next w_FldIdx

            ' Columns that no displayed field marked are hidden. This pass only hides columns; it
            ' never re-shows one.
            For w_i = 0 To w_DspFlg.Length - 1
                If Not w_DspFlg(w_i) Then
                    spd1_Main.Columns(w_i).Visible = False
                End If
            Next w_i

            w_Ret = 0
        Catch ex As Exception
            Dim w_sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_sf.GetMethod.ReflectedType.ToString & vbCrLf & w_sf.GetMethod.Name
        End Try
        Return w_Ret
    End Function
#End Region

#Region "画面遷移"

#End Region

#Region "SPREAD操作 共通"
    Private Sub ShowEditor(ByVal PI_Row As Integer, ByVal PI_Col As Integer, Optional ByVal PI_EditorFocus As Boolean = True, Optional ByVal PI_AutoSansyo As Boolean = False)
        Dim w_ErrMsg As String = ""
        Try
            ' The current row and column are stored even when they are negative. In that case the
            ' active cell is not moved, but the method still sets up the editor.
            m_curCol = PI_Col
            m_curRow = PI_Row
            m_curEditor = Nothing

            If PI_EditorFocus Then
                ShowSetumei("", PI_Row, PI_Col)
            End If

            If m_curRow >= 0 AndAlso m_curCol >= 0 Then
                With spd1
                    .ActiveSheet.SetActiveCell(m_curRow, m_curCol)
                    .ShowActiveCell(VerticalPosition.Nearest, HorizontalPosition.Nearest)
                End With
            End If

            ' SetEditor is expected to assign m_curEditor for the current cell. If it stays
            ' Nothing, the method exits with no editor, and Finally still runs with an empty
            ' message.
            SetEditor()
            If m_curEditor Is Nothing Then
                Exit Sub
            End If

            ' The editor is filled from the cell and then resized before it is shown, so it
            ' appears already holding the cell's value and placed over the cell.
            EditorUpdateFromCell()
            ResizeEditor()
            m_curEditor.Show()
            m_curEditor.BringToFront()
            If PI_EditorFocus Then
                m_curEditor.Focus()
            End If

        Catch ex As Exception
            Dim w_sf As StackFrame = New StackTrace().GetFrame(0)
            w_ErrMsg = ex.Message & vbCrLf & vbCrLf & w_sf.GetMethod.ReflectedType.ToString & vbCrLf & w_sf.GetMethod.Name
        Finally
            If w_ErrMsg <> "" Then
                MessageBox.Show(w_ErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "画面制御(Enabled/ReadOnly)"
    ''' <summary>
    ''' Matching uses TypeName, which is the runtime class name without its namespace. A subclass
    ''' with a different name is not matched, and unlisted types such as labels keep their Enabled
    ''' state.
    ''' </summary>
    Private Sub SetChildCtrlEnabled(ByRef PI_Container As Control, ByVal PI_ChildEnabled As Boolean)
        For Each w_Ctrl As Control In PI_Container.Controls
            Select Case TypeName(w_Ctrl)
                Case _
                    "Ctl_GcColorText",
                    "Ctl_GcColorNum",
                    "Ctl_GcColorDate",
                    "Ctl_GcColorCombo",
                    "Ctl_GcCdBox",
                    "Ctl_ColorCheck",
                    "Ctl_ColorRadio",
                    "Button"

                    w_Ctrl.Enabled = PI_ChildEnabled

                ' Panels and group boxes are not disabled themselves; the method recurses into
                ' their children. Their own Enabled state therefore stays unchanged.
                Case "Panel", "GroupBox"
                    Dim w_s As String = w_Ctrl.Name
                    If w_Ctrl.HasChildren Then
                        SetChildCtrlEnabled(w_Ctrl, PI_ChildEnabled)
                    End If
            End Select
        Next w_Ctrl
    End Sub
    ''' <summary>
    ''' Pairs Enabled with the background colour: an enabled panel becomes transparent and a
    ''' disabled one gets lockedBackColor. This matches what SubChangeMode does inline for
    ''' pnlKykUriType.
    ''' </summary>
    Private Sub ChangeEnabled_Panel(ByRef PI_Panel As Panel, ByVal PI_Enabled As Boolean)
        With PI_Panel
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = CtlDef.lockedBackColor
            End If
        End With
    End Sub

#End Region

#Region "画面制御(背景色)"
#End Region


#Region "キー操作に応じた処理実施"

#End Region

#Region "ガイド表示"
#End Region

#Region "その他(固有処理)"

    ''' <summary>
    ''' ParamArray lets callers pass several containers at once; each recursive call passes one
    ''' nested container.
    ''' </summary>
    Private Sub InitChildCtrlModified(ParamArray PI_Container() As Control)
        For w_icnt As Integer = 0 To PI_Container.Length - 1
            For Each w_Ctrl As Control In PI_Container(w_icnt).Controls
                Select Case TypeName(w_Ctrl)
                    ' Check, radio and button controls are absent from this list, unlike in
                    ' SetChildCtrlEnabled. Only these editor types have Modified cleared.
                    Case _
                        "Ctl_GcColorText",
                        "Ctl_GcColorNum",
                        "Ctl_GcColorDate",
                        "Ctl_GcColorCombo",
                        "Ctl_GcCdBox"

                        ' The cast assumes each listed type derives from EditBase. DirectCast
                        ' throws otherwise, and nothing in this method catches the exception.
                        With DirectCast(w_Ctrl, GrapeCity.Win.Editors.EditBase)
                            .Modified = False
                        End With

                    Case "Panel", "GroupBox"
                        If w_Ctrl.HasChildren Then
                            InitChildCtrlModified(w_Ctrl)
                        End If
                End Select
            Next w_Ctrl
        Next w_icnt
    End Sub
    ''' <summary>
    ''' Unlike the TypeName checks above, TypeOf also matches subclasses of Ctl_GcColorText, Panel
    ''' and GroupBox.
    ''' </summary>
    Private Sub InitChildCtrlAllowDrop(ParamArray PI_Container() As Control)
        For w_i As Integer = 0 To PI_Container.Length - 1
            For Each w_Ctrl As Control In PI_Container(w_i).Controls
                Select Case True
                    Case TypeOf w_Ctrl Is Ctl_GcColorText
                        With DirectCast(w_Ctrl, Ctl_GcColorText)
                            ' AllowDrop is turned on only for text boxes that have a first side
                            ' button whose visibility is not value 0, for example txtKykNo outside
                            ' Add_1.
                            If .SideButtons.Count > 0 AndAlso
                               .SideButtons(0).Visible <> CType(0, ButtonVisibility) Then
                                .DropDown.AllowDrop = True
                            End If
                        End With

                    Case TypeOf w_Ctrl Is Panel OrElse
                         TypeOf w_Ctrl Is GroupBox
                        If w_Ctrl.HasChildren Then
                            InitChildCtrlAllowDrop(w_Ctrl)
                        End If
                End Select
            Next w_Ctrl
        Next w_i
    End Sub


    ''' <summary>
    ''' 更新ボタン使用可能とする
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub ChangeKosinBtnStateToCanUse()
        ' F5 becomes CanUse only when the form is in Edit_2, the DbKousin and Edit flags are set,
        ' and btnF5 is still disabled. Calling it again once F5 is enabled does nothing.
        If m_Mode = MyMode.Edit_2 AndAlso
           m_GamenKyoka.DbKousin AndAlso
           btnF5.Enabled = False AndAlso
           m_Kengen.Edit Then
            SyoriBtnChg(SyoriBtnIdxCom.F5, SyoriBtnState.CanUse)
        End If
    End Sub

#End Region

#End Region

    '============================================================================================================================
    '   Member Variable
    '============================================================================================================================

#Region "Member Variable"
#End Region


#Region "画面項目定義"

#End Region

End Class
End Namespace
