Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 回収予定表（LU20）の起動モジュール
'**              FkHb_LU20.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、回収予定表画面（FRM_LU20_001）を表示する。
'*******************************************************************************
Module MDL_LU20_Main

    Private Const C_MSGBOX_TITLE As String = "回収予定表"
    ''' <summary>
    ''' Set into gstrPgID before FK01_Initialize runs.
    ''' </summary>
    Private Const C_PG_ID As String = "LU20"

    ''' <summary>抽出条件（MDL_LU20_001 が読む。画面と詳細設定が設定する）</summary>
    Public m_Joken As MDL_LU20_001.Joken
    ''' <summary>検索結果（担当者ごとの表）</summary>
    Public m_ds As DataSet
    ''' <summary>検索・印刷中の進捗画面</summary>
    Public m_frmSyori As FRM_COM09_001 = Nothing

    ''' <summary>
    ''' Named mutex used only to block a second running copy; Main takes it and Finally releases it.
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
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' A zero timeout tests the mutex without waiting; False means another copy owns it.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            bMutexWaiting = True

            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            ' Using disposes the form on both paths, including when the form is not run because
            ' its DialogResult is already Abort after construction.
            Using frm As New FRM_LU20_001
                If frm.DialogResult <> DialogResult.Abort Then
                    Application.Run(frm)
                End If
            End Using

            ' Skipped when initialisation failed or an exception was thrown.
            FK01_Finalize()

        Catch ex As Exception
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Released only when owned, because ReleaseMutex on a mutex the process does not own
            ' throws.
            If bMutexWaiting Then
                m_mutex.ReleaseMutex()
            End If
        End Try

    End Sub

End Module
