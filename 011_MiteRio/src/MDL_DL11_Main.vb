Option Explicit On

'*******************************************************************************
'** 機能       : 納品書（DL11）の起動モジュール
'**              FkHb_DL11.exe 会社コード 担当者コード 端末ID 端末名称
'**              で起動し、共有設定を読んだ条件（m_Joken）で詳細設定（FRM_DL11_002）を開く。
'*******************************************************************************
Module MDL_DL11_Main

    Private Const C_MSGBOX_TITLE As String = "納品書"

    ''' <summary>印刷条件（詳細設定が読み書きする）</summary>
    Public m_Joken As MDL_DL11_001.Joken

    ''' <summary>プリンタ名の ini キー（納品書、納品書（控）、請求書、３連形式の順）</summary>
    Public m_iniKeyPrinterNm() As String = {"PrinterNm_Nouhin", "PrinterNm_NouhinHikae", "PrinterNm_Seikyu", "PrinterNm_3ren"}

    ''' <summary>
    ''' Held for the whole run and released in Finally only when owned.
    ''' </summary>
    Private m_mutex As System.Threading.Mutex

    Public Sub Main()
        Dim strErrMsg As String = ""
        Dim bMutexWaiting As Boolean = False
        Try
            'アプリケーションの2重起動をチェック
            m_mutex = New System.Threading.Mutex(False, Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", ""))
            ' Zero timeout; a second start from the same folder gets the warning and leaves
            ' through Finally.
            If m_mutex.WaitOne(0, False) = False Then
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Try
            End If
            bMutexWaiting = True
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            ' Set before FK01_Initialize, under the same ID that the shared settings are stored
            ' with.
            gstrPgID = "DL11"
            If FK01_Initialize(True, strErrMsg) <> 0 Then Exit Try

            ' Loads defaults plus saved shared settings into m_Joken after FK01 is initialized and
            ' before the form is built, so the dialog sees them.
            m_Joken.Initialize()
            Dim frm As New FRM_DL11_002
            ' A DialogResult of Abort right after construction is treated as a failed setup: the
            ' form is disposed and never run.
            If frm.DialogResult = DialogResult.Abort Then
                frm.Dispose()
            Else
                'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
                Call FK01_UpdateActivePG(gstrPgID, frm.Handle, strErrMsg)
                ' Blocks until the form closes; FK01_Finalize runs after that.
                Application.Run(frm)
            End If

            FK01_Finalize()
        Catch ex As Exception
            ' Frame 0 of a new StackTrace is Main itself, not the method that threw.
            strErrMsg = ex.Message & vbCrLf & vbCrLf & New StackTrace().GetFrame(0).GetMethod().ToString()
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexWaiting Then m_mutex.ReleaseMutex()
        End Try
    End Sub

End Module
