''' <summary>
''' X01 For弥生SDK (035): started with company, terminal, kind and output file, it opens the accounting data
''' that C15_UNYO's YAYOI_* settings name (a data set of the SDK stand-in in a folder the test makes) and
''' writes the sub-accounts of an account (kind 0) or the journal-import path (kind 1); errors go to
''' ErrLog\&lt;terminal&gt;\Com01Err_yyyyMM.log.
''' </summary>
<Collection("db")>
Public Class X01Tests
    Implements IDisposable

    ''' <summary>
    ''' A GUID gives each test instance its own folder for the data set and the output files.
    ''' Dispose deletes it recursively.
    ''' </summary>
    Private ReadOnly m_Dir As String = IO.Path.Combine(IO.Path.GetTempPath(), "x01_" & Guid.NewGuid.ToString("N"))
    ''' <summary>
    ''' ZTX01 is the terminal code passed to X01, and the log file name carries the current year and
    ''' month.
    ''' </summary>
    Private ReadOnly m_Log As String = IO.Path.Combine(FK01.gstrLogDirNm, "ZTX01", "Com01Err_" & Today.ToString("yyyyMM") & ".log")

    Public Sub New(ByVal fx As DbFixture)
        IO.Directory.CreateDirectory(m_Dir)
        IO.Directory.CreateDirectory(IO.Path.GetDirectoryName(m_Log))
        ' The file name matches YAYOI_DATA_NM. Only account 135 has sub-accounts, so account 500
        ' can be used for the empty case.
        IO.File.WriteAllText(IO.Path.Combine(m_Dir, "テスト商事.kaikei"),
                             "[Users]" & vbLf & "経理=pass1" & vbLf &
                             "[Accounts]" & vbLf & "100=現金,0" & vbLf & "135=売掛金,0" & vbLf & "500=売上高,1" & vbLf &
                             "[SubAccounts]" & vbLf & "135-1=得意先Ａ" & vbLf & "135-2=得意先Ｂ" & vbLf &
                             "[Import]" & vbLf & "Folder=C:\Yayoi\Import\" & vbLf & "File=SIWAKE.txt" & vbLf)
        ' These rows have empty PG_ID and TAN_CD. The folder is passed as a parameter, and Dispose
        ' removes every YAYOI key.
        DbFixture.Exec("INSERT INTO C15_UNYO (KAISYA_CD, PG_ID, TAN_CD, UNYO_KEY, UNYO_VAL) VALUES " &
                       "('0001', '', '', 'YAYOI_KEISIKI', '2'), ('0001', '', '', 'YAYOI_FOLDER', @p0), ('0001', '', '', 'YAYOI_DATA_NM', 'テスト商事'), " &
                       "('0001', '', '', 'YAYOI_USER_NM', '経理'), ('0001', '', '', 'YAYOI_PASSWORD', 'pass1')", m_Dir)
    End Sub

    Public Sub Dispose() Implements IDisposable.Dispose
        DbFixture.Exec("DELETE FROM C15_UNYO WHERE KAISYA_CD = '0001' AND UNYO_KEY LIKE 'YAYOI%'")
        IO.Directory.Delete(m_Dir, True)
        IO.Directory.Delete(IO.Path.GetDirectoryName(m_Log), True)
    End Sub

    'Bin\X01.exe をこの引数で起動する（呼出し元と同じく別プロセスで、テストを動かしているランタイムの下で）
    Private Shared Sub StartX01(ByVal ParamArray PI_Args() As String)
        ' X01.exe is the first argument to the current process's executable, and each argument is
        ' quoted so that paths with spaces stay whole.
        Dim strArgs As String = """" & IO.Path.Combine(AppDomain.CurrentDomain.BaseDirectory, "X01.exe") & """"
        For Each strArg As String In PI_Args
            strArgs &= " """ & strArg & """"
        Next
        Dim psi As New ProcessStartInfo(Process.GetCurrentProcess().MainModule.FileName, strArgs) With {.UseShellExecute = False}
        Using prc As Process = Process.Start(psi)
            ' Fails if X01 runs longer than 60 seconds. The exit code is not checked; the tests
            ' judge by the output file and the log.
            Assert.True(prc.WaitForExit(60000))
        End Using
    End Sub

    Private Function Run(ByVal PI_Kind As String, ByVal ParamArray PI_Args() As String) As String
        ' Deleting the old output first means a Nothing result shows that X01 wrote no file at
        ' all.
        Dim strOut As String = IO.Path.Combine(m_Dir, "out.txt")
        IO.File.Delete(strOut)
        StartX01({"0001", "ZTX01", PI_Kind, strOut}.Concat(PI_Args).ToArray)
        Return If(IO.File.Exists(strOut), IO.File.ReadAllText(strOut, Text.Encoding.GetEncoding("shift_jis")), Nothing)
    End Function

    '処理区分 0 は科目の補助科目を1行ずつ、1 は仕訳インポートのフォルダ\ファイルを書く
    <Fact>
    Public Sub Main_WritesTheSubAccountsAndTheImportPath()
        ' 売掛金 maps to 135, whose two sub-accounts come back one per line. The split accepts both
        ' CRLF and LF.
        Assert.Equal({"得意先Ａ", "得意先Ｂ"}, Run("0", "売掛金").Split({vbCrLf, vbLf}, StringSplitOptions.RemoveEmptyEntries))
        ' Kind 1 writes the Import Folder and File values joined together.
        Assert.Equal("C:\Yayoi\Import\SIWAKE.txt", Run("1").Trim)
        Assert.False(IO.File.Exists(m_Log))
    End Sub

    '補助科目の無い科目: 空のファイルを書き、そのことをログに残す
    <Fact>
    Public Sub Main_LogsAnAccountWithoutSubAccounts()
        ' The file exists but is empty, so the result is "" and not Nothing.
        Assert.Equal("", Run("0", "売上高"))
        Assert.Contains("売上高に指定されている勘定科目の補助科目は弥生会計に１つも登録されていません", IO.File.ReadAllText(m_Log))
    End Sub

    '出力ファイルが書けないとき: その理由をログに残す
    <Fact>
    Public Sub Main_LogsAFileThatCannotBeWritten()
        ' The folder "none" is never created, so writing the output fails, and the log names the
        ' WriteSDKPath step.
        StartX01("0001", "ZTX01", "1", IO.Path.Combine(m_Dir, "none", "out.txt"))
        Assert.Contains("WriteSDKPath", IO.File.ReadAllText(m_Log))
    End Sub

End Class
