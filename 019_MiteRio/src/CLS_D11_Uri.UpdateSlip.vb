' Saves one edited sales slip to the database as a single unit. First it locks and updates the
' received-order headers that the slip touches. It then locks the customer and the slip header,
' rewrites the header, and deletes the slip's R11, R12, R14, R31 and, if requested, R13 rows. Next
' it inserts, updates or deletes each detail line along with its shipment records, and pushes the
' prices of added or updated lines into the quantity-price, product and customer-product tables.
' Finally it inserts the derived rows again and writes history logs when they are enabled. Each
' database step reports an integer code plus PO_ErrMsg, and the first nonzero code abandons all
' later steps.
Imports MiteRio.FKCom
Imports FarPoint.Win.Spread

Partial Public Class CLS_D11_Uri

#Region "メンバー定数"

#End Region

#Region "モジュールレベル変数"

#End Region

#Region " 関数 "

    '更新処理
    Public Function UpdateOneDenpyo( _
                     ByRef PI_HdStruct As gtypUriHd, _
                     ByVal PI_MntYmd As String, _
                     ByVal PI_CanCommit As Boolean, _
                     ByRef PO_ErrMsg As String, _
                     Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True _
                     ) As Integer

        '戻り値初期化
        UpdateOneDenpyo = -255
        ' Set only after BeginTrans succeeds and cleared right after Commit. Finally reads it to
        ' decide whether to roll back, so any Exit Try or exception between those two points
        ' undoes everything written so far.
        Dim l_IsPreCommit As Boolean = False 'トランザクション開始済みでコミット前ならTrue

        Dim l_Ret As Integer
        Dim l_JyuSyukkaCntMax As Integer
        ' These hold what the Lock_M56 calls return, and l_ZenTo_EnduDay is also filled by the M52
        ' and M54 locks. Every lock overwrites them, and each value is read only right after the
        ' lock that set it.
        Dim l_ZenTo_Sur As Decimal = 0
        Dim l_ZenTo_EnduDay As String = ""
        ' Collects last-sale prices for the product and customer-product tables. The ReDim below
        ' leaves one element at index 0, and the final loop starts at index 1, so that first slot
        ' is never written to any table.
        Dim l_EndTnk() As typEndTnk

        '受注更新に必要な変数
        Dim l_JyuUpdList As New List(Of typJyuUpd)
        Try
            PO_ErrMsg = ""
            ReDim l_EndTnk(0) '初期化
            '消費税別伝票の更新
            If PI_HdStruct.DEN_NO = 999999999 Then
                ' A slip whose DEN_NO equals 999999999 is refused with a message that directs the
                ' caller to UpdateOneDenpyo_IkkatuZei. The return value stays -255.
                PO_ErrMsg = "請求時一括消費税伝票の更新処理をこの関数で行うことはできません。" & vbNewLine & _
                            "UpdateOneDenpyo_IkkatuZei関数の方を利用してください。" & vbNewLine & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine & vbNewLine & _
                            "<CLS_D11_Uri.UpdateOneDenpyo関数>"
                Exit Try
            End If

            '受注データを更新処理リストに追加
            l_Ret = MakeJyuUpdList(enmKouSiji.Upd, PI_HdStruct, l_JyuUpdList, PO_ErrMsg)
            ' Only -100 from MakeJyuUpdList is passed back to the caller, and any other nonzero
            ' code leaves -255. No transaction is open yet, so nothing needs to be undone here.
            If l_Ret <> 0 Then
                If l_Ret = -100 Then UpdateOneDenpyo = l_Ret
                Exit Try
            End If


            ' When PI_CanCommit is False, the caller owns the transaction: this method never
            ' begins, commits or rolls back. A failure partway through then leaves the earlier
            ' writes for the caller to undo.
            If PI_CanCommit = True Then
                If m_Com01.BeginTrans() <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                l_IsPreCommit = True
            End If

            'その他受注データのロック、更新
            '（２重更新チェックに引っかかったら更新中止。）
            For l_i As Integer = 0 To l_JyuUpdList.Count - 1
                With l_JyuUpdList(l_i)
                    ' Each received-order header is locked with the counter stored in its list
                    ' entry, which catches a concurrent edit. The codes -100 and -150 are returned
                    ' to the caller unchanged, and any other failure returns -255.
                    l_Ret = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, .JDATA_NO, PO_ErrMsg, .CNTER)
                    Select Case l_Ret
                        Case 0
                            '処理なし
                        Case -100, -150
                            UpdateOneDenpyo = l_Ret
                            Exit Try
                        Case Else
                            Exit Try
                    End Select
                End With

                ' The header is updated only after its own lock has succeeded, one list entry at a
                ' time, so an earlier entry may already be updated when a later lock fails.
                l_Ret = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, l_JyuUpdList(l_i).JDATA_NO, PO_ErrMsg)
                If l_Ret <> 0 Then Exit Try
            Next

            '請求ヘッダー部
            '---------------------------------------------------------------
            '得意先マスタロック()
            l_Ret = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            ' The customer master is locked with CNTER_Tok, using the same mapping: 0 continues,
            ' -100 or -150 is passed through, and anything else yields -255.
            Select Case l_Ret
                Case 0
                    '処理なし
                Case -100, -150
                    UpdateOneDenpyo = l_Ret
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '請求ヘッダーロック
            l_Ret = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.CNTER)
            ' The sales header must be locked with its CNTER before Update_D11_URI_HD rewrites it.
            ' The mapping of return codes matches the customer lock above.
            Select Case l_Ret
                Case 0
                    '処理なし
                Case -100, -150
                    UpdateOneDenpyo = l_Ret
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '請求ヘッダ部更新
            l_Ret = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The R11, R12, R14 and R31 rows for this DATA_NO are deleted before any detail line
            ' changes. The Insert calls with the same keys after the detail loop add them back.
            If l_Ret <> 0 Then Exit Try

            '入金テーブル（当月分）更新
            l_Ret = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '請求残高テーブル更新
            l_Ret = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '入金テーブル（前月以前分）更新
            l_Ret = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, False, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '倉庫商品テーブルの更新
            l_Ret = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '回収予定テーブルの更新
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> enmAutoMakeKaisyuYotei.None Then
                ' R13 rows are deleted whenever AutoMake_KaisyuYoteiData is not None, but they are
                ' inserted again only for ReMake. Any other value that is not None therefore
                ' leaves them deleted.
                l_Ret = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg)
                If l_Ret <> 0 Then Exit Try
            End If

            '請求　"明細部"　を更新
            For l_i As Integer = 0 To PI_HdStruct.Bd.Count - 1

                '明細データの追加、更新、削除をする。

                Select Case PI_HdStruct.Bd(l_i).KousinSiji

                    Case enmKouSiji.Add
                        ' An added line first gets its D12 row. If that insert fails, the shipment
                        ' and warehouse steps below are skipped.
                        l_Ret = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(l_i), PI_MntYmd, PO_ErrMsg)
                        If l_Ret <> 0 Then Exit Try

                        ' A JMEI_SEQ above zero ties the line to a received-order line. Only such
                        ' lines touch D07 shipment flags and D08 shipment rows.
                        If PI_HdStruct.Bd(l_i).JMEI_SEQ > 0 Then

                            '同時発生する出荷のMAX行を取得する。
                            l_Ret = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(l_i).JDATA_NO, PI_HdStruct.Bd(l_i).JMEI_SEQ, _
                                                   l_JyuSyukkaCntMax, 0, PO_ErrMsg)
                            ' GetSyukkaNoMax writes the highest existing shipment sequence for
                            ' this received-order line into l_JyuSyukkaCntMax. The D08 insert
                            ' below uses that value plus one, so if the highest is 3, the new row
                            ' gets 4.
                            If l_Ret <> 0 Then Exit Try

                            '出荷フラグ更新
                            If PI_AutoUpdate_JyuSyukkaFl = True Then
                                With PI_HdStruct.Bd(l_i)
                                    ' For added lines the flag comes from the line's own
                                    ' SYUKKA_FL. When PI_AutoUpdate_JyuSyukkaFl is False, the flag
                                    ' is left as it is, but the D08 row is still added.
                                    l_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, .SYUKKA_FL, PI_MntYmd, PO_ErrMsg)
                                    If l_Ret <> 0 Then Exit Try
                                End With
                            End If

                            '受注出荷テーブル追加
                            With PI_HdStruct.Bd(l_i)
                                '連番はDB上のMAX値に1を加算
                                l_Ret = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JYU_NO, .JMEI_SEQ, l_JyuSyukkaCntMax + 1, _
                                                              PI_HdStruct.DATA_NO, .MEI_SEQ, .SUR, .JUR, .KIN, PI_MntYmd, PO_ErrMsg)
                                If l_Ret <> 0 Then Exit Try
                            End With
                        End If

                        '倉庫商品マスタに未登録なら追加
                        If PI_HdStruct.Bd(l_i).SOUKO_CD.Trim <> "" Then
                            If PI_HdStruct.Bd(l_i).HIN_CD.Trim <> "" Then

                                ' Runs only when both the warehouse code and the product code are
                                ' non-blank. A Seek result of 15 means the pair is not in M53 yet,
                                ' so it is inserted with the line's INPMAN. A result of 0 means it
                                ' already exists, and any other code aborts.
                                l_Ret = Seek_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(l_i).SOUKO_CD, PI_HdStruct.Bd(l_i).HIN_CD, PO_ErrMsg)
                                Select Case l_Ret
                                    Case 0
                                        '処理なし
                                    Case 15
                                        l_Ret = Insert_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(l_i).SOUKO_CD, PI_HdStruct.Bd(l_i).HIN_CD, PI_MntYmd, PI_HdStruct.Bd(l_i).INPMAN, PO_ErrMsg)
                                        If l_Ret <> 0 Then
                                            Exit Try
                                        End If
                                    Case Else
                                        Exit Try
                                End Select
                            End If
                        End If

                    Case enmKouSiji.Upd
                        ' An updated line rewrites its existing D08 row, keyed by DATA_NO and
                        ' MEI_SEQ, so unlike an added line it needs no sequence lookup.
                        l_Ret = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_HdStruct.Bd(l_i), PI_MntYmd, PO_ErrMsg)
                        If l_Ret <> 0 Then Exit Try

                        If PI_HdStruct.Bd(l_i).JMEI_SEQ > 0 Then
                            If PI_AutoUpdate_JyuSyukkaFl = True Then
                                '出荷フラグ更新
                                With PI_HdStruct.Bd(l_i)
                                    l_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, .SYUKKA_FL, PI_MntYmd, PO_ErrMsg)
                                    If l_Ret <> 0 Then Exit Try
                                End With
                            End If

                            '受注出荷テーブル更新
                            With PI_HdStruct.Bd(l_i)
                                l_Ret = Update_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, .MEI_SEQ, .SUR, .JUR, .KIN, PI_MntYmd, PO_ErrMsg)
                                If l_Ret <> 0 Then Exit Try
                            End With
                        End If

                        '倉庫商品マスタに未登録なら追加
                        If PI_HdStruct.Bd(l_i).SOUKO_CD.Trim <> "" Then
                            If PI_HdStruct.Bd(l_i).HIN_CD.Trim <> "" Then

                                ' This is the same M53 existence check and insert that added lines
                                ' use.
                                l_Ret = Seek_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(l_i).SOUKO_CD, PI_HdStruct.Bd(l_i).HIN_CD, PO_ErrMsg)
                                Select Case l_Ret
                                    Case 0
                                        '処理なし
                                    Case 15
                                        l_Ret = Insert_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.Bd(l_i).SOUKO_CD, PI_HdStruct.Bd(l_i).HIN_CD, PI_MntYmd, PI_HdStruct.Bd(l_i).INPMAN, PO_ErrMsg)
                                        If l_Ret <> 0 Then
                                            Exit Try
                                        End If
                                    Case Else
                                        Exit Try
                                End Select
                            End If
                        End If

                    Case enmKouSiji.Del
                        ' A deleted line loses its D12 row, its D08 row when it is tied to a
                        ' received-order line, and its D16 rows. Each of these deletes is keyed by
                        ' MEI_SEQ.
                        l_Ret = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(l_i).MEI_SEQ)
                        If l_Ret <> 0 Then Exit Try

                        If PI_HdStruct.Bd(l_i).JMEI_SEQ > 0 Then
                            If PI_AutoUpdate_JyuSyukkaFl = True Then
                                '他伝票の出荷状況から出荷フラグを決定する。
                                Dim l_Fl As genmSyukkaFl
                                With PI_HdStruct.Bd(l_i)
                                    ' The line's own shipment is gone, so the flag is rebuilt from
                                    ' other slips: no other shipment gives Mi, another shipped
                                    ' total reaching JyuSur gives All, and a smaller total gives
                                    ' Itibu. For example, JyuSur 10 with 4 shipped elsewhere gives
                                    ' Itibu, and with 10 shipped it gives All.
                                    If .SyukkaCnt_Other > 0 Then
                                        If .SyukkaSur_Other >= .JyuSur Then
                                            l_Fl = genmSyukkaFl.All
                                        Else
                                            l_Fl = genmSyukkaFl.Itibu
                                        End If
                                    Else
                                        l_Fl = genmSyukkaFl.Mi
                                    End If
                                End With

                                '出荷フラグの更新
                                With PI_HdStruct.Bd(l_i)
                                    l_Ret = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, .JDATA_NO, .JMEI_SEQ, l_Fl, PI_MntYmd, PO_ErrMsg)
                                    If l_Ret <> 0 Then Exit Try
                                End With
                            End If

                            '受注出荷テーブル更新
                            l_Ret = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(l_i).MEI_SEQ)
                            If l_Ret <> 0 Then Exit Try
                        End If

                        '売上消込データの削除
                        l_Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, PI_HdStruct.Bd(l_i).MEI_SEQ)
                        If l_Ret <> 0 Then Exit Try

                End Select

                ' A second pass over the same line updates prices for added and updated lines
                ' only, so deleted lines never feed the price tables. A line qualifies only if it
                ' is flagged Kousin, has a non-blank HIN_CD and has a nonzero TANKA.
                Select Case PI_HdStruct.Bd(l_i).KousinSiji

                    Case enmKouSiji.Add, enmKouSiji.Upd

                        '単価更新の処理
                        If PI_HdStruct.Bd(l_i).TANKA_UPD_FL = genmTankaUpdFl.Kousin Then
                            If Trim(PI_HdStruct.Bd(l_i).HIN_CD) <> "" Then
                                If PI_HdStruct.Bd(l_i).TANKA <> 0 Then

                                    'End_TNKに 必要な単価を追加
                                    AddToEndTnkArray( _
                                                l_EndTnk, PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.TOKSK_CD, _
                                                PI_HdStruct.Bd(l_i).HIN_CD, _
                                                PI_HdStruct.Bd(l_i).TANKA_FL, _
                                                PI_HdStruct.Bd(l_i).TANKA, _
                                                PI_HdStruct.Bd(l_i).ZEIRIT _
                                                )

                                    '数量別単価の更新データ作成
                                    Dim l_TNK_LOG_RecData As typTokNouHinSurArg
                                    l_TNK_LOG_RecData.Initialize()
                                    l_TNK_LOG_RecData.KAISYA_CD = PI_HdStruct.KAISYA_CD
                                    l_TNK_LOG_RecData.TOKSK_CD = PI_HdStruct.TOKSK_CD
                                    l_TNK_LOG_RecData.NOUNYU_CD = Trim(PI_HdStruct.NOUNYU_CD)
                                    l_TNK_LOG_RecData.HIN_CD = PI_HdStruct.Bd(l_i).HIN_CD

                                    ' A per-case price records CASE_SUR as the quantity, and any
                                    ' other price kind records SUR.
                                    If PI_HdStruct.Bd(l_i).TANKA_FL = genmTankaFl.parCase Then
                                        l_TNK_LOG_RecData.SUR = PI_HdStruct.Bd(l_i).CASE_SUR
                                    Else
                                        l_TNK_LOG_RecData.SUR = PI_HdStruct.Bd(l_i).SUR
                                    End If
                                    l_TNK_LOG_RecData.TANKA_FL = PI_HdStruct.Bd(l_i).TANKA_FL
                                    l_TNK_LOG_RecData.TANKA = PI_HdStruct.Bd(l_i).TANKA

                                    l_TNK_LOG_RecData.ZEIRIT = PI_HdStruct.Bd(l_i).ZEIRIT
                                    If PI_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                        ' Under DenUti, TANKA is taken as tax-inclusive: TANKA
                                        ' 1100 with ZEIRIT 10 gives an exclusive price of
                                        ' 1100*100/110 = 1000 before rounding. Otherwise TANKA is
                                        ' exclusive, so 1000 at 10 becomes 1100 inclusive.
                                        ' Rounding uses gKetaTANKA_SYOSU_CALC digits and the
                                        ' header's TAX_HSU_FL.
                                        l_TNK_LOG_RecData.ENDU_TNK_NUKI = l_TNK_LOG_RecData.TANKA * 100 / (100 + l_TNK_LOG_RecData.ZEIRIT)
                                        l_TNK_LOG_RecData.ENDU_TNK_NUKI = Com07.COM07_RoundDecimal(l_TNK_LOG_RecData.ENDU_TNK_NUKI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                                        l_TNK_LOG_RecData.ENDU_TNK_KOMI = l_TNK_LOG_RecData.TANKA
                                    Else
                                        l_TNK_LOG_RecData.ENDU_TNK_NUKI = l_TNK_LOG_RecData.TANKA
                                        l_TNK_LOG_RecData.ENDU_TNK_KOMI = l_TNK_LOG_RecData.TANKA * (100 + l_TNK_LOG_RecData.ZEIRIT) / 100
                                        l_TNK_LOG_RecData.ENDU_TNK_KOMI = Com07.COM07_RoundDecimal(l_TNK_LOG_RecData.ENDU_TNK_KOMI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                                    End If

                                    'まず納入先コードで取得処理を行う
                                    If l_TNK_LOG_RecData.NOUNYU_CD <> "" Then
                                        ' The delivery-destination row is tried only when
                                        ' NOUNYU_CD is not blank. A return of 15 means no such
                                        ' row, and it is skipped rather than created.
                                        l_Ret = Lock_M56_T_N_HIN_SUR_TNK(l_TNK_LOG_RecData, l_ZenTo_Sur, l_ZenTo_EnduDay, PO_ErrMsg)
                                        Select Case l_Ret
                                            Case 0
                                                '売上日付が前回の最終売上日以降なら単価を上書きする
                                                If PI_HdStruct.DEN_YMD >= l_ZenTo_EnduDay Then
                                                    ' The row is overwritten only when DEN_YMD is not
                                                    ' earlier than the last sale date the lock returned,
                                                    ' so re-saving an older slip keeps the newer price.
                                                    ' Both dates are compared as strings, so they must
                                                    ' share one fixed-width layout for the order to be
                                                    ' chronological.
                                                    l_TNK_LOG_RecData.TO_SUR = l_ZenTo_Sur
                                                    l_TNK_LOG_RecData.ENDU_DAY = PI_HdStruct.DEN_YMD
                                                    l_Ret = Update_M56_T_N_HIN_SUR_TNK(l_TNK_LOG_RecData, PI_MntYmd, PO_ErrMsg)
                                                    If l_Ret <> 0 Then Exit Try
                                                End If

                                            Case 15
                                                '登録されていないので、何もしない

                                            Case Else
                                                '異常終了
                                                Exit Try
                                        End Select
                                    End If

                                    'つぎに得意先別に行う

                                    l_TNK_LOG_RecData.NOUNYU_CD = Space(7)
                                    ' Next the customer-wide row, with NOUNYU_CD set to seven
                                    ' spaces, gets the same lock and date check. This runs whether
                                    ' or not the destination row existed.
                                    l_Ret = Lock_M56_T_N_HIN_SUR_TNK(l_TNK_LOG_RecData, l_ZenTo_Sur, l_ZenTo_EnduDay, PO_ErrMsg)
                                    Select Case l_Ret
                                        Case 0
                                            '売上日付が前回の最終売上日以降なら単価を上書きする
                                            If PI_HdStruct.DEN_YMD >= l_ZenTo_EnduDay Then
                                                l_TNK_LOG_RecData.TO_SUR = l_ZenTo_Sur
                                                l_TNK_LOG_RecData.ENDU_DAY = PI_HdStruct.DEN_YMD
                                                l_Ret = Update_M56_T_N_HIN_SUR_TNK(l_TNK_LOG_RecData, PI_MntYmd, PO_ErrMsg)
                                                If l_Ret <> 0 Then Exit Try
                                            End If

                                        Case 15
                                            '登録されていないので、何もしない

                                        Case Else
                                            '異常終了
                                            Exit Try
                                    End Select

                                End If
                            End If
                        End If


                End Select

            Next

            '商品マスタの最終売上単価更新
            '得意先別商品単価の最終売上単価更新
            For l_i As Integer = 1 To l_EndTnk.Length - 1
                '税抜単価と税込単価を求める
                If PI_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                    ' Each collected entry from index 1 onward gets the same inclusive/exclusive
                    ' derivation used for the quantity-price record.
                    With l_EndTnk(l_i)
                        .ENDU_TNK_NUKI = .TANKA * 100 / (100 + .ZEIRIT)
                        .ENDU_TNK_NUKI = Com07.COM07_RoundDecimal(.ENDU_TNK_NUKI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                        .ENDU_TNK_KOMI = .TANKA
                    End With
                Else
                    With l_EndTnk(l_i)
                        .ENDU_TNK_NUKI = .TANKA
                        .ENDU_TNK_KOMI = .TANKA * (100 + .ZEIRIT) / 100
                        .ENDU_TNK_KOMI = Com07.COM07_RoundDecimal(.ENDU_TNK_KOMI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                    End With
                End If

                ' A missing product (15) aborts the whole save with a message naming HIN_CD. An
                ' existing product gets the new last price only if DEN_YMD is not earlier than its
                ' stored date.
                l_Ret = Lock_M52_HIN(l_EndTnk(l_i), l_ZenTo_EnduDay, PO_ErrMsg)
                Select Case l_Ret
                    Case 0
                        If PI_HdStruct.DEN_YMD >= l_ZenTo_EnduDay Then
                            l_EndTnk(l_i).ENDU_DAY = PI_HdStruct.DEN_YMD
                            l_Ret = Update_M52_HIN(l_EndTnk(l_i), PI_MntYmd, PO_ErrMsg)
                            If l_Ret <> 0 Then Exit Try
                        End If
                    Case 15
                        '商品マスタ削除されている
                        PO_ErrMsg = "商品コード＝ " & l_EndTnk(l_i).HIN_CD & " のデータが" & vbNewLine & _
                                    "商品マスタから削除されています。"
                        Exit Try
                    Case Else
                        Exit Try
                End Select

                ' Unlike M52, a missing customer-product price row (15) is created with this
                ' slip's date as ENDU_DAY. An existing row follows the same date check as the
                ' product.
                l_Ret = Lock_M54_TOKSK_HIN_TNK(l_EndTnk(l_i), l_ZenTo_EnduDay, PO_ErrMsg)
                Select Case l_Ret
                    Case 0
                        If PI_HdStruct.DEN_YMD >= l_ZenTo_EnduDay Then
                            l_EndTnk(l_i).ENDU_DAY = PI_HdStruct.DEN_YMD
                            l_Ret = Update_M54_TOKSK_HIN_TNK(l_EndTnk(l_i), PI_MntYmd, PO_ErrMsg)
                            If l_Ret <> 0 Then Exit Try
                        End If
                    Case 15
                        l_EndTnk(l_i).ENDU_DAY = PI_HdStruct.DEN_YMD
                        l_Ret = Insert_M54_TOKSK_HIN_TNK(l_EndTnk(l_i), PI_MntYmd, PO_ErrMsg)
                        If l_Ret <> 0 Then Exit Try
                    Case Else
                        Exit Try
                End Select
            Next

            ' The derived rows deleted before the detail loop are added back now that the header
            ' and every detail line are final.
            l_Ret = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            l_Ret = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            l_Ret = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '倉庫商品テーブル追加
            l_Ret = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PI_MntYmd, PO_ErrMsg)
            If l_Ret <> 0 Then Exit Try

            '計上済でなければ売上消込データを削除
            If PI_HdStruct.KEIJO_FL <> genmKeijoFl.Sumi Then
                ' Unless KEIJO_FL is Sumi, all D16 rows of the slip are deleted. Here -1 is passed
                ' where the per-line deletes pass MEI_SEQ.
                l_Ret = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
                If l_Ret <> 0 Then Exit Try
            End If


            '回収予定データ自動作成時のSQL実行。
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' Only ReMake recreates the R13 rows deleted earlier, built from the header's
                ' SEQSK_CD, SIME_YMD, precomputed total and KaisyuMstRec.
                l_Ret = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, _
                                                  PI_HdStruct.SEQSK_CD, _
                                                  PI_HdStruct.SIME_YMD, _
                                                  PI_HdStruct.GokeiKin_for_KaisyuYoteiData, _
                                                  PI_HdStruct.KaisyuMstRec, _
                                                  PI_MntYmd, _
                                                  False, _
                                                  PO_ErrMsg, _
                                                  PI_HdStruct.DATA_NO)
                '↑PI_HdStruct.DATA_NOは、DATA_NOが指定されていれば「請求データからの回収予定データ作成」になる。
                If l_Ret <> 0 Then Exit Try
            End If

            ' When gunyRIREKI_KBN is Yes, history rows for the header and all its detail lines are
            ' written after every data change, under the Update log kind.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                l_Ret = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                               genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If l_Ret <> 0 Then Exit Try

                l_Ret = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                               genmLogKbn.Update, PI_MntYmd, PO_ErrMsg)
                If l_Ret <> 0 Then Exit Try

            End If


            If PI_CanCommit = True Then
                ' Clearing the flag right after Commit keeps Finally from rolling back work that
                ' has already been committed.
                m_Com01.Commit()
                l_IsPreCommit = False
            End If

            ' The return becomes 0 only when every step has passed. Every earlier exit keeps -255,
            ' or the -100 or -150 passed through from MakeJyuUpdList or a lock.
            UpdateOneDenpyo = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method, so the message ends with its declaring
            ' type and name. The return stays -255, and Finally still rolls back an open
            ' transaction.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod.ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod.Name
        Finally
            '未コミットのトランザクションがあればロールバック
            If PI_CanCommit = True Then
                ' This rolls back only a transaction this method began and did not commit. When
                ' the caller owns the transaction, nothing happens here.
                If l_IsPreCommit = True Then
                    m_Com01.RollBack()
                    l_IsPreCommit = False
                End If
            End If
        End Try

    End Function

#End Region

End Class
