Option Explicit On

Imports System.IO.Compression
Imports System.Security

'********************************************************************************
'*  モジュール名 : ExcelOut
'*  処理         : 一覧（スプレッド）の Excel 出力
'*             Excel ブック（.xlsx）は zip の中の XML なので、文字列のセルだけのブックを直接書く
'********************************************************************************
Public Module ExcelOut

    '********************************************************************************
    '*  機能   : 一覧の表示中のシートを Excel ブックに出力する
    '*           1行目に帳票名、次に条件（1行ずつ）、空行、列見出し、表示中の行と列のセルの文字
    '*  ref    : PI_Form...呼出し元画面 , PI_SheetNm...帳票名（シート名・初期ファイル名）
    '*           PI_Spd...一覧 , PI_Joken...条件 , PO_ErrMsg...エラーメッセージ
    '*  Ret    : 0=出力した , -1=キャンセル , -255=エラー
    '********************************************************************************
    Public Function SetExceDirectOut(ByVal PI_Form As Form, ByVal PI_SheetNm As String, ByVal PI_Spd As FpSpread,
                                     ByVal PI_Joken As StringBuilder, ByRef PO_ErrMsg As String) As Integer
        ' The result is preset to the error code, so any exception caught below returns -255. Only
        ' the assignment after the file is written turns it into 0.
        SetExceDirectOut = -255
        Try
            PO_ErrMsg = ""
            Dim strPath As String = ""
            Dim intRtn As Integer = COM08_ShowOpenFileDialog("保存先のファイルを指定してください", PI_SheetNm & ".xlsx",
                                                             FK01.gstrMyTmpDirNm, strPath, PO_ErrMsg)
            ' Any non-zero result from the dialog, such as a cancel, is returned as-is and no file
            ' is written.
            If intRtn <> 0 Then Return intRtn

            ' Only the active sheet is exported.
            Dim sheet As SheetView = PI_Spd.ActiveSheet
            Dim lstRow As New List(Of String())
            lstRow.Add({PI_SheetNm})
            ' CRLF is listed before LF, so a Windows line break splits as one separator. Blank and
            ' whitespace-only lines are dropped.
            For Each strLine As String In PI_Joken.ToString.Split({vbCrLf, vbLf}, StringSplitOptions.None)
                If strLine.Trim <> "" Then lstRow.Add({strLine})
            Next
            ' An empty array writes a row with no cells, giving the blank line between the
            ' conditions and the column headings.
            lstRow.Add({})
            Dim lstCol As New List(Of Integer)
            ' Hidden columns are dropped and the rest are packed to the left, so visible columns
            ' 0, 2 and 5 land in Excel columns A, B and C.
            For c As Integer = 0 To sheet.ColumnCount - 1
                If sheet.Columns(c).Visible Then lstCol.Add(c)
            Next
            For r As Integer = 0 To sheet.ColumnHeader.RowCount - 1
                ' Each column-header row becomes one output row, using the displayed Text of each
                ' cell rather than its value.
                lstRow.Add(lstCol.Select(Function(c) sheet.ColumnHeader.Cells(r, c).Text).ToArray)
            Next
            For r As Integer = 0 To sheet.RowCount - 1
                If sheet.Rows(r).Visible Then lstRow.Add(lstCol.Select(Function(c) sheet.Cells(r, c).Text).ToArray)
            Next

            WriteXlsx(strPath, {New KeyValuePair(Of String, List(Of String()))(PI_SheetNm, lstRow)})
            SetExceDirectOut = 0
        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with its declaring type and method name.
            Dim st As New StackFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        End Try
    End Function

    '********************************************************************************
    '*  機能   : 文字列のセルだけの Excel ブックを書く
    '*  ref    : PI_Path...出力ファイル , PI_Sheets...シート名と行（セルの文字の配列）の並び
    '********************************************************************************
    Friend Sub WriteXlsx(ByVal PI_Path As String, ByVal PI_Sheets As IList(Of KeyValuePair(Of String, List(Of String()))))
        Const C_NS As String = "http://schemas.openxmlformats.org/spreadsheetml/2006/main"
        Const C_REL As String = "http://schemas.openxmlformats.org/officeDocument/2006/relationships"
        Dim parts As New Dictionary(Of String, String)
        Dim sbSheets As New StringBuilder, sbRels As New StringBuilder, sbTypes As New StringBuilder
        ' Sheets are numbered from 1. The same number ii ties together the part name, the rId in
        ' the workbook relationships, the sheetId and the content-type override of each sheet.
        For ii As Integer = 1 To PI_Sheets.Count
            Dim sb As New StringBuilder("<?xml version=""1.0"" encoding=""UTF-8""?><worksheet xmlns=""" & C_NS & """><sheetData>")
            Dim lstRow As List(Of String()) = PI_Sheets(ii - 1).Value
            For r As Integer = 0 To lstRow.Count - 1
                sb.Append("<row r=""" & (r + 1) & """>")
                For c As Integer = 0 To lstRow(r).Length - 1
                    ' Empty cells are skipped. Other cells are written as inline strings, so no
                    ' shared-strings part is needed; the text is escaped, and xml:space preserve
                    ' keeps leading and trailing spaces.
                    If lstRow(r)(c) <> "" Then sb.Append("<c r=""" & ColumnName(c) & (r + 1) & """ t=""inlineStr""><is><t xml:space=""preserve"">" & SecurityElement.Escape(lstRow(r)(c)) & "</t></is></c>")
                Next
                sb.Append("</row>")
            Next
            parts("xl/worksheets/sheet" & ii & ".xml") = sb.Append("</sheetData></worksheet>").ToString
            ' Sheet names are cut to 31 characters, the Excel limit.
            sbSheets.Append("<sheet name=""" & SecurityElement.Escape(Left(PI_Sheets(ii - 1).Key, 31)) & """ sheetId=""" & ii & """ r:id=""rId" & ii & """/>")
            sbRels.Append("<Relationship Id=""rId" & ii & """ Type=""" & C_REL & "/worksheet"" Target=""worksheets/sheet" & ii & ".xml""/>")
            sbTypes.Append("<Override PartName=""/xl/worksheets/sheet" & ii & ".xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.worksheet+xml""/>")
        Next
        parts("[Content_Types].xml") = "<?xml version=""1.0"" encoding=""UTF-8""?><Types xmlns=""http://schemas.openxmlformats.org/package/2006/content-types"">" &
            "<Default Extension=""rels"" ContentType=""application/vnd.openxmlformats-package.relationships+xml""/><Default Extension=""xml"" ContentType=""application/xml""/>" &
            "<Override PartName=""/xl/workbook.xml"" ContentType=""application/vnd.openxmlformats-officedocument.spreadsheetml.sheet.main+xml""/>" & sbTypes.ToString & "</Types>"
        ' The package-level rId1 sits in a separate relationship part from the workbook's rId
        ' numbers, so reusing the number does not clash.
        parts("_rels/.rels") = "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" &
            "<Relationship Id=""rId1"" Type=""" & C_REL & "/officeDocument"" Target=""xl/workbook.xml""/></Relationships>"
        parts("xl/workbook.xml") = "<?xml version=""1.0"" encoding=""UTF-8""?><workbook xmlns=""" & C_NS & """ xmlns:r=""" & C_REL & """><sheets>" & sbSheets.ToString & "</sheets></workbook>"
        parts("xl/_rels/workbook.xml.rels") = "<?xml version=""1.0"" encoding=""UTF-8""?><Relationships xmlns=""http://schemas.openxmlformats.org/package/2006/relationships"">" & sbRels.ToString & "</Relationships>"

        ' File.Create overwrites an existing file. Disposing the archive writes the zip directory
        ' and closes the stream.
        Using zip As New ZipArchive(IO.File.Create(PI_Path), ZipArchiveMode.Create)
            For Each kv As KeyValuePair(Of String, String) In parts
                ' Each part is written as UTF-8 without a byte order mark, matching the encoding
                ' declared in its XML header.
                Using sw As New IO.StreamWriter(zip.CreateEntry(kv.Key).Open(), New UTF8Encoding(False))
                    sw.Write(kv.Value)
                End Using
            Next
        End Using
    End Sub

    ''' <summary>0 -> "A", 26 -> "AA"</summary>
    Private Function ColumnName(ByVal PI_Col As Integer) As String
        Dim strNm As String = ""
        PI_Col += 1
        ' This is bijective base 26. For 27 the loop sees 28 and takes 27 Mod 26 = 1 for B; then
        ' 27 \ 26 = 1 gives A, so the result is AB. An input of 25 gives Z in one pass.
        Do While PI_Col > 0
            strNm = ChrW(AscW("A"c) + (PI_Col - 1) Mod 26) & strNm
            PI_Col = (PI_Col - 1) \ 26
        Loop
        Return strNm
    End Function

End Module
