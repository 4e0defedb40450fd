' Lets a user change where automatic updates copy from: a source PC name and a source folder,
' saved as "Menu" operational settings after an admin password check. The constructor calls
' ReadCopyMoto, then fills the boxes from m_SrcPc and m_SrcDir. Cloud connections lock the folder
' box and its browse button. F5 and Escape run the OK and Cancel handlers. Each handler catches
' errors and shows the exception message with the type and name of the method that caught it.
Imports GrapeCity.Win.Editors

Public Class frmAutoUpdate
    Const C_STYLENAME_TEXT As String = "styText"

    Public Enum enmCol
        LicenceID
        KadoState
        PcNm
        Kaisya
        Tanto
        KidoDate
    End Enum

    Public Sub New()
        Dim iFnc As Integer
        Dim strMsg As String = ""

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Try
            iFnc = ReadCopyMoto()
            ' A negative result leaves the boxes at their designer values and shows nothing,
            ' because strMsg is still empty.
            If iFnc < 0 Then Exit Sub

            txtPcNm.Text = m_SrcPc
            txtSrcDir.Text = m_SrcDir
            txtPassword.Text = ""

            If gcnnMain.m_DBServerFl = genmDBServerFl.Cloud Then
                txtSrcDir.Enabled = False
                btnSansyo.Enabled = False
                Label6.Text = "Webサーバー上のダウンロードフォルダ名を指定してください"
            Else
                txtSrcDir.Enabled = True
                btnSansyo.Enabled = True
                Label6.Text = "コピー元のPC名を指定してください（コピー元と同じ端末の場合はコピーを行いません）"
            End If

            Call SetShortcuts(Me, GcShortcut1, Nothing, True)
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + _
                     objStackFrame.GetMethod().Name
        Finally
            ' The dialog result becomes Abort only when an exception set a message, so the caller
            ' can tell a failed setup from a normal close.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try
    End Sub


    Private Sub btnSansyoSrc_Click(sender As Object, e As EventArgs) Handles btnSansyo.Click
        Dim strMsg As String = ""

        Try
            Dim objFolderBrowser As New FolderBrowserDialog
            ' Hiding the new-folder button lets the user pick only existing folders, and the
            ' browser opens at whatever folder is typed now.
            objFolderBrowser.ShowNewFolderButton = False
            objFolderBrowser.SelectedPath = txtSrcDir.Text
            If objFolderBrowser.ShowDialog = Windows.Forms.DialogResult.OK Then
                txtSrcDir.Text = objFolderBrowser.SelectedPath
            End If
        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + _
                     objStackFrame.GetMethod().Name
        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub frmAutoUpdate_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                ' The handlers ignore sender and e, so passing Nothing works the same as clicking
                ' the button.
                btnOK_Click(Nothing, Nothing)
            Case Keys.Escape
                btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        Dim strMsg As String = ""
        Dim strKaiCdBkup As String = gstrKaiCd
        ' Defaulting to True means an exception or a failed settings read also closes the form.
        ' Only the paths that set it to False keep the form open.
        Dim blnUnloadFl As Boolean = True

        Try
            If txtPassword.Text = "" Then
                MessageBox.Show("設定内容を更新するにはパスワードを入力してください", "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Information)
                ' With Finally, this skips the read, keeps the form open and puts focus back on
                ' the password box.
                blnUnloadFl = False
                Exit Sub
            End If

            ' The password is the 運用設定 "Menu" ADMIN_PWD of company 0001, where the copy source
            ' is kept; while that row is missing or empty it is "@MAGIC@". A failed read shows its
            ' message and closes the dialog without saving. The company code stays forced from here
            ' until the two values below are written; Finally restores it, even after an exception
            ' or early exit.
            Dim strPwd As String = ""
            gstrKaiCd = "0001"
            If FK01_GetUnyoInfoOne("Menu", "", "ADMIN_PWD", strPwd, strMsg) < 0 Then Exit Sub
            If strPwd = "" Then strPwd = "@MAGIC@"
            ' The comparison ignores case, so "abc" typed matches a stored "ABC".
            If txtPassword.Text.ToUpper <> strPwd.ToUpper Then
                ' Yes keeps the form open for another try. No closes it without writing either
                ' setting.
                If MessageBox.Show("パスワードが違います。もう一度入力しますか？", "メインメニュー", MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button1) = Windows.Forms.DialogResult.Yes Then
                    blnUnloadFl = False
                    Exit Sub
                Else
                    blnUnloadFl = True
                    Exit Sub
                End If
            End If


            ' Values are trimmed before storing. Both are written while the company code is still
            ' "0001", and strMsg is passed to each call.
            FK01_WriteUnyoInfo("Menu", "", "COPY_MOTO_PC", txtPcNm.Text.Trim, strMsg, True, True, "", "", "")
            FK01_WriteUnyoInfo("Menu", "", "COPY_MOTO_DIR", txtSrcDir.Text.Trim, strMsg, True, True, "", "", "")

        Catch ex As Exception
            Dim objStackTrace As StackTrace = New StackTrace
            Dim objStackFrame As StackFrame = objStackTrace.GetFrame(0)

            strMsg = ex.Message + vbCrLf + vbCrLf + _
                     objStackFrame.GetMethod().ReflectedType.ToString + vbCrLf + _
                     objStackFrame.GetMethod().Name
        Finally
            gstrKaiCd = strKaiCdBkup

            ' The message here can come from the settings read or from a caught exception. It is
            ' shown before the form closes.
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "メインメニュー", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

            If blnUnloadFl Then
                Me.Close()
            Else
                Me.ActiveControl = txtPassword
            End If

        End Try

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Closing here writes nothing, so settings already saved stay unchanged.
        Me.Close()
    End Sub
End Class
