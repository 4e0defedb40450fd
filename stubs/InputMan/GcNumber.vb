' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The number editor: a Decimal value (Nothing when empty), typed as plain digits while it has
' the focus and shown by its display fields while it has none.


Namespace GrapeCity.Win.Editors

    Public Class GcNumber
        Inherits EditBase

        Private m_Value As Decimal? = 0D
        Private m_MinValue As Decimal = Decimal.MinValue
        Private m_MaxValue As Decimal = Decimal.MaxValue
        Private m_ValueSign As ValueSignControl = ValueSignControl.Both
        Private ReadOnly m_Fields As New NumberFieldCollection()
        Private ReadOnly m_DisplayFields As New NumberDisplayFieldCollection()
        ''' <summary>The value when the editor received the focus, for putting back an invalid entry.</summary>
        Private m_EnterValue As Decimal?
        Private m_Editing As Boolean
        ''' <summary>True while RefreshText puts the text to draw: the TextBox compares it with Text first and skips an equal one.</summary>
        Private m_Refreshing As Boolean

        Public Event ValueChanged As EventHandler

        Public Sub New()
            MyBase.New()
            ContentAlignment = Drawing.ContentAlignment.MiddleRight
            RefreshText()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region " Properties "

        ''' <summary>The value; Nothing when the editor is empty.</summary>
        <Bindable(True)>
        Public Property Value() As Decimal?
            Get
                Return m_Value
            End Get
            Set(ByVal v As Decimal?)
                If v.HasValue Then v = Math.Min(m_MaxValue, Math.Max(m_MinValue, v.Value))
                SetValueCore(v, True)
            End Set
        End Property

        Public Property MinValue() As Decimal
            Get
                Return m_MinValue
            End Get
            Set(ByVal v As Decimal)
                m_MinValue = v
                If m_MaxValue < v Then m_MaxValue = v
            End Set
        End Property

        Public Property MaxValue() As Decimal
            Get
                Return m_MaxValue
            End Get
            Set(ByVal v As Decimal)
                m_MaxValue = v
                If m_MinValue > v Then m_MinValue = v
            End Set
        End Property

        ''' <summary>Which signs may be typed.</summary>
        Public Property ValueSign() As ValueSignControl
            Get
                Return m_ValueSign
            End Get
            Set(ByVal v As ValueSignControl)
                m_ValueSign = v
            End Set
        End Property

        ''' <summary>True: deleting every digit leaves Nothing; False: it leaves 0.</summary>
        Public Property AllowDeleteToNull As Boolean = True

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Fields() As NumberFieldCollection
            Get
                Return m_Fields
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DisplayFields() As NumberDisplayFieldCollection
            Get
                Return m_DisplayFields
            End Get
        End Property

        ''' <summary>The text shown while the editor has no focus.</summary>
        <Browsable(False)>
        Public ReadOnly Property DisplayText() As String
            Get
                Return FormatDisplay(m_Value)
            End Get
        End Property

        ''' <summary>The text by the input fields (as typed while editing); setting it sets Value from it (Nothing when it holds no number).</summary>
        Public Overrides Property Text() As String
            Get
                Return If(m_Editing OrElse m_Refreshing, MyBase.Text, FormatFields(m_Value))
            End Get
            Set(ByVal s As String)
                Value = ParseNumber(s)
            End Set
        End Property

#End Region

#Region " Formatting "

        ''' <summary>The text of a value by the display fields (by the input fields when there are none).</summary>
        Protected Function FormatDisplay(ByVal v As Decimal?) As String
            If Not v.HasValue Then Return ""
            If m_DisplayFields.Count > 0 Then Return m_DisplayFields.Format(v.Value)
            Return FormatFields(v)
        End Function

        ''' <summary>The text of a value by the input fields.</summary>
        Protected Function FormatFields(ByVal v As Decimal?) As String
            If Not v.HasValue Then Return ""
            Dim ip As NumberIntegerPartField = m_Fields.IntegerPart
            Dim dp As NumberDecimalPartField = m_Fields.DecimalPart
            Dim s As String = FormatInput(v)
            Dim neg As Boolean = s.StartsWith("-")
            If neg Then s = s.Substring(1)
            Dim dot As Integer = s.IndexOf("."c)
            Dim intPart As String = If(dot >= 0, s.Substring(0, dot), s)
            Dim decPart As String = If(dot >= 0, s.Substring(dot + 1), "")
            If decPart.Length < dp.MinDigits Then decPart = decPart.PadRight(dp.MinDigits, "0"c)
            If intPart.Length < ip.MinDigits Then intPart = intPart.PadLeft(ip.MinDigits, "0"c)
            intPart = NumberDisplayField.Group(intPart, ip.GroupSizes, ip.GroupSeparator)
            Return If(neg, "-", "") & intPart & If(decPart.Length > 0, "." & decPart, "")
        End Function

        ''' <summary>The text typed for a value: sign, digits and the decimal digits it has.</summary>
        Protected Function FormatInput(ByVal v As Decimal?) As String
            If Not v.HasValue Then Return ""
            Dim d As Decimal = Math.Round(v.Value, Math.Max(0, m_Fields.DecimalPart.MaxDigits), MidpointRounding.AwayFromZero)
            Dim s As String = d.ToString(CultureInfo.InvariantCulture)
            If s.IndexOf("."c) >= 0 Then s = s.TrimEnd("0"c).TrimEnd("."c)
            Return s
        End Function

        ''' <summary>A number from a text (group separators and spaces ignored); Nothing when there is none.</summary>
        Protected Shared Function ParseNumber(ByVal s As String) As Decimal?
            If s Is Nothing Then Return Nothing
            s = StrConv(s, VbStrConv.Narrow).Replace(",", "").Replace(" ", "").Trim()
            Dim d As Decimal
            If s.Length > 0 AndAlso Decimal.TryParse(s, NumberStyles.Number, CultureInfo.InvariantCulture, d) Then Return d
            Return Nothing
        End Function

        Private Sub RefreshText()
            Dim s As String = If(m_Editing, FormatInput(m_Value), FormatDisplay(m_Value))
            If MyBase.Text = s Then Return
            m_Refreshing = True
            Try
                SetTextCore(s)
            Finally
                m_Refreshing = False
            End Try
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            m_Refreshing = False
            MyBase.OnTextChanged(e)
        End Sub

        Private Sub SetValueCore(ByVal v As Decimal?, ByVal refresh As Boolean)
            Dim changed As Boolean = Not Nullable.Equals(v, m_Value)
            m_Value = v
            If refresh Then RefreshText()
            If changed Then OnValueChanged(EventArgs.Empty)
        End Sub

        Protected Overridable Sub OnValueChanged(ByVal e As EventArgs)
            RaiseEvent ValueChanged(Me, e)
        End Sub

#End Region

#Region " Input "

        ''' <summary>True when a text is a number being typed that the input fields take.</summary>
        Private Function IsValidInput(ByVal s As String) As Boolean
            Dim body As String = s
            If body.StartsWith("-") Then
                If m_ValueSign = ValueSignControl.Positive Then Return False
                body = body.Substring(1)
            End If
            Dim dot As Integer = body.IndexOf("."c)
            Dim intPart As String = If(dot >= 0, body.Substring(0, dot), body)
            Dim decPart As String = If(dot >= 0, body.Substring(dot + 1), "")
            If dot >= 0 AndAlso m_Fields.DecimalPart.MaxDigits <= 0 Then Return False
            For Each c As Char In intPart & decPart
                If c < "0"c OrElse c > "9"c Then Return False
            Next
            If intPart.TrimStart("0"c).Length > m_Fields.IntegerPart.MaxDigits Then Return False
            Return decPart.Length <= m_Fields.DecimalPart.MaxDigits
        End Function

        ''' <summary>Puts a typed text in the editor and takes its value at once.</summary>
        Private Sub ApplyInput(ByVal s As String, ByVal caret As Integer)
            ReplaceAllAsUser(s)
            SelectionStart = Math.Max(0, Math.Min(caret, s.Length))
            SelectionLength = 0
            Dim v As Decimal? = ParseNumber(s)
            If Not v.HasValue AndAlso Not AllowDeleteToNull Then v = 0D
            SetValueCore(v, False)
        End Sub

        Private Sub ReplaceAllAsUser(ByVal s As String)
            SelectionStart = 0
            SelectionLength = MyBase.Text.Length
            ReplaceSelectionAsUser(s)
        End Sub

        Protected Overrides Sub ProcessCharInput(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            If c >= "０"c AndAlso c <= "９"c Then c = ChrW(AscW(c) - &HFF10 + AscW("0"c))
            Select Case c
                Case "0"c To "9"c, "."c
                    e.Handled = True
                    If c = "."c AndAlso MyBase.Text.IndexOf("."c) >= 0 AndAlso SelectedText.IndexOf("."c) < 0 Then Return
                    Dim caret As Integer = SelectionStart + 1
                    Dim r As String = ReplaceSelection(c.ToString())
                    Dim sign As String = If(r.StartsWith("-"), "-", "")
                    Dim body As String = r.Substring(sign.Length)
                    If body.StartsWith(".") Then body = "0" & body : caret += 1
                    ' A leading zero before another digit is dropped ("05" becomes "5").
                    Do While body.Length > 1 AndAlso body(0) = "0"c AndAlso Char.IsDigit(body(1))
                        body = body.Substring(1) : caret -= 1
                    Loop
                    r = sign & body
                    If IsValidInput(r) Then ApplyInput(r, caret)
                Case "-"c, "+"c
                    e.Handled = True
                    Dim t As String = MyBase.Text
                    Dim caret As Integer = SelectionStart
                    If c = "-"c AndAlso Not t.StartsWith("-") Then
                        If m_ValueSign <> ValueSignControl.Positive Then ApplyInput("-" & t, caret + 1)
                    ElseIf t.StartsWith("-") Then
                        If m_ValueSign <> ValueSignControl.Minus OrElse c = "+"c Then ApplyInput(t.Substring(1), Math.Max(0, caret - 1))
                    End If
                Case ChrW(8)
                    e.Handled = True
                    Dim st As Integer
                    Dim r As String = DeleteResult(True, st)
                    If r = "-" Then r = ""
                    If IsValidInput(r) Then ApplyInput(r, st)
                Case ChrW(22)
                    e.Handled = True
                    If Clipboard.ContainsText() Then PasteText(Clipboard.GetText())
                Case ChrW(24)
                    ' Ctrl+X: the cut digits are taken out of the value as well.
                    e.Handled = True
                    If SelectionLength = 0 Then Return
                    Clipboard.SetText(SelectedText)
                    Dim st As Integer = SelectionStart
                    Dim r As String = ReplaceSelection("")
                    If r = "-" Then r = ""
                    If IsValidInput(r) Then ApplyInput(r, st)
                Case ChrW(26)
                    ' Ctrl+Z would change the text without the value.
                    e.Handled = True
                Case Else
                    If AscW(c) >= 32 Then e.Handled = True
            End Select
        End Sub

        Protected Overrides Sub ProcessKeyInput(ByVal e As KeyEventArgs)
            If e.KeyData = Keys.Delete Then
                e.Handled = True
                e.SuppressKeyPress = True
                If [ReadOnly] Then Return
                Dim st As Integer
                Dim r As String = DeleteResult(False, st)
                If r = "-" Then r = ""
                If IsValidInput(r) Then ApplyInput(r, st)
                Return
            End If
            MyBase.ProcessKeyInput(e)
        End Sub

        Protected Overrides Sub PasteText(ByVal s As String)
            Dim v As Decimal? = ParseNumber(s)
            If Not v.HasValue Then Return
            Dim r As String = FormatInput(v)
            If IsValidInput(r) Then ApplyInput(r, r.Length)
        End Sub

        Friend Overrides Function DoSpin(ByVal steps As Integer) As Boolean
            Dim v As Decimal = If(m_Value, 0D) + steps
            If v > m_MaxValue Then v = If(Spin.Wrap, m_MinValue, m_MaxValue)
            If v < m_MinValue Then v = If(Spin.Wrap, m_MaxValue, m_MinValue)
            SetValueCore(v, True)
            Modified = True
            If m_Editing Then SelectAll()
            Return True
        End Function

        Friend Overrides Function PerformShortcut(ByVal action As String) As Boolean
            Select Case action
                Case "SetZero"
                    If Not [ReadOnly] Then CommitUser(0D)
                    Return True
                Case "SwitchSign"
                    If Not [ReadOnly] AndAlso m_Value.HasValue AndAlso m_Value.Value <> 0 Then
                        Dim v As Decimal = -m_Value.Value
                        If (v < 0 AndAlso m_ValueSign <> ValueSignControl.Positive) OrElse (v > 0 AndAlso m_ValueSign <> ValueSignControl.Minus) Then CommitUser(v)
                    End If
                    Return True
                Case "ApplyRecommendedValue"
                    ' The value in the range that is nearest to zero.
                    If Not [ReadOnly] Then CommitUser(Math.Min(m_MaxValue, Math.Max(m_MinValue, 0D)))
                    Return True
                Case "ShortcutClear"
                    If Not [ReadOnly] Then CommitUser(If(AllowDeleteToNull, CType(Nothing, Decimal?), 0D))
                    Return True
            End Select
            Return MyBase.PerformShortcut(action)
        End Function

        Private Sub CommitUser(ByVal v As Decimal?)
            SetValueCore(v, True)
            Modified = True
            If m_Editing Then SelectAll()
        End Sub

#End Region

#Region " Focus "

        ''' <summary>
        ''' Checks the value the user has entered when the editor loses the focus; returns the value
        ''' to keep. The editor keeps values inside MinValue..MaxValue by moving them to the nearest end.
        ''' </summary>
        Protected Overridable Function CheckEnteredValue(ByVal entered As Decimal?, ByVal previous As Decimal?) As Decimal?
            If Not entered.HasValue Then Return entered
            Dim v As Decimal = entered.Value
            If m_ValueSign = ValueSignControl.Minus AndAlso v > 0 Then v = -v
            Return Math.Min(m_MaxValue, Math.Max(m_MinValue, v))
        End Function

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            m_Editing = True
            m_EnterValue = m_Value
            RefreshText()
            MyBase.OnEnter(e)
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_Editing = False
            SetValueCore(CheckEnteredValue(m_Value, m_EnterValue), False)
            RefreshText()
            MyBase.OnLeave(e)
        End Sub

#End Region

    End Class

End Namespace
