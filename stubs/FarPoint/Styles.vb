' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: styles (named and default), grid lines, skins and the look of scroll bars/tips.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>
    ''' A set of cell appearance settings. Unset settings fall through to the next level
    ''' (cell, row, column, area default) and to the Parent named style.
    ''' </summary>
    Public Class NamedStyle
        Implements ICloneable

        Friend m_backColor As Color = Color.Empty
        Friend m_foreColor As Color = Color.Empty
        Friend m_font As Font
        Friend m_cellType As CellType.BaseCellType
        Friend m_hAlign As CellHorizontalAlignment?
        Friend m_vAlign As CellVerticalAlignment?
        Friend m_locked As Boolean?
        Friend m_border As FarPoint.Win.ComplexBorder
        Friend m_wordWrap As Boolean?

        Public Sub New()
            Me.New(Nothing)
        End Sub

        Public Sub New(name As String)
            Me.Name = name
        End Sub

        Friend Sub New(name As String, parent As String)
            Me.Name = name
            Me.Parent = parent
        End Sub

        Public Property Name As String
        ''' <summary>Name of the named style this one falls back to.</summary>
        Public Property Parent As String

        Public Property BackColor As Color
            Get
                Return m_backColor
            End Get
            Set(value As Color)
                m_backColor = value
            End Set
        End Property

        Public Property ForeColor As Color
            Get
                Return m_foreColor
            End Get
            Set(value As Color)
                m_foreColor = value
            End Set
        End Property

        Public Property Font As Font
            Get
                Return m_font
            End Get
            Set(value As Font)
                m_font = value
            End Set
        End Property

        Public Property CellType As CellType.BaseCellType
            Get
                Return m_cellType
            End Get
            Set(value As CellType.BaseCellType)
                m_cellType = value
            End Set
        End Property

        ''' <summary>The object that draws the cell; the cell type draws itself here.</summary>
        Public Property Renderer As Object

        Public Property HorizontalAlignment As CellHorizontalAlignment
            Get
                Return m_hAlign.GetValueOrDefault(CellHorizontalAlignment.General)
            End Get
            Set(value As CellHorizontalAlignment)
                m_hAlign = value
            End Set
        End Property

        Public Property VerticalAlignment As CellVerticalAlignment
            Get
                Return m_vAlign.GetValueOrDefault(CellVerticalAlignment.General)
            End Get
            Set(value As CellVerticalAlignment)
                m_vAlign = value
            End Set
        End Property

        Public Property Locked As Boolean
            Get
                Return m_locked.GetValueOrDefault(False)
            End Get
            Set(value As Boolean)
                m_locked = value
            End Set
        End Property

        Friend Property Border As FarPoint.Win.ComplexBorder
            Get
                Return m_border
            End Get
            Set(value As FarPoint.Win.ComplexBorder)
                m_border = value
            End Set
        End Property

        Public Property VisualStyles As FarPoint.Win.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Public Property NoteIndicatorColor As Color = Color.Red

        Public Function Clone() As Object Implements ICloneable.Clone
            Return MemberwiseClone()
        End Function

        ''' <summary>Copies into this style every setting the other style has.</summary>
        Friend Sub MergeFrom(other As NamedStyle)
            If other Is Nothing Then Return
            If Not other.m_backColor.IsEmpty Then m_backColor = other.m_backColor
            If Not other.m_foreColor.IsEmpty Then m_foreColor = other.m_foreColor
            If other.m_font IsNot Nothing Then m_font = other.m_font
            If other.m_cellType IsNot Nothing Then m_cellType = other.m_cellType
            If other.m_hAlign.HasValue Then m_hAlign = other.m_hAlign
            If other.m_vAlign.HasValue Then m_vAlign = other.m_vAlign
            If other.m_locked.HasValue Then m_locked = other.m_locked
            If other.m_border IsNot Nothing Then m_border = other.m_border
            If other.m_wordWrap.HasValue Then m_wordWrap = other.m_wordWrap
        End Sub

        ''' <summary>The built-in styles that designers name as Parent.</summary>
        Friend Shared Function BuiltIn(name As String) As NamedStyle
            If String.IsNullOrEmpty(name) Then Return Nothing
            Static s_data As New NamedStyle("DataAreaDefault") With {.BackColor = SystemColors.Window, .ForeColor = SystemColors.WindowText,
                                                                   .VerticalAlignment = CellVerticalAlignment.Center, .Locked = False}
            Static s_header As New NamedStyle("HeaderDefault") With {.BackColor = SystemColors.Control, .ForeColor = SystemColors.ControlText,
                                                                   .HorizontalAlignment = CellHorizontalAlignment.Center,
                                                                   .VerticalAlignment = CellVerticalAlignment.Center, .Locked = True}
            If name.IndexOf("Header", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               name.IndexOf("Corner", StringComparison.OrdinalIgnoreCase) >= 0 OrElse
               name.IndexOf("Footer", StringComparison.OrdinalIgnoreCase) >= 0 Then Return s_header
            If name.IndexOf("Default", StringComparison.OrdinalIgnoreCase) >= 0 Then Return s_data
            Return Nothing
        End Function
    End Class

    ''' <summary>The named styles of a spread, found by name.</summary>
    Public Class NamedStyleCollection
        Inherits System.Collections.ObjectModel.Collection(Of NamedStyle)

        Friend Event Changed As EventHandler

        Public Overloads Function Add(style As NamedStyle) As Integer
            Dim i As Integer = IndexOf(style.Name)
            If i >= 0 Then
                Me(i) = style
            Else
                MyBase.Add(style)
                i = Count - 1
            End If
            Return i
        End Function

        Public Sub AddRange(styles As NamedStyle())
            For Each s As NamedStyle In styles
                Add(s)
            Next
        End Sub

        Private Overloads Function IndexOf(name As String) As Integer
            For i As Integer = 0 To Count - 1
                If String.Equals(Me(i).Name, name, StringComparison.Ordinal) Then Return i
            Next
            Return -1
        End Function

        Friend Function Find(name As String) As NamedStyle
            Dim i As Integer = IndexOf(name)
            Return If(i >= 0, Me(i), Nothing)
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As NamedStyle)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As NamedStyle)
            MyBase.SetItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

    ''' <summary>How the lines between cells are drawn.</summary>
    Public Class GridLine
        Public ReadOnly Property Type As GridLineType
        Public ReadOnly Property Color As Color

        Public Sub New(type As GridLineType)
            Me.New(type, SystemColors.ControlDark)
        End Sub

        Public Sub New(type As GridLineType, color As Color)
            Me.Type = type
            Me.Color = color
        End Sub

        Friend Sub Draw(g As Graphics, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer)
            If Type = GridLineType.None Then Return
            Using p As New Pen(If(Color.IsEmpty, SystemColors.ControlDark, Color))
                Select Case Type
                    Case GridLineType.Dashed : p.DashStyle = Drawing2D.DashStyle.Dash
                    Case GridLineType.Dotted : p.DashStyle = Drawing2D.DashStyle.Dot
                End Select
                g.DrawLine(p, x1, y1, x2, y2)
            End Using
        End Sub
    End Class

    ''' <summary>A set of sheet colours applied together (gray area, cells, grid lines, selection).</summary>
    Public Class SheetSkin
        Private ReadOnly Name As String
        Private ReadOnly GrayAreaBackColor As Color
        Private ReadOnly CellBackColor As Color
        Private ReadOnly CellForeColor As Color
        Private ReadOnly GridLineColor As Color
        Private ReadOnly GridLines As GridLines
        Private ReadOnly SelectionBackColor As Color
        Private ReadOnly SelectionForeColor As Color
        ''' <summary>The further colours, flags and style names of the skin (kept).</summary>
        Private ReadOnly m_rest As Object()

        Public Sub New(name As String, grayAreaBackColor As Color, cellBackColor As Color, cellForeColor As Color,
                       gridLineColor As Color, gridLines As GridLines, selectionBackColor As Color, selectionForeColor As Color,
                       ParamArray rest As Object())
            Me.Name = name
            Me.GrayAreaBackColor = grayAreaBackColor
            Me.CellBackColor = cellBackColor
            Me.CellForeColor = cellForeColor
            Me.GridLineColor = gridLineColor
            Me.GridLines = gridLines
            Me.SelectionBackColor = selectionBackColor
            Me.SelectionForeColor = selectionForeColor
            m_rest = rest
        End Sub

        ''' <summary>Puts the skin's colours on a sheet.</summary>
        Friend Sub Apply(sheet As SheetView)
            ' Only the gray area, cell, grid line and selection colours reach the sheet here; the
            ' further settings kept in m_rest are stored but never applied, unlike Spread's
            ' SheetSkin, whose Apply also puts those settings on the sheet.
            sheet.GrayAreaBackColor = GrayAreaBackColor
            If Not CellBackColor.IsEmpty Then sheet.DefaultStyle.BackColor = CellBackColor
            If Not CellForeColor.IsEmpty Then sheet.DefaultStyle.ForeColor = CellForeColor
            Dim lineH As GridLineType = If(GridLines = GridLines.Horizontal OrElse GridLines = GridLines.Both, GridLineType.Flat, GridLineType.None)
            Dim lineV As GridLineType = If(GridLines = GridLines.Vertical OrElse GridLines = GridLines.Both, GridLineType.Flat, GridLineType.None)
            sheet.HorizontalGridLine = New GridLine(lineH, GridLineColor)
            sheet.VerticalGridLine = New GridLine(lineV, GridLineColor)
            sheet.SelectionBackColor = SelectionBackColor
            sheet.SelectionForeColor = SelectionForeColor
        End Sub
    End Class

    ''' <summary>Draws the frame round the active cell in one colour.</summary>
    Public Class SolidFocusIndicatorRenderer
        Friend ReadOnly Color As Color
        Friend ReadOnly Thickness As Integer

        Public Sub New(color As Color, thickness As Integer)
            Me.Color = color
            Me.Thickness = Math.Max(1, thickness)
        End Sub
    End Class

    ''' <summary>Colours of one sheet tab.</summary>
    Public Class SheetTabAppearance
        Public Property BackColor As Color = Color.Empty
        Public Property ForeColor As Color = Color.Empty
    End Class

    ''' <summary>Look of the sheet tabs under the grid.</summary>
    Public Class SpreadTabStrip
        Public Property BackColor As Color = SystemColors.Control
        Public Property ButtonPolicy As TabStripButtonPolicy
        Public ReadOnly Property ActiveSheetTab As New SheetTabAppearance With {.BackColor = SystemColors.Window, .ForeColor = SystemColors.ControlText}
        Public ReadOnly Property DefaultSheetTab As New SheetTabAppearance With {.BackColor = SystemColors.ControlLight, .ForeColor = SystemColors.ControlText}
    End Class

    ''' <summary>Look of the text tips (kept).</summary>
    Public Class TipAppearance
        Public Property BackColor As Color = SystemColors.Info
        Public Property ForeColor As Color = SystemColors.InfoText
        Public Property Font As Font
    End Class

    ''' <summary>Colours of a flat scroll bar (kept; the stand-in uses the system scroll bars).</summary>
    Public Class FlatScrollBarRenderer
        Public Property ArrowColor As Color
        Public Property BackColor As Color
        Public Property BorderActiveColor As Color
        Public Property TrackBarBackColor As Color
    End Class

    ''' <summary>The list of buttons a scroll bar shows, as the designer writes it.</summary>
    Public Class FpScrollBarButtonCollection
        Friend ReadOnly Names As String()
        Public Sub New(buttons As String)
            Names = If(buttons, "").Split(","c)
        End Sub
    End Class

    ''' <summary>Designer settings of one scroll bar of the spread.</summary>
    Public Class SpreadScrollBarSettings
        Public Property Buttons As FpScrollBarButtonCollection
        Public Property Name As String = ""
        Public Property Renderer As FlatScrollBarRenderer
        Public Property TabIndex As Integer
    End Class

End Namespace
