' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread.CellType: how a cell shows its value and turns typed text back into a value.
' =====================================================================================================

Namespace FarPoint.Win.Spread.CellType

    Public Enum LeadingZero
        UseRegional
        Yes
        No
    End Enum

    Public Enum DateTimeFormat
        ShortDate
        LongDate
        ShortDateWithTime
        TimeOnly
        UserDefined
    End Enum

    ''' <summary>Common part of every cell type: text to show, text to edit, value from typed text.</summary>
    Public MustInherit Class BaseCellType

        ''' <summary>Text shown in the cell for a value.</summary>
        Friend Overridable Function Format(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Return Convert.ToString(value, CultureInfo.CurrentCulture)
        End Function

        ''' <summary>Text put in the editor when editing starts.</summary>
        Friend Overridable Function EditText(value As Object) As String
            Return Format(value)
        End Function

        ''' <summary>Turns editor text into a value; False when the text is not valid for the type.</summary>
        Friend Overridable Function TryParse(text As String, ByRef value As Object) As Boolean
            value = If(text = "", Nothing, CObj(text))
            Return True
        End Function

        ''' <summary>Default alignment when the cell's style says General.</summary>
        Friend Overridable ReadOnly Property GeneralAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Left
            End Get
        End Property

        ''' <summary>Whether typing in the cell starts a text editor.</summary>
        Friend Overridable ReadOnly Property EditsWithText As Boolean
            Get
                Return True
            End Get
        End Property

        ''' <summary>Draws the value inside the cell rectangle.</summary>
        Friend Overridable Sub Paint(g As Graphics, r As Rectangle, value As Object, font As Font, foreColor As Color,
                                     hAlign As CellHorizontalAlignment, vAlign As CellVerticalAlignment, wrap As Boolean)
            Dim flags As TextFormatFlags = TextFormatFlags.NoPrefix Or TextFormatFlags.EndEllipsis
            flags = flags Or If(wrap, TextFormatFlags.WordBreak, TextFormatFlags.SingleLine)
            Select Case If(hAlign = CellHorizontalAlignment.General, GeneralAlignment, hAlign)
                Case CellHorizontalAlignment.Center : flags = flags Or TextFormatFlags.HorizontalCenter
                Case CellHorizontalAlignment.Right : flags = flags Or TextFormatFlags.Right
            End Select
            Select Case vAlign
                Case CellVerticalAlignment.Top : flags = flags Or TextFormatFlags.Top
                Case CellVerticalAlignment.Center : flags = flags Or TextFormatFlags.VerticalCenter
                Case Else : flags = flags Or TextFormatFlags.Bottom
            End Select
            TextRenderer.DrawText(g, Format(value), font, Rectangle.Inflate(r, -2, -1), foreColor, flags)
        End Sub

    End Class

    ''' <summary>Plain text.</summary>
    Public Class TextCellType
        Inherits BaseCellType

        Public Property MaxLength As Integer = 255

        Friend Overrides Function TryParse(text As String, ByRef value As Object) As Boolean
            If MaxLength > 0 AndAlso text.Length > MaxLength Then text = text.Substring(0, MaxLength)
            value = If(text = "", Nothing, CObj(text))
            Return True
        End Function
    End Class

    ''' <summary>A number with fixed decimal places, separators and range.</summary>
    Public Class NumberCellType
        Inherits BaseCellType

        Public Property DecimalPlaces As Integer = 2
        Public Property MinimumValue As Double = -99999999999999.0
        Public Property MaximumValue As Double = 99999999999999.0
        Public Property ShowSeparator As Boolean
        Public Property Separator As String = ","
        ''' <summary>
        ''' The decimal point is fixed to a period here, whatever the culture. In Spread,
        ''' DecimalSeparator is a public property that can be set.
        ''' </summary>
        Private Const DecimalSeparator As String = "."
        Public Property LeadingZero As LeadingZero = LeadingZero.Yes
        Public Property NegativeRed As Boolean
        Public Property FixedPoint As Boolean = True
        ''' <summary>False shows a zero value as an empty cell.</summary>
        Public Property ShowZero As Boolean = True

        Protected Overridable ReadOnly Property Prefix As String
            Get
                Return ""
            End Get
        End Property

        Friend Overrides Function Format(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            Dim d As Double
            If Not TryNumber(value, d) Then Return Convert.ToString(value)
            Dim places As Integer = Math.Max(0, DecimalPlaces)
            If Not ShowZero AndAlso Math.Round(d, places) = 0 Then Return ""
            Dim nfi As NumberFormatInfo = CType(CultureInfo.InvariantCulture.NumberFormat.Clone(), NumberFormatInfo)
            nfi.NumberGroupSeparator = If(ShowSeparator, Separator, "")
            nfi.NumberDecimalSeparator = DecimalSeparator
            Dim s As String
            If FixedPoint Then
                s = Math.Abs(d).ToString("N" & places, nfi)
            Else
                s = Math.Abs(Math.Round(d, places)).ToString("#,0." & New String("#"c, Math.Max(1, places)), nfi)
            End If
            ' UseRegional is handled like Yes here, so a value such as 0.5 keeps its zero. In
            ' Spread, UseRegional follows the leading-zero choice of the Windows regional
            ' settings.
            If LeadingZero = LeadingZero.No AndAlso s.StartsWith("0" & DecimalSeparator) Then s = s.Substring(1)
            Return If(d < 0 AndAlso Math.Round(d, places) <> 0, "-", "") & Prefix & s
        End Function

        Friend Overrides Function EditText(value As Object) As String
            Dim d As Double
            If value Is Nothing OrElse IsDBNull(value) OrElse Not TryNumber(value, d) Then Return MyBase.EditText(value)
            Return Math.Round(d, Math.Max(0, DecimalPlaces)).ToString(CultureInfo.InvariantCulture)
        End Function

        Friend Overrides Function TryParse(text As String, ByRef value As Object) As Boolean
            Dim t As String = text.Trim()
            If Separator <> "" Then t = t.Replace(Separator, "")
            If Prefix <> "" Then t = t.Replace(Prefix, "")
            If t = "" Then value = Nothing : Return True
            If DecimalSeparator <> "." Then t = t.Replace(DecimalSeparator, ".")
            Dim d As Double
            If Not Double.TryParse(t, NumberStyles.Float, CultureInfo.InvariantCulture, d) Then Return False
            d = Math.Round(d, Math.Max(0, DecimalPlaces))
            If d < MinimumValue OrElse d > MaximumValue Then Return False
            value = d
            Return True
        End Function

        Friend Overrides ReadOnly Property GeneralAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Right
            End Get
        End Property

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, value As Object, font As Font, foreColor As Color,
                                   hAlign As CellHorizontalAlignment, vAlign As CellVerticalAlignment, wrap As Boolean)
            Dim d As Double
            If NegativeRed AndAlso TryNumber(value, d) AndAlso d < 0 Then foreColor = Color.Red
            MyBase.Paint(g, r, value, font, foreColor, hAlign, vAlign, wrap)
        End Sub

        Friend Shared Function TryNumber(value As Object, ByRef d As Double) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            If TypeOf value Is String Then
                Return Double.TryParse(CStr(value).Replace(",", ""), NumberStyles.Float, CultureInfo.InvariantCulture, d)
            End If
            Try
                d = Convert.ToDouble(value, CultureInfo.InvariantCulture)
                Return True
            Catch ex As Exception
                Return False
            End Try
        End Function
    End Class

    ''' <summary>A number shown as money: separators and the currency symbol.</summary>
    Public Class CurrencyCellType
        Inherits NumberCellType

        Public Property ShowCurrencySymbol As Boolean = True
        ''' <summary>
        ''' The symbol is read once from the current culture when the cell type is made and cannot
        ''' be changed afterwards. Spread's CurrencyCellType has a settable CurrencySymbol.
        ''' </summary>
        Private ReadOnly CurrencySymbol As String = CultureInfo.CurrentCulture.NumberFormat.CurrencySymbol

        Public Sub New()
            ShowSeparator = True
        End Sub

        Protected Overrides ReadOnly Property Prefix As String
            Get
                Return If(ShowCurrencySymbol, CurrencySymbol, "")
            End Get
        End Property
    End Class

    ''' <summary>A check box: the value is True/False (or 1/0), drawn as a box with a tick.</summary>
    Public Class CheckBoxCellType
        Inherits BaseCellType

        Friend Overrides Function Format(value As Object) As String
            Return If(IsChecked(value), "True", "False")
        End Function

        Friend Overrides Function TryParse(text As String, ByRef value As Object) As Boolean
            value = IsChecked(text)
            Return True
        End Function

        Friend Overrides ReadOnly Property GeneralAlignment As CellHorizontalAlignment
            Get
                Return CellHorizontalAlignment.Center
            End Get
        End Property

        Friend Overrides ReadOnly Property EditsWithText As Boolean
            Get
                Return False
            End Get
        End Property

        Friend Shared Function IsChecked(value As Object) As Boolean
            If value Is Nothing OrElse IsDBNull(value) Then Return False
            If TypeOf value Is Boolean Then Return CBool(value)
            Dim s As String = Convert.ToString(value, CultureInfo.InvariantCulture).Trim()
            If String.Equals(s, "True", StringComparison.OrdinalIgnoreCase) Then Return True
            Dim d As Double
            Return Double.TryParse(s, NumberStyles.Float, CultureInfo.InvariantCulture, d) AndAlso d <> 0
        End Function

        Friend Overrides Sub Paint(g As Graphics, r As Rectangle, value As Object, font As Font, foreColor As Color,
                                   hAlign As CellHorizontalAlignment, vAlign As CellVerticalAlignment, wrap As Boolean)
            Dim size As Integer = Math.Min(13, Math.Min(r.Width, r.Height) - 2)
            If size < 4 Then Return
            Dim x As Integer
            Select Case If(hAlign = CellHorizontalAlignment.General, GeneralAlignment, hAlign)
                Case CellHorizontalAlignment.Left : x = r.Left + 2
                Case CellHorizontalAlignment.Right : x = r.Right - size - 2
                Case Else : x = r.Left + (r.Width - size) \ 2
            End Select
            Dim box As New Rectangle(x, r.Top + (r.Height - size) \ 2, size, size)
            ControlPaint.DrawCheckBox(g, box, If(IsChecked(value), ButtonState.Checked, ButtonState.Normal) Or ButtonState.Flat)
        End Sub
    End Class

    ''' <summary>A date (and time) shown in a short, long or user-defined format.</summary>
    Public Class DateTimeCellType
        Inherits BaseCellType

        Public Property DateTimeFormat As DateTimeFormat = DateTimeFormat.ShortDate
        Public Property UserDefinedFormat As String = ""
        ''' <summary>
        ''' This is only stored: Pattern and Format always use the current culture's calendar. In
        ''' Spread, this property chooses the calendar used to show and enter dates.
        ''' </summary>
        Public Property Calendar As Calendar
        ''' <summary>
        ''' This is only stored, because this stub draws no drop-down calendar. In Spread, it
        ''' colours the days of the neighbouring months in that calendar.
        ''' </summary>
        Public Property CalendarSurroundingDaysColor As Color
        Public Property DateDefault As Date = Date.Today
        Public Property TimeDefault As Date
        ''' <summary>
        ''' TryParse never checks MaximumTime, so any time of day is accepted here. Spread rejects
        ''' an entry outside the cell type's minimum and maximum times.
        ''' </summary>
        Public Property MaximumTime As TimeSpan = New TimeSpan(0, 23, 59, 59, 999)

        Friend ReadOnly Property Pattern As String
            Get
                Dim dtf As DateTimeFormatInfo = CultureInfo.CurrentCulture.DateTimeFormat
                Select Case DateTimeFormat
                    Case DateTimeFormat.LongDate : Return dtf.LongDatePattern
                    Case DateTimeFormat.ShortDateWithTime : Return dtf.ShortDatePattern & " " & dtf.LongTimePattern
                    Case DateTimeFormat.TimeOnly : Return dtf.LongTimePattern
                    Case DateTimeFormat.UserDefined : Return If(UserDefinedFormat = "", dtf.ShortDatePattern, UserDefinedFormat)
                    Case Else : Return dtf.ShortDatePattern
                End Select
            End Get
        End Property

        Friend Overrides Function Format(value As Object) As String
            If value Is Nothing OrElse IsDBNull(value) Then Return ""
            If TypeOf value Is Date Then Return CDate(value).ToString(Pattern, CultureInfo.CurrentCulture)
            Dim d As Date
            If Date.TryParse(Convert.ToString(value), d) Then Return d.ToString(Pattern, CultureInfo.CurrentCulture)
            Return Convert.ToString(value)
        End Function

        Friend Overrides Function TryParse(text As String, ByRef value As Object) As Boolean
            If text.Trim() = "" Then value = Nothing : Return True
            Dim d As Date
            If Not Date.TryParseExact(text.Trim(), Pattern, CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) AndAlso
               Not Date.TryParse(text.Trim(), CultureInfo.CurrentCulture, DateTimeStyles.AllowWhiteSpaces, d) Then Return False
            value = d
            Return True
        End Function
    End Class

End Namespace
