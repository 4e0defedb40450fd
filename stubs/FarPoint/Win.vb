' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win: visual-style switch, cell borders and the sheet serializer.
' =====================================================================================================

Namespace FarPoint.Win

    ''' <summary>Whether cells and headers draw with the system visual styles (kept, not used in drawing).</summary>
    Public Enum VisualStyles
        Auto
        [On]
        [Off]
        Inherit
    End Enum

    ''' <summary>Line style of one side of a cell border.</summary>
    Public Enum ComplexBorderSideStyle
        None
        ThinLine
        DoubleLine
        DashDotDot
    End Enum

    ''' <summary>One side of a cell border: style, colour and width.</summary>
    Public Class ComplexBorderSide
        Public Property Style As ComplexBorderSideStyle
        Public Property Color As Color
        Public Property Width As Integer = 1

        Public Sub New(style As ComplexBorderSideStyle)
            Me.New(style, Color.Black)
        End Sub

        Public Sub New(style As ComplexBorderSideStyle, color As Color)
            Me.Style = style
            Me.Color = color
        End Sub

        Friend Sub Draw(g As Graphics, x1 As Integer, y1 As Integer, x2 As Integer, y2 As Integer, inward As Point)
            If Style = ComplexBorderSideStyle.None Then Return
            Using p As New Pen(If(Color.IsEmpty, Color.Black, Color), Math.Max(1, Width))
                If Style = ComplexBorderSideStyle.DashDotDot Then p.DashStyle = Drawing2D.DashStyle.DashDotDot
                g.DrawLine(p, x1, y1, x2, y2)
                If Style = ComplexBorderSideStyle.DoubleLine Then
                    g.DrawLine(p, x1 + inward.X * 2, y1 + inward.Y * 2, x2 + inward.X * 2, y2 + inward.Y * 2)
                End If
            End Using
        End Sub
    End Class

    ''' <summary>A cell border made of four sides (any of them Nothing = no line).</summary>
    Public Class ComplexBorder
        Public ReadOnly Property Left As ComplexBorderSide
        Public ReadOnly Property Top As ComplexBorderSide
        Public ReadOnly Property Right As ComplexBorderSide
        Public ReadOnly Property Bottom As ComplexBorderSide

        Public Sub New(side As ComplexBorderSide)
            Me.New(side, side, side, side)
        End Sub

        Public Sub New(left As ComplexBorderSide, top As ComplexBorderSide, right As ComplexBorderSide, bottom As ComplexBorderSide)
            Me.Left = left : Me.Top = top : Me.Right = right : Me.Bottom = bottom
        End Sub

        ''' <summary>Draws the sides on the edges of a cell rectangle.</summary>
        Friend Sub Paint(g As Graphics, r As Rectangle)
            If Left IsNot Nothing Then Left.Draw(g, r.Left, r.Top, r.Left, r.Bottom - 1, New Point(1, 0))
            If Top IsNot Nothing Then Top.Draw(g, r.Left, r.Top, r.Right - 1, r.Top, New Point(0, 1))
            If Right IsNot Nothing Then Right.Draw(g, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1, New Point(-1, 0))
            If Bottom IsNot Nothing Then Bottom.Draw(g, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1, New Point(0, -1))
        End Sub
    End Class

    ''' <summary>A border of one colour and width on the chosen sides.</summary>
    Public Class LineBorder
        Inherits ComplexBorder

        Public Sub New(color As Color, thickness As Integer, left As Boolean, top As Boolean, right As Boolean, bottom As Boolean)
            MyBase.New(SideOf(color, thickness, left), SideOf(color, thickness, top), SideOf(color, thickness, right), SideOf(color, thickness, bottom))
        End Sub

        Private Shared Function SideOf(color As Color, thickness As Integer, used As Boolean) As ComplexBorderSide
            If Not used Then Return Nothing
            Return New ComplexBorderSide(ComplexBorderSideStyle.ThinLine, color) With {.Width = thickness}
        End Function
    End Class

    ''' <summary>Writes a sheet to XML and reads it back (used to copy a sheet).</summary>
    Public NotInheritable Class Serializer
        Private Sub New()
        End Sub

        Public Shared Function GetObjectXml(obj As Object, name As String) As String
            Dim sheet As FarPoint.Win.Spread.SheetView = TryCast(obj, FarPoint.Win.Spread.SheetView)
            If sheet Is Nothing Then Throw New ArgumentException("Only a SheetView can be serialized.", NameOf(obj))
            Dim doc As New System.Xml.XmlDocument()
            Dim root As System.Xml.XmlElement = doc.CreateElement(System.Xml.XmlConvert.EncodeLocalName(name))
            doc.AppendChild(root)
            sheet.WriteXml(root)
            Return doc.OuterXml
        End Function

        Public Shared Function LoadObjectXml(type As Type, xml As String, name As String) As Object
            If type IsNot GetType(FarPoint.Win.Spread.SheetView) Then Throw New ArgumentException("Only a SheetView can be read back.", NameOf(type))
            Dim doc As New System.Xml.XmlDocument()
            doc.LoadXml(xml)
            Dim root As System.Xml.XmlElement = doc.DocumentElement
            If root Is Nothing OrElse root.LocalName <> System.Xml.XmlConvert.EncodeLocalName(name) Then Return Nothing
            Dim sheet As New FarPoint.Win.Spread.SheetView()
            sheet.ReadXml(root)
            Return sheet
        End Function
    End Class

End Namespace
