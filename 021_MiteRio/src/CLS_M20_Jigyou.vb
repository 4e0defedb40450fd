' Reads and maintains rows of the M20_JIGYOUSYO table for the company code held in gstrKaiCd,
' sending SQL text through the Com01 object given to the constructor. Every read builds its SQL in
' FncMakeSqlRead from the shared search conditions in m_Joken, so callers set m_Joken before
' GetJigyou, and GetOneJigyou overwrites it. Insert, update and delete either open and commit
' their own transaction or run inside the caller's, as PI_CanCommit chooses. Update and delete
' first take an update lock on the row through FncLockMyRec, and delete also refuses codes that
' other tables still use, checked by FncDeleteCheck. Functions return 0 on success and -255 on
' unexpected failure, with the reason in PO_ErrMsg.
Option Strict Off
Option Explicit On
Public Class CLS_M20_Jigyou
    Private Const C_CLASS_NAME As String = "CLS_M20_001"

    ''' <summary>
    ''' Set by the constructor, which rejects Nothing; every query, statement, BeginTrans, Commit
    ''' and RollBack in this class goes through this object.
    ''' </summary>
    Public m_Com01 As Com01
    ''' <summary>
    ''' One row of M20_JIGYOUSYO. SetToStruct fills it from a DataRow, and FncInsert and FncUpdate
    ''' read from it to build their SQL.
    ''' </summary>
    Structure gtypJigyou
        Dim CD As String
        Dim NM As String
        Dim RM As String
        Dim PRINT_MOJI1 As String
        Dim PRINT_MOJI2 As String
        Dim PRINT_MOJI3 As String
        Dim PRINT_MOJI4 As String
        Dim PRINT_MOJI5 As String
        ''' <summary>
        ''' Holds text in the form yyyy/MM/dd HH:mm:ss when filled by SetToStruct; a blank value
        ''' makes FncInsert use the server time instead.
        ''' </summary>
        Dim TRK_YMD As String
        Dim MNT_YMD As String
        Dim INPMAN As String
        ''' <summary>
        ''' Row version counter read from the table. The value -1 means it was never loaded, and
        ''' FncUpdate then skips the stale-data check in FncLockMyRec.
        ''' </summary>
        Dim CNTER As Integer
        ''' <summary>
        ''' Only Initialize assigns this field within this class.
        ''' </summary>
        Dim KousinSiji As MstDef.defKousin
        Public Sub Initialize()
            CD = ""
            NM = ""
            RM = ""
            PRINT_MOJI1 = ""
            PRINT_MOJI2 = ""
            PRINT_MOJI3 = ""
            PRINT_MOJI4 = ""
            PRINT_MOJI5 = ""
            TRK_YMD = ""
            MNT_YMD = ""
            INPMAN = ""
            ' -1 is the "not loaded" marker that FncLockMyRec treats as "do not compare counters".
            CNTER = -1
            KousinSiji = MstDef.defKousin.Skip
        End Sub
    End Structure
    ''' <summary>
    ''' Search conditions shared by every read. GetJigyou uses whatever is left here, and
    ''' GetOneJigyou replaces it, so callers must set it again after GetOneJigyou.
    ''' </summary>
    Public m_Joken As gtypSearch
    ''' <summary>
    ''' Each string condition is off when it is empty, Cnter is off at -1, and Junjo 0 sorts by code
    ''' ascending while any other value sorts descending.
    ''' </summary>
    Structure gtypSearch
        Dim Cd1 As String
        Dim Cd2 As String
        Dim Cd_Not As String
        ''' <summary>
        ''' Becomes a contains-match: FncMakeSqlRead wraps the value in % on both sides of a LIKE.
        ''' </summary>
        Dim Nm_Like As String
        Dim Rm_Like As String
        ''' <summary>
        ''' Date bounds are compared as text with &gt;= and &lt;=, so both ends are inclusive and
        ''' the strings must sort the same way as the column values.
        ''' </summary>
        Dim TrkDate1 As String
        Dim TrkDate2 As String
        Dim MntDate1 As String
        Dim MntDate2 As String
        Dim Inpman As String
        Dim Cnter As Integer
        Dim Junjo As Integer
        Public Sub Initialize()
            Cd1 = ""
            Cd2 = ""
            Cd_Not = ""
            Nm_Like = ""
            Rm_Like = ""
            TrkDate1 = ""
            TrkDate2 = ""
            MntDate1 = ""
            MntDate2 = ""
            Inpman = ""
            Cnter = -1
            Junjo = 0
        End Sub
    End Structure
    ''' <summary>
    ''' Pairs a table name used in SQL with the display name used in FncDeleteCheck's messages.
    ''' </summary>
    Structure gtypDelCheck

        Dim tblNm As String
        Dim tblJpnNm As String
        Public Sub SetValue(ByVal PI_tblNm As String, PI_JpnNm As String)
            tblNm = PI_tblNm
            tblJpnNm = PI_JpnNm
        End Sub

    End Structure

    ''' <summary>
    ''' Throws rather than returning a code when PI_Com01 is Nothing, so the object can't exist
    ''' without a connection helper.
    ''' </summary>
    Public Sub New(ByRef PI_Com01 As Com01)
        If PI_Com01 Is Nothing Then
            Throw New System.Exception("CLS_M20_001初期化エラー  PI_Com01がNothingです")
        End If
        m_Com01 = PI_Com01
        ' Needed for Cnter: a fresh structure has Cnter 0, which FncMakeSqlRead would turn into a
        ' CNTER = 0 filter; Initialize sets it to -1 and Junjo to 0.
        Call m_Joken.Initialize()
    End Sub
    ''' <summary>
    ''' Fills PO_DataList with every row matching m_Joken. Returns 0 with rows, 15 when nothing
    ''' matches, and -255 on failure. A Nothing list is rejected before anything else runs.
    ''' </summary>
    Public Function GetJigyou(ByRef PO_DataList As List(Of gtypJigyou), ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "GetJigyou"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_Sql As String
        Dim w_Ds As DataSet = Nothing
        Dim w_Struct As gtypJigyou
        ' The same structure is reused for every row; List.Add stores a copy of a structure, so
        ' earlier entries are not changed by later rows.
        w_Struct = New gtypJigyou()
        GetJigyou = -255
        Try
            PO_ErrMsg = ""
            If PO_DataList Is Nothing Then
                PO_ErrMsg = "事業所データを設定するリストがNothingです"
                Exit Function
            End If
            ' Cleared before the query, so on a later failure or an empty result the caller gets
            ' an empty list, not stale rows.
            Call PO_DataList.Clear()
            w_Sql = ""
            w_Sql = Me.FncMakeSqlRead
            w_Ds = New DataSet
            w_Com01Err = m_Com01.ExecuteAdapter(w_Sql, w_Ds, "")
            ' Negative codes are failures; the function leaves with -255 and the dataset is
            ' disposed in Finally.
            If w_Com01Err < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Function
            End If
            ' The code handles Inv as the empty-result case, so 15 tells the caller "no matching
            ' rows" apart from an error.
            If w_Com01Err = Com01Def.Com01Err.Inv Then
                GetJigyou = 15
                w_Ds.Dispose()
                w_Ds = Nothing
                Exit Function
            End If
            ' SetToStruct calls Initialize on each row, so no field carries over from the previous
            ' row.
            For i As Integer = 0 To w_Ds.Tables(0).Rows.Count - 1
                Call SetToStruct(w_Ds.Tables(0).Rows(i), w_Struct)
                Call PO_DataList.Add(w_Struct)
            Next
            w_Ds.Dispose()
            w_Ds = Nothing
            GetJigyou = 0
        Catch ex As Exception
            ' GetFrame(0) is the frame of the method creating the StackTrace, so the message ends
            ' with this class's type name and this method's name after the exception text.
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            ' Disposes the dataset on any exit path that did not already do so; a failure while
            ' disposing is swallowed so it can't replace the real error.
            Try
                If w_Ds Is Nothing = False Then
                    w_Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Copies one DataRow into the structure. With Option Strict Off the Item values convert
    ''' implicitly; a DBNull in a string or counter column can't convert and throws, which ends in
    ''' the caller's Catch with return -255.
    ''' </summary>
    Private Sub SetToStruct(ByRef PI_DataRow As DataRow, ByRef PO_Struct As gtypJigyou)
        Call PO_Struct.Initialize()
        With PI_DataRow
            PO_Struct.CD = .Item("JIGYOU_CD")
            PO_Struct.NM = .Item("JIGYOU_NM")
            PO_Struct.RM = .Item("JIGYOU_RM")
            PO_Struct.PRINT_MOJI1 = .Item("PRINT_MOJI1")
            PO_Struct.PRINT_MOJI2 = .Item("PRINT_MOJI2")
            PO_Struct.PRINT_MOJI3 = .Item("PRINT_MOJI3")
            PO_Struct.PRINT_MOJI4 = .Item("PRINT_MOJI4")
            PO_Struct.PRINT_MOJI5 = .Item("PRINT_MOJI5")
            ' The invariant culture keeps the separators as / and : whatever the machine's
            ' regional settings are, so the text matches the form FncInsert and FncUpdate write
            ' back.
            PO_Struct.TRK_YMD = CDate(.Item("TRK_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.MNT_YMD = CDate(.Item("MNT_YMD")).ToString("yyyy/MM/dd HH:mm:ss", System.Globalization.DateTimeFormatInfo.InvariantInfo)
            PO_Struct.INPMAN = .Item("INPMAN")
            PO_Struct.CNTER = .Item("CNTER")
        End With
    End Sub
    ''' <summary>
    ''' Same query as the list overload, but fills the caller's DataSet under the table name
    ''' PI_TableNm; the caller owns and disposes that DataSet. Returns 0, 15 for no rows, or -255.
    ''' </summary>
    Public Function GetJigyou(ByRef PO_Ds As DataSet, ByRef PI_TableNm As String, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "GetJigyou"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_Sql As String
        GetJigyou = -255
        Try
            PO_ErrMsg = ""
            If PO_Ds Is Nothing Then
                PO_ErrMsg = "事業所データを設定するDataSetがNothingです"
                Exit Function
            End If
            w_Sql = ""
            w_Sql = Me.FncMakeSqlRead
            w_Com01Err = m_Com01.ExecuteAdapter(w_Sql, PO_Ds, PI_TableNm)
            If w_Com01Err < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Function
            End If
            If w_Com01Err = Com01Def.Com01Err.Inv Then
                GetJigyou = 15
                Exit Function
            End If
            GetJigyou = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
             & objStack.GetMethod().ReflectedType.ToString _
             & vbCrLf & objStack.GetMethod().Name
        End Try
    End Function
    ''' <summary>
    ''' Doubles each single quote so the value can sit inside a quoted SQL literal; for example A'B
    ''' becomes A''B.
    ''' </summary>
    Private Function FncSqlStr(ByVal PI_Value As String) As String
        Return Replace(PI_Value, "'", "''")
    End Function
    ''' <summary>
    ''' Builds the SELECT for m_Joken. Each active condition ends in " AND ", and the company
    ''' condition is always last, so the WHERE clause is always complete. Example: Cd1 "A01", Cd2
    ''' "A05", rest off, Junjo 0 gives WHERE JIGYOU_CD &gt;= 'A01' AND JIGYOU_CD &lt;= 'A05' AND
    ''' KAISYA_CD = '...' ORDER BY JIGYOU_CD ASC.
    ''' </summary>
    Private Function FncMakeSqlRead() As String
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncMakeSqlRead"
        Dim w_Sql As String
        w_Sql = ""
        w_Sql = ""
        w_Sql = "SELECT "
        w_Sql = w_Sql & " JIGYOU_CD, "
        w_Sql = w_Sql & " JIGYOU_NM, "
        w_Sql = w_Sql & " JIGYOU_RM, "
        w_Sql = w_Sql & " PRINT_MOJI1, "
        w_Sql = w_Sql & " PRINT_MOJI2, "
        w_Sql = w_Sql & " PRINT_MOJI3, "
        w_Sql = w_Sql & " PRINT_MOJI4, "
        w_Sql = w_Sql & " PRINT_MOJI5, "
        w_Sql = w_Sql & " TRK_YMD, "
        w_Sql = w_Sql & " MNT_YMD, "
        w_Sql = w_Sql & " INPMAN, "
        w_Sql = w_Sql & " CNTER "
        w_Sql = w_Sql & "FROM "
        w_Sql = w_Sql & " M20_JIGYOUSYO "
        With m_Joken
            w_Sql = w_Sql & "WHERE "
            If .Cd1 <> "" Then
                w_Sql = w_Sql & " JIGYOU_CD >= '" & FncSqlStr(.Cd1) & "' AND "
            End If
            If .Cd2 <> "" Then
                w_Sql = w_Sql & " JIGYOU_CD <= '" & FncSqlStr(.Cd2) & "' AND "
            End If
            If .Cd_Not <> "" Then
                w_Sql = w_Sql & " JIGYOU_CD <> '" & FncSqlStr(.Cd_Not) & "' AND "
            End If
            If .Nm_Like <> "" Then
                ' The LIKE values go through Com06_ForSql instead of FncSqlStr; the % added on
                ' each side makes them contains-matches.
                w_Sql = w_Sql & " JIGYOU_NM Like '%" & Com06_ForSql(.Nm_Like, False) & "%' AND "
            End If
            If .Rm_Like <> "" Then
                w_Sql = w_Sql & " JIGYOU_RM Like '%" & Com06_ForSql(.Rm_Like, False) & "%' AND "
            End If
            If .TrkDate1 <> "" Then
                w_Sql = w_Sql & " TRK_YMD >= '" & FncSqlStr(.TrkDate1) & "' AND "
            End If
            If .TrkDate2 <> "" Then
                w_Sql = w_Sql & " TRK_YMD <= '" & FncSqlStr(.TrkDate2) & "' AND "
            End If
            If .MntDate1 <> "" Then
                w_Sql = w_Sql & " MNT_YMD >= '" & FncSqlStr(.MntDate1) & "' AND "
            End If
            If .MntDate2 <> "" Then
                w_Sql = w_Sql & " MNT_YMD <= '" & FncSqlStr(.MntDate2) & "' AND "
            End If
            If .Inpman <> "" Then
                w_Sql = w_Sql & " INPMAN = '" & FncSqlStr(.Inpman) & "' AND "
            End If
            ' Numeric, so it is not quoted; -1 is the marker for "no counter filter".
            If .Cnter <> -1 Then
                w_Sql = w_Sql & " CNTER = " & .Cnter & " AND "
            End If
            ' Always added, so every read is limited to the current company and the trailing AND
            ' of the previous condition always has a right-hand side.
            w_Sql = w_Sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            ' Only 0 gives ascending order; any other Junjo value gives descending.
            If .Junjo = 0 Then
                w_Sql = w_Sql & "ORDER BY JIGYOU_CD ASC "
            Else
                w_Sql = w_Sql & "ORDER BY JIGYOU_CD DESC "
            End If
        End With
        Return w_Sql
    End Function
    ''' <summary>
    ''' Reads the row with code PI_Cd into PO_Data. Returns 0 when found, 15 when no row matches,
    ''' and -255 on failure. PO_Data is reset first, so on any failure it holds the Initialize
    ''' values, with CNTER -1.
    ''' </summary>
    Public Function GetOneJigyou(ByVal PI_Cd As String, ByRef PO_Data As gtypJigyou, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "GetOneJigyou"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_Sql As String
        Dim w_Ds As DataSet = Nothing
        GetOneJigyou = -255
        Try
            PO_ErrMsg = ""
            PO_Data.Initialize()
            ' Replaces all search conditions and leaves them set after return, so a later
            ' GetJigyou will also be limited to this code unless m_Joken is reset.
            m_Joken.Initialize()
            m_Joken.Cd1 = PI_Cd
            m_Joken.Cd2 = PI_Cd
            w_Sql = ""
            w_Sql = Me.FncMakeSqlRead
            w_Ds = New DataSet
            w_Com01Err = m_Com01.ExecuteAdapter(w_Sql, w_Ds, "")
            If w_Com01Err < 0 Then
                PO_ErrMsg = "事業所マスタの読み込みに失敗しました。"
                Exit Function
            End If
            If w_Com01Err = Com01Def.Com01Err.Inv Then
                GetOneJigyou = 15
                w_Ds.Dispose()
                w_Ds = Nothing
                Exit Function
            End If
            ' With Cd1 and Cd2 equal, the range matches only that code within the company, so the
            ' first row is taken as the record.
            Call SetToStruct(w_Ds.Tables(0).Rows(0), PO_Data)
            w_Ds.Dispose()
            w_Ds = Nothing
            GetOneJigyou = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            Try
                If w_Ds Is Nothing = False Then
                    w_Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Adds one row from PI_AddStruct. Returns 0 on success, -100 on a duplicate key, -115 on a
    ''' lock conflict, and -255 otherwise. With PI_CanCommit False the caller owns the transaction
    ''' and must commit or roll back itself.
    ''' </summary>
    Public Function FncInsert(ByRef PI_AddStruct As gtypJigyou, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncInsert"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_TransactionOn As Boolean = False
        Dim w_Sql As String
        Dim w_IntDmy As Integer
        FncInsert = -255
        Try
            PO_ErrMsg = ""
            ' A transaction is opened only here; w_TransactionOn records that it was, so Finally
            ' rolls back only a transaction this call started.
            If PI_CanCommit = True Then
                '引数で指定されていればトランザクション開始
                w_Com01Err = m_Com01.BeginTrans
                If w_Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                w_TransactionOn = True
            End If
            w_Sql = ""
            w_Sql = "INSERT INTO M20_JIGYOUSYO ("
            w_Sql = w_Sql & " KAISYA_CD, "
            w_Sql = w_Sql & " JIGYOU_CD, "
            w_Sql = w_Sql & " JIGYOU_NM, "
            w_Sql = w_Sql & " JIGYOU_RM, "
            w_Sql = w_Sql & " PRINT_MOJI1, "
            w_Sql = w_Sql & " PRINT_MOJI2, "
            w_Sql = w_Sql & " PRINT_MOJI3, "
            w_Sql = w_Sql & " PRINT_MOJI4, "
            w_Sql = w_Sql & " PRINT_MOJI5, "
            w_Sql = w_Sql & " TRK_YMD, "
            w_Sql = w_Sql & " MNT_YMD, "
            w_Sql = w_Sql & " INPMAN, "
            w_Sql = w_Sql & " CNTER "
            w_Sql = w_Sql & ") VALUES ("
            w_Sql = w_Sql & "'" & gstrKaiCd & "', "
            w_Sql = w_Sql & "'" & FncSqlStr(PI_AddStruct.CD) & "', "
            ' Free-text columns use N'...' literals so SQL Server reads them as Unicode strings.
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.NM, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.RM, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.PRINT_MOJI1, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.PRINT_MOJI2, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.PRINT_MOJI3, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.PRINT_MOJI4, False) & "', "
            w_Sql = w_Sql & "N'" & Com06_ForSql(PI_AddStruct.PRINT_MOJI5, False) & "', "
            ' Blank registration and maintenance dates fall back to the server time, and a blank
            ' INPMAN falls back to gstrInpMan.
            If PI_AddStruct.TRK_YMD <> "" Then
                w_Sql = w_Sql & "'" & FncSqlStr(PI_AddStruct.TRK_YMD) & "', "
            Else
                w_Sql = w_Sql & "'" & gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.MNT_YMD <> "" Then
                w_Sql = w_Sql & "'" & FncSqlStr(PI_AddStruct.MNT_YMD) & "', "
            Else
                w_Sql = w_Sql & "'" & gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_AddStruct.INPMAN <> "" Then
                w_Sql = w_Sql & "'" & FncSqlStr(PI_AddStruct.INPMAN) & "', "
            Else
                w_Sql = w_Sql & "'" & gstrInpMan & "', "
            End If
            ' A new row always starts with CNTER 0, whatever PI_AddStruct.CNTER holds; FncUpdate
            ' raises it by one on each update.
            w_Sql = w_Sql & "0 "
            w_Sql = w_Sql & ") "
            w_Com01Err = m_Com01.RunSql(w_Sql, w_IntDmy)
            ' Duplicate keys and lock conflicts get their own return codes so callers can tell
            ' them apart; any other nonzero result leaves the return at -255.
            Select Case w_Com01Err
                Case Com01Def.Com01Err.PrKeyErr
                    PO_ErrMsg = "他の端末または他の処理で同じ主キーをもつデータが登録されたため登録できませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"
                    FncInsert = -100
                    Exit Function
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、追加処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"
                    FncInsert = -115
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "事業所マスタの追加に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_AddStruct.CD & "])"
                    Exit Function
            End Select
            ' Commit comes only after RunSql reported success, and clearing w_TransactionOn keeps
            ' Finally from rolling back a committed transaction.
            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                w_TransactionOn = False
            End If
            FncInsert = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            ' Tests the function's own return value, so every exit before the final assignment to
            ' 0, including exceptions, rolls back a transaction started in this call.
            If FncInsert <> 0 And PI_CanCommit = True And w_TransactionOn = True Then
                m_Com01.RollBack()
                w_TransactionOn = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Updates the row with code PI_UpdStruct.CD. Returns 0 on success, FncLockMyRec's code when
    ''' the lock or version check fails, -115 on a lock conflict, and -255 otherwise, including when
    ''' no row was changed.
    ''' </summary>
    Public Function FncUpdate(ByRef PI_UpdStruct As gtypJigyou, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncUpdate"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_TransactionOn As Boolean = False
        Dim w_Sql As String
        Dim w_IntDmy As Integer
        Dim w_IntRet As Integer
        FncUpdate = -255
        Try
            PO_ErrMsg = ""
            If PI_CanCommit = True Then
                '引数で指定されていればトランザクション開始
                w_Com01Err = m_Com01.BeginTrans
                If w_Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                w_TransactionOn = True
            End If
            ' Passing CNTER makes FncLockMyRec compare versions. Example: the caller read the row
            ' with CNTER 3 and another process then updated it to 4; the lock reads 4, mismatches
            ' 3, and FncUpdate returns -100 without writing.
            w_IntRet = FncLockMyRec(PI_UpdStruct.CD, PO_ErrMsg, PI_UpdStruct.CNTER)
            If w_IntRet <> 0 Then
                FncUpdate = w_IntRet
                Exit Function
            End If
            w_Sql = ""
            w_Sql = "UPDATE M20_JIGYOUSYO SET "
            ' JIGYOU_CD is the key and TRK_YMD keeps its registration value, so neither is in the
            ' SET list.
            w_Sql = w_Sql & " JIGYOU_NM = N'" & Com06_ForSql(PI_UpdStruct.NM, False) & "', "
            w_Sql = w_Sql & " JIGYOU_RM = N'" & Com06_ForSql(PI_UpdStruct.RM, False) & "', "
            w_Sql = w_Sql & " PRINT_MOJI1 = N'" & Com06_ForSql(PI_UpdStruct.PRINT_MOJI1, False) & "', "
            w_Sql = w_Sql & " PRINT_MOJI2 = N'" & Com06_ForSql(PI_UpdStruct.PRINT_MOJI2, False) & "', "
            w_Sql = w_Sql & " PRINT_MOJI3 = N'" & Com06_ForSql(PI_UpdStruct.PRINT_MOJI3, False) & "', "
            w_Sql = w_Sql & " PRINT_MOJI4 = N'" & Com06_ForSql(PI_UpdStruct.PRINT_MOJI4, False) & "', "
            w_Sql = w_Sql & " PRINT_MOJI5 = N'" & Com06_ForSql(PI_UpdStruct.PRINT_MOJI5, False) & "', "
            ' Blank MNT_YMD and INPMAN fall back to the server time and gstrInpMan, as in
            ' FncInsert.
            If PI_UpdStruct.MNT_YMD <> "" Then
                w_Sql = w_Sql & " MNT_YMD = '" & FncSqlStr(PI_UpdStruct.MNT_YMD) & "', "
            Else
                w_Sql = w_Sql & " MNT_YMD = '" & gcnnMain.GetSvrTime(False) & "', "
            End If
            If PI_UpdStruct.INPMAN <> "" Then
                w_Sql = w_Sql & " INPMAN = '" & FncSqlStr(PI_UpdStruct.INPMAN) & "', "
            Else
                w_Sql = w_Sql & " INPMAN = '" & gstrInpMan & "', "
            End If
            ' Raises the version by one in the same statement, so a caller still holding the old
            ' CNTER fails FncLockMyRec's check on its next update.
            w_Sql = w_Sql & " CNTER = (CNTER + 1) "
            w_Sql = w_Sql & "WHERE "
            w_Sql = w_Sql & " JIGYOU_CD = '" & FncSqlStr(PI_UpdStruct.CD) & "' AND "
            w_Sql = w_Sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            w_Com01Err = m_Com01.RunSql(w_Sql, w_IntDmy)
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"
                    FncUpdate = -115
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"
                    Exit Function
                Case Else
                    ' The second RunSql argument is checked as the number of affected rows;
                    ' anything but exactly 1 leaves the return at -255 and rolls back a
                    ' transaction opened here.
                    If w_IntDmy <> 1 Then
                        PO_ErrMsg = "更新データがありませんでした。"
                        PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_UpdStruct.CD & "])"
                        Exit Function
                    End If
            End Select
            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                w_TransactionOn = False
            End If
            FncUpdate = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            If FncUpdate <> 0 And PI_CanCommit = True And w_TransactionOn = True Then
                m_Com01.RollBack()
                w_TransactionOn = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Deletes the row with code PI_Cd. Returns 0 on success, -105 when other tables still use the
    ''' code, FncLockMyRec's code when the row is missing or can't be locked, -115 on a lock
    ''' conflict, and -255 otherwise.
    ''' </summary>
    Public Function FncDelete(ByVal PI_Cd As String, ByRef PI_CanCommit As Boolean, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncDelete"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_TransactionOn As Boolean = False
        Dim w_Sql As String
        Dim w_IntDmy As Integer
        Dim w_IntRet As Integer
        FncDelete = -255
        Try
            PO_ErrMsg = ""
            '使用チェック
            w_IntRet = FncDeleteCheck(PI_Cd, PO_ErrMsg)
            If w_IntRet < 0 Then
                '←PO_ErrMsgはFncDeleteCheck内でセット
                Exit Function
            ElseIf w_IntRet = 15 Then
                ' FncDeleteCheck's 15 ("in use") becomes -105 here; PO_ErrMsg already names the
                ' table that uses the code.
                FncDelete = -105
                '←PO_ErrMsgはFncDeleteCheck内でセット
                Exit Function
            End If
            If PI_CanCommit = True Then
                '引数で指定されていればトランザクション開始
                w_Com01Err = m_Com01.BeginTrans
                If w_Com01Err <> Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "トランザクションの開始に失敗しました。"
                    Exit Function
                End If
                w_TransactionOn = True
            End If
            ' No counter is passed, so the version check is skipped: only existence and the lock
            ' matter for deletion, and a missing row gives -150.
            w_IntRet = FncLockMyRec(PI_Cd, PO_ErrMsg)
            If w_IntRet <> 0 Then
                FncDelete = w_IntRet
                Exit Function
            End If
            w_Sql = ""
            w_Sql = "DELETE FROM M20_JIGYOUSYO "
            w_Sql = w_Sql & "WHERE "
            w_Sql = w_Sql & " JIGYOU_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            w_Sql = w_Sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            w_Com01Err = m_Com01.RunSql(w_Sql, w_IntDmy)
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため、更新処理ができませんでした。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    FncDelete = -115
                    Exit Function
                Case Is <> 0
                    PO_ErrMsg = "事業所マスタの更新に失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    Exit Function
            End Select
            If PI_CanCommit = True Then
                'コミット
                Call m_Com01.Commit()
                w_TransactionOn = False
            End If
            FncDelete = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            If FncDelete <> 0 And PI_CanCommit = True And w_TransactionOn = True Then
                m_Com01.RollBack()
                w_TransactionOn = False
            End If
        End Try
    End Function
    ''' <summary>
    ''' Locks the row for PI_Cd and, when PI_OldCnter is not -1, checks that its CNTER still equals
    ''' PI_OldCnter. Returns 0 when locked and current, -100 on a version mismatch, -150 when the
    ''' row is gone, and -255 on lock or other failures.
    ''' </summary>
    Public Function FncLockMyRec(ByVal PI_Cd As String, ByRef PO_ErrMsg As String, Optional ByVal PI_OldCnter As Integer = -1) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncLockMyRec"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_Sql As String
        Dim w_Ds As DataSet = Nothing
        FncLockMyRec = -255
        Try
            PO_ErrMsg = ""
            w_Sql = ""
            ' In SQL Server, UPDLOCK holds the row's update lock until the surrounding transaction
            ' ends, so the check and the following UPDATE or DELETE need to run in the same
            ' transaction, whether opened by the caller or by FncUpdate and FncDelete.
            w_Sql = "SELECT CNTER FROM M20_JIGYOUSYO WITH (UPDLOCK) "
            w_Sql = w_Sql & "WHERE "
            w_Sql = w_Sql & " JIGYOU_CD = '" & FncSqlStr(PI_Cd) & "' AND "
            w_Sql = w_Sql & " KAISYA_CD = '" & gstrKaiCd & "' "
            w_Ds = New DataSet
            w_Com01Err = m_Com01.ExecuteAdapter(w_Sql, w_Ds, "")
            Select Case w_Com01Err
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末または他の処理で処理中のため更新できません。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    Exit Function
                Case Com01Def.Com01Err.Ok
                    ' -1 is the default and the marker for "don't compare", used by FncDelete and
                    ' by structures whose counter was never loaded.
                    If PI_OldCnter <> -1 Then
                        If CInt(w_Ds.Tables(0).Rows(0).Item("CNTER")) <> PI_OldCnter Then
                            PO_ErrMsg = "他の端末または他の処理から更新処理が行われています。"
                            PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                            FncLockMyRec = -100
                            Exit Function
                        End If
                    End If
                ' No matching row means another process deleted it after the caller read it.
                Case Com01Def.Com01Err.Inv
                    PO_ErrMsg = "他の端末または他の処理により削除されています。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    FncLockMyRec = -150
                    Exit Function
                Case Else
                    PO_ErrMsg = "ロックに失敗しました。"
                    PO_ErrMsg = PO_ErrMsg & "(事業所マスタ　事業所コード[" & PI_Cd & "])"
                    Exit Function
            End Select
            ' The dataset is released here on success; Finally covers the early exits.
            w_Ds.Dispose()
            w_Ds = Nothing
            FncLockMyRec = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        Finally
            Try
                If w_Ds Is Nothing = False Then
                    w_Ds.Dispose()
                End If
            Catch ex As Exception
            End Try
        End Try
    End Function
    ''' <summary>
    ''' Looks for PI_DelCd in each table that refers to these codes and stops at the first table
    ''' that holds it. Returns 0 when none does, 15 when one does, and -255 when a query fails;
    ''' PO_ErrMsg names the table in both non-zero cases.
    ''' </summary>
    Public Function FncDeleteCheck(ByVal PI_DelCd As String, ByRef PO_ErrMsg As String) As Integer
        Const C_FNC_NAME As String = C_CLASS_NAME & "FncDeleteCheck"
        Dim w_Com01Err As Com01Def.Com01Err
        Dim w_Sql As String
        Dim w_Ds As DataSet = Nothing
        Dim w_ChkStruct As gtypDelCheck
        Dim ChkList As New List(Of gtypDelCheck)

        FncDeleteCheck = -255
        Try
            PO_ErrMsg = ""

            ' Builds the list of tables to check, 23 entries in the order they are queried. Each
            ' table named here must have JIGYOU_CD and KAISYA_CD columns, because the query below
            ' filters on both.
            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M28_BUKA", "部課マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M32_TOKSK", "得意先マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M33_NOUNYUSAKI", "納入先マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M34_CHOKUSOSAKI", "直送先マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M42_SIRSK", "仕入先マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M50_SOUKO", "倉庫マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("M52_HIN", "商品マスタ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D01_MIT_HD", "見積データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D06_JYU_HD", "受注データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D11_URI_HD", "売上データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D21_HTU_HD", "発注データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D31_SIR_HD", "仕入データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D41_NYUSYU_HD", "入出庫データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D45_KYK_HD", "契約データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D61_PRD_HD", "生産データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D71_NYUKN_HD", "入金データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("D81_SHA_HD", "支払データ")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R11_URINYUKN", "得意先売上入金累計")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R12_SEIQ", "得意先請求累計")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R14_URINYUKNMAE", "得意先前受累計")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R21_SIRSHA", "仕入先仕入支払累計")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R22_SIHA", "仕入先支払累計")
            Call ChkList.Add(w_ChkStruct)

            w_ChkStruct = New gtypDelCheck
            Call w_ChkStruct.SetValue("R24_SIRSHAMAE", "仕入先前払累計")
            Call ChkList.Add(w_ChkStruct)


            ' Each query is limited to the current company, matching the scope of FncDelete's
            ' DELETE.
            For i As Integer = 0 To ChkList.Count - 1
                w_Sql = ""
                w_Sql = "SELECT JIGYOU_CD FROM " & ChkList(i).tblNm & " WHERE JIGYOU_CD = '" & FncSqlStr(PI_DelCd) & "' "
                w_Sql = w_Sql & " AND KAISYA_CD = '" & gstrKaiCd & "' "
                w_Ds = New DataSet
                w_Com01Err = m_Com01.ExecuteAdapter(w_Sql, w_Ds, "")
                ' Ok means at least one row came back, so the code is in use; Inv, the empty
                ' result, moves on to the next table, and any other result stops the check with
                ' -255.
                If w_Com01Err = Com01Def.Com01Err.Ok Then
                    PO_ErrMsg = "この事業所は" & ChkList(i).tblJpnNm & "で使用されているため削除できません(事業所コード[" & PI_DelCd & "])"
                    FncDeleteCheck = 15
                    Exit Function
                ElseIf w_Com01Err = Com01Def.Com01Err.Inv Then
                Else
                    PO_ErrMsg = ChkList(i).tblJpnNm & "での使用チェックに失敗しました(事業所コード[" & PI_DelCd & "])"
                    Exit Function
                End If
                w_Ds.Dispose()
            Next
            FncDeleteCheck = 0
        Catch ex As Exception
            Dim objStFrm As New System.Diagnostics.StackTrace()
            Dim objStack As System.Diagnostics.StackFrame = objStFrm.GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf _
            & objStack.GetMethod().ReflectedType.ToString _
            & vbCrLf & objStack.GetMethod().Name
        End Try
    End Function

End Class
