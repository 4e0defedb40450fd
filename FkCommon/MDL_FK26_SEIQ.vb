Option Explicit On

'********************************************************************************
'*  モジュール名 : MDL_FK26_SEIQ
'*  処理         : 請求先の抽出（請求書 DL18・データ削除 C30 が使う）
'*                 gusrFK26_Joken の締日・請求先コード範囲で請求先を読み、締日時点の請求残高
'*                 （請求残高マスタ M63 の繰越 + 繰越日の翌日から締日までの得意先請求累計 R12）を
'*                 gdtFK26_Seqsk（SEQSK_CD, SEQSK_NM1, SEIQ_FL, KONZAN）に入れる
'********************************************************************************
Public Module MDL_FK26_SEIQ

    ''' <summary>発行区分</summary>
    Public Enum enmFk26HakkoKbn
        Yet         '未発行
    End Enum

    ''' <summary>除外区分</summary>
    Public Enum enmFk26Jogai
        None        '除外しない
    End Enum

    ''' <summary>抽出条件</summary>
    Public Structure gtypFK26_Joken
        Public PgId As String           '呼出し元プログラムID
        Public SimeYmd As String        '締日 yyyyMMdd（末日は dd=99 でもよい）
        Public SeqskCdFr As String      '請求先コード（開始）。"" は指定なし
        Public SeqskCdTo As String      '請求先コード（終了）。"" は指定なし

        Public Sub Initialize()
            PgId = ""
            SimeYmd = ""
            SeqskCdFr = ""
            SeqskCdTo = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Shared state for the call. Set gusrFK26_Joken first, then call FK26_GetData_Seqsk, then read
    ''' gdtFK26_Seqsk. The table is replaced only on success, so after a failure it still holds the
    ''' previous result or Nothing.
    ''' </summary>
    Public gusrFK26_Joken As gtypFK26_Joken
    Public gdtFK26_Seqsk As DataTable

    '********************************************************************************
    '*  機能   : gusrFK26_Joken の請求先（他の得意先から請求先に指定されている得意先）を読む
    '*  戻り値 : 0 正常（該当なしは 0 件の表） -255 異常（PO_ErrMsg）
    '********************************************************************************
    Public Function FK26_GetData_Seqsk(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As New DataSet
        ' Preset to -255, so both the early Exit Function and the Catch path return an error. Only
        ' the last step of the Try sets 0.
        FK26_GetData_Seqsk = -255
        Try
            PO_ErrMsg = ""
            With gusrFK26_Joken
                strSQL.AppendLine("SELECT SQ.TOKSK_CD AS SEQSK_CD, SQ.TOKSK_NM1 AS SEQSK_NM1, SQ.SEIQ_FL, ")
                ' KONZAN is the M63 carry-forward amount plus each R12 row's ZEIOFF + IKKATUZEI
                ' dated after the carry-forward date and no later than @p1. Example: a
                ' carry-forward of 1,000 and two later rows of 500 and 300 give 1,800. With no M63
                ' row, both ISNULLs apply: the balance starts at 0 and every R12 row up to @p1 is
                ' summed.
                strSQL.AppendLine(" ISNULL(ZN.ST_SEZN_KIN, 0) + ISNULL((SELECT SUM(R12.ZEIOFF + R12.IKKATUZEI) FROM R12_SEIQ AS R12 ")
                strSQL.AppendLine("   WHERE R12.SEQSK_CD = SQ.TOKSK_CD AND R12.KAISYA_CD = SQ.KAISYA_CD ")
                strSQL.AppendLine("   AND R12.SEIQ_YMD > ISNULL(ZN.ST_SEZN_YMD, '') AND R12.SEIQ_YMD <= @p1), 0) AS KONZAN ")
                strSQL.AppendLine("FROM M32_TOKSK AS SQ ")
                strSQL.AppendLine(" LEFT JOIN M63_SEQSK_ZAN AS ZN ON ZN.SEQSK_CD = SQ.TOKSK_CD AND ZN.KAISYA_CD = SQ.KAISYA_CD ")
                strSQL.AppendLine("WHERE SQ.KAISYA_CD = @p0 ")
                ' Keeps only customers that some customer of the same company names as its billing
                ' destination. This can include a customer that names itself.
                strSQL.AppendLine(" AND SQ.TOKSK_CD IN (SELECT TK.SEQSK_CD FROM M32_TOKSK AS TK WHERE TK.KAISYA_CD = @p0) ")
                ' Each bound is an inclusive string comparison and is added only when set. @p2 and
                ' @p3 are still passed below, just unused when their clause is absent.
                If .SeqskCdFr <> "" Then strSQL.AppendLine(" AND SQ.TOKSK_CD >= @p2 ")
                If .SeqskCdTo <> "" Then strSQL.AppendLine(" AND SQ.TOKSK_CD <= @p3 ")
                strSQL.AppendLine("ORDER BY SQ.TOKSK_CD ")
                ' Parameters bind by position as @p0 to @p3: company code, the closing date after
                ' Com06_DDto99, then the lower and upper code. Only a negative result is treated
                ' as failure.
                If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "Seqsk", FK01.gstrKaiCd, Com06_DDto99(.SimeYmd), .SeqskCdFr, .SeqskCdTo) < 0 Then
                    PO_ErrMsg = "請求先の読み込みに失敗しました"
                    Exit Function
                End If
            End With
            gdtFK26_Seqsk = ds.Tables("Seqsk")
            FK26_GetData_Seqsk = 0
        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message adds its type and name
            ' after the exception text.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

End Module
