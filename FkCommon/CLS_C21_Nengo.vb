Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_C21_Nengo
'*  処理     : 年号マスタ（C21_NENGO：年号と開始日）による和暦・西暦の変換
'*  呼出元   : 024 MDL_D73_001（FB入金インポート：FBデータの和暦日付 YYMMDD を西暦にする）
'********************************************************************************
Public Class CLS_C21_Nengo

    ''' <summary>
    ''' The constructor sets this and rejects Nothing; the era query runs on it.
    ''' </summary>
    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用

    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_C21_Nengo初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
    End Sub

    '********************************************************************************
    '機能      : 和暦の年月日（年号なしの YYMMDD）を西暦の年月日（yyyyMMdd）にする
    '
    '引数      : PI_WarekiYmd   - (In)和暦年月日 YYMMDD
    '            PO_SeirekiYmd  - (Out)西暦年月日 yyyyMMdd
    '            PO_ErrMsg      - (Out)エラーメッセージ
    '
    '戻り値    : 0:正常 -255:エラー
    '
    '備考      : 年号は新しいものから順に当てはめ、その年号の期間内で今日より後にならない最初の
    '            ものとする（FBデータの日付は過去の日付のため）。
    '********************************************************************************
    Public Function WarekiYmd_ToSeirekiYmd(ByVal PI_WarekiYmd As String, ByRef PO_SeirekiYmd As String, ByRef PO_ErrMsg As String) As Integer

        Dim ds As New DataSet
        ' Nothing becomes an empty string, which then fails the length check.
        Dim strWareki As String = If(PI_WarekiYmd, "").Trim
        ' Today's date uses the invariant culture, so the plain string comparison with converted
        ' dates follows calendar order.
        Dim strToday As String = Now.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)

        PO_SeirekiYmd = ""
        PO_ErrMsg = ""
        Try
            If strWareki.Length <> 6 OrElse Not IsNumeric(strWareki) Then
                PO_ErrMsg = "和暦の日付が正しくありません。（" & strWareki & "）"
                Return -255
            End If

            ' The query returns the newest era first. The loop depends on this order to pass each
            ' era's start down as the end of the next, older era.
            Select Case m_Com01.ExecuteAdapter("SELECT NENGO_NM, START_YMD FROM C21_NENGO ORDER BY START_YMD DESC", ds, "")
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "年号マスタにデータが登録されていません。"
                    Return -255
                Case Else
                    PO_ErrMsg = "年号マスタの読み込みに失敗しました。"
                    Return -255
            End Select

            ' Eight nines sort after any yyyyMMdd value, so the newest era has no upper bound.
            Dim strEnd As String = "99999999"      '新しい年号の開始日の前日まで
            For Each dr As DataRow In ds.Tables(0).Rows
                Dim strStart As String = CStr(dr("START_YMD")).Trim
                ' Era year 1 is the start year. With a start of 20000401 and input "050312", the
                ' year is 2000 + 5 - 1 = 2004 and the result is 20040312.
                Dim intYear As Integer = CInt(strStart.Substring(0, 4)) + CInt(strWareki.Substring(0, 2)) - 1
                Dim strYmd As String = intYear.ToString("0000") & strWareki.Substring(2, 4)
                ' The candidate date needs a zero result from Com06_CheckYmd, must fall inside
                ' [start, end) of this era, and must not be after today. The first era that passes
                ' wins, and older eras are tried only when newer ones fail.
                If Com06.Com06_CheckYmd(strYmd) = 0 AndAlso strYmd >= strStart AndAlso strYmd < strEnd AndAlso strYmd <= strToday Then
                    PO_SeirekiYmd = strYmd
                    Return 0
                End If
                ' This era's start becomes the exclusive end for the next, older era.
                strEnd = strStart
            Next

            PO_ErrMsg = "和暦の日付を西暦に変換できませんでした。（" & strWareki & "）"
            Return -255

        Catch ex As Exception
            ' GetFrame(0) is this method, so the message names this class and
            ' WarekiYmd_ToSeirekiYmd.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        Finally
            ' Finally runs on every exit, including the early returns inside the Try.
            ds.Dispose()
        End Try

    End Function

End Class
