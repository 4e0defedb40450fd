' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread.FpSpread: the grid control. It shows the active sheet (headers, cells,
'   frozen rows/columns, spans, selection), scrolls, edits cells and raises the cell events.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    ''' <summary>
    ''' Draws the active sheet, scrolls, edits cells and raises the cell events around a layout
    ''' cached in m_layout: Relayout only drops that cache and invalidates, and GetLayout rebuilds
    ''' it and places the scroll bars the next time painting, hit testing or scrolling needs it.
    ''' Keys go through the focused or the editing input map into DoAction, which moves the active
    ''' cell with MoveActiveCell: a cancellable LeaveCell, then EnterCell. A private text box edits
    ''' one cell, and EndEdit writes its text back; changing the sheet, moving the active cell and
    ''' starting a resize all call EndEdit first. The mouse handlers hit-test the same layout to
    ''' raise clicks, resize lines by their header edges, toggle check boxes and drag selections.
    ''' </summary>
    Public Class FpSpread
        Inherits Control
        Implements ISupportInitialize

        Private Const TabStripHeight As Integer = 20

        Private ReadOnly m_sheets As SheetViewCollection
        Private ReadOnly m_namedStyles As New NamedStyleCollection()
        Private ReadOnly m_vbar As New VScrollBar()
        Private ReadOnly m_hbar As New HScrollBar()
        Private ReadOnly m_mapFocused As InputMap = InputMap.CreateDefault(False)
        Private ReadOnly m_mapEditing As InputMap = InputMap.CreateDefault(True)
        Private m_activeIndex As Integer = -1
        Private m_layout As SheetLayout
        Private m_updatingBars As Boolean
        Private m_borderStyle As BorderStyle = BorderStyle.Fixed3D

        ' Editing
        Private m_editor As EditorBox
        Private m_editSheet As SheetView
        Private m_editRow, m_editColumn As Integer
        Private m_editOriginal As String

        ' Mouse
        Private m_resizeColumn As Integer = -1
        Private m_resizeRow As Integer = -1
        Private m_resizeStart As Integer
        Private m_resizeSize As Single
        Private m_dragAnchor As Point = New Point(-1, -1)

        Public Sub New()
            m_sheets = New SheetViewCollection(Me)
            SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                     ControlStyles.ResizeRedraw Or ControlStyles.Selectable Or ControlStyles.SupportsTransparentBackColor, True)
            m_vbar.Visible = False
            m_hbar.Visible = False
            AddHandler m_vbar.Scroll, AddressOf VBar_Scroll
            AddHandler m_hbar.Scroll, AddressOf HBar_Scroll
            Controls.Add(m_vbar)
            Controls.Add(m_hbar)
            AddHandler m_namedStyles.Changed, Sub(s, e) Invalidate()
            HorizontalScrollBar = New SpreadScrollBarSettings()
            VerticalScrollBar = New SpreadScrollBarSettings()
            BackColor = SystemColors.Control
        End Sub

#Region "Events"
        Public Event CellClick As EventHandler(Of CellClickEventArgs)
        Public Event CellDoubleClick As EventHandler(Of CellClickEventArgs)
        Public Event EnterCell As EventHandler(Of EnterCellEventArgs)
        Public Event LeaveCell As EventHandler(Of LeaveCellEventArgs)
        Public Event ButtonClicked As EventHandler(Of EditorNotifyEventArgs)
        Public Event ColumnWidthChanged As EventHandler(Of ColumnWidthChangedEventArgs)
        Public Event RowHeightChanged As EventHandler(Of RowHeightChangedEventArgs)
        Public Event TopChange As EventHandler(Of TopChangeEventArgs)
        Public Event LeftChange As EventHandler(Of LeftChangeEventArgs)
        Public Event SelectionChanged As EventHandler(Of SelectionChangedEventArgs)
        Public Event ActiveSheetChanged As EventHandler
#End Region

#Region "Sheets and settings"
        Public ReadOnly Property Sheets As SheetViewCollection
            Get
                Return m_sheets
            End Get
        End Property

        Public ReadOnly Property NamedStyles As NamedStyleCollection
            Get
                Return m_namedStyles
            End Get
        End Property

        Public Property ActiveSheetIndex As Integer
            Get
                Return m_activeIndex
            End Get
            Set(value As Integer)
                If value < -1 OrElse value >= m_sheets.Count Then Throw New ArgumentOutOfRangeException(NameOf(value))
                If value = m_activeIndex Then Return
                EndEdit(True)
                m_activeIndex = value
                Relayout()
                RaiseEvent ActiveSheetChanged(Me, EventArgs.Empty)
            End Set
        End Property

        Public Property ActiveSheet As SheetView
            Get
                If m_activeIndex < 0 OrElse m_activeIndex >= m_sheets.Count Then Return Nothing
                Return m_sheets(m_activeIndex)
            End Get
            Set(value As SheetView)
                If value Is Nothing Then Return
                If Not m_sheets.Contains(value) Then m_sheets.Add(value)
                ActiveSheetIndex = m_sheets.IndexOf(value)
            End Set
        End Property

        ''' <summary>Binds the active sheet.</summary>
        Public Property DataSource As Object
            Get
                Return If(ActiveSheet Is Nothing, Nothing, ActiveSheet.DataSource)
            End Get
            Set(value As Object)
                If ActiveSheet IsNot Nothing Then ActiveSheet.DataSource = value
            End Set
        End Property

        Public Property HorizontalScrollBarPolicy As ScrollBarPolicy
        Public Property VerticalScrollBarPolicy As ScrollBarPolicy
        Public Property HorizontalScrollBar As SpreadScrollBarSettings
        Public Property VerticalScrollBar As SpreadScrollBarSettings
        Public Property TabStripPolicy As TabStripPolicy
        Public Property TabStripPlacement As TabStripPlacement
        Public Property TabStripRatio As Double = 0.5
        Public ReadOnly Property TabStrip As New SpreadTabStrip()

        ''' <summary>How the active cell is framed.</summary>
        Public Property FocusRenderer As SolidFocusIndicatorRenderer
            Get
                Return m_focusRenderer
            End Get
            Set(value As SolidFocusIndicatorRenderer)
                m_focusRenderer = value
                Invalidate()
            End Set
        End Property
        Private m_focusRenderer As New SolidFocusIndicatorRenderer(Color.Black, 2)
        Public Property SelectionBlockOptions As SelectionBlockOptions = SelectionBlockOptions.Cells Or SelectionBlockOptions.Rows Or SelectionBlockOptions.Columns
        Public Property TextTipPolicy As TextTipPolicy
        Public Property TextTipAppearance As TipAppearance
        Public Property VisualStyles As FarPoint.Win.VisualStyles
        ''' <summary>
        ''' Nothing in this stub reads this flag, so Ctrl+C and Ctrl+V get no clipboard handling
        ''' here. In the real FpSpread, True makes the control handle those shortcut keys for
        ''' copying and pasting cells.
        ''' </summary>
        Public Property AutoClipboard As Boolean = True
        ''' <summary>
        ''' Nothing in this stub reads this flag, and OnMouseWheel always scrolls by three rows
        ''' whatever modifier keys are held. In the real FpSpread, this flag lets the user zoom with
        ''' Ctrl and the mouse wheel.
        ''' </summary>
        Public Property AllowUserZoom As Boolean = True
        Public Property RetainSelectionBlock As Boolean = True

        Public Property BorderStyle As BorderStyle
            Get
                Return m_borderStyle
            End Get
            Set(value As BorderStyle)
                m_borderStyle = value
                Relayout()
            End Set
        End Property

        ''' <summary>Scroll positions the designer saw (kept, not applied).</summary>
        Private ReadOnly m_designViewports As New Dictionary(Of String, Integer)

        Public Sub SetViewportLeftColumn(rowViewportIndex As Integer, columnViewportIndex As Integer, column As Integer)
            m_designViewports("left" & rowViewportIndex & "," & columnViewportIndex) = column
        End Sub

        Public Sub SetViewportTopRow(rowViewportIndex As Integer, columnViewportIndex As Integer, row As Integer)
            m_designViewports("top" & rowViewportIndex & "," & columnViewportIndex) = row
        End Sub

        Public Sub SetActiveViewport(sheetIndex As Integer, rowViewportIndex As Integer, columnViewportIndex As Integer)
            m_designViewports("active" & sheetIndex) = rowViewportIndex * 1000 + columnViewportIndex
        End Sub

        Public Function GetInputMap(mode As InputMapMode) As InputMap
            Return If(mode = InputMapMode.WhenFocused, m_mapFocused, m_mapEditing)
        End Function

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            Relayout()
        End Sub

        Friend Sub SheetsChanged()
            If m_activeIndex >= m_sheets.Count Then m_activeIndex = m_sheets.Count - 1
            If m_activeIndex < 0 AndAlso m_sheets.Count > 0 Then m_activeIndex = 0
            Relayout()
        End Sub

        Friend Sub SheetChanged(sheet As SheetView)
            If sheet Is ActiveSheet Then Relayout()
        End Sub

        Private Sub Relayout()
            m_layout = Nothing
            Invalidate()
        End Sub
#End Region

#Region "Layout and scrolling"
        Private ReadOnly Property ShowTabs As Boolean
            Get
                Dim n As Integer = m_sheets.Where(Function(s) s.Visible).Count()
                Return TabStripPolicy = TabStripPolicy.Always OrElse (TabStripPolicy = TabStripPolicy.AsNeeded AndAlso n > 1)
            End Get
        End Property

        Private ReadOnly Property BorderWidth As Integer
            Get
                Select Case m_borderStyle
                    Case BorderStyle.Fixed3D : Return 2
                    Case BorderStyle.FixedSingle : Return 1
                    Case Else : Return 0
                End Select
            End Get
        End Property

        ''' <summary>Positions of the active sheet's parts; also places the scroll bars.</summary>
        Friend Function GetLayout() As SheetLayout
            If m_layout IsNot Nothing Then Return m_layout
            Dim sheet As SheetView = ActiveSheet
            Dim b As Integer = BorderWidth
            Dim inner As New Rectangle(b, b, Math.Max(0, ClientSize.Width - 2 * b), Math.Max(0, ClientSize.Height - 2 * b))
            Dim L As New SheetLayout()
            If sheet Is Nothing Then
                m_vbar.Visible = False : m_hbar.Visible = False
                L.Data = inner
                Return L
            End If
            L.RowHeaderWidth = If(sheet.RowHeader.Visible, sheet.RowHeader.m_area.Columns.Total(), 0)
            L.ColumnHeaderHeight = If(sheet.ColumnHeader.Visible, sheet.ColumnHeader.m_area.Rows.Total(), 0)
            Dim tabs As Boolean = ShowTabs
            Dim rowsTotal As Integer = sheet.RowAxis.Total(), colsTotal As Integer = sheet.ColumnAxis.Total()
            Dim barW As Integer = SystemInformation.VerticalScrollBarWidth
            Dim barH As Integer = SystemInformation.HorizontalScrollBarHeight
            Dim availW As Integer = inner.Width - L.RowHeaderWidth
            Dim tabsTop As Boolean = tabs AndAlso TabStripPlacement = TabStripPlacement.Top
            If tabsTop Then inner = Rectangle.FromLTRB(inner.Left, inner.Top + TabStripHeight, inner.Right, inner.Bottom)
            Dim availH As Integer = inner.Height - L.ColumnHeaderHeight - If(tabs AndAlso Not tabsTop, TabStripHeight, 0)
            Dim showV As Boolean = NeedBar(VerticalScrollBarPolicy, rowsTotal > availH)
            Dim showH As Boolean = NeedBar(HorizontalScrollBarPolicy, colsTotal > availW - If(showV, barW, 0)) OrElse (tabs AndAlso Not tabsTop)
            If Not showV AndAlso showH Then showV = NeedBar(VerticalScrollBarPolicy, rowsTotal > availH - barH)
            Dim bottom As Integer = inner.Bottom - If(showH, Math.Max(barH, If(tabs AndAlso Not tabsTop, TabStripHeight, 0)), 0)
            Dim right As Integer = inner.Right - If(showV, barW, 0)
            L.Origin = inner.Location
            L.Data = Rectangle.FromLTRB(inner.Left + L.RowHeaderWidth, inner.Top + L.ColumnHeaderHeight, Math.Max(inner.Left + L.RowHeaderWidth, right), Math.Max(inner.Top + L.ColumnHeaderHeight, bottom))
            L.Rows = New AxisLayout(sheet.RowAxis, sheet.FrozenRowCount, sheet.FrozenTrailingRowCount, sheet.ViewTop, L.Data.Top, L.Data.Height)
            L.Columns = New AxisLayout(sheet.ColumnAxis, sheet.FrozenColumnCount, 0, sheet.ViewLeft, L.Data.Left, L.Data.Width)
            L.HeaderRows = New AxisLayout(sheet.ColumnHeader.m_area.Rows, 0, 0, 0, inner.Top, L.ColumnHeaderHeight)
            L.HeaderColumns = New AxisLayout(sheet.RowHeader.m_area.Columns, 0, 0, 0, inner.Left, L.RowHeaderWidth)
            sheet.ViewTop = L.Rows.First
            sheet.ViewLeft = L.Columns.First
            Dim tabW As Integer = If(tabs AndAlso Not tabsTop, CInt((right - inner.Left) * Math.Max(0.1, Math.Min(0.9, TabStripRatio))), 0)
            If tabsTop Then
                L.TabStrip = New Rectangle(inner.Left, inner.Top - TabStripHeight, inner.Width, TabStripHeight)
            Else
                L.TabStrip = If(tabs, New Rectangle(inner.Left, bottom, tabW, inner.Bottom - bottom), Rectangle.Empty)
            End If
            m_updatingBars = True
            Try
                m_vbar.Visible = showV
                If showV Then
                    m_vbar.Bounds = New Rectangle(right, inner.Top, barW, bottom - inner.Top)
                    Dim scrollable As Integer = Math.Max(0, L.Rows.Count - L.Rows.Frozen - L.Rows.Trailing)
                    m_vbar.Minimum = 0
                    m_vbar.LargeChange = Math.Max(1, L.Rows.FullScrollCount)
                    m_vbar.Maximum = Math.Max(0, scrollable - 1)
                    m_vbar.Value = Math.Min(m_vbar.Maximum, Math.Max(0, L.Rows.First - L.Rows.Frozen))
                End If
                m_hbar.Visible = showH
                If showH Then
                    m_hbar.Bounds = New Rectangle(inner.Left + tabW, bottom, Math.Max(0, right - inner.Left - tabW), barH)
                    Dim scrollable As Integer = Math.Max(0, L.Columns.Count - L.Columns.Frozen)
                    m_hbar.Minimum = 0
                    m_hbar.LargeChange = Math.Max(1, L.Columns.FullScrollCount)
                    m_hbar.Maximum = Math.Max(0, scrollable - 1)
                    m_hbar.Value = Math.Min(m_hbar.Maximum, Math.Max(0, L.Columns.First - L.Columns.Frozen))
                End If
            Finally
                m_updatingBars = False
            End Try
            m_layout = L
            Return L
        End Function

        Private Shared Function NeedBar(policy As ScrollBarPolicy, overflow As Boolean) As Boolean
            Return policy = ScrollBarPolicy.Always OrElse (policy = ScrollBarPolicy.AsNeeded AndAlso overflow)
        End Function

        Protected Overrides Sub OnResize(e As EventArgs)
            MyBase.OnResize(e)
            m_layout = Nothing
            PlaceEditor()
        End Sub

        Private Sub VBar_Scroll(sender As Object, e As ScrollEventArgs)
            If m_updatingBars OrElse ActiveSheet Is Nothing Then Return
            SetTop(ActiveSheet.FrozenRowCount + e.NewValue)
        End Sub

        Private Sub HBar_Scroll(sender As Object, e As ScrollEventArgs)
            If m_updatingBars OrElse ActiveSheet Is Nothing Then Return
            SetLeft(ActiveSheet.FrozenColumnCount + e.NewValue)
        End Sub

        Private Sub SetTop(top As Integer)
            Dim sheet As SheetView = ActiveSheet
            Dim old As Integer = sheet.ViewTop
            top = Math.Max(sheet.FrozenRowCount, Math.Min(top, Math.Max(sheet.FrozenRowCount, sheet.RowCount - sheet.FrozenTrailingRowCount - 1)))
            If top = old Then Return
            sheet.ViewTop = top
            Relayout()
            PlaceEditor()
            RaiseEvent TopChange(Me, New TopChangeEventArgs(top))
        End Sub

        Private Sub SetLeft(left As Integer)
            Dim sheet As SheetView = ActiveSheet
            Dim old As Integer = sheet.ViewLeft
            left = Math.Max(sheet.FrozenColumnCount, Math.Min(left, Math.Max(sheet.FrozenColumnCount, sheet.ColumnCount - 1)))
            If left = old Then Return
            sheet.ViewLeft = left
            Relayout()
            PlaceEditor()
            RaiseEvent LeftChange(Me, New LeftChangeEventArgs(left))
        End Sub

        Protected Overrides Sub OnMouseWheel(e As MouseEventArgs)
            MyBase.OnMouseWheel(e)
            If ActiveSheet Is Nothing Then Return
            EndEdit(True)
            SetTop(ActiveSheet.ViewTop - Math.Sign(e.Delta) * 3)
        End Sub

        ''' <summary>Scrolls so that the active cell is in view, placed as asked.</summary>
        Public Sub ShowActiveCell(verticalPosition As VerticalPosition, horizontalPosition As HorizontalPosition)
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return
            ShowCell(sheet.ActiveRowIndex, sheet.ActiveColumnIndex, verticalPosition, horizontalPosition)
        End Sub

        Private Sub ShowCell(row As Integer, column As Integer, vpos As VerticalPosition, hpos As HorizontalPosition)
            Dim sheet As SheetView = ActiveSheet
            Dim L As SheetLayout = GetLayout()
            If row >= sheet.FrozenRowCount AndAlso row < sheet.RowCount - sheet.FrozenTrailingRowCount Then
                Dim room As Integer = L.Rows.TrailPos - L.Rows.ScrollPos
                SetTop(FirstFor(sheet.RowAxis, row, sheet.ViewTop, sheet.FrozenRowCount, room,
                                vpos = VerticalPosition.Top, vpos = VerticalPosition.Center, vpos = VerticalPosition.Bottom))
            End If
            If column >= sheet.FrozenColumnCount AndAlso column < sheet.ColumnCount Then
                Dim room As Integer = L.Columns.TrailPos - L.Columns.ScrollPos
                SetLeft(FirstFor(sheet.ColumnAxis, column, sheet.ViewLeft, sheet.FrozenColumnCount, room,
                                 hpos = HorizontalPosition.Left, hpos = HorizontalPosition.Center, hpos = HorizontalPosition.Right))
            End If
        End Sub

        ''' <summary>The first scrolled line that puts line i at the start, centre, end or nearest edge of the room.</summary>
        Private Shared Function FirstFor(axis As Axis, i As Integer, current As Integer, frozen As Integer, room As Integer,
                                         atStart As Boolean, atCentre As Boolean, atEnd As Boolean) As Integer
            If atStart Then Return i
            Dim target As Integer
            If atCentre Then
                target = (room - axis.PixelSize(i)) \ 2
            ElseIf atEnd Then
                target = room - axis.PixelSize(i)
            Else
                ' Nearest: keep the position when the line is already wholly in view.
                If i < current Then Return i
                Dim p As Integer = 0
                For k As Integer = current To i
                    p += axis.PixelSize(k)
                Next
                If p <= room Then Return current
                target = room - axis.PixelSize(i)
            End If
            Dim first As Integer = i
            Dim used As Integer = 0
            While first > frozen AndAlso used + axis.PixelSize(first - 1) <= target
                used += axis.PixelSize(first - 1)
                first -= 1
            End While
            Return first
        End Function

        ''' <summary>Rectangle of a cell (the whole span) in control coordinates; empty when not in view.</summary>
        Public Function GetCellRectangle(rowViewportIndex As Integer, columnViewportIndex As Integer, row As Integer, column As Integer) As Rectangle
            ' This stub ignores both viewport indexes and always measures the cell in its single
            ' scrolled view. The real FpSpread can split a sheet into several viewports and
            ' measures the cell in the one the indexes name.
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing OrElse row < 0 OrElse column < 0 OrElse row >= sheet.RowCount OrElse column >= sheet.ColumnCount Then Return Rectangle.Empty
            Dim L As SheetLayout = GetLayout()
            If Not L.Rows.IsShown(row) OrElse Not L.Columns.IsShown(column) Then Return Rectangle.Empty
            Return CellBounds(sheet.DataArea, L.Rows, L.Columns, row, column)
        End Function

        Private Shared Function CellBounds(area As Area, rows As AxisLayout, cols As AxisLayout, row As Integer, column As Integer) As Rectangle
            Dim ar, ac, rs, cs As Integer
            area.SpanAnchor(row, column, ar, ac, rs, cs)
            Return New Rectangle(cols.PosOf(ac), rows.PosOf(ar), cols.SizeOf(ac, cs), rows.SizeOf(ar, rs))
        End Function
#End Region

#Region "Painting"
        Protected Overrides Sub OnPaint(e As PaintEventArgs)
            Dim g As Graphics = e.Graphics
            Dim sheet As SheetView = ActiveSheet
            g.Clear(If(sheet Is Nothing, SystemColors.AppWorkspace, If(sheet.GrayAreaBackColor.IsEmpty, SystemColors.AppWorkspace, sheet.GrayAreaBackColor)))
            If sheet IsNot Nothing Then
                Dim L As SheetLayout = GetLayout()
                PaintArea(g, sheet, sheet.DataArea, L.Rows, L.Columns)
                If L.ColumnHeaderHeight > 0 Then PaintArea(g, sheet, sheet.ColumnHeader.m_area, L.HeaderRows, L.Columns)
                If L.RowHeaderWidth > 0 Then PaintArea(g, sheet, sheet.RowHeader.m_area, L.Rows, L.HeaderColumns)
                If L.ColumnHeaderHeight > 0 AndAlso L.RowHeaderWidth > 0 Then
                    Dim corner As New Rectangle(L.Origin.X, L.Origin.Y, L.RowHeaderWidth, L.ColumnHeaderHeight)
                    Using br As New SolidBrush(StyleColor(sheet.SheetCornerStyle, SystemColors.Control, True))
                        g.FillRectangle(br, corner)
                    End Using
                    ControlPaint.DrawBorder3D(g, corner, Border3DStyle.Etched, Border3DSide.Right Or Border3DSide.Bottom)
                End If
                PaintActiveCell(g, sheet, L)
                If Not L.TabStrip.IsEmpty Then PaintTabs(g, L.TabStrip)
            End If
            Select Case m_borderStyle
                Case BorderStyle.Fixed3D : ControlPaint.DrawBorder3D(g, ClientRectangle, Border3DStyle.Sunken)
                Case BorderStyle.FixedSingle : ControlPaint.DrawBorder(g, ClientRectangle, SystemColors.WindowFrame, ButtonBorderStyle.Solid)
            End Select
            MyBase.OnPaint(e)
        End Sub

        Private Function StyleColor(style As NamedStyle, fallback As Color, back As Boolean) As Color
            Dim c As Color = If(back, style.BackColor, style.ForeColor)
            If c.IsEmpty AndAlso ActiveSheet IsNot Nothing Then
                Dim p As NamedStyle = ActiveSheet.FindNamedStyle(style.Parent)
                If p IsNot Nothing Then c = If(back, p.BackColor, p.ForeColor)
            End If
            Return If(c.IsEmpty, fallback, c)
        End Function

        Private Sub PaintArea(g As Graphics, sheet As SheetView, area As Area, rows As AxisLayout, cols As AxisLayout)
            Dim drawn As New HashSet(Of Long)
            For Each rt As Tuple(Of Integer, Integer, Integer) In rows.Items
                For Each ct As Tuple(Of Integer, Integer, Integer) In cols.Items
                    Dim ar, ac, rs, cs As Integer
                    area.SpanAnchor(rt.Item1, ct.Item1, ar, ac, rs, cs)
                    ' A span crossing a frozen edge is drawn once in each region it shows in.
                    Dim rowRegion, colRegion, dummy As Integer
                    rows.RegionOf(rt.Item1, rowRegion, dummy)
                    cols.RegionOf(ct.Item1, colRegion, dummy)
                    Dim key As Long = (CLng(ar) << 40) Or (CLng(ac) << 20) Or (CLng(rowRegion And &H3FF) << 10) Or CLng(colRegion And &H3FF)
                    If Not drawn.Add(key) Then Continue For
                    Dim r As New Rectangle(cols.PosOf(ac), rows.PosOf(ar), cols.SizeOf(ac, cs), rows.SizeOf(ar, rs))
                    Dim ra, rb, ca, cb As Integer
                    rows.RegionOf(rt.Item1, ra, rb)
                    cols.RegionOf(ct.Item1, ca, cb)
                    Dim clip As Rectangle = Rectangle.Intersect(r, Rectangle.FromLTRB(ca, ra, cb, rb))
                    If clip.Width <= 0 OrElse clip.Height <= 0 Then Continue For
                    Dim state As Drawing2D.GraphicsState = g.Save()
                    g.SetClip(clip)
                    PaintCell(g, sheet, area, ar, ac, r)
                    g.Restore(state)
                Next
            Next
        End Sub

        Private Sub PaintCell(g As Graphics, sheet As SheetView, area As Area, row As Integer, column As Integer, r As Rectangle)
            Dim isData As Boolean = area.Kind = AreaKind.Data
            Dim back As Color = area.BackColorAt(row, column)
            Dim fore As Color = area.ForeColorAt(row, column)
            If back.IsEmpty Then back = If(isData, SystemColors.Window, SystemColors.Control)
            If fore.IsEmpty Then fore = If(isData, SystemColors.WindowText, SystemColors.ControlText)
            Dim mergedAbove As Boolean = False, mergedBelow As Boolean = False
            If isData Then
                If sheet.Protect AndAlso area.LockedAt(row, column) Then
                    Dim lockBack As Color = area.Columns.Line(column).LockBackColor
                    If lockBack.IsEmpty Then lockBack = sheet.LockBackColor
                    If Not lockBack.IsEmpty Then back = lockBack
                End If
                Dim isActive As Boolean = row = sheet.ActiveRowIndex AndAlso column = sheet.ActiveColumnIndex AndAlso sheet.OperationMode = OperationMode.Normal
                If Not isActive AndAlso sheet.IsSelected(row, column) Then
                    back = Blend(back, If(sheet.SelectionBackColor.IsEmpty, SystemColors.Highlight, sheet.SelectionBackColor))
                    If Not sheet.SelectionForeColor.IsEmpty Then fore = sheet.SelectionForeColor
                End If
                If area.Columns.Line(column).MergePolicy <> Model.MergePolicy.None Then
                    Dim text As String = area.GetText(row, column)
                    mergedAbove = row > 0 AndAlso text <> "" AndAlso area.GetText(row - 1, column) = text
                    mergedBelow = row < sheet.RowCount - 1 AndAlso text <> "" AndAlso area.GetText(row + 1, column) = text
                End If
            End If
            Using br As New SolidBrush(back)
                g.FillRectangle(br, r)
            End Using
            ' Grid lines on the right and bottom edges.
            Dim hLine As GridLine, vLine As GridLine
            If isData Then
                hLine = sheet.HorizontalGridLine : vLine = sheet.VerticalGridLine
            ElseIf area.Kind = AreaKind.ColumnHeader Then
                hLine = sheet.ColumnHeader.HorizontalGridLine : vLine = sheet.ColumnHeader.VerticalGridLine
            Else
                hLine = sheet.RowHeader.HorizontalGridLine : vLine = sheet.RowHeader.VerticalGridLine
            End If
            If vLine IsNot Nothing Then vLine.Draw(g, r.Right - 1, r.Top, r.Right - 1, r.Bottom - 1)
            If hLine IsNot Nothing AndAlso Not mergedBelow Then hLine.Draw(g, r.Left, r.Bottom - 1, r.Right - 1, r.Bottom - 1)
            If Not isData AndAlso (hLine Is Nothing OrElse hLine.Type = GridLineType.Lowered) Then
                ControlPaint.DrawBorder3D(g, r, Border3DStyle.Etched, Border3DSide.Right Or Border3DSide.Bottom)
            End If
            Dim font As Font = If(area.FontAt(row, column), Me.Font)
            Dim hAlign As CellHorizontalAlignment = area.HAlignAt(row, column)
            Dim vAlign As CellVerticalAlignment = area.VAlignAt(row, column)
            Dim inner As Rectangle = New Rectangle(r.Left, r.Top, r.Width - 1, r.Height - 1)
            If Not mergedAbove Then
                If isData Then
                    Dim ct As CellType.BaseCellType = area.CellTypeAt(row, column)
                    If ct Is Nothing Then ct = s_general
                    ct.Paint(g, inner, area.GetValue(row, column), font, fore, hAlign, vAlign, area.WordWrapAt(row, column))
                Else
                    If hAlign = CellHorizontalAlignment.General Then hAlign = CellHorizontalAlignment.Center
                    s_general.Paint(g, inner, HeaderText(sheet, area, row, column), font, fore, hAlign, vAlign, True)
                End If
            End If
            Dim border As FarPoint.Win.ComplexBorder = area.BorderAt(row, column)
            If border IsNot Nothing Then border.Paint(g, r)
        End Sub

        Private Shared ReadOnly s_general As New CellType.TextCellType()

        ''' <summary>A header cell's text, or the automatic letter/number where it has none.</summary>
        Private Shared Function HeaderText(sheet As SheetView, area As Area, row As Integer, column As Integer) As String
            Dim v As Object = area.GetValue(row, column)
            If v IsNot Nothing Then Return area.GetText(row, column)
            If area.Kind = AreaKind.ColumnHeader AndAlso row = area.Rows.Count - 1 Then
                If sheet.ReferenceStyle = Model.ReferenceStyle.R1C1 Then Return CStr(column + 1)
                Dim s As String = ""
                Dim n As Integer = column + 1
                While n > 0
                    n -= 1
                    s = ChrW(AscW("A"c) + n Mod 26) & s
                    n \= 26
                End While
                Return s
            End If
            If area.Kind = AreaKind.RowHeader AndAlso column = area.Columns.Count - 1 Then Return CStr(row + 1)
            Return ""
        End Function

        Private Shared Function Blend(a As Color, b As Color) As Color
            Dim alpha As Integer = If(b.A = 255, 160, b.A)
            Return Color.FromArgb((a.R * (255 - alpha) + b.R * alpha) \ 255, (a.G * (255 - alpha) + b.G * alpha) \ 255, (a.B * (255 - alpha) + b.B * alpha) \ 255)
        End Function

        Private Sub PaintActiveCell(g As Graphics, sheet As SheetView, L As SheetLayout)
            If sheet.OperationMode <> OperationMode.Normal AndAlso sheet.OperationMode <> OperationMode.RowMode Then Return
            Dim row As Integer = sheet.ActiveRowIndex, column As Integer = sheet.ActiveColumnIndex
            If row >= sheet.RowCount OrElse column >= sheet.ColumnCount Then Return
            If Not L.Rows.IsShown(row) OrElse Not L.Columns.IsShown(column) Then Return
            Dim r As Rectangle = CellBounds(sheet.DataArea, L.Rows, L.Columns, row, column)
            Dim state As Drawing2D.GraphicsState = g.Save()
            g.SetClip(L.Data)
            Dim t As Integer = m_focusRenderer.Thickness
            Using p As New Pen(If(Focused OrElse ContainsFocus, m_focusRenderer.Color, Color.Gray), t)
                p.Alignment = Drawing2D.PenAlignment.Inset
                g.DrawRectangle(p, r.Left, r.Top, r.Width - 1, r.Height - 1)
            End Using
            g.Restore(state)
        End Sub

        Private Sub PaintTabs(g As Graphics, strip As Rectangle)
            Using br As New SolidBrush(TabStrip.BackColor)
                g.FillRectangle(br, strip)
            End Using
            Dim x As Integer = strip.Left + 2
            For i As Integer = 0 To m_sheets.Count - 1
                If Not m_sheets(i).Visible Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(m_sheets(i).SheetName, Font).Width + 12
                Dim tab As New Rectangle(x, strip.Top, w, strip.Height - 1)
                Dim look As SheetTabAppearance = If(i = m_activeIndex, TabStrip.ActiveSheetTab, TabStrip.DefaultSheetTab)
                Using br As New SolidBrush(If(look.BackColor.IsEmpty, SystemColors.ControlLight, look.BackColor))
                    g.FillRectangle(br, tab)
                End Using
                g.DrawRectangle(SystemPens.ControlDark, tab)
                TextRenderer.DrawText(g, m_sheets(i).SheetName, Font, tab, If(look.ForeColor.IsEmpty, SystemColors.ControlText, look.ForeColor),
                                      TextFormatFlags.HorizontalCenter Or TextFormatFlags.VerticalCenter Or TextFormatFlags.SingleLine)
                x += w
            Next
        End Sub

        Private Function TabAt(p As Point, strip As Rectangle) As Integer
            If Not strip.Contains(p) Then Return -1
            Dim x As Integer = strip.Left + 2
            For i As Integer = 0 To m_sheets.Count - 1
                If Not m_sheets(i).Visible Then Continue For
                Dim w As Integer = TextRenderer.MeasureText(m_sheets(i).SheetName, Font).Width + 12
                If p.X >= x AndAlso p.X < x + w Then Return i
                x += w
            Next
            Return -1
        End Function
#End Region

#Region "Moving the active cell"
        ''' <summary>
        ''' Moves the active cell as the user does: LeaveCell (which may cancel), then EnterCell.
        ''' </summary>
        Friend Function MoveActiveCell(row As Integer, column As Integer, Optional byKey As Boolean = True) As Boolean
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing OrElse row < 0 OrElse column < 0 OrElse row >= sheet.RowCount OrElse column >= sheet.ColumnCount Then Return False
            Dim ar, ac, rs, cs As Integer
            sheet.DataArea.SpanAnchor(row, column, ar, ac, rs, cs)
            row = ar : column = ac
            If Not EndEdit(True) Then Return False
            Dim oldRow As Integer = sheet.ActiveRowIndex, oldColumn As Integer = sheet.ActiveColumnIndex
            If row <> oldRow OrElse column <> oldColumn Then
                Dim le As New LeaveCellEventArgs(oldRow, oldColumn, row, column)
                RaiseEvent LeaveCell(Me, le)
                If le.Cancel Then Return False
                sheet.SetActiveCell(row, column)
                ShowCell(row, column, VerticalPosition.Nearest, HorizontalPosition.Nearest)
                RaiseEvent EnterCell(Me, New EnterCellEventArgs(row, column))
                If byKey AndAlso row <> oldRow Then
                    ' Moving by key selects the new row in the row-selecting modes.
                    Select Case sheet.OperationMode
                        Case OperationMode.ExtendedSelect
                            sheet.Selection.SetSelection(row, -1, 1, -1)
                            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
                        Case OperationMode.RowMode, OperationMode.SingleSelect
                            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
                    End Select
                End If
            Else
                ShowCell(row, column, VerticalPosition.Nearest, HorizontalPosition.Nearest)
            End If
            Relayout()
            Return True
        End Function

        ''' <summary>The next visible row/column from i in direction d (staying at i when there is none).</summary>
        Private Shared Function NextVisible(axis As Axis, i As Integer, d As Integer) As Integer
            Dim k As Integer = i + d
            While k >= 0 AndAlso k < axis.Count
                If axis.PixelSize(k) > 0 Then Return k
                k += d
            End While
            Return i
        End Function

        ''' <summary>
        ''' The next cell in reading order (d = 1) or back (d = -1) that Tab stops at: shown, the
        ''' first cell of its span, and with TabStop. (-1, -1) when there is none.
        ''' </summary>
        Private Shared Function NextTabCell(sheet As SheetView, row As Integer, column As Integer, d As Integer) As Point
            Dim r As Integer = row, c As Integer = column
            Dim total As Long = CLng(sheet.RowCount) * sheet.ColumnCount
            For n As Long = 1 To total
                c += d
                If c >= sheet.ColumnCount Then c = 0 : r += 1
                If c < 0 Then c = sheet.ColumnCount - 1 : r -= 1
                If r < 0 OrElse r >= sheet.RowCount Then Exit For
                If sheet.RowAxis.PixelSize(r) = 0 OrElse sheet.ColumnAxis.PixelSize(c) = 0 Then Continue For
                Dim ar, ac, rs, cs As Integer
                sheet.DataArea.SpanAnchor(r, c, ar, ac, rs, cs)
                If ar <> r OrElse ac <> c Then Continue For
                Dim data As CellData = sheet.DataArea.Data(r, c)
                If data IsNot Nothing AndAlso Not data.TabStop Then Continue For
                Return New Point(c, r)
            Next
            Return New Point(-1, -1)
        End Function

        Private Function DoAction(action As SpreadActions) As Boolean
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return False
            Dim r As Integer = sheet.ActiveRowIndex, c As Integer = sheet.ActiveColumnIndex
            Dim ar, ac, rs, cs As Integer
            sheet.DataArea.SpanAnchor(r, c, ar, ac, rs, cs)
            Select Case action
                Case SpreadActions.None
                    Return False
                Case SpreadActions.MoveToNextRow
                    MoveActiveCell(NextVisible(sheet.RowAxis, ar + rs - 1, 1), c)
                Case SpreadActions.MoveToPreviousRow
                    MoveActiveCell(NextVisible(sheet.RowAxis, ar, -1), c)
                Case SpreadActions.MoveToNextColumn
                    MoveActiveCell(r, NextVisible(sheet.ColumnAxis, ac + cs - 1, 1))
                Case SpreadActions.MoveToPreviousColumn
                    MoveActiveCell(r, NextVisible(sheet.ColumnAxis, ac, -1))
                Case SpreadActions.MoveToNextColumnWrap, SpreadActions.MoveToPreviousColumnWrap
                    Dim target As Point = NextTabCell(sheet, r, c, If(action = SpreadActions.MoveToNextColumnWrap, 1, -1))
                    If target.Y >= 0 Then MoveActiveCell(target.Y, target.X)
                Case SpreadActions.MoveToFirstColumn
                    MoveActiveCell(r, NextVisible(sheet.ColumnAxis, -1, 1))
                Case SpreadActions.MoveToLastColumn
                    MoveActiveCell(r, NextVisible(sheet.ColumnAxis, sheet.ColumnCount, -1))
                Case SpreadActions.MoveToFirstCell
                    MoveActiveCell(NextVisible(sheet.RowAxis, -1, 1), NextVisible(sheet.ColumnAxis, -1, 1))
                Case SpreadActions.MoveToLastCell
                    MoveActiveCell(NextVisible(sheet.RowAxis, sheet.RowCount, -1), NextVisible(sheet.ColumnAxis, sheet.ColumnCount, -1))
                Case SpreadActions.MoveToNextPageOfRows, SpreadActions.MoveToPreviousPageOfRows
                    Dim page As Integer = Math.Max(1, GetLayout().Rows.FullScrollCount)
                    Dim target As Integer = If(action = SpreadActions.MoveToNextPageOfRows, Math.Min(sheet.RowCount - 1, r + page), Math.Max(0, r - page))
                    SetTop(sheet.ViewTop + If(action = SpreadActions.MoveToNextPageOfRows, page, -page))
                    MoveActiveCell(target, c)
                Case SpreadActions.MoveToNextSheet, SpreadActions.MoveToPreviousSheet
                    Dim d As Integer = If(action = SpreadActions.MoveToNextSheet, 1, -1)
                    Dim k As Integer = m_activeIndex + d
                    While k >= 0 AndAlso k < m_sheets.Count AndAlso Not m_sheets(k).Visible
                        k += d
                    End While
                    If k >= 0 AndAlso k < m_sheets.Count Then ActiveSheetIndex = k
                Case SpreadActions.StartEditing
                    StartEdit(Nothing)
                Case SpreadActions.StopEditing
                    EndEdit(True)
                Case SpreadActions.CancelEditing
                    EndEdit(False)
                Case SpreadActions.ToggleCheckBox
                    If TypeOf sheet.DataArea.CellTypeAt(r, c) IsNot CellType.CheckBoxCellType Then Return False
                    ToggleCheck(sheet, r, c)
            End Select
            Return True
        End Function
#End Region

#Region "Editing"
        ''' <summary>Opens the text editor on the active cell (initial = typed character, or Nothing to keep the text).</summary>
        Friend Sub StartEdit(initial As String)
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing OrElse m_editor IsNot Nothing Then Return
            Dim r As Integer = sheet.ActiveRowIndex, c As Integer = sheet.ActiveColumnIndex
            If Not sheet.CanEdit(r, c) Then Return
            Dim ct As CellType.BaseCellType = sheet.DataArea.CellTypeAt(r, c)
            If ct IsNot Nothing AndAlso Not ct.EditsWithText Then Return
            ShowCell(r, c, VerticalPosition.Nearest, HorizontalPosition.Nearest)
            m_editSheet = sheet : m_editRow = r : m_editColumn = c
            Dim value As Object = sheet.DataArea.GetValue(r, c)
            m_editOriginal = If(ct Is Nothing, sheet.DataArea.GetText(r, c), ct.EditText(value))
            m_editor = New EditorBox(Me)
            m_editor.BorderStyle = BorderStyle.None
            m_editor.Font = If(sheet.DataArea.FontAt(r, c), Font)
            m_editor.BackColor = Color.White
            Dim tc As CellType.TextCellType = TryCast(ct, CellType.TextCellType)
            If tc IsNot Nothing Then
                m_editor.MaxLength = If(tc.MaxLength > 0, tc.MaxLength, 32767)
            End If
            Select Case sheet.DataArea.HAlignAt(r, c)
                Case CellHorizontalAlignment.Right : m_editor.TextAlign = HorizontalAlignment.Right
                Case CellHorizontalAlignment.Center : m_editor.TextAlign = HorizontalAlignment.Center
                Case CellHorizontalAlignment.General
                    If ct IsNot Nothing AndAlso ct.GeneralAlignment = CellHorizontalAlignment.Right Then m_editor.TextAlign = HorizontalAlignment.Right
            End Select
            m_editor.Text = If(initial, m_editOriginal)
            Controls.Add(m_editor)
            PlaceEditor()
            m_editor.Focus()
            m_editor.SelectionStart = m_editor.TextLength
        End Sub

        Private Sub PlaceEditor()
            If m_editor Is Nothing Then Return
            Dim r As Rectangle = GetCellRectangle(0, 0, m_editRow, m_editColumn)
            If r.IsEmpty Then
                m_editor.Bounds = New Rectangle(-1000, -1000, 10, 10)
            Else
                Dim h As Integer = Math.Min(r.Height - 4, m_editor.PreferredHeight)
                m_editor.Bounds = New Rectangle(r.Left + 2, r.Top + Math.Max(2, (r.Height - h) \ 2), Math.Max(1, r.Width - 5), Math.Max(1, h))
            End If
        End Sub

        ''' <summary>Closes the editor, keeping (commit) or dropping the typed text. False when the text is not valid.</summary>
        Friend Function EndEdit(commit As Boolean) As Boolean
            If m_editor Is Nothing Then Return True
            Dim sheet As SheetView = m_editSheet
            Dim text As String = m_editor.Text
            If commit AndAlso text <> m_editOriginal Then
                Dim ct As CellType.BaseCellType = sheet.DataArea.CellTypeAt(m_editRow, m_editColumn)
                Dim v As Object = Nothing
                If ct Is Nothing Then
                    v = If(text = "", Nothing, CObj(text))
                ElseIf Not ct.TryParse(text, v) Then
                    ' Text the cell type cannot take leaves the old value.
                    v = sheet.DataArea.GetValue(m_editRow, m_editColumn)
                    commit = False
                End If
                If commit Then
                    sheet.DataArea.SetValue(m_editRow, m_editColumn, v)
                End If
            Else
                commit = False
            End If
            Dim ed As EditorBox = m_editor
            Dim row As Integer = m_editRow, column As Integer = m_editColumn
            m_editor = Nothing
            m_editSheet = Nothing
            Dim hadFocus As Boolean = ed.Focused
            Controls.Remove(ed)
            ed.Dispose()
            If hadFocus Then Focus()
            Relayout()
            Return True
        End Function

        Private Sub ToggleCheck(sheet As SheetView, row As Integer, column As Integer)
            If Not sheet.CanEdit(row, column) Then Return
            Dim v As Object = sheet.DataArea.GetValue(row, column)
            sheet.DataArea.SetValue(row, column, Not CellType.CheckBoxCellType.IsChecked(v))
            Relayout()
            RaiseEvent ButtonClicked(Me, New EditorNotifyEventArgs(row, column))
        End Sub

        ''' <summary>Keys typed in the editor: the spread's KeyDown first, then the editing input map.</summary>
        Friend Function EditorKey(e As KeyEventArgs) As Boolean
            OnKeyDown(e)
            If e.Handled Then Return True
            Dim ks As New Keystroke(e.KeyCode, e.Modifiers)
            If Not m_mapEditing.Contains(ks) Then Return False
            Dim action As SpreadActions = m_mapEditing.Get(ks)
            If action = SpreadActions.None Then Return True
            If action <> SpreadActions.CancelEditing AndAlso Not EndEdit(True) Then Return True
            DoAction(action)
            Return True
        End Function

        Friend Function IsEditorKey(keyData As Keys) As Boolean
            Return m_mapEditing.Contains(New Keystroke(keyData And Keys.KeyCode, keyData And Keys.Modifiers))
        End Function

        ''' <summary>The text box that edits a cell.</summary>
        Private Class EditorBox
            Inherits TextBox

            Private ReadOnly m_owner As FpSpread

            Public Sub New(owner As FpSpread)
                m_owner = owner
            End Sub

            Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
                If m_owner.IsEditorKey(keyData) Then Return True
                Return MyBase.IsInputKey(keyData)
            End Function

            Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
                If m_owner.EditorKey(e) Then
                    e.Handled = True
                    e.SuppressKeyPress = True
                    Return
                End If
                MyBase.OnKeyDown(e)
            End Sub

            Protected Overrides Sub OnLostFocus(e As EventArgs)
                MyBase.OnLostFocus(e)
                If m_owner.m_editor Is Me AndAlso Not m_owner.Focused Then m_owner.EndEdit(True)
            End Sub
        End Class
#End Region

#Region "Keyboard"
        Protected Overrides Function IsInputKey(keyData As Keys) As Boolean
            If m_mapFocused.Contains(New Keystroke(keyData And Keys.KeyCode, keyData And Keys.Modifiers)) Then Return True
            Return MyBase.IsInputKey(keyData)
        End Function

        Protected Overrides Sub OnKeyDown(e As KeyEventArgs)
            MyBase.OnKeyDown(e)
            If e.Handled OrElse m_editor IsNot Nothing AndAlso m_editor.ContainsFocus Then Return
            Dim ks As New Keystroke(e.KeyCode, e.Modifiers)
            If m_mapFocused.Contains(ks) AndAlso DoAction(m_mapFocused.Get(ks)) Then
                e.Handled = True
            ElseIf m_mapFocused.Contains(ks) Then
                e.Handled = m_mapFocused.Get(ks) = SpreadActions.None
            End If
        End Sub

        Protected Overrides Sub OnKeyPress(e As KeyPressEventArgs)
            MyBase.OnKeyPress(e)
            If e.Handled OrElse m_editor IsNot Nothing OrElse Char.IsControl(e.KeyChar) Then Return
            If e.KeyChar = " "c AndAlso TypeOf ActiveSheet?.DataArea.CellTypeAt(ActiveSheet.ActiveRowIndex, ActiveSheet.ActiveColumnIndex) Is CellType.CheckBoxCellType Then Return
            StartEdit(e.KeyChar.ToString())
            If m_editor IsNot Nothing Then e.Handled = True
        End Sub

        Protected Overrides Sub OnGotFocus(e As EventArgs)
            MyBase.OnGotFocus(e)
            Invalidate()
        End Sub

        Protected Overrides Sub OnLostFocus(e As EventArgs)
            MyBase.OnLostFocus(e)
            Invalidate()
        End Sub
#End Region

#Region "Mouse"
        Private Enum HitArea
            None
            Data
            ColumnHeader
            RowHeader
            Corner
        End Enum

        Private Function HitTest(p As Point, ByRef row As Integer, ByRef column As Integer) As HitArea
            row = -1 : column = -1
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return HitArea.None
            Dim L As SheetLayout = GetLayout()
            Dim inHeaderRows As Boolean = p.Y >= L.Origin.Y AndAlso p.Y < L.Data.Top
            Dim inHeaderCols As Boolean = p.X >= L.Origin.X AndAlso p.X < L.Data.Left
            If inHeaderRows AndAlso inHeaderCols Then Return HitArea.Corner
            If inHeaderRows Then
                row = L.HeaderRows.IndexAt(p.Y) : column = L.Columns.IndexAt(p.X)
                Return If(column >= 0, HitArea.ColumnHeader, HitArea.None)
            End If
            If inHeaderCols Then
                row = L.Rows.IndexAt(p.Y) : column = L.HeaderColumns.IndexAt(p.X)
                Return If(row >= 0, HitArea.RowHeader, HitArea.None)
            End If
            If Not L.Data.Contains(p) Then Return HitArea.None
            row = L.Rows.IndexAt(p.Y) : column = L.Columns.IndexAt(p.X)
            Return If(row >= 0 AndAlso column >= 0, HitArea.Data, HitArea.None)
        End Function

        Protected Overrides Sub OnMouseDown(e As MouseEventArgs)
            MyBase.OnMouseDown(e)
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return
            Focus()
            Dim L As SheetLayout = GetLayout()
            Dim tab As Integer = TabAt(e.Location, L.TabStrip)
            If tab >= 0 Then
                ActiveSheetIndex = tab
                Return
            End If
            Dim row, column As Integer
            Dim hit As HitArea = HitTest(e.Location, row, column)
            ' Resizing a column or row by dragging a header edge.
            If e.Button = MouseButtons.Left AndAlso hit = HitArea.ColumnHeader Then
                Dim edge As Integer = L.Columns.EdgeAt(e.X)
                If edge >= 0 AndAlso sheet.ColumnAxis.Line(edge).Resizable Then
                    EndEdit(True)
                    m_resizeColumn = edge : m_resizeStart = e.X : m_resizeSize = sheet.ColumnAxis.PixelSize(edge)
                    Capture = True
                    Return
                End If
            ElseIf e.Button = MouseButtons.Left AndAlso hit = HitArea.RowHeader Then
                Dim edge As Integer = L.Rows.EdgeAt(e.Y)
                If edge >= 0 AndAlso sheet.RowAxis.Line(edge).Resizable Then
                    EndEdit(True)
                    m_resizeRow = edge : m_resizeStart = e.Y : m_resizeSize = sheet.RowAxis.PixelSize(edge)
                    Capture = True
                    Return
                End If
            End If
            Select Case hit
                Case HitArea.ColumnHeader, HitArea.RowHeader
                    Dim ce As New CellClickEventArgs(row, column, e.X, e.Y, e.Button, hit = HitArea.ColumnHeader, hit = HitArea.RowHeader)
                    RaiseEvent CellClick(Me, ce)
                    If hit = HitArea.RowHeader AndAlso Not ce.Cancel AndAlso e.Button = MouseButtons.Left Then
                        ClickRow(sheet, row, NextVisible(sheet.ColumnAxis, -1, 1))
                    End If
                Case HitArea.Data
                    Dim ce As New CellClickEventArgs(row, column, e.X, e.Y, e.Button, False, False)
                    RaiseEvent CellClick(Me, ce)
                    If ce.Cancel OrElse sheet.OperationMode = OperationMode.ReadOnly Then Return
                    Dim wasActive As Boolean = row = sheet.ActiveRowIndex AndAlso column = sheet.ActiveColumnIndex
                    If Not ClickRow(sheet, row, column) Then Return
                    If e.Button = MouseButtons.Left AndAlso TypeOf sheet.DataArea.CellTypeAt(row, column) Is CellType.CheckBoxCellType Then
                        ToggleCheck(sheet, row, column)
                    ElseIf e.Button = MouseButtons.Left AndAlso sheet.OperationMode = OperationMode.Normal Then
                        m_dragAnchor = New Point(column, row)
                        Capture = True
                    End If
                    If wasActive Then Return
            End Select
        End Sub

        ''' <summary>Moves to a clicked cell and updates the row selection of the row modes.</summary>
        Private Function ClickRow(sheet As SheetView, row As Integer, column As Integer) As Boolean
            Dim mode As OperationMode = sheet.OperationMode
            Dim ctrl As Boolean = (ModifierKeys And Keys.Control) = Keys.Control
            Dim shift As Boolean = (ModifierKeys And Keys.Shift) = Keys.Shift
            Dim oldRow As Integer = sheet.ActiveRowIndex
            If Not MoveActiveCell(row, column, False) Then Return False
            Select Case mode
                Case OperationMode.MultiSelect
                    sheet.Selection.ToggleRow(row)
                Case OperationMode.ExtendedSelect
                    If shift Then
                        sheet.Selection.ClearSelection()
                        sheet.Selection.AddSelection(Math.Min(oldRow, row), -1, Math.Abs(oldRow - row) + 1, -1)
                        sheet.SetActiveCell(oldRow, column, False)
                    ElseIf ctrl Then
                        sheet.Selection.ToggleRow(row)
                    Else
                        sheet.Selection.SetSelection(row, -1, 1, -1)
                    End If
                Case OperationMode.Normal
                    If shift AndAlso sheet.SelectionPolicy <> Model.SelectionPolicy.Single Then
                        sheet.Selection.SetSelection(Math.Min(oldRow, row), sheet.ActiveColumnIndex, Math.Abs(oldRow - row) + 1, 1)
                    End If
                Case OperationMode.RowMode, OperationMode.SingleSelect
                    If row = oldRow Then Return True
                Case Else
                    Return True
            End Select
            RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
            Relayout()
            Return True
        End Function

        Protected Overrides Sub OnMouseMove(e As MouseEventArgs)
            MyBase.OnMouseMove(e)
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return
            If m_resizeColumn >= 0 Then
                sheet.ColumnAxis.Lines(m_resizeColumn).Size = Math.Max(0, m_resizeSize + e.X - m_resizeStart)
                Relayout()
                Return
            End If
            If m_resizeRow >= 0 Then
                sheet.RowAxis.Lines(m_resizeRow).Size = Math.Max(0, m_resizeSize + e.Y - m_resizeStart)
                Relayout()
                Return
            End If
            If m_dragAnchor.X >= 0 AndAlso e.Button = MouseButtons.Left Then
                Dim row, column As Integer
                If HitTest(e.Location, row, column) = HitArea.Data AndAlso sheet.SelectionPolicy <> Model.SelectionPolicy.Single AndAlso
                   (row <> m_dragAnchor.Y OrElse column <> m_dragAnchor.X) AndAlso (SelectionBlockOptions And SelectionBlockOptions.Cells) <> 0 Then
                    sheet.Selection.SetSelection(Math.Min(row, m_dragAnchor.Y), Math.Min(column, m_dragAnchor.X),
                                                 Math.Abs(row - m_dragAnchor.Y) + 1, Math.Abs(column - m_dragAnchor.X) + 1)
                    Relayout()
                End If
                Return
            End If
            Dim r, c As Integer
            Dim hit As HitArea = HitTest(e.Location, r, c)
            Dim L As SheetLayout = GetLayout()
            If hit = HitArea.ColumnHeader AndAlso L.Columns.EdgeAt(e.X) >= 0 Then
                Cursor = Cursors.VSplit
            ElseIf hit = HitArea.RowHeader AndAlso L.Rows.EdgeAt(e.Y) >= 0 Then
                Cursor = Cursors.HSplit
            Else
                Cursor = Cursors.Default
            End If
        End Sub

        Protected Overrides Sub OnMouseUp(e As MouseEventArgs)
            MyBase.OnMouseUp(e)
            Capture = False
            If m_resizeColumn >= 0 Then
                Dim c As Integer = m_resizeColumn
                m_resizeColumn = -1
                RaiseEvent ColumnWidthChanged(Me, New ColumnWidthChangedEventArgs({New ColumnWidthChangeExtents(c, c)}))
            ElseIf m_resizeRow >= 0 Then
                Dim r As Integer = m_resizeRow
                m_resizeRow = -1
                RaiseEvent RowHeightChanged(Me, New RowHeightChangedEventArgs())
            ElseIf m_dragAnchor.X >= 0 Then
                m_dragAnchor = New Point(-1, -1)
                If ActiveSheet IsNot Nothing AndAlso ActiveSheet.SelectionCount > 0 Then
                    RaiseEvent SelectionChanged(Me, New SelectionChangedEventArgs())
                End If
            End If
        End Sub

        Protected Overrides Sub OnMouseDoubleClick(e As MouseEventArgs)
            MyBase.OnMouseDoubleClick(e)
            Dim sheet As SheetView = ActiveSheet
            If sheet Is Nothing Then Return
            Dim row, column As Integer
            Dim hit As HitArea = HitTest(e.Location, row, column)
            If hit = HitArea.None OrElse hit = HitArea.Corner Then Return
            If hit = HitArea.ColumnHeader AndAlso GetLayout().Columns.EdgeAt(e.X) >= 0 Then Return
            Dim ce As New CellClickEventArgs(row, column, e.X, e.Y, e.Button, hit = HitArea.ColumnHeader, hit = HitArea.RowHeader)
            RaiseEvent CellDoubleClick(Me, ce)
            If ce.Cancel OrElse hit <> HitArea.Data OrElse e.Button <> MouseButtons.Left Then Return
            Dim ar, ac, rs, cs As Integer
            sheet.DataArea.SpanAnchor(row, column, ar, ac, rs, cs)
            If sheet.ActiveRowIndex = ar AndAlso sheet.ActiveColumnIndex = ac Then StartEdit(Nothing)
        End Sub
#End Region

        Protected Overrides Sub Dispose(disposing As Boolean)
            If disposing AndAlso m_editor IsNot Nothing Then m_editor.Dispose()
            MyBase.Dispose(disposing)
        End Sub

    End Class

End Namespace
