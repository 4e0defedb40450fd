' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The date editor: a DateTime value (Nothing when empty). While it has the focus the text is the
' input pattern (Fields) with PromptChar in the places not yet typed, and digits fill the places
' one after another; without the focus it shows the value by DisplayFields.


Namespace GrapeCity.Win.Editors

    Public Class GcDateTime
        Inherits EditBase

        ''' <summary>A piece of the input text: digits of a part of the date, or fixed text.</summary>
        Private Class Slot
            Public Kind As Char     ' y M d H m s for digits, w day of the week, L fixed text
            Public Start As Integer
            Public Length As Integer
            Public Text As String   ' the fixed text (L) or the format of the day of the week (w)
            Public ReadOnly Property Editable() As Boolean
                Get
                    Return Kind <> "L"c AndAlso Kind <> "w"c
                End Get
            End Property
        End Class

        Private Shared ReadOnly s_Culture As CultureInfo = GetCulture()

        Private m_Value As DateTime?
        Private m_MinValue As DateTime = DateTime.MinValue
        Private m_MaxValue As DateTime = New DateTime(9999, 12, 31, 23, 59, 59)
        Private m_PromptChar As Char = "_"c
        Private m_Highlight As HighlightText = HighlightText.None
        Private ReadOnly m_Fields As New DateFieldCollection()
        Private ReadOnly m_DisplayFields As New DateFieldCollection()
        Private m_Slots As New List(Of Slot)
        Private m_Editing As Boolean
        Private m_EnterValue As DateTime?

        Public Event ValueChanged As EventHandler

        Public Sub New()
            MyBase.New()
            AddHandler m_Fields.Changed, AddressOf FieldsChanged
            AddHandler m_DisplayFields.Changed, AddressOf FieldsChanged
            BuildSlots()
            RefreshText()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        Private Shared Function GetCulture() As CultureInfo
            Try
                Return CultureInfo.GetCultureInfo("ja-JP")
            Catch ex As ArgumentException
                Return CultureInfo.InvariantCulture
            End Try
        End Function

#Region " Properties "

        ''' <summary>The value; Nothing when the editor is empty.</summary>
        <Bindable(True)>
        Public Property Value() As DateTime?
            Get
                Return m_Value
            End Get
            Set(ByVal v As DateTime?)
                If v.HasValue Then v = Clip(v.Value)
                SetValueCore(v, True)
            End Set
        End Property

        Public Property MinValue() As DateTime
            Get
                Return m_MinValue
            End Get
            Set(ByVal v As DateTime)
                m_MinValue = v
                If m_MaxValue < v Then m_MaxValue = v
            End Set
        End Property

        Public Property MaxValue() As DateTime
            Get
                Return m_MaxValue
            End Get
            Set(ByVal v As DateTime)
                m_MaxValue = v
                If m_MinValue > v Then m_MinValue = v
            End Set
        End Property

        ''' <summary>The character shown in the places of the input text not yet typed.</summary>
        Public Property PromptChar() As Char
            Get
                Return m_PromptChar
            End Get
            Set(ByVal v As Char)
                m_PromptChar = v
                RefreshText()
            End Set
        End Property

        ''' <summary>What is selected when the editor receives the focus.</summary>
        Public Shadows Property HighlightText() As HighlightText
            Get
                Return m_Highlight
            End Get
            Set(ByVal v As HighlightText)
                m_Highlight = v
                MyBase.HighlightText = (v = HighlightText.All)
            End Set
        End Property

        ''' <summary>The input pattern ("yyyy/MM/dd" while it is empty).</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Fields() As DateFieldCollection
            Get
                Return m_Fields
            End Get
        End Property

        ''' <summary>The pattern shown without the focus (the input pattern when it is empty).</summary>
        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFields() As DateFieldCollection
            Get
                Return m_DisplayFields
            End Get
        End Property

        ''' <summary>The value by the display pattern ("" when there is none).</summary>
        <Browsable(False)>
        Public ReadOnly Property DisplayText() As String
            Get
                Return FormatValue(m_Value, DisplayPattern)
            End Get
        End Property

        ''' <summary>The text; setting it sets Value from it (Nothing when it holds no date).</summary>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal s As String)
                Value = ParseDate(s)
            End Set
        End Property

#End Region

#Region " Patterns and text "

        Private ReadOnly Property InputPattern() As String
            Get
                Dim p As String = m_Fields.Pattern
                Return If(p.Length = 0, "yyyy/MM/dd", p)
            End Get
        End Property

        Private ReadOnly Property DisplayPattern() As String
            Get
                Dim p As String = m_DisplayFields.Pattern
                Return If(p.Length = 0, InputPattern, p)
            End Get
        End Property

        Private Shared Function FormatValue(ByVal v As DateTime?, ByVal pattern As String) As String
            If Not v.HasValue Then Return ""
            Return v.Value.ToString(pattern, s_Culture)
        End Function

        Private Sub FieldsChanged(ByVal sender As Object, ByVal e As EventArgs)
            BuildSlots()
            RefreshText()
        End Sub

        ''' <summary>Splits the input pattern into digit places and fixed text.</summary>
        Private Sub BuildSlots()
            Dim p As String = InputPattern
            Dim slots As New List(Of Slot)
            Dim pos As Integer = 0
            Dim i As Integer = 0
            Do While i < p.Length
                Dim c As Char = p(i)
                Dim s As New Slot()
                If c = "\"c AndAlso i + 1 < p.Length Then
                    s.Kind = "L"c : s.Text = p(i + 1).ToString() : i += 2
                ElseIf "yMdHhms".IndexOf(c) >= 0 Then
                    Dim n As Integer = 1
                    Do While i + n < p.Length AndAlso p(i + n) = c
                        n += 1
                    Loop
                    i += n
                    If c = "d"c AndAlso n >= 3 Then
                        s.Kind = "w"c : s.Text = New String("d"c, n)
                        s.Length = DateTime.Today.ToString(s.Text, s_Culture).Length
                    Else
                        s.Kind = If(c = "h"c, "H"c, c)
                        s.Length = If(c = "y"c, If(n <= 2, 2, 4), 2)
                    End If
                Else
                    s.Kind = "L"c : s.Text = c.ToString() : i += 1
                End If
                If s.Kind = "L"c Then
                    ' Neighbouring fixed characters make one piece.
                    If slots.Count > 0 AndAlso slots(slots.Count - 1).Kind = "L"c Then
                        slots(slots.Count - 1).Text &= s.Text
                        slots(slots.Count - 1).Length += 1
                        pos += 1
                        Continue Do
                    End If
                    s.Length = 1
                End If
                s.Start = pos
                pos += s.Length
                slots.Add(s)
            Loop
            m_Slots = slots
        End Sub

        ''' <summary>The input text of a value (places of a missing value hold PromptChar).</summary>
        Private Function InputText(ByVal v As DateTime?) As String
            Dim sb As New StringBuilder()
            For Each s As Slot In m_Slots
                Select Case s.Kind
                    Case "L"c : sb.Append(s.Text)
                    Case "w"c
                        If v.HasValue Then sb.Append(v.Value.ToString(s.Text, s_Culture).PadRight(s.Length).Substring(0, s.Length)) Else sb.Append(m_PromptChar, s.Length)
                    Case Else
                        If v.HasValue Then sb.Append(PartOf(v.Value, s.Kind).ToString(CultureInfo.InvariantCulture).PadLeft(s.Length, "0"c).Substring(0, s.Length)) Else sb.Append(m_PromptChar, s.Length)
                End Select
            Next
            Return sb.ToString()
        End Function

        Private Shared Function PartOf(ByVal d As DateTime, ByVal kind As Char) As Integer
            Select Case kind
                Case "y"c : Return d.Year
                Case "M"c : Return d.Month
                Case "d"c : Return d.Day
                Case "H"c : Return d.Hour
                Case "m"c : Return d.Minute
                Case Else : Return d.Second
            End Select
        End Function

        Private Sub RefreshText()
            Dim s As String = If(m_Editing, InputText(m_Value), FormatValue(m_Value, DisplayPattern))
            If MyBase.Text <> s Then SetTextCore(s)
        End Sub

        Private Function Clip(ByVal d As DateTime) As DateTime
            If d < m_MinValue Then Return m_MinValue
            If d > m_MaxValue Then Return m_MaxValue
            Return d
        End Function

        Private Sub SetValueCore(ByVal v As DateTime?, ByVal refresh As Boolean)
            Dim changed As Boolean = Not Nullable.Equals(v, m_Value)
            m_Value = v
            If refresh Then RefreshText()
            If changed Then OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

        ''' <summary>A date from a text: by the input or display pattern, as a date, or as digits (yyyyMMdd, yyyyMM).</summary>
        Private Function ParseDate(ByVal s As String) As DateTime?
            If s Is Nothing Then Return Nothing
            s = s.Trim()
            If s.Length = 0 Then Return Nothing
            Dim d As DateTime
            For Each p As String In New String() {InputPattern, DisplayPattern}
                If DateTime.TryParseExact(s, p, s_Culture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            Next
            If DateTime.TryParse(s, s_Culture, DateTimeStyles.AllowWhiteSpaces, d) Then Return d
            For Each p As String In New String() {"yyyyMMddHHmmss", "yyyyMMdd", "yyyyMM"}
                If DateTime.TryParseExact(s, p, CultureInfo.InvariantCulture, DateTimeStyles.None, d) Then Return d
            Next
            Return Nothing
        End Function

#End Region

#Region " Input "

        Private Function SlotAt(ByVal pos As Integer) As Slot
            For Each s As Slot In m_Slots
                If s.Editable AndAlso pos >= s.Start AndAlso pos < s.Start + s.Length Then Return s
            Next
            Return Nothing
        End Function

        ''' <summary>The first digit place at or after pos (-1 when there is none).</summary>
        Private Function NextPlace(ByVal pos As Integer) As Integer
            For Each s As Slot In m_Slots
                If s.Editable AndAlso s.Start + s.Length > pos Then Return Math.Max(pos, s.Start)
            Next
            Return -1
        End Function

        ''' <summary>The last digit place before pos (-1 when there is none).</summary>
        Private Function PreviousPlace(ByVal pos As Integer) As Integer
            For i As Integer = m_Slots.Count - 1 To 0 Step -1
                Dim s As Slot = m_Slots(i)
                If s.Editable AndAlso s.Start < pos Then Return Math.Min(pos, s.Start + s.Length) - 1
            Next
            Return -1
        End Function

        ''' <summary>The input text with the digit places between two positions emptied.</summary>
        Private Function ClearPlaces(ByVal t As String, ByVal from As Integer, ByVal [to] As Integer) As String
            Dim buf() As Char = t.ToCharArray()
            For p As Integer = from To Math.Min([to], buf.Length) - 1
                If SlotAt(p) IsNot Nothing Then buf(p) = m_PromptChar
            Next
            Return New String(buf)
        End Function

        ''' <summary>Puts an edited input text in the editor and takes its value when it is complete.</summary>
        Private Sub ApplyInput(ByVal t As String, ByVal caret As Integer)
            SelectionStart = 0
            SelectionLength = MyBase.Text.Length
            ReplaceSelectionAsUser(t)
            SelectionStart = Math.Max(0, Math.Min(caret, t.Length))
            SelectionLength = 0
            Dim complete As Boolean = True
            Dim empty As Boolean = True
            For Each s As Slot In m_Slots
                If Not s.Editable Then Continue For
                Dim part As String = t.Substring(s.Start, s.Length)
                If part.IndexOf(m_PromptChar) >= 0 OrElse Not IsDigits(part) Then complete = False
                If part <> New String(m_PromptChar, s.Length) Then empty = False
            Next
            If empty Then
                SetValueCore(Nothing, False)
            ElseIf complete Then
                Dim d As DateTime? = BuildDate(t)
                If d.HasValue Then SetValueCore(d, False)
            End If
        End Sub

        Private Shared Function IsDigits(ByVal s As String) As Boolean
            For Each c As Char In s
                If c < "0"c OrElse c > "9"c Then Return False
            Next
            Return s.Length > 0
        End Function

        ''' <summary>The date of a complete input text; Nothing when it is no date. Parts the pattern lacks come from the value (or today).</summary>
        Private Function BuildDate(ByVal t As String) As DateTime?
            Dim basis As DateTime = If(m_Value, DateTime.Today)
            Dim y As Integer = basis.Year, mo As Integer = basis.Month, dd As Integer = 1
            Dim h As Integer = 0, mi As Integer = 0, se As Integer = 0
            Dim hasDay As Boolean = False
            For Each s As Slot In m_Slots
                If Not s.Editable Then Continue For
                Dim n As Integer = Integer.Parse(t.Substring(s.Start, s.Length), CultureInfo.InvariantCulture)
                Select Case s.Kind
                    Case "y"c : y = If(s.Length = 2, 2000 + n, n)
                    Case "M"c : mo = n
                    Case "d"c : dd = n : hasDay = True
                    Case "H"c : h = n
                    Case "m"c : mi = n
                    Case "s"c : se = n
                End Select
            Next
            If Not hasDay AndAlso Not m_Slots.Exists(Function(s) s.Kind = "M"c) Then dd = basis.Day
            If y < 1 OrElse mo < 1 OrElse mo > 12 OrElse dd < 1 OrElse h > 23 OrElse mi > 59 OrElse se > 59 Then Return Nothing
            If dd > DateTime.DaysInMonth(y, mo) Then Return Nothing
            Return New DateTime(y, mo, dd, h, mi, se)
        End Function

        Protected Overrides Sub ProcessCharInput(ByVal e As KeyPressEventArgs)
            e.Handled = True
            If Not m_Editing Then Return
            Dim c As Char = e.KeyChar
            If c >= "０"c AndAlso c <= "９"c Then c = ChrW(AscW(c) - &HFF10 + AscW("0"c))
            Dim t As String = MyBase.Text
            If t.Length <> InputText(Nothing).Length Then t = InputText(m_Value)
            Dim caret As Integer = SelectionStart
            If c >= "0"c AndAlso c <= "9"c Then
                If SelectionLength > 0 Then t = ClearPlaces(t, SelectionStart, SelectionStart + SelectionLength)
                Dim p As Integer = NextPlace(caret)
                If p < 0 Then Return
                t = t.Substring(0, p) & c & t.Substring(p + 1)
                Dim nx As Integer = NextPlace(p + 1)
                ApplyInput(t, If(nx < 0, p + 1, nx))
            ElseIf AscW(c) = 8 Then
                If SelectionLength > 0 Then
                    ApplyInput(ClearPlaces(t, SelectionStart, SelectionStart + SelectionLength), SelectionStart)
                Else
                    Dim p As Integer = PreviousPlace(caret)
                    If p >= 0 Then ApplyInput(ClearPlaces(t, p, p + 1), p)
                End If
            ElseIf AscW(c) = 22 Then
                If Clipboard.ContainsText() Then PasteText(Clipboard.GetText())
            ElseIf AscW(c) = 3 OrElse AscW(c) = 24 Then
                ' Ctrl+C copies the selection; Ctrl+X also empties its places.
                If SelectionLength = 0 Then Return
                Clipboard.SetText(SelectedText)
                If AscW(c) = 24 Then ApplyInput(ClearPlaces(t, SelectionStart, SelectionStart + SelectionLength), SelectionStart)
            ElseIf AscW(c) = 1 Then
                SelectAll()
            ElseIf AscW(c) > 32 OrElse c = " "c Then
                ' A separator ends the part being typed: a part with fewer digits is filled with zeros in front.
                ' At the start of a part (the caret has just moved there) the separator is already passed.
                Dim s As Slot = If(caret > 0, SlotAt(caret - 1), Nothing)
                If s Is Nothing Then Return
                Dim part As String = t.Substring(s.Start, s.Length)
                Dim typed As String = part.TrimEnd(m_PromptChar)
                If typed.Length > 0 AndAlso typed.Length < s.Length AndAlso IsDigits(typed) Then
                    t = t.Substring(0, s.Start) & typed.PadLeft(s.Length, "0"c) & t.Substring(s.Start + s.Length)
                End If
                Dim nx As Integer = NextPlace(s.Start + s.Length)
                ApplyInput(t, If(nx < 0, s.Start + s.Length, nx))
            End If
        End Sub

        Protected Overrides Sub ProcessKeyInput(ByVal e As KeyEventArgs)
            If e.KeyData = Keys.Delete Then
                e.Handled = True
                e.SuppressKeyPress = True
                If [ReadOnly] OrElse Not m_Editing Then Return
                Dim t As String = MyBase.Text
                If SelectionLength > 0 Then
                    ApplyInput(ClearPlaces(t, SelectionStart, SelectionStart + SelectionLength), SelectionStart)
                Else
                    Dim p As Integer = NextPlace(SelectionStart)
                    If p >= 0 Then ApplyInput(ClearPlaces(t, p, p + 1), SelectionStart)
                End If
                Return
            End If
            MyBase.ProcessKeyInput(e)
        End Sub

        Protected Overrides Sub PasteText(ByVal s As String)
            Dim d As DateTime? = ParseDate(s)
            If d.HasValue Then CommitUser(d)
        End Sub

        ''' <summary>Moves the part of the date at the caret (the day when the caret is elsewhere).</summary>
        Friend Overrides Function DoSpin(ByVal steps As Integer) As Boolean
            Dim d As DateTime = If(m_Value, DateTime.Today)
            Dim s As Slot = SlotAt(SelectionStart)
            If s Is Nothing Then s = SlotAt(Math.Max(0, SelectionStart - 1))
            Dim kind As Char = If(s Is Nothing, "d"c, s.Kind)
            Try
                Select Case kind
                    Case "y"c : d = d.AddYears(steps)
                    Case "M"c : d = d.AddMonths(steps)
                    Case "H"c : d = d.AddHours(steps)
                    Case "m"c : d = d.AddMinutes(steps)
                    Case "s"c : d = d.AddSeconds(steps)
                    Case Else : d = d.AddDays(steps)
                End Select
            Catch ex As ArgumentOutOfRangeException
                Return True
            End Try
            Dim st As Integer = SelectionStart
            CommitUser(Clip(d))
            If s IsNot Nothing Then SelectionStart = s.Start : SelectionLength = s.Length Else SelectionStart = st
            Return True
        End Function

        Friend Overrides Function PerformShortcut(ByVal action As String) As Boolean
            Select Case action
                Case "SetNow"
                    If Not [ReadOnly] Then CommitUser(Clip(If(HasTime(), DateTime.Now, DateTime.Today)))
                    Return True
                Case "ApplyRecommendedValue"
                    ' Today, or the nearest day of the range.
                    If Not [ReadOnly] Then CommitUser(Clip(DateTime.Today))
                    Return True
                Case "ShortcutClear"
                    If Not [ReadOnly] Then CommitUser(Nothing)
                    Return True
            End Select
            Return MyBase.PerformShortcut(action)
        End Function

        Private Function HasTime() As Boolean
            Return m_Slots.Exists(Function(s) s.Kind = "H"c OrElse s.Kind = "m"c OrElse s.Kind = "s"c)
        End Function

        ''' <summary>Sets a value as the user's entry.</summary>
        Friend Sub CommitUser(ByVal v As DateTime?)
            SetValueCore(v, True)
            Modified = True
            If m_Editing Then SelectAll()
        End Sub

        Friend Overrides Function CreateDropDownPane() As DropDownPane
            Return New CalendarPane(Me, If(m_Value, DateTime.Today))
        End Function

#End Region

#Region " Focus "

        ''' <summary>
        ''' Checks the value the user has entered when the editor loses the focus; returns the value
        ''' to keep. The editor keeps values inside MinValue..MaxValue by moving them to the nearest end.
        ''' </summary>
        Protected Overridable Function CheckEnteredValue(ByVal entered As DateTime?, ByVal previous As DateTime?) As DateTime?
            If Not entered.HasValue Then Return entered
            Return Clip(entered.Value)
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_Editing = True
            m_EnterValue = m_Value
            RefreshText()
            MyBase.OnEnter(e)
            If m_Highlight = HighlightText.Field AndAlso m_Slots.Exists(Function(s) s.Editable) Then
                Dim s As Slot = m_Slots.Find(Function(x) x.Editable)
                SelectionStart = s.Start
                SelectionLength = s.Length
            ElseIf m_Highlight = HighlightText.None Then
                SelectionStart = 0
                SelectionLength = 0
            End If
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_Editing = False
            ' An entry left incomplete gives way to the value (the text is rebuilt from it).
            SetValueCore(CheckEnteredValue(m_Value, m_EnterValue), False)
            RefreshText()
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
