Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 棚卸（D51）の画面
'**              倉庫・棚卸日（と商品の範囲）を指定して棚卸ワークを作り直し、在庫管理する商品を
'**              帳簿在庫とともに一覧にする（F5 作成：MDL_D51_001 の FncMakeWk_All / MakeSqlRead）。
'**              数えた数量を入れると、商品の棚卸評価法の単価で金額を出して棚卸ワークに書き、
'**              商品ごとの棚卸数量・金額の合計を表示する（F10 登録：FncUpdateWK / GetTanaWK）。
'*******************************************************************************
Namespace MiteRio
''' <summary>
''' The product grid takes counted quantities, and the bottom grid shows what the inventory work
''' holds; the two are refreshed by F5 and F10 through the shared m_Joken and m_dtHin.
''' </summary>
Public Class FRM_D51_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "棚卸"

    Private txtSoukoCd As TextBox
    Private txtDenYmd As TextBox
    Private txtHinCdFr As TextBox
    Private txtHinCdTo As TextBox
    Private txtHinBnrCd As TextBox
    Private lblTotal As Label
    Private grdHin As DataGridView         '在庫管理する商品と棚卸数量の入力
    Private grdTana As DataGridView        '棚卸ワークの商品ごとの合計

    ''' <summary>
    ''' Rows of the MakeSqlRead result in the same order as grdHin's rows; F10 finds a product's
    ''' master data by grid row index, so both must keep identical row order and count.
    ''' </summary>
    Private m_dtHin As DataTable

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1000, 640)
        Me.StartPosition = FormStartPosition.CenterScreen

        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 68}
        txtSoukoCd = AddText(pnlJoken, "倉庫コード", 8, 8, 80)
        txtDenYmd = AddText(pnlJoken, "棚卸日（yyyyMMdd）", 250, 8, 90)
        txtHinBnrCd = AddText(pnlJoken, "品分類１", 520, 8, 80)
        txtHinCdFr = AddText(pnlJoken, "商品コード", 8, 36, 120)
        txtHinCdTo = AddText(pnlJoken, "～", 266, 36, 120)
        ' Invariant culture keeps the default Gregorian yyyyMMdd digits whatever the user's
        ' regional settings are.
        txtDenYmd.Text = Today.ToString("yyyyMMdd", Globalization.CultureInfo.InvariantCulture)

        grdHin = NewGrid(DockStyle.Fill)
        grdHin.Columns.Add("HIN_CD", "商品コード")
        grdHin.Columns.Add("HIN_NM", "商品名")
        grdHin.Columns.Add("TANI_NM", "単位")
        grdHin.Columns.Add("RUIKEI_SUR", "帳簿数量")
        grdHin.Columns.Add("RUIKEI_ZEIOFF", "帳簿金額")
        grdHin.Columns.Add("TANKA", "評価単価")
        grdHin.Columns.Add("TANA_SUR", "棚卸数量")
        grdHin.Columns("HIN_NM").Width = 240
        For Each strCol As String In New String() {"RUIKEI_SUR", "RUIKEI_ZEIOFF", "TANKA", "TANA_SUR"}
            grdHin.Columns(strCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdHin.Columns(strCol).DefaultCellStyle.Format = "#,##0.##"
        Next
        ' Every column except TANA_SUR is locked, so the only input is the counted quantity.
        For Each col As DataGridViewColumn In grdHin.Columns
            col.ReadOnly = (col.Name <> "TANA_SUR")
        Next
        grdHin.Columns("TANA_SUR").DefaultCellStyle.BackColor = Color.FromArgb(255, 255, 192)

        Dim pnlTana As New Panel With {.Dock = DockStyle.Bottom, .Height = 220}
        lblTotal = New Label With {.Dock = DockStyle.Top, .Height = 24, .TextAlign = ContentAlignment.MiddleLeft, .Text = "棚卸集計"}
        grdTana = NewGrid(DockStyle.Fill)
        grdTana.ReadOnly = True
        pnlTana.Controls.Add(grdTana)
        pnlTana.Controls.Add(lblTotal)

        Me.pnl1.Controls.Add(pnlJoken)
        Me.pnl1.Controls.Add(pnlTana)
        ' Docking is laid out in reverse z-order, so BringToFront makes the Fill grid take only
        ' the space left between the top condition panel and the bottom totals panel.
        Me.pnl1.Controls.Add(grdHin)
        grdHin.BringToFront()

        Me.btnF5.Text = "作成"
        Me.btnF10.Text = "登録"
        ' F10 is included so registration stays off until a successful F5 has filled the grid.
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next
    End Sub

    Private Sub FRM_D51_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        Dim strErrMsg As String = ""
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, strErrMsg)
    End Sub

    Private Shared Function NewGrid(ByVal PI_Dock As DockStyle) As DataGridView
        Return New DataGridView With {.Dock = PI_Dock, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                      .RowHeadersVisible = False, .SelectionMode = DataGridViewSelectionMode.CellSelect}
    End Function

    Private Function AddText(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer, ByVal PI_Width As Integer) As TextBox
        Dim lbl As New Label With {.Text = PI_Title, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        ' Titles of two characters or fewer get a 24-pixel label, others 130; for "～" at x 266 the
        ' text box therefore starts at 266 + 24 + 2 = 292.
        lbl.SetBounds(PI_X, PI_Y, If(PI_Title.Length <= 2, 24, 130), 24)
        Dim txt As New TextBox
        txt.SetBounds(lbl.Right + 2, PI_Y, PI_Width, 24)
        PI_Parent.Controls.Add(lbl)
        PI_Parent.Controls.Add(txt)
        Return txt
    End Function

    '---------------------------------------------------------------------------------
    ' F5 作成：棚卸ワークを作り直し、在庫管理する商品を帳簿在庫とともに一覧にする
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim ds As New DataSet

        Try
            grdHin.Rows.Clear()
            ' Turned off first so that any failure below leaves registration disabled; only the
            ' last step of a complete run turns it back on.
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.OutOfUse)
            If txtSoukoCd.Text.Trim = "" Then
                strErrMsg = "倉庫コードを入力して下さい。"
                Exit Try
            End If
            ' Any nonzero result from Com06_CheckYmd is treated as an invalid date.
            If Com06_CheckYmd(txtDenYmd.Text.Trim) <> 0 Then
                strErrMsg = "棚卸日を yyyyMMdd で入力して下さい。"
                Exit Try
            End If

            ' The conditions are reset and then refilled from the screen because FncMakeWk_All and
            ' MakeSqlRead take their warehouse, date and product range from m_Joken, not from
            ' parameters.
            m_Joken.Initialize()
            m_Joken.SoukoCd = txtSoukoCd.Text.Trim
            m_Joken.DenYmd = txtDenYmd.Text.Trim
            m_Joken.HinCd_Fr = txtHinCdFr.Text.Trim
            m_Joken.HinCd_To = txtHinCdTo.Text.Trim
            m_Joken.HinBnrCd = txtHinBnrCd.Text.Trim

            If FncMakeWk_All(strErrMsg) <> 0 Then Exit Try

            ' Ordering by product code fixes the row order that m_dtHin and the grid share; Inv is
            ' taken to mean that no stocked product matched.
            Select Case gcnnMain.ExecuteAdapter(MakeSqlRead() & " ORDER BY M52.HIN_CD", ds, "")
                Case Com01Def.Com01Err.Ok
                Case Com01Def.Com01Err.Inv
                    strErrMsg = "在庫管理する商品がありません。"
                    Exit Try
                Case Else
                    strErrMsg = "商品マスタ・在庫の読み込みに失敗しました。"
                    Exit Try
            End Select
            m_dtHin = ds.Tables(0)

            For Each dr As DataRow In m_dtHin.Rows
                Dim decTanka As Decimal = 0
                ' One failed price lookup ends the run: rows already added stay visible, but F10
                ' stays disabled.
                If GetHyokaTanka(dr, decTanka, strErrMsg) <> 0 Then Exit Try
                ' The count cell starts as Nothing, which F10 reads as "not counted" and skips.
                grdHin.Rows.Add(CStr(dr("HIN_CD")).Trim, CStr(dr("HIN_NM")).Trim, CStr(dr("TANI_NM")).Trim,
                                CDec(dr("RUIKEI_SUR")), CDec(dr("RUIKEI_ZEIOFF")), decTanka, Nothing)
            Next
            ShowTanaWK()
            SyoriBtnChg(SyoriBtnIdxCom.F10, SyoriBtnState.CanUse)

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '商品の棚卸評価法（M52_HIN.TANA_HOU）による単価（単価フラグがケースならケース単価）
    Private Function GetHyokaTanka(ByVal PI_Dr As DataRow, ByRef PO_Tanka As Decimal, ByRef PO_ErrMsg As String) As Integer
        ' The unit-price flag decides whether each branch works with case or piece prices.
        Dim enmTankaFl As FKDef.genmTankaFl = CType(PI_Dr("TANKA_FL"), FKDef.genmTankaFl)
        PO_Tanka = 0
        ' Last purchase price uses the count date as its reference; warehouse moving average is
        ' derived from the row's book quantity and amount; every other method takes the master
        ' cost excluding tax. Each returns 0 on success.
        Select Case CInt(PI_Dr("TANA_HOU"))
            Case FKDef.genmGenkaHou.LastSir
                Return GetLastSirTnk(CStr(PI_Dr("HIN_CD")), FKDef.genmTaxProcFl.SeiqSoto, 0, enmTankaFl, m_Joken.DenYmd, PO_Tanka, PO_ErrMsg)
            Case FKDef.genmGenkaHou.SoukoMovingAvg
                Return CalcSoukoAvgTnk(enmTankaFl, CDec(PI_Dr("HIRI_SUR")), CDec(PI_Dr("RUIKEI_SUR")), CDec(PI_Dr("RUIKEI_ZEIOFF")), PO_Tanka, PO_ErrMsg)
            Case Else
                PO_Tanka = CDec(If(enmTankaFl = FKDef.genmTankaFl.parCase, PI_Dr("HGEN_CASE_TNK_NUKI"), PI_Dr("HGEN_TNK_NUKI")))
                Return 0
        End Select
    End Function

    '---------------------------------------------------------------------------------
    ' F10 登録：数えた数量と評価額を棚卸ワークに書き、合計を表示する
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF10Syori()
        Dim strErrMsg As String = ""
        Dim intCnt As Integer = 0

        Try
            ' Commits a quantity still being typed so the loop reads it.
            grdHin.EndEdit()
            For Each row As DataGridViewRow In grdHin.Rows
                Dim objSur As Object = row.Cells("TANA_SUR").Value
                If objSur Is Nothing OrElse CStr(objSur).Trim = "" Then Continue For
                If Not IsNumeric(objSur) Then
                    strErrMsg = "棚卸数量には数値を入力して下さい。（" & (row.Index + 1) & "行目）"
                    Exit Try
                End If
                ' Relies on grid row index matching m_dtHin row index.
                Dim dr As DataRow = m_dtHin.Rows(row.Index)
                Dim decSur As Decimal = CDec(objSur)
                Dim decTanka As Decimal = CDec(row.Cells("TANKA").Value)
                'ケース単価は入数で割って数量あたりにする
                If CInt(dr("TANKA_FL")) = FKDef.genmTankaFl.parCase AndAlso CDec(dr("HIRI_SUR")) <> 0 Then decTanka = decTanka / CDec(dr("HIRI_SUR"))
                ' Rounded to 0 decimal places with the product's own rounding kind; a case price
                ' of 1200 with 12 per case gives 100 per unit, so a count of 15 is 1500.
                Dim decZeioff As Decimal = COM07_RoundDecimal(decSur * decTanka, 0, CType(dr("KNG_HSU_FL"), Com07_RoundKbn), False)
                ' Stops at the first failed write; rows written before it have already had their
                ' cells cleared.
                If FncUpdateWK(CStr(dr("TANA_HOU")), CStr(dr("HIN_CD")).Trim, decSur, decZeioff, strErrMsg) <> 0 Then Exit Try
                ' Clearing the written count keeps the next F10 from sending the same quantity
                ' again.
                row.Cells("TANA_SUR").Value = Nothing
                intCnt += 1
            Next
            If intCnt = 0 Then
                strErrMsg = "棚卸数量が入力されていません。"
                Exit Try
            End If
            ' The totals are refreshed only after every entered row was written.
            ShowTanaWK()

        Catch ex As Exception
            strErrMsg = ex.Message
        Finally
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '棚卸ワークの商品ごとの合計を表示する
    Private Sub ShowTanaWK()
        Dim strErrMsg As String = ""
        Dim ds As DataSet = Nothing
        ' On failure the previous grid contents and total label are left as they were.
        If GetTanaWK(ds, strErrMsg) <> 0 Then
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Unbinding first means that when no data set comes back the grid shows nothing and both
        ' totals stay 0.
        grdTana.DataSource = Nothing
        Dim decSur As Decimal = 0, decZeioff As Decimal = 0
        If ds IsNot Nothing Then
            grdTana.DataSource = ds.Tables(0)
            grdTana.Columns("HIN_CD").HeaderText = "商品コード"
            grdTana.Columns("CALC_FL").HeaderText = "評価法"
            grdTana.Columns("SUR").HeaderText = "棚卸数量"
            grdTana.Columns("ZEIOFF").HeaderText = "棚卸金額"
            grdTana.Columns("SUR").DefaultCellStyle.Format = "#,##0.##"
            grdTana.Columns("ZEIOFF").DefaultCellStyle.Format = "#,##0"
            For Each dr As DataRow In ds.Tables(0).Rows
                decSur += CDec(dr("SUR"))
                decZeioff += CDec(dr("ZEIOFF"))
            Next
        End If
        ' The label totals the rows of the work table, not the quantities just entered.
        lblTotal.Text = "棚卸集計（倉庫 " & m_Joken.SoukoCd & "）　数量計 " & Format(decSur, "#,##0.##") & "　金額計 " & Format(decZeioff, "#,##0")
    End Sub

End Class
End Namespace
