' Builds this terminal's 回収/支払予定 work data from open orders and purchase orders that still have a
' remaining balance. The process first deletes this terminal's earlier work rows. It then has
' chkKai_Make_WBI01_SIME_YMD build the closing-date work table and reads every open order and
' purchase-order line whose delivery date has a row in that table. For each distinct party and
' closing date, it totals the amount with chkKai_CalcGokeiKin, resolves the collection or payment
' method with FK01_CheckSimeYmd and m_clsKaisyu.GetOneKaisyu, and writes the work rows through
' chkKai_Make_WBI01_KAISYU_YOTEI_2. The rows read are kept in the module array m_Result and in a
' local list. When not in batch mode, the code drives the m_frmSyori_chkKai progress form and
' stops when its cancel flag is set.
Option Explicit On

Imports System.Text
Imports FarPoint.Win.Spread

Partial Module MDL_BI01_001

    ''' <summary>
    ''' 回収/支払予定チェック処理(回収/支払予定データ作成)
    ''' </summary>
    ''' <param name="PO_ErrMsg">エラーの場合のエラーメッセージ</param>
    ''' <returns>0=正常、0以外=エラー</returns>
    ''' <remarks></remarks>
    Public Function chkKai_Make_WBI01_KAISYU_YOTEI_1(ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "chkKai_Make_WBI01_KAISYU_YOTEI_1"

        Dim objRow As DataRow

        Dim strSQL As New StringBuilder
        Dim intRow As Integer
        Dim rtn As Integer
        Dim objRet As Com01Def.Com01Err
        Dim wds As DataSet = Nothing
        Dim wKaisyuCd As String = ""
        Dim wTaisyoKinga As Decimal
        Dim wstrSvrTime As String

        Dim m_typKaisyu As CLS_M23_Kaisyu.gtypKaisyu

        Dim lstResult As New List(Of typResult)
        Dim ii As Integer

        ' The result starts at -255, so every Exit Function below returns -255 unless a line sets
        ' another value first. Only 0 (success) and 15 (no source rows) are ever set.
        chkKai_Make_WBI01_KAISYU_YOTEI_1 = -255

        Try

            ' This terminal's old work rows for the company are removed before anything is built,
            ' so a rerun does not add to the rows from the previous run.
            rtn = chkKai_Delete_WBI01_KAISYU_YOTEI(FK01.gstrKaiCd, PO_ErrMsg)
            If rtn <> 0 Then

                Exit Function
            End If

            ' The server time is read once and passed to every chkKai_Make_WBI01_KAISYU_YOTEI_2
            ' call, so all rows created in one run carry the same time value.
            wstrSvrTime = FK01.gcnnMain.GetSvrTime(False)


            '==================================================================
            '収集する対象の回収/支払予定データを読み込む
            '==================================================================

            lstResult.Clear()

            'チェック対象締日の開始日/終了日を作成する
            rtn = chkKai_Make_WBI01_SIME_YMD(PO_ErrMsg)
            ' The query below joins WBI01_SIME_YMD filtered by this terminal, so that table has to
            ' be filled first. If building it fails, the function stops with -255.
            If rtn <> 0 Then
                Exit Function
            End If

            ' Setting Length to 0 empties the builder before the statement is assembled.
            strSQL.Length = 0

            ' The first branch reads open orders. DISTINCT folds several order lines with the same
            ' party, closing date and master settings into one row, so each party and closing date
            ' is processed once.
            strSQL.AppendLine("SELECT DISTINCT ")

            strSQL.AppendLine(" '回収' AS DATA_KBN, ")              'データ区分(回収)
            strSQL.AppendLine(" '受発注残' AS DEN_KBN, ")
            strSQL.AppendLine(" ISNULL(WBI01.SIME_YMD,'') AS SIME_YMD, ")       '締日
            strSQL.AppendLine(" D06.SEQSK_CD AS SEQSK_CD, ")     '請求先コード
            strSQL.AppendLine(" ISNULL(M32_S.KNG_HSU_FL ,0)  AS KNG_HSU_FL, ")     '金額端数処理
            strSQL.AppendLine(" ISNULL(M32_S.TAX_PROC_FL,0)  AS TAX_PROC_FL, ")     '消費税転嫁方法
            strSQL.AppendLine(" ISNULL(M32_S.TAX_HSU_FL,0)  AS TAX_HSU_FL, ")     '消費税端数処理
            strSQL.AppendLine(" ISNULL(M32_S.SIME_TYPE,'')  AS SIME_TYPE, ")     '締日種別
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD1,'')  AS SIME_YMD1, ")     '回収日締日１
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD2,'')  AS SIME_YMD2, ")     '回収日締日２
            strSQL.AppendLine(" ISNULL(M32_S.SIME_YMD3,'')  AS SIME_YMD3, ")     '回収日締日３
            strSQL.AppendLine(" ISNULL(M32_S.KAISYU_CD1,'')  AS KAISYU_CD1, ")     '回収方法コード１
            strSQL.AppendLine(" ISNULL(M32_S.KAISYU_CD2,'')  AS KAISYU_CD2, ")     '回収方法コード２
            strSQL.AppendLine(" ISNULL(M32_S.KAISYU_CD3,'')  AS KAISYU_CD3, ")     '回収方法コード３
            strSQL.AppendLine(" ISNULL(M32_S.KAISYU_CD_TUDO,'')  AS KAISYU_CD_TUDO, ")     '回収方法コード
            strSQL.AppendLine(" ISNULL(M23_1.KAISYU_NM,'')  AS KAISYU_NM1, ")     '回収方法名称１
            strSQL.AppendLine(" ISNULL(M23_2.KAISYU_NM,'')  AS KAISYU_NM2, ")     '回収方法名称２
            strSQL.AppendLine(" ISNULL(M23_3.KAISYU_NM,'')  AS KAISYU_NM3, ")     '回収方法名称３
            strSQL.AppendLine(" ISNULL(M23_T.KAISYU_NM,'')  AS KAISYU_NMT, ")     '回収方法名称
            strSQL.AppendLine(" ISNULL(M32_S.CHUKET_MD,'')  AS CHUKET_MD, ")     '注決済月度
            strSQL.AppendLine(" ISNULL(M32_S.CHUKET_KAISYU_CD,'')  AS CHUKET_KAISYU_CD, ")     '注決済回収方法コード
            strSQL.AppendLine(" ISNULL(M23_C.KAISYU_NM,'')  AS CHUKET_KAISYU_NM, ")     '注決済回収方法名称
            strSQL.AppendLine(" ISNULL(M32_S.HONKET_MD,'')  AS HONKET_MD, ")     '本決済月度
            strSQL.AppendLine(" ISNULL(M32_S.HONKET_KAISYU_CD,'')  AS HONKET_KAISYU_CD, ")     '本決済回収方法コード
            strSQL.AppendLine(" ISNULL(M23_H.KAISYU_NM,'')  AS HONKET_KAISYU_NM ")     '本決済回収方法名称

            strSQL.AppendLine("FROM ")

            strSQL.AppendLine(" D06_JYU_HD AS D06 ")
            ' Because these are LEFT JOINs, a party that has no M32_TOKSK row still appears, with
            ' the ISNULL defaults 0 or '' in place of its settings.
            strSQL.AppendLine(" LEFT JOIN M32_TOKSK AS M32_S ON ")
            strSQL.AppendLine("  D06.SEQSK_CD = M32_S.TOKSK_CD AND ")
            strSQL.AppendLine("  D06.KAISYA_CD = M32_S.KAISYA_CD ")
            ' M23_KAISYU is joined six times, once for each method-code column (1–3, 途中, 注決済,
            ' 本決済), so that each code brings its own name.
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_1 ON ")
            strSQL.AppendLine("  M23_1.KAISYU_CD = M32_S.KAISYU_CD1 AND ")
            strSQL.AppendLine("  M23_1.KAISYA_CD = M32_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_2 ON ")
            strSQL.AppendLine("  M23_2.KAISYU_CD = M32_S.KAISYU_CD2 AND ")
            strSQL.AppendLine("  M23_2.KAISYA_CD = M32_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_3 ON ")
            strSQL.AppendLine("  M23_3.KAISYU_CD = M32_S.KAISYU_CD3 AND ")
            strSQL.AppendLine("  M23_3.KAISYA_CD = M32_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_T ON ")
            strSQL.AppendLine("  M23_T.KAISYU_CD = M32_S.KAISYU_CD_TUDO AND ")
            strSQL.AppendLine("  M23_T.KAISYA_CD = M32_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_C ON ")
            strSQL.AppendLine("  M23_C.KAISYU_CD = M32_S.CHUKET_KAISYU_CD AND ")
            strSQL.AppendLine("  M23_C.KAISYA_CD = M32_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_H ON ")
            strSQL.AppendLine("  M23_H.KAISYU_CD = M32_S.HONKET_KAISYU_CD AND ")
            strSQL.AppendLine("  M23_H.KAISYA_CD = M32_S.KAISYA_CD ")

            ' The comma-listed tables are joined through the WHERE conditions. They act as inner
            ' joins, so an order without a matching detail line or closing-date row is dropped.
            strSQL.AppendLine(" ,D07_JYU_BD AS D07 ")
            strSQL.AppendLine(" ,WBI01_SIME_YMD AS WBI01 ")

            strSQL.AppendLine("WHERE ")

            strSQL.AppendLine(" D06.KAISYA_CD = D07.KAISYA_CD AND ")
            strSQL.AppendLine(" D06.JDATA_NO = D07.JDATA_NO AND ")

            ' Only headers in state 3, whose lines are not yet marked as shipped (SYUKKA_FL <> 1)
            ' and whose cost flag is 1, count as open orders here.
            strSQL.AppendLine(" D06.JYU_STATE = 3 AND ")
            strSQL.AppendLine(" D07.SYUKKA_FL <> 1 AND ")

            strSQL.AppendLine(" D06.GENKAKE_FL = " & 1 & " AND ")  '原価計上区分

            ' The terminal and company values are placed into the SQL text with single quotes
            ' doubled, so that a quote in them cannot end the literal.
            strSQL.AppendLine(" WBI01.TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine(" WBI01.DATA_KBN = '回収' AND ")
            strSQL.AppendLine(" WBI01.DEN_KBN = '受発注残' AND ")
            strSQL.AppendLine("  WBI01.SEQSK_CD = D06.SEQSK_CD AND ")
            ' A line's delivery date must equal a DEN_YMD in the closing-date table for the same
            ' party. That match is what gives the row its SIME_YMD.
            strSQL.AppendLine("  WBI01.DEN_YMD = D07.NOUKI_YMD AND ")
            strSQL.AppendLine("  WBI01.KAISYA_CD = D07.KAISYA_CD AND ")

            strSQL.AppendLine(" D06.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            'UNION ALL

            strSQL.AppendLine(" UNION ALL ")

            ' The second branch returns the same columns in the same order for purchase orders,
            ' because UNION ALL pairs columns by position.
            strSQL.AppendLine("SELECT DISTINCT ")

            strSQL.AppendLine(" '支払' AS DATA_KBN, ")              'データ区分(支払)
            strSQL.AppendLine(" '受発注残' AS DEN_KBN, ")
            strSQL.AppendLine(" ISNULL(WBI01.SIME_YMD,'') AS SIME_YMD, ")       '締日
            ' The payee code is returned under the name SEQSK_CD, so later code treats collection
            ' and payment rows in the same way.
            strSQL.AppendLine(" D21.SIHSK_CD AS SEQSK_CD, ")     '請求先コード
            strSQL.AppendLine(" ISNULL(M42_S.KNG_HSU_FL ,0)  AS KNG_HSU_FL, ")     '金額端数処理
            strSQL.AppendLine(" ISNULL(M42_S.TAX_PROC_FL,0)  AS TAX_PROC_FL, ")     '消費税転嫁方法
            strSQL.AppendLine(" ISNULL(M42_S.TAX_HSU_FL,0)  AS TAX_HSU_FL, ")     '消費税端数処理
            strSQL.AppendLine(" ISNULL(M42_S.SIME_TYPE,'')  AS SIME_TYPE, ")     '締日種別
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD1,'')  AS SIME_YMD1, ")     '支払日締日１
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD2,'')  AS SIME_YMD2, ")     '支払日締日２
            strSQL.AppendLine(" ISNULL(M42_S.SIME_YMD3,'')  AS SIME_YMD3, ")     '支払日締日３
            strSQL.AppendLine(" ISNULL(M42_S.KAISYU_CD1,'')  AS KAISYU_CD1, ")     '支払方法コード１
            strSQL.AppendLine(" ISNULL(M42_S.KAISYU_CD2,'')  AS KAISYU_CD2, ")     '支払方法コード２
            strSQL.AppendLine(" ISNULL(M42_S.KAISYU_CD3,'')  AS KAISYU_CD3, ")     '支払方法コード３
            strSQL.AppendLine(" ISNULL(M42_S.KAISYU_CD_TUDO,'')  AS KAISYU_CD_TUDO, ")     '支払方法コード
            strSQL.AppendLine(" ISNULL(M23_1.KAISYU_NM,'')  AS KAISYU_NM1, ")     '支払方法名称１
            strSQL.AppendLine(" ISNULL(M23_2.KAISYU_NM,'')  AS KAISYU_NM2, ")     '支払方法名称２
            strSQL.AppendLine(" ISNULL(M23_3.KAISYU_NM,'')  AS KAISYU_NM3, ")     '支払方法名称３
            strSQL.AppendLine(" ISNULL(M23_T.KAISYU_NM,'')  AS KAISYU_NMT, ")     '支払方法名称
            strSQL.AppendLine(" ISNULL(M42_S.CHUKET_MD,'')  AS CHUKET_MD, ")     '注決済月度
            strSQL.AppendLine(" ISNULL(M42_S.CHUKET_KAISYU_CD,'')  AS CHUKET_KAISYU_CD, ")     '注決済支払方法コード
            strSQL.AppendLine(" ISNULL(M23_C.KAISYU_NM,'')  AS CHUKET_KAISYU_NM, ")     '注決済支払方法名称
            strSQL.AppendLine(" ISNULL(M42_S.HONKET_MD,'')  AS HONKET_MD, ")     '本決済月度
            strSQL.AppendLine(" ISNULL(M42_S.HONKET_KAISYU_CD,'')  AS HONKET_KAISYU_CD, ")     '本決済支払方法コード
            strSQL.AppendLine(" ISNULL(M23_H.KAISYU_NM,'')  AS HONKET_KAISYU_NM ")     '本決済支払方法名称

            strSQL.AppendLine("FROM ")

            strSQL.AppendLine(" D21_HTU_HD AS D21 ")
            ' Purchase rows take their rounding, closing and method settings from M42_SIRSK
            ' instead of M32_TOKSK.
            strSQL.AppendLine(" LEFT JOIN M42_SIRSK AS M42_S ON ")
            strSQL.AppendLine("  D21.SIHSK_CD = M42_S.SIRSK_CD AND ")
            strSQL.AppendLine("  D21.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_1 ON ")
            strSQL.AppendLine("  M23_1.KAISYU_CD = M42_S.KAISYU_CD1 AND ")
            strSQL.AppendLine("  M23_1.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_2 ON ")
            strSQL.AppendLine("  M23_2.KAISYU_CD = M42_S.KAISYU_CD2 AND ")
            strSQL.AppendLine("  M23_2.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_3 ON ")
            strSQL.AppendLine("  M23_3.KAISYU_CD = M42_S.KAISYU_CD3 AND ")
            strSQL.AppendLine("  M23_3.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_T ON ")
            strSQL.AppendLine("  M23_T.KAISYU_CD = M42_S.KAISYU_CD_TUDO AND ")
            strSQL.AppendLine("  M23_T.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_C ON ")
            strSQL.AppendLine("  M23_C.KAISYU_CD = M42_S.CHUKET_KAISYU_CD AND ")
            strSQL.AppendLine("  M23_C.KAISYA_CD = M42_S.KAISYA_CD ")
            strSQL.AppendLine(" LEFT JOIN M23_KAISYU AS M23_H ON ")
            strSQL.AppendLine("  M23_H.KAISYU_CD = M42_S.HONKET_KAISYU_CD AND ")
            strSQL.AppendLine("  M23_H.KAISYA_CD = M42_S.KAISYA_CD ")

            strSQL.AppendLine(" ,D22_HTU_BD AS D22 ")
            strSQL.AppendLine(" ,WBI01_SIME_YMD AS WBI01 ")

            strSQL.AppendLine("WHERE ")

            strSQL.AppendLine(" D21.KAISYA_CD = D22.KAISYA_CD AND ")
            strSQL.AppendLine(" D21.HDATA_NO = D22.HDATA_NO AND ")

            ' Purchase orders count as open when the header state is 2 and the line is not yet
            ' marked as received (NYUUKA_FL <> 1).
            strSQL.AppendLine(" D21.HTU_STATE = 2 AND ")
            strSQL.AppendLine(" D22.NYUUKA_FL <> 1 AND ")

            strSQL.AppendLine(" D21.GENKAKE_FL = " & 1 & " AND ")  '原価計上区分

            strSQL.AppendLine("  WBI01.TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' AND ")
            strSQL.AppendLine("  WBI01.DATA_KBN = '支払' AND ")
            strSQL.AppendLine("  WBI01.DEN_KBN = '受発注残' AND ")
            strSQL.AppendLine("  WBI01.SEQSK_CD = D21.SIHSK_CD AND ")
            strSQL.AppendLine("  WBI01.DEN_YMD = D22.NOUKI_YMD AND ")
            strSQL.AppendLine("  WBI01.KAISYA_CD = D22.KAISYA_CD AND ")

            strSQL.AppendLine(" D21.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' ")

            ' ORDER BY applies to the result of the whole UNION. For example, the rows are grouped
            ' by data kind (回収 versus 支払), then by closing date, then by party code.
            strSQL.AppendLine(" ORDER BY DATA_KBN,SIME_YMD, SEQSK_CD ")

            wds = New DataSet
            ' Ok means rows were read. Inv means nothing matched, and the function then returns 15
            ' without creating anything.
            objRet = FK01.gcnnMain.ExecuteAdapter(strSQL.ToString, wds, "")
            Select Case objRet
                Case Com01Def.Com01Err.Ok
                    '基準日のある回収/支払予定データが検出された場合のみOK

                Case Com01Def.Com01Err.Inv
                    '基準日のある回収/支払予定データが無い場合は終了する
                    Return 15

                Case Else
                    ' Any other result from the adapter leaves the return value at -255.
                    PO_ErrMsg = "受注/発注データの読み込みに失敗しました。"
                    Exit Function

            End Select

            If m_IsBatch = False Then
                ' The bar's first argument is the last row index, which is one less than the row
                ' count.
                m_frmSyori_chkKai.SetBarValue(wds.Tables(0).Rows.Count - 1, 0, 0)
            End If

            ' The array is sized to the row count. When there are 0 rows, ReDim with -1 gives an
            ' empty array, and the loop does not run.
            ReDim m_Result(wds.Tables(0).Rows.Count - 1)
            For intRow = 0 To wds.Tables(0).Rows.Count - 1

                objRow = wds.Tables(0).Rows(intRow)

                ' Each element is initialised before it is filled, so that slots not set by the
                ' branches below keep their initial values.
                m_Result(intRow).Initialize()

                'データ区分
                '-------------------------------------------------
                m_Result(intRow).DATA_KBN = CStr(objRow("DATA_KBN")).Trim()

                '伝票区分
                '-------------------------------------------------
                m_Result(intRow).DEN_KBN = CStr(objRow("DEN_KBN")).Trim()

                '締日
                '-------------------------------------------------
                m_Result(intRow).SIME_YMD = CStr(objRow("SIME_YMD")).Trim()

                '請求先コード
                '-------------------------------------------------
                m_Result(intRow).SEQSK_CD = CStr(objRow("SEQSK_CD")).Trim()

                '金額端数処理
                '-------------------------------------------------
                m_Result(intRow).KNG_HSU_FL = CType(CInt(objRow("KNG_HSU_FL")), FKDef.genmKngHsuFl)

                '消費税転嫁方法
                '-------------------------------------------------
                m_Result(intRow).TAX_PROC_FL = CType(CInt(objRow("TAX_PROC_FL")), FKDef.genmTaxProcFl)

                '消費税端数処理
                '-------------------------------------------------
                m_Result(intRow).TAX_HSU_FL = CType(CInt(objRow("TAX_HSU_FL")), FKDef.genmTaxHsuFl)

                '締日種別
                '-------------------------------------------------
                m_Result(intRow).SimeYmdChkArgs.SIME_TYPE = CType(CInt(objRow("SIME_TYPE")), FKDef.genmSimeType)
                ' The closing-date type decides which of slots 0–3 carry settings. 月度×月度 uses
                ' slots 1–3. 月度×週度 uses only slot 1. Any other type uses only slot 0, the 途中 code.
                ' Each unused slot gets "00" and empty strings. For example, a SIME_YMD1 of 5 is
                ' stored as "05".
                If m_Result(intRow).SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Tuki Then
                    '締日種別が"月度×月度"の場合

                    For ii = 1 To 3

                        '締日１～３
                        m_Result(intRow).SimeYmdChkArgs.SIME_YMD(ii) = CStr(CInt(objRow("SIME_YMD" & ii))).PadLeft(2, "0"c)

                        '回収方法コード１～３
                        m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(ii) = CStr(objRow("KAISYU_CD" & ii)).Trim

                        '回収方法名称１～３
                        m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(ii) = CStr(objRow("KAISYU_NM" & ii)).Trim

                    Next

                    ' For the 月度×月度 type, slot 0 is not used and is set to the neutral values
                    ' "00", "" and "".
                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(0) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(0) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(0) = ""

                ElseIf m_Result(intRow).SimeYmdChkArgs.SIME_TYPE = FKDef.genmSimeType.Syu Then
                    '締日種別が"月度×週度"の場合

                    '回収日締日１
                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(1) = CStr(CInt(objRow("SIME_YMD1"))).PadLeft(2, "0"c)

                    '回収方法コード
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(1) = CStr(objRow("KAISYU_CD1")).Trim

                    '回収方法名称
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(1) = CStr(objRow("KAISYU_NM1")).Trim

                    ' For the 月度×週度 type, only the first closing day and its method are read.
                    ' Slots 2, 3 and 0 are given the neutral values.
                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(2) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(2) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(2) = ""

                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(3) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(3) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(3) = ""

                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(0) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(0) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(0) = ""

                Else

                    ' For any other closing-date type, only the 途中 method code and name are read
                    ' into slot 0. Slots 1–3 are given the neutral values.
                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(0) = "00"

                    '回収方法コード(途中)
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(0) = CStr(objRow("KAISYU_CD_TUDO")).Trim

                    '回収方法名称(途中)
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(0) = CStr(objRow("KAISYU_NMT")).Trim

                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(1) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(1) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(1) = ""

                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(2) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(2) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(2) = ""

                    m_Result(intRow).SimeYmdChkArgs.SIME_YMD(3) = "00"
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_CD(3) = ""
                    m_Result(intRow).SimeYmdChkArgs.KAISYU_NM(3) = ""

                End If

                '注決済月度
                m_Result(intRow).SimeYmdChkArgs.KET_MD(0) = CStr(objRow("CHUKET_MD")).Trim

                '注決済回収方法コード
                m_Result(intRow).SimeYmdChkArgs.KET_KAISYU_CD(0) = CStr(objRow("CHUKET_KAISYU_CD")).Trim

                '注決済回収方法名称
                m_Result(intRow).SimeYmdChkArgs.KET_KAISYU_NM(0) = CStr(objRow("CHUKET_KAISYU_NM")).Trim

                '本決済月度
                m_Result(intRow).SimeYmdChkArgs.KET_MD(1) = CStr(objRow("HONKET_MD")).Trim

                '本決済回収方法コード
                m_Result(intRow).SimeYmdChkArgs.KET_KAISYU_CD(1) = CStr(objRow("HONKET_KAISYU_CD")).Trim

                '本決済回収方法名称
                m_Result(intRow).SimeYmdChkArgs.KET_KAISYU_NM(1) = CStr(objRow("HONKET_KAISYU_NM")).Trim

                ' At this point the KET arrays hold the 注決済 month and method at index 0 and the
                ' 本決済 month and method at index 1. The filled element is then added to the list
                ' that the second loop works through.
                lstResult.Add(m_Result(intRow))

                ' The progress form is used only when not in batch mode. DoEvents lets the form
                ' handle clicks, so a cancel is noticed after each row and stops the run with
                ' -255.
                If m_IsBatch = False Then
                    m_frmSyori_chkKai.CountUp(0)
                    Application.DoEvents()
                    If m_frmSyori_chkKai.CancelClicked = True Then
                        '処理をキャンセルされた場合

                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function

                    End If
                End If
            Next intRow

            '==================================================================
            '選択を行った回収/支払予定データをデータ作成対象にする
            '==================================================================

            If lstResult.Count < 1 Then
                ' This is reached when the query returned Ok but the loop added nothing to the
                ' list.
                PO_ErrMsg = "選択されていません。"
                Exit Function
            End If

            If m_IsBatch = False Then
                ' The bar is reset for the second phase, with the last list index as its maximum.
                m_frmSyori_chkKai.SetBarValue(lstResult.Count - 1, 0, 0)
            End If


            ' For each collected row, the steps run in order: total the amount, find the method
            ' code for the closing date, read the method master for that code and amount, then
            ' write the work rows. A failure in any step ends the run.
            For intRow = 0 To lstResult.Count - 1

                '対象金額を算定する
                '------------------------------------------------------------------
                rtn = chkKai_CalcGokeiKin(lstResult.Item(intRow), wTaisyoKinga, PO_ErrMsg)
                ' Only a negative return from the amount calculation stops the run. A zero or
                ' positive return continues with the computed amount.
                If rtn < 0 Then
                    Exit Function
                End If
                ' A zero total produces no work rows. The jump to NEXT_read still advances the
                ' progress counter and checks for cancel.
                If wTaisyoKinga = 0 Then
                    '対象金額が 0円の場合次の伝票へ
                    GoTo NEXT_read
                End If

                '回収/支払方法コードを取得する
                '------------------------------------------------------------------
                rtn = FK01_CheckSimeYmd(lstResult.Item(intRow).SIME_YMD, _
                                        lstResult.Item(intRow).SimeYmdChkArgs, _
                                        wKaisyuCd, _
                                        "", _
                                        PO_ErrMsg)
                ' FK01_CheckSimeYmd fills wKaisyuCd from the slot arguments for the row's closing
                ' date. A return of 0 can still leave the code empty, and that case is treated as
                ' an error below.
                Select Case rtn
                    Case 0
                        ' A blank method code for the closing date stops the run, with a message
                        ' that names the closing date and the party code.
                        If wKaisyuCd.Trim = "" Then
                            '締日に対応する回収/支払方法コードが無い場合

                            PO_ErrMsg = "締日" & lstResult.Item(intRow).SIME_YMD & _
                            " に対応する回収/支払方法が設定されていないため、" & vbCrLf & _
                            "受注/発注からの回収/支払予定データを作成できません。" & vbCrLf & _
                            "（請求先/支払先コード[" & lstResult.Item(intRow).SEQSK_CD.Trim & "]）"
                            Exit Function
                        End If

                    ' A return of -100 means the master's closing dates do not agree with the
                    ' document's closing date. The message names the party.
                    Case -100
                        PO_ErrMsg = "得意先/仕入先マスタの締日と伝票の締日が一致しないものがあります。" & vbCrLf & _
                            "（請求先/支払先コード[" & lstResult.Item(intRow).SEQSK_CD.Trim & "]）"
                        Exit Function

                    ' For any other return, the message is left as the callee set it.
                    Case Else
                        'エラー
                        Exit Function
                End Select

                '回収/支払方法マスタを検索する
                '------------------------------------------------------------------
                rtn = m_clsKaisyu.GetOneKaisyu(wKaisyuCd, wTaisyoKinga, m_typKaisyu, PO_ErrMsg)
                ' The method master is looked up by code and by amount. The result goes into
                ' m_typKaisyu, which is reused for each row.
                If rtn <> 0 Then
                    ' A return of 15 is given a specific message that names the code and amount.
                    ' For other non-zero returns, the callee's message is kept.
                    If rtn = 15 Then

                        PO_ErrMsg = "回収/支払方法マスタのデータが不足しているため、" & vbCrLf & _
                        "回収/支払予定データを作成できません。" & vbCrLf & _
                        "（回収/支払方法コード[" & wKaisyuCd & "]　対象金額[" & wTaisyoKinga & "]）"

                    End If
                    Exit Function
                End If

                '回収/支払予定データを作成する
                '------------------------------------------------------------------
                rtn = chkKai_Make_WBI01_KAISYU_YOTEI_2(lstResult.Item(intRow).DATA_KBN, lstResult.Item(intRow).DEN_KBN, _
                                                        FK01.gstrKaiCd, lstResult.Item(intRow).SEQSK_CD, _
                                                        lstResult.Item(intRow).SIME_YMD, wTaisyoKinga, _
                                                        m_typKaisyu, wstrSvrTime, False, PO_ErrMsg, 0)
                ' The row's kind, company, party, closing date, amount, method record and the
                ' shared server time are passed to build the work rows. Any non-zero return stops
                ' the run.
                If rtn <> 0 Then
                    Exit Function
                End If

' Both the normal path and the zero-amount skip arrive here, so the progress count and the cancel
' check run once for each list entry.
NEXT_read:

                If m_IsBatch = False Then
                    m_frmSyori_chkKai.CountUp(1)
                    Application.DoEvents()
                    If m_frmSyori_chkKai.CancelClicked = True Then
                        '処理をキャンセルされた場合

                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function

                    End If
                End If

            Next intRow

            ' The function returns 0 only after every list entry has been processed without an
            ' early exit.
            chkKai_Make_WBI01_KAISYU_YOTEI_1 = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message adds the exception text
            ' to the declaring type and the method name. The return value stays at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
            Exit Function
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 締日チェック処理(回収/支払予定ワーク過去データ削除)
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PO_ErrMsg">エラーの場合のエラーメッセージ</param>
    ''' <returns>0=正常、0以外=エラー</returns>
    ''' <remarks></remarks>
    Private Function chkKai_Delete_WBI01_KAISYU_YOTEI(ByVal PI_KaisyaCd As String, _
                                                  ByRef PO_ErrMsg As String) As Integer

        Const THIS_PROC_NAME As String = "chkKai_Delete_WBI01_KAISYU_YOTEI"

        Dim strSQL As String
        Dim objRet As Com01Def.Com01Err

        ' As in the caller, the result defaults to -255 and becomes 0 only once the delete has
        ' succeeded.
        chkKai_Delete_WBI01_KAISYU_YOTEI = -255

        Try

            ' The message is cleared first, so that a successful call leaves it empty for the
            ' caller.
            PO_ErrMsg = ""

            strSQL = ""
            strSQL = strSQL & "DELETE FROM WBI01_KAISYU_YOTEI "
            strSQL = strSQL & "WHERE "
            ' Only rows for the given company and for this terminal are deleted. The rows of other
            ' terminals are left alone.
            strSQL = strSQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' AND "
            strSQL = strSQL & " TANID = '" & Replace(FK01.gstrTanmatu, "'", "''") & "' "

            ' RunSql runs the DELETE. Its result code is mapped to a return value and a message
            ' below.
            objRet = FK01.gcnnMain.RunSql(strSQL, 0)
            Select Case objRet
                Case Com01Def.Com01Err.Ok

                ' A lock error gets its own message saying that this terminal or another one is
                ' processing the same work table.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & "(回収予定ワーク)"
                    Exit Function

                ' Every other failure gets a general update-failure message.
                Case Else
                    PO_ErrMsg = "回収予定ワークの更新に失敗しました。"
                    Exit Function

            End Select

            ' A delete that matches no rows still reports Ok here and returns 0.
            chkKai_Delete_WBI01_KAISYU_YOTEI = 0

        Catch ex As Exception
            ' As in the caller, the exception text is combined with this method's type and name,
            ' and the return value stays at -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                        & st.GetMethod().ReflectedType.ToString() & vbCrLf _
                        & st.GetMethod().Name
            Exit Function
        Finally
        End Try

    End Function

End Module
