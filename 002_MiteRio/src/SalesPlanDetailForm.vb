''' <summary>
''' Edits the shared condition record MDL_LU25_Main.m_Joken for the scheduled sales plan report and
''' lets the user pick a printer. The constructor copies the record into the controls, fills the
''' printer combo and preselects the printer saved last time. That printer is stored under an ini
''' section named after this form with "002" replaced by "001". OK checks the printer and posting
''' types, writes the controls back into the record, saves the printer and returns DialogResult.OK.
''' F5 acts as OK, and Escape or Cancel close without touching the record.
''' </summary>
Public Class SalesPlanDetailForm


    Public Sub New()

        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()

        ' InitializeComponent() 呼び出しの後で初期化を追加します。
        Dim RtnMsg As String = ""
        Dim iniText As String = ""
        Try

            Call CtlDef.SetShortcuts(Me, GcShortcut1, Nothing, True)

            ' Exit Sub still runs Finally, so the error text InitControl put in RtnMsg is shown
            ' there and the dialog is marked Abort.
            If InitControl(RtnMsg) < 0 Then

                Exit Sub
            End If


            Dim Zen_PrinterNm_DefaultPrtName As String = ""
            Dim ZenkaiPrinterName As String = ""
            ' The saved name is taken only when the read returns 0 and yields text; otherwise
            ' ZenkaiPrinterName stays empty.
            If (Com05.Com05_IniGet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", iniText) = 0) And (iniText <> "") Then
                ZenkaiPrinterName = Trim(iniText)
            End If

            Dim selectPrinter As String = Com02.Com02_CheckWanPrinter(ZenkaiPrinterName, "", False)

            Dim printers() As String = FK04.FK04_GetPrinter(Zen_PrinterNm_DefaultPrtName)

            For i As Integer = 0 To printers.Length - 1
                Me.cboPrinter.AddList(printers(i), printers(i))
            Next
            '前回
            If selectPrinter <> "" Then
                FK04.FK04_GetComboSelectIndex(cboPrinter, selectPrinter, True, 0, 1)
            Else
                'デフォルト
                FK04.FK04_GetComboSelectIndex(cboPrinter, Zen_PrinterNm_DefaultPrtName, True, 0, 1)
                ' If the default name matched no item, the first printer is selected so the combo
                ' is never left blank while it has items.
                If cboPrinter.SelectedIndex = -1 And cboPrinter.Items.Count > 0 Then
                    cboPrinter.SelectedIndex = 0
                End If
            End If

            Me.ActiveControl = chkIncludeStop

        Catch ex As Exception
            ' Frame 0 of a new StackTrace is the current method, so the message names this form
            ' type and its constructor.
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "定期売上予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                ' Setting Abort here, inside the constructor, tells the caller that initialisation
                ' failed before the dialog is shown.
                Me.DialogResult = System.Windows.Forms.DialogResult.Abort
            End If
        End Try

    End Sub

    Private Sub SalesPlanDetailForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        ' Keys are ignored while a dropdown is open, so F5 and Escape act on the list rather than
        ' on the form.
        If CtlDef.GetCustomControlIsDroppedDown(Me.ActiveControl) Then Return
        If Enabled = False Then Exit Sub
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                ' Nothing is passed because neither handler reads sender or e.
                Call btnOk_Click(Nothing, Nothing)
            Case Keys.Escape
                e.Handled = True
                Call btnCancel_Click(Nothing, Nothing)
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim RtnMsg As String = ""


        Try


            If Trim(cboPrinter.Text) = "" Then
                Me.ActiveControl = cboPrinter
                MessageBox.Show("プリンタを選択してください", "定期売上予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If
            If chkKykUriFl_TeikiUri.Checked = False AndAlso chkKykUriFl_MaeSeiq.Checked = False Then
                Me.ActiveControl = chkKykUriFl_TeikiUri
                MessageBox.Show("計上形式は１つ以上チェックをONにしてください", "定期売上予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)

                Exit Sub
            End If


            ' The record is written before the printer is saved; on failure, RtnMsg makes Finally
            ' show the error and the dialog stays open.
            If SetJoken(RtnMsg) < 0 Then

                Exit Sub
            End If

            ' The same "001" section the constructor reads is used, so the next open preselects
            ' this printer.
            Com05.Com05_IniSet(FK01.gstrMyPgIniFullPath, Replace(Me.Name, "002", "001"), "ZenkaiPrinterName", Me.cboPrinter.SelectedItem.Text)

            Me.DialogResult = System.Windows.Forms.DialogResult.OK
            Me.Close()

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            RtnMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        Finally
            If RtnMsg <> "" Then
                MessageBox.Show(RtnMsg, "定期売上予定表", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub


    '初期値
    Private Function InitControl(ByRef PO_ErrMsg As String) As Integer

        ' -255 remains the result when an exception skips RetInt = 0; callers only test for a
        ' negative value.
        Dim RetInt As Integer = -255
        Try
            With MDL_LU25_Main.m_Joken
                chkIncludeStop.Checked = .IncludeStop
                chkKykUriFl_TeikiUri.Checked = .KYK_URI_TYPE_teikiUri
                chkKykUriFl_MaeSeiq.Checked = .KYK_URI_TYPE_maeSeiq
                txtSoukoCd.Text = .SoukoCd
                txtSoukoCd.CdCheck()
            End With

            RetInt = 0

        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return RetInt

    End Function


    ''' <summary>
    ''' Mirrors InitControl in reverse, so any other code that reads m_Joken sees these values once
    ''' OK succeeds.
    ''' </summary>
    Private Function SetJoken(ByRef PO_ErrMsg As String) As Integer

        Dim RetInt As Integer = -255
        Try
            With MDL_LU25_Main.m_Joken
                .SoukoCd = txtSoukoCd.Text
                .IncludeStop = chkIncludeStop.Checked
                .KYK_URI_TYPE_teikiUri = chkKykUriFl_TeikiUri.Checked
                .KYK_URI_TYPE_maeSeiq = chkKykUriFl_MaeSeiq.Checked

            End With

            RetInt = 0


        Catch ex As Exception
            Dim st As StackFrame = New StackTrace().GetFrame(0)
            PO_ErrMsg = ex.Message & vbCrLf & vbCrLf & st.GetMethod().ReflectedType.ToString & vbCrLf & st.GetMethod().Name
        End Try

        Return RetInt

    End Function

End Class
