' Stand-in for the GrapeCity InputMan editors, written for this project from the way its screens use them.
' The drop-down parts: a calendar for the date editor and a list for the combo box. They are
' painted controls that never take the focus; the editor hands them its keys while they are open.


Namespace GrapeCity.Win.Editors

    ''' <summary>The drop-down part of an editor.</summary>
    Friend MustInherit Class DropDownPane
        Inherits Control

        Protected ReadOnly Owner As EditBase

        Protected Sub New(ByVal owner As EditBase)
            Me.Owner = owner
            SetStyle(ControlStyles.Selectable, False)
            SetStyle(ControlStyles.AllPaintingInWmPaint Or ControlStyles.UserPaint Or ControlStyles.OptimizedDoubleBuffer Or ControlStyles.ResizeRedraw, True)
            TabStop = False
            Font = owner.Font
            BackColor = SystemColors.Window
            ForeColor = SystemColors.WindowText
        End Sub

        ''' <summary>Handles a key while the pane is open; False leaves the key to the editor.</summary>
        Friend MustOverride Function ProcessKey(ByVal keyData As Keys) As Boolean

        Protected Overrides Sub OnPaintBackground(ByVal e As PaintEventArgs)
            e.Graphics.Clear(BackColor)
            ControlPaint.DrawBorder(e.Graphics, ClientRectangle, SystemColors.WindowFrame, ButtonBorderStyle.Solid)
        End Sub
    End Class

    ''' <summary>A month calendar: arrows and Page keys move the day, Enter or a click picks it.</summary>
    Friend Class CalendarPane
        Inherits DropDownPane

        Private Shared ReadOnly DayNames() As String = {"日", "月", "火", "水", "木", "金", "土"}
        Private Const CellW As Integer = 26
        Private Const CellH As Integer = 18
        Private m_Current As DateTime

        Public Sub New(ByVal owner As GcDateTime, ByVal start As DateTime)
            MyBase.New(owner)
            m_Current = start.Date
            Size = New Size(CellW * 7 + 4, CellH * 8 + 4)
        End Sub

        Private ReadOnly Property Editor() As GcDateTime
            Get
                Return DirectCast(Owner, GcDateTime)
            End Get
        End Property

        ''' <summary>The first day shown (the Sunday on or before the 1st of the month).</summary>
        Private ReadOnly Property FirstShown() As DateTime
            Get
                Dim first As New DateTime(m_Current.Year, m_Current.Month, 1)
                Return first.AddDays(-CInt(first.DayOfWeek))
            End Get
        End Property

        Private Sub MoveTo(ByVal d As DateTime)
            If d < Editor.MinValue.Date Then d = Editor.MinValue.Date
            If d > Editor.MaxValue.Date Then d = Editor.MaxValue.Date
            m_Current = d
            Invalidate()
        End Sub

        Private Sub Pick(ByVal d As DateTime)
            Dim old As DateTime? = Editor.Value
            Dim v As DateTime = d.Date
            If old.HasValue Then v = v.Add(old.Value.TimeOfDay)
            Editor.CloseDropDown()
            Editor.CommitUser(v)
        End Sub

        Friend Overrides Function ProcessKey(ByVal keyData As Keys) As Boolean
            Try
                Select Case keyData
                    Case Keys.Left : MoveTo(m_Current.AddDays(-1))
                    Case Keys.Right : MoveTo(m_Current.AddDays(1))
                    Case Keys.Up : MoveTo(m_Current.AddDays(-7))
                    Case Keys.Down : MoveTo(m_Current.AddDays(7))
                    Case Keys.PageUp : MoveTo(m_Current.AddMonths(-1))
                    Case Keys.PageDown : MoveTo(m_Current.AddMonths(1))
                    Case Keys.Enter : Pick(m_Current)
                    Case Keys.Escape : Editor.CloseDropDown()
                    Case Else : Return False
                End Select
            Catch ex As ArgumentOutOfRangeException
            End Try
            Return True
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim head As New Rectangle(2, 2, CellW * 7, CellH)
            TextRenderer.DrawText(g, "◀", Font, New Rectangle(2, 2, CellW, CellH), ForeColor)
            TextRenderer.DrawText(g, "▶", Font, New Rectangle(2 + CellW * 6, 2, CellW, CellH), ForeColor)
            TextRenderer.DrawText(g, String.Format("{0}年{1}月", m_Current.Year, m_Current.Month), Font, head, ForeColor)
            For c As Integer = 0 To 6
                Dim col As Color = If(c = 0, Color.Red, If(c = 6, Color.Blue, ForeColor))
                TextRenderer.DrawText(g, DayNames(c), Font, New Rectangle(2 + c * CellW, 2 + CellH, CellW, CellH), col)
            Next
            Dim d As DateTime = FirstShown
            For r As Integer = 0 To 5
                For c As Integer = 0 To 6
                    Dim rc As New Rectangle(2 + c * CellW, 2 + CellH * (r + 2), CellW, CellH)
                    Dim col As Color = If(d.Month <> m_Current.Month, SystemColors.GrayText, If(c = 0, Color.Red, If(c = 6, Color.Blue, ForeColor)))
                    If d = m_Current Then
                        g.FillRectangle(SystemBrushes.Highlight, rc)
                        col = SystemColors.HighlightText
                    ElseIf d = DateTime.Today Then
                        g.DrawRectangle(Pens.Red, rc.X, rc.Y, rc.Width - 1, rc.Height - 1)
                    End If
                    TextRenderer.DrawText(g, d.Day.ToString(CultureInfo.InvariantCulture), Font, rc, col)
                    If d < DateTime.MaxValue.Date Then d = d.AddDays(1)
                Next
            Next
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            Dim c As Integer = (e.X - 2) \ CellW
            Dim r As Integer = (e.Y - 2) \ CellH
            If c < 0 OrElse c > 6 OrElse r < 0 Then Return
            Try
                If r = 0 Then
                    If c = 0 Then MoveTo(m_Current.AddMonths(-1))
                    If c = 6 Then MoveTo(m_Current.AddMonths(1))
                ElseIf r >= 2 AndAlso r <= 7 Then
                    Dim d As DateTime = FirstShown.AddDays((r - 2) * 7 + c)
                    If d >= Editor.MinValue.Date AndAlso d <= Editor.MaxValue.Date Then Pick(d)
                End If
            Catch ex As ArgumentOutOfRangeException
            End Try
        End Sub
    End Class

    ''' <summary>The list of a combo box: one row per visible item, one column per sub-item.</summary>
    Friend Class ListPane
        Inherits DropDownPane

        Private Const MaxRows As Integer = 10
        Private ReadOnly m_Rows As New List(Of Integer)   ' item indexes of the visible items
        Private m_ColWidths() As Integer
        Private m_RowH As Integer
        Private m_Top As Integer
        Private m_Hot As Integer

        Public Sub New(ByVal owner As GcComboBox)
            MyBase.New(owner)
            For i As Integer = 0 To owner.Items.Count - 1
                If owner.Items(i).Visible Then m_Rows.Add(i)
            Next
            m_RowH = Math.Max(CellHeight(), Font.Height + 2)
            ' Each column is as wide as its widest text.
            Dim cols As Integer = 1
            For Each i As Integer In m_Rows
                cols = Math.Max(cols, owner.Items(i).SubItems.Count)
            Next
            ReDim m_ColWidths(cols - 1)
            For Each i As Integer In m_Rows
                Dim it As ListItem = owner.Items(i)
                For c As Integer = 0 To it.SubItems.Count - 1
                    m_ColWidths(c) = Math.Max(m_ColWidths(c), TextRenderer.MeasureText(it.SubItems(c).DisplayText, Font).Width + 6)
                Next
            Next
            Dim w As Integer = 4
            For Each cw As Integer In m_ColWidths
                w += cw
            Next
            Dim rows As Integer = Math.Max(1, Math.Min(MaxRows, m_Rows.Count))
            Dim status As Integer = If(owner.StatusBar.Text.Length > 0, m_RowH, 0)
            Size = New Size(Math.Max(owner.Width, w + If(m_Rows.Count > MaxRows, 8, 0)), rows * m_RowH + 4 + status)
            m_Hot = m_Rows.IndexOf(owner.SelectedIndex)
            EnsureVisible()
        End Sub

        Private Shared Function CellHeight() As Integer
            Return 16
        End Function

        Private ReadOnly Property Combo() As GcComboBox
            Get
                Return DirectCast(Owner, GcComboBox)
            End Get
        End Property

        Private ReadOnly Property VisibleRows() As Integer
            Get
                Return Math.Max(1, Math.Min(MaxRows, m_Rows.Count))
            End Get
        End Property

        Private Sub EnsureVisible()
            If m_Hot < 0 Then Return
            If m_Hot < m_Top Then m_Top = m_Hot
            If m_Hot >= m_Top + VisibleRows Then m_Top = m_Hot - VisibleRows + 1
        End Sub

        ''' <summary>Moves the highlight by steps rows, over disabled items.</summary>
        Private Sub MoveHot(ByVal steps As Integer)
            If m_Rows.Count = 0 Then Return
            Dim dir As Integer = Math.Sign(steps)
            Dim target As Integer = Math.Max(0, Math.Min(m_Rows.Count - 1, If(m_Hot < 0, If(dir > 0, 0, m_Rows.Count - 1), m_Hot + steps)))
            Do While target >= 0 AndAlso target < m_Rows.Count AndAlso Not Combo.Items(m_Rows(target)).Enabled
                target += If(dir = 0, 1, dir)
            Loop
            If target >= 0 AndAlso target < m_Rows.Count Then m_Hot = target
            EnsureVisible()
            Invalidate()
        End Sub

        Private Sub Pick(ByVal row As Integer)
            If row < 0 OrElse row >= m_Rows.Count Then Return
            If Not Combo.Items(m_Rows(row)).Enabled Then Return
            Dim index As Integer = m_Rows(row)
            Combo.CloseDropDown()
            Combo.SelectByUser(index)
        End Sub

        Friend Overrides Function ProcessKey(ByVal keyData As Keys) As Boolean
            Select Case keyData
                Case Keys.Up : MoveHot(-1)
                Case Keys.Down : MoveHot(1)
                Case Keys.PageUp : MoveHot(-VisibleRows)
                Case Keys.PageDown : MoveHot(VisibleRows)
                Case Keys.Home : m_Hot = -1 : MoveHot(1)
                Case Keys.End : m_Hot = m_Rows.Count : MoveHot(-1)
                Case Keys.Enter : If m_Hot >= 0 Then Pick(m_Hot) Else Combo.CloseDropDown()
                Case Keys.Escape : Combo.CloseDropDown()
                Case Else : Return False
            End Select
            Return True
        End Function

        Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            For r As Integer = 0 To VisibleRows - 1
                Dim row As Integer = m_Top + r
                If row >= m_Rows.Count Then Exit For
                Dim it As ListItem = Combo.Items(m_Rows(row))
                Dim rc As New Rectangle(2, 2 + r * m_RowH, Width - 4, m_RowH)
                Dim fore As Color = ForeColor
                If Not it.Enabled Then
                    g.FillRectangle(New SolidBrush(Combo.ListDisabledItemStyle.BackColor), rc)
                    fore = Combo.ListDisabledItemStyle.ForeColor
                ElseIf row = m_Hot Then
                    g.FillRectangle(SystemBrushes.Highlight, rc)
                    fore = SystemColors.HighlightText
                End If
                Dim x As Integer = rc.X
                For c As Integer = 0 To it.SubItems.Count - 1
                    Dim cell As New Rectangle(x, rc.Y, m_ColWidths(c), rc.Height)
                    TextRenderer.DrawText(g, it.SubItems(c).DisplayText, Font, cell, fore, TextFormatFlags.VerticalCenter Or TextFormatFlags.EndEllipsis Or Align(it.SubItems(c).ContentAlignment))
                    x += m_ColWidths(c)
                Next
            Next
            If m_Rows.Count > VisibleRows Then
                ' A plain scroll indicator at the right edge.
                Dim track As New Rectangle(Width - 8, 2, 6, VisibleRows * m_RowH)
                g.FillRectangle(SystemBrushes.Control, track)
                Dim th As Integer = Math.Max(8, track.Height * VisibleRows \ m_Rows.Count)
                Dim ty As Integer = track.Y + (track.Height - th) * m_Top \ Math.Max(1, m_Rows.Count - VisibleRows)
                g.FillRectangle(SystemBrushes.ControlDark, track.X, ty, track.Width, th)
            End If
            If Combo.StatusBar.Text.Length > 0 Then
                Dim rc As New Rectangle(2, 2 + VisibleRows * m_RowH, Width - 4, m_RowH)
                g.FillRectangle(SystemBrushes.Control, rc)
                TextRenderer.DrawText(g, Combo.StatusBar.Text, Font, rc, SystemColors.ControlText, TextFormatFlags.VerticalCenter Or TextFormatFlags.Left)
            End If
        End Sub

        Private Shared Function Align(ByVal a As ContentAlignment) As TextFormatFlags
            Select Case a
                Case ContentAlignment.TopCenter, ContentAlignment.MiddleCenter, ContentAlignment.BottomCenter : Return TextFormatFlags.HorizontalCenter
                Case ContentAlignment.TopRight, ContentAlignment.MiddleRight, ContentAlignment.BottomRight : Return TextFormatFlags.Right
                Case Else : Return TextFormatFlags.Left
            End Select
        End Function

        Private Function RowAt(ByVal y As Integer) As Integer
            Dim r As Integer = (y - 2) \ m_RowH
            If y < 2 OrElse r >= VisibleRows Then Return -1
            Dim row As Integer = m_Top + r
            Return If(row < m_Rows.Count, row, -1)
        End Function

        Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim row As Integer = RowAt(e.Y)
            If row >= 0 AndAlso row <> m_Hot AndAlso Combo.Items(m_Rows(row)).Enabled Then
                m_Hot = row
                Invalidate()
            End If
        End Sub

        Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            If e.Button <> MouseButtons.Left Then Return
            If m_Rows.Count > VisibleRows AndAlso e.X >= Width - 10 Then
                ' A click on the scroll indicator pages up or down.
                m_Top = Math.Max(0, Math.Min(m_Rows.Count - VisibleRows, m_Top + If(e.Y < Height \ 2, -VisibleRows, VisibleRows)))
                Invalidate()
                Return
            End If
            Pick(RowAt(e.Y))
        End Sub

        Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            m_Top = Math.Max(0, Math.Min(Math.Max(0, m_Rows.Count - VisibleRows), m_Top - Math.Sign(e.Delta) * 3))
            Invalidate()
        End Sub
    End Class

End Namespace
