' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: keys and the actions the spread takes for them.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>What the spread does for a key.</summary>
    Public Enum SpreadActions
        None
        MoveToNextRow
        MoveToPreviousRow
        MoveToNextColumn
        MoveToPreviousColumn
        MoveToNextColumnWrap
        MoveToPreviousColumnWrap
        MoveToFirstColumn
        MoveToLastColumn
        MoveToFirstCell
        MoveToLastCell
        MoveToNextPageOfRows
        MoveToPreviousPageOfRows
        MoveToNextSheet
        MoveToPreviousSheet
        StartEditing
        StopEditing
        CancelEditing
        ToggleCheckBox
    End Enum

    ''' <summary>A key with its modifier keys.</summary>
    Public Class Keystroke
        Friend ReadOnly KeyCode As Keys
        Friend ReadOnly Modifiers As Keys

        Public Sub New(keyCode As Keys, modifiers As Keys)
            Me.KeyCode = keyCode And Keys.KeyCode
            Me.Modifiers = modifiers And Keys.Modifiers
        End Sub

        Public Overrides Function Equals(obj As Object) As Boolean
            Dim k As Keystroke = TryCast(obj, Keystroke)
            Return k IsNot Nothing AndAlso k.KeyCode = KeyCode AndAlso k.Modifiers = Modifiers
        End Function

        Public Overrides Function GetHashCode() As Integer
            Return CInt(KeyCode) Xor (CInt(Modifiers) >> 8)
        End Function
    End Class

    ''' <summary>Key-to-action table of the spread (one while not editing, one while editing).</summary>
    Public Class InputMap
        Private ReadOnly m_map As New Dictionary(Of Keystroke, SpreadActions)

        Public Sub Put(keystroke As Keystroke, action As SpreadActions)
            m_map(keystroke) = action
        End Sub

        Friend Function [Get](keystroke As Keystroke) As SpreadActions
            Dim a As SpreadActions
            If m_map.TryGetValue(keystroke, a) Then Return a
            Return SpreadActions.None
        End Function

        Friend Function Contains(keystroke As Keystroke) As Boolean
            Return m_map.ContainsKey(keystroke)
        End Function

        Friend Shared Function CreateDefault(editing As Boolean) As InputMap
            Dim m As New InputMap()
            m.Put(New Keystroke(Keys.Up, Keys.None), SpreadActions.MoveToPreviousRow)
            m.Put(New Keystroke(Keys.Down, Keys.None), SpreadActions.MoveToNextRow)
            m.Put(New Keystroke(Keys.Enter, Keys.None), SpreadActions.MoveToNextRow)
            m.Put(New Keystroke(Keys.Enter, Keys.Shift), SpreadActions.MoveToPreviousRow)
            m.Put(New Keystroke(Keys.Tab, Keys.None), SpreadActions.MoveToNextColumnWrap)
            m.Put(New Keystroke(Keys.Tab, Keys.Shift), SpreadActions.MoveToPreviousColumnWrap)
            m.Put(New Keystroke(Keys.PageDown, Keys.None), SpreadActions.MoveToNextPageOfRows)
            m.Put(New Keystroke(Keys.PageUp, Keys.None), SpreadActions.MoveToPreviousPageOfRows)
            m.Put(New Keystroke(Keys.PageDown, Keys.Control), SpreadActions.MoveToNextSheet)
            m.Put(New Keystroke(Keys.PageUp, Keys.Control), SpreadActions.MoveToPreviousSheet)
            If editing Then
                m.Put(New Keystroke(Keys.Escape, Keys.None), SpreadActions.CancelEditing)
            Else
                m.Put(New Keystroke(Keys.Left, Keys.None), SpreadActions.MoveToPreviousColumn)
                m.Put(New Keystroke(Keys.Right, Keys.None), SpreadActions.MoveToNextColumn)
                m.Put(New Keystroke(Keys.Home, Keys.None), SpreadActions.MoveToFirstColumn)
                m.Put(New Keystroke(Keys.End, Keys.None), SpreadActions.MoveToLastColumn)
                m.Put(New Keystroke(Keys.Home, Keys.Control), SpreadActions.MoveToFirstCell)
                m.Put(New Keystroke(Keys.End, Keys.Control), SpreadActions.MoveToLastCell)
                m.Put(New Keystroke(Keys.F2, Keys.None), SpreadActions.StartEditing)
                m.Put(New Keystroke(Keys.Space, Keys.None), SpreadActions.ToggleCheckBox)
            End If
            Return m
        End Function
    End Class

End Namespace
