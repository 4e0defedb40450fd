' Turns the grouped payment work-table rows into journal records appended to the shared
' g_ShaSiwake array, and supplies helpers that reshape or classify those records.
' ReadWkData_Sha_4_Gokei queries WF22_SIWAKE_SHA joined to the C82_BUGYO settings and writes one
' record per grouped row. It calls GyakuSiwake on rows whose sign marks a reversed entry.
' Fukugou_KariKmk and Fukugou_KasiKmk fold consecutive records that share a debit or credit
' account into the first of them, treating the "*" DENPYO_FL the reader sets on each group's first
' record as a slip boundary. GetKariZeiKeisan and GetKasiZeiKeisan map transfer kind, tax handling
' and tax-line flag to a one-character tax calculation code.
Option Strict Off
Option Explicit On

Partial Module MDL_F22_001

    ''' <summary>
    ''' Reads the summed work rows for the total transfer kind and appends them to g_ShaSiwake, one
    ''' slip per department break. Returns 0 when done, 15 when the query finds no rows, -100 when
    ''' the user cancels, and -255 on a failed query or any exception, with PO_ErrMsg set on the
    ''' failure and cancel paths. When PI_IsAkaTenki is True, it reads the non-real data kinds with
    ''' every sum negated.
    ''' </summary>
    Private Function ReadWkData_Sha_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001 _
                                           , ByVal PI_IsAkaTenki As Boolean _
                                           , ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless a later step overwrites it, so the query-failure branch's Exit
        ' Function and the Catch block both return this value.
        ReadWkData_Sha_4_Gokei = -255

        Dim objDs As DataSet = Nothing

        Try

            Dim IsGyakuSiwake As Boolean

            Dim rtn As Com01Def.Com01Err
            Dim sql As String
            Dim intRowCnt As Integer

            Dim rowWk As DataRow
            Dim i As Integer

            Dim SiwakeCount As Integer
            Dim IsSiwake As Boolean
            Dim GrpKeyOld As typGrpKey
            ' GrpKeyOld carries the header values (slip number, date, department) that every
            ' record of the current group copies.
            GrpKeyOld = New typGrpKey

            PO_ErrMsg = ""


            '奉行仕訳ワーク(経費支払)を読み込み
            sql = ""
            sql = sql & "SELECT "
            sql = sql & " WK.* "
            sql = sql & "FROM "
            sql = sql & " ("
            sql = sql & "SELECT "
            ' When department summing is off, a blank four-character column stands in, so later
            ' code can still read M28_BUGYO_BMN and the GROUP BY leaves it out.
            If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                sql = sql & " SW.M28_BUGYO_BMN, "
            Else
                sql = sql & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sql = sql & " SW.DENKU_CD, "
            sql = sql & " SW.DENKU_RM, "
            sql = sql & " SW.KNG_FUGO, "
            sql = sql & " SW.M24_BUGYO_HJO, "
            ' MAX keeps these two columns from splitting groups, since they are not in the GROUP
            ' BY.
            sql = sql & " MAX(SW.TEG_NO) AS TEG_NO, "
            sql = sql & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            sql = sql & " SW.KARI_KMK, "
            sql = sql & " SW.KASI_KMK, "
            ' The settings columns also appear in the GROUP BY, so each distinct combination of
            ' them and the work keys yields its own summed row.
            sql = sql & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            sql = sql & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            sql = sql & " BSM.KARI_HJO AS C82_KARI_HJO, "
            sql = sql & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            sql = sql & " BSM.KARI_BMN AS C82_KARI_BMN, "
            sql = sql & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            sql = sql & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            sql = sql & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            sql = sql & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            sql = sql & " BSM.KASI_HJO AS C82_KASI_HJO, "
            sql = sql & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            sql = sql & " BSM.KASI_BMN AS C82_KASI_BMN, "
            sql = sql & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            sql = sql & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            sql = sql & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            sql = sql & " BSM.TEKIYOU AS C82_TEKIYOU, "
            If (PI_IsAkaTenki = True) Then      '赤
                ' Negating the sums lets the red run post the same rows with the opposite sign.
                sql = sql & " SUM(SW.KIN) * -1 AS KIN, "
                sql = sql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sql = sql & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                sql = sql & " SUM(SW.KIN) AS KIN, "
                sql = sql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sql = sql & " SUM(SW.ZEI) AS ZEI "
            End If
            sql = sql & "FROM "
            sql = sql & " WF22_SIWAKE_SHA AS SW "
            sql = sql & " INNER JOIN C82_BUGYO AS BSM ON "
            sql = sql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the literal stays intact inside the
            ' SQL text.
            sql = sql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' Only slip kinds whose settings row belongs to the total transfer kind survive the
            ' inner join, so codes without such a row are dropped silently.
            sql = sql & "   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "
            sql = sql & "WHERE "
            ' Red reversal reads every data kind except 0, and the normal run reads only
            ' 0, so the two runs never read the same rows.
            If (PI_IsAkaTenki = True) Then
                sql = sql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sql = sql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            sql = sql & "GROUP BY "
            If (FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                sql = sql & " SW.M28_BUGYO_BMN, "
            End If
            sql = sql & " SW.DENKU_CD, "
            sql = sql & " SW.DENKU_RM, "
            sql = sql & " SW.KNG_FUGO, "
            sql = sql & " SW.M24_BUGYO_HJO, "
            sql = sql & " SW.KARI_KMK, "
            sql = sql & " SW.KASI_KMK, "
            sql = sql & " BSM.KESSAN_FL, "
            sql = sql & " BSM.KARI_HJO_FL, "
            sql = sql & " BSM.KARI_HJO, "
            sql = sql & " BSM.KARI_BMN_FL, "
            sql = sql & " BSM.KARI_BMN, "
            sql = sql & " BSM.KARI_ZEIKEISAN, "
            sql = sql & " BSM.KARI_ZEIKBN, "
            sql = sql & " BSM.KARI_JIGYO, "
            sql = sql & " BSM.KASI_HJO_FL, "
            sql = sql & " BSM.KASI_HJO, "
            sql = sql & " BSM.KASI_BMN_FL, "
            sql = sql & " BSM.KASI_BMN, "
            sql = sql & " BSM.KASI_ZEIKEISAN, "
            sql = sql & " BSM.KASI_ZEIKBN, "
            sql = sql & " BSM.KASI_JIGYO, "
            sql = sql & " BSM.TEKIYOU "
            ' The grouped query is wrapped as a derived table so that the outer WHERE can test the
            ' summed values.
            sql = sql & ") AS WK "

            'ゼロ円を除外する
            sql = sql & "WHERE "
            ' Drops groups whose three sums are all zero. For example, a group summing to KIN 0,
            ' ZEIOFF 0, ZEI 0 is removed, while one with KIN 0 and ZEI 5 is kept. Negation in the
            ' red run leaves zero sums at zero, so both runs drop the same groups.
            sql = sql & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            sql = sql & "ORDER BY "
            ' Sorting by department and then debit account keeps equal debit accounts adjacent
            ' within each department, which is the only way Fukugou_KariKmk can merge them.
            If (gunySIWAKE_BMN = genmSiwakeBmn.Ari) Then
                sql = sql & " WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- START
                sql = sql & " WK.KARI_KMK, WK.DENKU_CD "
                'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- END
            End If
            objDs = New DataSet
            ' An empty result is returned as 15 from inside Try, so the Finally block still
            ' disposes the DataSet and advances the progress bar.
            rtn = gcnnMain.ExecuteAdapter(sql, objDs, "")
            Select Case rtn
                Case Com01Def.Com01Err.Inv
                    Return 15      '該当なし
                Case Com01Def.Com01Err.Ok
                    '読込正常
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Function
            End Select

            'gtypSiwakeRecをRedim
            SiwakeCount = g_ShaSiwake.Length - 1
            ' SiwakeCount starts at the current last index, and the array grows by the row count.
            ' For example, a length of 5 gives SiwakeCount 4, and 3 rows ReDim the array to upper
            ' bound 7, so the new records land at 5, 6 and 7 while earlier entries are kept.
            ReDim Preserve g_ShaSiwake(SiwakeCount + objDs.Tables(0).Rows.Count)


            '部限定を行うためのグループキー情報の設定
            GrpKeyOld.BUKA_BUGYO_BMN = "*---Dummy---*"


            ' intRowCnt counts records in the current group, and IsSiwake marks that the next
            ' record written begins a group.
            intRowCnt = 0           '出力行数カウント
            IsSiwake = False        '集計対象フラグ

            ' The header GrpKeyOld.BUKA_BUGYO_BMN starts at a sentinel, so the first row always
            ' counts as a break. When department summing is off, every row's trimmed department is
            ' "", which makes the whole result a single slip.
            For i = 0 To objDs.Tables(0).Rows.Count - 1
                rowWk = objDs.Tables(0).Rows(i)

                '部限定を行う
                If (CStr(rowWk("M28_BUGYO_BMN")).Trim = GrpKeyOld.BUKA_BUGYO_BMN) Then
                Else
                    'ブレーク
                    IsSiwake = True        '集計対象フラグ

                    ' On a break, a fresh header is built: data number 0, the fixed total slip
                    ' number and the period end date. Every department group therefore shares the
                    ' same slip number and date, and only DENPYO_FL marks where each group starts.
                    GrpKeyOld.DATA_NO = 0                                   '操作フラグ ＝ 0
                    GrpKeyOld.DEN_NO = C_DEN_NO_TOTAL                       '伝票№
                    GrpKeyOld.DEN_YMD = g_sDenYmdTo.Trim                    '伝票日付 ←期間終了日
                    GrpKeyOld.TORISK_CD = ""                                '取引先コード
                    GrpKeyOld.TORISK_BUGYO_HJO = ""                         '取引先部課補助
                    GrpKeyOld.BUKA_BUGYO_BMN = CStr(rowWk("M28_BUGYO_BMN")).Trim    '部課部門

                    '1つ前のレコードの伝票フラグ
                    If (intRowCnt > 0) Then
                        ' Finishes the previous group's last record, which is still at
                        ' SiwakeCount. It gets "*" when the group had one record and " "
                        ' otherwise.
                        If (intRowCnt = 1) Then
                            g_ShaSiwake(SiwakeCount).DENPYO_FL = "*"        '伝票フラグ　　’１行だけの時に＊を表示
                        Else
                            g_ShaSiwake(SiwakeCount).DENPYO_FL = " "        '伝票フラグ
                        End If
                    End If

                    intRowCnt = 0

                End If


                '逆転仕訳？
                If (CInt(rowWk("KNG_FUGO")) = -1) Then
                    ' A KNG_FUGO of -1 flags the row as a reversed entry. The flag is applied only
                    ' after the record is fully filled in.
                    IsGyakuSiwake = True
                Else
                    IsGyakuSiwake = False
                End If

                'gtypSiwakeRecに値を設定(ワーク上のグループKey情報)
                SiwakeCount = SiwakeCount + 1
                ' SiwakeCount was just moved to the next free slot reserved by the ReDim above,
                ' and intRowCnt counts that record toward the current group.
                intRowCnt = intRowCnt + 1

                With g_ShaSiwake(SiwakeCount)

                    ' Only the first record after a break gets "*". The fold routines read that
                    ' mark as the start of a slip.
                    If (IsSiwake = True) Then
                        .DENPYO_FL = "*"                            '伝票フラグ
                    Else
                        .DENPYO_FL = " "                            '伝票フラグ
                    End If
                    .KESSAN_FL = rowWk("C82_KESSAN_FL")             '決算フラグ

                    '前後レコードとで、 同一伝票内だったら以下の情報を出力 -----START
                    .DATA_NO = GrpKeyOld.DATA_NO                    '操作フラグ
                    .DENPYO_YMD = GrpKeyOld.DEN_YMD                 '伝票日付
                    .DENPYO_NO = GrpKeyOld.DEN_NO                   '伝票番号
                    '前後レコードとで、 同一伝票内だったら以下の情報を出力 -----END


                    .KARI_KMK = rowWk("KARI_KMK")                   '勘定科目コード
                    If (CInt(rowWk("C82_KARI_HJO_FL")) = 1) Then    '補助科目コードフラグ(1:外部補助科目)
                        ' The sub-account from the work row is used only when the setting flag is
                        ' 1. It is trimmed and right-aligned to four characters, and otherwise
                        ' left as four blanks.
                        .KARI_HJO = CStr(rowWk("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If
                    If (gunySIWAKE_BMN = genmSiwakeBmn.Ari) Then       '部門単位で集計する場合

                        If (CInt(rowWk("C82_KARI_BMN_FL")) = 1) Then      '部課コードフラグ(1:取引先部課)
                            ' With department summing on and flag 1, the group's department is
                            ' used, right-aligned to four characters. Otherwise the fixed
                            ' department from the settings row is used.
                            .KARI_BMN = GrpKeyOld.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = rowWk("C82_KARI_BMN")
                        End If
                    Else
                        'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- START
                        .KARI_BMN = Space(4)
                        'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- END
                    End If
                    ' The debit side takes the full summed amount and never carries tax. Its tax
                    ' fields are reset to zero and blanks.
                    .KARI_GAK = rowWk("KIN")                        '金額
                    .KARI_ZEI = 0                                   '消費税額
                    .KARI_ZEIKEISAN = " "                           '消費税計算区分
                    .KARI_ZEIKBN = Space(2)                         '税区分
                    .KARI_JIGYO = Space(1)                          '事業区分

                    .KASI_KMK = rowWk("KASI_KMK")       '勘定科目コード
                    If (CInt(rowWk("C82_KASI_HJO_FL")) = 1) Then    '補助科目コードフラグ(1:外部補助科目)
                        .KASI_HJO = CStr(rowWk("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If


                    If (gunySIWAKE_BMN = genmSiwakeBmn.Ari) Then       '部門単位で集計する場合
                        If (CInt(rowWk("C82_KASI_BMN_FL")) = 1) Then      '部課コードフラグ(1:取引先部課)
                            .KASI_BMN = GrpKeyOld.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = rowWk("C82_KASI_BMN")
                        End If
                    Else
                        'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- START
                        .KASI_BMN = Space(4)
                        'VB2005対応「科目単位集計をした場合に「部単位集計フラグをしない」に変更しても[部門コード]が集計単位のままの為、集計単位を変更できるようにする。」 ------------- END
                    End If
                    ' The credit side takes the same KIN as the debit side, so each record
                    ' balances before any reversal.
                    .KASI_GAK = rowWk("KIN")                                    '金額

                    ' For these slip codes the summed tax goes on the credit side with calculation
                    ' code "1". Every other code posts no tax on either side.
                    Select Case CStr(rowWk("DENKU_CD")).Trim
                        Case "311", "317", "318", "381", "387"
                            '仕入関連科目は貸方に税額をセット
                            .KASI_ZEI = rowWk("ZEI")                        '消費税額
                            .KASI_ZEIKEISAN = "1"                           '消費税計算区分
                        Case Else
                            .KASI_ZEI = 0                                   '消費税額
                            .KASI_ZEIKEISAN = " "                           '消費税計算区分
                    End Select
                    .KASI_ZEIKBN = Space(2)                         '税区分
                    .KASI_JIGYO = Space(1)                          '事業区分

                    ' When the settings row gives no description, one is built from the last four
                    ' characters of the period start and end values, joined by "～" and followed by
                    ' the slip kind name from the work row.
                    .TEKIYOU = CStr(rowWk("C82_TEKIYOU")).Trim                '摘要
                    If (.TEKIYOU = "") Then
                        .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & CStr(rowWk("DENKU_RM")).Trim '摘要
                    End If

                    .GyakuSiwakeFlg = IsGyakuSiwake

                    '逆転仕訳
                    If (g_ShaSiwake(SiwakeCount).GyakuSiwakeFlg = True) Then
                        ' Runs after every field is set, so the swap exchanges the finished debit
                        ' and credit values.
                        Call GyakuSiwake(g_ShaSiwake(SiwakeCount))
                    End If
                End With


                ' Cleared so that only the first record of a group receives the "*" mark.
                IsSiwake = False                '集計対象フラグ


                'プログレスバーの表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / objDs.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' DoEvents lets the form process a Cancel click during the loop. On cancel, the
                ' array is already enlarged and the records written so far stay in it.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked = True Then                    'キャンセルがクリックされた場合
                    ReadWkData_Sha_4_Gokei = -100                           '戻り値をキャンセルに
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next i

            '最終レコードの伝票フラグを設定
            If (intRowCnt > 0) Then
                ' Applies the same last-record rule to the final group, which no later break would
                ' reach.
                If (intRowCnt = 1) Then
                    g_ShaSiwake(SiwakeCount).DENPYO_FL = "*"            '伝票フラグ
                Else
                    g_ShaSiwake(SiwakeCount).DENPYO_FL = " "            '伝票フラグ
                End If
            End If

            ReadWkData_Sha_4_Gokei = 0                   '読込OK

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message names the type and
            ' method where the exception was caught.
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & frame.GetMethod().ReflectedType.ToString() & vbCrLf _
                         & frame.GetMethod().Name
        Finally
            'DataSetの破棄
            Try
                ' Errors while disposing are swallowed so that they cannot replace the function's
                ' result or message.
                If (objDs Is Nothing = False) Then
                    objDs.Dispose()
                    objDs = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on every exit, including error, cancel and no data, so this step always ends at
            ' its full 100-point share.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

    End Function

    ''' <summary>
    ''' Chooses the credit-side tax calculation code, "1" or " ". For the slip and supplier-group
    ''' transfer kinds, SeiqSoto gives "1" only with a tax line, DenSoto and DenMeisaiSoto give " ",
    ''' DenUti gives "1", and any other handling gives " ". The day-group kind and every remaining
    ''' kind give "1". The result never depends on PI_IsGyakuSiwake, because both arms of each test
    ''' assign the same value, and under SeiqSoto both gunyZEI_SANSYUTU branches agree as well.
    ''' </summary>
    Private Function GetKasiZeiKeisan(ByVal PI_TenkiKbn As genmTenkiKbn _
                                     , ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                                     , ByVal PI_ZeidenFl As FKDef.genmZeidenFl _
                                     , ByVal PI_IsGyakuSiwake As Boolean) As String

        Dim RetZeiKeisan As String
        RetZeiKeisan = ""

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        If (gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou) Then
                            If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                                RetZeiKeisan = "1"
                            Else
                                If (PI_IsGyakuSiwake = True) Then
                                    RetZeiKeisan = " "
                                Else
                                    RetZeiKeisan = " "
                                End If
                            End If
                        Else
                            If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                                RetZeiKeisan = "1"
                            Else
                                If (PI_IsGyakuSiwake = True) Then
                                    RetZeiKeisan = " "
                                Else
                                    RetZeiKeisan = " "
                                End If
                            End If
                        End If
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = " "
                        Else
                            RetZeiKeisan = " "
                        End If
                    Case FKDef.genmTaxProcFl.DenUti
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = "1"
                        Else
                            RetZeiKeisan = "1"
                        End If
                    Case Else '内税
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = " "
                        Else
                            RetZeiKeisan = " "
                        End If
                End Select
            Case genmTenkiKbn.DayGrp
                If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                    RetZeiKeisan = "1"
                Else
                    If (PI_IsGyakuSiwake = True) Then
                        RetZeiKeisan = "1"
                    Else
                        RetZeiKeisan = "1"
                    End If
                End If
            Case Else
                If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                    RetZeiKeisan = "1"
                Else
                    If (PI_IsGyakuSiwake = True) Then
                        RetZeiKeisan = "1"
                    Else
                        RetZeiKeisan = "1"
                    End If
                End If
        End Select

        Return RetZeiKeisan

    End Function

    ''' <summary>
    ''' Chooses the debit-side tax calculation code with the same mapping as GetKasiZeiKeisan, so
    ''' the two return equal values for any input. Callers can therefore change one side's mapping
    ''' without touching the other.
    ''' </summary>
    Private Function GetKariZeiKeisan(ByVal PI_TenkiKbn As genmTenkiKbn _
                                     , ByVal PI_TaxProcFl As FKDef.genmTaxProcFl _
                                     , ByVal PI_ZeidenFl As FKDef.genmZeidenFl _
                                     , ByVal PI_IsGyakuSiwake As Boolean) As String

        Dim RetZeiKeisan As String
        RetZeiKeisan = ""

        Select Case PI_TenkiKbn
            Case genmTenkiKbn.Denpyo, genmTenkiKbn.ToriskGrp
                Select Case PI_TaxProcFl
                    Case FKDef.genmTaxProcFl.SeiqSoto
                        If (gunyZEI_SANSYUTU = FKDef.genmZeiSansyutu.Gyou) Then
                            If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                                RetZeiKeisan = "1"
                            Else
                                If (PI_IsGyakuSiwake = True) Then
                                    RetZeiKeisan = " "
                                Else
                                    RetZeiKeisan = " "
                                End If
                            End If
                        Else
                            If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                                RetZeiKeisan = "1"
                            Else
                                If (PI_IsGyakuSiwake = True) Then
                                    RetZeiKeisan = " "
                                Else
                                    RetZeiKeisan = " "
                                End If
                            End If
                        End If
                    Case FKDef.genmTaxProcFl.DenSoto, FKDef.genmTaxProcFl.DenMeisaiSoto
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = " "
                        Else
                            RetZeiKeisan = " "
                        End If
                    Case FKDef.genmTaxProcFl.DenUti
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = "1"
                        Else
                            RetZeiKeisan = "1"
                        End If
                    Case Else '内税
                        If (PI_IsGyakuSiwake = True) Then
                            RetZeiKeisan = " "
                        Else
                            RetZeiKeisan = " "
                        End If
                End Select
            Case genmTenkiKbn.DayGrp
                If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                    RetZeiKeisan = "1"
                Else
                    If (PI_IsGyakuSiwake = True) Then
                        RetZeiKeisan = "1"
                    Else
                        RetZeiKeisan = "1"
                    End If
                End If
            Case Else
                If (PI_ZeidenFl = FKDef.genmZeidenFl.ZeiLine) Then
                    RetZeiKeisan = "1"
                Else
                    If (PI_IsGyakuSiwake = True) Then
                        RetZeiKeisan = "1"
                    Else
                        RetZeiKeisan = "1"
                    End If
                End If
        End Select

        Return RetZeiKeisan

    End Function

    ''' <summary>
    ''' Turns a record into its reversed form: it negates both amounts and both taxes, then swaps
    ''' debit and credit amounts, taxes and tax calculation codes. For example, debit 1000 with tax
    ''' 0 and code " ", and credit 1000 with tax 80 and code "1", become debit -1000 with tax -80
    ''' and code "1", and credit -1000 with tax 0 and code " ". Account, sub-account and department
    ''' fields are not swapped.
    ''' </summary>
    Private Sub GyakuSiwake(ByRef P_SiwakeRec As gtypSiwakeRec)

        '逆仕訳を行う
        '仕訳金額を反転
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KARI_GAK * -1
        P_SiwakeRec.KASI_GAK = P_SiwakeRec.KASI_GAK * -1
        '仕訳消費税額を反転
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KARI_ZEI * -1
        P_SiwakeRec.KASI_ZEI = P_SiwakeRec.KASI_ZEI * -1
        '金額を逆転する
        Dim ChgKin As Decimal
        ChgKin = P_SiwakeRec.KARI_GAK
        P_SiwakeRec.KARI_GAK = P_SiwakeRec.KASI_GAK
        P_SiwakeRec.KASI_GAK = ChgKin
        '消費税額を逆転する
        ChgKin = P_SiwakeRec.KARI_ZEI
        P_SiwakeRec.KARI_ZEI = P_SiwakeRec.KASI_ZEI
        P_SiwakeRec.KASI_ZEI = ChgKin
        '消費税計算区分を逆転する
        Dim ChgZeiKeisan As String
        ChgZeiKeisan = P_SiwakeRec.KARI_ZEIKEISAN
        P_SiwakeRec.KARI_ZEIKEISAN = P_SiwakeRec.KASI_ZEIKEISAN
        P_SiwakeRec.KASI_ZEIKEISAN = ChgZeiKeisan

    End Sub

    ''' <summary>
    ''' Merges runs of consecutive records with the same debit account into the first record of each
    ''' run, which holds the run's total. The records after it have their debit fields blanked. A
    ''' run ends at a different debit account or at a DENPYO_FL of "*". For example, records 1 to 3
    ''' with accounts A, A, B and amounts 100, 200, 50 leave record 1 at 300, record 2 blank, and
    ''' record 3 at 50. Returns 0, or -255 with a message on an exception.
    ''' </summary>
    Private Function Fukugou_KariKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec _
                                     , ByRef PO_ErrMsg As String) As Integer

        Fukugou_KariKmk = -255

        Try
            Dim i As Integer
            Dim KariKmk As String
            Dim SetIndex As Integer
            Dim SetKin As Decimal
            Dim SetZei As Decimal

            PO_ErrMsg = ""

            ' The sentinel means no run is open yet, so the first record only opens a run and
            ' nothing is flushed.
            KariKmk = "*---Dummy---*"
            SetIndex = -1
            SetKin = 0
            SetZei = 0

            ' Element 0 is never examined. An array of length 0 or 1 leaves the loop empty and
            ' returns 0 unchanged.
            For i = 1 To PI_SiwakeRec.Length - 1

                If (PI_SiwakeRec(i).DENPYO_FL = "*" _
                 Or PI_SiwakeRec(i).KARI_KMK <> KariKmk) Then

                    ' Before a new run opens, the finished run's totals are written back into its
                    ' head record at SetIndex.
                    If (KariKmk <> "*---Dummy---*") Then
                        '集約損益用ダミーレコードの場合

                        '以前、ダミー計上が実行されていた場合は金額を設定したレコードに計上済み金額を設定する
                        With PI_SiwakeRec(SetIndex)
                            .KARI_GAK = SetKin
                            .KARI_ZEI = SetZei
                        End With
                    End If

                    With PI_SiwakeRec(i)
                        KariKmk = .KARI_KMK
                        SetIndex = i
                        SetKin = .KARI_GAK
                        SetZei = .KARI_ZEI

                        '税計算区分セット
                        '「逆仕訳されたデータか？」の判断を行う
                        If (.GyakuSiwakeFlg = False) Then
                            ' The head keeps its tax amount but loses its calculation code. For a
                            ' reversed record, the code now sits on the credit side after
                            ' GyakuSiwake, so that side is the one cleared.
                            .KARI_ZEIKEISAN = " "
                        Else
                            .KASI_ZEIKEISAN = " "
                        End If

                    End With
                Else
                    With PI_SiwakeRec(i)
                        'ダミーレコードに計上
                        SetKin = SetKin + .KARI_GAK
                        SetZei = SetZei + .KARI_ZEI

                        '同一勘定科目レコードは集約対象。クリアする。
                        .KARI_KMK = Space(4)
                        ' A folded record keeps its credit side but loses its debit account,
                        ' sub-account, amount and tax, since these now live in the head's totals.
                        .KARI_HJO = Space(4)
                        .KARI_GAK = 0
                        .KARI_ZEI = 0

                        '税計算区分セット  ＊＊＊実際には集約対象は空白にならない（念のため入れてみる）
                        '「逆仕訳されたデータか？」の判断を行う
                        If (.GyakuSiwakeFlg = False) Then
                            .KARI_ZEIKEISAN = " "
                        Else
                            .KARI_ZEIKEISAN = " "
                            .KASI_ZEIKEISAN = " "
                        End If

                    End With

                End If

            Next i

            ' The last run has no following break, so its totals are flushed here.
            If (KariKmk <> "*---Dummy---*") Then
                '集約損益用ダミーレコードの場合

                '以前、ダミー計上が実行されていた場合は金額を設定したレコードに計上済み金額を設定する
                With PI_SiwakeRec(SetIndex)
                    .KARI_GAK = SetKin
                    .KARI_ZEI = SetZei
                End With
            End If

            Fukugou_KariKmk = 0

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & frame.GetMethod().ReflectedType.ToString() & vbCrLf _
                         & frame.GetMethod().Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' Mirrors Fukugou_KariKmk on the credit side. It folds consecutive records with the same
    ''' credit account, splitting runs at "*", into the first record of each run. Because the reader
    ''' sorts by debit account rather than credit account, only credit accounts that happen to be
    ''' adjacent are merged. For example, credit accounts C, D, C stay three separate runs.
    ''' </summary>
    Private Function Fukugou_KasiKmk(ByRef PI_SiwakeRec() As gtypSiwakeRec _
                                     , ByRef PO_ErrMsg As String) As Integer

        Fukugou_KasiKmk = -255

        Try
            Dim i As Integer
            Dim KasiKmk As String
            Dim SetIndex As Integer
            Dim SetKin As Decimal
            Dim SetZei As Decimal

            PO_ErrMsg = ""

            KasiKmk = "*---Dummy---*"
            SetIndex = -1
            SetKin = 0
            SetZei = 0

            ' Starts at index 1 and reads DENPYO_FL in the same way, so it sees the same slip
            ' boundaries as the debit-side fold.
            For i = 1 To PI_SiwakeRec.Length - 1
                If (PI_SiwakeRec(i).DENPYO_FL = "*" _
                 Or PI_SiwakeRec(i).KASI_KMK <> KasiKmk) Then

                    If (KasiKmk <> "*---Dummy---*") Then
                        '集約損益用ダミーレコードの場合

                        '以前、ダミー計上が実行されていた場合は金額を設定したレコードに計上済み金額を設定する
                        With PI_SiwakeRec(SetIndex)
                            .KASI_GAK = SetKin
                            .KASI_ZEI = SetZei
                        End With
                    End If

                    With PI_SiwakeRec(i)
                        KasiKmk = .KASI_KMK
                        SetIndex = i
                        SetKin = .KASI_GAK
                        SetZei = .KASI_ZEI

                        '税計算区分セット
                        '「逆仕訳されたデータか？」の判断を行う
                        If (.GyakuSiwakeFlg = False) Then
                            ' For a reversed record, the credit-side code has moved to the debit
                            ' side, so the debit code is the one cleared.
                            .KASI_ZEIKEISAN = " "
                        Else
                            .KARI_ZEIKEISAN = " "
                        End If
                    End With
                Else
                    With PI_SiwakeRec(i)
                        'ダミーレコードに計上
                        SetKin = SetKin + .KASI_GAK
                        SetZei = SetZei + .KASI_ZEI

                        '同一勘定科目レコードは集約対象。クリアする。
                        .KASI_KMK = Space(4)
                        ' The folded record's credit fields are blanked after their amount and tax
                        ' are added to the head's running totals.
                        .KASI_HJO = Space(4)
                        .KASI_GAK = 0
                        .KASI_ZEI = 0

                        '税計算区分セット  ＊＊＊実際には集約対象は空白にならない（念のため入れてみる）
                        '「逆仕訳されたデータか？」の判断を行う
                        If (.GyakuSiwakeFlg = False) Then
                            .KASI_ZEIKEISAN = " "
                        Else
                            .KARI_ZEIKEISAN = " "
                            .KASI_ZEIKEISAN = " "
                        End If
                    End With
                End If

            Next i

            If (KasiKmk <> "*---Dummy---*") Then
                '集約損益用ダミーレコードの場合

                '以前、ダミー計上が実行されていた場合は金額を設定したレコードに計上済み金額を設定する
                With PI_SiwakeRec(SetIndex)
                    ' Writes the final credit run's totals into its head record, just as the
                    ' in-loop flush does at each break.
                    .KASI_GAK = SetKin
                    .KASI_ZEI = SetZei
                End With
            End If

            Fukugou_KasiKmk = 0

        Catch ex As Exception
            Dim trace As New System.Diagnostics.StackTrace()
            Dim frame As System.Diagnostics.StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & frame.GetMethod().ReflectedType.ToString() & vbCrLf _
                         & frame.GetMethod().Name
        Finally
        End Try

    End Function
End Module
