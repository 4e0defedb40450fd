' Builds and runs the INSERT, UPDATE and DELETE statements for one sales header row in D11_URI_HD,
' keyed by company code and DATA_NO. The statements are assembled as SQL text: string fields are
' quoted after passing through Com06.Com06_ForSql, and numeric and flag fields are appended
' unquoted. Insert and update do not copy the header's total amount or line count from the
' structure; they recompute both from its body rows (Bd). Every method returns 0 on success or
' -255 on any failure, and fills PO_ErrMsg with a message that names the DATA_NO. The shared
' m_Com01.RunSql executes each statement and reports the outcome as a Com01Err code.
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType
Imports System.Text
Imports GrapeCity.Win.Editors

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' 売上データﾍｯﾀﾞｰ挿入SQL
    ''' </summary>
    ''' <param name="PI_HdStruct">挿入データ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:Error</returns>
    ''' <remarks></remarks>
    Public Function Insert_D11_URI_HD(ByRef PI_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Builds a single INSERT in which the column list and the VALUES list are kept in the same
        ' order, computes TOTAL_KIN and LINE_CNT from the body rows, runs the statement with seven
        ' extra bound values, and maps RunSql's result code to a message.
        Dim ret As Integer
        Dim sRet As Com01Def.Com01Err
        Dim SQL As New StringBuilder()

        '明細行数(税行数を除く)
        Dim Line_Cnt As Integer
        '取引金額合計
        Dim Total_Kin As Decimal
        'ループカウンタ
        Dim Ix As Integer

        ' The method starts from failure. Only the statement just before Catch sets ret to 0, so
        ' any Exit Try or exception returns -255.
        ret = -255

        ' Holds the body row being examined by the loop below.
        Dim Uri_Bd As gtypUriBd
        Try

            ' Cleared first so that a successful call always hands back an empty message.
            PO_ErrMsg = ""
            SQL.Length = 0
            ' Values are matched to columns only by position. Any column added here needs its
            ' value appended at the same position in the VALUES section below, or every later
            ' value shifts by one column.
            SQL.AppendLine("INSERT INTO D11_URI_HD (")
            SQL.AppendLine(" KAISYA_CD, ")
            SQL.AppendLine(" DATA_NO, ") 'データ№
            SQL.AppendLine(" SETL_YMD, ") '決算
            SQL.AppendLine(" MON_SIMYMD, ") '末〆日
            SQL.AppendLine(" DEN_YMD, ") '伝票日付
            SQL.AppendLine(" HAIT_YMD, ") '配達日付
            SQL.AppendLine(" NOUKI_YMD, ") '納期日付
            SQL.AppendLine(" TIKU_CD, ") '地区コード
            SQL.AppendLine(" DEN_NO, ") '伝票№
            SQL.AppendLine(" SEQSK_CD, ") '請求先コード
            SQL.AppendLine(" TOKSK_CD, ") '得意先コード
            SQL.AppendLine(" TOKSK_NM1, ") '得意先名1
            SQL.AppendLine(" TOKSK_NM2, ") '得意先名2
            SQL.AppendLine(" UNSOU_CD, ") '運送店コード
            SQL.AppendLine(" SOUFU_CD, ") '送付先コード
            SQL.AppendLine(" KOSUU, ") '個数
            SQL.AppendLine(" MAISUU, ") '枚数
            SQL.AppendLine(" GOTANTOU, ") 'ご担当
            SQL.AppendLine(" GENKAKE_FL, ") '原掛区分
            SQL.AppendLine(" TAX_PROC_FL, ") '税計算区分
            SQL.AppendLine(" JDATA_NO, ") '受注№
            SQL.AppendLine(" JYU_NO, ") '受注番号
            SQL.AppendLine(" TOKSK_TNO, ") '得意先ご注文№
            SQL.AppendLine(" TAN_CD, ") '担当者コード
            SQL.AppendLine(" BUKA_CD, ") '部課コード
            SQL.AppendLine(" JIGYOU_CD, ") '事業所コード
            SQL.AppendLine(" PROJ_CD, ") 'プロジェクトコード
            SQL.AppendLine(" KENMEI, ") '件名
            SQL.AppendLine(" NOUNYU_CD, ") '納入先コード
            SQL.AppendLine(" NOUNYU_NM1, ") '納入先名1
            SQL.AppendLine(" NOUNYU_NM2, ") '納入先名2
            SQL.AppendLine(" POST_NO, ") '郵便番号
            SQL.AppendLine(" ADR1, ") '住所1
            SQL.AppendLine(" ADR2, ") '住所2
            SQL.AppendLine(" ADR3, ") '住所3
            SQL.AppendLine(" ADR4, ") '住所4
            SQL.AppendLine(" TELNO, ") '電話番号
            SQL.AppendLine(" FAXNO, ") 'FAX番号
            SQL.AppendLine(" NOUNYU_GOTANTOU, ") '納入先ご担当
            SQL.AppendLine(" BUSYO_CD, ") '部署コード
            SQL.AppendLine(" BUSYO_NM, ") '部署名
            SQL.AppendLine(" SIME_YMD, ") '締日付
            SQL.AppendLine(" KEIJO_FL, ") '計上区分
            SQL.AppendLine(" TEKI_CD, ") '摘要コード
            SQL.AppendLine(" TEKI_NM1, ") '摘要名1
            SQL.AppendLine(" TEKI_NM2, ") '摘要名2
            SQL.AppendLine(" TUKA_CD, ") '通貨コード
            SQL.AppendLine(" RATE, ") 'レート
            SQL.AppendLine(" SHIP_VIA, ") 'Ship Via
            SQL.AppendLine(" VESSEL_NAME_TITLE, ") '船名タイトル
            SQL.AppendLine(" VESSEL_NAME, ") '船名
            SQL.AppendLine(" MEMO, ") 'メモ
            SQL.AppendLine(" CHECK_FL, ") 'ﾁｪｯｸﾘｽﾄ
            SQL.AppendLine(" DEN_FL, ") '伝票発行済区分
            SQL.AppendLine(" OKURI_FL, ") '送り状発行区分
            SQL.AppendLine(" RABEL_FL, ") 'ラベル発行済区分
            SQL.AppendLine(" PACKLIST_FL, ") 'パックリスト発行済区分
            SQL.AppendLine(" INVOICE_FL, ") 'インボイス発行済区分
            SQL.AppendLine(" TENSO_FL, ") '転送済区分
            SQL.AppendLine(" SEIQ_FL, ") '請求処理済区分
            SQL.AppendLine(" YAYOI_IMPORT_NO, ") '弥生インポート№
            SQL.AppendLine(" TOTAL_KIN, ") '取引金額合計
            SQL.AppendLine(" LINE_CNT, ") '行数
            SQL.AppendLine(" TRK_YMD, ") '登録日時
            SQL.AppendLine(" MNT_YMD, ") '更新日時
            SQL.AppendLine(" CHG_YMD, ") '変更日時
            ' These seven columns take the placeholders @p0 to @p6 rather than literal text. They
            ' must stay in the same order as the seven trailing arguments passed to RunSql.
            SQL.AppendLine(" APPROVAL_FL, APPROVER_CD, IMPORT_FL, KYK_DATA_NO, KYK_NO, KYK_URI_TYPE_FL, KYK_MEI_SEQ, ") '承認・取込・契約（値は @p0～@p6）
            SQL.AppendLine(" INPMAN, ") '入力担当者
            SQL.AppendLine(" CNTER ") 'カウンタ
            SQL.AppendLine(") VALUES (")
            ' Each quoted value follows one pattern: the field goes through Com06_ForSql and is
            ' wrapped in single quotes. Numeric fields such as DATA_NO are concatenated as plain
            ' numbers with no quotes.
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "', ") '会社コード
            SQL.AppendLine(" " & PI_HdStruct.DATA_NO & ", ") 'データ№
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ") '決算
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ") '末〆日
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ") '伝票日付
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ") '配達日付
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ") '納期日付
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ") '地区コード
            SQL.AppendLine(" " & PI_HdStruct.DEN_NO & ", ") '伝票№
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SEQSK_CD, False) & "', ") '請求先コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ") '得意先コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ") '得意先名1
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ") '得意先名2
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.UNSOU_CD, False) & "', ") '運送店コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SOUFU_CD, False) & "', ") '送付先コード
            SQL.AppendLine(" " & PI_HdStruct.KOSUU & ", ") '個数
            SQL.AppendLine(" " & PI_HdStruct.MAISUU & ", ") '枚数
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ") 'ご担当
            SQL.AppendLine(" " & PI_HdStruct.GENKAKE_FL & ", ") '原掛区分
            SQL.AppendLine(" " & PI_HdStruct.TAX_PROC_FL & ", ") '税計算区分
            SQL.AppendLine(" " & PI_HdStruct.JDATA_NO & ", ") '受注№
            ' The order number is trimmed and then right-aligned to nine characters. For example,
            ' " 123 " becomes six spaces followed by "123". A JYU_NO of Nothing would throw on
            ' Trim, and the Catch block would report that exception.
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ") '受注番号
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ") '得意先ご注文№
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ") '担当者コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ") '部課コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ") '事業所コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.PROJ_CD, False) & "', ") 'プロジェクトコード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ") '件名
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_CD, False) & "', ") '納入先コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ") '納入先名1
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ") '納入先名2
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ") '郵便番号
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ") '住所1
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ") '住所2
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.ADR3, False) & "', ") '住所3
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.ADR4, False) & "', ") '住所4
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ") '電話番号
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ") 'FAX番号
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ") '納入先ご担当
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUSYO_CD, False) & "', ") '部署コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.BUSYO_NM, False) & "', ") '部署名
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ") '締日付
            SQL.AppendLine(" " & PI_HdStruct.KEIJO_FL & ", ") '計上区分
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ") '摘要コード
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ") '摘要名1
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ") '摘要名2
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ") '通貨コード
            SQL.AppendLine(" " & PI_HdStruct.RATE & ", ") 'レート
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ") 'Ship Via
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ") '船名タイトル
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ") '船名
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ") 'メモ
            SQL.AppendLine(" " & PI_HdStruct.CHECK_FL & ", ") 'ﾁｪｯｸﾘｽﾄ
            SQL.AppendLine(" " & PI_HdStruct.DEN_FL & ", ") '伝票発行済区分
            SQL.AppendLine(" " & PI_HdStruct.OKURI_FL & ", ") '送り状発行区分
            SQL.AppendLine(" " & PI_HdStruct.RABEL_FL & ", ") 'ラベル発行済区分
            SQL.AppendLine(" " & PI_HdStruct.PACKLIST_FL & ", ") 'パックリスト発行済区分
            SQL.AppendLine(" " & PI_HdStruct.INVOICE_FL & ", ") 'インボイス発行済区分
            SQL.AppendLine(" " & PI_HdStruct.TENSO_FL & ", ") '転送済区分
            SQL.AppendLine(" " & PI_HdStruct.SEIQ_FL & ", ") '請求処理済区分
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.YAYOI_IMPORT_NO, False) & "', ") '弥生インポート№

            '明細行数取得
            Line_Cnt = 0
            '取引金額合計取得
            Total_Kin = 0

            ' A single pass over the body rows builds both header totals. For example, take live
            ' rows with (ZEIOFF, IKKATUZEI) of (1000, 0), (500, 0) and a tax line (0, 150), plus
            ' one deleted row. TOTAL_KIN is then 1650, and LINE_CNT is 2 when the tax line's
            ' DENKU_CD is neither "991" nor "992".
            For Ix = 0 To PI_HdStruct.Bd.Count - 1

                Uri_Bd = PI_HdStruct.Bd(Ix)
                ' Rows flagged DelChk contribute nothing to the amount. The same check below keeps
                ' them out of the line count too.
                If (Uri_Bd.DelChk = False) Then

                    '取引金額
                    Total_Kin = Total_Kin + PI_HdStruct.Bd(Ix).ZEIOFF + PI_HdStruct.Bd(Ix).IKKATUZEI

                End If

                Uri_Bd = PI_HdStruct.Bd(Ix)
                If (Uri_Bd.DelChk = False) Then

                    Uri_Bd = PI_HdStruct.Bd(Ix)
                    ' A row with DENKU_CD "991" or "992" is always counted. Any other row is
                    ' counted only when its LINE_NO differs from FK01.gunyTAX_LAST_LINE_NO, so the
                    ' tax line is left out of the count but its amount was still added above.
                    If Uri_Bd.DENKU_CD = "991" Or PI_HdStruct.Bd(Ix).DENKU_CD = "992" Then
                        '伝票区分がプレーティPOS以外
                        Line_Cnt = Line_Cnt + 1
                    ElseIf Uri_Bd.LINE_NO <> FK01.gunyTAX_LAST_LINE_NO Then
                        '税の行Noでない
                        Line_Cnt = Line_Cnt + 1
                    End If
                End If

            Next

            ' These two values come from the loop above, so the header total always agrees with
            ' the body rows passed in at insert time.
            SQL.AppendLine(" " & Total_Kin & ", ") '取引金額合計
            SQL.AppendLine(" " & Line_Cnt & ", ") '行数
            ' The same PI_MntYmd value fills the registration, maintenance and change timestamps,
            ' so a newly inserted row shows identical times in all three.
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ") '登録日時 
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ") '更新日時 
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ") '変更日時 
            ' These placeholders are filled from the approval, import and contract fields passed
            ' to RunSql below. Those values are never concatenated into the SQL text.
            SQL.AppendLine(" @p0, @p1, @p2, @p3, @p4, @p5, @p6, ") '承認・取込・契約
            SQL.AppendLine(" '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ") '入力担当者
            ' The counter starts at 0 on insert. Update_D11_URI_HD adds 1 to it on every
            ' successful update.
            SQL.AppendLine(" " & 0 & " ") 'カウンタ
            SQL.AppendLine(") ")

            With PI_HdStruct
                ' The second argument 0 means the row count is not read after the insert.
                ' APPROVER_CD and KYK_NO fall back to an empty string when Nothing, and the two
                ' flags are converted with CInt before being passed.
                sRet = m_Com01.RunSql(SQL.ToString, 0, CInt(.APPROVAL_FL), If(.APPROVER_CD, ""), .IMPORT_FL, .KYK_DATA_NO, If(.KYK_NO, ""), CInt(.KYK_URI_TYPE_FL), .KYK_MEI_SEQ)
            End With
            ' Only Ok carries on to set ret to 0. A duplicate key, a lock and any other code each
            ' set their own message and leave through Exit Try.
            Select Case sRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データヘッダの追加に失敗しました。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select


            ret = 0
        Catch ex As Exception
            ' A StackTrace created here has the current method as frame 0. The message therefore
            ' ends with this class's name and the method's own name.
            Dim st As New StackTrace()
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        ' Callers should test for non-zero and show PO_ErrMsg. On success that message is empty.
        Return ret

    End Function

    ''' <summary>
    ''' 売上データﾍｯﾀﾞｰ更新SQL
    ''' </summary>
    ''' <param name="PI_HdStruct">更新データ</param>
    ''' <param name="PI_MntYmd">更新日時</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:Error</returns>
    ''' <remarks></remarks>
    Public Function Update_D11_URI_HD(ByRef PI_HdStruct As CLS_D11_Uri.gtypUriHd, _
                                      ByVal PI_MntYmd As String, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Rewrites every editable header column for the row that matches DATA_NO and company code,
        ' recomputes the totals from the body rows, and treats a row count of zero as a failure.
        Dim ret As Integer
        Dim sRet As Com01Def.Com01Err
        Dim SQL As New StringBuilder()
        ' RunSql fills this after the call, and the code below reads it as the number of rows
        ' changed.
        Dim nCnt As Integer

        '明細行数(税行数を除く)
        Dim Line_Cnt As Integer
        '取引金額合計
        Dim Total_Kin As Decimal
        'ループカウンタ
        Dim Ix As Integer

        ' As in the insert, failure is the default return. Only reaching the statement just before
        ' Catch turns it into 0.
        ret = -255

        Try

            PO_ErrMsg = ""
            SQL.Length = 0
            ' The SET list leaves out KAISYA_CD, DATA_NO, YAYOI_IMPORT_NO, TRK_YMD and the
            ' approval, import and contract columns, so an update keeps whatever values those
            ' columns already hold.
            SQL.AppendLine("UPDATE D11_URI_HD SET ")
            SQL.AppendLine(" SETL_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SETL_YMD, False) & "', ") '決算
            SQL.AppendLine(" MON_SIMYMD = '" & Com06.Com06_ForSql(PI_HdStruct.MON_SIMYMD, False) & "', ") '末〆日
            SQL.AppendLine(" DEN_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.DEN_YMD, False) & "', ") '伝票日付
            SQL.AppendLine(" HAIT_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.HAIT_YMD, False) & "', ") '配達日付
            SQL.AppendLine(" NOUKI_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.NOUKI_YMD, False) & "', ") '納期日付
            SQL.AppendLine(" TIKU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TIKU_CD, False) & "', ") '地区コード
            SQL.AppendLine(" DEN_NO = " & PI_HdStruct.DEN_NO & ", ") '伝票№
            SQL.AppendLine(" SEQSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SEQSK_CD, False) & "', ") '請求先コード
            SQL.AppendLine(" TOKSK_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_CD, False) & "', ") '得意先コード
            SQL.AppendLine(" TOKSK_NM1 = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM1, False) & "', ") '得意先名1
            SQL.AppendLine(" TOKSK_NM2 = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_NM2, False) & "', ") '得意先名2
            SQL.AppendLine(" UNSOU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.UNSOU_CD, False) & "', ") '運送店コード
            SQL.AppendLine(" SOUFU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.SOUFU_CD, False) & "', ") '送付先コード
            SQL.AppendLine(" KOSUU = " & PI_HdStruct.KOSUU & ", ") '個数
            SQL.AppendLine(" MAISUU = " & PI_HdStruct.MAISUU & ", ") '枚数
            SQL.AppendLine(" GOTANTOU = '" & Com06.Com06_ForSql(PI_HdStruct.GOTANTOU, False) & "', ") 'ご担当
            SQL.AppendLine(" GENKAKE_FL = " & PI_HdStruct.GENKAKE_FL & ", ") '原掛区分
            SQL.AppendLine(" TAX_PROC_FL = " & PI_HdStruct.TAX_PROC_FL & ", ") '税計算区分
            SQL.AppendLine(" JDATA_NO = " & PI_HdStruct.JDATA_NO & ", ") '受注№
            ' The same nine-character right padding as the insert is applied, so updated order
            ' numbers keep the stored layout.
            SQL.AppendLine(" JYU_NO = '" & Com06.Com06_ForSql(PI_HdStruct.JYU_NO.Trim.PadLeft(9), False) & "', ") '受注番号
            SQL.AppendLine(" TOKSK_TNO = '" & Com06.Com06_ForSql(PI_HdStruct.TOKSK_TNO, False) & "', ") '得意先ご注文№
            SQL.AppendLine(" TAN_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TAN_CD, False) & "', ") '担当者コード
            SQL.AppendLine(" BUKA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.BUKA_CD, False) & "', ") '部課コード
            SQL.AppendLine(" JIGYOU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.JIGYOU_CD, False) & "', ") '事業所コード
            SQL.AppendLine(" PROJ_CD = '" & Com06.Com06_ForSql(PI_HdStruct.PROJ_CD, False) & "', ") 'プロジェクトコード
            SQL.AppendLine(" KENMEI = '" & Com06.Com06_ForSql(PI_HdStruct.KENMEI, False) & "', ") '件名
            SQL.AppendLine(" NOUNYU_CD = '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_CD, False) & "', ") '納入先コード
            SQL.AppendLine(" NOUNYU_NM1 = '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM1, False) & "', ") '納入先名1
            SQL.AppendLine(" NOUNYU_NM2 = '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_NM2, False) & "', ") '納入先名2
            SQL.AppendLine(" POST_NO = '" & Com06.Com06_ForSql(PI_HdStruct.POST_NO, False) & "', ") '郵便番号
            SQL.AppendLine(" ADR1 = '" & Com06.Com06_ForSql(PI_HdStruct.ADR1, False) & "', ") '住所1
            SQL.AppendLine(" ADR2 = '" & Com06.Com06_ForSql(PI_HdStruct.ADR2, False) & "', ") '住所2
            SQL.AppendLine(" ADR3 = '" & Com06.Com06_ForSql(PI_HdStruct.ADR3, False) & "', ") '住所3
            SQL.AppendLine(" ADR4 = '" & Com06.Com06_ForSql(PI_HdStruct.ADR4, False) & "', ") '住所4
            SQL.AppendLine(" TELNO = '" & Com06.Com06_ForSql(PI_HdStruct.TELNO, False) & "', ") '電話番号
            SQL.AppendLine(" FAXNO = '" & Com06.Com06_ForSql(PI_HdStruct.FAXNO, False) & "', ") 'FAX番号
            SQL.AppendLine(" NOUNYU_GOTANTOU = '" & Com06.Com06_ForSql(PI_HdStruct.NOUNYU_GOTANTOU, False) & "', ") '納入先ご担当
            SQL.AppendLine(" BUSYO_CD = '" & Com06.Com06_ForSql(PI_HdStruct.BUSYO_CD, False) & "', ") '部署コード
            SQL.AppendLine(" BUSYO_NM = '" & Com06.Com06_ForSql(PI_HdStruct.BUSYO_NM, False) & "', ") '部署名
            SQL.AppendLine(" SIME_YMD = '" & Com06.Com06_ForSql(PI_HdStruct.SIME_YMD, False) & "', ") '締日付
            SQL.AppendLine(" KEIJO_FL = " & PI_HdStruct.KEIJO_FL & ", ") '計上区分
            SQL.AppendLine(" TEKI_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_CD, False) & "', ") '摘要コード
            SQL.AppendLine(" TEKI_NM1 = '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM1, False) & "', ") '摘要名1
            SQL.AppendLine(" TEKI_NM2 = '" & Com06.Com06_ForSql(PI_HdStruct.TEKI_NM2, False) & "', ") '摘要名2
            SQL.AppendLine(" TUKA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.TUKA_CD, False) & "', ") '通貨コード
            SQL.AppendLine(" RATE = " & PI_HdStruct.RATE & ", ") 'レート
            SQL.AppendLine(" SHIP_VIA = '" & Com06.Com06_ForSql(PI_HdStruct.SHIP_VIA, False) & "', ") 'Ship Via
            SQL.AppendLine(" VESSEL_NAME_TITLE = '" & Com06.Com06_ForSql(PI_HdStruct.VESSEL_NAME_TITLE, False) & "', ") '船名タイトル
            SQL.AppendLine(" VESSEL_NAME = '" & Com06.Com06_ForSql(PI_HdStruct.VESSEL_NAME, False) & "', ") '船名
            SQL.AppendLine(" MEMO = '" & Com06.Com06_ForSql(PI_HdStruct.MEMO, False) & "', ") 'メモ
            SQL.AppendLine(" CHECK_FL = " & PI_HdStruct.CHECK_FL & ", ") 'ﾁｪｯｸﾘｽﾄ
            SQL.AppendLine(" DEN_FL = " & PI_HdStruct.DEN_FL & ", ") '伝票発行済区分
            SQL.AppendLine(" OKURI_FL = " & PI_HdStruct.OKURI_FL & ", ") '送り状発行区分
            SQL.AppendLine(" RABEL_FL = " & PI_HdStruct.RABEL_FL & ", ") 'ラベル発行済区分
            SQL.AppendLine(" PACKLIST_FL = " & PI_HdStruct.PACKLIST_FL & ", ") 'パックリスト発行済区分
            SQL.AppendLine(" INVOICE_FL = " & PI_HdStruct.INVOICE_FL & ", ") 'インボイス発行済区分
            SQL.AppendLine(" TENSO_FL = " & PI_HdStruct.TENSO_FL & ", ") '転送済区分
            SQL.AppendLine(" SEIQ_FL = " & PI_HdStruct.SEIQ_FL & ", ") '請求処理済区分

            '明細行数取得
            Line_Cnt = 0
            '取引金額合計取得
            Total_Kin = 0

            ' This must stay identical to the insert's calculation: skip DelChk rows, add ZEIOFF
            ' plus IKKATUZEI, and count lines except the tax line unless DENKU_CD is "991" or
            ' "992". If the two drifted apart, the same data would be stored with different totals
            ' depending on the path taken.
            For Ix = 0 To PI_HdStruct.Bd.Count - 1

                If (PI_HdStruct.Bd(Ix).DelChk = False) Then

                    '取引金額
                    Total_Kin = Total_Kin + PI_HdStruct.Bd(Ix).ZEIOFF + PI_HdStruct.Bd(Ix).IKKATUZEI

                End If

                If (PI_HdStruct.Bd(Ix).DelChk = False) Then

                    If PI_HdStruct.Bd(Ix).DENKU_CD = "991" Or PI_HdStruct.Bd(Ix).DENKU_CD = "992" Then
                        '伝票区分がプレーティPOS以外
                        Line_Cnt = Line_Cnt + 1
                    ElseIf PI_HdStruct.Bd(Ix).LINE_NO <> FK01.gunyTAX_LAST_LINE_NO Then
                        '税の行Noでない
                        Line_Cnt = Line_Cnt + 1
                    End If
                End If

            Next

            SQL.AppendLine(" TOTAL_KIN = " & Total_Kin & ", ") '取引金額合計
            SQL.AppendLine(" LINE_CNT = " & Line_Cnt & ", ") '行数
            ' The registration time TRK_YMD is not set here, so the original insert time survives
            ' every update.
            SQL.AppendLine(" MNT_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ") '更新日時 
            SQL.AppendLine(" CHG_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', ") '変更日時 
            SQL.AppendLine(" INPMAN = '" & Com06.Com06_ForSql(PI_HdStruct.INPMAN, False) & "', ") '入力担当者
            ' The increment is done inside the SQL and reads the stored value, so each successful
            ' update raises CNTER by exactly one, whatever the caller holds.
            SQL.AppendLine(" CNTER = (CNTER + 1) ") 'カウンタ
            ' DATA_NO together with KAISYA_CD identifies the single header row being changed.
            SQL.AppendLine("WHERE ")
            SQL.AppendLine(" DATA_NO = " & PI_HdStruct.DATA_NO & " AND ")
            SQL.AppendLine(" KAISYA_CD = '" & Com06.Com06_ForSql(PI_HdStruct.KAISYA_CD, False) & "' ")

            sRet = m_Com01.RunSql(SQL.ToString, nCnt)

            Select Case sRet
                Case Com01Def.Com01Err.Ok
                    ' Ok with no rows changed means no header matched the key. It is reported as
                    ' an error, so the call returns -255.
                    If (nCnt = 0) Then
                        '0件処理の場合
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf &
                            "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                        Exit Try
                    End If
                ' A lock reported by RunSql gets its own message. Every other non-Ok code, a
                ' duplicate key included, falls through to the generic failure message below.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_HdStruct.DATA_NO & "])"
                    Exit Try
            End Select


            ' Reached only when the statement succeeded and changed at least one row.
            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' This builds the same diagnostic text as the insert: the exception message followed
            ' by the class and method name taken from frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        Return ret

    End Function

    ''' <summary>
    ''' 売上データﾍｯﾀﾞｰ削除SQL
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">データ№</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:OK, 0以外:Error</returns>
    ''' <remarks></remarks>
    Public Function Delete_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                      ByVal PI_DataNo As Integer, _
                                      ByRef PO_ErrMsg As String) As Integer

        ' Removes the header row that matches company code and DATA_NO, and maps RunSql's result
        ' to the shared 0 or -255 convention. Body rows are not touched by this statement.
        Dim ret As Integer
        Dim sRet As Com01Def.Com01Err
        Dim SQL As String

        ' Failure stays the default until the Select below lets the Ok path through.
        ret = -255

        Try

            PO_ErrMsg = ""
            SQL = ""
            SQL = SQL & "DELETE FROM D11_URI_HD "
            SQL = SQL & "WHERE "
            ' This is the same two-column key that the update uses in its WHERE clause.
            SQL = SQL & " DATA_NO = " & PI_DataNo & " AND "
            SQL = SQL & " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            ' The row count is not read, so deleting a row that does not exist still comes back as
            ' Ok and returns 0.
            sRet = m_Com01.RunSql(SQL, 0)

            ' Ok falls through to success. A lock and any other code set a message and skip the
            ' success assignment.
            Select Case sRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データヘッダの更新に失敗しました。" & vbCrLf &
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try
            End Select


            ret = 0
        Catch ex As Exception
            Dim st As New StackTrace()
            ' As in the other two methods, the exception text is followed by the class and method
            ' name taken from frame 0 of a new StackTrace.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetFrame(0).GetMethod().ReflectedType.ToString() & vbCrLf & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

        ' 0 means the delete statement ran without error, which does not prove that a row was
        ' actually removed.
        Return ret

    End Function

End Class
