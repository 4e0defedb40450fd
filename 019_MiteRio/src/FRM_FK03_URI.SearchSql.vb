' Builds the SQL SELECT text for this form's search from the filter controls and returns it
' through PO_Sql; the result is 0 on success, or -255 with PO_ErrMsg filled when any step throws.
' A shared WHERE fragment is built first and attached to a query over D11_URI_HD. The D12_URI_BD
' body table is inner-joined only when a body-level filter is set. When radLogData_Include is
' checked, a second query over DR11_URI_HD_LOG and DR12_URI_BD_LOG repeats the same filters under
' log aliases. The two queries are combined with UNION ALL inside an outer DISTINCT query. Sort
' order and the TOP 100 cap come from the sort radio buttons and chkTop100, and go into each half,
' the outer union, or the plain header query.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class FRM_FK03_URI
    Inherits Form

#Region "プロパティ"

#End Region

    ''' <summary>
    ''' 抽出条件に応じたSQL文の作成
    ''' </summary>
    ''' <param name="PO_Sql">生成されたSQL</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>終了コード</returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByRef PO_Sql As String, ByRef PO_ErrMsg As String) As Integer

        '作成文字列
        Dim sbSqlWhere As New StringBuilder(128)
        ' sSqlHD holds the finished header-table query, which is used either as the whole
        ' statement or as the first half of the UNION ALL.
        Dim sSqlHD As String = ""
        ' sSqlHDWhere keeps the header WHERE body so it can be placed after the WHERE keyword once
        ' the builder has been reused for the SELECT list.
        Dim sSqlHDWhere As String = ""
        ' sSqlBD holds the log-table query and stays empty unless log data is included.
        Dim sSqlBD As String

        ' Starts at -255 so that any exception caught below leaves this failure code as the
        ' result; only the assignment after the whole statement is built sets 0.
        MakeSqlRead = -255
        sSqlBD = ""

        'Ｗｈｅｒｅ条件のベース作成
        Dim blnBD As Boolean = False
        ' Word arrays from splitting the product-name filter, one for the header pass and one for
        ' the log pass.
        Dim sDateWork As String()
        Dim sDateWork1 As String()
        ' strNumber receives the product-name filter text after the Chr(-32448) character has been
        ' replaced by a half-width space.
        Dim strNumber As String
        Try

            ' Both outputs are cleared first, so on failure the caller gets an empty PO_Sql rather
            ' than an earlier statement.
            PO_Sql = ""
            PO_ErrMsg = ""

            ''条件の指定がない項目は条件に加えない
            sbSqlWhere.Length = 0
            ' Every condition ends in AND so fragments can be chained in any combination; the
            ' company-code clause appended last closes the chain with no trailing AND, so it must
            ' stay the final clause. Code filters are trimmed and have single quotes doubled so
            ' the value stays inside its SQL string literal.
            If Trim(txtTokskCd.Text) <> "" Then
                ' TOKSK_CD is matched exactly against the trimmed input.
                sbSqlWhere.AppendLine(" UH.TOKSK_CD = '" & Trim(txtTokskCd.Text).Replace("'", "''") & "' AND ")
            End If
            ' Matches the text as a substring of either TOKSK_NM1 or TOKSK_NM2, case-insensitively
            ' because both sides pass through LOWER.
            If Trim(txtTokskNm_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UH.TOKSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%') " & _
                                      " OR LOWER(UH.TOKSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%')) AND ")
            End If
            ' DEN_NO bounds are numeric comparisons. CInt throws on non-numeric text, which lands
            ' in the Catch and returns -255. The emptiness test here is not trimmed, so
            ' whitespace-only text also reaches CInt.
            If txtDenNo_Fr.Text <> "" Then
                sbSqlWhere.AppendLine(" UH.DEN_NO >= " & CInt(txtDenNo_Fr.Text) & " AND ")
            End If
            If txtDenNo_To.Text <> "" Then
                sbSqlWhere.AppendLine(" UH.DEN_NO <= " & CInt(txtDenNo_To.Text) & " AND ")
            End If
            ' DEN_YMD is compared as a string. Only the emptiness test is trimmed; the value
            ' itself goes in as typed.
            If Trim(txtDenYmd_Fr.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.DEN_YMD >= '" & txtDenYmd_Fr.Text.Replace("'", "''") & "' AND ")
            End If
            If Trim(txtDenYmd_To.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.DEN_YMD <= '" & txtDenYmd_To.Text.Replace("'", "''") & "' AND ")
            End If
            ' Select Case True runs the first branch whose radio is checked; when neither the Mi
            ' nor the Sumi radio is checked, no KEIJO_FL condition is added.
            Select Case True
                Case radKeijoFl_Mi.Checked
                    sbSqlWhere.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " AND ")
                Case radKeijoFl_Sumi.Checked
                    sbSqlWhere.AppendLine(" UH.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
            End Select
            ' JYU_NO is a body-table column, so blnBD is set to force the body join. The input is
            ' trimmed and left-padded with spaces to nine characters so string order follows
            ' number length: '123' becomes six spaces plus '123', which sorts below six spaces
            ' plus '456'.
            If txtJyuNo_Fr.Text <> "" Then
                sbSqlWhere.AppendLine(" UB.JYU_NO >= '" & Com06.Com06_ForSql(txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
                blnBD = True
            End If
            If txtJyuNo_To.Text <> "" Then
                ' Rows with a blank JYU_NO are excluded. An all-space value sorts below any padded
                ' number and would otherwise pass this upper bound.
                sbSqlWhere.AppendLine(" LTRIM(UB.JYU_NO) <> '' AND ")   ''Add 2014/08/28
                sbSqlWhere.AppendLine(" UB.JYU_NO <= '" & Com06.Com06_ForSql(txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                blnBD = True
            End If
            ' The date is normalised by Com06.ToYMDFormat with the SLASH_YMD type and given a
            ' midnight time, so the bound starts at the beginning of that day.
            If Trim(txtLastChgYmd_Fr.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.CHG_YMD >= '" & Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")
            End If
            If Trim(txtNounyuCd.Text) <> "" Then
                ' NOUNYU_CD is an exact match on the trimmed, quote-doubled code.
                sbSqlWhere.AppendLine(" UH.NOUNYU_CD = '" & Trim(txtNounyuCd.Text).Replace("'", "''") & "' AND ")
            End If
            ' GOTANTOU is matched as a case-insensitive substring.
            If Trim(txtGotantou_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UH.GOTANTOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtGotantou_Like.Text), False) & "%')) AND ")
            End If
            ' Index 0 of the combo means no filter; otherwise the code comes from the selected
            ' item's Tag.
            If cboJigyou.SelectedIndex > 0 Then
                sbSqlWhere.AppendLine(" UH.JIGYOU_CD = '" & Trim(CStr(cboJigyou.SelectedItem.Tag)) & "' AND ")
            End If
            If Trim(txtBukaCd.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.BUKA_CD = '" & Trim(txtBukaCd.Text).Replace("'", "''") & "' AND ")
            End If
            If Trim(txtTanCd.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.TAN_CD = '" & Trim(txtTanCd.Text).Replace("'", "''") & "' AND ")
            End If
            ' Same two-column substring match as the TOKSK name filter, here on TEKI_NM1 or
            ' TEKI_NM2.
            If Trim(txtTekiNm_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UH.TEKI_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%') " & _
                                      " OR LOWER(UH.TEKI_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')) AND ")
            End If
            ' TOKSK_TNO must equal the input apart from letter case, since both sides are lowered.
            If Trim(txtTokskTno.Text) <> "" Then
                sbSqlWhere.AppendLine(" LOWER(UH.TOKSK_TNO) = LOWER('" & Com06.Com06_ForSql(Trim(txtTokskTno.Text), False) & "') AND ")
            End If
            ' HIN_CD is on the body table, so this filter also requests the join.
            If Trim(txtHinCd.Text) <> "" Then
                sbSqlWhere.AppendLine(" UB.HIN_CD = '" & Trim(txtHinCd.Text).Replace("'", "''") & "' AND ")
                blnBD = True
            End If
            ' BUSYO_NM and KENMEI below are header-level substring filters and do not request the
            ' join.
            If Trim(txtBusyoNm_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UH.BUSYO_NM) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtBusyoNm_Like.Text), False) & "%')) AND ")
            End If
            If Trim(txtKenmei_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UH.KENMEI) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtKenmei_Like.Text), False) & "%')) AND ")
            End If
            ' Each space-separated word becomes its own AND'ed condition, so every word must
            ' appear in HIN_NM1 or KIKAKU. Chr(-32448) is first turned into a half-width space so
            ' it also separates words. Empty pieces from repeated spaces are skipped: 'AB  CD'
            ' yields two conditions. COLLATE Japanese_CI_AI makes each LIKE case- and
            ' accent-insensitive.
            If Trim(txtHinNm_Like.Text) <> "" Then
                strNumber = Trim(txtHinNm_Like.Text.Replace(Chr(-32448), " "c))     ''Mod 2014/08/28
                sDateWork = strNumber.Split(" "c)   ''Mod 2014/08/28
                For Each strWork As String In sDateWork
                    If Trim(strWork) <> "" Then  ''Mod 2014/08/28
                        sbSqlWhere.AppendLine(" ((LOWER(UB.HIN_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(strWork), False) & "%') COLLATE Japanese_CI_AI ) " & _
                                                " OR (LOWER(UB.KIKAKU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(strWork), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                    End If
                Next
                ' Product-name columns are on the body table, so the join is requested whenever
                ' this filter text is non-blank.
                blnBD = True
            End If     ''Add 2014/08/19
            ' HIN_SYU_CD is on the body table; index 0 again means no filter.
            If cboHinSyu.SelectedIndex > 0 Then
                sbSqlWhere.AppendLine(" UB.HIN_SYU_CD = '" & Trim(CStr(cboHinSyu.SelectedItem.Tag)) & "' AND ")
                blnBD = True
            End If
            ' The BIKOU substring filter is on the body table too, so it requests the join.
            If Trim(txtBikou_Like.Text) <> "" Then
                sbSqlWhere.AppendLine(" (LOWER(UB.BIKOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%')) AND ")
                blnBD = True
            End If
            ''Add 2014/08/19 Start ------------------------------------------------------------------
            Select Case True
                ' CHECK_MK is a body-level flag. With neither radio checked, the column is not
                ' filtered and no join is requested on its account.
                Case radCheckMk_On.Checked
                    sbSqlWhere.AppendLine(" UB.CHECK_MK = 1 AND ")
                    blnBD = True
                Case radCheckMk_Off.Checked
                    sbSqlWhere.AppendLine(" UB.CHECK_MK = 0 AND ")
                    blnBD = True
            End Select
            ''Add 2014/08/19 End --------------------------------------------------------------------
            If Trim(txtInpmanCd.Text) <> "" Then
                ' INPMAN is compared exactly against the entered code.
                sbSqlWhere.AppendLine(" UH.INPMAN = '" & Trim(txtInpmanCd.Text).Replace("'", "''") & "' AND ")
            End If
            ' ''Add 2018/06/12
            If Trim(txtDenpyoKin_Fr.Text) <> "" Then
                ' The TOTAL_KIN bounds use the entered text, untrimmed, as a quoted literal.
                sbSqlWhere.AppendLine(" UH.TOTAL_KIN >='" & txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
            End If
            If Trim(txtDenpyoKin_To.Text) <> "" Then
                sbSqlWhere.AppendLine(" UH.TOTAL_KIN <='" & txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")
            End If
            ' The FK01.gstrKaiCd company code closes the header WHERE fragment, so the header
            ' query is restricted to that one KAISYA_CD.
            sbSqlWhere.AppendLine(" UH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")
            ' The fragment is copied out here because the builder is cleared next and reused for
            ' the full SELECT.
            sSqlHDWhere = sbSqlWhere.ToString()

            '-------------------------------------------------------------------------
            ' [納入データ集計表ヘッダーテーブルからデータの取得]
            '-------------------------------------------------------------------------
            sbSqlWhere.Length = 0
            ' With chkTop100 the header query is capped at 100 rows. DISTINCT collapses the
            ' repeated header rows that the body join yields when several body lines match.
            If chkTop100.Checked Then
                sbSqlWhere.AppendLine("SELECT DISTINCT TOP 100 ")
            Else
                sbSqlWhere.AppendLine("SELECT DISTINCT ")
            End If
            sbSqlWhere.AppendLine(" UH.KAISYA_CD, ")
            sbSqlWhere.AppendLine(" UH.DATA_NO, ")
            sbSqlWhere.AppendLine(" UH.SETL_YMD, ")
            sbSqlWhere.AppendLine(" UH.MON_SIMYMD, ")
            sbSqlWhere.AppendLine(" UH.DEN_YMD, ")
            ' Builds a slash-separated display date from characters 1-4, 5-6 and 7-8 of DEN_YMD,
            ' so '12345678' shows as '1234/56/78'; SIME_YMD_Dsp below is built the same way.
            sbSqlWhere.AppendLine(" (SUBSTRING(UH.DEN_YMD, 1, 4) + '/' + ")
            sbSqlWhere.AppendLine("  SUBSTRING(UH.DEN_YMD, 5, 2) + '/' + ")
            sbSqlWhere.AppendLine("  SUBSTRING(UH.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
            sbSqlWhere.AppendLine(" UH.HAIT_YMD, ")
            sbSqlWhere.AppendLine(" UH.NOUKI_YMD, ")
            sbSqlWhere.AppendLine(" UH.TIKU_CD, ")
            sbSqlWhere.AppendLine(" UH.DEN_NO, ")
            sbSqlWhere.AppendLine(" UH.SEQSK_CD, ")
            sbSqlWhere.AppendLine(" UH.TOKSK_CD, ")
            sbSqlWhere.AppendLine(" UH.TOKSK_NM1, ")
            sbSqlWhere.AppendLine(" UH.TOKSK_NM2, ")
            sbSqlWhere.AppendLine(" UH.UNSOU_CD, ")
            sbSqlWhere.AppendLine(" UH.SOUFU_CD, ")
            sbSqlWhere.AppendLine(" UH.KOSUU, ")
            sbSqlWhere.AppendLine(" UH.MAISUU, ")
            sbSqlWhere.AppendLine(" UH.GOTANTOU, ")
            sbSqlWhere.AppendLine(" UH.GENKAKE_FL, ")
            sbSqlWhere.AppendLine(" UH.TAX_PROC_FL, ")
            sbSqlWhere.AppendLine(" UH.JDATA_NO, ")
            sbSqlWhere.AppendLine(" UH.JYU_NO, ")
            sbSqlWhere.AppendLine(" UH.TOKSK_TNO, ")
            sbSqlWhere.AppendLine(" UH.TAN_CD, ")
            sbSqlWhere.AppendLine(" UH.BUKA_CD, ")
            sbSqlWhere.AppendLine(" UH.JIGYOU_CD, ")
            sbSqlWhere.AppendLine(" UH.PROJ_CD, ")
            sbSqlWhere.AppendLine(" UH.KENMEI, ")
            sbSqlWhere.AppendLine(" UH.NOUNYU_CD, ")
            sbSqlWhere.AppendLine(" UH.NOUNYU_NM1, ")
            sbSqlWhere.AppendLine(" UH.NOUNYU_NM2, ")
            sbSqlWhere.AppendLine(" UH.POST_NO, ")
            sbSqlWhere.AppendLine(" UH.ADR1, ")
            sbSqlWhere.AppendLine(" UH.ADR2, ")
            sbSqlWhere.AppendLine(" UH.ADR3, ")
            sbSqlWhere.AppendLine(" UH.ADR4, ")
            sbSqlWhere.AppendLine(" UH.TELNO, ")
            sbSqlWhere.AppendLine(" UH.FAXNO, ")
            sbSqlWhere.AppendLine(" UH.NOUNYU_GOTANTOU, ")
            sbSqlWhere.AppendLine(" UH.BUSYO_CD, ")
            sbSqlWhere.AppendLine(" UH.BUSYO_NM, ")
            sbSqlWhere.AppendLine(" UH.SIME_YMD, ")
            sbSqlWhere.AppendLine(" (SUBSTRING(UH.SIME_YMD, 1, 4) + '/' + ")
            sbSqlWhere.AppendLine("  SUBSTRING(UH.SIME_YMD, 5, 2) + '/' + ")
            sbSqlWhere.AppendLine("  SUBSTRING(UH.SIME_YMD, 7, 2)) AS SIME_YMD_Dsp, ")
            sbSqlWhere.AppendLine(" UH.KEIJO_FL, ")
            ' KEIJO_FL_Dsp is '■' when the flag equals FKDef.genmKeijoFl.Sumi and '□' for every
            ' other value.
            sbSqlWhere.AppendLine(" (CASE UH.KEIJO_FL ")
            sbSqlWhere.AppendLine("   WHEN " & CInt(FKDef.genmKeijoFl.Sumi) & " THEN '■' ")
            sbSqlWhere.AppendLine("   ELSE '□' ")
            sbSqlWhere.AppendLine("  END) AS KEIJO_FL_Dsp, ")
            sbSqlWhere.AppendLine(" UH.TEKI_CD, ")
            sbSqlWhere.AppendLine(" UH.TEKI_NM1, ")
            sbSqlWhere.AppendLine(" UH.TEKI_NM2, ")
            sbSqlWhere.AppendLine(" UH.TUKA_CD, ")
            sbSqlWhere.AppendLine(" UH.RATE, ")
            sbSqlWhere.AppendLine(" UH.SHIP_VIA, ")
            sbSqlWhere.AppendLine(" UH.VESSEL_NAME_TITLE, ")
            sbSqlWhere.AppendLine(" UH.VESSEL_NAME, ")
            sbSqlWhere.AppendLine(" UH.MEMO, ")
            sbSqlWhere.AppendLine(" UH.CHECK_FL, ")
            sbSqlWhere.AppendLine(" UH.DEN_FL, ")
            sbSqlWhere.AppendLine(" UH.OKURI_FL, ")
            sbSqlWhere.AppendLine(" UH.RABEL_FL, ")
            sbSqlWhere.AppendLine(" UH.PACKLIST_FL, ")
            sbSqlWhere.AppendLine(" UH.INVOICE_FL, ")
            sbSqlWhere.AppendLine(" UH.TENSO_FL, ")
            sbSqlWhere.AppendLine(" UH.SEIQ_FL, ")
            sbSqlWhere.AppendLine(" UH.TRK_YMD, ")
            sbSqlWhere.AppendLine(" UH.MNT_YMD, ")
            sbSqlWhere.AppendLine(" UH.CHG_YMD, ")
            sbSqlWhere.AppendLine(" UH.INPMAN, ")
            sbSqlWhere.AppendLine(" UH.CNTER, ")
            sbSqlWhere.AppendLine(" UH.LINE_CNT, ")
            ' TOTAL_KIN is renamed DENPYO_KIN. The constant LOG_FL 0 with '□' marks these rows as
            ' coming from the header table. The log query lists the same columns in the same order
            ' so UNION ALL can line them up.
            sbSqlWhere.AppendLine(" UH.TOTAL_KIN AS DENPYO_KIN, ")
            sbSqlWhere.AppendLine(" 0 AS LOG_FL, ")
            sbSqlWhere.AppendLine(" '□' AS LOG_FL_Dsp, ")
            ' Master names come through LEFT JOINs wrapped in ISNULL, so a header with no matching
            ' master row still appears, with an empty name.
            sbSqlWhere.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
            sbSqlWhere.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
            sbSqlWhere.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
            sbSqlWhere.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
            sbSqlWhere.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
            sbSqlWhere.AppendLine("FROM ")
            sbSqlWhere.AppendLine(" D11_URI_HD AS UH ")
            ' The body join is added only when a body-level filter set blnBD; without it, the UB
            ' conditions inside sSqlHDWhere would refer to an alias that does not exist.
            If blnBD = True Then
                sbSqlWhere.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
                sbSqlWhere.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            End If
            sbSqlWhere.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            sbSqlWhere.AppendLine("  (UH.KAISYA_CD = TI.KAISYA_CD AND ")
            sbSqlWhere.AppendLine("   UH.TIKU_CD = TI.TIKU_CD) ")
            sbSqlWhere.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            sbSqlWhere.AppendLine("  (UH.KAISYA_CD = TK.KAISYA_CD AND ")
            sbSqlWhere.AppendLine("   UH.TOKSK_CD = TK.TOKSK_CD) ")
            sbSqlWhere.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
            sbSqlWhere.AppendLine("  (UH.KAISYA_CD = TN1.KAISYA_CD AND ")
            sbSqlWhere.AppendLine("   UH.TAN_CD = TN1.TAN_CD) ")
            sbSqlWhere.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            sbSqlWhere.AppendLine("  (UH.KAISYA_CD = JG.KAISYA_CD AND ")
            sbSqlWhere.AppendLine("   UH.JIGYOU_CD = JG.JIGYOU_CD) ")
            ' M29_TANTO is joined twice under different aliases: TN1 on TAN_CD gives TAN_RM, and
            ' TN2 on INPMAN gives INPMAN_RM.
            sbSqlWhere.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            sbSqlWhere.AppendLine("  (UH.KAISYA_CD = TN2.KAISYA_CD AND ")
            sbSqlWhere.AppendLine("   UH.INPMAN = TN2.TAN_CD) ")
            sbSqlWhere.AppendLine("WHERE ")
            ' The saved fragment follows the WHERE keyword and already ends with the company-code
            ' clause.
            sbSqlWhere.AppendLine(sSqlHDWhere)

            'UPD START 2016/07/03
            'ログデータを表示しない場合はTOP 100件の抽出と抽出結果を並び替え
            If radLogData_Include.Checked = True AndAlso chkTop100.Checked = True Then
                sbSqlWhere.AppendLine("ORDER BY ")
                '優先順位の設定(第一)
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.DEN_YMD DESC, UH.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.DEN_YMD ASC, UH.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.CHG_YMD DESC, UH.DATA_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.CHG_YMD ASC, UH.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.DEN_NO ASC ")
                    End If
                End If
            End If
            'UPD E N D 2016/07/03

            sSqlHD = sbSqlWhere.ToString()

            'UPD START 2016/07/03
            'ログデータを表示する場合は後段のUNION ALL内の抽出結果と合わせて並び替える
            '-------------------------------------------------------------------------
            ' [納入データ集計表ログ・ヘッダーテーブルからデータの取得]
            '-------------------------------------------------------------------------
            If radLogData_Include.Checked = True Then
                sbSqlWhere.Length = 0
                If chkTop100.Checked Then
                    ' The same TOP 100 cap applies to this half independently of the header half.
                    sbSqlWhere.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    sbSqlWhere.AppendLine("SELECT DISTINCT ")
                End If
                sbSqlWhere.AppendLine(" UHL.KAISYA_CD, ")
                sbSqlWhere.AppendLine(" UHL.DATA_NO, ")
                sbSqlWhere.AppendLine(" UHL.SETL_YMD, ")
                sbSqlWhere.AppendLine(" UHL.MON_SIMYMD, ")
                sbSqlWhere.AppendLine(" UHL.DEN_YMD, ")
                sbSqlWhere.AppendLine(" (SUBSTRING(UHL.DEN_YMD, 1, 4) + '/' + ")
                sbSqlWhere.AppendLine("  SUBSTRING(UHL.DEN_YMD, 5, 2) + '/' + ")
                sbSqlWhere.AppendLine("  SUBSTRING(UHL.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")
                sbSqlWhere.AppendLine(" UHL.HAIT_YMD, ")
                sbSqlWhere.AppendLine(" UHL.NOUKI_YMD, ")
                sbSqlWhere.AppendLine(" UHL.TIKU_CD, ")
                sbSqlWhere.AppendLine(" UHL.DEN_NO, ")
                sbSqlWhere.AppendLine(" UHL.SEQSK_CD, ")
                sbSqlWhere.AppendLine(" UHL.TOKSK_CD, ")
                sbSqlWhere.AppendLine(" UHL.TOKSK_NM1, ")
                sbSqlWhere.AppendLine(" UHL.TOKSK_NM2, ")
                sbSqlWhere.AppendLine(" UHL.UNSOU_CD, ")
                sbSqlWhere.AppendLine(" UHL.SOUFU_CD, ")
                sbSqlWhere.AppendLine(" UHL.KOSUU, ")
                sbSqlWhere.AppendLine(" UHL.MAISUU, ")
                sbSqlWhere.AppendLine(" UHL.GOTANTOU, ")
                sbSqlWhere.AppendLine(" UHL.GENKAKE_FL, ")
                sbSqlWhere.AppendLine(" UHL.TAX_PROC_FL, ")
                sbSqlWhere.AppendLine(" UHL.JDATA_NO, ")
                sbSqlWhere.AppendLine(" UHL.JYU_NO, ")
                sbSqlWhere.AppendLine(" UHL.TOKSK_TNO, ")
                sbSqlWhere.AppendLine(" UHL.TAN_CD, ")
                sbSqlWhere.AppendLine(" UHL.BUKA_CD, ")
                sbSqlWhere.AppendLine(" UHL.JIGYOU_CD, ")
                sbSqlWhere.AppendLine(" UHL.PROJ_CD, ")
                sbSqlWhere.AppendLine(" UHL.KENMEI, ")
                sbSqlWhere.AppendLine(" UHL.NOUNYU_CD, ")
                sbSqlWhere.AppendLine(" UHL.NOUNYU_NM1, ")
                sbSqlWhere.AppendLine(" UHL.NOUNYU_NM2, ")
                sbSqlWhere.AppendLine(" UHL.POST_NO, ")
                sbSqlWhere.AppendLine(" UHL.ADR1, ")
                sbSqlWhere.AppendLine(" UHL.ADR2, ")
                sbSqlWhere.AppendLine(" UHL.ADR3, ")
                sbSqlWhere.AppendLine(" UHL.ADR4, ")
                sbSqlWhere.AppendLine(" UHL.TELNO, ")
                sbSqlWhere.AppendLine(" UHL.FAXNO, ")
                sbSqlWhere.AppendLine(" UHL.NOUNYU_GOTANTOU, ")
                sbSqlWhere.AppendLine(" UHL.BUSYO_CD, ")
                sbSqlWhere.AppendLine(" UHL.BUSYO_NM, ")
                sbSqlWhere.AppendLine(" UHL.SIME_YMD, ")
                sbSqlWhere.AppendLine(" (SUBSTRING(UHL.SIME_YMD, 1, 4) + '/' + ")
                sbSqlWhere.AppendLine("  SUBSTRING(UHL.SIME_YMD, 5, 2) + '/' + ")
                sbSqlWhere.AppendLine("  SUBSTRING(UHL.SIME_YMD, 7, 2)) AS SIME_YMD_Dsp, ")
                sbSqlWhere.AppendLine(" UHL.KEIJO_FL, ")
                sbSqlWhere.AppendLine(" (CASE UHL.KEIJO_FL ")
                sbSqlWhere.AppendLine("   WHEN " & CInt(FKDef.genmKeijoFl.Sumi) & " THEN '■' ")
                sbSqlWhere.AppendLine("   ELSE '□' ")
                sbSqlWhere.AppendLine("  END) AS KEIJO_FL_Dsp, ")
                sbSqlWhere.AppendLine(" UHL.TEKI_CD, ")
                sbSqlWhere.AppendLine(" UHL.TEKI_NM1, ")
                sbSqlWhere.AppendLine(" UHL.TEKI_NM2, ")
                sbSqlWhere.AppendLine(" UHL.TUKA_CD, ")
                sbSqlWhere.AppendLine(" UHL.RATE, ")
                sbSqlWhere.AppendLine(" UHL.SHIP_VIA, ")
                sbSqlWhere.AppendLine(" UHL.VESSEL_NAME_TITLE, ")
                sbSqlWhere.AppendLine(" UHL.VESSEL_NAME, ")
                sbSqlWhere.AppendLine(" UHL.MEMO, ")
                sbSqlWhere.AppendLine(" UHL.CHECK_FL, ")
                sbSqlWhere.AppendLine(" UHL.DEN_FL, ")
                sbSqlWhere.AppendLine(" UHL.OKURI_FL, ")
                sbSqlWhere.AppendLine(" UHL.RABEL_FL, ")
                sbSqlWhere.AppendLine(" UHL.PACKLIST_FL, ")
                sbSqlWhere.AppendLine(" UHL.INVOICE_FL, ")
                sbSqlWhere.AppendLine(" UHL.TENSO_FL, ")
                sbSqlWhere.AppendLine(" UHL.SEIQ_FL, ")
                sbSqlWhere.AppendLine(" UHL.TRK_YMD, ")
                sbSqlWhere.AppendLine(" UHL.MNT_YMD, ")
                sbSqlWhere.AppendLine(" UHL.CHG_YMD, ")
                sbSqlWhere.AppendLine(" UHL.INPMAN, ")
                sbSqlWhere.AppendLine(" UHL.CNTER, ")
                sbSqlWhere.AppendLine(" UHL.LINE_CNT, ")
                sbSqlWhere.AppendLine(" UHL.TOTAL_KIN AS DENPYO_KIN, ")
                ' Log rows carry their stored LOG_FL and '■', which separates them from header
                ' rows carrying 0 and '□'.
                sbSqlWhere.AppendLine(" UHL.LOG_FL, ")
                sbSqlWhere.AppendLine(" '■' AS LOG_FL_Dsp, ")
                sbSqlWhere.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")
                sbSqlWhere.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
                sbSqlWhere.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")
                sbSqlWhere.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")
                sbSqlWhere.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")
                sbSqlWhere.AppendLine("FROM ")
                sbSqlWhere.AppendLine(" DR11_URI_HD_LOG AS UHL ")
                ' Reuses blnBD from the header pass, so the join exists for exactly the filters
                ' below that refer to UBL. The body-log join also matches MNT_YMD, pairing each
                ' header log row with body log rows that have the same MNT_YMD.
                If blnBD = True Then
                    sbSqlWhere.AppendLine(" INNER JOIN DR12_URI_BD_LOG AS UBL ON ")
                    sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = UBL.KAISYA_CD AND ")
                    sbSqlWhere.AppendLine("   UHL.DATA_NO = UBL.DATA_NO AND ")
                    sbSqlWhere.AppendLine("   UHL.MNT_YMD = UBL.MNT_YMD) ")
                End If
                sbSqlWhere.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
                sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = TI.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UHL.TIKU_CD = TI.TIKU_CD) ")
                sbSqlWhere.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = TK.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UHL.TOKSK_CD = TK.TOKSK_CD) ")
                sbSqlWhere.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = TN1.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UHL.TAN_CD = TN1.TAN_CD) ")
                sbSqlWhere.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = JG.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UHL.JIGYOU_CD = JG.JIGYOU_CD) ")
                sbSqlWhere.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                sbSqlWhere.AppendLine("  (UHL.KAISYA_CD = TN2.KAISYA_CD AND ")
                sbSqlWhere.AppendLine("   UHL.INPMAN = TN2.TAN_CD) ")
                sbSqlWhere.AppendLine("WHERE ")
                ' Only log rows whose LOG_FL is 4 are read.
                sbSqlWhere.AppendLine(" UHL.LOG_FL = 4 AND ")
                If Trim(txtTokskCd.Text) <> "" Then
                    ' Unlike the header pass, TOKSK_CD is compared with LOWER on both sides.
                    sbSqlWhere.AppendLine(" LOWER(UHL.TOKSK_CD) = LOWER('" & Trim(txtTokskCd.Text).Replace("'", "''") & "') AND ")
                End If
                If Trim(txtTokskNm_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UHL.TOKSK_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%') " & _
                                          " OR LOWER(UHL.TOKSK_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTokskNm_Like.Text), False) & "%')) AND ")
                End If
                If txtDenNo_Fr.Text <> "" Then
                    sbSqlWhere.AppendLine(" UHL.DEN_NO >= " & CInt(txtDenNo_Fr.Text) & " AND ")
                End If
                If txtDenNo_To.Text <> "" Then
                    sbSqlWhere.AppendLine(" UHL.DEN_NO <= " & CInt(txtDenNo_To.Text) & " AND ")
                End If
                If Trim(txtDenYmd_Fr.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.DEN_YMD >= '" & txtDenYmd_Fr.Text.Replace("'", "''") & "' AND ")
                End If
                If Trim(txtDenYmd_To.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.DEN_YMD <= '" & txtDenYmd_To.Text.Replace("'", "''") & "' AND ")
                End If
                Select Case True
                    Case radKeijoFl_Mi.Checked
                        sbSqlWhere.AppendLine(" UHL.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Mi) & " AND ")
                    Case radKeijoFl_Sumi.Checked
                        sbSqlWhere.AppendLine(" UHL.KEIJO_FL = " & CInt(FKDef.genmKeijoFl.Sumi) & " AND ")
                End Select
                ' Same nine-character left padding as the header pass, here against UBL.JYU_NO.
                If txtJyuNo_Fr.Text <> "" Then
                    sbSqlWhere.AppendLine(" UBL.JYU_NO >= '" & Com06.Com06_ForSql(txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
                End If
                If txtJyuNo_To.Text <> "" Then
                    ' Blank UBL.JYU_NO values are excluded for the same reason as in the header
                    ' pass.
                    sbSqlWhere.AppendLine(" LTRIM(UBL.JYU_NO) <> '' AND ")  ''Add 2014/08/28
                    sbSqlWhere.AppendLine(" UBL.JYU_NO <= '" & Com06.Com06_ForSql(txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                End If
                If Trim(txtLastChgYmd_Fr.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.CHG_YMD >= '" & Com06.ToYMDFormat(txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD) & " 00:00:00' AND ")
                End If
                If Trim(txtNounyuCd.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.NOUNYU_CD = '" & Trim(txtNounyuCd.Text).Replace("'", "''") & "' AND ")
                End If
                If Trim(txtGotantou_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UHL.GOTANTOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtGotantou_Like.Text), False) & "%')) AND ")
                End If
                If cboJigyou.SelectedIndex > 0 Then
                    sbSqlWhere.AppendLine(" UHL.JIGYOU_CD = '" & Trim(CStr(cboJigyou.SelectedItem.Tag)) & "' AND ")
                End If
                If Trim(txtBukaCd.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.BUKA_CD = '" & Trim(txtBukaCd.Text).Replace("'", "''") & "' AND ")
                End If
                If Trim(txtTanCd.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.TAN_CD = '" & Trim(txtTanCd.Text).Replace("'", "''") & "' AND ")
                End If
                If Trim(txtTekiNm_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UHL.TEKI_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%') " & _
                                          "OR LOWER(UHL.TEKI_NM2) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtTekiNm_Like.Text), False) & "%')) AND ")
                End If
                If Trim(txtTokskTno.Text) <> "" Then
                    sbSqlWhere.AppendLine(" LOWER(UHL.TOKSK_TNO) = LOWER('" & Com06.Com06_ForSql(Trim(txtTokskTno.Text), False) & "') AND ")
                End If
                ' These UBL filters mirror the header pass; blnBD was already set there for each
                ' of them.
                If Trim(txtHinCd.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UBL.HIN_CD = '" & Trim(txtHinCd.Text).Replace("'", "''") & "' AND ")
                End If
                If Trim(txtBusyoNm_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UHL.BUSYO_NM) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtBusyoNm_Like.Text), False) & "%')) AND ")
                End If
                If Trim(txtKenmei_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UHL.KENMEI) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtKenmei_Like.Text), False) & "%')) AND ")
                End If
                ' Same word-by-word split of the product-name filter as the header pass, using its
                ' own array.
                If Trim(txtHinNm_Like.Text) <> "" Then
                    strNumber = Trim(txtHinNm_Like.Text.Replace(Chr(-32448), " "c))     ''Mod 2014/08/28
                    sDateWork1 = strNumber.Split(" "c)   ''Mod 2014/08/28
                    For Each strWork1 As String In sDateWork1
                        If Trim(strWork1) <> "" Then  ''Mod 2014/08/28
                            sbSqlWhere.AppendLine(" ((LOWER(UBL.HIN_NM1) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(strWork1), False) & "%') COLLATE Japanese_CI_AI ) " & _
                                                  " OR (LOWER(UBL.KIKAKU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(strWork1), False) & "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If     ''Add 2014/08/19
                If cboHinSyu.SelectedIndex > 0 Then
                    sbSqlWhere.AppendLine(" UBL.HIN_SYU_CD = '" & Trim(CStr(cboHinSyu.SelectedItem.Tag)) & "' AND ")
                End If
                If Trim(txtBikou_Like.Text) <> "" Then
                    sbSqlWhere.AppendLine(" (LOWER(UBL.BIKOU) LIKE LOWER('%" & Com06.Com06_ForSql(Trim(txtBikou_Like.Text), False) & "%')) AND ")
                End If
                ''Add 2014/08/19 Start ------------------------------------------------------------------
                Select Case True
                    ' The same CHECK_MK choice as the header pass, applied to the log body rows.
                    Case radCheckMk_On.Checked
                        sbSqlWhere.AppendLine(" UBL.CHECK_MK = 1 AND ")
                    Case radCheckMk_Off.Checked
                        sbSqlWhere.AppendLine(" UBL.CHECK_MK = 0 AND ")
                End Select
                If Trim(txtInpmanCd.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.INPMAN = '" & Trim(txtInpmanCd.Text).Replace("'", "''") & "' AND ")
                End If
                ''Add 2014/08/19 End --------------------------------------------------------------------
                ' ''Add 2018/06/12
                If Trim(txtDenpyoKin_Fr.Text) <> "" Then
                    ' Same untrimmed TOTAL_KIN bounds as the header pass.
                    sbSqlWhere.AppendLine(" UHL.TOTAL_KIN >='" & txtDenpyoKin_Fr.Text.Replace("'", "''") & "'  AND ")
                End If
                If Trim(txtDenpyoKin_To.Text) <> "" Then
                    sbSqlWhere.AppendLine(" UHL.TOTAL_KIN <='" & txtDenpyoKin_To.Text.Replace("'", "''") & "'  AND ")
                End If
                ' The company-code clause also closes the log WHERE chain.
                sbSqlWhere.AppendLine(" UHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                'UPD START 2016/07/03
                'ログデータを表示する場合はTOP 100件の抽出とデータの抽出と抽出後の再度並び替え
                If chkTop100.Checked Then
                    sbSqlWhere.AppendLine("ORDER BY ")
                    '優先順位の設定(第一)
                    If radSortField_DenYmd.Checked = True Then
                        If radSortOrder_Desc.Checked = True Then
                            sbSqlWhere.AppendLine(" UHL.DEN_YMD DESC, UHL.DEN_NO DESC ")
                        Else
                            sbSqlWhere.AppendLine(" UHL.DEN_YMD ASC, UHL.DEN_NO ASC ")
                        End If
                    ElseIf radSortField_ChgYmd.Checked = True Then
                        If radSortOrder_Desc.Checked = True Then
                            sbSqlWhere.AppendLine(" UHL.CHG_YMD DESC, UHL.DATA_NO DESC ")
                        Else
                            sbSqlWhere.AppendLine(" UHL.CHG_YMD ASC, UHL.DATA_NO ASC ")
                        End If
                    Else
                        If radSortOrder_Desc.Checked = True Then
                            sbSqlWhere.AppendLine(" UHL.DEN_NO DESC ")
                        Else
                            sbSqlWhere.AppendLine(" UHL.DEN_NO ASC ")
                        End If
                    End If
                End If
                'UPD E N D 2016/07/03
                sSqlBD = sbSqlWhere.ToString()

            Else
                ' Without log data there is no second half; the header query is used alone.
                sSqlBD = ""
            End If

            '-------------------------------------------------------------------------
            ' [実績データウィンドウのデータソースを作成]
            '-------------------------------------------------------------------------
            If radLogData_Include.Checked = True Then
                sbSqlWhere.Length = 0
                If chkTop100.Checked Then
                    sbSqlWhere.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    sbSqlWhere.AppendLine("SELECT DISTINCT ")
                End If
                ' UHA.* exposes the shared column list, which is why the outer ORDER BY can use
                ' DEN_YMD, DEN_NO, CHG_YMD and DATA_NO through the UHA alias.
                sbSqlWhere.AppendLine(" UHA.* ")
                sbSqlWhere.AppendLine("FROM ")
                sbSqlWhere.AppendLine(" (")
                ' Each half is wrapped in parentheses so its own TOP and ORDER BY stay within that
                ' half.
                sbSqlWhere.AppendLine("(" & sSqlHD & ")")
                sbSqlWhere.AppendLine(" UNION ALL ")
                sbSqlWhere.AppendLine("(" & sSqlBD & ")")
                sbSqlWhere.AppendLine(" ) AS UHA ")
                'UPD START 2016/07/03
                sbSqlWhere.AppendLine("ORDER BY ")
                '優先順位の設定(第一)
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UHA.DEN_YMD DESC, UHA.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UHA.DEN_YMD ASC, UHA.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UHA.CHG_YMD DESC, UHA.DATA_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UHA.CHG_YMD ASC, UHA.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UHA.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UHA.DEN_NO ASC ")
                    End If
                End If
                'UPD E N D 2016/07/03
            Else
                ' Without log data the header query is the whole statement. No inner ORDER BY was
                ' emitted in this case, so the sort is appended here with the UH alias.
                sbSqlWhere.Length = 0
                sbSqlWhere.AppendLine(sSqlHD)
                'UPD START 2016/07/03
                sbSqlWhere.AppendLine("ORDER BY ")
                '優先順位の設定(第一)
                If radSortField_DenYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.DEN_YMD DESC, UH.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.DEN_YMD ASC, UH.DEN_NO ASC ")
                    End If
                ElseIf radSortField_ChgYmd.Checked = True Then
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.CHG_YMD DESC, UH.DATA_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.CHG_YMD ASC, UH.DATA_NO ASC ")
                    End If
                Else
                    If radSortOrder_Desc.Checked = True Then
                        sbSqlWhere.AppendLine(" UH.DEN_NO DESC ")
                    Else
                        sbSqlWhere.AppendLine(" UH.DEN_NO ASC ")
                    End If
                End If
                'UPD E N D 2016/07/03
            End If
            'セットされるＳＱＬ文字列を戻す
            PO_Sql = sbSqlWhere.ToString()
            ' The success code is set only after PO_Sql has been filled.
            MakeSqlRead = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message gets its declaring type
            ' and name after the exception text, while the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod().ReflectedType.ToString & vbCrLf & sf.GetMethod().Name
        End Try
        ' Returns whatever MakeSqlRead holds: 0 after success, -255 after a caught exception.
        Exit Function

    End Function

End Class
