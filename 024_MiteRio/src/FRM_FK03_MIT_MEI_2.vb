Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_FK03_MIT_MEI_2
'*  処理     : 見積明細検索（FK03MitMei2.ShowSansyo から開く）
'*             見積No・見積日・得意先・品名で F1 検索、F5・Enter・ダブルクリックで選択、Esc で中止。
'*             検索 SQL は FK03MitMei2.MakeSqlRead_FK03MitMei2 が m_JokenFk03MitMei2 から作り、選んだ行は
'*             FK03MitMei2.SetToStruct で m_SansyoInfo.SelData に入れる。閉じても破棄せず隠し
'*             （EndSansyo のときだけ閉じる）、次の表示で前回の検索を再表示する
'********************************************************************************
Namespace MiteRio
''' <summary>
''' Searches quote detail rows by quote number, date range, customer and item name, shows them in a
''' read-only grid selected by whole rows, and returns the chosen row through
''' FK03MitMei2.m_SansyoInfo. SearchData copies the box values into FK03MitMei2.m_JokenFk03MitMei2
''' and has MakeSqlRead_FK03MitMei2 build the SQL into m_sSql. It then runs that SQL through
''' FK01.gcnnMain and binds the first table. SelectData fills m_SansyoInfo.SelData from the active
''' row and sets IsSelected before closing. Except on shutdown or when the owner closes, closing
''' only hides the form unless LetFormClose is set, so m_sSql survives and the Shown handler reruns
''' it the next time the form appears.
''' </summary>
Public Class FRM_FK03_MIT_MEI_2
    Inherits Form

    Private Const C_GAMEN_NAME As String = "見積明細検索"

    ''' <summary>
    ''' These three controls are public, so code outside the form can set the quote number and dates
    ''' before the form is shown again.
    ''' </summary>
    Public txtMitNo As New Ctl_GcColorText
    Public txtMitYmd_Fr As New Ctl_GcColorDate
    Public txtMitYmd_To As New Ctl_GcColorDate
    ''' <summary>前回の検索 SQL（"" のときは表示の時に検索し直す）</summary>
    Public m_sSql As String = ""

    Private txtTokskCd As New Ctl_GcCdBox
    Private lblTokskRm As New Label
    Private txtHinNm_Like As New Ctl_GcColorText
    Private WithEvents btnSearch As New Button
    Private WithEvents btnSelect As New Button
    Private WithEvents btnCancel As New Button
    Private WithEvents spd1 As New FarPoint.Win.Spread.FpSpread
    Private spd1_Main As New FarPoint.Win.Spread.SheetView
    ''' <summary>
    ''' The last result set. SelectData reads rows from it by the grid's active row index, so it
    ''' must stay the grid's data source.
    ''' </summary>
    Private m_ds As DataSet = Nothing

    Public Sub New(ByVal PI_InitialCond As FK03MitMei2.gtypFK03MitMei2InitialCond)
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.KeyPreview = True
        Me.ShowInTaskbar = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(900, 500)

        '条件
        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 60}
        AddRow(pnlJoken, 5, "見積No", txtMitNo, 90, "見積日", txtMitYmd_Fr, 110)
        pnlJoken.Controls.Add(New Label With {.Text = "～", .AutoSize = False, .Bounds = New Rectangle(465, 8, 18, 18)})
        txtMitYmd_To.SetBounds(485, 5, 110, 21)
        pnlJoken.Controls.Add(txtMitYmd_To)
        AddRow(pnlJoken, 32, "得意先", txtTokskCd, 100, "品名", txtHinNm_Like, 200)
        lblTokskRm.SetBounds(185, 32, 110, 21)
        lblTokskRm.BorderStyle = BorderStyle.FixedSingle
        pnlJoken.Controls.Add(lblTokskRm)
        txtMitNo.MaxLength = 9
        txtMitNo.ImeMode = ImeMode.Disable
        With txtTokskCd
            .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            .orgLabelRm = lblTokskRm
            .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
            .orgNeedKeyDownSansyo = True
            .orgNeedValidCheck = True
            .orgInvalidCdClear = True
            .MaxLength = 14
            .ImeMode = ImeMode.Disable
        End With

        'ボタン
        Dim pnlBtn As New Panel With {.Dock = DockStyle.Bottom, .Height = 40}
        btnSearch.Text = "検索(F1)"
        btnSearch.SetBounds(10, 5, 100, 30)
        btnSelect.Text = "選択(F5)"
        btnSelect.SetBounds(680, 5, 100, 30)
        ' Select stays disabled until a search returns at least one row. The F5, Enter and
        ' double-click paths all test it, so none of them can pick from an empty grid.
        btnSelect.Enabled = False
        btnCancel.Text = "キャンセル(Esc)"
        btnCancel.SetBounds(785, 5, 105, 30)
        pnlBtn.Controls.AddRange(New Control() {btnSearch, btnSelect, btnCancel})

        '一覧（列は colIdx_FK03MitMei2 の ColCnt より前の名前。D01_/D02_ を除いた名前が検索結果の列名）
        spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {spd1_Main})
        Dim aryTitle() As String = {"見積No", "行", "得意先ｺｰﾄﾞ", "得意先名", "商品ｺｰﾄﾞ", "品名", "数量", "単価", "金額", "担当者", "入力者", "更新日時"}
        Dim aryWidth() As Integer = {75, 35, 90, 150, 100, 150, 60, 75, 85, 70, 70, 130}
        With spd1_Main
            .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
            .AutoGenerateColumns = False
            .ColumnCount = FK03MitMei2.colIdx_FK03MitMei2.ColCnt
            For i As Integer = 0 To FK03MitMei2.colIdx_FK03MitMei2.ColCnt - 1
                ' Column i binds to the name of enum member i with any D01_ or D02_ prefix
                ' removed, so a member D01_X binds to result column X. aryTitle and aryWidth need
                ' at least ColCnt entries, in the same order, or this loop throws.
                .Columns(i).DataField = CType(i, FK03MitMei2.colIdx_FK03MitMei2).ToString.Replace("D01_", "").Replace("D02_", "")
                .ColumnHeader.Cells(0, i).Text = aryTitle(i)
                .Columns(i).Width = aryWidth(i)
                .Columns(i).Locked = True
            Next
            .RowCount = 0
        End With
        spd1.Dock = DockStyle.Fill

        ' Docking is laid out from the last control added to the first, so both panels take the
        ' top and bottom before the grid fills the space left over.
        Me.Controls.AddRange(New Control() {spd1, pnlJoken, pnlBtn})

        '初期条件：見積No、見積日は一か月前から（InitDenYmdClear のときは空）
        txtMitNo.Text = If(PI_InitialCond.Default_MitNo, "")
        If Not PI_InitialCond.InitDenYmdClear Then
            ' AddMonths clips to the end of the month, so on the 31st of a month that follows a
            ' 30-day month the from date becomes the 30th.
            txtMitYmd_Fr.Value = Today.AddMonths(-1)
        End If
    End Sub

    Private Sub AddRow(ByVal PI_Pnl As Panel, ByVal PI_Top As Integer, ByVal PI_Title1 As String, ByVal PI_Ctl1 As Control, ByVal PI_Width1 As Integer,
                       ByVal PI_Title2 As String, ByVal PI_Ctl2 As Control, ByVal PI_Width2 As Integer)
        PI_Pnl.Controls.Add(New Label With {.Text = PI_Title1, .AutoSize = False, .Bounds = New Rectangle(10, PI_Top + 3, 70, 18)})
        PI_Ctl1.SetBounds(80, PI_Top, PI_Width1, 21)
        PI_Pnl.Controls.Add(New Label With {.Text = PI_Title2, .AutoSize = False, .Bounds = New Rectangle(300, PI_Top + 3, 50, 18)})
        PI_Ctl2.SetBounds(352, PI_Top, PI_Width2, 21)
        PI_Pnl.Controls.AddRange(New Control() {PI_Ctl1, PI_Ctl2})
    End Sub

    Private Sub FRM_FK03_MIT_MEI_2_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        '見積No が渡されたときはすぐに検索する。前回の検索があればそのまま再表示する
        If m_sSql <> "" Then
            SearchData(True)
        ElseIf txtMitNo.Text.Trim <> "" Then
            SearchData(False)
        End If
    End Sub

    Private Sub FRM_FK03_MIT_MEI_2_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F1
                e.Handled = True
                SearchData(False)
            Case Keys.F5
                If btnSelect.Enabled Then
                    e.Handled = True
                    SelectData()
                End If
            Case Keys.Enter
                ' Enter selects only while the grid has focus. In a condition box the key is not
                ' marked handled here.
                If Me.ActiveControl Is spd1 AndAlso btnSelect.Enabled Then
                    e.Handled = True
                    SelectData()
                End If
            Case Keys.Escape
                e.Handled = True
                ' Esc and the Cancel button both go through FormClosing and leave IsSelected
                ' unchanged.
                Me.Close()
        End Select
    End Sub

    Private Sub FRM_FK03_MIT_MEI_2_FormClosing(sender As Object, e As FormClosingEventArgs) Handles Me.FormClosing
        Select Case e.CloseReason
            ' These three reasons fall through without cancelling, so in those cases the form
            ' really closes.
            Case CloseReason.WindowsShutDown, CloseReason.TaskManagerClosing, CloseReason.FormOwnerClosing
            Case Else
                'EndSansyo 以外では閉じずに隠し、検索結果を次の表示に残す
                If Not FK03MitMei2.m_SansyoInfo.LetFormClose Then
                    ' Cancelling the close keeps the form, m_ds and m_sSql alive for the next
                    ' display.
                    e.Cancel = True
                    Me.Hide()
                    'mono は隠した（閉じていない）ダイアログの ShowDialog を終えても呼出し元を使用不可のまま残す
                    If Me.Owner IsNot Nothing Then Me.Owner.Enabled = True
                End If
        End Select
    End Sub

    Private Sub btnSearch_Click(sender As Object, e As EventArgs) Handles btnSearch.Click
        SearchData(False)
    End Sub

    Private Sub btnSelect_Click(sender As Object, e As EventArgs) Handles btnSelect.Click
        SelectData()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

    Private Sub spd1_CellDoubleClick(sender As Object, e As FarPoint.Win.Spread.CellClickEventArgs) Handles spd1.CellDoubleClick
        If Not e.ColumnHeader AndAlso btnSelect.Enabled Then SelectData()
    End Sub

    '検索する。PI_RefreshOnly は前回の SQL で再表示する
    Private Sub SearchData(ByVal PI_RefreshOnly As Boolean)
        Dim sErrMsg As String = ""
        Try
            Me.Cursor = Cursors.WaitCursor
            ' The grid is emptied and Select disabled before anything else, so a failed search
            ' leaves nothing that can be selected.
            spd1_Main.DataSource = Nothing
            spd1_Main.RowCount = 0
            btnSelect.Enabled = False
            ' A refresh skips rebuilding the conditions and reuses m_sSql as it stands.
            If Not PI_RefreshOnly Then
                With FK03MitMei2.m_JokenFk03MitMei2
                    .Initialize()
                    .MIT_NO = txtMitNo.Text.Trim
                    .DEN_YMD_from = YmdOf(txtMitYmd_Fr)
                    .DEN_YMD_to = YmdOf(txtMitYmd_To)
                    .TOKSK_CD = txtTokskCd.Text.Trim
                    .HIN_NM1_like = txtHinNm_Like.Text.Trim
                End With
                ' MakeSqlRead_FK03MitMei2 writes the SQL into m_sSql. A non-zero return exits with
                ' its message and leaves the grid empty.
                If FK03MitMei2.MakeSqlRead_FK03MitMei2(m_sSql, sErrMsg) <> 0 Then Exit Try
            End If
            ' The old DataSet is disposed only once the SQL is ready, just before it is replaced.
            If m_ds IsNot Nothing Then m_ds.Dispose()
            m_ds = New DataSet
            Select Case FK01.gcnnMain.ExecuteAdapter(m_sSql, m_ds, "")
                Case Com01Def.Com01Err.Ok, Com01Def.Com01Err.Inv
                Case Else
                    sErrMsg = "見積明細データの読み込みに失敗しました。"
                    ' Clearing m_sSql means the next Shown does not rerun the failed SQL; it
                    ' searches again only if a quote number is present.
                    m_ds = Nothing
                    m_sSql = ""
                    Exit Try
            End Select
            spd1_Main.DataSource = m_ds.Tables(0)
            ' Only a non-empty result activates row 0, enables Select and moves focus to the grid,
            ' which is what lets Enter select straight away.
            If spd1_Main.RowCount > 0 Then
                spd1_Main.SetActiveCell(0, 0)
                btnSelect.Enabled = True
                spd1.Focus()
            End If
        Catch ex As Exception
            ' Frame 0 is SearchData itself, so the message names this form type and this method.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
            Me.Cursor = Cursors.Default
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '日付コントロールの値（yyyyMMdd、未入力は ""）
    Private Shared Function YmdOf(ByVal PI_Ctl As Ctl_GcColorDate) As String
        If PI_Ctl.Value Is Nothing Then Return ""
        ' The invariant format gives eight Gregorian digits whatever the user's culture or
        ' calendar.
        Return CDate(PI_Ctl.Value).ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
    End Function

    '一覧で選んだ行を m_SansyoInfo に入れて閉じる
    Private Sub SelectData()
        ' Calls with no result set, or with an active row outside table 0 (for example -1 on an
        ' empty grid), simply do nothing.
        If m_ds Is Nothing OrElse m_ds.Tables.Count = 0 Then Exit Sub
        Dim intRow As Integer = spd1_Main.ActiveRowIndex
        If intRow < 0 OrElse intRow >= m_ds.Tables(0).Rows.Count Then Exit Sub
        ' The grid row index is used directly as the table row index, which relies on the grid
        ' rows following table 0's order.
        FK03MitMei2.SetToStruct(m_ds.Tables(0).Rows(intRow), FK03MitMei2.m_SansyoInfo.SelData)
        FK03MitMei2.m_SansyoInfo.IsSelected = True
        Me.Close()
    End Sub

End Class
End Namespace
