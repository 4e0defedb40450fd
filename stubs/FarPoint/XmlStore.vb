' =====================================================================================================
'   Stand-in for the FarPoint Spread grid, written for this project from the way its callers use it.
'   FarPoint.Win.Spread (internal): XML form of a sheet's areas, used by FarPoint.Win.Serializer.
' =====================================================================================================

Namespace FarPoint.Win.Spread

    Friend NotInheritable Class XmlStore
        Private Sub New()
        End Sub

        Private Shared ReadOnly Inv As CultureInfo = CultureInfo.InvariantCulture

#Region "Writing"
        Public Shared Sub WriteArea(parent As XmlElement, name As String, area As Area)
            Dim e As XmlElement = Child(parent, name)
            WriteAxis(e, "rows", area.Rows, area, True)
            WriteAxis(e, "columns", area.Columns, area, False)
            WriteStyle(e, "defaultStyle", area.DefaultStyle)
            For Each t As Tuple(Of Integer, Integer, CellData) In area.Store.All()
                Dim d As CellData = t.Item3
                Dim ce As XmlElement = Child(e, "cell")
                ce.SetAttribute("r", CStr(t.Item1))
                ce.SetAttribute("c", CStr(t.Item2))
                If d.RowSpan > 1 Then ce.SetAttribute("rowSpan", CStr(d.RowSpan))
                If d.ColumnSpan > 1 Then ce.SetAttribute("columnSpan", CStr(d.ColumnSpan))
                If d.StyleName IsNot Nothing Then ce.SetAttribute("styleName", d.StyleName)
                WriteValue(ce, "value", d.Value)
                WriteStyle(ce, "style", d.Style)
            Next
        End Sub

        Private Shared Sub WriteAxis(parent As XmlElement, name As String, axis As Axis, area As Area, isRow As Boolean)
            ' Shared rows/columns of a header are written with the data area only.
            If Not area.OwnsLine(isRow) Then Return
            Dim e As XmlElement = Child(parent, name)
            e.SetAttribute("count", CStr(axis.Count))
            WriteLine(e, -1, axis.DefaultLine, area, isRow)
            For i As Integer = 0 To axis.Count - 1
                WriteLine(e, i, axis.Lines(i), area, isRow)
            Next
        End Sub

        Private Shared Sub WriteLine(parent As XmlElement, index As Integer, l As LineData, area As Area, isRow As Boolean)
            Dim e As XmlElement = Child(parent, "line")
            e.SetAttribute("i", CStr(index))
            e.SetAttribute("size", l.Size.ToString(Inv))
            e.SetAttribute("visible", CStr(l.Visible))
            e.SetAttribute("resizable", CStr(l.Resizable))
            e.SetAttribute("dataField", l.DataField)
            e.SetAttribute("merge", CStr(CInt(l.MergePolicy)))
            If Not l.LockBackColor.IsEmpty Then e.SetAttribute("lockBackColor", CStr(l.LockBackColor.ToArgb()))
            If l.StyleName IsNot Nothing Then e.SetAttribute("styleName", l.StyleName)
            WriteStyle(e, "style", l.Style)
        End Sub

        Public Shared Sub WriteStyle(parent As XmlElement, name As String, s As NamedStyle)
            If s Is Nothing Then Return
            Dim e As XmlElement = Child(parent, name)
            If s.Name IsNot Nothing Then e.SetAttribute("name", s.Name)
            If s.Parent IsNot Nothing Then e.SetAttribute("parent", s.Parent)
            If Not s.m_backColor.IsEmpty Then e.SetAttribute("back", CStr(s.m_backColor.ToArgb()))
            If Not s.m_foreColor.IsEmpty Then e.SetAttribute("fore", CStr(s.m_foreColor.ToArgb()))
            If s.m_hAlign.HasValue Then e.SetAttribute("hAlign", CStr(CInt(s.m_hAlign.Value)))
            If s.m_vAlign.HasValue Then e.SetAttribute("vAlign", CStr(CInt(s.m_vAlign.Value)))
            If s.m_locked.HasValue Then e.SetAttribute("locked", CStr(s.m_locked.Value))
            If s.m_wordWrap.HasValue Then e.SetAttribute("wrap", CStr(s.m_wordWrap.Value))
            If s.m_font IsNot Nothing Then
                e.SetAttribute("font", s.m_font.Name)
                e.SetAttribute("fontSize", s.m_font.Size.ToString(Inv))
                e.SetAttribute("fontStyle", CStr(CInt(s.m_font.Style)))
            End If
            If s.m_cellType IsNot Nothing Then
                Dim ct As XmlElement = Child(e, "cellType")
                ct.SetAttribute("type", s.m_cellType.GetType().FullName)
                For Each p As Reflection.PropertyInfo In s.m_cellType.GetType().GetProperties()
                    If Not p.CanRead OrElse Not p.CanWrite OrElse Not Simple(p.PropertyType) Then Continue For
                    WriteValue(ct, p.Name, p.GetValue(s.m_cellType, Nothing))
                Next
            End If
            If s.m_border IsNot Nothing Then
                Dim b As XmlElement = Child(e, "border")
                WriteSide(b, "left", s.m_border.Left)
                WriteSide(b, "top", s.m_border.Top)
                WriteSide(b, "right", s.m_border.Right)
                WriteSide(b, "bottom", s.m_border.Bottom)
            End If
        End Sub

        Public Shared Sub WriteGridLine(parent As XmlElement, name As String, line As GridLine)
            If line Is Nothing Then Return
            Dim e As XmlElement = Child(parent, name)
            e.SetAttribute("type", CStr(CInt(line.Type)))
            e.SetAttribute("color", CStr(line.Color.ToArgb()))
        End Sub

        Public Shared Function ReadGridLine(parent As XmlElement, name As String, fallback As GridLine) As GridLine
            Dim e As XmlElement = TryCast(parent(name), XmlElement)
            If e Is Nothing Then Return fallback
            Return New GridLine(CType(CInt(e.GetAttribute("type")), GridLineType), Color.FromArgb(CInt(e.GetAttribute("color"))))
        End Function

        Private Shared Sub WriteSide(parent As XmlElement, name As String, side As FarPoint.Win.ComplexBorderSide)
            If side Is Nothing Then Return
            Dim e As XmlElement = Child(parent, name)
            e.SetAttribute("style", CStr(CInt(side.Style)))
            e.SetAttribute("color", CStr(side.Color.ToArgb()))
            e.SetAttribute("width", CStr(side.Width))
        End Sub

        Private Shared Function Simple(t As Type) As Boolean
            Return t.IsPrimitive OrElse t.IsEnum OrElse t Is GetType(String) OrElse t Is GetType(Decimal) OrElse
                   t Is GetType(Date) OrElse t Is GetType(TimeSpan) OrElse t Is GetType(Color)
        End Function

        Private Shared Sub WriteValue(parent As XmlElement, name As String, v As Object)
            If v Is Nothing OrElse IsDBNull(v) Then Return
            Dim t As Type = v.GetType()
            Dim s As String
            If t Is GetType(Color) Then
                s = CStr(DirectCast(v, Color).ToArgb())
            ElseIf t Is GetType(Date) Then
                s = CDate(v).ToString("o", Inv)
            ElseIf t Is GetType(TimeSpan) Then
                s = DirectCast(v, TimeSpan).ToString("c", Inv)
            ElseIf t.IsEnum Then
                s = Convert.ToInt64(v, Inv).ToString(Inv)
            ElseIf Simple(t) Then
                s = Convert.ToString(v, Inv)
            Else
                Return
            End If
            Dim e As XmlElement = Child(parent, "v")
            e.SetAttribute("n", name)
            e.SetAttribute("t", t.AssemblyQualifiedName)
            e.InnerText = s
        End Sub

        Private Shared Function Child(parent As XmlElement, name As String) As XmlElement
            Dim e As XmlElement = parent.OwnerDocument.CreateElement(name)
            parent.AppendChild(e)
            Return e
        End Function
#End Region

#Region "Reading"
        Public Shared Sub ReadArea(parent As XmlElement, name As String, area As Area)
            Dim e As XmlElement = TryCast(parent(name), XmlElement)
            If e Is Nothing Then Return
            ReadAxis(e, "rows", area.Rows, area, True)
            ReadAxis(e, "columns", area.Columns, area, False)
            ReadStyle(e, "defaultStyle", area.DefaultStyle)
            area.Store.Clear()
            For Each ce As XmlElement In e.SelectNodes("cell")
                Dim d As CellData = area.Data(CInt(ce.GetAttribute("r")), CInt(ce.GetAttribute("c")), True)
                If ce.HasAttribute("rowSpan") Then d.RowSpan = CInt(ce.GetAttribute("rowSpan"))
                If ce.HasAttribute("columnSpan") Then d.ColumnSpan = CInt(ce.GetAttribute("columnSpan"))
                If ce.HasAttribute("styleName") Then d.StyleName = ce.GetAttribute("styleName")
                d.Value = ReadValue(ce, "value")
                If ce("style") IsNot Nothing Then ReadStyle(ce, "style", d.GetStyle())
            Next
            area.SpansChanged()
        End Sub

        Private Shared Sub ReadAxis(parent As XmlElement, name As String, axis As Axis, area As Area, isRow As Boolean)
            Dim e As XmlElement = TryCast(parent(name), XmlElement)
            If e Is Nothing Then Return
            axis.Count = CInt(e.GetAttribute("count"))
            For Each le As XmlElement In e.SelectNodes("line")
                Dim i As Integer = CInt(le.GetAttribute("i"))
                Dim l As LineData = If(i < 0, axis.DefaultLine, axis.Lines(i))
                l.Size = Single.Parse(le.GetAttribute("size"), Inv)
                l.Visible = CBool(le.GetAttribute("visible"))
                l.Resizable = CBool(le.GetAttribute("resizable"))
                l.DataField = le.GetAttribute("dataField")
                l.MergePolicy = CType(CInt(le.GetAttribute("merge")), Model.MergePolicy)
                If le.HasAttribute("lockBackColor") Then l.LockBackColor = Color.FromArgb(CInt(le.GetAttribute("lockBackColor")))
                l.StyleName = If(le.HasAttribute("styleName"), le.GetAttribute("styleName"), Nothing)
                If le("style") IsNot Nothing Then ReadStyle(le, "style", l.GetStyle())
            Next
        End Sub

        Public Shared Sub ReadStyle(parent As XmlElement, name As String, s As NamedStyle)
            Dim e As XmlElement = TryCast(parent(name), XmlElement)
            If e Is Nothing Then Return
            If e.HasAttribute("name") Then s.Name = e.GetAttribute("name")
            If e.HasAttribute("parent") Then s.Parent = e.GetAttribute("parent")
            If e.HasAttribute("back") Then s.BackColor = Color.FromArgb(CInt(e.GetAttribute("back")))
            If e.HasAttribute("fore") Then s.ForeColor = Color.FromArgb(CInt(e.GetAttribute("fore")))
            If e.HasAttribute("hAlign") Then s.HorizontalAlignment = CType(CInt(e.GetAttribute("hAlign")), CellHorizontalAlignment)
            If e.HasAttribute("vAlign") Then s.VerticalAlignment = CType(CInt(e.GetAttribute("vAlign")), CellVerticalAlignment)
            If e.HasAttribute("locked") Then s.Locked = CBool(e.GetAttribute("locked"))
            If e.HasAttribute("wrap") Then s.m_wordWrap = CBool(e.GetAttribute("wrap"))
            If e.HasAttribute("font") Then
                s.Font = New Font(e.GetAttribute("font"), Single.Parse(e.GetAttribute("fontSize"), Inv), CType(CInt(e.GetAttribute("fontStyle")), FontStyle))
            End If
            Dim ct As XmlElement = TryCast(e("cellType"), XmlElement)
            If ct IsNot Nothing Then
                Dim t As Type = GetType(XmlStore).Assembly.GetType(ct.GetAttribute("type"))
                If t IsNot Nothing Then
                    Dim obj As CellType.BaseCellType = DirectCast(Activator.CreateInstance(t), CellType.BaseCellType)
                    For Each ve As XmlElement In ct.SelectNodes("v")
                        Dim p As Reflection.PropertyInfo = t.GetProperty(ve.GetAttribute("n"))
                        If p IsNot Nothing AndAlso p.CanWrite Then p.SetValue(obj, ParseValue(ve), Nothing)
                    Next
                    s.CellType = obj
                End If
            End If
            Dim b As XmlElement = TryCast(e("border"), XmlElement)
            If b IsNot Nothing Then
                s.Border = New FarPoint.Win.ComplexBorder(ReadSide(b, "left"), ReadSide(b, "top"), ReadSide(b, "right"), ReadSide(b, "bottom"))
            End If
        End Sub

        Private Shared Function ReadSide(parent As XmlElement, name As String) As FarPoint.Win.ComplexBorderSide
            Dim e As XmlElement = TryCast(parent(name), XmlElement)
            If e Is Nothing Then Return Nothing
            Return New FarPoint.Win.ComplexBorderSide(CType(CInt(e.GetAttribute("style")), FarPoint.Win.ComplexBorderSideStyle),
                                                      Color.FromArgb(CInt(e.GetAttribute("color")))) With {.Width = CInt(e.GetAttribute("width"))}
        End Function

        Private Shared Function ReadValue(parent As XmlElement, name As String) As Object
            For Each ve As XmlElement In parent.SelectNodes("v")
                If ve.GetAttribute("n") = name Then Return ParseValue(ve)
            Next
            Return Nothing
        End Function

        Private Shared Function ParseValue(ve As XmlElement) As Object
            Dim t As Type = Type.GetType(ve.GetAttribute("t"))
            Dim s As String = ve.InnerText
            If t Is Nothing Then Return s
            If t Is GetType(Color) Then Return Color.FromArgb(CInt(s))
            If t Is GetType(Date) Then Return Date.Parse(s, Inv, DateTimeStyles.RoundtripKind)
            If t Is GetType(TimeSpan) Then Return TimeSpan.ParseExact(s, "c", Inv)
            If t.IsEnum Then Return [Enum].ToObject(t, Long.Parse(s, Inv))
            Return Convert.ChangeType(s, t, Inv)
        End Function
#End Region

    End Class

End Namespace
