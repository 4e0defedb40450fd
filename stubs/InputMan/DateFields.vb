' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The fields of the date editor. A list of fields makes a date pattern such as "yyyy/MM/dd".


Namespace GrapeCity.Win.Editors.Fields

    ''' <summary>A piece of a date pattern.</summary>
    Public MustInherit Class DateField
        ''' <summary>The piece as a .NET custom date format.</summary>
        Friend MustOverride ReadOnly Property Pattern() As String
    End Class

    Public Class DateYearField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "yyyy"
            End Get
        End Property
    End Class

    Public Class DateMonthField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "MM"
            End Get
        End Property
    End Class

    Public Class DateDayField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "dd"
            End Get
        End Property
    End Class

    Public Class DateHourField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "HH"
            End Get
        End Property
    End Class

    Public Class DateMinuteField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "mm"
            End Get
        End Property
    End Class

    Public Class DateSecondField
        Inherits DateField
        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return "ss"
            End Get
        End Property
    End Class

    ''' <summary>Fixed text between the other fields (a space unless Text is set).</summary>
    Public Class DateLiteralField
        Inherits DateField

        Public Property Text As String = " "

        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Dim sb As New StringBuilder()
                For Each c As Char In If(Text, "")
                    sb.Append("\"c).Append(c)
                Next
                Return sb.ToString()
            End Get
        End Property
    End Class

    ''' <summary>A field of a pattern given as text (the day of the week, "ddd").</summary>
    Friend Class DatePatternField
        Inherits DateField

        Private ReadOnly m_Pattern As String

        Public Sub New(ByVal pattern As String)
            m_Pattern = pattern
        End Sub

        Friend Overrides ReadOnly Property Pattern() As String
            Get
                Return m_Pattern
            End Get
        End Property
    End Class

    ''' <summary>The fields of a date editor, in order.</summary>
    Public Class DateFieldCollection
        Inherits Collection(Of DateField)

        ''' <summary>Raised when the fields change.</summary>
        Friend Event Changed As EventHandler

        Public Sub AddRange(ByVal fields() As DateField)
            If fields Is Nothing Then Return
            For Each f As DateField In fields
                Items.Add(f)
            Next
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Adds the fields of a pattern such as "yyyy/MM/dd(ddd)".</summary>
        Public Sub AddRange(ByVal pattern As String)
            If pattern Is Nothing Then Return
            Dim i As Integer = 0
            Do While i < pattern.Length
                Dim c As Char = pattern(i)
                Dim n As Integer = 1
                Do While i + n < pattern.Length AndAlso pattern(i + n) = c
                    n += 1
                Loop
                Select Case c
                    Case "y"c : Items.Add(New DateYearField())
                    Case "M"c : Items.Add(New DateMonthField())
                    Case "d"c : Items.Add(If(n >= 3, CType(New DatePatternField(New String("d"c, n)), DateField), New DateDayField()))
                    Case "H"c, "h"c : Items.Add(New DateHourField())
                    Case "m"c : Items.Add(New DateMinuteField())
                    Case "s"c : Items.Add(New DateSecondField())
                    Case Else
                        Items.Add(New DateLiteralField() With {.Text = New String(c, n)})
                End Select
                i += n
            Loop
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>The fields as a .NET custom date format ("" when there are none).</summary>
        Friend ReadOnly Property Pattern() As String
            Get
                Dim sb As New StringBuilder()
                For Each f As DateField In Me
                    sb.Append(f.Pattern)
                Next
                Return sb.ToString()
            End Get
        End Property

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As DateField)
            MyBase.InsertItem(index, item)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            MyBase.RemoveItem(index)
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Protected Overrides Sub ClearItems()
            MyBase.ClearItems()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub
    End Class

End Namespace
