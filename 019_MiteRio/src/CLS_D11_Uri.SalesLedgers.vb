' Writes sales-related price masters and cumulative tables by building SQL text and running it
' through m_Com01.RunSql. Two methods work from a passed structure: one inserts a customer product
' price row into M54_TOKSK_HIN_TNK, and one updates a quantity-tiered price row in
' M56_T_N_HIN_SUR_TNK. The others copy one sales slip into R11_URINYUKN, R12_SEIQ or
' R14_URINYUKNMAE, or delete rows for one slip from R11 and R12. The copy methods read the header
' (D11_URI_HD) and body lines (D12_URI_BD), join them to C06_DENKU, and sum the amounts per
' DENKU_CD with a sign factor. Each method starts its result at -255, sets it to 0 only after
' RunSql reports Ok, and puts a user message in PO_ErrMsg for an error status or a caught
' exception.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread

Partial Public Class CLS_D11_Uri

    ''' <summary>
    ''' 得意先別商品単価マスタ(Ｍ54_TOKSK_HIN_TNK)の追加を行う
    ''' </summary>
    ''' <param name="PI_EndTnk">得意先別商品単価マスタ(Ｍ54_TOKSK_HIN_TNK)</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先別商品単価マスタ(Ｍ54_TOKSK_HIN_TNK)の追加を行う</remarks>
    Private Function Insert_M54_TOKSK_HIN_TNK(ByRef PI_EndTnk As typEndTnk, _
                                              ByVal PI_MntYmd As String, _
                                              ByRef PO_ErrMsg As String) As Integer

        ' Holds the status RunSql returns. Only Ok leads to success, while PrKeyErr and LockErr
        ' each get their own message text.
        Dim com01_err As Com01Def.Com01Err
        Dim rtn As Integer
        Dim sql As String

        ' -255 is the failure result. It stays in place unless execution reaches the final
        ' assignment, so both an error status and an exception return -255.
        Insert_M54_TOKSK_HIN_TNK = -255

        Try

            ' Cleared first because PO_ErrMsg is ByRef. A caller that reads it after success then
            ' sees an empty string instead of text left from an earlier call.
            PO_ErrMsg = ""

            ' Builds one INSERT with literal values. Each string value has its single quotes
            ' doubled so the text stays inside one SQL string literal; for example, a code O'B is
            ' written as 'O''B'.
            sql = ""
            sql = sql & "INSERT INTO M54_TOKSK_HIN_TNK ("
            sql = sql & " KAISYA_CD, "
            sql = sql & " TOKSK_CD, "
            sql = sql & " HIN_CD, "
            sql = sql & " TANKA_FL, "
            sql = sql & " ENDU_TNK_NUKI, "
            sql = sql & " ENDU_TNK_KOMI, "
            sql = sql & " ENDU_DAY, "
            ' TRK_YMD and MNT_YMD both receive PI_MntYmd, so a new row starts with equal
            ' registration and maintenance dates.
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & " INPMAN "
            sql = sql & ") VALUES ("
            sql = sql & " '" & Replace(PI_EndTnk.KAISYA_CD, "'", "''") & "', "
            sql = sql & " '" & Replace(PI_EndTnk.TOKSK_CD, "'", "''") & "', "
            sql = sql & " '" & Replace(PI_EndTnk.HIN_CD, "'", "''") & "', "
            ' TANKA_FL and the two unit prices go in unquoted. Their SQL text is the default
            ' string conversion of the structure's field values.
            sql = sql & " " & PI_EndTnk.TANKA_FL & ", "
            sql = sql & " " & PI_EndTnk.ENDU_TNK_NUKI & ", "
            sql = sql & " " & PI_EndTnk.ENDU_TNK_KOMI & ", "
            sql = sql & " '" & Replace(PI_EndTnk.ENDU_DAY, "'", "''") & "', "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "', "
            ' INPMAN comes from the shared FK01.gstrInpMan, not from PI_EndTnk. Every method here
            ' writes this same operator value into the rows it touches.
            sql = sql & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' "
            sql = sql & ")"

            ' RunSql's status alone decides success. The rtn variable is passed as its second
            ' argument.
            com01_err = m_Com01.RunSql(sql, rtn)

            ' Each error branch puts the customer and product codes into the message so the user
            ' can identify the row. Every branch leaves the result at -255.
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.PrKeyErr Then
                    '他端末もしくは自端末で同じ主キーを持つデータが登録された場合
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]" & _
                                "　商品コード[" & PI_EndTnk.HIN_CD & "])"
                ElseIf com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]" & _
                                "　商品コード[" & PI_EndTnk.HIN_CD & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先別商品単価マスタの追加に失敗しました。" & vbCrLf & _
                                "(得意先別商品単価マスタ　得意先コード[" & PI_EndTnk.TOKSK_CD & "]" & _
                                "　商品コード[" & PI_EndTnk.HIN_CD & "])"
                End If

                ' Leaves before the 0 assignment so the -255 failure result stands.
                Exit Function
            End If


            ' Reached only when RunSql returned Ok.
            Insert_M54_TOKSK_HIN_TNK = 0

        Catch ex As Exception
            ' GetFrame(0) of a new StackTrace is this method's own frame, so the message ends with
            ' the declaring type and the method name. The exception is not rethrown; the caller
            ' sees only -255 and this text.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先納入先商品数量別単価マスタ(Ｍ56_T_N_HIN_SUR_TNK)の更新を行う
    ''' </summary>
    ''' <param name="PI_TokNouHinSurArg">得意先納入先商品数量別単価マスタ(Ｍ56_T_N_HIN_SUR_TNK)</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先納入先商品数量別単価マスタ(Ｍ56_T_N_HIN_SUR_TNK)の更新を行う</remarks>
    Private Function Update_M56_T_N_HIN_SUR_TNK(ByRef PI_TokNouHinSurArg As typTokNouHinSurArg, _
                                                ByVal PI_MntYmd As String, _
                                                ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' Same contract as the insert: -255 unless the UPDATE reports Ok.
        Update_M56_T_N_HIN_SUR_TNK = -255

        Try

            PO_ErrMsg = ""

            ' Sets only the two prices, ENDU_DAY, MNT_YMD and INPMAN. CNTER is incremented inside
            ' the database, so a row with CNTER 3 ends at 4 after one successful update.
            sql = ""
            sql = sql & "UPDATE M56_T_N_HIN_SUR_TNK "
            sql = sql & "SET "
            sql = sql & " ENDU_TNK_NUKI = " & PI_TokNouHinSurArg.ENDU_TNK_NUKI & ", "
            sql = sql & " ENDU_TNK_KOMI = " & PI_TokNouHinSurArg.ENDU_TNK_KOMI & ", "
            sql = sql & " ENDU_DAY = '" & Replace(PI_TokNouHinSurArg.ENDU_DAY, "'", "''") & "', "
            sql = sql & " MNT_YMD = '" & Replace(PI_MntYmd, "'", "''") & "', "
            sql = sql & " INPMAN = '" & Replace(FK01.gstrInpMan, "'", "''") & "', "
            sql = sql & " CNTER = CNTER + 1 "
            ' All six key parts are matched, including TANKA_FL and TO_SUR, so only the tier that
            ' matches both is changed. If no row matches, the UPDATE changes nothing, and this
            ' method does not tell that case apart.
            sql = sql & "WHERE "
            sql = sql & " TOKSK_CD = '" & Replace(PI_TokNouHinSurArg.TOKSK_CD, "'", "''") & "' AND "
            sql = sql & " NOUNYU_CD = '" & Replace(PI_TokNouHinSurArg.NOUNYU_CD, "'", "''") & "' AND "
            sql = sql & " HIN_CD = '" & Replace(PI_TokNouHinSurArg.HIN_CD, "'", "''") & "' AND "
            sql = sql & " TANKA_FL = " & PI_TokNouHinSurArg.TANKA_FL & " AND "
            sql = sql & " TO_SUR = " & PI_TokNouHinSurArg.TO_SUR & " AND "
            sql = sql & " KAISYA_CD = '" & Replace(PI_TokNouHinSurArg.KAISYA_CD, "'", "''") & "' "

            ' Called with the SQL alone, unlike the inserts. Only LockErr gets a specific message
            ' here; no PrKeyErr branch exists.
            com01_err = m_Com01.RunSql(sql)
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" & vbCrLf & _
                                "(得意先納入先商品数量別単価マスタ　得意先コード[" & PI_TokNouHinSurArg.TOKSK_CD & "]" & _
                                "　納入先コード[" & PI_TokNouHinSurArg.NOUNYU_CD & "]" & _
                                "　商品コード[" & PI_TokNouHinSurArg.HIN_CD & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先納入先商品数量別単価マスタの更新に失敗しました。" & vbCrLf & _
                                "(得意先納入先商品数量別単価マスタ　得意先コード[" & PI_TokNouHinSurArg.TOKSK_CD & "]" & _
                                "　納入先コード[" & PI_TokNouHinSurArg.NOUNYU_CD & "]" & _
                                "　商品コード[" & PI_TokNouHinSurArg.HIN_CD & "])"
                End If

                ' Skips the success assignment, so the result stays -255.
                Exit Function
            End If

            ' Reached only when RunSql returned Ok.
            Update_M56_T_N_HIN_SUR_TNK = 0

        Catch ex As Exception
            ' Same reporting as the other catch blocks: exception message, declaring type and
            ' method name, with -255 returned.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先売上入金累計(Ｒ11_URINYUKN)の追加を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先売上入金累計(Ｒ11_URINYUKN)の追加を行う</remarks>
    Private Function Insert_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_DataNo As Integer, _
                                         ByVal PI_MntYmd As String, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' -255 until the INSERT ... SELECT reports Ok.
        Insert_R11_URINYUKN = -255

        Try

            PO_ErrMsg = ""

            ' An INSERT ... SELECT builds the R11 rows directly in the database from the stored
            ' slip. Nothing is read back into the program, so the slip's header and body must
            ' already be saved when this runs.
            sql = ""
            sql = sql & "INSERT INTO R11_URINYUKN ("
            sql = sql & " KAISYA_CD, "
            sql = sql & " SEQSK_CD, "
            sql = sql & " TOKSK_CD, "
            sql = sql & " SETL_YMD, "
            sql = sql & " MON_SIMYMD, "
            sql = sql & " DEN_YMD, "
            sql = sql & " JIGYOU_CD, "
            sql = sql & " DEN_BNR_CD, "
            sql = sql & " DATA_NO, "
            sql = sql & " DENKU_CD, "
            sql = sql & " ZEIOFF, "
            sql = sql & " ZEI, "
            sql = sql & " IKKATUZEI, "
            sql = sql & " KEIJO_FL, "
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & " INPMAN "
            sql = sql & ") "
            sql = sql & "SELECT "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            sql = sql & " UH.SETL_YMD, "
            sql = sql & " UH.MON_SIMYMD, "
            sql = sql & " UH.DEN_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            ' DEN_BNR_CD is the first character of DENKU_CD, so a DENKU_CD of '961' gives '9'. The
            ' delete methods select rows by this column.
            sql = sql & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            ' Body amounts are summed per DENKU_CD and then multiplied by URIK_FUGO. For example,
            ' two body rows under one DENKU_CD with ZEIOFF 1000 and 500 and a factor of -1 produce
            ' one row with ZEIOFF -1500. ZEI and IKKATUZEI follow the same rule.
            sql = sql & " (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            sql = sql & " (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            sql = sql & " (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            sql = sql & " UH.KEIJO_FL, "
            ' The dates and operator are embedded as constant string columns, so every inserted
            ' row of the slip gets the same values.
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            sql = sql & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN "
            sql = sql & "FROM "
            sql = sql & " D11_URI_HD AS UH "
            ' Inner joins: a header with no body lines, or a body line whose DENKU_CD has no
            ' C06_DENKU row for the same KAISYA_CD, contributes no row.
            sql = sql & " INNER JOIN D12_URI_BD AS UB ON "
            sql = sql & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sql = sql & "   UH.DATA_NO = UB.DATA_NO) "
            sql = sql & " INNER JOIN C06_DENKU AS DK ON "
            sql = sql & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sql = sql & "   UB.DENKU_CD = DK.DENKU_CD) "
            sql = sql & "WHERE "
            ' Rows whose factor is 0 are filtered out before grouping, so such a DENKU_CD adds no
            ' R11 row at all rather than a row of zero amounts.
            sql = sql & " DK.URIK_FUGO <> 0 AND "
            sql = sql & " UH.DATA_NO = " & PI_DataNo & " AND "
            sql = sql & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            ' GROUP BY repeats every non-aggregated select column, including DK.URIK_FUGO, as SQL
            ' requires. This is what splits the sums by DENKU_CD within the slip.
            sql = sql & "GROUP BY "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            sql = sql & " UH.SETL_YMD, "
            sql = sql & " UH.MON_SIMYMD, "
            sql = sql & " UH.DEN_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            sql = sql & " DK.URIK_FUGO, "
            sql = sql & " UH.KEIJO_FL "

            ' The literal 0 is passed as RunSql's second argument. If the SELECT yields no rows,
            ' the INSERT adds nothing.
            com01_err = m_Com01.RunSql(sql, 0)

            ' PrKeyErr means RunSql found a key clash with existing R11 rows. The message
            ' identifies the slip by its data number only.
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.PrKeyErr Then
                    '他端末もしくは自端末で同じ主キーを持つデータが登録された場合
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                ElseIf com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先売上入金累計の追加に失敗しました。" & vbCrLf & _
                                "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                End If

                Exit Function
            End If


            ' Reached only when RunSql returned Ok.
            Insert_R11_URINYUKN = 0

        Catch ex As Exception
            ' Frame 0 is this method, so the message names Insert_R11_URINYUKN; the result remains
            ' -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先売上入金累計(Ｒ11_URINYUKN)の削除を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PI_IsIkkatuZei">一括税：True、一括外税ではない：False</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先売上入金累計(Ｒ11_URINYUKN)の削除を行う</remarks>
    Private Function Delete_R11_URINYUKN(ByVal PI_KaisyaCd As String, _
                                         ByVal PI_DataNo As Integer, _
                                         ByVal PI_IsIkkatuZei As Boolean, _
                                         ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' -255 until the DELETE reports Ok.
        Delete_R11_URINYUKN = -255

        Try

            PO_ErrMsg = ""

            ' The WHERE clause always fixes DATA_NO and KAISYA_CD, and PI_IsIkkatuZei chooses
            ' which DENKU_CD group is removed.
            sql = ""
            sql = sql & "DELETE FROM R11_URINYUKN "
            sql = sql & "WHERE "
            sql = sql & " DATA_NO = " & PI_DataNo & " AND "
            ' True selects rows with DEN_BNR_CD '9' and DENKU_CD '991'. Rows written by the insert
            ' with DENKU_CD '991' carry DEN_BNR_CD '9' from its LEFT, so they meet both
            ' conditions.
            If PI_IsIkkatuZei Then
                sql = sql & " DEN_BNR_CD = '9' AND "
                sql = sql & " DENKU_CD = '991' AND "
            Else
                ' False selects DEN_BNR_CD '5' or one of three DENKU_CD values. The outer
                ' parentheses keep the OR bound inside the AND chain, so rows of other slips are
                ' not included. A '991' row has DEN_BNR_CD '9' and is not in the list, so the two
                ' branches never select the same row.
                sql = sql & " ((DEN_BNR_CD = '5') OR "
                sql = sql & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            ' Closes the AND that each branch leaves open at its end.
            sql = sql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' A DELETE that matches no rows is not reported differently from one that removes
            ' rows.
            com01_err = m_Com01.RunSql(sql)
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    ' The slip's data number is added on a second line so the user can identify
                    ' the slip.
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先売上入金累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(得意先売上入金累計　売上データNo[" & PI_DataNo & "])"

                End If

                ' Skips the success assignment, so the result stays -255.
                Exit Function
            End If

            ' Reached only when RunSql returned Ok.
            Delete_R11_URINYUKN = 0

        Catch ex As Exception
            ' Exception text plus this method's type and name; the result remains -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先請求累計(Ｒ12_SEIQ)の追加を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先請求累計(Ｒ12_SEIQ)の追加を行う</remarks>
    Private Function Insert_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_MntYmd As String, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' -255 until the INSERT ... SELECT reports Ok.
        Insert_R12_SEIQ = -255

        Try

            PO_ErrMsg = ""

            ' Same shape as Insert_R11_URINYUKN, but the date carried is SEIQ_YMD, taken from the
            ' header's SIME_YMD. SETL_YMD, MON_SIMYMD and DEN_YMD are not written.
            sql = ""
            sql = sql & "INSERT INTO R12_SEIQ ("
            sql = sql & " KAISYA_CD, "
            sql = sql & " SEQSK_CD, "
            sql = sql & " TOKSK_CD, "
            sql = sql & " SEIQ_YMD, "
            sql = sql & " JIGYOU_CD, "
            sql = sql & " DEN_BNR_CD, "
            sql = sql & " DATA_NO, "
            sql = sql & " DENKU_CD, "
            sql = sql & " ZEIOFF, "
            sql = sql & " ZEI, "
            sql = sql & " IKKATUZEI, "
            sql = sql & " KEIJO_FL, "
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & " INPMAN "
            sql = sql & ") "
            sql = sql & "SELECT "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            ' Aliased to SEIQ_YMD for the target column. SIME_YMD must also stay in the GROUP BY
            ' below because it is not aggregated.
            sql = sql & " UH.SIME_YMD AS SEIQ_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            sql = sql & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            ' Uses the same URIK_FUGO factor and filter as the R11 insert, so for one slip the R11
            ' and R12 rows carry the same signed amounts per DENKU_CD.
            sql = sql & " (SUM(UB.ZEIOFF) * DK.URIK_FUGO) AS ZEIOFF, "
            sql = sql & " (SUM(UB.ZEI) * DK.URIK_FUGO) AS ZEI, "
            sql = sql & " (SUM(UB.IKKATUZEI) * DK.URIK_FUGO) AS IKKATUZEI, "
            sql = sql & " UH.KEIJO_FL, "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            sql = sql & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN "
            sql = sql & "FROM "
            sql = sql & " D11_URI_HD AS UH "
            sql = sql & " INNER JOIN D12_URI_BD AS UB ON "
            sql = sql & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sql = sql & "   UH.DATA_NO = UB.DATA_NO) "
            sql = sql & " INNER JOIN C06_DENKU AS DK ON "
            sql = sql & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sql = sql & "   UB.DENKU_CD = DK.DENKU_CD) "
            sql = sql & "WHERE "
            ' Excludes factor-0 DENKU_CD values, so they produce no R12 row.
            sql = sql & " DK.URIK_FUGO <> 0 AND "
            sql = sql & " UH.DATA_NO = " & PI_DataNo & " AND "
            sql = sql & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            sql = sql & "GROUP BY "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            sql = sql & " UH.SIME_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            sql = sql & " DK.URIK_FUGO, "
            sql = sql & " UH.KEIJO_FL "

            ' The literal 0 is passed as RunSql's second argument. An empty SELECT inserts
            ' nothing.
            com01_err = m_Com01.RunSql(sql, 0)

            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.PrKeyErr Then
                    '他端末もしくは自端末で同じ主キーを持つデータが登録された場合
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                ElseIf com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先請求累計の追加に失敗しました。" & vbCrLf & _
                                "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                End If

                Exit Function
            End If


            ' Reached only when RunSql returned Ok.
            Insert_R12_SEIQ = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先請求累計(Ｒ12_SEIQ)の削除を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PI_IsIkkatuZei">一括税：True、一括外税ではない：False</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先請求累計(Ｒ12_SEIQ)の削除を行う</remarks>
    Private Function Delete_R12_SEIQ(ByVal PI_KaisyaCd As String, _
                                     ByVal PI_DataNo As Integer, _
                                     ByVal PI_IsIkkatuZei As Boolean, _
                                     ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' -255 until the DELETE reports Ok.
        Delete_R12_SEIQ = -255

        Try

            PO_ErrMsg = ""

            ' Same filter as Delete_R11_URINYUKN, applied to R12_SEIQ. The flag chooses between
            ' the '991' rows and the DEN_BNR_CD '5' or three-DENKU_CD group.
            sql = ""
            sql = sql & "DELETE FROM R12_SEIQ "
            sql = sql & "WHERE "
            sql = sql & " DATA_NO = " & PI_DataNo & " AND "
            ' Both conditions must hold, and they agree for rows the R12 insert wrote with
            ' DENKU_CD '991'.
            If PI_IsIkkatuZei Then
                sql = sql & " DEN_BNR_CD = '9' AND "
                sql = sql & " DENKU_CD = '991' AND "
            Else
                ' The parenthesised OR stays inside the DATA_NO and KAISYA_CD conditions.
                sql = sql & " ((DEN_BNR_CD = '5') OR "
                sql = sql & "  (DENKU_CD IN ('961', '971', '981'))) AND "
            End If
            sql = sql & " KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "

            ' Zero matched rows is not distinguished from a successful removal.
            com01_err = m_Com01.RunSql(sql)
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先請求累計の更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & vbCrLf & _
                                "(得意先請求累計　売上データNo[" & PI_DataNo & "])"
                End If

                ' Skips the success assignment, so the result stays -255.
                Exit Function
            End If

            ' Reached only when RunSql returned Ok.
            Delete_R12_SEIQ = 0

        Catch ex As Exception
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

    ''' <summary>
    ''' 得意先売上入金前受累計(Ｒ14_URINYUKNMAE)の追加を行う
    ''' </summary>
    ''' <param name="PI_KaisyaCd">会社コード</param>
    ''' <param name="PI_DataNo">売上データNo</param>
    ''' <param name="PI_MntYmd">更新日付</param>
    ''' <param name="PO_ErrMsg">メッセージ内容</param>
    ''' <returns>0:正常終了,-1:エラー発生</returns>
    ''' <remarks>得意先売上入金前受累計(Ｒ14_URINYUKNMAE)の追加を行う</remarks>
    Private Function Insert_R14_URINYUKNMAE(ByVal PI_KaisyaCd As String, _
                                            ByVal PI_DataNo As Integer, _
                                            ByVal PI_MntYmd As String, _
                                            ByRef PO_ErrMsg As String) As Integer

        Dim com01_err As Com01Def.Com01Err
        Dim sql As String

        ' -255 until the INSERT ... SELECT reports Ok.
        Insert_R14_URINYUKNMAE = -255

        Try

            PO_ErrMsg = ""

            ' Same columns and grouping as the R11 insert. The difference is that MUKE_FUGO
            ' replaces URIK_FUGO as both the sign factor and the filter.
            sql = ""
            sql = sql & "INSERT INTO R14_URINYUKNMAE ("
            sql = sql & " KAISYA_CD, "
            sql = sql & " SEQSK_CD, "
            sql = sql & " TOKSK_CD, "
            sql = sql & " SETL_YMD, "
            sql = sql & " MON_SIMYMD, "
            sql = sql & " DEN_YMD, "
            sql = sql & " JIGYOU_CD, "
            sql = sql & " DEN_BNR_CD, "
            sql = sql & " DATA_NO, "
            sql = sql & " DENKU_CD, "
            sql = sql & " ZEIOFF, "
            sql = sql & " ZEI, "
            sql = sql & " IKKATUZEI, "
            sql = sql & " KEIJO_FL, "
            sql = sql & " TRK_YMD, "
            sql = sql & " MNT_YMD, "
            sql = sql & " INPMAN "
            sql = sql & ") "
            sql = sql & "SELECT "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            sql = sql & " UH.SETL_YMD, "
            sql = sql & " UH.MON_SIMYMD, "
            sql = sql & " UH.DEN_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            sql = sql & " LEFT(UB.DENKU_CD, 1) AS DEN_BNR_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            ' Because the factor differs, a DENKU_CD with URIK_FUGO 1 and MUKE_FUGO 0 lands in R11
            ' and R12 but not here. With MUKE_FUGO -1, summed ZEIOFF 200 is stored as -200.
            sql = sql & " (SUM(UB.ZEIOFF) * DK.MUKE_FUGO) AS ZEIOFF, "
            sql = sql & " (SUM(UB.ZEI) * DK.MUKE_FUGO) AS ZEI, "
            sql = sql & " (SUM(UB.IKKATUZEI) * DK.MUKE_FUGO) AS IKKATUZEI, "
            sql = sql & " UH.KEIJO_FL, "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS TRK_YMD, "
            sql = sql & " '" & Replace(PI_MntYmd, "'", "''") & "' AS MNT_YMD, "
            sql = sql & " '" & Replace(FK01.gstrInpMan, "'", "''") & "' AS INPMAN "
            sql = sql & "FROM "
            sql = sql & " D11_URI_HD AS UH "
            sql = sql & " INNER JOIN D12_URI_BD AS UB ON "
            sql = sql & "  (UH.KAISYA_CD = UB.KAISYA_CD AND "
            sql = sql & "   UH.DATA_NO = UB.DATA_NO) "
            sql = sql & " INNER JOIN C06_DENKU AS DK ON "
            sql = sql & "  (UB.KAISYA_CD = DK.KAISYA_CD AND "
            sql = sql & "   UB.DENKU_CD = DK.DENKU_CD) "
            sql = sql & "WHERE "
            ' Factor-0 rows are dropped, so a slip whose DENKU_CD values all have MUKE_FUGO 0
            ' inserts nothing here.
            sql = sql & " DK.MUKE_FUGO <> 0 AND "
            sql = sql & " UH.DATA_NO = " & PI_DataNo & " AND "
            sql = sql & " UH.KAISYA_CD = '" & Replace(PI_KaisyaCd, "'", "''") & "' "
            sql = sql & "GROUP BY "
            sql = sql & " UH.KAISYA_CD, "
            sql = sql & " UH.SEQSK_CD, "
            sql = sql & " UH.TOKSK_CD, "
            sql = sql & " UH.SETL_YMD, "
            sql = sql & " UH.MON_SIMYMD, "
            sql = sql & " UH.DEN_YMD, "
            sql = sql & " UH.JIGYOU_CD, "
            sql = sql & " UH.DATA_NO, "
            sql = sql & " UB.DENKU_CD, "
            ' MUKE_FUGO must be grouped because it multiplies the sums but is not itself
            ' aggregated.
            sql = sql & " DK.MUKE_FUGO, "
            sql = sql & " UH.KEIJO_FL "

            ' The literal 0 is passed as RunSql's second argument, as in the other INSERT ...
            ' SELECT methods.
            com01_err = m_Com01.RunSql(sql, 0)

            ' The PrKeyErr and LockErr branches mirror the R11 insert, naming the slip's data
            ' number in the message.
            If com01_err <> Com01Def.Com01Err.Ok Then
                'エラーコード
                If com01_err = Com01Def.Com01Err.PrKeyErr Then
                    '他端末もしくは自端末で同じ主キーを持つデータが登録された場合
                    PO_ErrMsg = "他端末もしくは自端末で同じ主キーをもつデータが登録されたため登録できませんでした。" & vbCrLf & _
                                "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                ElseIf com01_err = Com01Def.Com01Err.LockErr Then
                    'ロック中
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" & vbCrLf & _
                                "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                Else
                    'その他のエラー
                    PO_ErrMsg = "得意先売上入金前受累計の追加に失敗しました。" & vbCrLf & _
                                "(得意先売上入金前受累計　売上データNo[" & PI_DataNo & "])"
                End If

                Exit Function
            End If


            ' Reached only when RunSql returned Ok.
            Insert_R14_URINYUKNMAE = 0

        Catch ex As Exception
            ' Frame 0 names this method in the message, and the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        Finally
        End Try

    End Function

End Class
