Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 画面       : データ削除（C30）
'**              削除基準日と削除する伝票を指定し、F5 で C30_DelData を実行する
'**              （請求先・支払先残高の繰越と伝票の削除を一つのトランザクションで）。
'*******************************************************************************
Public Class FRM_C30_001

    ''' <summary>削除する伝票の種類（画面の並び）</summary>
    Private ReadOnly m_Denpyo() As String = {"見積", "受注", "売上", "入金", "発注", "仕入", "支払", "入出庫", "生産", "契約"}
    ''' <summary>
    ''' Holds the check boxes in the same order as m_Denpyo, so SubF5Syori can read each box's Text
    ''' back as the denpyo name.
    ''' </summary>
    Private ReadOnly m_chkDenpyo As New List(Of Ctl_ColorCheck)

    Public Sub New()
        MyBase.New()
        InitializeComponent()

        Me.lblFrmTitle.Text = "データ削除"
        Me.btnF5.Text = "実行"
        ' Casts each integer 6 to 11 to SyoriBtnIdxCom and marks that button OutOfUse.
        For ii As Integer = 6 To 11
            SyoriBtnChg(CType(ii, SyoriBtnIdxCom), SyoriBtnState.OutOfUse)
        Next

        For ii As Integer = 0 To m_Denpyo.Length - 1
            Dim chk As New Ctl_ColorCheck
            chk.Text = m_Denpyo(ii)
            ' Every kind starts checked, so by default all ten kinds are deleted.
            chk.Checked = True
            ' Lays the boxes out five per row, with column ii Mod 5 and row ii \ 5. For example,
            ' index 7 (入出庫) goes to x = 16 + 2*88 = 192 and y = 24 + 1*40 = 64.
            chk.SetBounds(16 + (ii Mod 5) * 88, 24 + (ii \ 5) * 40, 84, 24)
            chk.TabIndex = ii
            Me.grpDenpyo.Controls.Add(chk)
            m_chkDenpyo.Add(chk)
        Next
    End Sub

    Private Sub FRM_C30_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    '実行
    Protected Overrides Sub SubF5Syori()

        Dim strErrMsg As String = ""
        Dim frmProgress As FRM_COM09_001 = Nothing

        ' With no date entered, the method stops before the confirmation, so nothing runs.
        If Not Me.txtDelSetlYmd.Value.HasValue Then
            MessageBox.Show("削除基準日を入力してください。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.txtDelSetlYmd.Focus()
            Exit Sub
        End If

        ' The texts must match C_DEL_DENPYO exactly, because C30_DelData filters with Contains.
        ' With no box checked, the balance carry-over still runs but no denpyo is deleted.
        Dim lstDenpyo As New List(Of String)
        For Each chk As Ctl_ColorCheck In m_chkDenpyo
            If chk.Checked Then lstDenpyo.Add(chk.Text)
        Next

        ' Button2 makes No the default answer, so pressing Enter by accident deletes nothing.
        If MessageBox.Show(Me.txtDelSetlYmd.Value.Value.ToString("yyyy/MM/dd") & " までのデータを削除します。よろしいですか？", C_MSGBOX_TITLE,
                           MessageBoxButtons.YesNo, MessageBoxIcon.Question, MessageBoxDefaultButton.Button2) <> DialogResult.Yes Then
            Exit Sub
        End If

        Try
            ' C30_DelData takes no date argument, so the cutoff goes through the module-level
            ' m_DelSetlYmd. It must be set first, as yyyyMMdd with invariant culture, so a
            ' different calendar does not change the digits.
            m_DelSetlYmd = Me.txtDelSetlYmd.Value.Value.ToString("yyyyMMdd", Globalization.DateTimeFormatInfo.InvariantInfo)
            Me.Cursor = Cursors.WaitCursor
            ' Disabling the form blocks a second F5 while the transaction is still open.
            Me.Enabled = False
            frmProgress = New FRM_COM09_001(Me, False, "請求先残高の繰越", "支払先残高の繰越", "伝票の削除")

            ' Both branches close and clear frmProgress before showing their message box, so the
            ' progress window is gone first. Finally then closes it only when an exception skipped
            ' this.
            If C30_DelData(lstDenpyo, frmProgress, strErrMsg) = 0 Then
                frmProgress.Close()
                frmProgress = Nothing
                MessageBox.Show("データ削除が終了しました。", C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Information)
            Else
                frmProgress.Close()
                frmProgress = Nothing
                MessageBox.Show(strErrMsg, C_MSGBOX_TITLE, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If

        Finally
            If frmProgress IsNot Nothing Then frmProgress.Close()
            Me.Enabled = True
            Me.Cursor = Cursors.Default
        End Try

    End Sub

End Class
