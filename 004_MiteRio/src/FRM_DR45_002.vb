''' <summary>
''' Dialog that shows the shared memo text MDL_Main.g_sMemo when it loads and closes with a Cancel
''' result.
''' </summary>
Public Class FRM_DR45_002

    Private Sub FRM_DR45_002_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        Me.lblMemo.Text = MDL_Main.g_sMemo

    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click

        Me.DialogResult = Windows.Forms.DialogResult.Cancel
        Me.Close()

    End Sub

End Class
