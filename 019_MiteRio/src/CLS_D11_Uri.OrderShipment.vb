' Reads, locks and writes sales-side order and shipment data: a quantity-tier price row in
' M56_T_N_HIN_SUR_TNK, the order header D06_JYU_HD, the order line D07_JYU_BD and the order
' shipment history D08_JYU_SYUKKA. Every function follows the same pattern. It builds one SQL
' statement as text, doubling single quotes in string values. It runs the statement through
' ExecuteAdapter for reads or RunSql for writes. It then maps the Com01Err status onto an integer
' return code and a user message in PO_ErrMsg. A return of 0 means success, -255 means any
' failure, and the lock lookup alone also returns 15 when no row matches. The UPDLOCK read keeps
' its row locked only until the end of the enclosing SQL Server transaction, so it protects later
' updates only when the caller runs them inside that same transaction.
Option Strict Off
Option Explicit On

Imports FKCOM
Partial Public Class CLS_D11_Uri

    '----------------------------------------------------------------------
    '　機能：得意先納入先商品数量別単価ロック処理
    '　引数：(I) 特徴ノ内商品数量別パラメータ
    '　　　：(O) 数量
    '　　　：(O) 末端日
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ　15=データなし
    '----------------------------------------------------------------------
    Private Function Lock_M56_T_N_HIN_SUR_TNK(ByVal PI_TokNouHinSurArg As typTokNouHinSurArg _
                                              , ByRef PO_ToSur As Decimal _
                                              , ByRef PO_EndUDay As String _
                                              , ByRef PO_ErrMsg As String _
                                              ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String
        Dim LW_DS As DataSet = Nothing

        ' The return value starts at -255, so every Exit Function taken before the final "= 0"
        ' assignment, and the Catch path, reports failure without setting the code again.
        Lock_M56_T_N_HIN_SUR_TNK = -255

        Try
            ' The outputs are reset first, so on every failure path the caller sees 0 and empty
            ' strings rather than leftover values from an earlier call.
            PO_ToSur = 0
            PO_EndUDay = ""
            PO_ErrMsg = ""

            LW_SQL = ""

            ' The query takes the single row with the smallest TO_SUR that is still at least the
            ' requested quantity SUR. For example, with tiers TO_SUR 10, 50 and 100 and SUR 30,
            ' the rows 50 and 100 qualify, ascending order puts 50 first, and TOP 1 returns it.
            ' With SUR 120 no row qualifies, so the lookup ends in the no-data case.
            LW_SQL = LW_SQL & "SELECT TOP 1 "
            LW_SQL = LW_SQL & " M56.TO_SUR, M56.ENDU_DAY "
            LW_SQL = LW_SQL & "FROM "
            ' UPDLOCK takes an update lock on the row that is read, so another session trying to
            ' lock or change the same tier row is blocked or fails with LockErr until this
            ' transaction ends.
            LW_SQL = LW_SQL & " M56_T_N_HIN_SUR_TNK AS M56 WITH (UPDLOCK) "
            LW_SQL = LW_SQL & "WHERE "
            ' The string keys are embedded as quoted literals, with embedded apostrophes doubled
            ' so the literal stays closed. TANKA_FL and SUR, by contrast, are concatenated as bare
            ' numbers.
            LW_SQL = LW_SQL & " M56.TOKSK_CD = '" & Replace(PI_TokNouHinSurArg.TOKSK_CD, "'", "''") & "' AND "
            LW_SQL = LW_SQL & " M56.NOUNYU_CD = '" & Replace(PI_TokNouHinSurArg.NOUNYU_CD, "'", "''") & "' AND "
            LW_SQL = LW_SQL & " M56.HIN_CD = '" & Replace(PI_TokNouHinSurArg.HIN_CD, "'", "''") & "' AND "
            LW_SQL = LW_SQL & " M56.TANKA_FL = " & PI_TokNouHinSurArg.TANKA_FL & " AND "
            LW_SQL = LW_SQL & " M56.TO_SUR >= " & PI_TokNouHinSurArg.SUR & " AND "
            LW_SQL = LW_SQL & " M56.KAISYA_CD = '" & Replace(PI_TokNouHinSurArg.KAISYA_CD, "'", "''") & "' "
            LW_SQL = LW_SQL & "ORDER BY "
            LW_SQL = LW_SQL & " M56.TO_SUR "

            LW_DS = New DataSet
            ' ExecuteAdapter fills LW_DS with the result, and its Com01Err status alone decides
            ' the branch taken below.
            LW_MD01Err = m_Com01.ExecuteAdapter(LW_SQL, LW_DS, "")

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                    ' This reads the first row of the first table; with TOP 1 that row is the only
                    ' one. If ENDU_DAY is DBNull, CStr throws, control goes to the Catch, and the
                    ' function returns -255 with the exception text.
                    With LW_DS.Tables(0).Rows(0)
                        PO_ToSur = .Item("TO_SUR")
                        PO_EndUDay = CStr(.Item("ENDU_DAY")).Trim
                    End With
                ' No matching tier returns 15, a code distinct from -255, so callers can tell a
                ' missing quantity price from a database failure. PO_ToSur and PO_EndUDay keep
                ' their reset values of 0 and "".
                Case Com01Def.Com01Err.Inv
                    'データなし
                    Lock_M56_T_N_HIN_SUR_TNK = 15
                    Exit Function
                ' On a lock conflict the message names the customer, delivery-point and item
                ' codes, separated by the full-width space Chr(12288). The return stays -255.
                Case Com01Def.Com01Err.LockErr
                    'ロックエラー
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため更新できません。" & vbCrLf _
                                & "(得意先納入先商品数量別単価マスタ" & Chr(12288) _
                                & "得意先コード[" & PI_TokNouHinSurArg.TOKSK_CD & "]" & Chr(12288) _
                                & "納入先コード[" & PI_TokNouHinSurArg.NOUNYU_CD & "]" & Chr(12288) _
                                & "商品コード[" & PI_TokNouHinSurArg.HIN_CD & "])"
                    Exit Function
                ' Any other status is treated as a failed lock, with the same key details in the
                ' message and a return of -255.
                Case Else
                    'ロック失敗
                    PO_ErrMsg = "対象の得意先納入先商品数量別単価マスタのロックに失敗しました。" & vbCrLf _
                                & "(得意先納入先商品数量別単価マスタ" & Chr(12288) _
                                & "得意先コード[" & PI_TokNouHinSurArg.TOKSK_CD & "]" & Chr(12288) _
                                & "納入先コード[" & PI_TokNouHinSurArg.NOUNYU_CD & "]" & Chr(12288) _
                                & "商品コード[" & PI_TokNouHinSurArg.HIN_CD & "])"
                    Exit Function
            End Select

            Lock_M56_T_N_HIN_SUR_TNK = 0
            Exit Function

        Catch ex As System.Exception
            ' Frame 0 of a fresh StackTrace is the current method, so the message ends with this
            ' class and function name under the exception text.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            ' The DataSet is disposed on every exit path, including Exit Function inside the Try.
            ' Any error from Dispose is swallowed so it cannot replace the result already set.
            Try
                If Not LW_DS Is Nothing Then
                    LW_DS.Dispose()
                    LW_DS = Nothing
                End If
            Catch ex As System.Exception

            End Try
        End Try

    End Function
    '----------------------------------------------------------------------
    '　機能：出荷Ｎｏ最大取得
    '　引数：(I) 会社コード
    '　　　：(I) 受注データＮｏ
    '　　　：(I) 受注明細ＳＥＱ
    '　　　：(O) 出荷Ｎｏ最大
    '　　　：(O) 出荷件数
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Private Function GetSyukkaNoMax(ByVal PI_KaisyaCd As String _
                                     , ByVal PI_JDataNo As Integer _
                                     , ByVal PI_JMeiSeq As Integer _
                                     , ByRef PO_SyukkaNoMax As Integer _
                                     , ByRef PO_SyukkaCnt As Integer _
                                     , ByRef PO_ErrMsg As String _
                                     ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String
        Dim LW_DS As DataSet = Nothing

        GetSyukkaNoMax = -255

        Try
            PO_SyukkaNoMax = 0
            PO_SyukkaCnt = 0
            PO_ErrMsg = ""

            LW_SQL = ""

            ' MAX and COUNT with no GROUP BY always yield exactly one row. When no history exists,
            ' MAX gives NULL, which ISNULL turns into 0, and COUNT gives 0. For example, existing
            ' SYUKKA_NO values 1, 2 and 3 produce a maximum of 3 and a count of 3.
            LW_SQL = LW_SQL & "SELECT "
            LW_SQL = LW_SQL & " ISNULL(MAX(JSR.SYUKKA_NO), 0) AS SYUKKA_NO_MAX, "
            LW_SQL = LW_SQL & " ISNULL(COUNT(JSR.SYUKKA_NO), 0) AS SYUKKA_CNT "
            LW_SQL = LW_SQL & "FROM "
            LW_SQL = LW_SQL & " D08_JYU_SYUKKA AS JSR "
            LW_SQL = LW_SQL & "WHERE "
            LW_SQL = LW_SQL & " JSR.JDATA_NO = " & PI_JDataNo & " AND"
            LW_SQL = LW_SQL & " JSR.JMEI_SEQ = " & PI_JMeiSeq & " AND"
            ' The company filter uses the global gstrKaiCd, not the PI_KaisyaCd argument.
            LW_SQL = LW_SQL & " JSR.KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            LW_DS = New DataSet
            ' This read runs through gcnnMain, whereas the other functions here use m_Com01.
            LW_MD01Err = gcnnMain.ExecuteAdapter(LW_SQL, LW_DS, "")
            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                    With LW_DS.Tables(0).Rows(0)
                        PO_SyukkaNoMax = .Item("SYUKKA_NO_MAX")
                        PO_SyukkaCnt = .Item("SYUKKA_CNT")
                    End With
                ' The Inv status is accepted as success, with both outputs left at 0, in the same
                ' way as an empty history.
                Case Com01Def.Com01Err.Inv
                    GetSyukkaNoMax = 0
                    Exit Function
                ' Any other status returns -255 with a generic read-failure message.
                Case Else
                    PO_ErrMsg = "受注出荷履歴の読み込みに失敗しました。"
                    Exit Function
            End Select

            GetSyukkaNoMax = 0
            Exit Function

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
            Try
                If Not LW_DS Is Nothing Then
                    LW_DS.Dispose()
                    LW_DS = Nothing
                End If
            Catch ex As System.Exception

            End Try
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ＤＢにＵＰＤＡＴＥ（受注データヘッダ）
    '　引数：(I) 会社コード
    '　　　：(I) 受注データＮｏ
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Public Function Update_D06_JYU_HD(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_JDataNo As Integer _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String
        Dim LW_UpdCount As Integer

        Update_D06_JYU_HD = -255

        Try
            PO_ErrMsg = ""

            LW_SQL = ""
            ' Only the CNTER counter is incremented; no other header column changes. This touches
            ' the header row, so concurrent writers to the same order conflict on it.
            LW_SQL = LW_SQL & "UPDATE D06_JYU_HD SET "
            LW_SQL = LW_SQL & " CNTER = (CNTER + 1) "
            LW_SQL = LW_SQL & "WHERE "
            LW_SQL = LW_SQL & " JDATA_NO = " & PI_JDataNo & " AND "
            LW_SQL = LW_SQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' RunSql reports the number of affected rows in LW_UpdCount, which the Ok branch
            ' checks.
            LW_MD01Err = m_Com01.RunSql(LW_SQL, LW_UpdCount)

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                    ' A successful statement that matched no header row is still a failure, -255,
                    ' so a missing or mismatched JDATA_NO/KAISYA_CD is not silently ignored.
                    If LW_UpdCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                                    & "(受注データヘッダ" & Chr(12288) _
                                    & "データNo[" & PI_JDataNo & "])"
                        Exit Function
                    End If
                ' A lock conflict returns -255 with a message identifying the header by its data
                ' number.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(受注データヘッダ" & Chr(12288) & "データNo[" & PI_JDataNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "受注データヘッダの更新に失敗しました。" & vbCrLf _
                                & "(受注データヘッダ" & Chr(12288) & "データNo[" & PI_JDataNo & "])"
                    Exit Function
            End Select

            Update_D06_JYU_HD = 0
            Exit Function

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ＤＢにＵＰＤＡＴＥ（受注データボディ）
    '　引数：(I) 会社コード
    '　　　：(I) 受注データＮｏ
    '　　　：(I) 受注明細ＳＥＱ
    '　　　：(I) 出荷フラグ
    '　　　：(I) 整理日付
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Public Function Update_D07_JYU_BD(ByVal PI_KaisyaCd As String _
                                        , ByVal PI_JDataNo As Integer _
                                        , ByVal PI_JMeiSeq As Integer _
                                        , ByVal PI_SyukkaFl As FKDef.genmSyukkaFl _
                                        , ByVal PI_MntYmd As String _
                                        , ByRef PO_ErrMsg As String _
                                        ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String
        Dim LW_UpdCount As Integer

        Update_D07_JYU_BD = -255

        Try
            PO_ErrMsg = ""

            LW_SQL = ""
            LW_SQL = LW_SQL & "UPDATE D07_JYU_BD SET "
            ' The genmSyukkaFl value is concatenated into the SQL as its underlying number.
            LW_SQL = LW_SQL & " SYUKKA_FL = " & PI_SyukkaFl & ", "
            ' PI_MntYmd is written to both MNT_YMD and CHG_YMD. The operator column comes from the
            ' global gstrInpMan, not from an argument.
            LW_SQL = LW_SQL & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            ' CNTER is incremented on the order line as well, in the same way as on the header.
            LW_SQL = LW_SQL & " CNTER = (CNTER + 1) "
            LW_SQL = LW_SQL & "WHERE "
            LW_SQL = LW_SQL & " JDATA_NO = " & PI_JDataNo & " AND "
            LW_SQL = LW_SQL & " JMEI_SEQ = " & PI_JMeiSeq & " AND "
            LW_SQL = LW_SQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            LW_MD01Err = m_Com01.RunSql(LW_SQL, LW_UpdCount)

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                    ' Zero affected rows means no line matched the data number, sequence and
                    ' company, and this is reported as a failure.
                    If LW_UpdCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                                    & "(受注データボディ" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                    & Chr(12288) & "明細SEQ[" & PI_JMeiSeq & "])"
                        Exit Function
                    End If
                ' A lock conflict returns -255 with a message naming the data number and line
                ' sequence.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(受注データボディ" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                & Chr(12288) & "明細SEQ[" & PI_JMeiSeq & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "受注データボディの更新に失敗しました。" & vbCrLf _
                                & "(受注データボディ" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                & Chr(12288) & "明細SEQ[" & PI_JMeiSeq & "])"
                    Exit Function
            End Select

            Update_D07_JYU_BD = 0
            Exit Function

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ＤＢにＩＮＳＥＲＴ（受注出荷履歴）
    '　　　：(I) 会社コード
    '　　　：(I) 受注データＮｏ
    '　　　：(I) 受注伝票番号
    '　　　：(I) 受注明細ＳＥＱ
    '　　　：(I) 売上データＮｏ
    '　　　：(I) 売上明細ＳＥＱ
    '　　　：(I) 売上数量
    '　　　：(I) 売上重量
    '　　　：(I) 売上金額
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Private Function Insert_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_JDataNo As Integer _
                                            , ByVal PI_JyuNo As String _
                                            , ByVal PI_JMeiSeq As Integer _
                                            , ByVal PI_SyukkaNo As Integer _
                                            , ByVal PI_UriDataNo As Integer _
                                            , ByVal PI_UriMeiSeq As Integer _
                                            , ByVal PI_UriSur As Decimal _
                                            , ByVal PI_UriJur As Decimal _
                                            , ByVal PI_UriKin As Decimal _
                                            , ByVal PI_MntYmd As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String

        Insert_D08_JYU_SYUKKA = -255

        Try
            PO_ErrMsg = ""

            LW_SQL = ""
            LW_SQL = LW_SQL & "INSERT INTO D08_JYU_SYUKKA ("
            LW_SQL = LW_SQL & " KAISYA_CD, "
            LW_SQL = LW_SQL & " JDATA_NO, "
            LW_SQL = LW_SQL & " JYU_NO, "
            LW_SQL = LW_SQL & " JMEI_SEQ, "
            LW_SQL = LW_SQL & " SYUKKA_NO, "
            LW_SQL = LW_SQL & " URI_DATA_NO, "
            LW_SQL = LW_SQL & " MEI_SEQ, "
            LW_SQL = LW_SQL & " URI_SUR, "
            LW_SQL = LW_SQL & " URI_JUR, "
            LW_SQL = LW_SQL & " URI_KIN, "
            LW_SQL = LW_SQL & " TRK_YMD, "
            LW_SQL = LW_SQL & " MNT_YMD, "
            LW_SQL = LW_SQL & " CHG_YMD, "
            LW_SQL = LW_SQL & " INPMAN "
            LW_SQL = LW_SQL & ") VALUES ("
            LW_SQL = LW_SQL & " '" & Replace(PI_KaisyaCd, "'", "''") & "', "
            LW_SQL = LW_SQL & " " & PI_JDataNo & ", "
            ' The order number is trimmed and then left-padded with spaces to 9 characters before
            ' being passed to Com06_ForSql. For example, " 123 " becomes six spaces followed by
            ' 123. A value longer than 9 characters is left at its length.
            LW_SQL = LW_SQL & " '" & Com06_ForSql(PI_JyuNo.Trim.PadLeft(9), False) & "', "
            LW_SQL = LW_SQL & " " & PI_JMeiSeq & ", "
            LW_SQL = LW_SQL & " " & PI_SyukkaNo & ", "
            LW_SQL = LW_SQL & " " & PI_UriDataNo & ", "
            LW_SQL = LW_SQL & " " & PI_UriMeiSeq & ", "
            ' The sales quantity, weight and amount are written as bare numeric literals from
            ' their Decimal values.
            LW_SQL = LW_SQL & " " & PI_UriSur & ", "
            LW_SQL = LW_SQL & " " & PI_UriJur & ", "
            LW_SQL = LW_SQL & " " & PI_UriKin & ", "
            ' The same PI_MntYmd value fills TRK_YMD, MNT_YMD and CHG_YMD, so a new history row
            ' has identical registration, maintenance and change dates.
            LW_SQL = LW_SQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " '" & Replace(gstrInpMan, "'", "''") & "' "
            LW_SQL = LW_SQL & ")"

            ' A literal 0 is passed for the row count because an INSERT either adds its one row or
            ' fails with a status.
            LW_MD01Err = m_Com01.RunSql(LW_SQL, 0)

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                ' PrKeyErr means a row with the same key already exists. The message identifies
                ' the row by data number, order line sequence and shipment number, and the return
                ' stays -255.
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf _
                                & "(受注出荷履歴" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                & Chr(12288) & "受注明細SEQ[" & PI_JMeiSeq & "]" _
                                & Chr(12288) & "出荷No[" & PI_SyukkaNo & "])"
                    Exit Function
                ' A lock conflict also returns -255 with the same identifying details.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf _
                                & "(受注出荷履歴" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                & Chr(12288) & "受注明細SEQ[" & PI_JMeiSeq & "]" _
                                & Chr(12288) & "出荷No[" & PI_SyukkaNo & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "受注出荷履歴の追加に失敗しました。" & vbCrLf _
                                & "(受注出荷履歴" & Chr(12288) & "データNo[" & PI_JDataNo & "]" _
                                & Chr(12288) & "受注明細SEQ[" & PI_JMeiSeq & "]" _
                                & Chr(12288) & "出荷No[" & PI_SyukkaNo & "])"
                    Exit Function
            End Select

            Insert_D08_JYU_SYUKKA = 0
            Exit Function

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ＤＢにＵＰＤＡＴＥ（受注出荷履歴）
    '　　　：(I) 会社コード
    '　　　：(I) 売上データＮｏ
    '　　　：(I) 売上明細ＳＥＱ
    '　　　：(I) 売上数量
    '　　　：(I) 売上重量
    '　　　：(I) 売上金額
    '　　　：(I) 整理日付
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Private Function Update_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_UriDataNo As Integer _
                                            , ByVal PI_UriMeiSeq As Integer _
                                            , ByVal PI_UriSur As Decimal _
                                            , ByVal PI_UriJur As Decimal _
                                            , ByVal PI_UriKin As Decimal _
                                            , ByVal PI_MntYmd As String _
                                            , ByRef PO_ErrMsg As String _
                                            ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String
        Dim LW_UpdCount As Integer

        Update_D08_JYU_SYUKKA = -255

        Try
            PO_ErrMsg = ""

            LW_SQL = ""
            LW_SQL = LW_SQL & "UPDATE D08_JYU_SYUKKA "
            LW_SQL = LW_SQL & "SET "
            ' The sales quantity, weight and amount are overwritten with the new values, and CNTER
            ' is incremented as in the other updates.
            LW_SQL = LW_SQL & " URI_SUR = " & PI_UriSur & ", "
            LW_SQL = LW_SQL & " URI_JUR = " & PI_UriJur & ", "
            LW_SQL = LW_SQL & " URI_KIN = " & PI_UriKin & ", "
            LW_SQL = LW_SQL & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " CHG_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            LW_SQL = LW_SQL & " INPMAN = '" & Replace(gstrInpMan, "'", "''") & "', "
            LW_SQL = LW_SQL & " CNTER = CNTER + 1 "
            LW_SQL = LW_SQL & "WHERE "
            ' Rows are located by the sales data number and sales line sequence, not by the order
            ' keys used by the insert. Every history row tied to that sales line is updated.
            LW_SQL = LW_SQL & " URI_DATA_NO = " & PI_UriDataNo & " AND "
            LW_SQL = LW_SQL & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            ' As in GetSyukkaNoMax, the company filter uses the global gstrKaiCd rather than
            ' PI_KaisyaCd.
            LW_SQL = LW_SQL & " KAISYA_CD = '" & Replace(gstrKaiCd, "'", "''") & "' "

            LW_MD01Err = m_Com01.RunSql(LW_SQL, LW_UpdCount)

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                    ' If no history row matches the sales line, the function fails with -255
                    ' instead of inserting a row.
                    If LW_UpdCount = 0 Then
                        PO_ErrMsg = "更新データがありませんでした。" & vbCrLf _
                                    & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                    & Chr(12288) & "売上明細SEQ[" & PI_UriMeiSeq & "])"
                        Exit Function
                    End If
                ' A lock conflict returns -255 with a message naming the sales data number and
                ' line sequence.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf _
                                & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                & Chr(12288) & "売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Exit Function
                Case Else
                    PO_ErrMsg = "受注出荷履歴の更新に失敗しました。" & vbCrLf _
                                & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                & Chr(12288) & "売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Exit Function
            End Select

            Update_D08_JYU_SYUKKA = 0
            Exit Function

        Catch ex As System.Exception
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
        End Try

    End Function

    '----------------------------------------------------------------------
    '　機能：ＤＢをＤＥＬＥＴＥ（受注出荷履歴）
    '　　　：(I) 会社コード
    '　　　：(I) 売上データＮｏ
    '　　　：(I) 売上明細ＳＥＱ省略可
    '　　　：(O) エラーメッセージ
    '　戻値：0=Ｏｋ
    '----------------------------------------------------------------------
    Private Function Delete_D08_JYU_SYUKKA(ByVal PI_KaisyaCd As String _
                                            , ByVal PI_UriDataNo As Integer _
                                            , ByRef PO_ErrMsg As String _
                                            , Optional ByVal PI_UriMeiSeq As Integer = -1 _
                                            ) As Integer

        Dim LW_MD01Err As Com01Def.Com01Err
        Dim LW_SQL As String

        Delete_D08_JYU_SYUKKA = -255

        Try
            PO_ErrMsg = ""

            LW_SQL = ""
            LW_SQL = LW_SQL & "DELETE FROM D08_JYU_SYUKKA "
            LW_SQL = LW_SQL & "WHERE "
            LW_SQL = LW_SQL & " URI_DATA_NO = " & PI_UriDataNo & " AND "
            ' The optional sequence defaults to -1, which leaves out the MEI_SEQ condition and
            ' deletes the history rows for every line of the sales data number. Any other value
            ' limits the delete to that one line.
            If PI_UriMeiSeq <> -1 Then
                LW_SQL = LW_SQL & " MEI_SEQ = " & PI_UriMeiSeq & " AND "
            End If
            LW_SQL = LW_SQL & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' The affected-row count is not requested, so deleting zero rows still counts as
            ' success and returns 0.
            LW_MD01Err = m_Com01.RunSql(LW_SQL, 0)

            Select Case LW_MD01Err
                Case Com01Def.Com01Err.Ok
                ' A lock conflict returns -255 with a message naming the sales data number.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The message shows the given line sequence, or the marker 全て when all lines
                    ' were targeted with -1.
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf _
                                    & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                    & Chr(12288) & "売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf _
                                    & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                    & Chr(12288) & "売上明細SEQ[全て])"
                    End If
                    Exit Function
                ' Any other status returns -255, with the same line-or-all suffix added to the
                ' message.
                Case Else
                    PO_ErrMsg = "受注出荷履歴の更新に失敗しました。"
                    If PI_UriMeiSeq <> -1 Then
                        PO_ErrMsg = PO_ErrMsg & vbCrLf _
                                    & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                    & Chr(12288) & "売上明細SEQ[" & PI_UriMeiSeq & "])"
                    Else
                        PO_ErrMsg = PO_ErrMsg & vbCrLf _
                                    & "(受注出荷履歴" & Chr(12288) & "売上データNo[" & PI_UriDataNo & "]" _
                                    & Chr(12288) & "売上明細SEQ[全て])"
                    End If
                    Exit Function
            End Select

            Delete_D08_JYU_SYUKKA = 0
            Exit Function

        Catch ex As System.Exception
            ' As in the other functions, the exception text is followed by the class and method
            ' names taken from the current stack frame.
            Dim st As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & _
                        st.GetMethod.ReflectedType.ToString & vbCrLf & _
                        st.GetMethod.Name
        Finally
        End Try

    End Function

End Class
