Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 売上消込（D16）の起動モジュール
'**              FkHb_D16.exe 会社コード 担当者コード 端末ID 端末名称 [入金データNo]
'**              で起動し、売上消込画面（FRM_D16_001）を表示する。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' Holds only the entry point and the mutex that limits this program to one running copy per
''' install folder.
''' </summary>
Module MDL_D16_Main

    Private Const C_MSGBOX_TITLE As String = "売上消込"
    Private Const C_PG_ID As String = "D16"

    ''' <summary>
    ''' Kept at module level so the mutex object stays referenced for as long as the form runs; Main
    ''' releases it in Finally only when WaitOne actually acquired it.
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
            ' The install folder path is joined directly to the exe name, and backslashes are
            ' removed because Windows reads a backslash in a mutex name as a namespace prefix, so
            ' C:\App with FkHb_D16 gives "C:AppFkHb_D16.exe"; copies in different folders get
            ' different names and can run side by side.
            strAppName = Replace(Global.My.Application.Info.DirectoryPath & Global.My.Application.Info.AssemblyName & ".exe", "\", "")
            m_mutex = New System.Threading.Mutex(False, strAppName)

            ' A timeout of 0 tests ownership without blocking; False means another process already
            ' holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE _
                                , MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Application.Exit()
                ' Leaves with bMutexWaiting still False, so Finally does not call ReleaseMutex on
                ' a mutex this process never acquired, which would throw.
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            'クラスの初期処理
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            '消込の読み書きは入金クラスを通す
            m_clsNyk = New CLS_D71_Nyk(gcnnMain)

            Dim objFrm As New FRM_D16_001()
            ' The check comes right after construction: a form that ends up with Abort is disposed
            ' without ever running a message loop.
            If objFrm.DialogResult = DialogResult.Abort Then
                objFrm.Dispose()
            Else
                Application.Run(objFrm)
            End If

            ' Reached only when the form closes normally; it is skipped when initialization fails
            ' or an exception is thrown.
            FK01_Finalize()

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, so the message names this entry point
            ' rather than the method that threw.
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
