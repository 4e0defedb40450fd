' Sets up, resets, checks and runs the search conditions of a purchase-slip list screen, and
' manages the widths of its result grid spd1_Main. Setup helpers set input limits, shortcuts and
' which conditions and grid columns the feature switches allow, and ShrinkJoken2Panel computes the
' expanded height that DispJoken2 applies to the second condition group. SearchData checks the
' conditions with ErrCheck_Joken, builds m_sSql with MakeSqlRead and hands the query to the
' bgwKnsk background worker with a fresh m_ds. Column widths are kept per column name in the
' program's INI section by SaveColWidth and RestoreColWidth. Methods returning Integer give 0 on
' success and -255 otherwise, with the message in the ByRef error string.
Partial Public Class FRM_FK03_SIR
    Inherits System.Windows.Forms.Form

#Region " 定数定義 "

    '//========================================================
    '// 定数定義
    '//========================================================

#End Region

#Region " 内部変数 "

    '//========================================================
    '// 内部変数
    '//========================================================

#End Region

#Region " コントロール "

#End Region

#Region " コントロール設定 "

    '*****************************************************************
    '*/ <summary>
    '*/ 入力コントロールのプロパティ設定
    '*/ </summary>
    '*****************************************************************
    Private Sub SetNrmCtlProperty()
        ' Both ends of the slip date range take the limits 1901/01/01 to 2999/12/31, given as text
        ' values.
        With txtDenYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        With txtDenYmd_To
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ' The order and receipt number fields share the slip-number format and IME mode from FK01.
        ' MaxLength 9 matches the PadLeft(9) that ErrCheck_Joken uses when it compares From and To
        ' as text.
        With txtHtuNo_Fr
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With txtHtuNo_To
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With txtJyuNo_Fr
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        With txtJyuNo_To
            .Format = FK01.gusrEditerCharSet_DenNo.Format
            .ImeMode = FK01.gusrEditerCharSet_DenNo.ImeMode
            .MaxLength = 9
        End With
        ' The last-change date has only a From end, and it takes the same limits as the slip
        ' dates.
        With txtLastChgYmd_Fr
            .orgMinValue = "1901/01/01"
            .orgMaxValue = "2999/12/31"
        End With
        ' The bounds of eleven nines each way match the 11 passed to SetInputFields.
        ' AllowDeleteToNull lets the field be emptied, and ErrCheck_Joken treats an empty end as
        ' no bound.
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

#End Region

#Region " ｼｮｰﾄｶｯﾄｷｰ "

    ''' <summary>
    ''' Returns 0 on success. On an exception it returns -255 and puts the message, class and method
    ''' name in PO_ErrMsg.
    ''' </summary>
    Private Function SetShortcutsAll(ByRef PO_ErrMsg As String) As Integer
        Dim sCtlNm As New Collections.Generic.List(Of String)
        SetShortcutsAll = -255

        Try
            PO_ErrMsg = ""
            sCtlNm.Clear()

            '// 社員コード入力チェック(削除0)時のｼｮｰﾄｶｯﾄｷｰを設定
            sCtlNm.Add(txtInpmanCd.Name)
            ' txtInpmanCd is configured on its own first. Its name is collected in sCtlNm, which
            ' is then passed as an array to the form-wide SetShortcuts call.
            CtlDef.SetShortcuts_Control(txtInpmanCd, GcShortcut1, Nothing, False)

            CtlDef.SetShortcuts(Me, GcShortcut1, sCtlNm.ToArray(), True)

            Return 0
        Catch ex As Exception
            ' A StackTrace created inside a method has that method at frame 0, so ReflectedType
            ' and Name supply this form's class and the current method's name. The same message
            ' pattern is repeated in every Catch block of this file.
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
    End Function

#End Region

#Region " 列幅 "

    '*********************************************************************************
    '機能: グリッドの列幅をINIファイルから復元
    '
    '返り: なし
    '
    '耐考:
    '*********************************************************************************
    Private Sub RestoreColWidth()
        Dim nRtn As Integer
        Dim sErrMsg As String = ""
        Dim sBuff As String = ""

        Try
            ' Covers grid columns 0 to 17, the same range SaveColWidth writes. Each key is
            ' ColWidth_ plus the colIdx name for the index, for example ColWidth_HTU_NO, so a
            ' width stays with its column by name. An index with no colIdx member falls back to
            ' its digits.
            For i As Integer = 0 To 17
                ' Hidden columns keep their designer width, so columns switched off by
                ' DispSetting_By_DenpyoKinou are never resized here.
                If Me.spd1_Main.Columns(i).Visible = True Then
                    nRtn = Com05_IniGet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, FRM_FK03_SIR.colIdx).ToString(), sBuff)
                    ' A missing key, non-numeric text or a width below 5 leaves the current width
                    ' unchanged. For example, a stored 3 is ignored while 80 is applied. A number
                    ' too large for Integer makes CInt throw, which ends the loop and shows the
                    ' warning.
                    If nRtn = 0 AndAlso IsNumeric(sBuff) AndAlso CInt(sBuff) >= 5 Then   '// ※最小5mm制限
                        Me.spd1_Main.Columns(i).Width = CInt(sBuff)
                    End If
                End If
            Next

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The error is shown here rather than returned, so the caller goes on with whatever
            ' widths were applied before the failure.
            If sErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

    '*********************************************************************************
    '機能: グリッドの列幅をINIファイルへ保存
    '
    '返り: なし
    '
    '耐考:
    '*********************************************************************************
    Private Sub SaveColWidth()
        ' Writes all 18 columns, hidden ones included, with no minimum check; the floor of 5 is
        ' applied only when RestoreColWidth reads them back.
        For i As Integer = 0 To 17
            Com05_IniSet(FK01.gstrMyPgIniFullPath, m_sIniSectionNm, "ColWidth_" & CType(i, FRM_FK03_SIR.colIdx).ToString(), CStr(Me.spd1_Main.Columns(i).Width))
        Next
    End Sub
#End Region

#Region " グループ(条件2)の展開と折畳 "
    '*****************************************************************************************************************
    '// 機能: グループ(条件2)の展開と折畳
    '*****************************************************************************************************************
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        ' Expanding uses m_nGrpJoken2Height_Disp from ShrinkJoken2Panel, and collapsing uses
        ' m_nGrpJoken2Height_Hide. The button shows ＋ while collapsed and － while expanded.
        ' m_IsDispJoken2 records the state that SearchData reads when an error control must be
        ' revealed.
        If PI_IsDisp = True Then
            With Me.pnlJoken2
                .Enabled = True
                .Visible = True
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Disp
            Me.btnSyousai.Text = "－" & "(F8)"
            m_IsDispJoken2 = True
        Else
            With Me.pnlJoken2
                .Enabled = False
                .Visible = False
            End With
            Me.grpJoken2.Height = m_nGrpJoken2Height_Hide
            Me.btnSyousai.Text = "＋" & "(F8)"
            m_IsDispJoken2 = False
        End If
    End Sub
#End Region

#Region " 検索条件の初期化,復帰 "

    '*****************************************************************
    '*/ <summary>
    '*/ 検索条件の初期化
    '*/ </summary>
    '*****************************************************************
    Private Sub InitJoken()
        ' Puts every condition back to its starting value and shows a warning if anything throws.
        ' The expanded or collapsed state of the second group is left unchanged.
        Dim sErrMsg As String = ""

        Try
            '// 仕入先
            With Me.txtSirskCd
                ' Each code field is cleared and then CdCheck runs again, so the control
                ' re-evaluates the now empty code. Every code field below uses the same pair of
                ' steps.
                .Text = ""
                .CdCheck()
            End With
            Me.txtSirskNm_Like.Text = ""
            '// 仕入伝票№
            Me.txtDenNo_Fr.Text = ""
            Me.txtDenNo_To.Text = ""
            '// 仕入日付
            Me.txtDenYmd_Fr.Text = Me.m_sSearchYmd_1_Def
            Me.txtDenYmd_To.Text = Me.m_sSearchYmd_2_Def
            '// 計上済フラグ
            Select Case Me.m_InitialCond.Default_KeijoFl
                Case FK03Sir.genmFK03InitialCond_KeijoFl.Mi
                    Me.radKeijoFl_Mi.Checked = True
                Case FK03Sir.genmFK03InitialCond_KeijoFl.Sumi
                    Me.radKeijoFl_Sumi.Checked = True
                Case Else
                    Me.radKeijoFl_Any.Checked = True
            End Select
            '// 明細発注№
            Me.txtHtuNo_Fr.Text = ""
            Me.txtHtuNo_To.Text = ""
            '// 受注№
            Me.txtJyuNo_Fr.Text = ""
            Me.txtJyuNo_To.Text = ""
            '// 最終更新日
            Me.txtLastChgYmd_Fr.Text = ""
            '// ログデータは除外するか？
            Select Case Me.m_InitialCond.Default_LogData
                ' Only an explicit Include default selects inclusion of log data; every other
                ' value selects exclusion.
                Case FK03Sir.genmFK03SirInitialCond_LogData.Include
                    Me.radLogData_Include.Checked = True
                Case Else
                    Me.radLogData_Declude.Checked = True
            End Select


            '// 条件２
            '// 直送先
            With Me.txtChokusoCd
                .Text = ""
                .CdCheck()
            End With
            Me.txtChokuso_Like.Text = ""
            '// 事業
            If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
                FK04_GetComboSelectIndex(Me.cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
            Else
                Me.cboJigyou.SelectedIndex = 0
            End If
            '// 部門
            With Me.txtBukaCd
                .Text = ""
                .CdCheck()
            End With
            '// 担当
            With Me.txtTanCd
                .Text = ""
                .CdCheck()
            End With
            '// 摘要
            Me.txtTekiNm_Like.Text = ""
            '// 伝票担当⇒ｺﾒﾝﾄ
            Me.txtGotantou_Like.Text = ""
            '// 品名コード＋品名略式
            With Me.txtHinCd
                .Text = ""
                .CdCheck()
            End With
            Me.txtKenmei_Like.Text = ""
            '// 品名
            Me.txtHinNm_Like.Text = ""
            '// 品種
            Me.cboHinSyu.SelectedIndex = 0
            '// 備考
            Me.txtBikou_Like.Text = ""
            '// 伝票金額
            Me.txtDenpyoKin_Fr.Text = ""
            Me.txtDenpyoKin_To.Text = ""
            '// チェックマーク
            Me.radCheckMk_Any.Checked = True
            '// 最終更新者
            With Me.txtInpmanCd
                .Text = ""
                .CdCheck()
            End With

            '// 表示順序
            Me.radSortField_ChgYmd.Checked = True
            Me.radSortOrder_Desc.Checked = True

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
    End Sub

#End Region

#Region " 伝票機能による表示設定 "

    '*****************************************************************************************
    '*/ <summary>
    '*/ 伝票機能による表示設定
    '*/ </summary>
    '*****************************************************************************************
    Private Function DispSetting_By_DenpyoKinou(ByRef PO_ErrMsg As String) As Integer
        ' Each switch that is off hides its title, its input controls, its separator label and the
        ' matching grid column together. Nothing here shows them again, so a switch that is on
        ' leaves the designer state as it is.
        DispSetting_By_DenpyoKinou = -255

        Try
            PO_ErrMsg = ""

            '// 明細発注№
            If FK01.gkinoSIR_USE_HTUNO = False Then
                Me.lblHtuNo_Title.Visible = False
                With Me.txtHtuNo_Fr
                    .Enabled = False
                    .Visible = False
                End With
                With Me.txtHtuNo_To
                    .Enabled = False
                    .Visible = False
                End With
                Me.lblHtuNo_Between.Visible = False
                Me.spd1_Main.Columns(colIdx.HTU_NO).Visible = False
            End If
            '// 受注№
            If FK01.gkinoSIR_USE_JYUNO = False Then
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
                Me.spd1_Main.Columns(colIdx.JYU_NO).Visible = False
            End If
            '// 件名
            If FK01.gunyUSE_KENMEI <> FKDef.genmKyokaKbn.Ari Then
                Me.lblKenmei_Title.Visible = False
                With Me.txtKenmei_Like
                    .Enabled = False
                    .Visible = False
                End With
                Me.lblKenmei_Fukumu.Visible = False
                Me.spd1_Main.Columns(colIdx.Kenmei).Visible = False
            End If

            '// 直送先
            If FK01.gkinoSIR_USE_CHOKUSOSAKI = False Then
                Me.lblChokuso_Title.Visible = False
                With Me.txtChokusoCd
                    .Enabled = False
                    .Visible = False
                End With
                Me.lblChokusoRm.Visible = False
                Me.spd1_Main.Columns(colIdx.CHOKUSO_NM1).Visible = False
            End If

            '// 摘要
            If FK01.gkinoSIR_USE_TEKIYOU = False Then
                Me.lblTekiNm_Title.Visible = False
                With Me.txtTekiNm_Like
                    .Enabled = False
                    .Visible = False
                End With
                Me.lblTekiNm_Fukumu.Visible = False
                Me.spd1_Main.Columns(colIdx.TEKI_NM1).Visible = False
            End If

            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
    End Function
#End Region

#Region " グループ(条件2)折畳の際、表示Panel無しの場合このPanelを折畳 "

    Private Function ShrinkJoken2Panel(ByRef PO_ErrMsg As String) As Integer
        ' Makes two passes over the direct Panel children of pnlJoken2. The first pass collapses
        ' to height 0, and disables, each panel with no visible child. The second pass finds the
        ' lowest bottom edge, and the expanded group height is that value plus 24. Example: panels
        ' at Top 0 and Top 30, each 30 high, give 60, so m_nGrpJoken2Height_Disp becomes 84.
        ShrinkJoken2Panel = -255

        Dim nBottom As Integer = 0, bVisible As Boolean
        Dim ctlPnl As New System.Windows.Forms.Control
        Dim ctl As New System.Windows.Forms.Control
        Try
            PO_ErrMsg = ""

            For Each ctlPnl In pnlJoken2.Controls
                ' Only controls whose runtime type name is exactly Panel count. Derived panel
                ' types and other containers are left alone and do not affect the height.
                If ctlPnl.GetType().Name = "Panel" Then

                    bVisible = False
                    ' A panel with no children at all also counts as having nothing visible, so it
                    ' is collapsed.
                    For Each ctl In ctlPnl.Controls
                        If ctl.Visible Then
                            bVisible = True
                            Exit For
                        End If
                    Next

                    If bVisible = False Then
                        With ctlPnl
                            .Enabled = False
                            .Height = 0
                        End With
                    End If

                End If
            Next


            For Each ctlPnl In pnlJoken2.Controls
                If ctlPnl.GetType().Name = "Panel" Then
                    With ctlPnl
                        ' A collapsed panel still contributes its Top, because its height is now
                        ' 0.
                        If .Top + .Height > nBottom Then
                            nBottom = .Top + .Height
                        End If
                    End With
                End If
            Next

            m_nGrpJoken2Height_Disp = nBottom + 24
            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
    End Function
#End Region

#Region " クライアント側のエラーチェック(検索条件) "
    Private Function ErrCheck_Joken(ByRef PO_FocusCtl As System.Windows.Forms.Control, ByRef PO_ErrMsg As String) As Integer
        ' Trims the text conditions in place, so the screen shows the trimmed values afterwards.
        ' It then checks each From/To pair that has both ends filled. On the first bad pair it
        ' sets the message and makes the To control the focus target, and Exit Try skips Return 0,
        ' so the result stays -255.
        ErrCheck_Joken = -255

        Try
            PO_FocusCtl = Nothing
            PO_ErrMsg = ""

            '// 文字項目トリム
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
            With Me.txtJyuNo_Fr
                .Text = .Text.Trim()
            End With
            With Me.txtJyuNo_To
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

            '// 仕入伝票№(FROM/TO)の前後関係はOKか？
            If Me.txtDenNo_Fr.Text <> "" AndAlso _
               Me.txtDenNo_To.Text <> "" Then
                ' Slip numbers are compared as integers. Text that is not numeric makes CInt
                ' throw, and the Catch then reports that message instead of the range error.
                If CInt(Me.txtDenNo_Fr.Text) > CInt(Me.txtDenNo_To.Text) Then
                    PO_ErrMsg = "伝票Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenNo_To
                    Exit Try
                End If
            End If
            '// 仕入日付(FROM/TO)の前後関係はOKか？
            If Trim(Me.txtDenYmd_Fr.Text) <> "" AndAlso _
               Trim(Me.txtDenYmd_To.Text) <> "" Then
                ' Dates are compared as strings, which orders them correctly only while both texts
                ' share a fixed-width, year-first form such as 1901/01/01.
                If Me.txtDenYmd_Fr.Text > Me.txtDenYmd_To.Text Then
                    PO_ErrMsg = "仕入日の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenYmd_To
                    Exit Try
                End If
            End If
            '// 明細発注№(FROM/TO)の前後関係はOKか？
            If Me.txtHtuNo_Fr.Text <> "" AndAlso _
               Me.txtHtuNo_To.Text <> "" Then
                ' Both numbers are right-aligned to 9 characters before the text comparison, so
                ' shorter numbers come first. As plain text 85 compares greater than 123, but
                ' padded to nine characters it compares smaller and passes.
                If Me.txtHtuNo_Fr.Text.PadLeft(9) > Me.txtHtuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "明細発注Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtHtuNo_To
                    Exit Try
                End If
            End If
            '// 受注№(FROM/TO)の前後関係はOKか？
            If Me.txtJyuNo_Fr.Text <> "" AndAlso _
               Me.txtJyuNo_To.Text <> "" Then
                If Me.txtJyuNo_Fr.Text.PadLeft(9) > Me.txtJyuNo_To.Text.PadLeft(9) Then
                    PO_ErrMsg = "受注Noの範囲指定が不正です。"
                    PO_FocusCtl = Me.txtJyuNo_To
                    Exit Try
                End If
            End If
            '// 伝票金額(FROM/TO)の前後関係はOKか？
            If Me.txtDenpyoKin_Fr.Text <> "" AndAlso _
               Me.txtDenpyoKin_To.Text <> "" Then
                ' Amounts are compared as Decimal, which holds the eleven-digit limits without
                ' overflow.
                If CDec(Me.txtDenpyoKin_Fr.Text) > CDec(Me.txtDenpyoKin_To.Text) Then
                    PO_ErrMsg = "伝票金額の範囲指定が不正です。"
                    PO_FocusCtl = Me.txtDenpyoKin_To
                    Exit Try
                End If
            End If

            Return 0
        Catch ex As Exception
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                        New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name
        Finally
        End Try
    End Function
#End Region

#Region " データの検索 "

    Private Sub SearchData(Optional ByVal PI_RefreshOnly As Boolean = False)
        Dim sErrMsg As String = ""
        Dim ctlErr As System.Windows.Forms.Control = Nothing
        Dim IsNotSuccess As Boolean = False

        Try
            ' The form is disabled first, and only the failure path in Finally enables it again.
            Me.Enabled = False

            ' With PI_RefreshOnly the previous m_sSql is run again without checking or rebuilding
            ' it. The flag is kept in m_RefreshOnly_On_Knsk.
            m_RefreshOnly_On_Knsk = PI_RefreshOnly
            ' The grid is emptied before any check, so even a rejected search leaves no old rows
            ' on screen.
            Me.spd1_Main.RowCount = 0
            If m_RefreshOnly_On_Knsk = False Then
                ' Exit Sub inside Try still runs Finally. Because IsNotSuccess is still False
                ' there, the message is shown and focus goes back to the offending control.
                If ErrCheck_Joken(ctlErr, sErrMsg) <> 0 Then
                    Exit Sub
                End If
                If MakeSqlRead(m_sSql, sErrMsg) <> 0 Then
                    Exit Sub
                End If
            End If
            ' The previous DataSet is disposed and replaced before the worker starts, so the
            ' worker fills a new, empty m_ds.
            If Not m_ds Is Nothing Then
                m_ds.Dispose()
                m_ds = Nothing
            End If
            m_ds = New DataSet
            ' RunWorkerAsync throws if bgwKnsk is still busy, which takes the Catch path and
            ' resets the screen.
            Me.bgwKnsk.RunWorkerAsync()
            ' Set only after the worker has started. From here on, Finally does nothing and the
            ' form remains disabled when this method returns.
            IsNotSuccess = True

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            ' The failure path clears the grid, m_ds and m_sSql and disables btnSelect, so nothing
            ' from the failed attempt can be reused.
            If IsNotSuccess = False Then
                '// Cancel状態とし
                Try
                    Me.spd1_Main.RowCount = 0
                    m_ds = Nothing
                    m_sSql = ""
                    Me.btnSelect.Enabled = False
                Catch ex As Exception
                End Try
                Me.Enabled = True
                Try
                    '// エラー項目にフォーカスを戻す
                    If Not ctlErr Is Nothing Then
                        ' A parent name that begins with pnlJoken2 marks a control in the second
                        ' group, which is expanded first so the control can take focus. A parent
                        ' name shorter than nine characters makes Substring throw, and the inner
                        ' Try then skips the focus step.
                        If ctlErr.Parent.Name.Substring(0, 9) = "pnlJoken2" Then
                            If m_IsDispJoken2 = False Then  '// 現在、表示ではなく非表示の時は、展開
                                DispJoken2(True)
                            End If
                        End If
                        ' Focus goes only to enabled controls, so a condition disabled by the
                        ' feature switches is not focused.
                        If ctlErr.Enabled = True Then
                            ctlErr.Focus()
                        End If
                    End If
                    ctlErr = Nothing
                Catch ex As Exception
                End Try

                ' The message appears after focus has been placed, and covers both validation
                ' messages and exception text.
                If sErrMsg <> "" Then
                    System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
                End If
            End If
        End Try
    End Sub

#End Region

#Region " 全行／全選択解除 "
    '*********************************************************************************
    '機能: スプレッドの全行／全選択解除
    '
    '返り: なし
    '
    '耐考: なし
    '*********************************************************************************
    Private Sub SelectRowsAllOrNone(ByVal PI_Select As Boolean)
        Dim sErrMsg As String = ""

        Try
            With Me.spd1_Main
                '//==========================================================================
                '// 選択処理
                '//==========================================================================
                If PI_Select Then
                    ' Selecting all first clears the current selection and then adds one range
                    ' covering every row and column. An empty grid ends with no selection, the
                    ' same as the deselect branch.
                    .Models.Selection.ClearSelection()
                    If .RowCount > 0 Then
                        .Models.Selection.AddSelection(0, 0, .RowCount, .ColumnCount)
                    End If
                    '//==========================================================================
                    '// 選択解除処理
                    '//==========================================================================
                Else
                    .Models.Selection.ClearSelection()
                End If
            End With

        Catch ex As Exception
            sErrMsg = ex.Message & vbNewLine & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().ReflectedType.ToString() & vbNewLine & _
                      New System.Diagnostics.StackTrace().GetFrame(0).GetMethod().Name

        Finally
            If sErrMsg <> "" Then
                System.Windows.Forms.MessageBox.Show(sErrMsg, C_GAMEN_NAME, Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Warning)
            End If
        End Try
    End Sub
#End Region

End Class
