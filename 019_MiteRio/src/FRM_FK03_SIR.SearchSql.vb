' Builds the SQL for the slip search screen from the form's filter controls and returns it through
' a ByRef string. The result is 0 on success and -255 if anything throws. MakeSqlRead first
' collects an AND-joined WHERE fragment for the slip headers (SH) and, where needed, their body
' lines (SB). It wraps that fragment in a SELECT over the current header table with master-name
' lookups. When the history radio is on, it builds a matching SELECT over the log tables and
' merges both with UNION ALL under one outer ORDER BY; otherwise the current-data SELECT is
' ordered alone. The two SELECT column lists must stay identical in count and order for the union
' to work.
Option Strict Off
Option Explicit On
Imports GrapeCity.Win.Editors
Imports FarPoint.Win.Spread
Imports System.Text

Partial Public Class FRM_FK03_SIR
    Inherits Form

#Region "SQL作成メソッド "

    ''' --------------------------------------------------------------------------------
    ''' <summary>
    ''' SELECT SQL文作成
    ''' </summary>
    ''' <param name="PO_Sql">(OUT)SQL</param>
    ''' <param name="PO_ErrMsg">(OUT)エラー時メッセージ</param>
    ''' <returns>0:正常 0以外:異常</returns>
    ''' <remarks></remarks>
    ''' <history>
    ''' </history>
    ''' --------------------------------------------------------------------------------
    Private Function MakeSqlRead(ByRef PO_Sql As String,
                           ByRef PO_ErrMsg As String) As Integer

        ' The builder is reused throughout: it first collects the shared filter text, then is
        ' cleared and refilled for each SELECT, and finally for the statement that is returned.
        Dim SSQL As New StringBuilder
        ' The result defaults to -255 before the Try, so any exception leaves that failure code.
        ' For example, non-numeric text in a slip-number box makes CInt throw. Only the end of a
        ' complete build sets 0.
        MakeSqlRead = -255

        ' Holds the AND-joined filter conditions for the current-data query, ending with the
        ' company-code test. It is captured before the builder is cleared.
        Dim strSqlSihFromWhere As String = ""
        ' Despite its name, this receives the whole current-data SELECT (columns, joins, WHERE and
        ' possibly ORDER BY). That SELECT is used either alone or as the first UNION ALL branch.
        Dim strSqlSihLogFromWherePre As String = ""
        ' Receives the whole history SELECT when history rows are requested. It is set to an empty
        ' string otherwise and then not used.
        Dim strSqlSihLogFromWhereAft As String = ""

        Dim StringArray() As String
        Dim StKeywordFor As String
        Dim objFrame As StackFrame

        ' Set by each filter that tests a body-line column (alias SB or SBL). It decides whether
        ' the body tables are inner-joined, so any new body filter must also set it, or its
        ' condition would name an alias absent from the FROM clause.
        Dim flgBD As Boolean = False
        Dim StKeywordForLogHiniSyu As String

        Dim StringArrayHinSyu() As String

        Try
            ' Both outputs are cleared first and PO_Sql is only assigned at the very end, so on
            ' failure the caller gets an empty SQL string and only the message is filled.
            PO_Sql = ""
            PO_ErrMsg = ""
            SSQL.Length = 0

            '【データ帳票】検索条件部

            ' (1)仕入先コード
            If Trim(txtSirskCd.Text) <> "" Then SSQL.AppendLine(" SH.SIRSK_CD = '" & Trim(txtSirskCd.Text).Replace("'", "''") & "' AND ")

            ' (2)仕入先名 (あいまい)
            If Trim(txtSirskNm_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SH.SIRSK_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtSirskNm_Like.Text), False) & "%')  OR LOWER(SH.SIRSK_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtSirskNm_Like.Text), False) & "%')) AND ")

            ' (3)伝票番号 From
            If txtDenNo_Fr.Text <> "" Then SSQL.AppendLine(" SH.DEN_NO >= " & CInt(txtDenNo_Fr.Text) & " AND ")

            ' (4)伝票番号 To
            If txtDenNo_To.Text <> "" Then SSQL.AppendLine(" SH.DEN_NO <= " & CInt(txtDenNo_To.Text) & " AND ")

            ' (5)伝票日付 From
            If Trim(txtDenYmd_Fr.Text) <> "" Then SSQL.AppendLine(" SH.DEN_YMD >= '" & txtDenYmd_Fr.Text.Replace("'", "''") & "' AND ")

            ' (6)伝票日付 To
            If Trim(txtDenYmd_To.Text) <> "" Then SSQL.AppendLine(" SH.DEN_YMD <= '" & txtDenYmd_To.Text.Replace("'", "''") & "' AND ")

            ' (7)計上済フラグ
            Select Case True
                ' Select Case True runs the first Case whose radio is checked. When neither of
                ' these two is checked, no KEIJO_FL condition is added and slips with either flag
                ' value match.
                Case radKeijoFl_Mi.Checked      ' 未計上
                    SSQL.AppendLine(" SH.KEIJO_FL = " & 0 & " AND ")
                Case radKeijoFl_Sumi.Checked    ' 計上済
                    SSQL.AppendLine(" SH.KEIJO_FL = " & 1 & " AND ")
            End Select

            ' (8)発注NO From
            If txtHtuNo_Fr.Text <> "" Then
                ' HTU_NO is compared as a string, so the input is trimmed and left-padded with
                ' spaces to width 9. For example, "123" becomes six spaces then "123", which sorts
                ' below "      500" as the numbers do, whereas unpadded "123" would sort above
                ' "1000". The order is numeric only against stored values in that same padded
                ' form.
                SSQL.AppendLine(" SB.HTU_NO >= '" & Com06_ForSql(txtHtuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
                ' This condition reads the body alias SB, so the join has to be requested.
                flgBD = True
            End If

            ' (9)発注NO To
            If txtHtuNo_To.Text <> "" Then
                ' Only the upper bound excludes blank numbers. An empty or all-space HTU_NO
                ' compares below any padded number and would otherwise pass the <= test; the lower
                ' bound already rejects blanks by itself.
                SSQL.AppendLine(" LTRIM(SB.HTU_NO) <> '' AND ")
                SSQL.AppendLine(" SB.HTU_NO <= '" & Com06_ForSql(txtHtuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                flgBD = True
            End If

            ' 10)受注NO From
            If txtJyuNo_Fr.Text <> "" Then SSQL.AppendLine(" SH.JYU_NO >= '" & Com06_ForSql(txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")

            ' 11)受注NO To
            If txtJyuNo_To.Text <> "" Then
                ' Same blank exclusion as the order-number range, applied here to the header's
                ' JYU_NO, which needs no body join.
                SSQL.AppendLine(" LTRIM(SH.JYU_NO) <> '' AND ")
                SSQL.AppendLine(" SH.JYU_NO <= '" & Com06_ForSql(txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' (12)最終更新日
            If Trim(txtLastChgYmd_Fr.Text) <> "" Then SSQL.AppendLine(" SH.CHG_YMD >= '" &
                Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")

            ' 13)直送先コード
            If Trim(txtChokusoCd.Text) <> "" Then SSQL.AppendLine(" SH.CHOKUSO_CD = '" & Trim(txtChokusoCd.Text).Replace("'", "''") & "' AND ")

            ' 14)直送先名1 (あいまい)
            If Trim(txtChokuso_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SH.CHOKUSO_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtChokuso_Like.Text), False) & "%') OR LOWER(SH.CHOKUSO_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtChokuso_Like.Text), False) & "%')) AND ")

            ' (15)事業所CD
            If cboJigyou.SelectedIndex > 0 Then SSQL.AppendLine(" SH.JIGYOU_CD = '" & Trim(cboJigyou.SelectedItem.Tag).Replace("'", "''") & "' AND ")

            ' (16)部課ｺｰﾄﾞ
            If Trim(txtBukaCd.Text) <> "" Then SSQL.AppendLine(" SH.BUKA_CD = '" & Trim(txtBukaCd.Text).Replace("'", "''") & "' AND ")

            ' (17)担当者コード
            If Trim(txtTanCd.Text) <> "" Then SSQL.AppendLine(" SH.TAN_CD = '" & Trim(txtTanCd.Text).Replace("'", "''") & "' AND ")

            ' (18)摘要
            If Trim(txtTekiNm_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SH.TEKI_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')  OR LOWER(SH.TEKI_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')) AND ")

            ' (19)御担当
            If Trim(txtGotantou_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SH.GOTANTOU) LIKE LOWER('%" & Com06_ForSql(Trim(txtGotantou_Like.Text), False) & "%')) AND ")

            ' (20)品CD
            If Trim(txtHinCd.Text) <> "" Then
                ' Exact item-code match on body lines; single quotes are doubled so the value
                ' stays inside its SQL string literal.
                SSQL.AppendLine(" SB.HIN_CD = '" & Trim(txtHinCd.Text).Replace("'", "''") & "' AND ")
                flgBD = True
            End If

            ' (21)件名
            If Trim(txtKenmei_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SH.KENMEI) LIKE LOWER('%" & Com06_ForSql(Trim(txtKenmei_Like.Text), False) & "%')) AND ")

            ' (22)品名
            If Trim(txtHinNm_Like.Text) <> "" Then
                ' キーワード検索対応
                StringArray = Trim(txtHinNm_Like.Text.Replace(Chr(-32448), " "c)).Split(CType(" ", Char))

                ' Each space-separated word becomes its own condition, all joined by AND, so every
                ' word must appear in either HIN_NM1 or KIKAKU. The character given by its code is
                ' first turned into a plain space so it separates words too.
                For Each StKeywordFor In StringArray

                    ' Split keeps the empty entries between consecutive spaces. For "bolt  M6" it
                    ' yields "bolt", "" and "M6"; this check drops the empty one, leaving two
                    ' conditions.
                    If Trim(StKeywordFor) <> "" Then
                        ' COLLATE Japanese_CI_AI makes each LIKE case- and accent-insensitive
                        ' whatever the column's own collation, and LOWER on both sides lowers case
                        ' as well.
                        SSQL.AppendLine(" ((LOWER(SB.HIN_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(StKeywordFor), False) & "%') COLLATE Japanese_CI_AI )  OR (LOWER(SB.KIKAKU) LIKE LOWER('%" & Com06_ForSql(Trim(StKeywordFor), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                    End If

                Next

                ' Set after the loop whether or not any word produced a condition. The inner join
                ' alone then restricts results to slips that have at least one body line.
                flgBD = True
            End If

            ' (23)品種CD
            If cboHinSyu.SelectedIndex > 0 Then
                ' Index 0 of the list means no filter. The code compared is the selected item's
                ' Tag, not its displayed text.
                SSQL.AppendLine(" SB.HIN_SYU_CD = '" & Trim(cboHinSyu.SelectedItem.Tag).Replace("'", "''") & "' AND ")
                flgBD = True
            End If

            ' (24)備考
            If Trim(txtBikou_Like.Text) <> "" Then
                ' A free-text body remark search, so it needs the body join like the other SB
                ' filters.
                SSQL.AppendLine(" (LOWER(SB.BIKOU) LIKE LOWER('%" & Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%')) AND ")
                flgBD = True
            End If

            ' (25)チェックマーク
            Select Case True
                ' As with KEIJO_FL, a condition is added only when one of the two radios is on,
                ' and either choice needs the body join.
                Case radCheckMk_On.Checked      ' 有り（レ点チェックあり）
                    SSQL.AppendLine(" SB.CHECK_MK = 1 AND ")
                    flgBD = True
                Case radCheckMk_Off.Checked     ' 無し（レ点チェックなし）
                    SSQL.AppendLine(" SB.CHECK_MK = 0 AND ")
                    flgBD = True
            End Select

            ' 26)入力者ｺｰﾄﾞ
            If Trim(txtInpmanCd.Text) <> "" Then SSQL.AppendLine(" SH.INPMAN = '" & Trim(txtInpmanCd.Text).Replace("'", "''") & "' AND ")

            ' 27)伝票計
            If Trim(txtDenpyoKin_Fr.Text) <> "" Then SSQL.AppendLine(" SH.TOTAL_KIN >='" & txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
            ' The amount bounds go into the SQL quoted, exactly as typed, with quotes doubled. No
            ' numeric conversion happens in this code.
            If Trim(txtDenpyoKin_To.Text) <> "" Then SSQL.AppendLine(" SH.TOTAL_KIN <='" & txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")
            ' The company-code test must stay last. It carries no trailing AND, so it closes the
            ' AND left by whichever fragment came before. Because it is unconditional, the WHERE
            ' clause is never empty.
            SSQL.AppendLine(" SH.KAISYA_CD = '" & gstrKaiCd & "' ")
            '
            strSqlSihFromWhere = SSQL.ToString
            ' Cleared so the builder can hold the current-data SELECT; the filter text survives in
            ' strSqlSihFromWhere.
            SSQL.Length = 0

            ''【データ帳票】SELECT:データテーブル
            If chkTop100.Checked = True Then
                ' DISTINCT collapses the duplicate header rows the body inner join produces when
                ' several lines of one slip match, since only header and master columns are
                ' selected. TOP 100 therefore counts slips rather than lines.
                SSQL.AppendLine("SELECT DISTINCT TOP 100 ")
            Else
                SSQL.AppendLine("SELECT DISTINCT ")
            End If
            SSQL.AppendLine(" SH.KAISYA_CD, ")
            SSQL.AppendLine(" SH.DATA_NO, ")
            SSQL.AppendLine(" SH.SETL_YMD, ")
            SSQL.AppendLine(" SH.MON_SIMYMD, ")
            SSQL.AppendLine(" SH.DEN_YMD, ")
            ' DEN_YMD is sliced as an 8-character YYYYMMDD string into a YYYY/MM/DD display
            ' column. The raw column is kept for range tests and sorting.
            SSQL.AppendLine(" (SUBSTRING(SH.DEN_YMD, 1, 4) + '/' + ")
            SSQL.AppendLine("  SUBSTRING(SH.DEN_YMD, 5, 2) + '/' + ")
            SSQL.AppendLine("  SUBSTRING(SH.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            SSQL.AppendLine(" SH.HAIT_YMD, ")
            SSQL.AppendLine(" SH.TIKU_CD, ")
            SSQL.AppendLine(" SH.DEN_NO, ")
            SSQL.AppendLine(" SH.SIHSK_CD, ")
            SSQL.AppendLine(" SH.SIRSK_CD, ")
            SSQL.AppendLine(" SH.SIRSK_NM1, ")
            SSQL.AppendLine(" SH.SIRSK_NM2, ")
            SSQL.AppendLine(" SH.GOTANTOU, ")
            SSQL.AppendLine(" SH.GENKAKE_FL, ")
            SSQL.AppendLine(" SH.TAX_PROC_FL, ")
            SSQL.AppendLine(" SH.JDATA_NO, ")
            SSQL.AppendLine(" SH.JYU_NO, ")
            SSQL.AppendLine(" SH.HDATA_NO, ")
            SSQL.AppendLine(" SH.HTU_NO, ")
            SSQL.AppendLine(" SH.TAN_CD, ")
            SSQL.AppendLine(" SH.BUKA_CD, ")
            SSQL.AppendLine(" SH.JIGYOU_CD, ")
            SSQL.AppendLine(" SH.PROJ_CD, ")
            SSQL.AppendLine(" SH.KENMEI, ")
            SSQL.AppendLine(" SH.CHOKUSO_CD, ")
            SSQL.AppendLine(" SH.CHOKUSO_NM1, ")
            SSQL.AppendLine(" SH.CHOKUSO_NM2, ")
            SSQL.AppendLine(" SH.POST_NO, ")
            SSQL.AppendLine(" SH.ADR1, ")
            SSQL.AppendLine(" SH.ADR2, ")
            SSQL.AppendLine(" SH.ADR3, ")
            SSQL.AppendLine(" SH.ADR4, ")
            SSQL.AppendLine(" SH.TELNO, ")
            SSQL.AppendLine(" SH.FAXNO, ")
            SSQL.AppendLine(" SH.SIME_YMD, ")
            SSQL.AppendLine(" (SUBSTRING(SH.SIME_YMD, 1, 4) + '/' + ")
            SSQL.AppendLine("  SUBSTRING(SH.SIME_YMD, 5, 2) + '/' + ")
            SSQL.AppendLine("  SUBSTRING(SH.SIME_YMD, 7, 2)) AS SIME_YMD_Dsp, ")
            SSQL.AppendLine(" SH.KEIJO_FL, ")
            ' A KEIJO_FL of 1 shows a filled box; any other value shows an empty one.
            SSQL.AppendLine(" (CASE SH.KEIJO_FL ")
            SSQL.AppendLine("   WHEN " & 1 & " THEN '■' ")
            SSQL.AppendLine("   ELSE '□' ")
            SSQL.AppendLine("  END) AS KEIJO_FL_Dsp, ")
            SSQL.AppendLine(" SH.TEKI_CD, ")
            SSQL.AppendLine(" SH.TEKI_NM1, ")
            SSQL.AppendLine(" SH.TEKI_NM2, ")
            SSQL.AppendLine(" SH.TUKA_CD, ")
            SSQL.AppendLine(" SH.RATE, ")
            SSQL.AppendLine(" SH.SHIP_VIA, ")
            SSQL.AppendLine(" SH.MEMO, ")
            SSQL.AppendLine(" SH.CHECK_FL, ")
            SSQL.AppendLine(" SH.DEN_FL, ")
            SSQL.AppendLine(" SH.TENSO_FL, ")
            SSQL.AppendLine(" SH.SIH_FL, ")
            SSQL.AppendLine(" SH.TRK_YMD, ")
            SSQL.AppendLine(" SH.MNT_YMD, ")
            SSQL.AppendLine(" SH.CHG_YMD, ")
            SSQL.AppendLine(" SH.INPMAN, ")
            SSQL.AppendLine(" SH.CNTER, ")
            SSQL.AppendLine(" SH.LINE_CNT, ")
            SSQL.AppendLine(" SH.TOTAL_KIN AS DENPYO_KIN, ")
            ' Current rows get a constant LOG_FL of 0 and an empty box. The history SELECT returns
            ' the log table's own LOG_FL and a filled box, so merged results show which rows come
            ' from history.
            SSQL.AppendLine(" 0 AS LOG_FL, ")
            SSQL.AppendLine(" '□' AS LOG_FL_Dsp, ")
            ' The master tables are LEFT JOINed, so a slip whose code has no master row still
            ' appears; ISNULL turns the absent names into empty strings.
            SSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            SSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
            SSQL.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
            SSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            SSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            SSQL.AppendLine("FROM ")
            SSQL.AppendLine(" D31_SIR_HD AS SH ")

            ' Body lines are joined only when a body filter is active, so a header-only search
            ' gets no line duplicates.
            If flgBD = True Then
                SSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
                SSQL.AppendLine("  (SH.KAISYA_CD = SB.KAISYA_CD AND ")
                SSQL.AppendLine("   SH.DATA_NO = SB.DATA_NO) ")
            End If

            SSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            SSQL.AppendLine("  (SH.KAISYA_CD = TI.KAISYA_CD AND ")
            SSQL.AppendLine("   SH.TIKU_CD = TI.TIKU_CD) ")
            SSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
            SSQL.AppendLine("  (SH.KAISYA_CD = SR.KAISYA_CD AND ")
            SSQL.AppendLine("   SH.SIRSK_CD = SR.SIRSK_CD) ")
            SSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
            SSQL.AppendLine("  (SH.KAISYA_CD = TN1.KAISYA_CD AND ")
            SSQL.AppendLine("   SH.TAN_CD = TN1.TAN_CD) ")
            SSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            SSQL.AppendLine("  (SH.KAISYA_CD = JG.KAISYA_CD AND ")
            SSQL.AppendLine("   SH.JIGYOU_CD = JG.JIGYOU_CD) ")
            SSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            SSQL.AppendLine("  (SH.KAISYA_CD = TN2.KAISYA_CD AND ")
            SSQL.AppendLine("   SH.INPMAN = TN2.TAN_CD) ")
            SSQL.AppendLine("WHERE ")
            ' The saved filter text is inserted as is. It refers to SH and SB, so the aliases
            ' above must not change.
            SSQL.AppendLine(strSqlSihFromWhere)

            ' 並び順
            If radLogData_Include.Checked = True AndAlso chkTop100.Checked = True Then
                ' ORDER BY goes inside this SELECT only when it will be a UNION ALL branch with
                ' TOP 100. SQL Server rejects ORDER BY in a derived table without TOP, and with
                ' TOP it decides which 100 rows the branch keeps. Without history, the ORDER BY is
                ' appended later instead, so it never appears twice.
                SSQL.AppendLine("ORDER BY ")

                ' There are three sort modes: slip date then slip number, last change then data
                ' number, or slip number alone when neither of the two sort-field radios is
                ' checked. The same choice is repeated for SHL and SHA below and must be kept in
                ' step.
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.DEN_YMD DESC, SH.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.DEN_YMD ASC, SH.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.CHG_YMD DESC, SH.DATA_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.CHG_YMD ASC, SH.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.DEN_NO ASC ")
                    End If
                End If
            End If
            '
            strSqlSihLogFromWherePre = SSQL.ToString

            ''【履歴帳票】SELECT:データテーブル
            If radLogData_Include.Checked = True Then

                ' The history SELECT is built only when history rows are requested, and its column
                ' list mirrors the current one entry for entry.
                SSQL.Length = 0
                If chkTop100.Checked = True Then
                    SSQL.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    SSQL.AppendLine("SELECT DISTINCT ")
                End If
                SSQL.AppendLine(" SHL.KAISYA_CD, ")
                SSQL.AppendLine(" SHL.DATA_NO, ")
                SSQL.AppendLine(" SHL.SETL_YMD, ")
                SSQL.AppendLine(" SHL.MON_SIMYMD, ")
                SSQL.AppendLine(" SHL.DEN_YMD, ")
                SSQL.AppendLine(" (SUBSTRING(SHL.DEN_YMD, 1, 4) + '/' + ")
                SSQL.AppendLine("  SUBSTRING(SHL.DEN_YMD, 5, 2) + '/' + ")
                SSQL.AppendLine("  SUBSTRING(SHL.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
                SSQL.AppendLine(" SHL.HAIT_YMD, ")
                SSQL.AppendLine(" SHL.TIKU_CD, ")
                SSQL.AppendLine(" SHL.DEN_NO, ")
                SSQL.AppendLine(" SHL.SIHSK_CD, ")
                SSQL.AppendLine(" SHL.SIRSK_CD, ")
                SSQL.AppendLine(" SHL.SIRSK_NM1, ")
                SSQL.AppendLine(" SHL.SIRSK_NM2, ")
                SSQL.AppendLine(" SHL.GOTANTOU, ")
                SSQL.AppendLine(" SHL.GENKAKE_FL, ")
                SSQL.AppendLine(" SHL.TAX_PROC_FL, ")
                SSQL.AppendLine(" SHL.JDATA_NO, ")
                SSQL.AppendLine(" SHL.JYU_NO, ")
                SSQL.AppendLine(" SHL.HDATA_NO, ")
                SSQL.AppendLine(" SHL.HTU_NO, ")
                SSQL.AppendLine(" SHL.TAN_CD, ")
                SSQL.AppendLine(" SHL.BUKA_CD, ")
                SSQL.AppendLine(" SHL.JIGYOU_CD, ")
                SSQL.AppendLine(" SHL.PROJ_CD, ")
                SSQL.AppendLine(" SHL.KENMEI, ")
                SSQL.AppendLine(" SHL.CHOKUSO_CD, ")
                SSQL.AppendLine(" SHL.CHOKUSO_NM1, ")
                SSQL.AppendLine(" SHL.CHOKUSO_NM2, ")
                SSQL.AppendLine(" SHL.POST_NO, ")
                SSQL.AppendLine(" SHL.ADR1, ")
                SSQL.AppendLine(" SHL.ADR2, ")
                SSQL.AppendLine(" SHL.ADR3, ")
                SSQL.AppendLine(" SHL.ADR4, ")
                SSQL.AppendLine(" SHL.TELNO, ")
                SSQL.AppendLine(" SHL.FAXNO, ")
                SSQL.AppendLine(" SHL.SIME_YMD, ")
                SSQL.AppendLine(" (SUBSTRING(SHL.SIME_YMD, 1, 4) + '/' + ")
                SSQL.AppendLine("  SUBSTRING(SHL.SIME_YMD, 5, 2) + '/' + ")
                SSQL.AppendLine("  SUBSTRING(SHL.SIME_YMD, 7, 2)) AS SIME_YMD_Dsp, ")
                SSQL.AppendLine(" SHL.KEIJO_FL, ")
                SSQL.AppendLine(" (CASE SHL.KEIJO_FL ")
                SSQL.AppendLine("   WHEN " & 1 & " THEN '■' ")
                SSQL.AppendLine("   ELSE '□' ")
                SSQL.AppendLine("  END) AS KEIJO_FL_Dsp, ")
                SSQL.AppendLine(" SHL.TEKI_CD, ")
                SSQL.AppendLine(" SHL.TEKI_NM1, ")
                SSQL.AppendLine(" SHL.TEKI_NM2, ")
                SSQL.AppendLine(" SHL.TUKA_CD, ")
                SSQL.AppendLine(" SHL.RATE, ")
                SSQL.AppendLine(" SHL.SHIP_VIA, ")
                SSQL.AppendLine(" SHL.MEMO, ")
                SSQL.AppendLine(" SHL.CHECK_FL, ")
                SSQL.AppendLine(" SHL.DEN_FL, ")
                SSQL.AppendLine(" SHL.TENSO_FL, ")
                SSQL.AppendLine(" SHL.SIH_FL, ")
                SSQL.AppendLine(" SHL.TRK_YMD, ")
                SSQL.AppendLine(" SHL.MNT_YMD, ")
                SSQL.AppendLine(" SHL.CHG_YMD, ")
                SSQL.AppendLine(" SHL.INPMAN, ")
                SSQL.AppendLine(" SHL.CNTER, ")
                SSQL.AppendLine(" SHL.LINE_CNT, ")
                SSQL.AppendLine(" SHL.TOTAL_KIN AS DENPYO_KIN, ")
                ' The log table's own LOG_FL is returned here; the WHERE clause below fixes it to
                ' 4.
                SSQL.AppendLine(" SHL.LOG_FL, ")
                SSQL.AppendLine(" '■' AS LOG_FL_Dsp, ")
                SSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
                SSQL.AppendLine(" ISNULL(SR.SIRSK_RM, '') AS SIRSK_RM, ")
                SSQL.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                SSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
                SSQL.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                SSQL.AppendLine("FROM ")
                ' History headers come from the log table; the master lookups are the same as for
                ' current rows.
                SSQL.AppendLine(" DR31_SIR_HD_LOG AS SHL ")
                ' The flag from the current-data pass decides this join too. That works because
                ' every SBL filter below mirrors an SB filter that set the flag.
                If flgBD = True Then
                    SSQL.AppendLine(" INNER JOIN DR32_SIR_BD_LOG AS SBL ON ")
                    SSQL.AppendLine("  (SHL.KAISYA_CD = SBL.KAISYA_CD AND ")
                    SSQL.AppendLine("   SHL.DATA_NO = SBL.DATA_NO AND ")
                    ' MNT_YMD is part of the join, so each logged header meets only body lines
                    ' with the same MNT_YMD, not lines logged under other MNT_YMD values for the
                    ' same DATA_NO.
                    SSQL.AppendLine("   SHL.MNT_YMD = SBL.MNT_YMD) ")
                End If
                SSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
                SSQL.AppendLine("  (SHL.KAISYA_CD = TI.KAISYA_CD AND ")
                SSQL.AppendLine("   SHL.TIKU_CD = TI.TIKU_CD) ")
                SSQL.AppendLine(" LEFT JOIN M42_SIRSK AS SR ON ")
                SSQL.AppendLine("  (SHL.KAISYA_CD = SR.KAISYA_CD AND ")
                SSQL.AppendLine("   SHL.SIRSK_CD = SR.SIRSK_CD) ")
                SSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                SSQL.AppendLine("  (SHL.KAISYA_CD = TN1.KAISYA_CD AND ")
                SSQL.AppendLine("   SHL.TAN_CD = TN1.TAN_CD) ")
                SSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                SSQL.AppendLine("  (SHL.KAISYA_CD = JG.KAISYA_CD AND ")
                SSQL.AppendLine("   SHL.JIGYOU_CD = JG.JIGYOU_CD) ")
                SSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                SSQL.AppendLine("  (SHL.KAISYA_CD = TN2.KAISYA_CD AND ")
                SSQL.AppendLine("   SHL.INPMAN = TN2.TAN_CD) ")
                SSQL.AppendLine("WHERE ")

                ' Only log rows with LOG_FL 4 are included. The filters that follow repeat the
                ' current-data ones against SHL and SBL.
                SSQL.AppendLine(" SHL.LOG_FL = " & 4 & " AND ")

                ' (1)仕入先コード
                If Trim(txtSirskCd.Text) <> "" Then SSQL.AppendLine(" SHL.SIRSK_CD = '" & Trim(txtSirskCd.Text).Replace("'", "''") & "' AND ")

                ' (2)仕入先名 (あいまい)
                If Trim(txtSirskNm_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SHL.SIRSK_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtSirskNm_Like.Text), False) & "%')  OR LOWER(SHL.SIRSK_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtSirskNm_Like.Text), False) & "%')) AND ")

                ' (3)伝票番号 From
                If txtDenNo_Fr.Text <> "" Then SSQL.AppendLine(" SHL.DEN_NO >= " & CInt(txtDenNo_Fr.Text) & " AND ")

                ' (4)伝票番号 To
                If txtDenNo_To.Text <> "" Then SSQL.AppendLine(" SHL.DEN_NO <= " & CInt(txtDenNo_To.Text) & " AND ")

                ' (5)伝票日付 From
                If Trim(txtDenYmd_Fr.Text) <> "" Then SSQL.AppendLine(" SHL.DEN_YMD >= '" & txtDenYmd_Fr.Text.Replace("'", "''") & "' AND ")

                ' (6)伝票日付 To
                If Trim(txtDenYmd_To.Text) <> "" Then SSQL.AppendLine(" SHL.DEN_YMD <= '" & txtDenYmd_To.Text.Replace("'", "''") & "' AND ")

                ' (7)計上済フラグ
                Select Case True
                    Case radKeijoFl_Mi.Checked      ' 未計上
                        SSQL.AppendLine(" SHL.KEIJO_FL = " & 0 & " AND ")
                    Case radKeijoFl_Sumi.Checked    ' 計上済
                        SSQL.AppendLine(" SHL.KEIJO_FL = " & 1 & " AND ")
                End Select

                ' (8)発注NO From
                If txtHtuNo_Fr.Text <> "" Then SSQL.AppendLine(" SBL.HTU_NO >= '" & Com06_ForSql(txtHtuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")

                ' (9)発注NO To
                If txtHtuNo_To.Text <> "" Then
                    ' Same blank exclusion as for SB.HTU_NO in the current-data filters.
                    SSQL.AppendLine(" LTRIM(SBL.HTU_NO) <> '' AND ")
                    SSQL.AppendLine(" SBL.HTU_NO <= '" & Com06_ForSql(txtHtuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ' 10)受注NO From
                If txtJyuNo_Fr.Text <> "" Then SSQL.AppendLine(" SHL.JYU_NO >= '" & Com06_ForSql(txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")

                ' 11)受注NO To
                If txtJyuNo_To.Text <> "" Then
                    SSQL.AppendLine(" LTRIM(SHL.JYU_NO) <> '' AND ")
                    SSQL.AppendLine(" SHL.JYU_NO <= '" & Com06_ForSql(txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ' (12)最終更新日
                If Trim(txtLastChgYmd_Fr.Text) <> "" Then SSQL.AppendLine(" SHL.CHG_YMD >= '" &
                    Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")

                ' 13)直送先コード
                If Trim(txtChokusoCd.Text) <> "" Then SSQL.AppendLine(" SHL.CHOKUSO_CD = '" & Trim(txtChokusoCd.Text).Replace("'", "''") & "' AND ")

                ' 14)直送先名1 (あいまい)
                If Trim(txtChokuso_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SHL.CHOKUSO_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtChokuso_Like.Text), False) & "%') OR LOWER(SHL.CHOKUSO_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtChokuso_Like.Text), False) & "%')) AND ")

                ' (15)事業所CD
                If cboJigyou.SelectedIndex > 0 Then SSQL.AppendLine(" SHL.JIGYOU_CD = '" & Trim(cboJigyou.SelectedItem.Tag).Replace("'", "''") & "' AND ")

                ' (16)部課ｺｰﾄﾞ
                If Trim(txtBukaCd.Text) <> "" Then SSQL.AppendLine(" SHL.BUKA_CD = '" & Trim(txtBukaCd.Text).Replace("'", "''") & "' AND ")

                ' (17)担当者コード
                If Trim(txtTanCd.Text) <> "" Then SSQL.AppendLine(" SHL.TAN_CD = '" & Trim(txtTanCd.Text).Replace("'", "''") & "' AND ")

                ' (18)摘要
                If Trim(txtTekiNm_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SHL.TEKI_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')  OR LOWER(SHL.TEKI_NM2) LIKE LOWER('%" & Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')) AND ")

                ' (19)御担当
                If Trim(txtGotantou_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SHL.GOTANTOU) LIKE LOWER('%" & Com06_ForSql(Trim(txtGotantou_Like.Text), False) & "%')) AND ")

                ' (20)品CD
                If Trim(txtHinCd.Text) <> "" Then SSQL.AppendLine(" SBL.HIN_CD = '" & Trim(txtHinCd.Text).Replace("'", "''") & "' AND ")

                ' (21)件名
                If Trim(txtKenmei_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SHL.KENMEI) LIKE LOWER('%" & Com06_ForSql(Trim(txtKenmei_Like.Text), False) & "%')) AND ")

                ' (22)品名
                If Trim(txtHinNm_Like.Text) <> "" Then
                    ' キーワード検索対応
                    StringArrayHinSyu = Trim(txtHinNm_Like.Text.Replace(Chr(-32448), " "c)).Split(CType(" ", Char))

                    ' Same keyword split as the current-data pass, run again with its own
                    ' variables.
                    For Each StKeywordForLogHiniSyu In StringArrayHinSyu

                        If Trim(StKeywordForLogHiniSyu) <> "" Then
                            SSQL.AppendLine(" ((LOWER(SBL.HIN_NM1) LIKE LOWER('%" & Com06_ForSql(Trim(StKeywordForLogHiniSyu), False) & "%') COLLATE Japanese_CI_AI )  OR (LOWER(SBL.KIKAKU) LIKE LOWER('%" & Com06_ForSql(Trim(StKeywordForLogHiniSyu), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If

                    Next

                End If

                ' (23)品種CD
                If cboHinSyu.SelectedIndex > 0 Then SSQL.AppendLine(" SBL.HIN_SYU_CD = '" & Trim(cboHinSyu.SelectedItem.Tag).Replace("'", "''") & "' AND ")

                ' (24)備考
                If Trim(txtBikou_Like.Text) <> "" Then SSQL.AppendLine(" (LOWER(SBL.BIKOU) LIKE LOWER('%" & Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%')) AND ")

                ' (25)チェックマーク
                Select Case True
                    Case radCheckMk_On.Checked      ' 有り（レ点チェックあり）
                        SSQL.AppendLine(" SBL.CHECK_MK = 1 AND ")
                    Case radCheckMk_Off.Checked     ' 無し（レ点チェックなし）
                        SSQL.AppendLine(" SBL.CHECK_MK = 0 AND ")
                End Select

                ' 26)入力者ｺｰﾄﾞ
                If Trim(txtInpmanCd.Text) <> "" Then SSQL.AppendLine(" SHL.INPMAN = '" & Trim(txtInpmanCd.Text).Replace("'", "''") & "' AND ")

                ' 27)伝票計
                If Trim(txtDenpyoKin_Fr.Text) <> "" Then SSQL.AppendLine(" SHL.TOTAL_KIN >='" & txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
                If Trim(txtDenpyoKin_To.Text) <> "" Then SSQL.AppendLine(" SHL.TOTAL_KIN <='" & txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")

                ' Closes the last trailing AND and limits history rows to the same company, as in
                ' the current-data WHERE.
                SSQL.AppendLine(" SHL.KAISYA_CD = '" & gstrKaiCd & "' ")

                ' 並び順
                If chkTop100.Checked = True Then

                    ' ORDER BY appears in the history branch only with TOP 100, for the same
                    ' derived-table reason as in the current branch.
                    SSQL.AppendLine("ORDER BY ")

                    If radSortField_DenYmd.Checked = True Then
                        If radSortOrder_Desc.Checked = True Then
                            SSQL.AppendLine(" SHL.DEN_YMD DESC, SHL.DEN_NO DESC ")
                        Else
                            SSQL.AppendLine(" SHL.DEN_YMD ASC, SHL.DEN_NO ASC ")
                        End If
                    ElseIf radSortField_ChgYmd.Checked = True Then
                        If radSortOrder_Desc.Checked = True Then
                            SSQL.AppendLine(" SHL.CHG_YMD DESC, SHL.DATA_NO DESC ")
                        Else
                            SSQL.AppendLine(" SHL.CHG_YMD ASC, SHL.DATA_NO ASC ")
                        End If
                    Else
                        If radSortOrder_Desc.Checked = True Then
                            SSQL.AppendLine(" SHL.DEN_NO DESC ")
                        Else
                            SSQL.AppendLine(" SHL.DEN_NO ASC ")
                        End If
                    End If
                End If
                '
                strSqlSihLogFromWhereAft = SSQL.ToString

            Else
                strSqlSihLogFromWhereAft = ""
            End If


            ''【履歴帳票】SELECT:データテーブル
            If radLogData_Include.Checked = True Then

                ' With history included, the returned statement wraps both SELECTs as the derived
                ' table SHA and sorts the union as a whole.
                SSQL.Length = 0

                If chkTop100.Checked = True Then
                    ' With TOP 100, each branch already returns its own first 100 rows under the
                    ' same order. This outer TOP therefore picks the first 100 of at most 200
                    ' candidates, which equals the first 100 of all matching rows combined.
                    SSQL.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    SSQL.AppendLine("SELECT DISTINCT ")
                End If
                SSQL.AppendLine(" SHA.* ")
                SSQL.AppendLine("FROM ")
                SSQL.AppendLine(" (")
                ' UNION ALL keeps every row of both branches. It relies on both column lists
                ' matching in count, order and compatible types.
                SSQL.AppendLine("(" & strSqlSihLogFromWherePre & ")")
                SSQL.AppendLine(" UNION ALL ")
                SSQL.AppendLine("(" & strSqlSihLogFromWhereAft & ")")
                SSQL.AppendLine(" ) AS SHA ")

                ' The outer ORDER BY uses the column names exposed by SHA, so it works whether or
                ' not the branches were ordered themselves.
                SSQL.AppendLine("ORDER BY ")
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SHA.DEN_YMD DESC, SHA.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SHA.DEN_YMD ASC, SHA.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SHA.CHG_YMD DESC, SHA.DATA_NO DESC ")

                    Else
                        SSQL.AppendLine(" SHA.CHG_YMD ASC, SHA.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SHA.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SHA.DEN_NO ASC ")
                    End If
                End If

            Else
                ' Without history, the current-data SELECT carries no ORDER BY, so it gets one
                ' here.
                SSQL.Length = 0
                SSQL.AppendLine(strSqlSihLogFromWherePre)
                SSQL.AppendLine("ORDER BY ")
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.DEN_YMD DESC, SH.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.DEN_YMD ASC, SH.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.CHG_YMD DESC, SH.DATA_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.CHG_YMD ASC, SH.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        SSQL.AppendLine(" SH.DEN_NO DESC ")
                    Else
                        SSQL.AppendLine(" SH.DEN_NO ASC ")
                    End If
                End If
            End If

            ' Only a fully built statement reaches the output parameter.
            PO_Sql = SSQL.ToString()

            '戻り値 0：正常
            MakeSqlRead = 0

        Catch ex As Exception

            'エラーメッセージ + 発生メソッド情報
            objFrame = New StackTrace().GetFrame(0)
            ' Frame 0 of a new StackTrace is this method, so the message gives the exception text
            ' followed by the class name and the method name.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                objFrame.GetMethod().ReflectedType.ToString() & vbCrLf &
                objFrame.GetMethod().Name

        End Try

    End Function

#End Region

End Class
