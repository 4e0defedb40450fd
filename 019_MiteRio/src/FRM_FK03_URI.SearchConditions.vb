' Manages the search-condition side of the FRM_FK03_URI form. It sets input limits on the range
' boxes, assigns shortcuts, and hides inputs and grid columns for features that are switched off.
' It then shrinks the collapsible pnlJoken2 area to fit what remains, resets the conditions to
' their defaults and validates them before a search. SearchData runs the checks, builds the SQL
' into m_sSql, clears the grid and starts bgwKnsk with a fresh m_ds. The grid column widths are
' saved to and restored from the program ini under m_sIniSectionNm. Most helpers return 0 on
' success and -255 on failure, with the text in PO_ErrMsg; the rest show a message box themselves.
Partial Public Class FRM_FK03_URI
    Inherits System.Windows.Forms.Form

    Private Sub SetNrmCtlProperty()
        ' The same date bounds go on every date box, so a From and To pair always accepts the same
        ' span.
        With Me.txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With Me.txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' MaxLength 9 matches the PadLeft(9) width that ErrCheck_Joken uses when it compares these
        ' two boxes.
        With Me.txtJyuNo_Fr
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With Me.txtJyuNo_To
            .Format = gusrEditerCharSet_DenNo.Format
            .ImeMode = gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With

        ' Only a From box exists for this date, so ErrCheck_Joken has no range order to check for
        ' it.
        With Me.txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With

        ' The bounds hold 11 integer digits, the same count passed first to SetInputFields.
        ' AllowDeleteToNull lets the box be cleared to empty, and ErrCheck_Joken treats an empty
        ' box as "no limit".
        With Me.txtDenpyoKin_Fr
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D

            .SetDisplayFields(0, ",")

            .AllowDeleteToNull = True

            .SetInputFields(11, 0, "")
        End With

        With Me.txtDenpyoKin_To
            .orgMinValue = -99999999999D
            .orgMaxValue = 99999999999D

            .SetDisplayFields(0, ",")

            .AllowDeleteToNull = True

            .SetInputFields(11, 0, "")
        End With

    End Sub

    ''' <summary>
    ''' The single-control call for txtInpmanCd runs first. Its name is then handed in the list to
    ''' the form-wide call. Returns 0 on success or -255 with PO_ErrMsg set.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255
        Dim Ctl_NameList As New List(Of String)

        Try

            PO_ErrMsg = ""
            Ctl_NameList.Clear()

            Ctl_NameList.Add(Me.txtInpmanCd.Name)

            CtlDef.SetShortcuts_Control(Me.txtInpmanCd, Me.GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, Me.GcShortcut1, Ctl_NameList.ToArray, True)

            RtnVal = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the failing class and method after the
            ' exception text.
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
        End Try

        Return RtnVal
    End Function

#Region "spdのカラムの幅を隠しiniから復元"
    ''' <summary>
    ''' Reads each visible column's width from the ini key "ColWidth_" plus the colIdx name of that
    ''' index, for example "ColWidth_JYU_NO". A value is applied only when the read returns 0, is
    ''' numeric and is at least 5. A stored "3" or "abc" leaves the designer width in place.
    ''' </summary>
    Private Sub RestoreColWidth()
        Dim nRet As Integer
        Dim sMsg As String = ""
        Dim sWidth As String = ""

        Try
            ' ColCnt serves as the column count, so the loop covers indexes 0 to ColCnt-1.
            For nIdx As Integer = 0 To colIdx.ColCnt - 1
                With Me.spd1_Main.Columns(nIdx)
                    ' Hidden columns are skipped, so widths saved for switched-off features are
                    ' kept in the ini but not applied.
                    If .Visible Then
                        nRet = Com05_IniGet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nIdx, colIdx).ToString, sWidth)

                        If nRet = 0 AndAlso _
                            IsNumeric(sWidth) AndAlso CInt(sWidth) >= 5 Then
                            .Width = CInt(sWidth)
                        End If
                    End If
                End With
            Next

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "spdのカラムの幅を隠しiniに保存"
    ''' <summary>
    ''' Writes every column's current width, hidden ones included, under the same keys
    ''' RestoreColWidth reads. There is no Try here, so an ini write error goes to the caller.
    ''' </summary>
    Private Sub SaveColWidth()

        For nIdx As Integer = 0 To colIdx.ColCnt - 1
            Com05_IniSet(gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(nIdx, colIdx).ToString, CStr(Me.spd1_Main.Columns(nIdx).Width))
        Next
    End Sub
#End Region

#Region "注文紐付け検索のON/OFF"

    ''' <summary>
    ''' Toggles the extra condition area and keeps m_IsDispJoken2 in step with what is shown.
    ''' SearchData reads that flag to decide whether to open the area before focusing a control
    ''' inside it. The shown height comes from m_nGrpJoken2Height_Disp, which ShrinkJoken2Panel
    ''' computes, so that should run before the area is first shown.
    ''' </summary>
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        If PI_IsDisp Then
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Disp
            Me.btnSyousai.Text = "－(F8)"
            m_IsDispJoken2 = True
        Else
            With Me.pnlJoken2
                ' Disabling as well as hiding keeps the inner controls out of the tab order while
                ' the area is collapsed.
                .Enabled = False
                .Visible = False
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Hide
            Me.btnSyousai.Text = "＋(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub
#End Region

#Region "検索条件クリア"
    ''' <summary>
    ''' Restores every condition to its startup default. Text boxes are emptied, the dates come from
    ''' the stored defaults, and the radio choices come from m_InitialCond. Sorting goes back to
    ''' ChgYmd descending. Any exception is shown in a message box instead of being returned.
    ''' </summary>
    Private Sub InitJoken()
        Dim sMsg As String = ""
        Dim vSetHandler As Object

        Try
            With Me.txtTokskCd
                .Text = ""
                ' CdCheck is called after clearing so the code control re-evaluates its now empty
                ' value; the same pattern repeats for each code box below.
                .CdCheck()
            End With
            Me.txtTokskNm_Like.Text = ""

            Me.txtDenNo_Fr.Text = ""
            Me.txtDenNo_To.Text = ""

            Me.txtDenYmd_Fr.Text = Me.m_sSearchYmd_1_Def
            Me.txtDenYmd_To.Text = Me.m_sSearchYmd_2_Def

            ' Any value other than Mi or Sumi, including unset, falls back to the Any choice.
            Select Case Me.m_InitialCond.Default_KeijoFl
                Case FK03Uri.genmFK03InitialCond_KeijoFl.Mi
                    Me.radKeijoFl_Mi.Checked = True
                Case FK03Uri.genmFK03InitialCond_KeijoFl.Sumi
                    Me.radKeijoFl_Sumi.Checked = True
                Case Else
                    Me.radKeijoFl_Any.Checked = True
            End Select

            Me.txtJyuNo_Fr.Text = ""
            Me.txtJyuNo_To.Text = ""

            Me.txtLastChgYmd_Fr.Text = ""

            If Me.m_InitialCond.Default_LogData = FK03Uri.genmFK03UriInitialCond_LogData.Include Then
                Me.radLogData_Include.Checked = True
            Else
                Me.radLogData_Declude.Checked = True
            End If

            With Me.txtNounyuCd
                .Text = ""
                .CdCheck()
            End With

            Me.txtGotantou_Like.Text = ""

            ' In LoginJigyou mode the combo is passed as Object to FK04_GetComboSelectIndex with
            ' gstrInpJigyou to pick the matching entry. Otherwise the first entry is selected.
            If gunyKNSK_INIT_JIGYOU = genmKnskInitJigyou.LoginJigyou Then
                vSetHandler = Me.cboJigyou

                FK04_GetComboSelectIndex(vSetHandler, gstrInpJigyou, True, 0, 0)
            Else
                Me.cboJigyou.SelectedIndex = 0
            End If

            With Me.txtBukaCd
                .Text = ""
                .CdCheck()
            End With

            With Me.txtTanCd
                .Text = ""
                .CdCheck()
            End With
            Me.txtTekiNm_Like.Text = ""
            Me.txtTokskTno.Text = ""

            With Me.txtHinCd
                .Text = ""
                .CdCheck()
            End With
            Me.txtBusyoNm_Like.Text = ""
            Me.txtKenmei_Like.Text = ""
            Me.txtHinNm_Like.Text = ""
            Me.cboHinSyu.SelectedIndex = 0
            Me.txtBikou_Like.Text = ""

            Me.txtDenpyoKin_Fr.Text = ""
            Me.txtDenpyoKin_To.Text = ""

            Me.radCheckMk_Any.Checked = True

            With Me.txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            Me.radSortField_ChgYmd.Checked = True
            Me.radSortOrder_Desc.Checked = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region

#Region "伝票機能に起因する画面構成の差を処理"

    ''' <summary>
    ''' Each feature switch that is off hides the condition label and input, and usually the
    ''' matching grid column. Inputs are disabled as well as hidden so they cannot take focus.
    ''' TokskTno has no grid column to hide. Returns 0 on success or -255 with PO_ErrMsg.
    ''' </summary>
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        Dim RtnVal As Integer = -255

        Try

            PO_ErrMsg = ""

            'カスタマイズ設定に応じて非表示への切替

            '明細受注№
            If Not gkinoURI_USE_JYUNO Then
                Me.lblJyuNo_Title.Visible = False

                With Me.txtJyuNo_Fr
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtJyuNo_To
                    .Enabled = False
                    .Visible = False
                End With

                Me.lblJyuNo_Between.Visible = False
                ' Hiding the column here also makes RestoreColWidth skip it later.
                Me.spd1_Main.Columns(colIdx.JYU_NO).Visible = False
            End If

            '件名
            If gunyUSE_KENMEI <> genmKyokaKbn.Ari Then
                Me.lblKenmei_Title.Visible = False

                With Me.txtKenmei_Like
                    .Enabled = False
                    .Visible = False
                End With

                Me.lblKenmei_Fukumu.Visible = False
                Me.spd1_Main.Columns(colIdx.KENMEI).Visible = False
            End If

            If Not gkinoURI_USE_NOUNYUSAKI Then
                Me.lblNounyu_Title.Visible = False

                With Me.txtNounyuCd
                    .Enabled = False
                    .Visible = False
                End With

                Me.lblNounyuRm.Visible = False
                Me.spd1_Main.Columns(colIdx.NOUNYU_NM1).Visible = False
            End If

            If Not gkinoURI_USE_TOKSKTNO Then
                Me.lblTokskTno_Title.Visible = False

                With Me.txtTokskTno
                    .Enabled = False
                    .Visible = False
                End With
            End If

            If Not gkinoURI_USE_TEKIYOU Then
                Me.lblTekiNm_Title.Visible = False

                With Me.txtTekiNm_Like
                    .Enabled = False
                    .Visible = False
                End With

                Me.lblTekiNm_Fukumu.Visible = False
                Me.spd1_Main.Columns(colIdx.TEKI_NM1).Visible = False
            End If

            RtnVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
        End Try

        Return RtnVal
    End Function
#End Region

#Region "検索条件を狭めることで検索範囲外となるコントロールを隠す"
    ''' <summary>
    ''' 検索条件を狭めることで検索範囲外となるコントロールを隠す
    ''' </summary>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        ' Removes the blank rows that the hides in DispSetting_By_DenpyoKinou leave in pnlJoken2,
        ' then works out the group height to use when the area is shown. Visible reads false for a
        ' child whose container is hidden. The first pass therefore only reflects the hide calls
        ' if pnlJoken2 and its parents are shown when this runs.
        Dim RtnVal As Integer = -255
        Dim ctlPanel As New Control
        Dim ctlGrandchild As New Control
        Dim bHasShownCtl As Boolean
        Dim nMaxBelow As Integer = 0

        Try
            PO_ErrMsg = ""

            '表示設定となっているコントロールが含まれていないパネルは非表示とする
            For Each ctlPanel In Me.pnlJoken2.Controls
                ' Only controls whose runtime type name is exactly "Panel" are inspected; other
                ' controls and classes derived from Panel are left alone.
                If ctlPanel.GetType.Name = "Panel" Then
                    bHasShownCtl = False
                    For Each ctlGrandchild In ctlPanel.Controls
                        If ctlGrandchild.Visible Then
                            bHasShownCtl = True
                            Exit For
                        End If
                    Next

                    ' A panel with no visible child is collapsed to height 0 rather than hidden,
                    ' so it keeps its Top position in the second pass.
                    If Not bHasShownCtl Then
                        With ctlPanel
                            .Enabled = False
                            .Height = 0
                        End With
                    End If
                End If
            Next

            '残った(非表示になっていない)パネルについて、最も下の位置にあるパネルを調べる
            For Each ctlPanel In Me.pnlJoken2.Controls
                If ctlPanel.GetType.Name = "Panel" Then
                    With ctlPanel
                        If .Top + .Height > nMaxBelow Then
                            nMaxBelow = .Top + .Height
                        End If
                    End With
                End If
            Next

            '調べたパネルがグループボックスの最下部になるように、グループボックスの高さを設定
            m_nGrpJoken2Height_Disp = nMaxBelow + 24

            RtnVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
        End Try

        Return RtnVal
    End Function
#End Region

#Region "検索前の検索条件入力エラーチェック"
    ''' <summary>
    ''' 検索前の検索条件入力エラーチェック
    ''' </summary>
    ''' <param name="PO_FocusCtl"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Trims the text inputs in place, so the trimmed values are what MakeSqlRead reads later.
        ' It then checks the four From and To pairs in order and stops at the first reversed one.
        ' In that case PO_ErrMsg is set and PO_FocusCtl points at the To box. RtnVal stays -255
        ' and becomes 0 only when every pair passes. An empty side skips its pair's check.
        Dim RtnVal As Integer = -255

        Try

            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            With Me.txtTokskCd
                .Text = .Text.Trim
            End With
            With Me.txtTokskNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtJyuNo_Fr
                .Text = .Text.Trim
            End With
            With Me.txtJyuNo_To
                .Text = .Text.Trim
            End With

            With Me.txtNounyuCd
                .Text = .Text.Trim
            End With
            With Me.txtGotantou_Like
                .Text = .Text.Trim
            End With

            With Me.txtBukaCd
                .Text = .Text.Trim
            End With
            With Me.txtTanCd
                .Text = .Text.Trim
            End With
            With Me.txtTekiNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtTokskTno
                .Text = .Text.Trim
            End With

            With Me.txtHinCd
                .Text = .Text.Trim
            End With
            With Me.txtBusyoNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtKenmei_Like
                .Text = .Text.Trim
            End With
            With Me.txtHinNm_Like
                .Text = .Text.Trim
            End With
            With Me.txtBikou_Like
                .Text = .Text.Trim
            End With

            With Me.txtInpmanCd
                .Text = .Text.Trim
            End With

            '------------------------------
            '             伝票№
            '------------------------------
            If Me.txtDenNo_Fr.Text <> "" AndAlso _
                Me.txtDenNo_To.Text <> "" AndAlso CInt(Me.txtDenNo_Fr.Text) > CInt(Me.txtDenNo_To.Text) Then
                PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                PO_FocusCtl = Me.txtDenNo_To

                Exit Try
            End If

            '------------------------------
            '            売上日
            '------------------------------
            If Trim(Me.txtDenYmd_Fr.Text) <> "" AndAlso Trim(Me.txtDenYmd_To.Text) <> "" Then
                ' The dates are compared as strings, not parsed dates.
                If Me.txtDenYmd_Fr.Text > Me.txtDenYmd_To.Text Then
                    PO_ErrMsg = "売上日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenYmd_To

                    Exit Try
                End If
            End If

            '------------------------------
            '          明細受注№
            '------------------------------
            If Me.txtJyuNo_Fr.Text <> "" AndAlso Me.txtJyuNo_To.Text <> "" Then
                ' Padding both to 9 with leading spaces right-aligns them. "99" becomes "
                ' 99" and "100" becomes "      100". The space sorts before '1', so 99 < 100 as
                ' numbers would be.
                If Me.txtJyuNo_Fr.Text.PadLeft(9) > Me.txtJyuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "明細受注Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtJyuNo_To

                    Exit Try
                End If
            End If

            '------------------------------
            '           伝票金額
            '------------------------------
            If Me.txtDenpyoKin_Fr.Text <> "" AndAlso Me.txtDenpyoKin_To.Text <> "" Then
                ' CDec compares the amounts numerically, so "-5" < "10" even though the text order
                ' would differ.
                If CDec(Me.txtDenpyoKin_Fr.Text) > CDec(Me.txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenpyoKin_To

                    Exit Try
                End If
            End If

            RtnVal = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
        End Try

        Return RtnVal
    End Function
#End Region

#Region "データ検索"
    ''' <summary>
    ''' With PI_RefreshOnly the validation and SQL build are skipped and the m_sSql from the
    ''' previous search is reused. The form is disabled and the grid emptied before anything else.
    ''' On success the form is left disabled and nothing here re-enables it. On any failure the
    ''' Finally block clears the results, re-enables the form, focuses the offending control and
    ''' shows the message.
    ''' </summary>
    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        Dim sMsg As String = ""
        Dim Ctl_Focus As Control = Nothing
        Dim bShoriKakutei As Boolean

        Try
            bShoriKakutei = False

            Me.Enabled = False

            ' Stored in a field so the background search work can see which kind of search this
            ' is.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly

            '検索中にボタンやグリッドは誤操作を避けるため触れないようにする
            Me.spd1_Main.RowCount = 0

            If Not m_RefreshOnly_On_Knsk Then
                If ErrCheck_Joken(Ctl_Focus, sMsg) <> 0 Then
                    Exit Try
                End If

                If MakeSqlRead(m_sSql, sMsg) <> 0 Then
                    Exit Try
                End If
            End If

            '検索で得た値をデータセットに格納する
            If m_ds IsNot Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet

            '以降の処理は非同期(バックグラウンドスレッド起動)で処理を行う。
            bgwKnsk.RunWorkerAsync()

            ' Set only after the worker has started; while it is False the Finally block treats
            ' the search as failed.
            bShoriKakutei = True

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
            If Not bShoriKakutei Then
                Try
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""

                    Me.btnSelect.Enabled = False
                Catch ex2 As Exception
                End Try

                Me.Enabled = True

                Try
                    If Not Ctl_Focus Is Nothing Then
                        ' Reads the first 9 characters of the parent's name. If that name is
                        ' shorter, Substring throws and the empty Catch below skips the focus
                        ' step. A control inside a collapsed pnlJoken2 panel is revealed first so
                        ' it can take focus.
                        If Ctl_Focus.Parent.Name.Substring(0, 9) = "pnlJoken2" AndAlso Not m_IsDispJoken2 Then
                            DispJoken2(True)
                        End If

                        If Ctl_Focus.Enabled Then
                            Ctl_Focus.Focus()
                        End If
                    End If
                    Ctl_Focus = Nothing

                Catch ex3 As Exception
                End Try


                If sMsg <> "" Then
                    MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
            End If
        End Try
    End Sub
#End Region


#Region "データシート選択行全選択／全解除"
    ''' <summary>
    ''' Selecting always clears first, so repeated calls never stack ranges. AddSelection(0, 0,
    ''' RowCount, ColumnCount) then covers the whole grid. With no rows only the clear happens, so
    ''' an empty grid ends with nothing selected either way.
    ''' </summary>
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim sMsg As String = ""

        Try
            With Me.spd1_Main
                If PI_Select Then
                    .Models.Selection.ClearSelection()

                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With
        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)

            sMsg = ex.Message & vbNewLine & vbNewLine & _
                st.GetMethod.ReflectedType.ToString & vbNewLine & _
                st.GetMethod.Name
        Finally
            If sMsg <> "" Then
                MessageBox.Show(sMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub
#End Region


End Class
