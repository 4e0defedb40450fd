' Builds the receipt journal lines for each TOKSK_CD (and, when department splitting is on, each
' M28_BUGYO_BMN) and appends them to the shared g_NykSiwake array. One SQL query sums the
' WF22_SIWAKE_NYK rows per key, joins the C82_BUGYO master for the ToriskGrp posting kind, drops
' groups that total zero and sorts so each group's rows arrive together. The loop then fills one
' debit/credit line per row, takes date, slip number and sub-account defaults from the current
' group key, and marks each group's opening line in DENPYO_FL. Lines whose KNG_FUGO is -1 go
' through GyakuSiwake once filled. The m_Step_ReadWk progress state and the cancel flag on
' PI_frmSyori are shared with the caller across the whole read.
Option Strict Off
Option Explicit On

Imports System.Data.SqlTypes


Partial Module MDL_F22_001

#Region "宣言(定数)"

    '----------------------------------------------------------------------
    '定数宣言
    '----------------------------------------------------------------------

#End Region

#Region "宣言(変数)"

#End Region
    '----------------------------------------------------------------------
    '処理情報
    '----------------------------------------------------------------------

#Region "宣言(公開プロパティー)"

    '振替伝票ヘッダーに印字する伝票日付(範囲・自)

    '振替伝票ヘッダーに印字する伝票日付(範囲・至)

#End Region

#Region "処理ステップ関連"

#Region "処理ステップ番号の定義"

#End Region

#End Region

#Region "プライベート関数"

    ''' <summary>
    ''' 奉行仕訳ワーク(入金)の読み込み(入金伝票;取先1人毎)
    ''' </summary>
    ''' <param name="PI_frmSyori">(INPUT)  制御('進行状況表示)</param>
    ''' <param name="PO_ErrMsg">  (OUTPUT) メッセージ</param>
    ''' <returns>0=正常終了 0以外=異常終了</returns>
    ''' <remarks></remarks>
    Private Function ReadWkData_Nyk_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                                PI_IsAkaTenki As Boolean, _
                                                ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 when an exception is caught or the adapter returns anything other than Ok or
        ' Inv; Inv gives 15, a cancel gives -100, and only a full pass sets 0.
        Dim iRtn As Integer = -255

        Dim cErr As New Com01Def.Com01Err
        Dim dsSiwake As DataSet = Nothing

        Try

            PO_ErrMsg = ""

            Dim SqlStr As String
            '-----------------------------
            '明細データ作成
            '-----------------------------
            SqlStr = ""
            SqlStr = SqlStr & "SELECT "
            SqlStr = SqlStr & " WK.* "

            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " ("


            SqlStr = SqlStr & "SELECT "
            SqlStr = SqlStr & " SW.TOKSK_CD, "
            SqlStr = SqlStr & " SW.M32_BUGYO_HJO, "
            ' With department splitting off, a constant four-space column stands in for
            ' M28_BUGYO_BMN, so the loop can read it either way; trimmed it becomes "", which
            ' leaves TOKSK_CD alone to decide the grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SqlStr = SqlStr & " SW.M28_BUGYO_BMN, "
            Else
                SqlStr = SqlStr & " SPACE(4) AS M28_BUGYO_BMN, "
            End If

            SqlStr = SqlStr & " SW.DENKU_CD, "
            SqlStr = SqlStr & " SW.DENKU_RM, "
            SqlStr = SqlStr & " SW.KNG_FUGO, "
            SqlStr = SqlStr & " SW.M24_BUGYO_HJO, "
            ' TEG_NO and TEG_YMD are not grouping keys, so they must be aggregated; MAX keeps one
            ' value per group.
            SqlStr = SqlStr & " MAX(SW.TEG_NO) AS TEG_NO, "
            SqlStr = SqlStr & " MAX(SW.TEG_YMD) AS TEG_YMD, "

            '-----勘定科目
            SqlStr = SqlStr & " SW.KARI_KMK, "
            SqlStr = SqlStr & " SW.KASI_KMK, "
            '-----奉行勘定科目マスタ
            SqlStr = SqlStr & " BSM.KESSAN_FL AS C82_KESSAN_FL, "

            SqlStr = SqlStr & " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            SqlStr = SqlStr & " BSM.KARI_HJO AS C82_KARI_HJO, "
            SqlStr = SqlStr & " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            SqlStr = SqlStr & " BSM.KARI_BMN AS C82_KARI_BMN, "
            SqlStr = SqlStr & " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            SqlStr = SqlStr & " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            SqlStr = SqlStr & " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "

            SqlStr = SqlStr & " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            SqlStr = SqlStr & " BSM.KASI_HJO AS C82_KASI_HJO, "
            SqlStr = SqlStr & " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            SqlStr = SqlStr & " BSM.KASI_BMN AS C82_KASI_BMN, "
            SqlStr = SqlStr & " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            SqlStr = SqlStr & " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            SqlStr = SqlStr & " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "

            SqlStr = SqlStr & " BSM.TEKIYOU AS C82_TEKIYOU, "

            ' For the red/black transfer pass the sums are negated; a group summing KIN 1000 and
            ' ZEI 80 comes back as -1000 and -80.
            If PI_IsAkaTenki Then
                '赤黒転記分レコード
                '-----金額
                SqlStr = SqlStr & " SUM(SW.KIN) * -1 AS KIN, "
                SqlStr = SqlStr & " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SqlStr = SqlStr & " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                '赤黒転記分でないレコード
                '-----金額
                SqlStr = SqlStr & " SUM(SW.KIN) AS KIN, "
                SqlStr = SqlStr & " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SqlStr = SqlStr & " SUM(SW.ZEI) AS ZEI "
            End If

            SqlStr = SqlStr & "FROM "
            SqlStr = SqlStr & " WF22_SIWAKE_NYK AS SW "

            '-----科目連結
            SqlStr = SqlStr & " INNER JOIN C82_BUGYO AS BSM ON "
            SqlStr = SqlStr & "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the literal stays well formed.
            SqlStr = SqlStr & "   BSM.KAISYA_CD = '" & Replace(FK01.gstrKaiCd, "'", "''") & "' AND "
            ' Only master rows of the ToriskGrp posting kind join, so a DENKU_CD with no such row
            ' is dropped by the inner join.
            SqlStr = SqlStr & "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "

            '-----条件
            SqlStr = SqlStr & "WHERE "
            ' The transfer pass reads every row whose DATA_KBN is not Real; the normal pass reads
            ' only Real rows, so the two calls never read the same row.
            If PI_IsAkaTenki Then
                SqlStr = SqlStr & " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                SqlStr = SqlStr & " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If

            '-----グルーピング
            SqlStr = SqlStr & "GROUP BY "
            SqlStr = SqlStr & " SW.TOKSK_CD, "
            SqlStr = SqlStr & " SW.M32_BUGYO_HJO, "
            ' Left out when splitting is off, because the SPACE(4) column is a constant and needs
            ' no grouping.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SqlStr = SqlStr & " SW.M28_BUGYO_BMN, "
            End If
            SqlStr = SqlStr & " SW.DENKU_CD, "
            SqlStr = SqlStr & " SW.DENKU_RM, "
            SqlStr = SqlStr & " SW.KNG_FUGO, "
            SqlStr = SqlStr & " SW.M24_BUGYO_HJO, "

            '-----勘定科目
            SqlStr = SqlStr & " SW.KARI_KMK, "
            SqlStr = SqlStr & " SW.KASI_KMK, "
            '-----奉行勘定科目マスタ
            SqlStr = SqlStr & " BSM.KESSAN_FL, "

            SqlStr = SqlStr & " BSM.KARI_HJO_FL, "
            SqlStr = SqlStr & " BSM.KARI_HJO, "
            SqlStr = SqlStr & " BSM.KARI_BMN_FL, "
            SqlStr = SqlStr & " BSM.KARI_BMN, "
            SqlStr = SqlStr & " BSM.KARI_ZEIKEISAN, "
            SqlStr = SqlStr & " BSM.KARI_ZEIKBN, "
            SqlStr = SqlStr & " BSM.KARI_JIGYO, "

            SqlStr = SqlStr & " BSM.KASI_HJO_FL, "
            SqlStr = SqlStr & " BSM.KASI_HJO, "
            SqlStr = SqlStr & " BSM.KASI_BMN_FL, "
            SqlStr = SqlStr & " BSM.KASI_BMN, "
            SqlStr = SqlStr & " BSM.KASI_ZEIKEISAN, "
            SqlStr = SqlStr & " BSM.KASI_ZEIKBN, "
            SqlStr = SqlStr & " BSM.KASI_JIGYO, "

            SqlStr = SqlStr & " BSM.TEKIYOU "

            SqlStr = SqlStr & ") AS WK "

            '合計(+/-)が0である行は除外する
            SqlStr = SqlStr & "WHERE "
            ' Filtering happens in the outer query because the sums exist only there; a group of
            ' +500 and -500 with no tax yields no line.
            SqlStr = SqlStr & " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "

            '-----ソート
            SqlStr = SqlStr & "ORDER BY "
            ' The group-change test in the loop depends on this order: rows of one TOKSK_CD (and
            ' department) must be contiguous, or the same key would open a second group.
            If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SqlStr = SqlStr & " WK.TOKSK_CD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                SqlStr = SqlStr & " WK.TOKSK_CD, WK.KASI_KMK, WK.DENKU_CD "
            End If
            '-----------------------------

            dsSiwake = New DataSet

            ' Inv returns 15 with no message; any other failure leaves -255 and sets the message.
            cErr = FK01.gcnnMain.ExecuteAdapter(SqlStr, dsSiwake, "")
            Select Case cErr
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    iRtn = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Try
            End Select

            ' idxTo starts at the current upper bound and is incremented before each write, so
            ' with an upper bound of 5 and 3 rows the array grows to 8 and the new lines land at
            ' 6, 7 and 8.
            Dim idxTo As Integer = UBound(g_NykSiwake)
            ReDim Preserve g_NykSiwake(UBound(g_NykSiwake) + dsSiwake.Tables(0).Rows.Count)

            Dim i As Integer

            Dim darRowW As DataRow

            Dim GrpKeyBf As New typGrpKey

            Dim IsKei As Boolean            '計行出力の要・不要
            Dim cntDetail As Integer        '明細件数のカウント
            Dim GyakuSiwakeFlg As Boolean

            ' A key that no trimmed code can equal makes the first row always count as a key
            ' change.
            GrpKeyBf.TORISK_CD = "*---Dummy---*"
            GrpKeyBf.BUKA_BUGYO_BMN = "*---Dummy---*"

            cntDetail = 0
            IsKei = False        '初回処理では計行は存在し得ないので必ずFalse
            For i = 0 To dsSiwake.Tables(0).Rows.Count - 1

                darRowW = dsSiwake.Tables(0).Rows(i)

                ' Both sides are trimmed before comparison, matching how the key is stored below.
                If CStr(darRowW("TOKSK_CD")).Trim = GrpKeyBf.TORISK_CD _
                    AndAlso CStr(darRowW("M28_BUGYO_BMN")).Trim = GrpKeyBf.BUKA_BUGYO_BMN Then

                    'キーに変化なし(通常処理)

                Else

                    'キーに変化あり
                    IsKei = True

                    ' Every line of a group shares data number 0, the total slip number and the
                    ' range's end date.
                    GrpKeyBf.DATA_NO = 0
                    GrpKeyBf.DEN_NO = C_DEN_NO_TOTAL
                    GrpKeyBf.DEN_YMD = g_sDenYmdTo.Trim

                    GrpKeyBf.TORISK_CD = CStr(darRowW("TOKSK_CD")).Trim
                    GrpKeyBf.TORISK_BUGYO_HJO = CStr(darRowW("M32_BUGYO_HJO")).Trim
                    GrpKeyBf.BUKA_BUGYO_BMN = CStr(darRowW("M28_BUGYO_BMN")).Trim

                    ' idxTo still points at the previous group's last line here, since it is
                    ' incremented only after this block; that line gets "*" when the group had
                    ' exactly one line and " " otherwise.
                    If cntDetail > 0 Then
                        '前回、明細行が出力された場合、前回最後の出力行(入金データ)のDENPYO_FLに全てのレコードが存在している
                        Select Case cntDetail

                            Case 1  ' 明細1件・計なし
                                g_NykSiwake(idxTo).DENPYO_FL = "*"

                            Case Else   ' 明細1件(合計伝票)・計なし / その他
                                g_NykSiwake(idxTo).DENPYO_FL = " "

                        End Select
                    End If

                    cntDetail = 0

                End If

                '--------------------------------------
                Select Case CInt(darRowW("KNG_FUGO"))
                    ' KNG_FUGO -1 marks the line to be turned around by GyakuSiwake after it is
                    ' filled.
                    Case -1
                        ' 赤行の増減項目は-1が設定されている
                        GyakuSiwakeFlg = True
                    Case Else
                        GyakuSiwakeFlg = False
                End Select

                idxTo += 1
                cntDetail += 1

                With g_NykSiwake(idxTo)

                    ' IsKei is True only for the first row after a key change, so only a group's
                    ' opening line gets "*".
                    If IsKei = True Then
                        g_NykSiwake(idxTo).DENPYO_FL = "*"
                    Else
                        g_NykSiwake(idxTo).DENPYO_FL = " "
                    End If

                    '決算区分
                    g_NykSiwake(idxTo).KESSAN_FL = darRowW("C82_KESSAN_FL")

                    ' 伝票種別
                    g_NykSiwake(idxTo).DATA_NO = GrpKeyBf.DATA_NO

                    '-----伝票日付
                    g_NykSiwake(idxTo).DENPYO_YMD = GrpKeyBf.DEN_YMD
                    '-----伝票番号
                    g_NykSiwake(idxTo).DENPYO_NO = GrpKeyBf.DEN_NO

                    '-----借方科目
                    g_NykSiwake(idxTo).KARI_KMK = darRowW("KARI_KMK")
                    '-----　補助科目項目
                    Select Case CInt(darRowW("C82_KARI_HJO_FL"))
                        ' With flag 1 the sub-account comes from the data: the listed DENKU_CD
                        ' values use the row's M24_BUGYO_HJO and all others use the group's
                        ' TORISK_BUGYO_HJO, right-aligned to four characters ("12" becomes "
                        ' 12"); any other flag copies the master's fixed value.
                        Case 1
                            '固定文字・数字
                            Select Case CStr(darRowW("DENKU_CD")).Trim
                                Case "613", "610", "611", "614", "683", "680", "681", "684"
                                    '入金の取引先と出金時の出金先
                                    g_NykSiwake(idxTo).KARI_HJO = CStr(darRowW("M24_BUGYO_HJO")).Trim.PadLeft(4)
                                Case Else
                                    g_NykSiwake(idxTo).KARI_HJO = GrpKeyBf.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                            End Select
                        Case Else
                            g_NykSiwake(idxTo).KARI_HJO = darRowW("C82_KARI_HJO")
                    End Select

                    '-----　部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Flag 1 takes the group's department code, padded to four; otherwise the
                        ' master's value is used.
                        Select Case CInt(darRowW("C82_KARI_BMN_FL"))
                            Case 1
                                '固定文字・数字
                                g_NykSiwake(idxTo).KARI_BMN = GrpKeyBf.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                            Case Else
                                g_NykSiwake(idxTo).KARI_BMN = darRowW("C82_KARI_BMN")
                        End Select
                    Else
                        g_NykSiwake(idxTo).KARI_BMN = Space(4)
                    End If

                    '-----　金額
                    g_NykSiwake(idxTo).KARI_GAK = CDec(darRowW("KIN"))
                    '-----　消費税
                    Select Case CStr(darRowW("DENKU_CD")).Trim
                        ' Only these DENKU_CD values carry the summed tax on the debit side with
                        ' tax calculation "1"; all others post zero tax and a blank calculation
                        ' code.
                        Case "611", "617", "618", "681", "687"
                            g_NykSiwake(idxTo).KARI_ZEI = CDec(darRowW("ZEI"))
                            g_NykSiwake(idxTo).KARI_ZEIKEISAN = "1"
                        Case Else
                            g_NykSiwake(idxTo).KARI_ZEI = 0D
                            g_NykSiwake(idxTo).KARI_ZEIKEISAN = " "
                    End Select
                    '-----　税区分
                    g_NykSiwake(idxTo).KARI_ZEIKBN = Space(2)
                    '-----　事業
                    g_NykSiwake(idxTo).KARI_JIGYO = Space(1)

                    '-----貸方科目
                    g_NykSiwake(idxTo).KASI_KMK = darRowW("KASI_KMK")
                    '-----　補助科目項目
                    Select Case CInt(darRowW("C82_KASI_HJO_FL"))
                        Case 1
                            '固定文字・数字
                            g_NykSiwake(idxTo).KASI_HJO = GrpKeyBf.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                        Case Else
                            g_NykSiwake(idxTo).KASI_HJO = darRowW("C82_KASI_HJO")
                    End Select

                    '-----　部門
                    If FK01.gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        Select Case CInt(darRowW("C82_KASI_BMN_FL"))
                            Case 1
                                '固定文字・数字
                                g_NykSiwake(idxTo).KASI_BMN = GrpKeyBf.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                            Case Else
                                g_NykSiwake(idxTo).KASI_BMN = darRowW("C82_KASI_BMN")
                        End Select
                    Else
                        g_NykSiwake(idxTo).KASI_BMN = Space(4)
                    End If

                    '-----　金額
                    g_NykSiwake(idxTo).KASI_GAK = CDec(darRowW("KIN"))
                    '-----　消費税
                    g_NykSiwake(idxTo).KASI_ZEI = 0D
                    g_NykSiwake(idxTo).KASI_ZEIKEISAN = " "
                    '-----　税区分
                    g_NykSiwake(idxTo).KASI_ZEIKBN = Space(2)
                    '-----　事業
                    g_NykSiwake(idxTo).KASI_JIGYO = Space(1)

                    '-----摘要
                    g_NykSiwake(idxTo).TEKIYOU = CStr(darRowW("C82_TEKIYOU")).Trim
                    ' When the master gives no description, one is built from the last four
                    ' characters of the range's start and end dates plus the group's TOKSK_CD and
                    ' sub-account code.
                    If g_NykSiwake(idxTo).TEKIYOU = "" Then
                        g_NykSiwake(idxTo).TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & _
                                                    Right(g_sDenYmdTo, 4) & " " & _
                                                    Trim(GrpKeyBf.TORISK_CD) & " " & _
                                                    Trim(GrpKeyBf.TORISK_BUGYO_HJO)
                    End If

                    g_NykSiwake(idxTo).GyakuSiwakeFlg = GyakuSiwakeFlg

                End With

                ' Runs after every field is set, so GyakuSiwake sees the complete line.
                If g_NykSiwake(idxTo).GyakuSiwakeFlg Then
                    GyakuSiwake(g_NykSiwake(idxTo))
                End If

                ' Cleared so the rest of the group's lines get " "; the progress below adds (i +
                ' 1) * 100 / row count to PbrVal, so with 4 rows the second row shows PbrVal + 50,
                ' and with no rows the loop never divides.
                IsKei = False

                '-------------------------------
                '処理件数分
                '-------------------------------
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                         m_Step_ReadWk.PbrVal + CInt(((i + 1) * 100) / (dsSiwake.Tables(0).Rows.Count)), _
                                         m_Step_ReadWk.PbrMax)

                '処理中断確認
                Application.DoEvents()
                ' DoEvents lets a cancel click register; the read stops with -100, and the lines
                ' already written keep their places in g_NykSiwake.
                If PI_frmSyori.CancelClicked Then
                    iRtn = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next i

            ' The last group never meets a key change, so it is closed here the same way as inside
            ' the loop.
            If cntDetail > 0 Then
                '前回、明細行が出力された場合、前回最後の出力行(入金データ)のDENPYO_FLに全てのレコードが存在している
                Select Case cntDetail

                    Case 1  ' 明細1件・計なし
                        g_NykSiwake(idxTo).DENPYO_FL = "*"

                    Case Else   ' 明細1件(合計伝票)・計なし / その他
                        g_NykSiwake(idxTo).DENPYO_FL = " "

                End Select
            End If

            iRtn = 0

        Catch ex As Exception
            ' Frame 0 of a fresh stack trace is this method, so the message carries the exception
            ' text, the declaring type and the method name; iRtn stays -255.
            Dim trace As StackTrace = New StackTrace()
            Dim frame As StackFrame = trace.GetFrame(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & _
                        frame.GetMethod().ReflectedType.ToString & vbNewLine & _
                        frame.GetMethod().Name
        Finally

            '後処理
            Try
                ' Runs on every exit path, including a cancel or an adapter failure; any error
                ' while disposing is ignored.
                If dsSiwake IsNot Nothing Then
                    dsSiwake.Dispose()
                    dsSiwake = Nothing
                End If
            Catch ex As Exception

            End Try

            '-------------------------------
            '次ステップへ
            '-------------------------------
            m_Step_ReadWk.PbrVal += 100
            ' PbrVal advances by the full 100 whether the read succeeded, failed or was cancelled,
            ' so the next step always starts from the same base.
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                     m_Step_ReadWk.PbrVal, _
                                     m_Step_ReadWk.PbrMax)

        End Try

        ' The return value is assigned once, after the Finally block, so every exit path reports
        ' the code set above.
        ReadWkData_Nyk_3_ToriskGrp = iRtn

    End Function


#End Region

End Module
