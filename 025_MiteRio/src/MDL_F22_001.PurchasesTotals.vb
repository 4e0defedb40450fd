' Reads the purchase journal work table summed per department, voucher type and account
' combination, joined with the company's total-mode transfer settings in C82_BUGYO, and appends
' one entry per result row to the shared array g_SirSiwake. Rows are ordered so that each
' department forms a consecutive group, and the first entry of each group gets DENPYO_FL "*". In
' reversal mode (PI_IsAkaTenki) it reads non-real data rows and negates every sum. The return
' value is 0 on success, 15 when the adapter reports Inv, -100 on cancel and -255 on any other
' failure. g_SirSiwake must already exist, because its Length sets where the new entries start.
Option Strict Off
Option Explicit On
Partial Module MDL_F22_001

#Region "変数定義"
    '--------------------------------------------------------------------------------
    '   変数定義
    '--------------------------------------------------------------------------------
#End Region

#Region "ワークデーター仕訳（仕入・科目明細別合計）"
    ' 機能    : 奉行仕訳ワーク(仕入・科目明細別合計)を読む
    ' 返り値  : 0 = 正常終了
    '           0以外 = エラー
    ' 機能説明: 
    ' 備考    : 
    '
    ' 引数    : PI_frmSyori - (I/ )進捗表示フォーム
    '           PI_Dbcn     - (I/ )ＤＢ接続
    '           PO_ErrMsg   - (I/ )処理を中止した理由(スペースはエラーではない)
    Private Function ReadWkData_Sir_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, _
                                            ByVal PI_IsAkaTenki As Boolean, _
                                            ByRef PO_ErrMsg As String) As Integer

        '関数名 ReadWkData_Sir_4_Gokei

        Dim nRsCount As Integer
        Dim typGrpKeyOld As typGrpKey
        Dim sSql As String
        Dim bGroupStart As Boolean
        Dim nRow As Integer
        Dim KarIdx As Integer
        Dim dsWkSiwake As DataSet = Nothing
        Dim row As DataRow

        Dim IsGyakuSiwakeFlg As Boolean

        Try

            ' Defaults to -255 so that any early exit or exception without an explicit code still
            ' returns nonzero.
            ReadWkData_Sir_4_Gokei = -255
            PO_ErrMsg = ""

            sSql = ""
            sSql = sSql & "SELECT "
            sSql = sSql & " WK.* "
            sSql = sSql & "FROM "
            sSql = sSql & " ("
            sSql = sSql & "SELECT "
            ' Without department splitting, a constant of four spaces is selected, so later reads
            ' of M28_BUGYO_BMN still work and every row trims to the same key, forming one group.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_BUGYO_BMN, "
            Else
                sSql = sSql & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            sSql = sSql & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            sSql = sSql & " BSM.KARI_HJO AS C82_KARI_HJO, "
            sSql = sSql & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            sSql = sSql & " BSM.KARI_BMN AS C82_KARI_BMN, "
            sSql = sSql & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            sSql = sSql & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            sSql = sSql & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            sSql = sSql & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            sSql = sSql & " BSM.KASI_HJO AS C82_KASI_HJO, "
            sSql = sSql & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            sSql = sSql & " BSM.KASI_BMN AS C82_KASI_BMN, "
            sSql = sSql & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            sSql = sSql & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            sSql = sSql & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            sSql = sSql & " BSM.TEKIYOU AS C82_TEKIYOU, "
            ' In reversal mode each sum is negated, e.g. a summed KIN of 1000 is returned as
            ' -1000, so the entries offset the earlier postings.
            If PI_IsAkaTenki = True Then
                sSql = sSql & " SUM(SW.KIN) * -1 AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) * -1 AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                sSql = sSql & " SUM(SW.KIN) AS KIN, "
                sSql = sSql & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                sSql = sSql & " SUM(SW.ZEI) AS ZEI, "
                sSql = sSql & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                sSql = sSql & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                sSql = sSql & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                sSql = sSql & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                sSql = sSql & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            sSql = sSql & "FROM "
            sSql = sSql & " WF22_SIWAKE_SIR AS SW "
            ' The inner join drops work rows whose DENKU_CD has no C82 setting for this company
            ' with the total transfer kind; single quotes in the company code are doubled for the
            ' SQL literal.
            sSql = sSql & " INNER JOIN C82_BUGYO AS BSM ON "
            sSql = sSql & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            sSql = sSql & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            sSql = sSql & "   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "

            sSql = sSql & "WHERE "
            ' Only rows with KEIJO_FL 1 are taken, and tax-slip rows (ZEIDEN_FL 1) are excluded
            ' when TAX_PROC_FL is 1 or 3.
            sSql = sSql & " SW.KEIJO_FL = " & 1 & " AND "
            sSql = sSql & " NOT (SW.TAX_PROC_FL IN ( " & 1 & ", " & 3 & ") AND " & _
                                 "SW.ZEIDEN_FL = " & 1 & ") AND "

            ' Reversal reads every DATA_KBN other than Real; normal mode reads only Real rows.
            If PI_IsAkaTenki = True Then
                sSql = sSql & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                sSql = sSql & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' The GROUP BY list repeats every non-summed column of the select, leaving out the
            ' department when it is the constant.
            sSql = sSql & "GROUP BY "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " SW.M28_BUGYO_BMN, "
            End If
            sSql = sSql & " SW.DENKU_CD, "
            sSql = sSql & " SW.DENKU_RM, "
            sSql = sSql & " SW.ZEIDEN_FL, "
            sSql = sSql & " SW.GENKAKE_FL, "
            sSql = sSql & " SW.SUR_FUGO, "
            sSql = sSql & " SW.TANKA_FUGO, "
            sSql = sSql & " SW.KNG_FUGO, "
            sSql = sSql & " SW.KARI_KMK, "
            sSql = sSql & " SW.KASI_KMK, "
            sSql = sSql & " BSM.KESSAN_FL, "
            sSql = sSql & " BSM.KARI_HJO_FL, "
            sSql = sSql & " BSM.KARI_HJO, "
            sSql = sSql & " BSM.KARI_BMN_FL, "
            sSql = sSql & " BSM.KARI_BMN, "
            sSql = sSql & " BSM.KARI_ZEIKEISAN, "
            sSql = sSql & " BSM.KARI_ZEIKBN, "
            sSql = sSql & " BSM.KARI_JIGYO, "
            sSql = sSql & " BSM.KASI_HJO_FL, "
            sSql = sSql & " BSM.KASI_HJO, "
            sSql = sSql & " BSM.KASI_BMN_FL, "
            sSql = sSql & " BSM.KASI_BMN, "
            sSql = sSql & " BSM.KASI_ZEIKEISAN, "
            sSql = sSql & " BSM.KASI_ZEIKBN, "
            sSql = sSql & " BSM.KASI_JIGYO, "
            sSql = sSql & " BSM.TEKIYOU "
            sSql = sSql & ") AS WK "
            sSql = sSql & "WHERE "
            ' Groups whose four debit and credit amounts all sum to zero are dropped; KIN, ZEIOFF,
            ' ZEI and IKKATUZEI are not checked.
            sSql = sSql & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            ' Sorting by department first is required, because the loop starts a new group only
            ' when the department differs from the previous row.
            sSql = sSql & "ORDER BY "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                sSql = sSql & " WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                sSql = sSql & " WK.KASI_KMK, WK.DENKU_CD "
            End If

            dsWkSiwake = New DataSet
            ' Inv returns 15 with no message; any other failure leaves -255 and sets the message.
            Select Case gcnnMain.ExecuteAdapter(sSql, dsWkSiwake, "")
                Case Com01Def.Com01Err.Inv
                    ReadWkData_Sir_4_Gokei = 15
                    Exit Function
                Case Com01Def.Com01Err.Ok
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(仕入)の読み込みに失敗しました。"
                    Exit Function
            End Select

            '仕入の仕訳ワークデータを配列に追加する

            nRow = g_SirSiwake.Length - 1
            ' Grows the array by the row count while keeping the entries already there, e.g. 3
            ' existing entries (nRow 2) plus 5 rows give an upper bound of 7, so the new entries
            ' fill indices 3 to 7.
            ReDim Preserve g_SirSiwake(nRow + dsWkSiwake.Tables(0).Rows.Count)

            ' The dummy key can never equal a trimmed department code, so the first row always
            ' starts a group.
            typGrpKeyOld.BUKA_BUGYO_BMN = "*---Dummy---*" '警告を避けるためのダミーデータ
            KarIdx = 0
            bGroupStart = False
            'ワークデータの読み込みループ
            For nRsCount = 0 To dsWkSiwake.Tables(0).Rows.Count - 1

                row = dsWkSiwake.Tables(0).Rows(nRsCount)

                '奉行コードが切り替わったら、合計行を追加する
                If CStr(row("M28_BUGYO_BMN")).Trim() <> typGrpKeyOld.BUKA_BUGYO_BMN Then
                    bGroupStart = True

                    ' Every entry in a group shares this total-row header: data number 0, the
                    ' total voucher number and the trimmed end date; TAX_PROC_FL -1 is what
                    ' GetKariZeiKeisan receives for these rows.
                    typGrpKeyOld.DATA_NO = 0
                    typGrpKeyOld.DEN_NO = C_DEN_NO_TOTAL
                    typGrpKeyOld.DEN_YMD = g_sDenYmdTo.Trim()
                    typGrpKeyOld.TORISK_CD = ""
                    typGrpKeyOld.TAX_PROC_FL = -1
                    typGrpKeyOld.TORISK_BUGYO_HJO = ""
                    typGrpKeyOld.BUKA_BUGYO_BMN = CStr(row("M28_BUGYO_BMN")).Trim()

                    ' Before the new group begins, the last entry of the previous group gets "*"
                    ' when that group had only one entry, otherwise " ".
                    If KarIdx > 0 Then
                        If KarIdx = 1 Then
                            g_SirSiwake(nRow).DENPYO_FL = "*"
                        Else
                            g_SirSiwake(nRow).DENPYO_FL = " "
                        End If
                    End If

                    KarIdx = 0
                End If

                ' A row counts as a reverse entry when quantity and price signs differ (1 × -1 =
                ' -1), or when both signs are 0 and the amount sign is -1.
                If (CInt(row("SUR_FUGO")) * CInt(row("TANKA_FUGO"))) = -1 Then       '数量と単価の符号が異なる場合
                    '単価が減少
                    IsGyakuSiwakeFlg = True
                ElseIf CInt(row("SUR_FUGO")) = 0 AndAlso CInt(row("TANKA_FUGO")) = 0 _
                    AndAlso CInt(row("KNG_FUGO")) = -1 Then
                    '単価と数量が０で金額が減少している場合、単価と数量は減少したとする
                    IsGyakuSiwakeFlg = True
                Else
                    IsGyakuSiwakeFlg = False
                End If
                nRow = nRow + 1
                KarIdx = KarIdx + 1

                With g_SirSiwake(nRow)
                    If bGroupStart Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    '会計年度決算中フラグ
                    .KESSAN_FL = CStr(row("C82_KESSAN_FL"))

                    .DATA_NO = typGrpKeyOld.DATA_NO
                    .DENPYO_YMD = typGrpKeyOld.DEN_YMD
                    .DENPYO_NO = typGrpKeyOld.DEN_NO
                    .KARI_KMK = CStr(row("KARI_KMK"))
                    .KARI_HJO = Space(4)
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        '[仕訳部門フラグ]1:すべて振替伝票の部分を出力
                        If CInt(row("C82_KARI_BMN_FL")) = 1 Then
                            ' With flag 1 the group's department code is used, right-aligned to
                            ' four characters, e.g. "12" becomes "  12".
                            .KARI_BMN = typGrpKeyOld.BUKA_BUGYO_BMN.Trim().PadLeft(4)
                        Else
                            .KARI_BMN = CStr(row("C82_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    .KARI_GAK = CDec(row("KARI_GAK"))
                    .KARI_ZEI = CDec(row("KARI_ZEI"))
                    ' Only the debit side derives a tax calculation code; the credit side is set
                    ' to a blank below.
                    .KARI_ZEIKEISAN = GetKariZeiKeisan(g_nSirTenkiKbn, typGrpKeyOld.TAX_PROC_FL, CInt(row("ZEIDEN_FL")), IsGyakuSiwakeFlg)
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    .KASI_KMK = CStr(row("KASI_KMK"))
                    .KASI_HJO = Space(4)
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        '[仕訳部門フラグ]1:すべて振替伝票の部分を出力
                        If CInt(row("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = typGrpKeyOld.BUKA_BUGYO_BMN.Trim().PadLeft(4)
                        Else
                            .KASI_BMN = CStr(row("C82_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_GAK = CDec(row("KASI_GAK"))
                    .KASI_ZEI = CDec(row("KASI_ZEI"))
                    .KASI_ZEIKEISAN = " "
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    .TEKIYOU = CStr(row("C82_TEKIYOU")).Trim
                    If .TEKIYOU = "" Then
                        ' When the master has no description, it is built from the last four
                        ' characters of the from and to dates, joined by "～", then a space and the
                        ' trimmed voucher type name.
                        .TEKIYOU = Right(g_sDenYmdFr, 4) + "～" + Right(g_sDenYmdTo, 4) + " " + CStr(row("DENKU_RM")).Trim
                    End If

                    .GyakuSiwakeFlg = IsGyakuSiwakeFlg

                    ' GyakuSiwake is called only after every field of the entry is filled, so it
                    ' works on the final values.
                    If g_SirSiwake(nRow).GyakuSiwakeFlg Then
                        GyakuSiwake(g_SirSiwake(nRow))
                    End If

                End With

                ' Clearing the flag here leaves "*" only on the first entry of each group.
                bGroupStart = False

                ' Progress is the step's base value plus the percentage of rows done, e.g. row 5
                ' of 20 adds 25.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((nRsCount + 1) * 100) / _
                                         dsWkSiwake.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)
                Application.DoEvents()
                ' On cancel the function returns -100, and the Finally block still disposes the
                ' data set and advances the progress bar.
                If PI_frmSyori.CancelClicked Then
                    ReadWkData_Sir_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next

            ' Closes the last group the same way, since no following row triggers the check inside
            ' the loop.
            If KarIdx > 0 Then
                If KarIdx = 1 Then
                    g_SirSiwake(nRow).DENPYO_FL = "*"
                Else
                    g_SirSiwake(nRow).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Sir_4_Gokei = 0

        Catch ex As Exception
            ' The return value stays -255, and the message adds the type and method name from the
            ' current stack frame.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message + vbCrLf + vbCrLf + sf.GetMethod().ReflectedType.ToString() + vbCrLf + sf.GetMethod().Name

        Finally
            Try
                If dsWkSiwake IsNot Nothing Then
                    dsWkSiwake.Dispose()
                    dsWkSiwake = Nothing
                End If
            Catch ex As Exception

            End Try
            ' Runs on success, error and cancel alike, moving the base value past this step's
            ' 100-point band so the next step starts after it.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                    m_Step_ReadWk.PbrVal, _
                                    m_Step_ReadWk.PbrMax)
        End Try

    End Function
#End Region

End Module
