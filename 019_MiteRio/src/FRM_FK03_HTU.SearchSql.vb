' Builds the search SELECT statement for this form from the form's inputs and returns it through
' PO_Sql, with 0 as the result on success or -255 and a message in PO_ErrMsg on failure. The first
' phase turns each filled search box into an " AND "-terminated predicate against the D21_HTU_HD
' header (alias HH). Filters that read detail columns (alias HB) also raise wk_NyuukaFL, which
' later decides whether D22_HTU_BD is INNER JOINed. The second phase wraps those predicates in a
' DISTINCT select that joins the lookup tables. When log rows are requested, a third phase
' rebuilds the same filters against the DR21/DR22 log tables, and the two queries are combined
' with UNION ALL under one outer ORDER BY. Otherwise the single query gets its ORDER BY appended
' directly.
Option Explicit On

Imports FarPoint.Win
Imports FarPoint.Win.Spread


Partial Public Class FRM_FK03_HTU
    Inherits System.Windows.Forms.Form

    '************************************************************************************************
    '* メソッド名     Read用のSQL文作成
    '* 
    '* 概要           READ用のSQL文を作成する
    '************************************************************************************************
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer
        ' Set to True whenever a filter that reads a detail column is added. It alone decides
        ' whether the detail table is joined in both the live and the log query, so any new
        ' detail-level filter must also set it, or the WHERE clause will name an alias that the
        ' FROM clause does not define.
        Dim wk_NyuukaFL As Boolean
        ' One builder is reused for the condition chain, the live query, the log query and the
        ' final statement. Its Length is reset to 0 between phases, so each ToString capture must
        ' happen before the next reset.
        Dim vl_sbSql As New System.Text.StringBuilder()

        '** 戻り値 **
        Dim rtn As Integer = -255

        ' wk_Sql_Log receives the log-table query, or "" when log rows are not requested.
        ' wk_Sql_Mitumori receives the live-table query without any outer wrapping. wk_Sql_Jyoken
        ' receives the live WHERE predicate chain built in the first phase.
        Dim wk_Sql_Log As String
        Dim wk_Sql_Mitumori As String = ""
        Dim wk_Sql_Jyoken As String = ""
        wk_Sql_Log = ""
        wk_NyuukaFL = False
        ' wk_Jyoken holds the words of the product-name box after splitting, and wk_Tmp walks
        ' through them one at a time.
        Dim wk_Jyoken() As String
        Dim wk_Tmp As String
        ' Used only in the Catch block, to name the class and method in the error text.
        Dim wk_Frame As System.Diagnostics.StackFrame

        Try
            'SQL初期化
            PO_Sql = ""
            ' Both outputs are cleared first, so a failed call never leaves text from an earlier
            ' call behind. PO_Sql is assigned again only after the whole statement has been built.
            PO_ErrMsg = ""
            vl_sbSql.Length = 0

            ''''''''''''''
            ' 検索パラメータ（結合部分）
            ''''''''''''''

            '@@@20140507 CHANGE START -------------------------------------------------------------------
            ''-- 仕切先
            If Trim(Me.txtSirskCd.Text) <> "" Then
                '** 仕切先 **
                vl_sbSql.AppendLine(" HH.SIRSK_CD = '" & Trim(Me.txtSirskCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' LOWER is applied to both the column and the pattern, so the match ignores letter
            ' case whatever the column collation is. The %...% pattern matches anywhere in either
            ' of the two name columns; for example, "abc" matches a SIRSK_NM2 value of "xAbCy".
            If Trim(Me.txtSirskNm_Like.Text) <> "" Then
                '** 仕切先名 **
                vl_sbSql.AppendLine(" (LOWER(HH.SIRSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%')  OR LOWER(HH.SIRSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%')) AND ")
            End If

            ''-- 発注NO
            If Me.txtHtuNo_Fr.Text <> "" Then
                '** 発NO（FROM) **
                vl_sbSql.AppendLine(" HH.HTU_NO >= '" & Com06.Com06_ForSql(Me.txtHtuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' Both bounds are trimmed and left-padded to 9 characters, so text comparison orders
            ' right-aligned numbers numerically: "123" becomes six spaces plus "123", which sorts
            ' after seven spaces plus "99". The LTRIM test drops blank numbers, because an
            ' all-space value sorts below any padded bound and would otherwise pass the upper
            ' limit.
            If Me.txtHtuNo_To.Text <> "" Then
                '** 発NO（TO) **
                vl_sbSql.AppendLine(" LTRIM(HH.HTU_NO) <> '' AND ")
                vl_sbSql.AppendLine(" HH.HTU_NO <= '" & Com06.Com06_ForSql(Me.txtHtuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            Dim strHtuState As String

            ' When all three boxes are checked, no state filter is added. Otherwise the
            ' genmHtuState values of the checked boxes are joined into an IN list, with ", "
            ' placed only before entries after the first. For example, with only Mit and Sit
            ' checked, the clause becomes HTU_STATE IN (Mitumori value, Sittyu value).
            If chkHtuState_Mit.Checked() AndAlso chkHtuState_Htu.Checked() AndAlso chkHtuState_Sit.Checked() Then
                '** すべてON時（抽出条件なし）**
            Else
                strHtuState = ""

                If chkHtuState_Mit.Checked Then
                    If strHtuState <> "" Then
                        strHtuState &= ", "
                    End If
                    strHtuState &= genmHtuState.Mitumori
                End If

                If chkHtuState_Htu.Checked Then
                    If strHtuState <> "" Then
                        strHtuState &= ", "
                    End If
                    strHtuState &= genmHtuState.Hatyu
                End If

                If chkHtuState_Sit.Checked Then
                    If strHtuState <> "" Then
                        strHtuState &= ", "
                    End If
                    strHtuState &= genmHtuState.Sittyu
                End If

                vl_sbSql.AppendLine(" HH.HTU_STATE IN (" & strHtuState & ") AND ")
            End If

            ''-- 受注NO
            If Me.txtJyuNo.Text <> "" Then
                '** 受注NO **
                vl_sbSql.AppendLine(" HH.JYU_NO = '" & Com06.Com06_ForSql(Me.txtJyuNo.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ''-- 得意先受注NO
            If Me.txtPrdNo.Text <> "" Then
                '** 得意先受注NO **
                vl_sbSql.AppendLine(" HH.PDEN_NO = " & CInt(Me.txtPrdNo.Text) & " AND ")
            End If

            '@@@20140407 CHANGE START ----------------------------------------------------------
            ''--入荷区分
            Select Case True
                ' Select Case True takes the first radio button whose Checked is True. Mi excludes
                ' DENKU_CD '090' and '091' and rows whose NYUUKA_FL is 1. All keeps only rows
                ' whose NYUUKA_FL is 1. Any other choice adds nothing here. Both active cases read
                ' HB, so they raise the join flag.
                Case Me.radNyuukaFl_Mi.Checked
                    vl_sbSql.AppendLine(" HB.DENKU_CD <> '090' AND ")
                    vl_sbSql.AppendLine(" HB.DENKU_CD <> '091' AND ")
                    vl_sbSql.AppendLine(" HB.NYUUKA_FL <> " & 1 & " AND ")
                    wk_NyuukaFL = True
                Case Me.radNyuukaFl_All.Checked
                    vl_sbSql.AppendLine(" HB.NYUUKA_FL = " & 1 & " AND ")
                    wk_NyuukaFL = True
            End Select
            ''-- 発注日
            If Trim(Me.txtHtuYmd_Fr.Text) <> "" Then
                '** 発注年月日（FROM）**
                vl_sbSql.AppendLine(" HH.DEN_YMD >= '" & Me.txtHtuYmd_Fr.Text.Replace("'", "''") & "' AND ")
            End If
            ' Date bounds are sent as quoted text, so the ordering is textual and holds only when
            ' the box text has the same layout as DEN_YMD. The CHG_YMD lower bound that follows is
            ' different: its input is converted with Com06.ToYMDFormat to the slash form, and "
            ' 00:00:00" is appended so the comparison starts at the beginning of that day.
            If Trim(Me.txtHtuYmd_To.Text) <> "" Then
                '** 発注年月日（TO）**
                vl_sbSql.AppendLine(" HH.DEN_YMD <= '" & Me.txtHtuYmd_To.Text.Replace("'", "''") & "' AND ")
            End If
            ''-- 最終更新日
            If Trim(Me.txtLastChgYmd_Fr.Text) <> "" Then
                '** 最終更新年月日（FROM）**
                vl_sbSql.AppendLine(" HH.CHG_YMD >= '" & Com06.ToYMDFormat(Me.txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")
            End If

            ''-- 納期日
            If FK01.gkinoHTU_USE_NOUKIMEISAI Then
                '** 最終納期日使用 **
                If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                    '** 納期年月日（FROM）**
                    vl_sbSql.AppendLine(" HB.NOUKI_YMD >= '" & Me.txtNoukiYmd_Fr.Text.Replace("'", "''") & "' AND ")
                    ' With the global due-date setting on, the due date is read from detail rows
                    ' instead of the header, so this filter needs the detail join and raises the
                    ' flag.
                    wk_NyuukaFL = True
                End If
                ' The RTRIM test drops detail rows whose due date is blank, because a blank string
                ' sorts below any upper bound and would otherwise count as on or before it.
                If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                    '** 納期年月日（TO）**
                    vl_sbSql.AppendLine(" RTRIM(HB.NOUKI_YMD) <> '' AND ")
                    vl_sbSql.AppendLine(" HB.NOUKI_YMD <= '" & Me.txtNoukiYmd_To.Text.Replace("'", "''") & "' AND ")
                    wk_NyuukaFL = True
                End If
            Else
                '** 最終納期日不使用 **
                If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                    '** 納期年月日（FROM）**
                    vl_sbSql.AppendLine(" HH.NOUKI_YMD >= '" & Me.txtNoukiYmd_Fr.Text.Replace("'", "''") & "' AND ")
                End If
                ' With the setting off, both due-date bounds use the header column. No join is
                ' needed, and blank dates are not excluded by an extra test.
                If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                    '** 納期年月日（TO）**
                    vl_sbSql.AppendLine(" HH.NOUKI_YMD <= '" & Me.txtNoukiYmd_To.Text.Replace("'", "''") & "' AND ")
                End If
            End If

            ''-- 直送先
            If Trim(Me.txtChokusoCd.Text) <> "" Then
                '** 直送先コード **
                vl_sbSql.AppendLine(" HH.CHOKUSO_CD = '" & Trim(Me.txtChokusoCd.Text).Replace("'", "''") & "' AND ")
            End If

            ' Same case-insensitive substring match as the supplier name, applied to the two
            ' direct-delivery name columns.
            If Trim(Me.txtChokuso_Like.Text) <> "" Then
                '** 直送先 **
                vl_sbSql.AppendLine(" (LOWER(HH.CHOKUSO_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtChokuso_Like.Text), False) & "%') OR LOWER(HH.CHOKUSO_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtChokuso_Like.Text), False) & "%')) AND ")
            End If

            ''--事業
            If cboJigyou.SelectedIndex > 0 Then
                ' Index 0 and no selection (-1) both fail the > 0 test and add no filter.
                ' Otherwise the trimmed Tag of the selected item is used as the code that is
                ' compared.
                vl_sbSql.AppendLine(" HH.JIGYOU_CD = '" & Trim(CStr(Me.cboJigyou.SelectedItem.Tag)) & "' AND ")
            End If

            ''--部課
            If Trim(Me.txtBukaCd.Text) <> "" Then
                '** 部課CD **
                vl_sbSql.AppendLine(" HH.BUKA_CD = '" & Trim(Me.txtBukaCd.Text).Replace("'", "''") & "' AND ")
            End If

            ''--担当者
            If Trim(Me.txtTanCd.Text) <> "" Then
                '** 担当者 **
                vl_sbSql.AppendLine(" HH.TAN_CD = '" & Trim(Me.txtTanCd.Text).Replace("'", "''") & "' AND ")
            End If
            ''--摘要
            If Trim(Me.txtTekiNm_Like.Text) <> "" Then
                '** 摘要 **
                vl_sbSql.AppendLine(" (LOWER(HH.TEKI_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%') OR LOWER(HH.TEKI_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%')) AND ")
            End If

            ''--御担当
            If Trim(Me.txtGotantou_Like.Text) <> "" Then
                '** 御担当 **
                vl_sbSql.AppendLine(" (LOWER(HH.GOTANTOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtGotantou_Like.Text), False) & "%')) AND ")
            End If
            ''--品
            If Trim(Me.txtHinCd.Text) <> "" Then
                '** 品CD (HB.HIN_CD)**
                vl_sbSql.AppendLine(" HB.HIN_CD = '" & Trim(Me.txtHinCd.Text).Replace("'", "''") & "' AND ")
                ' The product code lives on the detail row, so the join flag is raised.
                wk_NyuukaFL = True
            End If
            ''--件名
            If Trim(Me.txtKenmei_Like.Text) <> "" Then
                '** 件名 **
                vl_sbSql.AppendLine(" (LOWER(HH.KENMEI) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtKenmei_Like.Text), False) & "%')) AND ")
            End If
            ''--品名
            If Trim(Me.txtHinNm_Like.Text) <> "" Then
                '** 品名 **
                '品名と規格の検索条件は全角空白指定により規格のあいれにORで検索するように修正。
                wk_Jyoken = Trim(Me.txtHinNm_Like.Text.Replace(Chr(-32448), " "c)).Split(" "c)

                ' Before splitting, every Chr(-32448) character in the box is replaced with a
                ' plain space, and the text is split on single spaces. "ab  cd" therefore yields
                ' "ab", "" and "cd", and the empty piece is skipped. Each remaining word adds its
                ' own AND-ed clause, so a row must match every word, and each word may match
                ' either HIN_NM1 or KIKAKU.
                For Each wk_Tmp In wk_Jyoken
                    If Trim(wk_Tmp) <> "" Then
                        ' COLLATE Japanese_CI_AI makes this LIKE comparison insensitive to case
                        ' and accents, on top of the LOWER calls.
                        vl_sbSql.AppendLine(" ((LOWER(HB.HIN_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(wk_Tmp), False) & "%') COLLATE Japanese_CI_AI )  OR (LOWER(HB.KIKAKU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(wk_Tmp), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                    End If
                Next
                ' The flag is raised once for the whole box, after the word loop, not once per
                ' word.
                wk_NyuukaFL = True
            End If
            ''--品種
            If cboHinSyu.SelectedIndex > 0 Then
                ' Works like the business combo: index 0 or no selection adds nothing, and the
                ' trimmed Tag of the selected item becomes the product-type code compared on the
                ' detail row.
                vl_sbSql.AppendLine(" HB.HIN_SYU_CD = '" & Trim(CStr(Me.cboHinSyu.SelectedItem.Tag)) & "' AND ")
                wk_NyuukaFL = True
            End If

            ''--備考
            If Trim(Me.txtBikou_Like.Text) <> "" Then
                '** 備考 **
                vl_sbSql.AppendLine(" (LOWER(HB.BIKOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & "%')) AND ")
                ' The remarks column is on the detail row, so this filter also needs the join.
                wk_NyuukaFL = True
            End If

            ''--確認
            Select Case True
                ' The first checked radio button wins. On requires CHECK_MK = 1, Off requires
                ' CHECK_MK = 0, and any other choice leaves CHECK_MK unfiltered.
                Case Me.radCheckMk_On.Checked
                    ' ON
                    vl_sbSql.AppendLine(" HB.CHECK_MK = 1 AND ")
                    wk_NyuukaFL = True
                Case Me.radCheckMk_Off.Checked
                    ' OFF
                    vl_sbSql.AppendLine(" HB.CHECK_MK = 0 AND ")
                    wk_NyuukaFL = True
            End Select

            ''-- 入力者
            If Trim(Me.txtInpmanCd.Text) <> "" Then
                '** 入力者 **
                vl_sbSql.AppendLine(" HH.INPMAN = '" & Trim(Me.txtInpmanCd.Text).Replace("'", "''") & "' AND ")
            End If

            ''-- 伝票金額
            If Trim(Me.txtDenpyoKin_Fr.Text) <> "" Then
                '** 伝票金額 **
                vl_sbSql.AppendLine(" HH.TOTAL_KIN >='" & Me.txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
            End If
            ' Both amount bounds go out as quoted literals, so the database converts them when it
            ' compares them with TOTAL_KIN.
            If Trim(Me.txtDenpyoKin_To.Text) <> "" Then
                '** 伝票金額 **
                vl_sbSql.AppendLine(" HH.TOTAL_KIN <='" & Me.txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")
            End If

            ' This switch is separate from the earlier radNyuukaFl one. For every choice except
            ' Any, detail rows with DENKU_CD 965, 975 or 985 are excluded, on top of whatever the
            ' earlier switch added.
            Select Case True
                Case Me.radNyuukaFl_Any.Checked
                    ' 指定なし
                Case Else
                    vl_sbSql.AppendLine(" HB.DENKU_CD NOT IN ('965', '975', '985') AND ")
            End Select
            '** 会社CD **
            vl_sbSql.AppendLine(" HH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' Every clause above ends with " AND ", and the company-code clause closes the chain
            ' without one. The text is therefore always a complete predicate; with every box empty
            ' it reduces to the company condition alone. New filters must be inserted before that
            ' closing clause.
            wk_Sql_Jyoken = vl_sbSql.ToString
            ' The builder is emptied so it can hold the live query, which will embed the chain
            ' captured just above.
            vl_sbSql.Length = 0
            '@@@20140507 CHANGE END -------------------------------------------------------------------


            ''''''''''''
            ' 見積データ
            ''''''''''''
            If Me.chkTop100.Checked() Then
                ' DISTINCT is needed because the detail join can return one row per matching
                ' detail line. Only header and lookup columns are selected, so those duplicates
                ' collapse back to one row per header.
                vl_sbSql.AppendLine("SELECT DISTINCT TOP 100 ")
            Else
                vl_sbSql.AppendLine("SELECT DISTINCT ")
            End If
            ' 伝票データ部
            vl_sbSql.AppendLine(" HH.KAISYA_CD, ")
            vl_sbSql.AppendLine(" HH.HDATA_NO, ")
            vl_sbSql.AppendLine(" HH.HTU_NO, ")
            vl_sbSql.AppendLine(" HH.JDATA_NO, ")
            vl_sbSql.AppendLine(" HH.JYU_NO, ")
            vl_sbSql.AppendLine(" HH.PDATA_NO, ")
            ' PDEN_NO of 0 displays as an empty string. Any other value is cast to varchar,
            ' prefixed with nine spaces and cut to its rightmost 9 characters, so 1234 becomes
            ' five spaces plus "1234".
            vl_sbSql.AppendLine(" IsNull((CASE HH.PDEN_NO WHEN 0 THEN '' ELSE ")
            vl_sbSql.AppendLine("   RIGHT('         ' + CAST(HH.PDEN_NO AS varchar), 9) END),'') AS PDEN_NO, ")
            vl_sbSql.AppendLine(" HH.SETL_YMD, ")
            vl_sbSql.AppendLine(" HH.DEN_YMD, ")
            ' The 8-character date is sliced at positions 1-4, 5-6 and 7-8 and rejoined with
            ' slashes, so "YYYYMMDD" displays as "YYYY/MM/DD".
            vl_sbSql.AppendLine(" (SUBSTRING(HH.DEN_YMD, 1, 4) + '/' + ")
            vl_sbSql.AppendLine("  SUBSTRING(HH.DEN_YMD, 5, 2) + '/' + ")
            vl_sbSql.AppendLine("  SUBSTRING(HH.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            vl_sbSql.AppendLine(" HH.NOUKI_YMD, ")
            vl_sbSql.AppendLine(" (SUBSTRING(HH.NOUKI_YMD, 1, 4) + '/' + ")
            vl_sbSql.AppendLine("  SUBSTRING(HH.NOUKI_YMD, 5, 2) + '/' + ")
            vl_sbSql.AppendLine("  SUBSTRING(HH.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ")
            vl_sbSql.AppendLine(" HH.TIKU_CD, ")
            vl_sbSql.AppendLine(" HH.SIHSK_CD, ")
            vl_sbSql.AppendLine(" HH.SIRSK_CD, ")
            vl_sbSql.AppendLine(" HH.SIRSK_NM1, ")
            vl_sbSql.AppendLine(" HH.SIRSK_NM2, ")
            vl_sbSql.AppendLine(" HH.GOTANTOU, ")
            vl_sbSql.AppendLine(" HH.GENKAKE_FL, ")
            vl_sbSql.AppendLine(" HH.TAX_PROC_FL, ")
            vl_sbSql.AppendLine(" HH.TAN_CD, ")
            vl_sbSql.AppendLine(" HH.BUKA_CD, ")
            vl_sbSql.AppendLine(" HH.JIGYOU_CD, ")
            vl_sbSql.AppendLine(" HH.PROJ_CD, ")
            vl_sbSql.AppendLine(" HH.KENMEI, ")
            vl_sbSql.AppendLine(" HH.CHOKUSO_CD, ")
            vl_sbSql.AppendLine(" HH.CHOKUSO_NM1, ")
            vl_sbSql.AppendLine(" HH.CHOKUSO_NM2, ")
            vl_sbSql.AppendLine(" HH.POST_NO, ")
            vl_sbSql.AppendLine(" HH.ADR1, ")
            vl_sbSql.AppendLine(" HH.ADR2, ")
            vl_sbSql.AppendLine(" HH.ADR3, ")
            vl_sbSql.AppendLine(" HH.ADR4, ")
            vl_sbSql.AppendLine(" HH.TELNO, ")
            vl_sbSql.AppendLine(" HH.FAXNO, ")
            vl_sbSql.AppendLine(" HH.HTU_STATE, ")
            ' The CASE maps each of the three state values to its label text, and any other value
            ' to ''.
            vl_sbSql.AppendLine(" (CASE HH.HTU_STATE ")
            vl_sbSql.AppendLine("   WHEN " & genmHtuState.Mitumori & " THEN '見積' ")
            vl_sbSql.AppendLine("   WHEN " & genmHtuState.Hatyu & " THEN '発注' ")
            vl_sbSql.AppendLine("   WHEN " & genmHtuState.Sittyu & " THEN '失注' ")
            vl_sbSql.AppendLine("   ELSE '' ")
            vl_sbSql.AppendLine("  END) AS HTU_STATE_NM, ")
            vl_sbSql.AppendLine(" HH.TEKI_CD, ")
            vl_sbSql.AppendLine(" HH.TEKI_NM1, ")
            vl_sbSql.AppendLine(" HH.TEKI_NM2, ")
            vl_sbSql.AppendLine(" HH.TUKA_CD, ")
            vl_sbSql.AppendLine(" HH.RATE, ")
            vl_sbSql.AppendLine(" HH.SHIP_VIA, ")
            vl_sbSql.AppendLine(" HH.MEMO, ")
            vl_sbSql.AppendLine(" HH.CHECK_FL, ")
            vl_sbSql.AppendLine(" HH.DENHA_FL, ")
            vl_sbSql.AppendLine(" HH.PURCHASE_FL, ")
            vl_sbSql.AppendLine(" HH.TRK_YMD, ")
            vl_sbSql.AppendLine(" HH.MNT_YMD, ")
            vl_sbSql.AppendLine(" HH.CHG_YMD, ")
            vl_sbSql.AppendLine(" HH.INPMAN, ")
            vl_sbSql.AppendLine(" HH.CNTER, ")
            vl_sbSql.AppendLine(" HH.LINE_CNT, ")
            ' TOTAL_KIN is returned as DENPYO_KIN, and the log query uses the same alias.
            vl_sbSql.AppendLine(" HH.TOTAL_KIN AS DENPYO_KIN, ")
            ' Live rows are marked with LOG_FL 0 and '□', while log rows carry their stored LOG_FL
            ' and '■', so the combined result shows each row's source. The column lists here and
            ' in the log query must keep the same count and order for UNION ALL.
            vl_sbSql.AppendLine(" 0 AS LOG_FL, ")
            vl_sbSql.AppendLine(" '□' AS LOG_FL_Dsp, ")
            ' マスタ付加情報
            ' 追加項目(M27_TIKU）
            vl_sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            ' 追加項目(M42_SIRSK）
            vl_sbSql.AppendLine(" ISNULL(TK.SIRSK_RM, '') AS SIRSK_RM, ")
            ' 追加項目(M29_TANTO）
            vl_sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
            ' 追加項目(M20_JIGYOUSYO) 
            vl_sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            ' 追加項目(M29_TANTO）
            vl_sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            ' テーブル
            vl_sbSql.AppendLine("FROM ")
            ' HH is the alias that every predicate in wk_Sql_Jyoken refers to.
            vl_sbSql.AppendLine(" D21_HTU_HD AS HH ")
            ' An INNER JOIN is added only when a detail filter was used. When it is present,
            ' headers without any matching detail line drop out of the result.
            If wk_NyuukaFL Then
                ' 見積明細テーブル
                vl_sbSql.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
                vl_sbSql.AppendLine("  (HH.KAISYA_CD = HB.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HH.HDATA_NO = HB.HDATA_NO) ")
            End If
            ' 地区マスタ
            vl_sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            ' The lookup tables are LEFT JOINed on the company code plus the key, so a header
            ' whose lookup row is missing is still returned. The ISNULL calls above then turn the
            ' missing names into ''. M29_TANTO is joined twice: TN1 on TAN_CD and TN2 on INPMAN.
            vl_sbSql.AppendLine("  (HH.KAISYA_CD = TI.KAISYA_CD AND ")
            vl_sbSql.AppendLine("   HH.TIKU_CD = TI.TIKU_CD) ")
            ' 仕切先マスタ
            vl_sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS TK ON ")
            vl_sbSql.AppendLine("  (HH.KAISYA_CD = TK.KAISYA_CD AND ")
            vl_sbSql.AppendLine("   HH.SIRSK_CD = TK.SIRSK_CD) ")
            ' 担当者マスタ (1)
            vl_sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
            vl_sbSql.AppendLine("  (HH.KAISYA_CD = TN1.KAISYA_CD AND ")
            vl_sbSql.AppendLine("   HH.TAN_CD = TN1.TAN_CD) ")
            ' 事業所マスタ 
            vl_sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            vl_sbSql.AppendLine("  (HH.KAISYA_CD = JG.KAISYA_CD AND ")
            vl_sbSql.AppendLine("   HH.JIGYOU_CD = JG.JIGYOU_CD) ")
            ' 担当者マスタ (2)
            vl_sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            vl_sbSql.AppendLine("  (HH.KAISYA_CD = TN2.KAISYA_CD AND ")
            vl_sbSql.AppendLine("   HH.INPMAN = TN2.TAN_CD) ")
            ' 検索条件部
            vl_sbSql.AppendLine("WHERE ")
            ' The complete predicate chain from the first phase follows WHERE directly.
            vl_sbSql.AppendLine(wk_Sql_Jyoken)
            '''''
            ' データは保存データ、かつ上位１００件とするために、ここでソート条件適用
            If (Me.radLogData_Include.Checked() AndAlso Me.chkTop100.Checked()) Then
                ' This inner sort is added only when log rows are included and TOP 100 is on. It
                ' decides which 100 rows this branch contributes, and SQL Server accepts ORDER BY
                ' inside a derived table only together with TOP. When log rows are excluded, the
                ' ORDER BY is appended later, so adding one here would produce two.
                vl_sbSql.AppendLine("ORDER BY ")

                '' 1:伝票日付, 2:発注日付, 3:伝票金額、4:品名，5:仕切先名，6:担当者名，7:入力者名
                If radSortField_DenYmd.Checked Then
                    ' 伝票日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.DEN_YMD DESC, HH.HTU_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.DEN_YMD ASC, HH.HTU_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked Then
                    ' 発注日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.CHG_YMD DESC, HH.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.CHG_YMD ASC, HH.HDATA_NO ASC ")
                    End If
                Else
                    ' その他は、伝票番号と看做す
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.HTU_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.HTU_NO ASC ")
                    End If
                End If
            End If

            'SQL
            wk_Sql_Mitumori = vl_sbSql.ToString

            ' The log query is built only when log rows are included; otherwise wk_Sql_Log stays
            ' empty and is never used.
            If Me.radLogData_Include.Checked() Then
                ' The live query is already captured in wk_Sql_Mitumori, so the builder can be
                ' reused.
                vl_sbSql.Length = 0

                ''''''''''''
                ' 見積ログデータ
                ''''''''''''
                ' 検索パラメータ


                If Me.chkTop100.Checked() Then
                    ' TOP 100 caps this branch separately; the outer statement applies its own cap
                    ' later.
                    vl_sbSql.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    vl_sbSql.AppendLine("SELECT DISTINCT ")
                End If
                ' 伝票データ部
                vl_sbSql.AppendLine(" HHL.KAISYA_CD, ")
                vl_sbSql.AppendLine(" HHL.HDATA_NO, ")
                vl_sbSql.AppendLine(" HHL.HTU_NO, ")
                vl_sbSql.AppendLine(" HHL.JDATA_NO, ")
                vl_sbSql.AppendLine(" HHL.JYU_NO, ")
                vl_sbSql.AppendLine(" HHL.PDATA_NO, ")
                vl_sbSql.AppendLine(" IsNull((CASE HHL.PDEN_NO WHEN 0 THEN '' ELSE ")
                vl_sbSql.AppendLine("   RIGHT('         ' + CAST(HHL.PDEN_NO AS varchar), 9) END),'') AS PDEN_NO, ")
                vl_sbSql.AppendLine(" HHL.SETL_YMD, ")
                vl_sbSql.AppendLine(" HHL.DEN_YMD, ")
                vl_sbSql.AppendLine(" (SUBSTRING(HHL.DEN_YMD, 1, 4) + '/' + ")
                vl_sbSql.AppendLine("  SUBSTRING(HHL.DEN_YMD, 5, 2) + '/' + ")
                vl_sbSql.AppendLine("  SUBSTRING(HHL.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
                vl_sbSql.AppendLine(" HHL.NOUKI_YMD, ")
                vl_sbSql.AppendLine(" (SUBSTRING(HHL.NOUKI_YMD, 1, 4) + '/' + ")
                vl_sbSql.AppendLine("  SUBSTRING(HHL.NOUKI_YMD, 5, 2) + '/' + ")
                vl_sbSql.AppendLine("  SUBSTRING(HHL.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ")
                vl_sbSql.AppendLine(" HHL.TIKU_CD, ")
                vl_sbSql.AppendLine(" HHL.SIHSK_CD, ")
                vl_sbSql.AppendLine(" HHL.SIRSK_CD, ")
                vl_sbSql.AppendLine(" HHL.SIRSK_NM1, ")
                vl_sbSql.AppendLine(" HHL.SIRSK_NM2, ")
                vl_sbSql.AppendLine(" HHL.GOTANTOU, ")
                vl_sbSql.AppendLine(" HHL.GENKAKE_FL, ")
                vl_sbSql.AppendLine(" HHL.TAX_PROC_FL, ")
                vl_sbSql.AppendLine(" HHL.TAN_CD, ")
                vl_sbSql.AppendLine(" HHL.BUKA_CD, ")
                vl_sbSql.AppendLine(" HHL.JIGYOU_CD, ")
                vl_sbSql.AppendLine(" HHL.PROJ_CD, ")
                vl_sbSql.AppendLine(" HHL.KENMEI, ")
                vl_sbSql.AppendLine(" HHL.CHOKUSO_CD, ")
                vl_sbSql.AppendLine(" HHL.CHOKUSO_NM1, ")
                vl_sbSql.AppendLine(" HHL.CHOKUSO_NM2, ")
                vl_sbSql.AppendLine(" HHL.POST_NO, ")
                vl_sbSql.AppendLine(" HHL.ADR1, ")
                vl_sbSql.AppendLine(" HHL.ADR2, ")
                vl_sbSql.AppendLine(" HHL.ADR3, ")
                vl_sbSql.AppendLine(" HHL.ADR4, ")
                vl_sbSql.AppendLine(" HHL.TELNO, ")
                vl_sbSql.AppendLine(" HHL.FAXNO, ")
                vl_sbSql.AppendLine(" HHL.HTU_STATE, ")
                vl_sbSql.AppendLine(" (CASE HHL.HTU_STATE ")
                vl_sbSql.AppendLine("   WHEN " & genmHtuState.Mitumori & " THEN '見積' ")
                vl_sbSql.AppendLine("   WHEN " & genmHtuState.Hatyu & " THEN '発注' ")
                vl_sbSql.AppendLine("   WHEN " & genmHtuState.Sittyu & " THEN '失注' ")
                vl_sbSql.AppendLine("   ELSE '' ")
                vl_sbSql.AppendLine("  END) AS HTU_STATE_NM, ")
                vl_sbSql.AppendLine(" HHL.TEKI_CD, ")
                vl_sbSql.AppendLine(" HHL.TEKI_NM1, ")
                vl_sbSql.AppendLine(" HHL.TEKI_NM2, ")
                vl_sbSql.AppendLine(" HHL.TUKA_CD, ")
                vl_sbSql.AppendLine(" HHL.RATE, ")
                vl_sbSql.AppendLine(" HHL.SHIP_VIA, ")
                vl_sbSql.AppendLine(" HHL.MEMO, ")
                vl_sbSql.AppendLine(" HHL.CHECK_FL, ")
                vl_sbSql.AppendLine(" HHL.DENHA_FL, ")
                vl_sbSql.AppendLine(" HHL.PURCHASE_FL, ")
                vl_sbSql.AppendLine(" HHL.TRK_YMD, ")
                vl_sbSql.AppendLine(" HHL.MNT_YMD, ")
                vl_sbSql.AppendLine(" HHL.CHG_YMD, ")
                vl_sbSql.AppendLine(" HHL.INPMAN, ")
                vl_sbSql.AppendLine(" HHL.CNTER, ")
                vl_sbSql.AppendLine(" HHL.LINE_CNT, ")
                vl_sbSql.AppendLine(" HHL.TOTAL_KIN AS DENPYO_KIN, ")
                ' Unlike the live query's constant 0, the stored LOG_FL value is returned here.
                vl_sbSql.AppendLine(" HHL.LOG_FL, ")
                vl_sbSql.AppendLine(" '■' AS LOG_FL_Dsp, ")
                ' マスタ付加情報
                ' 追加項目(M27_TIKU）
                vl_sbSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
                ' 追加項目(M42_SIRSK）
                vl_sbSql.AppendLine(" ISNULL(TK.SIRSK_RM, '') AS SIRSK_RM, ")
                ' 追加項目(M29_TANTO）
                vl_sbSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                ' 追加項目(M20_JIGYOUSYO) 
                vl_sbSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
                ' 追加項目(M29_TANTO）
                vl_sbSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                ' テーブル
                vl_sbSql.AppendLine("FROM ")
                ' The log tables use the aliases HHL and HBL. Their predicates are rebuilt below
                ' rather than taken from wk_Sql_Jyoken, so any filter change must be made in both
                ' places.
                vl_sbSql.AppendLine(" DR21_HTU_HD_LOG AS HHL ")
                ' The flag computed during the live pass is reused here, and none of the log
                ' predicates below set it. The join therefore depends on the live pass having
                ' added the matching detail filter.
                If wk_NyuukaFL Then
                    ' 見積明細テーブル
                    vl_sbSql.AppendLine(" INNER JOIN DR22_HTU_BD_LOG AS HBL ON ")
                    ' The join also matches MNT_YMD, so the detail lines come from the same saved
                    ' snapshot as their header row, not from every snapshot of that HDATA_NO.
                    vl_sbSql.AppendLine("  (HHL.KAISYA_CD = HBL.KAISYA_CD AND ")
                    vl_sbSql.AppendLine("   HHL.HDATA_NO = HBL.HDATA_NO AND ")
                    vl_sbSql.AppendLine("   HHL.MNT_YMD = HBL.MNT_YMD) ")
                End If
                ' 地区マスタ
                vl_sbSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
                vl_sbSql.AppendLine("  (HHL.KAISYA_CD = TI.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HHL.TIKU_CD = TI.TIKU_CD) ")
                ' 仕切先マスタ
                vl_sbSql.AppendLine(" LEFT JOIN M42_SIRSK AS TK ON ")
                vl_sbSql.AppendLine("  (HHL.KAISYA_CD = TK.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HHL.SIRSK_CD = TK.SIRSK_CD) ")
                ' 担当者マスタ (1)
                vl_sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                vl_sbSql.AppendLine("  (HHL.KAISYA_CD = TN1.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HHL.TAN_CD = TN1.TAN_CD) ")
                ' 事業所マスタ 
                vl_sbSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                vl_sbSql.AppendLine("  (HHL.KAISYA_CD = JG.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HHL.JIGYOU_CD = JG.JIGYOU_CD) ")
                ' 担当者マスタ (2)
                vl_sbSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                vl_sbSql.AppendLine("  (HHL.KAISYA_CD = TN2.KAISYA_CD AND ")
                vl_sbSql.AppendLine("   HHL.INPMAN = TN2.TAN_CD) ")
                ' 検索条件部
                vl_sbSql.AppendLine("WHERE ")
                ' 保存データ
                vl_sbSql.AppendLine(" HHL.LOG_FL = " & 4 & " AND ")


                '@@@20140507 CHANGE START ----------------------------------------------------------
                ''-- 仕切先
                If Trim(Me.txtSirskCd.Text) <> "" Then
                    '** 仕切先 **
                    vl_sbSql.AppendLine(" HHL.SIRSK_CD = '" & Trim(Me.txtSirskCd.Text).Replace("'", "''") & "' AND ")
                End If

                ' From here the live filters are repeated against HHL and HBL, after a leading
                ' LOG_FL = 4 condition, with the same padding, LIKE and skip-when-empty rules.
                If Trim(Me.txtSirskNm_Like.Text) <> "" Then
                    '****************************
                    '* 仕切先名
                    '****************************
                    vl_sbSql.AppendLine(" (LOWER(HHL.SIRSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%')  OR LOWER(HHL.SIRSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtSirskNm_Like.Text), False) & "%')) AND ")
                End If

                ''-- 発注NO
                If Me.txtHtuNo_Fr.Text <> "" Then
                    '** 発NO（FROM) **
                    vl_sbSql.AppendLine(" HHL.HTU_NO >= '" & Com06.Com06_ForSql(Me.txtHtuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                If Me.txtHtuNo_To.Text <> "" Then
                    '** 発NO（TO) **
                    vl_sbSql.AppendLine(" LTRIM(HHL.HTU_NO) <> '' AND ")
                    ' As in the live query, the LTRIM test stops blank order numbers from passing
                    ' the padded upper bound.
                    vl_sbSql.AppendLine(" HHL.HTU_NO <= '" & Com06.Com06_ForSql(Me.txtHtuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ' strHtuState is rebuilt from "" for the log query, using the same all-checked
                ' rule and comma placement as the live pass.
                If chkHtuState_Mit.Checked() AndAlso chkHtuState_Htu.Checked() AndAlso chkHtuState_Sit.Checked() Then
                    '** すべてON時（抽出条件なし）**
                Else
                    strHtuState = ""

                    If chkHtuState_Mit.Checked Then
                        If strHtuState <> "" Then
                            strHtuState &= ", "
                        End If
                        strHtuState &= genmHtuState.Mitumori
                    End If

                    If chkHtuState_Htu.Checked Then
                        If strHtuState <> "" Then
                            strHtuState &= ", "
                        End If
                        strHtuState &= genmHtuState.Hatyu
                    End If

                    If chkHtuState_Sit.Checked Then
                        If strHtuState <> "" Then
                            strHtuState &= ", "
                        End If
                        strHtuState &= genmHtuState.Sittyu
                    End If

                    vl_sbSql.AppendLine(" HHL.HTU_STATE IN (" & strHtuState & ") AND ")
                End If

                ''-- 受注NO
                If Me.txtJyuNo.Text <> "" Then
                    '** 受注NO **
                    vl_sbSql.AppendLine(" HHL.JYU_NO = '" & Com06.Com06_ForSql(Me.txtJyuNo.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ''-- 得意先受注NO
                If Me.txtPrdNo.Text <> "" Then
                    '** 得意先受注NO **
                    vl_sbSql.AppendLine(" HHL.PDEN_NO = " & CInt(Me.txtPrdNo.Text) & " AND ")
                End If

                '@@@20140407 CHANGE START ----------------------------------------------------------
                ''--入荷区分
                Select Case True
                    ' Same first-checked-wins choice as the live pass. The join flag is not
                    ' touched here because it was already settled during the live pass.
                    Case Me.radNyuukaFl_Mi.Checked
                        vl_sbSql.AppendLine(" HBL.DENKU_CD <> '090' AND ")
                        vl_sbSql.AppendLine(" HBL.DENKU_CD <> '091' AND ")
                        vl_sbSql.AppendLine(" HBL.NYUUKA_FL <> " & 1 & " AND ")
                    Case Me.radNyuukaFl_All.Checked
                        vl_sbSql.AppendLine(" HBL.NYUUKA_FL = " & 1 & " AND ")
                End Select
                ''-- 発注日
                If Trim(Me.txtHtuYmd_Fr.Text) <> "" Then
                    '** 発注年月日（FROM）**
                    vl_sbSql.AppendLine(" HHL.DEN_YMD >= '" & Me.txtHtuYmd_Fr.Text.Replace("'", "''") & "' AND ")
                End If
                ' Same text-based date bounds as the live query, against HHL.DEN_YMD.
                If Trim(Me.txtHtuYmd_To.Text) <> "" Then
                    '** 発注年月日（TO）**
                    vl_sbSql.AppendLine(" HHL.DEN_YMD <= '" & Me.txtHtuYmd_To.Text.Replace("'", "''") & "' AND ")
                End If
                ''-- 最終更新日
                If Trim(Me.txtLastChgYmd_Fr.Text) <> "" Then
                    '** 最終更新年月日（FROM）**
                    vl_sbSql.AppendLine(" HHL.CHG_YMD >= '" & Com06.ToYMDFormat(Me.txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")
                End If

                ''-- 納期日
                If FK01.gkinoHTU_USE_NOUKIMEISAI Then
                    '** 最終納期日使用 **
                    If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                        '** 納期年月日（FROM）**
                        vl_sbSql.AppendLine(" HBL.NOUKI_YMD >= '" & Me.txtNoukiYmd_Fr.Text.Replace("'", "''") & "' AND ")
                    End If
                    ' Blank detail due dates are dropped here for the same reason as in the live
                    ' query.
                    If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                        '** 納期年月日（TO）**
                        vl_sbSql.AppendLine(" RTRIM(HBL.NOUKI_YMD) <> '' AND ")
                        vl_sbSql.AppendLine(" HBL.NOUKI_YMD <= '" & Me.txtNoukiYmd_To.Text.Replace("'", "''") & "' AND ")
                    End If
                Else
                    '** 最終納期日不使用 **
                    If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                        '** 納期年月日（FROM）**
                        vl_sbSql.AppendLine(" HHL.NOUKI_YMD >= '" & Me.txtNoukiYmd_Fr.Text.Replace("'", "''") & "' AND ")
                    End If
                    ' With the global setting off, the log header's due date is used and no detail
                    ' join is required.
                    If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                        '** 納期年月日（TO）**
                        vl_sbSql.AppendLine(" HHL.NOUKI_YMD <= '" & Me.txtNoukiYmd_To.Text.Replace("'", "''") & "' AND ")
                    End If
                End If

                ''-- 直送先
                If Trim(Me.txtChokusoCd.Text) <> "" Then
                    '** 直送先コード **
                    vl_sbSql.AppendLine(" HHL.CHOKUSO_CD = '" & Trim(Me.txtChokusoCd.Text).Replace("'", "''") & "' AND ")
                End If

                ' Same case-insensitive substring match on the two direct-delivery name columns of
                ' the log header.
                If Trim(Me.txtChokuso_Like.Text) <> "" Then
                    '** 直送先 **
                    vl_sbSql.AppendLine(" (LOWER(HHL.CHOKUSO_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtChokuso_Like.Text), False) & "%') OR LOWER(HHL.CHOKUSO_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtChokuso_Like.Text), False) & "%')) AND ")
                End If

                ''--事業
                If cboJigyou.SelectedIndex > 0 Then
                    ' Uses the same combo rule as the live pass: only an index above 0 adds the
                    ' business code from the item's Tag.
                    vl_sbSql.AppendLine(" HHL.JIGYOU_CD = '" & Trim(CStr(Me.cboJigyou.SelectedItem.Tag)) & "' AND ")
                End If

                ''--部課
                If Trim(Me.txtBukaCd.Text) <> "" Then
                    '** 部課CD **
                    vl_sbSql.AppendLine(" HHL.BUKA_CD = '" & Trim(Me.txtBukaCd.Text).Replace("'", "''") & "' AND ")
                End If

                ''--担当者
                If Trim(Me.txtTanCd.Text) <> "" Then
                    '** 担当者 **
                    vl_sbSql.AppendLine(" HHL.TAN_CD = '" & Trim(Me.txtTanCd.Text).Replace("'", "''") & "' AND ")
                End If
                ''--摘要
                If Trim(Me.txtTekiNm_Like.Text) <> "" Then
                    '** 摘要 **
                    vl_sbSql.AppendLine(" (LOWER(HHL.TEKI_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%')  OR LOWER(HHL.TEKI_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & "%')) AND ")
                End If

                ''--御担当
                If Trim(Me.txtGotantou_Like.Text) <> "" Then
                    '** 御担当 **
                    vl_sbSql.AppendLine(" (LOWER(HHL.GOTANTOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtGotantou_Like.Text), False) & "%')) AND ")
                End If
                ''--品
                If Trim(Me.txtHinCd.Text) <> "" Then
                    '** 品CD (HBL.HIN_CD)**
                    vl_sbSql.AppendLine(" HBL.HIN_CD = '" & Trim(Me.txtHinCd.Text).Replace("'", "''") & "' AND ")
                End If
                ''--件名
                If Trim(Me.txtKenmei_Like.Text) <> "" Then
                    '** 件名 **
                    vl_sbSql.AppendLine(" (LOWER(HHL.KENMEI) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtKenmei_Like.Text), False) & "%')) AND ")
                End If
                ''--品名
                If Trim(Me.txtHinNm_Like.Text) <> "" Then
                    '** 品名 **
                    '品名と規格の検索条件は全角空白指定により規格のあいれにORで検索するように修正。
                    wk_Jyoken = Trim(Me.txtHinNm_Like.Text.Replace(Chr(-32448), " "c)).Split(" "c)

                    For Each wk_Tmp In wk_Jyoken
                        If Trim(wk_Tmp) <> "" Then
                            ' Each word of the product-name box adds one AND-ed clause matching
                            ' HBL.HIN_NM1 or HBL.KIKAKU, with the same collation as the live
                            ' query.
                            vl_sbSql.AppendLine(" ((LOWER(HBL.HIN_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(wk_Tmp), False) & "%') COLLATE Japanese_CI_AI )  OR (LOWER(HBL.KIKAKU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(wk_Tmp), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If
                ''--品種
                If cboHinSyu.SelectedIndex > 0 Then
                    ' Same index-above-0 rule for the product-type combo, applied to the log
                    ' detail row.
                    vl_sbSql.AppendLine(" HBL.HIN_SYU_CD = '" & Trim(CStr(Me.cboHinSyu.SelectedItem.Tag)) & "' AND ")
                End If

                ''--備考
                If Trim(Me.txtBikou_Like.Text) <> "" Then
                    '** 備考 **
                    vl_sbSql.AppendLine(" (LOWER(HBL.BIKOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & "%')) AND ")
                End If

                ''--確認
                Select Case True
                    ' Same CHECK_MK switch as the live pass, applied to HBL.
                    Case Me.radCheckMk_On.Checked
                        ' ON
                        vl_sbSql.AppendLine(" HBL.CHECK_MK = 1 AND ")
                    Case Me.radCheckMk_Off.Checked
                        ' OFF
                        vl_sbSql.AppendLine(" HBL.CHECK_MK = 0 AND ")
                End Select

                ''-- 入力者
                If Trim(Me.txtInpmanCd.Text) <> "" Then
                    '** 入力者 **
                    vl_sbSql.AppendLine(" HHL.INPMAN = '" & Trim(Me.txtInpmanCd.Text).Replace("'", "''") & "' AND ")
                End If

                ''-- 伝票金額
                If Trim(Me.txtDenpyoKin_Fr.Text) <> "" Then
                    '** 伝票金額 **
                    vl_sbSql.AppendLine(" HHL.TOTAL_KIN >='" & Me.txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
                End If
                ' Amount bounds are quoted literals here too, compared with HHL.TOTAL_KIN.
                If Trim(Me.txtDenpyoKin_To.Text) <> "" Then
                    '** 伝票金額 **
                    vl_sbSql.AppendLine(" HHL.TOTAL_KIN <='" & Me.txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")
                End If


                ' Uses the same DENKU_CD exclusion rule as the live pass, tied to whether
                ' radNyuukaFl_Any is checked.
                Select Case True
                    Case Me.radNyuukaFl_Any.Checked
                        ' 指定なし
                    Case Else
                        vl_sbSql.AppendLine(" HBL.DENKU_CD NOT IN ('965', '975', '985') AND ")
                End Select
                '** 会社CD **
                vl_sbSql.AppendLine(" HHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                '''''
                ' データは保存データ、かつ上位１００件とするために、ここでソート条件適用
                If Me.chkTop100.Checked() Then
                    ' This branch always ends up inside the union, so only chkTop100 decides
                    ' whether it needs an inner sort to pick its 100 rows.
                    vl_sbSql.AppendLine("ORDER BY ")

                    '' 1:伝票日付, 2:発注日付, 3:伝票金額、4:品名，5:仕切先名，6:担当者名，7:入力者名
                    If radSortField_DenYmd.Checked Then
                        ' 伝票日付
                        If radSortOrder_Desc.Checked Then
                            ' 降順
                            vl_sbSql.AppendLine(" HHL.DEN_YMD DESC, HHL.HTU_NO DESC ")
                        Else
                            ' 昇順
                            vl_sbSql.AppendLine(" HHL.DEN_YMD ASC, HHL.HTU_NO ASC ")
                        End If
                    ElseIf radSortField_ChgYmd.Checked Then
                        ' 発注日付
                        If radSortOrder_Desc.Checked Then
                            ' 降順
                            vl_sbSql.AppendLine(" HHL.CHG_YMD DESC, HHL.HDATA_NO DESC ")
                        Else
                            ' 昇順
                            vl_sbSql.AppendLine(" HHL.CHG_YMD ASC, HHL.HDATA_NO ASC ")
                        End If
                    Else
                        ' その他は、伝票番号と看做す
                        If radSortOrder_Desc.Checked Then
                            ' 降順
                            vl_sbSql.AppendLine(" HHL.HTU_NO DESC ")
                        Else
                            ' 昇順
                            vl_sbSql.AppendLine(" HHL.HTU_NO ASC ")
                        End If
                    End If
                End If

                ' The finished log query is kept in wk_Sql_Log, which is referenced only by the
                ' union assembly below.
                wk_Sql_Log = vl_sbSql.ToString
                '@@@20140507 CHANGE END ------------------------------------------------------------
            Else
                ' 見積or見積ログデータのみ指定の場合
                wk_Sql_Log = ""
            End If ' 見積ログデータ取得処理

            ' When log rows are included, both queries are wrapped as one derived table, HHA, and
            ' sorted once on the outside.
            If Me.radLogData_Include.Checked() Then
                ' The builder is emptied before the final statement is assembled.
                vl_sbSql.Length = 0

                ' The outer TOP 100 caps the combined result, because each branch may supply up to
                ' 100 rows of its own.
                If Me.chkTop100.Checked() Then
                    vl_sbSql.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    vl_sbSql.AppendLine("SELECT DISTINCT ")
                End If
                ' HHA.* returns the shared column aliases of both branches, which is why their
                ' column lists must match.
                vl_sbSql.AppendLine(" HHA.* ")
                vl_sbSql.AppendLine("FROM ")
                vl_sbSql.AppendLine(" (")
                vl_sbSql.AppendLine("(" & wk_Sql_Mitumori & ")")
                ' UNION ALL keeps every row from both branches, and the outer DISTINCT then
                ' removes any rows that are identical in every column.
                vl_sbSql.AppendLine(" UNION ALL ")
                vl_sbSql.AppendLine("(" & wk_Sql_Log & ")")
                vl_sbSql.AppendLine(" ) AS HHA ")
                vl_sbSql.AppendLine("ORDER BY ")
                ' The outer sort uses the derived table's column names and adds HDATA_NO as a
                ' final tiebreaker to each choice. For example, descending DEN_YMD orders rows by
                ' date, then HTU_NO, then HDATA_NO.
                If radSortField_DenYmd.Checked Then
                    ' 伝票日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HHA.DEN_YMD DESC, HHA.HTU_NO DESC, HHA.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HHA.DEN_YMD ASC, HHA.HTU_NO ASC, HHA.HDATA_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked Then
                    ' 発注日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HHA.CHG_YMD DESC, HHA.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HHA.CHG_YMD ASC, HHA.HDATA_NO ASC ")
                    End If
                Else
                    ' その他は、発注番号と看做す
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HHA.HTU_NO DESC, HHA.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HHA.HTU_NO ASC, HHA.HDATA_NO ASC ")
                    End If
                End If
            Else
                ' Without log rows, the live query is used as it is. It carries no ORDER BY of its
                ' own in this case, so one can be appended safely.
                vl_sbSql.Length = 0
                '@@@20140507 CHANGE START ----------------------------------------------------------
                vl_sbSql.AppendLine(wk_Sql_Mitumori)
                'ソート順の指定
                vl_sbSql.AppendLine("ORDER BY ")
                ' Same three sort choices as the union path, but against the HH alias of the live
                ' query.
                If radSortField_DenYmd.Checked Then
                    ' 伝票日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.DEN_YMD DESC, HH.HTU_NO DESC, HH.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.DEN_YMD ASC, HH.HTU_NO ASC, HH.HDATA_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked Then
                    ' 発注日付
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.CHG_YMD DESC, HH.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.CHG_YMD ASC, HH.HDATA_NO ASC ")
                    End If
                Else
                    ' その他は、発注番号と看做す
                    If radSortOrder_Desc.Checked Then
                        ' 降順
                        vl_sbSql.AppendLine(" HH.HTU_NO DESC, HH.HDATA_NO DESC ")
                    Else
                        ' 昇順
                        vl_sbSql.AppendLine(" HH.HTU_NO ASC, HH.HDATA_NO ASC ")
                    End If
                End If
                '@@@20140507 CHANGE END ------------------------------------------------------------

            End If

            ' PO_Sql is set only here, after every phase has finished, so a failure part-way
            ' through leaves it as the empty string set at the start.
            PO_Sql = vl_sbSql.ToString

            ' Reached only when no exception occurred, so 0 means PO_Sql holds the complete
            ' statement.
            rtn = 0

        Catch ex As Exception
            ' Frame 0 of a newly created StackTrace is this method. Its ReflectedType and Name
            ' identify the class and method in the message. A non-numeric value in txtPrdNo makes
            ' CInt throw, and that error also ends up here.
            wk_Frame = New System.Diagnostics.StackTrace().GetFrame(0)
            ' The message is built as the exception text, a blank line, the class name and the
            ' method name, separated by CR LF pairs.
            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) _
                      & Chr(13) & Chr(10) _
                      & wk_Frame.GetMethod().ReflectedType.ToString() _
                      & Chr(13) & Chr(10) _
                      & wk_Frame.GetMethod().Name
        End Try

        ' The result is 0 on success, or -255 whenever the Catch block ran.
        Return rtn

    End Function


End Class
