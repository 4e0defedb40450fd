' Starts the M021 program and supplies helpers that the rest of it shares. Main allows one running
' copy through a named mutex, initialises FK01, shows FRM_M021_001 and finalises FK01 after the
' form closes. The read-only properties pass straight through to FK01 globals, so every caller
' sees the same connection, company code and operator code. The remaining routines show an
' exception together with its origin, read or write Unyo values keyed by program ID and key, and
' strip slashes from a value.
Option Strict On
Option Explicit On

Imports FarPoint.Win.Spread
Imports System.Data.SqlClient

Module MDL_M021_Main

    'マルチスレッド2重起動チェック用Mutex
    Private m_mutex As System.Threading.Mutex    '2010/01/10

    ''' <summary>
    ''' Returns FK01.gcnnMain, the same connection that M021_Update runs its transaction on.
    ''' </summary>
    Public ReadOnly Property MyDbManager() As Com01
        Get
            Return FK01.gcnnMain
        End Get
    End Property

    ''' <summary>
    ''' Writing this sets the shared FK01.gstrPgID, not a field of this module.
    ''' </summary>
    Public Property ProgramId() As String
        Get
            Return FK01.gstrPgID
        End Get
        Set(ByVal value As String)
            FK01.gstrPgID = value
        End Set
    End Property

    Public ReadOnly Property PgParam() As String()
        Get
            Return FK01.gstrAddParam
        End Get
    End Property

    Public ReadOnly Property ExeFilePath() As String
        Get
            Return FK01.gstrExeDirNm
        End Get
    End Property

    Public ReadOnly Property KaiCd() As String
        Get
            Return FK01.gstrKaiCd
        End Get
    End Property

    Public ReadOnly Property KaiRyk() As String
        Get
            Return FK01.gstrKaiRyk
        End Get
    End Property

    Public ReadOnly Property IniFilePath() As String
        Get
            Return FK01.gstrMyPgIniFullPath
        End Get
    End Property

    Public ReadOnly Property TantoPcId() As String
        Get
            Return FK01.gstrTanmatu
        End Get
    End Property

    Public ReadOnly Property TantoPcNm() As String
        Get
            Return FK01.gstrTanmatuName
        End Get
    End Property

    Public ReadOnly Property InputManCd() As String
        Get
            Return FK01.gstrInpMan
        End Get
    End Property

    '2010/01/12 売得意先システムコード追加-----------------------------------------------------------
    Public ReadOnly Property TokuSysCd() As String
        Get
            ' Both system-code properties return the same fixed value.
            Return "99999999999999"
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------

    '2010/01/12 売行き集計メニュー追加　M204-----------------------------------------------------------
    Public ReadOnly Property SiireSysCd() As String
        Get
            Return "99999999999999"
        End Get
    End Property
    '-------------------------------------------------------------------------------------------------


    Public Sub Main()

        Dim dbError As Integer      'エラーコード保持用
        Dim MsgStr As String = String.Empty     'メッセージ保持用
        Dim rtnFlg As Boolean   '2010/01/10

        '○Mutexオブジェクト作成（Mutex名は実行モジュールのパスから\を除去）
        Dim strModName As String = String.Empty

        '---------------------------------------------------------------------
        'プログラム二重起動チェック

        rtnFlg = False   '2010/01/10

        Try
            rtnFlg = False  '2010/01/10
            ' The mutex name is the exe path with every backslash removed, because a backslash in
            ' a mutex name is read as a namespace separator; directory C:\App and assembly M021
            ' give C:AppM021.exe. A copy started from another folder gets another name and is not
            ' blocked.
            strModName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strModName)
            ' WaitOne with timeout 0 returns at once; False means another process already owns the
            ' mutex, so this copy warns and exits.
            If m_mutex.WaitOne(0, False) = False Then
                rtnFlg = False  '2010/01/10
                MessageBox.Show(M021_Const.CMSG_W_PG_LOAD, M021_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' Set only after ownership is gained, so the Finally block releases only a mutex this
            ' process holds; ReleaseMutex on an unowned mutex throws.
            rtnFlg = True   '2010/01/10
            '--------------------------------------------------------------------------------------


            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            '------------------------------------------------------------------
            'プログラムID設定
            ProgramId = M021_Const.CSTR_PG_ID


            '------------------------------------------------------------------
            'イニシャライズ処理確認

            dbError = FK01.FK01_Initialize(True, MsgStr)
            ' Any result other than CINT_RET_EXIST ends the program with the message
            ' FK01_Initialize returned; this exit skips FK01_Finalize, but the Finally block still
            ' releases the mutex.
            If dbError.Equals(M021_Const.CINT_RET_EXIST) = False Then
                MessageBox.Show(MsgStr, M021_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If

            '------------------------------------------------------------------
            'メイン画面表示

            Dim frmMain As New FRM_M021_001
            ' If the form's DialogResult is already Abort right after construction, it is disposed
            ' without being shown.
            If frmMain.DialogResult = System.Windows.Forms.DialogResult.Abort Then
                frmMain.Dispose()
            Else
                Application.Run(frmMain)
            End If

            '------------------------------------------------------------------
            '終了処理

            FK01.FK01_Finalize()

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Exclamation, New StackTrace().GetFrame(0))

        Finally
            '○Mutex解放　2010/01/10
            If rtnFlg = True Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

    '************************
    '関数名    :SetExceptionMsg
    '機能      :例外エラーの際の内容表示
    '返り値    :無し
    '機能説明  :内容をメッセージで表示する
    '************************
    Public Sub SetExceptionMsg(ByVal ex As Exception, ByVal MsgBtn1 As MessageBoxButtons, ByVal MsgIcon As MessageBoxIcon, ByVal sf As StackFrame)
        Dim strMsg As String

        ' The text is the exception message, a blank line, then the type and name of the method in
        ' the given frame; callers pass GetFrame(0) for the method that built the StackTrace and
        ' GetFrame(1) for its caller.
        strMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ReflectedType.ToString & vbCrLf & sf.GetMethod.Name
        MessageBox.Show(strMsg, M021_Const.CSTR_MSGBOX_TITLE, MsgBtn1, MsgIcon)
    End Sub

    ''' <summary>
    ''' 運用情報ファイル取得
    ''' </summary>
    ''' <param name="strKey">引数キー</param>
    ''' <returns>指定パス</returns>
    ''' <remarks>自分の処理IDにて取得する。</remarks>
    Public Function GetUnyoValue(ByVal strKey As String) As String
        ' Returns the value stored for strKey under this program's ID; a failed read returns an
        ' empty string and warns only when FK01 supplied error text, so a failure without error
        ' text is silent.
        Dim strVal As String = String.Empty
        Dim dbErrMsg As String = String.Empty
        Dim dbError As Integer = 0

        Try
            'Unyo=M021_既定値登録
            If FK01.FK01_GetUnyoInfoOne(M021_Const.CSTR_PG_ID, String.Empty, strKey, strVal, dbErrMsg, "", "", "").Equals(M021_Const.CINT_RET_EXIST) = False Then
                If dbErrMsg.Equals(String.Empty) = False Then
                    MessageBox.Show(M021_Const.CMSG_W_DB_UNYO_GET, M021_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return String.Empty
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return strVal
    End Function

    ''' <summary>
    ''' 運用情報ファイル取得
    ''' </summary>
    ''' <param name="strPgId">処理ID</param>
    ''' <param name="strKey">引数キー</param>
    ''' <returns>指定パス</returns>
    ''' <remarks>指定の処理IDにて取得する。</remarks>
    Public Function GetUnyoValue(ByVal strPgId As String, ByVal strKey As String) As String
        ' Same as the one-argument form but reads under strPgId, so values stored by another
        ' program can be read.
        Dim strVal As String = String.Empty
        Dim dbErrMsg As String = String.Empty
        Dim dbError As Integer = 0

        Try
            'Unyo=M021_既定値登録
            If FK01.FK01_GetUnyoInfoOne(strPgId, String.Empty, strKey, strVal, dbErrMsg, "", "", "").Equals(M021_Const.CINT_RET_EXIST) = False Then
                If dbErrMsg.Equals(String.Empty) = False Then
                    MessageBox.Show(M021_Const.CMSG_W_DB_UNYO_GET, M021_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                End If
                Return String.Empty
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
        End Try

        Return strVal
    End Function

    ''' <summary>
    ''' 運用情報ファイル登録
    ''' </summary>
    ''' <param name="strKey">引数キー</param>
    ''' <returns>成否</returns>
    ''' <remarks>自分の処理IDにてファイルに書き込む。</remarks>
    Public Function SetUnyoValue(ByVal strKey As String, ByVal strValue As String) As Boolean
        ' Unlike the reads, any result other than CINT_RET_EXIST shows a warning whatever the
        ' error text, and returns False.
        Dim dbErrMsg As String = String.Empty
        Dim dbError As Integer = 0

        Try
            'Unyo=M021_既定値登録
            'パス取得
            If FK01.FK01_WriteUnyoInfo(M021_Const.CSTR_PG_ID, String.Empty, strKey, strValue, dbErrMsg, True, True, "", "", "").Equals(M021_Const.CINT_RET_EXIST) = False Then
                MessageBox.Show(M021_Const.CMSG_W_DB_UNYO_SET, M021_Const.CSTR_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Return False
            End If

        Catch ex As Exception
            '例外が発生した時の処理
            'エラー内容表示
            SetExceptionMsg(ex, MessageBoxButtons.OK, MessageBoxIcon.Error, New StackTrace().GetFrame(1))
            Return False
        End Try

        Return True

    End Function

    ''' <summary>
    ''' 半角スラッシュ「/」を除外
    ''' </summary>
    Public Function ToReplaceSlash(ByVal objValue As Object) As String
        Dim strOut As String = String.Empty

        ' Trims, then removes every slash, so 12/34 becomes 1234; objValue must not be Nothing,
        ' because ToString is called on it.
        strOut = objValue.ToString.Trim.Replace("/", String.Empty)

        Return strOut
    End Function

End Module
