Option Explicit On
Option Strict Off

'********************************************************************************
'*  クラス名 : FRM_FK03_KYK
'*  処理     : 契約伝票検索（ContractSearch.ShowSansyo から開く）
'*             FRM_FK03_HTU/JYU/SIR/URI と同じ形：条件を入れて F1 検索、F8 詳細条件の表示／非表示、
'*             F5・Enter・ダブルクリックで選択、Esc で中止。検索 SQL は ContractSearch.MakeSqlRead_FK03Kyk が
'*             m_JokenFk03Kyk から作り（D45_KYK_HD と DR45_KYK_HD_LOG）、選択行は ContractSearch.SetToStruct で
'*             ContractSearch.m_SansyoInfo に積む。閉じても破棄せず隠し、次の表示で前回の検索を再表示する
'********************************************************************************
Public Class FRM_FK03_KYK
    Inherits Form

    Private Const C_GAMEN_NAME As String = "契約伝票検索"

    ''' <summary>
    ''' Defaults and visibility rules from the caller. An OutOfUse value hides the related condition
    ''' and leaves it out of the search.
    ''' </summary>
    Private m_InitialCond As ContractSearch.gtypFK03KykInitialCond
    ''' <summary>
    ''' Last result set. Its row order matches the grid, so SelectData indexes it by the active row.
    ''' It is kept between shows and disposed with the form.
    ''' </summary>
    Private m_ds As DataSet = Nothing
    ''' <summary>
    ''' SQL of the last successful search, rerun when the form is shown again; it is cleared after a
    ''' failed read.
    ''' </summary>
    Private m_sSql As String = ""
    ''' <summary>
    ''' Row to reselect after a search or re-show; it is saved when the form is hidden.
    ''' </summary>
    Private m_nSelectRowIdx As Integer = -1
    ''' <summary>
    ''' True until the first Load, which positions the form and may run the initial search.
    ''' </summary>
    Private m_IsFirstCall As Boolean = True
    ''' <summary>
    ''' Whether the detail panel is shown; DispJoken2 keeps it in step.
    ''' </summary>
    Private m_IsDispJoken2 As Boolean = False

    '条件１
    Private pnlJoken1 As New Panel
    Private txtKykNo_Fr As New Ctl_GcColorText
    Private txtKykNo_To As New Ctl_GcColorText
    Private txtKykYmd_Fr As New Ctl_GcColorDate
    Private txtKykYmd_To As New Ctl_GcColorDate
    Private txtTokskCd As New Ctl_GcCdBox
    Private lblTokskRm As New Label
    Private txtTokskNm_Like As New Ctl_GcColorText
    Private txtHinCd As New Ctl_GcCdBox
    Private lblHinRm As New Label
    Private txtHinNm_Like As New Ctl_GcColorText
    Private pnlKykUriType As New Panel
    Private chkKykUriType_TeikiUri As New CheckBox
    Private chkKykUriType_MaeSeiq As New CheckBox
    Private pnlKykSumi As New Panel
    Private radKykSumi_Sumi As New RadioButton
    Private radKykSumi_Mi As New RadioButton
    Private radKykSumi_Any As New RadioButton
    Private pnlLogData As New Panel
    Private radLogData_Include As New RadioButton
    Private radLogData_Declude As New RadioButton
    Private pnlSortField As New Panel
    Private radSortField_KykYmd As New RadioButton
    Private radSortField_ChgYmd As New RadioButton
    Private radSortField_KykNo As New RadioButton
    Private pnlSortOrder As New Panel
    Private radSortOrder_Asc As New RadioButton
    Private radSortOrder_Desc As New RadioButton
    Private chkTop As New CheckBox
    '条件２（詳細）
    Private pnlJoken2 As New Panel
    Private txtMitNo_Fr As New Ctl_GcColorText
    Private txtMitNo_To As New Ctl_GcColorText
    Private cboJigyou As New Ctl_GcColorCombo
    Private txtTanCd As New Ctl_GcCdBox
    Private lblTanRm As New Label
    Private txtInpmanCd As New Ctl_GcCdBox
    Private lblInpmanRm As New Label
    Private txtTekiNm_Like As New Ctl_GcColorText
    Private txtBikou_Like As New Ctl_GcColorText
    Private txtKin_Fr As New Ctl_GcColorText
    Private txtKin_To As New Ctl_GcColorText
    Private txtLastChgYmd_Fr As New Ctl_GcColorDate
    'ボタン・一覧
    Private WithEvents btnSearch As New Button
    Private WithEvents btnSyousai As New Button
    Private WithEvents btnJokenInit As New Button
    Private WithEvents btnSelect As New Button
    Private WithEvents btnCancel As New Button
    Private WithEvents spd1 As New FarPoint.Win.Spread.FpSpread
    Private spd1_Main As New FarPoint.Win.Spread.SheetView

    Public Sub New(ByVal PI_InitialCond As ContractSearch.gtypFK03KykInitialCond)
        ' Builds the controls, fills the office combo, then sets the initial conditions. InitJoken
        ' must run after the combo is filled because it picks a combo entry. A failure is shown in
        ' a message and leaves DialogResult as Abort.
        MyBase.New()
        Dim sErrMsg As String = ""
        Try
            m_InitialCond = PI_InitialCond
            InitializeComponent()
            ' A negative result ends construction without running InitJoken; sErrMsg, passed to
            ' the call, decides whether a message follows.
            If FK04.FK04_SetCombo_Jigyou(True, sErrMsg, cboJigyou) < 0 Then Exit Try
            InitJoken()
        Catch ex As Exception
            ' Frame 0 is the method building the message, so the text names this constructor and
            ' its type after the exception message.
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub

#Region " 画面の作成 "

    Private Sub InitializeComponent()
        Me.Text = C_GAMEN_NAME
        Me.KeyPreview = True
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.Manual
        Me.ClientSize = New Size(900, 600)

        '条件１
        pnlJoken1.SetBounds(0, 0, 900, 150)
        AddRow(pnlJoken1, 5, "契約No", Fit(txtKykNo_Fr, 80), Tilde(), Fit(txtKykNo_To, 80), Caption("契約日", 50), Fit(txtKykYmd_Fr, 95), Tilde(), Fit(txtKykYmd_To, 95))
        AddRow(pnlJoken1, 30, "得意先", Fit(txtTokskCd, 100), Fit(lblTokskRm, 160), Caption("得意先名", 60), Fit(txtTokskNm_Like, 200), Caption("を含む", 50))
        AddRow(pnlJoken1, 55, "商品", Fit(txtHinCd, 120), Fit(lblHinRm, 140), Caption("品名", 60), Fit(txtHinNm_Like, 200), Caption("を含む", 50))
        Radios(pnlKykUriType, "計上形式", chkKykUriType_TeikiUri, "定期売上", chkKykUriType_MaeSeiq, "前請求")
        Radios(pnlKykSumi, "契約状態", radKykSumi_Sumi, "契約済", radKykSumi_Mi, "未契約", radKykSumi_Any, "すべて")
        Radios(pnlLogData, "ログデータ", radLogData_Include, "含む", radLogData_Declude, "含まない")
        '初期条件が使用しない条件（OutOfUse）は出さない
        Dim lstRow As New List(Of Control)
        If UseKykUriType() Then lstRow.Add(pnlKykUriType)
        If UseKykSumi() Then lstRow.Add(pnlKykSumi)
        If UseLogData() Then lstRow.Add(pnlLogData)
        AddRow(pnlJoken1, 80, "", lstRow.ToArray)
        Radios(pnlSortField, "表示順", radSortField_KykYmd, "契約日", radSortField_ChgYmd, "更新日", radSortField_KykNo, "契約No")
        Radios(pnlSortOrder, "", radSortOrder_Asc, "昇順", radSortOrder_Desc, "降順")
        chkTop.Text = "上位" & FK01.gunyDEN_SEARCH_TOP & "件"
        AddRow(pnlJoken1, 105, "", pnlSortField, pnlSortOrder, Fit(chkTop, 100))

        '条件２（詳細）
        pnlJoken2.SetBounds(0, 150, 900, 80)
        AddRow(pnlJoken2, 0, "見積No", Fit(txtMitNo_Fr, 80), Tilde(), Fit(txtMitNo_To, 80), Caption("事業所", 50), Fit(cboJigyou, 150), Caption("最終更新日", 70), Fit(txtLastChgYmd_Fr, 95), Caption("以降", 40))
        AddRow(pnlJoken2, 25, "担当者", Fit(txtTanCd, 60), Fit(lblTanRm, 120), Caption("入力者", 50), Fit(txtInpmanCd, 60), Fit(lblInpmanRm, 120), Caption("金額", 40), Fit(txtKin_Fr, 100), Tilde(), Fit(txtKin_To, 100))
        AddRow(pnlJoken2, 50, "摘要", Fit(txtTekiNm_Like, 200), Caption("を含む", 50), Caption("備考", 50), Fit(txtBikou_Like, 200), Caption("を含む", 50))

        SetCdBox(txtTokskCd, Ctl_GcCdBox.CdBoxMstType.Toksk, lblTokskRm, 14)
        SetCdBox(txtHinCd, Ctl_GcCdBox.CdBoxMstType.Hin, lblHinRm, 20)
        SetCdBox(txtTanCd, Ctl_GcCdBox.CdBoxMstType.Tanto, lblTanRm, 4)
        SetCdBox(txtInpmanCd, Ctl_GcCdBox.CdBoxMstType.Tanto, lblInpmanRm, 4)
        For Each txt As Ctl_GcColorText In New Ctl_GcColorText() {txtKykNo_Fr, txtKykNo_To, txtMitNo_Fr, txtMitNo_To}
            txt.MaxLength = 9
            txt.ImeMode = ImeMode.Disable
        Next
        For Each dtm As Ctl_GcColorDate In New Ctl_GcColorDate() {txtKykYmd_Fr, txtKykYmd_To, txtLastChgYmd_Fr}
            dtm.orgMinValue = "1901/01/01"
            dtm.orgMaxValue = "2999/12/31"
        Next

        'ボタン
        Dim pnlBtn As New Panel
        pnlBtn.SetBounds(0, 560, 900, 40)
        pnlBtn.Dock = DockStyle.Bottom
        SetButton(pnlBtn, btnSearch, "検索(F1)", 10)
        SetButton(pnlBtn, btnSyousai, "＋(F8)", 115)
        SetButton(pnlBtn, btnJokenInit, "条件初期化", 220)
        SetButton(pnlBtn, btnSelect, "選択(F5)", 690)
        SetButton(pnlBtn, btnCancel, "キャンセル(Esc)", 795)
        btnSelect.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnCancel.Anchor = AnchorStyles.Top Or AnchorStyles.Right
        btnSelect.Enabled = False

        '一覧（列は ContractSearch.colIdx_FK03Kyk の ColCnt より前の名前。D45_ を除いた名前が検索結果の列名）
        spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {spd1_Main})
        spd1_Main.SheetName = "Main"
        Dim aryTitle() As String = {"ログ", "契約No", "契約日", "得意先ｺｰﾄﾞ", "得意先名", "商品ｺｰﾄﾞ", "品名", "期間From", "期間To",
                                    "見積No", "締日", "金額", "担当者", "行数", "入力者", "更新日時"}
        Dim aryWidth() As Integer = {35, 75, 75, 90, 150, 110, 150, 70, 70, 75, 75, 90, 80, 40, 80, 130}
        With spd1_Main
            .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
            .ColumnCount = ContractSearch.colIdx_FK03Kyk.ColCnt
            For i As Integer = 0 To ContractSearch.colIdx_FK03Kyk.ColCnt - 1
                .ColumnHeader.Cells(0, i).Text = aryTitle(i)
                .Columns(i).Width = aryWidth(i)
                .Columns(i).Locked = True
            Next
            .Columns(ContractSearch.colIdx_FK03Kyk.D45_KIN).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(ContractSearch.colIdx_FK03Kyk.D45_LINE_CNT).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(ContractSearch.colIdx_FK03Kyk.LOG_FL).Visible = UseLogData()
            .Columns(ContractSearch.colIdx_FK03Kyk.LOG_FL).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
            .Columns(ContractSearch.colIdx_FK03Kyk.D45_KYK_NO).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .Columns(ContractSearch.colIdx_FK03Kyk.D45_MIT_NO).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
            .RowCount = 0
        End With
        spd1.Dock = DockStyle.Fill

        Dim pnlTop As New Panel
        pnlTop.Dock = DockStyle.Top
        pnlTop.Controls.AddRange(New Control() {pnlJoken1, pnlJoken2})
        Me.Controls.AddRange(New Control() {spd1, pnlTop, pnlBtn})
        DispJoken2(False)
    End Sub

    ''' <summary>
    ''' The three Use functions report whether the caller left a condition in use. They drive the
    ''' layout, the visibility of the log column, and which fields SetJoken fills.
    ''' </summary>
    Private Function UseKykUriType() As Boolean
        Return m_InitialCond.Default_KykUriTypeFl <> ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.OutOfUse
    End Function

    Private Function UseKykSumi() As Boolean
        Return m_InitialCond.Default_KykSumi <> ContractSearch.genmFK03KykInitialCond_KykSumi.OutOfUse
    End Function

    Private Function UseLogData() As Boolean
        Return m_InitialCond.Default_LogData <> ContractSearch.genmFK03KykInitialCond_LogData.OutOfUse
    End Function

    '左端に見出しを置き（"" なら置かない）、続けてコントロールを横に並べる
    Private Sub AddRow(ByVal PI_Parent As Panel, ByVal PI_Top As Integer, ByVal PI_Title As String, ByVal ParamArray PI_Ctls() As Control)
        ' A row starts 10 pixels in, a title takes a 70-pixel caption, and each control follows
        ' with a 4-pixel gap. Example: a title, a width-80 box and a tilde put the box at 80, the
        ' tilde at 164 and the next control at 186.
        Dim intX As Integer = 10
        If PI_Title <> "" Then
            Dim lbl As Label = Caption(PI_Title, 70)
            lbl.Location = New Point(intX, PI_Top + 3)
            PI_Parent.Controls.Add(lbl)
            intX += lbl.Width
        End If
        For Each ctl As Control In PI_Ctls
            ' Labels sit 3 pixels lower so their 18-pixel text lines up with the 21-pixel input
            ' boxes.
            ctl.Location = New Point(intX, If(TypeOf ctl Is Label, PI_Top + 3, PI_Top))
            PI_Parent.Controls.Add(ctl)
            intX += ctl.Width + 4
        Next
    End Sub

    Private Shared Function Caption(ByVal PI_Text As String, ByVal PI_Width As Integer) As Label
        Return New Label With {.Text = PI_Text, .AutoSize = False, .Size = New Size(PI_Width, 18)}
    End Function

    Private Shared Function Tilde() As Label
        Return Caption("～", 18)
    End Function

    ''' <summary>
    ''' Sets the width and standard height and returns the same control, so it can be used inline in
    ''' AddRow arguments. Labels also get a border.
    ''' </summary>
    Private Shared Function Fit(ByVal PI_Ctl As Control, ByVal PI_Width As Integer) As Control
        PI_Ctl.Size = New Size(PI_Width, If(TypeOf PI_Ctl Is Label, 18, 21))
        If TypeOf PI_Ctl Is Label Then CType(PI_Ctl, Label).BorderStyle = BorderStyle.FixedSingle
        Return PI_Ctl
    End Function

    '見出しとラジオボタン・チェックボックスをパネルに横に並べる（ボタンは文言と交互に渡す）
    Private Shared Sub Radios(ByVal PI_Pnl As Panel, ByVal PI_Title As String, ByVal ParamArray PI_Items() As Object)
        ' Items must come in pairs of button and caption text, which the Step 2 loop reads
        ' together.
        Dim intX As Integer = 0
        If PI_Title <> "" Then
            Dim lbl As Label = Caption(PI_Title, 70)
            lbl.Location = New Point(0, 3)
            PI_Pnl.Controls.Add(lbl)
            intX = lbl.Width
        End If
        For i As Integer = 0 To PI_Items.Length - 1 Step 2
            Dim btn As ButtonBase = CType(PI_Items(i), ButtonBase)
            btn.Text = CStr(PI_Items(i + 1))
            ' The width is the measured caption plus 24 pixels for the check box or circle.
            btn.SetBounds(intX, 0, TextRenderer.MeasureText(btn.Text, btn.Font).Width + 24, 22)
            PI_Pnl.Controls.Add(btn)
            intX += btn.Width + 4
        Next
        ' The panel is sized to its buttons plus 10 pixels so AddRow can place the next group
        ' after it. A separate panel per group also keeps radio buttons in different groups from
        ' unchecking one another.
        PI_Pnl.Size = New Size(intX + 10, 22)
    End Sub

    ''' <summary>
    ''' Applies the shared settings for a code box: the master it targets, the label passed as
    ''' orgLabelRm, and the maximum code length. IME is disabled for code entry.
    ''' </summary>
    Private Shared Sub SetCdBox(ByVal PI_Box As Ctl_GcCdBox, ByVal PI_Mst As Ctl_GcCdBox.CdBoxMstType, ByVal PI_Lbl As Label, ByVal PI_MaxLen As Integer)
        With PI_Box
            .orgTargetMaster = PI_Mst
            .orgLabelRm = PI_Lbl
            .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
            .orgNeedKeyDownSansyo = True
            .orgNeedValidCheck = True
            .orgInvalidCdClear = True
            .MaxLength = PI_MaxLen
            .ImeMode = ImeMode.Disable
        End With
    End Sub

    Private Shared Sub SetButton(ByVal PI_Pnl As Panel, ByVal PI_Btn As Button, ByVal PI_Text As String, ByVal PI_Left As Integer)
        PI_Btn.Text = PI_Text
        PI_Btn.SetBounds(PI_Left, 5, 100, 30)
        PI_Pnl.Controls.Add(PI_Btn)
    End Sub

#End Region

#Region " 画面イベント "

    Private Sub FRM_FK03_KYK_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        ' The first Load places the form at the top right. It also searches with the initial
        ' conditions when FK01.gunyDENPYO_KENSAKU_INIT_ON is Ari. A later Load with a kept SQL and
        ' data set reruns that SQL and reselects the saved row instead of reading the conditions
        ' again.
        If m_IsFirstCall Then
            Com09.COM09_LocateForm(Me, Com09.Com09_PosH.Right, Com09.Com09_PosV.Top)
            If FK01.gunyDENPYO_KENSAKU_INIT_ON = FKDef.genmKyokaKbn.Ari Then SearchData(False)
        ElseIf m_sSql <> "" AndAlso m_ds IsNot Nothing Then
            '前回の検索を再表示する
            SearchData(True)
        End If
        m_IsFirstCall = False
    End Sub

    Private Sub FRM_FK03_KYK_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                ' Moving focus to the search button first makes the control being edited lose
                ' focus, so its validation runs before the conditions are read.
                btnSearch.Focus()
                SearchData(False)
            Case Keys.F8
                e.Handled = True
                DispJoken2(Not m_IsDispJoken2)
            Case Keys.F5
                ' F5, and Enter on the grid, select only when a search has filled the list, which
                ' is when btnSelect is enabled. Otherwise Enter is left to the focused control.
                If btnSelect.Enabled Then
                    e.Handled = True
                    SelectData()
                End If
            Case Keys.Enter
                If Me.ActiveControl Is spd1 AndAlso btnSelect.Enabled Then
                    e.Handled = True
                    SelectData()
                End If
            Case Keys.Escape
                ' Esc goes through Close, so FormClosing decides whether the form hides or closes.
                e.Handled = True
                Me.Close()
        End Select
    End Sub

    Private Sub FRM_FK03_KYK_FormClosing(ByVal sender As Object, ByVal e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' System, MDI and owner closes go through. Every other close, including Esc, Cancel
            ' and the title-bar button, hides the form unless
            ' ContractSearch.m_SansyoInfo.LetFormClose is set.
            Case CloseReason.WindowsShutDown, CloseReason.MdiFormClosing, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
            Case Else
                'EndSansyo 以外では閉じずに隠し、検索結果と選択行を次の表示に残す
                If Not ContractSearch.m_SansyoInfo.LetFormClose Then
                    ' The active row is saved so the next show's re-search selects it again.
                    m_nSelectRowIdx = spd1_Main.ActiveRowIndex
                    e.Cancel = True
                    Me.Hide()
                End If
        End Select
    End Sub

    Private Sub FRM_FK03_KYK_Disposed(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Disposed
        ' Releases the last result set when the form is finally disposed.
        If m_ds IsNot Nothing Then
            m_ds.Dispose()
            m_ds = Nothing
        End If
    End Sub

    Private Sub btnSearch_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSyousai_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSyousai.Click
        DispJoken2(Not m_IsDispJoken2)
    End Sub

    Private Sub btnJokenInit_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnJokenInit.Click
        InitJoken()
    End Sub

    Private Sub btnSelect_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub spd1_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If Not e.ColumnHeader AndAlso btnSelect.Enabled Then SelectData()
    End Sub

#End Region

#Region " 条件 "

    '詳細条件（条件２）の表示／非表示
    Private Sub DispJoken2(ByVal PI_IsDisp As Boolean)
        pnlJoken2.Visible = PI_IsDisp
        ' Enabled follows Visible so no hidden detail field accepts input.
        pnlJoken2.Enabled = PI_IsDisp
        ' The top panel is docked and the grid fills the remaining space, so this height moves the
        ' grid: 150 pixels without details, 230 with them.
        pnlJoken2.Parent.Height = pnlJoken1.Height + If(PI_IsDisp, pnlJoken2.Height, 0)
        btnSyousai.Text = If(PI_IsDisp, "－", "＋") & "(F8)"
        m_IsDispJoken2 = PI_IsDisp
    End Sub

    '検索条件の初期化（初期条件に従う）
    Private Sub InitJoken()
        ' Clears every text, date and code condition, then applies the caller's defaults to the
        ' choice controls.
        For Each txt As Control In New Control() {txtKykNo_Fr, txtKykNo_To, txtTokskNm_Like, txtHinNm_Like, txtMitNo_Fr, txtMitNo_To,
                                                  txtTekiNm_Like, txtBikou_Like, txtKin_Fr, txtKin_To}
            txt.Text = ""
        Next
        For Each dtm As Ctl_GcColorDate In New Ctl_GcColorDate() {txtKykYmd_Fr, txtKykYmd_To, txtLastChgYmd_Fr}
            dtm.Value = Nothing
        Next
        For Each box As Ctl_GcCdBox In New Ctl_GcCdBox() {txtTokskCd, txtHinCd, txtTanCd, txtInpmanCd}
            box.Text = ""
            box.CdCheck()
        Next
        '計上形式
        chkKykUriType_TeikiUri.Checked = (m_InitialCond.Default_KykUriTypeFl <> ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.MaeSeiq)
        chkKykUriType_MaeSeiq.Checked = (m_InitialCond.Default_KykUriTypeFl <> ContractSearch.genmFK03KykInitialCond_KykUriTypeFl.TeikiUri)
        '契約状態
        Select Case m_InitialCond.Default_KykSumi
            Case ContractSearch.genmFK03KykInitialCond_KykSumi.Sumi
                radKykSumi_Sumi.Checked = True
            Case ContractSearch.genmFK03KykInitialCond_KykSumi.Mi
                radKykSumi_Mi.Checked = True
            Case Else
                radKykSumi_Any.Checked = True
        End Select
        'ログデータ
        If m_InitialCond.Default_LogData = ContractSearch.genmFK03KykInitialCond_LogData.Include Then
            radLogData_Include.Checked = True
        Else
            radLogData_Declude.Checked = True
        End If
        '事業所
        If FK01.gunyKNSK_INIT_JIGYOU = FKDef.genmKnskInitJigyou.LoginJigyou Then
            FK04.FK04_GetComboSelectIndex(cboJigyou, FK01.gstrInpJigyou, True, 0, 0)
        ElseIf cboJigyou.Items.Count > 0 Then
            cboJigyou.SelectedIndex = 0
        End If
        ' Sort and row-limit defaults: contract number ascending, with the top-N limit on.
        radSortField_KykNo.Checked = True
        radSortOrder_Asc.Checked = True
        chkTop.Checked = True
    End Sub

    '画面の条件を m_JokenFk03Kyk に移す。範囲の前後が逆なら、そのコントロールとメッセージを返す
    Private Function SetJoken(ByRef PO_FocusCtl As Control, ByRef PO_ErrMsg As String) As Integer
        ' Rebuilds the shared ContractSearch.m_JokenFk03Kyk from Initialize on each search;
        ' ContractSearch.MakeSqlRead_FK03Kyk reads it next. Conditions not in use keep the values
        ' Initialize gives them.
        PO_FocusCtl = Nothing
        PO_ErrMsg = ""
        With ContractSearch.m_JokenFk03Kyk
            .Initialize()
            .KYK_NO_from = txtKykNo_Fr.Text.Trim
            .KYK_NO_to = txtKykNo_To.Text.Trim
            .KYK_YMD_from = YmdOf(txtKykYmd_Fr)
            .KYK_YMD_to = YmdOf(txtKykYmd_To)
            .TOKSK_CD = txtTokskCd.Text.Trim
            .TOKSK_NM_like = txtTokskNm_Like.Text.Trim
            .HIN_CD = txtHinCd.Text.Trim
            .HIN_NM1_like = txtHinNm_Like.Text.Trim
            If UseKykUriType() Then
                .KYK_URI_TYPE_teikiUri = chkKykUriType_TeikiUri.Checked
                .KYK_URI_TYPE_maeSeiq = chkKykUriType_MaeSeiq.Checked
            End If
            If UseKykSumi() Then
                ' The all choice sets both flags, while Sumi or Mi sets only its own.
                .KYK_YMD_Sumi = radKykSumi_Sumi.Checked OrElse radKykSumi_Any.Checked
                .KYK_YMD_Mi = radKykSumi_Mi.Checked OrElse radKykSumi_Any.Checked
            End If
            ' Log rows are requested only when the log condition is in use and Include is chosen.
            .LogData_Include = UseLogData() AndAlso radLogData_Include.Checked
            .MIT_NO_from = txtMitNo_Fr.Text.Trim
            .MIT_NO_to = txtMitNo_To.Text.Trim
            ' Index 0 means no office filter. Otherwise the office code is taken from the selected
            ' item's Tag.
            If cboJigyou.SelectedIndex > 0 Then .JIGYOU_CD = CStr(cboJigyou.SelectedItem.Tag).Trim
            .TAN_CD = txtTanCd.Text.Trim
            .INPMAN = txtInpmanCd.Text.Trim
            .TEKI_NM_like = txtTekiNm_Like.Text.Trim
            .BIKOU_like = txtBikou_Like.Text.Trim
            .KIN_from = txtKin_Fr.Text.Trim
            .KIN_to = txtKin_To.Text.Trim
            .LastChgYmd_from = YmdOf(txtLastChgYmd_Fr)
            .topN = chkTop.Checked
            .SortField = If(radSortField_KykYmd.Checked, ContractSearch.genmFK03KykSort.KYK_YMD,
                            If(radSortField_ChgYmd.Checked, ContractSearch.genmFK03KykSort.CHG_YMD, ContractSearch.genmFK03KykSort.KYK_NO))
            .SortAsc = radSortOrder_Asc.Checked

            ' Numbers are right-aligned to 9 characters, the maximum input length, before the text
            ' comparison, so 99 compares below 100.
            If .KYK_NO_from <> "" AndAlso .KYK_NO_to <> "" AndAlso .KYK_NO_from.PadLeft(9) > .KYK_NO_to.PadLeft(9) Then
                PO_ErrMsg = "契約Noの範囲指定が不正です。"
                PO_FocusCtl = txtKykNo_To
            ' yyyyMMdd strings order correctly when compared as text.
            ElseIf .KYK_YMD_from <> "" AndAlso .KYK_YMD_to <> "" AndAlso .KYK_YMD_from > .KYK_YMD_to Then
                PO_ErrMsg = "契約日の範囲指定が不正です。"
                PO_FocusCtl = txtKykYmd_To
            ElseIf .MIT_NO_from <> "" AndAlso .MIT_NO_to <> "" AndAlso .MIT_NO_from.PadLeft(9) > .MIT_NO_to.PadLeft(9) Then
                PO_ErrMsg = "見積Noの範囲指定が不正です。"
                PO_FocusCtl = txtMitNo_To
            ' Amounts are compared as numbers after the thousands separators are removed, so 1,500
            ' to 900 is rejected. Only the first failing range is reported.
            ElseIf .KIN_from <> "" AndAlso .KIN_to <> "" AndAlso Val(.KIN_from.Replace(",", "")) > Val(.KIN_to.Replace(",", "")) Then
                PO_ErrMsg = "金額の範囲指定が不正です。"
                PO_FocusCtl = txtKin_To
            End If
        End With
        ' -255 signals an input error, and PO_FocusCtl names the field to focus.
        Return If(PO_ErrMsg = "", 0, -255)
    End Function

    '日付コントロールの値（yyyyMMdd、未入力は ""）
    Private Shared Function YmdOf(ByVal PI_Ctl As Ctl_GcColorDate) As String
        ' The invariant format gives Gregorian yyyyMMdd digits whatever the current culture. An
        ' empty control returns an empty string, so the range checks skip it.
        If PI_Ctl.Value Is Nothing Then Return ""
        Return CDate(PI_Ctl.Value).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
    End Function

#End Region

#Region " 検索・選択 "

    '検索する。PI_RefreshOnly は前回の SQL で再表示する
    Private Sub SearchData(ByVal PI_RefreshOnly As Boolean)
        Dim sErrMsg As String = ""
        Dim ctlErr As Control = Nothing
        Dim rc As Com01Def.Com01Err
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The list is cleared and selection disabled first, so any failure leaves an empty
            ' list that cannot be selected from.
            spd1_Main.RowCount = 0
            btnSelect.Enabled = False
            ' A new search builds the conditions and SQL and resets the saved row to the first. A
            ' refresh reuses the stored SQL and keeps the saved row.
            If Not PI_RefreshOnly Then
                If SetJoken(ctlErr, sErrMsg) <> 0 Then Exit Try
                If ContractSearch.MakeSqlRead_FK03Kyk(m_sSql, sErrMsg) <> 0 Then Exit Try
                m_nSelectRowIdx = 0
            End If
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet
            rc = FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
            ' Ok and Inv both count as a finished read. Any other result drops the data and SQL so
            ' the next show does not rerun them.
            If rc <> Com01Def.Com01Err.Ok AndAlso rc <> Com01Def.Com01Err.Inv Then
                sErrMsg = "データの読み込みに失敗しました。"
                m_ds = Nothing
                m_sSql = ""
                Exit Try
            End If
            ShowData(m_ds.Tables(0))
            If spd1_Main.RowCount > 0 Then
                ' A saved row beyond the new row count falls back to the first row. Example: row
                ' 12 saved with only 5 rows returned selects row 0.
                If m_nSelectRowIdx < 0 OrElse m_nSelectRowIdx >= spd1_Main.RowCount Then m_nSelectRowIdx = 0
                spd1_Main.SetActiveCell(m_nSelectRowIdx, 0)
                spd1.ShowActiveCell(FarPoint.Win.Spread.VerticalPosition.Nearest, FarPoint.Win.Spread.HorizontalPosition.Nearest)
                btnSelect.Enabled = True
                spd1.Focus()
            End If
        Catch ex As Exception
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Cursor = Cursors.Default
            If ctlErr IsNot Nothing Then
                ' A control in the hidden detail panel cannot take focus, so the panel is shown
                ' first.
                If ctlErr.Parent Is pnlJoken2 AndAlso Not m_IsDispJoken2 Then DispJoken2(True)
                ctlErr.Focus()
            End If
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '検索結果を一覧に出す（行は検索結果と同じ順。ログは ■、日付は yyyy/MM/dd）
    Private Sub ShowData(ByVal PI_dt As DataTable)
        ' Each grid column reads the result column named after its colIdx_FK03Kyk enum member with
        ' D45_ removed, so D45_KIN reads KIN and LOG_FL reads LOG_FL. Rows are written in table
        ' order, which SelectData relies on to map the active row back to its DataRow.
        With spd1_Main
            .RowCount = PI_dt.Rows.Count
            For intRow As Integer = 0 To PI_dt.Rows.Count - 1
                Dim dr As DataRow = PI_dt.Rows(intRow)
                For i As Integer = 0 To ContractSearch.colIdx_FK03Kyk.ColCnt - 1
                    Dim strCol As String = CType(i, ContractSearch.colIdx_FK03Kyk).ToString.Replace("D45_", "")
                    Dim objVal As Object = dr(strCol)
                    Dim strText As String
                    Select Case strCol
                        Case "LOG_FL"
                            ' Deleted log rows show ■, and every other row shows □.
                            strText = If(CInt(objVal) = FKDef.genmLogKbn.Delete, "■", "□")
                        Case "KYK_YMD", "SIME_YMD"
                            strText = Com06.Com06_DayFmt(CStr(objVal))
                        Case "KIKAN_YM_FROM", "KIKAN_YM_TO"
                            strText = Com06.Com06_DayFmt2(CStr(objVal))
                        Case "KIN"
                            ' Amounts get thousands separators and no decimals; 1234567.8 shows as
                            ' 1,234,568.
                            strText = CDec(objVal).ToString("#,0")
                        Case "CHG_YMD"
                            strText = CDate(objVal).ToString("yyyy/MM/dd HH:mm", Globalization.DateTimeFormatInfo.InvariantInfo)
                        Case Else
                            strText = CStr(objVal).Trim
                    End Select
                    .Cells(intRow, i).Text = strText
                Next
            Next
        End With
    End Sub

    '一覧で選んだ行を ContractSearch.m_SansyoInfo に渡して閉じる
    Private Sub SelectData()
        Dim sErrMsg As String = ""
        Dim rec As New ContractSearch.ContractRecord
        Try
            ' The list is emptied first, so when no valid row is active it stays empty and
            ' IsSelected is not set.
            ContractSearch.m_SansyoInfo.SelectedList.Clear()
            If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 Then Exit Try
            Dim intRow As Integer = spd1_Main.ActiveRowIndex
            If intRow < 0 OrElse intRow >= m_ds.Tables(0).Rows.Count Then Exit Try
            ' Copies the DataRow at the active grid index into the record, which works because
            ' ShowData keeps table order.
            ContractSearch.SetToStruct(m_ds.Tables(0).Rows(intRow), rec)
            ContractSearch.m_SansyoInfo.SelectedList.Add(rec)
            ContractSearch.m_SansyoInfo.IsSelected = True
            ' Close goes through FormClosing, which hides the form unless LetFormClose is set.
            Me.Close()
        Catch ex As Exception
            Dim sf As Diagnostics.StackFrame = New Diagnostics.StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

#End Region

End Class
