' Reads, inserts, updates and deletes rows of the C15_UNYO operation-settings table for the
' current company gstrKaiCd, and also holds three separate helpers: decimal rounding, a monthly
' run log and a default-printer switch. Each table routine builds its SQL by concatenation and
' passes every value through Com06_ForSql. Reads run through gcnnMain.ExecuteAdapter into a
' DataSet, and writes run through gcnnMain.RunSql. Rows are keyed by company, PG_ID, TAN_CD and
' UNYO_KEY. The write routines pick INSERT or UPDATE from the status of a locking SELECT on that
' key. Results are an Integer status, with 0 for success and -255 as the starting failure value,
' plus any error text in PO_ErrMsg.
Option Strict Off
Option Explicit On
Imports VB = Microsoft.VisualBasic
Partial Public Module FK01
    '------------------------------------------------------------------------------------------------------------------------------

    '運用設定取得処理（共通）

    'API
    'ログ格納パス名
    '会社コード
    '入力者

    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_GetUnyoInfo(ByVal PI_PgId As String, _
                                    ByVal PI_TanCd As String, _
                                    ByVal PI_UnyoKey As String, _
                                    ByRef PO_Unyo As List(Of gtypUnyoInfo), _
                                    ByRef PO_ErrMsg As String) As Integer

        Dim intFuncStatus As Com01Def.Com01Err
        Dim cobjDs As DataSet = Nothing
        Dim introw As Integer
        Dim strSql As String
        Dim objRec As gtypUnyoInfo
        objRec = New gtypUnyoInfo
        ' -255 is the fallback result. Every Exit Try before the success assignment leaves it in
        ' place, except the Inv branch, which sets 15. An exception also returns -255, with the
        ' message placed in PO_ErrMsg.
        FK01_GetUnyoInfo = -255
        '
        Try
            PO_ErrMsg = ""
            ' An empty program ID is rejected up front, so the query always carries a PG_ID
            ' condition and each returned record can be stamped with PI_PgId.
            If PI_PgId = "" Then
                PO_ErrMsg = "プログラムIDが指定されていません。"
                Exit Try
            End If
            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " UY.TAN_CD, "
            strSql = strSql & " UY.UNYO_KEY, "
            strSql = strSql & " UY.KEY_NM, "
            strSql = strSql & " UY.UNYO_VAL, "
            strSql = strSql & " UY.HENKO_OK, "
            strSql = strSql & " UY.HYOJI_OK, "
            strSql = strSql & " UY.BIKOU_1, "
            strSql = strSql & " UY.BIKOU_2, "
            strSql = strSql & " UY.BIKOU_3 "
            strSql = strSql & "FROM "
            strSql = strSql & " C15_UNYO AS UY "
            strSql = strSql & "WHERE "
            If PI_PgId <> "" Then
                strSql = strSql & " UY.PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            End If
            ' An empty TAN_CD or UNYO_KEY adds no filter on that column. For example, PI_TanCd =
            ' "" with a key given returns that key for every TAN_CD of the program, in the ORDER
            ' BY sequence below.
            If PI_TanCd <> "" Then
                strSql = strSql & " UY.TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            End If
            If PI_UnyoKey <> "" Then
                strSql = strSql & " UY.UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            End If
            ' Every optional condition ends with AND, and this company condition is always
            ' appended last without one, so the WHERE clause is well formed for any mix of
            ' filters. For example, a program ID alone gives WHERE UY.PG_ID = 'P' AND UY.KAISYA_CD
            ' = '...'.
            strSql = strSql & " UY.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
            strSql = strSql & " ORDER BY UY.PG_ID, UY.UNYO_KEY, UY.TAN_CD "

            cobjDs = New DataSet
            ' An Inv status is handled apart from other failures and returns 15 with an empty
            ' PO_ErrMsg. Any other non-Ok status returns -255 with the read-failure text.
            intFuncStatus = gcnnMain.ExecuteAdapter(strSql, cobjDs, "")
            If intFuncStatus <> Com01Def.Com01Err.Ok Then
                If intFuncStatus = Com01Def.Com01Err.Inv Then
                    FK01_GetUnyoInfo = 15
                    Exit Try
                End If
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' Rows are appended to the caller's PO_Unyo without clearing it, so earlier entries
            ' stay. PO_Unyo must already be a list, because a Nothing list throws at Add and the
            ' call then returns -255.
            For introw = 0 To cobjDs.Tables(0).Rows.Count - 1
                With cobjDs.Tables(0).Rows(introw)
                    ' Each record takes TAN_CD from the row and the program ID from the argument,
                    ' which the check above keeps non-empty, so every record carries its own
                    ' user's TAN_CD even when rows for several users were read.
                    objRec.SetItem(CStr(.Item("TAN_CD")), _
                                   PI_PgId, _
                                   CStr(.Item("UNYO_KEY")), _
                                   CStr(.Item("KEY_NM")), _
                                   CStr(.Item("UNYO_VAL")), _
                                   CInt(.Item("HENKO_OK")), _
                                   CInt(.Item("HYOJI_OK")), _
                                   CStr(.Item("BIKOU_1")), _
                                   CStr(.Item("BIKOU_2")), _
                                   CStr(.Item("BIKOU_3")))
                    ' CStr and CInt throw on a DBNull column, which ends the loop through the
                    ' Catch. Rows added before that point remain in PO_Unyo even though the result
                    ' is -255.
                    PO_Unyo.Add(objRec)
                End With
            Next
            ' Disposing and clearing here on success means the Finally block only disposes the
            ' DataSet after an early exit or an exception.
            cobjDs.Dispose()
            cobjDs = Nothing

            FK01_GetUnyoInfo = 0
            Exit Try

        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            ' GetFrame(0) of a StackTrace built inside the Catch is this method's own frame, so
            ' the message names this module and function, not the place where the exception arose.
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
            ' Errors while disposing are swallowed so they cannot replace the status or message
            ' already set.
            Try
                If Not (cobjDs Is Nothing) Then
                    cobjDs.Dispose()
                    cobjDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_GetUnyoInfoOne(ByVal PI_PgId As String, _
                                        ByVal PI_TanCd As String, _
                                        ByVal PI_UnyoKey As String, _
                                        ByRef PO_UnyoVal As String, _
                                        ByRef PO_ErrMsg As String, _
                                       Optional PI_Bikou1 As String = "", _
                                       Optional PI_Bikou2 As String = "", _
                                       Optional PI_Bikou3 As String = "") As Integer

        Dim intFuncStatus As Com01Def.Com01Err
        Dim cobjDs As DataSet = Nothing
        Dim strSql As String
        ' Uses the same result convention as FK01_GetUnyoInfo: -255 by default, 15 on an Inv
        ' status, and 0 once a value has been copied out.
        FK01_GetUnyoInfoOne = -255

        Try
            PO_ErrMsg = ""
            ' PO_UnyoVal is cleared first, so on any failure the caller gets an empty string
            ' rather than a value left from before.
            PO_UnyoVal = ""

            strSql = ""
            strSql = strSql & "SELECT "
            strSql = strSql & " UY.TAN_CD, "
            strSql = strSql & " UY.UNYO_KEY, "
            strSql = strSql & " UY.UNYO_VAL, "
            strSql = strSql & " UY.HENKO_OK, "
            strSql = strSql & " UY.HYOJI_OK, "
            strSql = strSql & " UY.BIKOU_1, "
            strSql = strSql & " UY.BIKOU_2, "
            strSql = strSql & " UY.BIKOU_3 "
            strSql = strSql & "FROM "
            strSql = strSql & " C15_UNYO AS UY "
            strSql = strSql & "WHERE "
            ' Unlike FK01_GetUnyoInfo, an empty program ID is allowed here and just drops the
            ' PG_ID filter, so a matching row of any program can be returned.
            If PI_PgId <> "" Then
                strSql = strSql & " UY.PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            End If
            If PI_TanCd <> "" Then
                strSql = strSql & " UY.TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            End If
            If PI_UnyoKey <> "" Then
                strSql = strSql & " UY.UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            End If
            ' The three optional BIKOU arguments narrow the match further, and omitted ones add no
            ' condition. The company condition still closes the clause, so any subset of filters
            ' yields valid SQL.
            If PI_Bikou1 <> "" Then
                strSql = strSql & " UY.BIKOU_1 = '" & Com06_ForSql(PI_Bikou1, False) & "' AND "
            End If
            If PI_Bikou2 <> "" Then
                strSql = strSql & " UY.BIKOU_2 = '" & Com06_ForSql(PI_Bikou2, False) & "' AND "
            End If
            If PI_Bikou3 <> "" Then
                strSql = strSql & " UY.BIKOU_3 = '" & Com06_ForSql(PI_Bikou3, False) & "' AND "
            End If
            strSql = strSql & " UY.KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
            strSql = strSql & " ORDER BY UY.PG_ID, UY.UNYO_KEY, UY.TAN_CD "

            cobjDs = New DataSet
            ' Inv returns 15 with no message. The write routines treat this same status as "no
            ' existing row", so here it serves as the not-found result.
            intFuncStatus = gcnnMain.ExecuteAdapter(strSql, cobjDs, "")
            If intFuncStatus <> Com01Def.Com01Err.Ok Then
                If intFuncStatus = Com01Def.Com01Err.Inv Then
                    FK01_GetUnyoInfoOne = 15
                    Exit Try
                End If
                PO_ErrMsg = "運用設定マスタの読み込みに失敗しました。"
                Exit Try
            End If
            ' Only the first row is used. When several match, the ORDER BY on PG_ID, UNYO_KEY,
            ' TAN_CD decides which, so with no TAN_CD filter the lowest TAN_CD for that key wins.
            ' If the table comes back empty despite an Ok status, Rows(0) throws and the call
            ' returns -255.
            PO_UnyoVal = CStr(cobjDs.Tables(0).Rows(0).Item("UNYO_VAL"))

            cobjDs.Dispose()
            cobjDs = Nothing

            FK01_GetUnyoInfoOne = 0
            Exit Try

        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
            Try
                If Not (cobjDs Is Nothing) Then
                    cobjDs.Dispose()
                    cobjDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_WriteUnyoInfo(ByRef PI_Unyo As gtypUnyoInfo, _
                                      ByRef PO_ErrMsg As String) As Integer

        Dim intFuncStatus As Com01Def.Com01Err
        Dim cobjDs As DataSet = Nothing
        Dim lngCnt As Integer
        Dim strSql As String
        ' The result stays -255 on a missing key, a failed lock, a failed INSERT or UPDATE, or an
        ' exception. Only a completed INSERT or UPDATE sets 0.
        FK01_WriteUnyoInfo = -255
        '
        Try
            PO_ErrMsg = ""

            ' UNYO_KEY is the only field checked. An empty TAN_CD or PGID is written as an empty
            ' string and matches only rows that hold one.
            If PI_Unyo.UNYO_KEY = "" Then
                PO_ErrMsg = "運用設定KEYが指定されていません"
                Exit Try
            End If

            strSql = ""
            ' WITH (UPDLOCK) is a SQL Server hint that takes update locks on the matched row, so
            ' another writer using the same hint waits. The lock lasts until the enclosing
            ' transaction ends, so it covers the following write only when a transaction is open
            ' on gcnnMain.
            strSql = strSql & "SELECT * FROM C15_UNYO WITH (UPDLOCK) "
            strSql = strSql & " WHERE "
            strSql = strSql & " UNYO_KEY = '" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "' AND "
            strSql = strSql & " TAN_CD = '" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "' AND "
            strSql = strSql & " PG_ID = '" & Com06_ForSql(PI_Unyo.PGID, False) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "

            cobjDs = New DataSet
            intFuncStatus = gcnnMain.ExecuteAdapter(strSql, cobjDs, "")
            ' Only a negative status counts as a lock failure. The DataSet contents are never
            ' read; the status alone drives the choice between INSERT and UPDATE.
            If intFuncStatus < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            ' The DataSet is released right after the status check, since none of its rows are
            ' needed.
            cobjDs.Dispose()
            cobjDs = Nothing

            ' Inv takes the INSERT path for a key that has no row yet. Every other non-negative
            ' status, Ok included, takes the UPDATE branch.
            If intFuncStatus = Com01Def.Com01Err.Inv Then

                strSql = ""
                strSql = strSql & "INSERT INTO C15_UNYO "
                strSql = strSql & "("
                strSql = strSql & " KAISYA_CD, "
                strSql = strSql & " PG_ID, "
                strSql = strSql & " TAN_CD,"
                strSql = strSql & " UNYO_KEY, "
                strSql = strSql & " UNYO_VAL, "
                strSql = strSql & " HENKO_OK, "
                strSql = strSql & " HYOJI_OK, "
                strSql = strSql & " BIKOU_1, "
                strSql = strSql & " BIKOU_2, "
                strSql = strSql & " BIKOU_3, "
                strSql = strSql & " TRK_YMD, "
                strSql = strSql & " MNT_YMD, "
                strSql = strSql & " INPMAN "
                strSql = strSql & ") VALUES ( "
                strSql = strSql & "'" & Com06_ForSql(gstrKaiCd, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.PGID, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.UNYO_VAL, False) & "', "
                ' Booleans are written as the literals 1 or 0, which the read routine turns back
                ' into numbers with CInt.
                If PI_Unyo.HENKO_OK = True Then
                    strSql = strSql & " 1, "
                Else
                    strSql = strSql & " 0, "
                End If
                If PI_Unyo.HYOJI_OK = True Then
                    strSql = strSql & " 1, "
                Else
                    strSql = strSql & " 0, "
                End If
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.BIKOU_1, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.BIKOU_2, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Unyo.BIKOU_3, False) & "', "
                ' TRK_YMD and MNT_YMD each make their own GetSvrTime call. Both hold the insert
                ' time, though the two can differ if the clock moves between calls.
                strSql = strSql & "'" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & "'" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & "'" & Com06_ForSql(gstrInpMan, False) & "' "
                strSql = strSql & ")"
                ' lngCnt receives RunSql's count but is not examined; success depends only on the
                ' returned status.
                intFuncStatus = gcnnMain.RunSql(strSql, lngCnt)
                If intFuncStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                    Exit Try
                End If
            Else

                strSql = ""
                strSql = strSql & "UPDATE C15_UNYO SET "
                ' The update rewrites every value column from PI_Unyo, so empty BIKOU fields in
                ' the structure overwrite stored text. TRK_YMD is not touched, so the original
                ' registration stamp survives.
                strSql = strSql & " UNYO_VAL = '" & Com06_ForSql(PI_Unyo.UNYO_VAL, False) & "', "
                If PI_Unyo.HENKO_OK = True Then
                    strSql = strSql & " HENKO_OK = 1, "
                Else
                    strSql = strSql & " HENKO_OK = 0, "
                End If
                If PI_Unyo.HYOJI_OK = True Then
                    strSql = strSql & " HYOJI_OK = 1, "
                Else
                    strSql = strSql & " HYOJI_OK = 0, "
                End If
                strSql = strSql & " BIKOU_1 = '" & Com06_ForSql(PI_Unyo.BIKOU_1, False) & "', "
                strSql = strSql & " BIKOU_2 = '" & Com06_ForSql(PI_Unyo.BIKOU_2, False) & "', "
                strSql = strSql & " BIKOU_3 = '" & Com06_ForSql(PI_Unyo.BIKOU_3, False) & "', "
                strSql = strSql & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & " INPMAN = '" & Com06_ForSql(gstrInpMan, False) & "', "
                ' CNTER rises by one on each update and is not set by the INSERT, so it tracks how
                ' often the row has been rewritten.
                strSql = strSql & " CNTER = CNTER+1 "
                ' The WHERE clause repeats the exact four-part key of the locking SELECT, so the
                ' update reaches the same row that was checked.
                strSql = strSql & "WHERE "
                strSql = strSql & " UNYO_KEY = '" & Com06_ForSql(PI_Unyo.UNYO_KEY, False) & "' AND "
                strSql = strSql & " TAN_CD = '" & Com06_ForSql(PI_Unyo.TAN_CD, False) & "' AND "
                strSql = strSql & " PG_ID = '" & Com06_ForSql(PI_Unyo.PGID, False) & "' AND "
                strSql = strSql & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
                intFuncStatus = gcnnMain.RunSql(strSql, lngCnt)
                If intFuncStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            End If
            FK01_WriteUnyoInfo = 0
            Exit Try

        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
            Try
                If Not (cobjDs Is Nothing) Then
                    cobjDs.Dispose()
                    cobjDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try

    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_WriteUnyoInfo(ByRef PI_Pgid As String, _
                                          ByRef PI_TanCd As String, _
                                          ByRef PI_UnyoKey As String, _
                                          ByRef PI_UnyoVal As String, _
                                          ByRef PO_ErrMsg As String, _
                                         Optional ByVal PI_HenkoOk As Boolean = True, _
                                         Optional ByVal PI_HyojiOk As Boolean = True, _
                                         Optional ByVal PI_Bikou1 As String = "", _
                                         Optional ByVal PI_Bikou2 As String = "", _
                                         Optional ByVal PI_Bikou3 As String = "", Optional ByVal PI_Yobi As String = "") As Integer
        ' Follows the same flow as the structure-based overload, but takes the fields as separate
        ' arguments. HENKO_OK and HYOJI_OK default to True and the BIKOU values to empty strings.
        Dim intFuncStatus As Com01Def.Com01Err
        Dim cobjDs As DataSet = Nothing
        Dim lngCnt As Integer
        Dim strSql As String
        FK01_WriteUnyoInfo = -255
        '
        Try
            PO_ErrMsg = ""

            If PI_UnyoKey = "" Then
                PO_ErrMsg = "運用設定KEYが指定されていません"
                Exit Try
            End If

            strSql = ""
            strSql = strSql & "SELECT * FROM C15_UNYO WITH (UPDLOCK) "
            strSql = strSql & " WHERE "
            strSql = strSql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            strSql = strSql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            strSql = strSql & " PG_ID = '" & Com06_ForSql(PI_Pgid, False) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "

            cobjDs = New DataSet
            intFuncStatus = gcnnMain.ExecuteAdapter(strSql, cobjDs, "")
            ' As in the other overload, only a negative status aborts. Inv selects INSERT and any
            ' other status selects UPDATE.
            If intFuncStatus < 0 Then
                PO_ErrMsg = "運用設定マスタのロックに失敗しました。"
                Exit Try
            End If
            cobjDs.Dispose()
            cobjDs = Nothing

            If intFuncStatus = Com01Def.Com01Err.Inv Then

                strSql = ""
                strSql = strSql & "INSERT INTO C15_UNYO "
                strSql = strSql & "("
                strSql = strSql & " KAISYA_CD, "
                strSql = strSql & " PG_ID, "
                strSql = strSql & " TAN_CD,"
                strSql = strSql & " UNYO_KEY, "
                strSql = strSql & " UNYO_VAL, "
                strSql = strSql & " HENKO_OK, "
                strSql = strSql & " HYOJI_OK, "
                strSql = strSql & " BIKOU_1, "
                strSql = strSql & " BIKOU_2, "
                strSql = strSql & " BIKOU_3, "
                strSql = strSql & " TRK_YMD, "
                strSql = strSql & " MNT_YMD, "
                strSql = strSql & " INPMAN "
                strSql = strSql & ") VALUES ( "
                strSql = strSql & "'" & Com06_ForSql(gstrKaiCd, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Pgid, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_TanCd, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_UnyoKey, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_UnyoVal, False) & "', "
                ' A new row created without the optional flags is stored with both HENKO_OK and
                ' HYOJI_OK as 1.
                If PI_HenkoOk = True Then
                    strSql = strSql & " 1, "
                Else
                    strSql = strSql & " 0, "
                End If
                If PI_HyojiOk = True Then
                    strSql = strSql & " 1, "
                Else
                    strSql = strSql & " 0, "
                End If
                strSql = strSql & "'" & Com06_ForSql(PI_Bikou1, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Bikou2, False) & "', "
                strSql = strSql & "'" & Com06_ForSql(PI_Bikou3, False) & "', "
                strSql = strSql & "'" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & "'" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & "'" & Com06_ForSql(gstrInpMan, False) & "' "
                strSql = strSql & ")"
                intFuncStatus = gcnnMain.RunSql(strSql, lngCnt)
                If intFuncStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの追加に失敗しました。"
                    Exit Try
                End If

            Else
                strSql = ""
                strSql = strSql & "UPDATE C15_UNYO SET "
                strSql = strSql & " UNYO_VAL = '" & Com06_ForSql(PI_UnyoVal, False) & "', "
                If PI_HenkoOk = True Then
                    strSql = strSql & " HENKO_OK = 1, "
                Else
                    strSql = strSql & " HENKO_OK = 0, "
                End If
                If PI_HyojiOk = True Then
                    strSql = strSql & " HYOJI_OK = 1, "
                Else
                    strSql = strSql & " HYOJI_OK = 0, "
                End If
                ' When the BIKOU arguments are omitted, an existing row's BIKOU_1 to BIKOU_3
                ' become empty strings, and both flags are reset to 1 unless passed. Callers that
                ' want to keep stored values must read them first and pass them back.
                strSql = strSql & " BIKOU_1 = '" & Com06_ForSql(PI_Bikou1, False) & "', "
                strSql = strSql & " BIKOU_2 = '" & Com06_ForSql(PI_Bikou2, False) & "', "
                strSql = strSql & " BIKOU_3 = '" & Com06_ForSql(PI_Bikou3, False) & "', "
                strSql = strSql & " MNT_YMD ='" & gcnnMain.GetSvrTime(False) & "', "
                strSql = strSql & " INPMAN = '" & Com06_ForSql(gstrInpMan, False) & "', "
                strSql = strSql & " CNTER = CNTER+1 "
                strSql = strSql & "WHERE "
                strSql = strSql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
                strSql = strSql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
                strSql = strSql & " PG_ID = '" & Com06_ForSql(PI_Pgid, False) & "' AND "
                strSql = strSql & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
                intFuncStatus = gcnnMain.RunSql(strSql, lngCnt)
                If intFuncStatus <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "運用設定マスタの更新に失敗しました。"
                    Exit Try
                End If
            End If
            FK01_WriteUnyoInfo = 0
            Exit Try

        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
            Try
                If Not (cobjDs Is Nothing) Then
                    cobjDs.Dispose()
                    cobjDs = Nothing
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_DeleteUnyoInfo(ByVal PI_PgId As String, _
                                       ByVal PI_TanCd As String, _
                                       ByVal PI_UnyoKey As String, _
                                       ByRef PO_ErrMsg As String) As Integer

        Dim intFuncStatus As Com01Def.Com01Err
        Dim lngCnt As Integer
        Dim strSql As String
        ' The fallback -255 is kept when RunSql fails or throws; otherwise the result is 0.
        FK01_DeleteUnyoInfo = -255
        '
        Try
            PO_ErrMsg = ""
            ' No argument is validated, and all four key parts are always compared. An empty
            ' argument therefore matches only rows whose column is an empty string, unlike the
            ' read routines where empty means no filter.
            strSql = ""
            strSql = strSql & "DELETE FROM C15_UNYO "
            strSql = strSql & "WHERE "
            strSql = strSql & " UNYO_KEY = '" & Com06_ForSql(PI_UnyoKey, False) & "' AND "
            strSql = strSql & " TAN_CD = '" & Com06_ForSql(PI_TanCd, False) & "' AND "
            strSql = strSql & " PG_ID = '" & Com06_ForSql(PI_PgId, False) & "' AND "
            strSql = strSql & " KAISYA_CD = '" & Com06_ForSql(gstrKaiCd, False) & "' "
            ' lngCnt is not consulted, so deleting no rows still returns 0 when RunSql reports Ok.
            intFuncStatus = gcnnMain.RunSql(strSql, lngCnt)
            If intFuncStatus <> Com01Def.Com01Err.Ok Then
                PO_ErrMsg = "運用設定マスタの削除に失敗しました。"
                Exit Try
            End If

            FK01_DeleteUnyoInfo = 0
            Exit Try

        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
        End Try

    End Function

    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_RoundDecimal(ByVal PI_Num As Double, ByVal PI_Place As Integer, ByVal PI_Kbn As FKDef.genmKngHsuFl)
        ' With no As clause and Option Strict Off, the result is returned as Object, holding
        ' whatever COM07_RoundDecimal returns.
        Select Case PI_Kbn
            Case FKDef.genmKngHsuFl.Down
                ' CDec converts the Double first. A value outside the Decimal range, including NaN
                ' and infinities, throws OverflowException, which is not caught here.
                Return Com07.COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07.Com07_RoundKbn.Down, False)
            Case FKDef.genmKngHsuFl.Up
                Return Com07.COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07.Com07_RoundKbn.Up, False)
            ' Any PI_Kbn other than Down or Up, including a value outside the enum, falls through
            ' to UpDown rounding.
            Case Else
                Return Com07.COM07_RoundDecimal(CDec(PI_Num), PI_Place, Com07.Com07_RoundKbn.UpDown, False)
        End Select
    End Function
    '------------------------------------------------------------------------------------------------------------------------------
    Public Sub FK01_WriteJikkoLog(ByVal PI_Message As String)
        Dim intRet As Integer
        Dim strFilName As String = ""
        Dim intFuncStatus As Integer = -255
        Dim objSW As System.IO.StreamWriter = Nothing
        Try
            ' Blank or whitespace-only messages are skipped. A Nothing message throws at Trim and
            ' is silently swallowed by the Catch, so logging never raises an error to the caller.
            If PI_Message.Trim = "" Then
                Exit Sub
            End If

            ' Writes one file per calendar month, named Jikko_ plus the local year and month as
            ' yyyyMM under gstrMyLogDirNm. Invariant culture keeps the digits Gregorian whatever
            ' the user's locale. A non-zero result from Com05_PathBuild skips the write.
            intRet = Com05_PathBuild(gstrMyLogDirNm, "Jikko_" & VB.Now.ToString("yyyyMM", System.Globalization.DateTimeFormatInfo.InvariantInfo) & ".log", strFilName)
            If intRet <> 0 Then
                Exit Sub
            End If

            '追記モードでファイルを開きます。
            objSW = New System.IO.StreamWriter(strFilName, True)

            ' Each line is the local time in angle brackets, a space, then the message. Now is
            ' read again here, so the stamp can fall just past a month boundary relative to the
            ' file name.
            objSW.WriteLine("<" & VB.Now.ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & PI_Message)

            'Closeメソッドで閉じるまで書き込みます。
            objSW.Close()
            ' The writer is set to Nothing after closing so the Finally block does not close it a
            ' second time. If writing throws, Finally closes it instead.
            objSW.Dispose()
            objSW = Nothing
            Exit Sub

        Catch ex As Exception
        Finally
            If Not objSW Is Nothing Then
                objSW.Close()
                objSW.Dispose()
            End If
        End Try
    End Sub
    '------------------------------------------------------------------------------------------------------------------------------
    Public Function FK01_SetDefaultPrinter(ByVal PI_PrinterName As String) As Integer
        ' Returns -255 when nothing is started: an empty name, a name without the redirect marker,
        ' or an exception.
        Dim intFuncStatus As Integer = -255
        Dim strMsg As String = ""
        Try
            If PI_PrinterName = "" Then
                Exit Try
            End If
            ' IndexOf <= 0 rejects both a missing marker (-1) and one at the very start (0). Only
            ' a name with some text before "(リダイレクト" goes on to the command.
            If PI_PrinterName.IndexOf("(リダイレクト") <= 0 Then
                Exit Try
            End If
            Dim psi As New System.Diagnostics.ProcessStartInfo
            ' ComSpec gives the path of the Windows command interpreter. The /c switch below makes
            ' it run rundll32 once and exit.
            psi.FileName = System.Environment.GetEnvironmentVariable("ComSpec")
            psi.RedirectStandardInput = False
            ' UseShellExecute must be False for CreateNoWindow to take effect, so no console
            ' window appears.
            psi.UseShellExecute = False
            'プロセスのウィンドウを表示しない
            psi.CreateNoWindow = True
            'コマンドをセット
            psi.Arguments = "/c rundll32 printui.dll," & _
                "PrintUIEntry /y /n """ & PI_PrinterName.Replace("""", "") & """"

            'コマンドを実行
            System.Diagnostics.Process.Start(psi)

            ' PrintUIEntry /y /n makes the named printer the Windows default, with double quotes
            ' stripped from the name so it stays one quoted argument. Process.Start is not waited
            ' on, so 0 means the command was launched, not that the default actually changed.
            intFuncStatus = 0
        Catch ex As Exception
            Dim err_st As System.Diagnostics.StackFrame
            err_st = New System.Diagnostics.StackTrace().GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & err_st.GetMethod().ReflectedType.ToString & vbCrLf & err_st.GetMethod().Name
        Finally
            ' Exceptions are shown to the user in a message box captioned with C_MODULE_NAME
            ' rather than passed back. The returned status is still -255.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MODULE_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
        Return intFuncStatus
    End Function
End Module
