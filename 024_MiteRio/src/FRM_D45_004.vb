Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_D45_004
'*  処理     : 契約入力－複写（F10）。複写元の得意先を見せ、新しい契約の得意先を選ばせる
'*             （F4/Space で得意先検索）。OK で g_CopySetting.New_TOKSK_CD / New_TAX_PROC_FL に入れる。
'*             新規契約と同じく、使用しない・都度請求・海外の得意先は受け付けない
'********************************************************************************
Namespace MiteRio
''' <summary>
''' Shows the customer of the contract being copied and lets the user pick a customer for the new
''' contract, writing the choice into g_CopySetting only when OK succeeds. The constructor builds
''' the layout, fills the old code and name and any earlier new code from g_CopySetting, then checks
''' the prefilled code. btnOk_Click trims the code and looks it up through the caller's
''' CLS_M32_Toksk, asking for in-use records only. It rejects per-transaction billing and overseas
''' customers. Every rejection sets a message that the Finally shows, then returns focus to the code
''' box and keeps the dialog open.
''' </summary>
Public Class FRM_D45_004
    Inherits Form

    Private Const C_GAMEN_NAME As String = "契約入力－複写"

    ''' <summary>
    ''' Customer lookup supplied by the caller; btnOk_Click reads its myData only after GetOneToksk
    ''' has returned 0.
    ''' </summary>
    Private m_clsToksk As CLS_M32_Toksk

    Private lblOldTokskCd As New Label
    Private lblOldTokskNm As New Label
    Private WithEvents txtTokskCd As New Ctl_GcCdBox
    Private lblTokskRm As New Label
    Private WithEvents btnOk As New Button
    Private WithEvents btnCancel As New Button

    Public Sub New(ByVal PI_clsToksk As CLS_M32_Toksk)
        MyBase.New()
        m_clsToksk = PI_clsToksk

        Me.Text = C_GAMEN_NAME
        Me.FormBorderStyle = FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.ShowInTaskbar = False
        Me.StartPosition = FormStartPosition.CenterParent
        Me.ClientSize = New Size(460, 130)
        Me.Font = New Font("ＭＳ ゴシック", 9.75!)

        AddCaption("複写元 得意先", 15)
        lblOldTokskCd.SetBounds(120, 12, 100, 20)
        lblOldTokskNm.SetBounds(225, 12, 225, 20)
        AddCaption("新 得意先", 50)
        txtTokskCd.SetBounds(120, 47, 100, 21)
        lblTokskRm.SetBounds(225, 47, 225, 21)
        For Each lbl As Label In New Label() {lblOldTokskCd, lblOldTokskNm, lblTokskRm}
            lbl.BorderStyle = BorderStyle.FixedSingle
            lbl.TextAlign = ContentAlignment.MiddleLeft
        Next
        With txtTokskCd
            .orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
            .orgLabelRm = lblTokskRm
            .orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
            .orgNeedKeyDownSansyo = True
            .orgNeedValidCheck = True
            .orgInvalidCdClear = True
            .MaxLength = 14
            .ImeMode = ImeMode.Disable
        End With
        btnOk.Text = "OK"
        btnOk.SetBounds(240, 90, 100, 30)
        btnCancel.Text = "キャンセル"
        btnCancel.SetBounds(350, 90, 100, 30)
        Me.Controls.AddRange(New Control() {lblOldTokskCd, lblOldTokskNm, txtTokskCd, lblTokskRm, btnOk, btnCancel})
        Me.AcceptButton = btnOk
        Me.CancelButton = btnCancel

        With g_CopySetting
            lblOldTokskCd.Text = .Old_TOKSK_CD
            ' The two name parts are joined with a space and trimmed, so an empty or Nothing part
            ' leaves no stray space around the other.
            lblOldTokskNm.Text = (.Old_TOKSK_NM1 & " " & .Old_TOKSK_NM2).Trim
            txtTokskCd.Text = .New_TOKSK_CD
        End With
        ' The code carried over from g_CopySetting is checked once here, at construction, since
        ' nothing has been typed into the box yet.
        txtTokskCd.CdCheck()
    End Sub

    Private Sub AddCaption(ByVal PI_Text As String, ByVal PI_Top As Integer)
        Me.Controls.Add(New Label With {.Text = PI_Text, .AutoSize = False, .Bounds = New Rectangle(10, PI_Top, 105, 18)})
    End Sub

    Private Sub btnOk_Click(sender As Object, e As EventArgs) Handles btnOk.Click
        Dim sErr As String = ""
        Dim strCd As String = txtTokskCd.Text.Trim
        Try
            If strCd = "" Then
                sErr = "得意先コードを入力して下さい。"
                Exit Try
            End If
            ' Only 0 goes on. Result 15 gets a not-found or not-in-use message. Any other result
            ' exits with whatever GetOneToksk put in sErr; if that is empty, the dialog just stays
            ' open without a message box.
            Select Case m_clsToksk.GetOneToksk(strCd, sErr, MstDef.defFindSiyoKbn.SiyoOn)
                Case 0
                Case 15
                    sErr = "指定された得意先コードは存在しないか、使用区分が「使用する」に設定されていません。"
                    Exit Try
                Case Else
                    Exit Try
            End Select
            With m_clsToksk.myData
                If .SIME_TYPE = FKDef.genmSimeType.Tudo Then
                    sErr = "指定された得意先は都度請求のため契約伝票を作成できません"
                    Exit Try
                End If
                If .GAIKOKU_FL = FKDef.genmGaikokuFl.Soto Then
                    sErr = "指定された得意先は海外の得意先のため契約伝票を作成できません"
                    Exit Try
                End If
                ' g_CopySetting changes only here, after both checks have passed, so a rejected
                ' code keeps the earlier new-customer values. The tax processing flag comes from
                ' the looked-up customer, not from the copy source.
                g_CopySetting.New_TOKSK_CD = strCd
                g_CopySetting.New_TAX_PROC_FL = .TAX_PROC_FL
            End With
            Me.DialogResult = DialogResult.OK
            Me.Close()
        Finally
            ' Exit Try still runs this Finally, so every rejection ends here. A successful run
            ' leaves sErr empty after the form has already been closed.
            If sErr <> "" Then
                MessageBox.Show(sErr, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                txtTokskCd.Focus()
            End If
        End Try
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        ' Cancel writes nothing, so the caller still sees the g_CopySetting values it had before
        ' the dialog opened.
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

End Class
End Namespace
