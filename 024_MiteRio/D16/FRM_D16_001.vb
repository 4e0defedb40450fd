Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 売上消込（D16）の画面
'**              入金データNo を指定して入金と請求先の売上・契約の明細を読み（F5 表示：
'**              MDL_D16_001 の Read_NykData / GetMikesiZanGak / Read_UriKesiData）、
'**              明細ごとに今回の消込金額を入れて書く（F10 更新：UpdateDbFromArray）。
'*******************************************************************************
Namespace MiteRio
Public Class FRM_D16_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "売上消込"

    ''' <summary>
    ''' The member order is the column order. The constructor adds one column per member in value
    ''' order, so grd.Columns(colIdx.X) and the cell order in grd.Rows.Add both depend on it. The
    ''' ranges MEI_KIN to KON_KESI also pick the right-aligned, "#,##0"-formatted, 90-wide columns,
    ''' so a member inserted inside that range changes those columns too.
    ''' </summary>
    Private Enum colIdx
        DEN_BNR_NM
        DEN_NO
        DEN_YMD
        LINE_NO
        DENKU_RM
        HIN_NM1
        KAZEI_RM
        MEI_KIN
        OTHER_KESI
        KON_KESI
        KESI_KBN
    End Enum

    Private txtNykDataNo As TextBox
    Private txtUriYmdFr As TextBox
    Private txtUriYmdTo As TextBox
    Private txtSimeYmdFr As TextBox
    Private txtSimeYmdTo As TextBox
    Private chkMi As CheckBox
    Private chkItibu As CheckBox
    Private chkAll As CheckBox
    Private lblNyk As Label
    Private lblKesi As Label
    ''' <summary>
    ''' WithEvents is needed for the Handles clauses on grd_CellEndEdit and grd_DataError.
    ''' </summary>
    Private WithEvents grd As DataGridView

    '表示中の売上・契約（添字 1 から。MDL_D16_001 の配列の決まり）
    Private m_UriHd() As gtypUriHd
    ''' <summary>
    ''' Filled by GetMikesiZanGak during F5 and used only in the lblNyk text; RefreshKesiTotal does
    ''' not use it.
    ''' </summary>
    Private m_MikesiZan As Decimal

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        ' C_GAMEN_NAME serves as the window title, the header label and the caption of every
        ' message box this screen shows.
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1000, 600)
        Me.StartPosition = FormStartPosition.CenterScreen

        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 96}
        ' AddText makes the label 24 wide for titles of one or two characters such as "～", else
        ' 150. For example, "売上日" at x 8 puts its box at 160 to 240, and "～" at x 290 puts its box
        ' at 316.
        txtNykDataNo = AddText(pnlJoken, "入金データNo", 8, 8, 90)
        txtUriYmdFr = AddText(pnlJoken, "売上日（yyyyMMdd）", 8, 36, 80)
        txtUriYmdTo = AddText(pnlJoken, "～", 290, 36, 80)
        txtSimeYmdFr = AddText(pnlJoken, "締日（yyyyMMdd）", 8, 64, 80)
        txtSimeYmdTo = AddText(pnlJoken, "～", 290, 64, 80)
        ' All three status boxes start checked, so the first display takes every clearing status.
        chkMi = New CheckBox With {.Text = "未消込", .Checked = True}
        chkItibu = New CheckBox With {.Text = "一部消込", .Checked = True}
        chkAll = New CheckBox With {.Text = "全額消込", .Checked = True}
        chkMi.SetBounds(420, 6, 90, 24)
        chkItibu.SetBounds(510, 6, 90, 24)
        chkAll.SetBounds(600, 6, 90, 24)
        lblNyk = New Label With {.AutoSize = False}
        lblNyk.SetBounds(420, 36, 570, 24)
        lblKesi = New Label With {.AutoSize = False}
        lblKesi.SetBounds(420, 64, 570, 24)
        pnlJoken.Controls.AddRange(New Control() {chkMi, chkItibu, chkAll, lblNyk, lblKesi})

        ' With no user-added row, every row in grd is one that SubF5Syori added with a Tag;
        ' SubF10Syori casts each row's Tag without checking it.
        grd = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                     .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.CellSelect}
        For Each c As colIdx In [Enum].GetValues(GetType(colIdx))
            ' Only the KON_KESI column can be edited; every other column shows read data.
            Dim col As New DataGridViewTextBoxColumn With {.Name = c.ToString, .ReadOnly = (c <> colIdx.KON_KESI), .SortMode = DataGridViewColumnSortMode.NotSortable}
            If c >= colIdx.MEI_KIN AndAlso c <= colIdx.KON_KESI Then
                col.DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
                col.DefaultCellStyle.Format = "#,##0"
            End If
            grd.Columns.Add(col)
        Next
        grd.Columns(colIdx.DEN_BNR_NM).HeaderText = "区分"
        grd.Columns(colIdx.DEN_NO).HeaderText = "伝票No"
        grd.Columns(colIdx.DEN_YMD).HeaderText = "日付"
        grd.Columns(colIdx.LINE_NO).HeaderText = "行"
        grd.Columns(colIdx.DENKU_RM).HeaderText = "伝区"
        grd.Columns(colIdx.HIN_NM1).HeaderText = "品名"
        grd.Columns(colIdx.KAZEI_RM).HeaderText = "課税"
        grd.Columns(colIdx.MEI_KIN).HeaderText = "明細額"
        grd.Columns(colIdx.OTHER_KESI).HeaderText = "他入金の消込"
        grd.Columns(colIdx.KON_KESI).HeaderText = "今回消込"
        grd.Columns(colIdx.KESI_KBN).HeaderText = "消込状況"
        For Each c As colIdx In [Enum].GetValues(GetType(colIdx))
            ' Widths are 200 for the item name, 90 for the three amount columns and 64 for the
            ' rest.
            grd.Columns(c).Width = If(c = colIdx.HIN_NM1, 200, If(c >= colIdx.MEI_KIN AndAlso c <= colIdx.KON_KESI, 90, 64))
        Next
        ' The light yellow back colour marks the one editable column.
        grd.Columns(colIdx.KON_KESI).DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 192)

        Me.pnl1.Controls.Add(pnlJoken)
        Me.pnl1.Controls.Add(grd)
        ' Docking follows z-order. Bringing grd to the front makes it dock last, so its Fill takes
        ' only the space left under the Top panel.
        grd.BringToFront()

        Me.btnF5.Text = "表示"
        Me.btnF10.Text = "更新"
        ' F10 starts out of use. Only a display that succeeds in SubF5Syori turns it on.
        SyoriBtnChg(SyoriBtnIdxCom.F6, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F7, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F8, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F9, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
        SyoriBtnChg(SyoriBtnIdxCom.F11, SyoriBtnState.OutOfUse)

        ReDim m_UriHd(0)
        '起動時に入金データNo を渡されたらその入金を表示する
        If FK01.gstrAddParam IsNot Nothing AndAlso FK01.gstrAddParam.Length > 1 Then txtNykDataNo.Text = FK01.gstrAddParam(1)
    End Sub

    Private Sub FRM_D16_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    Private Function AddText(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer, ByVal PI_Width As Integer) As TextBox
        Dim lbl As New Label With {.Text = PI_Title, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        lbl.SetBounds(PI_X, PI_Y, If(PI_Title.Length <= 2, 24, 150), 24)
        Dim txt As New TextBox
        txt.SetBounds(lbl.Right + 2, PI_Y, PI_Width, 24)
        PI_Parent.Controls.Add(lbl)
        PI_Parent.Controls.Add(txt)
        Return txt
    End Function

    Private Sub FRM_D16_001_Shown(sender As Object, e As EventArgs) Handles Me.Shown
        ' The display starts from Shown rather than from the constructor. Its message boxes then
        ' appear over a visible form, and the entry number passed at start-up is already in the
        ' box.
        If txtNykDataNo.Text.Trim <> "" Then SubF5Syori()
    End Sub

    '---------------------------------------------------------------------------------
    ' F5 表示：入金と消込対象の売上・契約を読む
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim intRtn As Integer

        Try
            ' Everything is cleared and F10 is disabled before any check. A failed display then
            ' leaves an empty grid rather than rows that no longer match m_UriHd.
            grd.Rows.Clear()
            ReDim m_UriHd(0)
            lblNyk.Text = ""
            lblKesi.Text = ""
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)

            If Not IsNumeric(txtNykDataNo.Text.Trim) Then
                strErrMsg = "入金データNo を入力して下さい。"
                Exit Try
            End If

            ' A return of 15 gets its own "no data" message. Any other nonzero return leaves the
            ' screen with whatever strErrMsg the call set, and if that is empty, no message
            ' appears.
            intRtn = Read_NykData(CInt(txtNykDataNo.Text.Trim), strErrMsg)
            If intRtn = 15 Then
                strErrMsg = "入金データがありません。"
                Exit Try
            ElseIf intRtn <> 0 Then
                Exit Try
            End If

            ' g_NykHd is used only after Read_NykData has returned 0, so the code takes it to hold
            ' the entry just read.
            If GetMikesiZanGak(g_NykHd.SEQSK_CD, g_NykHd.DEN_YMD, m_MikesiZan, g_NykHd, strErrMsg) <> 0 Then Exit Try

            ' The conditions are taken from the screen at the moment F5 runs. The date texts are
            ' passed on trimmed, without any format check here.
            Dim joken As New gtypReadJoken
            joken.Initialize()
            joken.KesiKbn_Mi = chkMi.Checked
            joken.KesiKbn_Itibu = chkItibu.Checked
            joken.KesiKbn_All = chkAll.Checked
            joken.UriYmd_Fr = txtUriYmdFr.Text.Trim
            joken.UriYmd_To = txtUriYmdTo.Text.Trim
            joken.SimeYmd_Fr = txtSimeYmdFr.Text.Trim
            joken.SimeYmd_To = txtSimeYmdTo.Text.Trim
            joken.SeznYmd = g_NykHd.M63_SEZN_YMD

            With g_NykHd
                ' The entry label is written before the sales are read, so it still shows when no
                ' sales rows are found.
                lblNyk.Text = "請求先 " & .SEQSK_CD & " " & .M32_TOKSK_NM1 & " " & .M32_TOKSK_NM2 &
                              "　入金日 " & Com06_DayFmt(.DEN_YMD) & "　入金額 " & Format(.GOKEI_KIN, "#,##0") &
                              "　前回までの未消込残 " & Format(m_MikesiZan, "#,##0")
            End With

            intRtn = Read_UriKesiData(joken, m_UriHd, strErrMsg)
            If intRtn = 15 Then
                strErrMsg = "消込の対象となる売上データがありません。"
                Exit Try
            ElseIf intRtn <> 0 Then
                Exit Try
            End If

            ' Both loops start at 1 under the array rule. Each detail becomes one grid row whose
            ' Tag {i, k} points back to its element. For example, the third detail of the second
            ' header gets {2, 3}, which SubF10Syori uses to write the edit back.
            For i As Integer = 1 To m_UriHd.Length - 1
                For k As Integer = 1 To m_UriHd(i).UriBd.Length - 1
                    With m_UriHd(i).UriBd(k)
                        Dim idxRow As Integer = grd.Rows.Add(m_UriHd(i).DEN_BNR_NM, m_UriHd(i).DEN_NO, Com06_DayFmt(m_UriHd(i).DEN_YMD), .LINE_NO,
                                                             .DENKU_RM, .HIN_NM1, .KAZEI_RM, .MeiKin, .OtherKesiKin, .KonKesiKin, KesiKbnNm(.KesiKbn))
                        grd.Rows(idxRow).Tag = New Integer() {i, k}
                    End With
                Next
            Next
            RefreshKesiTotal()
            ' F10 becomes usable only after every row is loaded.
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    Private Shared Function KesiKbnNm(ByVal PI_Kbn As genmKesiKbn) As String
        ' Any value other than All or Itibu, including an unset one, shows as "未".
        Select Case PI_Kbn
            Case genmKesiKbn.All : Return "全額"
            Case genmKesiKbn.Itibu : Return "一部"
            Case Else : Return "未"
        End Select
    End Function

    '今回の消込金額の合計と入金額の残り
    Private Sub RefreshKesiTotal()
        Dim decSum As Decimal = 0
        For Each row As DataGridViewRow In grd.Rows
            ' Empty or non-numeric cells are skipped. The remainder is the entry amount minus the
            ' sum and may go negative. For example, an entry of 100,000 with cells of 30,000 and
            ' 50,000 shows a total of 80,000 and a remainder of 20,000.
            If IsNumeric(row.Cells(colIdx.KON_KESI).Value) Then decSum += CDec(row.Cells(colIdx.KON_KESI).Value)
        Next
        lblKesi.Text = "今回消込計 " & Format(decSum, "#,##0") & "　入金の残り " & Format(g_NykHd.GOKEI_KIN - decSum, "#,##0")
    End Sub

    Private Sub grd_CellEndEdit(sender As Object, e As DataGridViewCellEventArgs) Handles grd.CellEndEdit
        RefreshKesiTotal()
    End Sub

    '数値にならない今回消込は表が受け付けない（DataError）：更新のときと同じ数値のメッセージを出し、入力を取り消す
    '（編集中のまま残すと表示の読み直しのあと表のクリックで落ちる）
    Private Sub grd_DataError(sender As Object, e As DataGridViewDataErrorEventArgs) Handles grd.DataError
        ' The row is shown one-based, matching the numbering in SubF10Syori's message.
        MessageBox.Show("今回消込には数値を入力して下さい。（" & (e.RowIndex + 1) & "行目）", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        grd.CancelEdit()
    End Sub

    '---------------------------------------------------------------------------------
    ' F10 更新：入力した今回消込を消込データに書く
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        Dim bChanged As Boolean = False

        Try
            ' Ending the edit first commits the cell still being typed in, so its value is
            ' included in the loop below.
            grd.EndEdit()
            For Each row As DataGridViewRow In grd.Rows
                Dim idx() As Integer = CType(row.Tag, Integer())
                Dim objVal As Object = row.Cells(colIdx.KON_KESI).Value
                Dim decKin As Decimal = 0
                ' An empty cell counts as 0, so clearing a cell sets that detail's amount for this
                ' entry to zero.
                If objVal IsNot Nothing AndAlso CStr(objVal).Trim <> "" Then
                    If Not IsNumeric(objVal) Then
                        strErrMsg = "今回消込には数値を入力して下さい。（" & (row.Index + 1) & "行目）"
                        grd.CurrentCell = row.Cells(colIdx.KON_KESI)
                        Exit Try
                    End If
                    decKin = CDec(objVal)
                End If
                ' Only changed details are flagged, and both the detail and its header are marked.
                ' For example, a detail at 0 that is edited to 5,000 sets both HenkoFlg values to
                ' True.
                If decKin <> m_UriHd(idx(0)).UriBd(idx(1)).KonKesiKin Then
                    m_UriHd(idx(0)).UriBd(idx(1)).KonKesiKin = decKin
                    m_UriHd(idx(0)).UriBd(idx(1)).HenkoFlg = True
                    m_UriHd(idx(0)).HenkoFlg = True
                    bChanged = True
                End If
            Next
            ' When nothing changed, no database call is made.
            If Not bChanged Then
                strErrMsg = "変更された消込がありません。"
                Exit Try
            End If

            ' The server's time is passed to the update, not the local clock.
            Select Case UpdateDbFromArray(m_UriHd, gcnnMain.GetSvrTime(False), strErrMsg)
                Case 0
                    ' The flag is set only on success. SubF5Syori then re-reads, so the grid shows
                    ' what was stored, and it reports its own errors.
                    g_bD16_OkClick = True
                    MessageBox.Show("消込を更新しました。", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
                    SubF5Syori()
                Case -200, -210
                    '他端末で処理中・削除済み（メッセージは消込処理が設定）
                    If strErrMsg = "" Then strErrMsg = "他端末もしくは自端末で処理中のため更新できません。"
                ' Any other code falls back to a generic text only when the update left no
                ' message.
                Case Else
                    If strErrMsg = "" Then strErrMsg = "消込の更新に失敗しました。"
            End Select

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
