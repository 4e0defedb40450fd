Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : FB入金インポート（D73）の起動モジュール
'**              FkHb_D73.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、FB入金インポート画面（FRM_D73_001）を表示する。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' Main runs the FB deposit import screen as a single instance. It sets up the shared classes first
''' and always releases the mutex it acquired.
''' </summary>
Module MDL_D73_Main

    Private Const C_MSGBOX_TITLE As String = "FB入金インポート"
    Private Const C_PG_ID As String = "D73"

    ''' <summary>回収年月（MDL_D73_001 が定期売上オプションのとき請求額を読むのに使う。画面が設定する）</summary>
    Public m_Joken As MDL_D73_001.Joken
    ''' <summary>FBファイル読込の処理中表示（画面が読込の間だけ作る）</summary>
    Public m_frmSyori As FRM_COM09_001

    ''' <summary>
    ''' A named mutex that blocks a second copy from running. It is held from a successful WaitOne
    ''' until the Finally in Main.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        ' This is set True only after the mutex was acquired. Finally then releases only a mutex
        ' this process owns, since ReleaseMutex throws otherwise.
        Dim bMutexWaiting As Boolean = False

        Try
            'アプリケーションの2重起動をチェック
            Dim strAppName As String
            ' The mutex name is the folder path joined to the exe name, with every backslash
            ' removed. For example, "C:\App" plus "X.exe" becomes "C:AppX.exe".
            strAppName = Replace(Global.My.Application.Info.DirectoryPath & Global.My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' A zero timeout returns at once. False means another process already holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Finally still runs after this, but it releases nothing because bMutexWaiting is
                ' still False.
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            'FBデータの請求先・口座・和暦の変換と入金伝票の作成に使うクラス
            m_clsToksk = New CLS_M32_Toksk(gcnnMain)
            m_clsKoza = New CLS_M24_Koza(gcnnMain)
            m_clsNengo = New CLS_C21_Nengo(gcnnMain)
            m_clsNyk = New CLS_D71_Nyk(gcnnMain)

            Dim objFrm As New FRM_D73_001()
            ' Abort is read right after construction, so the form is disposed without ever being
            ' shown.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 is Main itself, so the message names Main rather than the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
End Namespace
