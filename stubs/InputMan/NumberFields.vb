' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The fields of the number editor: the input fields (integer and decimal part) and the display
' fields that make up the text shown while the editor has no focus.


Namespace GrapeCity.Win.Editors.Fields

    ''' <summary>The input fields of a number editor.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberFieldCollection
        Private ReadOnly m_IntegerPart As New NumberIntegerPartField()
        Private ReadOnly m_DecimalPart As New NumberDecimalPartField()

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property IntegerPart() As NumberIntegerPartField
            Get
                Return m_IntegerPart
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DecimalPart() As NumberDecimalPartField
            Get
                Return m_DecimalPart
            End Get
        End Property
    End Class

    ''' <summary>The integer part: how many digits may be typed, and its grouping.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberIntegerPartField
        Public Property MaxDigits As Integer = 9
        Public Property MinDigits As Integer = 1
        Public Property GroupSizes As Integer() = New Integer() {3}
        Public Property GroupSeparator As Char = ","c
    End Class

    ''' <summary>The decimal part: how many digits may be typed.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class NumberDecimalPartField
        Public Property MaxDigits As Integer = 2
        Public Property MinDigits As Integer = 0
    End Class

    ''' <summary>A piece of the text that a number editor shows while it has no focus.</summary>
    Public MustInherit Class NumberDisplayField
        ''' <summary>The piece of text for a value; decimals is the count of decimal digits to show.</summary>
        Friend MustOverride Function Format(ByVal value As Decimal, ByVal decimals As Integer) As String

        ''' <summary>Groups the digits of an integer as NumberFormatInfo.NumberGroupSizes does.</summary>
        Friend Shared Function Group(ByVal digits As String, ByVal sizes As Integer(), ByVal separator As Char) As String
            If sizes Is Nothing OrElse sizes.Length = 0 OrElse separator = ChrW(0) Then Return digits
            Dim parts As New List(Of String)
            Dim rest As String = digits
            Dim i As Integer = 0
            Dim size As Integer = sizes(0)
            Do While rest.Length > 0
                If size <= 0 OrElse rest.Length <= size Then
                    parts.Insert(0, rest)
                    Exit Do
                End If
                parts.Insert(0, rest.Substring(rest.Length - size))
                rest = rest.Substring(0, rest.Length - size)
                If i < sizes.Length - 1 Then i += 1 : size = sizes(i)
            Loop
            Return String.Join(separator.ToString(), parts)
        End Function
    End Class

    ''' <summary>The sign: NegativePattern before a negative value, PositivePattern before the others.</summary>
    Public Class NumberSignDisplayField
        Inherits NumberDisplayField

        Public Property NegativePattern As String = "-"
        Public Property PositivePattern As String = ""

        Friend Overrides Function Format(ByVal value As Decimal, ByVal decimals As Integer) As String
            Return If(value < 0, NegativePattern, PositivePattern)
        End Function
    End Class

    ''' <summary>The digits of the integer part, grouped.</summary>
    Public Class NumberIntegerPartDisplayField
        Inherits NumberDisplayField

        Public Property GroupSizes As Integer() = New Integer() {3}
        Public Property GroupSeparator As Char = ","c
        Public Property MinDigits As Integer = 1

        Friend Overrides Function Format(ByVal value As Decimal, ByVal decimals As Integer) As String
            Dim digits As String = Decimal.Truncate(Math.Abs(Math.Round(value, decimals, MidpointRounding.AwayFromZero))).ToString(Globalization.CultureInfo.InvariantCulture)
            If digits = "0" AndAlso MinDigits = 0 Then digits = ""
            If digits.Length < MinDigits Then digits = digits.PadLeft(MinDigits, "0"c)
            Return Group(digits, GroupSizes, GroupSeparator)
        End Function
    End Class

    ''' <summary>The decimal separator; shown only when there are decimal digits to show.</summary>
    Public Class NumberDecimalSeparatorDisplayField
        Inherits NumberDisplayField

        Public Property DecimalSeparator As Char = "."c

        Friend Overrides Function Format(ByVal value As Decimal, ByVal decimals As Integer) As String
            Return If(decimals > 0, DecimalSeparator.ToString(), "")
        End Function
    End Class

    ''' <summary>The digits of the decimal part: at least MinDigits, at most MaxDigits (rounded).</summary>
    Public Class NumberDecimalPartDisplayField
        Inherits NumberDisplayField

        Public Property MaxDigits As Integer = 2
        Public Property MinDigits As Integer = 0

        Friend Overrides Function Format(ByVal value As Decimal, ByVal decimals As Integer) As String
            If decimals <= 0 Then Return ""
            Dim s As String = Math.Abs(Math.Round(value, decimals, MidpointRounding.AwayFromZero)).ToString("0." & New String("0"c, decimals), Globalization.CultureInfo.InvariantCulture)
            Return s.Substring(s.IndexOf("."c) + 1)
        End Function

        ''' <summary>The count of decimal digits this field shows for a value.</summary>
        Friend Function DigitsFor(ByVal value As Decimal) As Integer
            Dim s As String = Math.Round(value, Math.Max(0, MaxDigits), MidpointRounding.AwayFromZero).ToString(Globalization.CultureInfo.InvariantCulture)
            Dim n As Integer = If(s.IndexOf("."c) >= 0, s.TrimEnd("0"c).Length - s.IndexOf("."c) - 1, 0)
            Return Math.Max(MinDigits, Math.Min(n, MaxDigits))
        End Function
    End Class

    ''' <summary>The display fields of a number editor, in order.</summary>
    Public Class NumberDisplayFieldCollection
        Inherits Collection(Of NumberDisplayField)

        Public Sub AddRange(ByVal fields() As NumberDisplayField)
            If fields Is Nothing Then Return
            For Each f As NumberDisplayField In fields
                Add(f)
            Next
        End Sub

        ''' <summary>The text of a value by these fields.</summary>
        Friend Function Format(ByVal value As Decimal) As String
            Dim decimals As Integer = 0
            For Each f As NumberDisplayField In Me
                If TypeOf f Is NumberDecimalPartDisplayField Then decimals = DirectCast(f, NumberDecimalPartDisplayField).DigitsFor(value)
            Next
            Dim sb As New StringBuilder()
            For Each f As NumberDisplayField In Me
                sb.Append(f.Format(value, decimals))
            Next
            Return sb.ToString()
        End Function
    End Class

End Namespace
