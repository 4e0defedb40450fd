' Builds the behaviour of an order-search form: it prepares the input controls, applies feature
' switches, validates the search conditions and starts a background search that fills the results
' grid. Start-up steps hide unused inputs and grid columns, so ShrinkJoken2Panel can collapse
' empty sub-panels of the detail area and record the height DispJoken2 later uses to expand it.
' Grid column widths go to and from an INI file under keys named after colIdx, with 5 as the
' minimum width on both paths. Several steps share state: SearchData uses m_sSql, m_ds,
' m_RefreshOnly_On_Knsk and m_IsDispJoken2. Each returns -255 until it reaches its last step,
' which sets 0.
Option Explicit On

Imports FarPoint.Win.Spread



Partial Public Class FRM_FK03_HTU
    Inherits System.Windows.Forms.Form

#Region " Spread関連 "

    ''' <summary>
    ''' Runs for each width change and checks every column in the changed ranges of spd1_Main. A
    ''' visible column dragged below 5 is pushed back to 5, the same floor RestoreColWidth uses when
    ''' it reads saved widths. Hidden columns are left alone, so their width can stay at 0.
    ''' </summary>
    Private Sub spd1_ColumnWidthChanged(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.ColumnWidthChangedEventArgs) Handles spd1.ColumnWidthChanged

        With spd1_Main
            For Each r As ColumnWidthChangeExtents In e.ColumnList
                For i As Integer = r.FirstColumn To r.LastColumn
                    With .Columns(i)
                        If .Visible = True Then
                            If .Width < 5 Then
                                .Width = 5
                            End If
                        End If
                    End With
                Next
            Next
        End With

    End Sub

    Private Sub spd1_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles spd1.KeyDown

        ' Enter runs the same selection as the select button, but only while that button is
        ' enabled.
        If e.KeyCode = Keys.Enter Then
            If btnSelect.Enabled = True Then
                ' Marking the key as handled keeps the grid from also treating Enter as its own
                ' key stroke.
                e.Handled = True
                Call SelectData()
            End If
        End If

    End Sub

#End Region

#Region " ボタンイベント "

    Private Sub btnDenpyo_Click(sender As System.Object, e As System.EventArgs) Handles btnDenpyo.Click

        Call DenpyoHyouji()

    End Sub

    Private Sub btnAll_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnAll.Click

        Call SelectRowsAllOrNone(True)

    End Sub

    Private Sub btnNone_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnNone.Click

        Call SelectRowsAllOrNone(False)

    End Sub

    Private Sub btnSelect_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnSelect.Click

        Call SelectData()

    End Sub

    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click

        Me.Close()

    End Sub

#End Region

#Region " 画面内メソッド定義 "

    '******************************************************************************
    '機能：必要なコントロールのプロパティをセットする
    '返り：なし
    '引数：なし
    '機能：
    '作成：2007.12.14
    '更新：2008.05.08 MOD START
    '      2009.09.07 MOD START
    '******************************************************************************
    Private Sub SetNrmCtlProperty()

        ' The order-number and other-number boxes share one character set and a 9-character limit;
        ' ErrCheck_Joken pads order numbers to this same width of 9 before comparing them.
        With txtHtuNo_Fr
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With txtHtuNo_To
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With txtJyuNo
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        ' Each date box accepts dates only between 1901/01/01 and 2999/12/31.
        With txtHtuYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtHtuYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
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

        ' The amount bounds are the largest 11-digit values, negative or positive.
        ' AllowDeleteToNull lets the box be emptied, and ErrCheck_Joken skips the range test when
        ' either box is empty.
        With txtDenpyoKin_Fr
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True

            .SetInputFields(11, 0, "")
        End With
        With txtDenpyoKin_To
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D
            .SetDisplayFields(0, ",")
            .AllowDeleteToNull = True

            .SetInputFields(11, 0, "")
        End With

    End Sub

    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer

        ' The result stays -255 unless every step succeeds. On an exception, PO_ErrMsg carries the
        ' message plus the class and method name.
        SetShortcutsAll = -255

        Dim objNowEvents As New List(Of String)

        Try

            PO_ErrMsg = ""

            ' The name of txtInpmanCd is put in the list given to the form-wide call. That control
            ' has already had its own shortcut setup in the line before.
            objNowEvents.Clear()
            objNowEvents.Add(txtInpmanCd.Name)

            Call CtlDef.SetShortcuts_Control(txtInpmanCd, Me.GcShortcut1, Nothing, False)
            Call CtlDef.SetShortcuts(Me, Me.GcShortcut1, objNowEvents.ToArray, True)

            SetShortcutsAll = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                      & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Function

    Private Sub RestoreColWidth()

        Dim ret As Integer

        Dim wMP As String = ""
        Dim wIniVal As String = ""
        Dim idx As Integer

        Try

            With spd1_Main

                ' Columns 0 to 17 are read by index. Each INI key is "ColWidth_" plus the colIdx
                ' name of that index, so index colIdx.KENMEI reads key "ColWidth_KENMEI".
                For idx = 0 To 17
                    ' Only visible columns get a saved width, so columns hidden by
                    ' DispSetting_By_DenpyoKinou stay hidden at whatever width they have.
                    If .Columns(idx).Visible Then
                        ret = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(idx, colIdx).ToString, wIniVal)
                        If ret = 0 Then
                            ' A value that is not numeric, or is below 5, is ignored and the
                            ' column keeps its designer width. For example, "3" is skipped and
                            ' "80" is applied.
                            If IsNumeric(wIniVal) = True AndAlso CInt(wIniVal) >= 5 Then
                                .Columns(idx).Width = CInt(wIniVal)
                            End If
                        End If
                    End If
                Next

            End With

        Catch ex As Exception

            ' Any failure, such as a number too large for CInt, is turned into a message box shown
            ' in Finally. The widths already set are kept.
            wMP = ex.Message & vbCrLf & vbCrLf _
                 & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                 & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If wMP <> "" Then
                MessageBox.Show(wMP, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

    Private Sub SaveColWidth()

        Dim idx As Integer

        ' Writes all 18 columns, hidden ones too, using the same key names RestoreColWidth reads.
        ' There is no error handling here, so an exception from the INI write goes to the caller.
        For idx = 0 To 17

            Call Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(idx, colIdx).ToString, CStr(spd1_Main.Columns(idx).Width))

        Next

    End Sub

    Private Sub ChangeEnabled_HtuState(ByVal PI_Enabled As Boolean)

        With Me.pnlHtuState
            ' When disabled, the status panel gets the locked background colour, so it looks
            ' read-only as well as rejecting input.
            If PI_Enabled = True Then
                .Enabled = True
                .BackColor = Color.Transparent
            Else
                .Enabled = False
                .BackColor = lockedBackColor
            End If
        End With

    End Sub

    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)

        ' Shows or hides the detail condition area. The expanded height comes from
        ' m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel sets. m_IsDispJoken2 records the state,
        ' and SearchData checks it before focusing a control inside that area.
        If PI_IsDisp = True Then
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

    Private Sub InitJoken()

        Dim wMP As String = ""

        Try

            ' Each code box is cleared and then CdCheck is called on it, so the control
            ' re-evaluates the now empty code. The same pattern repeats for every code field
            ' below.
            With Me.txtSirskCd
                .Text = ""
                Call .CdCheck()
            End With
            Me.txtSirskNm_Like.Text = ""
            Me.txtHtuNo_Fr.Text = ""
            Me.txtHtuNo_To.Text = ""

            ' Default_HtuState is a bit set: 2 checks one status box, 4 the next and 8 the third.
            ' For example, a value of 6 checks the first two and leaves the third off; a value
            ' with none of these bits set would make ErrCheck_Joken reject the search until a box
            ' is checked.
            Me.chkHtuState_Mit.Checked = ((Me.m_InitialCond.Default_HtuState And 2) = 2)
            Me.chkHtuState_Htu.Checked = ((Me.m_InitialCond.Default_HtuState And 4) = 4)
            Me.chkHtuState_Sit.Checked = ((Me.m_InitialCond.Default_HtuState And 8) = 8)

            Me.txtJyuNo.Text = ""
            Me.txtPrdNo.Text = ""

            ' Any default other than Mi or All falls back to the "any" radio button.
            Select Case Me.m_InitialCond.Default_NyuukaFl
                Case FK03Htu.genmFK03InitialCond_NyuukaFl.Mi
                    radNyuukaFl_Mi.Checked = True
                Case FK03Htu.genmFK03InitialCond_NyuukaFl.All
                    radNyuukaFl_All.Checked = True
                Case Else
                    radNyuukaFl_Any.Checked = True
            End Select

            ' Order dates are filled from the stored default dates rather than cleared, unlike the
            ' other date boxes.
            Me.txtHtuYmd_Fr.Text = Me.m_sSearchYmd_1_Def
            Me.txtHtuYmd_To.Text = Me.m_sSearchYmd_2_Def

            Me.txtLastChgYmd_Fr.Text = ""
            If m_InitialCond.Default_LogData = FK03Htu.genmFK03HtuInitialCond_LogData.Include Then
                radLogData_Include.Checked = True
            Else
                radLogData_Declude.Checked = True
            End If

            Me.txtNoukiYmd_Fr.Text = ""
            Me.txtNoukiYmd_To.Text = ""

            With Me.txtChokusoCd
                .Text = ""
                Call .CdCheck()
            End With
            Me.txtChokuso_Like.Text = ""

            ' With the login-office setting, the office combo is positioned on the current input
            ' office; otherwise the first entry is selected. SelectedIndex = 0 throws on an empty
            ' combo, and the Catch below reports it.
            If gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                Call FK04_GetComboSelectIndex(Me.cboJigyou, gstrInpJigyou, True, 0, 0)

            Else
                Me.cboJigyou.SelectedIndex = 0

            End If

            With Me.txtBukaCd
                .Text = ""
                Call .CdCheck()
            End With

            With Me.txtTanCd
                .Text = ""
                Call .CdCheck()
            End With

            Me.txtTekiNm_Like.Text = ""

            Me.txtGotantou_Like.Text = ""

            With Me.txtHinCd
                .Text = ""
                Call .CdCheck()
            End With
            Me.txtKenmei_Like.Text = ""
            Me.txtHinNm_Like.Text = ""
            Me.cboHinSyu.SelectedIndex = 0
            Me.txtBikou_Like.Text = ""

            Me.txtDenpyoKin_Fr.Text = ""
            Me.txtDenpyoKin_To.Text = ""

            Me.radCheckMk_Any.Checked = True

            With Me.txtInpmanCd
                .Text = ""
                Call .CdCheck()
            End With

            ' Sort defaults are always last-change date, descending, whatever the other defaults
            ' are.
            radSortField_ChgYmd.Checked = True
            radSortOrder_Desc.Checked = True


        Catch ex As Exception

            wMP = ex.Message & vbCrLf & vbCrLf _
                 & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                 & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If wMP <> "" Then
                MessageBox.Show(wMP, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try
    End Sub

    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer

        DispSetting_By_DenpyoKinou = -255

        Try

            PO_ErrMsg = ""

            ' Each feature switch that is off hides both the input controls and, where there is
            ' one, the matching grid column. The controls are also disabled so they cannot take
            ' focus. Controls hidden here count as absent when ShrinkJoken2Panel decides which
            ' sub-panels to collapse.
            If gunyUSE_KENMEI <> genmKyokaKbn.Ari Then
                lblKenmei_Title.Visible = False
                With txtKenmei_Like
                    .Enabled = False
                    .Visible = False
                End With
                lblKenmei_Fukumu.Visible = False
                spd1_Main.Columns(colIdx.KENMEI).Visible = False
            End If

            If gkinoHTU_USE_JYUNO = False Then
                lblJyuNo_Title.Visible = False
                With txtJyuNo
                    .Enabled = False
                    .Visible = False
                End With
                spd1_Main.Columns(colIdx.JYU_NO).Visible = False
            End If

            If gkinoHTU_USE_CHOKUSOSAKI = False Then
                lblChokuso_Title.Visible = False
                With txtChokusoCd
                    .Enabled = False
                    .Visible = False
                End With
                lblChokusoRm.Visible = False
                spd1_Main.Columns(colIdx.CHOKUSO_NM1).Visible = False
            End If

            If gkinoHTU_USE_TEKIYOU = False Then
                lblTekiNm_Title.Visible = False
                With txtTekiNm_Like
                    .Enabled = False
                    .Visible = False
                End With
                lblTekiNm_Fukumu.Visible = False
            End If

            ' With line-level delivery dates in use, only the caption changes; the date boxes stay
            ' as they are.
            If gkinoHTU_USE_NOUKIMEISAI = True Then
                lblNouki_Title.Text = "明細納期"
            End If

            DispSetting_By_DenpyoKinou = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                      & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Function

    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer


        ShrinkJoken2Panel = -255

        Dim wHasCtl As Boolean
        Dim ctlPnl As New Control
        Dim ctl As New Control
        Dim nBottom As Integer = 0

        Try

            PO_ErrMsg = ""

            ' First pass: every direct child of pnlJoken2 whose type name is exactly "Panel" is
            ' checked for at least one visible child. A sub-panel with none is disabled and given
            ' height 0. Other child types, including classes derived from Panel, are not touched.
            For Each ctlPnl In pnlJoken2.Controls

                If ctlPnl.GetType.Name = "Panel" Then

                    wHasCtl = False
                    For Each ctl In ctlPnl.Controls
                        If ctl.Visible Then
                            wHasCtl = True
                            Exit For
                        End If
                    Next

                    If wHasCtl = False Then
                        With ctlPnl
                            .Enabled = False
                            .Height = 0
                        End With
                    End If

                End If

            Next

            ' Second pass: finds the lowest bottom edge among the sub-panels. Collapsed panels
            ' keep their Top, so they add only that Top. Only heights change here; positions are
            ' left as they are.
            For Each ctlPnl In pnlJoken2.Controls

                If ctlPnl.GetType.Name = "Panel" Then
                    With ctlPnl
                        If (.Top + .Height) > nBottom Then
                            nBottom = (.Top + .Height)
                        End If
                    End With
                End If

            Next

            ' Adds a 24-pixel margin below the lowest panel. For example, panels ending at 60 and
            ' 90 give a display height of 114. DispJoken2 applies this height when the area is
            ' expanded.
            m_nGrpJoken2Height_Disp = nBottom + 24

            ShrinkJoken2Panel = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                      & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Function

#Region " 条件エラーチェック "

    '***********************************************************************************************
    '機能 : 検索条件エラーチェック
    '
    '返り : 0   ：正常
    '       0以外：異常
    '
    '機能 :
    '
    '備考 : 
    '
    '履歴 : 2010.02.17
    '***********************************************************************************************
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control _
                                  , ByRef PO_ErrMsg As String) As Integer


        ErrCheck_Joken = -255

        Try

            ' On return, PO_FocusCtl names the control to focus when a check fails; it is Nothing
            ' if an exception occurred. The result is 0 only when every check passes.
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            ' The trimmed text is written back into each box, so the SQL built afterwards and the
            ' screen both see the trimmed values.
            With Me.txtSirskCd
                .Text = .Text.Trim()
            End With

            With Me.txtSirskNm_Like
                .Text = .Text.Trim()
            End With

            With Me.txtHtuNo_Fr
                .Text = .Text.Trim()
            End With
            With Me.txtHtuNo_To
                .Text = .Text.Trim()
            End With

            With Me.txtJyuNo
                .Text = .Text.Trim()
            End With

            With Me.txtChokusoCd
                .Text = .Text.Trim()
            End With

            With Me.txtChokuso_Like
                .Text = .Text.Trim()
            End With

            With Me.txtBukaCd
                .Text = .Text.Trim()
            End With

            With Me.txtTanCd
                .Text = .Text.Trim()
            End With

            With Me.txtTekiNm_Like
                .Text = .Text.Trim()
            End With

            With Me.txtGotantou_Like
                .Text = .Text.Trim()
            End With

            With Me.txtHinCd
                .Text = .Text.Trim()
            End With

            With Me.txtKenmei_Like
                .Text = .Text.Trim()
            End With

            With Me.txtHinNm_Like
                .Text = .Text.Trim()
            End With

            With Me.txtBikou_Like
                .Text = .Text.Trim()
            End With

            With Me.txtInpmanCd
                .Text = .Text.Trim()
            End With

            If (txtHtuNo_Fr.Text <> "") _
            AndAlso (txtHtuNo_To.Text <> "") Then
                ' Both numbers are left-padded to 9 so the string comparison follows numeric order
                ' for digit strings. For example, "12" against "9" becomes "       12" against "
                ' 9", and the first is correctly the larger; compared unpadded, "12" would sort
                ' before "9".
                If txtHtuNo_Fr.Text.PadLeft(9) > txtHtuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "発注Noの範囲指定が不正です。"
                    PO_FocusCtl = txtHtuNo_To
                    Exit Function
                End If
            End If

            ' With every status box off, no row can match, so the search is refused and focus goes
            ' to the first status box.
            If (Me.chkHtuState_Mit.Checked = False) _
            AndAlso (Me.chkHtuState_Htu.Checked = False) _
            AndAlso (Me.chkHtuState_Sit.Checked = False) Then
                PO_ErrMsg = "状況が全てOFFだと該当するデータはありません。"
                PO_FocusCtl = Me.chkHtuState_Mit
                Exit Function
            End If

            ' The dates are compared as text. This gives date order only while both boxes hold the
            ' same fixed-width, year-first form, such as 1901/01/01.
            If (Trim(Me.txtHtuYmd_Fr.Text) <> "") _
            AndAlso (Trim(Me.txtHtuYmd_To.Text) <> "") Then
                If Me.txtHtuYmd_Fr.Text > Me.txtHtuYmd_To.Text Then
                    PO_ErrMsg = "発注日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtHtuYmd_To
                    Exit Function
                End If
            End If

            If (Trim(Me.txtNoukiYmd_Fr.Text) <> "") _
            AndAlso (Trim(Me.txtNoukiYmd_To.Text) <> "") Then
                If Me.txtNoukiYmd_Fr.Text > Me.txtNoukiYmd_To.Text Then
                    PO_ErrMsg = "納入期日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtNoukiYmd_To
                    Exit Function
                End If
            End If

            If (Me.txtDenpyoKin_Fr.Text <> "") _
            AndAlso (Me.txtDenpyoKin_To.Text <> "") Then
                ' The amounts are compared as Decimal. A non-numeric text would make CDec throw,
                ' and the Catch turns that into an error message with result -255.
                If CDec(Me.txtDenpyoKin_Fr.Text) > CDec(Me.txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenpyoKin_To
                    Exit Function
                End If
            End If

            ErrCheck_Joken = 0

        Catch ex As Exception

            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                 & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                 & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

        End Try

    End Function

#End Region

    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)

        Dim wIsStarted As Boolean
        Dim wFocusCtl As Control
        Dim wMP As String = ""

        wFocusCtl = Nothing
        wIsStarted = False

        Try

            ' The whole form is disabled while the search is prepared and started. When start-up
            ' fails, the Finally block re-enables it.
            Me.Enabled = False

            ' In refresh-only mode, validation and SQL building are skipped, and the worker reruns
            ' the SQL already held in m_sSql.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            ' The grid is emptied before anything else, so old rows are never shown with new
            ' conditions.
            spd1_Main.RowCount = 0

            If m_RefreshOnly_On_Knsk = False Then

                ' The validation or SQL-building message goes to wMP and is shown in Finally. The
                ' early Exit Sub leaves wIsStarted False, which triggers that cleanup.
                If ErrCheck_Joken(wFocusCtl, wMP) <> 0 Then
                    Exit Sub
                End If

                If MakeSqlRead(m_sSql, wMP) <> 0 Then
                    Exit Sub
                End If

            End If

            ' The previous DataSet is disposed and replaced with an empty one before the worker
            ' starts.
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            ' RunWorkerAsync throws if the worker is still busy. That exception lands in the Catch
            ' like any other start-up failure.
            bgwKnsk.RunWorkerAsync()

            wIsStarted = True

        Catch ex As Exception

            wMP = ex.Message & vbCrLf & vbCrLf _
                 & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                 & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            ' Only a failed start runs this cleanup. Once the worker has started, the form stays
            ' disabled and the grid, m_ds and m_sSql are left as they are. The cleanup disables
            ' the select button, since no result set is held any more.
            If wIsStarted = False Then

                Try
                    spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    btnSelect.Enabled = False
                Catch ex As Exception
                End Try

                Me.Enabled = True

                Try
                    If wFocusCtl IsNot Nothing Then
                        ' The parent name is checked by its first 9 characters. A parent name
                        ' shorter than that makes Substring throw, and the inner Try silently
                        ' skips the focus step. When the failing control sits in the collapsed
                        ' detail area, the area is expanded first so the control can take focus.
                        If wFocusCtl.Parent.Name.Substring(0, 9) = "pnlJoken2" _
                        AndAlso m_IsDispJoken2 = False Then
                            Call DispJoken2(True)
                        End If
                        If wFocusCtl.Enabled Then
                            wFocusCtl.Focus()
                        End If
                    End If
                    wFocusCtl = Nothing
                Catch ex As Exception
                End Try

                ' The message is shown after focus has moved, so the control in error is already
                ' active when the box closes.
                If wMP <> "" Then
                    MessageBox.Show(wMP, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If

            End If

        End Try

    End Sub

    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)

        Dim wMP As String = ""

        Try

            With spd1_Main
                If PI_Select = True Then
                    ' The selection is always cleared first, so "all" replaces earlier partial
                    ' selections with one block rather than adding to them.
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        ' The block starts at row 0, column 0 and spans RowCount rows by
                        ' ColumnCount columns. On an empty grid only the clear happens.
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception

            wMP = ex.Message & vbCrLf & vbCrLf _
                 & New StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString _
                 & vbCrLf & New StackTrace().GetFrame(0).GetMethod().Name

        Finally

            If wMP <> "" Then
                MessageBox.Show(wMP, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        End Try

    End Sub

#End Region

End Class
