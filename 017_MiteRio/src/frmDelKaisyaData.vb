'*******************************************************************************
'** 機能       : 会社データ削除（メインメニュー 処理会社 → 会社データ削除。担当者 9999 のみ）
'**              選んだ会社のデータ（会社コードを持つ全てのテーブルの行）と会社マスタを削除する。
'**              処理中の会社は削除できない。端末管理（C01_TANMATU）は会社のデータではないので残す。
'*******************************************************************************
Public Class frmDelKaisyaData

    Private Const C_MSGBOX_TITLE As String = "会社データ削除"

    ''' <summary>
    ''' btnDelete_Click takes the entry at the list box's selected index, so this list and lstKaisya
    ''' must stay in the same order.
    ''' </summary>
    Private m_lstKaisya As New List(Of CLS_M02_Kaisya.gtypKaisya)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        Label1.Text = "削除する会社を選択してください。"
        ShowKaisya()

    End Sub

    Private Sub ShowKaisya()
        Dim strMsg As String = ""
        lstKaisya.Items.Clear()
        ' On failure the message is shown, and whatever the list holds is still added to the list
        ' box.
        If New CLS_M02_Kaisya(gcnnMain).GetKaisya(m_lstKaisya, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
        For Each typKaisya As CLS_M02_Kaisya.gtypKaisya In m_lstKaisya
            lstKaisya.Items.Add(typKaisya.CD & "  " & typKaisya.NM)
        Next
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim strMsg As String = ""
        Dim blnTrn As Boolean = False
        Dim lstTable As List(Of String) = Nothing

        Try
            If lstKaisya.SelectedIndex < 0 Then
                strMsg = "会社を選択してください。"
                Exit Try
            End If
            Dim typKaisya As CLS_M02_Kaisya.gtypKaisya = m_lstKaisya(lstKaisya.SelectedIndex)
            ' The company now in use is refused, because the session's company values point to it.
            If typKaisya.CD = gstrKaiCd Then
                strMsg = "処理中の会社は削除できません。"
                Exit Try
            End If
            If MessageBox.Show("会社 " & typKaisya.CD & " " & typKaisya.NM & " のデータを全て削除します。" & vbCrLf & "よろしいですか？",
                               C_MSGBOX_TITLE, MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Try

            Me.Cursor = Cursors.WaitCursor
            ' False asks for every table that has a KAISYA_CD column, not just the slip and ledger
            ' tables.
            If frmDelDenData.GetKaisyaTables(False, lstTable, strMsg) <> 0 Then Exit Try
            ' Terminal rows stay. M02_KAISYA is taken out here because FncDelete removes the
            ' company master row below; the upper-case names match because GetKaisyaTables
            ' upper-cases them.
            lstTable.Remove("C01_TANMATU")
            lstTable.Remove("M02_KAISYA")

            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                strMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            blnTrn = True

            If frmDelDenData.DeleteKaisyaTables(lstTable, typKaisya.CD, strMsg) <> 0 Then Exit Try
            ' The master row is deleted in the same transaction, so a failure here also rolls back
            ' the table deletions.
            If New CLS_M02_Kaisya(gcnnMain).FncDelete(typKaisya.CD, False, strMsg) <> 0 Then Exit Try

            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                ' Cleared before leaving, so Finally does not call RollBack after a commit
                ' attempt.
                blnTrn = False
                strMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            blnTrn = False

            FK01_WriteOpeLog("削除", "会社データ削除 " & typKaisya.CD)
            MessageBox.Show("削除しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If blnTrn Then gcnnMain.RollBack()
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' The list is reloaded after every outcome, so a deleted company disappears from it.
            ShowKaisya()
        End Try

    End Sub

End Class
