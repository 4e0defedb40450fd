' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread (internal): how a sheet keeps its cells, rows and columns.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>What one cell holds besides the row/column settings.</summary>
    Friend Class CellData
        Public Value As Object
        Public RowSpan As Integer = 1
        Public ColumnSpan As Integer = 1
        Public StyleName As String
        Public Style As NamedStyle
        Public ParseFormatInfo As IFormatProvider
        Public ParseFormatString As String
        ''' <summary>False: Tab (and Enter moving like Tab) passes over the cell.</summary>
        Public TabStop As Boolean = True

        Public Function GetStyle() As NamedStyle
            If Style Is Nothing Then Style = New NamedStyle()
            Return Style
        End Function

        Public Function Copy() As CellData
            Dim c As CellData = DirectCast(MemberwiseClone(), CellData)
            If Style IsNot Nothing Then c.Style = DirectCast(Style.Clone(), NamedStyle)
            Return c
        End Function
    End Class

    ''' <summary>One row or column: size, visibility, label and settings of its cells.</summary>
    Friend Class LineData
        Public Size As Single = -1
        Public Visible As Boolean = True
        Public Resizable As Boolean = True
        Public DataField As String = ""
        Public StyleName As String
        Public Style As NamedStyle
        Public MergePolicy As Model.MergePolicy = Model.MergePolicy.None
        Public NoteIndicatorPosition As NoteIndicatorPosition
        Public LockBackColor As Color = Color.Empty
        Public VisualStyles As FarPoint.Win.VisualStyles = FarPoint.Win.VisualStyles.Auto

        Public Function GetStyle() As NamedStyle
            If Style Is Nothing Then Style = New NamedStyle()
            Return Style
        End Function

        Public Function Copy() As LineData
            Dim l As LineData = DirectCast(MemberwiseClone(), LineData)
            If Style IsNot Nothing Then l.Style = DirectCast(Style.Clone(), NamedStyle)
            Return l
        End Function
    End Class

    ''' <summary>The rows (or the columns) of an area, with the default line.</summary>
    Friend Class Axis
        Public ReadOnly Lines As New List(Of LineData)
        Public ReadOnly DefaultLine As New LineData()

        Public Sub New(defaultSize As Single)
            DefaultLine.Size = defaultSize
        End Sub

        Public Property Count As Integer
            Get
                Return Lines.Count
            End Get
            Set(value As Integer)
                If value < 0 Then value = 0
                If value < Lines.Count Then
                    Lines.RemoveRange(value, Lines.Count - value)
                Else
                    While Lines.Count < value
                        Lines.Add(New LineData())
                    End While
                End If
            End Set
        End Property

        Public Function Line(index As Integer) As LineData
            If index < 0 OrElse index >= Lines.Count Then Return DefaultLine
            Return Lines(index)
        End Function

        ''' <summary>Size in pixels; 0 when the line is hidden.</summary>
        Public Function PixelSize(index As Integer) As Integer
            Dim l As LineData = Line(index)
            If Not l.Visible OrElse Not DefaultLine.Visible AndAlso l Is DefaultLine Then Return 0
            Dim s As Single = If(l.Size >= 0, l.Size, DefaultLine.Size)
            Return CInt(Math.Round(Math.Max(0, s)))
        End Function

        Public Function Total() As Integer
            Dim t As Integer = 0
            For i As Integer = 0 To Lines.Count - 1
                t += PixelSize(i)
            Next
            Return t
        End Function

        Public Sub Insert(at As Integer, n As Integer)
            For i As Integer = 1 To n
                Lines.Insert(at, New LineData())
            Next
        End Sub

        Public Sub Remove(at As Integer, n As Integer)
            n = Math.Min(n, Lines.Count - at)
            If n > 0 Then Lines.RemoveRange(at, n)
        End Sub
    End Class

    ''' <summary>The cells of an area that hold something, row by row.</summary>
    Friend Class CellStore
        Private ReadOnly m_rows As New List(Of Dictionary(Of Integer, CellData))

        Public Function GetData(r As Integer, c As Integer, create As Boolean) As CellData
            If r < 0 OrElse c < 0 Then Return Nothing
            If r >= m_rows.Count Then
                If Not create Then Return Nothing
                While m_rows.Count <= r
                    m_rows.Add(Nothing)
                End While
            End If
            Dim row As Dictionary(Of Integer, CellData) = m_rows(r)
            If row Is Nothing Then
                If Not create Then Return Nothing
                row = New Dictionary(Of Integer, CellData)
                m_rows(r) = row
            End If
            Dim d As CellData = Nothing
            If Not row.TryGetValue(c, d) AndAlso create Then
                d = New CellData()
                row(c) = d
            End If
            Return d
        End Function

        Public Sub SetData(r As Integer, c As Integer, d As CellData)
            If d Is Nothing Then
                If r < m_rows.Count AndAlso m_rows(r) IsNot Nothing Then m_rows(r).Remove(c)
            Else
                GetData(r, c, True)
                m_rows(r)(c) = d
            End If
        End Sub

        ''' <summary>Every stored cell as (row, column, data).</summary>
        Public Iterator Function All() As IEnumerable(Of Tuple(Of Integer, Integer, CellData))
            For r As Integer = 0 To m_rows.Count - 1
                If m_rows(r) Is Nothing Then Continue For
                For Each kv As KeyValuePair(Of Integer, CellData) In m_rows(r)
                    Yield Tuple.Create(r, kv.Key, kv.Value)
                Next
            Next
        End Function

        Public Sub InsertRows(at As Integer, n As Integer)
            If at >= m_rows.Count Then Return
            For i As Integer = 1 To n
                m_rows.Insert(at, Nothing)
            Next
        End Sub

        Public Sub RemoveRows(at As Integer, n As Integer)
            If at >= m_rows.Count Then Return
            m_rows.RemoveRange(at, Math.Min(n, m_rows.Count - at))
        End Sub

        Public Sub TruncateRows(count As Integer)
            If count < m_rows.Count Then m_rows.RemoveRange(count, m_rows.Count - count)
        End Sub

        Public Sub ShiftColumns(at As Integer, delta As Integer)
            For r As Integer = 0 To m_rows.Count - 1
                Dim row As Dictionary(Of Integer, CellData) = m_rows(r)
                If row Is Nothing Then Continue For
                Dim moved As New Dictionary(Of Integer, CellData)
                For Each kv As KeyValuePair(Of Integer, CellData) In row
                    If kv.Key < at Then
                        moved(kv.Key) = kv.Value
                    ElseIf delta > 0 OrElse kv.Key >= at - delta Then
                        moved(kv.Key + delta) = kv.Value
                    End If
                Next
                m_rows(r) = moved
            Next
        End Sub

        Public Sub TruncateColumns(count As Integer)
            For Each row As Dictionary(Of Integer, CellData) In m_rows
                If row Is Nothing Then Continue For
                For Each k As Integer In row.Keys.Where(Function(c) c >= count).ToList()
                    row.Remove(k)
                Next
            Next
        End Sub

        Public Sub Clear()
            m_rows.Clear()
        End Sub
    End Class

    Friend Enum AreaKind
        Data
        ColumnHeader
        RowHeader
        ColumnFooter
        Corner
    End Enum

    ''' <summary>
    ''' One part of a sheet that has cells: the data area, the column header, the row header or the footer.
    ''' Headers share the sheet's columns (column header) or rows (row header).
    ''' </summary>
    Friend Class Area
        Public ReadOnly Sheet As SheetView
        Public ReadOnly Kind As AreaKind
        Public ReadOnly Rows As Axis
        Public ReadOnly Columns As Axis
        Public ReadOnly Store As New CellStore()
        Public ReadOnly DefaultStyle As NamedStyle
        ''' <summary>Styles of the shared rows/columns as seen from a header area.</summary>
        Private ReadOnly m_lineStyles As New Dictionary(Of LineData, NamedStyle)
        Private m_spans As List(Of Tuple(Of Integer, Integer, CellData))

        Public Sub New(sheet As SheetView, kind As AreaKind, rows As Axis, columns As Axis, defaultStyle As NamedStyle)
            Me.Sheet = sheet : Me.Kind = kind : Me.Rows = rows : Me.Columns = columns : Me.DefaultStyle = defaultStyle
        End Sub

        Public Function Data(r As Integer, c As Integer, Optional create As Boolean = False) As CellData
            If create Then SpansChanged()
            Return Store.GetData(r, c, create)
        End Function

        ''' <summary>Whether this area's rows (or columns) are its own rather than the sheet's.</summary>
        Public Function OwnsLine(isRow As Boolean) As Boolean
            If Kind = AreaKind.Data Then Return True
            Return isRow = (Kind <> AreaKind.RowHeader)
        End Function

        Public Function LineStyle(line As LineData, isRow As Boolean, create As Boolean) As NamedStyle
            If OwnsLine(isRow) Then Return If(create, line.GetStyle(), line.Style)
            Dim s As NamedStyle = Nothing
            If Not m_lineStyles.TryGetValue(line, s) AndAlso create Then
                s = New NamedStyle()
                m_lineStyles(line) = s
            End If
            Return s
        End Function

        Public Sub SpansChanged()
            m_spans = Nothing
        End Sub

        ''' <summary>The anchor of the span that covers (r, c), or (r, c) itself.</summary>
        Public Function SpanAnchor(r As Integer, c As Integer, ByRef ar As Integer, ByRef ac As Integer, ByRef rs As Integer, ByRef cs As Integer) As Boolean
            If m_spans Is Nothing Then
                m_spans = Store.All().Where(Function(t) t.Item3.RowSpan > 1 OrElse t.Item3.ColumnSpan > 1).ToList()
            End If
            For Each t As Tuple(Of Integer, Integer, CellData) In m_spans
                If r >= t.Item1 AndAlso r < t.Item1 + t.Item3.RowSpan AndAlso c >= t.Item2 AndAlso c < t.Item2 + t.Item3.ColumnSpan Then
                    ar = t.Item1 : ac = t.Item2 : rs = t.Item3.RowSpan : cs = t.Item3.ColumnSpan
                    Return True
                End If
            Next
            ar = r : ac = c : rs = 1 : cs = 1
            Return False
        End Function

        ''' <summary>
        ''' The effective value of one setting for a cell: the cell, then its row, its column and the
        ''' area default, each followed by the named styles it points to.
        ''' </summary>
        Public Function Resolve(r As Integer, c As Integer, pick As Func(Of NamedStyle, Object)) As Object
            Dim v As Object
            Dim d As CellData = Store.GetData(r, c, False)
            If d IsNot Nothing Then
                v = FromStyle(d.Style, d.StyleName, pick)
                If v IsNot Nothing Then Return v
            End If
            Dim rl As LineData = Rows.Line(r)
            v = FromStyle(LineStyle(rl, True, False), If(OwnsLine(True), rl.StyleName, Nothing), pick)
            If v IsNot Nothing Then Return v
            Dim cl As LineData = Columns.Line(c)
            v = FromStyle(LineStyle(cl, False, False), If(OwnsLine(False), cl.StyleName, Nothing), pick)
            If v IsNot Nothing Then Return v
            v = FromStyle(LineStyle(Rows.DefaultLine, True, False), Nothing, pick)
            If v IsNot Nothing Then Return v
            v = FromStyle(LineStyle(Columns.DefaultLine, False, False), Nothing, pick)
            If v IsNot Nothing Then Return v
            Return FromStyle(DefaultStyle, Nothing, pick)
        End Function

        Private Function FromStyle(style As NamedStyle, styleName As String, pick As Func(Of NamedStyle, Object)) As Object
            Dim guard As Integer = 0
            Dim v As Object
            If style IsNot Nothing Then
                v = pick(style)
                If v IsNot Nothing Then Return v
                If styleName Is Nothing Then styleName = style.Parent
            End If
            While Not String.IsNullOrEmpty(styleName) AndAlso guard < 10
                Dim ns As NamedStyle = Sheet.FindNamedStyle(styleName)
                If ns Is Nothing Then Exit While
                v = pick(ns)
                If v IsNot Nothing Then Return v
                styleName = ns.Parent
                guard += 1
            End While
            Return Nothing
        End Function

        Public Function CellTypeAt(r As Integer, c As Integer) As CellType.BaseCellType
            Return DirectCast(Resolve(r, c, Function(s) s.m_cellType), CellType.BaseCellType)
        End Function

        Public Function BackColorAt(r As Integer, c As Integer) As Color
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_backColor.IsEmpty, Nothing, CObj(s.m_backColor)))
            Return If(v Is Nothing, Color.Empty, DirectCast(v, Color))
        End Function

        Public Function ForeColorAt(r As Integer, c As Integer) As Color
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_foreColor.IsEmpty, Nothing, CObj(s.m_foreColor)))
            Return If(v Is Nothing, Color.Empty, DirectCast(v, Color))
        End Function

        Public Function FontAt(r As Integer, c As Integer) As Font
            Return DirectCast(Resolve(r, c, Function(s) s.m_font), Font)
        End Function

        Public Function HAlignAt(r As Integer, c As Integer) As CellHorizontalAlignment
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_hAlign.HasValue AndAlso s.m_hAlign.Value <> CellHorizontalAlignment.General, CObj(s.m_hAlign.Value), Nothing))
            Return If(v Is Nothing, CellHorizontalAlignment.General, DirectCast(v, CellHorizontalAlignment))
        End Function

        Public Function VAlignAt(r As Integer, c As Integer) As CellVerticalAlignment
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_vAlign.HasValue AndAlso s.m_vAlign.Value <> CellVerticalAlignment.General, CObj(s.m_vAlign.Value), Nothing))
            Return If(v Is Nothing, CellVerticalAlignment.Center, DirectCast(v, CellVerticalAlignment))
        End Function

        Public Function LockedAt(r As Integer, c As Integer) As Boolean
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_locked.HasValue, CObj(s.m_locked.Value), Nothing))
            Return v IsNot Nothing AndAlso CBool(v)
        End Function

        Public Function BorderAt(r As Integer, c As Integer) As FarPoint.Win.ComplexBorder
            Return DirectCast(Resolve(r, c, Function(s) s.m_border), FarPoint.Win.ComplexBorder)
        End Function

        Public Function WordWrapAt(r As Integer, c As Integer) As Boolean
            Dim v As Object = Resolve(r, c, Function(s) If(s.m_wordWrap.HasValue, CObj(s.m_wordWrap.Value), Nothing))
            Return v IsNot Nothing AndAlso CBool(v)
        End Function

        Public Function GetValue(r As Integer, c As Integer) As Object
            Dim d As CellData = Store.GetData(r, c, False)
            Return If(d Is Nothing, Nothing, d.Value)
        End Function

        ''' <summary>Text shown in a cell: its value through its cell type.</summary>
        Public Function GetText(r As Integer, c As Integer) As String
            Dim v As Object = GetValue(r, c)
            Dim ct As CellType.BaseCellType = CellTypeAt(r, c)
            If ct Is Nothing Then
                If v Is Nothing OrElse IsDBNull(v) Then Return ""
                If TypeOf v Is Date Then Return CDate(v).ToString(Globalization.CultureInfo.CurrentCulture.DateTimeFormat.ShortDatePattern)
                Return Convert.ToString(v, Globalization.CultureInfo.CurrentCulture)
            End If
            Return ct.Format(v)
        End Function

        Public Sub SetValue(r As Integer, c As Integer, value As Object)
            Dim d As CellData = Store.GetData(r, c, value IsNot Nothing)
            If d Is Nothing Then Return
            d.Value = value
            If Kind = AreaKind.Data Then Sheet.WriteBack(r, c, value)
        End Sub

        ''' <summary>Stores typed text as the value the cell type makes of it.</summary>
        Public Sub SetText(r As Integer, c As Integer, text As String)
            Dim ct As CellType.BaseCellType = CellTypeAt(r, c)
            Dim v As Object = Nothing
            If ct Is Nothing Then
                v = If(String.IsNullOrEmpty(text), Nothing, CObj(text))
            ElseIf Not ct.TryParse(If(text, ""), v) Then
                v = text
            End If
            SetValue(r, c, v)
        End Sub
    End Class

End Namespace
