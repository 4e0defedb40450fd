'*******************************************************************************
'** 機能       : テストデータ削除（メインメニュー 処理会社 → テストデータ削除。担当者 9999 のみ）
'**              処理中の会社の伝票データ（伝票・伝票履歴のテーブル Dnn_*/DRnn_*、伝票から作る台帳・予定の
'**              テーブル Rnn_*）を全て削除する。マスタは残す。
'**              会社データ削除と共通の、会社コードを持つテーブルの取得と削除もここに置く。
'*******************************************************************************
Public Class frmDelDenData

    Private Const C_MSGBOX_TITLE As String = "テストデータ削除"

    ''' <summary>
    ''' Filled by ShowTables through GetKaisyaTables(True); btnDelete_Click deletes exactly the
    ''' tables held here, so it reflects the last refresh.
    ''' </summary>
    Private m_lstTable As New List(Of String)

    Public Sub New()

        ' この呼び出しは、Windows フォーム デザイナで必要です。
        InitializeComponent()

        ' The same text is reused as the question in the delete confirmation.
        Label1.Text = "会社 " & gstrKaiCd & " " & Trim(gstrKaiMei) & " の伝票データを全て削除します。"
        ShowTables()

    End Sub

    ' 伝票のテーブルと処理中の会社の件数を表示する
    Private Sub ShowTables()
        Dim strMsg As String = ""
        lstTable.Items.Clear()
        ' GetKaisyaTables replaces the list before reading, so a failed read leaves it empty and a
        ' later delete reports that there are no tables.
        If GetKaisyaTables(True, m_lstTable, strMsg) = 0 Then
            For Each strTable As String In m_lstTable
                Dim ds As New DataSet
                ' A failed count stops the display at that table, but m_lstTable still holds every
                ' table, so deletion still covers them all.
                If gcnnMain.ExecuteAdapter("SELECT COUNT(*) AS CNT FROM " & strTable & " WHERE KAISYA_CD = @p0", ds, "", gstrKaiCd) <> Com01Def.Com01Err.Ok Then
                    strMsg = strTable & " の読み込みに失敗しました。"
                    Exit For
                End If
                ' Padding to 24 and 8 characters lines up the table names and counts in columns; a
                ' longer name pushes its count to the right.
                lstTable.Items.Add(strTable.PadRight(24) & CStr(ds.Tables(0).Rows(0)("CNT")).PadLeft(8) & " 件")
            Next
        End If
        If strMsg <> "" Then
            MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End If
    End Sub

    Private Sub btnDelete_Click(sender As Object, e As EventArgs) Handles btnDelete.Click

        Dim strMsg As String = ""
        Dim blnTrn As Boolean = False

        Try
            If m_lstTable.Count = 0 Then
                strMsg = "削除する伝票のテーブルがありません。"
                Exit Try
            End If
            ' The second button (No) is the default, so pressing Enter cancels.
            If MessageBox.Show(Label1.Text & vbCrLf & "よろしいですか？", C_MSGBOX_TITLE, MessageBoxButtons.YesNo,
                               MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then Exit Try

            Me.Cursor = Cursors.WaitCursor
            If gcnnMain.BeginTrans() <> Com01Def.Com01Err.Ok Then
                strMsg = "トランザクションの開始に失敗しました。"
                Exit Try
            End If
            ' Set only after the transaction really started; while it is True, Finally rolls back.
            blnTrn = True

            ' DeleteKaisyaTables stops at the first failing table; the rollback in Finally then
            ' undoes the tables already emptied.
            If DeleteKaisyaTables(m_lstTable, gstrKaiCd, strMsg) <> 0 Then Exit Try

            If gcnnMain.Commit() <> Com01Def.Com01Err.Ok Then
                ' Cleared before leaving, so Finally does not call RollBack after a commit
                ' attempt.
                blnTrn = False
                strMsg = "トランザクションの確定に失敗しました。"
                Exit Try
            End If
            blnTrn = False

            ' The operation log is written only after the commit succeeded.
            FK01_WriteOpeLog("削除", "テストデータ削除")
            MessageBox.Show("削除しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)

        Catch ex As Exception
            strMsg = ex.Message
        Finally
            If blnTrn Then gcnnMain.RollBack()
            Me.Cursor = Cursors.Default
            If strMsg <> "" Then
                MessageBox.Show(strMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
            ' Runs after every outcome, including a cancel, so the list shows the counts now left
            ' in the database.
            ShowTables()
        End Try

    End Sub

    '''=========================================================================
    '''<summary>会社コード（KAISYA_CD）を持つテーブルの一覧（PI_DenOnly=True の時は伝票のテーブル D* と台帳・予定 R* だけ）</summary>
    '''<returns>0=正常終了、0以外=異常終了</returns>
    '''=========================================================================
    Friend Shared Function GetKaisyaTables(ByVal PI_DenOnly As Boolean, ByRef PO_Tables As List(Of String), ByRef PO_ErrMsg As String) As Integer

        Dim ds As New DataSet
        PO_ErrMsg = ""
        ' Replaced before the query, so callers always get a list, empty when the read fails.
        PO_Tables = New List(Of String)

        ' Only base tables are listed, views are not; ORDER BY makes the tables deleted in
        ' alphabetical order.
        If gcnnMain.ExecuteAdapter("SELECT C.TABLE_NAME AS TBL FROM INFORMATION_SCHEMA.COLUMNS AS C " &
                                   " INNER JOIN INFORMATION_SCHEMA.TABLES AS T ON T.TABLE_SCHEMA = C.TABLE_SCHEMA AND T.TABLE_NAME = C.TABLE_NAME " &
                                   "WHERE T.TABLE_TYPE = 'BASE TABLE' AND UPPER(C.COLUMN_NAME) = 'KAISYA_CD' " &
                                   "ORDER BY C.TABLE_NAME", ds, "") < 0 Then
            PO_ErrMsg = "テーブルの一覧の読み込みに失敗しました。"
            Return -255
        End If
        For Each dr As DataRow In ds.Tables(0).Rows
            ' Upper-casing makes the prefix test case-insensitive and lets callers remove names
            ' with upper-case literals; "d01_mit_hd" becomes "D01_MIT_HD" and passes, while
            ' "M29_TANTO" is kept only when PI_DenOnly is False.
            Dim strTable As String = UCase(CStr(dr("TBL")))
            If Not PI_DenOnly OrElse strTable.StartsWith("D") OrElse strTable.StartsWith("R") Then PO_Tables.Add(strTable)
        Next
        Return 0

    End Function

    '''=========================================================================
    '''<summary>テーブルの会社の行を削除する（トランザクションは呼出し側）</summary>
    '''<returns>0=正常終了、-20=ロックエラー、その他=異常終了</returns>
    '''=========================================================================
    Friend Shared Function DeleteKaisyaTables(ByVal PI_Tables As List(Of String), ByVal PI_KaiCd As String, ByRef PO_ErrMsg As String) As Integer

        PO_ErrMsg = ""
        For Each strTable As String In PI_Tables
            ' Each table is emptied for the company in list order; committing or rolling back is
            ' left to the caller.
            Select Case gcnnMain.RunSql("DELETE FROM " & strTable & " WHERE KAISYA_CD = @p0", 0, PI_KaiCd)
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.LockErr
                    PO_ErrMsg = "他の端末で処理中のため、削除できませんでした。(" & strTable & ")"
                    ' -20 lets a caller tell a lock conflict apart from other failures, which
                    ' return -255.
                    Return -20
                Case Else
                    PO_ErrMsg = "削除に失敗しました。(" & strTable & ")"
                    Return -255
            End Select
        Next
        Return 0

    End Function

End Class
