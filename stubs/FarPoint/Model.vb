' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread.Model: cell ranges and the selection model of a sheet.
' =====================================================================================================

Namespace FarPoint.Win.Spread.Model

    Public Enum ReferenceStyle
        A1
        R1C1
    End Enum

    Public Enum SelectionPolicy
        [Single]
        Range
        MultiRange
    End Enum

    Public Enum SelectionUnit
        Cell
        Row
        Column
    End Enum

    ''' <summary>Whether equal neighbouring values in a column are drawn merged.</summary>
    Public Enum MergePolicy
        None
        Always
        Restricted
    End Enum

    ''' <summary>A block of cells: first row/column and counts (-1 = whole rows or columns).</summary>
    Public Class CellRange
        Public ReadOnly Row As Integer
        Public ReadOnly Column As Integer
        Public ReadOnly RowCount As Integer
        Public ReadOnly ColumnCount As Integer

        Public Sub New(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            Me.Row = row : Me.Column = column : Me.RowCount = rowCount : Me.ColumnCount = columnCount
        End Sub

        Friend Function Contains(r As Integer, c As Integer) As Boolean
            Return (Row < 0 OrElse (r >= Row AndAlso r < Row + RowCount)) AndAlso
                   (Column < 0 OrElse (c >= Column AndAlso c < Column + ColumnCount))
        End Function

    End Class

    ''' <summary>The selected blocks of a sheet.</summary>
    Public Interface ISheetSelectionModel
        ''' <summary>
        ''' Spread's own selection-model interface also declares members such as IsSelected,
        ''' GetSelections and SetSelection; this stub's interface has only these four, and the stub
        ''' keeps those queries as Friend members of DefaultSheetSelectionModel, so code that holds
        ''' just the interface cannot reach them.
        ''' </summary>
        Property SelectionPolicy As SelectionPolicy
        Property SelectionUnit As SelectionUnit
        Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
        Sub ClearSelection()
    End Interface

    ''' <summary>Plain selection model: a list of ranges.</summary>
    Public Class DefaultSheetSelectionModel
        Implements ISheetSelectionModel

        Private ReadOnly m_ranges As New List(Of CellRange)
        Friend Event Changed As EventHandler

        Public Property SelectionPolicy As SelectionPolicy = SelectionPolicy.MultiRange Implements ISheetSelectionModel.SelectionPolicy
        Public Property SelectionUnit As SelectionUnit = SelectionUnit.Cell Implements ISheetSelectionModel.SelectionUnit

        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer) Implements ISheetSelectionModel.AddSelection
            If SelectionPolicy = SelectionPolicy.Single Then m_ranges.Clear()
            m_ranges.Add(New CellRange(row, column, rowCount, columnCount))
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Friend Sub SetSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            m_ranges.Clear()
            AddSelection(row, column, rowCount, columnCount)
        End Sub

        Public Sub ClearSelection() Implements ISheetSelectionModel.ClearSelection
            If m_ranges.Count = 0 Then Return
            m_ranges.Clear()
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        Friend Function IsSelected(row As Integer, column As Integer) As Boolean
            For Each r As CellRange In m_ranges
                If r.Contains(row, column) Then Return True
            Next
            Return False
        End Function

        Friend ReadOnly Property Count As Integer
            Get
                Return m_ranges.Count
            End Get
        End Property

        Friend Function GetSelections() As CellRange()
            Return m_ranges.ToArray()
        End Function

        ''' <summary>Selects a whole row, or unselects it when it is selected.</summary>
        Friend Sub ToggleRow(row As Integer)
            Dim i As Integer = m_ranges.FindIndex(Function(r) r.Row = row AndAlso r.RowCount = 1 AndAlso r.Column < 0)
            If i >= 0 Then
                m_ranges.RemoveAt(i)
            Else
                m_ranges.Add(New CellRange(row, -1, 1, -1))
            End If
            RaiseEvent Changed(Me, EventArgs.Empty)
        End Sub

        ''' <summary>Moves the selected rows when rows are inserted or removed.</summary>
        Friend Sub ShiftRows(at As Integer, delta As Integer)
            For i As Integer = m_ranges.Count - 1 To 0 Step -1
                Dim r As CellRange = m_ranges(i)
                If r.Row < 0 OrElse r.Row < at Then Continue For
                If delta < 0 AndAlso r.Row < at - delta Then
                    m_ranges.RemoveAt(i)
                Else
                    m_ranges(i) = New CellRange(r.Row + delta, r.Column, r.RowCount, r.ColumnCount)
                End If
            Next
        End Sub
    End Class

    ''' <summary>The models of a sheet the callers reach (only the selection).</summary>
    Public Class SheetModels
        Public ReadOnly Property Selection As ISheetSelectionModel
        Friend Sub New(selection As ISheetSelectionModel)
            Me.Selection = selection
        End Sub
    End Class

End Namespace
