' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The items of a combo box list: a ListItem is a row, its SubItems are the columns.


Namespace GrapeCity.Win.Editors

    ''' <summary>A column of a list row.</summary>
    Public Class SubItem
        Public Sub New()
        End Sub

        Public Sub New(ByVal value As Object)
            Me.Value = value
        End Sub

        ''' <param name="format">A .NET format for the value ("" shows it as it is).</param>
        ''' <param name="contentAlignment">The alignment of the value in its column.</param>
        ''' <param name="wordWrap">Whether a long value wraps.</param>
        ''' <param name="enabled">Whether the column is enabled.</param>
        Public Sub New(ByVal value As Object, ByVal format As String, ByVal contentAlignment As ContentAlignment, ByVal wordWrap As Boolean, ByVal enabled As Boolean)
            Me.Value = value
            Me.Format = format
            Me.ContentAlignment = contentAlignment
            Me.WordWrap = wordWrap
            Me.Enabled = enabled
        End Sub

        Public Property Value As Object
        Public Property Format As String = ""
        Public Property ContentAlignment As ContentAlignment = ContentAlignment.MiddleLeft
        Public Property WordWrap As Boolean
        Public Property Enabled As Boolean = True

        ''' <summary>The value as the list shows it.</summary>
        Friend ReadOnly Property DisplayText() As String
            Get
                If Value Is Nothing OrElse Value Is DBNull.Value Then Return ""
                If Not String.IsNullOrEmpty(Format) AndAlso TypeOf Value Is IFormattable Then
                    Return DirectCast(Value, IFormattable).ToString(Format, Nothing)
                End If
                Return Value.ToString()
            End Get
        End Property

        Public Overrides Function ToString() As String
            Return DisplayText
        End Function
    End Class

    ''' <summary>The columns of a list row.</summary>
    Public Class SubItemCollection
        Inherits Collection(Of SubItem)

        Public Sub AddRange(ByVal subItems() As SubItem)
            If subItems Is Nothing Then Return
            For Each s As SubItem In subItems
                Add(s)
            Next
        End Sub
    End Class

    ''' <summary>A row of a combo box list. Its text is the first column.</summary>
    <TypeConverter(GetType(ExpandableObjectConverter))>
    Public Class ListItem
        Private ReadOnly m_SubItems As New SubItemCollection()
        Private m_Visible As Boolean = True
        Private m_Enabled As Boolean = True
        Friend Owner As GcComboBox

        Public Sub New()
        End Sub

        Public Sub New(ByVal ParamArray subItems() As SubItem)
            m_SubItems.AddRange(subItems)
        End Sub

        <DesignerSerializationVisibility(DesignerSerializationVisibility.Content)>
        Public ReadOnly Property SubItems() As SubItemCollection
            Get
                Return m_SubItems
            End Get
        End Property

        ''' <summary>The text of the first column.</summary>
        Public Property Text() As String
            Get
                Return If(m_SubItems.Count > 0, m_SubItems(0).DisplayText, "")
            End Get
            Set(ByVal value As String)
                If m_SubItems.Count = 0 Then m_SubItems.Add(New SubItem(value)) Else m_SubItems(0).Value = value
                If Owner IsNot Nothing Then Owner.ItemChanged(Me)
            End Set
        End Property

        Public Property Tag As Object

        ''' <summary>False leaves the row out of the list (it keeps its index).</summary>
        Public Property Visible() As Boolean
            Get
                Return m_Visible
            End Get
            Set(ByVal value As Boolean)
                m_Visible = value
            End Set
        End Property

        ''' <summary>False shows the row in ListDisabledItemStyle and keeps it from being chosen.</summary>
        Public Property Enabled() As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
            End Set
        End Property

        Public Overrides Function ToString() As String
            Return Text
        End Function
    End Class

    ''' <summary>The rows of a combo box list.</summary>
    Public Class ListItemCollection
        Inherits Collection(Of ListItem)

        Private ReadOnly m_Owner As GcComboBox

        Friend Sub New(ByVal owner As GcComboBox)
            m_Owner = owner
        End Sub

        ''' <summary>Adds a row of one column holding the text.</summary>
        Public Overloads Sub Add(ByVal text As String)
            Add(New ListItem(New SubItem(text)))
        End Sub

        Public Sub AddRange(ByVal items() As ListItem)
            If items Is Nothing Then Return
            For Each it As ListItem In items
                Add(it)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As ListItem)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            item.Owner = m_Owner
            MyBase.InsertItem(index, item)
            m_Owner.ItemsChanged(index, 1)
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As ListItem)
            Me(index).Owner = Nothing
            item.Owner = m_Owner
            MyBase.SetItem(index, item)
            m_Owner.ItemChanged(item)
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_Owner.ItemsChanged(index, -1)
        End Sub

        Protected Overrides Sub ClearItems()
            For Each it As ListItem In Me
                it.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_Owner.ItemsChanged(0, Integer.MinValue)
        End Sub
    End Class

End Namespace
