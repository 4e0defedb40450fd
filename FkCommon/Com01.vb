''' <summary>
''' データベースアクセス共通クラス（gcnnMain）。
''' SetConnectionString で Reg\MainDB.udl（OLE DB の接続設定ファイル）を読み、その Provider= が示す
''' ADO.NET プロバイダで接続する。SQL Server 自身の OLE DB プロバイダ名は System.Data.SqlClient に、
''' それ以外はアセンブリ修飾名の DbProviderFactory（静的 Instance）に読み替える。
''' BeginTrans から Commit/RollBack までは一つの接続とトランザクションを保持し、それ以外の呼出しは
''' 呼出しごとに接続して切断する。サーバーのエラーは Com01Def.Com01Err に置き換え
''' （キー重複 → PrKeyErr、ロックタイムアウト → LockErr、その他 → Err）、m_logDir に記録する。
''' </summary>
Public Class Com01
    Implements IDisposable

    ''' <summary>SQL エラーログの出力先フォルダ（ファイルは Com01Err_yyyyMM.log。FK01_KillOldLog が古いものを消す）</summary>
    Public m_logDir As String = ""
    ''' <summary>SetConnectionString で接続できたとき True（Close 後もそのまま）</summary>
    Public m_OpenSuccessed As Boolean = False
    ''' <summary>接続先の種類（SQL Azure のとき Cloud）</summary>
    Public m_DBServerFl As Com01Def.genmDBServerFl = Com01Def.genmDBServerFl.Local
    ''' <summary>接続先データベース名（Initial Catalog）</summary>
    Public DatabaseNm As String = ""
    ''' <summary>直前のエラーの内容</summary>
    Public ErrorMessage As String = ""

    ''' <summary>
    ''' Forms the log file name as prefix_yyyyMM.log in WriteErrLog.
    ''' </summary>
    Private Const C_ERR_LOG_PREFIX As String = "Com01Err"

    ' SqlClient の接続文字列として渡す .udl のキー（OLE DB 固有のものは渡さない）
    Private Shared ReadOnly C_CNN_KEYS() As String = {"Data Source", "Initial Catalog", "User ID", "Password",
                                                      "Integrated Security", "Persist Security Info",
                                                      "Connect Timeout", "Application Name", "Workstation ID"}

    ''' <summary>
    ''' Nothing until SetConnectionString finds a provider. OpenCnn throws while it is Nothing, so
    ''' every query fails before setup.
    ''' </summary>
    Private m_Factory As DbProviderFactory
    ''' <summary>
    ''' Holds only the keys listed in C_CNN_KEYS plus a default Connect Timeout, so Provider never
    ''' reaches the ADO.NET connection.
    ''' </summary>
    Private m_CnnString As String = ""
    ''' <summary>
    ''' Set only between BeginTrans and EndTrans. OpenCnn returns it so that every call joins the
    ''' transaction, and CloseCnn skips it so the per-call Finally blocks leave it open.
    ''' </summary>
    Private m_Cnn As DbConnection           'トランザクション中の接続
    Private m_Trn As DbTransaction          'トランザクション

    '=================================================================================
    '機能      :接続設定
    '引数      :PI_CnnString  接続文字列（"" のとき PI_UdlPath の .udl を読む）
    '           PI_UdlPath    .udl ファイルのパス
    '返り値    :Com01Err.Ok / Com01Err.Err（ErrorMessage に内容）
    '=================================================================================
    Public Function SetConnectionString(ByVal PI_CnnString As String, ByVal PI_UdlPath As String) As Com01Def.Com01Err

        Dim strInit As String

        ' m_OpenSuccessed is cleared first, so a failed re-setup leaves it False even if an
        ' earlier setup worked.
        ErrorMessage = ""
        m_OpenSuccessed = False

        Try
            ' A non-empty PI_CnnString wins, and the .udl file is read only when it is "".
            If PI_CnnString <> "" Then
                strInit = PI_CnnString
            Else
                strInit = ReadUdl(PI_UdlPath)
                ' ReadUdl returns "" when the file holds only blank, ';' or '[' lines.
                If strInit = "" Then
                    ErrorMessage = "接続設定ファイルに接続文字列がありません。" & vbNewLine & PI_UdlPath
                    Return Com01Def.Com01Err.Err
                End If
            End If

            Dim bldInit As New DbConnectionStringBuilder
            bldInit.ConnectionString = strInit

            Dim objProvider As Object = Nothing
            Dim strProvider As String = ""
            ' With no Provider key, strProvider stays "", and GetFactory treats "" as SqlClient.
            If bldInit.TryGetValue("Provider", objProvider) Then strProvider = CStr(objProvider).Trim
            m_Factory = GetFactory(strProvider)
            If m_Factory Is Nothing Then
                ErrorMessage = "接続設定ファイルのプロバイダが見つかりません。" & vbNewLine & strProvider
                Return Com01Def.Com01Err.Err
            End If

            ' Copying only the listed keys drops Provider and other OLE DB-only keywords that an
            ' ADO.NET connection string would not accept.
            Dim bldCnn As New DbConnectionStringBuilder
            For Each strKey As String In C_CNN_KEYS
                Dim objVal As Object = Nothing
                If bldInit.TryGetValue(strKey, objVal) Then bldCnn(strKey) = objVal
            Next
            ' Applied only when the .udl sets no Connect Timeout of its own.
            If Not bldCnn.ContainsKey("Connect Timeout") Then bldCnn("Connect Timeout") = Com01Def.C_cnnTimeout
            m_CnnString = bldCnn.ConnectionString

            Dim objDb As Object = Nothing
            ' DatabaseNm becomes "" when no Initial Catalog is given.
            DatabaseNm = If(bldCnn.TryGetValue("Initial Catalog", objDb), CStr(objDb), "")
            Dim objSrc As Object = Nothing
            ' The host suffix decides Cloud: "tcp:x.database.windows.net,1433" gives Cloud, while
            ' "SERVER01\SQLEXPRESS" gives Local.
            If bldCnn.TryGetValue("Data Source", objSrc) AndAlso CStr(objSrc).ToLowerInvariant.Contains(".database.windows.net") Then
                m_DBServerFl = Com01Def.genmDBServerFl.Cloud
            Else
                m_DBServerFl = Com01Def.genmDBServerFl.Local
            End If

            '接続確認
            Dim cnn As DbConnection = OpenCnn()
            ' One open and close proves the settings. Any failure here, including SET
            ' LOCK_TIMEOUT, jumps to Catch with m_OpenSuccessed still False, but m_Factory and
            ' m_CnnString keep the new values.
            CloseCnn(cnn)
            m_OpenSuccessed = True
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' The message is both logged and kept in ErrorMessage for the caller.
            ErrorMessage = "データベースに接続できませんでした。" & vbNewLine & ex.Message
            WriteErrLog(ErrorMessage)
            Return Com01Def.Com01Err.Err
        End Try

    End Function

    ''' <summary>.udl（[oledb] 行、コメント行、接続文字列。UTF-16 LE（BOM 付き）または UTF-8/ANSI）の接続文字列</summary>
    Private Function ReadUdl(ByVal PI_UdlPath As String) As String
        ' A missing or unreadable file throws here and ends up in SetConnectionString's Catch as a
        ' connection failure.
        Dim bytData() As Byte = File.ReadAllBytes(PI_UdlPath)
        Dim strText As String
        ' BOMs are checked before the zero-byte guess, so a marked file never falls through to the
        ' heuristic.
        If bytData.Length >= 2 AndAlso bytData(0) = &HFF AndAlso bytData(1) = &HFE Then
            strText = Encoding.Unicode.GetString(bytData, 2, bytData.Length - 2)
        ElseIf bytData.Length >= 3 AndAlso bytData(0) = &HEF AndAlso bytData(1) = &HBB AndAlso bytData(2) = &HBF Then
            strText = Encoding.UTF8.GetString(bytData, 3, bytData.Length - 3)
        ElseIf bytData.Length >= 2 AndAlso bytData(1) = 0 Then
            strText = Encoding.Unicode.GetString(bytData)
        Else
            ' Anything else is read as UTF-8, and ANSI text made only of ASCII characters reads
            ' the same.
            strText = Encoding.UTF8.GetString(bytData)
        End If
        ' CR and LF are split separately and empty entries are dropped, so a CRLF pair yields no
        ' blank line.
        For Each strLine As String In strText.Split({vbCr, vbLf}, StringSplitOptions.RemoveEmptyEntries)
            Dim strWk As String = strLine.Trim
            If strWk = "" OrElse strWk.StartsWith(";") OrElse strWk.StartsWith("[") Then Continue For
            ' Only the first remaining line is used, and any later lines are ignored.
            Return strWk
        Next
        Return ""
    End Function

    ''' <summary>Provider= の名前から ADO.NET のプロバイダを得る</summary>
    Private Function GetFactory(ByVal PI_Provider As String) As DbProviderFactory
        ' Upper-casing makes the prefix test ignore case, so "msoledbsql" also maps to SqlClient.
        Dim strUpper As String = PI_Provider.ToUpperInvariant
        If strUpper = "" OrElse strUpper.StartsWith("SQLOLEDB") OrElse strUpper.StartsWith("SQLNCLI") OrElse strUpper.StartsWith("MSOLEDBSQL") Then
            Return System.Data.SqlClient.SqlClientFactory.Instance
        End If
        ' With throwOnError False, an unknown name returns Nothing instead of throwing. Types
        ' outside the loaded assemblies need an assembly-qualified name to be found.
        Dim typFactory As Type = Type.GetType(PI_Provider, False)
        If typFactory IsNot Nothing Then
            ' The field is checked before the property. A type with neither, or whose Instance is
            ' not a DbProviderFactory, yields Nothing, which SetConnectionString reports as
            ' provider not found.
            Dim fld As Reflection.FieldInfo = typFactory.GetField("Instance", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If fld IsNot Nothing Then Return TryCast(fld.GetValue(Nothing), DbProviderFactory)
            Dim prp As Reflection.PropertyInfo = typFactory.GetProperty("Instance", Reflection.BindingFlags.Public Or Reflection.BindingFlags.Static)
            If prp IsNot Nothing Then Return TryCast(prp.GetValue(Nothing, Nothing), DbProviderFactory)
            Return Nothing
        End If
        ' Names that are not types, such as an invariant name, go to the registered factories. An
        ' unregistered name throws, so it surfaces as a connection error rather than provider not
        ' found.
        Return DbProviderFactories.GetFactory(PI_Provider)
    End Function

    '=================================================================================
    '機能      :SELECT 文を実行して結果を PO_Ds に読み込む
    '引数      :PI_TableNm  読み込むテーブル名（"" のとき既定の名前。既にあれば行を追加する）
    '           PI_Params   SQL の @p0, @p1 … に渡す値
    '返り値    :Ok / Inv（該当データ無し） / LockErr / Err
    '=================================================================================
    Public Function ExecuteAdapter(ByVal PI_Sql As String, ByRef PO_Ds As DataSet, Optional ByVal PI_TableNm As String = "") As Com01Def.Com01Err
        Return ExecuteAdapter(PI_Sql, PO_Ds, PI_TableNm, New Object() {})
    End Function

    Public Function ExecuteAdapter(ByVal PI_Sql As String, ByRef PO_Ds As DataSet, ByVal PI_TableNm As String, ByVal ParamArray PI_Params() As Object) As Com01Def.Com01Err

        Dim cnn As DbConnection = Nothing
        Dim intCnt As Integer

        ErrorMessage = ""
        ' ByRef lets a caller passing Nothing get the new DataSet back.
        If PO_Ds Is Nothing Then PO_Ds = New DataSet

        Try
            cnn = OpenCnn()
            Using cmd As DbCommand = NewCommand(cnn, PI_Sql, PI_Params)
                Dim adp As DbDataAdapter = m_Factory.CreateDataAdapter()
                adp.SelectCommand = cmd
                If PI_TableNm = "" Then
                    ' Fill returns only the rows this query added, so Inv means this SELECT
                    ' returned none, even when PO_Ds already held rows.
                    intCnt = adp.Fill(PO_Ds)
                Else
                    intCnt = adp.Fill(PO_Ds, PI_TableNm)
                End If
            End Using
            If intCnt = 0 Then Return Com01Def.Com01Err.Inv
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            Return SqlError(ex, PI_Sql)
        Finally
            ' CloseCnn closes a per-call connection but leaves the transaction's connection open.
            CloseCnn(cnn)
        End Try

    End Function

    '=================================================================================
    '機能      :更新系の SQL を実行する
    '引数      :PO_Count  処理件数
    '           PI_Params SQL の @p0, @p1 … に渡す値
    '返り値    :Ok / PrKeyErr（キー重複） / LockErr（ロックタイムアウト） / Err
    '=================================================================================
    Public Function RunSql(ByVal PI_Sql As String, Optional ByRef PO_Count As Integer = 0) As Com01Def.Com01Err
        Return RunSql(PI_Sql, PO_Count, New Object() {})
    End Function

    Public Function RunSql(ByVal PI_Sql As String, ByRef PO_Count As Integer, ByVal ParamArray PI_Params() As Object) As Com01Def.Com01Err

        Dim cnn As DbConnection = Nothing

        ErrorMessage = ""
        ' Cleared before Try, so every error return reports 0 rows.
        PO_Count = 0

        Try
            cnn = OpenCnn()
            Using cmd As DbCommand = NewCommand(cnn, PI_Sql, PI_Params)
                PO_Count = cmd.ExecuteNonQuery()
            End Using
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            Return SqlError(ex, PI_Sql)
        Finally
            CloseCnn(cnn)
        End Try

    End Function

    ''' <summary>トランザクション開始（Commit/RollBack まで接続を保持する）</summary>
    Public Function BeginTrans() As Com01Def.Com01Err

        ErrorMessage = ""
        ' Only one transaction per instance, and a second BeginTrans leaves the first untouched.
        If m_Trn IsNot Nothing Then
            ErrorMessage = "トランザクションは既に開始されています。"
            Return Com01Def.Com01Err.Err
        End If

        Try
            ' m_Cnn must be set before m_Trn, because OpenCnn returns m_Cnn only once m_Trn is
            ' non-Nothing.
            m_Cnn = OpenCnn()
            m_Trn = m_Cnn.BeginTransaction()
            Return Com01Def.Com01Err.Ok

        Catch ex As Exception
            ' Closes the connection opened above if BeginTransaction failed, so m_Cnn and m_Trn
            ' both return to Nothing.
            EndTrans()
            Return SqlError(ex, "BEGIN TRANSACTION")
        End Try

    End Function

    ''' <summary>コミット</summary>
    Public Function Commit() As Com01Def.Com01Err

        ErrorMessage = ""
        ' With no transaction open this returns Ok without doing anything.
        If m_Trn Is Nothing Then Return Com01Def.Com01Err.Ok
        Try
            m_Trn.Commit()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SqlError(ex, "COMMIT TRANSACTION")
        Finally
            ' Runs even when Commit fails, so a RollBack afterwards finds no transaction and
            ' returns Ok.
            EndTrans()
        End Try

    End Function

    ''' <summary>ロールバック</summary>
    Public Function RollBack() As Com01Def.Com01Err

        ErrorMessage = ""
        If m_Trn Is Nothing Then Return Com01Def.Com01Err.Ok
        Try
            m_Trn.Rollback()
            Return Com01Def.Com01Err.Ok
        Catch ex As Exception
            Return SqlError(ex, "ROLLBACK TRANSACTION")
        Finally
            ' Drops the transaction and its connection whether or not Rollback succeeded.
            EndTrans()
        End Try

    End Function

    '=================================================================================
    '機能      :サーバーの現在日時
    '引数      :PI_DateOnly  True: "yyyyMMdd"  False: "yyyy/MM/dd HH:mm:ss"
    '返り値    :日時の文字列（取得できないとき ""）
    '=================================================================================
    Public Function GetSvrTime(Optional ByVal PI_DateOnly As Boolean = False) As String

        Dim cnn As DbConnection = Nothing

        ErrorMessage = ""
        Try
            cnn = OpenCnn()
            Dim dtmSvr As DateTime
            ' The time comes from the server's clock, not this machine's. Inside a transaction it
            ' runs on the transaction's connection.
            Using cmd As DbCommand = NewCommand(cnn, "SELECT GETDATE()")
                dtmSvr = CDate(cmd.ExecuteScalar())
            End Using
            If PI_DateOnly Then
                ' InvariantInfo keeps "/" and ":" literal whatever the current culture is.
                Return dtmSvr.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            End If
            Return dtmSvr.ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo)

        Catch ex As Exception
            ' The error is kept in ErrorMessage and the log, but the caller sees only "".
            SqlError(ex, "SELECT GETDATE()")
            Return ""
        Finally
            CloseCnn(cnn)
        End Try

    End Function

    ''' <summary>切断（トランザクション中ならロールバックする）</summary>
    Public Sub Close()
        ' Rollback errors are ignored so that EndTrans still releases the connection. m_Factory
        ' stays set, so per-call queries still work after Close.
        If m_Trn IsNot Nothing Then
            Try
                m_Trn.Rollback()
            Catch ex As Exception
            End Try
        End If
        EndTrans()
    End Sub

    ''' <summary>
    ''' Dispose only ends an open transaction, because per-call connections are already closed by
    ''' each method.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        Close()
    End Sub

    '---------------------------------------------------------------------------------
    ' 接続
    '---------------------------------------------------------------------------------
    Private Function OpenCnn() As DbConnection
        ' Inside a transaction the same open connection is reused, and SET LOCK_TIMEOUT is not run
        ' again.
        If m_Trn IsNot Nothing Then Return m_Cnn
        If m_Factory Is Nothing Then Throw New InvalidOperationException("接続設定が行われていません。")
        Dim cnn As DbConnection = m_Factory.CreateConnection()
        Try
            cnn.ConnectionString = m_CnnString
            cnn.Open()
            Using cmd As DbCommand = cnn.CreateCommand()
                ' SET LOCK_TIMEOUT holds per session, so it runs on each new connection. A blocked
                ' statement then fails with error 1222, which SqlError maps to LockErr.
                cmd.CommandText = "SET LOCK_TIMEOUT " & Com01Def.C_lockTimeout.ToString
                cmd.ExecuteNonQuery()
            End Using
        Catch
            ' The half-opened connection is disposed before the exception is rethrown to the
            ' caller's Catch.
            cnn.Dispose()
            Throw
        End Try
        Return cnn
    End Function

    Private Sub CloseCnn(ByVal PI_Cnn As DbConnection)
        ' Nothing (when OpenCnn threw) and the transaction's connection are both skipped.
        If PI_Cnn Is Nothing OrElse PI_Cnn Is m_Cnn Then Return
        PI_Cnn.Close()
        PI_Cnn.Dispose()
    End Sub

    Private Sub EndTrans()
        ' The transaction is disposed before its connection is closed.
        If m_Trn IsNot Nothing Then m_Trn.Dispose()
        m_Trn = Nothing
        If m_Cnn IsNot Nothing Then
            m_Cnn.Close()
            m_Cnn.Dispose()
        End If
        m_Cnn = Nothing
    End Sub

    Private Function NewCommand(ByVal PI_Cnn As DbConnection, ByVal PI_Sql As String, ByVal ParamArray PI_Params() As Object) As DbCommand
        Dim cmd As DbCommand = PI_Cnn.CreateCommand()
        cmd.CommandText = PI_Sql
        cmd.CommandTimeout = Com01Def.C_sqlTimeout
        ' A command on the transaction's connection must carry that transaction to run on it.
        If PI_Cnn Is m_Cnn Then cmd.Transaction = m_Trn
        For ii As Integer = 0 To PI_Params.Length - 1
            Dim prm As DbParameter = cmd.CreateParameter()
            ' Names follow list position, so the caller's SQL must number placeholders in the same
            ' order as the values.
            prm.ParameterName = "@p" & ii.ToString
            ' Nothing becomes DBNull.Value so that it is sent as SQL NULL.
            prm.Value = If(PI_Params(ii), DBNull.Value)
            cmd.Parameters.Add(prm)
        Next
        Return cmd
    End Function

    '---------------------------------------------------------------------------------
    ' エラー
    '---------------------------------------------------------------------------------
    ''' <summary>サーバーのエラー番号を Com01Err に置き換え、ErrorMessage とログに残す</summary>
    Private Function SqlError(ByVal PI_Ex As Exception, ByVal PI_Sql As String) As Com01Def.Com01Err
        Dim intNumber As Integer = ErrorNumber(PI_Ex)
        ErrorMessage = PI_Ex.Message
        ' The log line holds the error number and the SQL text, but not the parameter values.
        WriteErrLog("[" & intNumber.ToString & "] " & PI_Ex.Message & vbNewLine & PI_Sql)
        Select Case intNumber
            ' Error number 0 (no Number found) falls to Case Else and becomes Err.
            Case 2627, 2601     'PRIMARY KEY / UNIQUE KEY 重複
                Return Com01Def.Com01Err.PrKeyErr
            Case 1222, 1205     'ロックタイムアウト / デッドロック
                Return Com01Def.Com01Err.LockErr
            Case Else
                Return Com01Def.Com01Err.Err
        End Select
    End Function

    ''' <summary>例外（SqlException など）の Number。無いときは 0</summary>
    Private Shared Function ErrorNumber(ByVal PI_Ex As Exception) As Integer
        Dim ex As Exception = PI_Ex
        While ex IsNot Nothing
            ' Reflection reads Number from any provider's exception that has an Integer Number,
            ' checking each InnerException in turn. A Number of another type is skipped.
            Dim prp As Reflection.PropertyInfo = ex.GetType.GetProperty("Number")
            If prp IsNot Nothing AndAlso prp.PropertyType Is GetType(Integer) Then Return CInt(prp.GetValue(ex, Nothing))
            ex = ex.InnerException
        End While
        Return 0
    End Function

    Private Sub WriteErrLog(ByVal PI_Message As String)
        Try
            ' An empty m_logDir turns logging off.
            If m_logDir = "" Then Exit Sub
            Directory.CreateDirectory(m_logDir)
            ' The file name changes each month, so each month's errors collect in one file.
            Dim strFile As String = Path.Combine(m_logDir, C_ERR_LOG_PREFIX & "_" & Now.ToString("yyyyMM", Globalization.DateTimeFormatInfo.InvariantInfo) & ".log")
            ' True appends to the existing file.
            Using sw As New StreamWriter(strFile, True)
                sw.WriteLine("<" & Now.ToString("yyyy/MM/dd HH:mm:ss", Globalization.DateTimeFormatInfo.InvariantInfo) & "> " & PI_Message)
            End Using
        Catch ex As Exception
        End Try
    End Sub

End Class
