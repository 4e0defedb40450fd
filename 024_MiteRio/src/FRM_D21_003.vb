' Closes this form in response to a click on the cancel button.
Namespace MiteRio
Public Class FRM_D21_003
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        '閉じる
        Me.Close()
    End Sub
End Class
End Namespace
