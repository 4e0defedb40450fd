' Builds, without running it, the SQL text for the order-header search on FRM_FK03_JYU from the
' current values of the form's search controls. MakeSqlRead first turns every filled-in control
' into a WHERE fragment ending in " AND ", then wraps those fragments in a SELECT over D06_JYU_HD
' with master-table lookups. When radLogData_Include is on, it also builds a second query over the
' log tables that repeats the same filters. Both queries are then combined with UNION ALL, and
' DISTINCT, TOP and ORDER BY are applied outside the union. The finished text goes back through
' PO_Sql with a return value of 0; an exception leaves -255 and a message in PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports LornefenFk.Ast09
Imports LornefenFkCm.Utility
Imports LornefenFkCm.DataAccess

Partial Public Class FRM_FK03_JYU
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' 実行SQL作成
    ''' </summary>
    ''' <param name="PO_Sql">[OUT]生成したSQL</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>[INT]0=正常終了 ,0以外=異常終了 </returns>
    ''' <remarks></remarks>
    Private Function MakeSqlRead(ByRef PO_Sql As String, _
                                 ByRef PO_ErrMsg As String) As Integer

        ' One StringBuilder is reused for four stages in order: the header WHERE text, the header
        ' query, the log query and the final statement. Setting Length = 0 between stages empties
        ' it, so each captured string holds only its own stage.
        Dim strSql As New System.Text.StringBuilder
        ' Assigning to the function name sets the value that the Catch path returns. Only the
        ' Return at the end of the Try block replaces it with 0, so any exception reaches the
        ' caller as -255.
        MakeSqlRead = -255

        ' Holds the complete header query (SELECT, FROM, joins, WHERE and sometimes ORDER BY). It
        ' is either the whole statement or the first branch of the UNION ALL.
        Dim strSqlJyu As String = ""             ' 受注見出SQL
        ' Keeps the header filters captured before the builder is cleared. The header query uses
        ' it verbatim after its WHERE keyword.
        Dim strSqlWhere As String = ""           ' Where条件句SQL
        ' Holds the log-table query only when log data is included. Otherwise it is set to an
        ' empty string and never read.
        Dim strSqlLog As String = ""             ' ログデータSQL
        ' The detail-level filters further down set this flag. When it is True, the header query
        ' gains an INNER JOIN to D07_JYU_BD and the log query gains one to DR07_JYU_BD_LOG, which
        ' gives the JB/JBL aliases a table to refer to.
        Dim blnJoinBody As Boolean = False       ' 受注見出・明細結合fg

        ' Every failure inside, such as CInt on text that is not a number, is caught below and
        ' turned into an error message instead of reaching the caller.
        Try
            ' The outputs are cleared first, so on failure PO_Sql stays an empty string rather
            ' than keeping the text from an earlier call.
            PO_Sql = ""
            PO_ErrMsg = ""

            strSql.Length = 0

            '===========================================================================
            ' 受注見出SQL
            '===========================================================================

            ' 得意先コード
            If Trim(Me.txtTokskCd.Text) <> "" Then
                ' Each fragment ends in " AND " so that any mix of optional filters can follow one
                ' another. The company-code condition appended last closes the chain. Single
                ' quotes are doubled to keep the value inside the literal: for example AB'1
                ' becomes 'AB''1'.
                strSql.AppendLine(" JH.TOKSK_CD = '" & Replace(Trim(Me.txtTokskCd.Text), "'", "''") & "' AND ")
            End If

            ' 得意先名(LIKE)
            If Trim(Me.txtTokskNm_Like.Text) <> "" Then
                ' '%' on both sides makes this a "contains" match, and LOWER on both sides makes
                ' it ignore case. A header matches when either the first or the second
                ' customer-name column contains the text.
                strSql.AppendLine(" (LOWER(JH.TOKSK_NM1) LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtTokskNm_Like.Text), False) & _
                                    "%') OR LOWER(JH.TOKSK_NM2) LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtTokskNm_Like.Text), False) & "%')) AND ")
            End If

            ' 受注データ番号(FROM)
            If Me.txtJDataNo_Fr.Text <> "" Then
                ' The value is written as a bare number through CInt, not as a quoted literal.
                ' Text that CInt cannot convert throws, and the method then returns -255 through
                ' the Catch block.
                strSql.AppendLine(" JH.JDATA_NO >= " & CInt(Me.txtJDataNo_Fr.Text) & " AND ")
            End If

            ' 受注データ番号(TO)
            If Me.txtJDataNo_To.Text <> "" Then
                ' Upper bound for the data number. Together with the FROM value it forms an
                ' inclusive range, and either end may be left empty.
                strSql.AppendLine(" JH.JDATA_NO <= " & CInt(Me.txtJDataNo_To.Text) & " AND ")
            End If

            ' 状態(内示/見積/受注/失注)
            If Me.chkJyuState_Nai.Checked = True AndAlso _
               Me.chkJyuState_Mit.Checked = True AndAlso _
               Me.chkJyuState_Jyu.Checked = True AndAlso _
               Me.chkJyuState_Sit.Checked = True Then
                ' 条件なし
            Else
                ' IN条件
                Dim strinState As String = ""
                ' If all four state boxes are checked, no JYU_STATE condition is written at all.
                ' Otherwise the checked members are joined into an IN list. For example, with 内示
                ' and 受注 checked the list is the Naiji value, ", ", then the Jyutyu value.
                If Me.chkJyuState_Nai.Checked = True Then  ' 内示(=1)
                    ' The separator goes in only when something is already in the list, so the
                    ' text never starts with a comma.
                    If strinState <> "" Then
                        strinState = strinState & ", "
                    End If
                    strinState = strinState & genmJyuState.Naiji
                End If
                If Me.chkJyuState_Mit.Checked = True Then  ' 見積(=2)
                    If strinState <> "" Then
                        strinState = strinState & ", "
                    End If
                    strinState = strinState & genmJyuState.Mitumori
                End If
                If Me.chkJyuState_Jyu.Checked = True Then  ' 受注(=3)
                    If strinState <> "" Then
                        strinState = strinState & ", "
                    End If
                    strinState = strinState & genmJyuState.Jyutyu
                End If
                If Me.chkJyuState_Sit.Checked = True Then  ' 失注(=0)
                    If strinState <> "" Then
                        strinState = strinState & ", "
                    End If
                    strinState = strinState & genmJyuState.Sittyu
                End If
                ' The IN condition is appended once, after all four boxes have been examined.
                strSql.AppendLine(" JH.JYU_STATE IN (" & strinState & ") AND ")
            End If

            ' 受注番号(FROM)
            If Me.txtJyuNo_Fr.Text <> "" Then
                ' Trim then PadLeft(9) right-aligns the typed number in a nine-character field.
                ' For example, 123 becomes six spaces followed by 123. For digit strings of the
                ' same width, comparing the text gives the same order as comparing the numbers.
                ' Input longer than nine characters is left as it is.
                strSql.AppendLine(" JH.JYU_NO >= '" & Com06_ForSql(Me.txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' 受注番号(TO)
            If Me.txtJyuNo_To.Text <> "" Then
                ' Space sorts below the digits, so a blank or all-space JYU_NO would pass the <=
                ' test. This extra condition drops such rows whenever an upper bound is given. The
                ' lower bound needs no such guard because a blank value is already below any
                ' padded number.
                strSql.AppendLine(" LTRIM(JH.JYU_NO) <> '' AND ")
                strSql.AppendLine(" JH.JYU_NO <= '" & Com06_ForSql(Me.txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
            End If

            ' 出荷済フラグ
            Select Case True
                ' Select Case True takes the first radio button that is checked. "Mi" excludes
                ' detail rows with DENKU_CD 490 or 491 and rows whose SYUKKA_FL is 1. "All" keeps
                ' only rows whose SYUKKA_FL is 1. With any other button checked, no shipping
                ' condition is written.
                Case Me.radSyukkaFl_Mi.Checked
                    strSql.AppendLine(" JB.DENKU_CD <> '490' AND ")
                    strSql.AppendLine(" JB.DENKU_CD <> '491' AND ")
                    strSql.AppendLine(" JB.SYUKKA_FL <> " & 1 & " AND ")
                    ' The condition refers to the JB alias, so the detail join has to be emitted.
                    blnJoinBody = True
                Case Me.radSyukkaFl_All.Checked
                    ' The & concatenation writes the integer 1 as the text "1", which gives the
                    ' same SQL as a literal.
                    strSql.AppendLine(" JB.SYUKKA_FL = " & 1 & " AND ")
                    blnJoinBody = True
            End Select

            ' 受注日付
            If Trim(Me.txtJyuYmd_Fr.Text) <> "" Then
                ' The order date is compared as text, using the raw textbox value without trimming
                ' or reformatting. The order is correct only when the input has the same
                ' eight-character layout that DEN_YMD_Dsp further down assumes for the column.
                strSql.AppendLine(" JH.DEN_YMD >= '" & Replace(Me.txtJyuYmd_Fr.Text, "'", "''") & "' AND ")
            End If
            ' Inclusive upper bound on the order date, written the same way as the lower bound.
            If Trim(Me.txtJyuYmd_To.Text) <> "" Then
                strSql.AppendLine(" JH.DEN_YMD <= '" & Replace(Me.txtJyuYmd_To.Text, "'", "''") & "' AND ")
            End If

            ' 最終更新日付
            If Trim(Me.txtLastChgYmd_Fr.Text) <> "" Then
                ' The date converted by ToYMDFormat gets " 00:00:00" appended inside the literal.
                ' CHG_YMD is therefore compared with a date-and-time string from the start of that
                ' day. Only a lower bound exists for this field.
                strSql.AppendLine(" JH.CHG_YMD >= '" & _
                    Replace(ToYMDFormat(Me.txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD), "'", "''") & _
                    " 00:00:00' AND ")
            End If

            ' 納期日付
            If FK01.gkinoJYU_USE_NOUKIMEISAI = True Then
                '入荷予定日付管理の場合
                If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                    ' When FK01.gkinoJYU_USE_NOUKIMEISAI is True, the delivery date is tested on
                    ' each detail row and the detail join is forced. Otherwise the header's own
                    ' NOUKI_YMD is used and no join is added.
                    strSql.AppendLine(" JB.NOUKI_YMD >= '" & Replace(Me.txtNoukiYmd_Fr.Text, "'", "''") & "' AND ")
                    blnJoinBody = True
                End If
                If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                    ' As with the order number, a blank delivery date would sort below any bound,
                    ' so such detail rows are dropped whenever an upper bound is given.
                    strSql.AppendLine(" RTRIM(JB.NOUKI_YMD) <> '' AND ")
                    strSql.AppendLine(" JB.NOUKI_YMD <= '" & Replace(Me.txtNoukiYmd_To.Text, "'", "''") & "' AND ")
                    blnJoinBody = True
                End If
            Else
                'それ以外の場合
                If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                    ' The header-level path writes the bounds alone, without the blank-date
                    ' exclusion used on the detail path.
                    strSql.AppendLine(" JH.NOUKI_YMD >= '" & Replace(Me.txtNoukiYmd_Fr.Text, "'", "''") & "' AND ")
                End If
                If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                    strSql.AppendLine(" JH.NOUKI_YMD <= '" & Replace(Me.txtNoukiYmd_To.Text, "'", "''") & "' AND ")
                End If
            End If

            ' 部署名称(LIKE)
            If Trim(Me.txtBusyoNm_Like.Text) <> "" Then
                ' Contains match on the department name, ignoring case through LOWER.
                strSql.AppendLine(" (LOWER(JH.BUSYO_NM) " & _
                                "LIKE LOWER('%" & _
                                Com06_ForSql(Trim(Me.txtBusyoNm_Like.Text), False) & "%')) AND ")
            End If

            ' 納入先コード
            If Trim(Me.txtNounyuCd.Text) <> "" Then
                ' Exact match on the delivery-destination code after trimming the input.
                strSql.AppendLine(" JH.NOUNYU_CD = '" & Replace(Trim(Me.txtNounyuCd.Text), "'", "''") & "' AND ")
            End If

            ' 御担当(LIKE)
            If Trim(Me.txtGotantou_Like.Text) <> "" Then
                ' Contains match on the contact-person column, ignoring case, written like the
                ' other LIKE filters.
                strSql.AppendLine(" (LOWER(JH.GOTANTOU) " & _
                                      "LIKE LOWER('%" & _
                                      Com06_ForSql(Trim(Me.txtGotantou_Like.Text), False) & _
                                      "%')) AND ")
            End If

            ' 事業所コード
            If Me.cboJigyou.SelectedIndex > 0 Then
                ' Index 0 is treated as "no filter", so only a later entry adds a condition. With
                ' Option Strict Off, SelectedItem.Tag is looked up at run time, so the combo items
                ' must expose a Tag member. Its value is trimmed and quoted.
                strSql.AppendLine(" JH.JIGYOU_CD = '" & Trim(Me.cboJigyou.SelectedItem.Tag) & "' AND ")
            End If

            ' 部課コード
            If Trim(Me.txtBukaCd.Text) <> "" Then
                ' Exact match on the section code.
                strSql.AppendLine(" JH.BUKA_CD = '" & Replace(Trim(Me.txtBukaCd.Text), "'", "''") & "' AND ")
            End If

            ' 担当者コード
            If Trim(Me.txtTanCd.Text) <> "" Then
                ' Exact match on the person-in-charge code.
                strSql.AppendLine(" JH.TAN_CD = '" & Replace(Trim(Me.txtTanCd.Text), "'", "''") & "' AND ")
            End If

            ' 摘要名１(LIKE)
            If Trim(Me.txtTekiNm_Like.Text) <> "" Then
                ' A header matches when either description line contains the text. Both sides are
                ' lower-cased.
                strSql.AppendLine(" (LOWER(JH.TEKI_NM1) " & _
                                    "LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & _
                                    "%')  OR " & _
                                    "LOWER(JH.TEKI_NM2) " & _
                                    "LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & _
                                    "%')) AND ")
            End If

            ' 得意先注文番号
            If Trim(Me.txtTokskTno.Text) <> "" Then
                ' Whole-value match with no wildcards. LOWER on both sides makes only the letter
                ' case irrelevant.
                strSql.AppendLine(" LOWER(JH.TOKSK_TNO) = LOWER('" & _
                                    Com06_ForSql(Trim(Me.txtTokskTno.Text), False) & "') AND ")
            End If

            ' 品名コード
            If Trim(Me.txtHinCd.Text) <> "" Then
                ' The item code lives on the detail row, so this condition also forces the detail
                ' join.
                strSql.AppendLine(" JB.HIN_CD = '" & Replace(Trim(Me.txtHinCd.Text), "'", "''") & "' AND ")
                blnJoinBody = True
            End If

            ' 件名
            If Trim(Me.txtKenmei_Like.Text) <> "" Then
                ' Contains match on the subject, ignoring case.
                strSql.AppendLine(" (LOWER(JH.KENMEI) LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtKenmei_Like.Text), False) & _
                                    "%')) AND ")
            End If

            ' 品名（LIKE検索）
            If Trim(Me.txtHinNm_Like.Text) <> "" Then
                ' The character produced by Chr(-32448) is replaced with an ordinary space before
                ' the text is split on spaces, so it also separates search words.
                Dim StrWk1 As String = Trim(Me.txtHinNm_Like.Text.Replace(Chr(-32448), " "c))
                Dim StrWk2() As String
                StrWk2 = StrWk1.Split(" "c)
                For Each StrWk3 As String In StrWk2
                    ' Pieces left empty by consecutive spaces are skipped. Each remaining word
                    ' adds its own AND condition, so every word must appear in either HIN_NM1 or
                    ' KIKAKU. For example, "ab  cd" splits into "ab", "" and "cd", which gives two
                    ' conditions.
                    If Trim(StrWk3) <> "" Then
                        ' COLLATE Japanese_CI_AI on the pattern makes SQL Server use that case-
                        ' and accent-insensitive collation for the LIKE comparison.
                        strSql.AppendLine(" ((LOWER(JB.HIN_NM1) " & _
                                            "LIKE LOWER('%" & _
                                            Com06_ForSql(Trim(StrWk3), _
                                                       False) & _
                                            "%') COLLATE Japanese_CI_AI ) " & _
                                            " OR " & _
                                    "(LOWER(JB.KIKAKU) " & _
                                    "LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(StrWk3), _
                                               False) & _
                                    "%') COLLATE Japanese_CI_AI )) AND ")
                    End If
                Next
                ' The flag is set after the loop even if no word produced a condition. For
                ' example, text that becomes blank after the replacement still adds the detail
                ' join.
                blnJoinBody = True
            End If

            ' 品種
            If Me.cboHinSyu.SelectedIndex > 0 Then
                ' Same combo rule as the office code: index 0 means no filter and Tag supplies the
                ' value. This condition is on the detail row, so it forces the join.
                strSql.AppendLine(" JB.HIN_SYU_CD = '" & Trim(Me.cboHinSyu.SelectedItem.Tag) & "' AND ")
                blnJoinBody = True
            End If

            ' 備考(LIKE)
            If Trim(Me.txtBikou_Like.Text) <> "" Then
                ' Contains match on the detail remarks, ignoring case. It forces the detail join.
                strSql.AppendLine(" (LOWER(JB.BIKOU) LIKE LOWER('%" & _
                    Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & _
                    "%')) AND ")
                blnJoinBody = True
            End If

            ' チェックマーク
            Select Case True
                ' "On" keeps detail rows with CHECK_MK = 1 and "Off" keeps those with CHECK_MK =
                ' 0. When neither button is checked, no check-mark condition is written and no
                ' join is forced.
                Case Me.radCheckMk_On.Checked
                    strSql.AppendLine(" JB.CHECK_MK = 1 AND ")
                    blnJoinBody = True
                Case Me.radCheckMk_Off.Checked
                    strSql.AppendLine(" JB.CHECK_MK = 0 AND ")
                    blnJoinBody = True
            End Select

            ' 入力者
            If Trim(Me.txtInpmanCd.Text) <> "" Then
                ' Exact match on the code of the person who entered the data.
                strSql.AppendLine(" JH.INPMAN = '" & Replace(Trim(Me.txtInpmanCd.Text), "'", "''") & "' AND ")
            End If

            ' 受注リスト金額(FROM)
            If Trim(Me.txtDenpyoKin_Fr.Text) <> "" Then
                ' The amount bound is written as a quoted string literal, unlike the data-number
                ' bounds, which are bare numbers.
                strSql.AppendLine(" JH.TOTAL_KIN >='" & Replace(Me.txtDenpyoKin_Fr.Text, "'", "''") & "'  AND ")
            End If

            ' 受注リスト金額(TO)
            If Trim(Me.txtDenpyoKin_To.Text) <> "" Then
                strSql.AppendLine(" JH.TOTAL_KIN <='" & Replace(Me.txtDenpyoKin_To.Text, "'", "''") & "'  AND ")
            End If

            ' 除く対象の伝票種類
            Select Case True
                ' The empty Case for radSyukkaFl_Any writes nothing. In every other radio state,
                ' detail rows whose DENKU_CD is 961, 971 or 981 are excluded.
                Case Me.radSyukkaFl_Any.Checked
                Case Else
                    'セット仕掛データは除く
                    strSql.AppendLine(" JB.DENKU_CD NOT IN ('961', '971', '981') AND ")
            End Select

            ' 会社コード
            strSql.AppendLine(" JH.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

            ' The company condition is appended unconditionally and without a trailing AND. It
            ' therefore ends the chain of fragments, and the WHERE clause is never empty. The text
            ' is captured here before the builder is cleared for the SELECT.
            strSqlWhere = strSql.ToString

            '===========================================================================
            ' SELECT句
            '===========================================================================
            strSql.Length = 0

            ' Select Distinct top 100
            If Me.chkTop100.Checked Then
                ' DISTINCT compares all selected columns. With chkTop100 on, TOP 100 takes its
                ' order from whichever ORDER BY ends up applying to this query, either inside it
                ' or appended at the end.
                strSql.AppendLine("SELECT DISTINCT TOP 100 ")
            Else
                strSql.AppendLine("SELECT DISTINCT ")
            End If

            ' The log query further down must list the same number of columns in the same order
            ' with compatible types, because UNION ALL pairs columns by position. Any column
            ' added, removed or moved here has to be mirrored there.
            strSql.AppendLine(" JH.KAISYA_CD, ")                '会社コード
            strSql.AppendLine(" JH.JDATA_NO, ")                 '受注データ番号
            strSql.AppendLine(" JH.JYU_NO, ")                   '受注番号
            strSql.AppendLine(" JH.SETL_YMD, ")                 '精算日付
            strSql.AppendLine(" JH.DEN_YMD, ")                  '受注日付
            ' Characters 1-4, 5-6 and 7-8 of DEN_YMD are joined with slashes. For example,
            ' '12345678' gives '1234/56/78'.
            strSql.AppendLine(" (SUBSTRING(JH.DEN_YMD, 1, 4) + '/' + ")
            '伝票日付      
            strSql.AppendLine("  SUBSTRING(JH.DEN_YMD, 5, 2) + '/' + ")
            '伝票日付      
            strSql.AppendLine("  SUBSTRING(JH.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")     '伝票日付      
            ' Same slash formatting as DEN_YMD_Dsp, applied to the header delivery date.
            strSql.AppendLine(" JH.NOUKI_YMD, ")                '納期日付
            strSql.AppendLine(" (SUBSTRING(JH.NOUKI_YMD, 1, 4) + '/' + ")
            '納期日付      
            strSql.AppendLine("  SUBSTRING(JH.NOUKI_YMD, 5, 2) + '/' + ")
            '納期日付      
            strSql.AppendLine("  SUBSTRING(JH.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ") '納期日付      
            strSql.AppendLine(" JH.TIKU_CD, ")                  '地区コード
            strSql.AppendLine(" JH.TOKSK_TNO, ")                '得意先注文№
            strSql.AppendLine(" JH.SEQSK_CD, ")                 'セット先コード
            strSql.AppendLine(" JH.TOKSK_CD, ")                 '得意先コード
            strSql.AppendLine(" JH.TOKSK_NM1, ")                '得意先名
            strSql.AppendLine(" JH.TOKSK_NM2, ")                '同上（その２）
            strSql.AppendLine(" JH.GOTANTOU, ")                 '御担当
            strSql.AppendLine(" JH.GENKAKE_FL, ")               '原価計算区分
            strSql.AppendLine(" JH.TAX_PROC_FL, ")              '税計算区分
            strSql.AppendLine(" JH.TAN_CD, ")                   '担当者コード
            strSql.AppendLine(" JH.BUKA_CD, ")                  '部課コード
            strSql.AppendLine(" JH.JIGYOU_CD, ")                '事業所コード
            strSql.AppendLine(" JH.PROJ_CD, ")                  'プロジェクトコード
            strSql.AppendLine(" JH.KENMEI, ")                   '件名
            strSql.AppendLine(" JH.NOUNYU_CD, ")                '納入先コード
            strSql.AppendLine(" JH.NOUNYU_NM1, ")               '納入先名
            strSql.AppendLine(" JH.NOUNYU_NM2, ")               '同上（その２）
            strSql.AppendLine(" JH.POST_NO, ")                  '郵便№
            strSql.AppendLine(" JH.ADR1, ")                     '住所１
            strSql.AppendLine(" JH.ADR2, ")                     '同上（その２）
            strSql.AppendLine(" JH.ADR3, ")                     '同上（その３）
            strSql.AppendLine(" JH.ADR4, ")                     '同上（その４
            strSql.AppendLine(" JH.TELNO, ")                    'ＴＥＬ
            strSql.AppendLine(" JH.FAXNO, ")                    'ＦＡＸ
            strSql.AppendLine(" JH.NOUNYU_GOTANTOU, ")          '納入先御担当
            strSql.AppendLine(" JH.BUSYO_CD, ")                 '部署コード
            strSql.AppendLine(" JH.BUSYO_NM, ")                 '部署名称
            strSql.AppendLine(" JH.JYU_STATE, ")                '見積 /発注状態
            ' Turns the state code into a label for display. A value that matches none of the four
            ' members yields an empty string.
            strSql.AppendLine(" (CASE JH.JYU_STATE ")
            '状態名称（見積/発注）
            strSql.AppendLine("   WHEN " & genmJyuState.Naiji & " THEN '内示' ")
            '状態名称（見積/発注）
            strSql.AppendLine("   WHEN " & genmJyuState.Mitumori & " THEN '見積' ")
            '状態名称（見積/発注）
            strSql.AppendLine("   WHEN " & genmJyuState.Jyutyu & " THEN '受注' ")
            '状態名称（見積/発注）
            strSql.AppendLine("   WHEN " & genmJyuState.Sittyu & " THEN '失注' ")
            '状態名称（見積/発注）
            strSql.AppendLine("   ELSE '' ")
            '状態名称（見積/発注）
            strSql.AppendLine("  END) AS JYU_STATE_NM, ")
            '状態名称（見積/発注）
            strSql.AppendLine(" JH.TEKI_CD, ")                  '摘要コード
            strSql.AppendLine(" JH.TEKI_NM1, ")                 '摘要名１
            strSql.AppendLine(" JH.TEKI_NM2, ")                 '同上（その２）
            strSql.AppendLine(" JH.TUKA_CD, ")                  '通貨コード
            strSql.AppendLine(" JH.RATE, ")                     '通貨単位
            strSql.AppendLine(" JH.SHIP_VIA, ")                 '出荷予定方法
            strSql.AppendLine(" JH.VESSEL_NAME_TITLE, ")        'VESSEL NAME&賀数
            strSql.AppendLine(" JH.VESSEL_NAME, ")              'VESSEL NAME
            strSql.AppendLine(" JH.MEMO, ")                     'MEMO
            strSql.AppendLine(" JH.CHECK_FL, ")                 'チェックマーク
            strSql.AppendLine(" JH.DENHA_FL, ")                 '作成伝票
            strSql.AppendLine(" JH.QUOTATION_FL, ")             'QUOTATION
            strSql.AppendLine(" JH.ORD_CONF_FL, ")              'ORDER CONFIRMATION
            strSql.AppendLine(" JH.PROF_INV_FL, ")              'PRO FORMA INVOICE
            strSql.AppendLine(" JH.TRK_YMD, ")                  '作成日付
            strSql.AppendLine(" JH.MNT_YMD, ")                  '保守（削除）日付
            strSql.AppendLine(" JH.CHG_YMD, ")                  '最終変更日付
            strSql.AppendLine(" JH.INPMAN, ")                   '入力者コード
            strSql.AppendLine(" JH.CNTER, ")                    '千本単位入力
            strSql.AppendLine(" JH.LINE_CNT, ")                 '行数
            strSql.AppendLine(" JH.TOTAL_KIN AS DENPYO_KIN, ")  '受注リスト金額
            ' Rows from the current table carry LOG_FL 0 and the '□' mark, while log rows carry
            ' their stored LOG_FL and '■'. After the union these columns tell the two sources
            ' apart, and they also stop a log row from being merged with an identical current row
            ' by DISTINCT.
            strSql.AppendLine(" 0 AS LOG_FL, ")                 'ログFL
            strSql.AppendLine(" '□' AS LOG_FL_Dsp, ")          'ログFL
            ' The master tables are LEFT JOINed, so a missing master row gives NULL. ISNULL turns
            ' that into an empty string.
            strSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")      '地区名
            strSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")      '得意先略名
            strSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")    '担当者略名
            strSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")    '事業所略名
            ' The last column has no trailing comma because FROM follows directly.
            strSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")    '入力者略名

            '===========================================================================
            ' FROM句
            '===========================================================================
            strSql.AppendLine("FROM ")

            ' The base table is always the order header. Every other table is reached through
            ' joins on KAISYA_CD plus a key.
            strSql.AppendLine(" D06_JYU_HD AS JH ")

            ' 受注明細情報を使用する場合
            If blnJoinBody = True Then
                ' An INNER JOIN drops headers that have no detail rows and repeats a header once
                ' for each matching detail. All JB conditions are ANDed on the same joined row, so
                ' one detail row must satisfy all of them together. Since only header and master
                ' columns are selected, DISTINCT merges the repeats.
                strSql.AppendLine(" INNER JOIN D07_JYU_BD AS JB ON ")
                strSql.AppendLine("  (JH.KAISYA_CD = JB.KAISYA_CD AND ")
                strSql.AppendLine("   JH.JDATA_NO = JB.JDATA_NO) ")
            End If

            ' 地区
            strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
            ' LEFT JOIN keeps the header row even when the area code has no master entry.
            strSql.AppendLine("  (JH.KAISYA_CD = TI.KAISYA_CD AND ")
            strSql.AppendLine("   JH.TIKU_CD = TI.TIKU_CD) ")

            ' 得意先
            strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
            strSql.AppendLine("  (JH.KAISYA_CD = TK.KAISYA_CD AND ")
            strSql.AppendLine("   JH.TOKSK_CD = TK.TOKSK_CD) ")

            ' 担当者
            strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
            ' M29_TANTO is joined twice under the aliases TN1 and TN2. TN1 matches on TAN_CD
            ' (person in charge) and TN2 on INPMAN (input person), so each display name is looked
            ' up separately.
            strSql.AppendLine("  (JH.KAISYA_CD = TN1.KAISYA_CD AND ")
            strSql.AppendLine("   JH.TAN_CD = TN1.TAN_CD) ")

            ' 事業所
            strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
            strSql.AppendLine("  (JH.KAISYA_CD = JG.KAISYA_CD AND ")
            strSql.AppendLine("   JH.JIGYOU_CD = JG.JIGYOU_CD) ")

            ' 入力者
            strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
            strSql.AppendLine("  (JH.KAISYA_CD = TN2.KAISYA_CD AND ")
            strSql.AppendLine("   JH.INPMAN = TN2.TAN_CD) ")
            
            '===========================================================================
            ' Where句
            '===========================================================================
            strSql.AppendLine("WHERE ")
            ' The saved filter text is appended after WHERE. It already ends with the company
            ' condition and needs no cleanup.
            strSql.AppendLine(strSqlWhere)

            '===========================================================================
            ' ORDER句
            '===========================================================================
            If Me.radLogData_Include.Checked Then
                ' An ORDER BY goes inside the header query only when both log data and Top 100 are
                ' on. In that case the query becomes a derived-table branch, where SQL Server
                ' allows ORDER BY only together with TOP. The ORDER BY also decides which 100 rows
                ' the branch contributes.
                If Me.chkTop100.Checked Then
                    strSql.AppendLine("ORDER BY ")
                    ' 伝票日付順
                    If Me.radSortField_DenYmd.Checked Then
                        If Me.radSortOrder_Desc.Checked Then
                            strSql.AppendLine(" JH.DEN_YMD DESC, JH.JYU_NO DESC, JH.JDATA_NO DESC ")
                        Else
                            strSql.AppendLine(" JH.DEN_YMD ASC, JH.JYU_NO ASC, JH.JDATA_NO ASC ")
                        End If
                        ' 最終修正日付順
                    ElseIf Me.radSortField_ChgYmd.Checked Then
                        If Me.radSortOrder_Desc.Checked Then
                            strSql.AppendLine(" JH.CHG_YMD DESC, JH.JDATA_NO DESC ")
                        Else
                            strSql.AppendLine(" JH.CHG_YMD ASC, JH.JDATA_NO ASC ")
                        End If
                        ' 見積/受注番号
                    ElseIf Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JH.JYU_NO DESC, JH.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JH.JYU_NO ASC, JH.JDATA_NO ASC ")
                    End If
                End If
            End If

            ' The header query is captured whole. Without log data it has no ORDER BY yet, and one
            ' is appended to the final statement further down.
            strSqlJyu = strSql.ToString

            '===========================================================================
            ' ログデータ
            '===========================================================================
            If Me.radLogData_Include.Checked Then

                ' The log query is built only when log data is included, reusing the same builder
                ' after clearing it.
                strSql.Length = 0

                '===========================================================================
                ' SELECT句
                '===========================================================================
                ' Select Distinct top 100
                If Me.chkTop100.Checked Then
                    strSql.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    strSql.AppendLine("SELECT DISTINCT ")
                End If

                ' Mirrors the header column list one for one under the JHL alias, so the two
                ' branches line up position by position in the UNION ALL.
                strSql.AppendLine(" JHL.KAISYA_CD, ")                '会社コード
                strSql.AppendLine(" JHL.JDATA_NO, ")                 '受注データ番号
                strSql.AppendLine(" JHL.JYU_NO, ")                   '受注番号
                strSql.AppendLine(" JHL.SETL_YMD, ")                 '精算日付
                strSql.AppendLine(" JHL.DEN_YMD, ")                  '受注日付
                strSql.AppendLine(" (SUBSTRING(JHL.DEN_YMD, 1, 4) + '/' + ")
                '伝票日付
                strSql.AppendLine("  SUBSTRING(JHL.DEN_YMD, 5, 2) + '/' + ")
                '伝票日付
                strSql.AppendLine("  SUBSTRING(JHL.DEN_YMD, 7, 2)) AS DEN_YMD_Dsp, ")     '伝票日付
                strSql.AppendLine(" JHL.NOUKI_YMD, ")                ' 納期日付
                strSql.AppendLine(" (SUBSTRING(JHL.NOUKI_YMD, 1, 4) + '/' + ")
                '納期日付
                strSql.AppendLine("  SUBSTRING(JHL.NOUKI_YMD, 5, 2) + '/' + ")
                '納期日付
                strSql.AppendLine("  SUBSTRING(JHL.NOUKI_YMD, 7, 2)) AS NOUKI_YMD_Dsp, ") ' 納期日付
                strSql.AppendLine(" JHL.TIKU_CD, ")                  '地区コード
                strSql.AppendLine(" JHL.TOKSK_TNO, ")                '得意先注文№
                strSql.AppendLine(" JHL.SEQSK_CD, ")                 'セット先コード
                strSql.AppendLine(" JHL.TOKSK_CD, ")                 '得意先コード
                strSql.AppendLine(" JHL.TOKSK_NM1, ")                '得意先名
                strSql.AppendLine(" JHL.TOKSK_NM2, ")                '同上（その２）
                strSql.AppendLine(" JHL.GOTANTOU, ")                 '御担当
                strSql.AppendLine(" JHL.GENKAKE_FL, ")               '原価計算区分
                strSql.AppendLine(" JHL.TAX_PROC_FL, ")              '税計算区分
                strSql.AppendLine(" JHL.TAN_CD, ")                   '担当者コード
                strSql.AppendLine(" JHL.BUKA_CD, ")                  '部課コード
                strSql.AppendLine(" JHL.JIGYOU_CD, ")                '事業所コード
                strSql.AppendLine(" JHL.PROJ_CD, ")                  'プロジェクトコード
                strSql.AppendLine(" JHL.KENMEI, ")                   '件名
                strSql.AppendLine(" JHL.NOUNYU_CD, ")                '納入先コード
                strSql.AppendLine(" JHL.NOUNYU_NM1, ")               '納入先名
                strSql.AppendLine(" JHL.NOUNYU_NM2, ")               '同上（その２）
                strSql.AppendLine(" JHL.POST_NO, ")                  '郵便№
                strSql.AppendLine(" JHL.ADR1, ")                     '住所１
                strSql.AppendLine(" JHL.ADR2, ")                     '同上（その２）
                strSql.AppendLine(" JHL.ADR3, ")                     '同上（その３）
                strSql.AppendLine(" JHL.ADR4, ")                     '同上（その４
                strSql.AppendLine(" JHL.TELNO, ")                    'ＴＥＬ
                strSql.AppendLine(" JHL.FAXNO, ")                    'ＦＡＸ
                strSql.AppendLine(" JHL.NOUNYU_GOTANTOU, ")          '納入先御担当
                strSql.AppendLine(" JHL.BUSYO_CD, ")                 '部署コード
                strSql.AppendLine(" JHL.BUSYO_NM, ")                 '部署名称
                strSql.AppendLine(" JHL.JYU_STATE, ")                '見積 /発注状態
                strSql.AppendLine(" (CASE JHL.JYU_STATE ")
                '状態名称（見積/発注）
                strSql.AppendLine("   WHEN " & genmJyuState.Naiji & " THEN '内示' ")
                '状態名称（見積/発注）
                strSql.AppendLine("   WHEN " & genmJyuState.Mitumori & " THEN '見積' ")
                '状態名称（見積/発注）
                strSql.AppendLine("   WHEN " & genmJyuState.Jyutyu & " THEN '受注' ")
                '状態名称（見積/発注）
                strSql.AppendLine("   WHEN " & genmJyuState.Sittyu & " THEN '失注' ")
                '状態名称（見積/発注）
                strSql.AppendLine("   ELSE '' ")
                '状態名称（見積/発注）
                strSql.AppendLine("  END) AS JYU_STATE_NM, ")
                '状態名称（見積/発注）
                strSql.AppendLine(" JHL.TEKI_CD, ")                  '摘要コード
                strSql.AppendLine(" JHL.TEKI_NM1, ")                 '摘要名１
                strSql.AppendLine(" JHL.TEKI_NM2, ")                 '同上（その２）
                strSql.AppendLine(" JHL.TUKA_CD, ")                  '通貨コード
                strSql.AppendLine(" JHL.RATE, ")                     '通貨単位
                strSql.AppendLine(" JHL.SHIP_VIA, ")                 '出荷予定方法
                strSql.AppendLine(" JHL.VESSEL_NAME_TITLE, ")        'VESSEL NAME&賀数
                strSql.AppendLine(" JHL.VESSEL_NAME, ")              'VESSEL NAME
                strSql.AppendLine(" JHL.MEMO, ")                     'MEMO
                strSql.AppendLine(" JHL.CHECK_FL, ")                 'チェックマーク
                strSql.AppendLine(" JHL.DENHA_FL, ")                 '作成伝票
                strSql.AppendLine(" JHL.QUOTATION_FL, ")             'QUOTATION
                strSql.AppendLine(" JHL.ORD_CONF_FL, ")              'ORDER CONFIRMATION
                strSql.AppendLine(" JHL.PROF_INV_FL, ")              'PRO FORMA INVOICE
                strSql.AppendLine(" JHL.TRK_YMD, ")                  '作成日付
                strSql.AppendLine(" JHL.MNT_YMD, ")                  '保守（削除）日付
                strSql.AppendLine(" JHL.CHG_YMD, ")                  '最終変更日付
                strSql.AppendLine(" JHL.INPMAN, ")                   '入力者コード
                strSql.AppendLine(" JHL.CNTER, ")                    '千本単位入力
                strSql.AppendLine(" JHL.LINE_CNT, ")                 '行数
                strSql.AppendLine(" JHL.TOTAL_KIN AS DENPYO_KIN, ")  '受注リスト金額
                ' The stored flag is selected as it is. The WHERE below restricts log rows to
                ' LOG_FL = 4, so log rows always show 4 here, against the constant 0 of current
                ' rows.
                strSql.AppendLine(" JHL.LOG_FL, ")                   'ログFL
                strSql.AppendLine(" '■' AS LOG_FL_Dsp, ")          'ログFL
                strSql.AppendLine(" ISNULL(TI.TIKU_NM, '') AS TIKU_NM, ")      '地区名
                strSql.AppendLine(" ISNULL(TK.TOKSK_RM, '') AS TOKSK_RM, ")      '得意先略名
                strSql.AppendLine(" ISNULL(TN1.TAN_RM, '') AS TAN_RM, ")    '担当者略名
                strSql.AppendLine(" ISNULL(JG.JIGYOU_RM, '') AS JIGYOU_RM, ")    '事業所略名
                strSql.AppendLine(" ISNULL(TN2.TAN_RM, '') AS INPMAN_RM ")    '入力者略名

                '===========================================================================
                ' FROM句
                '===========================================================================
                strSql.AppendLine("FROM ")

                ' The log header table takes the place of D06_JYU_HD. The master lookups that
                ' follow are the same as in the header query.
                strSql.AppendLine(" DR06_JYU_HD_LOG AS JHL ")

                ' 受注明細情報を使用する場合
                If blnJoinBody = True Then
                    strSql.AppendLine(" INNER JOIN DR07_JYU_BD_LOG AS JBL ON ")
                    strSql.AppendLine("  (JHL.KAISYA_CD = JBL.KAISYA_CD AND ")
                    strSql.AppendLine("   JHL.JDATA_NO = JBL.JDATA_NO AND ")
                    ' Matching on MNT_YMD as well pairs a log header only with log detail rows
                    ' that have the same MNT_YMD, not with every logged row for that data number.
                    strSql.AppendLine("   JHL.MNT_YMD = JBL.MNT_YMD) ")
                End If

                ' 地区
                strSql.AppendLine(" LEFT JOIN M27_TIKU AS TI ON ")
                strSql.AppendLine("  (JHL.KAISYA_CD = TI.KAISYA_CD AND ")
                strSql.AppendLine("   JHL.TIKU_CD = TI.TIKU_CD) ")

                ' 得意先
                strSql.AppendLine(" LEFT JOIN M32_TOKSK AS TK ON ")
                strSql.AppendLine("  (JHL.KAISYA_CD = TK.KAISYA_CD AND ")
                strSql.AppendLine("   JHL.TOKSK_CD = TK.TOKSK_CD) ")

                ' 担当者
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN1 ON ")
                strSql.AppendLine("  (JHL.KAISYA_CD = TN1.KAISYA_CD AND ")
                strSql.AppendLine("   JHL.TAN_CD = TN1.TAN_CD) ")

                ' 事業所
                strSql.AppendLine(" LEFT JOIN M20_JIGYOUSYO AS JG ON ")
                strSql.AppendLine("  (JHL.KAISYA_CD = JG.KAISYA_CD AND ")
                strSql.AppendLine("   JHL.JIGYOU_CD = JG.JIGYOU_CD) ")

                ' 入力者
                strSql.AppendLine(" LEFT JOIN M29_TANTO AS TN2 ON ")
                strSql.AppendLine("  (JHL.KAISYA_CD = TN2.KAISYA_CD AND ")
                strSql.AppendLine("   JHL.INPMAN = TN2.TAN_CD) ")

                '===========================================================================
                ' Where句
                '===========================================================================
                strSql.AppendLine("WHERE ")

                ' The log filters are rebuilt here rather than reusing strSqlWhere because the
                ' aliases differ (JHL/JBL instead of JH/JB). A change to any header filter must
                ' therefore be repeated in this block.
                strSql.AppendLine(" JHL.LOG_FL = " & 4 & " AND ")

                ' 得意先コード
                If Trim(Me.txtTokskCd.Text) <> "" Then
                    strSql.AppendLine(" JHL.TOKSK_CD = '" & Replace(Trim(Me.txtTokskCd.Text), "'", "''") & "' AND ")
                End If

                ' 得意先名(LIKE)
                If Trim(Me.txtTokskNm_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JHL.TOKSK_NM1) LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtTokskNm_Like.Text), False) & _
                                      "%')  OR LOWER(JHL.TOKSK_NM2) LIKE LOWER('%" & _
                                      Com06_ForSql(Trim(Me.txtTokskNm_Like.Text), False) & _
                                       "%')) AND ")
                End If

                ' 受注データ番号(FROM)
                If Me.txtJDataNo_Fr.Text <> "" Then
                    ' Same CInt conversion as the header filter. Text that cannot be converted
                    ' throws and the method returns -255.
                    strSql.AppendLine(" JHL.JDATA_NO >= " & CInt(Me.txtJDataNo_Fr.Text) & " AND ")
                End If

                ' 受注データ番号(TO)
                If Me.txtJDataNo_To.Text <> "" Then
                    strSql.AppendLine(" JHL.JDATA_NO <= " & CInt(Me.txtJDataNo_To.Text) & " AND ")
                End If

                ' 状態(内示/見積/受注/失注)
                If Me.chkJyuState_Nai.Checked = True AndAlso _
                   Me.chkJyuState_Mit.Checked = True AndAlso _
                   Me.chkJyuState_Jyu.Checked = True AndAlso _
                   Me.chkJyuState_Sit.Checked = True Then
                    ' 条件なし
                Else
                    ' IN条件
                    Dim strinState As String = ""
                    ' Rebuilds the same state IN list for the log alias, following the same
                    ' all-checked and separator rules as the header block.
                    If Me.chkJyuState_Nai.Checked = True Then  ' 内示(=1)
                        If strinState <> "" Then
                            strinState = strinState & ", "
                        End If
                        strinState = strinState & genmJyuState.Naiji
                    End If
                    If Me.chkJyuState_Mit.Checked = True Then  ' 見積(=2)
                        If strinState <> "" Then
                            strinState = strinState & ", "
                        End If
                        strinState = strinState & genmJyuState.Mitumori
                    End If
                    If Me.chkJyuState_Jyu.Checked = True Then  ' 受注(=3)
                        If strinState <> "" Then
                            strinState = strinState & ", "
                        End If
                        strinState = strinState & genmJyuState.Jyutyu
                    End If
                    If Me.chkJyuState_Sit.Checked = True Then  ' 失注(=0)
                        If strinState <> "" Then
                            strinState = strinState & ", "
                        End If
                        strinState = strinState & genmJyuState.Sittyu
                    End If
                    strSql.AppendLine(" JHL.JYU_STATE IN (" & strinState & ") AND ")
                End If

                ' 受注番号(FROM)
                If Me.txtJyuNo_Fr.Text <> "" Then
                    ' Same nine-character right-aligned padding as the header filter, so the log
                    ' rows are compared on the same fixed-width text.
                    strSql.AppendLine(" JHL.JYU_NO >= '" & Com06_ForSql(Me.txtJyuNo_Fr.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ' 受注番号(TO)
                If Me.txtJyuNo_To.Text <> "" Then
                    ' Same blank-number exclusion as the header filter whenever an upper
                    ' order-number bound is given.
                    strSql.AppendLine(" LTRIM(JHL.JYU_NO) <> '' AND ")
                    strSql.AppendLine(" JHL.JYU_NO <= '" & Com06_ForSql(Me.txtJyuNo_To.Text.Trim.PadLeft(9), False) & "' AND ")
                End If

                ' 出荷済フラグ
                Select Case True
                    ' Same shipping choices as the header query, applied to JBL. The log pass sets
                    ' no join flag because the flag was already fixed in the header pass.
                    Case Me.radSyukkaFl_Mi.Checked
                        strSql.AppendLine(" JBL.DENKU_CD <> '490' AND ")
                        strSql.AppendLine(" JBL.DENKU_CD <> '491' AND ")
                        strSql.AppendLine(" JBL.SYUKKA_FL <> " & 1 & " AND ")
                    Case Me.radSyukkaFl_All.Checked
                        strSql.AppendLine(" JBL.SYUKKA_FL = " & 1 & " AND ")
                End Select

                ' 受注日付
                If Trim(Me.txtJyuYmd_Fr.Text) <> "" Then
                    strSql.AppendLine(" JHL.DEN_YMD >= '" & Replace(Me.txtJyuYmd_Fr.Text, "'", "''") & "' AND ")
                End If
                If Trim(Me.txtJyuYmd_To.Text) <> "" Then
                    strSql.AppendLine(" JHL.DEN_YMD <= '" & Replace(Me.txtJyuYmd_To.Text, "'", "''") & "' AND ")
                End If

                ' 最終更新日付
                If Trim(Me.txtLastChgYmd_Fr.Text) <> "" Then
                    ' Same start-of-day date-and-time lower bound on CHG_YMD, applied to the log
                    ' header.
                    strSql.AppendLine(" JHL.CHG_YMD >= '" & _
                        Replace(ToYMDFormat(Me.txtLastChgYmd_Fr.Text, Com06.FORMAT_DATE_TYPE.SLASH_YMD), "'", "''") & _
                        " 00:00:00' AND ")
                End If

                ' 納期日付
                If FK01.gkinoJYU_USE_NOUKIMEISAI = True Then
                    '入荷予定日付管理の場合
                    If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                        ' The same setting decides between the detail and header delivery date for
                        ' the log query.
                        strSql.AppendLine(" JBL.NOUKI_YMD >= '" & Replace(Me.txtNoukiYmd_Fr.Text, "'", "''") & "' AND ")
                    End If
                    If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                        ' Blank log delivery dates are excluded whenever an upper bound is given,
                        ' as on the header detail path.
                        strSql.AppendLine(" RTRIM(JBL.NOUKI_YMD) <> '' AND ")
                        strSql.AppendLine(" JBL.NOUKI_YMD <= '" & Replace(Me.txtNoukiYmd_To.Text, "'", "''") & "' AND ")
                    End If
                Else
                    'それ以外の場合
                    If Trim(Me.txtNoukiYmd_Fr.Text) <> "" Then
                        strSql.AppendLine(" JHL.NOUKI_YMD >= '" & Replace(Me.txtNoukiYmd_Fr.Text, "'", "''") & "' AND ")
                    End If
                    If Trim(Me.txtNoukiYmd_To.Text) <> "" Then
                        strSql.AppendLine(" JHL.NOUKI_YMD <= '" & Replace(Me.txtNoukiYmd_To.Text, "'", "''") & "' AND ")
                    End If
                End If

                ' 部署名称(LIKE)
                If Trim(Me.txtBusyoNm_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JHL.BUSYO_NM) " & _
                                    "LIKE LOWER('%" & _
                                    Com06_ForSql(Trim(Me.txtBusyoNm_Like.Text), False) & "%')) AND ")
                End If

                ' 納入先コード
                If Trim(Me.txtNounyuCd.Text) <> "" Then
                    strSql.AppendLine(" JHL.NOUNYU_CD = '" & Replace(Trim(Me.txtNounyuCd.Text), "'", "''") & "' AND ")
                End If

                ' 御担当(LIKE)
                If Trim(Me.txtGotantou_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JHL.GOTANTOU) " & _
                                      "LIKE LOWER('%" & _
                                      Com06_ForSql(Trim(Me.txtGotantou_Like.Text), False) & "%')) AND ")
                End If

                ' 事業所コード
                If Me.cboJigyou.SelectedIndex > 0 Then
                    ' Same combo Tag lookup as the header query, applied to the log header's
                    ' office code.
                    strSql.AppendLine(" JHL.JIGYOU_CD = '" & Trim(Me.cboJigyou.SelectedItem.Tag) & "' AND ")
                End If

                ' 部課コード
                If Trim(Me.txtBukaCd.Text) <> "" Then
                    strSql.AppendLine(" JHL.BUKA_CD = '" & Replace(Trim(Me.txtBukaCd.Text), "'", "''") & "' AND ")
                End If

                ' 担当者コード
                If Trim(Me.txtTanCd.Text) <> "" Then
                    strSql.AppendLine(" JHL.TAN_CD = '" & Replace(Trim(Me.txtTanCd.Text), "'", "''") & "' AND ")
                End If

                ' 摘要名１(LIKE)
                If Trim(Me.txtTekiNm_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JHL.TEKI_NM1) " & _
                                        "LIKE LOWER('%" & _
                                        Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & _
                                        "%') OR " & _
                                        "LOWER(JHL.TEKI_NM2) " & _
                                        "LIKE LOWER('%" & _
                                        Com06_ForSql(Trim(Me.txtTekiNm_Like.Text), False) & _
                                        "%')) AND ")
                End If

                ' 得意先注文番号
                If Trim(Me.txtTokskTno.Text) <> "" Then
                    strSql.AppendLine(" LOWER(JHL.TOKSK_TNO) = LOWER('" & _
                                        Com06_ForSql(Trim(Me.txtTokskTno.Text), False) & "') AND ")
                End If

                ' 品名コード
                If Trim(Me.txtHinCd.Text) <> "" Then
                    strSql.AppendLine(" JBL.HIN_CD = '" & Replace(Trim(Me.txtHinCd.Text), "'", "''") & "' AND ")
                End If

                ' 件名
                If Trim(Me.txtKenmei_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JHL.KENMEI) LIKE LOWER('%" & _
                                        Com06_ForSql(Trim(Me.txtKenmei_Like.Text), False) & _
                                        "%')) AND ")
                End If

                ' 品名（LIKE検索）
                If Trim(Me.txtHinNm_Like.Text) <> "" Then
                    ' Same word splitting as the header item-name filter. Every non-blank word
                    ' must appear in HIN_NM1 or KIKAKU of the same log detail row.
                    Dim StrWk1 As String = Trim(Me.txtHinNm_Like.Text.Replace(Chr(-32448), " "c))
                    Dim StrWk2() As String
                    StrWk2 = StrWk1.Split(" "c)
                    For Each StrWk3 As String In StrWk2
                        If Trim(StrWk3) <> "" Then
                            strSql.AppendLine(" ((LOWER(JBL.HIN_NM1) " & _
                                                "LIKE LOWER('%" & _
                                                Com06_ForSql(Trim(StrWk3), _
                                                           False) & _
                                                "%') COLLATE Japanese_CI_AI ) " & _
                                                " OR " & _
                                        "(LOWER(JBL.KIKAKU) " & _
                                        "LIKE LOWER('%" & _
                                        Com06_ForSql(Trim(StrWk3), _
                                                   False) & _
                                        "%') COLLATE Japanese_CI_AI )) AND ")
                        End If
                    Next
                End If

                ' 品種
                If Me.cboHinSyu.SelectedIndex > 0 Then
                    ' The product-kind filter on the log detail table, using the same combo rule.
                    strSql.AppendLine(" JBL.HIN_SYU_CD = '" & Trim(Me.cboHinSyu.SelectedItem.Tag) & "' AND ")
                End If

                ' 備考(LIKE)
                If Trim(Me.txtBikou_Like.Text) <> "" Then
                    strSql.AppendLine(" (LOWER(JBL.BIKOU) LIKE LOWER('%" & _
                        Com06_ForSql(Trim(Me.txtBikou_Like.Text), False) & _
                        "%')) AND ")
                End If

                ' チェックマーク
                Select Case True
                    ' Same check-mark choices as the header query, applied to the log detail rows.
                    Case Me.radCheckMk_On.Checked
                        strSql.AppendLine(" JBL.CHECK_MK = 1 AND ")
                    Case Me.radCheckMk_Off.Checked
                        strSql.AppendLine(" JBL.CHECK_MK = 0 AND ")
                End Select

                ' 入力者
                If Trim(Me.txtInpmanCd.Text) <> "" Then
                    strSql.AppendLine(" JHL.INPMAN = '" & Replace(Trim(Me.txtInpmanCd.Text), "'", "''") & "' AND ")
                End If

                ' 受注リスト金額(FROM)
                If Trim(Me.txtDenpyoKin_Fr.Text) <> "" Then
                    ' The amount bounds are again written as quoted literals, matching the header
                    ' branch.
                    strSql.AppendLine(" JHL.TOTAL_KIN >='" & Replace(Me.txtDenpyoKin_Fr.Text, "'", "''") & "'  AND ")
                End If

                ' 受注リスト金額(TO)
                If Trim(Me.txtDenpyoKin_To.Text) <> "" Then
                    strSql.AppendLine(" JHL.TOTAL_KIN <='" & Replace(Me.txtDenpyoKin_To.Text, "'", "''") & "'  AND ")
                End If


                ' 除く対象の伝票種類
                Select Case True
                    ' Same DENKU_CD exclusion as the header query in every radio state except
                    ' radSyukkaFl_Any.
                    Case Me.radSyukkaFl_Any.Checked
                    Case Else
                        'セット仕掛データは除く
                        strSql.AppendLine(" JBL.DENKU_CD NOT IN ('961', '971', '981') AND ")
                End Select

                ' 会社コード
                strSql.AppendLine(" JHL.KAISYA_CD = '" & FK01.gstrKaiCd & "' ")

                ' The log branch gets an inner ORDER BY only with Top 100, for the same
                ' derived-table reason as the header branch. The branches need matching choices so
                ' each contributes its first 100 rows by the same key.
                If Me.chkTop100.Checked Then
                    strSql.AppendLine("ORDER BY ")
                    ' 伝票日付順
                    If Me.radSortField_DenYmd.Checked Then
                        If Me.radSortOrder_Desc.Checked Then
                            strSql.AppendLine(" JHL.DEN_YMD DESC, JHL.JYU_NO DESC, JHL.JDATA_NO DESC ")
                        Else
                            strSql.AppendLine(" JHL.DEN_YMD ASC, JHL.JYU_NO ASC, JHL.JDATA_NO ASC ")
                        End If
                        ' 最終修正日付順
                    ElseIf Me.radSortField_ChgYmd.Checked Then
                        If Me.radSortOrder_Desc.Checked Then
                            strSql.AppendLine(" JHL.CHG_YMD DESC, JHL.JDATA_NO DESC ")
                        Else
                            strSql.AppendLine(" JHL.CHG_YMD ASC, JHL.JDATA_NO ASC ")
                        End If
                        ' 見積/受注番号
                    ElseIf Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JHL.JYU_NO DESC, JHL.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JHL.JYU_NO ASC, JHL.JDATA_NO ASC ")
                    End If
                End If

                ' The log query is captured whole and becomes the second branch of the union.
                strSqlLog = strSql.ToString

            Else

                ' An empty string marks that no log query was built. The combined statement below
                ' is then skipped.
                strSqlLog = ""

            End If

            '=============================================================================
            ' 受注＋ログのSELECT文作成
            '=============================================================================
            If Me.radLogData_Include.Checked Then

                '===========================================================================
                ' SELECT句
                '===========================================================================
                strSql.Length = 0

                ' Select Distinct top 100
                If Me.chkTop100.Checked Then
                    ' The outer DISTINCT TOP 100 runs over both branches, each already limited to
                    ' 100. For example, with 150 current matches and 30 log matches, 100 plus 30
                    ' rows enter the union and the outer TOP keeps the first 100 of those 130 in
                    ' the chosen order.
                    strSql.AppendLine("SELECT DISTINCT TOP 100 ")
                Else
                    strSql.AppendLine("SELECT DISTINCT ")
                End If

                ' JHA.* returns the union's columns, which take their names from the first
                ' (header) branch.
                strSql.AppendLine(" JHA.* ")
                '===========================================================================
                ' FROM句
                '===========================================================================
                strSql.AppendLine("FROM ")
                strSql.AppendLine(" (")
                ' Each branch is wrapped in its own parentheses, so an inner TOP and ORDER BY stay
                ' attached to that branch.
                strSql.AppendLine("(" & strSqlJyu & ")")
                ' UNION ALL does no duplicate removal of its own. The outer DISTINCT does that
                ' job.
                strSql.AppendLine(" UNION ALL ")
                strSql.AppendLine("(" & strSqlLog & ")")
                strSql.AppendLine(" ) AS JHA ")
                '===========================================================================
                ' ORDER句
                '===========================================================================
                strSql.AppendLine("ORDER BY ")
                ' 伝票日付順
                If Me.radSortField_DenYmd.Checked Then
                    ' The outer ORDER BY repeats the user's sort choice on the JHA alias. It
                    ' decides the final row order, because the inner orderings only choose which
                    ' rows each branch contributes.
                    If Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JHA.DEN_YMD DESC, JHA.JYU_NO DESC, JHA.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JHA.DEN_YMD ASC, JHA.JYU_NO ASC, JHA.JDATA_NO ASC ")
                    End If
                    ' 最終修正日付順
                ElseIf Me.radSortField_ChgYmd.Checked Then
                    If Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JHA.CHG_YMD DESC, JHA.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JHA.CHG_YMD ASC, JHA.JDATA_NO ASC ")
                    End If
                    ' 見積/受注番号
                ElseIf Me.radSortOrder_Desc.Checked Then
                    strSql.AppendLine(" JHA.JYU_NO DESC, JHA.JDATA_NO DESC ")
                Else
                    strSql.AppendLine(" JHA.JYU_NO ASC, JHA.JDATA_NO ASC ")
                End If
            Else
                '受注のみ
                strSql.Length = 0
                ' On the header-only path strSqlJyu has no ORDER BY, because the inner one is
                ' written only when log data is included. The ORDER BY is therefore added exactly
                ' once here, and TOP 100 follows it.
                strSql.AppendLine(strSqlJyu)

                '================================
                ' ORDER BY
                '================================
                strSql.AppendLine("ORDER BY ")
                ' 伝票日付順
                If Me.radSortField_DenYmd.Checked Then
                    ' Same three-way sort choice as elsewhere, using the JH alias of the header
                    ' table.
                    If Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JH.DEN_YMD DESC, JH.JYU_NO DESC, JH.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JH.DEN_YMD ASC, JH.JYU_NO ASC, JH.JDATA_NO ASC ")
                    End If
                    ' 最終修正日付順
                ElseIf Me.radSortField_ChgYmd.Checked Then
                    If Me.radSortOrder_Desc.Checked Then
                        strSql.AppendLine(" JH.CHG_YMD DESC, JH.JDATA_NO DESC ")
                    Else
                        strSql.AppendLine(" JH.CHG_YMD ASC, JH.JDATA_NO ASC ")
                    End If
                    ' 見積/受注番号
                ElseIf Me.radSortOrder_Desc.Checked Then
                    strSql.AppendLine(" JH.JYU_NO DESC, JH.JDATA_NO DESC ")
                Else
                    strSql.AppendLine(" JH.JYU_NO ASC, JH.JDATA_NO ASC ")
                End If
            End If


            '========================================================================
            ' SQL
            '========================================================================
            PO_Sql = strSql.ToString

            '処理結果=正常
            Return 0

        Catch ex As Exception

            ' A new StackTrace created here has this method as frame 0. Its ReflectedType and Name
            ' add the class and method to the message, while the function value set at the start
            ' keeps the result at -255.
            Dim objFrm As StackFrame = New StackTrace().GetFrame(0)
            ' The message layout is the exception text, a blank line, the type name, then the
            ' method name, each separated by CrLf.
            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf _
                & objFrm.GetMethod().ReflectedType.ToString() & ControlChars.CrLf _
                & objFrm.GetMethod().Name
        End Try
    End Function

End Class
