' Sums the posted sales journal work rows by department, voucher type and debit/credit account
' pair, using the summary-mode settings in C82_BUGYO, and appends each non-zero total to the
' shared g_UriSiwake array as a journal entry. Normally only DATA_KBN Real rows are summed; with
' PI_IsAkaTenki True the other rows are summed with every amount negated. Each department's
' entries form one total voucher. In each entry, the department, the credit tax calculation code
' and the description come from the joined settings row, and entries whose signs mark a reversal
' are passed to GyakuSiwake. Progress is reported through the passed form, which can also cancel
' the process between rows.
Option Strict Off
Option Explicit On

Imports GrapeCity.Win.Editors

Partial Module MDL_F22_001
#Region "定数宣言(Constants)"
#End Region
#Region "グローバル変数宣言(Global Variables)"
    '仕訳データ構造体
#End Region
#Region "ローカル関数(Functions)"
    '************************************************************************************************
    '機能      : 奉行仕訳ワーク(売上)の読み込み関数
    '
    '返り値    : 0=正常終了、0以外=異常終了
    '
    '機能説明  : 
    '
    '引数      : ARG1 - (I) プログレスバーフォーム
    '          : ARG2 - (I) 売掛金計上区分 = 2以外なら赤伝票なし（単処理）
    '          : ARG3 - (O) エラーメッセージ
    '
    '備考      : エラー番号とエラーメッセージは請求取得 債権計上区分 = 2時の赤伝対応
    '************************************************************************************************
    Private Function ReadWkData_Uri_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001,
                                            ByVal PI_IsAkaTenki As Boolean,
                                            ByRef PO_ErrMsg As String) As Integer
        ' Holds the query result and is disposed in the Finally block on every exit path.
        Dim rs As DataSet = Nothing

        Dim cnt1 As Integer

        Dim errid As Com01Def.Com01Err
        Dim svIndex1 As Integer
        ' Counts the entries written for the current department group, which decides the voucher
        ' flag of the group's last entry.
        Dim syousai_count As Integer = 0
        ' True only while the first row of a new department group is written.
        Dim new_syousai As Boolean
        ' Holds the voucher key shared by every entry of the current department group.
        Dim keyBuf As New typGrpKey
        Dim isGyakuSiwake As Boolean
        Dim CurrentRow As DataRow
        Dim strSQL As String


        ' -255 remains the result after a failed query or a caught exception; only a completed
        ' loop sets 0.
        ReadWkData_Uri_4_Gokei = -255
        rs = Nothing
        Try
            PO_ErrMsg = ""

            '仕訳ワークから仕訳合計を求める
            strSQL = ""
            strSQL += "SELECT "
            strSQL += " WK.* "
            strSQL += "FROM "
            strSQL += " ("
            strSQL += "SELECT "
            ' With department output off, four spaces fill the column so the outer query and the
            ' row loop can still read M28_BUGYO_BMN; trimmed, it becomes an empty string, so every
            ' row falls into one group.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_BUGYO_BMN, "
            Else
                strSQL += " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.ZEIDEN_FL, "
            strSQL += " SW.GENKAKE_FL, "
            strSQL += " SW.SUR_FUGO, "
            strSQL += " SW.TANKA_FUGO, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "

            '部門V7 07.10.15 ADD START -------------------------
            strSQL += " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            strSQL += " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            strSQL += " BSM.KARI_HJO AS C82_KARI_HJO, "
            strSQL += " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            strSQL += " BSM.KARI_BMN AS C82_KARI_BMN, "
            strSQL += " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            strSQL += " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            strSQL += " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            strSQL += " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            strSQL += " BSM.KASI_HJO AS C82_KASI_HJO, "
            strSQL += " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            strSQL += " BSM.KASI_BMN AS C82_KASI_BMN, "
            strSQL += " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            strSQL += " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            strSQL += " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            strSQL += " BSM.TEKIYOU AS C82_TEKIYOU, "
            '部門V7 07.10.15 ADD E N D -------------------------

            If PI_IsAkaTenki = True Then
                ' The reversal pass negates every sum and takes DATA_KBN other than 0; the normal
                ' pass keeps DATA_KBN 0 rows with their signs unchanged.
                strSQL += " SUM(SW.KIN) * -1 AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL += " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL += " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL += " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL += " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL += " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                strSQL += " SUM(SW.KIN) AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) AS ZEI, "
                strSQL += " SUM(SW.IKKATUZEI) AS IKKATUZEI, "
                strSQL += " SUM(SW.KARI_GAK) AS KARI_GAK, "
                strSQL += " SUM(SW.KARI_ZEI) AS KARI_ZEI, "
                strSQL += " SUM(SW.KASI_GAK) AS KASI_GAK, "
                strSQL += " SUM(SW.KASI_ZEI) AS KASI_ZEI "
            End If
            strSQL += "FROM "
            strSQL += " WF22_SIWAKE_URI AS SW "
            '部門V7 07.10.15 ADD START -------------------------
            strSQL += " INNER JOIN C82_BUGYO AS BSM ON "
            '部門V7 07.10.15 ADD E N D -------------------------
            strSQL += "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the value stays a single SQL
            ' literal.
            strSQL += "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' The inner join keeps only voucher types that have a settings row for the summary
            ' posting mode, so a voucher type without one is left out of the totals.
            strSQL += "   BSM.TENKI_KBN = " & genmTenkiKbn.Gokei & ") "
            strSQL += "WHERE "
            ' Only rows already marked as posted are summed.
            strSQL += " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Detail tax rows whose tax flag is DenSoto or DenMeisaiSoto are left out of the totals.
            strSQL += " NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND "
            If PI_IsAkaTenki = True Then
                strSQL += " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL += " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            strSQL += "GROUP BY "
            ' The department is a grouping key only when department output is on, which matches
            ' the constant selected in the other case.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                strSQL += " SW.M28_BUGYO_BMN, "
            End If
            strSQL += " SW.DENKU_CD, "
            strSQL += " SW.DENKU_RM, "
            strSQL += " SW.ZEIDEN_FL, "
            strSQL += " SW.GENKAKE_FL, "
            strSQL += " SW.SUR_FUGO, "
            strSQL += " SW.TANKA_FUGO, "
            strSQL += " SW.KNG_FUGO, "
            strSQL += " SW.KARI_KMK, "
            strSQL += " SW.KASI_KMK, "
            '部門V7 07.10.15 ADD START  ------------------------
            strSQL += " BSM.KESSAN_FL, "
            strSQL += " BSM.KARI_HJO_FL, "
            strSQL += " BSM.KARI_HJO, "
            strSQL += " BSM.KARI_BMN_FL, "
            strSQL += " BSM.KARI_BMN, "
            strSQL += " BSM.KARI_ZEIKEISAN, "
            strSQL += " BSM.KARI_ZEIKBN, "
            strSQL += " BSM.KARI_JIGYO, "
            strSQL += " BSM.KASI_HJO_FL, "
            strSQL += " BSM.KASI_HJO, "
            strSQL += " BSM.KASI_BMN_FL, "
            strSQL += " BSM.KASI_BMN, "
            strSQL += " BSM.KASI_ZEIKEISAN, "
            strSQL += " BSM.KASI_ZEIKBN, "
            strSQL += " BSM.KASI_JIGYO, "
            strSQL += " BSM.TEKIYOU "
            '部門V7 07.10.15 ADD END  --------------------------

            strSQL += ") AS WK "
            strSQL += "WHERE "
            ' Drops groups whose four amounts all net to zero, e.g. a +500 and a -500 row on the
            ' same account pair.
            strSQL += " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL += "ORDER BY "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                ' Keeps each department's rows together, which the group-change test in the loop
                ' relies on.
                strSQL += " WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL += " WK.KARI_KMK, WK.DENKU_CD "
            End If

            rs = New DataSet()
            errid = gcnnMain.ExecuteAdapter(strSQL, rs, "")
            Select Case errid
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' Returns 15 before g_UriSiwake is changed; the Finally block still disposes
                    ' rs and advances the progress bar.
                    Return 15
                Case Else
                    ' Any other error keeps the -255 result.
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    Exit Function
            End Select

            ' svIndex1 starts at the last existing index and is raised before each write, e.g. 10
            ' existing entries and 3 rows give an upper bound of 12 and writes to 10, 11 and 12;
            ' an empty result leaves the size unchanged.
            svIndex1 = g_UriSiwake.Length - 1
            ReDim Preserve g_UriSiwake(svIndex1 + rs.Tables(0).Rows.Count)

            ' The placeholder differs from the blank code used when department output is off, so
            ' the first row opens a group.
            keyBuf.BUKA_BUGYO_BMN = "*---Dummy---*"
            syousai_count = 0
            new_syousai = False
            For cnt1 = 0 To rs.Tables(0).Rows.Count - 1

                CurrentRow = rs.Tables(0).Rows(cnt1)

                ' Department codes are compared trimmed, the same form in which keyBuf stores
                ' them.
                If CStr(CurrentRow("M28_BUGYO_BMN")).Trim = keyBuf.BUKA_BUGYO_BMN Then
                    '変化なし。何もしない。
                Else
                    '変化あり。
                    new_syousai = True

                    '伝票集計キーセット＆集計キーセット
                    keyBuf.DATA_NO = 0
                    ' Every entry in a group shares data number 0, the total voucher number and
                    ' the end of the period as its voucher date.
                    keyBuf.DEN_NO = C_DEN_NO_TOTAL
                    keyBuf.DEN_YMD = g_sDenYmdTo.Trim
                    keyBuf.TORISK_CD = ""
                    ' -1 is what GetKasiZeiKeisan receives as the tax processing flag for each
                    ' summary entry.
                    keyBuf.TAX_PROC_FL = -1
                    keyBuf.TORISK_BUGYO_HJO = ""

                    keyBuf.BUKA_BUGYO_BMN = CStr(CurrentRow("M28_BUGYO_BMN")).Trim

                    '直前の仕訳を計上する
                    If syousai_count > 0 Then
                        ' Closes the previous group: its last entry, at svIndex1, keeps "*" when
                        ' it was the only entry and gets " " otherwise.
                        If syousai_count = 1 Then
                            '合計行しかない場合
                            g_UriSiwake(svIndex1).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(svIndex1).DENPYO_FL = " "
                        End If
                    End If
                    syousai_count = 0
                End If

                ' A reversal is marked when quantity and price signs are opposite (1 × -1 = -1),
                ' or when both are 0 and the amount sign is -1; e.g. 1 and 1 gives False.
                If CInt(CurrentRow("SUR_FUGO")) * CInt(CurrentRow("TANKA_FUGO")) = -1 Then
                    '数量、単価が存在する場合
                    isGyakuSiwake = True
                ElseIf CInt(CurrentRow("SUR_FUGO")) = 0 AndAlso _
                       CInt(CurrentRow("TANKA_FUGO")) = 0 AndAlso _
                       CInt(CurrentRow("KNG_FUGO")) = -1 Then
                    '数量、単価が存在しない場合、且つ、釣銭が存在する場合
                    isGyakuSiwake = True
                Else
                    isGyakuSiwake = False
                End If

                svIndex1 += 1
                syousai_count += 1

                With g_UriSiwake(svIndex1)
                    If new_syousai = True Then
                        ' Only the first entry of a group gets "*".
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .KESSAN_FL = CStr(CurrentRow("C82_KESSAN_FL"))
                    .DATA_NO = keyBuf.DATA_NO
                    .DENPYO_YMD = keyBuf.DEN_YMD
                    .DENPYO_NO = keyBuf.DEN_NO

                    '借方科目 4
                    .KARI_KMK = CStr(CurrentRow("KARI_KMK"))

                    '部門V7 07.10.15 ADD START  ------------------------
                    .KARI_HJO = Space(4)
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        '科目登録の部門フラグがありならば仕訳行の部門を採用し、それ以外は科目登録の値を採用する
                        If CInt(CurrentRow("C82_KARI_BMN_FL")) = 1 Then
                            ' Right-aligns the group's department to four characters, e.g. "12"
                            ' becomes "  12".
                            .KARI_BMN = keyBuf.BUKA_BUGYO_BMN.Trim.PadLeft(4)  '科目登録で部門ありになっていた場合
                        Else
                            .KARI_BMN = CStr(CurrentRow("C82_KARI_BMN"))
                        End If

                    Else
                        .KARI_BMN = Space(4)
                    End If
                    .KARI_GAK = CDec(CurrentRow("KARI_GAK"))
                    .KARI_ZEI = CDec(CurrentRow("KARI_ZEI"))
                    ' The debit tax fields are always written as blanks of fixed width.
                    .KARI_ZEIKEISAN = " "
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    '部門V7 07.10.15 ADD E N D  ------------------------

                    '貸方科目
                    .KASI_KMK = CStr(CurrentRow("KASI_KMK"))

                    '部門V7 07.10.15 ADD START  ------------------------
                    .KASI_HJO = Space(4)
                    If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                        '科目登録の部門フラグがありならば仕訳行の部門を採用し、それ以外は科目登録の値を採用する
                        If CInt(CurrentRow("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = keyBuf.BUKA_BUGYO_BMN.Trim.PadLeft(4)  '科目登録で部門ありになっていた場合
                        Else
                            .KASI_BMN = CStr(CurrentRow("C82_KASI_BMN"))
                        End If

                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_GAK = CDec(CurrentRow("KASI_GAK"))
                    .KASI_ZEI = CDec(CurrentRow("KASI_ZEI"))
                    ' The credit tax calculation code depends on the sales posting mode, the -1
                    ' tax flag, the row's tax-line flag and whether the entry is a reversal.
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, _
                                                       keyBuf.TAX_PROC_FL, _
                                                       CurrentRow("ZEIDEN_FL"), _
                                                       isGyakuSiwake)
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)
                    .TEKIYOU = CStr(CurrentRow("C82_TEKIYOU")).Trim
                    ' Without a description in the settings, the last four characters of the start
                    ' and end of the period are joined with "～", followed by the voucher type
                    ' name.
                    If .TEKIYOU = "" Then .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & CStr(CurrentRow("DENKU_RM")).Trim
                    '部門V7 07.10.15 ADD E N D  ------------------------

                    .GyakuSiwakeFlg = isGyakuSiwake

                End With
                '逆仕訳処理
                If g_UriSiwake(svIndex1).GyakuSiwakeFlg Then GyakuSiwake(g_UriSiwake(svIndex1))

                ' Cleared after the first entry so the rest of the group gets " ".
                new_syousai = False

                ' Adds this step's share to the base value, e.g. with 4 rows the second row shows
                ' PbrVal + 2*100/4 = PbrVal + 50; the base is raised only in the Finally block.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((cnt1 + 1) * 100) / rs.Tables(0).Rows.Count), _
                                         m_Step_ReadWk.PbrMax)
                ' Lets the form handle a cancel click before the check below.
                System.Windows.Forms.Application.DoEvents() '処理を譲る

                'キャンセルボタン処理
                If PI_frmSyori.CancelClicked Then
                    ' -100 marks cancellation; the Finally block still runs.
                    ReadWkData_Uri_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If
            Next cnt1

            ' Closes the last group by the same rule used on a department change.
            If syousai_count > 0 Then
                If syousai_count = 1 Then
                    '合計行しかない場合
                    g_UriSiwake(svIndex1).DENPYO_FL = "*"
                Else
                    g_UriSiwake(svIndex1).DENPYO_FL = " "
                End If
            End If

            ' 0 is set only after every row is written and each group is closed.
            ReadWkData_Uri_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with the module and function names.
            Dim stFrame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & Chr(13) & Chr(10) & Chr(13) & Chr(10) & _
                        stFrame.GetMethod().ReflectedType.ToString() & Chr(13) & Chr(10) & _
                        stFrame.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so the progress update below still runs.
            Try
                If Not rs Is Nothing Then
                    rs.Dispose()
                    rs = Nothing
                End If
            Catch ex1 As Exception
            End Try

            ' Adds 100 on every exit, including errors, the Inv return and cancellation, so later
            ' steps start from the same base.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function
#End Region
End Module
