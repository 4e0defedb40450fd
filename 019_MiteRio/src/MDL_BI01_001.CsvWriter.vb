' Writes the first table of the shared data set m_ds to a UTF-16 CSV file in one of three layouts
' chosen by PI_DataKbn: sales trend and analysis (0), collection and payment schedule (1) or
' inventory analysis (2). Each layout writes a fixed header line, then one line per row, with text
' fields quoted and amounts given in rounded thousands through Com07.COM07_RoundDecimal. Unless
' m_IsBatch is True, progress goes to a shared form field for the layout (m_frmSyori_chkUri,
' m_frmSyori_chkKai or m_frmSyori_chkZai), which the caller must create first; the Finally block
' closes and clears all three. The function returns 0 on success and -255 on a row-limit refusal,
' a cancellation or any exception.
Option Strict Off
Option Explicit On

Imports System.IO
Imports System.Text
Imports System.Diagnostics

Partial Module MDL_BI01_001

    ''' <summary>
    ''' BIデータエクスポートファイルの出力
    ''' </summary>
    Public Function WriteExportFile(ByVal PI_DataKbn As Integer, ByVal PI_FilePath As String _
                                   , ByRef PO_ErrMsg As String) As Integer

        ' One builder is reused for the header and for every data line; each use starts by setting
        ' Length to 0 so no text carries over from the previous line.
        Dim wSb As New System.Text.StringBuilder
        ' Starts as Nothing so the Finally block can tell whether a file was opened; the success
        ' path sets it back to Nothing after closing so Finally does not close it a second time.
        Dim Sw As StreamWriter = Nothing
        ' Stays -255 on every early Return and on any exception; only the assignment after the
        ' With block changes it to 0, so callers can treat any non-zero result as failure.
        Dim RET As Integer = -255

        ' Holds the current row's settlement date, either converted from SETL_YMD or derived from
        ' DEN_YMD, for the quarter and fiscal-year columns.
        Dim wDateTime As String = ""
        Dim wDEN_YMD As String = ""
        Dim wList() As String = New String(3) {}
        Dim wkSplit2() As String = New String(1) {}
        Dim wNAIEKI_NEN As String = ""

        ' Unrounded amount minus cost for the current sales row, kept so profit is rounded once
        ' instead of being taken from the two rounded columns.
        Dim wZEIOFF As Decimal
        Try

            ' Cleared first so it is empty on success and on the row-limit refusal, which reports
            ' through a message box instead.
            PO_ErrMsg = ""


            '-----------------------------------------------------------------
            '-----------------------------------------------------------------
            With m_ds.Tables(0)

                '------------------------------------------------------ 
                'エクセル出力件数上限チェック　件数上限：1048576件

                If .Rows.Count + 4 > 1048576 Then

                    ' The check adds 4 to the row count before comparing it with 1048576, so
                    ' 1048572 rows pass and 1048573 rows (1048577 > 1048576) are refused before
                    ' any file is created. The dialog appears even when m_IsBatch is True, and any
                    ' PI_DataKbn other than 0 or 1 gets the inventory wording.
                    If PI_DataKbn = 0 Then
                        MessageBox.Show("売上推移表、分析表用データが出力行数上限の" & 1048576 & "を超えるので出力できません" & vbCrLf & "条件を指定して出力行数を調整してください", "BIデータエクスポート", MessageBoxButtons.OK)
                    ElseIf PI_DataKbn = 1 Then
                        MessageBox.Show("回収・支払予定確認用データが出力行数上限の" & 1048576 & "を超えるので出力できません" & vbCrLf & "条件を指定して出力行数を調整してください", "BIデータエクスポート", MessageBoxButtons.OK)
                    Else
                        MessageBox.Show("在庫分析表用データが出力行数上限の" & 1048576 & "を超えるので出力できません" & vbCrLf & "条件を指定して出力行数を調整してください", "BIデータエクスポート", MessageBoxButtons.OK)
                    End If
                    ' Returning here still runs Finally, which closes any progress forms;
                    ' PO_ErrMsg stays empty.
                    Return RET

                End If
                '------------------------------------------------------ 

                '------------------------
                '売上推移表、分析表データ作成
                '------------------------
                Select Case PI_DataKbn
                    ' Sales layout with 31 columns; every data line must produce exactly as many
                    ' comma-separated fields as the header names.
                    Case 0

                        'プログレス初期表示
                        If m_IsBatch <> True Then
                            ' Sets the bar total to the full row count; CountUp is called once for
                            ' each written line below.
                            m_frmSyori_chkUri.SetBarValue(.Rows.Count, 0, 0)
                        End If


                        ' Passing False overwrites an existing file; the UNICODE encoding writes
                        ' UTF-16 little-endian text preceded by a byte order mark.
                        Sw = New StreamWriter(PI_FilePath, False, System.Text.Encoding.GetEncoding("UNICODE"))
                        wSb.Length = 0
                        ' The header order fixes the column positions; the Append calls below must
                        ' keep the same order and count, with a trailing comma after every field
                        ' except the last.
                        wSb.Append("売上受注残区分,会社CD＋名称,事業所CD＋名称,部課CD＋名称,担当者CD＋名称,売上(予定)年月," &
                                   "売上(予定)四半期,売上(予定)年,決算年,得意先CD＋略名,得意先分類CD1＋名称,得意先分類CD2＋名称," &
                                   "得意先分類CD3＋名称,得意先分類CD4＋名称,得意先分類CD5＋名称,地区CD＋名称,国内/海外区分,通貨記号," &
                                   "商品CD＋略名,商品分類CD1＋名称,商品分類CD2＋名称,商品分類CD3＋名称,商品分類CD4＋名称," &
                                   "商品分類CD5＋名称,商品分類CD6＋名称,商品仕入先CD＋略名," &
                                   "売上(予定)数量,売上(予定)金額,売上(予定)原価," &
                                   "粗利(予定),売上(予定)外貨金額")
                        Sw.WriteLine(wSb)
                        ' With zero rows the loop body never runs and the file holds only the
                        ' header line.
                        For index As Integer = 0 To .Rows.Count - 1

                            ' Text fields are wrapped in double quotes. In name-bearing columns
                            ' every embedded double quote is replaced by Chr(&H8168) so the
                            ' enclosing quotes stay balanced, while code-like columns such as
                            ' DATA_KBN and GAIKOKU_FL are quoted without replacement. A DBNull in
                            ' any column makes CStr or CDec throw, which ends the export through
                            ' the Catch block.
                            wSb.Length = 0

                            '売上受注残区分
                            wSb.Append("""" & CStr(.Rows(index)("DATA_KBN")).Trim & """,")

                            '会社CD＋名称
                            wSb.Append("""" & CStr(.Rows(index)("KAISYA_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '事業所CD＋名称
                            wSb.Append("""" & CStr(.Rows(index)("JIGYOU_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '部課CD＋名称
                            wSb.Append("""" & CStr(.Rows(index)("BUKA_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '担当者CD＋名称
                            wSb.Append("""" & CStr(.Rows(index)("TAN_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '年月、四半期、年、決算年
                            If CStr(.Rows(index)("DEN_YMD")).Trim = "" Then
                                ' A blank DEN_YMD still emits four empty quoted fields for month,
                                ' quarter, year and fiscal year, so the later columns do not shift
                                ' left.
                                wSb.Append("""" & "" & """,")
                                wSb.Append("""" & "" & """,")
                                wSb.Append("""" & "" & """,")
                                wSb.Append("""" & "" & """,")

                            Else

                                '売上(予定)年月XXXXXX
                                wSb.Append("""" & CStr(.Rows(index)("DEN_YMD")).Trim.Substring(0, 6) & """,")

                                '売上(予定)四半期X
                                '売上(予定)年XXXX
                                '決算年XXXX
                                If CStr(.Rows(index)("DATA_KBN")).Trim = "売上" Then
                                    '売上(予定)四半期X
                                    wSb.Append("""" & Get4Q(CStr(.Rows(index)("SETL_YMD")).Trim, CStr(.Rows(index)("DEN_YMD")).Trim) & """,")
                                    'YYYYMMDD→YYYY
                                    wSb.Append("""" &
                                               CStr(.Rows(index)("DEN_YMD")).Trim.Substring(0, 4) & """,")
                                    ' Sales rows take the fiscal year from the row's own SETL_YMD
                                    ' after Com06.Com06_99toDD, and the quarter from SETL_YMD and
                                    ' DEN_YMD. A non-blank DEN_YMD must have at least six
                                    ' characters and the converted date at least four, otherwise
                                    ' Substring throws and the Catch reports it. For DEN_YMD
                                    ' 20240315 the month column is 202403 and the year column is
                                    ' 2024.
                                    wDateTime = Com06.Com06_99toDD(CStr(.Rows(index)("SETL_YMD")).Trim)
                                    'YYYYMMDD→YYYY
                                    wSb.Append("""" &
                                                wDateTime.Substring(0, 4) & """,")
                                Else
                                    ' Rows whose trimmed DATA_KBN is not exactly 売上 do not read
                                    ' SETL_YMD; a settlement date is derived from DEN_YMD by
                                    ' GetSETL_YMD, and that value then feeds both Get4Q and the
                                    ' fiscal-year column, in the same column order as the sales
                                    ' branch.
                                    wDateTime = GetSETL_YMD(CStr(.Rows(index)("DEN_YMD")).Trim)
                                    '四半期計算処理
                                    wSb.Append("""" & Get4Q(wDateTime, _
                                                    CStr(.Rows(index)("DEN_YMD")).Trim _
                                                   ) & """,")

                                    '売上(予定)年XXXX
                                    'YYYYMMDD→YYYY
                                    wSb.Append("""" &
                                       CStr(.Rows(index)("DEN_YMD")).Trim.Substring(0, 4) & """,")

                                    '決算年XXXX
                                    'YYYYMMDD→YYYY
                                    wSb.Append("""" &
                                        wDateTime.Substring(0, 4) & """,")

                                End If

                            End If

                            '得意先CD＋略名
                            wSb.Append("""" & CStr(.Rows(index)("TOKSK_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '得意先分類CD1＋名称
                            If CStr(.Rows(index)("TOKSK_BNR_CD_NM_1")).Trim = "" Then
                                ' A blank value after Trim is written as the quoted literal 指定なし
                                ' instead of an empty field. The same rule repeats for each
                                ' customer classification, area, currency, item, item
                                ' classification and supplier column below, whereas the company,
                                ' office, department, staff and customer columns are written even
                                ' when empty.
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TOKSK_BNR_CD_NM_1")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '得意先分類CD2＋名称
                            If CStr(.Rows(index)("TOKSK_BNR_CD_NM_2")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TOKSK_BNR_CD_NM_2")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '得意先分類CD3＋名称
                            If CStr(.Rows(index)("TOKSK_BNR_CD_NM_3")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TOKSK_BNR_CD_NM_3")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '得意先分類CD4＋名称
                            If CStr(.Rows(index)("TOKSK_BNR_CD_NM_4")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TOKSK_BNR_CD_NM_4")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '得意先分類CD5＋名称
                            If CStr(.Rows(index)("TOKSK_BNR_CD_NM_5")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TOKSK_BNR_CD_NM_5")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            End If

                            '地区CD＋名称
                            If CStr(.Rows(index)("TIKU_CD_NM")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TIKU_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '国内/海外区分
                            wSb.Append("""" & CStr(.Rows(index)("GAIKOKU_FL")).Trim & """,")

                            '通貨記号
                            If CStr(.Rows(index)("TUKA_KIGO")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("TUKA_KIGO")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品CD＋略名
                            If CStr(.Rows(index)("HIN_CD_RM")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD1＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_1")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_1")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD2＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_2")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_2")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD3＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_3")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_3")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD4＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_4")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_4")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD5＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_5")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_5")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD6＋名称
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_6")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_6")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品仕入先CD＋略名
                            If CStr(.Rows(index)("SIRSK_CD_RM")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("SIRSK_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '売上(予定)数量
                            wSb.Append("" & CDec(.Rows(index)("SUR")) & ",")

                            '売上(予定)金額 千円単位表示　整数止まり　四捨五入
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("ZEIOFF")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '売上(予定)原価 千円単位表示　整数止まり　四捨五入
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("GEN_ZEIOFF")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '粗利(予定) 千円単位表示　整数止まり　四捨五入
                            '売上(予定)金額 - 売上(予定)原価
                            wZEIOFF = CDec(.Rows(index)("ZEIOFF")) - CDec(.Rows(index)("GEN_ZEIOFF"))
                            ' Profit is rounded from the unrounded difference, so it need not
                            ' equal the rounded amount minus the rounded cost. With ZEIOFF 1500
                            ' and GEN_ZEIOFF 499, the amount column is 2 (1.5 rounded half up),
                            ' cost is 0 (0.499) and profit is 1 (1.001). Amount, cost and profit
                            ' are each divided by 1000 and rounded to 0 decimals with the UpDown
                            ' kind, while quantity and foreign amount are written unscaled and
                            ' unquoted.
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(wZEIOFF / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '売上(予定)外貨金額
                            wSb.Append("" & CDec(.Rows(index)("GAI_KIN")) & "")


                            ' The last field was appended without a trailing comma, so each line
                            ' has one field per header name before WriteLine adds the line
                            ' terminator.
                            Sw.WriteLine(wSb)
                            'プログレスアップ
                            If m_IsBatch <> True Then
                                ' Advances the bar by one written line; the argument here is 0,
                                ' while the other two layouts pass 2.
                                m_frmSyori_chkUri.CountUp(0)

                                ' DoEvents lets the progress form process clicks on its cancel
                                ' button while this loop runs; without it CancelClicked could not
                                ' change until the loop had finished.
                                System.Windows.Forms.Application.DoEvents()
                                ' Cancellation is checked after the current line is written, so
                                ' the file keeps every line written so far. Finally then closes
                                ' it, and the function returns -255.
                                If m_frmSyori_chkUri.CancelClicked = True Then
                                    PO_ErrMsg = "処理を中止しました。"
                                    Return RET
                                End If
                            End If


                        Next
                    ' Collection and payment layout with 11 columns; rows whose two amounts both
                    ' round to zero thousands are left out.
                    Case 1

                        'プログレス初期表示
                        If m_IsBatch <> True Then
                            ' The total is the full row count, but skipped rows never call
                            ' CountUp, so the bar can stop short of its total.
                            m_frmSyori_chkKai.SetBarValue(.Rows.Count, 0, 0)
                        End If


                        '------------------------
                        '回収・支払予定確認用データ作成
                        '------------------------
                        Sw = New StreamWriter(PI_FilePath, False, System.Text.Encoding.GetEncoding("UNICODE"))
                        wSb.Length = 0
                        wSb.Append("回収支払区分,伝票区分,会社CD＋名称_K," _
                                        & "取引先CD＋略名_K,事業所CD＋名称_K ," _
                                        & "予定日,予定年月,予定年,種 別," _
                                        & "回収予定額,支払予定額")

                        Sw.WriteLine(wSb)
                        For index As Integer = 0 To .Rows.Count - 1
                            ' A row is dropped only when both KAISYU_KIN and SIHA_KIN round to 0
                            ' after dividing by 1000. For example, 499 and -400 give 0.499 and
                            ' -0.4, which both become 0, so the row is skipped; 500 gives 0.5,
                            ' which half-up rounding turns into 1, so the row is kept. Because And
                            ' does not short-circuit, both rounding calls always run.
                            If CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("KAISYU_KIN")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) = 0 And
                                                CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("SIHA_KIN")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) = 0 Then
                                ' Skipped rows also bypass the cancel check, so the user cannot
                                ' interrupt a long run of zero-amount rows until a written row is
                                ' reached.
                                Continue For
                            End If
                            wSb.Length = 0

                            '回収支払区分
                            wSb.Append("""" & CStr(.Rows(index)("DATA_KBN")).Trim & """,")

                            '伝票区分
                            wSb.Append("""" & CStr(.Rows(index)("DEN_KBN")).Trim & """,")

                            '会社CD＋名称_K
                            wSb.Append("""" & CStr(.Rows(index)("KAISYA_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '取引先CD＋略名_K
                            wSb.Append("""" & CStr(.Rows(index)("SEQSK_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '事業所CD＋名称_K
                            If CStr(.Rows(index)("JIGYOU_CD_NM")).Trim = "" Then
                                ' In this layout only the office column falls back to 指定なし; the
                                ' counterparty column from SEQSK_CD_RM is written even when blank.
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("JIGYOU_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '予定日
                            wDateTime = Com06.Com06_99toDD(CStr(.Rows(index)("KAISYU_YMD")).Trim)   '行を統一するため使用
                            ' The date column uses the value returned by Com06.Com06_99toDD, while
                            ' the month and year columns below cut the raw KAISYU_YMD, which
                            ' therefore needs at least six characters.
                            wSb.Append("""" & wDateTime & """,")

                            '予定年月
                            wSb.Append("""" & CStr(.Rows(index)("KAISYU_YMD")).Trim.Substring(0, 6) & """,")

                            '予定年
                            wSb.Append("""" & CStr(.Rows(index)("KAISYU_YMD")).Trim.Substring(0, 4) & """,")

                            '種別
                            wSb.Append("""" & CStr(.Rows(index)("KAISYU_SYU_FL")).Trim & """,")

                            '回収予定額 千円単位表示　整数止まり　四捨五入
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("KAISYU_KIN")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '支払予定額 千円単位表示　整数止まり　四捨五入
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("SIHA_KIN")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & "")

                            ' The two amount columns are unquoted rounded thousands, and only the
                            ' final one omits the trailing comma.
                            Sw.WriteLine(wSb)
                            'プログレスアップ
                            If m_IsBatch <> True Then
                                m_frmSyori_chkKai.CountUp(2)

                                System.Windows.Forms.Application.DoEvents()
                                ' Same rule as the sales layout: the partially written file
                                ' remains on disk, and -255 is returned.
                                If m_frmSyori_chkKai.CancelClicked = True Then
                                    PO_ErrMsg = "処理を中止しました。"
                                    Return RET
                                End If
                            End If

                        Next

                    ' Inventory layout with 25 columns: 11 quoted text fields followed by the 14
                    ' fields labelled 00 to 91 in the header.
                    Case 2

                        'プログレス初期表示
                        If m_IsBatch <> True Then
                            m_frmSyori_chkZai.SetBarValue(.Rows.Count, 0, 0)
                        End If


                        '------------------------
                        '在庫分析表データ作成
                        '------------------------
                        Sw = New StreamWriter(PI_FilePath, False, System.Text.Encoding.GetEncoding("UNICODE"))
                        wSb.Length = 0
                        '期間別年計表示・千円単位表示対応
                        wSb.Append("決算年_Z,会社CD＋名称_Z,商品CD＋略名_Z,事業所CD＋名称_Z," _
                                   & "商品分類CD1＋名称_Z,商品分類CD2＋名称_Z,商品分類CD3＋名称_Z," _
                                   & "商品分類CD4＋名称_Z,商品分類CD5＋名称_Z,商品分類CD6＋名称_Z," _
                                   & "商品仕入先CD＋略名_Z," _
                                   & "00:売上年間予算,01:売上金額," _
                                   & "10:売上原価,11:利益," _
                                   & "20:商品在庫残数,21:商品入荷数,22:商品出荷数,23:商品在庫数," _
                                   & "30:在庫単価,31:在庫金額," _
                                   & "40:最終入荷日,41:最終出荷日," _
                                   & "90:粗利年間予算,91:売上数量")

                        Sw.WriteLine(wSb)
                        ' Every row is written; unlike the collection layout, there is no
                        ' zero-amount filter here.
                        For index As Integer = 0 To .Rows.Count - 1
                            ' The fiscal-year column takes the first four characters of the raw
                            ' SETL_YMD, so SETL_YMD must be at least four characters long or
                            ' Substring throws.
                            wSb.Length = 0
                            '決算日
                            wDateTime = Com06.Com06_99toDD(CStr(.Rows(index)("SETL_YMD")).Trim)
                            'YYYYMMDD→YYYY
                            wSb.Append("""" & CStr(.Rows(index)("SETL_YMD")).Trim.Substring(0, 4) & """,")

                            '会社CD＋名称_Z
                            wSb.Append("""" & CStr(.Rows(index)("KAISYA_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")

                            '商品CD＋略名_Z
                            If CStr(.Rows(index)("HIN_CD_RM")).Trim = "" Then
                                ' Blank item, office, item-classification and supplier values
                                ' become 指定なし, while the company column is written as stored.
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If


                            '事業所CD＋名称_Z
                            If CStr(.Rows(index)("JIGYOU_CD_NM")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("JIGYOU_CD_NM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD1＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_1")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_1")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD2＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_2")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_2")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD3＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_3")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_3")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD4＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_4")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_4")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD5＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_5")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_5")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品分類CD6＋名称_Z
                            If CStr(.Rows(index)("HIN_BNR_CD_NM_6")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("HIN_BNR_CD_NM_6")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If

                            '商品仕入先CD＋略名_Z
                            If CStr(.Rows(index)("SIRSK_CD_RM")).Trim = "" Then
                                wSb.Append("""指定なし"",") '外部仕様変更：0→指定なし
                            Else
                                wSb.Append("""" & CStr(.Rows(index)("SIRSK_CD_RM")).Trim.Replace(""""c, Chr(&H8168)) & """,")
                            End If


                            '00:売上年間予算 
                            wSb.Append("" & CDec(.Rows(index)("NEN_YSN_URI")) & ",")

                            '01:売上金額 
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("URI_ZEIOFF")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '10:売上原価 
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("GEN_ZEIOFF")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '11:利益 
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal((CDec(.Rows(index)("URI_ZEIOFF")) - CDec(.Rows(index)("GEN_ZEIOFF"))) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '20:商品在庫残数
                            wSb.Append("" & CDec(.Rows(index)("ZEN_ZAN_SUR")) & ",")

                            '21:商品入荷数 
                            wSb.Append("" & CDec(.Rows(index)("NYU_SUR")) + CDec(.Rows(index)("SIR_SUR")) & ",")

                            '22:商品出荷数 
                            wSb.Append("" & CDec(.Rows(index)("SYU_SUR")) + CDec(.Rows(index)("URI_SUR")) & ",")

                            '23:商品在庫数 
                            wSb.Append("" & CDec(.Rows(index)("KON_ZAN_SUR")) & ",")

                            '30:在庫単価 
                            wSb.Append("" & CDec(.Rows(index)("TANKA")) & ",")

                            '31:在庫金額 
                            wSb.Append("" & CDec(Com07.COM07_RoundDecimal(CDec(.Rows(index)("KON_ZAN_KIN")) / 1000, 0, Com07.Com07_RoundKbn.UpDown, False)) & ",")

                            '40:最終入荷日 
                            wSb.Append("""" & CStr(.Rows(index)("LAST_SIR_YMD")).Trim & """,")

                            '41:最終出荷日 
                            wSb.Append("""" & CStr(.Rows(index)("LAST_URI_YMD")).Trim & """,")

                            '90:粗利年間予算 
                            wSb.Append("" & CDec(.Rows(index)("NEN_YSN_ARARI")) & ",")

                            '91:売上数量 
                            wSb.Append("" & CDec(.Rows(index)("SUR")) & "")

                            ' Columns 01, 10, 11 and 31 are rounded thousands, and 11 is rounded
                            ' from the unrounded URI_ZEIOFF minus GEN_ZEIOFF; budgets, quantities
                            ' and the unit price are written unscaled. Column 21 sums NYU_SUR and
                            ' SIR_SUR, and 22 sums SYU_SUR and URI_SUR, so 10 and 5 give 15. The
                            ' two date columns are quoted text taken as stored.
                            Sw.WriteLine(wSb)
                            'プログレスアップ
                            If m_IsBatch <> True Then
                                m_frmSyori_chkZai.CountUp(2)

                                System.Windows.Forms.Application.DoEvents()
                                ' Same cancel handling as the other layouts: the lines written so
                                ' far remain and -255 is returned.
                                If m_frmSyori_chkZai.CancelClicked = True Then
                                    PO_ErrMsg = "処理を中止しました。"
                                    Return RET
                                End If
                            End If
                        Next
                End Select
                ' Reached only when the chosen loop finishes; the writer is closed and flushed
                ' here.
                Sw.Close()
                Sw.Dispose()
                ' Clearing the reference keeps the Finally block from closing the writer again.
                Sw = Nothing

            End With

            ' Only a complete export reaches this line; cancellation and every early Return leave
            ' RET at -255.
            RET = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this function itself, so the message names
            ' WriteExportFile and its declaring type rather than the method where the exception
            ' was raised.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            ' The message is the exception text, a blank line, then the type name and method name,
            ' separated by CR LF.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & st.GetMethod().ReflectedType.ToString & vbCrLf _
                      & st.GetMethod().Name

        Finally
            ' Still set only when a cancel Return or an exception left the file open; closing
            ' flushes the buffered lines, so an interrupted export leaves a partial file on disk.
            If Not Sw Is Nothing Then
                Sw.Close()
                Sw.Dispose()
            End If

            ' Closing the forms is wrapped in its own Try with an empty Catch, so a failure while
            ' closing a form cannot replace the result or message already set.
            Try

                'プログレスバー閉じる
                If m_IsBatch <> True Then
                    ' All three progress fields are closed and cleared regardless of PI_DataKbn.
                    ' For the next interactive call, the caller must create the matching form
                    ' again, because SetBarValue on a cleared field throws and the call ends in
                    ' the Catch with -255.
                    If Not m_frmSyori_chkUri Is Nothing Then
                        m_frmSyori_chkUri.Close()
                        m_frmSyori_chkUri = Nothing
                    End If

                    If Not m_frmSyori_chkKai Is Nothing Then
                        m_frmSyori_chkKai.Close()
                        m_frmSyori_chkKai = Nothing
                    End If

                    If Not m_frmSyori_chkZai Is Nothing Then
                        m_frmSyori_chkZai.Close()
                        m_frmSyori_chkZai = Nothing
                    End If
                End If

            Catch ex As Exception
            End Try

        End Try

        '終了
        Return RET

    End Function


End Module
