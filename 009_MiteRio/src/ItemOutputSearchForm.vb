Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 契約明細表　詳細設定（FRM_LU04_002）
'**              開くとき入力欄のデザイン時の見本の値を消す。
'**              OK(F5) で DialogResult.OK、ｷｬﾝｾﾙ(ESC) で DialogResult.Cancel を返して閉じる。
'*******************************************************************************
Partial Class ItemOutputSearchForm

    ''' <summary>
    ''' ClearInput runs after InitializeComponent, and callers call SetJoken after construction, so
    ''' restored values overwrite the cleared ones.
    ''' </summary>
    Public Sub New()
        ' この呼び出しはデザイナーで必要です。
        InitializeComponent()
        ClearInput(Me)
    End Sub

    ''' <summary>入力欄（とコードの名称ラベル）を空にする</summary>
    Private Sub ClearInput(ByVal PI_Container As Control)
        ' Select Case True takes the first matching Case, so a matched input control is never
        ' descended into; containers are recursed, and labels, buttons and other controls are left
        ' untouched.
        For Each ctl As Control In PI_Container.Controls
            Select Case True
                Case TypeOf ctl Is Ctl_GcColorDate
                    CType(ctl, Ctl_GcColorDate).Value = Nothing
                Case TypeOf ctl Is Ctl_GcCdBox
                    ctl.Text = ""
                    With CType(ctl, Ctl_GcCdBox)
                        ' Any of the three linked labels may be Nothing; each one present is
                        ' emptied.
                        For Each lbl As Label In New Label() {.orgLabelRm, .orgLabelNm1, .orgLabelNm2}
                            If lbl IsNot Nothing Then lbl.Text = ""
                        Next
                    End With
                Case TypeOf ctl Is Ctl_GcColorText
                    ctl.Text = ""
                Case ctl.HasChildren
                    ClearInput(ctl)
            End Select
        Next
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        ' Setting DialogResult already closes a modal dialog; Close also closes the form when it
        ' is shown modelessly.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' F5 and Escape go through PerformClick so they take the same path as the buttons; Handled
    ''' stops further processing of the key.
    ''' </summary>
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
