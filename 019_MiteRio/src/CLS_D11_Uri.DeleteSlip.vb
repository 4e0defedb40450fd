' Deletes sales slips, and rewrites the one-line slips that carry a whole-invoice consumption tax,
' keeping the sales header and body tables, the R11/R12/R14 aggregates, collection-schedule rows,
' order records and history logs in step. The tax slips are recognised by the slip number
' 999999999: the IkkatuZei methods accept only that number and DeleteOneDenpyo refuses it. Each
' public method runs the same sequence: validate, optionally open a transaction on m_Com01, take
' locks in a fixed order, change the tables, write logs when FK01.gunyRIREKI_KBN is Yes, and
' commit. Any Exit Function after the transaction opens leaves WW_TransEnable set, so the Finally
' block rolls back. DeleteOneDenpyo relies on the private MakeJyuUpdList to find the order headers
' and lines it must touch.
Option Strict Off
Option Explicit On

Imports System.Data.SqlClient
Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType


Partial Public Class CLS_D11_Uri

#Region "メンバー変数"

#End Region

    ''' <summary>
    ''' 売上ヘッダTBL及び明細TBLを更新する
    ''' </summary>
    ''' <param name="PI_HdStruct">更新するレコードのデータを設定した売上ヘッダ更新用構造体</param>
    ''' <param name="PI_MntYmd">保守年月日</param>
    ''' <param name="PI_CanCommit">コミット可不可(True:コミット可能)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_NeedTokskLock">得意先マスタのロックをする方(True)　しない方(False)</param>
    ''' <returns> 0:正常/-100:ロック中/-150:対象データ無し/配列の要素番号:マスタ不在/それ以外:処理失敗</returns>
    ''' <remarks>請求時一括消費税率の場合はこちらの関数を使用する</remarks>
    Public Function UpdateOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, _
                                   ByVal PI_MntYmd As String, _
                                   ByVal PI_CanCommit As Boolean, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional PI_NeedTokskLock As Boolean = True) As Integer
        ' Status codes follow the documented contract: 0 on success, -100 or -150 passed through
        ' from a lock helper, and otherwise the preset -255. Every validation failure, helper
        ' error and caught exception leaves -255 in place, and PO_ErrMsg carries the reason.
        Dim RtnStatus As Integer
        Dim RtBegin As Com01Def.Com01Err

        ' Preset to the failure code, so each early Exit Function below returns -255 unless a
        ' branch overwrites it.
        UpdateOneDenpyo_IkkatuZei = -255

        ' Set only after this method opens its own transaction and cleared right after Commit; the
        ' Finally block uses it to decide whether a rollback is owed. When PI_CanCommit is False
        ' no transaction is opened here, so a caller that owns the transaction must roll back
        ' itself on a non-zero result.
        Dim WW_TransEnable As Boolean = False
        Try
            PO_ErrMsg = ""

            '-------------------------------------------------------
            '第一段階 - チェック処理
            '-------------------------------------------------------
            'データ番号のチェック
            If PI_HdStruct.DEN_NO <> 999999999 Then
                '伝票番号が請求時一括消費税率で自動作成される伝票番号でない場合はエラー
                PO_ErrMsg = "通常伝票の更新処理をこの関数で行うことはできません。" & vbCr & vbLf & _
                            "UpdateOneDenpyo関数の方を利用してください。" & vbCr & vbLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCr & vbLf & vbCr & vbLf & _
                            "<CLS_D11_Uri.UpdateOneDenpyo_IkkatuZei関数>"
                ' Rejected before any transaction or lock, so nothing needs undoing and the result
                ' stays -255.
                Exit Function
            End If

            ' Only Bd(0) is written further down, so a body list with 0 rows or with 2 or more
            ' rows is rejected before any lock is taken.
            If PI_HdStruct.Bd.Count <> 1 Then
                '請求時一括消費税率の場合は必ず１行
                PO_ErrMsg = "ボディのリストの件数が不正です。" & vbCr & vbLf & _
                            "（PI_HdStruct.Bd.Count = " & PI_HdStruct.Bd.Count & "'）" & vbCr & vbLf & vbCr & vbLf & _
                            "<CLS_D11_Uri.UpdateOneDenpyo_IkkatuZei関数>"
                Exit Function
            End If

            '-------------------------------------------------------
            '第二段階 - トランザクションの開始と排他制御
            '-------------------------------------------------------
            'コミット可能で有る場合はトランザクションの開始
            If PI_CanCommit Then
                ' Opened before the locks, so everything from the first lock onward happens inside
                ' this transaction.
                RtBegin = m_Com01.BeginTrans()
                If RtBegin <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WW_TransEnable = True   'コミットもしくはロールバックすべきであることを記録
            End If
            '得意先マスタの排他処理
            If PI_NeedTokskLock Then
                ' The customer master is locked before the sales header, the same order used by
                ' both delete methods; CNTER_Tok is handed to the lock helper with the key.
                ' Passing PI_NeedTokskLock = False skips this step entirely.
                RtnStatus = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, _
                                           PI_HdStruct.TOKSK_CD, _
                                           PO_ErrMsg, _
                                           PI_HdStruct.CNTER_Tok)
                ' -100 (locked) and -150 (no target data) are returned unchanged so the caller can
                ' tell a pending state from a failure; any other non-zero code leaves -255. In
                ' every case the Finally block undoes the transaction if this method opened it.
                Select Case RtnStatus
                    Case 0
                        '処理なし
                    Case -100, -150
                        UpdateOneDenpyo_IkkatuZei = RtnStatus
                        Exit Function       'ペンディング(-100:ロック中)を返す。
                    Case Else
                        Exit Function       'エラー終了
                End Select
            End If

            ' Locks the sales header by company code and data number, passing the header's CNTER
            ' with them.
            RtnStatus = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          PI_HdStruct.CNTER)
            Select Case RtnStatus
                Case 0
                    '処理なし
                Case -100, -150
                    UpdateOneDenpyo_IkkatuZei = RtnStatus
                    Exit Function       'ペンディング(-100:ロック中)を返す。
                Case Else
                    Exit Function       'エラー終了
            End Select

            '-------------------------------------------------------
            '第三段階 - データ処理
            '-------------------------------------------------------
            RtnStatus = Update_D11_URI_HD(PI_HdStruct, PI_MntYmd, PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' The R11, R12 and R14 rows for this data number are removed here and inserted again
            ' only after the header and body updates, so they are rebuilt from the new data rather
            ' than patched. The third argument is True here and in DeleteOneDenpyo_IkkatuZei, and
            ' False in DeleteOneDenpyo.
            RtnStatus = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            True, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            True, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                True, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            '回収予定データの作成/更新を行う場合
            If PI_HdStruct.AutoMake_KaisyuYoteiData <> enmAutoMakeKaisyuYotei.None Then
                ' Collection-schedule rows are cleared whenever AutoMake_KaisyuYoteiData is not
                ' None, but they are recreated below only for ReMake. For any other non-None value
                ' they are removed and not rebuilt by this method.
                RtnStatus = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, _
                                                    PI_HdStruct.DATA_NO, _
                                                    PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            End If

            ' The single body row is written after the header update. The Count check at the start
            ' guarantees that Bd(0) exists.
            RtnStatus = Update_D12_URI_BD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PI_HdStruct.Bd(0), _
                                          PI_MntYmd, _
                                          PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            '売上ヘッダTBL、売上明細TBL、請求TBL、売掛金TBL更新処理
            RtnStatus = Insert_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            PI_MntYmd, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Insert_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                        PI_HdStruct.DATA_NO, _
                                        PI_MntYmd, PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' R11, R12 and R14 are reinserted in the same order they were deleted, each from only
            ' the keys and the maintenance date.
            RtnStatus = Insert_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                PI_MntYmd, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            '回収予定データ作成
            If PI_HdStruct.AutoMake_KaisyuYoteiData = enmAutoMakeKaisyuYotei.ReMake Then
                'この場合、常に更新なのでPI_NeedDelete引数はFalse
                'DENNOパラメータに売上ヘッダデータNoを渡すと言うことは回収取消データはないこととする
                RtnStatus = InsertKaisyuYoteiDataToDB(PI_HdStruct.KAISYA_CD, _
                                                      PI_HdStruct.SEQSK_CD, _
                                                      PI_HdStruct.SIME_YMD, _
                                                      PI_HdStruct.GokeiKin_for_KaisyuYoteiData, _
                                                      PI_HdStruct.KaisyuMstRec, _
                                                      PI_MntYmd, _
                                                      False, _
                                                      PO_ErrMsg, _
                                                      PI_HdStruct.DATA_NO)
                ' The schedule is built from the header's SEQSK_CD, SIME_YMD,
                ' GokeiKin_for_KaisyuYoteiData and KaisyuMstRec, so those fields must be filled by
                ' the caller whenever ReMake is requested.
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            End If

            ' History rows tagged Update are written after every table change, so they follow the
            ' rewritten header and body for this data number.
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                RtnStatus = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, _
                                                   PI_HdStruct.DATA_NO, _
                                                   FKDef.genmLogKbn.Update, _
                                                   PI_MntYmd, PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If

                RtnStatus = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, _
                                                         PI_HdStruct.DATA_NO, _
                                                         FKDef.genmLogKbn.Update, _
                                                         PI_MntYmd, _
                                                         PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            End If

            ' Commit happens only when this method opened the transaction. Clearing WW_TransEnable
            ' right after it keeps the Finally block from rolling back committed work.
            If PI_CanCommit Then
                '正常終了
                m_Com01.Commit()
                WW_TransEnable = False
            End If

            ' Reached only when every step above returned 0.
            UpdateOneDenpyo_IkkatuZei = 0

        Catch ex As Exception
            ' A StackTrace built inside the Catch has the current method as frame 0, so the
            ' message names this class and method after the exception text; the return value stays
            ' -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCr & vbLf & vbCr & vbLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCr & vbLf & _
                        sf.GetMethod().Name
            '異常終了
        Finally
            ' Runs on every exit path, including early Exit Function and exceptions. While
            ' WW_TransEnable is still True, the work since BeginTrans is discarded.
            If PI_CanCommit Then
                If WW_TransEnable Then
                    m_Com01.RollBack()   'トランザクション中に異常終了している場合はここに入る。
                    WW_TransEnable = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 売上ヘッダＴＢＬ及び売上明細ＴＢＬをレコード削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">削除するレコードのデータを設定した売上ヘッダ更新用構造体</param>
    ''' <param name="PI_MntYmd">保守年月日</param>
    ''' <param name="PI_CanCommit">コミット可不可(True:コミット可能)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns> 0:正常/-100:ロック中/-150:対象データ無し/配列の要素番号:マスタ不在/それ以外:処理失敗</returns>
    ''' <remarks></remarks>
    Public Function DeleteOneDenpyo(ByRef PI_HdStruct As gtypUriHd, _
                                   ByVal PI_MntYmd As String, _
                                   ByVal PI_CanCommit As Boolean, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional PI_AutoUpdate_JyuSyukkaFl As Boolean = True) As Integer
        ' Deletes an ordinary slip. It builds the order update list before any transaction, then
        ' locks and updates each order header, locks the customer master and the sales header, and
        ' writes delete logs. Next it resets the shipping state of the order lines the slip points
        ' to, and finally deletes the slip and every table derived from its data number. Unlike
        ' the IkkatuZei variants, the customer master lock cannot be skipped here.
        Dim RtnStatus As Integer
        Dim RtBegin As Com01Def.Com01Err

        ' Filled by MakeJyuUpdList with one entry per distinct order header referred to by the
        ' slip header or its body rows.
        Dim WW_JyuUpdList As New List(Of typJyuUpd)

        DeleteOneDenpyo = -255

        Dim WW_TransEnable As Boolean = False
        Try
            PO_ErrMsg = ""

            'データ番号(請求時一括消費税率で自動作成された伝票ではないか)のチェック
            If PI_HdStruct.DEN_NO = 999999999 Then
                '伝票番号が請求時一括消費税率で自動作成される伝票番号である場合はエラー
                PO_ErrMsg = "請求時一括消費税伝票の削除処理をこの関数で行うことはできません。" & vbCr & vbLf & _
                            "DeleteOneDenpyo_IkkatuZei関数の方を利用してください。" & vbCr & vbLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCr & vbLf & vbCr & vbLf & _
                            "<CLS_D11_Uri.DeleteOneDenpyo関数>"
                ' Slips with the whole-invoice tax number are refused here; they go through
                ' DeleteOneDenpyo_IkkatuZei.
                Exit Function
            End If

            '受注データの更新リストを作る
            RtnStatus = MakeJyuUpdList(enmKouSiji.Del, PI_HdStruct, WW_JyuUpdList, PO_ErrMsg)

            ' MakeJyuUpdList runs before the transaction starts, so a failure here needs no
            ' rollback. Of its codes only -100 (a counter mismatch for one order header) is passed
            ' on; its other failures return -255.
            If RtnStatus <> 0 Then   '失敗した場合のエラーコードを返し終了とする。
                If RtnStatus = -100 Then
                    '戻り値がPENDING-100の時はそのまま返す(画面でPENDINGの場合のみ処理継続メッセージを出すため)
                    DeleteOneDenpyo = RtnStatus
                End If
                Exit Function
            End If

            'コミット可能で有る場合はトランザクションの開始
            If PI_CanCommit Then
                RtBegin = m_Com01.BeginTrans()
                If RtBegin <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WW_TransEnable = True   'コミットもしくはロールバックすべきであることを記録
            End If

            ' --- 受注データの更新
            Dim Idx1 As Integer
            Dim WW_jyuupdItem As typJyuUpd
            ' Each order header is locked and then updated in list order, with the slip header's
            ' own order first if it has one. If a later lock returns -100 after earlier headers
            ' were updated, the Finally block rolls those updates back when this method owns the
            ' transaction.
            For Idx1 = 0 To WW_JyuUpdList.Count - 1
                WW_jyuupdItem = WW_JyuUpdList(Idx1)
                '排他制御 - D06_JYU_HDをロックする
                RtnStatus = Lock_D06_JYU_HD(PI_HdStruct.KAISYA_CD, _
                                            WW_jyuupdItem.JDATA_NO, _
                                            PO_ErrMsg, _
                                            WW_jyuupdItem.CNTER)
                ' -100 and -150 from any order header lock are returned unchanged, and the whole
                ' deletion stops at the first failure.
                Select Case RtnStatus
                    Case 0
                        '処理なし
                    Case -100, -150
                        DeleteOneDenpyo = RtnStatus
                        Exit Function       'ペンディング(-100:ロック中)を返す。
                    Case Else
                        Exit Function       'エラー終了
                End Select
                WW_jyuupdItem = WW_JyuUpdList(Idx1)
                ' Update_D06_JYU_HD receives only the company code and order data number; the lock
                ' taken just before it with the entry's CNTER comes first.
                RtnStatus = Update_D06_JYU_HD(PI_HdStruct.KAISYA_CD, _
                                              WW_jyuupdItem.JDATA_NO, _
                                              PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            Next

            'ロック可能かチェック(M32_TOKSKをロックできるかどうか。ロック出来ない場合は、恐らく
            'データ保守で回収情報を更新中なので処理を中止し、PENDINGを返す。
            RtnStatus = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, PI_HdStruct.TOKSK_CD, PO_ErrMsg, PI_HdStruct.CNTER_Tok)
            Select Case RtnStatus
                Case 0
                    '処理なし
                Case -100, -150
                    DeleteOneDenpyo = RtnStatus
                    Exit Function       'ペンディング(-100:ロック中)を返す。
                Case Else
                    Exit Function       'エラー終了
            End Select

            '売上ヘッダＴＢＬをロックする
            RtnStatus = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          PI_HdStruct.CNTER)
            ' Lock order in this method is the order headers, then the customer master, then the
            ' sales header.
            Select Case RtnStatus
                Case 0
                    '処理なし
                Case -100, -150
                    DeleteOneDenpyo = RtnStatus
                    Exit Function       'ペンディング(-100:ロック中)を返す。
                Case Else
                    Exit Function       'エラー終了
            End Select

            '抹消の時のみ回収TBL及び売掛金は集計データの
            '削除(データ番号＝売上ヘッダＴＢＬのデータ番号)を行う

            '売上ヘッダーログ保存
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' Logs tagged Delete are written before the deletes. The log calls are given only
                ' the keys, so they run while the header and body rows still exist.
                RtnStatus = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                    FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If

                '売上ボディーログ保存
                RtnStatus = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                        FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            End If

            '受注明細データの更新
            If PI_AutoUpdate_JyuSyukkaFl = True Then
                Dim WW_Idx2 As Integer
                Dim WW_SyukkaFl As FKDef.genmSyukkaFl
                ' Only rows with JMEI_SEQ > 0 point at an order line; rows with 0 are passed over.
                ' The flag comes from the row's SyukkaCnt_Other, SyukkaSur_Other and JyuSur, not
                ' from this slip's own quantity.
                For WW_Idx2 = 0 To PI_HdStruct.Bd.Count - 1
                    If PI_HdStruct.Bd(WW_Idx2).JMEI_SEQ > 0 Then
                        '更新対象の受注明細ＳＥＱが０より大きい場合
                        '売上伝票での消費数(回数)が０回なら"", 受注数＞消費数なら"◎", 受注数≦消費数なら"○"
                        With PI_HdStruct.Bd(WW_Idx2)
                            ' Worked example with JyuSur = 10. SyukkaCnt_Other = 2 with
                            ' SyukkaSur_Other = 10 gives All. SyukkaCnt_Other = 1 with
                            ' SyukkaSur_Other = 4 gives Itibu. SyukkaCnt_Other = 0 gives Mi,
                            ' whatever SyukkaSur_Other holds.
                            If .SyukkaCnt_Other > 0 Then
                                If .SyukkaSur_Other >= .JyuSur Then
                                    WW_SyukkaFl = FKDef.genmSyukkaFl.All
                                Else
                                    WW_SyukkaFl = FKDef.genmSyukkaFl.Itibu
                                End If
                            Else
                                WW_SyukkaFl = FKDef.genmSyukkaFl.Mi
                            End If
                        End With

                        ' Writes the chosen flag to the order line identified by the row's
                        ' JDATA_NO and JMEI_SEQ. Passing PI_AutoUpdate_JyuSyukkaFl = False leaves
                        ' every order line untouched.
                        RtnStatus = Update_D07_JYU_BD(PI_HdStruct.KAISYA_CD, _
                                                      PI_HdStruct.Bd(WW_Idx2).JDATA_NO, _
                                                      PI_HdStruct.Bd(WW_Idx2).JMEI_SEQ, _
                                                      WW_SyukkaFl, _
                                                      PI_MntYmd, _
                                                      PO_ErrMsg)
                        If RtnStatus <> 0 Then
                            Exit Function                           'エラー終了
                        End If
                    End If
                Next
            End If

            ' From here each table keyed by this DATA_NO is cleared in turn: header, body, D08,
            ' R11, R12, R14, R31, D16 and the collection schedule. Any non-zero result stops the
            ' whole method.
            RtnStatus = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          -1)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_D08_JYU_SYUKKA(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                PO_ErrMsg, _
                                                -1)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' The third argument is False for R11, R12 and R14 here, while both IkkatuZei methods
            ' pass True for the same three calls.
            RtnStatus = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            False, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            False, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                False, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R31_SOUKO_HIN(PI_HdStruct.KAISYA_CD, _
                                             PI_HdStruct.DATA_NO, _
                                             PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' Unlike UpdateOneDenpyo_IkkatuZei, this deletion removes the collection-schedule rows
            ' unconditionally.
            RtnStatus = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' If Commit throws, WW_TransEnable is still True. The Catch fills PO_ErrMsg, Finally
            ' calls RollBack, and the result remains -255.
            If PI_CanCommit Then
                '正常終了
                m_Com01.Commit()
                WW_TransEnable = False
            End If

            DeleteOneDenpyo = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCr & vbLf & vbCr & vbLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCr & vbLf & _
                        sf.GetMethod().Name
            '異常終了
        Finally
            If PI_CanCommit Then
                If WW_TransEnable Then
                    m_Com01.RollBack()   'トランザクション中に異常終了している場合はここに入る。
                    WW_TransEnable = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 売上ヘッダＴＢＬ及び売上明細ＴＢＬをレコード削除する
    ''' </summary>
    ''' <param name="PI_HdStruct">削除するレコードのデータを設定した売上ヘッダ更新用構造体</param>
    ''' <param name="PI_MntYmd">保守年月日</param>
    ''' <param name="PI_CanCommit">コミット可不可(True:コミット可能)</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <param name="PI_NeedTokskLock">得意先マスタのロックをする方(True)　しない方(False)</param>
    ''' <returns> 0:正常/-100:ロック中/-150:対象データ無し/配列の要素番号:マスタ不在/それ以外:処理失敗</returns>
    ''' <remarks>請求時一括消費税率の場合はこちらの関数を使用する</remarks>
    Public Function DeleteOneDenpyo_IkkatuZei(ByRef PI_HdStruct As gtypUriHd, _
                                   ByVal PI_MntYmd As String, _
                                   ByVal PI_CanCommit As Boolean, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional PI_NeedTokskLock As Boolean = True) As Integer
        ' Deletes a whole-invoice tax slip. Compared with DeleteOneDenpyo, it builds no order
        ' update list and touches no order headers, order lines, D08 or R31 rows, and it lets the
        ' caller skip the customer master lock. It still logs before deleting and removes the
        ' header, body, R11, R12, R14, D16 and collection-schedule rows.
        Dim RtnStatus As Integer
        Dim RtBegin As Com01Def.Com01Err

        DeleteOneDenpyo_IkkatuZei = -255

        Dim WW_TransEnable As Boolean = False
        Try
            PO_ErrMsg = ""

            'データ番号のチェック
            If PI_HdStruct.DEN_NO <> 999999999 Then
                '伝票番号が請求時一括消費税率で自動作成される伝票番号でない場合はエラー
                PO_ErrMsg = "通常伝票の削除処理をこの関数で行うことはできません。" & vbCr & vbLf & _
                            "DeleteOneDenpyo関数の方を利用してください。" & vbCr & vbLf & _
                            "（PI_HdStruct.DATA_NO = " & PI_HdStruct.DATA_NO & _
                            "、PI_HdStruct.DEN_NO = '" & PI_HdStruct.DEN_NO & "'）" & vbCr & vbLf & vbCr & vbLf & _
                            "<CLS_D11_Uri.DeleteOneDenpyo_IkkatuZei関数>"
                ' Only slips numbered 999999999 pass this check; ordinary slips go through
                ' DeleteOneDenpyo.
                Exit Function
            End If

            'コミット可能で有る場合はトランザクションの開始
            If PI_CanCommit Then
                ' Unlike the update path, no body-count check is made before the transaction
                ' starts.
                RtBegin = m_Com01.BeginTrans()
                If RtBegin <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                WW_TransEnable = True   'コミットもしくはロールバックすべきであることを記録
            End If
            '得意先マスタの排他処理
            If PI_NeedTokskLock Then
                ' Same optional customer lock as in UpdateOneDenpyo_IkkatuZei; -100 and -150 are
                ' returned unchanged.
                RtnStatus = Lock_M32_TOKSK(PI_HdStruct.KAISYA_CD, _
                                           PI_HdStruct.TOKSK_CD, _
                                           PO_ErrMsg, _
                                           PI_HdStruct.CNTER_Tok)
                Select Case RtnStatus
                    Case 0
                        '処理なし
                    Case -100, -150
                        DeleteOneDenpyo_IkkatuZei = RtnStatus
                        Exit Function       'ペンディング(-100:ロック中)を返す。
                    Case Else
                        Exit Function       'エラー終了
                End Select
            End If

            '削除ロジック↓

            RtnStatus = Lock_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          PI_HdStruct.CNTER)
            Select Case RtnStatus
                Case 0
                    '処理なし
                Case -100, -150
                    DeleteOneDenpyo_IkkatuZei = RtnStatus
                    Exit Function       'ペンディング(-100:ロック中)を返す。
                Case Else
                    Exit Function       'エラー終了
            End Select

            '売上ヘッダーログ保存
            If FK01.gunyRIREKI_KBN = FKDef.genmRirekiKbn.Yes Then
                ' As in DeleteOneDenpyo, the logs are taken from the rows before they are deleted
                ' below.
                RtnStatus = Insert_DR11_URI_HD_LOG(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                    FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If

                '売上ボディーログ保存
                RtnStatus = Insert_DR12_URI_BD_LOG_All(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, _
                                                        FKDef.genmLogKbn.Delete, PI_MntYmd, PO_ErrMsg)
                If RtnStatus <> 0 Then
                    Exit Function                           'エラー終了
                End If
            End If

            RtnStatus = Delete_D11_URI_HD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_D12_URI_BD(PI_HdStruct.KAISYA_CD, _
                                          PI_HdStruct.DATA_NO, _
                                          PO_ErrMsg, _
                                          -1)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            ' True is passed here, matching UpdateOneDenpyo_IkkatuZei for the same R11, R12 and
            ' R14 calls.
            RtnStatus = Delete_R11_URINYUKN(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            True, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R12_SEIQ(PI_HdStruct.KAISYA_CD, _
                                            PI_HdStruct.DATA_NO, _
                                            True, _
                                            PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R14_URINYUKNMAE(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                True, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_D16_URI_KESI(PI_HdStruct.KAISYA_CD, PI_HdStruct.DATA_NO, PO_ErrMsg, -1)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            RtnStatus = Delete_R13_KAISYU_YOTEI(PI_HdStruct.KAISYA_CD, _
                                                PI_HdStruct.DATA_NO, _
                                                PO_ErrMsg)
            If RtnStatus <> 0 Then
                Exit Function                           'エラー終了
            End If

            If PI_CanCommit Then
                '正常終了
                m_Com01.Commit()
                WW_TransEnable = False
            End If

            DeleteOneDenpyo_IkkatuZei = 0

        Catch ex As Exception
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCr & vbLf & vbCr & vbLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCr & vbLf & _
                        sf.GetMethod().Name
            '異常終了
        Finally
            ' Rolls back only a transaction this method opened and did not commit.
            If PI_CanCommit Then
                If WW_TransEnable Then
                    m_Com01.RollBack()   'トランザクション中に異常終了している場合はここに入る。
                    WW_TransEnable = False
                End If
            End If
        End Try

    End Function

    ''' <summary>
    ''' 処理指示(enmKouSiji.Del(-1))に基づき、更新すべき受注データのリストを作成する。
    ''' </summary>
    ''' <param name="PI_DenpyoSyori">処理指示(今はdelのみ)</param>
    ''' <param name="PI_HdStruct">売上ヘッダ更新構造体(受注情報を含む)</param>
    ''' <param name="PO_JyuUpdList">作成する受注更新リスト</param>
    ''' <param name="PO_ErrMsg">エラーメッセージ</param>
    ''' <returns>0:正常/-100:ロック中/-150:対象データ無し/配列の要素番号:マスタ不在/それ以外:処理失敗</returns>
    ''' <remarks></remarks>
    Private Function MakeJyuUpdList(ByVal PI_DenpyoSyori As enmKouSiji, _
                                    ByRef PI_HdStruct As gtypUriHd, _
                                    ByRef PO_JyuUpdList As List(Of typJyuUpd), _
                                    ByRef PO_ErrMsg As String) As Integer


        ' Collects the distinct order headers a slip refers to, with the order line sequences
        ' under each, and checks that the header and body fields agree. Returns 0 when done, and
        ' -100 when two sources name the same order header with different CNTER_Jyu values.
        ' Returns -255 with PO_ErrMsg set for any inconsistent field combination or exception.
        ' DeleteOneDenpyo passes enmKouSiji.Del, which falls to Case Else, so every body row is
        ' considered.
        MakeJyuUpdList = -255

        Try
            PO_ErrMsg = ""
            ' Cleared first, so a reused list never carries entries from an earlier slip.
            PO_JyuUpdList.Clear()

            Dim WW_JyuUpdItem As New typJyuUpd
            '売上ヘッダ構造体の受注情報を更新対象に加える。
            If PI_HdStruct.JDATA_NO <> 0 And Trim(PI_HdStruct.JYU_NO) <> "" Then
                ' JDATA_NO and JYU_NO must be both set or both empty. Both set adds the header's
                ' order as the first entry with CNTER_Jyu as its counter, both empty adds nothing,
                ' and a mix is an error.
                WW_JyuUpdItem.Initialize()
                WW_JyuUpdItem.JDATA_NO = PI_HdStruct.JDATA_NO
                WW_JyuUpdItem.CNTER = PI_HdStruct.CNTER_Jyu
                PO_JyuUpdList.Add(WW_JyuUpdItem)
            ElseIf PI_HdStruct.JDATA_NO = 0 And Trim(PI_HdStruct.JYU_NO) = "" Then
                '受注情報なしの場合、何もしない
            Else
                PO_ErrMsg = "売上ヘッダ更新用構造体の設定に矛盾があります。" & vbCr & vbLf & _
                                "（PI_HdStruct.JDATA_NO = " & PI_HdStruct.JDATA_NO & _
                                "、PI_HdStruct.JYU_NO = '" & PI_HdStruct.JYU_NO & "'）" & vbCr & vbLf & vbCr & vbLf & _
                                "<CLS_D11_Uri.MakeJyuUpdList関数>"
                Exit Function
            End If

            Dim WW_Commit As Boolean    '処理が必要ならば真とする。
            Dim WW_JyuIdx As Integer    '受注更新リストインデックス
            Dim WW_JMSIdx As Integer    '受注明細SEQインデックス

            ' Example for Del: a header with JDATA_NO 500 and CNTER_Jyu 3 gives [500]. A row with
            ' JDATA_NO 500, JMEI_SEQ 2 and CNTER_Jyu 3 finds entry 0 and adds 2 to its sequences.
            ' A row with JDATA_NO 501 appends a second entry. A row with 500 and CNTER_Jyu 4
            ' returns -100, and a second row with 500/2 is a duplicate error.
            For Idx As Integer = 0 To PI_HdStruct.Bd.Count - 1
                WW_Commit = False
                ' Add collects only rows marked Add, Upd collects every row except Skip, and any
                ' other instruction, Del included, collects every row.
                Select Case PI_DenpyoSyori
                    Case enmKouSiji.Add
                        '処理指示＝追加
                        If PI_HdStruct.Bd(Idx).KousinSiji = enmKouSiji.Add Then
                            WW_Commit = True
                        End If
                    Case enmKouSiji.Upd
                        '処理指示＝修正
                        '行毎の処理(更新指示)が異なる。
                        Select Case PI_HdStruct.Bd(Idx).KousinSiji
                            Case enmKouSiji.Del
                                WW_Commit = True    '消去
                            Case enmKouSiji.Skip
                                '処理なし
                            Case enmKouSiji.Add
                                WW_Commit = True    '追加
                            Case enmKouSiji.Upd
                                WW_Commit = True    '修正
                        End Select
                    Case Else
                        '行毎の処理(更新指示)に依存しない。
                        WW_Commit = True
                End Select

                If WW_Commit Then
                    With PI_HdStruct.Bd(Idx)
                        ' A non-zero JMEI_SEQ requires the row's JDATA_NO and JYU_NO to be set. A
                        ' zero JMEI_SEQ only requires them to be both set or both empty, and such
                        ' a row is never added to the list.
                        If .JMEI_SEQ <> 0 Then
                            If .JDATA_NO <> 0 And Trim(.JYU_NO) <> "" Then
                                WW_JyuIdx = -1  '受注更新リストインデックスはインクリメントしていって最終的に見つかるかどうか
                                WW_JMSIdx = -1  '受注明細SEQインデックスはインクリメントしていって最終的に見つかるかどうか
                                ' Linear search by JDATA_NO; the list holds at most one entry per
                                ' order header.
                                For Jyu As Integer = 0 To PO_JyuUpdList.Count - 1
                                    If PO_JyuUpdList(Jyu).JDATA_NO = PI_HdStruct.Bd(Idx).JDATA_NO Then
                                        WW_JyuIdx = Jyu '見つかった
                                        Exit For
                                    End If
                                Next
                                ' A new entry takes the row's CNTER_Jyu as its counter. Later rows
                                ' for the same order header must carry that same counter;
                                ' otherwise -100 is returned with the order data number in the
                                ' message.
                                If WW_JyuIdx = -1 Then
                                    '受注更新リストに登録がないので、新規に追加する。
                                    WW_JyuUpdItem.Initialize()
                                    WW_JyuUpdItem.JDATA_NO = PI_HdStruct.Bd(Idx).JDATA_NO
                                    WW_JyuUpdItem.CNTER = PI_HdStruct.Bd(Idx).CNTER_Jyu
                                    PO_JyuUpdList.Add(WW_JyuUpdItem)
                                    WW_JyuIdx = PO_JyuUpdList.Count - 1
                                ElseIf PO_JyuUpdList.Item(WW_JyuIdx).CNTER <> PI_HdStruct.Bd(Idx).CNTER_Jyu Then
                                    '受注更新リストに登録があって既に更新処理の対象になっているが排他チェック項目が異なっている場合
                                    MakeJyuUpdList = -100
                                    PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & _
                                            vbCrLf & "(受注データヘッダ　データNo[" & PI_HdStruct.Bd(Idx).JDATA_NO & "])"
                                    Exit Function
                                End If
                                ' Each order line sequence may appear only once under its order
                                ' header; a second row pointing at the same line is rejected with
                                ' -255.
                                For Jms As Integer = 0 To PO_JyuUpdList(WW_JyuIdx).JMEI_SEQ.Count - 1
                                    If PO_JyuUpdList(WW_JyuIdx).JMEI_SEQ(Jms) = PI_HdStruct.Bd(Idx).JMEI_SEQ Then
                                        WW_JMSIdx = Jms
                                        Exit For
                                    End If
                                Next
                                If WW_JMSIdx = -1 Then
                                    PO_JyuUpdList(WW_JyuIdx).JMEI_SEQ.Add(PI_HdStruct.Bd(Idx).JMEI_SEQ)
                                    WW_JMSIdx = PO_JyuUpdList(WW_JyuIdx).JMEI_SEQ.Count - 1
                                Else
                                    PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbCr & vbLf & _
                                                    "更新指示がSkipでない行で同一の受注明細SEQを設定している行が複数あります。" & vbCr & vbLf & _
                                                    "（JDATA_NO = " & PI_HdStruct.Bd(Idx).JDATA_NO & "、" & vbCr & vbLf & _
                                                    "  JMEI_SEQ = " & PI_HdStruct.Bd(Idx).JMEI_SEQ & "）" & vbCr & vbLf & vbCr & vbLf & _
                                                    "<CLS_D11_Uri.MakeJyuUpdList関数>"
                                    Exit Function
                                End If
                            Else
                                PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbCr & vbLf & _
                                                    "（PI_HdStruct.Bd(" & Idx & ").JDATA_NO = " & PI_HdStruct.Bd(Idx).JDATA_NO & "、" & vbCr & vbLf & _
                                                    "  PI_HdStruct.Bd(" & Idx & ").JYU_NO = '" & PI_HdStruct.Bd(Idx).JYU_NO & "、" & vbCr & vbLf & _
                                                    "  PI_HdStruct.Bd(" & Idx & ").JMEI_SEQ = " & PI_HdStruct.Bd(Idx).JMEI_SEQ & "）" & vbCr & vbLf & vbCr & vbLf & _
                                                    "<CLS_D11_Uri.MakeJyuUpdList関数>"
                                Exit Function
                            End If
                        Else
                            If .JDATA_NO <> 0 And Trim(.JYU_NO) <> "" Then
                                'OK
                            ElseIf .JDATA_NO = 0 And Trim(.JYU_NO) = "" Then
                                'OK
                            Else
                                PO_ErrMsg = "売上ボディ更新用構造体の設定に矛盾があります。" & vbCr & vbLf & _
                                                    "（PI_HdStruct.Bd(" & Idx & ").JDATA_NO = " & PI_HdStruct.Bd(Idx).JDATA_NO & "、" & vbCr & vbLf & _
                                                    "  PI_HdStruct.Bd(" & Idx & ").JYU_NO = '" & PI_HdStruct.Bd(Idx).JYU_NO & "、" & vbCr & vbLf & vbCr & vbLf & _
                                                    "<CLS_D11_Uri.MakeJyuUpdList関数>"
                                Exit Function
                            End If
                        End If
                    End With
                End If
            Next

            ' Reached only when every row passed its checks.
            MakeJyuUpdList = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message ends with this class and method name; the
            ' result stays -255.
            Dim st As New StackTrace()
            Dim sf As StackFrame = st.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCr & vbLf & vbCr & vbLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCr & vbLf & _
                        sf.GetMethod().Name
            '異常終了
        End Try

    End Function


End Class
