Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 回収予定表（LU20）の詳細設定
'**              画面に無い抽出条件（得意先分類１・担当者・得意先区分１～５・金額がすべてゼロの
'**              予定を除く）を m_Joken に、印刷するプリンタを ini（FRM_LU20_001 の
'**              ZenkaiPrinterName）に設定する。OK で DialogResult.OK を返す。
'*******************************************************************************
Public Class FRM_LU20_002
    Inherits Form

    Private Const C_GAMEN_NAME As String = "回収予定表"

    Friend txtTokBnrCd1 As TextBox
    Friend txtTokTanCd As TextBox
    ''' <summary>
    ''' Five boxes for customer classes 1 to 5, indexed 0 to 4; btnOk copies them back to TokskKbn1
    ''' to TokskKbn5 by index.
    ''' </summary>
    Friend txtTokskKbn() As TextBox
    Friend chkJogaiAll0 As CheckBox
    Friend cboPrinter As ComboBox
    Private WithEvents btnOk As Button
    Private WithEvents btnCancel As Button

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME & "（詳細設定）"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.StartPosition = FormStartPosition.CenterParent
        ' KeyPreview lets the form's KeyDown handler see F5 and Esc even while a text box has
        ' focus.
        Me.KeyPreview = True
        Me.ClientSize = New Size(420, 300)

        ' Each box starts from the current m_Joken value, so m_Joken must already hold the
        ' conditions before this form is created.
        txtTokBnrCd1 = AddText("得意先分類１", 10, m_Joken.TokBnrCd1)
        txtTokTanCd = AddText("担当者", 40, m_Joken.TokTanCd)
        txtTokskKbn = New TextBox() {AddText("得意先区分１", 70, m_Joken.TokskKbn1), AddText("得意先区分２", 100, m_Joken.TokskKbn2),
                                     AddText("得意先区分３", 130, m_Joken.TokskKbn3), AddText("得意先区分４", 160, m_Joken.TokskKbn4),
                                     AddText("得意先区分５", 190, m_Joken.TokskKbn5)}
        chkJogaiAll0 = New CheckBox With {.Text = "金額がすべてゼロの予定を除く", .Checked = m_Joken.Jogai_All0}
        chkJogaiAll0.SetBounds(130, 218, 260, 24)
        Me.Controls.Add(chkJogaiAll0)

        Dim lbl As New Label With {.Text = "プリンタ", .TextAlign = ContentAlignment.MiddleLeft}
        lbl.SetBounds(10, 244, 110, 24)
        cboPrinter = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        cboPrinter.SetBounds(130, 244, 270, 24)
        Me.Controls.Add(lbl)
        Me.Controls.Add(cboPrinter)

        btnOk = New Button With {.Text = "OK(F5)"}
        btnOk.SetBounds(210, 272, 90, 26)
        btnCancel = New Button With {.Text = "ｷｬﾝｾﾙ(Esc)"}
        btnCancel.SetBounds(310, 272, 90, 26)
        Me.Controls.Add(btnOk)
        Me.Controls.Add(btnCancel)

        '前回のプリンタ（無ければ既定のプリンタ）を選ぶ
        Dim strPrinter As String = ""
        Dim strDefault As String = ""
        ' The previous printer is read from the main screen's FRM_LU20_001 section, the same key
        ' that btnOk writes.
        Com05_IniGet(gstrMyPgIniFullPath, "FRM_LU20_001", "ZenkaiPrinterName", strPrinter)
        For Each strNm As String In FK04.FK04_GetPrinter(strDefault)
            cboPrinter.Items.Add(strNm)
        Next
        ' Picks the saved printer, or the default printer when none is saved. IndexOf gives -1
        ' when the name is not in the list, and Math.Max then falls back to item 0, or to -1
        ' (nothing selected) when there are no printers. For example, a saved name missing from a
        ' list of 3 gives index 0.
        cboPrinter.SelectedIndex = Math.Max(cboPrinter.Items.IndexOf(If(strPrinter.Trim <> "", strPrinter.Trim, strDefault)), If(cboPrinter.Items.Count > 0, 0, -1))
    End Sub

    ''' <summary>
    ''' Adds a label and a text box side by side at vertical position PI_Y, with the label at x 10
    ''' and the box at x 130, and returns the box.
    ''' </summary>
    Private Function AddText(ByVal PI_Title As String, ByVal PI_Y As Integer, ByVal PI_Value As String) As TextBox
        Dim lbl As New Label With {.Text = PI_Title, .TextAlign = ContentAlignment.MiddleLeft}
        lbl.SetBounds(10, PI_Y, 110, 24)
        Dim txt As New TextBox With {.Text = PI_Value}
        txt.SetBounds(130, PI_Y, 120, 24)
        Me.Controls.Add(lbl)
        Me.Controls.Add(txt)
        Return txt
    End Function

    Private Sub FRM_LU20_002_KeyDown(ByVal sender As Object, ByVal e As KeyEventArgs) Handles Me.KeyDown
        Select Case e.KeyCode
            Case Keys.Escape
                ' Setting Handled keeps the key from reaching the focused control; both keys act
                ' through PerformClick, so they follow the same path as the buttons.
                e.Handled = True
                btnCancel.PerformClick()
            Case Keys.F5
                e.Handled = True
                btnOk.PerformClick()
        End Select
    End Sub

    Private Sub btnOk_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOk.Click
        ' Values reach m_Joken only here, trimmed, so Cancel or closing the window leaves the
        ' conditions as they were.
        m_Joken.TokBnrCd1 = txtTokBnrCd1.Text.Trim
        m_Joken.TokTanCd = txtTokTanCd.Text.Trim
        m_Joken.TokskKbn1 = txtTokskKbn(0).Text.Trim
        m_Joken.TokskKbn2 = txtTokskKbn(1).Text.Trim
        m_Joken.TokskKbn3 = txtTokskKbn(2).Text.Trim
        m_Joken.TokskKbn4 = txtTokskKbn(3).Text.Trim
        m_Joken.TokskKbn5 = txtTokskKbn(4).Text.Trim
        m_Joken.Jogai_All0 = chkJogaiAll0.Checked
        ' The ini is written only when a printer is selected, so an empty printer list keeps the
        ' saved name.
        If cboPrinter.SelectedItem IsNot Nothing Then
            Com05_IniSet(gstrMyPgIniFullPath, "FRM_LU20_001", "ZenkaiPrinterName", cboPrinter.SelectedItem.ToString)
        End If
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
