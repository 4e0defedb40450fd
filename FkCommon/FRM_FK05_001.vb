Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_FK05_001
'*  処理     : 一覧選択（FK05.ShowSansyo から開く）
'*             受け取った列スタイルと行を一覧に出し、選択された行の位置を SelIdx に返す
'*             Enter・ダブルクリック・選択ボタンで選択、Esc・キャンセルで -1 のまま閉じる
'********************************************************************************
Public Class FRM_FK05_001
    Inherits Form

    ''' <summary>選択された行の位置（選択されなければ -1）</summary>
    Public SelIdx As Integer = -1

    ''' <summary>
    ''' The list grid. The constructor gives it one sheet in row mode, and SelectRow reads that
    ''' sheet's ActiveRowIndex as the chosen position. Grid row n therefore matches entry n of the
    ''' list passed to the constructor.
    ''' </summary>
    Private WithEvents spdMain As New FarPoint.Win.Spread.FpSpread
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    ''' <summary>
    ''' Exactly FK05.C_FK05_COL_CNT columns are built. PI_ColStyles.ToArray and each row's ToArray
    ''' must each yield at least that many entries, or the indexing below fails. Rows are written in
    ''' list order, which keeps grid positions equal to list positions.
    ''' </summary>
    Public Sub New(ByVal PI_Title As String, ByVal PI_ColStyles As FK05.gtypFK05ColStyles, ByVal PI_DataLst As List(Of FK05.gtypFK05Data))
        MyBase.New()
        Me.Text = PI_Title
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(640, 360)
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {New FarPoint.Win.Spread.SheetView})
        spdMain.SetBounds(10, 10, 620, 300)
        spdMain.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        btnOk.Text = "選択"
        btnOk.SetBounds(430, 320, 95, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(535, 320, 95, 30)
        btnOk.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        btnCancel.Anchor = AnchorStyles.Bottom Or AnchorStyles.Right
        Me.Controls.AddRange(New Control() {spdMain, btnOk, btnCancel})
        ' With CancelButton set, Esc raises btnCancel's click, so Esc and the button both close
        ' the form with SelIdx at -1.
        Me.CancelButton = btnCancel

        Dim aryStyle() As FK05.gtypFK05ColStyle = PI_ColStyles.ToArray
        With spdMain.ActiveSheet
            .OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
            .ColumnCount = FK05.C_FK05_COL_CNT
            .RowCount = PI_DataLst.Count
            For ii As Integer = 0 To FK05.C_FK05_COL_CNT - 1
                .ColumnHeader.Cells(0, ii).Text = aryStyle(ii).Title
                .Columns(ii).Width = aryStyle(ii).Width
                .Columns(ii).HorizontalAlignment = aryStyle(ii).HAlign
                .Columns(ii).Visible = aryStyle(ii).Visible
                .Columns(ii).Locked = True
            Next
            .FrozenColumnCount = PI_ColStyles.FrozenColCnt
            For intRow As Integer = 0 To PI_DataLst.Count - 1
                Dim aryFld() As String = PI_DataLst(intRow).ToArray
                For ii As Integer = 0 To FK05.C_FK05_COL_CNT - 1
                    .Cells(intRow, ii).Text = aryFld(ii)
                Next
            Next
            ' The active cell starts on the first row, so Enter or the select button picks row 0
            ' without a click. An empty list has no row to activate.
            If .RowCount > 0 Then .SetActiveCell(0, 0)
        End With
        ' With no rows the button is disabled. Enter still reaches SelectRow, but its range check
        ' stops it, so the form stays open.
        btnOk.Enabled = PI_DataLst.Count > 0
        Me.ActiveControl = spdMain
    End Sub

    '選択した行の位置を返して閉じる
    Private Sub SelectRow()
        Dim intRow As Integer = spdMain.ActiveSheet.ActiveRowIndex
        ' ActiveRowIndex can be -1 or outside the rows. Such a value leaves SelIdx unchanged and
        ' the form open instead of returning a bad position.
        If intRow < 0 OrElse intRow >= spdMain.ActiveSheet.RowCount Then Exit Sub
        SelIdx = intRow
        Me.Close()
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        SelectRow()
    End Sub

    Private Sub spdMain_CellDoubleClick(ByVal sender As Object, ByVal e As FarPoint.Win.Spread.CellClickEventArgs) Handles spdMain.CellDoubleClick
        ' Double-clicks on the column header are ignored, so clicking a header does not choose a
        ' row.
        If Not e.ColumnHeader Then SelectRow()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        SelIdx = -1
        Me.Close()
    End Sub

    ''' <summary>
    ''' KeyPreview lets the form see Enter before the grid does. The key is marked handled and the
    ''' current row is chosen.
    ''' </summary>
    Private Sub FRM_FK05_001_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        If e.KeyCode = Keys.Enter Then
            e.Handled = True
            SelectRow()
        End If
    End Sub

End Class
