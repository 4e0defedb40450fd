' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' Buttons at the right edge of an editor: a drop-down button and a spin button.


Namespace GrapeCity.Win.Editors

    ''' <summary>A button at the right edge of an editor.</summary>
    <ToolboxItem(False), DesignTimeVisible(False)>
    Public MustInherit Class SideButtonBase
        Inherits Component

        Private m_Visible As ButtonVisibility = ButtonVisibility.ShowAlways
        Private m_Enabled As Boolean = True
        Private m_Owner As EditBase
        Private m_Face As SideButtonFace

        Public Property Name As String = ""

        Public Property Visible() As ButtonVisibility
            Get
                Return m_Visible
            End Get
            Set(ByVal value As ButtonVisibility)
                m_Visible = value
                If m_Face IsNot Nothing Then
                    m_Face.Visible = (value <> ButtonVisibility.NotShown)
                    m_Owner.LayoutSideButtons()
                End If
            End Set
        End Property

        Public Property Enabled() As Boolean
            Get
                Return m_Enabled
            End Get
            Set(ByVal value As Boolean)
                m_Enabled = value
                If m_Face IsNot Nothing Then m_Face.Invalidate()
            End Set
        End Property

        ''' <summary>The editor the button belongs to (Nothing until it is added to one).</summary>
        Public ReadOnly Property Owner() As EditBase
            Get
                Return m_Owner
            End Get
        End Property

        Friend Sub Attach(ByVal owner As EditBase)
            Detach()
            m_Owner = owner
            m_Face = New SideButtonFace(Me)
            m_Face.Visible = (m_Visible <> ButtonVisibility.NotShown)
            owner.Controls.Add(m_Face)
        End Sub

        Friend Sub Detach()
            If m_Face IsNot Nothing Then
                If m_Face.Parent IsNot Nothing Then m_Face.Parent.Controls.Remove(m_Face)
                m_Face.Dispose()
                m_Face = Nothing
            End If
            m_Owner = Nothing
        End Sub

        ''' <summary>Paints the face of the button inside the given rectangle.</summary>
        Friend MustOverride Sub PaintFace(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal pressedPart As Integer)

        ''' <summary>Called when the face is clicked; part is 0 for the upper half, 1 for the lower.</summary>
        Friend MustOverride Sub PerformClick(ByVal part As Integer)

    End Class

    ''' <summary>Opens and closes the drop-down part of its editor.</summary>
    Public Class DropDownButton
        Inherits SideButtonBase

        Friend Overrides Sub PaintFace(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal pressedPart As Integer)
            Dim st As ButtonState = If(pressedPart >= 0, ButtonState.Pushed, ButtonState.Normal)
            If Not Enabled Then st = ButtonState.Inactive
            ControlPaint.DrawComboButton(g, bounds, st)
        End Sub

        Friend Overrides Sub PerformClick(ByVal part As Integer)
            If Owner IsNot Nothing AndAlso Enabled AndAlso Not Owner.ReadOnly Then Owner.SwitchDropDown()
        End Sub
    End Class

    ''' <summary>Spins the value of its editor up (upper half) or down (lower half).</summary>
    Public Class SpinButton
        Inherits SideButtonBase

        Friend Overrides Sub PaintFace(ByVal g As Graphics, ByVal bounds As Rectangle, ByVal pressedPart As Integer)
            Dim h As Integer = bounds.Height \ 2
            Dim up As New Rectangle(bounds.X, bounds.Y, bounds.Width, h)
            Dim down As New Rectangle(bounds.X, bounds.Y + h, bounds.Width, bounds.Height - h)
            ControlPaint.DrawScrollButton(g, up, ScrollButton.Up, If(Not Enabled, ButtonState.Inactive, If(pressedPart = 0, ButtonState.Pushed, ButtonState.Normal)))
            ControlPaint.DrawScrollButton(g, down, ScrollButton.Down, If(Not Enabled, ButtonState.Inactive, If(pressedPart = 1, ButtonState.Pushed, ButtonState.Normal)))
        End Sub

        Friend Overrides Sub PerformClick(ByVal part As Integer)
            If Owner IsNot Nothing AndAlso Enabled AndAlso Not Owner.ReadOnly Then Owner.DoSpin(If(part = 0, 1, -1))
        End Sub
    End Class

    ''' <summary>The side buttons of an editor, in order from the left.</summary>
    Public Class SideButtonCollection
        Inherits Collection(Of SideButtonBase)

        Private ReadOnly m_Owner As EditBase

        Friend Sub New(ByVal owner As EditBase)
            m_Owner = owner
        End Sub

        Public Sub AddRange(ByVal buttons() As SideButtonBase)
            If buttons Is Nothing Then Return
            For Each b As SideButtonBase In buttons
                Add(b)
            Next
        End Sub

        Protected Overrides Sub InsertItem(ByVal index As Integer, ByVal item As SideButtonBase)
            If item Is Nothing Then Throw New ArgumentNullException("item")
            MyBase.InsertItem(index, item)
            item.Attach(m_Owner)
            m_Owner.LayoutSideButtons()
        End Sub

        Protected Overrides Sub SetItem(ByVal index As Integer, ByVal item As SideButtonBase)
            Me(index).Detach()
            MyBase.SetItem(index, item)
            item.Attach(m_Owner)
            m_Owner.LayoutSideButtons()
        End Sub

        Protected Overrides Sub RemoveItem(ByVal index As Integer)
            Me(index).Detach()
            MyBase.RemoveItem(index)
            m_Owner.LayoutSideButtons()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each b As SideButtonBase In Me
                b.Detach()
            Next
            MyBase.ClearItems()
            m_Owner.LayoutSideButtons()
        End Sub
    End Class

    ''' <summary>The painted face of a side button, a child of the editor that never takes the focus.</summary>
    Friend Class SideButtonFace
        Inherits Control

        Friend Const FaceWidth As Integer = 16
        Private ReadOnly m_Button As SideButtonBase
        Private m_Pressed As Integer = -1

        Public Sub New(ByVal button As SideButtonBase)
            m_Button = button
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer, True)
            TabStop = False
            Dock = DockStyle.Right
            Width = FaceWidth
            Cursor = Cursors.Default
        End Sub

        Private Function PartAt(ByVal y As Integer) As Integer
            Return If(y < Height \ 2, 0, 1)
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            m_Button.PaintFace(e.Graphics, ClientRectangle, m_Pressed)
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            m_Pressed = PartAt(e.Y)
            Invalidate()
        End Sub

        Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            If m_Pressed < 0 Then Return
            Dim part As Integer = m_Pressed
            m_Pressed = -1
            Invalidate()
            If ClientRectangle.Contains(e.Location) Then
                ' The click also gives the editor the focus, as a click on its text would.
                If Parent IsNot Nothing AndAlso Parent.CanFocus AndAlso Not Parent.Focused Then Parent.Focus()
                m_Button.PerformClick(part)
            End If
        End Sub
    End Class

End Namespace
