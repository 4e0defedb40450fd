' Builds the SQL that reads this terminal's stock worktable rows, and then recomputes unit prices
' in the loaded data. The query sums WBI01_ZAIKO_1 rows per company, item, date and item
' attributes, and adds names from the company, item, office, supplier and budget masters. It joins
' a per-date, per-item unit price, and drops rows whose quantities and amount are all zero. The
' query reads the globals gstrTanmatu and gstrKaiCd. chkZai_EditData_Tanka works in place on the
' module field m_ds and relies on the column names the query produces, such as KON_ZAN_SUR,
' KON_ZAN_KIN, TANA_HOU_NM, KNG_HSU_FL and the SORT_KEY columns.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module MDL_BI01_001

    ''' <summary>
    ''' チェックリスト(実棚入)を出力
    ''' </summary>
    Public Function chkZai_SubMakeSql_ReadWk1(ByVal PI_DataType As String, ByVal PI_GroupCd As String) As String

        Dim strSQL As New StringBuilder

        '   帳票用ワークよりデータを読込
        strSQL.Length = 0
        ' The outer SELECT fixes the final column names and order, listing them from the A1
        ' derived table. The columns nested below it are built in this order: aggregate AA, join
        ' the price table ZAI, then filter in the WHERE at the end.
        strSQL.AppendLine("SELECT ")
        strSQL.AppendLine(" SETL_YMD, ")

        strSQL.AppendLine(" KAISYA_CD, ")
        strSQL.AppendLine(" KAISYA_NM, ")
        strSQL.AppendLine(" KAISYA_RM, ")
        strSQL.AppendLine(" KAISYA_CD_NM, ")

        ' These are constants, so every row from this query has SORT_KEY1 = 0, SORT_KEY2 = 0 and
        ' empty group columns. In chkZai_EditData_Tanka, CStr(0) gives "0", so such rows never
        ' enter the SORT_KEY branch there.
        strSQL.AppendLine(" 0 AS SORT_KEY1, ")
        strSQL.AppendLine(" 0 AS SORT_KEY2, ")
        strSQL.AppendLine(" HIN_CD_HIHYOJI, ")
        strSQL.AppendLine(" '' AS GROUP_CD, '' AS GROUP_NM,")

        strSQL.AppendLine(" HIN_CD, HIN_NM, HIN_NM2, HIN_RM, ")
        strSQL.AppendLine(" HIN_CD_NM, HIN_CD_NM_NM2, HIN_CD_RM, ")
        strSQL.AppendLine(" JIGYOU_CD, JIGYOU_NM, JIGYOU_RM,JIGYOU_CD_NM, " & vbNewLine)

        strSQL.AppendLine(" HIN_BNR_CD1, HIN_BNR_NM_1, HIN_BNR_CD_NM_1, ")
        strSQL.AppendLine(" HIN_BNR_CD2, HIN_BNR_NM_2, HIN_BNR_CD_NM_2, ")
        strSQL.AppendLine(" HIN_BNR_CD3, HIN_BNR_NM_3, HIN_BNR_CD_NM_3, ")
        strSQL.AppendLine(" HIN_BNR_CD4, HIN_BNR_NM_4, HIN_BNR_CD_NM_4, ")
        strSQL.AppendLine(" HIN_BNR_CD5, HIN_BNR_NM_5, HIN_BNR_CD_NM_5, ")
        strSQL.AppendLine(" HIN_BNR_CD6, HIN_BNR_NM_6, HIN_BNR_CD_NM_6, ")
        strSQL.AppendLine(" SIRSK_CD, SIRSK_NM1, SIRSK_NM2, SIRSK_RM, ")
        strSQL.AppendLine(" SIRSK_CD_NM1, SIRSK_CD_NM1_NM2,SIRSK_CD_RM, ")
        strSQL.AppendLine(" NEN_YSN_URI, NEN_YSN_ARARI, ")

        strSQL.AppendLine(" HIRI_SUR,")
        strSQL.AppendLine(" TANA_HOU_NM,")
        strSQL.AppendLine(" TANKA,")
        strSQL.AppendLine(" ZEN_ZAN_SUR,")
        strSQL.AppendLine(" SIR_SUR,")
        strSQL.AppendLine(" URI_SUR,")
        strSQL.AppendLine(" NYU_SUR,")
        strSQL.AppendLine(" SYU_SUR,")
        strSQL.AppendLine(" KON_ZAN_SUR,")
        strSQL.AppendLine(" KON_ZAN_KIN,")

        '20140115 ケース単価の追加
        strSQL.AppendLine(" CASE_TANKA,")
        ' The case quantity columns are always NULL here, while CASE_TANKA and CASE_KON_ZAN_KIN
        ' carry real values from ZAI and AA.
        strSQL.AppendLine(" Null AS CASE_ZEN_ZAN_SUR,")
        strSQL.AppendLine(" Null AS CASE_SIR_SUR,")
        strSQL.AppendLine(" Null AS CASE_URI_SUR,")
        strSQL.AppendLine(" Null AS CASE_NYU_SUR,")
        strSQL.AppendLine(" Null AS CASE_SYU_SUR,")
        strSQL.AppendLine(" Null AS CASE_KON_ZAN_SUR,")
        strSQL.AppendLine(" CASE_KON_ZAN_KIN, ")

        strSQL.AppendLine(" KNG_HSU_FL, ")
        strSQL.AppendLine(" LAST_SIR_YMD,")
        strSQL.AppendLine(" LAST_URI_YMD, ")
        strSQL.AppendLine(" SUR,")
        strSQL.AppendLine(" URI_ZEIOFF,")
        strSQL.AppendLine(" GEN_ZEIOFF ")
        strSQL.AppendLine("FROM (")
        strSQL.AppendLine("SELECT")
        ' AA.* also brings SAITEI_ZAI, SAIDAI_ZAI and HIN_SIYO_KBN, which the outer SELECT does
        ' not pass on.
        strSQL.AppendLine(" AA.*, ")
        strSQL.AppendLine(" ZAI.TANKA, ")
        strSQL.AppendLine(" ZAI.CASE_TANKA ")

        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine("( ")

        strSQL.AppendLine(" SELECT ")

        strSQL.AppendLine(" A.SETL_YMD,")

        ' Master names go through ISNULL so that a LEFT JOIN with no master row gives '' rather
        ' than NULL. In SQL Server, a NULL operand makes the whole concatenation NULL by default.
        ' For example, KAISYA_CD 'A01' with no M02 row gives a KAISYA_CD_NM of 'A01 '.
        strSQL.AppendLine(" RTRIM(A.KAISYA_CD) AS KAISYA_CD, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_NM, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M02.KAISYA_RM),'') AS KAISYA_RM, " & vbNewLine)
        strSQL.AppendLine(" RTRIM(A.KAISYA_CD) + ' ' + ISNULL(RTRIM(M02.KAISYA_NM),'') AS KAISYA_CD_NM, " & vbNewLine)

        strSQL.AppendLine(" RTRIM(A.HIN_CD) AS HIN_CD, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_NM),'') AS HIN_NM, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M52.HIN_NM2),'') AS HIN_NM2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M52.HIN_RM),'') AS HIN_RM, " & vbNewLine)
        strSQL.AppendLine(" RTRIM(A.HIN_CD) + ' ' + ISNULL(RTRIM(A.HIN_NM),'') AS HIN_CD_NM, " & vbNewLine)
        strSQL.AppendLine(" RTRIM(A.HIN_CD) + ' ' + ISNULL(RTRIM(A.HIN_NM),'') + ' ' + ISNULL(RTRIM(M52.HIN_NM2),'') AS HIN_CD_NM_NM2, " & vbNewLine)
        strSQL.AppendLine(" RTRIM(A.HIN_CD) + ' ' + ISNULL(RTRIM(M52.HIN_RM),'') AS HIN_CD_RM, " & vbNewLine)

        ' JIGYOU_CD is not wrapped in ISNULL. If the item has no M52 row, both JIGYOU_CD and
        ' JIGYOU_CD_NM come out NULL, while SIRSK_CD below falls back to ''.
        strSQL.AppendLine(" RTRIM(M52.JIGYOU_CD) AS JIGYOU_CD, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_NM, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M20.JIGYOU_RM),'') AS JIGYOU_RM, " & vbNewLine)
        strSQL.AppendLine(" RTRIM(M52.JIGYOU_CD) + ' ' + ISNULL(RTRIM(M20.JIGYOU_NM),'') AS JIGYOU_CD_NM, " & vbNewLine)

        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD1),'') AS HIN_BNR_CD1, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM1),'') AS HIN_BNR_NM_1, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD1),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM1),'') AS HIN_BNR_CD_NM_1, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD2),'') AS HIN_BNR_CD2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM2),'') AS HIN_BNR_NM_2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD2),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM2),'') AS HIN_BNR_CD_NM_2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD3),'') AS HIN_BNR_CD3, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM3),'') AS HIN_BNR_NM_3, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD3),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM3),'') AS HIN_BNR_CD_NM_3, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD4),'') AS HIN_BNR_CD4, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM4),'') AS HIN_BNR_NM_4, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD4),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM4),'') AS HIN_BNR_CD_NM_4, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD5),'') AS HIN_BNR_CD5, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM5),'') AS HIN_BNR_NM_5, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD5),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM5),'') AS HIN_BNR_CD_NM_5, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD6),'') AS HIN_BNR_CD6, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_NM6),'') AS HIN_BNR_NM_6, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(A.HIN_BNR_CD6),'') + ' ' + ISNULL(RTRIM(A.HIN_BNR_NM6),'') AS HIN_BNR_CD_NM_6, " & vbNewLine)

        strSQL.AppendLine(" ISNULL(RTRIM(M52.SIRSK_CD),'') AS SIRSK_CD, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M42.SIRSK_NM1),'') AS SIRSK_NM1, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M42.SIRSK_NM2),'') AS SIRSK_NM2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M42.SIRSK_RM),'') AS SIRSK_RM, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M52.SIRSK_CD),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_NM1),'') AS SIRSK_CD_NM1, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M52.SIRSK_CD),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_NM1),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_NM2),'') AS SIRSK_CD_NM1_NM2, " & vbNewLine)
        strSQL.AppendLine(" ISNULL(RTRIM(M52.SIRSK_CD),'') + ' ' + ISNULL(RTRIM(M42.SIRSK_RM),'') AS SIRSK_CD_RM, " & vbNewLine)

        ' These two joins to M95_HIN_YOSAN differ only in URI_ARA_FL: 0 feeds NEN_YSN_URI and 1
        ' feeds NEN_YSN_ARARI. A missing budget row shows as 0.
        strSQL.AppendLine(" ISNULL(RTRIM(M95_U.NEN_YSN),0) AS NEN_YSN_URI, ")
        strSQL.AppendLine(" ISNULL(RTRIM(M95_A.NEN_YSN),0) AS NEN_YSN_ARARI, ")
        '商品コード表示の追加
        strSQL.AppendLine(" A.HIN_CD_HIHYOJI, ")

        strSQL.AppendLine(" A.HIN_SIYO_KBN,")
        strSQL.AppendLine(" A.TANA_HOU_NM,")
        strSQL.AppendLine(" A.HIRI_SUR,")
        strSQL.AppendLine(" A.KNG_HSU_FL, ")

        ' SUM merges every worktable row that shares the GROUP BY key into one line, and MAX keeps
        ' the latest purchase and sales dates among them.
        strSQL.AppendLine(" SUM(A.ZEN_ZAN_SUR) AS ZEN_ZAN_SUR,")
        strSQL.AppendLine(" SUM(A.SIR_SUR) AS SIR_SUR,")
        strSQL.AppendLine(" SUM(A.URI_SUR) AS URI_SUR,")
        strSQL.AppendLine(" SUM(A.NYU_SUR) AS NYU_SUR,")
        strSQL.AppendLine(" SUM(A.SYU_SUR) AS SYU_SUR,")
        strSQL.AppendLine(" SUM(A.KON_ZAN_SUR) AS KON_ZAN_SUR,")
        strSQL.AppendLine(" SUM(A.KON_ZAN_KIN) AS KON_ZAN_KIN,")
        strSQL.AppendLine(" SUM(A.SAITEI_ZAI) AS SAITEI_ZAI,")
        strSQL.AppendLine(" SUM(A.SAIDAI_ZAI) AS SAIDAI_ZAI, ")

        '20140115 ケース関連の追加
        strSQL.AppendLine(" SUM(A.CASE_KON_ZAN_KIN) AS CASE_KON_ZAN_KIN, ")

        strSQL.AppendLine(" MAX(LAST_SIR_YMD) AS LAST_SIR_YMD,")
        strSQL.AppendLine(" MAX(LAST_URI_YMD) AS LAST_URI_YMD, ")
        strSQL.AppendLine(" SUM(A.SUR) AS SUR,")
        strSQL.AppendLine(" SUM(A.URI_ZEIOFF) AS URI_ZEIOFF,")
        strSQL.AppendLine(" SUM(A.GEN_ZEIOFF) AS GEN_ZEIOFF ")

        strSQL.AppendLine("FROM")
        strSQL.AppendLine(" WBI01_ZAIKO_1 AS A ")

        strSQL.AppendLine(" LEFT JOIN M02_KAISYA AS M02 ON " & vbNewLine)
        strSQL.AppendLine("  A.KAISYA_CD = M02.KAISYA_CD " & vbNewLine)

        strSQL.AppendLine(" LEFT JOIN M52_HIN AS M52 ON " & vbNewLine)
        strSQL.AppendLine("  A.HIN_CD = M52.HIN_CD AND " & vbNewLine)
        strSQL.AppendLine("  A.KAISYA_CD = M52.KAISYA_CD " & vbNewLine)

        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS M20 ON " & vbNewLine)
        strSQL.AppendLine("  M52.JIGYOU_CD = M20.JIGYOU_CD AND " & vbNewLine)
        strSQL.AppendLine("  M52.KAISYA_CD = M20.KAISYA_CD " & vbNewLine)

        strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42 ON " & vbNewLine)
        strSQL.AppendLine("  M52.SIRSK_CD = M42.SIRSK_CD AND " & vbNewLine)
        strSQL.AppendLine("  M52.KAISYA_CD = M42.KAISYA_CD " & vbNewLine)

        ' The budget is matched on A.SETL_YMD_99, not on SETL_YMD, together with item and company.
        strSQL.AppendLine(" LEFT JOIN M95_HIN_YOSAN AS M95_U ON ")
        strSQL.AppendLine("  A.HIN_CD = M95_U.HIN_CD AND ")
        strSQL.AppendLine("  A.SETL_YMD_99 = M95_U.SETL_YMD AND ")
        strSQL.AppendLine("  M95_U.URI_ARA_FL = 0 AND ")
        strSQL.AppendLine("  A.KAISYA_CD = M95_U.KAISYA_CD ")

        strSQL.AppendLine(" LEFT JOIN M95_HIN_YOSAN AS M95_A ON ")
        strSQL.AppendLine("  A.HIN_CD = M95_A.HIN_CD AND ")
        strSQL.AppendLine("  A.SETL_YMD_99 = M95_A.SETL_YMD AND ")
        strSQL.AppendLine("  M95_A.URI_ARA_FL = 1 AND ")
        strSQL.AppendLine("  A.KAISYA_CD = M95_A.KAISYA_CD ")


        strSQL.AppendLine("WHERE")
        ' Only the rows belonging to the current terminal, gstrTanmatu, are read, so the rows of
        ' other terminals in the shared worktable are left out.
        strSQL.AppendLine(" A.TANID = '" & gstrTanmatu & "' ")


        ' Every non-aggregated expression in the inner SELECT depends on these columns. A new
        ' plain column added to that SELECT must be added here too, or SQL Server rejects the
        ' query.
        strSQL.AppendLine("GROUP BY")
        strSQL.AppendLine(" A.KAISYA_CD, M02.KAISYA_NM,  M02.KAISYA_RM,A.SETL_YMD, A.HIN_CD, A.HIN_NM, M52.HIN_NM2, M52.HIN_RM, ")
        strSQL.AppendLine(" M52.JIGYOU_CD, M20.JIGYOU_NM,  M20.JIGYOU_RM, ")
        strSQL.AppendLine(" A.HIN_BNR_CD1, A.HIN_BNR_NM1,  ")
        strSQL.AppendLine(" A.HIN_BNR_CD2, A.HIN_BNR_NM2,  ")
        strSQL.AppendLine(" A.HIN_BNR_CD3, A.HIN_BNR_NM3,  ")
        strSQL.AppendLine(" A.HIN_BNR_CD4, A.HIN_BNR_NM4,  ")
        strSQL.AppendLine(" A.HIN_BNR_CD5, A.HIN_BNR_NM5,  ")
        strSQL.AppendLine(" A.HIN_BNR_CD6, A.HIN_BNR_NM6,  ")

        strSQL.AppendLine(" M52.SIRSK_CD, M42.SIRSK_NM1, M42.SIRSK_NM2, M42.SIRSK_RM, ")
        strSQL.AppendLine(" M95_U.NEN_YSN,M95_A.NEN_YSN, ")
        strSQL.AppendLine(" A.HIN_SIYO_KBN, A.TANA_HOU_NM, A.HIN_CD_HIHYOJI, A.HIRI_SUR, A.KNG_HSU_FL ")

        strSQL.AppendLine(" ) AS AA ")

        ' This is an INNER JOIN, so an AA row with no ZAI row for the same SETL_YMD and HIN_CD is
        ' dropped. ZAI holds only company gstrKaiCd, and the join does not compare KAISYA_CD. If
        ' ZAI has several TANKA/CASE_TANKA rows for one date and item, the AA row is repeated once
        ' for each.
        strSQL.AppendLine(" INNER JOIN ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" SETL_YMD, ")
        strSQL.AppendLine(" TANKA, ")
        strSQL.AppendLine(" CASE_TANKA, ")
        strSQL.AppendLine(" HIN_CD ")
        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine(" ( ")
        strSQL.AppendLine(" SELECT ")
        strSQL.AppendLine(" SETL_YMD, ")
        ' Rows priced by warehouse moving average get 0.00 as TANKA and CASE_TANKA here.
        ' chkZai_EditData_Tanka later replaces TANKA with amount divided by quantity for those
        ' rows when the quantity is nonzero.
        strSQL.AppendLine(" CASE WHEN ")
        strSQL.AppendLine(" TANA_HOU_NM = '倉庫移動平均' THEN  ")
        strSQL.AppendLine(" 0.00 ")
        strSQL.AppendLine(" ELSE ")
        strSQL.AppendLine(" TANKA ")
        strSQL.AppendLine(" END AS TANKA, ")
        strSQL.AppendLine(" CASE WHEN ")
        strSQL.AppendLine(" TANA_HOU_NM = '倉庫移動平均' THEN  ")
        strSQL.AppendLine(" 0.00 ")
        strSQL.AppendLine(" ELSE ")
        strSQL.AppendLine(" CASE_TANKA ")
        strSQL.AppendLine(" END AS CASE_TANKA, ")
        strSQL.AppendLine(" HIN_CD ")
        strSQL.AppendLine(" FROM ")
        strSQL.AppendLine(" WBI01_ZAIKO_1 ")
        strSQL.AppendLine(" WHERE ")
        strSQL.AppendLine(" TANID = '" & gstrTanmatu & "' ")
        strSQL.AppendLine(" AND ")
        strSQL.AppendLine(" KAISYA_CD = '" & gstrKaiCd & "' ")
        strSQL.AppendLine(" GROUP BY SETL_YMD, HIN_CD, TANKA, TANA_HOU_NM, CASE_TANKA ")
        strSQL.AppendLine(" ) AS S ")

        ' The second GROUP BY collapses the rows that became equal after the CASE. For example,
        ' moving-average rows for one item and date with TANKA 10 and 12 are two rows in S, but
        ' both read 0.00, so ZAI keeps one row and AA is not doubled.
        strSQL.AppendLine(" GROUP BY S.SETL_YMD, S.HIN_CD,S.CASE_TANKA,S.TANKA ")

        strSQL.AppendLine(" ) ")
        strSQL.AppendLine(" AS ZAI ON ")
        strSQL.AppendLine(" ZAI.SETL_YMD=AA.SETL_YMD AND ")
        strSQL.AppendLine(" ZAI.HIN_CD=AA.HIN_CD ")
        strSQL.AppendLine(" ) AS A1 ")



        '0以外を条件とする項目
        strSQL.AppendLine("WHERE")
        ' A row is dropped only when all seven figures are zero. For example, with every quantity
        ' 0 but KON_ZAN_KIN 5, the NOT(...) is true and the row stays.
        strSQL.AppendLine(" NOT(")
        strSQL.AppendLine(" A1.SIR_SUR = 0 AND")
        strSQL.AppendLine(" A1.URI_SUR = 0 AND")
        strSQL.AppendLine(" A1.NYU_SUR = 0 AND")
        strSQL.AppendLine(" A1.SYU_SUR = 0 AND")
        strSQL.AppendLine(" A1.ZEN_ZAN_SUR = 0 AND ")
        strSQL.AppendLine(" A1.KON_ZAN_SUR = 0 AND")
        strSQL.AppendLine(" A1.KON_ZAN_KIN = 0")
        strSQL.AppendLine(" ) AND")

        ' Rows without an item code are also excluded.
        strSQL.AppendLine(" A1.HIN_CD IS NOT NULL ")

        ' The SQL is returned as text. Running it is left to the caller.
        Return strSQL.ToString

    End Function

    ''' <summary>
    ''' チェックリスト(実棚)外でデータの成型を行う（単価に関するデータ）
    ''' </summary>
    Private Sub chkZai_EditData_Tanka()
        Dim wkBeforHIN_CD As String
        wkBeforHIN_CD = ""

        ' Every table in m_ds is visited row by row, and TANKA is overwritten in place. Rows that
        ' match neither branch keep the TANKA they came with.
        For intDtCnt As Integer = 0 To m_ds.Tables.Count - 1
            With m_ds.Tables(intDtCnt)
                For intRow As Integer = 0 To .Rows.Count - 1
                    ' Moving-average rows with a non-NULL, nonzero balance quantity get TANKA =
                    ' KON_ZAN_KIN / KON_ZAN_SUR. For example, 1000 / 3 = 333.33..., which
                    ' COM07_RoundDecimal then rounds to gKetaTANKA_SYOSU_DISP decimals. AndAlso
                    ' stops before CDec when the quantity is DBNull. TANA_HOU_NM must not be
                    ' DBNull on rows with nonzero stock, since CStr(DBNull) throws.
                    If Not IsDBNull(.Rows(intRow).Item("KON_ZAN_SUR")) AndAlso CDec(.Rows(intRow).Item("KON_ZAN_SUR")) <> 0 AndAlso CStr(.Rows(intRow).Item("TANA_HOU_NM")) = "倉庫移動平均" Then
                        ' The text of KNG_HSU_FL is matched against the number of genmKngHsuFl.Up
                        ' and UpDown. Any other value, DBNull included, falls through to Down.
                        If .Rows(intRow).Item("KNG_HSU_FL").ToString = CInt(genmKngHsuFl.Up).ToString Then
                            ' Only the rounding kind passed to COM07_RoundDecimal differs between
                            ' the three assignments. KON_ZAN_KIN must be numeric here, because
                            ' CDec is applied to it directly.
                            .Rows(intRow).Item("TANKA") = COM07_RoundDecimal(CDec(.Rows(intRow).Item("KON_ZAN_KIN")) / CDec(.Rows(intRow).Item("KON_ZAN_SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.Up, False) '-- 20150622 再修正
                        ElseIf .Rows(intRow).Item("KNG_HSU_FL").ToString = CInt(genmKngHsuFl.UpDown).ToString Then
                            .Rows(intRow).Item("TANKA") = COM07_RoundDecimal(CDec(.Rows(intRow).Item("KON_ZAN_KIN")) / CDec(.Rows(intRow).Item("KON_ZAN_SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.UpDown, False) '-- 20150622 再修正
                        Else
                            .Rows(intRow).Item("TANKA") = COM07_RoundDecimal(CDec(.Rows(intRow).Item("KON_ZAN_KIN")) / CDec(.Rows(intRow).Item("KON_ZAN_SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.Down, False) '-- 20150622 再修正
                        End If
                    ElseIf CStr(.Rows(intRow).Item("SORT_KEY2")) = "1" Or CStr(.Rows(intRow).Item("SORT_KEY1")) = "10" Then
                        ' This branch is reached by rows that are not moving-average or have zero
                        ' or NULL stock, and that have SORT_KEY2 "1" or SORT_KEY1 "10". It always
                        ' uses the Down rounding kind. Or evaluates both CStr calls, so a DBNull
                        ' in either sort key throws. When the quantity is zero or NULL, TANKA is
                        ' left unchanged to avoid dividing by zero.
                        If Not IsDBNull(.Rows(intRow).Item("KON_ZAN_SUR")) AndAlso CDec(.Rows(intRow).Item("KON_ZAN_SUR")) <> 0 Then
                            .Rows(intRow).Item("TANKA") = COM07_RoundDecimal(CDec(.Rows(intRow).Item("KON_ZAN_KIN")) / CDec(.Rows(intRow).Item("KON_ZAN_SUR")), gKetaTANKA_SYOSU_DISP, Com07_RoundKbn.Down, False) '-- 20150622 再修正
                        End If
                    End If
                Next
            End With
        Next


    End Sub



End Module
