Option Explicit On

'********************************************************************************
'*  モジュール名 : Com05
'*  処理         : ファイル・フォルダ・INIファイルの共通関数
'*  返り値       : 0=正常 , 15=該当なし , -255=エラー
'********************************************************************************
Public Module Com05

    ''' <summary>
    ''' Code page 932 (Shift-JIS) is used for both reading and writing INI files, so a file written
    ''' by Com05_IniSet reads back with the same encoding.
    ''' </summary>
    Private Const C_INI_ENCODING As Integer = 932

    '********************************************************************************
    '*  機能   : フォルダ名とファイル名からフルパスを作成する
    '*  ref    : PI_Dir...フォルダ , PI_File...ファイル名 , PO_Path...フルパス
    '********************************************************************************
    Public Function Com05_PathBuild(ByVal PI_Dir As String, ByVal PI_File As String, ByRef PO_Path As String) As Integer
        ' The result starts at -255 and changes only after the path is built, so an empty folder
        ' or any exception leaves -255 and PO_Path untouched.
        Com05_PathBuild = -255
        Try
            If PI_Dir Is Nothing OrElse PI_Dir = "" Then Exit Function
            ' Separators are trimmed on both sides so that exactly one separator joins the parts,
            ' e.g. "C:\work\" and "\a.txt" give "C:\work\a.txt". A Nothing file name yields the
            ' folder followed by one separator.
            PO_Path = PI_Dir.TrimEnd("\"c, "/"c) & IO.Path.DirectorySeparatorChar & If(PI_File, "").TrimStart("\"c, "/"c)
            Com05_PathBuild = 0
        Catch ex As Exception
        End Try
    End Function

    '********************************************************************************
    '*  機能   : フルパスをフォルダとファイル名（最後の要素）に分ける
    '********************************************************************************
    Public Function Com05_PathSeparate(ByVal PI_Path As String, ByRef PO_Dir As String, ByRef PO_File As String) As Integer
        Com05_PathSeparate = -255
        Try
            ' Trailing separators are removed first, so "C:\work\sub\" gives folder "C:\work" and
            ' last element "sub".
            Dim strPath As String = If(PI_Path, "").TrimEnd("\"c, "/"c)
            Dim intPos As Integer = strPath.LastIndexOfAny(New Char() {"\"c, "/"c})
            ' A path with no separator left, such as "a.txt", or a root "C:\" after trimming,
            ' returns -255 and leaves both outputs unchanged.
            If intPos < 0 Then Exit Function
            PO_Dir = strPath.Substring(0, intPos)
            PO_File = strPath.Substring(intPos + 1)
            Com05_PathSeparate = 0
        Catch ex As Exception
        End Try
    End Function

    '********************************************************************************
    '*  機能   : フォルダの存在チェック（PI_Create=True なら無い時に作成する）
    '*  Ret    : 0=存在する（作成した） , 15=存在しない , -255=作成失敗
    '********************************************************************************
    Public Function Com05_CheckFolderExist(ByVal PI_Dir As String, ByVal PI_Create As Boolean) As Integer
        Com05_CheckFolderExist = -255
        Try
            ' Return 0 and Return 15 exit directly; only the creation path sets the result through
            ' the function name. An exception from CreateDirectory (bad path, no permission)
            ' leaves -255.
            If IO.Directory.Exists(PI_Dir) Then Return 0
            If Not PI_Create Then Return 15
            IO.Directory.CreateDirectory(PI_Dir)
            Com05_CheckFolderExist = 0
        Catch ex As Exception
        End Try
    End Function

    '********************************************************************************
    '*  機能   : ファイルの存在チェック（PI_Create=True なら無い時に空ファイルを作成する）
    '*  Ret    : 0=存在する（作成した） , 15=存在しない , -255=作成失敗
    '********************************************************************************
    Public Function Com05_CheckFileExist(ByVal PI_File As String, ByVal PI_Create As Boolean) As Integer
        Com05_CheckFileExist = -255
        Try
            If IO.File.Exists(PI_File) Then Return 0
            If Not PI_Create Then Return 15
            ' An empty file is written only when the file does not exist. The containing folder
            ' must already exist; otherwise the write throws and -255 is returned.
            IO.File.WriteAllText(PI_File, "")
            Com05_CheckFileExist = 0
        Catch ex As Exception
        End Try
    End Function

    '********************************************************************************
    '*  機能   : INIファイルから値を取得する
    '*  ref    : PI_Ini...INIファイル , PI_Section...セクション , PI_Key...キー , PO_Value...値
    '*  Ret    : 0=取得 , 15=該当なし（PO_Valueはそのまま） , -255=エラー
    '********************************************************************************
    Public Function Com05_IniGet(ByVal PI_Ini As String, ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_Value As String) As Integer
        Com05_IniGet = -255
        Try
            If Not IO.File.Exists(PI_Ini) Then Return 15
            Dim lines As New List(Of String)(IO.File.ReadAllLines(PI_Ini, Text.Encoding.GetEncoding(C_INI_ENCODING)))
            ' Reading does not need the section-end output, so Nothing is passed for it.
            Dim intIdx As Integer = FindKey(lines, PI_Section, PI_Key, Nothing)
            If intIdx < 0 Then Return 15
            Dim strLine As String = lines(intIdx)
            ' The value is everything after the first "=", trimmed, so "Path = C:\a=b" gives
            ' "C:\a=b".
            PO_Value = strLine.Substring(strLine.IndexOf("="c) + 1).Trim
            Com05_IniGet = 0
        Catch ex As Exception
        End Try
    End Function

    '********************************************************************************
    '*  機能   : INIファイルに値を書き込む（ファイル・セクションが無ければ作成する）
    '*  Ret    : 0=正常 , -255=エラー
    '********************************************************************************
    Public Function Com05_IniSet(ByVal PI_Ini As String, ByVal PI_Section As String, ByVal PI_Key As String, ByVal PI_Value As String) As Integer
        Com05_IniSet = -255
        Try
            Dim enc As Text.Encoding = Text.Encoding.GetEncoding(C_INI_ENCODING)
            Dim lines As New List(Of String)
            If IO.File.Exists(PI_Ini) Then lines.AddRange(IO.File.ReadAllLines(PI_Ini, enc))
            Dim intSectionEnd As Integer
            ' FindKey always sets intSectionEnd (-1 when the section is missing), and together
            ' with intIdx it picks one of the three branches below.
            Dim intIdx As Integer = FindKey(lines, PI_Section, PI_Key, intSectionEnd)
            Dim strLine As String = PI_Key & "=" & PI_Value
            If intIdx >= 0 Then
                ' An existing line is rewritten in place as "key=value", which drops any spaces
                ' around "=" but keeps the line's position in the file.
                lines(intIdx) = strLine
            ElseIf intSectionEnd >= 0 Then
                ' A missing key is inserted right after the section's last non-blank line, before
                ' any blank lines that separate it from the next section.
                lines.Insert(intSectionEnd, strLine)
            Else
                ' A missing section is appended at the end of the file with the key as its only
                ' entry; for a file that did not exist this makes a two-line file.
                lines.Add("[" & PI_Section & "]")
                lines.Add(strLine)
            End If
            ' The whole file is rewritten from the edited line list; every other line keeps its
            ' text.
            IO.File.WriteAllLines(PI_Ini, lines.ToArray, enc)
            Com05_IniSet = 0
        Catch ex As Exception
        End Try
    End Function

    ' キーの行番号を返す（無ければ-1）。PO_SectionEnd にはセクションの最後のキーの次の行（セクションが無ければ-1）
    Private Function FindKey(ByVal PI_Lines As List(Of String), ByVal PI_Section As String, ByVal PI_Key As String, ByRef PO_SectionEnd As Integer) As Integer
        ' Section and key names are compared case-insensitively, ignoring surrounding spaces. Each
        ' section header switches blnIn on or off, so only lines under a matching header are
        ' searched.
        Dim blnIn As Boolean = False
        PO_SectionEnd = -1
        For ii As Integer = 0 To PI_Lines.Count - 1
            Dim strLine As String = PI_Lines(ii).Trim
            If strLine.StartsWith("[") AndAlso strLine.EndsWith("]") Then
                blnIn = String.Compare(strLine.Substring(1, strLine.Length - 2).Trim, PI_Section, True) = 0
                ' A header with no keys yet sets the end right after the header, so an inserted
                ' key lands directly below it.
                If blnIn Then PO_SectionEnd = ii + 1
            ElseIf blnIn AndAlso strLine <> "" Then
                ' Any non-blank line inside the section, including lines without "=", moves the
                ' end point past itself. If the same header appears more than once, keys are
                ' searched under every occurrence and the end point follows the last one.
                PO_SectionEnd = ii + 1
                Dim intEq As Integer = strLine.IndexOf("="c)
                ' intEq > 0 skips lines that start with "=", since they have no key.
                If intEq > 0 AndAlso String.Compare(strLine.Substring(0, intEq).Trim, PI_Key, True) = 0 Then Return ii
            End If
        Next
        Return -1
    End Function

End Module
