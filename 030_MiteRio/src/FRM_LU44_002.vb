' Runs a modal print-options dialog with one checkbox and a printer list. The constructor copies
' m_Joken.GyoZei into the checkbox and reads the last saved printer name from an INI file. It then
' fills the printer combo and preselects an entry. OK writes the checkbox back to m_Joken.GyoZei,
' requires a printer, saves the chosen printer under the same INI key and closes with an OK
' result. Escape and F5 are routed to Cancel and OK, and each method collects errors as a text
' message that is shown in a message box.
Option Explicit On

Imports VBReport7.Viewer.v4.Receiver
Imports GrapeCity.Win.Editors

Public Class FRM_LU44_002

    ''**********************************************************************************
    ''*  FRM_LU44_002.vb
    ''**********************************************************************************

    ''**************************************************************
    ''*　コンストラクタ
    ''**************************************************************
    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。

        Dim intRtn As Integer
        ' Any text left here at the end is shown by Finally, which also sets the dialog result to
        ' Abort so the caller can see that setup failed.
        Dim strMsg As String = ""
        Dim strPrinterName As String = ""
        Try

            '-------------------------------------------------------------
            '   ショートカット設定
            '-------------------------------------------------------------
            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)
            ''-------------------------------------------------------------
            ''コントロール初期化
            ''-------------------------------------------------------------
            intRtn = InitControl(strMsg)
            ' On failure InitControl has already filled strMsg, so Finally still reports it, but
            ' the printer combo is left empty.
            If intRtn < 0 Then Exit Sub

            'プリンタ
            Dim strPrinter As String
            Dim strSetupPrinter As String

            Dim strCancel As String

            strPrinter = ""
            Dim tmpWanPrinter As String = ""

            strSetupPrinter = ""

            ''↓↓2016/09/05 ADD BEGIN
            ''前回指定していたプリンタをカレントにする

            '全体のプリンタをカレントにする
            intRtn = Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, _
                                Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", strPrinterName)

            ' The saved name is used only when the read returns 0 and the value is non-empty. The
            ' INI section is the form name with "002" replaced by "001", so FRM_LU44_002 reads
            ' from section FRM_LU44_001, which is the same section btnOk_Click writes to.
            If intRtn = 0 And strPrinterName <> "" Then
                strSetupPrinter = Trim(strPrinterName)
            End If

            '既存プリンタに上書き
            strCancel = Com02.Com02_CheckWanPrinter(strSetupPrinter, tmpWanPrinter, False)
            ''↑↑2016/09/05 ADD END

            'プリンター一覧取得
            Dim strPrinterList() As String
            strPrinterList = FK04.FK04_GetPrinter(strPrinter)

            Dim i As Integer
            'コンボボックスに追記
            For i = 0 To strPrinterList.Length - 1
                cboPrinter.AddList(strPrinterList(i), strPrinterList(i))
            Next

            ' A non-empty result from Com02_CheckWanPrinter takes priority. Otherwise strPrinter
            ' is used, and if it matches nothing the first entry is selected.
            If strCancel <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, strCancel, True, 0, 1)
            Else
                FK04.FK04_GetComboSelectIndex(cboPrinter, strPrinter, True, 0, 1)

                '選択してない時は選択する
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If

            End If

            Me.ActiveControl = chkRowTax

        Catch ex As Exception
            Dim st As New StackTrace(0)
            ' Frame 0 of a StackTrace created here is the current method, so the message names
            ' this class and method after the exception text.
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "取引日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Me.DialogResult = Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub


    Private Sub FRM_LU44_002_KeyDown(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyEventArgs) Handles Me.KeyDown

        ' Keys are ignored while the active control reports a dropped-down list, leaving them to
        ' that control.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then
            Exit Sub
        End If

        If Me.Enabled = False Then Exit Sub

        Select Case e.KeyCode

            Case Keys.Escape
                e.Handled = True
                ' The handlers ignore sender and e, so passing Nothing is enough to reuse them.
                Call btnCancel_Click(Nothing, Nothing)

            Case Keys.F5
                e.Handled = True
                Call btnOk_Click(Nothing, Nothing)

        End Select

    End Sub

    Private Sub btnOk_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOk.Click

        Dim intRtn As Integer
        Dim strMsg As String
        strMsg = ""

        Try

            'コントロールの内容をセット
            intRtn = SetJoken(strMsg)
            ' SetJoken failure leaves its message in strMsg for Finally to display.
            If intRtn < 0 Then Exit Sub

            'プリンタの指定がない場合、警告
            If Trim(Me.cboPrinter.Text) = "" Then

                ' Focus moves to the combo before the warning so the user can pick a printer
                ' straight away.
                Me.ActiveControl = cboPrinter

                MessageBox.Show("プリンタを選択してください", "取引日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit Sub

            End If

            ''------------------------------------------------------------------
            ''プリンタ[全体]
            ''------------------------------------------------------------------

            '全体のプリンタの設定
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, _
                                    Replace(Me.Name, "002", "001"), _
                                    "ZenkaiPrinterName", _
                                    cboPrinter.SelectedItem.Text)

            ' Setting OK before Close is what tells the caller to continue with the updated
            ' m_Joken and the saved printer.
            Me.DialogResult = Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As New StackTrace(0)
            strMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name

        Finally
            If strMsg <> "" Then
                MessageBox.Show(strMsg, "取引日計表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try

    End Sub


    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        ' No DialogResult is set here, and m_Joken is not changed, because only btnOk_Click calls
        ' SetJoken.
        Me.Close()
    End Sub


    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' The function returns -255 unless the body completes; it returns 0 on success, and
        ' callers treat any negative value as failure.
        InitControl = -255
        Try

            Me.chkRowTax.Checked = m_Joken.GyoZei

            InitControl = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally

        End Try

    End Function


    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        SetJoken = -255

        Try

            ' Mirrors InitControl by copying the checkbox state back into m_Joken.GyoZei.
            If Me.chkRowTax.Checked = True Then
                m_Joken.GyoZei = True
            Else
                m_Joken.GyoZei = False
            End If

            SetJoken = 0

        Catch ex As Exception
            Dim st As New StackTrace(0)
            PO_ErrMsg = ex.Message & vbNewLine & vbNewLine & st.GetFrame(0).GetMethod.ReflectedType.ToString & vbNewLine & st.GetFrame(0).GetMethod.Name
        Finally
            'Nop
        End Try

    End Function
End Class
