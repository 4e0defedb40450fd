Option Explicit On

'*******************************************************************************
'** 機能       : 海外文書（発注）（DL22）の起動モジュール
'**              FkHb_DL22.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、PURCHASE ORDER の画面（FRM_DL22_001）を表示する。
'*******************************************************************************
Module MDL_DL22_Main

    Private Const C_MSGBOX_TITLE As String = "海外文書（発注）"

    ''' <summary>検索条件と共有設定</summary>
    Public m_Joken As MDL_DL22_001.Joken
    ''' <summary>明細を読む発注（HDATA_NO）</summary>
    Public m_dtPrintOn As DataTable
    ''' <summary>GetData_Denpyo が読んだ発注一覧</summary>
    Public m_dtDenpyo As DataTable
    ''' <summary>GetData_Meisai が読んだ明細</summary>
    Public m_dtMeisai As DataTable

    Private m_mutex As System.Threading.Mutex

    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim bMutexWaiting As Boolean = False
        Try
            'アプリケーションの2重起動をチェック
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' A timeout of 0 means the check does not wait. False means another process already
            ' holds the mutex.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            ' Set only after the mutex is acquired, so Finally releases a mutex this process owns.
            bMutexWaiting = True
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = "DL22"
            ' A nonzero result ends startup without a form. Any message in strErrMsg is shown in
            ' Finally.
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            Dim frm As New FRM_DL22_001
            ' A form already marked Abort by its constructor is disposed without being shown.
            If frm.DialogResult = DialogResult.Abort Then
                frm.Dispose()
            Else
                Application.Run(frm)
            End If

            FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 is Main itself, so the message ends with this method's signature.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
