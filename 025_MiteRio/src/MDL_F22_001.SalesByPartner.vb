Option Strict Off


Imports CASTCommon
Imports CASTCommon.MessageManager
Imports FarPoint.Win.Spread
Imports System.Data.SqlTypes
Imports MiteRio.FK01
Imports FKCommon
Imports FKCommon.Util
Imports Util = FKCommon.Util.CommonUtil

Partial Module MDL_F22_001

#Region "   定数定義   "

#End Region

#Region "   変数定義   "

    ''' <summary>
    ''' 仕訳処理処理用関連変数(売上)
    ''' </summary>
    ''' <remarks></remarks>

#End Region

#Region "   発生仕入のテータから売上用仕訳データの作成を行う関数   "

    ''' <summary>
    ''' 売上集計テーブルの読み込みを行う関数
    ''' </summary>
    ''' <param name="PI_frmSyori">[IN]処理中画面</param>
    ''' <param name="PI_IsAkaTenki">[IN]赤伝作成データであるか否か(True:赤伝 False:逆伝)</param>
    ''' <param name="PO_ErrMsg">[OUT]エラーメッセージ</param>
    ''' <returns>実行結果</returns>
    ''' <remarks></remarks>
    Private Function ReadWkData_Uri_3_ToriskGrp(ByRef PI_frmSyori As FRM_COM09_001,
                                           ByVal PI_IsAkaTenki As Boolean, _
                                           ByRef PO_ErrMsg As String) As Integer

        ' Set True at each group break and cleared after that row's entry is written, so only a
        ' group's first entry gets DENPYO_FL "*".
        Dim IsTotalDen As Boolean
        ' Reversal flag for the current row, worked out from the sign columns; it is passed to
        ' GetKasiZeiKeisan and stored as GyakuSiwakeFlg, which decides whether GyakuSiwake runs.
        Dim IsDifFullRef As Boolean
        Dim intRet As Com01Def.Com01Err
        ' Returned when the read fails or an exception is caught; other exits return 0 for
        ' success, 15 for Inv and -100 for cancel.
        Dim intRtn As Integer = -255
        ' Starts as Nothing so Finally can test it even when building the SQL or running the query
        ' throws before the data set is created.
        Dim rstKiso As System.Data.DataSet = Nothing
        Dim rst As System.Data.DataRow
        ' Index of the last filled element of g_UriSiwake: it starts at the array's old upper
        ' bound and goes up by one per row, so at a group break it still points at the previous
        ' group's last entry.
        Dim intNokoUriSiwake As Integer
        ' Current group key of customer, tax processing flag and department; its other fields are
        ' copied into every entry of the group.
        Dim strGrpKey As typGrpKey = Nothing
        ' Number of entries written so far in the current group, used to set DENPYO_FL on the
        ' group's last entry when the group closes.
        Dim intDenCount As Integer
        Dim strSQL As String
        Dim IntIdx As Integer
        Try
            PO_ErrMsg = ""
            strSQL = ""
            ' The inner query sums amounts per customer, tax flag, sub-account, department,
            ' voucher type, sign pattern, accounts and setting-row columns, and the outer query
            ' then filters and sorts those sums.
            strSQL += "SELECT "
            strSQL += " WK.* "
            strSQL += "FROM "
            strSQL += " ("
            strSQL += "SELECT "
            ' TOKSK_CD is read back as the customer code and kept in the key as TORISK_CD.
            strSQL += " SW.TOKSK_CD, "
            strSQL += " SW.TAX_PROC_FL, "
            ' Grouped on, so one customer split across sub-accounts gives one row per sub-account;
            ' it is written when a setting row's HJO_FL is 1.
            strSQL += " SW.M32_BUGYO_HJO, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                '部門使用するとき
                strSQL += " SW.M28_BUGYO_BMN, "
            Else
                ' A constant placeholder keeps the column present for the reader, so with
                ' departments off every row has the same blank department and the department never
                ' splits a group.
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
            ' The setting-row columns get a C82_ prefix, and the loop below reads them only by
            ' these aliased names.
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
            If PI_IsAkaTenki = True Then
                '赤伝票の場合
                strSQL += " SUM(SW.KIN) * -1 AS KIN, "
                strSQL += " SUM(SW.ZEIOFF) * -1 AS ZEIOFF, "
                strSQL += " SUM(SW.ZEI) * -1 AS ZEI, "
                strSQL += " SUM(SW.IKKATUZEI) * -1 AS IKKATUZEI, "
                strSQL += " SUM(SW.KARI_GAK) * -1 AS KARI_GAK, "
                strSQL += " SUM(SW.KARI_ZEI) * -1 AS KARI_ZEI, "
                strSQL += " SUM(SW.KASI_GAK) * -1 AS KASI_GAK, "
                strSQL += " SUM(SW.KASI_ZEI) * -1 AS KASI_ZEI "
            Else
                '逆伝票の場合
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
            strSQL += " INNER JOIN C82_BUGYO AS BSM ON "
            strSQL += "  (SW.DENKU_CD = BSM.DENKU_CD AND "
            ' Single quotes in the company code are doubled so the literal stays intact.
            strSQL += "   BSM.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' AND "
            ' Only setting rows of the customer-group posting kind for the current company are
            ' joined, so a voucher type with no such row produces no entry.
            strSQL += "   BSM.TENKI_KBN = " & genmTenkiKbn.ToriskGrp & ") "
            strSQL += "WHERE "
            ' Only rows whose KEIJO_FL is Sumi are summed.
            strSQL += " SW.KEIJO_FL = " & genmKeijoFl.Sumi & " AND "
            ' Rows whose tax handling is DenSoto or DenMeisaiSoto and whose ZEIDEN_FL is ZeiLine are left
            ' out.
            strSQL += " NOT (SW.TAX_PROC_FL IN ( " & genmTaxProcFl.DenSoto & ", " & genmTaxProcFl.DenMeisaiSoto & ") AND SW.ZEIDEN_FL = " & genmZeidenFl.ZeiLine & ") AND "
            ' 赤伝 takes every row except DATA_KBN 0 with sums negated; 逆伝 takes only DATA_KBN 0
            ' rows with sums as stored.
            If PI_IsAkaTenki = True Then
                strSQL += " SW.DATA_KBN <> " & enmDataKbn.Real & " "
            Else
                strSQL += " SW.DATA_KBN = " & enmDataKbn.Real & " "
            End If
            ' Every non-summed column of the inner select is listed here; the department is added
            ' only when it comes from SW, because the SPACE(4) constant needs no grouping.
            strSQL += "GROUP BY "
            strSQL += " SW.TOKSK_CD, "
            strSQL += " SW.TAX_PROC_FL, "
            strSQL += " SW.M32_BUGYO_HJO, "
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                '部門使用するとき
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
            strSQL += ") AS WK "
            strSQL += "WHERE "
            ' Groups whose four debit and credit amounts all sum to zero produce no entry.
            strSQL += " NOT (WK.KARI_GAK = 0 AND WK.KARI_ZEI = 0 AND WK.KASI_GAK = 0 AND WK.KASI_ZEI = 0) "
            strSQL += "ORDER BY "
            ' The sort must start with customer, tax handling and department, because a group
            ' break is found only by comparing with the previous row; another order would split a
            ' group.
            If gunySIWAKE_BMN = genmSiwakeBmn.Ari Then
                '部門使用するとき
                strSQL += " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.M28_BUGYO_BMN, WK.KARI_KMK, WK.DENKU_CD "
            Else
                ' Without departments the sort keeps customer and tax flag first, which is enough
                ' for the break test since the department is the same blank for every row.
                strSQL += " WK.TOKSK_CD, WK.TAX_PROC_FL, WK.KARI_KMK, WK.DENKU_CD "
            End If
            ' The data set is created just before the query, and Finally disposes it on every
            ' exit.
            rstKiso = New DataSet
            intRet = gcnnMain.ExecuteAdapter(strSQL, rstKiso, "")
            ' Ok goes on to read rows; Inv and any other code leave before g_UriSiwake is touched.
            Select Case intRet
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    ' No message is set here, but Finally still runs.
                    Return 15
                Case Else
                    PO_ErrMsg = "奉行仕訳ワーク(売上)の読み込みに失敗しました。"
                    ' Leaves through Finally and returns -255.
                    Exit Try
            End Select
            '売上仕訳の配列の上限を取得
            intNokoUriSiwake = g_UriSiwake.Length - 1
            ' The array grows by exactly the row count, e.g. 3 existing elements (upper bound 2)
            ' and 5 rows give upper bound 7 with new entries at 3 to 7; g_UriSiwake must already
            ' be an array, or Length throws and the Catch returns -255.
            ReDim Preserve g_UriSiwake(intNokoUriSiwake + rstKiso.Tables(0).Rows.Count)
            'グルーピングキーを初期化
            strGrpKey.TORISK_CD = "*---Dummy---*"
            strGrpKey.TAX_PROC_FL = -1
            strGrpKey.BUKA_BUGYO_BMN = "*---Dummy---*"
            ' No group is open yet, so the first break does not touch any earlier element of
            ' g_UriSiwake.
            intDenCount = 0
            IsTotalDen = False
            '発生仕入集計テーブルのレコード数分繰り返し
            For IntIdx = 0 To rstKiso.Tables(0).Rows.Count - 1
                rst = rstKiso.Tables(0).Rows(IntIdx)
                '前レコードとグルーピングキーが等しいかチェック
                If CStr(rst("TOKSK_CD")).Trim = strGrpKey.TORISK_CD AndAlso _
                   CInt(rst("TAX_PROC_FL")) = strGrpKey.TAX_PROC_FL AndAlso _
                   CStr(rst("M28_BUGYO_BMN")).Trim = strGrpKey.BUKA_BUGYO_BMN Then
                    'グルーピングキーが等しければ無処理
                Else
                    ' Marks this row as the group's first entry; it is cleared again after the
                    ' entry is written.
                    IsTotalDen = True
                    'グルーピングキーが異なるとき
                    With strGrpKey
                        .DATA_NO = 0
                        .DEN_NO = C_DEN_NO_TOTAL
                        ' Every entry is dated with the end of the period.
                        .DEN_YMD = g_sDenYmdTo.Trim
                        .TORISK_CD = CStr(rst("TOKSK_CD")).Trim
                        ' The group's own tax processing flag is kept, so GetKasiZeiKeisan gets
                        ' the real value for every entry of the group.
                        .TAX_PROC_FL = rst("TAX_PROC_FL")
                        ' Kept trimmed; it feeds the padded sub-account fields and the fallback
                        ' description.
                        .TORISK_BUGYO_HJO = CStr(rst("M32_BUGYO_HJO")).Trim
                        .BUKA_BUGYO_BMN = CStr(rst("M28_BUGYO_BMN")).Trim
                    End With
                    'IntDenCountが0より大きければ
                    If intDenCount > 0 Then
                        If intDenCount = 1 Then
                            g_UriSiwake(intNokoUriSiwake).DENPYO_FL = "*"
                        Else
                            g_UriSiwake(intNokoUriSiwake).DENPYO_FL = " "
                        End If
                    End If
                    ' Counting restarts for the new group; the current row is counted below.
                    intDenCount = 0
                End If
                '逆仕訳の要否を判定
                '数量と単価の符号が逆の場合
                If CType(rst("SUR_FUGO"), Integer) * CType(rst("TANKA_FUGO"), Integer) = -1 Then
                    IsDifFullRef = True
                Else
                    ' With no quantity or price sign, a negative amount sign alone asks for the
                    ' reversal.
                    If CType(rst("SUR_FUGO"), Integer) = 0 AndAlso _
                       CType(rst("TANKA_FUGO"), Integer) = 0 AndAlso _
                       CType(rst("KNG_FUGO"), Integer) = -1 Then
                        '数量・単価の符号指定なし、かつ金額の符号がマイナスの場合
                        IsDifFullRef = True
                    Else
                        '上記以外
                        IsDifFullRef = False
                    End If
                End If

                'IntNokoUriSiwakeとIntDenCountに１を加算
                intNokoUriSiwake = intNokoUriSiwake + 1
                ' Counts this entry toward the group size tested when the group closes.
                intDenCount = intDenCount + 1
                With g_UriSiwake(intNokoUriSiwake)
                    '伝票フラグ
                    If (IsTotalDen = True) Then
                        .DENPYO_FL = "*"
                    Else
                        .DENPYO_FL = " "
                    End If

                    .KESSAN_FL = rst("C82_KESSAN_FL")
                    ' DATA_NO and DENPYO_NO come from the key, so all entries of a group share
                    ' DATA_NO 0 and the total voucher number.
                    .DATA_NO = strGrpKey.DATA_NO
                    .DENPYO_YMD = strGrpKey.DEN_YMD
                    .DENPYO_NO = strGrpKey.DEN_NO

                    .KARI_KMK = rst("KARI_KMK")
                    '借方補助科目
                    If (CInt(rst("C82_KARI_HJO_FL")) = 1) Then
                        ' Right-aligns to four characters, e.g. "12" becomes "  12"; longer values
                        ' are not cut.
                        .KARI_HJO = strGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                    Else
                        ' Otherwise the setting row's fixed sub-account is used as stored.
                        .KARI_HJO = rst("C82_KARI_HJO")
                    End If
                    '借方部門
                    If (gunySIWAKE_BMN = genmSiwakeBmn.Ari) Then
                        If (CInt(rst("C82_KARI_BMN_FL")) = 1) Then
                            ' Department from the group key, right-aligned to four characters.
                            .KARI_BMN = strGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KARI_BMN = rst("C82_KARI_BMN")
                        End If
                    Else
                        ' Departments off, so four blanks regardless of the setting row.
                        .KARI_BMN = Space(4)
                    End If

                    ' Amounts are the group sums, already negated by the query for 赤伝.
                    .KARI_GAK = rst("KARI_GAK")
                    .KARI_ZEI = rst("KARI_ZEI")
                    '追加項目すべて空白(借方税計算、借方税区分、借方事業区分コードはすべて空)
                    .KARI_ZEIKEISAN = " "
                    .KARI_ZEIKBN = Space(2)
                    .KARI_JIGYO = Space(1)
                    .KASI_KMK = rst("KASI_KMK")

                    '貸方補助科目
                    If (CInt(rst("C82_KASI_HJO_FL")) = 1) Then
                        ' The credit sub-account follows the same rule as the debit one, using the
                        ' credit-side flag.
                        .KASI_HJO = strGrpKey.TORISK_BUGYO_HJO.Trim.PadLeft(4)
                    Else
                        .KASI_HJO = rst("C82_KASI_HJO")
                    End If
                    '貸方部門
                    If (gunySIWAKE_BMN = genmSiwakeBmn.Ari) Then
                        If (CInt(rst("C82_KASI_BMN_FL")) = 1) Then
                            .KASI_BMN = strGrpKey.BUKA_BUGYO_BMN.Trim.PadLeft(4)
                        Else
                            .KASI_BMN = rst("C82_KASI_BMN")
                        End If
                    Else
                        .KASI_BMN = Space(4)
                    End If

                    ' Credit amount and tax are the group sums, taken as the query returned them.
                    .KASI_GAK = rst("KASI_GAK")
                    .KASI_ZEI = rst("KASI_ZEI")
                    '貸方税計算
                    .KASI_ZEIKEISAN = GetKasiZeiKeisan(g_nUriTenkiKbn, strGrpKey.TAX_PROC_FL, rst("ZEIDEN_FL"), IsDifFullRef)
                    '貸方税区分、事業区分は空
                    .KASI_ZEIKBN = Space(2)
                    ' Only KASI_ZEIKEISAN is worked out per entry; the tax class and business
                    ' class stay blank.
                    .KASI_JIGYO = Space(1)

                    ' Trimmed, so a setting description of only blanks counts as empty and takes
                    ' the fallback.
                    .TEKIYOU = CStr(rst("C82_TEKIYOU")).Trim
                    ' Fallback description: the last four characters of the period start and end
                    ' joined by ～, then the customer code and sub-account, separated by spaces.
                    If .TEKIYOU = "" Then
                        '自動生成される場合
                        .TEKIYOU = Right(g_sDenYmdFr, 4) & "～" & Right(g_sDenYmdTo, 4) & " " & Trim(strGrpKey.TORISK_CD) & " " & Trim(strGrpKey.TORISK_BUGYO_HJO)
                    End If

                    ' Stored before the With closes, because the reversal test after it reads the
                    ' flag from the array element.
                    .GyakuSiwakeFlg = IsDifFullRef
                End With

                '必要に応じ逆仕訳を行う
                If (g_UriSiwake(intNokoUriSiwake).GyakuSiwakeFlg = True) Then
                    ' Runs after every field is filled, so the reversal sees the complete entry.
                    Call GyakuSiwake(g_UriSiwake(intNokoUriSiwake))
                End If
                ' Only the first entry of each group gets "*".
                IsTotalDen = False
                'プログレスバーの更新
                Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, _
                                    m_Step_ReadWk.PbrVal + CInt(((IntIdx + 1) * 100) / rstKiso.Tables(0).Rows.Count), _
                                    m_Step_ReadWk.PbrMax)
                ' Lets the cancel click be handled during the loop.
                Application.DoEvents()
                '処理中止チェック
                If PI_frmSyori.CancelClicked Then
                    ' The message is set before returning, so the caller can show why the run
                    ' stopped.
                    PO_ErrMsg = "処理を中止しました。"
                    ' Finally still disposes the data set and advances the progress base.
                    Return -100
                End If
            Next
            ' The loop closes a group only when the next one starts, so the last group is closed
            ' here.
            If intDenCount > 0 Then
                ' A last group of one entry keeps "*"; a longer one gets " " on its last entry.
                If intDenCount = 1 Then
                    g_UriSiwake(intNokoUriSiwake).DENPYO_FL = "*"
                Else
                    g_UriSiwake(intNokoUriSiwake).DENPYO_FL = " "
                End If
            End If
            ' Finally still runs before the caller sees 0, advancing the progress base by 100.
            Return 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names this type and function.
            Dim targetFrame As StackFrame = New StackTrace().GetFrame(0)
            ' The error text is the exception message followed by the type and method names from
            ' frame 0.
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & targetFrame.GetMethod.ReflectedType.ToString & vbCrLf & targetFrame.GetMethod.Name
            ' Leaves the Catch for Finally and then the final Return, which gives -255.
            Exit Try
        Finally
            'データセットを破棄する
            Try
                ' Disposal errors are swallowed so they cannot replace the result or the message
                ' already set.
                If rstKiso IsNot Nothing Then
                    rstKiso.Dispose()
                    rstKiso = Nothing
                End If
            Catch ex As Exception
            End Try
            '処理ステップ情報構造体の設定
            m_Step_ReadWk.PbrVal += 100
            'プログレスバークリア
            Call PI_frmSyori.ShowProgress(m_Step_ReadWk.StepNo, m_Step_ReadWk.PbrVal, m_Step_ReadWk.PbrMax)
        End Try

        ' Reached only through Exit Try, after a read failure or an exception, so the value is
        ' still -255.
        Return intRtn

    End Function

#End Region


End Module
