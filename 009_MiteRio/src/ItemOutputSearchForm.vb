Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 契約明細表　詳細設定（FRM_LU04_002）
'**              OK(F5) で DialogResult.OK、ｷｬﾝｾﾙ(ESC) で DialogResult.Cancel を返して閉じる。
'*******************************************************************************
Partial Class ItemOutputSearchForm

    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub ItemOutputSearchForm_KeyDown(sender As Object, e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.F5
                e.Handled = True
                btnOk.PerformClick()
            Case Keys.Escape
                e.Handled = True
                btnCancel.PerformClick()
        End Select
    End Sub

End Class
