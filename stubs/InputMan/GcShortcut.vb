' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The shortcut component: for each control, a list of keys with the object and the action each
' key calls ("NextControl"/"PreviousControl" on the component itself, "SwitchDropDown",
' "ShortcutClear", "SetNow", "SetZero", "SwitchSign", "ApplyRecommendedValue" on an editor).


Namespace GrapeCity.Win.Editors

    ''' <summary>The shortcut keys of one control: key, the object that acts, the action's name.</summary>
    Public Class ShortcutCollection
        Friend ReadOnly Keys As New List(Of Keys)
        Friend ReadOnly Targets As New List(Of Object)
        Friend ReadOnly Actions As New List(Of String)

        Public Sub New()
        End Sub

        Public Sub New(ByVal keys() As Keys, ByVal targets() As Object, ByVal actions() As String)
            If keys Is Nothing OrElse targets Is Nothing OrElse actions Is Nothing Then Throw New ArgumentNullException("keys")
            If keys.Length <> targets.Length OrElse keys.Length <> actions.Length Then Throw New ArgumentException("The three arrays must be of the same length.")
            For i As Integer = 0 To keys.Length - 1
                Add(keys(i), targets(i), actions(i))
            Next
        End Sub

        Public Sub Add(ByVal key As Keys, ByVal target As Object, ByVal action As String)
            Me.Keys.Add(key)
            Me.Targets.Add(target)
            Me.Actions.Add(action)
        End Sub

        Public ReadOnly Property Count() As Integer
            Get
                Return Keys.Count
            End Get
        End Property

        ''' <summary>True when the key has a shortcut in this list.</summary>
        Public Function ContainsKey(ByVal key As Keys) As Boolean
            Return Keys.Contains(key)
        End Function

        Friend Function IndexOfKey(ByVal key As Keys) As Integer
            Return Keys.IndexOf(key)
        End Function
    End Class

    Public Class GcShortcut
        Inherits Component

        Private ReadOnly m_Map As New Dictionary(Of Control, ShortcutCollection)

        Public Sub New()
            MyBase.New()
        End Sub

        Public Sub New(ByVal container As IContainer)
            Me.New()
            If container IsNot Nothing Then container.Add(Me)
        End Sub

        ''' <summary>The form whose controls NextControl and PreviousControl move through (the control's form when not set).</summary>
        Public Property ContainerControl As ContainerControl

        ''' <summary>Sets the shortcut keys of a control (Nothing or an empty list removes them).</summary>
        Public Sub SetShortcuts(ByVal control As Control, ByVal shortcuts As ShortcutCollection)
            If control Is Nothing Then Throw New ArgumentNullException("control")
            If m_Map.ContainsKey(control) Then
                RemoveHandler control.PreviewKeyDown, AddressOf Control_PreviewKeyDown
                RemoveHandler control.KeyDown, AddressOf Control_KeyDown
                RemoveHandler control.Disposed, AddressOf Control_Disposed
                m_Map.Remove(control)
            End If
            If shortcuts Is Nothing OrElse shortcuts.Count = 0 Then Return
            m_Map(control) = shortcuts
            AddHandler control.PreviewKeyDown, AddressOf Control_PreviewKeyDown
            AddHandler control.KeyDown, AddressOf Control_KeyDown
            AddHandler control.Disposed, AddressOf Control_Disposed
        End Sub

        ''' <summary>The shortcut keys of a control (an empty list when it has none).</summary>
        Public Function GetShortcuts(ByVal control As Control) As ShortcutCollection
            Dim sc As ShortcutCollection = Nothing
            If control IsNot Nothing AndAlso m_Map.TryGetValue(control, sc) Then Return sc
            Return New ShortcutCollection()
        End Function

        Private Sub Control_Disposed(ByVal sender As Object, ByVal e As EventArgs)
            SetShortcuts(DirectCast(sender, Control), Nothing)
        End Sub

        Private Sub Control_PreviewKeyDown(ByVal sender As Object, ByVal e As PreviewKeyDownEventArgs)
            ' A key with a shortcut goes to KeyDown instead of the form's dialog keys (Enter, Esc ...).
            Dim sc As ShortcutCollection = Nothing
            If m_Map.TryGetValue(DirectCast(sender, Control), sc) AndAlso sc.IndexOfKey(e.KeyData) >= 0 Then e.IsInputKey = True
        End Sub

        Private Sub Control_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs)
            If e.Handled Then Return
            Dim ctl As Control = DirectCast(sender, Control)
            Dim sc As ShortcutCollection = Nothing
            If Not m_Map.TryGetValue(ctl, sc) Then Return
            Dim i As Integer = sc.IndexOfKey(e.KeyData)
            If i < 0 Then Return
            Dim action As String = sc.Actions(i)
            ' While a list or calendar is open its keys are its own; only SwitchDropDown still acts.
            Dim eb As EditBase = TryCast(ctl, EditBase)
            If eb IsNot Nothing AndAlso eb.DroppedDown AndAlso action <> "SwitchDropDown" Then Return
            If Perform(ctl, sc.Targets(i), action) Then
                e.Handled = True
                e.SuppressKeyPress = True
            End If
        End Sub

        ''' <summary>Carries out an action for a control; False when the target has no such action.</summary>
        Private Function Perform(ByVal ctl As Control, ByVal target As Object, ByVal action As String) As Boolean
            If TypeOf target Is GcShortcut Then
                Select Case action
                    Case "NextControl", "PreviousControl"
                        Dim owner As ContainerControl = DirectCast(target, GcShortcut).ContainerControl
                        If owner Is Nothing OrElse Not owner.Contains(ctl) Then owner = ctl.FindForm()
                        If owner Is Nothing Then Return False
                        owner.SelectNextControl(ctl, action = "NextControl", True, True, True)
                        Return True
                End Select
                Return False
            End If
            If TypeOf target Is EditBase Then Return DirectCast(target, EditBase).PerformShortcut(action)
            Select Case action
                Case "ShortcutClear"
                    If TypeOf target Is TextBoxBase AndAlso Not DirectCast(target, TextBoxBase).ReadOnly Then
                        DirectCast(target, TextBoxBase).Clear()
                        Return True
                    End If
                Case "SwitchDropDown"
                    If TypeOf target Is ComboBox Then
                        Dim cb As ComboBox = DirectCast(target, ComboBox)
                        cb.DroppedDown = Not cb.DroppedDown
                        Return True
                    End If
            End Select
            Return False
        End Function

    End Class

End Namespace
