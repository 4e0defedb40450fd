' Holds data-access helpers of CLS_D11_Uri for sales processing. One helper collects per-product
' unit prices into a 1-based array. One rebuilds the collection-schedule rows for a billing
' target. The rest take SQL Server update locks on single rows of the order header, customer,
' sales header, product and customer-price tables. All database work goes through the shared
' m_Com01 connection, and the lock methods are meant to run between BeginTrans and Commit on it so
' their locks last until the caller's writes finish. Each database method starts its Integer
' result at RTN_ERR, sets RTN_OK only as the last step of its Try, and uses Exit Try as the error
' path with the reason in PO_ErrMsg, leaving cleanup to its Finally block.
Option Explicit On

Imports FarPoint.Win.Spread
Imports FarPoint.Win.Spread.CellType

Partial Public Class CLS_D11_Uri
    ''' <summary>
    ''' Records the latest unit price and tax rate for a product and price-flag pair in a 1-based
    ''' array whose slot 0 is never searched. A pair already present gets its TANKA and ZEIRIT
    ''' overwritten, and a new pair appends one slot. The match ignores PI_KaisyaCd and PI_TokskCd,
    ''' so those two are written only when a slot is created. Example: with only slot 0 present,
    ''' adding product A with the case flag fills slot 1. Adding A with the case flag again updates
    ''' slot 1, and adding A with another flag creates slot 2.
    ''' </summary>
    Private Sub AddToEndTnkArray(ByRef P_EndTnkArray() As typEndTnk,
                                  ByVal PI_KaisyaCd As String,
                                  ByVal PI_TokskCd As String,
                                  ByVal PI_HinCd As String,
                                  ByVal PI_TankaFl As FKDef.genmTankaFl,
                                  ByVal PI_Tanka As Decimal,
                                  ByVal PI_Zeirit As Integer)

        ' Zero means "not found", since real entries start at index 1.
        Dim hit_idx As Integer = 0

        ' The code is trimmed before it is compared and stored, so padded and unpadded forms of
        ' the same product code share one slot.
        PI_HinCd = Trim(PI_HinCd)

        ' Linear scan from index 1 that stops at the first match, so each product and flag pair is
        ' held once as long as entries are added only through this method.
        For i As Integer = 1 To P_EndTnkArray.Length - 1 Step 1
            If (P_EndTnkArray(i).HIN_CD = PI_HinCd) AndAlso P_EndTnkArray(i).TANKA_FL = PI_TankaFl Then
                hit_idx = i
                Exit For
            End If
        Next

        ' For an array holding slot 0 and n entries, Length is n + 1, so the new slot goes right
        ' after the last entry and ReDim Preserve keeps the existing ones.
        If hit_idx < 1 Then
            hit_idx = P_EndTnkArray.Length

            ReDim Preserve P_EndTnkArray(hit_idx)
            ' Initialize resets the new slot before its key fields are set, so no values are left
            ' over in it. The price fields are then filled by the shared step below.
            With P_EndTnkArray(hit_idx)
                .Initialize()
                .KAISYA_CD = PI_KaisyaCd
                .TOKSK_CD = PI_TokskCd
                .HIN_CD = PI_HinCd
                .TANKA_FL = PI_TankaFl
            End With
        End If

        ' Runs for both found and new slots, so a repeated call replaces the earlier price and tax
        ' rate instead of adding to them.
        With P_EndTnkArray(hit_idx)
            .TANKA = PI_Tanka
            .ZEIRIT = PI_Zeirit
        End With
    End Sub
    '--------------------------------------------------------------------------------------
    '       回収予定データ追加（保存）
    '--------------------------------------------------------------------------------------
    Public Function InsertKaisyuYoteiDataToDB(ByVal PI_KaisyaCd As String,
                                              ByVal PI_SeqskCd As String,
                                              ByVal PI_SimeYmd As String,
                                              ByVal PI_UriKin As Decimal,
                                              ByVal PI_KaisyuMstRec As CLS_M23_Kaisyu.gtypKaisyu,
                                              ByVal PI_MntYmd As String,
                                              ByVal PI_CanCommit As Boolean,
                                              ByRef PO_ErrMsg As String,
                                              Optional ByVal PI_DataNo As Integer = 0) As Integer

        ' Builds the collection schedule rows for one billing target and closing date, then
        ' replaces the stored rows with them. At most two rows are written: a type-2 row for
        ' the split-off share, and a type-1 row for whatever remains. Returns RTN_OK only when
        ' every step succeeds; otherwise it returns RTN_ERR and PO_ErrMsg carries the reason.
        Dim trnBegan As Boolean
        Dim ComRtn As Com01Def.Com01Err

        Dim Ret As Integer
        ' Stays RTN_ERR on every Exit Try and exception path. Only the assignment after a
        ' successful commit or insert loop changes it.
        InsertKaisyuYoteiDataToDB = FKDef.RTN_ERR

        Dim KaisyuList As New List(Of typKaisyuYotei)
        Dim RemainKin As Decimal
        Dim DefRec As typKaisyuYotei

        DefRec = New typKaisyuYotei
        trnBegan = False
        Try
            PO_ErrMsg = ""

            KaisyuList.Clear()

            ' A zero sales amount builds no rows, but the delete below still runs. In that case
            ' the call just clears the stored schedule for the target.
            If PI_UriKin <> 0 Then
                RemainKin = PI_UriKin
                DefRec.Initialize()
                DefRec.KAISYA_CD = PI_KaisyaCd
                DefRec.SEQSK_CD = PI_SeqskCd
                DefRec.DATA_NO = PI_DataNo
                ' SIME_YMD and each KAISYU_YMD are stored after passing through Com06_DDto99,
                ' while FK01_CalcYoteiYmd is always given the unconverted PI_SimeYmd.
                DefRec.SIME_YMD = Com06_DDto99(PI_SimeYmd)

                ' Only Over and Ritu split off a type-2 share. Any other HAIBUN_HOU_FL skips this
                ' block, so the whole amount goes to the single type-1 row.
                Select Case PI_KaisyuMstRec.HAIBUN_HOU_FL

                    '   超過の場合に、超過金額を加算
                    Case FKDef.genmHaibunHouFl.Over

                        ' Example: sales of 150000 with KIJUN_KIN 100000 give a type-2 row of
                        ' 50000 and leave 100000 for the type-1 row. At or below the base amount
                        ' no type-2 row is made and the full amount stays in RemainKin.
                        If PI_UriKin > PI_KaisyuMstRec.KIJUN_KIN Then
                            DefRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2 '   回収種別（２）
                            DefRec.KAISYU_KIN = PI_UriKin - PI_KaisyuMstRec.KIJUN_KIN   '   売上金額 - 基準金額

                            ' FK01_CalcYoteiYmd derives the due date from the closing date, the
                            ' second month offset and the second day, and returns it through its
                            ' last argument into DefRec.
                            Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd,
                                                         PI_KaisyuMstRec.KAISYU_MON_2,
                                                         PI_KaisyuMstRec.KAISYU_DAY_2,
                                                         DefRec.KAISYU_YMD)
                            ' A failed date calculation ends the method before any transaction is
                            ' begun or any row is deleted, so the stored schedule is left
                            ' untouched.
                            If Ret <> FKDef.RTN_OK Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If

                            DefRec.KAISYU_YMD = Com06_DDto99(DefRec.KAISYU_YMD)

                            KaisyuList.Add(DefRec)
                            RemainKin = RemainKin - DefRec.KAISYU_KIN
                        End If

                        '   パーセントの場合
                    Case FKDef.genmHaibunHouFl.Ritu

                        ' A rate of zero or below makes no type-2 row, and the full amount falls
                        ' to type 1.
                        If PI_KaisyuMstRec.HAIBUN_RITU > 0 Then
                            DefRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_2  '   回収種別（２）
                            ' Example: sales of 100000 at HAIBUN_RITU 30 give 30000 for type 2 and
                            ' leave 70000. The share is rounded to zero decimal places by
                            ' COM07_RoundDecimal in its UpDown mode, and RemainKin takes the
                            ' rounded figure, so the two rows still add up to the sales amount.
                            DefRec.KAISYU_KIN = Com07.COM07_RoundDecimal(PI_UriKin * PI_KaisyuMstRec.HAIBUN_RITU / 100, 0, Com07.Com07_RoundKbn.UpDown, False)  '   売上金額の指定率

                            Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd,
                                                         PI_KaisyuMstRec.KAISYU_MON_2,
                                                         PI_KaisyuMstRec.KAISYU_DAY_2,
                                                         DefRec.KAISYU_YMD)
                            If Ret <> FKDef.RTN_OK Then
                                PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                            "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_2 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_2 & "])"
                                Exit Try
                            End If

                            DefRec.KAISYU_YMD = Com06_DDto99(DefRec.KAISYU_YMD)
                            KaisyuList.Add(DefRec)
                            ' At a rate of 100 the remainder becomes zero, and the type-1 row
                            ' below is skipped.
                            RemainKin = RemainKin - DefRec.KAISYU_KIN
                        End If
                End Select

                ' The type-1 row takes whatever the split left, or the full amount when no split
                ' happened. The check is for nonzero, not positive, so a negative remainder still
                ' produces a row.
                If RemainKin <> 0 Then
                    DefRec.KAISYU_SYU_FL = PI_KaisyuMstRec.KAISYU_SYU_FL_1  '   回収種別（１）
                    DefRec.KAISYU_KIN = RemainKin

                    ' Uses the first month offset and day, so the type-1 and type-2 rows can fall
                    ' due on different dates.
                    Ret = FK01.FK01_CalcYoteiYmd(PI_SimeYmd,
                                                 PI_KaisyuMstRec.KAISYU_MON_1,
                                                 PI_KaisyuMstRec.KAISYU_DAY_1,
                                                 DefRec.KAISYU_YMD)
                    If Ret <> FKDef.RTN_OK Then
                        PO_ErrMsg = "回収予定日を算出できませんでした。" & vbCrLf & _
                                    "(請求先コード[" & PI_SeqskCd & "]　請求締日[" & PI_SimeYmd & "]　回収加算月[" & PI_KaisyuMstRec.KAISYU_MON_1 & "]　回収日[" & PI_KaisyuMstRec.KAISYU_DAY_1 & "])"
                        Exit Try
                    End If

                    DefRec.KAISYU_YMD = Com06_DDto99(DefRec.KAISYU_YMD)
                    KaisyuList.Add(DefRec)
                End If
            End If

            ' When PI_CanCommit is False this method neither begins, commits nor rolls back. The
            ' caller's own transaction, if any, covers the delete and inserts, and the caller must
            ' undo them after RTN_ERR.
            If PI_CanCommit Then
                ComRtn = m_Com01.BeginTrans()
                If ComRtn <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                Else
                    trnBegan = True
                End If
            End If

            '   回収予定データ削除
            If PI_DataNo = 0 Then
                ' With no data number, rows are deleted by billing target and closing date. With
                ' one, they are deleted by data number and company only. Deleting before inserting
                ' lets a rerun replace the schedule instead of duplicating it.
                Ret = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_SeqskCd, PI_SimeYmd, PO_ErrMsg)
            Else
                Ret = Delete_R13_KAISYU_YOTEI(PI_KaisyaCd, PI_DataNo, PO_ErrMsg)
            End If

            ' The delete helper fills PO_ErrMsg on failure, so no message is set here.
            If Ret <> FKDef.RTN_OK Then Exit Try

            '   回収予定データ保存
            If PI_UriKin <> 0 Then
                ' Rows are inserted in list order: the type-2 share first, then the type-1
                ' remainder. The first failing insert stops the loop. When this method owns the
                ' transaction, the Finally then rolls back the delete and any inserts already
                ' written.
                For i As Integer = 0 To KaisyuList.Count - 1
                    Ret = Insert_R13_KAISYU_YOTEI(KaisyuList(i),
                                                  PI_MntYmd,
                                                  PO_ErrMsg)
                    If Ret <> FKDef.RTN_OK Then Exit Try
                Next
            End If

            If PI_CanCommit Then
                ' Clearing trnBegan right after the commit keeps the Finally block from rolling
                ' back a committed transaction.
                m_Com01.Commit()
                trnBegan = False
            End If

            InsertKaisyuYoteiDataToDB = FKDef.RTN_OK

        Catch ex As Exception
            ' GetFrame(0) is this method's own frame, so the message appends this class and method
            ' name to the exception text. The return value stays RTN_ERR.
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf &
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Any exit that leaves trnBegan True ends here with a rollback, whether it came from
            ' Exit Try or an exception after BeginTrans.
            If PI_CanCommit Then
                '   コミットされていない場合にロールバックする。
                If trnBegan Then
                    m_Com01.RollBack()
                    trnBegan = False
                End If
            End If

        End Try

    End Function


    '----------------------------------------------------------------------
    '   受注データヘッダーロック
    '
    '   受注データヘッダーテーブルをロックする。
    '
    '   引数    :   PI_KaisyaCd     K  :   対象の会社コード
    '               PI_JDataNo      I  :   対象のデータNo
    '               PO_ErrMsg       O  :   エラー時のメッセージ格納先
    '               PI_OldCnter     I  :   比較する更新カウンタ（-1は比較しない）
    '
    '   戻値    :   0       :   ロック成功
    '               0以外   :   ロック失敗
    '
    '----------------------------------------------------------------------
    Private Function Lock_D06_JYU_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_JDataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Takes an update lock on one order header and, when asked, checks its update counter.
        ' The lock lasts only while a transaction is open on m_Com01, so call it inside
        ' BeginTrans and Commit. Returns -100 if the counter has changed, -150 if the row is
        ' gone, and RTN_ERR for lock conflicts and other failures.
        Dim ComRtn As Com01Def.Com01Err
        Dim DB_Resc As DataSet
        Lock_D06_JYU_HD = FKDef.RTN_ERR
        DB_Resc = Nothing

        Try
            PO_ErrMsg = ""

            Dim SQLtxt As String
            SQLtxt = ""
            ' UPDLOCK makes SQL Server hold an update lock on the matched row until the
            ' surrounding transaction ends. Other sessions asking for the same lock or writing the
            ' row must wait until then.
            SQLtxt = SQLtxt & "SELECT CNTER FROM D06_JYU_HD WITH (UPDLOCK) "
            SQLtxt = SQLtxt & "WHERE "
            ' The integer key is concatenated directly. The company code has its single quotes
            ' doubled so it stays one string literal.
            SQLtxt = SQLtxt & " JDATA_NO = " & PI_JDataNo & " AND "
            SQLtxt = SQLtxt & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            DB_Resc = New _
            DataSet()

            ComRtn = m_Com01.ExecuteAdapter(SQLtxt, DB_Resc, "")

            Select Case ComRtn
                ' Ok means the row was read and locked. The counter check is optional on top of
                ' that.
                Case Com01Def.Com01Err.Ok
                    '   テーブルロックOK
                    If PI_OldCnter <> -1 Then
                        ' Optimistic concurrency check against the CNTER the caller read earlier.
                        ' Example: a screen loaded CNTER 5 and another session saved, making it 6,
                        ' so this returns -100. The row lock stays taken until the caller ends its
                        ' transaction.
                        If CInt(DB_Resc.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D06_JYU_HD = -100
                            PO_ErrMsg = "対象の受注データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                        "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                            Exit Try
                        End If
                    End If

                ' Inv is handled as the row no longer existing, which is reported as a deletion by
                ' another terminal or this one.
                Case Com01Def.Com01Err.Inv
                    Lock_D06_JYU_HD = -150
                    PO_ErrMsg = "対象の受注データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                ' No distinct code is set for this case, so a lock conflict returns RTN_ERR.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の受注データのロックに失敗しました。" & vbCrLf & _
                                "(受注データヘッダ　データNo[" & PI_JDataNo & "])"
                    Exit Try

            End Select

            Lock_D06_JYU_HD = FKDef.RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' The inner Try discards disposal errors, so cleanup never replaces the return code or
            ' message already set.
            Try
                '----------------------------------------------------------------------
                '   後処理
                '----------------------------------------------------------------------
                If Not DB_Resc Is Nothing Then
                    DB_Resc.Dispose()
                    DB_Resc = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    '----------------------------------------------------------------------
    '   得意先マスタロック
    '
    '   得意先マスタテーブルをロックする。
    '
    '   引数    :   PI_KaisyaCd     K  :   対象の会社コード
    '               PI_TokskCd      I  :   対象の得意先コード
    '               PO_ErrMsg       O  :   エラー時のメッセージ格納先
    '               PI_OldCnter     I  :   比較する更新カウンタ（-1は比較しない）
    '
    '   戻値    :   0       :   ロック成功
    '               0以外   :   ロック失敗
    '----------------------------------------------------------------------
    Public Function Lock_M32_TOKSK(ByVal PI_KaisyaCd As String, _
                                   ByVal PI_TokskCd As String, _
                                   ByRef PO_ErrMsg As String, _
                                   Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Same locking and counter rules as Lock_D06_JYU_HD, applied to one customer master
        ' row: -100 for a changed counter, -150 for a deleted row, RTN_ERR otherwise.
        Dim ComRtn As Com01Def.Com01Err
        Dim DB_Resc As DataSet
        Lock_M32_TOKSK = FKDef.RTN_ERR
        DB_Resc = Nothing

        Try
            PO_ErrMsg = ""

            Dim SQLtxt As String
            SQLtxt = ""
            ' Locks one customer row by customer code and company code, both with their single
            ' quotes doubled.
            SQLtxt = SQLtxt & "SELECT CNTER FROM M32_TOKSK WITH (UPDLOCK) "
            SQLtxt = SQLtxt & "WHERE "
            SQLtxt = SQLtxt & " TOKSK_CD = '" & Replace(PI_TokskCd, "'", "''") & "' AND "
            SQLtxt = SQLtxt & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            DB_Resc = New _
            DataSet()

            ComRtn = m_Com01.ExecuteAdapter(SQLtxt, DB_Resc, "")

            Select Case ComRtn
                Case Com01Def.Com01Err.Ok
                    '   テーブルロックOK
                    If PI_OldCnter <> -1 Then
                        ' -100 tells the caller the customer row changed after it read
                        ' PI_OldCnter. Passing -1 skips this comparison.
                        If CInt(DB_Resc.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_M32_TOKSK = -100
                            PO_ErrMsg = "対象の得意先マスタに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                        "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_M32_TOKSK = -150
                    PO_ErrMsg = "対象の得意先マスタは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try

                ' No return code is set here, so a lock conflict comes back as RTN_ERR with this
                ' message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の得意先マスタのロックに失敗しました。" & vbCrLf & _
                                "(得意先マスタ　得意先コード[" & PI_TokskCd & "])"
                    Exit Try

            End Select

            Lock_M32_TOKSK = FKDef.RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Disposal errors are discarded here too, for the same reason as in the order-header
            ' lock.
            Try
                '----------------------------------------------------------------------
                '   後処理
                '----------------------------------------------------------------------
                If Not DB_Resc Is Nothing Then
                    DB_Resc.Dispose()
                    DB_Resc = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


    '----------------------------------------------------------------------
    '   売上データヘッダーロック
    '
    '   売上データヘッダーテーブルをロックする。
    '
    '   引数    :   PI_KaisyaCd     K  :   対象の会社コード
    '               PI_DataNo       I  :   対象のデータNo
    '               PO_ErrMsg       O  :   エラー時のメッセージ格納先
    '               PI_OldCnter     I  :   比較する更新カウンタ（-1は比較しない）
    '
    '   戻値    :   0       :   ロック成功
    '               0以外   :   ロック失敗
    '
    '----------------------------------------------------------------------
    Public Function Lock_D11_URI_HD(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByRef PO_ErrMsg As String, _
                                     Optional ByVal PI_OldCnter As Integer = -1) As Integer

        ' Same locking and counter rules as Lock_D06_JYU_HD, applied to one sales header: -100
        ' for a changed counter, -150 for a deleted row, RTN_ERR otherwise.
        Dim ComRtn As Com01Def.Com01Err
        Dim DB_Resc As DataSet
        Lock_D11_URI_HD = FKDef.RTN_ERR
        DB_Resc = Nothing

        Try
            PO_ErrMsg = ""

            Dim SQLtxt As String
            SQLtxt = ""
            ' Same statement shape as the order-header lock, keyed by DATA_NO and company code.
            SQLtxt = SQLtxt & "SELECT CNTER FROM D11_URI_HD WITH (UPDLOCK) "
            SQLtxt = SQLtxt & "WHERE "
            SQLtxt = SQLtxt & " DATA_NO = " & PI_DataNo & " AND "
            SQLtxt = SQLtxt & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            DB_Resc = New _
            DataSet()

            ComRtn = m_Com01.ExecuteAdapter(SQLtxt, DB_Resc, "")

            Select Case ComRtn
                Case Com01Def.Com01Err.Ok
                    '   テーブルロックOK
                    If PI_OldCnter <> -1 Then
                        ' A counter mismatch means the sales header was saved by someone else
                        ' after the caller read it.
                        If CInt(DB_Resc.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            Lock_D11_URI_HD = -100
                            PO_ErrMsg = "対象の売上データに対して他端末もしくは自端末から更新処理が行われています。" & vbCrLf & _
                                        "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                            Exit Try
                        End If
                    End If

                Case Com01Def.Com01Err.Inv
                    Lock_D11_URI_HD = -150
                    PO_ErrMsg = "対象の売上データは他端末もしくは自端末により削除されています。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                ' As in the other header locks, a lock conflict leaves the result at RTN_ERR.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の売上データのロックに失敗しました。" & vbCrLf & _
                                "(売上データヘッダ　データNo[" & PI_DataNo & "])"
                    Exit Try

            End Select

            Lock_D11_URI_HD = FKDef.RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Disposal errors are discarded so cleanup never replaces the result already set.
            Try
                '----------------------------------------------------------------------
                '   後処理
                '----------------------------------------------------------------------
                If Not DB_Resc Is Nothing Then
                    DB_Resc.Dispose()
                    DB_Resc = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '----------------------------------------------------------------------
    '   商品マスタロック
    '
    '   商品マスタテーブルをロックする。
    '
    '   引数    :   PI_EndTnk       I  :   対象の商品コード等が格納された構造体
    '               PO_EndUDay      O  :   構造体に一致する商品の単価適用終了日を格納
    '               PO_ErrMsg       O  :   エラー時のメッセージ格納先
    '
    '   戻値    :   0       :   ロック成功
    '               15      :   対象無し
    '               0以外   :   ロック失敗
    '----------------------------------------------------------------------
    Private Function Lock_M52_HIN(ByVal PI_EndTnk As typEndTnk, _
                                  ByRef PO_EndUDay As String, _
                                  ByRef PO_ErrMsg As String) As Integer

        ' Locks one product row and returns the end date of its price period through PO_EndUDay.
        ' Unlike the header locks it has no update-counter check. Only HIN_CD and KAISYA_CD of
        ' PI_EndTnk select the row, and TOKSK_CD is not used.
        Dim ComRtn As Com01Def.Com01Err
        Dim DB_Resc As DataSet
        Lock_M52_HIN = FKDef.RTN_ERR
        DB_Resc = Nothing

        Try
            ' Cleared first, so every failure path leaves an empty end date.
            PO_EndUDay = ""
            PO_ErrMsg = ""

            Dim SQLtxt As String

            SQLtxt = ""
            SQLtxt = SQLtxt & "SELECT "
            ' Both end-date columns are read, and the price flag chooses one of them below.
            SQLtxt = SQLtxt & " M52.ENDU_DAY, M52.ENDU_CASE_DAY "
            SQLtxt = SQLtxt & "FROM "
            SQLtxt = SQLtxt & " M52_HIN AS M52 WITH (UPDLOCK) "
            SQLtxt = SQLtxt & "WHERE "
            SQLtxt = SQLtxt & " M52.HIN_CD = '" & Replace(PI_EndTnk.HIN_CD, "'", "''") & "' AND "
            SQLtxt = SQLtxt & " M52.KAISYA_CD = '" & Replace(PI_EndTnk.KAISYA_CD, "'", "''") & "' "

            DB_Resc = New _
            DataSet()

            ComRtn = m_Com01.ExecuteAdapter(SQLtxt, DB_Resc, "")

            Select Case ComRtn
                Case Com01Def.Com01Err.Ok
                    With DB_Resc.Tables(0).Rows(0)
                        ' parCase selects the case-price end date, and every other flag selects
                        ' the plain end date.
                        If PI_EndTnk.TANKA_FL = FKDef.genmTankaFl.parCase Then
                            ' A NULL end date fails the cast to String and is reported through
                            ' the Catch as RTN_ERR.
                            PO_EndUDay = CType(.Item("ENDU_CASE_DAY"), String).Trim
                        Else
                            PO_EndUDay = CType(.Item("ENDU_DAY"), String).Trim
                        End If
                    End With

                ' A missing product returns RTN_INV with an empty PO_ErrMsg, so callers
                ' must handle that code on its own rather than show the message.
                Case Com01Def.Com01Err.Inv
                    Lock_M52_HIN = FKDef.RTN_INV
                    Exit Try

                ' A lock conflict leaves the result at RTN_ERR, which callers can tell apart from
                ' RTN_INV.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(商品マスタ　商品コード[" & PI_EndTnk.HIN_CD & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の商品マスタのロックに失敗しました。" & vbCrLf & _
                                "(商品マスタ　商品コード[" & PI_EndTnk.HIN_CD & "])"
                    Exit Try

            End Select

            Lock_M52_HIN = FKDef.RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Disposal errors are discarded so cleanup never replaces the result already set.
            Try
                '----------------------------------------------------------------------
                '   後処理
                '----------------------------------------------------------------------
                If Not DB_Resc Is Nothing Then
                    DB_Resc.Dispose()
                    DB_Resc = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function

    '----------------------------------------------------------------------
    '   得意先別商品単価マスタロック
    '
    '   得意先別商品単価マスタテーブルをロックする
    '
    '   引数    :   PI_EndTnk       I  :   対象の商品コード等が格納された構造体
    '               PO_EndUDay      O  :   構造体に一致する商品の単価適用終了日を格納
    '               PO_ErrMsg       O  :   エラー時のメッセージ格納先
    '
    '   戻値    :   0       :   ロック成功
    '               15      :   対象無し
    '               0以外   :   ロック失敗
    '----------------------------------------------------------------------
    Private Function Lock_M54_TOKSK_HIN_TNK(ByRef PI_EndTnk As typEndTnk, _
                                            ByRef PO_EndUDay As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        ' Locks the customer-specific price row for the customer, product, price flag and company
        ' in PI_EndTnk, and returns its end date. PI_EndTnk is passed ByRef but is only read here.
        Dim ComRtn As Com01Def.Com01Err
        Dim DB_Resc As DataSet
        Lock_M54_TOKSK_HIN_TNK = FKDef.RTN_ERR
        DB_Resc = Nothing

        Try
            PO_EndUDay = ""
            PO_ErrMsg = ""

            Dim SQLtxt As String

            SQLtxt = ""
            SQLtxt = SQLtxt & "SELECT "
            SQLtxt = SQLtxt & " M54.ENDU_DAY "
            SQLtxt = SQLtxt & "FROM "
            SQLtxt = SQLtxt & " M54_TOKSK_HIN_TNK AS M54 WITH (UPDLOCK) "
            SQLtxt = SQLtxt & "WHERE "
            SQLtxt = SQLtxt & " M54.TOKSK_CD = '" & Replace(PI_EndTnk.TOKSK_CD, "'", "''") & "' AND "
            SQLtxt = SQLtxt & " M54.HIN_CD = '" & Replace(PI_EndTnk.HIN_CD, "'", "''") & "' AND "
            ' The TANKA_FL enum is concatenated into the SQL as its numeric value.
            SQLtxt = SQLtxt & " M54.TANKA_FL = " & PI_EndTnk.TANKA_FL & " AND "
            SQLtxt = SQLtxt & " M54.KAISYA_CD = '" & Replace(PI_EndTnk.KAISYA_CD, "'", "''") & "' "

            DB_Resc = New _
            DataSet()

            ComRtn = m_Com01.ExecuteAdapter(SQLtxt, DB_Resc, "")

            Select Case ComRtn
                ' As in Lock_M52_HIN, a NULL end date fails the string cast and ends in the Catch
                ' with RTN_ERR.
                Case Com01Def.Com01Err.Ok
                    '   ロックにより終了日を取得
                    PO_EndUDay = CType(DB_Resc.Tables(0).Rows(0).Item("ENDU_DAY"), String).Trim

                ' A missing price row returns RTN_INV with no message.
                Case Com01Def.Com01Err.Inv
                    Lock_M54_TOKSK_HIN_TNK = FKDef.RTN_INV
                    Exit Try

                ' A lock conflict leaves the result at RTN_ERR. The message names both the
                ' customer and the product.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf & _
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]　商品コード[" & PI_EndTnk.HIN_CD & "])"
                    Exit Try

                Case Else
                    PO_ErrMsg = "対象の得意先別商品単価マスタのロックに失敗しました。" & vbCrLf & _
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]　商品コード[" & PI_EndTnk.HIN_CD & "])"
                    Exit Try

            End Select

            ' Reached only through the Ok branch, so PO_EndUDay has been set whenever RTN_OK is
            ' returned.
            Lock_M54_TOKSK_HIN_TNK = FKDef.RTN_OK

        Catch ex As Exception
            Dim sf As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        sf.GetMethod().ReflectedType.ToString & vbCrLf & _
                        sf.GetMethod().Name

        Finally
            ' Disposal errors are discarded so cleanup never replaces the result already set.
            Try
                '----------------------------------------------------------------------
                '   後処理
                '----------------------------------------------------------------------
                If Not DB_Resc Is Nothing Then
                    DB_Resc.Dispose()
                    DB_Resc = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function


End Class
