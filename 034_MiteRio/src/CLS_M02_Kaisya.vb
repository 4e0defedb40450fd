' Reads and writes rows of the M02_KAISYA table through the m_Com01 object passed to the
' constructor. The read methods share FncMakeSqlRead for the SELECT text, and those that return
' structures use SetToStruct to copy a DataRow into gtypKaisya. FncInsert, FncUpdate and FncDelete
' build their SQL by string concatenation. When PI_CanCommit is True they begin, commit or roll
' back their own transaction; when it is False, transaction control is left to the caller.
' FncUpdate calls FncLockMyRec before its UPDATE, so the CNTER value the caller read is compared
' under an update lock. Every public function returns an Integer status, with 0 for success and
' -255 for an unclassified failure, and reports failures in PO_ErrMsg.
Imports FarPoint.Win.Spread



Public Class CLS_M02_Kaisya

    Private Const C_CLASS_NAME As String = "CLS_M02_Kaisya"

    ''' <summary>
    ''' Set once by the constructor and used for every query, statement and transaction call in this
    ''' class.
    ''' </summary>
    Public m_Com01 As MiteRio.Com01

    ''' <summary>
    ''' One M02_KAISYA row held as strings plus the CNTER update counter. The KAISYA_ prefix is
    ''' dropped from the CD, NM, KM and RM column names, and TRK_YMD and MNT_YMD hold dates already
    ''' formatted as text by SetToStruct.
    ''' </summary>
    Public Structure gtypKaisya

        Public CD As String
        Public NM As String
        Public RM As String
        Public KM As String
        Public POST_NO As String
        Public ADR1 As String
        Public ADR2 As String
        Public TELNO As String
        Public FAXNO As String
        Public MAIL As String
        Public URL As String
        Public TRK_YMD As String
        Public MNT_YMD As String
        Public INPMAN As String
        ''' <summary>
        ''' Update counter read from the row; FncUpdate hands it to FncLockMyRec, where -1 means no
        ''' comparison is made.
        ''' </summary>
        Public CNTER As Integer
        Public KousinSiji As MstDef.defKousin

        ''' <summary>
        ''' Resets every field so a reused value carries nothing over. CNTER -1 makes a later
        ''' FncUpdate skip the counter check, and KousinSiji becomes Skip.
        ''' </summary>
        Public Sub Initialize()
            CD = ""
            NM = ""
            RM = ""
            KM = ""
            POST_NO = ""
            ADR1 = ""
            ADR2 = ""
            TELNO = ""
            FAXNO = ""
            MAIL = ""
            URL = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure


    ''' <summary>
    ''' Throws when the Com01 object is missing, so every other method can call m_Com01 without a
    ''' Nothing test.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As MiteRio.Com01)

        If PI_Com01 Is Nothing Then
            Dim Exp As New Exception("CLS_M02_Kaisya初期化エラー" & "  " & "PI_Com01がNothingです")
            Throw Exp
        End If

        m_Com01 = PI_Com01

    End Sub


    ''' <summary>
    ''' Loads all rows, ordered by KAISYA_CD, into the caller's list. Returns 0 on success and 15
    ''' when the table has no rows. Returns -255 with PO_ErrMsg set on a missing list, a failed read
    ''' or an exception.
    ''' </summary>
    Public Function GetKaisya(ByRef PO_DataList As List(Of gtypKaisya), ByRef PO_ErrMsg As String) As Integer

        Dim SqlDs As DataSet = Nothing
        Dim wErr As Com01Def.Com01Err
        Dim wFncRtn As Integer = -255
        Dim wSql As String

        ' Reused for every row. SetToStruct reinitializes it, and List.Add stores a copy of the
        ' structure, so later rows do not overwrite earlier entries.
        Dim wAkaData As New gtypKaisya

        Try
            PO_ErrMsg = ""
            If (PO_DataList Is Nothing) Then
                PO_ErrMsg = "会社データを設定するリストがNothingです"
                Exit Try
            End If

            ' Cleared before the read, so on any later failure the caller gets an empty list, or a
            ' partly filled one after an exception inside the loop.
            PO_DataList.Clear()

            wSql = ""
            wSql = FncMakeSqlRead("")

            SqlDs = New DataSet
            ' An empty table name is passed here, and the rows are read back from Tables(0) below.
            wErr = m_Com01.ExecuteAdapter(wSql, SqlDs, "")
            If wErr < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Try
            End If

            ' Reached only when wErr is not negative. Inv marks an empty result and gives status
            ' 15 rather than an error, leaving PO_ErrMsg empty.
            If wErr = Com01Def.Com01Err.Inv Then
                'データがない
                wFncRtn = 15
                SqlDs.Dispose()
                SqlDs = Nothing
                Exit Try
            End If

            ' Rows arrive in KAISYA_CD order from FncMakeSqlRead, so the list keeps that order.
            For i = 0 To SqlDs.Tables(0).Rows.Count - 1

                Call SetToStruct(SqlDs.Tables(0).Rows(i), wAkaData)

                PO_DataList.Add(wAkaData)

            Next

            ' Setting SqlDs to Nothing after disposal keeps the Finally block from disposing it a
            ' second time, so Finally disposes only on the error paths.
            SqlDs.Dispose()
            SqlDs = Nothing

            wFncRtn = 0

        Catch ex As Exception
            ' GetFrame(0) is the frame of this method, so the message ends with this class name
            ' and GetKaisya; the status stays -255.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            ' Any exception from Dispose is swallowed so cleanup cannot replace the status or
            ' message already set.
            Try
                If Not (SqlDs Is Nothing) Then
                    SqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return wFncRtn

    End Function


    ''' <summary>
    ''' Copies one result row into PO_Struct after clearing it. Every column must hold a value
    ''' convertible to the field's type; a conversion exception propagates to the calling method's
    ''' Catch.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypKaisya)

        PO_Struct.Initialize()

        With PI_DataRow
            PO_Struct.CD = .Item("KAISYA_CD")
            PO_Struct.NM = .Item("KAISYA_NM")
            PO_Struct.KM = .Item("KAISYA_KM")
            PO_Struct.RM = .Item("KAISYA_RM")
            PO_Struct.POST_NO = .Item("POST_NO")
            PO_Struct.ADR1 = .Item("ADR1")
            PO_Struct.ADR2 = .Item("ADR2")
            PO_Struct.TELNO = .Item("TELNO")
            PO_Struct.FAXNO = .Item("FAXNO")
            PO_Struct.MAIL = .Item("MAIL")
            PO_Struct.URL = .Item("URL")
            ' Because InvariantInfo supplies the separators, the text always uses slashes and
            ' colons, zero-padded fields and a 24-hour clock, whatever the machine's culture.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            ' CNTER is kept as read so it can later be passed back through FncUpdate for the
            ' counter comparison.
            PO_Struct.CNTER = .Item("CNTER")
        End With

    End Sub

    ''' <summary>
    ''' Fills the caller's DataSet under the table name in PI_TableNm instead of filling a list.
    ''' Returns 0, 15 when no rows were found, or -255 with a message. The DataSet belongs to the
    ''' caller and is not disposed here.
    ''' </summary>
    Public Function GetKaisya(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wFncRtn As Integer = -255

        Try
            PO_ErrMsg = ""

            If (PO_Ds Is Nothing) Then
                PO_ErrMsg = "会社データを設定するDataSetがNothingです"
                Exit Try
            End If

            Dim wSql As String = ""
            wSql = FncMakeSqlRead("")

            wErr = m_Com01.ExecuteAdapter(wSql, PO_Ds, PI_TableNm)
            If wErr < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If wErr = Com01Def.Com01Err.Inv Then
                'データがない
                wFncRtn = 15
                Exit Try
            End If

            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

        End Try

        Return wFncRtn

    End Function


    ''' <summary>
    ''' With PI_Cd empty the query returns every row; otherwise it adds a WHERE on KAISYA_CD with
    ''' single quotes doubled, so a code A'B becomes the literal 'A''B'. The ORDER BY is always
    ''' appended, which fixes the list order in GetKaisya and the first row taken in GetOneKaisya.
    ''' </summary>
    Private Function FncMakeSqlRead(Optional ByVal PI_Cd As String = "") As String
        '****************************************************************************************************
        'メソッド名　　：SELECT文を生成する処理                                                             *
        '                                                                                                   *
        '引数　　　　　：PI_Cd              String                  (IN)会社コード                       *
        '　　　　　　　：                                                                                   *
        '戻り値　　　　：SELECT文                                                                           *
        '****************************************************************************************************
        Dim wFncRtn As String = ""

        wFncRtn = ""
        wFncRtn = "SELECT "
        wFncRtn = wFncRtn + " KA.*  "
        wFncRtn = wFncRtn + "FROM "
        wFncRtn = wFncRtn + " M02_KAISYA AS KA "
        If PI_Cd <> "" Then
            'WHERE条件
            wFncRtn = wFncRtn + "WHERE "
            ' Example: PI_Cd 001 yields SELECT KA.* FROM M02_KAISYA AS KA WHERE KA.KAISYA_CD =
            ' '001' ORDER BY KA.KAISYA_CD ASC, spacing aside.
            wFncRtn = wFncRtn + " KA.KAISYA_CD = '" + Replace(PI_Cd, "'", "''") + "' "
        End If
        wFncRtn = wFncRtn + "ORDER BY KA.KAISYA_CD ASC "


        Return wFncRtn

    End Function


    ''' <summary>
    ''' Reads the row for one code into PO_Data and returns 0, 15 when no row has that code, or -255
    ''' with a message. An empty PI_Cd drops the WHERE clause, so the row with the lowest code is
    ''' returned instead.
    ''' </summary>
    Public Function GetOneKaisya(ByRef PI_Cd As String _
                                , ByRef PO_Data As gtypKaisya _
                                , ByRef PO_ErrMsg As String) As Integer

        Dim wErr As Com01Def.Com01Err
        Dim wFncRtn As Integer = -255
        Dim wSql As String
        Dim wSqlDs As DataSet = Nothing

        Try
            PO_ErrMsg = ""
            ' Cleared first, so a caller that gets 15 or -255 sees empty strings and CNTER -1
            ' rather than data from an earlier call.
            PO_Data.Initialize()

            wSql = ""
            wSql = FncMakeSqlRead(PI_Cd)

            wSqlDs = New DataSet
            wErr = m_Com01.ExecuteAdapter(wSql, wSqlDs, "")
            If wErr < 0 Then
                PO_ErrMsg = "会社マスタの読み込みに失敗しました。"
                Exit Try
            End If

            If wErr = Com01Def.Com01Err.Inv Then
                'データがない
                wFncRtn = 15
                wSqlDs.Dispose()
                wSqlDs = Nothing
                Exit Try
            End If

            ' Only the first row of the ordered result is copied.
            Call SetToStruct(wSqlDs.Tables(0).Rows(0), PO_Data)

            wSqlDs.Dispose()
            wSqlDs = Nothing

            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If Not (wSqlDs Is Nothing) Then
                    wSqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return wFncRtn

    End Function


    ''' <summary>
    ''' Adds one row and returns 0 on success. Returns -100 when RunSql reports the key already in
    ''' use, -115 on a lock error, or -255 otherwise. CNTER is always written as 0, whatever the
    ''' structure holds.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypKaisya, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        '****************************************************************************************************
        'メソッド名　　：登録処理を行うためのＳＱＬを生成する処理                                           *
        '                                                                                                   *
        '引数　　　　　：PI_AddStruct        gtypKaisya              (IN)追加を行う情報                   *
        '　　　　　　　：PI_CanCommit        Boolean                 (IN)登録が成功したらコミットする場合 *
        '　　　　　　　：                                                True：コミットする                 *
        '　　　　　　　：                                                False：コミットしない               *
        '　　　　　　　：PO_ErrMsg           String                  (OT)エラーメッセージ編集領域         *
        '戻り値　　　　：0:正常                                                                             *
        '　　　　　　　：-115:他の端末で処理中(ロックエラー)                                               *
        '　　　　　　　：その他:エラー                                                                     *
        '****************************************************************************************************
        Dim WkInTrans As Boolean = False
        Dim wErr As Com01Def.Com01Err
        Dim wFncRtn As Integer = -255
        Dim wSql As String

        Try
            PO_ErrMsg = ""

            wSql = ""
            wSql = "INSERT INTO M02_KAISYA ("
            wSql = wSql + " KAISYA_CD, "
            wSql = wSql + " KAISYA_KM, "
            wSql = wSql + " KAISYA_NM, "
            wSql = wSql + " KAISYA_RM, "
            wSql = wSql + " POST_NO, "
            wSql = wSql + " ADR1, "
            wSql = wSql + " ADR2, "
            wSql = wSql + " TELNO, "
            wSql = wSql + " FAXNO, "
            wSql = wSql + " MAIL, "
            wSql = wSql + " URL, "
            wSql = wSql + " TRK_YMD, "
            wSql = wSql + " MNT_YMD, "
            wSql = wSql + " INPMAN, "
            wSql = wSql + " CNTER "
            wSql = wSql + ") VALUES ("
            ' The code, the two date strings and INPMAN have their single quotes doubled here,
            ' while the other text columns go through Com06_ForSql with False.
            wSql = wSql + "'" & Replace(PI_AddStruct.CD, "'", "''") & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.KM, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.RM, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.POST_NO, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.ADR1, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.ADR2, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.TELNO, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.FAXNO, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.MAIL, False) & "', "
            wSql = wSql + "'" & Com06_ForSql(PI_AddStruct.URL, False) & "', "
            ' An empty date string is replaced by the text returned by gcnnMain.GetSvrTime(False).
            ' A non-empty one is written as given, so it must already be in a form the database
            ' accepts as a date.
            If PI_AddStruct.TRK_YMD <> "" Then
                wSql = wSql + "'" & Replace(PI_AddStruct.TRK_YMD, "'", "''") & "', "
            Else
                wSql = wSql + "'" & gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                wSql = wSql + "'" & Replace(PI_AddStruct.MNT_YMD, "'", "''") & "', "
            Else
                wSql = wSql + "'" & gcnnMain.GetSvrTime(False) & "', "
            End If
            wSql = wSql + "'" & Replace(PI_AddStruct.INPMAN, "'", "''") & "', "
            wSql = wSql + "0 "
            wSql = wSql + ") "

            ' The transaction is begun only after the SQL text is complete, so a failure while
            ' building it needs no rollback. With PI_CanCommit False, the caller decides when the
            ' statement is committed.
            If PI_CanCommit Then
                wErr = m_Com01.BeginTrans()
                If Not (wErr = Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                ' Records that this method owns an open transaction; the Finally block checks it
                ' before calling RollBack.
                WkInTrans = True
            End If
            ' The affected-row count is not examined; only the returned status decides the
            ' outcome.
            wErr = m_Com01.RunSql(wSql, 0)
            Select Case wErr
                Case Com01Def.Com01Err.PrKeyErr
                    '他でキー値が使われている
                    PO_ErrMsg = "他の端末で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_AddStruct.CD & "])"
                    ' -100 tells the caller the code is already taken, as distinct from -115,
                    ' where the data was locked.
                    wFncRtn = -100
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    'データがロック中
                    PO_ErrMsg = "他の端末で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_AddStruct.CD & "])"
                    wFncRtn = -115
                    Exit Try
                Case Else
                    If wErr <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "会社マスタの追加に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_AddStruct.CD & "])"
                        Exit Try
                    End If
            End Select

            ' Commit runs only after a successful statement, and WkInTrans is cleared at once
            ' afterwards.
            If PI_CanCommit Then
                Call m_Com01.Commit()
                WkInTrans = False
            End If

            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            ' Any nonzero status rolls back a transaction this method began, whether the status
            ' was set by an error branch, left at -255 by Exit Try, or kept after an exception. A
            ' transaction owned by the caller is left for the caller to roll back.
            If wFncRtn <> 0 Then
                If PI_CanCommit = True And WkInTrans = True Then
                    m_Com01.RollBack()
                    WkInTrans = False
                End If
            End If

        End Try

        Return wFncRtn

    End Function

    ''' <summary>
    ''' Rewrites every column except KAISYA_CD and TRK_YMD for the row with the structure's code,
    ''' and increments CNTER in the same statement. Returns 0, or passes through -100, -115 or -150
    ''' from FncLockMyRec. Returns -115 when the UPDATE hits a lock, or -255 otherwise, including
    ''' when the UPDATE touched a row count other than one.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypKaisya, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        '****************************************************************************************************
        'メソッド名　　：更新処理を行うためのＳＱＬを生成する処理                                           *
        '                                                                                                   *
        '引数　　　　　：PI_UpdStruct        gtypKaisya              (IN)更新を行う情報                   *
        '　　　　　　　：PI_CanCommit        Boolean                 (IN)登録が成功したらコミットする場合 *
        '　　　　　　　：                                                True：コミットする                 *
        '　　　　　　　：                                                False：コミットしない               *
        '　　　　　　　：PO_ErrMsg           String                  (OT)エラーメッセージ編集領域         *
        '戻り値　　　　：0:正常                                                                             *
        '　　　　　　　：-100:他の端末により更新されている                                                 *
        '　　　　　　　：-115:他の端末で処理中(ロックエラー)                                               *
        '　　　　　　　：その他:エラー                                                                     *
        '****************************************************************************************************
        Dim WkInTrans As Boolean = False
        Dim wErr As Com01Def.Com01Err
        Dim wRecCnt As Integer
        Dim wFncRtn As Integer = -255
        Dim wLockRtn As Integer
        Dim wSql As String

        Try
            PO_ErrMsg = ""

            ' The transaction is begun before the counter check, so the UPDLOCK taken there is
            ' held until Commit or RollBack and no other terminal can pass the same check before
            ' this UPDATE. A CNTER of -1, as left by Initialize, skips the check. The codes -100,
            ' -115 and -150 from the check are returned unchanged.
            If PI_CanCommit Then
                wErr = m_Com01.BeginTrans()
                If Not (wErr = Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WkInTrans = True
            End If
            ' Example: a caller read the row with CNTER 3 and another terminal has since updated
            ' it to 4, so FncLockMyRec returns -100 and nothing is written. With PI_CanCommit
            ' False, the UPDLOCK is held only for the life of the caller's transaction, if any.
            wLockRtn = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If Not (wLockRtn = 0) Then
                wFncRtn = wLockRtn
                Exit Try
            End If

            wSql = ""
            wSql = "UPDATE M02_KAISYA SET "
            wSql = wSql & " KAISYA_KM = '" & Com06_ForSql(PI_UpdStruct.KM, False) & "', "
            wSql = wSql & " KAISYA_NM = '" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            wSql = wSql & " KAISYA_RM = '" & Com06_ForSql(PI_UpdStruct.RM, False) & "', "
            wSql = wSql & " POST_NO = '" & Com06_ForSql(PI_UpdStruct.POST_NO, False) & "', "
            wSql = wSql & " ADR1 = '" & Com06_ForSql(PI_UpdStruct.ADR1, False) & "', "
            wSql = wSql & " ADR2 = '" & Com06_ForSql(PI_UpdStruct.ADR2, False) & "', "
            wSql = wSql & " TELNO = '" & Com06_ForSql(PI_UpdStruct.TELNO, False) & "', "
            wSql = wSql & " FAXNO = '" & Com06_ForSql(PI_UpdStruct.FAXNO, False) & "', "
            wSql = wSql & " MAIL = '" & Com06_ForSql(PI_UpdStruct.MAIL, False) & "', "
            wSql = wSql & " URL = '" & Com06_ForSql(PI_UpdStruct.URL, False) & "', "
            If PI_UpdStruct.MNT_YMD <> "" Then
                wSql = wSql & " MNT_YMD = '" & Replace(PI_UpdStruct.MNT_YMD, "'", "''") & "', "
            Else
                ' As in FncInsert, an empty MNT_YMD is replaced by the server time text.
                wSql = wSql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            wSql = wSql & " INPMAN = '" & Replace(PI_UpdStruct.INPMAN, "'", "''") & "', "
            ' The increment is done by the database, so after a successful update the stored
            ' counter is one higher than PI_UpdStruct.CNTER. The caller must reread the row before
            ' another FncUpdate that checks the counter.
            wSql = wSql & " CNTER = (CNTER + 1) "
            wSql = wSql & "WHERE "
            wSql = wSql & " KAISYA_CD = '" & Replace(PI_UpdStruct.CD, "'", "''") & "' "
            wErr = m_Com01.RunSql(wSql, wRecCnt)
            Select Case wErr
                Case Com01Def.Com01Err.Ok
                    ' Zero rows means the code was not found at UPDATE time; the status stays -255
                    ' rather than -150.
                    If wRecCnt <> 1 Then
                        '更新データがない
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_UpdStruct.CD & "])"
                        Exit Try
                    End If
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_UpdStruct.CD & "])"
                    wFncRtn = -115
                    Exit Try
                ' Any other status, including one for a duplicate key, is reported as a general
                ' update failure.
                Case Else
                    PO_ErrMsg = "会社マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_UpdStruct.CD & "])"
                    Exit Try
            End Select

            If PI_CanCommit Then
                Call m_Com01.Commit()
                WkInTrans = False
            End If

            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            If wFncRtn <> 0 Then
                If PI_CanCommit = True And WkInTrans = True Then
                    m_Com01.RollBack()
                    WkInTrans = False
                End If
            End If

        End Try

        Return wFncRtn

    End Function

    ''' <summary>
    ''' Removes the row for PI_Cd and returns 0, -115 on a lock error, or -255 otherwise. It neither
    ''' calls FncLockMyRec nor compares CNTER. Because the affected-row count is not read, a code
    ''' that matches no row still returns 0.
    ''' </summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        '****************************************************************************************************
        'メソッド名　　：削除処理を行うためのＳＱＬを生成する処理                                           *
        '                                                                                                   *
        '引数　　　　　：PI_Cd               String                  (IN)削除する会社のキー　　           *
        '　　　　　　　：PI_CanCommit        Boolean                 (IN)登録が成功したらコミットする場合 *
        '　　　　　　　：                                                True：コミットする                 *
        '　　　　　　　：                                                False：コミットしない               *
        '　　　　　　　：PO_ErrMsg           String                  (OT)エラーメッセージ編集領域         *
        '戻り値　　　　：0:正常                                                                             *
        '　　　　　　　：-115:他の端末で処理中(ロックエラー)                                               *
        '　　　　　　　：その他:エラー                                                                     *
        '****************************************************************************************************
        Dim WkInTrans As Boolean = False
        Dim wErr As Com01Def.Com01Err
        Dim wFncRtn As Integer = -255
        Dim wSql As String

        Try
            PO_ErrMsg = ""

            wSql = ""
            wSql = "DELETE FROM M02_KAISYA "
            wSql = wSql + "WHERE "
            wSql = wSql & " KAISYA_CD = '" & Replace(PI_Cd, "'", "''") & "' "

            If PI_CanCommit Then
                wErr = m_Com01.BeginTrans()
                If Not (wErr = Com01Def.Com01Err.Ok) Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Try
                End If
                WkInTrans = True
            End If
            wErr = m_Com01.RunSql(wSql, 0)
            Select Case wErr
                Case Com01Def.Com01Err.LockErr
                    'データがロック中
                    PO_ErrMsg = "他の端末で処理中のため、削除処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                    wFncRtn = -115
                    Exit Try
                Case Else
                    If wErr <> Com01Def.Com01Err.Ok Then
                        PO_ErrMsg = "会社マスタの削除に失敗しました。"
                        PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                        Exit Try
                    End If
            End Select

            If PI_CanCommit Then
                Call m_Com01.Commit()
                WkInTrans = False
            End If

            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally

            ' Same rollback rule as FncInsert: only a transaction this method began is rolled
            ' back.
            If wFncRtn <> 0 Then
                If PI_CanCommit = True And WkInTrans = True Then
                    m_Com01.RollBack()
                    WkInTrans = False
                End If
            End If

        End Try

        Return wFncRtn

    End Function

    ''' <summary>
    ''' Reads CNTER for PI_Cd under an update lock and compares it with PI_OldCnter unless that is
    ''' -1. Returns 0 when the row exists and the counters match or no comparison is asked for.
    ''' Returns -100 on a mismatch, -150 when no row has the code, -115 on a lock error, and -255
    ''' for any other status or exception. The lock lasts only as long as the surrounding
    ''' transaction, which is why FncUpdate begins one before calling this.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        '****************************************************************************************************
        'メソッド名　　：指定した会社コードに一致するレコードにロックをかける                               *
        '                                                                                                   *
        '引数　　　　　：PI_Cd       String                  (IN)会社コード                               *
        '　　　　　　　：PO_ErrMsg   String                  (OT)エラーメッセージ                         *
        '　　　　　　　：PI_OldCnter Integer                 (IN)更新カウンタ(初期値-1:未使用)　　　　　　*
        '　　　　　　　：                                        0以上:指定された更新カウンタと一致する場合*
        '　　　　　　　：                                              更新可能と判断する　　　　　　　　　*
        '戻り値　　　　：0:正常                                                                             *
        '　　　　　　　：-100 更新カウンタ不一致(更新カウンタ指定が有りの場合のみ)                         *
        '　　　　　　　：-150:削除されている                                                               *
        '　　　　　　　：-115:他の端末で処理中(ロックエラー)                                               *
        '　　　　　　　：その他:エラー                                                                     *
        '****************************************************************************************************
        Dim wErr As Com01Def.Com01Err
        Dim wSqlDs As DataSet = Nothing
        Dim wFncRtn As Integer = -255
        Dim wSql As String

        Try
            PO_ErrMsg = ""

            wSql = ""
            ' UPDLOCK still lets other sessions read the row, but a second session asking for the
            ' same lock waits or fails until this transaction ends.
            wSql = "SELECT CNTER FROM M02_KAISYA WITH (UPDLOCK) "
            wSql = wSql + "WHERE "
            wSql = wSql + " KAISYA_CD = '" + Replace(PI_Cd, "'", "''") + "'  "

            wSqlDs = New DataSet
            wErr = m_Com01.ExecuteAdapter(wSql, wSqlDs, "")

            Select Case wErr
                Case Com01Def.Com01Err.Ok
                    ' OrElse skips reading the row's counter when PI_OldCnter is -1. Example:
                    ' PI_OldCnter 5 with a stored CNTER of 5 passes, while a stored 6 gives -100.
                    If PI_OldCnter = -1 OrElse CInt(wSqlDs.Tables(0).Rows(0).Item("CNTER")) = PI_OldCnter Then
                        '更新できる
                    Else
                        'カウンタ不一致:-100は重複キーエラーを意味するが、便宜上、カウンタ不一致(他の端末により更新された)でも使用している
                        PO_ErrMsg = "他の端末から更新処理が行われています。"
                        PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                        wFncRtn = -100
                        Exit Try
                    End If
                ' Inv, the empty-result status, is taken here to mean the row has been removed.
                Case Com01Def.Com01Err.Inv
                    '削除されている
                    PO_ErrMsg = "他の端末により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                    wFncRtn = -150
                    Exit Try
                Case Com01Def.Com01Err.LockErr
                    'ロック中
                    PO_ErrMsg = "他の端末で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                    wFncRtn = -115
                    Exit Try
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(会社マスタ　会社コード[" & PI_Cd & "])"
                    Exit Try
            End Select

            ' Disposed and cleared on success, so the Finally block handles only the error paths.
            wSqlDs.Dispose()
            wSqlDs = Nothing
            wFncRtn = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod.ReflectedType.ToString & vbCrLf & st.GetMethod.Name

        Finally
            Try
                If Not (wSqlDs Is Nothing) Then
                    wSqlDs.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try

        Return wFncRtn

    End Function


End Class
