' Writes sales detail lines to table D12_URI_BD for one company and data number: it inserts one
' line, updates one line by its key, or deletes one line or every line of a data number. Each
' method builds a SQL statement as text, runs it through m_Com01.RunSql, and turns the returned
' Com01Err into a message in PO_ErrMsg. Each result starts at -255 and becomes 0 only after RunSql
' reports Ok (and, for the update, after at least one row changed). Every error branch and any
' caught exception therefore returns -255 with PO_ErrMsg filled. Insert and update map the same
' fields from gtypUriBd, including the JYU_NO padding and the JUR weight cap, so a column change
' made in one has to be repeated in the other to keep them aligned.
Partial Public Class CLS_D11_Uri

#Region "売上データ（D12_URI_BD）植え替え"
    ' 名称: 売上データ（D12_URI_BD）追加メソッド
    ' 機能: 売上データ（D12_URI_BD）に1レコード追加する
    ' 引数: PI_KaisyaCd：会社コード
    '     ：PI_DataNo：データNo
    '     ：PI_BdStruct：売上データボディ情報（1明細）のレコード情報
    '     ：PI_MntYmd：処理対象日付
    '     ：PO_ErrMsg：エラーメッセージ
    ' 戻値: 0  = 正常
    '     : -1 = 以下のいずれかのエラー
    '           データ追加処理に失敗（ロックエラーを除く）
    '           他端末もしくは自端末で処理中
    '           他端末もしくは自端末で同じ主キーをもつデータが登録された
    Public Function Insert_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PI_BdStruct As gtypUriBd,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer

        ' Only the assignment after a successful RunSql sets 0, so the Exit Try branches and the
        ' Catch block all leave -255 as the result.
        Insert_D12_URI_BD = -255

        Try
            ' Cleared first so that a successful call returns an empty message; every failure path
            ' overwrites it.
            PO_ErrMsg = ""

            '-----------------------------------------------------
            ' SQL文の編集
            '-----------------------------------------------------
            Dim strSQL As String = ""

            ' The column list and the VALUES list must stay in the same order, one to one; the
            ' four KYK_ columns are bound as parameters instead of being written into the text.
            strSQL &= "INSERT INTO D12_URI_BD ("
            strSQL &= " KAISYA_CD, "
            strSQL &= " DATA_NO, "
            strSQL &= " MEI_SEQ, "
            strSQL &= " LINE_NO, "
            strSQL &= " DENKU_CD, "
            strSQL &= " JDATA_NO, "
            strSQL &= " JYU_NO, "
            strSQL &= " JMEI_SEQ, "
            strSQL &= " SOUKO_CD, "
            strSQL &= " HIN_CD, "
            strSQL &= " HIN_NM1, "
            strSQL &= " KIKAKU, "
            strSQL &= " HIN_SYU_CD, "
            strSQL &= " KAZEI_CD, "
            strSQL &= " ZEIRIT, "
            strSQL &= " TANKA_FL, "
            strSQL &= " IRI_SUR, "
            strSQL &= " CASE_SUR, "
            strSQL &= " TANI_JUR, "
            strSQL &= " SUR, "
            strSQL &= " TANI_NM, "
            strSQL &= " JUR, "
            strSQL &= " TANKA, "
            strSQL &= " KIN, "
            strSQL &= " ZEIOFF, "
            strSQL &= " ZEI, "
            strSQL &= " IKKATUZEI, "
            strSQL &= " GENTANKA, "
            strSQL &= " GENKA, "
            strSQL &= " GEN_ZEIOFF, "
            strSQL &= " GEN_ZEI, "
            strSQL &= " NOUKI_YMD, "
            strSQL &= " GAI_TANKA, "
            strSQL &= " GAI_KIN, "
            strSQL &= " BIKOU, "
            strSQL &= " CHECK_MK, "
            strSQL &= " TRK_YMD, "
            strSQL &= " MNT_YMD, "
            strSQL &= " CHG_YMD, "
            strSQL &= " KYK_DATA_NO, KYK_NO, KYK_URI_TYPE_FL, KYK_MEI_SEQ, "    '契約（値は @p0～@p3）
            strSQL &= " INPMAN, "
            strSQL &= " CNTER "
            strSQL &= ") VALUES ("
            ' Text values pass through Com06.Com06_ForSql and are wrapped in single quotes, while
            ' numeric fields are concatenated without quotes.
            strSQL &= " '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "', "
            strSQL &= " " & PI_DataNo & ", "
            strSQL &= " " & PI_BdStruct.MEI_SEQ & ", "
            strSQL &= " " & PI_BdStruct.LINE_NO & ", "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', "
            strSQL &= " " & PI_BdStruct.JDATA_NO & ", "
            ' JYU_NO is trimmed and then right-aligned to 9 characters, e.g. " 123 " becomes six
            ' spaces followed by "123"; PadLeft never truncates, so longer values are kept whole.
            ' A Nothing JYU_NO throws here and ends in the Catch block with -255.
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', "
            strSQL &= " " & PI_BdStruct.JMEI_SEQ & ", "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', "
            strSQL &= " " & PI_BdStruct.ZEIRIT & ", "
            strSQL &= " " & CInt(PI_BdStruct.TANKA_FL) & ", "
            strSQL &= " " & PI_BdStruct.IRI_SUR & ", "
            strSQL &= " " & PI_BdStruct.CASE_SUR & ", "
            strSQL &= " " & PI_BdStruct.TANI_JUR & ", "
            strSQL &= " " & PI_BdStruct.SUR & ", "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', "
            '単位重量が設定範囲外の場合は0を設定(999万以上の重量の場合、Updateすると「算術オーバーフロー」エラーが発生するため)
            If PI_BdStruct.JUR <= 9999999 Then
                strSQL &= " " & PI_BdStruct.JUR & ", "
            Else
                strSQL &= " 0, "
            End If
            strSQL &= " " & PI_BdStruct.TANKA & ", "
            strSQL &= " " & PI_BdStruct.KIN & ", "
            strSQL &= " " & PI_BdStruct.ZEIOFF & ", "
            strSQL &= " " & PI_BdStruct.ZEI & ", "
            strSQL &= " " & PI_BdStruct.IKKATUZEI & ", "
            strSQL &= " " & PI_BdStruct.GENTANKA & ", "
            strSQL &= " " & PI_BdStruct.GENKA & ", "
            strSQL &= " " & PI_BdStruct.GEN_ZEIOFF & ", "
            strSQL &= " " & PI_BdStruct.GEN_ZEI & ", "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', "
            strSQL &= " " & PI_BdStruct.GAI_TANKA & ", "
            strSQL &= " " & PI_BdStruct.GAI_KIN & ", "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            strSQL &= " " & PI_BdStruct.CHECK_MK & ", "
            ' On insert the same processing date fills TRK_YMD, MNT_YMD and CHG_YMD; the update
            ' later rewrites only MNT_YMD and CHG_YMD, so TRK_YMD keeps the insert date.
            strSQL &= " '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL &= " '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            ' Placeholders for the contract columns; their values arrive as the extra RunSql
            ' arguments below, in the same order.
            strSQL &= " @p0, @p1, @p2, @p3, "
            strSQL &= " '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', "
            ' CNTER starts at 0 for a new line, and each successful Update_D12_URI_BD adds 1 to
            ' it.
            strSQL &= " " & 0 & " "
            strSQL &= ") "

            '-----------------------------------------------------
            ' ＳＱＬ実行
            '-----------------------------------------------------
            Dim com01Err As Com01Def.Com01Err
            Dim WK_CNT As Integer
            ' The extra arguments fill @p0 to @p3 in order, and a Nothing KYK_NO is sent as an
            ' empty string. WK_CNT receives the row count that the update checks; the insert
            ' ignores it.
            com01Err = m_Com01.RunSql(strSQL, WK_CNT, PI_BdStruct.KYK_DATA_NO, If(PI_BdStruct.KYK_NO, ""), CInt(PI_BdStruct.KYK_URI_TYPE_FL), PI_BdStruct.KYK_MEI_SEQ)
            ' Only Ok falls through to the success assignment. A duplicate key, a lock or any
            ' other code sets a message naming the data number and MEI_SEQ and leaves the result
            ' at -255.
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    ' 何もしない
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = _
                    "他端末もしくは自端末で同じ主キーをもつデータが" _
                    & "登録されたため登録できませんでした。" _
                    & vbCrLf & "(売上データボディ　" _
                    & "データNo[" & PI_DataNo & "]　" _
                    & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = _
                    "他端末もしくは自端末で処理中のため、追加処理ができませんでした。" _
                    & vbCrLf & "(売上データボディ　" _
                    & "データNo[" & PI_DataNo & "]　" _
                    & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
                Case Else
                    PO_ErrMsg = _
                    "売上データボディの追加に失敗しました。" _
                    & vbCrLf & "(売上データボディ　" _
                    & "データNo[" & PI_DataNo & "]　" _
                    & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            Insert_D12_URI_BD = 0

        Catch ex As Exception
            ' GetFrame(0) of a trace created here is this method's own frame, so the message adds
            ' the class and method name to the exception text; the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

    End Function

    ' 名称: 売上データ（D12_URI_BD）更新
    ' 機能: 売上データ（D12_URI_BD）を更新する
    '       他で使用中の場合はエラーとする
    ' 引数: PI_KaisyaCd：会社コード
    '     ：PI_DataNo：データNo
    '     ：PI_BdStruct：売上データボディ情報（1明細）のレコード情報
    '     ：PI_MntYmd：処理対象日付
    '     ：PO_ErrMsg：エラーメッセージ
    ' 戻値: 0  = 正常
    '     : -1 = 以下のいずれかのエラー
    ' 　　　      データ更新処理に失敗（ロックエラーを除く）
    '　　　　　　排他制御エラー（他端末もしくは自端末で処理中）
    Public Function Update_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PI_BdStruct As gtypUriBd,
                                    ByVal PI_MntYmd As String,
                                    ByRef PO_ErrMsg As String) As Integer
        ' Same result scheme as the insert: -255 unless the statement succeeds and changes a row.
        Update_D12_URI_BD = -255

        Try
            PO_ErrMsg = ""

            '-----------------------------------------------------
            ' SQL文の編集
            '-----------------------------------------------------
            Dim strSQL As String = ""

            ' Every body column except the key columns is rewritten from PI_BdStruct. KAISYA_CD,
            ' DATA_NO and MEI_SEQ appear only in the WHERE clause, and TRK_YMD is left untouched.
            strSQL &= "UPDATE D12_URI_BD SET "
            strSQL &= " LINE_NO = " & PI_BdStruct.LINE_NO & ", "
            strSQL &= " DENKU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.DENKU_CD, False) & "', "
            strSQL &= " JDATA_NO = " & PI_BdStruct.JDATA_NO & ", "
            ' This padding matches the insert, so stored JYU_NO values have the same form
            ' whichever method wrote them.
            strSQL &= " JYU_NO = '" & Com06.Com06_ForSql(PI_BdStruct.JYU_NO.Trim.PadLeft(9), False) & "', "
            strSQL &= " JMEI_SEQ = " & PI_BdStruct.JMEI_SEQ & ", "
            strSQL &= " SOUKO_CD = '" & Com06.Com06_ForSql(PI_BdStruct.SOUKO_CD, False) & "', "
            strSQL &= " HIN_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_CD, False) & "', "
            strSQL &= " HIN_NM1 = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_NM1, False) & "', "
            strSQL &= " KIKAKU = '" & Com06.Com06_ForSql(PI_BdStruct.KIKAKU, False) & "', "
            strSQL &= " HIN_SYU_CD = '" & Com06.Com06_ForSql(PI_BdStruct.HIN_SYU_CD, False) & "', "
            strSQL &= " KAZEI_CD = '" & Com06.Com06_ForSql(PI_BdStruct.KAZEI_CD, False) & "', "
            strSQL &= " ZEIRIT = " & PI_BdStruct.ZEIRIT & ", "
            strSQL &= " TANKA_FL = " & CInt(PI_BdStruct.TANKA_FL) & ", "
            strSQL &= " IRI_SUR = " & PI_BdStruct.IRI_SUR & ", "
            strSQL &= " CASE_SUR = " & PI_BdStruct.CASE_SUR & ", "
            strSQL &= " TANI_JUR = " & PI_BdStruct.TANI_JUR & ", "
            strSQL &= " SUR = " & PI_BdStruct.SUR & ", "
            strSQL &= " TANI_NM = '" & Com06.Com06_ForSql(PI_BdStruct.TANI_NM, False) & "', "
            '単位重量が設定範囲外の場合は0を設定(999万以上の重量の場合、Updateすると「算術オーバーフロー」エラーが発生するため)
            If PI_BdStruct.JUR <= 9999999 Then
                strSQL &= " JUR = " & PI_BdStruct.JUR & ", "
            Else
                strSQL &= " JUR = 0, "
            End If
            strSQL &= " TANKA = " & PI_BdStruct.TANKA & ", "
            strSQL &= " KIN = " & PI_BdStruct.KIN & ", "
            strSQL &= " ZEIOFF = " & PI_BdStruct.ZEIOFF & ", "
            strSQL &= " ZEI = " & PI_BdStruct.ZEI & ", "
            strSQL &= " IKKATUZEI = " & PI_BdStruct.IKKATUZEI & ", "
            strSQL &= " GENTANKA = " & PI_BdStruct.GENTANKA & ", "
            strSQL &= " GENKA = " & PI_BdStruct.GENKA & ", "
            strSQL &= " GEN_ZEIOFF = " & PI_BdStruct.GEN_ZEIOFF & ", "
            strSQL &= " GEN_ZEI = " & PI_BdStruct.GEN_ZEI & ", "
            strSQL &= " NOUKI_YMD = '" & Com06.Com06_ForSql(PI_BdStruct.NOUKI_YMD, False) & "', "
            strSQL &= " GAI_TANKA = " & PI_BdStruct.GAI_TANKA & ", "
            strSQL &= " GAI_KIN = " & PI_BdStruct.GAI_KIN & ", "
            strSQL &= " BIKOU = '" & Com06.Com06_ForSql(PI_BdStruct.BIKOU, False) & "', "
            strSQL &= " CHECK_MK = " & PI_BdStruct.CHECK_MK & ", "
            strSQL &= " MNT_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL &= " CHG_YMD = '" & Com06.Com06_ForSql(PI_MntYmd, False) & "', "
            strSQL &= " INPMAN = '" & Com06.Com06_ForSql(PI_BdStruct.INPMAN, False) & "', "
            ' The value is increased in the database instead of being set from PI_BdStruct, so it
            ' counts updates since the insert: 0 after insert, 2 after two updates. The WHERE
            ' clause does not test it.
            strSQL &= " CNTER = (CNTER + 1) "
            strSQL &= "WHERE "
            ' The three conditions pick the line by company, data number and MEI_SEQ, the same
            ' values the insert wrote.
            strSQL &= " DATA_NO = " & PI_DataNo & " AND "
            strSQL &= " MEI_SEQ = " & PI_BdStruct.MEI_SEQ & " AND "
            strSQL &= " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            '-----------------------------------------------------
            ' ＳＱＬ実行
            '-----------------------------------------------------
            Dim com01Err As Com01Def.Com01Err
            Dim WK_CNT As Integer
            ' No contract parameters are passed here, so the KYK_ columns keep the values they had
            ' at insert.
            com01Err = m_Com01.RunSql(strSQL, WK_CNT)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    ' Ok with zero affected rows means no line matched the key. That case is
                    ' treated as a failure: a message is set and the result stays -255.
                    If WK_CNT = 0 Then
                        PO_ErrMsg = _
                        "更新データがありませんでした。" _
                        & vbCrLf & "(売上データボディ　" _
                        & "データNo[" & PI_DataNo & "]　" _
                        & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                        Exit Try
                    End If
                ' There is no PrKeyErr branch here, so such a code lands in Case Else with the
                ' generic failure message.
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。" _
                    & vbCrLf & "(売上データボディ　" _
                    & "データNo[" & PI_DataNo & "]　" _
                    & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"

                    Exit Try
                Case Else
                    PO_ErrMsg = _
                    "売上データボディの更新に失敗しました。" _
                    & vbCrLf & "(売上データボディ　" _
                    & "データNo[" & PI_DataNo & "]　" _
                    & "明細SEQ[" & PI_BdStruct.MEI_SEQ & "])"
                    Exit Try
            End Select

            Update_D12_URI_BD = 0

        Catch ex As Exception
            ' Same frame lookup as in the insert; the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

    End Function

    ' 機能: 売上データ（D12_URI_BD）削除メソッド
    '       他で使用中の場合はエラーとする
    ' 引数: PI_KaisyaCd：会社コード
    '     ：PI_DataNo　：データNo
    '     ：PO_ErrMsg：エラーメッセージ
    '     ：PI_MeiSeq：明細SEQ（指定しない場合は-1を設定）
    ' 戻値: 0  = 正常
    '     : -1 = 以下のいずれかのエラー
    ' 　　　      データ更新処理に失敗（ロックエラーを除く）
    ' 　　　      排他制御エラー（他端末もしくは自端末で処理中）
    Public Function Delete_D12_URI_BD(ByVal PI_KaisyaCd As String,
                                    ByVal PI_DataNo As Integer,
                                    ByRef PO_ErrMsg As String,
                                    Optional ByVal PI_MeiSeq As Integer = -1 _
                                    ) As Integer

        ' Same result scheme as the other methods; deleting no rows still counts as success.
        Delete_D12_URI_BD = -255

        Try
            PO_ErrMsg = ""

            '----------------------------------------------------
            ' SQL文の編集
            '  1.明細SEQを条件に設定する場合
            '    売上データID・明細SEQをキーとする
            '  2.明細SEQを条件に設定しない場合
            '    売上データIDをキーとする
            '----------------------------------------------------
            Dim WK_Sql As String = ""
            WK_Sql = ""
            WK_Sql &= "DELETE FROM D12_URI_BD "
            WK_Sql &= "WHERE "
            WK_Sql &= " DATA_NO = " & PI_DataNo & " AND "
            If Not PI_MeiSeq = -1 Then
                WK_Sql &= " MEI_SEQ = " & PI_MeiSeq & " AND "
            End If
            WK_Sql &= " KAISYA_CD = '" & Com06.Com06_ForSql(PI_KaisyaCd, False) & "' "

            '-----------------------------------------------------
            ' ＳＱＬ実行
            '-----------------------------------------------------
            Dim com01Err As Com01Def.Com01Err
            Dim WK_CNT As Integer

            ' The affected count is not checked, so deleting a line that does not exist still
            ' returns 0.
            com01Err = m_Com01.RunSql(WK_Sql, WK_CNT)
            Select Case com01Err
                Case Com01Def.Com01Err.Ok
                    ' 何もしない
                Case Com01Def.Com01Err.LockErr
                    ' The suffix shows the given MEI_SEQ, or 全て when all lines of the data number
                    ' were targeted.
                    PO_ErrMsg = "他端末もしくは自端末で処理中のため、更新処理ができませんでした。"
                    If Not PI_MeiSeq = -1 Then
                        PO_ErrMsg &= vbCrLf & "(売上データボディ　" _
                                       & "データNo[" & PI_DataNo & "]　" _
                                       & "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(売上データボディ　" _
                                       & "データNo[" & PI_DataNo & "]　" _
                                       & "明細SEQ[全て])"
                    End If
                    Exit Try
                Case Else
                    PO_ErrMsg = "売上データボディの更新に失敗しました。"
                    If Not PI_MeiSeq = -1 Then
                        PO_ErrMsg &= vbCrLf & "(売上データボディ　" _
                                       & "データNo[" & PI_DataNo & "]　" _
                                       & "明細SEQ[" & PI_MeiSeq & "])"
                    Else
                        PO_ErrMsg &= vbCrLf & "(売上データボディ　" _
                                       & "データNo[" & PI_DataNo & "]　" _
                                       & "明細SEQ[全て])"
                    End If
                    Exit Try
            End Select

            ' Reached only when RunSql returned Ok.
            Delete_D12_URI_BD = 0

        Catch ex As Exception
            ' Same frame lookup as above; the result stays -255.
            Dim sf As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
                      & sf.GetMethod.ReflectedType.ToString _
                      & vbCrLf & sf.GetMethod.Name
        Finally

        End Try

    End Function
#End Region
End Class
