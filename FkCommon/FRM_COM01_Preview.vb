Option Explicit On

Imports AdvanceSoftware.VBReport

'********************************************************************************
'*  クラス名 : FRM_COM01_Preview
'*  処理     : 帳票の印刷プレビュー
'*             帳票エンジンが作ったドキュメント（SetDocument）をページごとに表示する。
'*             印刷はドキュメントをテキストファイル（作業ファイル名 & ".txt"）に書き出す。
'*             ExcelOutDirect は作業ファイル名の Excel ブック（1ページ1シート）に書き出す。
'********************************************************************************
Public Class FRM_COM01_Preview
    Inherits Form

    ''' <summary>
    ''' Pixel height of every row. It is used both for the scroll size in ShowPage and for cell
    ''' rectangles in the Paint handler.
    ''' </summary>
    Private Const C_ROW_HEIGHT As Integer = 18

    ''' <summary>
    ''' Base name for output. Printing appends ".txt", and ExcelOutDirect passes it to
    ''' ExcelOut.WriteXlsx unchanged.
    ''' </summary>
    Private ReadOnly m_TmpPath As String
    ''' <summary>
    ''' Used only to build the status text after printing.
    ''' </summary>
    Private ReadOnly m_PrinterNm As String
    ''' <summary>
    ''' Nothing until SetDocument is called. ShowPage and the Paint handler both treat Nothing as
    ''' zero pages.
    ''' </summary>
    Private m_Doc As Document
    ''' <summary>
    ''' Always kept within the page range by ShowPage. Paging buttons and keys only ask for index ±
    ''' 1.
    ''' </summary>
    Private m_PageIdx As Integer

    Private WithEvents btnPrint As New Button With {.Text = "印刷(&P)", .Width = 90}
    Private WithEvents btnPrev As New Button With {.Text = "前頁", .Width = 60}
    Private WithEvents btnNext As New Button With {.Text = "次頁", .Width = 60}
    Private WithEvents btnClose As New Button With {.Text = "閉じる", .Width = 80}
    Private ReadOnly lblPage As New Label With {.AutoSize = True, .Padding = New Padding(0, 6, 0, 0)}
    Private ReadOnly lblStatus As New Label With {.AutoSize = True, .Padding = New Padding(12, 6, 0, 0)}
    Private WithEvents pnlPage As New DoubleBufferedPanel

    '********************************************************************************
    '*  ref    : PI_Title...画面タイトル , PI_TmpPath...作業ファイル名（印刷・Excel出力の出力先）
    '*           PI_PrinterNm...プリンタ名（"" は既定のプリンタ）
    '********************************************************************************
    Public Sub New(ByVal PI_Title As String, ByVal PI_TmpPath As String, ByVal PI_PrinterNm As String)
        MyBase.New()
        m_TmpPath = PI_TmpPath
        m_PrinterNm = PI_PrinterNm
        Me.Text = PI_Title & " - プレビュー"
        Me.KeyPreview = True
        Me.StartPosition = FormStartPosition.CenterScreen
        Me.Size = New Size(1000, 720)
        ' Esc presses btnClose and closes the form.
        Me.CancelButton = btnClose

        Dim pnlTool As New FlowLayoutPanel With {.Dock = DockStyle.Top, .Height = 34, .Padding = New Padding(4)}
        pnlTool.Controls.AddRange(New Control() {btnPrint, btnPrev, btnNext, lblPage, btnClose, lblStatus})
        pnlPage.Dock = DockStyle.Fill
        pnlPage.AutoScroll = True
        pnlPage.BackColor = Color.Gray
        Me.Controls.Add(pnlPage)
        ' The tool panel is added after pnlPage, so its Dock Top is laid out first and the Fill
        ' panel takes only the remaining space.
        Me.Controls.Add(pnlTool)
    End Sub

    '********************************************************************************
    '*  機能   : 表示するドキュメントを設定する
    '********************************************************************************
    Public Sub SetDocument(ByVal PI_Doc As Document)
        m_Doc = PI_Doc
        ' Each new document starts at the first page and resizes the scroll area.
        ShowPage(0)
    End Sub

    ''' <summary>印刷ファイル（作業ファイル名 & ".txt"）</summary>
    Private ReadOnly Property PrintFilePath As String
        Get
            ' For example, a work name "rep" prints to "rep.txt".
            Return m_TmpPath & ".txt"
        End Get
    End Property

    '********************************************************************************
    '*  機能   : プレビューを表示せずに印刷する
    '********************************************************************************
    Public Sub PrintDirect()
        m_Doc.SaveText(PrintFilePath)
    End Sub

    '********************************************************************************
    '*  機能   : 作業ファイル名の Excel ブックに書き出す（ページごとに1シート）
    '********************************************************************************
    Public Sub ExcelOutDirect()
        ' One entry per page: a sheet name paired with that page's rows of cell text.
        Dim lstSheet As New List(Of KeyValuePair(Of String, List(Of String())))
        For ii As Integer = 0 To m_Doc.Pages.Count - 1
            Dim page As DocumentPage = m_Doc.Pages(ii)
            Dim lstRow As New List(Of String())
            For r As Integer = 0 To page.RowCount - 1
                ' Sized to the page's column count. A page with no columns gives an empty array.
                Dim strCells(page.ColumnCount - 1) As String
                For c As Integer = 0 To page.ColumnCount - 1
                    strCells(c) = page.GetText(r, c)
                Next
                lstRow.Add(strCells)
            Next
            ' A single page keeps its SheetName. With several pages each gets a number suffix,
            ' e.g. 3 pages named "A" become "A_1", "A_2" and "A_3", so names cannot repeat.
            lstSheet.Add(New KeyValuePair(Of String, List(Of String()))(page.SheetName & If(m_Doc.Pages.Count > 1, "_" & (ii + 1), ""), lstRow))
        Next
        ExcelOut.WriteXlsx(m_TmpPath, lstSheet)
    End Sub

    Private Sub ShowPage(ByVal PI_Idx As Integer)
        Dim intCnt As Integer = If(m_Doc Is Nothing, 0, m_Doc.Pages.Count)
        ' Clamps the request. With 3 pages, asking for index 3 gives 2 and asking for -1 gives 0.
        ' With no pages, Min gives -1 and Max lifts it back to 0.
        m_PageIdx = Math.Max(0, Math.Min(PI_Idx, intCnt - 1))
        lblPage.Text = If(intCnt = 0, "0 / 0", (m_PageIdx + 1) & " / " & intCnt)
        btnPrev.Enabled = m_PageIdx > 0
        btnNext.Enabled = m_PageIdx < intCnt - 1
        ' Depends only on a document being set, so printing stays possible even with zero pages.
        btnPrint.Enabled = m_Doc IsNot Nothing
        If intCnt > 0 Then
            Dim page As DocumentPage = m_Doc.Pages(m_PageIdx)
            Dim intW As Integer = 0
            For c As Integer = 0 To page.ColumnCount - 1
                intW += ColWidth(page, c)
            Next
            ' The 40 pixels are a 20-pixel margin on each side, matching the offset in the Paint
            ' handler. For example, 3 rows give 3 * 18 + 40 = 94.
            pnlPage.AutoScrollMinSize = New Size(intW + 40, page.RowCount * C_ROW_HEIGHT + 40)
        End If
        ' Forces a repaint, because the page shown may have changed while the scroll size stayed
        ' the same.
        pnlPage.Invalidate()
    End Sub

    Private Shared Function ColWidth(ByVal PI_Page As DocumentPage, ByVal PI_Col As Integer) As Integer
        ' Turns the page's column width into pixels. For example, a width of 10 gives 10 * 7 + 5 =
        ' 75.
        Return CInt(PI_Page.ColumnWidth(PI_Col) * 7) + 5
    End Function

    Private Sub pnlPage_Paint(sender As Object, e As PaintEventArgs) Handles pnlPage.Paint
        If m_Doc Is Nothing OrElse m_Doc.Pages.Count = 0 Then Exit Sub
        Dim page As DocumentPage = m_Doc.Pages(m_PageIdx)
        Dim g As Graphics = e.Graphics
        ' AutoScrollPosition is zero or negative, so adding it shifts drawing by the scroll
        ' offset. The 20 adds the top-left margin.
        g.TranslateTransform(pnlPage.AutoScrollPosition.X + 20, pnlPage.AutoScrollPosition.Y + 20)
        ' The white sheet is the scroll size minus both margins, i.e. the summed column widths by
        ' rows * 18.
        g.FillRectangle(Brushes.White, 0, 0, pnlPage.AutoScrollMinSize.Width - 40, pnlPage.AutoScrollMinSize.Height - 40)
        ' Created once per paint and disposed at its end, instead of once per cell.
        Using fntBold As New Font(Me.Font, FontStyle.Bold)
            Dim intX As Integer = 0
            For c As Integer = 0 To page.ColumnCount - 1
                Dim intW As Integer = ColWidth(page, c)
                For r As Integer = 0 To page.RowCount - 1
                    Dim cell As DocumentCell = page.GetCell(r, c)
                    ' An empty cell draws neither text nor borders.
                    If cell Is Nothing Then Continue For
                    Dim rect As New Rectangle(intX, r * C_ROW_HEIGHT, intW, C_ROW_HEIGHT)
                    Dim flags As TextFormatFlags = TextFormatFlags.VerticalCenter Or TextFormatFlags.NoPrefix Or TextFormatFlags.SingleLine
                    Dim rectText As Rectangle = rect
                    ' Numbers are right-aligned inside their own cell and never spread into
                    ' neighbours.
                    If TypeOf cell.Value Is Decimal OrElse TypeOf cell.Value Is Integer OrElse TypeOf cell.Value Is Double Then
                        flags = flags Or TextFormatFlags.Right
                    Else
                        '文字は右の空いたセルにはみ出して表示する
                        Dim c2 As Integer = c + 1
                        ' Text widens across following cells until the first one with text. For
                        ' example, widths 75, 40, 40 with the second cell empty and the third
                        ' filled give a text width of 115.
                        Do While c2 < page.ColumnCount AndAlso page.GetText(r, c2) = ""
                            rectText.Width += ColWidth(page, c2)
                            c2 += 1
                        Loop
                    End If
                    TextRenderer.DrawText(g, cell.Text, If(cell.Bold, fntBold, Me.Font), rectText, Color.Black, flags)
                    ' Borders use rect, not rectText, so a cell whose text overflows still draws
                    ' its lines on its own edges.
                    If (cell.Borders And CellBorders.Left) <> 0 Then g.DrawLine(Pens.Black, rect.Left, rect.Top, rect.Left, rect.Bottom)
                    If (cell.Borders And CellBorders.Top) <> 0 Then g.DrawLine(Pens.Black, rect.Left, rect.Top, rect.Right, rect.Top)
                    If (cell.Borders And CellBorders.Right) <> 0 Then g.DrawLine(Pens.Black, rect.Right, rect.Top, rect.Right, rect.Bottom)
                    If (cell.Borders And CellBorders.Bottom) <> 0 Then g.DrawLine(Pens.Black, rect.Left, rect.Bottom, rect.Right, rect.Bottom)
                Next
                ' Moves to the next column only after all its rows are drawn, so every row in a
                ' column shares one X.
                intX += intW
            Next
        End Using
    End Sub

    Private Sub btnPrint_Click(sender As Object, e As EventArgs) Handles btnPrint.Click
        Try
            PrintDirect()
            ' The printer name is shown only when one was given, followed by the file written.
            lblStatus.Text = If(m_PrinterNm = "", "", m_PrinterNm & "：") & PrintFilePath & " に印刷しました"
        Catch ex As Exception
            ' A failure in PrintDirect is shown as a message box and the preview stays open.
            MessageBox.Show(ex.Message, Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try
    End Sub

    Private Sub btnPrev_Click(sender As Object, e As EventArgs) Handles btnPrev.Click
        ShowPage(m_PageIdx - 1)
    End Sub

    Private Sub btnNext_Click(sender As Object, e As EventArgs) Handles btnNext.Click
        ShowPage(m_PageIdx + 1)
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

    Private Sub FRM_COM01_Preview_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            ' PageDown and PageUp go through ShowPage, so paging past either end is clamped like
            ' the buttons.
            Case Keys.PageDown : ShowPage(m_PageIdx + 1) : e.Handled = True
            Case Keys.PageUp : ShowPage(m_PageIdx - 1) : e.Handled = True
        End Select
    End Sub

    ''' <summary>ちらつかずに描くパネル</summary>
    Private Class DoubleBufferedPanel
        Inherits Panel
        Public Sub New()
            ' Double buffering avoids flicker while the many cells are drawn. ResizeRedraw
            ' repaints the whole panel on every resize.
            Me.DoubleBuffered = True
            Me.ResizeRedraw = True
        End Sub
    End Class

End Class
