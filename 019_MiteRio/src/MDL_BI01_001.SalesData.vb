''' <summary>
''' Builds and runs one SQL query that lists sales slip lines together with the still-open part of
''' order lines for the current company, filling the caller's DataSet for a checklist.
''' chkUri_GetData assembles the statement in a StringBuilder. It takes its optional date range from
''' m_joken and its company code and excluded item code from FK01, then runs the text through
''' FK01.gcnnMain.ExecuteAdapter. When not running as a batch it also advances the m_frmSyori_chkUri
''' progress form and honours its cancel button, and it reports back through an integer result plus
''' an error message passed ByRef.
''' </summary>
Module MDL_BI01_001
#Region "売上伝票チェックリスト"

    ''' <summary>
    ''' Returns 0 only when the query ran and was not cancelled; every other path, exceptions
    ''' included, keeps the initial -255 and leaves a message in PO_ErrMsg. PO_ds is filled by
    ''' ExecuteAdapter before the cancel check, so after a successful read followed by a cancel it
    ''' can hold rows even though the result is -255.
    ''' </summary>
    Public Function chkUri_GetData(ByRef PO_ds As DataSet, ByRef PO_ErrMsg As String) As Integer

        ' The appended pieces are only fragments of one statement, so the order of the appends is
        ' the order of the SQL; moving a single call breaks the syntax.
        Dim sql As New System.Text.StringBuilder
        ' Compared with 0 after the read, where any negative value counts as failure.
        Dim lngSQLResult As Com01Def.Com01Err     ' SQL実行結果コード

        '初期化
        chkUri_GetData = -255

        Try
            ' Cleared up front so a successful call returns an empty message even if the caller
            ' passed text in.
            PO_ErrMsg = ""
            ' Empties the builder so the statement always starts from nothing.
            sql.Length = 0
            ' Every fragment ends with vbCrLf, so keywords and names at the joins between
            ' fragments stay separated.
            sql.AppendFormat("SELECT " & vbCrLf)

            ' First branch of the UNION ALL gives one row per sales detail line, tagged '売上'. Each
            ' code-plus-name column takes the code from the slip and the name from a master
            ' through ISNULL, so a code with no master row still shows: code A01 with no name
            ' gives 'A01 ' with a trailing space. ARARI is ZEIOFF minus GEN_ZEIOFF per line, so
            ' 1000 and 700 give 300. Column names and positions here fix those of the whole
            ' result.
            sql.AppendFormat(" '売上' AS DATA_KBN, " & vbCrLf)
            '伝票番号
            sql.AppendFormat("D11.DEN_NO AS DEN_NO, " & vbCrLf)
            '行番号
            sql.AppendFormat("D12.LINE_NO AS LINE_NO, " & vbCrLf)

            '会社コードと会社名称
            sql.AppendFormat(" RTRIM(D11.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            '事業所コードと事業所名称
            sql.AppendFormat(" RTRIM(D11.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            '部課コードと部課名称
            sql.AppendFormat(" RTRIM(D11.BUKA_CD) + ' ' + ISNULL(RTRIM(M28.BUKA_NM),'') AS BUKA_CD_NM, " & vbCrLf)
            '担当コードと担当名称
            sql.AppendFormat(" RTRIM(D11.TAN_CD) + ' ' + ISNULL(RTRIM(M29.TAN_NM),'') AS TAN_CD_NM, " & vbCrLf)
            '伝票日付
            sql.AppendFormat(" RTRIM(D11.DEN_YMD) AS DEN_YMD, " & vbCrLf)
            '決済日付
            sql.AppendFormat(" RTRIM(D11.SETL_YMD) AS SETL_YMD, " & vbCrLf)
            '得意先コードと得意先名称    
            sql.AppendFormat(" RTRIM(D11.TOKSK_CD) + ' ' + ISNULL(RTRIM(M32.TOKSK_RM),'') AS TOKSK_CD_RM, " & vbCrLf)
            '得意先分類１コードと得意先分類１名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD1),'') + ' ' + ISNULL(RTRIM(M31_1.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_1, " & vbCrLf)
            '得意先分類２コードと得意先分類２名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD2),'') + ' ' + ISNULL(RTRIM(M31_2.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_2, " & vbCrLf)
            '得意先分類３コードと得意先分類３名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD3),'') + ' ' + ISNULL(RTRIM(M31_3.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_3, " & vbCrLf)
            '得意先分類４コードと得意先分類４名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD4),'') + ' ' + ISNULL(RTRIM(M31_4.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_4, " & vbCrLf)
            '得意先分類５コードと得意先分類５名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD5),'') + ' ' + ISNULL(RTRIM(M31_5.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_5, " & vbCrLf)
            '地区コードと地区名称
            sql.AppendFormat(" RTRIM(D11.TIKU_CD) + ' ' + ISNULL(RTRIM(M27.TIKU_NM),'') AS TIKU_CD_NM, " & vbCrLf)
            '海外区分
            sql.AppendFormat(" CASE ISNULL(M32.GAIKOKU_FL,0) WHEN 0 THEN '国内' WHEN 1 THEN '海外' ELSE '' END AS GAIKOKU_FL, " & vbCrLf)
            '通貨記号
            sql.AppendFormat(" ISNULL(RTRIM(M65.TUKA_KIGO),'') AS TUKA_KIGO, " & vbCrLf)
            '品名コードと品名名称
            sql.AppendFormat(" RTRIM(D12.HIN_CD) + ' ' + ISNULL(RTRIM(M52.HIN_RM),'') AS HIN_CD_RM, " & vbCrLf)
            '品名分類１コードと品名分類１名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD1),'') + ' ' + ISNULL(RTRIM(M51_1.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_1, " & vbCrLf)
            '品名分類２コードと品名分類２名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD2),'') + ' ' + ISNULL(RTRIM(M51_2.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_2, " & vbCrLf)
            '品名分類３コードと品名分類３名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD3),'') + ' ' + ISNULL(RTRIM(M51_3.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_3, " & vbCrLf)
            '品名分類４コードと品名分類４名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD4),'') + ' ' + ISNULL(RTRIM(M51_4.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_4, " & vbCrLf)
            '品名分類５コードと品名分類５名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD5),'') + ' ' + ISNULL(RTRIM(M51_5.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_5, " & vbCrLf)
            '品名分類６コードと品名分類６名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD6),'') + ' ' + ISNULL(RTRIM(M51_6.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_6, " & vbCrLf)
            '仕入先コードと仕入先名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.SIRSK_CD),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_RM),'') AS SIRSK_CD_RM, " & vbCrLf)

            '数量
            sql.AppendFormat(" D12.SUR AS SUR, " & vbCrLf)
            '税額除
            sql.AppendFormat(" D12.ZEIOFF AS ZEIOFF, " & vbCrLf)
            '元税額除
            sql.AppendFormat(" D12.GEN_ZEIOFF AS GEN_ZEIOFF, " & vbCrLf)
            '粗利
            sql.AppendFormat(" D12.ZEIOFF - D12.GEN_ZEIOFF AS ARARI, " & vbCrLf)
            '外貨
            sql.AppendFormat(" D12.GAI_KIN AS GAI_KIN " & vbCrLf)


            ' D11 is the root of a chain of LEFT JOINs, so a missing master row never drops a slip
            ' line; it only yields empty name text.
            sql.AppendFormat("FROM " & vbCrLf)

            sql.AppendFormat(" D11_URI_HD AS D11 " & vbCrLf)

            ' The company master is matched on company code alone; each master joined after it
            ' also matches KAISYA_CD, so a code belonging to another company is not picked up.
            sql.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            sql.AppendFormat("  D11.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M28_BUKA AS M28 ON " & vbCrLf)
            sql.AppendFormat("  D11.BUKA_CD = M28.BUKA_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M28.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M29_TANTO AS M29 ON " & vbCrLf)
            sql.AppendFormat("  D11.TAN_CD = M29.TAN_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M29.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M32_TOKSK AS M32_S ON " & vbCrLf)
            sql.AppendFormat("  D11.SEQSK_CD = M32_S.TOKSK_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M32_S.KAISYA_CD " & vbCrLf)

            ' M32 supplies the customer name, the five classification codes and GAIKOKU_FL. The
            ' SELECT turns a missing or null flag into 0 and shows 国内, shows 海外 for 1, and gives
            ' an empty string for any other value.
            sql.AppendFormat(" LEFT JOIN M32_TOKSK AS M32 ON " & vbCrLf)
            sql.AppendFormat("  D11.TOKSK_CD = M32.TOKSK_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M32.KAISYA_CD " & vbCrLf)

            ' All five customer classifications live in one table, so each copy is narrowed by
            ' TOKSK_BNR_KBN to the slot number, 1 to 5, of the code column it joins. Without that
            ' condition a code used in several slots could match several rows and repeat the line.
            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_1 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD1 = M31_1.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_1.TOKSK_BNR_KBN = 1 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_1.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_2 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD2 = M31_2.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_2.TOKSK_BNR_KBN = 2 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_2.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_3 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD3 = M31_3.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_3.TOKSK_BNR_KBN = 3 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_3.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_4 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD4 = M31_4.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_4.TOKSK_BNR_KBN = 4 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_4.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_5 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD5 = M31_5.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_5.TOKSK_BNR_KBN = 5 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_5.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M27_TIKU AS M27 ON " & vbCrLf)
            sql.AppendFormat("  D11.TIKU_CD = M27.TIKU_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M27.KAISYA_CD " & vbCrLf)

            ' A slip whose currency has no M65 row shows an empty TUKA_KIGO.
            sql.AppendFormat(" LEFT JOIN M65_TUKA AS M65 ON " & vbCrLf)
            sql.AppendFormat("  D11.TUKA_CD = M65.TUKA_CD AND " & vbCrLf)
            sql.AppendFormat("  D11.KAISYA_CD = M65.KAISYA_CD " & vbCrLf)

            ' The comma makes D12 a cross-joined table that is tied to D11 only by the KAISYA_CD
            ' and DATA_NO tests in the WHERE clause. Those tests must stay, or every header pairs
            ' with every detail line. The LEFT JOINs that follow hang off D12.
            sql.AppendFormat(" ,D12_URI_BD AS D12 " & vbCrLf)

            ' The item master is keyed by the detail line's item code; its six classification
            ' codes and its supplier code feed the joins below.
            sql.AppendFormat(" LEFT JOIN M52_HIN AS M52 ON " & vbCrLf)
            sql.AppendFormat("  D12.HIN_CD = M52.HIN_CD AND " & vbCrLf)
            sql.AppendFormat("  D12.KAISYA_CD = M52.KAISYA_CD " & vbCrLf)

            ' As with customers, HIN_BNR_KBN 1 to 6 fixes which classification slot each copy of
            ' M51_HIN_BNR serves.
            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_1 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD1 = M51_1.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_1.HIN_BNR_KBN = 1 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_1.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_2 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD2 = M51_2.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_2.HIN_BNR_KBN = 2 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_2.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_3 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD3 = M51_3.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_3.HIN_BNR_KBN = 3 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_3.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_4 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD4 = M51_4.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_4.HIN_BNR_KBN = 4 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_4.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_5 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD5 = M51_5.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_5.HIN_BNR_KBN = 5 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_5.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_6 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD6 = M51_6.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_6.HIN_BNR_KBN = 6 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_6.KAISYA_CD " & vbCrLf)

            ' The supplier is reached through the item master rather than the slip, so a line
            ' whose item is missing from M52 also gets an empty supplier.
            sql.AppendFormat(" LEFT JOIN M42_SIRSK AS M42 ON " & vbCrLf)
            sql.AppendFormat("  M52.SIRSK_CD = M42.SIRSK_CD AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M42.KAISYA_CD " & vbCrLf)


            ' The fixed conditions below are always appended, so each optional date test can end
            ' with AND without leaving a dangling operator.
            sql.AppendFormat("WHERE " & vbCrLf)
            '条件文のセット
            If m_joken.DenYmdFr <> "" Then
                ' Lower bound on slip date, added only when m_joken.DenYmdFr is non-empty; single
                ' quotes are doubled so the value stays inside its SQL string literal. An empty
                ' value leaves the range open at that end.
                sql.AppendFormat("D11.DEN_YMD >= '" & Replace(m_joken.DenYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If
            If m_joken.DenYmdTo <> "" Then
                ' Inclusive upper bound under the same rule; with both bounds empty, every slip
                ' date passes.
                sql.AppendFormat("D11.DEN_YMD <= '" & Replace(m_joken.DenYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            ' Pairs each header with its own detail lines, completing the comma join above.
            sql.AppendFormat(" D11.KAISYA_CD = D12.KAISYA_CD AND " & vbCrLf) '会社コード
            sql.AppendFormat(" D11.DATA_NO = D12.DATA_NO AND " & vbCrLf)
            ' Lines with a blank item code are left out.
            sql.AppendFormat(" D12.HIN_CD <>  '' AND " & vbCrLf)
            ' Lines whose item code equals FK01.gunyZEI_CD are excluded too, with that value
            ' quoted the same way as the dates.
            sql.AppendFormat(" D12.HIN_CD <>  '" & Replace(FK01.gunyZEI_CD, "'", "''") & "' AND " & vbCrLf)
            ' Limits the sales branch to the company held in FK01.gstrKaiCd.
            sql.AppendFormat(" D11.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' " & vbCrLf) '会社コード



            ' UNION ALL keeps duplicate rows and requires the second SELECT to give the same
            ' number of columns, in the same order and of compatible types; the output names are
            ' taken from the first branch.
            sql.AppendFormat(" UNION ALL " & vbCrLf)

            sql.AppendFormat(" SELECT " & vbCrLf)

            ' Second branch lists open order lines tagged '受注'. DEN_YMD carries the line's
            ' delivery date, and an empty one is replaced by a string of spaces. SETL_YMD is
            ' always empty and ARARI always 0 here. Quantity and amounts are what remains after
            ' subtracting the sales lines linked to the order line: ordered 10 with 4 sold gives
            ' 6, and with nothing linked ISNULL turns the missing sum into 0, so all 10 show.
            sql.AppendFormat(" '受注' AS DATA_KBN, " & vbCrLf)
            '伝票番号
            sql.AppendFormat("D06.JYU_NO AS DEN_NO, " & vbCrLf)
            '行番号
            sql.AppendFormat("D07.LINE_NO AS LINE_NO, " & vbCrLf)

            '会社コードと会社名称
            sql.AppendFormat(" RTRIM(D06.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbCrLf)
            '事業所コードと事業所名称
            sql.AppendFormat(" RTRIM(D06.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbCrLf)
            '部課コードと部課名称
            sql.AppendFormat(" RTRIM(D06.BUKA_CD) + ' ' + ISNULL(RTRIM(M28.BUKA_NM),'') AS BUKA_CD_NM, " & vbCrLf)
            '担当コードと担当名称
            sql.AppendFormat(" RTRIM(D06.TAN_CD) + ' ' + ISNULL(RTRIM(M29.TAN_NM),'') AS TAN_CD_NM, " & vbCrLf)
            '伝票日付
            sql.AppendFormat(" CASE RTRIM(D07.NOUKI_YMD) WHEN '' THEN '        ' ELSE RTRIM(D07.NOUKI_YMD) END AS DEN_YMD, " & vbCrLf)
            '決済日付
            sql.AppendFormat(" '' AS SETL_YMD, " & vbCrLf)

            '得意先コードと得意先名称    
            sql.AppendFormat(" RTRIM(D06.TOKSK_CD) + ' ' + ISNULL(RTRIM(M32.TOKSK_RM),'') AS TOKSK_CD_RM, " & vbCrLf)
            '得意先分類１コードと得意先分類１名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD1),'') + ' ' + ISNULL(RTRIM(M31_1.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_1, " & vbCrLf)
            '得意先分類２コードと得意先分類２名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD2),'') + ' ' + ISNULL(RTRIM(M31_2.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_2, " & vbCrLf)
            '得意先分類３コードと得意先分類３名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD3),'') + ' ' + ISNULL(RTRIM(M31_3.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_3, " & vbCrLf)
            '得意先分類４コードと得意先分類４名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD4),'') + ' ' + ISNULL(RTRIM(M31_4.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_4, " & vbCrLf)
            '得意先分類５コードと得意先分類５名称
            sql.AppendFormat(" ISNULL(RTRIM(M32.TOKSK_BNR_CD5),'') + ' ' + ISNULL(RTRIM(M31_5.TOKSK_BNR_NM),'') AS TOKSK_BNR_CD_NM_5, " & vbCrLf)
            '地区コードと地区名称
            sql.AppendFormat(" RTRIM(D06.TIKU_CD) + ' ' + ISNULL(RTRIM(M27.TIKU_NM),'') AS TIKU_CD_NM, " & vbCrLf)
            '海外区分
            sql.AppendFormat(" CASE ISNULL(M32.GAIKOKU_FL,0) WHEN 0 THEN '国内' WHEN 1 THEN '海外' ELSE '' END AS GAIKOKU_FL, " & vbCrLf)
            '通貨記号
            sql.AppendFormat(" ISNULL(RTRIM(M65.TUKA_KIGO),'') AS TUKA_KIGO, " & vbCrLf)
            '品名コードと品名名称
            sql.AppendFormat(" RTRIM(D07.HIN_CD) + ' ' + ISNULL(RTRIM(M52.HIN_RM),'') AS HIN_CD_RM, " & vbCrLf)
            '品名分類１コードと品名分類１名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD1),'') + ' ' + ISNULL(RTRIM(M51_1.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_1, " & vbCrLf)
            '品名分類２コードと品名分類２名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD2),'') + ' ' + ISNULL(RTRIM(M51_2.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_2, " & vbCrLf)
            '品名分類３コードと品名分類３名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD3),'') + ' ' + ISNULL(RTRIM(M51_3.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_3, " & vbCrLf)
            '品名分類４コードと品名分類４名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD4),'') + ' ' + ISNULL(RTRIM(M51_4.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_4, " & vbCrLf)
            '品名分類５コードと品名分類５名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD5),'') + ' ' + ISNULL(RTRIM(M51_5.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_5, " & vbCrLf)
            '品名分類６コードと品名分類６名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.HIN_BNR_CD6),'') + ' ' + ISNULL(RTRIM(M51_6.HIN_BNR_NM),'') AS HIN_BNR_CD_NM_6, " & vbCrLf)
            '仕入先コードと仕入先名称
            sql.AppendFormat(" ISNULL(RTRIM(M52.SIRSK_CD),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_RM),'') AS SIRSK_CD_RM, " & vbCrLf)

            '数量
            sql.AppendFormat(" D07.SUR - ISNULL(SYUKKA.URI_SUR,0) AS SUR, " & vbCrLf)
            '税額除
            sql.AppendFormat(" D07.ZEIOFF - ISNULL(SYUKKA.URI_ZEIOFF,0) AS ZEIOFF, " & vbCrLf)
            '元税額除
            sql.AppendFormat(" D07.GEN_ZEIOFF - ISNULL(SYUKKA.URI_GEN_ZEIOFF,0) AS GEN_ZEIOFF, " & vbCrLf)
            '粗利
            sql.AppendFormat(" 0 AS ARARI, " & vbCrLf)
            '外貨
            sql.AppendFormat(" D07.GAI_KIN  - ISNULL(SYUKKA.URI_GAI_KIN,0) AS GAI_KIN " & vbCrLf)


            sql.AppendFormat("FROM " & vbCrLf)

            ' The order header D06 is the root here, carrying the same master joins as the sales
            ' branch but keyed by D06 columns.
            sql.AppendFormat(" D06_JYU_HD AS D06 " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M02_KAISYA AS M02 ON " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M02.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbCrLf)
            sql.AppendFormat("  D06.JIGYOU_CD = M20.JIGYOU_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M20.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M28_BUKA AS M28 ON " & vbCrLf)
            sql.AppendFormat("  D06.BUKA_CD = M28.BUKA_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M28.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M29_TANTO AS M29 ON " & vbCrLf)
            sql.AppendFormat("  D06.TAN_CD = M29.TAN_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M29.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M32_TOKSK AS M32_S ON " & vbCrLf)
            sql.AppendFormat("  D06.SEQSK_CD = M32_S.TOKSK_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M32_S.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M32_TOKSK AS M32 ON " & vbCrLf)
            sql.AppendFormat("  D06.TOKSK_CD = M32.TOKSK_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M32.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_1 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD1 = M31_1.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_1.TOKSK_BNR_KBN = 1 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_1.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_2 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD2 = M31_2.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_2.TOKSK_BNR_KBN = 2 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_2.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_3 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD3 = M31_3.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_3.TOKSK_BNR_KBN = 3 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_3.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_4 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD4 = M31_4.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_4.TOKSK_BNR_KBN = 4 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_4.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M31_TOKSK_BNR AS M31_5 ON " & vbCrLf)
            sql.AppendFormat("  M32.TOKSK_BNR_CD5 = M31_5.TOKSK_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M31_5.TOKSK_BNR_KBN = 5 AND " & vbCrLf)
            sql.AppendFormat("  M32.KAISYA_CD = M31_5.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M27_TIKU AS M27 ON " & vbCrLf)
            sql.AppendFormat("  D06.TIKU_CD = M27.TIKU_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M27.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M65_TUKA AS M65 ON " & vbCrLf)
            sql.AppendFormat("  D06.TUKA_CD = M65.TUKA_CD AND " & vbCrLf)
            sql.AppendFormat("  D06.KAISYA_CD = M65.KAISYA_CD " & vbCrLf)

            ' D07 is cross-joined like D12 above and tied to D06 only by the KAISYA_CD and
            ' JDATA_NO tests in the WHERE clause.
            sql.AppendFormat(" ,D07_JYU_BD AS D07 " & vbCrLf)


            ' The derived table SYUKKA sums sales detail amounts linked to each order line through
            ' D08_JYU_SYUKKA, matching on sales DATA_NO, MEI_SEQ and company. Grouping by company,
            ' JDATA_NO and JMEI_SEQ yields at most one row per order line, so this LEFT JOIN never
            ' repeats an order line.
            sql.AppendFormat(" LEFT JOIN (SELECT D08_SYU.KAISYA_CD, " & vbCrLf)
            sql.AppendFormat("   D08_SYU.JDATA_NO AS JDATA_NO, D08_SYU.JMEI_SEQ AS JMEI_SEQ, " & vbCrLf)
            sql.AppendFormat("   SUM(D12_SYU.SUR) AS URI_SUR, SUM(D12_SYU.ZEIOFF) AS URI_ZEIOFF ," & vbCrLf)
            sql.AppendFormat("    SUM(D12_SYU.GEN_ZEIOFF) AS URI_GEN_ZEIOFF , " & vbCrLf)
            sql.AppendFormat("    SUM(D12_SYU.GAI_KIN) AS URI_GAI_KIN " & vbCrLf)
            sql.AppendFormat("   FROM D08_JYU_SYUKKA AS D08_SYU, " & vbCrLf)
            sql.AppendFormat("        D12_URI_BD AS D12_SYU " & vbCrLf)
            sql.AppendFormat("   WHERE" & vbCrLf)
            sql.AppendFormat("   D08_SYU.URI_DATA_NO = D12_SYU.DATA_NO AND " & vbCrLf)
            sql.AppendFormat("   D08_SYU.MEI_SEQ =  D12_SYU.MEI_SEQ AND " & vbCrLf)
            sql.AppendFormat("   D08_SYU.KAISYA_CD = D12_SYU.KAISYA_CD AND " & vbCrLf)
            ' The subquery applies its own company filter in addition to the outer one.
            sql.AppendFormat("   D08_SYU.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' " & vbCrLf)
            sql.AppendFormat("   GROUP BY D08_SYU.KAISYA_CD,D08_SYU.JDATA_NO, D08_SYU.JMEI_SEQ) AS SYUKKA ON " & vbCrLf)
            ' Links each order line to its summed sales by order data number and line sequence; a
            ' line with no linked sales gets NULLs, which the SELECT turns into 0.
            sql.AppendFormat("  D07.JDATA_NO = SYUKKA.JDATA_NO AND " & vbCrLf)
            sql.AppendFormat("  D07.JMEI_SEQ = SYUKKA.JMEI_SEQ AND " & vbCrLf)
            sql.AppendFormat("  D07.KAISYA_CD = SYUKKA.KAISYA_CD " & vbCrLf)

            ' Item, classification and supplier joins repeat those of the sales branch, now keyed
            ' by D07.
            sql.AppendFormat(" LEFT JOIN M52_HIN AS M52 ON " & vbCrLf)
            sql.AppendFormat("  D07.HIN_CD = M52.HIN_CD AND " & vbCrLf)
            sql.AppendFormat("  D07.KAISYA_CD = M52.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_1 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD1 = M51_1.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_1.HIN_BNR_KBN = 1 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_1.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_2 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD2 = M51_2.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_2.HIN_BNR_KBN = 2 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_2.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_3 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD3 = M51_3.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_3.HIN_BNR_KBN = 3 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_3.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_4 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD4 = M51_4.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_4.HIN_BNR_KBN = 4 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_4.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_5 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD5 = M51_5.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_5.HIN_BNR_KBN = 5 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_5.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M51_HIN_BNR AS M51_6 ON " & vbCrLf)
            sql.AppendFormat("  M52.HIN_BNR_CD6 = M51_6.HIN_BNR_CD AND " & vbCrLf)
            sql.AppendFormat("  M51_6.HIN_BNR_KBN = 6 AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M51_6.KAISYA_CD " & vbCrLf)

            sql.AppendFormat(" LEFT JOIN M42_SIRSK AS M42 ON " & vbCrLf)
            sql.AppendFormat("  M52.SIRSK_CD = M42.SIRSK_CD AND " & vbCrLf)
            sql.AppendFormat("  M52.KAISYA_CD = M42.KAISYA_CD " & vbCrLf)


            ' Same WHERE layout as the sales branch: optional date bounds, each ending in AND,
            ' then fixed conditions.
            sql.AppendFormat("WHERE " & vbCrLf)
            '条件文のセット
            If m_joken.DenYmdFr <> "" Then
                ' Here the range filters on delivery date NOUKI_YMD rather than slip date, using
                ' the same m_joken values and quote doubling.
                sql.AppendFormat("D07.NOUKI_YMD >= '" & Replace(m_joken.DenYmdFr, "'", "''") & "' AND " & vbCrLf)
            End If
            If m_joken.DenYmdTo <> "" Then
                sql.AppendFormat("D07.NOUKI_YMD <= '" & Replace(m_joken.DenYmdTo, "'", "''") & "' AND " & vbCrLf)
            End If

            sql.AppendFormat(" D06.KAISYA_CD = D07.KAISYA_CD AND " & vbCrLf) '会社コード
            sql.AppendFormat(" D06.JDATA_NO = D07.JDATA_NO AND " & vbCrLf)
            ' Only headers with JYU_STATE 3 and lines whose SYUKKA_FL is not 1 appear; a NULL
            ' SYUKKA_FL makes the <> test unknown, so such a line is dropped too.
            sql.AppendFormat(" D06.JYU_STATE = 3 AND " & vbCrLf)
            sql.AppendFormat(" D07.SYUKKA_FL <> 1 AND " & vbCrLf)
            ' Blank-item and FK01.gunyZEI_CD exclusions match the sales branch.
            sql.AppendFormat(" D07.HIN_CD <>  '' AND " & vbCrLf)
            sql.AppendFormat(" D07.HIN_CD <>  '" & Replace(FK01.gunyZEI_CD, "'", "''") & "' AND " & vbCrLf)
            ' Company filter for the order branch.
            sql.AppendFormat(" D06.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' " & vbCrLf) '会社コード

            ' An ORDER BY after the last SELECT sorts the combined result by output column names:
            ' data kind first, then the customer code-and-name text, slip or order number, and
            ' line number.
            sql.AppendFormat("ORDER BY DATA_KBN,TOKSK_CD_RM, DEN_NO, LINE_NO " & vbCrLf)

            'データの読み込み
            lngSQLResult = FK01.gcnnMain.ExecuteAdapter(sql.ToString, PO_ds, "")
            ' A negative result from ExecuteAdapter is treated as a read failure; Exit Try goes
            ' straight to the end with the return value still -255.
            If lngSQLResult < 0 Then
                PO_ErrMsg = "データの読み込みに失敗しました"
                Exit Try
            End If

            ' In interactive use the progress form is advanced once, and DoEvents lets it process
            ' pending clicks so that a cancel pressed during the query is seen here; batch runs
            ' skip the form entirely.
            If Not m_IsBatch Then
                m_frmSyori_chkUri.CountUp(0)
                System.Windows.Forms.Application.DoEvents()
                ' Cancel is checked only after the query has finished, so it cannot stop the query
                ' itself; it makes the function return -255 with a cancel message.
                If m_frmSyori_chkUri.CancelClicked Then
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If
            End If

            '処理終了
            chkUri_GetData = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message appends the module name
            ' and chkUri_GetData to the exception text; the return value stays -255.
            Dim currentFrame As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentFrame.GetMethod().ReflectedType.ToString() & vbCrLf & currentFrame.GetMethod().Name

        Finally

        End Try


    End Function
#End Region
End Module
