Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : FB入金インポート（D73）の画面
'**              フォルダのFBファイルを読み、振込ごとに請求先と回収予定額（定期売上オプションでは
'**              請求額）を引き当てて一覧にする（F5 読込：MDL_D73_001.GetData）。
'**              対象にチェックした振込から入金伝票を作る（F10 更新：MDL_D73_001.FncKousin）。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' F5 loads the transfers into m_dtFB, the check box column edits m_dtFB's TAISYO_FL in place, and
''' F10 turns the flagged rows into deposit slips listed from m_NykHdList.
''' </summary>
Public Class FRM_D73_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "FB入金インポート"

    Private txtDirPath As TextBox
    Private WithEvents btnDir As Button
    Private txtKaisyuYm As TextBox
    Private lblKensu As Label
    ''' <summary>
    ''' WithEvents is needed so the dirty-state and value-changed handlers can commit and copy check
    ''' box changes.
    ''' </summary>
    Private WithEvents grd As DataGridView

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1100, 600)
        Me.StartPosition = FormStartPosition.CenterScreen

        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 68}
        Dim lbl As New Label With {.Text = "FBファイルのフォルダ", .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        lbl.SetBounds(8, 8, 150, 24)
        txtDirPath = New TextBox
        txtDirPath.SetBounds(160, 8, 560, 24)
        btnDir = New Button With {.Text = "参照..."}
        btnDir.SetBounds(726, 7, 80, 26)
        Dim lblYm As New Label With {.Text = "回収年月（yyyyMM）", .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        lblYm.SetBounds(8, 36, 150, 24)
        ' Defaults to the current month in invariant culture.
        txtKaisyuYm = New TextBox With {.Text = Today.ToString("yyyyMM", Globalization.CultureInfo.InvariantCulture)}
        txtKaisyuYm.SetBounds(160, 36, 80, 24)
        '回収年月は定期売上オプションで請求額を読むときだけ使う
        lblYm.Visible = (gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari)
        txtKaisyuYm.Visible = lblYm.Visible
        lblKensu = New Label With {.AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        lblKensu.SetBounds(260, 36, 560, 24)
        pnlJoken.Controls.AddRange(New Control() {lbl, txtDirPath, btnDir, lblYm, txtKaisyuYm, lblKensu})

        ' With AutoGenerateColumns off, only columns added here appear; AddCol binds each by
        ' DataPropertyName, while the check box column is unbound and filled by hand.
        grd = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                     .RowHeadersVisible = False, .AutoGenerateColumns = False}
        '対象（TAISYO_FL）はチェックボックスで見せ、変えたら表の TAISYO_FL に書き戻す
        grd.Columns.Add(New DataGridViewCheckBoxColumn With {.Name = "TAISYO", .HeaderText = "対象", .Width = 40})
        AddCol("TOKSK_CD", "請求先", 80)
        AddCol("TOKSK_NM", "請求先名", 180)
        AddCol("FURI_YMD", "振込日", 80)
        AddCol("FURI_KIN", "振込金額", 90, True)
        AddCol("TESU_KIN", "手数料", 70, True)
        AddCol("NYU_TOTAL_KIN", "入金計", 90, True)
        ' The option picks the amount column: with regular sales it shows SEIQ_KIN, otherwise
        ' KAISYU_KIN.
        If gunyTEIKI_URI_OPTION = genmTeikiUriOption.Ari Then
            AddCol("SEIQ_KIN", "請求額", 90, True)
        Else
            AddCol("KAISYU_KIN", "回収予定額", 90, True)
        End If
        AddCol("SA_KIN", "差額", 80, True)
        AddCol("IRAININ_NM", "振込依頼人", 160)
        AddCol("BIKOU", "備考", 130)
        AddCol("FB_FILE_NM", "ファイル", 110)

        Me.pnl1.Controls.Add(pnlJoken)
        Me.pnl1.Controls.Add(grd)
        grd.BringToFront()

        Me.btnF5.Text = "読込"
        Me.btnF10.Text = "更新"
        ' F10 starts disabled and is enabled only after F5 reads at least one transfer.
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next
    End Sub

    Private Sub FRM_D73_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    Private Sub AddCol(ByVal PI_Name As String, ByVal PI_Title As String, ByVal PI_Width As Integer, Optional ByVal PI_Kin As Boolean = False)
        ' Every text column is read-only, so the check box is the only thing a user can change.
        Dim col As New DataGridViewTextBoxColumn With {.Name = PI_Name, .DataPropertyName = PI_Name, .HeaderText = PI_Title, .Width = PI_Width, .ReadOnly = True}
        If PI_Kin Then
            col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            col.DefaultCellStyle.Format = "#,##0"
        End If
        grd.Columns.Add(col)
    End Sub

    Private Sub btnDir_Click(sender As Object, e As EventArgs) Handles btnDir.Click
        Using dlg As New FolderBrowserDialog
            ' The dialog opens at the folder already typed in.
            dlg.SelectedPath = txtDirPath.Text
            If dlg.ShowDialog(Me) = DialogResult.OK Then txtDirPath.Text = dlg.SelectedPath
        End Using
    End Sub

    '---------------------------------------------------------------------------------
    ' F5 読込：フォルダのFBファイルを読み、請求先と金額を引き当てて一覧にする
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim ds As DataSet = Nothing

        Try
            grd.DataSource = Nothing
            lblKensu.Text = ""
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            ' A blank path or a folder that does not exist stops the read before anything is
            ' loaded.
            If txtDirPath.Text.Trim = "" OrElse Not IO.Directory.Exists(txtDirPath.Text.Trim) Then
                strErrMsg = "FBファイルのフォルダを指定して下さい。"
                Exit Try
            End If
            ' KaisyuYm is set even when its box is hidden; it matters only for the regular sales
            ' option.
            m_Joken.Initialize()
            m_Joken.KaisyuYm = txtKaisyuYm.Text.Trim

            ' The form stays disabled and a progress window stays open while reading; Finally
            ' always closes the window and enables the form, including on error.
            Me.Enabled = False
            m_frmSyori = New FRM_COM09_001(Me, True, "FBファイルの読込")
            If GetData(txtDirPath.Text.Trim, ds, strErrMsg) <> RTN_OK Then Exit Try

            ' The grid is bound to m_dtFB, not to ds.
            grd.DataSource = m_dtFB
            For Each row As DataGridViewRow In grd.Rows
                ' This has to follow binding because rows exist only afterwards; the box mirrors
                ' TAISYO_FL, so a nonzero flag shows checked.
                row.Cells("TAISYO").Value = (CInt(m_dtFB.Rows(row.Index)("TAISYO_FL")) <> 0)
            Next
            ' With 10 transfers of which 7 have a billing code, this reads "振込 10 件（請求先を引き当てた 7
            ' 件…）".
            lblKensu.Text = "振込 " & m_dtFB.Rows.Count & " 件（請求先を引き当てた " & m_dtFB.Select("TOKSK_CD <> ''").Length & " 件を対象にしています）"
            If m_dtFB.Rows.Count > 0 Then SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)
            grd.Focus()

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            If m_frmSyori IsNot Nothing Then
                m_frmSyori.Close()
                m_frmSyori.Dispose()
                m_frmSyori = Nothing
            End If
            Me.Enabled = True
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Sub grd_CurrentCellDirtyStateChanged(sender As Object, e As EventArgs) Handles grd.CurrentCellDirtyStateChanged
        ' Commits the check box on click, so CellValueChanged fires at once rather than when the
        ' cell loses focus.
        If grd.IsCurrentCellDirty Then grd.CommitEdit(DataGridViewDataErrorContexts.Commit)
    End Sub

    Private Sub grd_CellValueChanged(sender As Object, e As DataGridViewCellEventArgs) Handles grd.CellValueChanged
        ' Header events and other columns are ignored; the initial fill in F5 also raises this and
        ' writes back the same value.
        If e.RowIndex < 0 OrElse grd.Columns(e.ColumnIndex).Name <> "TAISYO" Then Exit Sub
        ' Checked becomes 1 and unchecked 0, which is what F10's "TAISYO_FL <> 0" filter counts.
        m_dtFB.Rows(e.RowIndex)("TAISYO_FL") = If(CBool(grd.Rows(e.RowIndex).Cells(e.ColumnIndex).Value), 1, 0)
    End Sub

    '---------------------------------------------------------------------------------
    ' F10 更新：対象の振込から入金伝票を作る
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""

        Try
            grd.EndEdit()
            ' m_dtFB is Nothing until an F5 succeeds, and with no flagged rows there is nothing to
            ' post.
            If m_dtFB Is Nothing OrElse m_dtFB.Select("TAISYO_FL <> 0").Length = 0 Then
                strErrMsg = "入金伝票を作る振込がありません。"
                Exit Try
            End If
            If MessageBox.Show("対象の振込から入金伝票を作成します。よろしいですか？", C_GAMEN_NAME,
                               MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Try

            ' m_NykHdList is read only after FncKousin returns RTN_OK; each entry is one created
            ' slip.
            If FncKousin(strErrMsg) <> RTN_OK Then Exit Try

            Dim sb As New System.Text.StringBuilder("入金伝票を " & m_NykHdList.Count & " 件作成しました。")
            For Each hd As CLS_D71_Nyk.gtypNykHd In m_NykHdList
                sb.AppendLine()
                sb.Append("伝票No " & hd.DEN_NO & "　" & hd.SEQSK_CD & " " & hd.TOKSK_NM1 & "　" & Com06_DayFmt(hd.DEN_YMD) & "　" & Format(hd.TOTAL_KIN, "#,##0"))
            Next
            MessageBox.Show(sb.ToString, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
            ' Unbinding and disabling F10 stops the same transfers from being posted twice from
            ' this list; a new F5 is needed first.
            grd.DataSource = Nothing
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

End Class
End Namespace
