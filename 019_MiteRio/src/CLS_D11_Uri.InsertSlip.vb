' Writes one sales slip into the database: its header, its lines, and the receivable, billing and
' history rows that go with it. There are two entry points: InsertOneDenpyo for ordinary slips and
' InsertOneDenpyo_IkkatuZei for the slip whose DEN_NO is 999999999. Both follow the same path:
' validate the input, optionally begin a transaction on m_Com01, take a DATA_NO from
' FK01_GetSaiban, lock M32_TOKSK, insert D11_URI_HD and D12_URI_BD, then write the R11, R12 and
' R14 rows, optional collection-schedule and log rows, and commit. Any failing step leaves through
' Exit Try with a message in PO_ErrMsg. The Finally block rolls back a transaction the method
' began itself but did not commit. The ordinary path also locks and updates linked order headers,
' records shipments against order lines, registers warehouse items, maintains price masters and
' inserts R31 rows.
Imports CMN_SQL
Imports CMN_Text

Partial Public Class CLS_D11_Uri


    '===============================================================================
    '　機能：１伝票分のデータ内容を、売上テーブルに新規追加・更新する
    '  
    '　引数：PI_HdStruct : I  : ヘッダー部のトランザクション内容
    '      ：PI_MntYmd   : I  : 前処理でセットした保守年月日
    '      ：PI_CanCommit: I  : True=この関数内でDBコミットする
    '　　　：PO_ErrMsg   : O  : エラーの場合のエラーメッセージ
    '　　　：PO_SaiWrnMsg: O  : 採番の残りが少ないことを警告する必要がある場合はセットされる。それ以外は長さ0
    '  
    '　戻値：0       : 成功
    '      ：0以外   : 失敗
    '      ：-100    : 一次キーが指している行が別ユーザに既に削除されている
    '      ：-150    : 楽観的排他チェックエラー。一次キーが指している行の最新更新年月日が指定された値と異なっている
    '===============================================================================
    Public Function InsertOneDenpyo(ByRef PI_HdStruct As gtypUriHd,
                                    ByVal PI_MntYmd As String,
                                    ByVal PI_CanCommit As Boolean,
                                    ByRef PO_ErrMsg As String,
                                    ByRef PO_SaiWrnMsg As String,
                                    Optional ByVal PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer
        '      ↑2009.07.07 伝票入力⇒受注訂正で売上伝票を更新するケースでは
        '　　　　　　　　　　　　　呼出し元で連携しているデータが上書きされないようにするための
        '　　　　　　　　　　　　　フラグを新設。[True:売上データをDBに更新時、受注明細の出荷フラグを更新する]
        '===============================================================================

        Dim wHasKakutei As Integer = -255
        ' wHasKakutei is the return value and starts at -255. It becomes 0 only at the very end of
        ' the success path, and -100 or -150 only where a lock reports those codes. So every other
        ' failure, including an exception, returns -255 with PO_ErrMsg set. w_tran_started tells
        ' the Finally block whether this method still owns an open transaction.
        Dim w_tran_started As Boolean = False

        Dim wRetc As Integer
        ' Receives the numbering results: the method, DATA_NO, DEN_NO and the MIN_NO/MAX_NO range.
        ' MAX_NO is read again after commit to decide whether to warn that the numbering range is
        ' nearly used up.
        Dim wUriSaiban As typSaiban

        ' Filled by MakeJyuUpdList from the slip. Each entry carries a JDATA_NO and a CNTER, and
        ' is locked and updated in D06_JYU_HD before any sales row is written.
        Dim wJyuUpds As New List(Of typJyuUpd)
        Dim wComErr As Com01Def.Com01Err

        ' Ariqty and AriDate are outputs of the lock calls on M56, M52 and M54. They are shared
        ' across all lines and passes. Each is overwritten by the lock call just before it is
        ' read, and is read only when that lock returned 0.
        Dim Ariqty As Decimal
        Dim AriDate As String = ""
        ' Collects price-update entries from qualifying slip lines during the line loop. They are
        ' processed later against M52_HIN and M54_TOKSK_HIN_TNK, after all lines are inserted.
        ' Element 0 is a placeholder and is never processed.
        Dim wEndTnkArr() As typEndTnk
        ' One argument record reused for every qualifying line and for both M56 passes of a line.
        ' It is reset with Initialize at the start of each line, so values from a previous line do
        ' not carry over.
        Dim wTokNouHinSurArgs As New typTokNouHinSurArg


        Try

            ' Both output messages are cleared first, so a caller sees an empty warning unless the
            ' success path sets one.
            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""
            ' Sizing the array to a single slot means Length - 1 equals the number of entries
            ' added later. With no qualifying lines, the price loop after the line loop does not
            ' run at all.
            ReDim wEndTnkArr(0)

            ' DEN_NO 999999999 marks the billing-time bulk-tax slip, which must go through
            ' InsertOneDenpyo_IkkatuZei. This check runs before any transaction, so the method
            ' returns -255 with nothing written.
            If PI_HdStruct.DEN_NO = 999999999 Then
                PO_ErrMsg = "請求時一括消費税伝票の追加処理をこの関数で行うことはできません。" & vbNewLine _
                          & "InsertOneDenpyo_IkkatuZei関数の方を利用してください。" & vbNewLine _
                          & "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine & vbNewLine _
                          & "<CLS_D11_Uri.InsertOneDenpyo関数>"
                Exit Try
            End If

            '---------------------------------------------------------------
            '受注更新リスト作成
            '---------------------------------------------------------------
            wRetc = MakeJyuUpdList(enmKouSiji.Add, PI_HdStruct, wJyuUpds, PO_ErrMsg)
            ' The order-update list is built before the transaction starts, so a failure here
            ' leaves nothing to roll back.
            If wRetc <> 0 Then
                ' Only -100 from MakeJyuUpdList is passed through to the caller as -100; any other
                ' nonzero code returns -255.
                If wRetc = -100 Then
                    '一次キーが指している行が別ユーザに既に削除されていた場合
                    wHasKakutei = -100
                End If
                Exit Try
            End If

            ' When PI_CanCommit is False the caller owns the transaction. This method then neither
            ' begins, commits nor rolls back, and after a failure the caller must undo whatever
            ' was already written.
            If PI_CanCommit = True Then
                wComErr = m_Com01.BeginTrans
                If wComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Set only after BeginTrans reports Ok, so the Finally block never rolls back a
                ' transaction that failed to open.
                w_tran_started = True
            End If

            '-----------------------------------------------------------------------
            ' データNoをセット
            '-----------------------------------------------------------------------
            wRetc = FK01_GetSaiban(True, "5", PI_HdStruct.DEN_YMD,
                                   wUriSaiban.SAIBANHOU, wUriSaiban.DATA_NO,
                                   wUriSaiban.DEN_NO, PO_ErrMsg,
                                   wUriSaiban.MIN_NO, wUriSaiban.MAX_NO)
            ' The DATA_NO obtained here becomes the key for the header, every line, the shipment
            ' rows and all R-table and log rows written below.
            If wRetc <> 0 Then
                Exit Try
            End If

            ' PI_HdStruct is passed ByRef, so the caller sees the assigned DATA_NO, and for
            ' non-Nyuryoku numbering also the new DEN_NO, even if a later step fails.
            PI_HdStruct.DATA_NO = wUriSaiban.DATA_NO


            '----------------------------------------------------------------------------------
            '採番方法が、[入力時採番]以外の場合、採番された伝票番号をヘッダー部の伝票番号に格納
            '----------------------------------------------------------------------------------
            If wUriSaiban.SAIBANHOU <> genmSaibanHou.Nyuryoku Then
                ' With Nyuryoku numbering the DEN_NO supplied in the header is kept. With any
                ' other numbering method it is replaced by the number just issued.
                PI_HdStruct.DEN_NO = wUriSaiban.DEN_NO
            End If


            '---------------------------------------------------------------
            '受注ヘッダーデータの更新
            '---------------------------------------------------------------
            Dim wWrkJyuUpd As typJyuUpd
            Dim i As Integer
            ' An empty list skips this loop. Each order header is locked before it is updated, and
            ' the first failing entry aborts the whole slip.
            For i = 0 To wJyuUpds.Count - 1
                wWrkJyuUpd = wJyuUpds.Item(i)

                '-----------------------------------------------------------------------
                ' D06_JYU_HDをロック
                '-----------------------------------------------------------------------
                wRetc = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD,
                                        wWrkJyuUpd.JDATA_NO,
                                        PO_ErrMsg,
                                        wWrkJyuUpd.CNTER)

                '-----------------------------------------------------------------------
                ' D06_JYU_HDをUPDATE
                '-----------------------------------------------------------------------
                Select Case wRetc
                    ' A lock result of 0 falls through to the update below.
                    Case 0
                    ' -100 means the order header row no longer exists. -150 means the row exists
                    ' but the optimistic check against the entry's CNTER failed. Both are returned
                    ' to the caller unchanged.
                    Case -100, -150
                        'D06のロック時、一次キーが指している行が別ユーザに既に削除されていた場合、
                        'もしくは、ロックは成功したが、[楽観的排他チェック]で失敗した場合（MOD 2013/02/13）
                        wHasKakutei = wRetc
                        Exit Try
                    ' Any other lock failure returns -255, with the message left by
                    ' Lock_D06_JYU_HD.
                    Case Else
                        Exit Try
                End Select
                wWrkJyuUpd = wJyuUpds.Item(i)
                ' The update runs only after a successful lock on the same KAISYA_CD and JDATA_NO.
                wRetc = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD,
                                          wWrkJyuUpd.JDATA_NO,
                                          PO_ErrMsg)
                If wRetc <> 0 Then
                    Exit Try
                End If

            Next

            '---------------------------------------------------------------
            'M32_TOKSK更新
            'トランザクションが発生するマスタなので、M16_KAISYAを含めﾛｯｸ行う
            '---------------------------------------------------------------
            '-----------------------------------------------------------------------
            ' M32_TOKSKをロック
            '-----------------------------------------------------------------------
            wRetc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD,
                                   PI_HdStruct.TOKSK_CD,
                                   PO_ErrMsg,
                                   PI_HdStruct.CNTER_Tok)
            ' M32_TOKSK is locked with CNTER_Tok from the header. The three outcomes map to return
            ' codes exactly as in the order-header loop above.
            Select Case wRetc
                Case 0
                Case -100, -150
                    'TOKSKのロック時、一次キーが指している行が別ユーザに既に削除されていた場合、
                    'もしくは、ロックは成功したが、[楽観的排他チェック]で失敗した場合（MOD 2013/02/13）
                    wHasKakutei = wRetc
                    Exit Try
                Case Else
                    Exit Try
            End Select

            '-----------------------------------------------------------------------
            ' D11_URI_HDを追加
            '-----------------------------------------------------------------------
            wRetc = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header is inserted before any line, and after all order headers and the customer
            ' row are locked.
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' D12_URI_BDを追加
            '-----------------------------------------------------------------------
            Dim j As Integer
            Dim wWork As gtypUriBd
            Dim wUriNo As Integer
            ' Only lines whose KousinSiji is Add are processed. Lines with any other value fall
            ' through the Select and nothing is written for them here.
            For j = 0 To PI_HdStruct.Bd.Count - 1
                wWork = PI_HdStruct.Bd(j)

                '----------------------------
                ' 売上データ登録及び更新
                '----------------------------
                Select Case wWork.KousinSiji

                    Case enmKouSiji.Add
                        wRetc = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.DATA_NO,
                                                  PI_HdStruct.Bd(j),
                                                  PI_MntYmd,
                                                  PO_ErrMsg)

                        ' A failing line insert aborts the slip. Rows written for earlier lines
                        ' are then undone only by a rollback, either in Finally when this method
                        ' owns the transaction, or by the caller.
                        If wRetc <> 0 Then
                            Exit Try
                        End If

                        '----------------------------
                        ' 受注出荷テーブル追加
                        '----------------------------
                        '受注明細の指定がある時
                        If PI_HdStruct.Bd(j).JMEI_SEQ > 0 Then
                            ' A JMEI_SEQ above 0 ties the line to an order line. GetSyukkaNoMax
                            ' returns the highest shipment number so far in wUriNo, and the new
                            ' D08 row gets wUriNo + 1. For example, if shipments 1 and 2 exist,
                            ' wUriNo is 2 and this line is recorded as shipment 3.
                            wRetc = GetSyukkaNoMax(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.Bd(j).JDATA_NO,
                                                   PI_HdStruct.Bd(j).JMEI_SEQ,
                                                   wUriNo,
                                                   0,
                                                   PO_ErrMsg)
                            If wRetc <> 0 Then
                                Exit Try
                            End If

                            '受注明細の出荷フラグ更新
                            If PI_AutoUpdate_JyuSyukkaFl = True Then
                                ' When PI_AutoUpdate_JyuSyukkaFl is False the order line's
                                ' SYUKKA_FL is left as the caller set it, but the shipment row
                                ' below is still inserted.
                                wRetc = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD,
                                                          PI_HdStruct.Bd(j).JDATA_NO,
                                                          PI_HdStruct.Bd(j).JMEI_SEQ,
                                                          PI_HdStruct.Bd(j).SYUKKA_FL,
                                                          PI_MntYmd,
                                                          PO_ErrMsg)
                                If wRetc <> 0 Then
                                    Exit Try
                                End If
                            End If

                            '受注出荷データの追加
                            wRetc = Insert_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD,
                                                           PI_HdStruct.Bd(j).JDATA_NO,
                                                           PI_HdStruct.Bd(j).JYU_NO,
                                                           PI_HdStruct.Bd(j).JMEI_SEQ,
                                                           wUriNo + 1,
                                                           PI_HdStruct.DATA_NO,
                                                           PI_HdStruct.Bd(j).MEI_SEQ,
                                                           PI_HdStruct.Bd(j).SUR,
                                                           PI_HdStruct.Bd(j).JUR,
                                                           PI_HdStruct.Bd(j).KIN,
                                                           PI_MntYmd,
                                                           PO_ErrMsg)
                            ' The shipment row links the order line (JDATA_NO, JMEI_SEQ) to this
                            ' sales line (DATA_NO, MEI_SEQ) and copies the line's SUR, JUR and
                            ' KIN.
                            If wRetc <> 0 Then
                                Exit Try
                            End If

                        End If

                        '-----------------------------------------------------------------------
                        ' M53_SOUKO_HINを存在チェック。
                        ' SOUKO_CDとHIN_CDにデータがある場合はチェックを行い、存在しなければ追加する。
                        '-----------------------------------------------------------------------
                        If PI_HdStruct.Bd(j).SOUKO_CD.Trim <> "" Then
                            ' Both warehouse and product codes must be non-blank after trimming.
                            ' If either is blank, the M53 check and insert are skipped for this
                            ' line.
                            If PI_HdStruct.Bd(j).HIN_CD.Trim <> "" Then
                                wRetc = Seek_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD,
                                                           PI_HdStruct.Bd(j).SOUKO_CD,
                                                           PI_HdStruct.Bd(j).HIN_CD,
                                                           PO_ErrMsg)

                                Select Case wRetc
                                    Case 0
                                    ' A result of 15 is treated as "no such warehouse-product
                                    ' row", so one is created. Any other nonzero result aborts the
                                    ' slip.
                                    Case 15
                                        wRetc = Insert_M53_SOUKO_HIN(PI_HdStruct.KAISYA_CD,
                                                                     PI_HdStruct.Bd(j).SOUKO_CD,
                                                                     PI_HdStruct.Bd(j).HIN_CD,
                                                                     PI_MntYmd,
                                                                     PI_HdStruct.Bd(j).INPMAN,
                                                                     PO_ErrMsg)
                                        If wRetc <> 0 Then
                                            Exit Try
                                        End If

                                    Case Else
                                        Exit Try
                                End Select
                            End If
                        End If


                        '-----------------------------------------------------------------------
                        ' 単価更新区分が[更新]で、
                        ' 商品CDと単価にデータがある時、
                        ' 【単価マスタの停止終了日の更新】
                        '-----------------------------------------------------------------------
                        If PI_HdStruct.Bd(j).TANKA_UPD_FL = genmTankaUpdFl.Kousin Then
                            ' Price maintenance applies only when TANKA_UPD_FL is Kousin, HIN_CD
                            ' is non-blank and TANKA is nonzero. A zero price never reaches the
                            ' M56, M52 or M54 updates.
                            If Trim(PI_HdStruct.Bd(j).HIN_CD) <> "" Then
                                If PI_HdStruct.Bd(j).TANKA <> 0 Then
                                    ' The entry is queued here but its tax-exclusive and
                                    ' tax-inclusive prices are computed later, in the loop after
                                    ' all lines are processed.
                                    AddToEndTnkArray(wEndTnkArr, PI_HdStruct.KAISYA_CD,
                                                     PI_HdStruct.TOKSK_CD,
                                                     PI_HdStruct.Bd(j).HIN_CD,
                                                     PI_HdStruct.Bd(j).TANKA_FL,
                                                     PI_HdStruct.Bd(j).TANKA,
                                                     PI_HdStruct.Bd(j).ZEIRIT)
                                    With wTokNouHinSurArgs
                                        ' Initialize clears the fields left by the previous line
                                        ' before the new key and price are filled in.
                                        .Initialize()
                                        .KAISYA_CD = PI_HdStruct.KAISYA_CD
                                        .TOKSK_CD = PI_HdStruct.TOKSK_CD
                                        .NOUNYU_CD = Trim(PI_HdStruct.NOUNYU_CD)
                                        .HIN_CD = PI_HdStruct.Bd(j).HIN_CD
                                        ' For a per-case price (parCase) the case count CASE_SUR
                                        ' is used as the quantity; otherwise SUR is used.
                                        If PI_HdStruct.Bd(j).TANKA_FL = genmTankaFl.parCase Then
                                            .SUR = PI_HdStruct.Bd(j).CASE_SUR
                                        Else
                                            .SUR = PI_HdStruct.Bd(j).SUR
                                        End If
                                        .TANKA_FL = PI_HdStruct.Bd(j).TANKA_FL
                                        .TANKA = PI_HdStruct.Bd(j).TANKA
                                        .ZEIRIT = PI_HdStruct.Bd(j).ZEIRIT

                                        ' With DenUti the entered TANKA is treated as
                                        ' tax-inclusive and the exclusive price is derived. For
                                        ' example, TANKA 1100 with ZEIRIT 10 gives 1100 × 100 /
                                        ' 110 = 1000, then rounded to gKetaTANKA_SYOSU_CALC places
                                        ' according to TAX_HSU_FL.
                                        If PI_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                                            .ENDU_TNK_NUKI = (.TANKA * 100) / (100 + .ZEIRIT)
                                            .ENDU_TNK_NUKI = COM07_RoundDecimal(.ENDU_TNK_NUKI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                                            .ENDU_TNK_KOMI = .TANKA
                                        Else
                                            ' Otherwise TANKA is taken as tax-exclusive and the
                                            ' inclusive price is derived. For example, TANKA 1000
                                            ' with ZEIRIT 10 gives 1000 × 110 / 100 = 1100,
                                            ' rounded the same way.
                                            .ENDU_TNK_NUKI = .TANKA
                                            .ENDU_TNK_KOMI = (.TANKA * (100 + .ZEIRIT)) / 100
                                            .ENDU_TNK_KOMI = COM07_RoundDecimal(.ENDU_TNK_KOMI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                                        End If

                                        ' The first M56 pass runs only when the slip has a
                                        ' delivery code, and is keyed by that code. The second
                                        ' pass below runs for every qualifying line.
                                        If .NOUNYU_CD <> "" Then
                                            wRetc = Lock_M56_T_N_HIN_SUR_TNK(wTokNouHinSurArgs, Ariqty, AriDate, PO_ErrMsg)

                                            Select Case wRetc
                                                Case 0
                                                    '停止終了日更新
                                                    If PI_HdStruct.DEN_YMD >= AriDate Then
                                                        .TO_SUR = Ariqty
                                                        .ENDU_DAY = PI_HdStruct.DEN_YMD
                                                        wRetc = Update_M56_T_N_HIN_SUR_TNK(wTokNouHinSurArgs,
                                                                                           PI_MntYmd,
                                                                                           PO_ErrMsg)
                                                        If wRetc <> 0 Then
                                                            Exit Try
                                                        End If
                                                    End If

                                                ' A missing M56 row is accepted, so nothing is
                                                ' inserted and processing continues.
                                                Case 15
                                                    'マスタにレコードがないのは当たり前なのでこの状態を許容する

                                                Case Else
                                                    Exit Try
                                            End Select
                                        End If

                                        ' The second pass replaces the delivery code with seven
                                        ' spaces and repeats the same lock and conditional update
                                        ' under that key.
                                        .NOUNYU_CD = Space(7)
                                        wRetc = Lock_M56_T_N_HIN_SUR_TNK(wTokNouHinSurArgs, Ariqty, AriDate, PO_ErrMsg)

                                        Select Case wRetc
                                            Case 0
                                                '停止終了日更新
                                                If PI_HdStruct.DEN_YMD >= AriDate Then
                                                    .TO_SUR = Ariqty
                                                    .ENDU_DAY = PI_HdStruct.DEN_YMD
                                                    wRetc = Update_M56_T_N_HIN_SUR_TNK(wTokNouHinSurArgs,
                                                                                       PI_MntYmd,
                                                                                       PO_ErrMsg)
                                                    If wRetc <> 0 Then
                                                        Exit Try
                                                    End If
                                                End If

                                            ' As in the first pass, a missing row is accepted, and
                                            ' any other nonzero result aborts the slip.
                                            Case 15
                                                'マスタにレコードがないのは当たり前なのでこの状態を許容する

                                            Case Else
                                                Exit Try
                                        End Select
                                    End With

                                End If
                            End If
                        End If

                End Select

            Next

            '-----------------------------------------------------------------------
            ' 商品マスタ・得意先商品単価マスタの停止終了日を更新
            '-----------------------------------------------------------------------
            Dim k As Integer

            '要素0は未使用のため1から
            For k = 1 To wEndTnkArr.Length - 1
                ' Starting at index 1 skips the placeholder slot. For each queued entry the
                ' tax-exclusive and tax-inclusive prices are computed with the same formulas and
                ' rounding as in the M56 step, using the header's TAX_PROC_FL and TAX_HSU_FL.
                If PI_HdStruct.TAX_PROC_FL = genmTaxProcFl.DenUti Then
                    wEndTnkArr(k).ENDU_TNK_NUKI = (wEndTnkArr(k).TANKA * 100) / (100 + wEndTnkArr(k).ZEIRIT)
                    wEndTnkArr(k).ENDU_TNK_NUKI = COM07_RoundDecimal(wEndTnkArr(k).ENDU_TNK_NUKI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                    wEndTnkArr(k).ENDU_TNK_KOMI = wEndTnkArr(k).TANKA
                Else
                    wEndTnkArr(k).ENDU_TNK_NUKI = wEndTnkArr(k).TANKA
                    wEndTnkArr(k).ENDU_TNK_KOMI = (wEndTnkArr(k).TANKA * (100 + wEndTnkArr(k).ZEIRIT)) / 100
                    wEndTnkArr(k).ENDU_TNK_KOMI = COM07_RoundDecimal(wEndTnkArr(k).ENDU_TNK_KOMI, gKetaTANKA_SYOSU_CALC, PI_HdStruct.TAX_HSU_FL, False)
                End If
                ' The product master row is locked for this entry. Its returned AriDate decides
                ' whether ENDU_DAY is moved forward to the slip date.
                wRetc = Lock_M52_HIN(wEndTnkArr(k), AriDate, PO_ErrMsg)
                Select Case wRetc
                    Case 0
                        '停止終了日更新
                        If PI_HdStruct.DEN_YMD >= AriDate Then
                            wEndTnkArr(k).ENDU_DAY = PI_HdStruct.DEN_YMD
                            wRetc = Update_M52_HIN(wEndTnkArr(k),
                                                   PI_MntYmd,
                                                   PO_ErrMsg)
                            If wRetc <> 0 Then
                                Exit Try
                            End If
                        End If

                    ' Unlike M56 and M54, a missing product master row is an error: the message
                    ' names the HIN_CD and the slip is aborted with -255.
                    Case 15
                        '2013/11/26 排他ロック時の処理が確実になされるように処理を追加
                        PO_ErrMsg = "商品コード＝ " & wEndTnkArr(k).HIN_CD & " のデータが" & vbCrLf _
                                  & "商品マスタから削除されています。"
                        Exit Try

                    Case Else
                        Exit Try
                End Select

                ' The customer-product price row is locked next. AriDate is overwritten by this
                ' call, so the M52 value is no longer available after it.
                wRetc = Lock_M54_TOKSK_HIN_TNK(wEndTnkArr(k), AriDate, PO_ErrMsg)
                Select Case wRetc
                    Case 0
                        '停止終了日更新
                        If PI_HdStruct.DEN_YMD >= AriDate Then
                            wEndTnkArr(k).ENDU_DAY = PI_HdStruct.DEN_YMD
                            wRetc = Update_M54_TOKSK_HIN_TNK(wEndTnkArr(k),
                                                             PI_MntYmd,
                                                             PO_ErrMsg)
                            If wRetc <> 0 Then
                                Exit Try
                            End If
                        End If
                    ' A missing customer-product price row is created with ENDU_DAY set to the
                    ' slip date, instead of being skipped.
                    Case 15
                        'マスタにレコードがない場合は追加する
                        wEndTnkArr(k).ENDU_DAY = PI_HdStruct.DEN_YMD
                        wRetc = Insert_M54_TOKSK_HIN_TNK(wEndTnkArr(k),
                                                         PI_MntYmd,
                                                         PO_ErrMsg)
                        If wRetc <> 0 Then
                            Exit Try
                        End If

                    Case Else
                        Exit Try
                End Select
            Next

            '-----------------------------------------------------------------------
            ' R11 売上入金を追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD,
                                        PI_HdStruct.DATA_NO,
                                        PI_MntYmd,
                                        PO_ErrMsg)
            ' The R11, R12, R14 and R31 inserts receive only the company code and the DATA_NO
            ' assigned above, and they run after the header and all lines have been inserted under
            ' that number.
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' R12 請求データの追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD,
                                    PI_HdStruct.DATA_NO,
                                    PI_MntYmd,
                                    PO_ErrMsg)

            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' R14 売上入金前データの追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD,
                                           PI_HdStruct.DATA_NO,
                                           PI_MntYmd,
                                           PO_ErrMsg)

            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' R31 倉庫品登録
            '-----------------------------------------------------------------------
            wRetc = Insert_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD,
                                         PI_HdStruct.DATA_NO,
                                         PI_MntYmd,
                                         PO_ErrMsg)
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            '回収予定の情報作成
            '-----------------------------------------------------------------------
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' Collection-schedule rows are written only when the header asks for ReMake. They
                ' use the header's billing code, closing date, total amount and collection master
                ' record, together with this DATA_NO.
                wRetc = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.SEQSK_CD,
                                                  PI_HdStruct.SIME_YMD,
                                                  PI_HdStruct.GokeiKin_for_KaisyuYoteiData,
                                                  PI_HdStruct.KaisyuMstRec,
                                                  PI_MntYmd,
                                                  False,
                                                  PO_ErrMsg,
                                                  PI_HdStruct.DATA_NO)
                If wRetc <> 0 Then
                    Exit Try
                End If
            End If

            '-----------------------------------------------------------------------
            '納入先が入っている場合 納入先マスタ売上日更新
            '-----------------------------------------------------------------------
            If Trim(PI_HdStruct.NOUNYU_CD) <> "" Then
                ' The delivery destination master is updated only when NOUNYU_CD is non-blank
                ' after trimming.
                wRetc = Update_M33_NOUNYUSAKI(PI_HdStruct.KAISYA_CD,
                                            PI_HdStruct.NOUNYU_CD,
                                            PI_MntYmd,
                                            PO_ErrMsg)
                If wRetc <> 0 Then
                    Exit Try
                End If
            End If

            ' Log rows for the header and all lines are written only when the global history
            ' setting is Yes. Both are tagged as inserts.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '5.3.5.1.1.1.4.5.1.2 売上データLOG登録

                wRetc = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD,
                                               PI_HdStruct.DATA_NO,
                                               genmLogKbn.Insert,
                                               PI_MntYmd,
                                               PO_ErrMsg)
                If wRetc <> 0 Then
                    Exit Try
                End If

                wRetc = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.DATA_NO,
                                                   genmLogKbn.Insert,
                                                   PI_MntYmd,
                                                   PO_ErrMsg)

                If wRetc <> 0 Then
                    Exit Try
                End If
            End If


            '-----------------------------------------------------------------------
            'この関数内でコミットしてよいならココでコミット
            '-----------------------------------------------------------------------
            If PI_CanCommit = True Then
                ' Clearing the flag right after Commit keeps the Finally block from rolling back a
                ' committed transaction.
                m_Com01.Commit()
                w_tran_started = False
            End If

            '最大採番数に達する場合警告メッセージを表示
            If wUriSaiban.MAX_NO <> 0 Then
                ' A MAX_NO of 0 disables this check. For example, with MAX_NO 9,999,999 and
                ' DATA_NO 9,960,000 the remaining count is 39,999, which is below 50,000, so the
                ' warning reports 39,999 numbers left. The warning is produced only on the success
                ' path.
                If (wUriSaiban.MAX_NO - wUriSaiban.DATA_NO) < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbNewLine _
                                 & vbNewLine _
                                 & "伝票分類＝売上のデータNoが、" & vbNewLine _
                                 & "あと " & Format(wUriSaiban.MAX_NO - wUriSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine _
                                 & vbNewLine _
                                 & "システム担当者に連絡して下さい。"
                End If
            End If

            ' Reached only after every step succeeded, so 0 is returned only for a fully written
            ' slip.
            wHasKakutei = 0

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is this method itself, so the message gets the exception
            ' text followed by the declaring type and method name. The return value stays at
            ' whatever wHasKakutei held, normally -255.
            With (New StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & .GetMethod.ReflectedType.ToString _
                         & vbCrLf & .GetMethod.Name
            End With
        Finally
            '-----------------------------------------------------------------------
            'この関数内でコミットするはずにもかかわらず、最後にコミットしないで
            'ファンクションを抜けようとしている場合は無条件でロールバックをかける
            '-----------------------------------------------------------------------
            If PI_CanCommit = True Then
                ' This runs on every exit, including Exit Try and exceptions. It rolls back only
                ' when this method began the transaction and did not reach Commit.
                If w_tran_started = True Then
                    m_Com01.RollBack()
                    w_tran_started = False
                End If
            End If
        End Try
        ' The possible results are 0, -100, -150 and -255.
        Return wHasKakutei
    End Function


    '===============================================================================
    '【請求時】一括消費税生成に関連する１伝票分のデータ内容を、売上テーブルに新規追加・更新する
    '   一般伝票を追加する関数（InsertOneDenpyo）とは以下の点で異なる。
    '  
    '      1.以下処理しない
    '        ・受注関連処理（との整合性処理）
    '        ・出荷情報
    '        ・商品マスタの停止終了日更新
    '
    '　【請求データ】を関連づけて売上伝票を登録する処理を新設している
    '  
    '　引数：PI_HdStruct : I  : ヘッダー部のトランザクション内容
    '      ：PI_MntYmd   : I  : 前処理でセットした保守年月日
    '      ：PI_CanCommit: I  : True=この関数内でDBコミットする
    '　　　：PO_ErrMsg   : O  : エラーの場合のエラーメッセージ
    '　　　：PO_SaiWrnMsg: O  : 採番の残りが少ないことを警告する必要がある場合はセットされる。それ以外は長さ0
    '  
    '　戻値：0       : 成功
    '      ：0以外   : 失敗
    '      ：-100    : 一次キーが指している行が別ユーザに既に削除されている
    '      ：-150    : 楽観的排他チェックエラー
    '===============================================================================
    Public Function InsertOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd,
                                            ByVal PI_MntYmd As String,
                                            ByVal PI_CanCommit As Boolean,
                                            ByRef PO_ErrMsg As String,
                                            ByRef PO_SaiWrnMsg As String,
                                            Optional ByVal PI_NeedTokskLock As Boolean = True) As Integer
        '※ 2013/11/14 【請求データ】を関連づけて売上伝票を登録する処理を新設

        Dim wHasKakutei As Integer = -255
        ' Bulk-tax variant of the same sequence. It skips the order-header, shipment,
        ' warehouse-item, price-master, R31 and delivery-destination steps, inserts exactly one
        ' line, and can skip the customer lock. Return codes and transaction handling match
        ' InsertOneDenpyo, starting at -255.
        Dim w_tran_started As Boolean = False

        Dim wRetc As Integer
        Dim wUriSaiban As typSaiban
        Dim wComErr As Com01Def.Com01Err


        Try

            PO_ErrMsg = ""
            PO_SaiWrnMsg = ""

            ' This is the mirror of the guard in InsertOneDenpyo: only a slip with DEN_NO
            ' 999999999 is accepted. Any other value returns -255 before a transaction is opened.
            If PI_HdStruct.DEN_NO <> 999999999 Then
                PO_ErrMsg = "通常伝票の追加処理をこの関数で行うことはできません。" & vbNewLine _
                          & "InsertOneDenpyo関数の方を利用してください。" & vbNewLine _
                          & "（PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbNewLine & vbNewLine _
                          & "<CLS_D11_Uri.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If

            ' Exactly one body line is required, because the insert below reads Bd.Item(0) only.
            ' Zero lines or several lines are rejected with -255.
            If PI_HdStruct.Bd.Count <> 1 Then
                '明細は1行のみを想定している
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbNewLine _
                          & "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbNewLine & vbNewLine _
                          & "<CLS_D11_Uri.InsertOneDenpyo_IkkatuZei関数>"
                Exit Try
            End If


            ' As in InsertOneDenpyo, a transaction is opened only when PI_CanCommit is True.
            ' Otherwise the caller owns commit and rollback.
            If PI_CanCommit = True Then
                wComErr = m_Com01.BeginTrans
                If wComErr <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                w_tran_started = True
            End If

            '-----------------------------------------------------------------------
            ' データNoをセット
            '-----------------------------------------------------------------------
            wRetc = FK01_GetSaiban(True, "5", PI_HdStruct.DEN_YMD,
                                   wUriSaiban.SAIBANHOU, wUriSaiban.DATA_NO,
                                   wUriSaiban.DEN_NO, PO_ErrMsg,
                                   wUriSaiban.MIN_NO, wUriSaiban.MAX_NO)
            If wRetc <> 0 Then
                Exit Try
            End If

            ' Only DATA_NO is taken from numbering. DEN_NO is never replaced here, so it stays
            ' 999999999 whatever numbering method is configured.
            PI_HdStruct.DATA_NO = wUriSaiban.DATA_NO



            'M32_TOKSK更新
            'トランザクションが発生するマスタなので、M16_KAISYAを含めﾛｯｸ行う
            '-----------------------------------------------------------------------
            ' M32_TOKSKをロック
            '-----------------------------------------------------------------------
            If PI_NeedTokskLock = True Then
                ' When PI_NeedTokskLock is False, M32_TOKSK is neither locked nor checked against
                ' CNTER_Tok, so this method never returns -100 or -150.
                wRetc = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD,
                                       PI_HdStruct.TOKSK_CD,
                                       PO_ErrMsg,
                                       PI_HdStruct.CNTER_Tok)
                Select Case wRetc
                    Case 0
                    Case -100, -150
                        'TOKSKのロック時、一次キーが指している行が別ユーザに既に削除されていた場合、
                        'もしくは、ロックは成功したが、[楽観的排他チェック]で失敗した場合（MOD 2013/02/13）
                        wHasKakutei = wRetc
                        Exit Try
                    Case Else
                        Exit Try
                End Select
            End If


            '-----------------------------------------------------------------------
            ' D11_URI_HDを追加
            '-----------------------------------------------------------------------
            wRetc = Insert_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            ' The header is inserted first, then the single line under the same DATA_NO.
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' D12_URI_BDを追加
            '-----------------------------------------------------------------------
            wRetc = Insert_D12_URI_BD(PI_HdStruct.KAISYA_CD,
                                      PI_HdStruct.DATA_NO,
                                      PI_HdStruct.Bd.Item(0),
                                      PI_MntYmd,
                                      PO_ErrMsg)
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' R11 売上入金を追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD,
                                        PI_HdStruct.DATA_NO,
                                        PI_MntYmd,
                                        PO_ErrMsg)
            ' Same R11, R12 and R14 sequence as in InsertOneDenpyo, each keyed only by company
            ' code and DATA_NO. No R31 row is written for this slip.
            If wRetc <> 0 Then
                Exit Try
            End If

            '-----------------------------------------------------------------------
            ' R12 請求データの追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD,
                                    PI_HdStruct.DATA_NO,
                                    PI_MntYmd,
                                    PO_ErrMsg)

            If wRetc <> 0 Then
                Exit Try
            End If


            '-----------------------------------------------------------------------
            ' R14 売上入金前データの追加
            '-----------------------------------------------------------------------
            wRetc = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD,
                                           PI_HdStruct.DATA_NO,
                                           PI_MntYmd,
                                           PO_ErrMsg)

            If wRetc <> 0 Then
                Exit Try
            End If


            '-----------------------------------------------------------------------
            '回収予定の情報作成
            '-----------------------------------------------------------------------
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                ' The collection schedule is written only for ReMake, with the same arguments as
                ' in InsertOneDenpyo.
                wRetc = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD,
                                                  PI_HdStruct.SEQSK_CD,
                                                  PI_HdStruct.SIME_YMD,
                                                  PI_HdStruct.GokeiKin_for_KaisyuYoteiData,
                                                  PI_HdStruct.KaisyuMstRec,
                                                  PI_MntYmd,
                                                  False,
                                                  PO_ErrMsg,
                                                  PI_HdStruct.DATA_NO)
                If wRetc <> 0 Then
                    Exit Try
                End If
            End If

            ' The header and line log rows depend on the same global history setting.
            If gunyRIREKI_KBN = genmRirekiKbn.Yes Then
                '5.3.5.1.1.1.4.5.1.2 売上データLOG登録

                wRetc = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD,
                                               PI_HdStruct.DATA_NO,
                                               genmLogKbn.Insert,
                                               PI_MntYmd,
                                               PO_ErrMsg)
                If wRetc <> 0 Then
                    Exit Try
                End If

                wRetc = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD,
                                                   PI_HdStruct.DATA_NO,
                                                   genmLogKbn.Insert,
                                                   PI_MntYmd,
                                                   PO_ErrMsg)
                If wRetc <> 0 Then
                    Exit Try
                End If
            End If


            '-----------------------------------------------------------------------
            'この関数内でコミットしてよいならココでコミット
            '-----------------------------------------------------------------------
            If PI_CanCommit = True Then
                ' Committing and clearing the flag together prevents the Finally block from
                ' rolling back.
                m_Com01.Commit()
                w_tran_started = False
            End If

            '最大採番数に達する場合警告メッセージを表示
            If wUriSaiban.MAX_NO <> 0 Then
                ' The same near-limit warning applies: with MAX_NO nonzero and fewer than 50,000
                ' numbers remaining, PO_SaiWrnMsg reports the remaining count.
                If (wUriSaiban.MAX_NO - wUriSaiban.DATA_NO) < 50000 Then
                    PO_SaiWrnMsg = "*** 警告 ***" & vbNewLine _
                                 & vbNewLine _
                                 & "伝票分類＝売上のデータNoが、" & vbNewLine _
                                 & "あと " & Format(wUriSaiban.MAX_NO - wUriSaiban.DATA_NO, "#,##0") & " 件で採番範囲の上限に達します。" & vbNewLine _
                                 & vbNewLine _
                                 & "システム担当者に連絡して下さい。"
                End If
            End If

            ' Success is marked only after every step, including the commit, has completed.
            wHasKakutei = 0

        Catch ex As Exception
            With (New StackTrace).GetFrame(0)
                PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                         & .GetMethod.ReflectedType.ToString _
                         & vbCrLf & .GetMethod.Name
            End With
        Finally
            '-----------------------------------------------------------------------
            'この関数内でコミットするはずにもかかわらず、最後にコミットしないで
            'ファンクションを抜けようとしている場合は無条件でロールバックをかける
            '-----------------------------------------------------------------------
            If PI_CanCommit = True Then
                ' An open transaction that this method started is rolled back whenever the commit
                ' was not reached.
                If w_tran_started = True Then
                    m_Com01.RollBack()
                    w_tran_started = False
                End If
            End If
        End Try
        ' Returns 0 on success, -100 or -150 from the customer lock, and -255 for every other
        ' failure.
        Return wHasKakutei
    End Function

End Class
