Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 担当者登録－承認設定の複写先指定（FRM_M29_003 の 複写 から開く）
'**              複写元の担当者と承認者を表示し、複写先の担当者を入力させる。
'**              OK: m_CopyTanCd / m_CopyTanNm に複写先（複写元と同じ担当者は不可）
'**              キャンセル: m_CopyTanCd は空のまま
'*******************************************************************************
Public Class FRM_M29_004
    Inherits Form

    '複写元（呼び出し元が設定）
    Public m_SrcTanCd As String = ""
    ''' <summary>
    ''' Set by the caller before ShowDialog and only shown in lblSrc at Load; m_SrcTanCd above is
    ''' also compared with the entered code on OK.
    ''' </summary>
    Public m_SrcTanNm As String = ""
    Public m_SrcFirstAppproverMain As String = ""
    Public m_SrcFirstAppproverSub As String = ""
    Public m_SrcEndAppproverMain As String = ""
    Public m_SrcEndAppproverSub As String = ""
    '複写先（OK で設定）
    Public m_CopyTanCd As String = ""
    ''' <summary>
    ''' Read by the caller after DialogResult.OK. Both fields are cleared at each Load, and Cancel
    ''' clears only the code, so the name is also empty on that path.
    ''' </summary>
    Public m_CopyTanNm As String = ""

    ''' <summary>
    ''' Also the form's AcceptButton, so Enter runs the same checks as a click.
    ''' </summary>
    Private WithEvents btnOK As New Button With {.Text = "ＯＫ", .Location = New Point(150, 110), .Size = New Size(95, 25)}
    ''' <summary>
    ''' Also the CancelButton, so Escape runs btnCancel_Click; closing the window any other way
    ''' returns Cancel with the values Load cleared.
    ''' </summary>
    Private WithEvents btnCancel As New Button With {.Text = "キャンセル", .Location = New Point(255, 110), .Size = New Size(95, 25)}
    Private lblSrc As New Label With {.Location = New Point(12, 12), .Size = New Size(340, 38)}
    Private lblCopy As New Label With {.Text = "複写先の担当者", .Location = New Point(12, 68), .Size = New Size(100, 19)}
    Friend WithEvents txtCopyTanCd As New Ctl_GcCdBox
    Private lblCopyTanNm As New Label With {.Location = New Point(190, 68), .Size = New Size(160, 19), .BorderStyle = BorderStyle.FixedSingle}

    Public Sub New()
        Me.Text = "承認設定の複写"
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.StartPosition = FormStartPosition.CenterParent
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ClientSize = New Size(364, 147)
        With txtCopyTanCd
            .Location = New Point(115, 68)
            .Size = New Size(69, 19)
            .MaxLength = 4
            .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
            .orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
            ' btnOK_Click treats an empty lblCopyTanNm after CdCheck as an unresolved code, so
            ' this label link is what lets a valid entry pass.
            .orgLabelNm1 = lblCopyTanNm
            .orgNeedValidCheck = True
            .orgNeedKeyDownSansyo = True
            .orgInvalidCdClear = True
        End With
        Me.Controls.AddRange(New Control() {lblSrc, lblCopy, txtCopyTanCd, lblCopyTanNm, btnOK, btnCancel})
        Me.AcceptButton = btnOK
        Me.CancelButton = btnCancel
    End Sub

    Private Sub FRM_M29_004_Load(ByVal sender As Object, ByVal e As EventArgs) Handles MyBase.Load
        ' Empty approver values still leave their separators; e.g. with no level-2 approvers the
        ' second line ends in "レベル2:  / ".
        lblSrc.Text = "複写元: " & m_SrcTanCd & " " & m_SrcTanNm & vbCrLf &
                      "承認者 レベル1: " & m_SrcFirstAppproverMain & " / " & m_SrcFirstAppproverSub &
                      "  レベル2: " & m_SrcEndAppproverMain & " / " & m_SrcEndAppproverSub
        ' Cleared on every Load so a dialog instance shown again cannot hand back an earlier
        ' choice.
        m_CopyTanCd = ""
        m_CopyTanNm = ""
        Me.ActiveControl = txtCopyTanCd
    End Sub

    Private Sub btnOK_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnOK.Click
        ' CdCheck runs before the tests so the name label reflects the current text before it is
        ' judged.
        txtCopyTanCd.CdCheck()
        If Trim(txtCopyTanCd.Text) = "" OrElse lblCopyTanNm.Text = "" Then
            MessageBox.Show("複写先の担当者を入力してください", "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.ActiveControl = txtCopyTanCd
            Exit Sub
        End If
        ' Compared after trimming both sides but as exact strings, so e.g. "12" and "0012" count
        ' as different employees here.
        If Trim(txtCopyTanCd.Text) = Trim(m_SrcTanCd) Then
            MessageBox.Show("複写元と同じ担当者には複写できません", "担当者登録", MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.ActiveControl = txtCopyTanCd
            Exit Sub
        End If
        m_CopyTanCd = Trim(txtCopyTanCd.Text)
        m_CopyTanNm = lblCopyTanNm.Text
        ' Setting DialogResult on the modal dialog closes it and returns OK to ShowDialog.
        Me.DialogResult = DialogResult.OK
    End Sub

    Private Sub btnCancel_Click(ByVal sender As Object, ByVal e As EventArgs) Handles btnCancel.Click
        m_CopyTanCd = ""
        Me.DialogResult = DialogResult.Cancel
    End Sub

End Class
