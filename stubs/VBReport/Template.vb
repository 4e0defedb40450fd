' =====================================================================================================
'   Stand-in for the VBReport report engine, written for this project from the way its callers use it.
'   The template book: an .xlsx file (a zip of XML parts) read with the framework's ZipArchive. Only
'   what the engine fills needs to be read: the sheets by name, the text of their cells and the
'   column widths.
' =====================================================================================================

Imports System.IO
Imports System.IO.Compression

Namespace AdvanceSoftware.VBReport

    ''' <summary>One sheet of the template: cell texts by 1-based row and 0-based column.</summary>
    Friend Class TemplateSheet
        Public ReadOnly Name As String
        Public ReadOnly Rows As New Dictionary(Of Integer, SortedDictionary(Of Integer, String))
        Public ReadOnly ColumnWidths As New Dictionary(Of Integer, Double)
        Public DefaultWidth As Double = 8.43

        Public Sub New(name As String)
            Me.Name = name
        End Sub
    End Class

    ''' <summary>The sheets of one .xlsx template.</summary>
    Friend Class TemplateBook
        Private Shared ReadOnly S As XNamespace = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Private Shared ReadOnly R As XNamespace = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Private Shared ReadOnly PR As XNamespace = "http://schemas.openxmlformats.org/package/2006/relationships"

        Public ReadOnly Sheets As New Dictionary(Of String, TemplateSheet)

        Public Shared Function Load(path As String) As TemplateBook
            Dim book As New TemplateBook
            Using zip As New ZipArchive(File.OpenRead(path), ZipArchiveMode.Read)
                Dim strings As New List(Of String)
                Dim sst As XDocument = ReadPart(zip, "xl/sharedStrings.xml")
                If sst IsNot Nothing Then
                    For Each si As XElement In sst.Root.Elements(S + "si")
                        strings.Add(String.Concat(si.Descendants(S + "t").Select(Function(t) t.Value)))
                    Next
                End If
                Dim targets As New Dictionary(Of String, String)
                For Each rel As XElement In ReadPart(zip, "xl/_rels/workbook.xml.rels").Root.Elements(PR + "Relationship")
                    targets(rel.Attribute("Id").Value) = rel.Attribute("Target").Value
                Next
                For Each sh As XElement In ReadPart(zip, "xl/workbook.xml").Root.Element(S + "sheets").Elements(S + "sheet")
                    Dim target As String = targets(sh.Attribute(R + "id").Value).TrimStart("/"c)
                    If Not target.StartsWith("xl/") Then target = "xl/" & target
                    book.Sheets(sh.Attribute("name").Value) = ReadSheet(sh.Attribute("name").Value, ReadPart(zip, target), strings)
                Next
            End Using
            Return book
        End Function

        Private Shared Function ReadPart(zip As ZipArchive, name As String) As XDocument
            Dim entry As ZipArchiveEntry = zip.GetEntry(name)
            If entry Is Nothing Then Return Nothing
            Using st As Stream = entry.Open()
                Return XDocument.Load(st)
            End Using
        End Function

        Private Shared Function ReadSheet(name As String, doc As XDocument, strings As List(Of String)) As TemplateSheet
            Dim sheet As New TemplateSheet(name)
            Dim fmt As XElement = doc.Root.Element(S + "sheetFormatPr")
            If fmt IsNot Nothing AndAlso fmt.Attribute("defaultColWidth") IsNot Nothing Then
                sheet.DefaultWidth = Double.Parse(fmt.Attribute("defaultColWidth").Value, Globalization.CultureInfo.InvariantCulture)
            End If
            Dim cols As XElement = doc.Root.Element(S + "cols")
            If cols IsNot Nothing Then
                For Each col As XElement In cols.Elements(S + "col")
                    Dim w As Double = Double.Parse(col.Attribute("width").Value, Globalization.CultureInfo.InvariantCulture)
                    For c As Integer = CInt(col.Attribute("min").Value) To CInt(col.Attribute("max").Value)
                        sheet.ColumnWidths(c - 1) = w
                    Next
                Next
            End If
            For Each row As XElement In doc.Root.Element(S + "sheetData").Elements(S + "row")
                Dim cells As New SortedDictionary(Of Integer, String)
                For Each c As XElement In row.Elements(S + "c")
                    Dim text As String
                    Select Case If(c.Attribute("t") Is Nothing, "n", c.Attribute("t").Value)
                        Case "s" : text = strings(CInt(c.Element(S + "v").Value))
                        Case "inlineStr" : text = String.Concat(c.Descendants(S + "t").Select(Function(t) t.Value))
                        Case Else : text = If(c.Element(S + "v") Is Nothing, "", c.Element(S + "v").Value)
                    End Select
                    cells(ColumnIndex(c.Attribute("r").Value)) = text
                Next
                sheet.Rows(CInt(row.Attribute("r").Value)) = cells
            Next
            Return sheet
        End Function

        ''' <summary>"C12" -> 2 (0-based column of an A1 reference).</summary>
        Private Shared Function ColumnIndex(ref As String) As Integer
            Dim n As Integer = 0
            For Each ch As Char In ref
                If Not Char.IsLetter(ch) Then Exit For
                n = n * 26 + (AscW(Char.ToUpperInvariant(ch)) - AscW("A"c) + 1)
            Next
            Return n - 1
        End Function
    End Class

End Namespace
