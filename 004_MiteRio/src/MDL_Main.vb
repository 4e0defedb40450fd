' Entry point that allows one running copy per executable location, then initializes shared
' settings, logs startup and runs the main form. A named mutex is taken without waiting and
' released in Finally only if this run owns it. Any error message gathered along the way is shown
' there too, so every exit path reports it.
Option Strict On
Option Explicit On

Imports System.Threading

Module MDL_Main
    '------------------------------------------------------------
    'メイン処理
    '------------------------------------------------------------
    '============================================================
    '   変数/定数
    '============================================================
    Public Const C_MSGBOX_TITLE As String = "契約更新履歴照会"
    Public Const ProgramId As String = "DR45"
    Private m_mutex As Mutex
    Public g_sMemo As String = ""

    <STAThread>
    Public Sub Main()
        Dim sErrMsg As String = ""              'エラーメッセージエリア

        Dim sMutexName As String
        Dim bApp_Init As Boolean = False

        Try

            'アプリケーションの二重起動を防止
            bApp_Init = False
            ' Mutex名を決める
            sMutexName = Replace(My.Application.Info.DirectoryPath + My.Application.Info.AssemblyName + ".exe", "\", "")
            ' Mutexオブジェクトを作成する
            m_mutex = New Mutex(False, sMutexName)

            ' A zero timeout returns at once: false means another running copy holds the mutex.
            If Not m_mutex.WaitOne(0, False) Then
                bApp_Init = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                'アプリケーションの終了
                Application.Exit()
            Else
                'アプリケーション開始
                bApp_Init = True
                ' ビジュアルスタイルを有効にする
                Application.EnableVisualStyles()
                ' フォームやコントロールの既定テキスト描画プロセッサを設定する
                Application.SetCompatibleTextRenderingDefault(False)

                'グローバル変数の設定
                gstrPgID = ProgramId

                '初期処理
                If FK01_Initialize(True, sErrMsg) <> 0 Then
                    ' Finally still runs and releases the mutex, but FK01_Finalize is skipped.
                    Return
                End If

                '操作ログ書き込み
                Call FK01_WriteOpeLog("起動", "")

                Dim mainForm As New ContractHistoryForm
                ' A form whose DialogResult is already Abort after construction is disposed
                ' without being run.
                If Not mainForm.DialogResult = DialogResult.Abort Then
                    Application.Run(mainForm)
                Else
                    mainForm.Dispose()
                End If

                '終了処理
                Call FK01_Finalize()
            End If


        Catch ex As Exception
            'エラー時の処理
            Dim st As StackTrace = New StackTrace()
            ' Frame 0 of a new StackTrace is Main itself, not the method that threw.
            Dim sf As Diagnostics.StackFrame = st.GetFrame(0)

            sErrMsg = ex.Message & vbCrLf & vbCrLf & sf.GetMethod.ToString

            ' Leaving here still runs Finally, which shows the message.
            Exit Sub

        Finally

            ' アプリケーションエラー終了の場合
            If sErrMsg <> "" Then
                MessageBox.Show(sErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'この時点で確実にリリースする・bApp_Initが真であることを確認
            If bApp_Init Then

                ' bApp_Init is true only after WaitOne succeeded, so only the owning thread
                ' releases.
                m_mutex.ReleaseMutex()

            End If

        End Try


    End Sub

End Module
