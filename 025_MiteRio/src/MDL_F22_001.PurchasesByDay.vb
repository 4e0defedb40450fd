' Reads the posted purchase journal work rows, sums them per slip date (and per department when
' department journaling is on) and per debit/credit combination, and appends one line per sum to
' the shared g_SirSiwake array. Each sum is joined to its C82_BUGYO day-group transfer settings,
' which supply the department, closing flag and description. One SQL statement does the grouping,
' and the loop then walks the sorted rows and treats a change of date or department as a new slip
' group. The first line of each group gets DENPYO_FL "*" and the other lines get " ". In
' red-transfer mode only non-black rows are read and their sums are negated.
Option Strict on
Option Explicit on

Partial Module MDL_F22_001

#Region "仕入伝表データ読み込み処理(日毎資金繰り)"
    '-----------------------------------------------------------------------------------
    '　機能：伝票情報のデータを読み込みます。(日毎資金繰り)
    '  引数：PI_frmSyori     : (I)処理中ダイアログ
    '      ：PI_IsAkaTenki   : (I)赤転機フラグ
    '      ：PO_ErrMsg       : (O)エラーメッセージ
    ' 戻値：0=正常終了、0以外=エラー
    '-----------------------------------------------------------------------------------
    Private Function ReadWkData_Sir_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                             ByVal PI_IsAkaTenki As Boolean, _
                                             ByRef PO_ErrMsg As String) As Integer

        ' The default result of -255 is what the caller gets when an exception is caught or when
        ' the adapter fails with anything other than Inv.
        ReadWkData_Sir_2_DayGrp = -255

        Dim Com01Err As Com01Def.Com01Err
        Dim dstSwk As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            Dim wSQL As String = ""

            wSQL += "SELECT "
            wSQL += " WK.* "
            wSQL += "FROM "
            wSQL += " ("
            wSQL += "SELECT "
            wSQL += " SW.DEN_YMD, "
            ' With department journaling off, the column is filled with a four-space constant, so
            ' the loop can still read M28_BUGYO_BMN. Because that value is the same on every row,
            ' groups then break on date alone.
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                wSQL += " SW.M28_BUGYO_BMN, "
            Else
                wSQL += " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            wSQL += " SW.DENKU_CD, "
            wSQL += " SW.DENKU_RM, "
            wSQL += " SW.ZEIDEN_FL, "
            wSQL += " SW.GENKAKE_FL, "
            wSQL += " SW.SUR_FUGO, "
            wSQL += " SW.TANKA_FUGO, "
            wSQL += " SW.KNG_FUGO, "
            wSQL += " SW.KARI_KMK, "
            wSQL += " SW.KASI_KMK, "
            wSQL += " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            wSQL += " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            wSQL += " BSM.KARI_HJO AS C82_KARI_HJO, "
            wSQL += " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            wSQL += " BSM.KARI_BMN AS C82_KARI_BMN, "
            wSQL += " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            wSQL += " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            wSQL += " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            wSQL += " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            wSQL += " BSM.KASI_HJO AS C82_KASI_HJO, "
            wSQL += " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            wSQL += " BSM.KASI_BMN AS C82_KASI_BMN, "
            wSQL += " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            wSQL += " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            wSQL += " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            wSQL += " BSM.TEKIYOU AS C82_TEKIYOU, "
            ' Red transfer negates every sum, so a group whose KIN adds up to 1000 is returned as
            ' -1000.
            If PI_IsAkaTenki = True Then
                wSQL += " SUM(SW.KIN) * -1 AS KIN, "
                wSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                wSQL += " SUM(SW.ZEI) * -1 AS ZEI, "
                wSQL += " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                wSQL += " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                wSQL += " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                wSQL += " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                wSQL += " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                wSQL += " SUM(SW.KIN) AS KIN, "
                wSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                wSQL += " SUM(SW.ZEI) AS ZEI, "
                wSQL += " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                wSQL += " SUM(SW.KARI_GAK) AS KARI_GAK, "
                wSQL += " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                wSQL += " SUM(SW.KASI_GAK) AS KASI_GAK, "
                wSQL += " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            wSQL += "FROM "
            wSQL += " WF22_SIWAKE_SIR AS SW "
            ' The inner join drops any slip type that has no C82_BUGYO row for this company and
            ' the day-group transfer kind. Single quotes in the company code are doubled so they
            ' stay inside the literal.
            wSQL += " INNER JOIN C82_BUGYO AS BSM ON "
            wSQL += "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            wSQL += "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            wSQL += "   BSM.TENKI_KBN = " & genmTenkiKbn.DayGrp & ") "
            wSQL += "WHERE "
            ' Only posted rows are read, and tax slips already created by consumption tax or
            ' combined-method processing are excluded.
            wSQL += " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            '消費税転記済み
            wSQL += " NOT (SW.TAX_PROC_FL IN ( " & FKDef.genmTaxProcFl.DenSoto & ", " & FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND " _
                       & "SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            '赤黒データ区分
            If (PI_IsAkaTenki = True) Then
                ' Any DATA_KBN other than 0 counts as red.
                wSQL += " SW.DATA_KBN <> " & enmDataKbn.Real & " "                          '赤データのみ抽出
            Else
                wSQL += " SW.DATA_KBN = " & enmDataKbn.Real & " "                           '黒データのみ抽出
            End If
            ' Every non-aggregated select column must be listed here. The department column is
            ' added only when it is a real column, because the SPACE(4) constant needs no
            ' grouping.
            wSQL += "GROUP BY "
            wSQL += " SW.DEN_YMD, "
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                wSQL += " SW.M28_BUGYO_BMN, "
            End If
            wSQL += " SW.DENKU_CD, "
            wSQL += " SW.DENKU_RM, "
            wSQL += " SW.ZEIDEN_FL, "
            wSQL += " SW.GENKAKE_FL, "
            wSQL += " SW.SUR_FUGO, "
            wSQL += " SW.TANKA_FUGO, "
            wSQL += " SW.KNG_FUGO, "
            wSQL += " SW.KARI_KMK, "
            wSQL += " SW.KASI_KMK, "
            wSQL += " BSM.KESSAN_FL, "
            wSQL += " BSM.KARI_HJO_FL, "
            wSQL += " BSM.KARI_HJO, "
            wSQL += " BSM.KARI_BMN_FL, "
            wSQL += " BSM.KARI_BMN, "
            wSQL += " BSM.KARI_ZEIKEISAN, "
            wSQL += " BSM.KARI_ZEIKBN, "
            wSQL += " BSM.KARI_JIGYO, "
            wSQL += " BSM.KASI_HJO_FL, "
            wSQL += " BSM.KASI_HJO, "
            wSQL += " BSM.KASI_BMN_FL, "
            wSQL += " BSM.KASI_BMN, "
            wSQL += " BSM.KASI_ZEIKEISAN, "
            wSQL += " BSM.KASI_ZEIKBN, "
            wSQL += " BSM.KASI_JIGYO, "
            wSQL += " BSM.TEKIYOU "
            wSQL += ") AS WK "
            wSQL += "WHERE "
            ' The zero check runs in the outer query because it tests the summed values. For
            ' example, a +500 line and a -500 line in the same group cancel out, and the group is
            ' dropped.
            wSQL += " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            wSQL += "ORDER BY "
            If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then
                ' Date, and department when present, must lead the sort so that all rows of one
                ' group arrive together; the break test in the loop relies on this.
                wSQL += " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                wSQL += " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            dstSwk = New DataSet
            ' Ok carries on, Inv returns 15 with an empty message, and any other result leaves
            ' -255 with a read-failure message.
            Com01Err = gcnnMain.ExecuteAdapter(wSQL, dstSwk, "")

            Select Case Com01Err
                Case Com01Def.Com01Err.Ok
                    '正常終了
                Case Com01Def.Com01Err.Inv
                    Return 15
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Function
            End Select


            '元配列で新配列を作成する
            Dim wIdx As Integer = g_SirSiwake.Length - 1
            ' The array grows by the row count and keeps its existing lines, so g_SirSiwake must
            ' already be an array (possibly empty) when this runs. wIdx starts at the current last
            ' index and is incremented before each write. For example, a length of 10 with 4 rows
            ' gives an upper bound of 13, and the rows land in slots 10 to 13.
            ReDim Preserve g_SirSiwake(wIdx + dstSwk.Tables(0).Rows.Count)


            '-------------------------------------------------------------------------------
            'ブレーク情報の初期化
            Dim BrkKey As New typGrpKey
            ' Marker values so that the first row starts a new group.
            BrkKey.DEN_YMD = "*---Dummy---*"                                                        '伝票日付
            BrkKey.BUKA_BUGYO_BMN = "*---Dummy---*"                                                 '部課部門


            ' PageGyoSuu counts the lines written in the current group, and IsChgPge is true only
            ' for the first line after a break.
            Dim PageGyoSuu As Integer = 0                                                           '行数（ページカウント）
            Dim IsChgPge As Boolean = False                                                         '改ページの要否（発生サイクルITEMのブレイク判定）
            Dim IsGyakuSiwake As Boolean                                                            '逆仕訳フラグ


            For dRecIdx As Integer = 0 To dstSwk.Tables(0).Rows.Count - 1

                'レコード読み込み
                Dim wRow As DataRow = dstSwk.Tables(0).Rows(dRecIdx)
                With wRow

                    '-------------------------------------------------------------------------------
                    'ブレイク判定
                    If (CStr(.Item("DEN_YMD")).Trim = BrkKey.DEN_YMD) _
                        AndAlso (CStr(.Item("M28_BUGYO_BMN")).Trim = BrkKey.BUKA_BUGYO_BMN) Then


                        '今回レコードのｷｰと前回レコードのｷｰが一致
                        '-------------------------------------------------------------------------------
                    Else
                        ' A break: the date or department differs from the previous row.
                        IsChgPge = True

                        'ブレイク項目の格納
                        BrkKey.DATA_NO = 0                                                              'データ№(実際には連番で振り直し)
                        ' Every group uses the total slip number and data number 0. The -1 tax
                        ' processing value is later passed to GetKariZeiKeisan.
                        BrkKey.DEN_NO = C_DEN_NO_TOTAL                                                  '伝票№
                        BrkKey.DEN_YMD = CStr(.Item("DEN_YMD")).Trim                                    '伝票日付
                        BrkKey.TORISK_CD = ""                                                           '取引先コード
                        BrkKey.TAX_PROC_FL = CType(-1, FKDef.genmTaxProcFl)                             '消費税計算処理区分
                        BrkKey.TORISK_BUGYO_HJO = ""                                                    '部課補助科目
                        BrkKey.BUKA_BUGYO_BMN = CStr(.Item("M28_BUGYO_BMN")).Trim                       '部課部門

                        ' This closes the previous group by rewriting DENPYO_FL on its last line;
                        ' wIdx still points at that line because it is incremented only after this
                        ' block. A one-line group keeps "*", since its only line was also its
                        ' first line, and a longer group ends with " ".
                        If (PageGyoSuu > 0) Then
                            '伝票-行数印字フラグの設定
                            If (PageGyoSuu = 1) Then                                                    '行数が１の場合
                                g_SirSiwake(wIdx).DENPYO_FL = "*"                                       '合計印字有り
                            Else
                                g_SirSiwake(wIdx).DENPYO_FL = " "                                       '合計印字無し
                            End If
                        End If

                        '-------------------------------------------------------------------------------
                        PageGyoSuu = 0

                    End If

                    '逆仕訳フラグの設定
                    If (CInt(.Item("SUR_FUGO")) * CInt(.Item("TANKA_FUGO"))) = -1 Then              '数量・単価の符号が異なる場合
                        ' A product of -1 means that one sign is 1 and the other is -1. For
                        ' example, SUR_FUGO 1 with TANKA_FUGO -1 marks a reverse entry.
                        IsGyakuSiwake = True
                    ElseIf CInt(.Item("SUR_FUGO")) = 0 _
                        AndAlso CInt(.Item("TANKA_FUGO")) = 0 _
                        AndAlso CInt(.Item("KNG_FUGO")) = -1 Then                                   '数量・単価ゼロで金額符号が異なる場合
                        ' With both quantity and unit price signs at zero, a negative amount sign
                        ' alone decides.
                        IsGyakuSiwake = True
                    Else
                        IsGyakuSiwake = False
                    End If

                    ' This moves to the next slot reserved by the ReDim and counts the line in its
                    ' group.
                    wIdx += 1
                    PageGyoSuu += 1
                    With g_SirSiwake(wIdx)
                        '改ページする場合、＊設定
                        If (IsChgPge = True) Then
                            .DENPYO_FL = "*"
                        Else
                            .DENPYO_FL = " "
                        End If

                        .KESSAN_FL = CStr(wRow.Item("C82_KESSAN_FL"))
                        .DATA_NO = BrkKey.DATA_NO                                                   'データ№(実際には連番で振り直し)
                        .DENPYO_YMD = BrkKey.DEN_YMD                                                '伝票日付
                        .DENPYO_NO = BrkKey.DEN_NO                                                  '伝票№
                        .KARI_KMK = CStr(wRow.Item("KARI_KMK"))                                     '借方科目
                        ' Sub-accounts are always blank. When the C82 flag is 1, the department
                        ' comes from the group key and is left-padded to four characters; for
                        ' example, "12" becomes "  12".
                        .KARI_HJO = CStr(Space(4))                                                  '借方補助科目
                        If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then                          '仕訳部門ありの場合
                            If (CInt(wRow.Item("C82_KARI_BMN_FL")) = 1) Then
                                .KARI_BMN = BrkKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)                   '部課部門
                            Else
                                .KARI_BMN = CStr(wRow.Item("C82_KARI_BMN"))
                            End If
                        Else
                            .KARI_BMN = CStr(Space(4))                                              '借方部門
                        End If
                        .KARI_GAK = CDec(wRow.Item("KARI_GAK"))                                     '借方金額
                        .KARI_ZEI = CDec(wRow.Item("KARI_ZEI"))                                     '借方税額

                        ' Only the debit side gets a computed tax calculation method; the credit
                        ' side is fixed to a single space below.
                        .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, BrkKey.TAX_PROC_FL, CType(CInt(wRow.Item("ZEIDEN_FL")), FKDef.genmZeidenFl), IsGyakuSiwake) '借方税計算方式
                        .KARI_ZEIKBN = Space(2)                                                     '仮受税区分
                        .KARI_JIGYO = Space(1)                                                      '借方事業分量配賦
                        .KASI_KMK = CStr(wRow.Item("KASI_KMK"))                                     '貸方科目
                        .KASI_HJO = CStr(Space(4))                                                  '貸方補助科目
                        If (gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari) Then                          '仕訳部門ありの場合
                            If (CInt(wRow.Item("C82_KASI_BMN_FL")) = 1) Then
                                .KASI_BMN = BrkKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)                   '部課部門
                            Else
                                .KASI_BMN = CStr(wRow.Item("C82_KASI_BMN"))
                            End If
                        Else
                            .KASI_BMN = CStr(Space(4))                                              '貸方部門
                        End If
                        .KASI_GAK = CDec(wRow.Item("KASI_GAK"))                                     '貸方金額
                        .KASI_ZEI = CDec(wRow.Item("KASI_ZEI"))                                     '貸方税額

                        .KASI_ZEIKEISAN = " "                                                       '貸方税計算方式
                        .KASI_ZEIKBN = CStr(Space(2))                                               '前受税区分
                        .KASI_JIGYO = CStr(Space(1))                                                '貸方事業分量配賦
                        .TEKIYOU = CStr(wRow.Item("C82_TEKIYOU")).Trim                              '摘要
                        ' An empty C82 description is replaced by the slip date formatted with the
                        ' SLASH_YMD type, a space, and the trimmed DENKU_RM.
                        If (.TEKIYOU = "") Then
                            .TEKIYOU = ToYMDFormat(BrkKey.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & " " & _
                                       CStr(wRow.Item("DENKU_RM")).Trim
                        End If

                        ' The flag is stored first, and GyakuSiwake runs after all the fields are
                        ' filled, so it works on the complete line.
                        .GyakuSiwakeFlg = IsGyakuSiwake
                        '逆仕訳
                        If g_SirSiwake(wIdx).GyakuSiwakeFlg = True Then
                            GyakuSiwake(g_SirSiwake(wIdx))                                          '逆仕訳処理
                        End If
                    End With

                    ' Resetting here gives the remaining lines of the same group a DENPYO_FL of "
                    ' ".
                    IsChgPge = False


                    '進捗状況モニター
                    PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                             m_Step_ReadWk.PbrVal + CInt(((dRecIdx + 1) * 100) / (dstSwk.Tables(0).Rows.Count)), _
                                             m_Step_ReadWk.PbrMax)
                    ' The progress value is PbrVal plus the share of rows done; for example, row 3
                    ' of 4 adds 75. DoEvents lets the dialog repaint and register a cancel click
                    ' before CancelClicked is checked.
                    System.Windows.Forms.Application.DoEvents()
                    If (PI_frmSyori.CancelClicked = True) Then
                        ' A cancel returns -100, and the lines already written stay in
                        ' g_SirSiwake.
                        ReadWkData_Sir_2_DayGrp = -100
                        PO_ErrMsg = "処理を中止しました。"
                        Exit Function
                    End If
                End With
            Next dRecIdx

            '-------------------------------------------------------------------------------
            '最終レコードの処理
            '-------------------------------------------------------------------------------
            If (PageGyoSuu > 0) Then

                '伝票-行数印字フラグの設定
                If (PageGyoSuu = 1) Then                                                        '行数が１の場合
                    ' The last group has no following break, so it is closed here by the same rule
                    ' used inside the loop.
                    g_SirSiwake(wIdx).DENPYO_FL = "*"                                           '合計印字有り
                Else
                    g_SirSiwake(wIdx).DENPYO_FL = " "                                           '合計印字無し
                End If

            End If


            ' 0 signals success to the caller.
            ReadWkData_Sir_2_DayGrp = 0

        Catch ex As Exception
            ' The message joins the exception text with the type and method name taken from the
            ' current stack frame, which is this function.
            Dim st As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            ' The Finally block runs on every exit, including the Inv return, a cancel and a
            ' caught exception. Errors while disposing the DataSet are ignored.
            Try
                If (Not dstSwk Is Nothing) Then
                    dstSwk.Dispose()
                    dstSwk = Nothing
                End If
            Catch ex As Exception
            End Try

            '進捗状況モニター
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' PbrVal moves on by this step's full 100 whatever the outcome, so the next step's
            ' progress starts after this step's range.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function
#End Region

End Module
