Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 奉行仕訳作成（F22）の起動モジュール
'**              FkHb_F22.exe 会社コード 担当者コード 端末ID 端末名称 で起動し、FRM_F22_001 を表示する。
'*******************************************************************************
Module MDL_F22_Main

    Private Const C_MSGBOX_TITLE As String = "奉行仕訳作成"

    ''' <summary>
    ''' Set in Main and held for the whole run, so a second copy started with the same mutex name
    ''' sees it as taken.
    ''' </summary>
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
            ' The name joins the folder and the exe name and drops every backslash, so copies
            ' installed in different folders get different names and do not block each other.
            strAppName = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' A wait of 0 returns at once. False means another process already owns the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Exit Try goes straight to Finally with bMutexWaiting still False, so a mutex
                ' this process never acquired is not released.
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_APPID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            'フォームを生成 メニューから呼ばれます。
            Dim objFrm As New FRM_F22_001()
            ' A form that set DialogResult to Abort while being built is disposed without running.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            ' Reached only when nothing threw. After an exception this call is skipped.
            FK01_Finalize()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf _
                  & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            ' Any message from FK01_Initialize or from the Catch block is shown once here, before
            ' the mutex is released.
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
