Option Strict Off
Option Explicit On

Imports System.Text

Partial Public Class CLS_D11_Uri

#Region "Private関数"

    ''' <summary>
    ''' ｾﾚｸﾄ用のｽﾄﾘﾝｸﾞを作成する
    ''' </summary>
    ''' <param name="PI_GetHdOnly"></param>
    ''' <returns></returns>
    Private Function MakeSqlRead(Optional ByVal PI_GetHdOnly As Boolean = False) As String

        Dim strSQL As New StringBuilder

        ' strWHERE holds the filter text built first. It is pasted into the outer WHERE and also
        ' into the D08_G, D32_G_Uri and D32_Min derived tables, so those aggregates cover only the
        ' same header rows the outer query returns.
        Dim strWHERE As String = ""

        ' The builder is emptied here and emptied again before the SELECT is built, so one
        ' StringBuilder serves first for the filter text and then for the whole statement.
        strSQL.Length = 0
        ' A criterion is added only when it is set: 0 for numeric fields and "" for string fields
        ' mean "no bound". Each fragment ends in AND because the company-code condition is always
        ' appended last and closes the chain. For example, DataNo_Fr = 100 with DataNo_To = 0
        ' gives " UH.DATA_NO >= 100 AND " followed by the KAISYA_CD test.
        If m_Joken.DataNo_Fr <> 0 Then
            strSQL.AppendLine(" UH.DATA_NO >= " & m_Joken.DataNo_Fr & " AND ")
        End If
        If m_Joken.DataNo_To <> 0 Then
            strSQL.AppendLine(" UH.DATA_NO <= " & m_Joken.DataNo_To & " AND ")
        End If

        If m_Joken.DenNo_Fr <> "" Then
            ' IsNumeric decides how DEN_NO is compared. "00123" passes through CInt and becomes
            ' the unquoted number 123. "A12" is emitted as the quoted literal 'A12'. CInt rounds a
            ' decimal string to an Integer and throws OverflowException for a numeric string
            ' outside the Integer range.
            If IsNumeric(m_Joken.DenNo_Fr) Then
                strSQL.AppendLine(" UH.DEN_NO >= " & CInt(m_Joken.DenNo_Fr) & " AND ")
            Else
                ' Doubling each single quote keeps an apostrophe in the value from ending the SQL
                ' string literal early. The same Replace is used on every quoted criterion below.
                strSQL.AppendLine(" UH.DEN_NO >= '" & Replace(m_Joken.DenNo_Fr, "'", "''") & "' AND ")
            End If
        End If
        ' The upper bound follows the same numeric or quoted choice as the lower bound. Each bound
        ' is tested on its own, so one can be numeric while the other is quoted.
        If m_Joken.DenNo_To <> "" Then
            If IsNumeric(m_Joken.DenNo_To) Then
                strSQL.AppendLine(" UH.DEN_NO <= " & CInt(m_Joken.DenNo_To) & " AND ")
            Else
                strSQL.AppendLine(" UH.DEN_NO <= '" & Replace(m_Joken.DenNo_To, "'", "''") & "' AND ")
            End If
        End If

        ' The enum value is concatenated as its underlying number, and genmGenKakeFl.None means
        ' the flag is not filtered at all.
        If m_Joken.GenkakeFl <> genmGenKakeFl.None Then
            strSQL.AppendLine(" UH.GENKAKE_FL = " & m_Joken.GenkakeFl & " AND ")
        End If

        ' A lower bound alone on JDATA_NO is added without a zero guard.
        If m_Joken.JDataNo_Fr <> 0 Then
            strSQL.AppendLine(" UH.JDATA_NO >= " & m_Joken.JDataNo_Fr & " AND ")
        End If
        If m_Joken.JDataNo_To <> 0 Then
            ' When an upper bound is set, rows whose JDATA_NO is 0 would satisfy "<= To" for any
            ' positive To. The extra "<> 0" condition drops those rows.
            strSQL.AppendLine(" UH.JDATA_NO <> " & 0 & " AND ")
            strSQL.AppendLine(" UH.JDATA_NO <= " & m_Joken.JDataNo_To & " AND ")
        End If

        If m_Joken.JyuNo_Fr <> "" Then
            ' The value is trimmed and left-padded to 9 characters before the string comparison.
            ' For example, "99" becomes seven spaces plus "99" and "100" becomes six spaces plus
            ' "100", so the padded values order as the numbers do; unpadded, "99" sorts after
            ' "100".
            strSQL.AppendLine(" UH.JYU_NO >= '" & Com06_ForSql(m_Joken.JyuNo_Fr.Trim.PadLeft(9), False) & "' AND ")
        End If
        If m_Joken.JyuNo_To <> "" Then
            ' With an upper bound, a blank or all-space JYU_NO would compare below any padded
            ' bound and match. RTRIM(...) <> '' excludes those rows; the lower bound alone needs
            ' no such guard.
            strSQL.AppendLine(" RTRIM(UH.JYU_NO) <> '' AND ")
            strSQL.AppendLine(" UH.JYU_NO <= '" & Com06_ForSql(m_Joken.JyuNo_To.Trim.PadLeft(9), False) & "' AND ")
        End If

        ' These codes are exact-match filters rather than ranges.
        If m_Joken.SeqskCd <> "" Then
            strSQL.AppendLine(" UH.SEQSK_CD = '" & Replace(m_Joken.SeqskCd, "'", "''") & "' AND ")
        End If
        If m_Joken.TokskCd <> "" Then
            strSQL.AppendLine(" UH.TOKSK_CD = '" & Replace(m_Joken.TokskCd, "'", "''") & "' AND ")
        End If
        If m_Joken.TanCd <> "" Then
            strSQL.AppendLine(" UH.TAN_CD = '" & Replace(m_Joken.TanCd, "'", "''") & "' AND ")
        End If

        ' DEN_YMD bounds are compared as string literals against the column.
        If m_Joken.DenYmd_Fr <> "" Then
            strSQL.AppendLine(" UH.DEN_YMD >= '" & Replace(m_Joken.DenYmd_Fr, "'", "''") & "' AND ")
        End If
        If m_Joken.DenYmd_To <> "" Then
            strSQL.AppendLine(" UH.DEN_YMD <= '" & Replace(m_Joken.DenYmd_To, "'", "''") & "' AND ")
        End If
        If m_Joken.SimeYmd_Fr <> "" Then
            ' SIME_YMD bounds are passed through Com06_DDto99 before quoting, so the value
            ' compared is that function's result rather than the raw criterion.
            strSQL.AppendLine(" UH.SIME_YMD >= '" & Replace(Com06_DDto99(m_Joken.SimeYmd_Fr), "'", "''") & "' AND ")
        End If
        If m_Joken.SimeYmd_To <> "" Then
            strSQL.AppendLine(" UH.SIME_YMD <= '" & Replace(Com06_DDto99(m_Joken.SimeYmd_To), "'", "''") & "' AND ")
        End If

        If m_Joken.Inpman <> "" Then
            strSQL.AppendLine(" UH.INPMAN = '" & Replace(m_Joken.Inpman, "'", "''") & "' AND ")
        End If

        ' An exact YAYOI_IMPORT_NO filter and the flag below are independent. Both may apply
        ' together.
        If m_Joken.Yayoi_Import_No <> "" Then
            strSQL.AppendLine(" UH.YAYOI_IMPORT_NO = '" & Replace(m_Joken.Yayoi_Import_No, "'", "''") & "' AND ")
        End If
        ' When Yayoi_Import_Fl is True, only rows with a non-empty YAYOI_IMPORT_NO are kept,
        ' whatever Yayoi_Import_No holds.
        If m_Joken.Yayoi_Import_Fl = True Then
            strSQL.AppendLine(" UH.YAYOI_IMPORT_NO <> '' AND ")
        End If

        ' The company code is always appended and has no trailing AND. This guarantees the filter
        ' is never empty, ends cleanly, and scopes every query to gstrKaiCd.
        strSQL.AppendLine(" UH.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' ")

        ' The filter text is captured before the builder is reused, because it must be inserted
        ' several times further down.
        strWHERE = strSQL.ToString

        strSQL.Length = 0
        ' The select list is built as header columns, then body and lookup columns only in full
        ' mode, then header-level lookup columns. That final group is always present and ends
        ' without a comma.
        strSQL.AppendLine("SELECT ")

        '基本
        strSQL.AppendLine(" UH.KAISYA_CD, ")
        ' Header columns come from the UH alias of D11_URI_HD and appear in both modes. In full
        ' mode they repeat on every body row of the same header.
        strSQL.AppendLine(" UH.DATA_NO, ")
        strSQL.AppendLine(" UH.SETL_YMD, ")
        strSQL.AppendLine(" UH.MON_SIMYMD, ")
        strSQL.AppendLine(" UH.DEN_YMD, ")
        strSQL.AppendLine(" UH.HAIT_YMD, ")
        strSQL.AppendLine(" UH.NOUKI_YMD, ")
        strSQL.AppendLine(" UH.TIKU_CD, ")
        strSQL.AppendLine(" UH.DEN_NO, ")
        strSQL.AppendLine(" UH.SEQSK_CD, ")
        strSQL.AppendLine(" UH.TOKSK_CD, ")
        strSQL.AppendLine(" UH.TOKSK_NM1, ")
        strSQL.AppendLine(" UH.TOKSK_NM2, ")
        strSQL.AppendLine(" UH.UNSOU_CD, ")
        strSQL.AppendLine(" UH.SOUFU_CD, ")
        strSQL.AppendLine(" UH.KOSUU, ")
        strSQL.AppendLine(" UH.MAISUU, ")
        strSQL.AppendLine(" UH.GOTANTOU, ")
        strSQL.AppendLine(" UH.GENKAKE_FL, ")
        strSQL.AppendLine(" UH.TAX_PROC_FL, ")
        strSQL.AppendLine(" UH.JDATA_NO, ")
        strSQL.AppendLine(" UH.JYU_NO, ")
        strSQL.AppendLine(" UH.TOKSK_TNO, ")
        strSQL.AppendLine(" UH.TAN_CD, ")

        '現場
        strSQL.AppendLine(" UH.BUKA_CD, ")
        strSQL.AppendLine(" UH.JIGYOU_CD, ")
        strSQL.AppendLine(" UH.PROJ_CD, ")
        strSQL.AppendLine(" UH.KENMEI, ")
        strSQL.AppendLine(" UH.NOUNYU_CD, ")
        strSQL.AppendLine(" UH.NOUNYU_NM1, ")
        strSQL.AppendLine(" UH.NOUNYU_NM2, ")
        strSQL.AppendLine(" UH.POST_NO, ")
        strSQL.AppendLine(" UH.ADR1, ")
        strSQL.AppendLine(" UH.ADR2, ")
        strSQL.AppendLine(" UH.ADR3, ")
        strSQL.AppendLine(" UH.ADR4, ")
        strSQL.AppendLine(" UH.TELNO, ")
        strSQL.AppendLine(" UH.FAXNO, ")
        strSQL.AppendLine(" UH.NOUNYU_GOTANTOU, ")
        strSQL.AppendLine(" UH.BUSYO_CD, ")
        strSQL.AppendLine(" UH.BUSYO_NM, ")
        strSQL.AppendLine(" UH.SIME_YMD, ")
        strSQL.AppendLine(" UH.KEIJO_FL, ")

        '備考
        strSQL.AppendLine(" UH.TEKI_CD, ")    '----- 財務処理 2005/02/07 START -----
        strSQL.AppendLine(" UH.TEKI_NM1, ")   '----- 財務処理 2005/02/07 START -----
        strSQL.AppendLine(" UH.TEKI_NM2, ")   '----- 財務処理 2005/02/07 START -----
        strSQL.AppendLine(" UH.TUKA_CD, ")    '----- 財務処理 2005/02/07 START -----
        strSQL.AppendLine(" UH.RATE, ")       '----- 財務処理 2005/02/07 START -----
        '----- #1801 2007/10/23 -----
        strSQL.AppendLine(" UH.SHIP_VIA, ")
        strSQL.AppendLine(" UH.VESSEL_NAME_TITLE, ")
        strSQL.AppendLine(" UH.VESSEL_NAME, ")
        strSQL.AppendLine(" UH.MEMO, ")

        '作成済み書類・発行履歴
        strSQL.AppendLine(" UH.CHECK_FL, ")
        strSQL.AppendLine(" UH.DEN_FL, ")
        strSQL.AppendLine(" UH.OKURI_FL, ")
        strSQL.AppendLine(" UH.RABEL_FL, ")
        strSQL.AppendLine(" UH.PACKLIST_FL, ")
        strSQL.AppendLine(" UH.INVOICE_FL, ")
        strSQL.AppendLine(" UH.TENSO_FL, ")
        strSQL.AppendLine(" UH.SEIQ_FL, ")

        'ヘッダデータ登録
        strSQL.AppendLine(" UH.TRK_YMD, ")
        strSQL.AppendLine(" UH.MNT_YMD, ")
        strSQL.AppendLine(" UH.CHG_YMD, ")
        strSQL.AppendLine(" UH.INPMAN, ")
        strSQL.AppendLine(" UH.CNTER, ")

        ' In full mode, body and per-line lookup columns are added. Every line here ends with a
        ' comma because the header-level lookup columns after the If always follow.
        If PI_GetHdOnly = False Then
            'ボディ情報
            strSQL.AppendLine(" UB.MEI_SEQ, ")
            strSQL.AppendLine(" UB.LINE_NO, ")
            strSQL.AppendLine(" UB.DENKU_CD, ")
            ' Body columns that share a name with a header column, such as JDATA_NO, JYU_NO,
            ' NOUKI_YMD and the registration fields, are aliased with a Bd_ prefix. This keeps
            ' both values readable by distinct names in the result set.
            strSQL.AppendLine(" UB.JDATA_NO AS Bd_JDATA_NO, ") '---Add 2004/03/08 必須(１０)-------------
            strSQL.AppendLine(" UB.JYU_NO AS Bd_JYU_NO, ") '---Add 2004/03/09 -------------
            strSQL.AppendLine(" UB.JMEI_SEQ, ")
            strSQL.AppendLine(" UB.SOUKO_CD, ")
            strSQL.AppendLine(" UB.HIN_CD, ")
            strSQL.AppendLine(" UB.HIN_NM1, ")
            strSQL.AppendLine(" UB.KIKAKU, ")
            strSQL.AppendLine(" UB.HIN_SYU_CD, ")
            strSQL.AppendLine(" UB.KAZEI_CD, ")
            strSQL.AppendLine(" UB.ZEIRIT, ")
            strSQL.AppendLine(" UB.TANKA_FL, ")
            strSQL.AppendLine(" UB.IRI_SUR, ")
            strSQL.AppendLine(" UB.CASE_SUR, ")
            strSQL.AppendLine(" UB.TANI_JUR, ")
            strSQL.AppendLine(" UB.SUR, ")
            strSQL.AppendLine(" UB.TANI_NM, ")
            strSQL.AppendLine(" UB.JUR, ")
            strSQL.AppendLine(" UB.TANKA, ")
            strSQL.AppendLine(" UB.KIN, ")
            strSQL.AppendLine(" UB.ZEIOFF, ")
            strSQL.AppendLine(" UB.ZEI, ")
            strSQL.AppendLine(" UB.IKKATUZEI, ") '*2014.06.02*'
            strSQL.AppendLine(" UB.GENTANKA, ")
            strSQL.AppendLine(" UB.GENKA, ")
            strSQL.AppendLine(" UB.GEN_ZEIOFF, ")
            strSQL.AppendLine(" UB.GEN_ZEI, ")
            strSQL.AppendLine(" UB.NOUKI_YMD AS Bd_NOUKI_YMD, ")
            strSQL.AppendLine(" UB.GAI_TANKA, ")
            strSQL.AppendLine(" UB.GAI_KIN, ")
            strSQL.AppendLine(" UB.BIKOU, ")
            strSQL.AppendLine(" UB.CHECK_MK, ") '----- 財務処理 2005/02/07 START -----
            strSQL.AppendLine(" UB.TRK_YMD AS Bd_TRK_YMD, ")
            strSQL.AppendLine(" UB.MNT_YMD AS Bd_MNT_YMD, ")
            strSQL.AppendLine(" UB.CHG_YMD AS Bd_CHG_YMD, ")
            strSQL.AppendLine(" UB.INPMAN AS Bd_INPMAN, ") '----- #2394 2008/05/20 -----
            strSQL.AppendLine(" UB.CNTER AS Bd_CNTER, ") '----- #2764 2008/10/02 -----

            '電区マスタ(外部結合)
            '   <-電区名                       ： C06_DENKU.DENKU_RM
            strSQL.AppendLine(" ISNULL(DK.DENKU_RM, '') AS DENKU_RM, ")

            '   <-原価更新ﾌﾗｸﾞ                ： C06_DENKU.TANKA_UPD_FL
            strSQL.AppendLine(" ISNULL(DK.TANKA_UPD_FL, " & 0 & ") AS TANKA_UPD_FL, ")

            '倉庫マスタ(外部結合)
            '   <-倉庫名                       ： M50_SOUKO.SOUKO_RM
            strSQL.AppendLine(" ISNULL(SK.SOUKO_RM, '') AS SOUKO_RM, ")
            ' SK.JIGYOU_CD is aliased Sou_JIGYOU_CD so it does not collide with the header's
            ' JIGYOU_CD.
            strSQL.AppendLine(" ISNULL(SK.JIGYOU_CD, '') AS Sou_JIGYOU_CD, ") '----- Grid.Caption対応(事業所コード) 2008/03/07 START -----

            '品種マスタ(外部結合)
            '   <-品種名                       ： M62_HIN_SYU.HIN_SYU_RM
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_RM, '') AS HIN_SYU_RM, ")
            strSQL.AppendLine(" ISNULL(HS.HIN_SYU_BNR, '') AS HIN_SYU_BNR, ") '----- #2734 2008/09/24 -----

            '課税区分ヘッダマスタ(外部結合)
            '       <-課税区分                　　        ： M01_KAZEI_HD.Kazei_RM
            strSQL.AppendLine(" ISNULL(KH.KAZEI_RM, '') AS KAZEI_RM, ")

            '受注ヘッダ(外部結合)
            strSQL.AppendLine(" ISNULL(JH2.CNTER, -1) AS Bd_CNTER_Jyu, ") '----- #2764 2008/10/02 -----

            '受注明細
            strSQL.AppendLine(" ISNULL(JB.LINE_NO, 0) AS JLINE_NO, ")
            strSQL.AppendLine(" ISNULL(JB.SUR, 0) AS JyuSur, ")
            strSQL.AppendLine(" ISNULL(JB.JUR, 0) AS JyuJur, ")
            strSQL.AppendLine(" ISNULL(JB.KIN, 0) AS JyuKin, ")
            strSQL.AppendLine(" ISNULL(JB.SYUKKA_FL, " & 0 & ") AS SYUKKA_FL, ") '---Add 2004/03/08 必須(１１)-------------

            '受注出荷履歴_集計
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaCnt, 0) AS SyukkaCnt, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaSur, 0) AS SyukkaSur, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaJur, 0) AS SyukkaJur, ")
            strSQL.AppendLine(" ISNULL(D08_G.SyukkaKin, 0) AS SyukkaKin, ")

            '仕入ボディ_集計(売上リレー仕入明細件数)
            strSQL.AppendLine(" ISNULL(D32_G_Uri.UriRelaySirMeiCnt, 0) AS UriRelaySirMeiCnt, ")

            '発注ボディ_集計(受注リレー発注明細件数)
            strSQL.AppendLine(" ISNULL(D22_G_Jyu.JyuRelayHtuMeiCnt, 0) AS JyuRelayHtuMeiCnt, ")

            '仕入ボディ_集計(受注リレー仕入明細件数)
            strSQL.AppendLine(" ISNULL(D32_G_Jyu.JyuRelaySirMeiCnt, 0) AS JyuRelaySirMeiCnt, ")

            '発注ヘッダ(仕入先コード・仕入先名)
            strSQL.AppendLine(" ISNULL(D21.SIRSK_CD, '') AS Htu_SIRSK_CD, ")
            strSQL.AppendLine(" ISNULL(M42_Htu.SIRSK_RM, '') AS Htu_SIRSK_RM, ")

            '仕入ヘッダ(仕入先コード・仕入先名)
            strSQL.AppendLine(" ISNULL(D31.SIRSK_CD, '') AS Sir_SIRSK_CD, ")
            ' The supplier comes from the purchase header with the smallest DATA_NO among the
            ' related D32 rows, found through D32_Min.
            strSQL.AppendLine(" ISNULL(M42_Sir.SIRSK_RM, '') AS Sir_SIRSK_RM, ")

            '品物マスタ
            '   <-通貨コード                   ： M52_HIN.TUKA_CD
            strSQL.AppendLine(" ISNULL(HN.TUKA_CD, '') AS Hin_TUKA_CD, ")
            '   <-事業所コード                 ： M52_HIN.JIGYOU_CD
            strSQL.AppendLine(" ISNULL(HN.JIGYOU_CD, '') AS Hin_JIGYOU_CD, ")
            '   <-課税区分(売上)               ： M52_HIN.KAZEI_URICD
            strSQL.AppendLine(" ISNULL(HN.KAZEI_URICD, '') AS Hin_KAZEI_URICD, ")
            '   <-消費税区分(仕入)             ： M52_HIN.KAZEI_SIRCD         ---追加 2005/02/16
            strSQL.AppendLine(" ISNULL(HN.KAZEI_SIRCD, '') AS Hin_KAZEI_SIRCD, ")
            '   <-現値管理原単価（抜）         ： M52_HIN.HGEN_TNK_NUKI
            strSQL.AppendLine(" ISNULL(HN.HGEN_TNK_NUKI, 0) AS Hin_HGEN_TNK_NUKI, ")
            '   <-現値管理原単価（込）         ： M52_HIN.HGEN_TNK_KOMI
            strSQL.AppendLine(" ISNULL(HN.HGEN_TNK_KOMI, 0) AS Hin_HGEN_TNK_KOMI, ")
            '   <-単位重量                     ： M52_HIN.TANI_JUR
            strSQL.AppendLine(" ISNULL(HN.TANI_JUR, 0) AS Hin_TANI_JUR, ")
            '   <-入り数                       ： M52_HIN.HIRI_SUR
            strSQL.AppendLine(" ISNULL(HN.HIRI_SUR, 0) AS Hin_HIRI_SUR, ")
            '   <-在庫管理要否                 ： M52_HIN.ZAIKO_YOUHI
            strSQL.AppendLine(" ISNULL(HN.ZAIKO_YOUHI, " & 0 & ") AS Hin_ZAIKO_YOUHI, ")
            '   <-原価計算方法                 ： M52_HIN.GENKA_HOU            ----- #744 2006/12/26 -----
            strSQL.AppendLine(" ISNULL(HN.GENKA_HOU, " & 0 & ") AS Hin_GENKA_HOU, ") '----- #744 2006/12/26 -----
            '   <-予定数量要否                 ： M52_HIN.YOTEI_SUR_YOUHI      ----- #1801 2007/10/23 -----
            strSQL.AppendLine(" ISNULL(HN.YOTEI_SUR_YOUHI, " & 0 & ") AS Hin_YOTEI_SUR_YOUHI, ") '----- #1801 2007/10/23 -----
            '   <-予定数量                     ： M52_HIN.YOTEI_SUR            ----- #1906 2007/11/08 -----
            strSQL.AppendLine(" ISNULL(HN.YOTEI_SUR, 0) AS Hin_YOTEI_SUR, ") '----- #1906 2007/11/08 -----

        End If 'If PI_GetHdOnly = False Then

        '受注ヘッダ(外部結合)
        strSQL.AppendLine(" ISNULL(JH.CNTER, -1) AS CNTER_Jyu, ") '----- #2764 2008/10/02 -----

        '地区マスタ(外部結合)
        strSQL.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")

        '得意先マスタ(外部結合)
        strSQL.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")
        strSQL.AppendLine(" ISNULL(TK.KNG_HSU_FL, " & 0 & ") AS KNG_HSU_FL, ") '----- 財務処理 2005/02/07 START -----
        strSQL.AppendLine(" ISNULL(TK.TAX_HSU_FL, " & 0 & ") AS TAX_HSU_FL, ") '*2014.05.09*'  '-----2018/08/09 601340 消費税計算区分対応START-----
        strSQL.AppendLine(" ISNULL(TK.CNTER, -1) AS CNTER_Tok, ") '----- #2764 2008/10/02 -----

        '担当者(外部結合)
        strSQL.AppendLine(" ISNULL(TN.TAN_RM, '') AS TAN_RM, ")

        '事業所マスタ(外部結合)
        strSQL.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM ")

        '売上ヘッダ・ボディ結合
        strSQL.AppendLine("FROM ")
        ' In header-only mode the FROM clause is just D11_URI_HD plus the header-level left joins,
        ' giving one row per header.
        strSQL.AppendLine(" D11_URI_HD AS UH ")

        If PI_GetHdOnly = False Then
            ' The INNER JOIN means that in full mode a header with no body lines returns no rows
            ' at all. Each remaining row is one body line.
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")

            '電区マスタ(外部結合)
            strSQL.AppendLine(" LEFT JOIN C06_DENKU AS DK ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = DK.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DENKU_CD = DK.DENKU_CD) ")

            '倉庫マスタ(外部結合)
            strSQL.AppendLine(" LEFT JOIN M50_SOUKO AS SK ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = SK.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.SOUKO_CD = SK.SOUKO_CD) ")

            '品種マスタ(外部結合)
            strSQL.AppendLine(" LEFT JOIN M62_HIN_SYU AS HS ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = HS.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.HIN_SYU_CD = HS.HIN_SYU_CD) ")

            '課税区分ヘッダマスタ(外部結合)
            strSQL.AppendLine(" LEFT JOIN M01_KAZEI_HD AS KH ON ")
            ' M01_KAZEI_HD is matched on the tax code alone, with no KAISYA_CD condition.
            strSQL.AppendLine("  (UB.KAZEI_CD = KH.KAZEI) ")

            '受注ボディ/ヘッダ(結合) 2013/07/29
            strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH2 ON ")                            '受注ヘッダマスタ(外部結合)
            strSQL.AppendLine("  (UB.KAISYA_CD = JH2.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = JH2.JDATA_NO) ")
            strSQL.AppendLine(" LEFT JOIN D07_JYU_BD AS JB ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = JB.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = JB.JDATA_NO AND ")
            strSQL.AppendLine("   UB.JMEI_SEQ = JB.JMEI_SEQ) ")

            '受注出荷履歴_集計
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            ' Text after "---" is an SQL comment. AppendLine ends the line, so the comment stops
            ' there; without the newline, the rest of the subquery would be commented out.
            strSQL.AppendLine("--- 受注出荷履歴_集計 ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ, ")
            strSQL.AppendLine(" COUNT(D08.SYUKKA_NO) AS SyukkaCnt, ")
            strSQL.AppendLine(" SUM(D08.URI_SUR) AS SyukkaSur, ")
            strSQL.AppendLine(" SUM(D08.URI_JUR) AS SyukkaJur, ")
            strSQL.AppendLine(" SUM(D08.URI_KIN) AS SyukkaKin ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN D08_JYU_SYUKKA AS D08 ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D08.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = D08.JDATA_NO AND ")
            strSQL.AppendLine("   UB.JMEI_SEQ = D08.JMEI_SEQ) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(strWHERE)
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D08_G ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D08_G.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DATA_NO = D08_G.DATA_NO AND ")
            strSQL.AppendLine("   UB.MEI_SEQ = D08_G.MEI_SEQ) ")

            '仕入ボディ_集計(売上リレー仕入明細件数)
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入ボディ_集計(売上リレー仕入明細件数) ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ, ")
            strSQL.AppendLine(" COUNT(SB.MEI_SEQ) AS UriRelaySirMeiCnt ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = SB.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DATA_NO = SB.UDATA_NO AND ")
            strSQL.AppendLine("   UB.MEI_SEQ = SB.UMEI_SEQ) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(strWHERE)
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D32_G_Uri ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D32_G_Uri.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DATA_NO = D32_G_Uri.DATA_NO AND ")
            strSQL.AppendLine("   UB.MEI_SEQ = D32_G_Uri.MEI_SEQ) ")

            '発注ボディ_集計(受注リレー発注明細件数)
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            strSQL.AppendLine("--- 発注ボディ_集計(受注リレー発注明細件数) ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSQL.AppendLine(" COUNT(HB.HMEI_SEQ) AS JyuRelayHtuMeiCnt ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D07_JYU_BD AS JB ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            strSQL.AppendLine("  (JB.KAISYA_CD = HB.KAISYA_CD AND ")
            strSQL.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ) ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")
            strSQL.AppendLine() '---Mod 2004/03/03
            strSQL.AppendLine("  ) AS D22_G_Jyu ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D22_G_Jyu.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = D22_G_Jyu.JDATA_NO AND ")
            strSQL.AppendLine("   UB.JMEI_SEQ = D22_G_Jyu.JMEI_SEQ) ")

            '仕入ボディ_集計(受注リレー仕入明細件数)
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入ボディ_集計(受注リレー仕入明細件数) ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSQL.AppendLine(" COUNT(SB.MEI_SEQ) AS JyuRelaySirMeiCnt ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D07_JYU_BD AS JB ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("  (JB.KAISYA_CD = SB.KAISYA_CD AND ")
            strSQL.AppendLine("   JB.JDATA_NO = SB.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = SB.JMEI_SEQ) ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D32_G_Jyu ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D32_G_Jyu.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = D32_G_Jyu.JDATA_NO AND ")
            strSQL.AppendLine("   UB.JMEI_SEQ = D32_G_Jyu.JMEI_SEQ) ")

            '発注ボディ_最小発注データNo
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            strSQL.AppendLine("--- 発注ボディ_最小発注データNo ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ, ")
            strSQL.AppendLine(" MIN(HB.HDATA_NO) AS HDATA_NO_Min ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D07_JYU_BD AS JB ")
            strSQL.AppendLine(" INNER JOIN D22_HTU_BD AS HB ON ")
            strSQL.AppendLine("  (JB.KAISYA_CD = HB.KAISYA_CD AND ")
            strSQL.AppendLine("   JB.JDATA_NO = HB.JDATA_NO AND ")
            strSQL.AppendLine("   JB.JMEI_SEQ = HB.JMEI_SEQ) ")
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" JB.KAISYA_CD, JB.JDATA_NO, JB.JMEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D22_Min ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D22_Min.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.JDATA_NO = D22_Min.JDATA_NO AND ")
            strSQL.AppendLine("   UB.JMEI_SEQ = D22_Min.JMEI_SEQ) ")
            strSQL.AppendLine(" LEFT JOIN D21_HTU_HD AS D21 ON ")
            strSQL.AppendLine("  (D22_Min.KAISYA_CD = D21.KAISYA_CD AND ")
            strSQL.AppendLine("   D22_Min.HDATA_NO_Min = D21.HDATA_NO) ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_Htu ON ")
            strSQL.AppendLine("  (D21.KAISYA_CD = M42_Htu.KAISYA_CD AND ")
            strSQL.AppendLine("   D21.SIRSK_CD = M42_Htu.SIRSK_CD) ")

            '仕入ボディ_最小仕入データNo
            strSQL.AppendLine(" LEFT JOIN ") '明細合計
            strSQL.AppendLine("  (")
            strSQL.AppendLine()
            strSQL.AppendLine("--- 仕入ボディ_最小仕入データNo ")
            strSQL.AppendLine("SELECT ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ, ")
            strSQL.AppendLine(" MIN(SB.DATA_NO) AS SDATA_NO_Min ") '---Mod 2004/03/03
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D11_URI_HD AS UH ")
            strSQL.AppendLine(" INNER JOIN D12_URI_BD AS UB ON ")
            strSQL.AppendLine("  (UH.KAISYA_CD = UB.KAISYA_CD AND ")
            strSQL.AppendLine("   UH.DATA_NO = UB.DATA_NO) ")
            strSQL.AppendLine(" INNER JOIN D32_SIR_BD AS SB ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = SB.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DATA_NO = SB.UDATA_NO AND ")
            strSQL.AppendLine("   UB.MEI_SEQ = SB.UMEI_SEQ) ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(strWHERE)
            strSQL.AppendLine("GROUP BY ")
            strSQL.AppendLine(" UB.KAISYA_CD, UB.DATA_NO, UB.MEI_SEQ ")
            strSQL.AppendLine()
            strSQL.AppendLine("  ) AS D32_Min ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = D32_Min.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.DATA_NO = D32_Min.DATA_NO AND ")
            strSQL.AppendLine("   UB.MEI_SEQ = D32_Min.MEI_SEQ) ")
            strSQL.AppendLine(" LEFT JOIN D31_SIR_HD AS D31 ON ")
            strSQL.AppendLine("  (D32_Min.KAISYA_CD = D31.KAISYA_CD AND ")
            strSQL.AppendLine("   D32_Min.SDATA_NO_Min = D31.DATA_NO) ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_Sir ON ")
            strSQL.AppendLine("  (D31.KAISYA_CD = M42_Sir.KAISYA_CD AND ")
            strSQL.AppendLine("   D31.SIRSK_CD = M42_Sir.SIRSK_CD) ")

            '品物マスタ(外部結合)
            strSQL.AppendLine(" LEFT JOIN M52_HIN AS HN ON ")
            strSQL.AppendLine("  (UB.KAISYA_CD = HN.KAISYA_CD AND ")
            strSQL.AppendLine("   UB.HIN_CD = HN.HIN_CD) ")
        End If 'If PI_GetHdOnly = False Then

        '受注ヘッダ(外部結合)
        strSQL.AppendLine(" LEFT JOIN D06_JYU_HD AS JH ON ")
        strSQL.AppendLine("  (UH.KAISYA_CD = JH.KAISYA_CD AND ")
        strSQL.AppendLine("   UH.JDATA_NO = JH.JDATA_NO) ")

        '地区マスタ(外部結合)
        strSQL.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
        strSQL.AppendLine("  (UH.KAISYA_CD = TI.KAISYA_CD AND ")
        strSQL.AppendLine("   UH.TIKU_CD = TI.TIKU_CD) ")

        '得意先マスタ(外部結合)
        strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
        strSQL.AppendLine("  (UH.KAISYA_CD = TK.KAISYA_CD AND ")
        strSQL.AppendLine("   UH.TOKSK_CD = TK.TOKSK_CD) ")

        '担当者(外部結合)
        strSQL.AppendLine(" LEFT JOIN M29_TANTO AS TN ON ")
        strSQL.AppendLine("  (UH.KAISYA_CD = TN.KAISYA_CD AND ")
        strSQL.AppendLine("   UH.TAN_CD = TN.TAN_CD) ")

        '事業所マスタ(外部結合)
        strSQL.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
        strSQL.AppendLine("  (UH.KAISYA_CD = JG.KAISYA_CD AND ")
        strSQL.AppendLine("   UH.JIGYOU_CD = JG.JIGYOU_CD) ")

        'WHERE
        strSQL.AppendLine("WHERE ")
        strSQL.AppendLine(strWHERE)

        'ORDER BY
        strSQL.AppendLine("ORDER BY ")
        If m_Joken.OrderBy = "" Then
            strSQL.AppendLine(" UH.DATA_NO ASC ")
            If PI_GetHdOnly = False Then
                strSQL.AppendLine(" , UB.LINE_NO ASC ")
            End If
        Else
            strSQL.AppendLine(" " & m_Joken.OrderBy & " ")
        End If

        ' The finished statement is built from the SELECT list, the FROM and JOIN clauses, the
        ' WHERE and the ORDER BY, in that order.
        Dim PO_strSQL = strSQL.ToString

        ' The function returns only the SQL text; running it and reading the columns by their
        ' aliases is left to the caller.
        MakeSqlRead = PO_strSQL

    End Function


#End Region 'Private関数

End Class
