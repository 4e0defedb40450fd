' Reads the sales journal work table for slip-style transfer, joined with the transfer master for
' the current company, and appends one journal line per summed group to the shared g_UriSiwake
' array. The SQL sums amounts per slip and account setup, negating them for red/black transfer,
' and drops groups whose four debit/credit amounts are all zero. Rows arrive ordered by date and
' DATA_NO, so a change of DATA_NO starts a new slip: its header values are held in wkTypGrpKey and
' copied into each of its lines, and the slip's first line is marked "*" in DENPYO_FL. Sub
' account, department, credit tax calculation and description are chosen per line from master
' flags and module settings, and reversed entries are passed to GyakuSiwake. Progress is reported
' to the processing form per row, which also allows cancelling, and m_Step_ReadWk.PbrVal advances
' by 100 whatever the outcome.
Option Strict Off
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Imports CASTCom
Imports CARTCom
Imports CARTDBCom

Partial Module MDL_F22_001

    '-----------------------------------------------------------------------------------------------

    '赤黒転記区分

    '摘要区分

    '-----------------------------------------------------------------------------------------------
    '機能：    奉行仕訳ワーク(売上掛)を読み込む
    '
    '引数：    PI_IsAkaTenki   ==> 赤黒で転記するかどうか(True:赤黒で転記する)
    '          PO_ErrMsg       <== エラーメッセージ
    '
    '戻値：    0               ==> 正常
    '          <0              ==> 処理中止
    '          15              ==> 対象データ無し
    '
    '備考：
    '-----------------------------------------------------------------------------------------------
    Private Function ReadWkData_Uri_1_Denpyo(ByRef PI_frmSyori As FRM_COM09_001,
                                           ByVal PI_IsAkaTenki As Boolean,
                                           ByRef PO_ErrMsg As String) As Integer

        ' Result of ExecuteAdapter: Ok goes on to the row loop, Inv means no rows, and any other
        ' value is treated as a read failure.
        Dim msgbox_side As Com01Def.Com01Err
        ' Stays -255 when the read fails or an exception is caught; it becomes 15 for no data,
        ' -100 on cancel, and 0 only after every row has been written.
        Dim iRet As Integer = -255
        Dim strSQL As String

        Dim myDS As DataSet = Nothing
        Dim myDR As DataRow

        'ヘッダレコードを構成するフィールド
        Dim iSubWkIdx As Integer
        ' Number of lines written so far for the current slip, used at each slip change and after
        ' the loop to set the DENPYO_FL of that slip's last line.
        Dim iMeisaiCnt As Integer

        ' Header values of the slip being written, copied into every line of that slip.
        Dim wkTypGrpKey As typGrpKey        'F22仕訳(売上掛)で改行するキー
        ' True only while writing the first row after a DATA_NO change, so that line alone is
        ' marked "*".
        Dim bHeadSet As Boolean
        Dim i As Integer

        ' Set per row from the quantity, unit price and amount signs, and decides both the credit
        ' tax calculation and whether GyakuSiwake is applied.
        Dim bIsGyakusiwake As Boolean

        '1行目データ作成までの初期化処理

        Try

            ' Cleared first so a caller sees an empty message on success.
            PO_ErrMsg = ""

            '奉行仕訳ワーク(売上掛)から対象データを取得------------------------------------------------------
            strSQL = ""
            ' The outer SELECT wraps a grouped subquery so that the summed amounts can be filtered
            ' after aggregation.
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " WK.* "
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " ("
            strSQL = strSQL & "SELECT "
            strSQL = strSQL & " SW.DATA_NO, "           'データNo
            strSQL = strSQL & " SW.DEN_YMD, "           '伝票日付
            strSQL = strSQL & " SW.TEKI_NM1, "          '摘要名(漢字1)
            strSQL = strSQL & " SW.TEKI_NM2, "          '摘要名(漢字2)
            strSQL = strSQL & " SW.DEN_NO, "            '伝票番号
            strSQL = strSQL & " SW.TOKSK_CD, "          '取先コード
            strSQL = strSQL & " SW.TAX_PROC_FL, "       '消費税処理区分
            strSQL = strSQL & " SW.M32_BUGYO_HJO, "     '補助
            strSQL = strSQL & " SW.M28_BUGYO_BMN, "     '部門
            strSQL = strSQL & " SW.DENKU_CD, "          '伝区CD
            strSQL = strSQL & " SW.DENKU_RM, "          '伝区名
            strSQL = strSQL & " SW.ZEIDEN_FL, "         '税抜伝票フラグ
            strSQL = strSQL & " SW.GENKAKE_FL, "        '現掛区分
            strSQL = strSQL & " SW.SUR_FUGO, "          '数量符号
            strSQL = strSQL & " SW.TANKA_FUGO, "        '単価符号
            strSQL = strSQL & " SW.KNG_FUGO, "          '金額符号
            strSQL = strSQL & " SW.KARI_KMK, "          '借方科目コード
            strSQL = strSQL & " SW.KASI_KMK, "          '貸方科目コード
            strSQL = strSQL & " BSM.KESSAN_FL AS C82_KESSAN_FL, "               '決算修正区分
            strSQL = strSQL & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "           '借方補助科目フラグ
            strSQL = strSQL & " BSM.KARI_HJO AS C82_KARI_HJO, "                 '借方補助科目項目
            strSQL = strSQL & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "           '借方部課項目フラグ
            strSQL = strSQL & " BSM.KARI_BMN AS C82_KARI_BMN, "                 '借方部課項目
            strSQL = strSQL & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "     '借方税計算
            strSQL = strSQL & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "           '借方税区分
            strSQL = strSQL & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "             '借方事業区分
            strSQL = strSQL & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "           '貸方補助科目フラグ
            strSQL = strSQL & " BSM.KASI_HJO AS C82_KASI_HJO, "                 '貸方補助科目項目
            strSQL = strSQL & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "           '貸方部課項目フラグ
            strSQL = strSQL & " BSM.KASI_BMN AS C82_KASI_BMN, "                 '貸方部課項目
            strSQL = strSQL & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "     '貸方税計算
            strSQL = strSQL & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "           '貸方税区分
            strSQL = strSQL & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "             '貸方事業区分
            strSQL = strSQL & " BSM.TEKIYOU AS C82_TEKIYOU, "                   '摘要

            '赤黒の場合は、金額から全て符号を逆転する。
            If (PI_IsAkaTenki = True) Then
                ' Red/black transfer negates every summed amount, e.g. a group totalling 1000 is
                ' read as -1000.
                strSQL = strSQL & " SUM(SW.KIN) * -1 AS KIN, "              '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "        '内消費税－(売上税抜)
                strSQL = strSQL & " SUM(SW.ZEI) * -1 AS ZEI, "              '消費税額
                strSQL = strSQL & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "  '明細一括税額
                strSQL = strSQL & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "    '借方金額
                strSQL = strSQL & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "    '借方消費税額
                strSQL = strSQL & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "    '貸方金額
                strSQL = strSQL & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "     '貸方消費税額
            Else
                strSQL = strSQL & " SUM(SW.KIN) AS KIN, "                   '金額
                strSQL = strSQL & " SUM(SW.ZEIOFF) AS ZEIOFF, "             '内消費税－(売上税抜)
                strSQL = strSQL & " SUM(SW.ZEI) AS ZEI, "                   '消費税額
                strSQL = strSQL & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "       '明細一括税額
                strSQL = strSQL & " SUM(SW.KARI_GAK) AS KARI_GAK, "         '借方金額
                strSQL = strSQL & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "         '借方消費税額
                strSQL = strSQL & " SUM(SW.KASI_GAK) AS KASI_GAK, "         '貸方金額
                strSQL = strSQL & " SUM(SW.KASI_ZEI) AS KASI_ZEI "          '貸方消費税額
            End If

            ' The inner join keeps only work rows that have a master row with the same DENKU_CD
            ' for the current company and TENKI_KBN 1.
            strSQL = strSQL & "FROM "
            strSQL = strSQL & " WF22_SIWAKE_URI AS SW "
            strSQL = strSQL & " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL = strSQL & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' The company code is embedded as a literal with any single quote doubled.
            strSQL = strSQL & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            strSQL = strSQL & "   BSM.TENKI_KBN = " & CStr(1) & ") "
            strSQL = strSQL & "WHERE "
            ' Only rows with KEIJO_FL 1 are read, and rows whose TAX_PROC_FL is 1 or 3 while
            ' ZEIDEN_FL is 1 are excluded; every other combination passes.
            strSQL = strSQL & " SW.KEIJO_FL = " & CStr(1) & " AND "

            '出力区分：転記する「済」又は「税抜済」
            strSQL = strSQL & " NOT (SW.TAX_PROC_FL IN ( " _
                            & CStr(1) & ", " _
                            & CStr(3) & ") AND " _
                            & "SW.ZEIDEN_FL = " & CStr(1) & ") AND "

            '赤黒の場合は、データ区分 0 以外を対象にする
            If (PI_IsAkaTenki = True) Then
                ' Red/black mode reads rows with a non-zero DATA_KBN and normal mode reads only
                ' DATA_KBN 0, so the two modes never read the same rows.
                strSQL = strSQL & " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                strSQL = strSQL & " SW.DATA_KBN = " & CStr(0) & " "
            End If

            ' Every non-summed column is grouped, so each distinct combination of slip, accounts
            ' and master settings yields one line with summed amounts.
            strSQL = strSQL & "GROUP BY "
            strSQL = strSQL & " SW.DATA_NO, "       'データNo
            strSQL = strSQL & " SW.DEN_YMD, "       '伝票日付
            strSQL = strSQL & " SW.TEKI_NM1, "      '摘要名(漢字1)
            strSQL = strSQL & " SW.TEKI_NM2, "      '摘要名(漢字2)
            strSQL = strSQL & " SW.DEN_NO, "        '伝票番号
            strSQL = strSQL & " SW.TOKSK_CD, "      '取先コード
            strSQL = strSQL & " SW.TAX_PROC_FL, "   '消費税処理区分
            strSQL = strSQL & " SW.M32_BUGYO_HJO, " '補助
            strSQL = strSQL & " SW.M28_BUGYO_BMN, " '部門
            strSQL = strSQL & " SW.DENKU_CD, "      '伝区CD
            strSQL = strSQL & " SW.DENKU_RM, "      '伝区名
            strSQL = strSQL & " SW.ZEIDEN_FL, "     '税抜伝票フラグ
            strSQL = strSQL & " SW.GENKAKE_FL, "    '現掛区分
            strSQL = strSQL & " SW.SUR_FUGO, "      '数量符号
            strSQL = strSQL & " SW.TANKA_FUGO, "    '単価符号
            strSQL = strSQL & " SW.KNG_FUGO, "      '金額符号
            strSQL = strSQL & " SW.KARI_KMK, "      '借方科目コード
            strSQL = strSQL & " SW.KASI_KMK, "      '貸方科目コード
            strSQL = strSQL & " BSM.KESSAN_FL, "
            strSQL = strSQL & " BSM.KARI_HJO_FL, "
            strSQL = strSQL & " BSM.KARI_HJO, "
            strSQL = strSQL & " BSM.KARI_BMN_FL, "
            strSQL = strSQL & " BSM.KARI_BMN, "
            strSQL = strSQL & " BSM.KARI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KARI_ZEIKBN, "
            strSQL = strSQL & " BSM.KARI_JIGYO, "
            strSQL = strSQL & " BSM.KASI_HJO_FL, "
            strSQL = strSQL & " BSM.KASI_HJO, "
            strSQL = strSQL & " BSM.KASI_BMN_FL, "
            strSQL = strSQL & " BSM.KASI_BMN, "
            strSQL = strSQL & " BSM.KASI_ZEIKEISAN, "
            strSQL = strSQL & " BSM.KASI_ZEIKBN, "
            strSQL = strSQL & " BSM.KASI_JIGYO, "
            strSQL = strSQL & " BSM.TEKIYOU "
            strSQL = strSQL & ") AS WK "
            strSQL = strSQL & "WHERE "
            ' Groups whose debit and credit amounts and taxes all sum to zero are dropped, e.g. a
            ' +500 and a -500 row in the same group produce no line.
            strSQL = strSQL & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL = strSQL & "ORDER BY "
            ' Ordering by date then DATA_NO keeps the rows of one data number and date adjacent,
            ' which the DATA_NO change test in the loop relies on.
            strSQL = strSQL & " WK.DEN_YMD, WK.DATA_NO, WK.KARI_KMK, WK.DENKU_CD "

            myDS = New DataSet()
            ' Fills myDS with the result as its first table.
            msgbox_side = gcnnMain.ExecuteAdapter(strSQL, myDS, "")

            Select Case msgbox_side

                Case Com01Def.Com01Err.Ok

                    '正常処理。後続処理にて処理

                Case Com01Def.Com01Err.Inv

                    'データなし
                    iRet = 15
                    ' Returns 15 for no data; the Finally block still advances the progress step.
                    Exit Try

                Case Else

                    'DB処理失敗
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    ' iRet keeps -255 so the caller sees a negative result.
                    Exit Try

            End Select

            '次の空き領域を取得
            iSubWkIdx = g_UriSiwake.Length - 1

            '次の空き領域を定義
            ReDim Preserve g_UriSiwake(iSubWkIdx + myDS.Tables(0).Rows.Count)

            '終了時に移すワークを作っておく
            With wkTypGrpKey
                ' Sentinel so that the first row read is treated as a new slip unless its DATA_NO
                ' is -32768.
                .DATA_NO = -32768
            End With

            ' No lines have been written for any slip yet, so the slip-change check below skips
            ' the last-line update for the first slip.
            iMeisaiCnt = 0

            bHeadSet = False

            'レコード分繰り返し

            For i = 0 To myDS.Tables(0).Rows.Count - 1

                myDR = myDS.Tables(0).Rows(i)

                'データNoが異なったとき（新しい伝票）
                If CInt(myDR("DATA_NO")) <> wkTypGrpKey.DATA_NO Then

                    ' Marks that the line written for this row is the first of its slip.
                    bHeadSet = True

                    '伝票番号を記録
                    With wkTypGrpKey

                        'データNo
                        .DATA_NO = CInt(myDR("DATA_NO"))

                        '伝票番号
                        .DEN_NO = CStr(myDR("DEN_NO")).PadLeft(6)

                        '伝票日付
                        .DEN_YMD = CStr(myDR("DEN_YMD")).Trim

                        '摘要名漢字1
                        .TEKI_NM1 = CStr(myDR("TEKI_NM1")).Trim

                        '摘要名漢字2
                        .TEKI_NM2 = CStr(myDR("TEKI_NM2")).Trim

                        '取引先コード
                        .TORISK_CD = CStr(myDR("TOKSK_CD")).Trim

                        '消費税処理区分
                        .TAX_PROC_FL = CType(myDR("TAX_PROC_FL"), FKDef.genmTaxProcFl)

                        '補助科目コード
                        .TORISK_BUGYO_HJO = CStr(myDR("M32_BUGYO_HJO")).Trim

                        '部課コード
                        .BUKA_BUGYO_BMN = CStr(myDR("M28_BUGYO_BMN")).Trim

                    End With

                    '改行のチェック（最後の行から直前の行へコピーされるため）
                    If iMeisaiCnt > 0 Then
                        ' iSubWkIdx still points at the previous slip's last line here; it gets
                        ' "*" when that slip had one line (so it is also its first) and " "
                        ' otherwise.
                        If iMeisaiCnt = 1 Then
                            '明細が１行のときは印字属性を戻す
                            g_UriSiwake(iSubWkIdx).DENPYO_FL = "*"
                        Else
                            '1行目は無条件で空白
                            g_UriSiwake(iSubWkIdx).DENPYO_FL = " "
                        End If
                    End If

                    ' Starts counting lines for the new slip.
                    iMeisaiCnt = 0

                End If

                ' The entry is reversed when the quantity and price signs multiply to -1, e.g. 1
                ' and -1, but not -1 and -1; with both signs 0 it is reversed only when the amount
                ' sign is -1, and any other case, e.g. 0 and 1, is not reversed.
                If ((CInt(myDR("SUR_FUGO")) * CInt(myDR("TANKA_FUGO"))) = -1) Then
                    '数量掛ける単価がマイナスのとき
                    '（仕訳が逆になる）
                    bIsGyakusiwake = True
                Else
                    '数量と単価がゼロのとき
                    '金額のみの仕訳
                    If (CInt(myDR("SUR_FUGO")) = 0 AndAlso
                            CInt(myDR("TANKA_FUGO")) = 0 AndAlso
                            CInt(myDR("KNG_FUGO")) = -1) Then
                        bIsGyakusiwake = True
                    Else
                        bIsGyakusiwake = False
                    End If
                End If

                ' iSubWkIdx began at the last index held before this call (-1 for an empty array),
                ' and the array was grown by exactly the row count; e.g. 3 existing entries and 4
                ' rows fill slots 3 to 6.
                iSubWkIdx += 1
                iMeisaiCnt += 1

                ' Each row writes one new element of the shared g_UriSiwake array; entries added
                ' before this call are left unchanged.
                With g_UriSiwake(iSubWkIdx)

                    ' Only the first line of a slip carries "*"; the others are blank.
                    If (bHeadSet = True) Then
                        '伝票内行頭(1行目)の場合は、改行する
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    '決算修正区分
                    .KESSAN_FL = CStr(myDR("C82_KESSAN_FL"))

                    'データNo
                    .DATA_NO = wkTypGrpKey.DATA_NO

                    '伝票日付
                    .DENPYO_YMD = wkTypGrpKey.DEN_YMD

                    '伝票番号
                    .DENPYO_NO = wkTypGrpKey.DEN_NO

                    '借方科目コード
                    .KARI_KMK = CStr(myDR("KARI_KMK"))

                    '借方補助科目の判断をする
                    If (CInt(myDR("C82_KARI_HJO_FL")) = 1) Then
                        '借方補助科目項目に補助科目コードから反映する
                        .KARI_HJO = wkTypGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                    Else
                        ' A flag other than 1 takes the master's sub-account value as stored; flag
                        ' 1 uses the slip's sub code trimmed and left-padded to four characters,
                        ' e.g. "12" becomes "  12".
                        .KARI_HJO = CStr(myDR("C82_KARI_HJO"))
                    End If

                    '借方部課項目に部課コードから反映する
                    If (CInt(myDR("C82_KARI_BMN_FL")) = 1) Then
                        .KARI_BMN = wkTypGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        ' Department follows the same rule: flag 1 takes the slip's department
                        ' code padded to four characters, otherwise the master's value is used.
                        .KARI_BMN = CStr(myDR("C82_KARI_BMN"))
                    End If

                    '借方金額
                    .KARI_GAK = CDec(myDR("KARI_GAK"))

                    '借方消費税額
                    .KARI_ZEI = CDec(myDR("KARI_ZEI"))

                    '借方税計算（空白にする）
                    .KARI_ZEIKEISAN = " "

                    '借方税区分
                    .KARI_ZEIKBN = Space(2)

                    '借方事業区分
                    .KARI_JIGYO = Space(1)

                    '貸方科目コード
                    .KASI_KMK = CStr(myDR("KASI_KMK"))

                    '貸方項目(補助科目)の補助科目判断
                    If (CInt(myDR("C82_KASI_HJO_FL")) = 1) Then
                        ' The credit side applies the same flag rule as the debit side, using the
                        ' slip's sub code padded to four characters.
                        .KASI_HJO = wkTypGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = CStr(myDR("C82_KASI_HJO"))
                    End If

                    '貸方項目(部課項目)を反映する
                    If (CInt(myDR("C82_KASI_BMN_FL")) = 1) Then
                        '部課コードから転記する
                        .KASI_BMN = wkTypGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                    Else
                        .KASI_BMN = CStr(myDR("C82_KASI_BMN"))
                    End If

                    '貸方金額を反映する
                    .KASI_GAK = CDec(myDR("KASI_GAK"))

                    '貸方消費税額を反映する
                    .KASI_ZEI = CDec(myDR("KASI_ZEI"))

                    '貸方税計算を反映する
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn,
                                                       wkTypGrpKey.TAX_PROC_FL,
                                                       CType(myDR("ZEIDEN_FL"), FKDef.genmZeidenFl),
                                                       bIsGyakusiwake)

                    '貸方税区分
                    .KASI_ZEIKBN = Space(2)

                    '貸方事業区分
                    .KASI_JIGYO = Space(1)

                    '摘要を反映する
                    .TEKIYOU = CStr(myDR("C82_TEKIYOU")).Trim

                    ' A blank master description falls back to the format chosen by g_nUriTekiyou.
                    If (.TEKIYOU = "") Then

                        Select Case g_nUriTekiyou
                            Case genmTekiyou.DataNo

                                ' e.g. customer "A01", sub code "12", slip number "   345" (padded
                                ' to six) and data number 7 give "A01 12    345(7)".
                                .TEKIYOU = Trim(wkTypGrpKey.TORISK_CD) & " " &
                                    Trim(wkTypGrpKey.TORISK_BUGYO_HJO) & " " &
                                    wkTypGrpKey.DEN_NO & "(" & wkTypGrpKey.DATA_NO & ")"

                            Case genmTekiyou.TekiNm

                                ' The two description names are trimmed and joined with no
                                ' separator.
                                .TEKIYOU = Trim(wkTypGrpKey.TEKI_NM1) &
                                    Trim(wkTypGrpKey.TEKI_NM2)

                            Case Else

                                ' Any other setting leaves the description empty.
                                .TEKIYOU = ""
                        End Select

                    End If

                    '逆仕訳フラグを設定
                    .GyakuSiwakeFlg = bIsGyakusiwake

                    ' The reverse flag is stored first and GyakuSiwake runs only after every field
                    ' of the line has been filled.
                    If g_UriSiwake(iSubWkIdx).GyakuSiwakeFlg = True Then
                        '逆仕訳処理
                        GyakuSiwake(g_UriSiwake(iSubWkIdx))
                    End If

                End With

                ' Later rows of the same slip are written as continuation lines until DATA_NO
                ' changes again.
                bHeadSet = False

                '進捗表示
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                            m_Step_ReadWk.PbrVal +
                                                CInt(((i + 1) * 100) / myDS.Tables(0).Rows.Count),
                                            m_Step_ReadWk.PbrMax)
                ' Lets the form repaint and register a cancel click before the check below.
                System.Windows.Forms.Application.DoEvents()

                If PI_frmSyori.CancelClicked = True Then

                    ' Lines already written stay in g_UriSiwake, the remaining added slots keep
                    ' their default values, and the last slip's DENPYO_FL update below is skipped.
                    iRet = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try

                End If

            Next

            '最後の伝票の改行チェック-----------------------------------------------------------------
            If iMeisaiCnt > 0 Then

                ' No later DATA_NO change triggers the update for the final slip, so its last line
                ' is set here by the same rule as in the loop.
                If iMeisaiCnt = 1 Then
                    '明細が１行のときは印字属性を戻す
                    g_UriSiwake(iSubWkIdx).DENPYO_FL = "*"
                Else
                    '1行目は無条件で空白
                    g_UriSiwake(iSubWkIdx).DENPYO_FL = " "
                End If

            End If

            ' Reached only when every row has been processed without cancel.
            iRet = 0

        Catch ex As Exception

            ' Frame 0 of a new stack trace is this method, so its type and name are added to the
            ' message.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)

            ' iRet keeps -255, so an exception is reported as a negative result with this message.
            PO_ErrMsg = ex.Message & ControlChars.NewLine & ControlChars.NewLine &
                        sf.GetMethod.ReflectedType.ToString & ControlChars.NewLine &
                        sf.GetMethod.Name

        Finally

            Try
                ' The data set is released on every exit path, and errors while disposing are
                ' ignored.
                If Not myDS Is Nothing Then
                    myDS.Dispose()
                    myDS = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on every exit path, so the next step starts from this step's base plus 100
            ' whether this one succeeded, found no data, failed or was cancelled.
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

        ' 0 success, 15 no data, -100 cancelled, -255 read failure or exception.
        Return iRet

    End Function

End Module
