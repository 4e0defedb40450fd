Option Explicit On

'*******************************************************************************
'*                              機能概要説明
'*******************************************************************************
'** 機能       : 月次元帳（LU33）の画面
'**              帳票（売掛金・買掛金・前受金・未払金）、期間（年月）、コード範囲、自社、事業所、
'**              除外の条件を指定して F5 集計：MDL_LU33_001 で期首・期末残高（GetUriZandaka /
'**              GetSirZandaka）、月ごとの発生と消込（GetData_UriKeshi / GetData_SirKeshi）、
'**              入金・支払（GetData_Nyk / GetData_Sha）、売掛金では未落手形（GetData_Tegata）を読み、
'**              コードごとに前月繰越・各月（発生・消込・未消込・入金/支払・残高）・計の行を表示する。
'*******************************************************************************
Public Class FRM_LU33_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "月次元帳"

    ''' <summary>
    ''' These controls are created in code by the constructor rather than by a designer.
    ''' </summary>
    Friend cboTyohyo As ComboBox
    Friend txtKikanFr As TextBox
    Friend txtKikanTo As TextBox
    Friend txtCdFr As TextBox
    Friend txtCdTo As TextBox
    Friend cboJisya As ComboBox
    Friend cboJigyou As Ctl_GcColorCombo
    Friend chkJogaiHassei0 As CheckBox
    Friend chkJogaiStartZan0 As CheckBox
    Friend chkJogaiEndZan0 As CheckBox
    Friend chkJogaiAll0 As CheckBox
    Friend grdMain As DataGridView

    Public Sub New()
        MyBase.New()
        Dim strErrMsg As String = ""
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1100, 680)
        Me.StartPosition = FormStartPosition.CenterScreen

        ' m_Joken must be initialised first, because the combo and check box defaults below are
        ' read from it.
        m_Joken.Initialize()

        Dim pnlJoken As New Panel With {.Dock = DockStyle.Top, .Height = 96}
        AddLabel(pnlJoken, "帳票", 8, 8)
        cboTyohyo = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        ' The item order must follow TyohyoSyu, because SelectedIndex is cast straight to that
        ' enum in SubF5Syori and compared with it in SetColTitle.
        cboTyohyo.Items.AddRange(New String() {"売掛金元帳", "買掛金元帳", "前受金元帳", "未払金元帳"})   'TyohyoSyu の順
        cboTyohyo.SetBounds(96, 8, 120, 24)
        cboTyohyo.SelectedIndex = m_Joken.Tyohyo
        pnlJoken.Controls.Add(cboTyohyo)
        txtKikanFr = AddText(pnlJoken, "期間（年月）", 240, 8, 70)
        txtKikanTo = AddText(pnlJoken, "～", 402, 8, 70)
        txtCdFr = AddText(pnlJoken, "コード", 520, 8, 100)
        txtCdTo = AddText(pnlJoken, "～", 710, 8, 100)
        AddLabel(pnlJoken, "自社", 8, 36)
        cboJisya = New ComboBox With {.DropDownStyle = ComboBoxStyle.DropDownList}
        ' The item order must follow JisyaSyuturyoku for the same reason, since SelectedIndex is
        ' cast to it in SubF5Syori.
        cboJisya.Items.AddRange(New String() {"含む", "除く", "のみ"})   'JisyaSyuturyoku の順
        cboJisya.SetBounds(96, 36, 120, 24)
        cboJisya.SelectedIndex = m_Joken.Jisya
        pnlJoken.Controls.Add(cboJisya)
        AddLabel(pnlJoken, "事業所", 240, 36)
        cboJigyou = New Ctl_GcColorCombo
        cboJigyou.SetBounds(328, 36, 160, 24)
        pnlJoken.Controls.Add(cboJigyou)
        AddLabel(pnlJoken, "除外", 8, 64)
        chkJogaiHassei0 = AddCheck(pnlJoken, "発生０", 96, m_Joken.Jogai_Hassei0)
        chkJogaiStartZan0 = AddCheck(pnlJoken, "前月残０", 196, m_Joken.Jogai_StartZan0)
        chkJogaiEndZan0 = AddCheck(pnlJoken, "当月残０", 296, m_Joken.Jogai_EndZan0)
        chkJogaiAll0 = AddCheck(pnlJoken, "全て０", 396, m_Joken.Jogai_All0)

        '期間は当月
        txtKikanFr.Text = Today.ToString("yyyyMM", Globalization.CultureInfo.InvariantCulture)
        ' From and To both start as the current month, so the default period is a single month.
        txtKikanTo.Text = txtKikanFr.Text

        grdMain = New DataGridView With {.Dock = DockStyle.Fill, .AllowUserToAddRows = False, .AllowUserToDeleteRows = False,
                                         .ReadOnly = True, .RowHeadersVisible = False}
        grdMain.Columns.Add("CD", "コード")
        grdMain.Columns.Add("RM", "名称")
        grdMain.Columns.Add("YM", "年月")
        ' Rows.Add fills cells by position, so the order of these seven amount columns after CD,
        ' RM and YM must match the value order in ShowLedger.
        For Each strCol As String In New String() {"ZEN_ZAN", "HASSEI", "KESI", "MIKESI", "NYKSHA", "ZAN", "MIOTI"}
            grdMain.Columns.Add(strCol, "")
            grdMain.Columns(strCol).DefaultCellStyle.Alignment = DataGridViewContentAlignment.MiddleRight
            grdMain.Columns(strCol).DefaultCellStyle.Format = "#,##0"
            grdMain.Columns(strCol).Width = 100
        Next
        grdMain.Columns("RM").Width = 180
        ' This call needs both cboTyohyo and grdMain, so it must come after both are created.
        SetColTitle()

        Me.pnl1.Controls.Add(grdMain)
        Me.pnl1.Controls.Add(pnlJoken)

        Me.btnF5.Text = "集計"
        ' Only F5 is used on this screen, so F6 to F11 are switched off.
        For Each idx As SyoriBtnIdxCom In New SyoriBtnIdxCom() {SyoriBtnIdxCom.F6, SyoriBtnIdxCom.F7, SyoriBtnIdxCom.F8, SyoriBtnIdxCom.F9, SyoriBtnIdxCom.F10, SyoriBtnIdxCom.F11}
            SyoriBtnChg(idx, SyoriBtnState.OutOfUse)
        Next

        '事業所
        If FK04.FK04_SetCombo_Jigyou(True, strErrMsg, cboJigyou) <> 0 Then
            ' On failure the constructor stops here, so the office selection below is skipped.
            ' DialogResult Abort tells the code that created the form not to run it.
            MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.DialogResult = DialogResult.Abort
            Exit Sub
        End If
        FK04.FK04_GetComboSelectIndex(cboJigyou, m_Joken.JigyouCd, True, -1, 0)
    End Sub

    Private Sub AddLabel(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer)
        Dim lbl As New Label With {.Text = PI_Title, .AutoSize = False, .TextAlign = ContentAlignment.MiddleLeft}
        ' A one-character title such as "～" gets a 20-pixel label, and any longer title gets 86
        ' pixels.
        lbl.SetBounds(PI_X, PI_Y, If(PI_Title.Length <= 1, 20, 86), 24)
        PI_Parent.Controls.Add(lbl)
    End Sub

    Private Function AddText(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Y As Integer, ByVal PI_Width As Integer) As TextBox
        AddLabel(PI_Parent, PI_Title, PI_X, PI_Y)
        Dim txt As New TextBox
        ' The text box starts just past its label. For "期間（年月）" at x 240 it starts at 328, and for
        ' "～" at 402 it starts at 424.
        txt.SetBounds(PI_X + If(PI_Title.Length <= 1, 22, 88), PI_Y, PI_Width, 24)
        PI_Parent.Controls.Add(txt)
        Return txt
    End Function

    Private Function AddCheck(ByVal PI_Parent As Control, ByVal PI_Title As String, ByVal PI_X As Integer, ByVal PI_Checked As Boolean) As CheckBox
        Dim chk As New CheckBox With {.Text = PI_Title, .Checked = PI_Checked}
        ' Every check box sits on the third row at y 64, so only its x position varies.
        chk.SetBounds(PI_X, 64, 96, 24)
        PI_Parent.Controls.Add(chk)
        Return chk
    End Function

    '帳票の種類で金額の見出しを変える
    Private Sub SetColTitle()
        ' Both SeqKake and SeqMae use the sales-side titles. Every other report type uses the
        ' purchase-side titles.
        Dim bolSeq As Boolean = (cboTyohyo.SelectedIndex = MDL_LU33_001.TyohyoSyu.SeqKake OrElse cboTyohyo.SelectedIndex = MDL_LU33_001.TyohyoSyu.SeqMae)
        grdMain.Columns("ZEN_ZAN").HeaderText = "前月残高"
        grdMain.Columns("HASSEI").HeaderText = If(bolSeq, "売上", "仕入")
        grdMain.Columns("KESI").HeaderText = "消込額"
        grdMain.Columns("MIKESI").HeaderText = "未消込額"
        grdMain.Columns("NYKSHA").HeaderText = If(bolSeq, "入金", "支払")
        grdMain.Columns("ZAN").HeaderText = "当月残高"
        grdMain.Columns("MIOTI").HeaderText = "未落手形"
        ' The unpaid-bill column is shown only for SeqKake, which is the only report type that
        ' reads bill data in SubF5Syori.
        grdMain.Columns("MIOTI").Visible = (cboTyohyo.SelectedIndex = MDL_LU33_001.TyohyoSyu.SeqKake)
    End Sub

    Private Sub cboTyohyo_SelectedIndexChanged(ByVal sender As Object, ByVal e As EventArgs)
        SetColTitle()
        ' Rows are cleared so that old results are not shown under the new headings.
        grdMain.Rows.Clear()
    End Sub

    Protected Overrides Sub OnLoad(ByVal e As EventArgs)
        MyBase.OnLoad(e)
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, "")
        ' The handler is attached after the constructor has set SelectedIndex, so that initial
        ' setting does not trigger it.
        AddHandler cboTyohyo.SelectedIndexChanged, AddressOf cboTyohyo_SelectedIndexChanged
    End Sub

    '---------------------------------------------------------------------------------
    ' F5 集計：残高・月ごとの発生と入金（支払）を読み、コードごとの元帳を表示する
    '---------------------------------------------------------------------------------
    Protected Overrides Sub SubF5Syori()
        Dim strErrMsg As String = ""
        Dim dsZan As New DataSet, dsHassei As New DataSet, dsNykSha As New DataSet, dsTegata As New DataSet
        Dim dtmFr, dtmTo As Date
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture

        Try
            grdMain.Rows.Clear()
            SetColTitle()
            ' Parsing "yyyyMM" gives the first day of that month, which the steps below depend on.
            If Not Date.TryParseExact(txtKikanFr.Text.Trim, "yyyyMM", inv, Globalization.DateTimeStyles.None, dtmFr) OrElse
               Not Date.TryParseExact(txtKikanTo.Text.Trim, "yyyyMM", inv, Globalization.DateTimeStyles.None, dtmTo) Then
                strErrMsg = "期間を yyyyMM で入力して下さい。"
                Exit Try
            End If
            If dtmFr > dtmTo Then
                strErrMsg = "期間の範囲指定が不正です。"
                Exit Try
            End If

            ' All conditions are reset and then rebuilt from the controls, so nothing carries over
            ' from an earlier run.
            m_Joken.Initialize()
            m_Joken.Tyohyo = CType(cboTyohyo.SelectedIndex, MDL_LU33_001.TyohyoSyu)
            m_Joken.KikanFr = dtmFr.ToString("yyyyMMdd", inv)
            ' This gives the last day of the To month. For 202402 it is 1 March minus one day, so
            ' KikanTo is 20240229.
            m_Joken.KikanTo = dtmTo.AddMonths(1).AddDays(-1).ToString("yyyyMMdd", inv)
            m_Joken.CdFr = txtCdFr.Text.Trim
            m_Joken.CdTo = txtCdTo.Text.Trim
            m_Joken.Jisya = CType(cboJisya.SelectedIndex, MDL_LU33_001.JisyaSyuturyoku)
            ' When no office is selected, JigyouCd becomes an empty string.
            m_Joken.JigyouCd = If(cboJigyou.SelectedItem Is Nothing, "", cboJigyou.SelectedItem.Tag.ToString)
            m_Joken.Jogai_Hassei0 = chkJogaiHassei0.Checked
            m_Joken.Jogai_StartZan0 = chkJogaiStartZan0.Checked
            m_Joken.Jogai_EndZan0 = chkJogaiEndZan0.Checked
            m_Joken.Jogai_All0 = chkJogaiAll0.Checked

            Me.Cursor = Cursors.WaitCursor
            ' SeqKake and SeqMae read the sales and receipt data, and every other type reads
            ' purchases and payments. dsTegata stays without tables unless the type is SeqKake.
            Select Case m_Joken.Tyohyo
                Case MDL_LU33_001.TyohyoSyu.SeqKake, MDL_LU33_001.TyohyoSyu.SeqMae
                    If GetUriZandaka(dsZan, strErrMsg) <> 0 Then Exit Try
                    If GetData_UriKeshi(dsHassei, strErrMsg) <> 0 Then Exit Try
                    If GetData_Nyk(dsNykSha, strErrMsg) <> 0 Then Exit Try
                    If m_Joken.Tyohyo = MDL_LU33_001.TyohyoSyu.SeqKake Then
                        If GetData_Tegata(dsTegata, strErrMsg) <> 0 Then Exit Try
                    End If
                Case Else
                    If GetSirZandaka(dsZan, strErrMsg) <> 0 Then Exit Try
                    If GetData_SirKeshi(dsHassei, strErrMsg) <> 0 Then Exit Try
                    If GetData_Sha(dsNykSha, strErrMsg) <> 0 Then Exit Try
            End Select

            ' Each data set is expected to hold its result in Tables(0). A tegata set with no
            ' tables is passed as Nothing, and SumOf treats Nothing as 0.
            ShowLedger(dsZan.Tables(0), dsHassei.Tables(0), dsNykSha.Tables(0), If(dsTegata.Tables.Count = 0, Nothing, dsTegata.Tables(0)), dtmFr, dtmTo)
            ' An empty result is reported through the same message box as an error.
            If grdMain.Rows.Count = 0 Then
                strErrMsg = "該当するデータがありません。"
            End If

        Catch ex As Exception
            ' Only the exception text is kept. The message is not given a stack frame here, unlike
            ' the module functions.
            strErrMsg = ex.Message
        Finally
            ' The cursor is restored on every path, including early exits on invalid input.
            Me.Cursor = Cursors.Default
            If strErrMsg <> "" Then
                MessageBox.Show(strErrMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            End If
        End Try
    End Sub

    '金額列の合計（PI_Filter に合う行）
    Private Shared Function SumOf(ByVal PI_Dt As DataTable, ByVal PI_Col As String, ByVal PI_Filter As String) As Decimal
        ' A missing table counts as 0, which is how the ledgers other than SeqKake get 0 in the
        ' unpaid-bill column.
        If PI_Dt Is Nothing Then Return 0
        Dim decSum As Decimal = 0
        ' PI_Filter is a DataTable.Select expression. Rows whose column is DBNull are skipped
        ' rather than counted as 0.
        For Each dr As DataRow In PI_Dt.Select(PI_Filter)
            If Not IsDBNull(dr(PI_Col)) Then decSum += CDec(dr(PI_Col))
        Next
        Return decSum
    End Function

    '---------------------------------------------------------------------------------
    ' コードごとに 前月繰越・各月・計 の行を作る
    '   各月の残高 = 前月残高 + 発生 + 入金（支払）（入金・支払は負の額で記録されている）
    '   計の行の残高は期末残高（END_ZAN）。残高の行の無いコードは 0 から始める
    '---------------------------------------------------------------------------------
    Private Sub ShowLedger(ByVal PI_Zan As DataTable, ByVal PI_Hassei As DataTable, ByVal PI_NykSha As DataTable, ByVal PI_Tegata As DataTable,
                           ByVal PI_Fr As Date, ByVal PI_To As Date)
        Dim inv As Globalization.CultureInfo = Globalization.CultureInfo.InvariantCulture
        ' The codes are the union of the three tables, sorted by ordinal comparison. When a code
        ' appears more than once, the name from the last row read wins. Codes that appear only in
        ' PI_Tegata are not listed.
        Dim lstCd As New SortedDictionary(Of String, String)(StringComparer.Ordinal)
        For Each dt As DataTable In New DataTable() {PI_Zan, PI_Hassei, PI_NykSha}
            For Each dr As DataRow In dt.Rows
                lstCd(dr("CD").ToString) = dr("RM").ToString.Trim
            Next
        Next
        Dim lstYm As New List(Of String)
        ' One entry per month from PI_Fr to PI_To inclusive, so 202401 to 202403 gives three
        ' months.
        Dim dtm As Date = PI_Fr
        Do While dtm <= PI_To
            lstYm.Add(dtm.ToString("yyyyMM", inv))
            dtm = dtm.AddMonths(1)
        Loop

        For Each kv As KeyValuePair(Of String, String) In lstCd
            ' Single quotes are doubled so the code stays inside its quoted literal in the Select
            ' filters.
            Dim strCd As String = kv.Key.Replace("'", "''")
            Dim drZan() As DataRow = PI_Zan.Select("CD = '" & strCd & "'")
            ' Only the first balance row for a code is used. A code with no balance row starts
            ' from 0.
            Dim decStart As Decimal = If(drZan.Length = 0, 0D, CDec(drZan(0)("START_ZAN")))
            Dim decMioti As Decimal = If(drZan.Length = 0, 0D, CDec(drZan(0)("MIOTI_ZAN")))
            Dim decHassei As Decimal = SumOf(PI_Hassei, "URISIR_GOKEI", "CD = '" & strCd & "'")
            Dim decKesi As Decimal = SumOf(PI_Hassei, "KESI_KIN", "CD = '" & strCd & "'")
            Dim decMikesi As Decimal = SumOf(PI_Hassei, "MIKESHI_KIN", "CD = '" & strCd & "'")
            Dim decNykSha As Decimal = SumOf(PI_NykSha, "NYKSHA_GOKEI", "CD = '" & strCd & "'")
            ' With no balance row, the closing balance is derived as start plus occurrences plus
            ' receipts or payments.
            Dim decEnd As Decimal = If(drZan.Length = 0, decStart + decHassei + decNykSha, CDec(drZan(0)("END_ZAN")))
            ' Movement counts occurrences, clearings and receipts or payments. The uncleared
            ' amount is not part of this test.
            Dim bolNoMove As Boolean = (decHassei = 0 AndAlso decKesi = 0 AndAlso decNykSha = 0)

            ' Each exclusion box works on its own, and a code is dropped as soon as any checked
            ' condition matches.
            If m_Joken.Jogai_Hassei0 AndAlso bolNoMove Then Continue For
            If m_Joken.Jogai_StartZan0 AndAlso decStart = 0 Then Continue For
            If m_Joken.Jogai_EndZan0 AndAlso decEnd = 0 Then Continue For
            If m_Joken.Jogai_All0 AndAlso bolNoMove AndAlso decStart = 0 AndAlso decEnd = 0 Then Continue For

            ' In the carry-forward row only the balance column (decStart) and the unpaid-bill
            ' column are filled.
            grdMain.Rows.Add(kv.Key.Trim, kv.Value, "前月繰越", Nothing, Nothing, Nothing, Nothing, Nothing, decStart, decMioti)
            Dim decZan As Decimal = decStart
            For Each strYm As String In lstYm
                Dim strFilter As String = "CD = '" & strCd & "' AND DEN_YM = '" & strYm & "'"
                Dim decH As Decimal = SumOf(PI_Hassei, "URISIR_GOKEI", strFilter)
                Dim decN As Decimal = SumOf(PI_NykSha, "NYKSHA_GOKEI", strFilter)
                Dim decZen As Decimal = decZan
                ' The running balance carries from month to month. For example, a start of 1000,
                ' 500 of sales and -300 of receipts gives 1200, which becomes the next month's
                ' opening balance.
                decZan = decZen + decH + decN
                '未落手形：その月までに受け取り、期日がその月より後の手形
                Dim decM As Decimal = SumOf(PI_Tegata, "MIOTI_KIN", "CD = '" & strCd & "' AND DEN_YM <= '" & strYm & "' AND TEG_YMD > '" & strYm & "31'")
                grdMain.Rows.Add("", "", strYm.Substring(0, 4) & "/" & strYm.Substring(4, 2), decZen, decH,
                                 SumOf(PI_Hassei, "KESI_KIN", strFilter), SumOf(PI_Hassei, "MIKESHI_KIN", strFilter), decN, decZan, decM)
            Next
            ' The total row takes decEnd from the balance table when a balance row exists, so it
            ' can differ from the last running monthly balance. The unpaid-bill cell is left
            ' empty.
            Dim intRow As Integer = grdMain.Rows.Add("", "", "計", decStart, decHassei, decKesi, decMikesi, decNykSha, decEnd, Nothing)
            ' The colours mark the total row so it stands apart from the monthly rows.
            grdMain.Rows(intRow).DefaultCellStyle.BackColor = gcolorGokeiBack
            grdMain.Rows(intRow).DefaultCellStyle.ForeColor = gcolorGokeiFore
        Next
    End Sub

End Class
