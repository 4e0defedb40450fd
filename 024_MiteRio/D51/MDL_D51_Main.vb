Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 棚卸（D51）の起動モジュール
'**              FkHb_D51.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、棚卸画面（FRM_D51_001）を表示する。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' Holds the entry point, the shared count conditions and the mutex that keeps one copy running per
''' install folder.
''' </summary>
Module MDL_D51_Main

    Private Const C_MSGBOX_TITLE As String = "棚卸"
    Private Const C_PG_ID As String = "D51"

    ''' <summary>棚卸の条件（MDL_D51_001 が読む。画面が設定する）</summary>
    Public m_Joken As MDL_D51_001.Joken

    ''' <summary>
    ''' Lives for the whole run; it is released in Finally only after this process has acquired it.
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
            ' Backslashes are stripped because they mark a namespace in a mutex name; "C:\App"
            ' plus FkHb_D51.exe becomes "C:AppFkHb_D51.exe".
            strAppName = Replace(Global.My.Application.Info.DirectoryPath & Global.My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' WaitOne with a timeout of 0 returns at once, and False means another copy owns the
            ' mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' bMutexWaiting is still False here, so Finally does not try to release a mutex it
                ' does not own.
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' Assigned before initialization and before the form's Load passes it to
            ' FK01_UpdateActivePG.
            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Dim objFrm As New FRM_D51_001()
            ' An Abort result set during construction means the form is disposed and never shown.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            ' Skipped whenever initialization fails or an exception is thrown.
            FK01_Finalize()

        Catch ex As Exception
            ' The stack trace is made here, so frame 0 is always Main rather than where the error
            ' happened.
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
