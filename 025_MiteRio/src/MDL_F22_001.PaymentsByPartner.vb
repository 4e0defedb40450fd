' Reads the payment-side journal work table, turns each summed row into one entry appended to the
' shared g_ShaSiwake array, and reports progress to the processing form. A single query sums
' amounts per partner, optional department, slip code and account settings, joined to the
' C82_BUGYO settings for the current company and the partner-group transfer kind. The red-slip
' flag chooses which data rows are read and flips the sign of the sums. Rows come back sorted by
' partner (and department), so the loop can spot each group change and mark the first entry of
' every group with "*" in DENPYO_FL. The function returns 0 on success, 15 when the query finds no
' data, -100 when the user cancels, and -255 on any other failure, with PO_ErrMsg filled.
Option Strict On
Option Explicit On

Imports VB = Microsoft.VisualBasic
Imports FKCOM
Imports InpOutDef

Partial Module MDL_F22_001

#Region "データ読込み"

#Region "支払編"

    ''' <summary>
    ''' 奉行仕訳ワーク内容読込み（支払編）・３．取先(親取)グループでのデータ読込み処理
    ''' </summary>
    ''' <param name="PI_frmSyori"></param>
    ''' <param name="PI_IsAkaTenki"></param>
    ''' <param name="PO_ErrMsg"></param>
    ''' <returns></returns>
    Private Function ReadWkData_Sha_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' -255 stays the result for query errors and exceptions, because every other exit path
        ' assigns its own code before leaving the Try.
        Dim rtn As Integer = -255
        Dim bGyakuSiwakeFlg As Boolean
        Dim bIsDivision As Boolean
        Dim comr As Com01Def.Com01Err

        Dim ds As DataSet = Nothing

        Dim strSQL As String
        Dim R As Integer
        Dim iRow As Integer

        Dim dR As DataRow

        Dim intBmn As Integer
        Dim sShoriName As String
        ' Holds the current group's partner and department codes plus the header values that are
        ' copied into every entry of that group.
        Dim sGrpKey As New typGrpKey


        Try

            PO_ErrMsg = ""

            '----- SQL生成 -----------------------------------------------

            strSQL = ""

            strSQL &= "SELECT "

            '最終の出力順序に従ってソート
            strSQL &= " WK.* "
            strSQL &= "FROM "
            strSQL &= " ("


            'WF22_SIWAKE_SHAと科目設定を結合し
            '借方・貸方の符号に従って金額、消費税額を集計し、
            '取先コードごとにレコード作成（摘要のみ追加) 
            strSQL &= "SELECT "
            strSQL &= " SW.SIRSK_CD, "
            strSQL &= " SW.M42_BUGYO_HJO, "
            ' With department output off, the column is a constant four spaces and is left out of
            ' GROUP BY; after trimming, every row then has an empty department, so groups split by
            ' partner only.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '部門コード出力
                strSQL &= " SW.M28_BUGYO_BMN, "
            Else
                strSQL &= " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.M24_BUGYO_HJO, "
            ' MAX is used so these two columns do not split the groups, since they are not in
            ' GROUP BY.
            strSQL &= " MAX(SW.TEG_NO) AS TEG_NO, "
            strSQL &= " MAX(SW.TEG_YMD) AS TEG_YMD, "

            strSQL &= " SW.KARI_KMK, "

            strSQL &= " SW.KASI_KMK, "

            '国際会計科目(借方)
            strSQL &= " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            strSQL &= " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            strSQL &= " BSM.KARI_HJO AS C82_KARI_HJO, "
            strSQL &= " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            strSQL &= " BSM.KARI_BMN AS C82_KARI_BMN, "
            strSQL &= " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            strSQL &= " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            strSQL &= " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "

            '国際会計科目(貸方)
            strSQL &= " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            strSQL &= " BSM.KASI_HJO AS C82_KASI_HJO, "
            strSQL &= " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            strSQL &= " BSM.KASI_BMN AS C82_KASI_BMN, "
            strSQL &= " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            strSQL &= " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            strSQL &= " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "

            strSQL &= " BSM.TEKIYOU AS C82_TEKIYOU, "

            ' Red-slip mode reads the non-real data rows (see the WHERE below) and negates all
            ' three sums, so a summed KIN of 5000 comes back as -5000.
            If PI_IsAkaTenki = True Then
                '赤伝
                'KARI_ZEI、KASI_ZEI -> 消費税額合計（BSM.KARI_ZEIKEISAN←→BSM.KASI_ZEIKEISAN = 1は集計。）
                strSQL &= " SUM(SW.KIN) * -1 AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                'KARI_ZEI、KASI_ZEI -> 消費税額合計（BSM.KARI_ZEIKEISAN←→BSM.KASI_ZEIKEISAN = 1は集計。）
                strSQL &= " SUM(SW.KIN) AS KIN, "
                strSQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                strSQL &= " SUM(SW.ZEI) AS ZEI "

            End If


            strSQL &= "FROM "
            strSQL &= " WF22_SIWAKE_SHA AS SW "
            ' The inner join keeps only slip codes that have a C82_BUGYO setting for this company
            ' and transfer kind, and slip codes without one yield no entries. Single quotes in the
            ' company code are doubled so it embeds as one string literal.
            strSQL &= " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            strSQL &= "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            strSQL &= "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "

            strSQL &= "WHERE "
            If PI_IsAkaTenki = True Then
                strSQL &= " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL &= " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            strSQL &= "GROUP BY "
            strSQL &= " SW.SIRSK_CD, "
            strSQL &= " SW.M42_BUGYO_HJO, "
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '部門コード出力
                strSQL &= " SW.M28_BUGYO_BMN, "
            End If
            strSQL &= " SW.DENKU_CD, "
            strSQL &= " SW.DENKU_RM, "
            strSQL &= " SW.KNG_FUGO, "
            strSQL &= " SW.M24_BUGYO_HJO, "

            strSQL &= " SW.KARI_KMK, "

            strSQL &= " SW.KASI_KMK, "

            '国際会計科目(借方)
            strSQL &= " BSM.KESSAN_FL, "
            strSQL &= " BSM.KARI_HJO_FL, "
            strSQL &= " BSM.KARI_HJO, "
            strSQL &= " BSM.KARI_BMN_FL, "
            strSQL &= " BSM.KARI_BMN, "
            strSQL &= " BSM.KARI_ZEIKEISAN, "
            strSQL &= " BSM.KARI_ZEIKBN, "
            strSQL &= " BSM.KARI_JIGYO, "

            '国際会計科目(貸方)
            strSQL &= " BSM.KASI_HJO_FL, "
            strSQL &= " BSM.KASI_HJO, "
            strSQL &= " BSM.KASI_BMN_FL, "
            strSQL &= " BSM.KASI_BMN, "
            strSQL &= " BSM.KASI_ZEIKEISAN, "
            strSQL &= " BSM.KASI_ZEIKBN, "
            strSQL &= " BSM.KASI_JIGYO, "

            strSQL &= " BSM.TEKIYOU "
            strSQL &= ") AS WK "

            strSQL &= "WHERE "
            ' Groups whose amount, tax-excluded amount and tax all sum to zero are dropped; for
            ' example, rows of 1000 and -1000 with zero tax cancel out and produce no entry.
            strSQL &= " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "


            strSQL &= "ORDER BY "
            ' Sorting by partner and department first keeps each group's rows next to each other,
            ' which the group-change test in the loop depends on.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                strSQL &= " WK.SIRSK_CD, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                strSQL &= " WK.SIRSK_CD, WK.KARI_KMK, WK.DENKU_CD "
            End If

            '----- SQL実行 -----------------------------------------------

            ds = New DataSet
            comr = FK01.gcnnMain.ExecuteAdapter(strSQL, ds, "")


            ' Inv is treated as no data: it returns 15 before the array is touched. Any other
            ' non-Ok result keeps -255 and sets the message.
            Select Case comr

                Case Com01Def.Com01Err.Ok
                    '（処理なし）

                Case Com01Def.Com01Err.Inv
                    'データなし
                    rtn = 15
                    Exit Try

                Case Else
                    'エラー
                    PO_ErrMsg = "奉行仕訳ワーク(支払)の読み込みに失敗しました。"
                    Exit Try

            End Select

            '----- データ配列作成 ----------------------------------------


            R = g_ShaSiwake.Length - 1
            ' The array grows by exactly the number of result rows and keeps its existing entries.
            ' R starts at the last existing index and is advanced before each write, so each row
            ' fills one new slot.
            ReDim Preserve g_ShaSiwake(R + ds.Tables(0).Rows.Count)

            ' These marker values make the key differ from the first row's trimmed codes, so the
            ' first row opens a group.
            sGrpKey.TORISK_CD = "*---Dummy---*"
            sGrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"


            intBmn = 0
            bIsDivision = False
            For iRow = 0 To ds.Tables(0).Rows.Count - 1

                dR = ds.Tables(0).Rows(iRow)

                ' Codes are compared after trimming, matching how they are stored in the key, so
                ' padding differences do not start a new group.
                If CStr(dR("SIRSK_CD")).Trim() = sGrpKey.TORISK_CD AndAlso CStr(dR("M28_BUGYO_BMN")).Trim() = sGrpKey.BUKA_BUGYO_BMN Then
                Else
                    bIsDivision = True

                    ' All entries of a group share data number 0, the total slip number and the
                    ' trimmed end of the period as slip date.
                    sGrpKey.DATA_NO = 0
                    sGrpKey.DEN_NO = C_DEN_NO_TOTAL
                    sGrpKey.DEN_YMD = g_sDenYmdTo.Trim
                    sGrpKey.TORISK_CD = CStr(dR("SIRSK_CD")).Trim

                    sGrpKey.TORISK_BUGYO_HJO = CStr(dR("M42_BUGYO_HJO")).Trim
                    sGrpKey.BUKA_BUGYO_BMN = CStr(dR("M28_BUGYO_BMN")).Trim

                    ' intBmn counts the entries written for the previous group, and R still points
                    ' at that group's last entry. That entry gets "*" when the group had a single
                    ' entry and " " otherwise; the same step runs after the loop for the final
                    ' group.
                    If intBmn > 0 Then
                        If intBmn = 1 Then
                            g_ShaSiwake(R).DENPYO_FL = "*"
                        Else
                            g_ShaSiwake(R).DENPYO_FL = " "
                        End If
                    End If

                    intBmn = 0
                End If

                '負数符号取得
                If CInt(dR("KNG_FUGO")) = -1 Then
                    ' A KNG_FUGO of -1 marks the entry for reversal once all its fields are
                    ' filled.
                    bGyakuSiwakeFlg = True
                Else
                    bGyakuSiwakeFlg = False
                End If

                '２行目が必要な場合が変わりうるので必ず１行用意しておく。
                R = R + 1
                ' R is advanced for every row, even within a group, so entries stay in query order
                ' and the index never passes the size set by the ReDim.
                intBmn += 1

                With g_ShaSiwake(R)

                    ' bIsDivision is true only for the first row after a group change and is
                    ' cleared at the end of each pass, so only that entry receives "*".
                    If bIsDivision = True Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    .KESSAN_FL = CStr(dR("C82_KESSAN_FL"))

                    .DATA_NO = sGrpKey.DATA_NO
                    .DENPYO_YMD = sGrpKey.DEN_YMD

                    .DENPYO_NO = sGrpKey.DEN_NO


                    '借方
                    .KARI_KMK = CStr(dR("KARI_KMK"))

                    ' When the debit sub-account flag is 1, slip codes 311 and 381 take the row's
                    ' M24 sub-account and all other codes take the group's partner sub-account,
                    ' left-padded to four characters. Otherwise the fixed value from the settings
                    ' is used.
                    If CInt(dR("C82_KARI_HJO_FL")) = 1 Then
                        sShoriName = CStr(dR("DENKU_CD")).Trim
                        Select Case sShoriName
                            Case "311", "381"
                                .KARI_HJO = CStr(dR("M24_BUGYO_HJO")).Trim.PadLeft(4)       '履行部門
                            Case Else
                                .KARI_HJO = sGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)        '取先代表部門
                        End Select

                    Else
                        .KARI_HJO = CStr(dR("C82_KARI_HJO"))
                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '部門コード出力
                        If CInt(dR("C82_KARI_BMN_FL")) = 1 Then
                            ' A flagged department comes from the group key, so every entry of a
                            ' group carries the same department.
                            .KARI_BMN = sGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CStr(dR("C82_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If

                    ' Both debit and credit carry the same summed KIN. The debit tax is always
                    ' zero with blank tax fields.
                    .KARI_GAK = CDec(dR("KIN"))

                    .KARI_ZEI = 0
                    .KARI_ZEIKEISAN = " "
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)

                    '貸方
                    .KASI_KMK = CStr(dR("KASI_KMK"))
                    ' On the credit side, only the six codes listed take the row's M24
                    ' sub-account, and any other code takes the partner sub-account.
                    If CInt(dR("C82_KASI_HJO_FL")) = 1 Then
                        sShoriName = CStr(dR("DENKU_CD")).Trim
                        If sShoriName = "313" OrElse
                           sShoriName = "310" OrElse
                           sShoriName = "314" OrElse
                           sShoriName = "383" OrElse
                           sShoriName = "380" OrElse
                           sShoriName = "384" Then
                            .KASI_HJO = CStr(dR("M24_BUGYO_HJO")).Trim.PadLeft(4)   '履行部門
                        Else
                            .KASI_HJO = sGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)    '取先代表部門
                        End If
                    Else

                        .KASI_HJO = CStr(dR("C82_KASI_HJO"))

                    End If
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then    '部門コード出力
                        If CInt(dR("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = sGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CStr(dR("C82_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If

                    .KASI_GAK = CDec(dR("KIN"))

                    sShoriName = CStr(dR("DENKU_CD")).Trim
                    ' Only these five slip codes put the summed tax on the credit side with
                    ' calculation flag "1"; every other code gets zero tax and a blank flag.
                    If sShoriName = "311" OrElse
                       sShoriName = "317" OrElse
                       sShoriName = "318" OrElse
                       sShoriName = "381" OrElse
                       sShoriName = "387" Then
                        .KASI_ZEI = CDec(dR("ZEI"))
                        .KASI_ZEIKEISAN = "1"
                    Else
                        .KASI_ZEI = 0
                        .KASI_ZEIKEISAN = " "
                    End If
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    .TEKIYOU = CStr(dR("C82_TEKIYOU")).Trim
                    ' With no description set, the text is built from the last four characters of
                    ' both period strings, then the partner code and partner sub-account. For
                    ' partner "A01" with sub-account "12", it ends in " A01 12".
                    If .TEKIYOU = "" Then
                        'C82_Tekiyouにデータがない場合
                        .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(sGrpKey.TORISK_CD) & " " & Trim(sGrpKey.TORISK_BUGYO_HJO)
                    End If


                    .GyakuSiwakeFlg = bGyakuSiwakeFlg

                    '負数符号なら逆仕訳する
                    If g_ShaSiwake(R).GyakuSiwakeFlg = True Then
                        ' Reversal runs after every field is filled, so GyakuSiwake works on the
                        ' finished entry, including the tax now on the credit side.
                        Call GyakuSiwake(g_ShaSiwake(R))
                    End If

                End With


                ' Progress adds this row's share of 100 to the step's base value; with 200 rows,
                ' finishing the row at index 49 adds 25.
                bIsDivision = False


                'プログレスバー表示更新
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                         m_Step_ReadWk.PbrVal +
                                             CInt((iRow + 1) * 100 / ds.Tables(0).Rows.Count),
                                         m_Step_ReadWk.PbrMax)

                'Windowsメッセージを処理する
                System.Windows.Forms.Application.DoEvents()


                '処理中止がクリックされた場合
                If PI_frmSyori.CancelClicked = True Then
                    ' The DoEvents call lets a cancel click reach the form. On cancel, entries
                    ' already written stay in g_ShaSiwake and the array keeps its extended length.
                    rtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next iRow

            ' Closes the last group, which has no following group change to set its final flag.
            If intBmn > 0 Then
                If intBmn = 1 Then
                    g_ShaSiwake(R).DENPYO_FL = "*"
                Else
                    g_ShaSiwake(R).DENPYO_FL = " "
                End If
            End If

            '正常終了
            rtn = 0
            Exit Try

        Catch ex As Exception

            ' Frame 0 is this function, so the message ends with its declaring type and method
            ' name.
            Dim objStackFrame As StackFrame = New StackTrace().GetFrame(0)

            PO_ErrMsg = ex.Message & ControlChars.CrLf & ControlChars.CrLf &
                        objStackFrame.GetMethod.ReflectedType.ToString() &
                        ControlChars.CrLf &
                        objStackFrame.GetMethod.Name

        Finally

            ' Errors from disposing are swallowed so they cannot replace the result or message
            ' already set.
            Try
                If IsNothing(ds) = False Then
                    ds.Dispose()
                    ds = Nothing
                End If
            Catch ex As Exception
            End Try

            'プログレスバー表示更新
            m_Step_ReadWk.PbrVal += 100
            ' PbrVal has just been raised by a full 100 whatever the outcome, so the next reading
            ' step starts from the end of this one.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo,
                                     m_Step_ReadWk.PbrVal,
                                     m_Step_ReadWk.PbrMax)



        End Try

        Return rtn

    End Function
#End Region

#End Region

End Module
