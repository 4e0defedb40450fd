''' <summary>LU04 契約明細表 (009): the detail dialog's conditions are kept on OK and come back when it opens again.</summary>
<Collection("db")>
Public Class LU04Tests

    '詳細設定で入れた条件を m_Joken に持ち、次に開いた詳細設定に戻す（デザイン時の見本の値は出ない）
    <Fact>
    Public Sub DetailDialog_KeepsTheConditionsForTheNextOpening()
        ' j outlives the first form, so the conditions survive its disposal and can be applied to
        ' a new instance.
        Dim j As New ReportConditionModule.Joken
        Using frm As New ItemOutputSearchForm
            ' A fresh form shows an empty contract number, so any value seen later must come from
            ' SetJoken.
            Assert.Equal("", frm.txtKykNoFr.Text)
            frm.txtKykNoFr.Text = "100"
            frm.txtTokskTno.Text = "PO-1"
            frm.chkKykUriTypeFl_MaeSeiq.Checked = True
            frm.txtSurFr.Value = 7
            frm.txtSurTo.Value = 12
            ' GetJoken reads the controls into j before the form is disposed, and SetJoken writes
            ' j into the second form.
            ReportConditionModule.GetJoken(frm, j)
        End Using
        Using frm As New ItemOutputSearchForm
            ReportConditionModule.SetJoken(frm, j)
            Assert.Equal("100", frm.txtKykNoFr.Text)
            Assert.Equal("PO-1", frm.txtTokskTno.Text)
            Assert.True(frm.chkKykUriTypeFl_MaeSeiq.Checked)
            Assert.False(frm.chkKykUriTypeFl_TeikiUri.Checked)
            '数量は戻した値が、単価は 0 が枠に見える（Lines は枠の描く文字）
            Assert.Equal({"7"}, frm.txtSurFr.Lines)
            Assert.Equal({"12"}, frm.txtSurTo.Lines)
            Assert.Equal({"0"}, frm.txtTankaFr.Lines)
        End Using
    End Sub

End Class
