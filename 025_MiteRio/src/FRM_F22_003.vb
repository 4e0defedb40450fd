''' <summary>
''' Dialog that picks the 摘要 mode. On load it reads the shared globals g_sDenBnrNm and g_nTekiyou to
''' label and preselect its radio buttons. OK writes the choice back to g_nTekiyou; Cancel leaves
''' that global unchanged.
''' </summary>
Public Class FRM_F22_003

    '========================================================================================
    '   各種イベント
    '========================================================================================
    Private Sub FRM_F22_003_Load(sender As Object, e As EventArgs) Handles Me.Load

        grpTekiyou.Text = g_sDenBnrNm & "－摘要設定"
        '---------------------------------------------------------
        Select Case g_sDenBnrNm
            ' "仕入" and "支払" label the data-number option with the supplier code; every other
            ' category uses the customer code. The doubled "&&" shows a literal ampersand.
            Case "仕入", "支払"
                radTekiyou_DataNo.Text = "仕入先ｺｰﾄﾞ && 奉行補助 && 伝票No && データNo"
            Case Else
                radTekiyou_DataNo.Text = "得意先ｺｰﾄﾞ && 奉行補助 && 伝票No && データNo"
        End Select

        ' Any value other than TekiNm, including an unset one, preselects the data-number option,
        ' so one button starts checked.
        Select Case g_nTekiyou
            Case genmTekiyou.TekiNm
                radTekiyou_TekiNm.Checked = True
            Case Else
                radTekiyou_DataNo.Checked = True
        End Select
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click

        '---------------------------------------------------------
        Select Case True
            Case radTekiyou_TekiNm.Checked()
                g_nTekiyou = genmTekiyou.TekiNm
            Case Else
                g_nTekiyou = genmTekiyou.DataNo
        End Select

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
