' Shows g_sMemo in a text box for editing. OK writes the text back to g_sMemo and closes with
' DialogResult.OK. Cancel closes without touching g_sMemo.
Namespace MiteRio
Public Class FRM_D45_002
    Private Sub FRM_D45_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        txtMemo.ContentAlignment = ContentAlignment.TopLeft
        txtMemo.Text = g_sMemo
    End Sub
    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' g_sMemo changes only on this path.
        g_sMemo = txtMemo.Text
        Me.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.Close()
    End Sub
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub
End Class
End Namespace
