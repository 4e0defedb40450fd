' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread: data of the events the spread raises.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>A click or double click on a cell or a header cell.</summary>
    Public Class CellClickEventArgs
        Inherits EventArgs

        Public Sub New(view As SheetView, row As Integer, column As Integer, x As Integer, y As Integer,
                       button As MouseButtons, columnHeader As Boolean, rowHeader As Boolean)
            Me.View = view : Me.Row = row : Me.Column = column : Me.X = x : Me.Y = y
            Me.Button = button : Me.ColumnHeader = columnHeader : Me.RowHeader = rowHeader
        End Sub

        Public ReadOnly Property View As SheetView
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

        Public Sub New(view As SheetView, row As Integer, column As Integer)
            Me.View = view : Me.Row = row : Me.Column = column
        End Sub

        Public ReadOnly Property View As SheetView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    ''' <summary>The active cell is about to leave a cell; Cancel keeps it there.</summary>
    Public Class LeaveCellEventArgs
        Inherits EventArgs

        Public Sub New(view As SheetView, row As Integer, column As Integer, newRow As Integer, newColumn As Integer)
            Me.View = view : Me.Row = row : Me.Column = column : Me.NewRow = newRow : Me.NewColumn = newColumn
        End Sub

        Public ReadOnly Property View As SheetView
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
        Public ReadOnly Property NewRow As Integer
        Public ReadOnly Property NewColumn As Integer
        Public Property Cancel As Boolean
    End Class

    ''' <summary>Something happened in the editor of a cell (text changed, check box clicked).</summary>
    Public Class EditorNotifyEventArgs
        Inherits EventArgs

        Public Sub New(view As SheetView, editingControl As Control, row As Integer, column As Integer)
            Me.View = view : Me.EditingControl = editingControl : Me.Row = row : Me.Column = column
        End Sub

        Public ReadOnly Property View As SheetView
        Public ReadOnly Property EditingControl As Control
        Public ReadOnly Property Row As Integer
        Public ReadOnly Property Column As Integer
    End Class

    ''' <summary>The value of a cell was changed by the user.</summary>
    Public Class ChangeEventArgs
        Inherits EventArgs

        Public Sub New(view As SheetView, row As Integer, column As Integer)
            Me.View = view : Me.Row = row : Me.Column = column
        End Sub

        Public ReadOnly Property View As SheetView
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

    ''' <summary>A block of rows whose height changed.</summary>
    Public Class RowHeightChangeExtents
        Public Sub New(firstRow As Integer, lastRow As Integer)
            Me.FirstRow = firstRow : Me.LastRow = lastRow
        End Sub

        Public ReadOnly Property FirstRow As Integer
        Public ReadOnly Property LastRow As Integer
    End Class

    Public Class RowHeightChangedEventArgs
        Inherits EventArgs

        Public Sub New(rowList As RowHeightChangeExtents())
            Me.RowList = rowList
        End Sub

        Public ReadOnly Property RowList As RowHeightChangeExtents()
    End Class

    ''' <summary>The first scrolled row shown has changed.</summary>
    Public Class TopChangeEventArgs
        Inherits EventArgs

        Public Sub New(oldTop As Integer, newTop As Integer)
            Me.OldTop = oldTop : Me.NewTop = newTop
        End Sub

        Public ReadOnly Property OldTop As Integer
        Public ReadOnly Property NewTop As Integer
    End Class

    ''' <summary>The first scrolled column shown has changed.</summary>
    Public Class LeftChangeEventArgs
        Inherits EventArgs

        Public Sub New(oldLeft As Integer, newLeft As Integer)
            Me.OldLeft = oldLeft : Me.NewLeft = newLeft
        End Sub

        Public ReadOnly Property OldLeft As Integer
        Public ReadOnly Property NewLeft As Integer
    End Class

    ''' <summary>The user changed the selection.</summary>
    Public Class SelectionChangedEventArgs
        Inherits EventArgs

        Public Sub New(view As SheetView, range As Model.CellRange)
            Me.View = view : Me.Range = range
        End Sub

        Public ReadOnly Property View As SheetView
        Public ReadOnly Property Range As Model.CellRange
    End Class

End Namespace
