' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The common base of the editors: a WinForms TextBox with the InputMan input rules (spaces, CR/LF,
' MaxLength in Shift-JIS bytes, TextChanging before a change), its own Modified flag, side buttons,
' spinning and a drop-down part.


Namespace GrapeCity.Win.Editors

    Public Class EditBase
        Inherits TextBox
        Implements ISupportInitialize

        Private Const WM_KEYDOWN As Integer = &H100
        Private Const WM_CHAR As Integer = &H102
        Private Const WM_IME_COMPOSITION As Integer = &H10F
        Private Const WM_IME_CHAR As Integer = &H286
        Private Const WM_CUT As Integer = &H300
        Private Const WM_PASTE As Integer = &H302
        Private Const WM_CLEAR As Integer = &H303
        Private Const WM_UNDO As Integer = &H304
        Private Const EM_SETMARGINS As Integer = &HD3
        Private Const EC_RIGHTMARGIN As Integer = 2

        Private Shared s_Sjis As Encoding
        Private Shared s_SjisTried As Boolean

        Private m_AcceptsCrLf As CrLfMode = CrLfMode.NoControl
        Private m_AcceptsTabChar As TabCharMode = TabCharMode.Add
        Private m_AllowSpace As AllowSpace = AllowSpace.Both
        Private m_ContentAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Private m_MaxLengthUnit As LengthUnit = LengthUnit.Char
        Private m_MaxLineCount As Integer
        Private m_Modified As Boolean
        Private m_RaisingModified As Boolean
        Private m_UserEdit As Integer
        Private ReadOnly m_SideButtons As SideButtonCollection
        Private ReadOnly m_DropDown As New DropDownSettings()
        Private ReadOnly m_Spin As New SpinSettings()
        Private m_Pane As DropDownPane
        Private m_HighlightOnMouseUp As Boolean

        ''' <summary>Raised before the user changes the text; Result is the text as it would be.</summary>
        Public Event TextChanging As EventHandler(Of TextChangingEventArgs)
        ''' <summary>Raised before the drop-down part opens (also when the editor has none).</summary>
        Public Event DropDownOpening As EventHandler(Of DropDownOpeningEventArgs)

        Public Sub New()
            MyBase.New()
            m_SideButtons = New SideButtonCollection(Me)
        End Sub

#Region " Designer properties "

        ''' <summary>Called by the designer code before it sets the properties.</summary>
        Public Overridable Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        ''' <summary>Called by the designer code after it has set the properties.</summary>
        Public Overridable Sub EndInit() Implements ISupportInitialize.EndInit
            LayoutSideButtons()
        End Sub

        Public Property AcceptsCrLf() As CrLfMode
            Get
                Return m_AcceptsCrLf
            End Get
            Set(ByVal value As CrLfMode)
                m_AcceptsCrLf = value
                SyncAcceptsReturn()
            End Set
        End Property

        Public Overrides Property Multiline() As Boolean
            Get
                Return MyBase.Multiline
            End Get
            Set(ByVal value As Boolean)
                MyBase.Multiline = value
                SyncAcceptsReturn()
            End Set
        End Property

        ''' <summary>Enter makes a new line in a multi-line editor whose AcceptsCrLf keeps line breaks.</summary>
        Private Sub SyncAcceptsReturn()
            AcceptsReturn = MyBase.Multiline AndAlso (m_AcceptsCrLf = CrLfMode.NoControl OrElse m_AcceptsCrLf = CrLfMode.Replace)
        End Sub

        Public Property AcceptsTabChar() As TabCharMode
            Get
                Return m_AcceptsTabChar
            End Get
            Set(ByVal value As TabCharMode)
                m_AcceptsTabChar = value
            End Set
        End Property

        Public Property AllowSpace() As AllowSpace
            Get
                Return m_AllowSpace
            End Get
            Set(ByVal value As AllowSpace)
                m_AllowSpace = value
            End Set
        End Property

        ''' <summary>The alignment of the text; its horizontal part sets TextAlign.</summary>
        Public Property ContentAlignment() As ContentAlignment
            Get
                Return m_ContentAlignment
            End Get
            Set(ByVal value As ContentAlignment)
                m_ContentAlignment = value
                Select Case value
                    Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter
                        TextAlign = HorizontalAlignment.Center
                    Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight
                        TextAlign = HorizontalAlignment.Right
                    Case Else
                        TextAlign = HorizontalAlignment.Left
                End Select
            End Set
        End Property

        Public Property DisabledBackColor As Color = SystemColors.Control
        Public Property DisabledForeColor As Color = SystemColors.GrayText
        Public Property Ellipsis As EllipsisMode = EllipsisMode.None
        Public Property FlatStyle As FlatStyleEx = FlatStyleEx.Standard
        Public Property GridLine As Line

        ''' <summary>True selects the whole text when the editor receives the focus.</summary>
        Public Property HighlightText As Boolean

        ''' <summary>Whether MaxLength counts characters or Shift-JIS (code page 932) bytes.</summary>
        Public Property MaxLengthUnit() As LengthUnit
            Get
                Return m_MaxLengthUnit
            End Get
            Set(ByVal value As LengthUnit)
                m_MaxLengthUnit = value
            End Set
        End Property

        ''' <summary>The most lines a multi-line editor takes from the keyboard (0: no limit).</summary>
        Public Property MaxLineCount() As Integer
            Get
                Return m_MaxLineCount
            End Get
            Set(ByVal value As Integer)
                m_MaxLineCount = Math.Max(0, value)
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property SideButtons() As SideButtonCollection
            Get
                Return m_SideButtons
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property DropDown() As DropDownSettings
            Get
                Return m_DropDown
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Spin() As SpinSettings
            Get
                Return m_Spin
            End Get
        End Property

#End Region

#Region " Modified "

        ''' <summary>True once the user has changed the content; the program sets it back.</summary>
        Public Shadows Property Modified() As Boolean
            Get
                Return m_Modified
            End Get
            Set(ByVal value As Boolean)
                If m_Modified = value Then Return
                m_Modified = value
                m_RaisingModified = True
                Try
                    OnModifiedChanged(EventArgs.Empty)
                Finally
                    m_RaisingModified = False
                End Try
            End Set
        End Property

        Protected Overrides Sub OnModifiedChanged(ByVal e As EventArgs)
            ' The TextBox's own flag is not used; ModifiedChanged follows this editor's flag only.
            If m_RaisingModified Then MyBase.OnModifiedChanged(e)
        End Sub

        ''' <summary>True while a keyboard, paste or undo message of the user is being handled.</summary>
        Protected ReadOnly Property IsUserEdit() As Boolean
            Get
                Return m_UserEdit > 0
            End Get
        End Property

        Protected Overrides Sub WndProc(ByRef m As Message)
            Select Case m.Msg
                Case WM_PASTE
                    If Not [ReadOnly] Then PasteText(GetClipboardText())
                    Return
                Case WM_KEYDOWN, WM_CHAR, WM_IME_CHAR, WM_IME_COMPOSITION, WM_CUT, WM_CLEAR, WM_UNDO
                    m_UserEdit += 1
                    Try
                        MyBase.WndProc(m)
                    Finally
                        m_UserEdit -= 1
                    End Try
                Case Else
                    MyBase.WndProc(m)
            End Select
        End Sub

        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                SetTextCore(value)
            End Set
        End Property

        ''' <summary>Sets the text as the program does: not counted as a change by the user.</summary>
        Protected Sub SetTextCore(ByVal value As String)
            Dim saved As Integer = m_UserEdit
            m_UserEdit = 0
            Try
                MyBase.Text = value
            Finally
                m_UserEdit = saved
            End Try
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            If m_UserEdit > 0 Then Modified = True
            MyBase.OnTextChanged(e)
        End Sub

#End Region

#Region " Input rules "

        Private Shared ReadOnly Property Sjis() As Encoding
            Get
                If Not s_SjisTried Then
                    s_SjisTried = True
                    Try
                        s_Sjis = Encoding.GetEncoding(932)
                    Catch ex As Exception
                        s_Sjis = Nothing
                    End Try
                End If
                Return s_Sjis
            End Get
        End Property

        ''' <summary>The length of a text in the unit of MaxLengthUnit.</summary>
        Protected Function LengthOf(ByVal s As String) As Integer
            If s Is Nothing Then Return 0
            If m_MaxLengthUnit <> LengthUnit.Byte Then Return s.Length
            If Sjis IsNot Nothing Then Return Sjis.GetByteCount(s)
            ' Without code page 932: ASCII and half-width katakana take one byte, the rest two.
            Dim n As Integer = 0
            For Each c As Char In s
                n += If(AscW(c) < &H80 OrElse (AscW(c) >= &HFF61 AndAlso AscW(c) <= &HFF9F), 1, 2)
            Next
            Return n
        End Function

        ''' <summary>True when the text fits MaxLength (in the unit of MaxLengthUnit).</summary>
        Protected Function FitsMaxLength(ByVal s As String) As Boolean
            Return MaxLength <= 0 OrElse LengthOf(s) <= MaxLength
        End Function

        ''' <summary>Whether a typed character may go into the text (spaces by AllowSpace).</summary>
        Protected Overridable Function IsCharAllowed(ByVal c As Char) As Boolean
            If c = " "c Then Return m_AllowSpace <> AllowSpace.None
            If c = ChrW(&H3000) Then Return m_AllowSpace = AllowSpace.Both
            Return True
        End Function

        ''' <summary>Applies AcceptsCrLf and AcceptsTabChar to a text that is pasted.</summary>
        Protected Function ApplyLineAndTabRules(ByVal s As String) As String
            If s Is Nothing Then Return ""
            s = s.Replace(vbCrLf, vbLf).Replace(vbCr, vbLf)
            Select Case m_AcceptsCrLf
                Case CrLfMode.Delete : s = s.Replace(vbLf, "")
                Case CrLfMode.Cut : If s.IndexOf(vbLf) >= 0 Then s = s.Substring(0, s.IndexOf(vbLf))
                Case CrLfMode.Replace : s = s.Replace(vbLf, " ")
                Case Else : s = If(Multiline, s.Replace(vbLf, vbCrLf), s.Replace(vbLf, ""))
            End Select
            Select Case m_AcceptsTabChar
                Case TabCharMode.Disable : s = s.Replace(vbTab, "")
                Case TabCharMode.Cut : If s.IndexOf(vbTab) >= 0 Then s = s.Substring(0, s.IndexOf(vbTab))
                Case TabCharMode.Replace : s = s.Replace(vbTab, " ")
            End Select
            Return s
        End Function

        ''' <summary>The text as it would be after the selection is replaced by ins.</summary>
        Protected Function ReplaceSelection(ByVal ins As String) As String
            Dim t As String = MyBase.Text
            Dim st As Integer = Math.Min(SelectionStart, t.Length)
            Dim len As Integer = Math.Min(SelectionLength, t.Length - st)
            Return t.Substring(0, st) & ins & t.Substring(st + len)
        End Function

        ''' <summary>The text as it would be after Backspace (back) or Delete.</summary>
        Protected Function DeleteResult(ByVal back As Boolean, ByRef start As Integer) As String
            Dim t As String = MyBase.Text
            Dim st As Integer = Math.Min(SelectionStart, t.Length)
            Dim len As Integer = Math.Min(SelectionLength, t.Length - st)
            If len = 0 Then
                If back Then
                    If st = 0 Then start = 0 : Return t
                    st -= 1
                    If st > 0 AndAlso t(st) = vbLf AndAlso t(st - 1) = vbCr Then st -= 1 : len = 1
                Else
                    If st >= t.Length Then start = st : Return t
                    If t(st) = vbCr AndAlso st + 1 < t.Length AndAlso t(st + 1) = vbLf Then len = 1
                End If
                len += 1
            End If
            start = st
            Return t.Substring(0, st) & t.Substring(st + len)
        End Function

        ''' <summary>Raises TextChanging; False when a handler cancelled the change.</summary>
        Protected Function RaiseTextChanging(ByVal result As String) As Boolean
            If result = MyBase.Text Then Return True
            Dim e As New TextChangingEventArgs(result)
            OnTextChanging(e)
            Return Not e.Cancel
        End Function

        Protected Overridable Sub OnTextChanging(ByVal e As TextChangingEventArgs)
            RaiseEvent TextChanging(Me, e)
        End Sub

        ''' <summary>Replaces the selection by a text as the user's edit.</summary>
        Protected Sub ReplaceSelectionAsUser(ByVal ins As String)
            m_UserEdit += 1
            Try
                SelectedText = ins
            Finally
                m_UserEdit -= 1
            End Try
        End Sub

        Private Shared Function GetClipboardText() As String
            Try
                If Clipboard.ContainsText() Then Return Clipboard.GetText()
            Catch ex As ExternalException
            End Try
            Return ""
        End Function

        ''' <summary>Puts a text from the clipboard in place of the selection, by the input rules.</summary>
        Protected Overridable Sub PasteText(ByVal s As String)
            s = ApplyLineAndTabRules(s)
            Dim sb As New StringBuilder()
            For Each c As Char In s
                If c = vbCr OrElse c = vbLf OrElse c = vbTab OrElse IsCharAllowed(c) Then sb.Append(c)
            Next
            s = sb.ToString()
            ' What does not fit MaxLength is left out.
            Do While s.Length > 0 AndAlso Not FitsMaxLength(ReplaceSelection(s))
                s = s.Substring(0, s.Length - 1)
            Loop
            If s.Length = 0 AndAlso SelectionLength = 0 Then Return
            If Not RaiseTextChanging(ReplaceSelection(s)) Then Return
            ReplaceSelectionAsUser(s)
        End Sub

        ''' <summary>The handling of a typed character after the KeyPress event (the editor is not read-only).</summary>
        Protected Overridable Sub ProcessCharInput(ByVal e As KeyPressEventArgs)
            Dim c As Char = e.KeyChar
            Dim dummy As Integer
            Select Case AscW(c)
                Case 8
                    If Not RaiseTextChanging(DeleteResult(True, dummy)) Then e.Handled = True
                Case 22 ' Ctrl+V
                    e.Handled = True
                    PasteText(GetClipboardText())
                Case 24 ' Ctrl+X
                    If SelectionLength > 0 AndAlso Not RaiseTextChanging(ReplaceSelection("")) Then e.Handled = True
                Case 13, 10
                    If Not (Multiline AndAlso AcceptsReturn) Then Return
                    If m_AcceptsCrLf = CrLfMode.Delete OrElse m_AcceptsCrLf = CrLfMode.Cut Then e.Handled = True : Return
                    Dim r As String = ReplaceSelection(If(m_AcceptsCrLf = CrLfMode.Replace, " ", vbCrLf))
                    If m_MaxLineCount > 0 AndAlso r.Split(ChrW(10)).Length > m_MaxLineCount Then e.Handled = True : Return
                    If Not FitsMaxLength(r) OrElse Not RaiseTextChanging(r) Then e.Handled = True : Return
                    If m_AcceptsCrLf = CrLfMode.Replace Then e.Handled = True : ReplaceSelectionAsUser(" ")
                Case 9
                    If Not (Multiline AndAlso AcceptsTab) Then Return
                    If m_AcceptsTabChar = TabCharMode.Disable OrElse m_AcceptsTabChar = TabCharMode.Cut Then e.Handled = True : Return
                    Dim r As String = ReplaceSelection(If(m_AcceptsTabChar = TabCharMode.Replace, " ", vbTab))
                    If Not FitsMaxLength(r) OrElse Not RaiseTextChanging(r) Then e.Handled = True : Return
                    If m_AcceptsTabChar = TabCharMode.Replace Then e.Handled = True : ReplaceSelectionAsUser(" ")
                Case Is < 32
                    ' Other control characters (Ctrl+A, Ctrl+C, Ctrl+Z ...) are left to the TextBox.
                Case Else
                    If Not IsCharAllowed(c) Then e.Handled = True : Return
                    Dim r As String = ReplaceSelection(c.ToString())
                    If Not FitsMaxLength(r) OrElse Not RaiseTextChanging(r) Then e.Handled = True
            End Select
        End Sub

        ''' <summary>The handling of a key after the KeyDown event (Delete, spinning).</summary>
        Protected Overridable Sub ProcessKeyInput(ByVal e As KeyEventArgs)
            Select Case e.KeyData
                Case Keys.F4, Keys.Alt Or Keys.Down
                    ' An editor with a drop-down button opens and closes its drop-down by key too.
                    If Not m_SideButtons.OfType(Of DropDownButton)().Any() Then Return
                    e.Handled = True
                    If Not [ReadOnly] Then SwitchDropDown()
                Case Keys.Delete
                    If [ReadOnly] Then Return
                    Dim dummy As Integer
                    If Not RaiseTextChanging(DeleteResult(False, dummy)) Then e.Handled = True : e.SuppressKeyPress = True
                Case Keys.Up, Keys.Down
                    If Multiline OrElse [ReadOnly] OrElse Not (m_Spin.AllowSpin AndAlso m_Spin.SpinOnKeys) Then Return
                    If DoSpin(If(e.KeyData = Keys.Up, 1, -1)) Then e.Handled = True
            End Select
        End Sub

        Protected Overrides Sub OnKeyPress(ByVal e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse [ReadOnly] Then Return
            ProcessCharInput(e)
        End Sub

        Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled Then Return
            If DroppedDown AndAlso m_Pane IsNot Nothing Then
                If m_Pane.ProcessKey(e.KeyData) Then e.Handled = True : e.SuppressKeyPress = True
                Return
            End If
            ProcessKeyInput(e)
        End Sub

        Protected Overrides Function IsInputKey(ByVal keyData As Keys) As Boolean
            If DroppedDown Then
                Select Case keyData
                    Case Keys.Enter, Keys.Escape, Keys.Up, Keys.Down, Keys.PageUp, Keys.PageDown, Keys.Left, Keys.Right, Keys.Home, Keys.End
                        Return True
                End Select
            End If
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Function ProcessCmdKey(ByRef msg As Message, ByVal keyData As Keys) As Boolean
            If keyData = (Keys.Control Or Keys.V) OrElse keyData = (Keys.Shift Or Keys.Insert) Then
                If Not [ReadOnly] Then PasteText(GetClipboardText())
                Return True
            End If
            Return MyBase.ProcessCmdKey(msg, keyData)
        End Function

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If Focused AndAlso Not [ReadOnly] AndAlso Not DroppedDown AndAlso m_Spin.AllowSpin AndAlso m_Spin.SpinOnWheel AndAlso e.Delta <> 0 Then
                DoSpin(If(e.Delta > 0, 1, -1))
            ElseIf DroppedDown AndAlso e.Delta <> 0 Then
                m_Pane.ProcessKey(If(e.Delta > 0, Keys.Up, Keys.Down))
            End If
        End Sub

#End Region

#Region " Focus "

        Protected Overrides Sub OnEnter(ByVal e As EventArgs)
            MyBase.OnEnter(e)
            If HighlightText Then SelectAll()
            ' A click that gives the focus puts the caret where it points after this; the text is selected again when it ends.
            m_HighlightOnMouseUp = HighlightText AndAlso Control.MouseButtons <> MouseButtons.None
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If m_HighlightOnMouseUp AndAlso SelectionLength = 0 Then SelectAll()
            m_HighlightOnMouseUp = False
        End Sub

        Protected Overrides Sub OnLeave(ByVal e As EventArgs)
            m_HighlightOnMouseUp = False
            CloseDropDown()
            MyBase.OnLeave(e)
        End Sub

        Protected Overrides Sub OnLostFocus(ByVal e As EventArgs)
            CloseDropDown()
            MyBase.OnLostFocus(e)
        End Sub

#End Region

#Region " Spin, drop-down and shortcut actions "

        ''' <summary>Spins the value by steps (1 up, -1 down); False when the editor has nothing to spin.</summary>
        Friend Overridable Function DoSpin(ByVal steps As Integer) As Boolean
            Return False
        End Function

        ''' <summary>The drop-down part of the editor, or Nothing when it has none.</summary>
        Friend Overridable Function CreateDropDownPane() As DropDownPane
            Return Nothing
        End Function

        ''' <summary>True while the drop-down part is open.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property DroppedDown() As Boolean
            Get
                Return m_Pane IsNot Nothing
            End Get
            Set(ByVal value As Boolean)
                If value Then OpenDropDown() Else CloseDropDown()
            End Set
        End Property

        Protected Overridable Sub OnDropDownOpening(ByVal e As DropDownOpeningEventArgs)
            RaiseEvent DropDownOpening(Me, e)
        End Sub

        Friend Sub SwitchDropDown()
            If DroppedDown Then CloseDropDown() Else OpenDropDown()
        End Sub

        Private Sub OpenDropDown()
            If m_Pane IsNot Nothing Then Return
            Dim e As New DropDownOpeningEventArgs()
            OnDropDownOpening(e)
            If e.Cancel OrElse Not m_DropDown.AllowDrop OrElse [ReadOnly] Then Return
            Dim host As Form = FindForm()
            If host Is Nothing Then Return
            Dim pane As DropDownPane = CreateDropDownPane()
            If pane Is Nothing Then Return
            ' The pane is a child of the form, so that it never takes the focus from the editor.
            Dim below As Point = host.PointToClient(Parent.PointToScreen(New Point(Left, Bottom)))
            Dim above As Point = host.PointToClient(Parent.PointToScreen(New Point(Left, Top)))
            Dim size As Size = pane.Size
            Dim x As Integer = Math.Max(0, Math.Min(below.X, host.ClientSize.Width - size.Width))
            Dim y As Integer = below.Y
            If y + size.Height > host.ClientSize.Height AndAlso above.Y - size.Height >= 0 Then y = above.Y - size.Height
            pane.Location = New Point(x, y)
            m_Pane = pane
            host.Controls.Add(pane)
            pane.BringToFront()
            If Not Focused AndAlso CanFocus Then Focus()
        End Sub

        ''' <summary>Closes the drop-down part (nothing happens when it is closed).</summary>
        Friend Sub CloseDropDown()
            Dim pane As DropDownPane = m_Pane
            If pane Is Nothing Then Return
            m_Pane = Nothing
            If pane.Parent IsNot Nothing Then pane.Parent.Controls.Remove(pane)
            pane.Dispose()
        End Sub

        ''' <summary>Carries out a shortcut action by its name; False when the editor has no such action.</summary>
        Friend Overridable Function PerformShortcut(ByVal action As String) As Boolean
            Select Case action
                Case "SwitchDropDown"
                    If [ReadOnly] Then Return True
                    SwitchDropDown()
                    Return True
                Case "ShortcutClear"
                    If [ReadOnly] OrElse MyBase.Text.Length = 0 Then Return True
                    If Not RaiseTextChanging("") Then Return True
                    SelectAll()
                    ReplaceSelectionAsUser("")
                    Return True
            End Select
            Return False
        End Function

#End Region

#Region " Side buttons "

        <DllImport("user32.dll")>
        Private Shared Function SendMessage(ByVal hWnd As IntPtr, ByVal msg As Integer, ByVal wParam As IntPtr, ByVal lParam As IntPtr) As IntPtr
        End Function

        ''' <summary>Keeps the text clear of the side buttons.</summary>
        Friend Sub LayoutSideButtons()
            Dim w As Integer = m_SideButtons.Where(Function(b) b.Visible <> ButtonVisibility.NotShown).Count() * SideButtonFace.FaceWidth
            If Type.GetType("Mono.Runtime") IsNot Nothing Then
                ' mono's TextBox ignores EM_SETMARGINS; its document ends right-aligned text at its own right margin
                ' (set by the border style), which is widened by the buttons.
                Const flags As Reflection.BindingFlags = Reflection.BindingFlags.NonPublic Or Reflection.BindingFlags.Instance
                Dim doc As Object = GetType(TextBoxBase).GetField("document", flags).GetValue(Me)
                doc.GetType().GetMethod("UpdateMargins", flags).Invoke(doc, Nothing)
                Dim margin As Reflection.FieldInfo = doc.GetType().GetField("right_margin", flags)
                margin.SetValue(doc, CInt(margin.GetValue(doc)) + w)
                GetType(TextBoxBase).GetMethod("CalculateDocument", flags).Invoke(Me, Nothing)
                Return
            End If
            If Not IsHandleCreated OrElse Environment.OSVersion.Platform <> PlatformID.Win32NT Then Return
            SendMessage(Handle, EM_SETMARGINS, New IntPtr(EC_RIGHTMARGIN), New IntPtr(w << 16))
        End Sub

        Protected Overrides Sub OnHandleCreated(ByVal e As EventArgs)
            MyBase.OnHandleCreated(e)
            LayoutSideButtons()
        End Sub

        Protected Overrides Sub Dispose(ByVal disposing As Boolean)
            If disposing Then CloseDropDown()
            MyBase.Dispose(disposing)
        End Sub

#End Region

    End Class

End Namespace
