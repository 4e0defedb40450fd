Option Explicit On

Partial Public Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    '**********************************************************************************
    'コード欄の参照（F4・ドロップダウンボタン・全角空白）
    '　勘定奉行の科目・補助・部門のマスタは販売管理に無いので、この会社の奉行仕訳科目
    '　（C82_BUGYO）に登録済みのコードを一覧にして選ばせる
    '**********************************************************************************
    Private Const C_CD_KMK As String = "KARI_KMK,KASI_KMK,KARI_BUN_KMK1,KARI_BUN_KMK2,KASI_BUN_KMK1,KASI_BUN_KMK2"
    Private Const C_CD_HJO As String = "KARI_HJO,KASI_HJO"
    Private Const C_CD_BMN As String = "KARI_BMN,KASI_BMN"

    ''' <summary>
    ''' Lists the distinct codes stored in the named C82_BUGYO columns for company gstrKaiCd and
    ''' lets the user pick one into PI_Txt. A read-only box opens nothing.
    ''' </summary>
    Private Sub ShowCdSansyo(ByVal PI_Txt As Ctl_GcColorText, ByVal PI_Cols As String)
        If PI_Txt.ReadOnly Then Exit Sub

        Dim strSql As String = "SELECT DISTINCT LTRIM(CD) AS CD FROM ("
        For Each strCol As String In PI_Cols.Split(","c)
            ' Every column after the first is joined with UNION ALL, so "KARI_HJO,KASI_HJO" gives
            ' two SELECTs under one outer query whose DISTINCT removes codes found in both
            ' columns.
            If Not strSql.EndsWith("(") Then strSql &= " UNION ALL "
            strSql &= "SELECT " & strCol & " AS CD FROM C82_BUGYO WHERE KAISYA_CD = @p0"
        Next
        ' Left-trimmed blank codes are dropped, and sorting uses the same left-trimmed value that
        ' is shown.
        strSql &= ") AS W WHERE LTRIM(CD) <> '' ORDER BY LTRIM(CD)"
        Dim ds As New DataSet
        Dim ret As Com01Def.Com01Err = gcnnMain.ExecuteAdapter(strSql, ds, "", gstrKaiCd)
        ' Ok and Inv both go on to the list; any other result shows a message and stops.
        If ret <> Com01Def.Com01Err.Ok AndAlso ret <> Com01Def.Com01Err.Inv Then
            MessageBox.Show("奉行仕訳科目の読み込みに失敗しました。", Me.Text, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If

        Using frm As New Form With {.Text = "登録済みのコード", .FormBorderStyle = FormBorderStyle.FixedDialog,
                                    .StartPosition = FormStartPosition.CenterParent, .ClientSize = New Size(200, 240),
                                    .MinimizeBox = False, .MaximizeBox = False, .KeyPreview = True}
            Dim lst As New ListBox With {.Dock = DockStyle.Fill}
            For Each dr As DataRow In ds.Tables(0).Rows
                lst.Items.Add(CStr(dr("CD")))
            Next
            ' With no exact match this sets -1, so nothing is selected and Enter does not accept.
            lst.SelectedIndex = lst.FindStringExact(PI_Txt.Text.Trim)
            frm.Controls.Add(lst)
            AddHandler lst.DoubleClick, Sub() If lst.SelectedIndex >= 0 Then frm.DialogResult = DialogResult.OK
            ' KeyPreview makes the form see Enter and Escape before the list does. Setting
            ' DialogResult closes the modal dialog.
            AddHandler frm.KeyDown, Sub(s, e)
                                        If e.KeyCode = Keys.Enter AndAlso lst.SelectedIndex >= 0 Then frm.DialogResult = DialogResult.OK
                                        If e.KeyCode = Keys.Escape Then frm.DialogResult = DialogResult.Cancel
                                    End Sub
            ' On OK the chosen code replaces the box text and focus moves to the next control.
            If frm.ShowDialog(Me) = DialogResult.OK Then
                PI_Txt.Text = CStr(lst.SelectedItem)
                Me.SelectNextControl(PI_Txt, True, True, True, True)
            End If
        End Using
    End Sub

End Class
