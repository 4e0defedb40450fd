' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: data of the events the spread raises.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>A click or double click on a cell or a header cell.</summary>
    Public Class CellClickEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, column As Integer, x As Integer, y As Integer,
                       button As MouseButtons, columnHeader As Boolean, rowHeader As Boolean)
            Me.Row = row : Me.Column = column : Me.X = x : Me.Y = y
            Me.Button = button : Me.ColumnHeader = columnHeader : Me.RowHeader = rowHeader
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property X As Integer
        Public ReadOnly Property Y As Integer
        Public ReadOnly Property Button As MouseButtons
        Public ReadOnly Property ColumnHeader As Boolean
        Public ReadOnly Property RowHeader As Boolean
        ''' <summary>Set to stop what the spread does after the click (moving to the cell, editing).</summary>
        Public Property Cancel As Boolean
    End Class

    ''' <summary>The active cell has moved to a cell.</summary>
    Public Class EnterCellEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    ''' <summary>The active cell is about to leave a cell; Cancel keeps it there.</summary>
    Public Class LeaveCellEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, column As Integer, newRow As Integer, newColumn As Integer)
            Me.Row = row : Me.Column = column : Me.NewRow = newRow : Me.NewColumn = newColumn
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property NewRow As Integer
        Public ReadOnly Property NewColumn As Integer
        Public Property Cancel As Boolean
    End Class

    ''' <summary>A check box cell was clicked.</summary>
    Public Class EditorNotifyEventArgs
        Inherits EventArgs

        Public Sub New(row As Integer, column As Integer)
            Me.Row = row : Me.Column = column
        End Sub

        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    ''' <summary>A block of columns whose width changed.</summary>
    Public Class ColumnWidthChangeExtents
        Public Sub New(firstColumn As Integer, lastColumn As Integer)
            Me.FirstColumn = firstColumn : Me.LastColumn = lastColumn
        End Sub

        Public ReadOnly Property FirstColumn As Integer
        Public ReadOnly Property LastColumn As Integer
    End Class

    Public Class ColumnWidthChangedEventArgs
        Inherits EventArgs

        Public Sub New(columnList As ColumnWidthChangeExtents())
            Me.ColumnList = columnList
        End Sub

        Public ReadOnly Property ColumnList As ColumnWidthChangeExtents()
    End Class

    ''' <summary>The user changed the height of a row.</summary>
    Public Class RowHeightChangedEventArgs
        Inherits EventArgs
    End Class

    ''' <summary>The first scrolled row shown has changed.</summary>
    Public Class TopChangeEventArgs
        Inherits EventArgs

        Public Sub New(newTop As Integer)
            Me.NewTop = newTop
        End Sub

        Public ReadOnly Property NewTop As Integer
    End Class

    ''' <summary>The first scrolled column shown has changed.</summary>
    Public Class LeftChangeEventArgs
        Inherits EventArgs

        Public Sub New(newLeft As Integer)
            Me.NewLeft = newLeft
        End Sub

        Public ReadOnly Property NewLeft As Integer
    End Class

    ''' <summary>The user changed the selection.</summary>
    Public Class SelectionChangedEventArgs
        Inherits EventArgs
    End Class

End Namespace
