''' <summary>
''' Single-instance entry point: it takes a mutex named after the executable's path, runs startup
''' and logs the launch, shows the regular sales schedule form modally, then finalizes. A second
''' copy is told it cannot start and exits; any exception becomes a message box, and the mutex is
''' released only if this process acquired it.
''' </summary>
Module MDL_LU25_Main

	''' <summary>メッセージ用 ウィンドウタイトル</summary>
	Public Const C_MSGBOX_TITLE As String = "定期売上予定表"
	''' <summary>PG_ID</summary>
	Public Const C_PG_ID As String = "LU25"
	''' <summary>２重起動チェック用</summary>
	Private m_mutex As System.Threading.Mutex
	''' <summary>条件</summary>
	Public m_Joken As SalesPlanData.Joken
	''' <summary>処理画面</summary>
	Public m_frmSyori As FRM_COM09_001 = Nothing

	Public Sub Main()

		Dim L_ErrMsg As String = ""
		Dim L_ExistFlg As String
		Dim L_MutexFlg As Boolean = False

		Try
			L_MutexFlg = False
			' Backslashes are stripped because a backslash in a mutex name is read as a namespace
			' prefix, so the raw path could not serve as the name.
			L_ExistFlg = Replace(My.Application.Info.DirectoryPath & My.Application.Info.AssemblyName & ".exe", "\", "")
			m_mutex = New System.Threading.Mutex(False, L_ExistFlg)
			' A zero timeout makes this a non-blocking check: if another instance owns the mutex,
			' WaitOne returns False at once.
			If m_mutex.WaitOne(0, False) = False Then
				L_MutexFlg = False
				MessageBox.Show("このアプリケーションを複数起動することはできません", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
				Application.Exit()
			Else
				L_MutexFlg = True
				Application.EnableVisualStyles()
				Application.SetCompatibleTextRenderingDefault(False)

				''起動時処理
				gstrPgID = C_PG_ID
				' Exit Sub still runs the Finally block, so the mutex acquired above is released.
				If FK01_Initialize(True, L_ErrMsg) <> 0 Then
					Exit Sub
				End If

				'操作ログ書き込み
				Call FK01_WriteOpeLog("起動", "")

				Using winMenu As New RegularSalesScheduleForm()
					' A form whose DialogResult is already Abort after construction is disposed
					' without being shown.
					If winMenu.DialogResult <> DialogResult.Abort Then
						Application.Run(winMenu)
					End If
				End Using

				'終了時処理
				Call FK01_Finalize()
			End If

		Catch ex As Exception
			' Frame 0 is Main itself, so the message ends with this method's signature.
			Dim currentMethod As System.Diagnostics.StackFrame = New System.Diagnostics.StackTrace().GetFrame(0)
			L_ErrMsg = ex.Message & vbCrLf & vbCrLf & currentMethod.GetMethod().ToString

		Finally
			If L_ErrMsg <> "" Then
				MessageBox.Show(L_ErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
			End If

			If L_MutexFlg = True Then
				m_mutex.ReleaseMutex()
			End If
		End Try

	End Sub

End Module
