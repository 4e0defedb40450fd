' Reads grouped receipt journal totals from the WF22_SIWAKE_NYK work table, joined to the
' C82_BUGYO settings for transfer kind 4, and appends each non-zero group as a journal line to the
' shared g_NykSiwake array. Progress and cancellation are reported through the processing form. A
' change of department starts a new voucher. When the next voucher starts, or the loop ends, the
' previous voucher's last line has its DENPYO_FL rewritten according to how many lines the voucher
' had. The Finally block adds 100 to the shared read-step progress base on every exit path, so
' later steps continue from there.
Option Strict Off
Option Explicit On

Imports Microsoft.VisualBasic.FileIO
Imports GrapeCity.Win.Editors

Partial Module MDL_F22_001

    ' 帳票ワークに読込時のステップ情報      

    ' ////////////////////////////////////////////////////////////////////////////////
    ' 機能      : 集計単位合計部以上を帳票ワークから読込む関数
    ' 
    ' 返り値    : 成功時=0 / 失敗時=-255
    '           : 無効時=15
    '           : キャンセル=-100
    ' 
    ' ////////////////////////////////////////////////////////////////////////////////
    Private Function ReadWkData_Nyk_4_Gokei(ByRef PI_frmSyori As FRM_COM09_001, ByVal PI_IsAkaTenki As Boolean, ByRef PO_ErrMsg As String) As Integer

        ' The result starts at -255, so every early exit and the Catch path report failure unless
        ' another code is set; only the assignment after the loop sets 0.
        ReadWkData_Nyk_4_Gokei = -255

        Dim SQLStr As String
        Dim Wk As DataSet = Nothing

        Try
            PO_ErrMsg = ""

            ' 帳票ワーク検索SQL文作成
            SQLStr = ""
            SQLStr = SQLStr & "SELECT "
            SQLStr = SQLStr & " WK.* "
            SQLStr = SQLStr & "FROM "
            SQLStr = SQLStr & " ("
            SQLStr = SQLStr & "SELECT "
            ' With department splitting off, a constant four-space department is selected and left
            ' out of GROUP BY, so all departments fall into one group per remaining key and, after
            ' Trim, every row carries an empty department.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " SW.M28_BUGYO_BMN, "
            Else
                SQLStr = SQLStr & " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            SQLStr = SQLStr & " SW.DENKU_CD, "
            SQLStr = SQLStr & " SW.DENKU_RM, "
            SQLStr = SQLStr & " SW.KNG_FUGO, "
            SQLStr = SQLStr & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are aggregated with MAX only so they can stay in the grouped
            ' select; the loop below never reads them.
            SQLStr = SQLStr & " MAX(SW.TEG_NO) AS TEG_NO, "
            SQLStr = SQLStr & " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQLStr = SQLStr & " SW.KARI_KMK, "
            SQLStr = SQLStr & " SW.KASI_KMK, "
            SQLStr = SQLStr & " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            SQLStr = SQLStr & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            SQLStr = SQLStr & " BSM.KARI_HJO AS C82_KARI_HJO, "
            SQLStr = SQLStr & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            SQLStr = SQLStr & " BSM.KARI_BMN AS C82_KARI_BMN, "
            SQLStr = SQLStr & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            SQLStr = SQLStr & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            SQLStr = SQLStr & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            SQLStr = SQLStr & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            SQLStr = SQLStr & " BSM.KASI_HJO AS C82_KASI_HJO, "
            SQLStr = SQLStr & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            SQLStr = SQLStr & " BSM.KASI_BMN AS C82_KASI_BMN, "
            SQLStr = SQLStr & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            SQLStr = SQLStr & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            SQLStr = SQLStr & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            SQLStr = SQLStr & " BSM.TEKIYOU AS C82_TEKIYOU, "
            ' For a red transfer the sums are negated and only rows with DATA_KBN other than 0 are
            ' read; otherwise only DATA_KBN = 0 rows are read with their sign kept. For example,
            ' KIN rows of 1000 and 500 give -1500 under a red transfer.
            If PI_IsAkaTenki Then
                SQLStr = SQLStr & " SUM(SW.KIN) * -1 AS KIN, "
                SQLStr = SQLStr & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQLStr = SQLStr & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                SQLStr = SQLStr & " SUM(SW.KIN) AS KIN, "
                SQLStr = SQLStr & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQLStr = SQLStr & " SUM(SW.ZEI) AS ZEI "
            End If
            SQLStr = SQLStr & "FROM "
            SQLStr = SQLStr & " WF22_SIWAKE_NYK AS SW "
            SQLStr = SQLStr & " INNER JOIN C82_BUGYO AS BSM ON "
            SQLStr = SQLStr & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' The company code is embedded as a literal with single quotes doubled, and the
            ' transfer kind is fixed at 4.
            SQLStr = SQLStr & "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            SQLStr = SQLStr & "   BSM.TENKI_KBN = " & CStr(4) & ") "
            SQLStr = SQLStr & "WHERE "
            If PI_IsAkaTenki Then
                SQLStr = SQLStr & " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                SQLStr = SQLStr & " SW.DATA_KBN = " & CStr(0) & " "
            End If
            SQLStr = SQLStr & "GROUP BY "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " SW.M28_BUGYO_BMN, "
            End If
            SQLStr = SQLStr & " SW.DENKU_CD, "
            SQLStr = SQLStr & " SW.DENKU_RM, "
            SQLStr = SQLStr & " SW.KNG_FUGO, "
            SQLStr = SQLStr & " SW.M24_BUGYO_HJO, "
            SQLStr = SQLStr & " SW.KARI_KMK, "
            SQLStr = SQLStr & " SW.KASI_KMK, "
            SQLStr = SQLStr & " BSM.KESSAN_FL, "
            SQLStr = SQLStr & " BSM.KARI_HJO_FL, "
            SQLStr = SQLStr & " BSM.KARI_HJO, "
            SQLStr = SQLStr & " BSM.KARI_BMN_FL, "
            SQLStr = SQLStr & " BSM.KARI_BMN, "
            SQLStr = SQLStr & " BSM.KARI_ZEIKEISAN, "
            SQLStr = SQLStr & " BSM.KARI_ZEIKBN, "
            SQLStr = SQLStr & " BSM.KARI_JIGYO, "
            SQLStr = SQLStr & " BSM.KASI_HJO_FL, "
            SQLStr = SQLStr & " BSM.KASI_HJO, "
            SQLStr = SQLStr & " BSM.KASI_BMN_FL, "
            SQLStr = SQLStr & " BSM.KASI_BMN, "
            SQLStr = SQLStr & " BSM.KASI_ZEIKEISAN, "
            SQLStr = SQLStr & " BSM.KASI_ZEIKBN, "
            SQLStr = SQLStr & " BSM.KASI_JIGYO, "
            SQLStr = SQLStr & " BSM.TEKIYOU "
            SQLStr = SQLStr & ") AS WK "
            SQLStr = SQLStr & "WHERE "
            ' The outer query drops groups whose amount, tax-excluded amount and tax all sum to
            ' zero, so a net-zero group produces no journal line.
            SQLStr = SQLStr & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQLStr = SQLStr & "ORDER BY "
            ' Sorting by department first keeps each department's rows together, which the break
            ' detection in the loop relies on.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQLStr = SQLStr & " WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                SQLStr = SQLStr & " WK.KASI_KMK, WK.DENKU_CD "
            End If


            Wk = New DataSet
            ' Inv returns 15 without a message; any other failure keeps -255 and sets the message.
            Select Case gcnnMain.ExecuteAdapter(SQLStr, Wk, "")
                Case Com01Def.Com01Err.Ok
                    ' Do nothing

                Case Com01Def.Com01Err.Inv
                    ReadWkData_Nyk_4_Gokei = 15
                    Exit Function

                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Function
            End Select

            ' New lines are appended after those written by earlier read steps. For example, with
            ' 3 existing entries and 5 rows, WkPos starts at 2, the upper bound becomes 7, and the
            ' new lines fill indices 3 to 7.
            Dim WkPos As Integer = g_NykSiwake.Length - 1
            ReDim Preserve g_NykSiwake(WkPos + Wk.Tables(0).Rows.Count)
            Dim Key_Now As New typGrpKey
            ' The dummy key can never equal a trimmed department code of at most four characters,
            ' so the first row always triggers a department break.
            Key_Now.BUKA_BUGYO_BMN = "*---Dummy---*"   ' ダミー値を設定
            Dim intDEN_STR As Integer = 0 ' 伝票内件数
            Dim blnBumonBreak As Boolean = False ' 部門ブレイクフラグ
            Dim blnGyakuSiwakeFLG As Boolean ' 逆仕訳フラグ
            Dim objRow As DataRow ' 読込データ行オブジェクト
            Dim intLoopCnt As Integer ' ループ回数 

            For intLoopCnt = 0 To Wk.Tables(0).Rows.Count - 1

                objRow = Wk.Tables(0).Rows(intLoopCnt)

                ' With splitting off every trimmed department is empty, so only the first row
                ' breaks and the whole result forms one voucher.
                If CStr(objRow("M28_BUGYO_BMN")).Trim = Key_Now.BUKA_BUGYO_BMN Then
                    ' 部門ブレイクキーと値が前レコードと同じ場合
                    ' Do nothing
                Else
                    ' 部門ブレイクキーと値が前レコードと異なった場合
                    blnBumonBreak = True ' 部門ブレイクフラグオン

                    ' Each new voucher gets data number 0, the total-voucher number and the end of
                    ' the date range as its date.
                    Key_Now.DATA_NO = 0
                    Key_Now.DEN_NO = C_DEN_NO_TOTAL
                    Key_Now.DEN_YMD = g_sDenYmdTo.Trim
                    Key_Now.TORISK_CD = ""
                    Key_Now.TORISK_BUGYO_HJO = ""
                    Key_Now.BUKA_BUGYO_BMN = CStr(objRow("M28_BUGYO_BMN")).Trim


                    ' 伝票フラグを設定
                    If intDEN_STR > 0 Then
                        ' The last line of the voucher just finished is set to "*" if it was the
                        ' voucher's only line and to blank otherwise; this is skipped for the
                        ' first row because the count is still 0.
                        If intDEN_STR = 1 Then
                            g_NykSiwake(WkPos).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(WkPos).DENPYO_FL = " "
                        End If
                    End If
                    intDEN_STR = 0
                End If

                ' 逆仕訳区分を設定
                If CInt(objRow("KNG_FUGO")) = -1 Then
                    ' A KNG_FUGO of -1 marks the group as a reverse entry.
                    blnGyakuSiwakeFLG = True
                Else
                    blnGyakuSiwakeFLG = False
                End If

                ' WkPos moves to the next free slot, and the line is counted in the current
                ' voucher.
                WkPos = WkPos + 1
                intDEN_STR = intDEN_STR + 1
                With g_NykSiwake(WkPos) ' 2012/07/04
                    ' 伝票フラグを設定
                    If blnBumonBreak Then
                        ' The first line of each voucher is flagged with "*"; later lines of the
                        ' same department get a blank.
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If
                    .KESSAN_FL = CStr(objRow.Item("C82_KESSAN_FL"))
                    .DATA_NO = Key_Now.DATA_NO
                    .DENPYO_YMD = Key_Now.DEN_YMD
                    .DENPYO_NO = Key_Now.DEN_NO
                    .KARI_KMK = CStr(objRow.Item("KARI_KMK"))

                    ' The work row's sub-account is used only when the C82 flag is 1,
                    ' right-aligned to four characters; otherwise the field is blank.
                    If CInt(objRow.Item("C82_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = CStr(objRow.Item("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If

                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' When the flag is 1 the debit department is the group's department;
                        ' otherwise it is the fixed department from the C82 settings.
                        If CInt(objRow.Item("C82_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = Key_Now.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = CStr(objRow.Item("C82_KARI_BMN"))
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If

                    ' The same summed KIN is written to both the debit and the credit amount.
                    .KARI_GAK = CDec(objRow.Item("KIN"))

                    ' Only the listed transaction codes carry the summed tax and tax-calculation
                    ' "1" on the debit side; the credit side never carries tax.
                    Select Case CStr(objRow.Item("DENKU_CD")).Trim
                        Case "611", "617", "618", "681", "687"

                            .KARI_ZEI = CDec(objRow.Item("ZEI"))
                            .KARI_ZEIKEISAN = "1"

                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = " "
                    End Select
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    .KASI_KMK = CStr(objRow.Item("KASI_KMK"))

                    If CInt(objRow.Item("C82_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(objRow.Item("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If

                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(objRow.Item("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = Key_Now.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = CStr(objRow.Item("C82_KASI_BMN"))
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If

                    .KASI_GAK = CDec(objRow.Item("KIN"))

                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = " "
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    .TEKIYOU = CStr(objRow.Item("C82_TEKIYOU")).Trim ' 2012/07/09

                    ' 摘要が設定されていない場合は日付範囲と伝票区分名から摘要を生成する
                    If .TEKIYOU = "" Then
                        ' The fallback description is the last four characters of each end of the
                        ' date range, joined by "～" and followed by the trimmed transaction name.
                        .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & CStr(objRow.Item("DENKU_RM")).Trim
                    End If

                    .GyakuSiwakeFlg = blnGyakuSiwakeFLG

                End With

                ' GyakuSiwake receives the stored element only after every field is filled, so it
                ' works on the complete line.
                If g_NykSiwake(WkPos).GyakuSiwakeFlg Then GyakuSiwake(g_NykSiwake(WkPos))

                ' The break flag is cleared so that the remaining lines of the same department get
                ' a blank voucher flag.
                blnBumonBreak = False

                ' Progress is the step base plus the share of rows done. For example, row 3 of 4
                ' gives base + 75. The division only runs inside the loop, so zero rows never
                ' divide by zero.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal + CInt((intLoopCnt + 1) * 100 / Wk.Tables(0).Rows.Count), m_Step_ReadWk.PbrMax)

                ' DoEvents lets the form repaint and register a Cancel click before the flag is
                ' checked.
                Application.DoEvents()

                ' ユーザーがキャンセルをした場合
                If PI_frmSyori.CancelClicked Then
                    ' On cancel the function returns -100, and lines already written stay in
                    ' g_NykSiwake.
                    ReadWkData_Nyk_4_Gokei = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Function
                End If

            Next

            ' 最後の伝票のフラグを設定
            If intDEN_STR > 0 Then
                ' The last voucher gets the same one-line-or-more flag rule, since no further
                ' break follows it.
                If intDEN_STR = 1 Then
                    g_NykSiwake(WkPos).DENPYO_FL = "*"
                Else
                    g_NykSiwake(WkPos).DENPYO_FL = " "
                End If
            End If

            ReadWkData_Nyk_4_Gokei = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names the declaring type and method after the
            ' exception text.
            Dim objStack As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                      objStack.GetMethod.ReflectedType.ToString & vbCrLf & _
                      objStack.GetMethod.Name

        Finally
            ' Errors from Dispose are swallowed so they cannot replace the result already set.
            Try
                If Not Wk Is Nothing Then
                    Wk.Dispose()
                    Wk = Nothing
                End If
            Catch ex As Exception
            End Try

            ' プログレスバーを更新
            m_Step_ReadWk.PbrVal = m_Step_ReadWk.PbrVal + 100
            ' Advancing the base by 100 on every exit lets the next read step add its own 0 to 100
            ' on top of it.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)

        End Try

    End Function

End Module
