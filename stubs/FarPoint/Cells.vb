' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: Cell/Row/Column objects and their collections. Each object is a view on a
'   block of an area; setting a property sets it on the whole block, reading it reads the first cell.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>One cell or a block of cells of a sheet area.</summary>
    Public Class Cell
        Friend ReadOnly m_area As Area
        Private ReadOnly m_r1, m_c1, m_r2, m_c2 As Integer

        Friend Sub New(area As Area, r1 As Integer, c1 As Integer, r2 As Integer, c2 As Integer)
            m_area = area
            m_r1 = Math.Min(r1, r2) : m_r2 = Math.Max(r1, r2)
            m_c1 = Math.Min(c1, c2) : m_c2 = Math.Max(c1, c2)
        End Sub

        Private Sub ForEachCell(action As Action(Of Integer, Integer))
            For r As Integer = m_r1 To m_r2
                For c As Integer = m_c1 To m_c2
                    action(r, c)
                Next
            Next
            m_area.Sheet.NotifyChanged()
        End Sub

        Private Sub EachStyle(action As Action(Of NamedStyle))
            ForEachCell(Sub(r, c) action(m_area.Data(r, c, True).GetStyle()))
        End Sub

        Private Function First(Optional create As Boolean = False) As CellData
            Return m_area.Data(m_r1, m_c1, create)
        End Function

        Public Property Value As Object
            Get
                Return m_area.GetValue(m_r1, m_c1)
            End Get
            Set(v As Object)
                ForEachCell(Sub(r, c) m_area.SetValue(r, c, v))
            End Set
        End Property

        ''' <summary>The value as the cell shows it; setting it parses the text through the cell type.</summary>
        Public Property Text As String
            Get
                Return m_area.GetText(m_r1, m_c1)
            End Get
            Set(v As String)
                ForEachCell(Sub(r, c) m_area.SetText(r, c, v))
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return m_area.LockedAt(m_r1, m_c1)
            End Get
            Set(v As Boolean)
                EachStyle(Sub(s) s.Locked = v)
            End Set
        End Property

        Public Property CellType As Global.FarPoint.Win.Spread.CellType.BaseCellType
            Get
                Dim d As CellData = First()
                Return If(d Is Nothing OrElse d.Style Is Nothing, Nothing, d.Style.m_cellType)
            End Get
            Set(v As Global.FarPoint.Win.Spread.CellType.BaseCellType)
                EachStyle(Sub(s) s.CellType = v)
            End Set
        End Property

        ''' <summary>Name of the named style the cell takes its settings from.</summary>
        Public Property StyleName As String
            Get
                Dim d As CellData = First()
                Return If(d Is Nothing, Nothing, d.StyleName)
            End Get
            Set(v As String)
                ' A cell put under a named style drops the settings it had of its own.
                ForEachCell(Sub(r, c)
                         Dim d As CellData = m_area.Data(r, c, True)
                         d.StyleName = v
                         d.Style = Nothing
                     End Sub)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Return m_area.BackColorAt(m_r1, m_c1)
            End Get
            Set(v As Color)
                EachStyle(Sub(s) s.BackColor = v)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_area.ForeColorAt(m_r1, m_c1)
            End Get
            Set(v As Color)
                EachStyle(Sub(s) s.ForeColor = v)
            End Set
        End Property

        Public Property Font As Font
            Get
                Return m_area.FontAt(m_r1, m_c1)
            End Get
            Set(v As Font)
                EachStyle(Sub(s) s.Font = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return m_area.HAlignAt(m_r1, m_c1)
            End Get
            Set(v As CellHorizontalAlignment)
                EachStyle(Sub(s) s.HorizontalAlignment = v)
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return m_area.VAlignAt(m_r1, m_c1)
            End Get
            Set(v As CellVerticalAlignment)
                EachStyle(Sub(s) s.VerticalAlignment = v)
            End Set
        End Property

        Public Property Border As FarPoint.Win.ComplexBorder
            Get
                Return m_area.BorderAt(m_r1, m_c1)
            End Get
            Set(v As FarPoint.Win.ComplexBorder)
                EachStyle(Sub(s) s.Border = v)
            End Set
        End Property

        Public Property RowSpan As Integer
            Get
                Dim d As CellData = First()
                Return If(d Is Nothing, 1, d.RowSpan)
            End Get
            Set(v As Integer)
                ForEachCell(Sub(r, c) m_area.Data(r, c, True).RowSpan = Math.Max(1, v))
            End Set
        End Property

        Public Property ColumnSpan As Integer
            Get
                Dim d As CellData = First()
                Return If(d Is Nothing, 1, d.ColumnSpan)
            End Get
            Set(v As Integer)
                ForEachCell(Sub(r, c) m_area.Data(r, c, True).ColumnSpan = Math.Max(1, v))
            End Set
        End Property

        ''' <summary>Whether moving with Tab stops at the cell.</summary>
        Public Property TabStop As Boolean
            Get
                Dim d As CellData = First()
                Return d Is Nothing OrElse d.TabStop
            End Get
            Set(v As Boolean)
                ForEachCell(Sub(r, c) m_area.Data(r, c, True).TabStop = v)
            End Set
        End Property

        ''' <summary>Format information the designer stores with a typed value (kept).</summary>
        Public Property ParseFormatInfo As IFormatProvider
            Get
                Dim d As CellData = First(True)
                If d.ParseFormatInfo Is Nothing Then d.ParseFormatInfo = CType(Globalization.NumberFormatInfo.CurrentInfo.Clone(), IFormatProvider)
                Return d.ParseFormatInfo
            End Get
            Set(ByVal v As IFormatProvider)
                First(True).ParseFormatInfo = v
            End Set
        End Property

        Public Property ParseFormatString As String
            Get
                Dim d As CellData = First()
                Return If(d Is Nothing, Nothing, d.ParseFormatString)
            End Get
            Set(v As String)
                ForEachCell(Sub(r, c) m_area.Data(r, c, True).ParseFormatString = v)
            End Set
        End Property
    End Class

    ''' <summary>The cells of an area: Cells(row, column) or Cells(row1, col1, row2, col2).</summary>
    Public Class Cells
        Private ReadOnly m_area As Area

        Friend Sub New(area As Area)
            m_area = area
        End Sub

        Default Public ReadOnly Property Item(row As Integer, column As Integer) As Cell
            Get
                Return New Cell(m_area, row, column, row, column)
            End Get
        End Property

        Default Public ReadOnly Property Item(row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Get
                Return New Cell(m_area, row, column, row2, column2)
            End Get
        End Property

        Public Function [Get](row As Integer, column As Integer) As Cell
            Return Item(row, column)
        End Function

        Public Function [Get](row As Integer, column As Integer, row2 As Integer, column2 As Integer) As Cell
            Return Item(row, column, row2, column2)
        End Function
    End Class

    ''' <summary>Settings shared by Row and Column: a block of lines of one axis.</summary>
    Public MustInherit Class LineBase
        Friend ReadOnly m_area As Area
        Friend ReadOnly m_i1, m_i2 As Integer
        Friend ReadOnly m_isDefault As Boolean
        ''' <summary>Index -1 stands for every line: the default line and all lines there are.</summary>
        Friend ReadOnly m_isAll As Boolean

        Friend Sub New(area As Area, i1 As Integer, i2 As Integer, isDefault As Boolean)
            m_area = area
            m_i1 = Math.Min(i1, i2) : m_i2 = Math.Max(i1, i2)
            m_isDefault = isDefault
            m_isAll = (i1 = -1 AndAlso i2 = -1)
        End Sub

        Friend MustOverride ReadOnly Property IsRow As Boolean

        Friend ReadOnly Property Axis As Axis
            Get
                Return If(IsRow, m_area.Rows, m_area.Columns)
            End Get
        End Property

        Friend Function Line(i As Integer) As LineData
            If m_isDefault OrElse m_isAll Then Return Axis.DefaultLine
            Return Axis.Line(i)
        End Function

        Friend Sub EachLine(action As Action(Of LineData))
            If m_isDefault Then
                action(Axis.DefaultLine)
            ElseIf m_isAll Then
                action(Axis.DefaultLine)
                For i As Integer = 0 To Axis.Count - 1
                    action(Axis.Lines(i))
                Next
            Else
                For i As Integer = m_i1 To Math.Min(m_i2, Axis.Count - 1)
                    action(Axis.Lines(i))
                Next
            End If
            m_area.Sheet.NotifyChanged()
        End Sub

        Private Sub EachStyle(action As Action(Of NamedStyle))
            If m_isDefault Then
                ' The default line of an area stands for its default style.
                action(m_area.LineStyle(Axis.DefaultLine, IsRow, True))
                m_area.Sheet.NotifyChanged()
            Else
                EachLine(Sub(l) action(m_area.LineStyle(l, IsRow, True)))
            End If
        End Sub

        Private Function FirstStyle() As NamedStyle
            Return m_area.LineStyle(Line(m_i1), IsRow, False)
        End Function

        Friend Function SizeValue() As Single
            Dim l As LineData = Line(m_i1)
            Return If(l.Size >= 0, l.Size, Axis.DefaultLine.Size)
        End Function

        Friend Sub SetSize(v As Single)
            EachLine(Sub(l) l.Size = v)
        End Sub

        Public Property Visible As Boolean
            Get
                Return Line(m_i1).Visible
            End Get
            Set(v As Boolean)
                EachLine(Sub(l) l.Visible = v)
            End Set
        End Property

        Public Property Resizable As Boolean
            Get
                Return Line(m_i1).Resizable
            End Get
            Set(v As Boolean)
                EachLine(Sub(l) l.Resizable = v)
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Dim s As NamedStyle = FirstStyle()
                Return s IsNot Nothing AndAlso s.Locked
            End Get
            Set(v As Boolean)
                EachStyle(Sub(s) s.Locked = v)
            End Set
        End Property

        Public Property CellType As Global.FarPoint.Win.Spread.CellType.BaseCellType
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, Nothing, s.m_cellType)
            End Get
            Set(v As Global.FarPoint.Win.Spread.CellType.BaseCellType)
                EachStyle(Sub(s) s.CellType = v)
            End Set
        End Property

        Public Property BackColor As Color
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, Color.Empty, s.BackColor)
            End Get
            Set(v As Color)
                EachStyle(Sub(s) s.BackColor = v)
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, Color.Empty, s.ForeColor)
            End Get
            Set(v As Color)
                EachStyle(Sub(s) s.ForeColor = v)
            End Set
        End Property

        Public Property Font As Font
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, Nothing, s.Font)
            End Get
            Set(v As Font)
                EachStyle(Sub(s) s.Font = v)
            End Set
        End Property

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, CellHorizontalAlignment.General, s.HorizontalAlignment)
            End Get
            Set(v As CellHorizontalAlignment)
                EachStyle(Sub(s) s.HorizontalAlignment = v)
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Dim s As NamedStyle = FirstStyle()
                Return If(s Is Nothing, CellVerticalAlignment.General, s.VerticalAlignment)
            End Get
            Set(v As CellVerticalAlignment)
                EachStyle(Sub(s) s.VerticalAlignment = v)
            End Set
        End Property

        Public Property StyleName As String
            Get
                Return Line(m_i1).StyleName
            End Get
            Set(v As String)
                EachLine(Sub(l)
                             l.StyleName = v
                             l.Style = Nothing
                         End Sub)
            End Set
        End Property

        Public Property VisualStyles As FarPoint.Win.VisualStyles
            Get
                Return Line(m_i1).VisualStyles
            End Get
            Set(v As FarPoint.Win.VisualStyles)
                EachLine(Sub(l) l.VisualStyles = v)
            End Set
        End Property
    End Class

    ''' <summary>One column or a block of columns.</summary>
    Public Class Column
        Inherits LineBase

        Friend Sub New(area As Area, i1 As Integer, i2 As Integer, Optional isDefault As Boolean = False)
            MyBase.New(area, i1, i2, isDefault)
        End Sub

        Friend Overrides ReadOnly Property IsRow As Boolean
            Get
                Return False
            End Get
        End Property

        Public Property Width As Single
            Get
                Return SizeValue()
            End Get
            Set(v As Single)
                SetSize(v)
            End Set
        End Property

        ''' <summary>Text of the column in the last row of the column header.</summary>
        Public Property Label As String
            Get
                ' The label always goes in the last header row here. Spread puts it in the header
                ' row named by ColumnHeader.AutoTextIndex, which is the last row only by default.
                Dim hdr As Area = m_area.Sheet.ColumnHeader.m_area
                Return hdr.GetText(hdr.Rows.Count - 1, m_i1)
            End Get
            Set(v As String)
                Dim hdr As Area = m_area.Sheet.ColumnHeader.m_area
                For c As Integer = m_i1 To m_i2
                    hdr.SetValue(Math.Max(0, hdr.Rows.Count - 1), c, v)
                Next
                m_area.Sheet.NotifyChanged()
            End Set
        End Property

        ''' <summary>Name of the data column this column shows when the sheet is bound.</summary>
        Public Property DataField As String
            Get
                Return Line(m_i1).DataField
            End Get
            Set(v As String)
                EachLine(Sub(l) l.DataField = If(v, ""))
                m_area.Sheet.RefreshBinding()
            End Set
        End Property

        Public Property MergePolicy As Model.MergePolicy
            Get
                Return Line(m_i1).MergePolicy
            End Get
            Set(v As Model.MergePolicy)
                EachLine(Sub(l) l.MergePolicy = v)
            End Set
        End Property

        ''' <summary>Back colour of the column's locked cells on a protected sheet.</summary>
        Public Property LockBackColor As Color
            Get
                Return Line(m_i1).LockBackColor
            End Get
            Set(v As Color)
                EachLine(Sub(l) l.LockBackColor = v)
            End Set
        End Property

        Public Property NoteIndicatorPosition As NoteIndicatorPosition
            Get
                Return Line(m_i1).NoteIndicatorPosition
            End Get
            Set(v As NoteIndicatorPosition)
                EachLine(Sub(l) l.NoteIndicatorPosition = v)
            End Set
        End Property
    End Class

    ''' <summary>One row or a block of rows.</summary>
    Public Class Row
        Inherits LineBase

        Friend Sub New(area As Area, i1 As Integer, i2 As Integer, Optional isDefault As Boolean = False)
            MyBase.New(area, i1, i2, isDefault)
        End Sub

        Friend Overrides ReadOnly Property IsRow As Boolean
            Get
                Return True
            End Get
        End Property

        Public Property Height As Single
            Get
                Return SizeValue()
            End Get
            Set(v As Single)
                SetSize(v)
            End Set
        End Property

        ''' <summary>Text of the row in the last column of the row header.</summary>
        Public Property Label As String
            Get
                ' The label always goes in the last header column here. Spread puts it in the
                ' header column named by RowHeader.AutoTextIndex, which is the last column only by
                ' default.
                Dim hdr As Area = m_area.Sheet.RowHeader.m_area
                Return hdr.GetText(m_i1, hdr.Columns.Count - 1)
            End Get
            Set(v As String)
                Dim hdr As Area = m_area.Sheet.RowHeader.m_area
                For r As Integer = m_i1 To m_i2
                    hdr.SetValue(r, Math.Max(0, hdr.Columns.Count - 1), v)
                Next
                m_area.Sheet.NotifyChanged()
            End Set
        End Property
    End Class

    ''' <summary>The columns of an area: Columns(i), Columns(i1, i2), Columns.Get(i), Columns.Default.</summary>
    Public Class Columns
        Private ReadOnly m_area As Area

        Friend Sub New(area As Area)
            m_area = area
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Column
            Get
                Return New Column(m_area, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer, index2 As Integer) As Column
            Get
                Return New Column(m_area, index, index2)
            End Get
        End Property

        Public Function [Get](index As Integer) As Column
            Return Item(index)
        End Function

        Public Function [Get](index As Integer, index2 As Integer) As Column
            Return Item(index, index2)
        End Function

        Public ReadOnly Property [Default] As Column
            Get
                Return New Column(m_area, 0, 0, True)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return m_area.Columns.Count
            End Get
            Set(value As Integer)
                m_area.Sheet.SetAxisCount(m_area, False, value)
            End Set
        End Property
    End Class

    ''' <summary>The rows of an area: Rows(i), Rows(i1, i2), Rows.Get(i), Rows.Default.</summary>
    Public Class Rows
        Private ReadOnly m_area As Area

        Friend Sub New(area As Area)
            m_area = area
        End Sub

        Default Public ReadOnly Property Item(index As Integer) As Row
            Get
                Return New Row(m_area, index, index)
            End Get
        End Property

        Default Public ReadOnly Property Item(index As Integer, index2 As Integer) As Row
            Get
                Return New Row(m_area, index, index2)
            End Get
        End Property

        Public Function [Get](index As Integer) As Row
            Return Item(index)
        End Function

        Public Function [Get](index As Integer, index2 As Integer) As Row
            Return Item(index, index2)
        End Function

        Public ReadOnly Property [Default] As Row
            Get
                Return New Row(m_area, 0, 0, True)
            End Get
        End Property

        Public Property Count As Integer
            Get
                Return m_area.Rows.Count
            End Get
            Set(value As Integer)
                m_area.Sheet.SetAxisCount(m_area, True, value)
            End Set
        End Property

        ''' <summary>Removes every row.</summary>
        Public Sub Clear()
            m_area.Sheet.SetAxisCount(m_area, True, 0)
        End Sub
    End Class

    ''' <summary>Common part of the column header, row header and footer of a sheet.</summary>
    Public MustInherit Class SheetHeader
        Friend ReadOnly m_area As Area
        Private m_visible As Boolean = True

        Friend Sub New(area As Area)
            m_area = area
            HorizontalGridLine = New GridLine(GridLineType.Flat, SystemColors.ControlDark)
            VerticalGridLine = New GridLine(GridLineType.Flat, SystemColors.ControlDark)
        End Sub

        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(m_area)
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(m_area)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(m_area)
            End Get
        End Property

        Public ReadOnly Property DefaultStyle As NamedStyle
            Get
                Return m_area.DefaultStyle
            End Get
        End Property

        Public Property Visible As Boolean
            Get
                Return m_visible
            End Get
            Set(value As Boolean)
                m_visible = value
                m_area.Sheet.NotifyChanged()
            End Set
        End Property

        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
    End Class

    ''' <summary>The header rows above the columns.</summary>
    Public Class ColumnHeader
        Inherits SheetHeader

        Friend Sub New(area As Area)
            MyBase.New(area)
        End Sub

        Public Property RowCount As Integer
            Get
                Return m_area.Rows.Count
            End Get
            Set(value As Integer)
                m_area.Rows.Count = Math.Max(0, value)
                m_area.Store.TruncateRows(m_area.Rows.Count)
                m_area.Sheet.NotifyChanged()
            End Set
        End Property
    End Class

    ''' <summary>The header columns left of the rows.</summary>
    Public Class RowHeader
        Inherits SheetHeader

        Friend Sub New(area As Area)
            MyBase.New(area)
        End Sub

        Public Property ColumnCount As Integer
            Get
                Return m_area.Columns.Count
            End Get
            Set(value As Integer)
                m_area.Columns.Count = Math.Max(0, value)
                m_area.Store.TruncateColumns(m_area.Columns.Count)
                m_area.Sheet.NotifyChanged()
            End Set
        End Property
    End Class

    ''' <summary>The footer rows below the columns (kept; not drawn).</summary>
    Public Class ColumnFooter
        Inherits SheetHeader

        Friend Sub New(area As Area)
            MyBase.New(area)
            Visible = False
        End Sub
    End Class

    ''' <summary>The filter bar of a sheet (kept; not drawn).</summary>
    Public Class FilterBar
        Public ReadOnly Property DefaultStyle As New NamedStyle()
        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
    End Class

End Namespace
