' Builds day-level receipt journal entries: it reads the receipt journal work table summed by
' date, department and voucher type, and appends one entry per summed row to the shared
' g_NykSiwake array. Rows are ordered so that each date (or date plus department) forms one
' contiguous group. The first entry of each group gets DENPYO_FL "*", and the group key supplies
' the date, voucher number and department of every entry. Rows with a negative sign are handed to
' GyakuSiwake after they are filled. The progress form is updated per row and polled for cancel.
Option Strict Off
Option Explicit On

Imports jp.co.calbetor.common
Imports jp.co.calbetor.common.fscls
Imports jp.co.calbetor.common.report
Imports jp.co.calbetor.com.com09
Imports jp.co.calbetor.fkcm.fkcm03
Imports jp.co.calbetor.fkcm.fkcm03.FKCM03DATA

Partial Module MDL_F22_001

    '-----------------------------------------------------------------------------------------------
    'PgNm       :ReadWkData_Nyk_2_DayGrp
    '機能       :入金伝票データを｢日付科目+部門｣でグルーピングした上で奉行仕訳ワークから｢日付科目+部門｣単位で読み込む
    'IN         :PI_frmSyori   --<  処理状況表示フォーム
    '           :PI_IsAkaTenki --<  赤字テンキー入力で手書きされた伝票？
    'OUT        :PO_ErrMsg   --  >  エラーメッセージ
    'RETURN     :  0         =  正常終了
    '           :-100        =  処理中止
    '           :-255        =  その他エラー
    'DATE       :2016/03/16
    'UPDATE     :----/--/--
    '-----------------------------------------------------------------------------------------------
    Private Function ReadWkData_Nyk_2_DayGrp(ByRef PI_frmSyori As FRM_COM09_001, _
                                  ByVal PI_IsAkaTenki As Boolean, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Stays -255 unless the read succeeds; it becomes 15 when ExecuteAdapter returns Inv, -100
        ' on cancel and 0 only after every row is stored.
        Dim RtnCD As Integer = -255
        Dim dstWork As DataSet = Nothing
        Dim LastNo_NykSiwake As Integer
        Dim SQL As String
        Dim SiwakeCntEd As Integer

        Dim r As DataRow
        Dim rCnt As Integer

        ' Holds the key of the group being filled; its values are copied into every entry of that
        ' group.
        Dim CurrKey As New typGrpKey
        Dim GrpRecFlg As Boolean
        Dim GyakuSiwakeFlg As Boolean
        Dim ComErr As Com01Def.Com01Err
        Try
            '-------------------------------
            '   初期処理
            '-------------------------------
            PO_ErrMsg = ""

            '-------------------------------
            '   [F]奉行仕訳ワークから入金のデータを読み込む
            '       ｢日付+科目+部門｣単位でグルーピング
            '-------------------------------
            SQL = ""
            SQL &= "SELECT "
            SQL &= " WK.* "
            SQL &= "FROM "
            SQL &= " ("

            SQL &= "SELECT "

            SQL &= " SW.DEN_YMD, "
            ' Without department journals a constant four-space column keeps the column set the
            ' same, so the grouping test later compares "" to "" and groups break on date alone.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL &= " SW.M28_BUGYO_BMN, "
            Else
                SQL &= " SPACE(4) AS M28_BUGYO_BMN, "
            End If
            SQL &= " SW.DENKU_CD, "
            SQL &= " SW.DENKU_RM, "
            SQL &= " SW.KNG_FUGO, "
            SQL &= " SW.M24_BUGYO_HJO, "
            SQL &= " MAX(SW.TEG_NO) AS TEG_NO, "
            SQL &= " MAX(SW.TEG_YMD) AS TEG_YMD, "
            SQL &= " SW.KARI_KMK, "
            SQL &= " SW.KASI_KMK, "
            SQL &= " BSM.KESSAN_FL AS C82_KESSAN_FL, "
            SQL &= " BSM.KARI_HJO_FL AS C82_KARI_HJO_FL, "
            SQL &= " BSM.KARI_HJO AS C82_KARI_HJO, "
            SQL &= " BSM.KARI_BMN_FL AS C82_KARI_BMN_FL, "
            SQL &= " BSM.KARI_BMN AS C82_KARI_BMN, "
            SQL &= " BSM.KARI_ZEIKEISAN AS C82_KARI_ZEIKEISAN, "
            SQL &= " BSM.KARI_ZEIKBN AS C82_KARI_ZEIKBN, "
            SQL &= " BSM.KARI_JIGYO AS C82_KARI_JIGYO, "
            SQL &= " BSM.KASI_HJO_FL AS C82_KASI_HJO_FL, "
            SQL &= " BSM.KASI_HJO AS C82_KASI_HJO, "
            SQL &= " BSM.KASI_BMN_FL AS C82_KASI_BMN_FL, "
            SQL &= " BSM.KASI_BMN AS C82_KASI_BMN, "
            SQL &= " BSM.KASI_ZEIKEISAN AS C82_KASI_ZEIKEISAN, "
            SQL &= " BSM.KASI_ZEIKBN AS C82_KASI_ZEIKBN, "
            SQL &= " BSM.KASI_JIGYO AS C82_KASI_JIGYO, "
            SQL &= " BSM.TEKIYOU AS C82_TEKIYOU, "

            ' For red-tenkey vouchers the sums are negated here, so each stored amount comes out
            ' with the opposite sign of the work rows.
            If PI_IsAkaTenki = True Then
                SQL &= " SUM(SW.KIN) * -1 AS KIN, "
                SQL &= " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                SQL &= " SUM(SW.ZEI) * -1 AS ZEI "
            Else
                SQL &= " SUM(SW.KIN) AS KIN, "
                SQL &= " SUM(SW.ZEIOFF) AS ZEIOFF, "
                SQL &= " SUM(SW.ZEI) AS ZEI "
            End If
            SQL &= "FROM "
            SQL &= " WF22_SIWAKE_NYK AS SW "

            ' The join keeps only voucher types that have a master row for this company with
            ' TENKI_KBN 2; quotes in the company code are doubled so the literal stays intact.
            SQL &= " INNER JOIN C82_BUGYO AS BSM ON "
            SQL &= "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            SQL &= "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            SQL &= "   BSM.TENKI_KBN = " & CStr(2) & ") "
            SQL &= "WHERE "
            ' The two calls split the work rows into disjoint sets: DATA_KBN 0 for normal reads,
            ' any other value for red-tenkey reads.
            If PI_IsAkaTenki = True Then
                SQL &= " SW.DATA_KBN <> " & CStr(0) & " "
            Else
                SQL &= " SW.DATA_KBN = " & CStr(0) & " "
            End If
            SQL &= "GROUP BY "

            SQL &= " SW.DEN_YMD, "
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL &= " SW.M28_BUGYO_BMN, "
            End If
            SQL &= " SW.DENKU_CD, "
            SQL &= " SW.DENKU_RM, "
            SQL &= " SW.KNG_FUGO, "
            SQL &= " SW.M24_BUGYO_HJO, "
            SQL &= " SW.KARI_KMK, "
            SQL &= " SW.KASI_KMK, "
            SQL &= " BSM.KESSAN_FL, "
            SQL &= " BSM.KARI_HJO_FL, "
            SQL &= " BSM.KARI_HJO, "
            SQL &= " BSM.KARI_BMN_FL, "
            SQL &= " BSM.KARI_BMN, "
            SQL &= " BSM.KARI_ZEIKEISAN, "
            SQL &= " BSM.KARI_ZEIKBN, "
            SQL &= " BSM.KARI_JIGYO, "
            SQL &= " BSM.KASI_HJO_FL, "
            SQL &= " BSM.KASI_HJO, "
            SQL &= " BSM.KASI_BMN_FL, "
            SQL &= " BSM.KASI_BMN, "
            SQL &= " BSM.KASI_ZEIKEISAN, "
            SQL &= " BSM.KASI_ZEIKBN, "
            SQL &= " BSM.KASI_JIGYO, "
            SQL &= " BSM.TEKIYOU "
            SQL &= ") AS WK "
            SQL &= "WHERE "
            ' Groups whose amount, tax-excluded amount and tax all sum to zero produce no entry.
            SQL &= " NOT (WK.KIN = 0 AND WK.ZEIOFF = 0 AND WK.ZEI = 0) "
            SQL &= "ORDER BY "
            ' Date (and department) must lead the ordering, because the loop detects a new group
            ' only by comparing each row with the previous row's key.
            If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                SQL &= " WK.DEN_YMD, WK.M28_BUGYO_BMN, WK.KASI_KMK, WK.DENKU_CD "
            Else
                SQL &= " WK.DEN_YMD, WK.KASI_KMK, WK.DENKU_CD "
            End If

            dstWork = New DataSet
            ComErr = gcnnMain.ExecuteAdapter(SQL, dstWork, "")
            Select Case ComErr
                Case Com01Def.Com01Err.Ok
                    '処理続行
                Case Com01Def.Com01Err.Inv
                    'データ無し（ここを通る事は無い）
                    RtnCD = 15
                    Exit Try
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(入金)の読み込みに失敗しました。"
                    Exit Try
            End Select

            'マスタ該当レコード
            LastNo_NykSiwake = g_NykSiwake.Length - 1
            ' Grows the shared array by exactly one slot per result row and keeps the entries from
            ' earlier reads; LastNo_NykSiwake still points at the last existing entry and advances
            ' before each write.
            ReDim Preserve g_NykSiwake(LastNo_NykSiwake + dstWork.Tables(0).Rows.Count)

            '-------------------------------
            '   抽出データ分の暗号化保存データを作成
            '-------------------------------
            With CurrKey
                ' A placeholder that no real date or department is expected to match, so the first
                ' row always starts a group.
                .DEN_YMD = "*---Dummy---*"
                .BUKA_BUGYO_BMN = "*---Dummy---*"
            End With
            SiwakeCntEd = 0
            GrpRecFlg = False

            For rCnt = 0 To dstWork.Tables(0).Rows.Count - 1

                '--------------------------------------------------------------------------
                'グループキー取得
                '--------------------------------------------------------------------------
                r = dstWork.Tables(0).Rows(rCnt)

                '--------------------------------------------------------------------------
                '   グループの分岐
                '--------------------------------------------------------------------------
                '　キー値でグループの切れ目を判断 
                If CStr(r("DEN_YMD")).Trim = CurrKey.DEN_YMD And _
                        CStr(r("M28_BUGYO_BMN")).Trim = CurrKey.BUKA_BUGYO_BMN Then
                    '【グループ内】

                    '何もしない
                Else
                    '【グループブレイク】

                    GrpRecFlg = True

                    'グループキーの格納
                    CurrKey.DATA_NO = 0
                    CurrKey.DEN_NO = C_DEN_NO_TOTAL
                    CurrKey.DEN_YMD = CStr(r("DEN_YMD")).Trim
                    CurrKey.TORISK_CD = ""
                    CurrKey.TORISK_BUGYO_HJO = ""
                    CurrKey.BUKA_BUGYO_BMN = CStr(r("M28_BUGYO_BMN")).Trim

                    '各ブレイク時の後処理
                    If SiwakeCntEd > 0 Then
                        If SiwakeCntEd = 1 Then
                            g_NykSiwake(LastNo_NykSiwake).DENPYO_FL = "*"
                        Else
                            g_NykSiwake(LastNo_NykSiwake).DENPYO_FL = " "
                        End If
                    End If
                    SiwakeCntEd = 0
                End If

                '逆仕訳フラグ設定
                If CInt(r("KNG_FUGO")) = -1 Then
                    GyakuSiwakeFlg = True
                Else
                    GyakuSiwakeFlg = False
                End If

                LastNo_NykSiwake += 1
                SiwakeCntEd += 1

                '入金データを格納
                With g_NykSiwake(LastNo_NykSiwake)
                    ' Only the first entry after a break is flagged "*", because GrpRecFlg is
                    ' reset after every row.
                    If GrpRecFlg Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    .KESSAN_FL = r("C82_KESSAN_FL")

                    .DATA_NO = CurrKey.DATA_NO
                    .DENPYO_YMD = CurrKey.DEN_YMD
                    .DENPYO_NO = CurrKey.DEN_NO
                    .KARI_KMK = r("KARI_KMK")
                    ' When the master flag is 1, the row's supplementary code is right-aligned in
                    ' four characters (for example "12" becomes "  12"); otherwise the field stays
                    ' blank.
                    If CInt(r("C82_KARI_HJO_FL")) = 1 Then
                        .KARI_HJO = CStr(r("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KARI_HJO = Space(4)
                    End If
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        ' Flag 1 takes the department from the group key, and any other flag takes
                        ' the fixed department set in the master for this voucher type.
                        If CInt(r("C82_KARI_BMN_FL")) = 1 Then
                            .KARI_BMN = CurrKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = r("C82_KARI_BMN")
                        End If
                    Else
                        .KARI_BMN = Space(4)
                    End If
                    ' Debit and credit both carry the same summed amount, so every entry balances.
                    .KARI_GAK = r("KIN")
                    ' Only these voucher types carry the summed tax, and only on the debit side
                    ' with calculation flag "1"; every other type stores zero tax.
                    Select Case CStr(r("DENKU_CD")).Trim

                        Case "611", "617", "618", "681", "687"        '仮受消費税、仮払消費税(内税分),入金伝票赤の時,お預り消費税
                            '消費税のみ設定
                            .KARI_ZEI = r("ZEI")
                            .KARI_ZEIKEISAN = "1"

                        Case Else
                            .KARI_ZEI = 0
                            .KARI_ZEIKEISAN = " "

                    End Select
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)

                    .KASI_KMK = r("KASI_KMK")
                    If CInt(r("C82_KASI_HJO_FL")) = 1 Then
                        .KASI_HJO = CStr(r("M24_BUGYO_HJO")).Trim.PadLeft(4)
                    Else
                        .KASI_HJO = Space(4)
                    End If
                    If gunySIWAKE_BMN = FKDef.genmSiwakeBmn.Ari Then
                        If CInt(r("C82_KASI_BMN_FL")) = 1 Then
                            .KASI_BMN = CurrKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = r("C82_KASI_BMN")
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If
                    .KASI_GAK = r("KIN")
                    .KASI_ZEI = 0
                    .KASI_ZEIKEISAN = " "
                    .KASI_ZEIKBN = Space(2)
                    .KASI_JIGYO = Space(1)

                    .TEKIYOU = CStr(r("C82_TEKIYOU")).Trim
                    ' A blank master description falls back to the group date, formatted by
                    ' ToYMDFormat with the slash type, followed by the voucher type name.
                    If .TEKIYOU = "" Then
                        .TEKIYOU = ToYMDFormat(CurrKey.DEN_YMD, FORMAT_DATE_TYPE.SLASH_YMD) & " " & CStr(r("DENKU_RM")).Trim
                    End If

                    .GyakuSiwakeFlg = GyakuSiwakeFlg

                End With
                ' This runs after the With block, so GyakuSiwake receives a fully populated entry.
                If g_NykSiwake(LastNo_NykSiwake).GyakuSiwakeFlg = True Then
                    GyakuSiwake(g_NykSiwake(LastNo_NykSiwake))
                End If

                GrpRecFlg = False

                ' Advances the bar within this step by the share of rows done; for example, row 25
                ' of 50 adds 50 to the step's starting value.
                PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                   m_Step_ReadWk.PbrVal + CInt(((rCnt + 1) * 100 / dstWork.Tables(0).Rows.Count)), _
                                   m_Step_ReadWk.PbrMax)

                ' Lets the form process the cancel click. Entries already written stay in
                ' g_NykSiwake when the loop exits with -100.
                Application.DoEvents()
                If PI_frmSyori.CancelClicked Then
                    RtnCD = -100
                    PO_ErrMsg = "処理を中止しました。"
                    Exit Try
                End If

            Next

            '最後のグループブレイク時の後処理
            If SiwakeCntEd > 0 Then
                If SiwakeCntEd = 1 Then
                    g_NykSiwake(LastNo_NykSiwake).DENPYO_FL = "*"
                Else
                    g_NykSiwake(LastNo_NykSiwake).DENPYO_FL = " "
                End If
            End If

            RtnCD = 0
            Exit Try

        Catch ex As Exception
            ' Frame 0 of a stack trace taken in this handler is this function, so the message
            ' names this method and its module.
            Dim StMsg As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                StMsg.GetMethod().ReflectedType.ToString() & vbCrLf & _
                StMsg.GetMethod().Name

        Finally
            ' Disposal errors are swallowed so that they cannot replace the return code or the
            ' message.
            Try
                If dstWork IsNot Nothing Then
                    dstWork.Dispose()
                    dstWork = Nothing
                End If
            Catch ex As Exception
            End Try

            ' Runs on success, error or cancel, so this read always uses up 100 units of the
            ' step's progress range.
            m_Step_ReadWk.PbrVal += 100
            PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        Return RtnCD

    End Function

End Module
