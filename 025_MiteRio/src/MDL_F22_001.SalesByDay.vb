' Reads the sales journal work table, sums its amounts per voucher date (and per department when
' department splitting is on) and per distinct combination of classification and account columns,
' and appends one journal line per result row to the shared g_UriSiwake array. Each change of date
' or department starts a new voucher group, and only the first line of a group gets DENPYO_FL "*".
' When PI_IsAkaTenki is True the sums are negated and a different DATA_KBN set is read. Progress
' and cancellation go through the passed progress form. The function returns 0, 15 for no data,
' -100 for cancel, or -255 for any other failure.
Option Strict Off
Option Explicit On

Imports System.Data.OleDb
Imports VBReport7.Document

Partial Module MDL_F22_001

    '売上仕訳データ保持クラス

    '処理状況画面制御情報

    '転記区分マスタレコードバッファ

    '=========================================================================
    '機能：奉行仕訳ワーク(売上)の読込を行う
    '
    '引数：PI_frmSyori      - (I )進行状況表示ﾌｫｰﾑ
    '      PI_IsAkaTenki    - (I )True:赤転記
    '      PO_ErrMsg        - (O )エラーメッセージ
    '
    '戻値：   0     = 正常
    '         0以外 = エラー（エラーメッセージ有り）
    '
    '機能：
    '   奉行仕訳ワーク(売上)を読込む
    '
    '備考：
    '=========================================================================
    Private Function ReadWkData_Uri_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                             ByVal PI_IsAkaTenki As Boolean, _
                                             ByRef PO_ErrMsg As String) As Integer

        'エラー分類
        Dim nErrKbn As Integer = -255

        ' Counts lines written to the current voucher group; it is reset to 0 at each date or
        ' department change.
        Dim nRecCnt As Integer              '件数
        Dim rsWk As DataSet                 'レコードセット
        ' Set to True at a group start so that only the first line of the group gets DENPYO_FL
        ' "*"; it is cleared after every row.
        Dim bSansyou As Boolean             '伝票番号がループを超えて参照しているフラグ
        Dim bGyakuSiwake As Boolean         '逆仕訳対象フラグ

        Dim c_nComErr As Com01Def.Com01Err
        rsWk = Nothing

        'KEY情報
        Dim typKey As typGrpKey             '仕訳キー
        ' Index of the last filled slot in g_UriSiwake; it starts at the array's current upper
        ' bound, so new lines go after any existing entries.
        Dim nIndex As Integer               '配列インデックス
        Dim nJ As Integer                   'カウンタ

        '作業用領域
        Dim strWork As String               '文字列Wrok

        Dim rsTmp As DataRow                '一時ﾚｺｰﾄﾞｾｯﾄ

        Try
            ' Cleared first so that every path that sets no message leaves it empty, including the
            ' no-data result 15.
            PO_ErrMsg = ""

            strWork = ""
            '2012/02/29 仕訳伝票番号表示対応 修正START
            strWork = strWork & "SELECT "
            ' The aggregate sits in a derived table WK so that the outer WHERE can test the summed
            ' KARI_GAK, KARI_ZEI, KASI_GAK and KASI_ZEI columns by their aliases.
            strWork = strWork & " WK.* "
            strWork = strWork & "FROM "
            strWork = strWork & " ("
            strWork = strWork & "SELECT "
            strWork = strWork & " SW.DEN_YMD, "
            '2011/07/19 部門区分対応 START --------------------------------------------
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strWork = strWork & " SW.M28_BUGYO_BMN, "
            Else
                ' Without department splitting, a constant four-space column keeps the
                ' M28_BUGYO_BMN field in every row, because the loop reads it for the group key.
                ' It is left out of GROUP BY, so groups then break on date only.
                strWork = strWork & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            '2011/07/19 部門区分対応 END  --------------------------------------------
            strWork = strWork & " SW.DENKU_CD, "
            strWork = strWork & " SW.DENKU_RM, "
            strWork = strWork & " SW.ZEIDEN_FL, "
            strWork = strWork & " SW.GENKAKE_FL, "
            strWork = strWork & " SW.SUR_FUGO, "
            strWork = strWork & " SW.TANKA_FUGO, "
            strWork = strWork & " SW.KNG_FUGO, "
            strWork = strWork & " SW.KARI_KMK, "
            strWork = strWork & " SW.KASI_KMK, "
            strWork = strWork & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            strWork = strWork & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            strWork = strWork & " BSM.KARI_HJO AS C82_KARI_HJO, "
            strWork = strWork & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            strWork = strWork & " BSM.KARI_BMN AS C82_KARI_BMN, "
            strWork = strWork & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            strWork = strWork & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            strWork = strWork & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            strWork = strWork & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            strWork = strWork & " BSM.KASI_HJO AS C82_KASI_HJO, "
            strWork = strWork & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            strWork = strWork & " BSM.KASI_BMN AS C82_KASI_BMN, "
            strWork = strWork & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            strWork = strWork & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            strWork = strWork & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            strWork = strWork & " BSM.TEKIYOU AS C82_TEKIYOU, "
            If PI_IsAkaTenki Then
                ' A reversing entry negates every total, e.g. sales of 1000 become -1000, and it
                ' reads only rows whose DATA_KBN is not 0.
                strWork = strWork & " SUM(SW.KIN) * -1 AS KIN, "
                strWork = strWork & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strWork = strWork & " SUM(SW.ZEI) * -1 AS ZEI, "
                strWork = strWork & " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strWork = strWork & " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strWork = strWork & " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strWork = strWork & " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strWork = strWork & " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strWork = strWork & " SUM(SW.KIN) AS KIN, "
                strWork = strWork & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strWork = strWork & " SUM(SW.ZEI) AS ZEI, "
                strWork = strWork & " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strWork = strWork & " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strWork = strWork & " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strWork = strWork & " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strWork = strWork & " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strWork = strWork & "FROM "
            strWork = strWork & " WF22_SIWAKE_URI AS SW "
            strWork = strWork & " INNER JOIN C82_BUGYO AS BSM ON "
            strWork = strWork & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays inside its SQL
            ' string literal.
            strWork = strWork & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' Only master rows for the daily-group transfer type are joined, so each DENKU_CD
            ' picks up that type's flags, departments and description.
            strWork = strWork & "   BSM.TENKI_KBN = " & genmTenkiKbn.DayGrp & ") "
            strWork = strWork & "WHERE "
            ' Only rows with the posted KEIJO_FL value are summed.
            strWork = strWork & " SW.KEIJO_FL = " & FKDef.genmKeijoFl.Sumi & " AND "
            ' Excludes rows whose TAX_PROC_FL is DenSoto or DenMeisaiSoto when ZEIDEN_FL is
            ' ZeiLine.
            strWork = strWork & " NOT (SW.TAX_PROC_FL IN ( " & _
                                FKDef.genmTaxProcFl.DenSoto & ", " & _
                                FKDef.genmTaxProcFl.DenMeisaiSoto & ") AND " & _
                                "SW.ZEIDEN_FL = " & FKDef.genmZeidenFl.ZeiLine & ") AND "
            ' Reversal mode reads the DATA_KBN values other than Real, and normal mode reads only
            ' Real rows, so a single run never mixes the two sets.
            If PI_IsAkaTenki Then
                strWork = strWork & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strWork = strWork & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            strWork = strWork & "GROUP BY "
            strWork = strWork & " SW.DEN_YMD, "
            '2011/07/19 部門区分対応 START --------------------------------------------
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strWork = strWork & " SW.M28_BUGYO_BMN, "
            End If
            '2011/07/19 部門区分対応 END  --------------------------------------------
            strWork = strWork & " SW.DENKU_CD, "
            strWork = strWork & " SW.DENKU_RM, "
            strWork = strWork & " SW.ZEIDEN_FL, "
            strWork = strWork & " SW.GENKAKE_FL, "
            strWork = strWork & " SW.SUR_FUGO, "
            strWork = strWork & " SW.TANKA_FUGO, "
            strWork = strWork & " SW.KNG_FUGO, "
            strWork = strWork & " SW.KARI_KMK, "
            strWork = strWork & " SW.KASI_KMK, "
            strWork = strWork & " BSM.KESSAN_FL, "
            strWork = strWork & " BSM.KARI_HJO_FL, "
            strWork = strWork & " BSM.KARI_HJO, "
            strWork = strWork & " BSM.KARI_BMN_FL, "
            strWork = strWork & " BSM.KARI_BMN, "
            strWork = strWork & " BSM.KARI_ZEIKEISAN, "
            strWork = strWork & " BSM.KARI_ZEIKBN, "
            strWork = strWork & " BSM.KARI_JIGYO, "
            strWork = strWork & " BSM.KASI_HJO_FL, "
            strWork = strWork & " BSM.KASI_HJO, "
            strWork = strWork & " BSM.KASI_BMN_FL, "
            strWork = strWork & " BSM.KASI_BMN, "
            strWork = strWork & " BSM.KASI_ZEIKEISAN, "
            strWork = strWork & " BSM.KASI_ZEIKBN, "
            strWork = strWork & " BSM.KASI_JIGYO, "
            strWork = strWork & " BSM.TEKIYOU "
            strWork = strWork & ") AS WK "
            strWork = strWork & "WHERE "
            ' Drops groups whose four debit and credit sums are all zero, so no empty journal line
            ' is produced.
            strWork = strWork & " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strWork = strWork & "ORDER BY "
            '2011/07/19 部門区分対応 START --------------------------------------------
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                ' Ordering by date and department first keeps each group's rows next to each
                ' other. The key-change test in the loop depends on this; without it, one date
                ' could be split into several vouchers.
                strWork = strWork & " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strWork = strWork & " WK.DEN_YMD, WK.KARI_KMK, WK.DENKU_CD "
            End If
            '2011/07/19 部門区分対応 END  --------------------------------------------
            '2012/02/29 仕訳伝票番号表示対応 修正END

            rsWk = New DataSet
            ' ExecuteAdapter fills rsWk. Tables(0) is read only after an Ok result.
            c_nComErr = gcnnMain.ExecuteAdapter(strWork, rsWk, "")
            '実行結果チェック
            Select Case c_nComErr
                Case Com01Def.Com01Err.Ok
                    '正常終了
                    'データあり
                Case Com01Def.Com01Err.Inv
                    '該当なし
                    nErrKbn = 15
                    ' No matching rows returns 15 with an empty message. The Finally block still
                    ' runs, disposing the data set and advancing the progress bar.
                    GoTo ExitFunction
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    GoTo ExitFunction
            End Select
            nIndex = g_UriSiwake.Length - 1
            ' Grows the shared array by the row count while keeping existing entries. For example,
            ' an existing length of 5 gives nIndex 4, and 3 rows give an upper bound of 7, so the
            ' new lines land in slots 5, 6 and 7.
            ReDim Preserve g_UriSiwake(nIndex + rsWk.Tables(0).Rows.Count)

            ' The sentinel values cannot equal a trimmed date and department from real data, so
            ' the first row always starts a new group and fills typKey before any line is written.
            typKey.DEN_YMD = "*---Dummy---*"
            typKey.BUKA_BUGYO_BMN = "*---Dummy---*"

            nRecCnt = 0
            bSansyou = False
            For nJ = 0 To rsWk.Tables(0).Rows.Count - 1
                rsTmp = rsWk.Tables(0).Rows(nJ)
                'キー情報(伝票区分、伝票日付)が前レコードと異なる場合・・・日計データに集計
                If (CStr(rsTmp.Item("DEN_YMD")).Trim = typKey.DEN_YMD) AndAlso _
                   (CStr(rsTmp.Item("M28_BUGYO_BMN")).Trim = typKey.BUKA_BUGYO_BMN) Then
                Else
                    ' A new group resets the key. DATA_NO becomes 0, the voucher number becomes
                    ' the total constant, and TAX_PROC_FL becomes -1, so every line in this
                    ' function passes -1 to GetKasiZeiKeisan.
                    bSansyou = True
                    typKey.DATA_NO = 0
                    typKey.DEN_NO = C_DEN_NO_TOTAL  '2011/07/27 仕訳伝票番号表示対応
                    typKey.DEN_YMD = CStr(rsTmp.Item("DEN_YMD")).Trim
                    typKey.TORISK_CD = ""
                    typKey.TAX_PROC_FL = -1
                    typKey.TORISK_BUGYO_HJO = ""
                    typKey.BUKA_BUGYO_BMN = CStr(rsTmp.Item("M28_BUGYO_BMN")).Trim
                    '最終レコードの転記フラグを設定
                    If nRecCnt > 0 Then
                        ' Closes the previous group. A group with exactly one line keeps "*" on
                        ' that line, and a group with more lines has " " on its last line.
                        If nRecCnt = 1 Then
                            g_UriSiwake(nIndex).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(nIndex).DENPYO_FL = " "
                        End If
                    End If
                    '新しい伝票の開始
                    nRecCnt = 0
                End If  'キー情報(伝票区分、伝票日付)が前レコードと異なる場合

                ' The sign columns decide the reverse-entry flag. Quantity -1 with price 1 gives
                ' -1 and a reverse entry. If both are 0, the amount sign alone decides, so a
                ' KNG_FUGO of -1 also gives a reverse entry.
                If CInt(rsTmp.Item("SUR_FUGO")) * CInt(rsTmp.Item("TANKA_FUGO")) = -1 Then
                    'One of the factors of multiplication is negative and the other is positive
                    bGyakuSiwake = True
                ElseIf CInt(rsTmp.Item("SUR_FUGO")) = 0 AndAlso CInt(rsTmp.Item("TANKA_FUGO")) = 0 AndAlso CInt(rsTmp.Item("KNG_FUGO")) = -1 Then
                    bGyakuSiwake = True
                Else
                    bGyakuSiwake = False
                End If

                ' Each result row takes the next slot reserved by the earlier ReDim.
                nIndex = nIndex + 1
                nRecCnt = nRecCnt + 1
                With g_UriSiwake(nIndex)
                    ' Only the group's first line is marked "*"; all later lines get " ".
                    If bSansyou Then .DENPYO_FL = "*" Else .DENPYO_FL = " "
                    .KESSAN_FL = rsTmp.Item("C82_KESSAN_FL")
                    .DATA_NO = typKey.DATA_NO
                    .DENPYO_YMD = typKey.DEN_YMD
                    .DENPYO_NO = typKey.DEN_NO
                    '借方科目
                    .KARI_KMK = rsTmp.Item("KARI_KMK")
                    '借方補助科目
                    .KARI_HJO = Space(4)
                    '借方部門
                    '2011/07/19 部門区分対応 START --------------------------------------------
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' A master flag of 1 takes the group's own department, right-aligned to
                        ' four characters (for example "12" becomes "  12"). Any other value uses
                        ' the fixed department from the master.
                        If CInt(rsTmp.Item("C82_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = typKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = rsTmp.Item("C82_KARI_BMN")
                        End If
                    Else
                        ' Without department splitting, the debit department is blank, four spaces
                        ' wide.
                        .KARI_BMN = Space(4)
                    End If
                    '2011/07/19 部門区分対応 END  --------------------------------------------
                    '借方金額
                    .KARI_GAK = rsTmp.Item("KARI_GAK")
                    '借方税額
                    .KARI_ZEI = rsTmp.Item("KARI_ZEI")
                    '借方消費税計算
                    .KARI_ZEIKEISAN = " "
                    '借方消費税区分
                    .KARI_ZEIKBN = Space(2)
                    '借方消費税事業区分
                    .KARI_JIGYO = Space(1)
                    '貸方科目
                    .KASI_KMK = rsTmp.Item("KASI_KMK")
                    '貸方補助科目
                    .KASI_HJO = Space(4)
                    '貸方部門
                    '2011/07/19 部門区分対応 START --------------------------------------------
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Works the same way as the debit side, but reads the credit-side master
                        ' flag and department.
                        If CInt(rsTmp.Item("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = typKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = rsTmp.Item("C82_KASI_BMN")
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    '2011/07/19 部門区分対応 END  --------------------------------------------
                    '貸方金額
                    .KASI_GAK = rsTmp.Item("KASI_GAK")
                    '貸方税額
                    .KASI_ZEI = rsTmp.Item("KASI_ZEI")
                    '貸方消費税計算
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, typKey.TAX_PROC_FL, rsTmp.Item("ZEIDEN_FL"), bGyakuSiwake)
                    '貸方消費税区分
                    .KASI_ZEIKBN = Space(2)
                    '貸方消費税事業区分
                    .KASI_JIGYO = Space(1)
                    '摘要
                    .TEKIYOU = CStr(rsTmp.Item("C82_TEKIYOU")).Trim
                    '2010/12/01 チェンジコード単位租課税区分マスタ摘要が空の場合に摘要を設定 ins st
                    If .TEKIYOU = "" Then
                        ' When the master description is blank, the description is built from the
                        ' slash-formatted voucher date and the DENKU_RM text, joined by a space.
                        .TEKIYOU = ToYMDFormat(typKey.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(rsTmp.Item("DENKU_RM")).Trim
                    End If
                    '2010/12/01 チェンジコード単位租課税区分マスタ摘要が空の場合に摘要を設定 ins ed
                    '逆仕訳フラグ
                    .GyakuSiwakeFlg = bGyakuSiwake

                    '2015/09/03 税区分集計修正 ins-str
                    If g_UriSiwake(nIndex).GyakuSiwakeFlg Then
                        ' Reverse-entry lines are passed to GyakuSiwake after all their fields
                        ' have been filled.
                        GyakuSiwake(g_UriSiwake(nIndex))
                    End If
                    '2015/09/03 税区分集計修正 ins-end

                End With 'SiwakeRecへのデータ移送

                ' Cleared so that the next row of the same group is not marked as a group start.
                bSansyou = False
                ' The bar advances within this step by the processed share of rows. For example,
                ' with 3 rows, the first row adds CInt(33.33), which is 33.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt(((nJ + 1) * 100) / rsWk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                ' DoEvents lets the form handle a cancel click during the loop. Lines already
                ' written stay in g_UriSiwake, and unreached slots keep default values.
                System.Windows.Forms.Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    nErrKbn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    GoTo ExitFunction
                End If
            Next  'For文繰返し

            '最終レコードの転記フラグを設定
            If nRecCnt > 0 Then
                ' The last group has no following key change, so its closing flag is set here
                ' after the loop.
                If nRecCnt = 1 Then
                    g_UriSiwake(nIndex).DENPYO_FL = "*"
                Else
                    g_UriSiwake(nIndex).DENPYO_FL = " "
                End If
            End If

            ' Exit Function returns 0. The Finally block still runs on this path.
            ReadWkData_Uri_2_DayGrp = 0
            Exit Function

        Catch ex As Exception
            ' Frame 0 of a new stack trace is this method, so the message adds its declaring type
            ' and name. Execution then falls past the Try block to ExitFunction, which returns
            ' -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name
        Finally
            Try
                ' Disposal errors are swallowed so that cleanup cannot replace the result or
                ' message already set.
                If Not rsWk Is Nothing Then
                    rsWk.Dispose()
                    rsWk = Nothing
                End If

            Catch ex As Exception
            End Try

            ' The step total advances by a full 100 on every exit path, including no data, cancel
            ' and exceptions, so the next step starts from a consistent value.
            With m_Step_ReadWk
                .PbrVal = .PbrVal + 100
                PI_frmSyori.ShowProgress(.StepNo, .PbrVal, .PbrMax)
            End With
        End Try
        '---------------------------------------------------------------------

ExitFunction:
        ' Every path except normal success ends here and returns the current error code.
        ReadWkData_Uri_2_DayGrp = nErrKbn
    End Function


End Module
