' =====================================================================================================
'   Stand-in for the VBReport report engine (AdvanceSoftware.VBReport), written for this project from
'   the way its callers use it. A renderer: FileName names an .xlsx template; Report.Start/File open a
'   document, Page.Start picks a template sheet, Page.Repeat copies template rows (1-based) onto the
'   page, Cell("**name", dx, dy) is the cell whose template text is "**name", moved dx columns and dy
'   rows, Pos(col1, row1, col2, row2) a block of the page (0-based); Page.Next starts the next page,
'   Report.End files the document for GetDocument. A named cell the page lacks raises Error.
' =====================================================================================================

Namespace AdvanceSoftware.VBReport

    Public Enum ReportMode
        Normal
        Macro
    End Enum

    Public Enum FontStyle
        Regular
        Bold
    End Enum

    Public Enum BorderStyle
        None
        Thin
    End Enum

    Public Enum xlColor
        Black
    End Enum

    Public Class ReportErrorEventArgs
        Inherits EventArgs
        Public ReadOnly Property Message As String
        Public Sub New(message As String)
            Me.Message = message
        End Sub
    End Class

    ''' <summary>The report engine component that the screens place on their forms.</summary>
    Public Class CellReport
        Inherits Component

        Public Event [Error](sender As Object, e As ReportErrorEventArgs)

        Public Property FileName As String = ""
        Public Property TemporaryPath As String
        Public ReadOnly Property Report As ReportControl
        Public ReadOnly Property Page As PageControl

        Friend m_book As TemplateBook
        Friend m_doc As Document
        Friend m_sheet As TemplateSheet
        Friend m_page As DocumentPage
        Friend ReadOnly m_names As New Dictionary(Of String, Point)
        Private ReadOnly m_docs As New Dictionary(Of String, Document)

        Public Sub New()
            Report = New ReportControl(Me)
            Page = New PageControl(Me)
        End Sub

        Public Sub New(container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The cell of the current page whose template text is PI_Name, moved dx columns and dy rows.</summary>
        Public Function Cell(name As String, Optional dx As Integer = 0, Optional dy As Integer = 0) As CellObject
            If m_page Is Nothing Then Throw New InvalidOperationException("ページが開始されていません")
            Dim p As Point
            If Not m_names.TryGetValue(name, p) Then
                OnError("シート「" & m_sheet.Name & "」にセル「" & name & "」がありません" & vbCrLf & "(" & FileName & ")")
                Return New CellObject(Nothing, 0, 0)
            End If
            Return New CellObject(m_page, p.Y + dy, p.X + dx)
        End Function

        ''' <summary>The block of the current page from (col1, row1) to (col2, row2), 0-based.</summary>
        Public Function Pos(col1 As Integer, row1 As Integer, col2 As Integer, row2 As Integer) As CellObject
            If m_page Is Nothing Then Throw New InvalidOperationException("ページが開始されていません")
            Return New CellObject(m_page, row1, col1, row2, col2)
        End Function

        ''' <summary>The document that Report.End filed under PI_Name.</summary>
        Public Function GetDocument(name As String) As Document
            If Not m_docs.ContainsKey(name) Then Throw New ArgumentException("ドキュメント「" & name & "」は作成されていません")
            Return m_docs(name)
        End Function

        Protected Overridable Sub OnError(message As String)
            RaiseEvent [Error](Me, New ReportErrorEventArgs(message))
        End Sub

        Friend Sub FileDocument()
            m_docs(m_doc.Name) = m_doc
            m_doc = Nothing
        End Sub

        ''' <summary>Closes the current page; a page that got no rows is left out.</summary>
        Friend Sub ClosePage()
            If m_page IsNot Nothing AndAlso m_page.RowCount > 0 Then m_doc.Pages.Add(m_page)
            m_page = Nothing
            m_names.Clear()
        End Sub
    End Class

    ''' <summary>CellReport.Report: the document.</summary>
    Public Class ReportControl
        Private ReadOnly m_owner As CellReport

        Friend Sub New(owner As CellReport)
            m_owner = owner
        End Sub

        Public Sub Start(name As String)
            m_owner.m_doc = New Document(name)
            m_owner.m_book = Nothing
            m_owner.m_page = Nothing
        End Sub

        Public Sub Start(mode As ReportMode, name As String)
            Start(name)
        End Sub

        ''' <summary>Reads the template named by FileName.</summary>
        Public Sub File()
            If m_owner.m_doc Is Nothing Then Throw New InvalidOperationException("レポートが開始されていません")
            If Not IO.File.Exists(m_owner.FileName) Then Throw New IO.FileNotFoundException("デザインファイルがありません", m_owner.FileName)
            m_owner.m_book = TemplateBook.Load(m_owner.FileName)
        End Sub

        Public Sub [End]()
            If m_owner.m_doc Is Nothing Then Exit Sub
            m_owner.ClosePage()
            m_owner.FileDocument()
        End Sub
    End Class

    ''' <summary>CellReport.Page: the pages of the document.</summary>
    Public Class PageControl
        Private ReadOnly m_owner As CellReport

        Friend Sub New(owner As CellReport)
            m_owner = owner
        End Sub

        ''' <summary>Starts a page on the template sheet PI_SheetName.</summary>
        Public Sub Start(sheetName As String, pageRange As String)
            With m_owner
                If .m_doc Is Nothing OrElse .m_book Is Nothing Then Throw New InvalidOperationException("レポートが開始されていません")
                If Not .m_book.Sheets.ContainsKey(sheetName) Then Throw New ArgumentException("シート「" & sheetName & "」がありません")
                .ClosePage()
                .m_sheet = .m_book.Sheets(sheetName)
                .m_page = New DocumentPage(.m_sheet)
            End With
        End Sub

        ''' <summary>Closes the page and starts the next one on the same sheet.</summary>
        Public Sub [Next](copyPage As Boolean)
            With m_owner
                If .m_page Is Nothing Then Throw New InvalidOperationException("ページが開始されていません")
                .ClosePage()
                .m_page = New DocumentPage(.m_sheet)
            End With
        End Sub

        ''' <summary>Copies template rows PI_Row1 to PI_Row2 (1-based) below the rows of the page; their
        ''' "**" cells become the named cells of the page.</summary>
        Public Sub Repeat(row1 As Integer, row2 As Integer)
            With m_owner
                If .m_page Is Nothing Then Throw New InvalidOperationException("ページが開始されていません")
                Dim top As Integer = .m_page.RowCount
                .m_names.Clear()
                For r As Integer = row1 To row2
                    Dim row As SortedDictionary(Of Integer, String) = Nothing
                    If .m_sheet.Rows.TryGetValue(r, row) Then
                        For Each kv As KeyValuePair(Of Integer, String) In row
                            If kv.Value.StartsWith("**") Then
                                .m_names(kv.Value) = New Point(kv.Key, top + r - row1)
                                .m_page.Cell(top + r - row1, kv.Key)
                            Else
                                .m_page.Cell(top + r - row1, kv.Key).Value = kv.Value
                            End If
                        Next
                    End If
                Next
                .m_page.RowCount = Math.Max(.m_page.RowCount, top + row2 - row1 + 1)
            End With
        End Sub

        Public Sub [End]()
            m_owner.ClosePage()
        End Sub
    End Class

    ''' <summary>A cell or block of a page (Cell, Pos); detached (writes nothing) after a name error.</summary>
    Public Class CellObject
        Private ReadOnly m_page As DocumentPage
        Private ReadOnly m_r1, m_c1, m_r2, m_c2 As Integer

        Friend Sub New(page As DocumentPage, row As Integer, col As Integer)
            Me.New(page, row, col, row, col)
        End Sub

        Friend Sub New(page As DocumentPage, row1 As Integer, col1 As Integer, row2 As Integer, col2 As Integer)
            m_page = page
            m_r1 = Math.Min(row1, row2) : m_r2 = Math.Max(row1, row2)
            m_c1 = Math.Min(col1, col2) : m_c2 = Math.Max(col1, col2)
        End Sub

        Public Property Value As Object
            Get
                Return If(m_page Is Nothing OrElse m_page.GetCell(m_r1, m_c1) Is Nothing, Nothing, m_page.GetCell(m_r1, m_c1).Value)
            End Get
            Set(value As Object)
                ForEach(Sub(c) c.Value = If(TypeOf value Is Text.StringBuilder, value.ToString, value))
            End Set
        End Property

        Public ReadOnly Property Attr As CellAttr
            Get
                Return New CellAttr(Me)
            End Get
        End Property

        Friend Sub ForEach(action As Action(Of DocumentCell))
            If m_page Is Nothing Then Exit Sub
            For r As Integer = m_r1 To m_r2
                For c As Integer = m_c1 To m_c2
                    action(m_page.Cell(r, c))
                Next
            Next
        End Sub
    End Class

    ''' <summary>CellObject.Attr: number format, font style and border lines of the cells.</summary>
    Public Class CellAttr
        Private ReadOnly m_cells As CellObject

        Friend Sub New(cells As CellObject)
            m_cells = cells
        End Sub

        Public WriteOnly Property Format As String
            Set(value As String)
                m_cells.ForEach(Sub(c) c.Format = If(value, ""))
            End Set
        End Property

        Public WriteOnly Property FontStyle As FontStyle
            Set(value As FontStyle)
                m_cells.ForEach(Sub(c) c.Bold = (value = VBReport.FontStyle.Bold))
            End Set
        End Property

        Public Sub LineLeft(style As BorderStyle, color As xlColor)
            SetLine(CellBorders.Left, style)
        End Sub

        Public Sub LineTop(style As BorderStyle, color As xlColor)
            SetLine(CellBorders.Top, style)
        End Sub

        Public Sub LineRight(style As BorderStyle, color As xlColor)
            SetLine(CellBorders.Right, style)
        End Sub

        Public Sub LineBottom(style As BorderStyle, color As xlColor)
            SetLine(CellBorders.Bottom, style)
        End Sub

        Private Sub SetLine(side As CellBorders, style As BorderStyle)
            m_cells.ForEach(Sub(c) c.Borders = If(style = BorderStyle.None, c.Borders And Not side, c.Borders Or side))
        End Sub
    End Class

End Namespace
