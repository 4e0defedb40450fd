''' <summary>
''' Starts the program as a single instance, runs its main form and holds the state that the query
''' module reads. A named mutex blocks a second copy. FK01_Initialize must succeed before the form
''' is built, and FK01_Finalize runs after the form closes. m_Joken carries the filter and
''' m_frmSyori the progress form that GetData updates, so m_frmSyori must be set before GetData
''' runs.
''' </summary>
Module MDL_LU44_Main

    Public Const C_MSGBOX_TITLE As String = "取引日計表"
    Public Const C_PG_ID As String = "LU44"                           'プログラムID

    Private m_mutex As System.Threading.Mutex

    Public m_frmSyori As FRM_COM09_001 = Nothing
    Public m_Joken As MDL_LU44_001.Joken

    Public ReadOnly Property SpreadGokeiBkColor() As Color
        Get
            Return gcolorGokeiBack
        End Get
    End Property

    Public ReadOnly Property SpreadGokeiFontColor() As Color
        Get
            Return gcolorGokeiFore
        End Get
    End Property

    Sub Main()

        Dim bMutexFlg As Boolean = False
        Dim strMsg As String = ""
        Dim iRet As Integer

        Try
            bMutexFlg = False

            ' Backslashes are stripped because mutex names treat them as a namespace separator.
            ' The name includes the install path, so copies in different folders do not block each
            ' other.
            Dim sMutexName As String = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "", , , CompareMethod.Binary)
            'Mutexオブジェクトを作成する
            m_mutex = New System.Threading.Mutex(False, sMutexName)
            '二重起動チェック
            If m_mutex.WaitOne(0, False) = False Then
                bMutexFlg = False
                MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, System.Windows.Forms.MessageBoxButtons.OK, System.Windows.Forms.MessageBoxIcon.Exclamation)
                Application.Exit()
                Exit Sub
            End If
            ' Records ownership so that Finally releases the mutex only when this process acquired
            ' it.
            bMutexFlg = True

            '環境依存文字のチェックを行う文字列入力コントロールで
            'アンマネージリソースが解放されないバグを修正するための処理とのこと。
            Application.EnableVisualStyles()
            Application.SetCompatibleTextRenderingDefault(False)

            gstrPgID = C_PG_ID

            iRet = FK01_Initialize(True, strMsg)
            If iRet <> 0 Then
                ' Finally still runs, showing any message left in strMsg and releasing the mutex.
                Exit Sub
            End If

            Using frmMenu As New FRM_LU44_001
                If frmMenu.DialogResult <> DialogResult.Abort Then
                    Application.Run(frmMenu)
                End If
            End Using

            '終了処理
            FK01_Finalize()

        Catch ex As Exception
            Dim objFrame As System.Diagnostics.StackFrame = (New System.Diagnostics.StackTrace).GetFrame(0)
            strMsg = ex.Message & vbCrLf & vbCrLf & objFrame.GetMethod.ToString

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            If bMutexFlg = True Then
                m_mutex.ReleaseMutex()
            End If

        End Try
    End Sub
End Module
