' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread.SheetView: one sheet of a spread - its cells, rows, columns, headers,
'   selection, active cell and data binding.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    Public Class SheetView
        Implements ISupportInitialize

        Private Const DefaultRowHeight As Single = 20
        Private Const DefaultColumnWidth As Single = 60
        Private Const DefaultRowCount As Integer = 3
        Private Const DefaultColumnCount As Integer = 6

        Friend RowAxis As Axis
        Friend ColumnAxis As Axis
        Friend DataArea As Area
        Private m_columnHeader As ColumnHeader
        Private m_rowHeader As RowHeader
        Private m_columnFooter As ColumnFooter
        Private m_selection As DefaultSheetSelectionModel
        Private m_models As SheetModels
        Private m_activeRow, m_activeColumn As Integer
        Private m_dataSource As Object
        Private m_view As DataView
        Private m_binding As Boolean
        Private m_operationMode As OperationMode
        Private m_skin As SheetSkin

        ''' <summary>The spread showing this sheet (Nothing while not added to one).</summary>
        Friend Owner As FpSpread
        ''' <summary>First scrolled row and column shown.</summary>
        Friend ViewTop, ViewLeft As Integer

        Public Sub New()
            Reset()
        End Sub

        Public Sub New(name As String)
            Reset()
            SheetName = name
        End Sub

        ''' <summary>Puts the sheet back to an empty sheet with default settings.</summary>
        Public Sub Reset()
            Unbind()
            RowAxis = New Axis(DefaultRowHeight)
            ColumnAxis = New Axis(DefaultColumnWidth)
            RowAxis.Count = DefaultRowCount
            ColumnAxis.Count = DefaultColumnCount
            DataArea = New Area(Me, AreaKind.Data, RowAxis, ColumnAxis, New NamedStyle(Nothing, "DataAreaDefault"))
            Dim headerRows As New Axis(DefaultRowHeight) With {.Count = 1}
            m_columnHeader = New ColumnHeader(New Area(Me, AreaKind.ColumnHeader, headerRows, ColumnAxis, New NamedStyle(Nothing, "ColumnHeaderDefault")))
            Dim headerColumns As New Axis(35) With {.Count = 1}
            m_rowHeader = New RowHeader(New Area(Me, AreaKind.RowHeader, RowAxis, headerColumns, New NamedStyle(Nothing, "RowHeaderDefault")))
            Dim footerRows As New Axis(DefaultRowHeight) With {.Count = 1}
            m_columnFooter = New ColumnFooter(New Area(Me, AreaKind.ColumnFooter, footerRows, ColumnAxis, New NamedStyle(Nothing, "ColumnFooterDefault")))
            FilterBar = New FilterBar()
            m_selection = New DefaultSheetSelectionModel()
            AddHandler m_selection.Changed, Sub(s, e) NotifyChanged()
            m_models = New SheetModels(m_selection)
            m_activeRow = 0 : m_activeColumn = 0
            ViewTop = 0 : ViewLeft = 0
            m_operationMode = OperationMode.Normal
            SheetName = "Sheet1"
            Visible = True
            Protect = True
            FrozenRowCount = 0 : FrozenColumnCount = 0 : FrozenTrailingRowCount = 0
            AutoGenerateColumns = True : DataAutoCellTypes = True : DataAutoSizeColumns = True
            GrayAreaBackColor = SystemColors.AppWorkspace
            SelectionBackColor = Color.FromArgb(120, SystemColors.Highlight)
            SelectionForeColor = Color.Empty
            LockBackColor = Color.Empty
            HorizontalGridLine = New GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229))
            VerticalGridLine = New GridLine(GridLineType.Flat, Color.FromArgb(208, 215, 229))
            SheetCornerStyle = New NamedStyle(Nothing, "CornerDefault")
            FilterBarHeaderStyle = New NamedStyle()
            ColumnFooterSheetCornerStyle = New NamedStyle()
            m_skin = Nothing
            NotifyChanged()
        End Sub

#Region "Designer and appearance settings"
        Public Property SheetName As String
        Public Property Visible As Boolean
        Public Property ReferenceStyle As ReferenceStyle
        Public Property GrayAreaBackColor As Color
        Public Property SelectionBackColor As Color
        Public Property SelectionForeColor As Color
        Public Property LockBackColor As Color
        Public Property HorizontalGridLine As GridLine
        Public Property VerticalGridLine As GridLine
        Public Property SheetCornerStyle As NamedStyle
        Public Property SheetCornerHorizontalGridLine As GridLine
        Public Property SheetCornerVerticalGridLine As GridLine
        Public Property FilterBar As FilterBar
        Public Property FilterBarHeaderStyle As NamedStyle
        Public Property FilterBarHeaderHorizontalGridLine As GridLine
        Public Property FilterBarHeaderVerticalGridLine As GridLine
        Public Property ColumnFooterSheetCornerStyle As NamedStyle
        Public Property ColumnFooterSheetCornerHorizontalGridLine As GridLine
        Public Property ColumnFooterSheetCornerVerticalGridLine As GridLine
        Public Property VisualStyles As FarPoint.Win.VisualStyles

        ''' <summary>Locked cells cannot be edited while Protect is True.</summary>
        Public Property Protect As Boolean

        Public Property ActiveSkin As SheetSkin
            Get
                Return m_skin
            End Get
            Set(value As SheetSkin)
                m_skin = value
                If value IsNot Nothing Then value.Apply(Me)
                NotifyChanged()
            End Set
        End Property

        Public ReadOnly Property DefaultStyle As NamedStyle
            Get
                Return DataArea.DefaultStyle
            End Get
        End Property

        Friend Function FindNamedStyle(name As String) As NamedStyle
            Dim s As NamedStyle = Nothing
            If Owner IsNot Nothing Then s = Owner.NamedStyles.Find(name)
            If s Is Nothing Then s = NamedStyle.BuiltIn(name)
            Return s
        End Function
#End Region

#Region "Cells, rows, columns, headers"
        Public ReadOnly Property Cells As Cells
            Get
                Return New Cells(DataArea)
            End Get
        End Property

        Public ReadOnly Property Columns As Columns
            Get
                Return New Columns(DataArea)
            End Get
        End Property

        Public ReadOnly Property Rows As Rows
            Get
                Return New Rows(DataArea)
            End Get
        End Property

        Public ReadOnly Property ColumnHeader As ColumnHeader
            Get
                Return m_columnHeader
            End Get
        End Property

        Public ReadOnly Property RowHeader As RowHeader
            Get
                Return m_rowHeader
            End Get
        End Property

        Public ReadOnly Property ColumnFooter As ColumnFooter
            Get
                Return m_columnFooter
            End Get
        End Property

        Public Property RowCount As Integer
            Get
                Return RowAxis.Count
            End Get
            Set(value As Integer)
                SetAxisCount(DataArea, True, value)
            End Set
        End Property

        Public Property ColumnCount As Integer
            Get
                Return ColumnAxis.Count
            End Get
            Set(value As Integer)
                SetAxisCount(DataArea, False, value)
            End Set
        End Property

        ''' <summary>Changes the number of rows or columns of an area; cells beyond the end are dropped.</summary>
        Friend Sub SetAxisCount(area As Area, isRow As Boolean, value As Integer)
            value = Math.Max(0, value)
            If isRow Then
                Dim old As Integer = area.Rows.Count
                area.Rows.Count = value
                If area.Rows Is RowAxis Then
                    If value < old Then m_selection.ShiftRows(value, value - old)
                    DataArea.Store.TruncateRows(value)
                    m_rowHeader.m_area.Store.TruncateRows(value)
                Else
                    area.Store.TruncateRows(value)
                End If
            Else
                area.Columns.Count = value
                If area.Columns Is ColumnAxis Then
                    DataArea.Store.TruncateColumns(value)
                    m_columnHeader.m_area.Store.TruncateColumns(value)
                    m_columnFooter.m_area.Store.TruncateColumns(value)
                Else
                    area.Store.TruncateColumns(value)
                End If
            End If
            DataArea.SpansChanged()
            ClampActiveCell()
            NotifyChanged()
        End Sub

        ''' <summary>Draws equal neighbouring values of a column as one.</summary>
        Public Sub SetColumnMerge(column As Integer, policy As MergePolicy)
            Columns(column).MergePolicy = policy
        End Sub

        Public Property FrozenRowCount As Integer
        Public Property FrozenColumnCount As Integer
        ''' <summary>Rows at the bottom that stay in view.</summary>
        Public Property FrozenTrailingRowCount As Integer

        ''' <summary>Inserts empty rows before the given row (with their row-header cells).</summary>
        Public Sub AddRows(row As Integer, count As Integer)
            If row < 0 OrElse row > RowCount OrElse count <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(row))
            RowAxis.Insert(row, count)
            DataArea.Store.InsertRows(row, count)
            m_rowHeader.m_area.Store.InsertRows(row, count)
            DataArea.SpansChanged() : m_rowHeader.m_area.SpansChanged()
            m_selection.ShiftRows(row, count)
            If m_activeRow >= row AndAlso m_activeRow < RowCount - count Then m_activeRow += count
            NotifyChanged()
        End Sub

        Public Sub AddRows(row As Integer)
            AddRows(row, 1)
        End Sub

        Public Sub RemoveRows(row As Integer, count As Integer)
            If row < 0 OrElse row >= RowCount OrElse count <= 0 Then Throw New ArgumentOutOfRangeException(NameOf(row))
            count = Math.Min(count, RowCount - row)
            RowAxis.Remove(row, count)
            DataArea.Store.RemoveRows(row, count)
            m_rowHeader.m_area.Store.RemoveRows(row, count)
            DataArea.SpansChanged() : m_rowHeader.m_area.SpansChanged()
            m_selection.ShiftRows(row, -count)
            If m_activeRow >= row + count Then m_activeRow -= count
            ClampActiveCell()
            NotifyChanged()
        End Sub

        Public Sub RemoveRows(row As Integer)
            RemoveRows(row, 1)
        End Sub

        Public Sub SetValue(row As Integer, column As Integer, value As Object)
            DataArea.SetValue(row, column, value)
            NotifyChanged()
        End Sub

        ''' <summary>Whether the user may edit a cell (protection and lock).</summary>
        Friend Function CanEdit(row As Integer, column As Integer) As Boolean
            If row < 0 OrElse column < 0 OrElse row >= RowCount OrElse column >= ColumnCount Then Return False
            If m_operationMode <> OperationMode.Normal AndAlso m_operationMode <> OperationMode.RowMode Then Return False
            Return Not (Protect AndAlso DataArea.LockedAt(row, column))
        End Function
#End Region

#Region "Active cell and selection"
        Public Property OperationMode As OperationMode
            Get
                Return m_operationMode
            End Get
            Set(value As OperationMode)
                m_operationMode = value
                If value = OperationMode.RowMode OrElse value = OperationMode.SingleSelect Then SelectActiveRow()
                NotifyChanged()
            End Set
        End Property

        Public Property SelectionPolicy As SelectionPolicy
            Get
                Return m_selection.SelectionPolicy
            End Get
            Set(value As SelectionPolicy)
                m_selection.SelectionPolicy = value
            End Set
        End Property

        Public Property SelectionUnit As SelectionUnit
            Get
                Return m_selection.SelectionUnit
            End Get
            Set(value As SelectionUnit)
                m_selection.SelectionUnit = value
            End Set
        End Property

        Public ReadOnly Property Models As SheetModels
            Get
                Return m_models
            End Get
        End Property

        Public Property ActiveRowIndex As Integer
            Get
                Return m_activeRow
            End Get
            Set(value As Integer)
                SetActiveCell(value, m_activeColumn)
            End Set
        End Property

        Public Property ActiveColumnIndex As Integer
            Get
                Return m_activeColumn
            End Get
            Set(value As Integer)
                SetActiveCell(m_activeRow, value)
            End Set
        End Property

        Public Sub SetActiveCell(row As Integer, column As Integer)
            SetActiveCell(row, column, True)
        End Sub

        Public Sub SetActiveCell(row As Integer, column As Integer, clearSelection As Boolean)
            If Owner IsNot Nothing Then Owner.EndEdit(True)
            m_activeRow = Math.Max(0, row)
            m_activeColumn = Math.Max(0, column)
            If clearSelection AndAlso m_operationMode = OperationMode.Normal Then m_selection.ClearSelection()
            If m_operationMode = OperationMode.RowMode OrElse m_operationMode = OperationMode.SingleSelect Then SelectActiveRow()
            NotifyChanged()
        End Sub

        Private Sub SelectActiveRow()
            If m_activeRow < RowCount Then
                m_selection.SetSelection(m_activeRow, -1, 1, -1)
            Else
                m_selection.ClearSelection()
            End If
        End Sub

        Private Sub ClampActiveCell()
            If m_activeRow >= RowCount Then m_activeRow = Math.Max(0, RowCount - 1)
            If m_activeColumn >= ColumnCount Then m_activeColumn = Math.Max(0, ColumnCount - 1)
        End Sub

        Public Sub AddSelection(row As Integer, column As Integer, rowCount As Integer, columnCount As Integer)
            m_selection.AddSelection(row, column, rowCount, columnCount)
        End Sub

        Public Sub ClearSelection()
            m_selection.ClearSelection()
        End Sub

        Public ReadOnly Property SelectionCount As Integer
            Get
                Return m_selection.Count
            End Get
        End Property

        Public Function GetSelection(index As Integer) As CellRange
            Dim all As CellRange() = m_selection.GetSelections()
            If index < 0 OrElse index >= all.Length Then Return Nothing
            Return all(index)
        End Function

        Public Function GetSelections() As CellRange()
            Return m_selection.GetSelections()
        End Function

        Friend Function IsSelected(row As Integer, column As Integer) As Boolean
            Return m_selection.IsSelected(row, column)
        End Function

        Friend ReadOnly Property Selection As DefaultSheetSelectionModel
            Get
                Return m_selection
            End Get
        End Property

        ''' <summary>Draws lines round (outline) or inside a block, on the cells along them.</summary>
        Public Sub SetOutlineBorder(range As CellRange, border As FarPoint.Win.ComplexBorder)
            Dim r2 As Integer = range.Row + range.RowCount - 1, c2 As Integer = range.Column + range.ColumnCount - 1
            For r As Integer = range.Row To r2
                For c As Integer = range.Column To c2
                    If r > range.Row AndAlso r < r2 AndAlso c > range.Column AndAlso c < c2 Then Continue For
                    MergeBorder(r, c, If(c = range.Column, border.Left, Nothing), If(r = range.Row, border.Top, Nothing),
                                If(c = c2, border.Right, Nothing), If(r = r2, border.Bottom, Nothing))
                Next
            Next
            NotifyChanged()
        End Sub

        ''' <summary>Lines between the cells of a block: Left of the border is the horizontal line, Bottom the vertical one.</summary>
        Public Sub SetInsideBorder(range As CellRange, border As FarPoint.Win.ComplexBorder)
            Dim r2 As Integer = range.Row + range.RowCount - 1, c2 As Integer = range.Column + range.ColumnCount - 1
            For r As Integer = range.Row To r2
                For c As Integer = range.Column To c2
                    MergeBorder(r, c, Nothing, Nothing, If(c < c2, border.Bottom, Nothing), If(r < r2, border.Left, Nothing))
                Next
            Next
            NotifyChanged()
        End Sub

        Private Sub MergeBorder(r As Integer, c As Integer, l As FarPoint.Win.ComplexBorderSide, t As FarPoint.Win.ComplexBorderSide,
                                rt As FarPoint.Win.ComplexBorderSide, b As FarPoint.Win.ComplexBorderSide)
            If l Is Nothing AndAlso t Is Nothing AndAlso rt Is Nothing AndAlso b Is Nothing Then Return
            Dim s As NamedStyle = DataArea.Data(r, c, True).GetStyle()
            Dim old As FarPoint.Win.ComplexBorder = s.Border
            If old IsNot Nothing Then
                If l Is Nothing Then l = old.Left
                If t Is Nothing Then t = old.Top
                If rt Is Nothing Then rt = old.Right
                If b Is Nothing Then b = old.Bottom
            End If
            s.Border = New FarPoint.Win.ComplexBorder(l, t, rt, b)
        End Sub
#End Region

#Region "Data binding"
        Public Property AutoGenerateColumns As Boolean
        Public Property DataAutoCellTypes As Boolean
        Public Property DataAutoSizeColumns As Boolean

        ''' <summary>A DataSet (first table or DataMember), DataTable or DataView whose rows fill the sheet.</summary>
        Public Property DataSource As Object
            Get
                Return m_dataSource
            End Get
            Set(value As Object)
                Unbind()
                m_dataSource = value
                m_view = ViewOf(value)
                If m_view IsNot Nothing Then
                    AddHandler m_view.ListChanged, AddressOf View_ListChanged
                    If AutoGenerateColumns Then GenerateColumns()
                    RefreshBinding()
                    If DataAutoSizeColumns Then AutoSizeBoundColumns()
                End If
                NotifyChanged()
            End Set
        End Property

        Private Function ViewOf(source As Object) As DataView
            If TypeOf source Is DataView Then Return DirectCast(source, DataView)
            If TypeOf source Is DataTable Then Return DirectCast(source, DataTable).DefaultView
            ' A DataSet always binds its first table in this stub and no member name is read,
            ' unlike the library sheet, whose DataMember property chooses the table.
            Dim ds As DataSet = TryCast(source, DataSet)
            If ds IsNot Nothing Then
                If ds.Tables.Count > 0 Then Return ds.Tables(0).DefaultView
            End If
            Return Nothing
        End Function

        Private Sub Unbind()
            If m_view IsNot Nothing Then RemoveHandler m_view.ListChanged, AddressOf View_ListChanged
            m_view = Nothing
            m_dataSource = Nothing
        End Sub

        Private Sub View_ListChanged(sender As Object, e As ListChangedEventArgs)
            If Not m_binding Then RefreshBinding()
        End Sub

        Private Sub GenerateColumns()
            Dim cols As DataColumnCollection = m_view.Table.Columns
            ColumnCount = cols.Count
            For c As Integer = 0 To cols.Count - 1
                ColumnAxis.Lines(c).DataField = cols(c).ColumnName
                Columns(c).Label = cols(c).ColumnName
                If DataAutoCellTypes Then
                    Dim t As Type = cols(c).DataType
                    Dim ct As CellType.BaseCellType
                    If t Is GetType(Boolean) Then
                        ct = New CellType.CheckBoxCellType()
                    ElseIf t Is GetType(Date) Then
                        ct = New CellType.DateTimeCellType()
                    ElseIf t Is GetType(Decimal) OrElse t Is GetType(Double) OrElse t Is GetType(Single) Then
                        ct = New CellType.NumberCellType()
                    ElseIf t Is GetType(Integer) OrElse t Is GetType(Long) OrElse t Is GetType(Short) OrElse t Is GetType(Byte) Then
                        ct = New CellType.NumberCellType() With {.DecimalPlaces = 0}
                    Else
                        ct = New CellType.TextCellType()
                    End If
                    ColumnAxis.Lines(c).GetStyle().CellType = ct
                End If
            Next
        End Sub

        Private Sub AutoSizeBoundColumns()
            Dim font As Font = If(Owner IsNot Nothing, Owner.Font, SystemFonts.DefaultFont)
            For c As Integer = 0 To ColumnCount - 1
                Dim w As Integer = TextRenderer.MeasureText(Columns(c).Label, font).Width
                For r As Integer = 0 To Math.Min(RowCount, 200) - 1
                    w = Math.Max(w, TextRenderer.MeasureText(DataArea.GetText(r, c), font).Width)
                Next
                ColumnAxis.Lines(c).Size = w + 8
            Next
        End Sub

        ''' <summary>Binds a sheet column to a data column by name.</summary>
        Public Sub BindDataColumn(column As Integer, fieldName As String)
            If column >= ColumnCount Then ColumnCount = column + 1
            ColumnAxis.Lines(column).DataField = fieldName
            RefreshBinding()
        End Sub

        ''' <summary>Copies the bound data into the sheet: one row per data row, values of the bound columns.</summary>
        Friend Sub RefreshBinding()
            If m_view Is Nothing Then Return
            m_binding = True
            Try
                RowCount = m_view.Count
                Dim table As DataTable = m_view.Table
                For c As Integer = 0 To ColumnCount - 1
                    Dim field As String = ColumnAxis.Lines(c).DataField
                    If String.IsNullOrEmpty(field) OrElse Not table.Columns.Contains(field) Then Continue For
                    For r As Integer = 0 To m_view.Count - 1
                        Dim v As Object = m_view(r)(field)
                        DataArea.Store.GetData(r, c, True).Value = If(IsDBNull(v), Nothing, v)
                    Next
                Next
            Finally
                m_binding = False
            End Try
            NotifyChanged()
        End Sub

        ''' <summary>Writes an edited value of a bound cell into its data row.</summary>
        Friend Sub WriteBack(row As Integer, column As Integer, value As Object)
            If m_view Is Nothing OrElse m_binding OrElse row >= m_view.Count OrElse column >= ColumnCount Then Return
            Dim field As String = ColumnAxis.Lines(column).DataField
            If String.IsNullOrEmpty(field) OrElse Not m_view.Table.Columns.Contains(field) Then Return
            Dim dc As DataColumn = m_view.Table.Columns(field)
            If dc.ReadOnly Then Return
            m_binding = True
            Try
                If value Is Nothing OrElse (TypeOf value Is String AndAlso CStr(value) = "" AndAlso dc.DataType IsNot GetType(String)) Then
                    m_view(row)(field) = DBNull.Value
                Else
                    m_view(row)(field) = Convert.ChangeType(value, dc.DataType, Globalization.CultureInfo.CurrentCulture)
                End If
                m_view(row).EndEdit()
            Catch ex As Exception When TypeOf ex Is FormatException OrElse TypeOf ex Is InvalidCastException OrElse TypeOf ex Is ArgumentException
                ' A value the data column cannot take stays in the cell only.
            Finally
                m_binding = False
            End Try
        End Sub
#End Region

#Region "Notification and serialization"
        Friend Sub NotifyChanged()
            If Owner IsNot Nothing Then Owner.SheetChanged(Me)
        End Sub

        Public Sub BeginInit() Implements ISupportInitialize.BeginInit
        End Sub

        Public Sub EndInit() Implements ISupportInitialize.EndInit
            NotifyChanged()
        End Sub

        Public Overrides Function ToString() As String
            Return SheetName
        End Function

        ''' <summary>Writes sizes, labels, values and the settings of rows, columns and cells.</summary>
        Friend Sub WriteXml(root As Xml.XmlElement)
            root.SetAttribute("name", SheetName)
            root.SetAttribute("rows", CStr(RowCount))
            root.SetAttribute("columns", CStr(ColumnCount))
            root.SetAttribute("headerRows", CStr(m_columnHeader.RowCount))
            root.SetAttribute("headerColumns", CStr(m_rowHeader.ColumnCount))
            root.SetAttribute("frozenRows", CStr(FrozenRowCount))
            root.SetAttribute("frozenColumns", CStr(FrozenColumnCount))
            root.SetAttribute("protect", CStr(Protect))
            root.SetAttribute("mode", CStr(CInt(m_operationMode)))
            root.SetAttribute("trailingRows", CStr(FrozenTrailingRowCount))
            root.SetAttribute("reference", CStr(CInt(ReferenceStyle)))
            root.SetAttribute("columnHeaderVisible", CStr(m_columnHeader.Visible))
            root.SetAttribute("rowHeaderVisible", CStr(m_rowHeader.Visible))
            root.SetAttribute("grayArea", CStr(GrayAreaBackColor.ToArgb()))
            root.SetAttribute("selectionBack", CStr(SelectionBackColor.ToArgb()))
            root.SetAttribute("selectionFore", CStr(SelectionForeColor.ToArgb()))
            root.SetAttribute("lockBack", CStr(LockBackColor.ToArgb()))
            XmlStore.WriteGridLine(root, "hLine", HorizontalGridLine)
            XmlStore.WriteGridLine(root, "vLine", VerticalGridLine)
            XmlStore.WriteArea(root, "data", DataArea)
            XmlStore.WriteArea(root, "columnHeader", m_columnHeader.m_area)
            XmlStore.WriteArea(root, "rowHeader", m_rowHeader.m_area)
            XmlStore.WriteStyle(root, "defaultStyle", DefaultStyle)
        End Sub

        Friend Sub ReadXml(root As Xml.XmlElement)
            SheetName = root.GetAttribute("name")
            RowCount = CInt(root.GetAttribute("rows"))
            ColumnCount = CInt(root.GetAttribute("columns"))
            m_columnHeader.RowCount = CInt(root.GetAttribute("headerRows"))
            m_rowHeader.ColumnCount = CInt(root.GetAttribute("headerColumns"))
            FrozenRowCount = CInt(root.GetAttribute("frozenRows"))
            FrozenColumnCount = CInt(root.GetAttribute("frozenColumns"))
            Protect = CBool(root.GetAttribute("protect"))
            m_operationMode = CType(CInt(root.GetAttribute("mode")), OperationMode)
            FrozenTrailingRowCount = CInt(root.GetAttribute("trailingRows"))
            ReferenceStyle = CType(CInt(root.GetAttribute("reference")), ReferenceStyle)
            m_columnHeader.Visible = CBool(root.GetAttribute("columnHeaderVisible"))
            m_rowHeader.Visible = CBool(root.GetAttribute("rowHeaderVisible"))
            GrayAreaBackColor = ArgbOrEmpty(root.GetAttribute("grayArea"))
            SelectionBackColor = ArgbOrEmpty(root.GetAttribute("selectionBack"))
            SelectionForeColor = ArgbOrEmpty(root.GetAttribute("selectionFore"))
            LockBackColor = ArgbOrEmpty(root.GetAttribute("lockBack"))
            HorizontalGridLine = XmlStore.ReadGridLine(root, "hLine", HorizontalGridLine)
            VerticalGridLine = XmlStore.ReadGridLine(root, "vLine", VerticalGridLine)
            XmlStore.ReadArea(root, "data", DataArea)
            XmlStore.ReadArea(root, "columnHeader", m_columnHeader.m_area)
            XmlStore.ReadArea(root, "rowHeader", m_rowHeader.m_area)
            XmlStore.ReadStyle(root, "defaultStyle", DefaultStyle)
        End Sub
        ''' <summary>A colour written as ARGB; 0 (transparent black) stands for an unset colour.</summary>
        Private Shared Function ArgbOrEmpty(text As String) As Color
            Dim argb As Integer = CInt(text)
            Return If(argb = 0, Color.Empty, Color.FromArgb(argb))
        End Function
#End Region

    End Class

    ''' <summary>The sheets of a spread.</summary>
    Public Class SheetViewCollection
        Inherits System.Collections.ObjectModel.Collection(Of SheetView)

        Private ReadOnly m_owner As FpSpread

        Friend Sub New(owner As FpSpread)
            m_owner = owner
        End Sub

        Public Sub AddRange(sheets As SheetView())
            For Each s As SheetView In sheets
                Add(s)
            Next
        End Sub

        Public Overloads Function Add(sheet As SheetView) As SheetView
            MyBase.Add(sheet)
            Return sheet
        End Function

        Protected Overrides Sub InsertItem(index As Integer, item As SheetView)
            MyBase.InsertItem(index, item)
            item.Owner = m_owner
            m_owner.SheetsChanged()
        End Sub

        Protected Overrides Sub SetItem(index As Integer, item As SheetView)
            Me(index).Owner = Nothing
            MyBase.SetItem(index, item)
            item.Owner = m_owner
            m_owner.SheetsChanged()
        End Sub

        Protected Overrides Sub RemoveItem(index As Integer)
            Me(index).Owner = Nothing
            MyBase.RemoveItem(index)
            m_owner.SheetsChanged()
        End Sub

        Protected Overrides Sub ClearItems()
            For Each s As SheetView In Me
                s.Owner = Nothing
            Next
            MyBase.ClearItems()
            m_owner.SheetsChanged()
        End Sub
    End Class

End Namespace
