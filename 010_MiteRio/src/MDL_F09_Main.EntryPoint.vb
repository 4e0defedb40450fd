Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 与信限度額自動更新（F09）の起動モジュール
'**              FkHb_F09.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、JikkoYosinGendoUpdate を実行して結果を表示する（画面なし）。
'*******************************************************************************
Partial Module MDL_F09_Main

    '***************************************************************************
    '*              定数定義
    '***************************************************************************
    Public Const C_MSGBOX_TITLE As String = "与信限度額自動更新"
    ''' <summary>
    ''' Assigned to gstrPgID before FK01_Initialize.
    ''' </summary>
    Public Const C_PG_ID As String = "F09"

    Private m_mutex As System.Threading.Mutex

    ''' <summary>
    ''' エントリーポイント
    ''' </summary>
    Public Sub Main()

        Dim strErrMsg As String = ""
        Dim bMutexWaiting As Boolean = False

        Try
            'アプリケーションの2重起動をチェック
            Dim strAppName As String
            ' Folder path and exe name with backslashes removed, so the duplicate-start check
            ' applies per install folder.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' With a zero timeout, a second start is told at once and leaves through Finally
            ' without releasing a mutex it never owned.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Try
            End If
            ' Marks ownership so Finally releases only what this process acquired.
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            '与信限度額の更新
            If JikkoYosinGendoUpdate(strErrMsg) = 0 Then
                ' Shown only on a 0 return; otherwise Finally shows the text JikkoYosinGendoUpdate
                ' left in strErrMsg.
                MessageBox.Show("与信限度額の更新が終了しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            End If

            ' Skipped when initialization fails or an exception is thrown.
            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main, not the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            'エラーメッセージを表示
            If strErrMsg <> "" Then
                ' Reached for initialization errors, update errors and exceptions alike; an empty
                ' message means success or a refused second start.
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            'ミューテックスを解放
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
