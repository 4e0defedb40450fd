' Builds one SQL query over App_BB11_CartList, runs it, and fills the caller's DataSet with the
' rows whose STATE is Torikomi (2). GetCartList reads its search range from the module-level
' m_Joken, so callers must fill that structure before calling. Text values are placed into quoted
' literals through EscapeSql. Each cart row is joined to the customer, staff, section and product
' masters of company gstrKaiCd, and the query runs through gcnnMain.ExecuteAdapter. The function
' returns 0 on success, or -255 with a message in PO_ErrMsg.
Imports MiteRio.MDL_F90_Main

Module CartListModule



    '****************************************************************************************
    '「カートリスト(BtoBオプション用)検索(抽出)一覧取得」まとめ
    '　更新日：2022/02/17
    '　更新内容：
    '　　新規作成
    '****************************************************************************************
    Public m_Joken As Joken

    ''' <summary>
    ''' Search criteria for GetCartList. An empty field adds no condition. The From/To pairs are
    ''' inclusive bounds compared as strings, and HtuNoAimam is a substring match on HTU_NO.
    ''' </summary>
    Public Structure Joken
        Dim TokskCdFrom As String
        Dim TokskCdTo As String
        Dim HtuYmdFrom As String
        Dim HtuYmdTo As String
        Dim HtuNoAimam As String

        ''' <summary>
        ''' Resets all five criteria to "", so a following GetCartList applies only its fixed
        ''' conditions.
        ''' </summary>
        Sub Initialize()

            TokskCdFrom = ""
            TokskCdTo = ""
            HtuYmdFrom = ""
            HtuYmdTo = ""
            HtuNoAimam = ""

        End Sub
    End Structure

    ''' <summary>
    ''' Doubles each single quote so the value stays inside one '...' literal: O'K becomes O''K.
    ''' Nothing becomes "".
    ''' </summary>
    Private Function EscapeSql(ByVal value As String) As String
        Return If(value, "").Replace("'", "''")
    End Function

    ''' <summary>
    ''' PO_ds receives the result through ExecuteAdapter, and PO_ErrMsg is "" on success.
    ''' </summary>
    Public Function GetCartList(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer
        '********************************************************************************
        '機能      : 「カートリスト(BtoBオプション用)検索(抽出)一覧取得」
        '********************************************************************************
        Dim Rtn As Integer = -255

        Dim strSQL As String

        'ORDER BY句
        Dim strOrderSQL As String = " CL.TOKSK_CD,CL.HTU_YMD,CL.HTU_NO,CL.USER_NAME,CL.RECORD_NO"


        Try

            PO_ErrMsg = ""

            strSQL = ""

            ' ROW_NO counts from 1 in the same order as the final ORDER BY, because both use
            ' strOrderSQL.
            strSQL = strSQL & "SELECT  "

            '行番号(選択用)1からカウント日付順
            strSQL = strSQL & "ROW_NUMBER() OVER (PARTITION BY 1 ORDER BY" & strOrderSQL & " ) AS ROW_NO, "

            ' Every row gets SYORI_FL = 2, the same value the WHERE clause requires in CL.STATE.
            strSQL = strSQL & CStr(enmSyoriFl.Torikomi) & " AS SYORI_FL, "

            'カートリスト
            strSQL = strSQL & "ISNULL(CL.TOKSK_CD,'') AS TOKSK_CD, "
            ' Because the joins are LEFT JOINs, a cart row with no customer master row still
            ' appears, with TOKSK_RM as ''.
            strSQL = strSQL & "ISNULL(M32.TOKSK_RM,'') AS TOKSK_RM, "
            strSQL = strSQL & "ISNULL(CL.HTU_YMD,'') AS HTU_YMD, "
            strSQL = strSQL & "ISNULL(CL.HTU_NO,'') AS HTU_NO, "
            strSQL = strSQL & "ISNULL(CL.USER_NAME,'') AS USER_NAME, "
            strSQL = strSQL & "ISNULL(CL.USER_MAIL,'') AS USER_MAIL, "
            strSQL = strSQL & "ISNULL(CL.RECORD_NO,'') AS RECORD_NO, "
            strSQL = strSQL & "ISNULL(CL.HIN_CD,'') AS HIN_CD, "
            strSQL = strSQL & "ISNULL(CL.OUTHIN_NM,'') AS HIN_NM, "
            strSQL = strSQL & "ISNULL(CL.OUTHIN_NM2,'') AS HIN_NM2, "


            ' Columns wrapped in ISNULL come back as '' or 0. TANKA, KIN, SORYO_KIN, TAX_PROC_FL
            ' and TAX_HSU_FL are not wrapped, so they can still be NULL.
            strSQL = strSQL & "ISNULL(CL.SUR,0) AS SUR, "

            strSQL = strSQL & "ISNULL(CL.TANI_NM,'') AS TANI_NM, "

            ' The tax-inclusive price is used only when the customer's flag is SeiqSoto. A
            ' missing customer row, or a NULL flag, counts as DenUti and gives the
            ' tax-exclusive price.
            strSQL = strSQL & "CASE WHEN ISNULL(M32.TAX_PROC_FL," & CStr(FKDef.genmTaxProcFl.DenUti) & ") = " & CStr(FKDef.genmTaxProcFl.SeiqSoto) & " THEN CL.TANKA_KOMI "
            strSQL = strSQL & " ELSE CL.TANKA_NUKI END AS TANKA, "

            ' The line amount uses the same flag test as TANKA, so unit price and amount always
            ' come from the same tax basis.
            strSQL = strSQL & "CASE WHEN ISNULL(M32.TAX_PROC_FL," & CStr(FKDef.genmTaxProcFl.DenUti) & ") = " & CStr(FKDef.genmTaxProcFl.SeiqSoto) & " THEN CL.KIN_KOMI "
            strSQL = strSQL & " ELSE CL.KIN_NUKI END AS KIN, "


            strSQL = strSQL & "ISNULL(M52.LEAD_TIME,0) AS LEAD_TIME, "
            strSQL = strSQL & "ISNULL(CL.KIBOU_NOUKI_YMD,'') AS KIBOU_NOUKI_YMD, "

            ' KAITOU_NOUKI is always returned as an empty string.
            strSQL = strSQL & "'' AS KAITOU_NOUKI, "

            strSQL = strSQL & "ISNULL(M52.TANI_JUR,0) AS Hin_TANI_JUR, "
            strSQL = strSQL & "ISNULL(CL.KAISYA_NM,'') AS KAISYA_NM, "
            strSQL = strSQL & "ISNULL(CL.BUSYO_NM,'') AS BUSYO_NM, "
            strSQL = strSQL & "ISNULL(CL.TANTO_NAME,'') AS TANTO_NAME, "

            strSQL = strSQL & "ISNULL(CL.POST_NO,'') AS POST_NO, "
            ' KEN_NM and ADR1 are joined with no separator, for example 'X' + 'Y' gives 'XY'. A
            ' NULL part counts as ''.
            strSQL = strSQL & "ISNULL(CL.KEN_NM,'') + ISNULL(CL.ADR1,'') AS ADR1, "
            strSQL = strSQL & "ISNULL(CL.ADR2,'') AS ADR2, "
            strSQL = strSQL & "ISNULL(CL.TELNO,'') AS TELNO, "


            '送料
            strSQL = strSQL & "CASE WHEN ISNULL(M32.TAX_PROC_FL," & CStr(FKDef.genmTaxProcFl.DenUti) & ") = " & CStr(FKDef.genmTaxProcFl.SeiqSoto) & " THEN CL.GOKEI_SORYO_KOMI "
            ' Shipping follows the same flag test, choosing GOKEI_SORYO_KOMI or GOKEI_SORYO_NUKI.
            strSQL = strSQL & " ELSE CL.GOKEI_SORYO_NUKI END AS SORYO_KIN, "

            strSQL = strSQL & "ISNULL(CL.SORYO_KAZEI_URICD,'') AS SORYO_KAZEI_URICD, "
            strSQL = strSQL & "ISNULL(CL.SORYO_ZEIRIT,0) AS SORYO_ZEIRIT, "

            '得意先情報
            strSQL = strSQL & "ISNULL(M32.EIG_TNT_CD,'') AS Tok_EIG_TNT_CD, "
            strSQL = strSQL & "ISNULL(M32.SEQSK_CD,'') AS Tok_SEQSK_CD, "

            strSQL = strSQL & "ISNULL(M32.TOKSK_NM1,'') AS Tok_TOKSK_NM1, "
            strSQL = strSQL & "ISNULL(M32.TOKSK_NM2,'') AS Tok_TOKSK_NM2, "
            ' When the master row is missing, the defaults here and below (None, Down, NotNeed,
            ' StandardCost) match those in typSpdHideFld.Initialize.
            strSQL = strSQL & "ISNULL(M32.GENKAKE_FL," & CStr(FKDef.genmGenKakeFl.None) & ") AS Tok_GENKAKE_FL, "

            'CL側
            strSQL = strSQL & "CL.TAX_PROC_FL AS TAX_PROC_FL, "

            strSQL = strSQL & "ISNULL(M32.KNG_HSU_FL," & CStr(FKDef.genmKngHsuFl.Down) & ") AS Tok_KNG_HSU_FL, "
            'CL側
            strSQL = strSQL & "CL.TAX_HSU_FL AS TAX_HSU_FL, "


            ' M28 is reached through M32, then M29, then M28, so Tok_BUKA_CD is '' if any link in
            ' that chain is missing.
            strSQL = strSQL & "ISNULL(M28.BUKA_CD,'') AS Tok_BUKA_CD, "
            strSQL = strSQL & "ISNULL(M28.JIGYOU_CD,'') AS Tok_JIGYOU_CD, "
            strSQL = strSQL & "ISNULL(M52.ZAIKO_YOUHI," & CStr(FKDef.genmZaikoYouhi.NotNeed) & ") AS Hin_ZAIKO_YOUHI, "
            strSQL = strSQL & "ISNULL(M52.SOUKO_CD,'') AS Hin_SOUKO_CD, "
            strSQL = strSQL & "ISNULL(M52.HIN_SYU_CD_JYU,'') AS Hin_HIN_SYU_CD_JYU, "

            strSQL = strSQL & "ISNULL(CL.KAZEI_URICD,'') AS KAZEI_URICD, "
            'CL側
            strSQL = strSQL & "ISNULL(CL.ZEIRIT,0) AS ZEIRIT, "

            strSQL = strSQL & "ISNULL(M52.GENKA_HOU," & CStr(FKDef.genmGenkaHou.StandardCost) & ") AS Hin_GENKA_HOU, "

            strSQL = strSQL & "ISNULL(M52.HGEN_TNK_NUKI,0) AS Hin_HGEN_TNK_NUKI "


            strSQL = strSQL & "FROM App_BB11_CartList AS CL "
            ' Each join also requires KAISYA_CD = gstrKaiCd, so master rows from other companies
            ' never match.
            strSQL = strSQL & "LEFT JOIN M32_TOKSK AS M32 ON  "
            strSQL = strSQL & "M32.TOKSK_CD = CL.TOKSK_CD AND  "
            strSQL = strSQL & "M32.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' "

            ' M29 adds no columns. It only links the customer's staff code to a section.
            strSQL = strSQL & "LEFT JOIN M29_TANTO AS M29 ON "
            strSQL = strSQL & "M29.TAN_CD = M32.EIG_TNT_CD AND   "
            strSQL = strSQL & "M29.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' "

            strSQL = strSQL & "LEFT JOIN M28_BUKA AS M28 ON  "
            strSQL = strSQL & "M28.BUKA_CD = M29.BUKA_CD AND "
            strSQL = strSQL & "M28.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' "

            strSQL = strSQL & "LEFT JOIN M52_HIN AS M52 ON  "
            strSQL = strSQL & "M52.HIN_CD =CL.HIN_CD AND "
            strSQL = strSQL & "M52.KAISYA_CD = '" & EscapeSql(gstrKaiCd) & "' "

            ' Each optional condition ends with "AND ", and the fixed conditions always follow.
            ' For example, TokskCdFrom "A100" and HtuNoAimam "12" give "CL.TOKSK_CD >= 'A100' AND
            ' CL.HTU_NO LIKE '%12%' AND CL.TOKSK_CD <> '' AND ...".
            strSQL = strSQL & "WHERE  "
            With m_Joken

                If .TokskCdFrom <> "" Then
                    strSQL = strSQL & "CL.TOKSK_CD >= '" & EscapeSql(.TokskCdFrom) & "' AND "
                End If

                If .TokskCdTo <> "" Then
                    strSQL = strSQL & "CL.TOKSK_CD <= '" & EscapeSql(.TokskCdTo) & "' AND "
                End If

                If .HtuYmdFrom <> "" Then
                    strSQL = strSQL & "CL.HTU_YMD >= '" & EscapeSql(.HtuYmdFrom) & "' AND "
                End If

                If .HtuYmdTo <> "" Then
                    strSQL = strSQL & "CL.HTU_YMD <= '" & EscapeSql(.HtuYmdTo) & "' AND "
                End If

                If .HtuNoAimam <> "" Then
                    ' EscapeSql changes only quotes, so a % or _ typed into HtuNoAimam still acts
                    ' as a LIKE wildcard.
                    strSQL = strSQL & "CL.HTU_NO LIKE  '%" & EscapeSql(.HtuNoAimam) & "%' AND "
                End If

                ' Rows with an empty customer code, order number or record number are always
                ' excluded.
                strSQL = strSQL & "CL.TOKSK_CD <> '' AND  "
                '2：取込
                strSQL = strSQL & "CL.STATE = " & CStr(enmSyoriFl.Torikomi) & " AND "
                strSQL = strSQL & "CL.HTU_NO <> '' AND  "
                strSQL = strSQL & "CL.RECORD_NO <>''  "

            End With

            strSQL = strSQL & "ORDER BY  "
            strSQL = strSQL & strOrderSQL & " "


            ' A negative result from ExecuteAdapter counts as failure, and Rtn stays -255.
            If gcnnMain.ExecuteAdapter(strSQL.ToString, PO_ds, "") < 0 Then
                PO_ErrMsg = "カートリスト(BotBオプション用)の取得に失敗しました"
                Return Rtn
            End If

            Rtn = 0

        Catch ex As Exception
            'ローカルEXCEPTIONキャッチ
            Dim sf As StackFrame = (New StackTrace).GetFrame(0)
            ' The message holds the exception text, then the module type and the method name of
            ' the current frame. Rtn stays -255.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        End Try
        Return Rtn

    End Function

End Module
