Option Explicit On

'********************************************************************************
'*  モジュール名 : Com06
'*  処理         : 文字列・日付の編集共通関数
'*  備考         : 日付文字列は yyyyMMdd（締日の末日は dd=99）または yyyy/MM/dd
'********************************************************************************
Public Module Com06

    Private ReadOnly m_Sjis As Text.Encoding = Text.Encoding.GetEncoding(932)
    Private ReadOnly m_Inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

    ''' <summary>Com06_ToDate が受け取る文字列の形</summary>
    Public Enum DATESTR_TYPE
        YMD = 0          'yyyyMMdd
        SLASH_YMD = 1    'yyyy/MM/dd
        ALL = 2          'yyyy/MM/dd HH:mm:ss
    End Enum

    ''' <summary>ToYMDFormat が返す文字列の形</summary>
    Public Enum FORMAT_DATE_TYPE
        SLASH_YMD = 0    'yyyy/MM/dd
        SLASH_YM = 1     'yyyy/MM
    End Enum

    '********************************************************************************
    '*  機能   : SQLの文字列リテラル用に ' を '' にする（PI_Like=True なら LIKE の % _ [ も無効にする）
    '********************************************************************************
    Public Function Com06_ForSql(ByVal PI_Str As String, ByVal PI_Like As Boolean) As String
        Dim strWork As String = If(PI_Str, "").Replace("'", "''")
        If PI_Like Then
            strWork = strWork.Replace("[", "[[]").Replace("%", "[%]").Replace("_", "[_]")
        End If
        Return strWork
    End Function

    '********************************************************************************
    '*  機能   : 末日指定(yyyyMM99)を実日付(yyyyMMdd)にする。それ以外はそのまま返す
    '********************************************************************************
    Public Function Com06_99toDD(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim
        If strYmd.Length = 8 AndAlso strYmd.EndsWith("99") AndAlso IsNumeric(strYmd) Then
            Dim intYear As Integer = CInt(strYmd.Substring(0, 4))
            Dim intMonth As Integer = CInt(strYmd.Substring(4, 2))
            If intMonth >= 1 AndAlso intMonth <= 12 Then
                Return strYmd.Substring(0, 6) & Date.DaysInMonth(intYear, intMonth).ToString("00")
            End If
        End If
        Return strYmd
    End Function

    '********************************************************************************
    '*  機能   : 月末の日付(yyyyMMdd)を末日指定(yyyyMM99)にする。それ以外はそのまま返す
    '********************************************************************************
    Public Function Com06_DDto99(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Replace("/", "").Trim
        If Com06_CheckYmd(strYmd) = 0 Then
            Dim dtm As Date = Com06_ToDate(strYmd, DATESTR_TYPE.YMD)
            If dtm.Day = Date.DaysInMonth(dtm.Year, dtm.Month) Then Return strYmd.Substring(0, 6) & "99"
        End If
        Return strYmd
    End Function

    '********************************************************************************
    '*  機能   : yyyyMMdd を yyyy/MM/dd にする。8桁でなければそのまま返す
    '********************************************************************************
    Public Function Com06_DayFmt(ByVal PI_Ymd As String) As String
        Dim strYmd As String = If(PI_Ymd, "").Trim
        If strYmd.Length = 8 AndAlso IsNumeric(strYmd) Then
            Return strYmd.Substring(0, 4) & "/" & strYmd.Substring(4, 2) & "/" & strYmd.Substring(6, 2)
        End If
        Return strYmd
    End Function

    '********************************************************************************
    '*  機能   : yyyyMM を yyyy/MM にする。6桁でなければそのまま返す
    '********************************************************************************
    Public Function Com06_DayFmt2(ByVal PI_Ym As String) As String
        Dim strYm As String = If(PI_Ym, "").Trim
        If strYm.Length = 6 AndAlso IsNumeric(strYm) Then Return strYm.Substring(0, 4) & "/" & strYm.Substring(4, 2)
        Return strYm
    End Function

    '********************************************************************************
    '*  機能   : 日付文字列を Date にする（区切りの有無は問わない。ALL は時刻も読む）
    '********************************************************************************
    Public Function Com06_ToDate(ByVal PI_Str As String, ByVal PI_Type As DATESTR_TYPE) As Date
        Dim strDigits As String = New String(If(PI_Str, "").Where(Function(c) Char.IsDigit(c)).ToArray)
        If PI_Type = DATESTR_TYPE.ALL AndAlso strDigits.Length >= 14 Then
            Return Date.ParseExact(strDigits.Substring(0, 14), "yyyyMMddHHmmss", m_Inv)
        End If
        If PI_Type <> DATESTR_TYPE.YMD AndAlso strDigits.Length < 8 Then
            ' yyyy/M/d の様に0埋めされていない場合
            Return Date.Parse(PI_Str.Trim, Globalization.CultureInfo.GetCultureInfo("ja-JP"))
        End If
        Return Date.ParseExact(strDigits.Substring(0, 8), "yyyyMMdd", m_Inv)
    End Function

    '********************************************************************************
    '*  機能   : yyyyMMdd（区切り可）を Date にする
    '********************************************************************************
    Public Function Com06_StrToDate(ByVal PI_Ymd As String) As Date
        Return Com06_ToDate(PI_Ymd, DATESTR_TYPE.YMD)
    End Function

    '********************************************************************************
    '*  機能   : 日付として正しいか（yyyyMMdd または yyyy/MM/dd）
    '*  Ret    : 0=正しい , -1=正しくない
    '********************************************************************************
    Public Function Com06_CheckYmd(ByVal PI_Ymd As String) As Integer
        Dim strYmd As String = If(PI_Ymd, "").Trim
        Dim dtm As Date
        If Date.TryParseExact(strYmd, New String() {"yyyyMMdd", "yyyy/MM/dd"}, m_Inv, Globalization.DateTimeStyles.None, dtm) Then Return 0
        Return -1
    End Function

    '********************************************************************************
    '*  機能   : 日付文字列を指定の形にする（先頭の数字8桁（SLASH_YM は6桁）を使う）
    '********************************************************************************
    Public Function ToYMDFormat(ByVal PI_Str As String, ByVal PI_Type As FORMAT_DATE_TYPE) As String
        Dim strDigits As String = New String(If(PI_Str, "").TakeWhile(Function(c) Char.IsDigit(c) OrElse c = "/"c).Where(Function(c) Char.IsDigit(c)).ToArray)
        Select Case PI_Type
            Case FORMAT_DATE_TYPE.SLASH_YM
                If strDigits.Length < 6 Then Return If(PI_Str, "")
                Return strDigits.Substring(0, 4) & "/" & strDigits.Substring(4, 2)
            Case Else
                If strDigits.Length < 8 Then Return If(PI_Str, "")
                Return Com06_DayFmt(strDigits.Substring(0, 8))
        End Select
    End Function

    '********************************************************************************
    '*  機能   : Nothing / DBNull を空文字にし、それ以外は文字列にする
    '********************************************************************************
    Public Function ConvertNullToStrEmpty(ByVal PI_Value As Object) As String
        If PI_Value Is Nothing OrElse IsDBNull(PI_Value) Then Return ""
        Return CStr(PI_Value)
    End Function

    '********************************************************************************
    '*  機能   : 文字列のバイト数（Shift-JIS）
    '********************************************************************************
    Public Function GetByteLength(ByVal PI_Str As String) As Integer
        Return m_Sjis.GetByteCount(If(PI_Str, ""))
    End Function

    '********************************************************************************
    '*  機能   : 文字列をバイト数（Shift-JIS）で切り出す。全角文字は途中で切らない
    '*  ref    : PI_Len...バイト数 , PI_LR..."L"=左から "R"=右から , PI_Pad...True なら空白で桁を埋める
    '********************************************************************************
    Public Function Com06_StrCut(ByVal PI_Str As String, ByVal PI_Len As Integer, ByVal PI_LR As String, ByVal PI_Pad As Boolean) As String
        Dim chars As New List(Of Char)(If(PI_Str, ""))
        If PI_LR = "R" Then chars.Reverse()
        Dim sb As New List(Of Char)
        Dim intBytes As Integer = 0
        For Each c As Char In chars
            Dim intLen As Integer = m_Sjis.GetByteCount(c.ToString)
            If intBytes + intLen > PI_Len Then Exit For
            sb.Add(c)
            intBytes += intLen
        Next
        If PI_LR = "R" Then sb.Reverse()
        Dim strWork As String = New String(sb.ToArray)
        If PI_Pad AndAlso intBytes < PI_Len Then
            strWork = If(PI_LR = "R", Space(PI_Len - intBytes) & strWork, strWork & Space(PI_Len - intBytes))
        End If
        Return strWork
    End Function

End Module
