' Builds work rows of closing dates for open sales and purchase order lines of the current
' company, and turns one amount into scheduled collection or payment rows.
' chkKai_Make_WBI01_SIME_YMD first deletes this terminal's earlier WBI01_SIME_YMD rows through
' chkKai_Delete_WBI01_SIME_YMD. It then reads both order sides in one UNION query, gets a closing
' date for each row from FK01_CalcSimeYmd, and stores each row through
' chkKai_Insert_WBI01_SIME_YMD. chkKai_Make_WBI01_KAISYU_YOTEI_2 splits an amount into up to two
' typKaisyuYotei rows, optionally inside its own transaction, and writes each one with
' chkKai_Insert_WBI01_KAISYU_YOTEI. Each function starts its result at -255, sets 0 only at the
' end of its success path, and reports failures as text through PO_ErrMsg.
Option Strict Off
Option Explicit On

Imports System.Text

Partial Module MDL_BI01_001

    ''' <summary>
    ''' Rebuilds this terminal's closing-date work rows for FK01.gstrKaiCd. Returns 0 on success.
    ''' Returns 15 when the read reports Inv; PO_ErrMsg is then the empty text left by the delete
    ''' step. Returns -255 on any other failure, with PO_ErrMsg set by whichever step failed.
    ''' </summary>
    Public Function chkKai_Make_WBI01_SIME_YMD(ByRef PO_ErrMsg As String) As Integer
        Dim strSQL As New StringBuilder
        Dim rs As Com01Def.Com01Err
        Dim ds As DataSet = Nothing
        Dim dt As DataTable
        Dim dr As DataRow
        Dim rtn As Integer

        Dim record_cnt As Integer

        Dim strMntYmd As String

        Dim SimeType As FKDef.genmSimeType
        ' Slots 1 to 3 hold the three closing days and slot 0 is never filled. In ChukeTuki, slot
        ' 0 takes CHUKET_MD and slot 1 takes HONKET_MD. Both arrays are passed whole to
        ' FK01_CalcSimeYmd.
        Dim Simebi(3) As String
        Dim ChukeTuki(1) As String

        ' wkSimeYmd is handed to FK01_CalcSimeYmd, and the value it holds afterwards is the
        ' closing date inserted for that row.
        Dim wkDenYMD As String = ""
        Dim wkSimeYmd As String = ""

        ' Every Exit Function before the final assignment leaves this -255, so any early exit
        ' reads as a failure unless it set its own code.
        chkKai_Make_WBI01_SIME_YMD = -255

        Try

            ' Read once before the loop, so every row inserted in this run gets the same value in
            ' both TRK_YMD and MNT_YMD.
            strMntYmd = FK01.gcnnMain.GetSvrTime(False)

            '
            '同一会社の過去分は削除
            '
            rtn = chkKai_Delete_WBI01_SIME_YMD(FK01.gstrKaiCd, PO_ErrMsg)
            ' Deletion must succeed before anything is inserted. On failure the result stays -255
            ' and PO_ErrMsg keeps the delete function's message.
            If rtn <> 0 Then Exit Function


            '---------------------------------------------------------
            'SQL
            '---------------------------------------------------------

            strSQL.Length = 0

            '通常納品・売上検収済（売上未）
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" '回収' AS DATA_KBN, ")
            strSQL.AppendLine(" '受発注残' AS DEN_KBN, ")
            strSQL.AppendLine(" D07.NOUKI_YMD AS DEN_YMD, ")
            strSQL.AppendLine(" D06.SEQSK_CD AS SEQSK_CD, ")
            ' The LEFT JOIN keeps orders whose billing code has no M32_TOKSK row. ISNULL turns the
            ' missing master columns into empty strings, so each column reaches the loop as text.
            strSQL.AppendLine(" ISNULL(M32_S.SIME_TYPE,'')  AS SIME_TYPE, ")
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD1,'')  AS SIME_YMD1, ")
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD2,'')  AS SIME_YMD2, ")
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD3,'')  AS SIME_YMD3, ")
            strSQL.AppendLine(" ISNULL(M32_S.CHUKET_MD,'')  AS CHUKET_MD, ")
            strSQL.AppendLine(" ISNULL(M32_S.HONKET_MD,'')  AS HONKET_MD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D06_JYU_HD AS D06 ")
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32_S ON ")
            strSQL.AppendLine("  D06.SEQSK_CD = M32_S.TOKSK_CD AND ")
            strSQL.AppendLine("  D06.KAISYA_CD = M32_S.KAISYA_CD ")
            ' D07 is joined with the comma form. The WHERE clause then pairs each header with its
            ' lines on KAISYA_CD and JDATA_NO.
            strSQL.AppendLine(" ,D07_JYU_BD AS D07 ")
            ' Sales side: headers with JYU_STATE 3 and GENKAKE_FL 1, whose lines have a delivery
            ' date that is neither blank nor '99991231' and whose SYUKKA_FL is not 1. These rows
            ' are labelled as collection.
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D06.KAISYA_CD = D07.KAISYA_CD AND ")
            strSQL.AppendLine(" D06.JDATA_NO = D07.JDATA_NO AND ")
            strSQL.AppendLine(" D06.JYU_STATE = 3 AND ")
            strSQL.AppendLine(" D07.NOUKI_YMD <> '' AND ")
            strSQL.AppendLine(" D07.NOUKI_YMD <> '99991231' AND ")
            strSQL.AppendLine(" D07.SYUKKA_FL <> 1 AND ")
            ' CStr(1) puts the literal 1 into the SQL, so this is a numeric comparison.
            strSQL.AppendLine(" D06.GENKAKE_FL = " & CStr(1) & " AND ")
            ' Single quotes in the company code are doubled, so the value cannot close the SQL
            ' string literal early.
            strSQL.AppendLine(" D06.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            ' The second SELECT lines up with the first column by column. SIHSK_CD is aliased as
            ' SEQSK_CD so both sides are read through the same names in the loop. DISTINCT removes
            ' duplicates within each branch, and rows from the two branches differ by DATA_KBN.
            strSQL.AppendLine(" UNION ALL ")

            '通常仕入・仕入検収済（仕入未）
            strSQL.AppendLine("SELECT DISTINCT ")
            strSQL.AppendLine(" '支払' AS DATA_KBN, ")
            strSQL.AppendLine(" '受発注残' AS DEN_KBN, ")
            ' Purchase side: mirrors the sales branch using D21/D22, HTU_STATE 2, NYUUKA_FL not 1,
            ' and payment terms from M42_SIRSK. These rows are labelled as payment.
            strSQL.AppendLine(" D22.NOUKI_YMD AS DEN_YMD, ")
            strSQL.AppendLine(" D21.SIHSK_CD AS SEQSK_CD, ")
            strSQL.AppendLine(" ISNULL(M42_S.SIME_TYPE,'')  AS SIME_TYPE, ")
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD1,'')  AS SIME_YMD1, ")
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD2,'')  AS SIME_YMD2, ")
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD3,'')  AS SIME_YMD3, ")
            strSQL.AppendLine(" ISNULL(M42_S.CHUKET_MD,'')  AS CHUKET_MD, ")
            strSQL.AppendLine(" ISNULL(M42_S.HONKET_MD,'')  AS HONKET_MD ")
            strSQL.AppendLine("FROM ")
            strSQL.AppendLine(" D21_HTU_HD AS D21 ")
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_S ON ")
            strSQL.AppendLine("  D21.SIHSK_CD = M42_S.SIRSK_CD AND ")
            strSQL.AppendLine("  D21.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" ,D22_HTU_BD AS D22 ")
            strSQL.AppendLine("WHERE ")
            strSQL.AppendLine(" D21.KAISYA_CD = D22.KAISYA_CD AND ")
            strSQL.AppendLine(" D21.HDATA_NO = D22.HDATA_NO AND ")
            strSQL.AppendLine(" D21.HTU_STATE = 2 AND ")
            strSQL.AppendLine(" D22.NOUKI_YMD <> '' AND ")
            strSQL.AppendLine(" D22.NOUKI_YMD <> '99991231' AND ")
            strSQL.AppendLine(" D22.NYUUKA_FL <> 1 AND ")
            strSQL.AppendLine(" D21.GENKAKE_FL = " & CStr(1) & " AND ")
            strSQL.AppendLine(" D21.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            ' ORDER BY applies to the whole union result. Rows therefore arrive grouped by
            ' DATA_KBN, then by date, then by partner code.
            strSQL.AppendLine(" ORDER BY DATA_KBN, DEN_YMD, SEQSK_CD ")   'STEP3


            ds = New DataSet
            ' The query result lands in ds. Only the return code decides whether the loop runs.
            rs = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, ds, "")

            Select Case rs
                Case Com01Def.Com01Err.Ok
                ' Inv is not treated as an error message. It returns 15 so the caller can tell it
                ' apart from other failures.
                Case Com01Def.Com01Err.Inv
                    chkKai_Make_WBI01_SIME_YMD = 15
                    Exit Function
                Case Else
                    PO_ErrMsg = "受注/発注データの読み込みに失敗しました。"
                    Exit Function
            End Select

            ' Both branches come back as one result set, so only the first table is read.
            dt = ds.Tables(0)

            ' When the query returns no rows the loop is skipped and the function returns 0. The
            ' work table then holds nothing for this terminal and company.
            For ds_cnt As Integer = 0 To dt.Rows.Count - 1
                dr = dt.Rows(ds_cnt)

                ''締日を求める
                Select Case CInt(dr.Item("SIME_TYPE"))
                    ' Type 1 maps to Syu and type 2 maps to Tudo. Every other number falls to
                    ' Tuki.
                    Case 1
                        SimeType = FKDef.genmSimeType.Syu
                    Case 2
                        SimeType = FKDef.genmSimeType.Tudo
                    Case Else
                        SimeType = FKDef.genmSimeType.Tuki
                End Select

                ''締め日1
                Simebi(1) = CStr(dr.Item("SIME_YMD1")).Trim.PadLeft(2, "0"c)
                ''締め日2
                Simebi(2) = CStr(dr.Item("SIME_YMD2")).Trim.PadLeft(2, "0"c)
                ''締め日3
                Simebi(3) = CStr(dr.Item("SIME_YMD3")).Trim.PadLeft(2, "0"c)
                ''中決め月
                ChukeTuki(0) = CStr(dr.Item("CHUKET_MD")).Trim
                ''本決め月
                ChukeTuki(1) = CStr(dr.Item("HONKET_MD")).Trim

                ' The closing days above were trimmed and left-padded to two digits, so '5'
                ' becomes '05' and an empty master value becomes '00'. The order date is converted
                ' by Com06_99toDD before the calculation, but the unconverted DEN_YMD is the value
                ' that gets stored.
                wkDenYMD = Com06.Com06_99toDD(CStr(dr.Item("DEN_YMD")).Trim)

                ' A nonzero return means no closing date could be derived. The loop then stops at
                ' that row.
                record_cnt = FK01.FK01_CalcSimeYmd(wkDenYMD, _
                                SimeType, Simebi, ChukeTuki, wkSimeYmd)
                If record_cnt <> 0 Then
                    ' The message names the partner code and the raw data date, so the failing
                    ' order line can be found.
                    PO_ErrMsg = "締日を算出できませんでした。" & vbNewLine & _
                                "(請求先/支払先コード[" & CStr(dr.Item("SEQSK_CD")).Trim & "]　データ年月日[" & CStr(dr.Item("DEN_YMD")).Trim & "])"
                    Exit Function
                End If

                ''STEP3対応
                ''請求データ全体の処理に変更したため、1つのレコードで面倒を見る。
                ''一時F振り直し
                record_cnt = MDL_BI01_001.chkKai_Insert_WBI01_SIME_YMD(CStr(dr.Item("DATA_KBN")).Trim,
                                                          CStr(dr.Item("DEN_KBN")).Trim,
                                                          CStr(dr.Item("SEQSK_CD")).Trim, _
                                                          CStr(dr.Item("DEN_YMD")).Trim, _
                                                          wkSimeYmd, strMntYmd, PO_ErrMsg)


                ' No transaction is opened in this function. If an insert fails, rows stored in
                ' earlier iterations are not undone here; the function exits with -255 and the
                ' insert's message.
                If record_cnt <> 0 Then Exit Function

            Next ds_cnt

            ' Reached only after every row has been calculated and inserted.
            chkKai_Make_WBI01_SIME_YMD = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a stack trace built inside the Catch is this method, so the message ends
            ' with its declaring type and name.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Function
        Finally
        End Try
    End Function

    'STEP3 対応
    '請求締め日付の処理を全体に書き換え
    Private Function chkKai_Insert_WBI01_SIME_YMD(ByRef PI_DATA_KBN As String, _
                                                  ByRef PI_DEN_KBN As String, _
                                                  ByRef PI_SEIQ_CD As String, _
                                                  ByRef PI_DEN_YMD As String, _
                                                  ByRef PI_SIME_YMD As String, _
                                                 ByVal PI_MntYmd As String, _
                                                 ByRef PO_ErrMsg As String) As Integer

        '   機能：得意先/仕入先別納期別請求締日ワークの追加を行う
        ' 戻値：0=正常終了、0以外=異常終了
        Dim f_record_count As Integer


        ' Writes one WBI01_SIME_YMD row. The terminal, company and operator come from module-level
        ' values, and the rest from the arguments. The ByRef parameters are only read, never
        ' reassigned.
        Dim strSQL As String
        Dim rs As Com01Def.Com01Err

        ' Stays -255 unless the INSERT reports Ok.
        chkKai_Insert_WBI01_SIME_YMD = -255

        Try

            ' Cleared first, so a successful call hands back an empty message.
            PO_ErrMsg = ""
            strSQL = ""
            ' Every value in this INSERT is written as a quoted string literal, with its single
            ' quotes doubled.
            strSQL = strSQL & "INSERT INTO WBI01_SIME_YMD ("
            strSQL = strSQL & " TANID, "                  '端末ID
            strSQL = strSQL & " KAISYA_CD, "              '会社コード
            strSQL = strSQL & " DATA_KBN, "               '区分（回収orお支払）
            strSQL = strSQL & " DEN_KBN, "                'データ区分（売上、仕入、請求）
            strSQL = strSQL & " SEQSK_CD, "               '請求先コード
            strSQL = strSQL & " DEN_YMD, "                'データ年月日
            strSQL = strSQL & " SIME_YMD, "                '締年月日
            strSQL = strSQL & " TRK_YMD, "                '登録年月日
            strSQL = strSQL & " MNT_YMD, "                'メンテナンス年月日
            strSQL = strSQL & " INPMAN "                  '入力者
            strSQL = strSQL & ") VALUES ("
            strSQL = strSQL & " '" & Replace(gstrTanmatu, "'", "''") & "', "  '端末ID
            strSQL = strSQL & " '" & Replace(gstrKaiCd, "'", "''") & "', "    '会社コード
            strSQL = strSQL & " '" & Replace(PI_DATA_KBN, "'", "''") & "', "  'データ区分
            strSQL = strSQL & " '" & Replace(PI_DEN_KBN, "'", "''") & "', "   'データ区分
            strSQL = strSQL & " '" & Replace(PI_SEIQ_CD, "'", "''") & "', "   '請求先コード
            strSQL = strSQL & " '" & Replace(PI_DEN_YMD, "'", "''") & "', "   'データ年月日
            strSQL = strSQL & " '" & Replace(PI_SIME_YMD, "'", "''") & "', "   '締年月日
            ' PI_MntYmd fills both TRK_YMD and MNT_YMD, so a new row's registration and
            ' maintenance stamps are equal.
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "    '登録年月日
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "    'メンテナンス年月日
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' "      '入力者
            strSQL = strSQL & ") "

            rs = FK01.gcnnMain.RunSql(strSQL, f_record_count)

            Select Case rs
                Case Com01Def.Com01Err.Ok

                ' PrKeyErr and LockErr get their own messages. Any other non-Ok result gets the
                ' generic one. In every failing case the result is left at -255 and the partner
                ' code is named.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(得意先/仕入先別納期別締日ワーク　請求先/支払先コード[" & PI_SEIQ_CD & "])"
                    Exit Function

                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(得意先/仕入先別納期別締日ワーク　請求先/支払先コード[" & PI_SEIQ_CD & "])"
                    Exit Function

                Case Else
                    PO_ErrMsg = "得意先別納期別請求締日ワークの追加に失敗しました。" & vbNewLine & _
                                "(得意先/仕入先別納期別締日ワーク　請求先/支払先コード[" & PI_SEIQ_CD & "])"
                    Exit Function
            End Select

            ' 0 only after the INSERT itself reported Ok.
            chkKai_Insert_WBI01_SIME_YMD = 0
            Exit Function

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Function
        Finally
        End Try
    End Function

    '---------------------------------------------------------------------------
    '   機能：
    '       回収予定データ更新処理（挿入）
    '       回収予定データ
    '       (WBI01_KAISYU_YOTEI)に挿入を 行う
    ' 引数：PI_DataNo - DATA_NO
    '       省略された場合は 0 を仮定する
    '---------------------------------------------------------------------------
    Private Function chkKai_Make_WBI01_KAISYU_YOTEI_2(ByVal PI_DATA_KBN As String, _
                                   ByVal PI_DEN_KBN As String, _
                                   ByVal PI_KaisyaCd As String, _
                                   ByVal PI_SeqskCd As String, _
                                   ByVal PI_SimeYmd As String, _
                                   ByVal PI_UriKin As Decimal, _
                                   ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu, _
                                   ByVal PI_MntYmd As String, _
                                   ByVal PI_CanCommit As Boolean, _
                                   ByRef PO_ErrMsg As String, _
                                    Optional ByVal PI_DataNo As Integer = 0) As Integer

        ' Splits PI_UriKin into scheduled rows. With Over, the part above KIJUN_KIN uses the
        ' second method, and the rest uses the first. Example: 150000 with KIJUN_KIN 100000 gives
        ' a method-2 row of 50000 and a method-1 row of 100000. Each row's date comes from
        ' FK01_CalcYoteiYmd with that method's month and day.
        Dim rtn As Integer
        Dim rs As Com01Def.Com01Err
        ' Collects the computed rows first, so every date calculation can fail before anything is
        ' written or a transaction is opened.
        Dim strKaisyuYoteiList As List(Of MDL_BI01_001.typKaisyuYotei) = New List(Of typKaisyuYotei)

        ' Starts at the full amount and is reduced by each method-2 row, so whatever remains goes
        ' to the method-1 row.
        Dim remainUriKin As Decimal   '売上残金額

        chkKai_Make_WBI01_KAISYU_YOTEI_2 = -255

        ' データを追加するためのバッファ

        Dim typKaisyuYoteiList As MDL_BI01_001.typKaisyuYotei = Nothing
        ' True only between a successful BeginTrans and the Commit. The Finally block rolls back
        ' whenever the function leaves while it is still True.
        Dim fDbConnected As Boolean = False

        'データを追加する

        Try

            PO_ErrMsg = ""

            strKaisyuYoteiList.Clear()


            ''更新対象データを編集する
            If PI_UriKin <> 0 Then
                ''金額を減らしていく変数
                remainUriKin = PI_UriKin

                ' Company, partner, DATA_NO and closing date are set once and shared by all rows.
                ' KAISYU_SYU_FL, KAISYU_KIN and KAISYU_YMD are overwritten before each Add.
                typKaisyuYoteiList.Initialize()
                typKaisyuYoteiList.KAISYA_CD = PI_KaisyaCd
                typKaisyuYoteiList.SEQSK_CD = PI_SeqskCd
                typKaisyuYoteiList.DATA_NO = PI_DataNo
                ' The stored SIME_YMD is converted with Com06_DDto99. The unconverted PI_SimeYmd
                ' is what FK01_CalcYoteiYmd receives below.
                typKaisyuYoteiList.SIME_YMD = Com06.Com06_DDto99(PI_SimeYmd)

                ' Only Over and Ritu produce a method-2 row. Any other HAIBUN_HOU_FL sends the
                ' whole amount to the single method-1 row below.
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL
                    Case FKDef.genmHaibunHouFl.Over
                        ' The comparison is strict, so an amount exactly equal to KIJUN_KIN
                        ' produces no method-2 row.
                        If PI_UriKin > PI_KaisyuMstRec.KIJUN_KIN Then
                            typKaisyuYoteiList.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            typKaisyuYoteiList.KAISYU_KIN = PI_UriKin - PI_KaisyuMstRec.KIJUN_KIN
                            ' FK01_CalcYoteiYmd writes the scheduled date into KAISYU_YMD. A
                            ' nonzero return stops the function before any transaction is begun.
                            rtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, typKaisyuYoteiList.KAISYU_YMD)
                            If rtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Function
                            End If
                            ' The calculated date is converted with Com06_DDto99 in place before
                            ' the row is added.
                            typKaisyuYoteiList.KAISYU_YMD = Com06.Com06_DDto99(typKaisyuYoteiList.KAISYU_YMD)
                            strKaisyuYoteiList.Add(typKaisyuYoteiList)
                            '売上残金額を更新（減らす）
                            remainUriKin = remainUriKin - typKaisyuYoteiList.KAISYU_KIN
                        End If
                    Case FKDef.genmHaibunHouFl.Ritu
                        ' A rate of 0 or less skips the method-2 row, leaving the full amount for
                        ' method 1.
                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                            typKaisyuYoteiList.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2
                            ' The percentage share is rounded to 0 decimal places. Example: 10000
                            ' at rate 30 gives 3000, leaving 7000 for method 1.
                            typKaisyuYoteiList.KAISYU_KIN = CDec(Com07.COM07_RoundDecimal(PI_UriKin * PI_KaisyuMstRec.HAIBUN_RITU / 100, 0, Com07.Com07_RoundKbn.UpDown, False))
                            rtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_2, PI_KaisyuMstRec.KAISYU_DAY_2, typKaisyuYoteiList.KAISYU_YMD)
                            If rtn <> 0 Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Function
                            End If
                            typKaisyuYoteiList.KAISYU_YMD = Com06.Com06_DDto99(typKaisyuYoteiList.KAISYU_YMD)
                            strKaisyuYoteiList.Add(typKaisyuYoteiList)
                            ''売上残金額を更新（減らす）
                            remainUriKin = remainUriKin - typKaisyuYoteiList.KAISYU_KIN
                        End If
                End Select

                ' The method-1 row is added only when something is left. Example: with rate 100,
                ' the method-2 row takes the full amount, the remainder is 0, and only one row is
                ' produced.
                If remainUriKin <> 0 Then
                    typKaisyuYoteiList.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1
                    typKaisyuYoteiList.KAISYU_KIN = remainUriKin
                    rtn = FK01.FK01_CalcYoteiYmd(PI_SimeYmd, PI_KaisyuMstRec.KAISYU_MON_1, PI_KaisyuMstRec.KAISYU_DAY_1, typKaisyuYoteiList.KAISYU_YMD)
                    If rtn <> 0 Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbNewLine & _
                                    "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                        Exit Function
                    End If
                    typKaisyuYoteiList.KAISYU_YMD = Com06.Com06_DDto99(typKaisyuYoteiList.KAISYU_YMD)
                    strKaisyuYoteiList.Add(typKaisyuYoteiList)
                End If

            End If

            ''トランザクション開始
            If PI_CanCommit = True Then
                ' When PI_CanCommit is False, no transaction is begun, committed or rolled back
                ' here. Transaction handling is then left outside this function.
                rs = m_Com01.BeginTrans()
                If rs <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                fDbConnected = True
            End If

            ' With a zero amount the list is empty and nothing is inserted. If PI_CanCommit is
            ' True, an empty transaction is still begun and committed, and 0 is returned.
            If PI_UriKin <> 0 Then
                For i As Integer = 0 To strKaisyuYoteiList.Count - 1
                    ''回収予定データテーブルに追加
                    rtn = chkKai_Insert_WBI01_KAISYU_YOTEI(strKaisyuYoteiList(i), _
                                                           PI_MntYmd, _
                                                           PI_DATA_KBN, _
                                                           PI_DEN_KBN, _
                                                           PO_ErrMsg)
                    ' Leaving here keeps fDbConnected True, so the Finally block rolls back rows
                    ' inserted earlier in this call.
                    If rtn <> 0 Then Exit Function
                Next
            End If

            ''コミット
            If PI_CanCommit = True Then
                ' Clearing the flag right after Commit stops the Finally block from issuing a
                ' rollback on the success path.
                m_Com01.Commit()
                fDbConnected = False
            End If

            chkKai_Make_WBI01_KAISYU_YOTEI_2 = 0
            Exit Function

        Catch ex As Exception

            ' Frame 0 names this method in the message. After the Catch, the Finally block still
            ' rolls back if a transaction is open.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Function
        Finally
            'ロールバック
            If PI_CanCommit = True Then
                ' The Finally block runs on every exit, including each Exit Function inside the
                ' Try. This is the single place where an open transaction is rolled back.
                If fDbConnected = True Then
                    m_Com01.RollBack()
                    fDbConnected = False
                End If
            End If

        End Try
    End Function

    '---------------------------------------------------------------------------
    '   機能：回収予定データに挿入
    '   引数：PI_DATA_KBN   ：回収/支払
    '         PI_DEN_KBN    ：伝票区分
    '         PO_ErrMsg
    '   備考：
    '---------------------------------------------------------------------------
    Private Function chkKai_Insert_WBI01_KAISYU_YOTEI(ByRef PI_Struct As MDL_BI01_001.typKaisyuYotei, _
                                                      ByVal PI_MntYmd As String, _
                                                      ByVal PI_DATA_KBN As String, _
                                                      ByVal PI_DEN_KBN As String, _
                                                      ByRef PO_ErrMsg As String) As Integer
        ' Inserts one typKaisyuYotei row into WBI01_KAISYU_YOTEI. The collection or payment label
        ' and the document kind come from the caller, and the terminal and operator come from
        ' module-level values.
        Dim strSQL As String
        Dim rs As Com01Def.Com01Err

        chkKai_Insert_WBI01_KAISYU_YOTEI = -255

        Try

            PO_ErrMsg = ""

            '追加対象データ
            strSQL = ""
            strSQL = strSQL & "INSERT INTO WBI01_KAISYU_YOTEI ("
            strSQL = strSQL & " TANID, "             '端末ID
            strSQL = strSQL & " KAISYA_CD, "         '会社コード
            strSQL = strSQL & " DATA_KBN, "          '回収/支払区分
            strSQL = strSQL & " DEN_KBN, "           '伝票区分
            strSQL = strSQL & " SEQSK_CD, "          '請求/支払先コード
            strSQL = strSQL & " DATA_NO, "           'データNo.
            strSQL = strSQL & " SIME_YMD, "          '締日
            strSQL = strSQL & " KAISYU_YMD, "        '回収/支払予定日
            strSQL = strSQL & " KAISYU_SYU_FL, "     '回収/支払手段フラグ
            strSQL = strSQL & " KAISYU_KIN, "        '回収/支払予定額
            strSQL = strSQL & " TRK_YMD, "           '登録年月日
            strSQL = strSQL & " MNT_YMD, "           'メンテナンス年月日
            strSQL = strSQL & " INPMAN "             '入力者
            strSQL = strSQL & ") VALUES ("
            strSQL = strSQL & " '" & Replace(gstrTanmatu, "'", "''") & "', "   '端末ID
            strSQL = strSQL & " '" & Replace(PI_Struct.KAISYA_CD, "'", "''") & "', " '会社コード
            strSQL = strSQL & " '" & Replace(PI_DATA_KBN, "'", "''") & "', "  '回収/支払区分
            strSQL = strSQL & " '" & Replace(PI_DEN_KBN, "'", "''") & "', "   '伝票区分
            strSQL = strSQL & " '" & Replace(PI_Struct.SEQSK_CD, "'", "''") & "', "  '請求/支払先コード
            ' DATA_NO, KAISYU_SYU_FL and KAISYU_KIN go in unquoted as numbers. The flag is passed
            ' through CInt so its integer value is written.
            strSQL = strSQL & " " & PI_Struct.DATA_NO & ", "    'データNo.
            strSQL = strSQL & " '" & Replace(PI_Struct.SIME_YMD, "'", "''") & "', " '締日
            strSQL = strSQL & " '" & Replace(PI_Struct.KAISYU_YMD, "'", "''") & "', " '回収/支払予定日
            strSQL = strSQL & " " & CInt(PI_Struct.KAISYU_SYU_FL) & ", " '回収/支払手段フラグ
            strSQL = strSQL & " " & PI_Struct.KAISYU_KIN & ", "  '回収/支払予定額
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "     '登録年月日
            strSQL = strSQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "     'メンテナンス年月日
            strSQL = strSQL & " '" & Replace(gstrInpMan, "'", "''") & "' "       '入力者
            strSQL = strSQL & ")"

            ' The INSERT runs on FK01.gcnnMain.
            rs = FK01.gcnnMain.RunSql(strSQL, 0)

            Select Case rs
                Case Com01Def.Com01Err.Ok
                ' Each failure message names the partner code, the closing date and the scheduled
                ' date, so the rejected row can be identified.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbNewLine & _
                                "(回収/支払予定データ　請求/支払先コード[" & PI_Struct.SEQSK_CD & "]　締日[" & PI_Struct.SIME_YMD & "]　回収/支払予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbNewLine & _
                                "(回収/支払予定データ　請求/支払先コード[" & PI_Struct.SEQSK_CD & "]　締日[" & PI_Struct.SIME_YMD & "]　回収/支払予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "回収予定データの追加に失敗しました。" & vbNewLine & _
                                "(回収/支払予定データ　請求/支払先コード[" & PI_Struct.SEQSK_CD & "]　締日[" & PI_Struct.SIME_YMD & "]　回収/支払予定日[" & PI_Struct.KAISYU_YMD & "])"
                    Exit Function
            End Select

            ' There is no Exit Function here. Execution falls through the empty Finally block, and
            ' the function returns this 0.
            chkKai_Insert_WBI01_KAISYU_YOTEI = 0

        Catch ex As Exception
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Function
        Finally
        End Try
    End Function


    ''' <summary>
    ''' Removes only rows matching both the given company and this terminal's TANID, so other
    ''' terminals' work rows for the same company are left intact. chkKai_Make_WBI01_SIME_YMD calls
    ''' this before inserting, so each run replaces this terminal's previous set.
    ''' </summary>
    Private Function chkKai_Delete_WBI01_SIME_YMD(ByVal PI_KaisyaCd As String, ByRef PO_ErrMsg As String) As Integer
        '****************************************************************
        '機能    : 得意先/仕入先別納期別請求締日ワークの同一会社過去分を削除する
        '
        '引数    : PI_KaisyaCd      --会社コード
        '          PO_ErrMsg        --メッセージ文字列
        '戻り値  : 0              --正常
        '          0以外          --異常
        '****************************************************************

        Dim strSQL As String
        Dim rs As Com01Def.Com01Err

        chkKai_Delete_WBI01_SIME_YMD = -255

        Try
            ' Cleared so a successful delete returns an empty message, which the caller passes
            ' through unchanged on the Inv path.
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM WBI01_SIME_YMD "                     'SQL文
            strSQL = strSQL & "WHERE "
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' AND "
            ' The terminal id is quote-escaped like the company code before it is placed in the
            ' SQL.
            strSQL = strSQL & " TANID = '" & Replace(gstrTanmatu, "'", "''") & "' "

            rs = FK01.gcnnMain.RunSql(strSQL, 0)

            Select Case rs
                Case Com01Def.Com01Err.Ok
                ' Only LockErr gets its own message here, and there is no primary-key case because
                ' nothing is inserted. Every non-Ok result leaves -255.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbNewLine & _
                                "(得意先/仕入先別納期別締日ワーク)"
                    Exit Function
                Case Else
                    PO_ErrMsg = "得意先別/仕入先納期別締日ワークの更新に失敗しました。"
                    Exit Function
            End Select

            chkKai_Delete_WBI01_SIME_YMD = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the delete function and its module.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                            st.GetMethod.ReflectedType.ToString & vbNewLine & st.GetMethod.Name
            Exit Function
        Finally
        End Try
    End Function

End Module
