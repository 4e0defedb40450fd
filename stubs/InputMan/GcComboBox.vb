' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The combo box: an editor with a list of ListItems (rows with SubItems as columns) that drops
' down below it. With DropDownStyle DropDownList the text can only be chosen from the list.


Namespace GrapeCity.Win.Editors

    <DefaultEvent("SelectedIndexChanged")>
    Public Class GcComboBox
        Inherits EditBase

        Private ReadOnly m_Items As ListItemCollection
        Private m_SelectedIndex As Integer = -1
        Private m_DropDownStyle As ComboBoxStyle = ComboBoxStyle.DropDown
        Private ReadOnly m_ListHeaderPane As New ListHeaderPane()
        Private ReadOnly m_ListDisabledItemStyle As New ListItemStyle()
        Private ReadOnly m_StatusBar As New StatusBar()

        Public Event SelectedIndexChanged As EventHandler

        Public Sub New()
            MyBase.New()
            m_Items = New ListItemCollection(Me)
            SideButtons.Add(New DropDownButton())
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

#Region " Properties "

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property Items() As ListItemCollection
            Get
                Return m_Items
            End Get
        End Property

        Public Property DropDownStyle() As ComboBoxStyle
            Get
                Return m_DropDownStyle
            End Get
            Set(ByVal value As ComboBoxStyle)
                m_DropDownStyle = value
                ' A list-only box shows the text of the chosen row and nothing else.
                If value = ComboBoxStyle.DropDownList Then ShowSelected()
            End Set
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ListHeaderPane() As ListHeaderPane
            Get
                Return m_ListHeaderPane
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property ListDisabledItemStyle() As ListItemStyle
            Get
                Return m_ListDisabledItemStyle
            End Get
        End Property

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property StatusBar() As StatusBar
            Get
                Return m_StatusBar
            End Get
        End Property

        ''' <summary>The index of the chosen row in Items; -1 when none is chosen.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedIndex() As Integer
            Get
                Return m_SelectedIndex
            End Get
            Set(ByVal value As Integer)
                If value < -1 OrElse value >= m_Items.Count Then Throw New ArgumentOutOfRangeException("value")
                SetSelectedIndex(value, True)
            End Set
        End Property

        ''' <summary>The chosen row; Nothing when none is chosen.</summary>
        <Browsable(False), DesignerSerializationVisibility(DesignerSerializationVisibility.Hidden)>
        Public Property SelectedItem() As ListItem
            Get
                Return If(m_SelectedIndex >= 0, m_Items(m_SelectedIndex), Nothing)
            End Get
            Set(ByVal value As ListItem)
                SelectedIndex = If(value Is Nothing, -1, m_Items.IndexOf(value))
            End Set
        End Property

        ''' <summary>The text; setting it chooses the first row with that text (none when there is no such row).</summary>
        Public Overrides Property Text() As String
            Get
                Return MyBase.Text
            End Get
            Set(ByVal value As String)
                value = If(value, "")
                Dim index As Integer = FindText(value)
                If index >= 0 Then
                    SetSelectedIndex(index, True)
                Else
                    SetSelectedIndex(-1, m_DropDownStyle = ComboBoxStyle.DropDownList)
                    If m_DropDownStyle <> ComboBoxStyle.DropDownList Then SetTextCore(value)
                End If
            End Set
        End Property

#End Region

#Region " Selection "

        Private Function FindText(ByVal s As String) As Integer
            For i As Integer = 0 To m_Items.Count - 1
                If m_Items(i).Text = s Then Return i
            Next
            Return -1
        End Function

        Private Sub ShowSelected()
            Dim s As String = If(m_SelectedIndex >= 0, m_Items(m_SelectedIndex).Text, "")
            If MyBase.Text <> s Then SetTextCore(s)
            If Focused AndAlso HighlightText Then SelectAll()
        End Sub

        Private Sub SetSelectedIndex(ByVal index As Integer, ByVal showText As Boolean)
            Dim changed As Boolean = (index <> m_SelectedIndex)
            m_SelectedIndex = index
            If showText Then ShowSelected()
            If changed Then OnSelectedIndexChanged(EventArgs.Empty)
        End Sub

        ''' <summary>Chooses a row as the user's choice (from the list or the keys).</summary>
        Friend Sub SelectByUser(ByVal index As Integer)
            If [ReadOnly] Then Return
            Dim changed As Boolean = (index <> m_SelectedIndex)
            SetSelectedIndex(index, True)
            If changed Then Modified = True
            If Focused Then SelectAll()
        End Sub

        Protected Overridable Sub OnSelectedIndexChanged(ByVal e As EventArgs)
            RaiseEvent SelectedIndexChanged(Me, e)
        End Sub

        ''' <summary>Called by Items when rows are added (count &gt; 0), removed (-1) or cleared.</summary>
        Friend Sub ItemsChanged(ByVal index As Integer, ByVal count As Integer)
            If m_SelectedIndex < 0 Then Return
            If count = Integer.MinValue Then
                SetSelectedIndex(-1, True)
            ElseIf count > 0 AndAlso index <= m_SelectedIndex Then
                m_SelectedIndex += count
            ElseIf count < 0 AndAlso index = m_SelectedIndex Then
                SetSelectedIndex(-1, True)
            ElseIf count < 0 AndAlso index < m_SelectedIndex Then
                m_SelectedIndex -= 1
            End If
        End Sub

        Friend Sub ItemChanged(ByVal item As ListItem)
            If m_SelectedIndex >= 0 AndAlso m_Items(m_SelectedIndex) Is item Then ShowSelected()
        End Sub

        ''' <summary>The next visible, enabled row from a row in a direction (-1 when there is none).</summary>
        Private Function NextSelectable(ByVal from As Integer, ByVal dir As Integer, ByVal wrap As Boolean) As Integer
            Dim n As Integer = m_Items.Count
            If n = 0 Then Return -1
            Dim i As Integer = from
            For k As Integer = 1 To n
                i += dir
                If i < 0 OrElse i >= n Then
                    If Not wrap Then Return -1
                    i = If(i < 0, n - 1, 0)
                End If
                If m_Items(i).Visible AndAlso m_Items(i).Enabled Then Return i
            Next
            Return -1
        End Function

#End Region

#Region " Input "

        Friend Overrides Function DoSpin(ByVal steps As Integer) As Boolean
            Dim dir As Integer = If(steps > 0, -1, 1)   ' Up chooses the row above.
            Dim i As Integer = NextSelectable(m_SelectedIndex, dir, Spin.Wrap AndAlso m_SelectedIndex >= 0)
            If i >= 0 Then SelectByUser(i)
            Return True
        End Function

        Protected Overrides Sub ProcessKeyInput(ByVal e As KeyEventArgs)
            Select Case e.KeyData
                Case Keys.F4, Keys.Alt Or Keys.Down, Keys.Alt Or Keys.Up
                    e.Handled = True
                    If Not [ReadOnly] Then SwitchDropDown()
                    Return
                Case Keys.Delete
                    If m_DropDownStyle = ComboBoxStyle.DropDownList Then e.Handled = True : e.SuppressKeyPress = True : Return
            End Select
            MyBase.ProcessKeyInput(e)
        End Sub

        Protected Overrides Sub ProcessCharInput(ByVal e As KeyPressEventArgs)
            If m_DropDownStyle <> ComboBoxStyle.DropDownList Then
                MyBase.ProcessCharInput(e)
                Return
            End If
            ' A list-only box: a character chooses the next row whose text starts with it.
            e.Handled = True
            If AscW(e.KeyChar) < 32 Then Return
            Dim key As String = e.KeyChar.ToString()
            Dim i As Integer = m_SelectedIndex
            For k As Integer = 1 To m_Items.Count
                i = NextSelectable(i, 1, True)
                If i < 0 Then Exit For
                If m_Items(i).Text.StartsWith(key, StringComparison.CurrentCultureIgnoreCase) Then
                    SelectByUser(i)
                    Exit For
                End If
            Next
        End Sub

        Protected Overrides Sub PasteText(ByVal s As String)
            If m_DropDownStyle <> ComboBoxStyle.DropDownList Then MyBase.PasteText(s)
        End Sub

        Protected Overrides Sub OnTextChanged(ByVal e As EventArgs)
            ' Text typed into an editable box chooses the row with that text, if any.
            If IsUserEdit AndAlso m_DropDownStyle <> ComboBoxStyle.DropDownList Then
                Dim index As Integer = FindText(MyBase.Text)
                If index <> m_SelectedIndex Then SetSelectedIndex(index, False)
            End If
            MyBase.OnTextChanged(e)
        End Sub

        Friend Overrides Function CreateDropDownPane() As DropDownPane
            For Each it As ListItem In m_Items
                If it.Visible Then Return New ListPane(Me)
            Next
            Return Nothing
        End Function

#End Region

    End Class

End Namespace
