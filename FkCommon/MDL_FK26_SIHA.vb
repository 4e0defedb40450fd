Option Explicit On

'********************************************************************************
'*  モジュール名 : MDL_FK26_SIHA
'*  処理         : 支払先の抽出（データ削除 C30 が使う）
'*                 gusrFK26_Joken の締日・支払先コード範囲で支払先を読み、締日時点の支払残高
'*                 （支払先残高マスタ M64 の繰越 + 繰越日の翌日から締日までの支払先支払累計 R22）を
'*                 gdtFK26_Sihsk（SIHSK_CD, KONZAN）に入れる
'*                 （請求先側の MDL_FK26_SEIQ と同じ名前の gusrFK26_Joken を持つので、呼出し元は
'*                   モジュール名を付けて呼ぶ）
'********************************************************************************
Public Module MDL_FK26_SIHA

    ''' <summary>抽出条件</summary>
    Public Structure gtypFK26_Joken
        Public PgId As String           '呼出し元プログラムID
        Public SimeYmd As String        '締日 yyyyMMdd（末日は dd=99 でもよい）
        Public SihskCdFr As String      '支払先コード（開始）。"" は指定なし
        Public SihskCdTo As String      '支払先コード（終了）。"" は指定なし

        Public Sub Initialize()
            PgId = ""
            SimeYmd = ""
            SihskCdFr = ""
            SihskCdTo = ""
        End Sub
    End Structure

    ''' <summary>
    ''' Same call order as the billing side: fill this module's gusrFK26_Joken, call
    ''' FK26_GetData_Sihsk, then read gdtFK26_Sihsk. The table is replaced only when the query
    ''' succeeds.
    ''' </summary>
    Public gusrFK26_Joken As gtypFK26_Joken
    Public gdtFK26_Sihsk As DataTable

    '********************************************************************************
    '*  機能   : gusrFK26_Joken の支払先（他の仕入先から支払先に指定されている仕入先）を読む
    '*  戻り値 : 0 正常（該当なしは 0 件の表） -255 異常（PO_ErrMsg）
    '********************************************************************************
    Public Function FK26_GetData_Sihsk(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New System.Text.StringBuilder
        Dim ds As New DataSet
        ' Starts at -255, so both the early exit and the Catch return an error. 0 is set only
        ' after the table is stored.
        FK26_GetData_Sihsk = -255
        Try
            PO_ErrMsg = ""
            With gusrFK26_Joken
                strSQL.AppendLine("SELECT SH.SIRSK_CD AS SIHSK_CD, ")
                ' KONZAN adds the ZEIOFF + IKKATUZEI of each R22 row to the M64 carry-forward
                ' amount. Only rows with SIH_SIMYMD after the carry-forward date and no later than
                ' @p1 count. A supplier with no M64 row starts from 0 and sums all its R22 rows up
                ' to @p1.
                strSQL.AppendLine(" ISNULL(ZN.ST_SHZN_KIN, 0) + ISNULL((SELECT SUM(R22.ZEIOFF + R22.IKKATUZEI) FROM R22_SIHA AS R22 ")
                strSQL.AppendLine("   WHERE R22.SIHSK_CD = SH.SIRSK_CD AND R22.KAISYA_CD = SH.KAISYA_CD ")
                strSQL.AppendLine("   AND R22.SIH_SIMYMD > ISNULL(ZN.ST_SHZN_YMD, '') AND R22.SIH_SIMYMD <= @p1), 0) AS KONZAN ")
                strSQL.AppendLine("FROM M42_SIRSK AS SH ")
                strSQL.AppendLine(" LEFT JOIN M64_SIHSK_ZAN AS ZN ON ZN.SIHSK_CD = SH.SIRSK_CD AND ZN.KAISYA_CD = SH.KAISYA_CD ")
                strSQL.AppendLine("WHERE SH.KAISYA_CD = @p0 ")
                ' Restricts the result to suppliers referenced as SIHSK_CD by at least one
                ' supplier of the same company.
                strSQL.AppendLine(" AND SH.SIRSK_CD IN (SELECT SR.SIHSK_CD FROM M42_SIRSK AS SR WHERE SR.KAISYA_CD = @p0) ")
                ' Each inclusive bound is added only when given, while @p2 and @p3 are always
                ' bound below.
                If .SihskCdFr <> "" Then strSQL.AppendLine(" AND SH.SIRSK_CD >= @p2 ")
                If .SihskCdTo <> "" Then strSQL.AppendLine(" AND SH.SIRSK_CD <= @p3 ")
                strSQL.AppendLine("ORDER BY SH.SIRSK_CD ")
                ' Positional parameters: company, converted closing date, then the lower and upper
                ' supplier code. A negative result is the only failure signal checked.
                If FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "Sihsk", FK01.gstrKaiCd, Com06_DDto99(.SimeYmd), .SihskCdFr, .SihskCdTo) < 0 Then
                    PO_ErrMsg = "支払先の読み込みに失敗しました"
                    Exit Function
                End If
            End With
            gdtFK26_Sihsk = ds.Tables("Sihsk")
            FK26_GetData_Sihsk = 0
        Catch ex As Exception
            ' The new trace's frame 0 is this method, so the message names its module and method
            ' after the exception text.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbCrLf & st.GetFrame(0).GetMethod.Name
        End Try
    End Function

End Module
