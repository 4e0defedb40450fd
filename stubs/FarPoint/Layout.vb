' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread (internal): where the rows and columns of a sheet are on the screen.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>
    ''' Pixel positions of the lines of one axis: frozen lines first, then the scrolled lines from
    ''' First, then the trailing frozen lines.
    ''' </summary>
    Friend Class AxisLayout
        Public ReadOnly Axis As Axis
        Public ReadOnly Count As Integer
        Public ReadOnly Frozen As Integer
        Public ReadOnly Trailing As Integer
        Public ReadOnly First As Integer
        ''' <summary>Pixel start of the frozen, scrolled and trailing regions and the end of all.</summary>
        Public ReadOnly StartPos, ScrollPos, TrailPos, EndPos As Integer
        ''' <summary>Shown lines: index, position, size.</summary>
        Public ReadOnly Items As New List(Of Tuple(Of Integer, Integer, Integer))
        ''' <summary>Scrolled lines wholly in view.</summary>
        Public ReadOnly FullScrollCount As Integer

        Public Sub New(axis As Axis, frozen As Integer, trailing As Integer, first As Integer, start As Integer, length As Integer)
            Me.Axis = axis
            Count = axis.Count
            Me.Frozen = Math.Min(Math.Max(0, frozen), Count)
            Me.Trailing = Math.Min(Math.Max(0, trailing), Count - Me.Frozen)
            Me.First = Math.Max(Me.Frozen, Math.Min(first, Count - Me.Trailing))
            StartPos = start
            Dim limit As Integer = start + length
            Dim p As Integer = start
            For i As Integer = 0 To Me.Frozen - 1
                Add(i, p)
                p += axis.PixelSize(i)
            Next
            ScrollPos = p
            Dim trailSize As Integer = 0
            For i As Integer = Count - Me.Trailing To Count - 1
                trailSize += axis.PixelSize(i)
            Next
            Dim scrollLimit As Integer = Math.Max(ScrollPos, limit - trailSize)
            Dim full As Integer = 0
            For i As Integer = Me.First To Count - Me.Trailing - 1
                If p >= scrollLimit Then Exit For
                Dim s As Integer = axis.PixelSize(i)
                Add(i, p)
                If p + s <= scrollLimit AndAlso s > 0 Then full += 1
                p += s
            Next
            FullScrollCount = full
            TrailPos = Math.Min(p, scrollLimit)
            p = TrailPos
            For i As Integer = Count - Me.Trailing To Count - 1
                Add(i, p)
                p += axis.PixelSize(i)
            Next
            EndPos = Math.Min(p, limit)
        End Sub

        Private Sub Add(i As Integer, p As Integer)
            If Axis.PixelSize(i) > 0 Then Items.Add(Tuple.Create(i, p, Axis.PixelSize(i)))
        End Sub

        Public Function IsFrozen(i As Integer) As Boolean
            Return i < Frozen
        End Function

        Public Function IsTrailing(i As Integer) As Boolean
            Return i >= Count - Trailing
        End Function

        ''' <summary>Position of any line, also one scrolled out of view.</summary>
        Public Function PosOf(i As Integer) As Integer
            If IsFrozen(i) Then
                Dim p As Integer = StartPos
                For k As Integer = 0 To i - 1
                    p += Axis.PixelSize(k)
                Next
                Return p
            ElseIf IsTrailing(i) Then
                Dim p As Integer = TrailPos
                For k As Integer = Count - Trailing To i - 1
                    p += Axis.PixelSize(k)
                Next
                Return p
            ElseIf i >= First Then
                Dim p As Integer = ScrollPos
                For k As Integer = First To i - 1
                    p += Axis.PixelSize(k)
                Next
                Return p
            Else
                Dim p As Integer = ScrollPos
                For k As Integer = i To First - 1
                    p -= Axis.PixelSize(k)
                Next
                Return p
            End If
        End Function

        ''' <summary>Pixel extent of the region a line belongs to (for clipping).</summary>
        Public Sub RegionOf(i As Integer, ByRef a As Integer, ByRef b As Integer)
            If IsFrozen(i) Then
                a = StartPos : b = ScrollPos
            ElseIf IsTrailing(i) Then
                a = TrailPos : b = EndPos
            Else
                a = ScrollPos : b = TrailPos
            End If
        End Sub

        Public Function SizeOf(i As Integer, span As Integer) As Integer
            Dim s As Integer = 0
            For k As Integer = i To Math.Min(Count, i + span) - 1
                s += Axis.PixelSize(k)
            Next
            Return s
        End Function

        ''' <summary>The shown line at a pixel position, or -1.</summary>
        Public Function IndexAt(p As Integer) As Integer
            For Each t As Tuple(Of Integer, Integer, Integer) In Items
                If p >= t.Item2 AndAlso p < t.Item2 + t.Item3 AndAlso p < EndPos Then Return t.Item1
            Next
            Return -1
        End Function

        ''' <summary>The line whose far edge is within 3 pixels of a position (for resizing), or -1.</summary>
        Public Function EdgeAt(p As Integer) As Integer
            For Each t As Tuple(Of Integer, Integer, Integer) In Items
                If Math.Abs(t.Item2 + t.Item3 - p) <= 3 Then Return t.Item1
            Next
            Return -1
        End Function

        Public Function IsShown(i As Integer) As Boolean
            For Each t As Tuple(Of Integer, Integer, Integer) In Items
                If t.Item1 = i Then Return t.Item2 + t.Item3 <= EndPos OrElse IsFrozen(i) OrElse IsTrailing(i)
            Next
            Return False
        End Function
    End Class

    ''' <summary>Where the parts of the active sheet are in the control.</summary>
    Friend Class SheetLayout
        Public Rows As AxisLayout
        Public Columns As AxisLayout
        Public HeaderRows As AxisLayout
        Public HeaderColumns As AxisLayout
        Public Origin As Point
        Public RowHeaderWidth As Integer
        Public ColumnHeaderHeight As Integer
        Public Data As Rectangle
        Public TabStrip As Rectangle
    End Class

End Namespace
