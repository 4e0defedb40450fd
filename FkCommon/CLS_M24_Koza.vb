Option Explicit On

'********************************************************************************
'*  クラス名 : CLS_M24_Koza
'*  処理     : 口座マスタ（M24_KOZA）の読込
'*  呼出元   : 024 MDL_D73_001（FB入金インポート：FBデータの入金口座から口座コードを引く）
'********************************************************************************
Public Class CLS_M24_Koza

    ''' <summary>
    ''' Database helper passed to the constructor. Both GetKoza overloads run their SELECT through
    ''' its ExecuteAdapter, and no method here replaces it.
    ''' </summary>
    Private m_Com01 As Com01                                            'インスタンス引き継ぎ用
    ''' <summary>
    ''' Filter that the DataSet overload of GetKoza reads on every call. Callers set its fields
    ''' before calling, and the values carry over between calls because only the constructor resets
    ''' them.
    ''' </summary>
    Public m_Joken As gtypSearch                                        '検索条件

    ''' <summary>口座種別の検索条件（All は条件なし。ほかは M24_KOZA.KOZA_SYU の値）</summary>
    Public Enum enmFindKozaSyu
        ''' <summary>
        ''' Sentinel meaning no filter on KOZA_SYU. Any other value is cast to Integer and compared
        ''' with the column.
        ''' </summary>
        All = -1
    End Enum

    ''' <summary>検索条件（空文字・All は条件にしない）</summary>
    Public Structure gtypSearch
        Public BankCd As String         '銀行コード
        Public SitenCd As String        '支店コード
        Public KozaSyu As enmFindKozaSyu '口座種別
        Public KozaNo As String         '口座番号（先頭の 0 を除いた番号とも一致させる）
        Public Sub Initialize()
            BankCd = ""
            SitenCd = ""
            KozaSyu = enmFindKozaSyu.All
            KozaNo = ""
        End Sub
    End Structure

    ''' <summary>口座 1 件</summary>
    Public Structure gtypKoza
        Public KOZA_CD As String        '口座コード
        Public KOZA_NM As String        '口座名
        Public BANK_CD As String        '銀行コード
        Public SITEN_CD As String       '支店コード
        Public KOZA_SYU As Integer      '口座種別
        Public KOZA_NO As String        '口座番号
    End Structure

    ''' <summary>
    ''' A helper is required. Passing Nothing throws at once, so the failure does not wait for the
    ''' first query.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M24_Koza初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        m_Joken.Initialize()
    End Sub

    '********************************************************************************
    '機能      : 検索条件に合う口座をリストで返す
    '戻り値    : 0:該当あり 15:該当なし -255:エラー
    '********************************************************************************
    Public Function GetKoza(ByRef PO_List As List(Of gtypKoza), ByRef PO_ErrMsg As String) As Integer
        Dim ds As New DataSet
        ' The list is cleared before the query, so a result of 15 or -255 returns an empty list
        ' and no rows from an earlier call.
        PO_List.Clear()
        ' The SQL runs in the DataSet overload with an empty table name. The rows of the first
        ' table are then turned into structures in KOZA_CD order, and any nonzero code is passed
        ' on unchanged.
        Dim rc As Integer = GetKoza(ds, "", PO_ErrMsg)
        If rc <> 0 Then Return rc
        For Each dr As DataRow In ds.Tables(0).Rows
            Dim rec As New gtypKoza
            rec.KOZA_CD = CStr(dr("KOZA_CD")).Trim
            rec.KOZA_NM = CStr(dr("KOZA_NM")).Trim
            rec.BANK_CD = CStr(dr("BANK_CD")).Trim
            rec.SITEN_CD = CStr(dr("SITEN_CD")).Trim
            rec.KOZA_SYU = CInt(dr("KOZA_SYU"))
            rec.KOZA_NO = CStr(dr("KOZA_NO")).Trim
            PO_List.Add(rec)
        Next
        Return 0
    End Function

    '********************************************************************************
    '機能      : 検索条件に合う口座を PO_ds のテーブル PI_TableNm に読み込む
    '戻り値    : 0:該当あり 15:該当なし -255:エラー
    '********************************************************************************
    Public Function GetKoza(ByRef PO_ds As DataSet, ByVal PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Dim sb As New System.Text.StringBuilder
        Dim prm As New List(Of Object)

        PO_ErrMsg = ""
        Try
            ' Every search is limited to the current company code in @p0. Each optional filter
            ' below adds an AND condition.
            sb.Append("SELECT KOZA_CD, KOZA_NM, BANK_CD, SITEN_CD, KOZA_SYU, KOZA_NO FROM M24_KOZA WHERE KAISYA_CD = @p0 ")
            prm.Add(FK01.gstrKaiCd)
            With m_Joken
                If .BankCd <> "" Then
                    ' Each placeholder gets its number from prm.Count just before its value is
                    ' added, so the name @pN always matches position N in the parameter array.
                    sb.Append(" AND BANK_CD = @p" & prm.Count)
                    prm.Add(.BankCd)
                End If
                If .SitenCd <> "" Then
                    sb.Append(" AND SITEN_CD = @p" & prm.Count)
                    prm.Add(.SitenCd)
                End If
                If .KozaSyu <> enmFindKozaSyu.All Then
                    sb.Append(" AND KOZA_SYU = @p" & prm.Count)
                    prm.Add(CInt(.KozaSyu))
                End If
                If .KozaNo <> "" Then
                    ' The number matches either as given or with its leading zeros removed. KozaNo
                    ' "0012345" binds "0012345" and then "12345", so either form stored in KOZA_NO
                    ' is found. With BankCd also set, these two values become @p2 and @p3.
                    sb.Append(" AND (KOZA_NO = @p" & prm.Count & " OR KOZA_NO = @p" & (prm.Count + 1) & ")")
                    prm.Add(.KozaNo)
                    prm.Add(.KozaNo.TrimStart("0"c))
                End If
            End With
            sb.Append(" ORDER BY KOZA_CD")

            ' Ok maps to 0 and Inv maps to 15, the codes the header gives for found and not found.
            ' Any other outcome sets a fixed message and returns -255.
            Select Case m_Com01.ExecuteAdapter(sb.ToString, PO_ds, PI_TableNm, prm.ToArray)
                Case Com01Def.Com01Err.Ok
                    Return 0
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "口座マスタの読み込みに失敗しました。"
                    Return -255
            End Select

        Catch ex As Exception
            ' An exception also returns -255. Its message is followed by the declaring type and
            ' the method name taken from the current stack frame.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
            Return -255
        End Try
    End Function

End Class
