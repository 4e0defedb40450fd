Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_DL18_001
'*  処理     : 請求書
'*             締日・請求先で請求先を検索し（F5）、選んだ請求先の請求データを読んで明細を表示する（F6）。
'*             選んだ請求先を請求済にする（F7）。共有設定を保存する（F8）。
'********************************************************************************
Public Class FRM_DL18_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "請求書"

    ''' <summary>
    ''' Date box for the closing date, entered as eight digits yyyyMMdd; the Load handler fills it,
    ''' and F5 checks it with Com06_CheckYmd before any search.
    ''' </summary>
    Private txtSimeYmd As New Ctl_GcColorText
    ''' <summary>
    ''' Lower and upper ends of the billing-customer code range; both are trimmed and passed to the
    ''' FK26 search as they are, so an empty box is sent as an empty string.
    ''' </summary>
    Private txtSeqskCdFr As New Ctl_GcColorText
    Private txtSeqskCdTo As New Ctl_GcColorText
    Private chkInjiNykMei As New CheckBox With {.Text = "入金明細を印字", .AutoSize = True}
    Private chkInjiTekiyo As New CheckBox With {.Text = "摘要行を印字", .AutoSize = True}
    Private chkWRRenkeiOnly As New CheckBox With {.Text = "WebReport連携先のみ", .AutoSize = True}
    ''' <summary>
    ''' Left grid, bound to gdtFK26_Seqsk after a search; its first column is the added SEL check
    ''' box, and that is the only editable column.
    ''' </summary>
    Private spdSeqsk As New FarPoint.Win.Spread.FpSpread
    ''' <summary>
    ''' Right grid for the detail lines that F6 builds from the loaded billing data; it is emptied
    ''' on each new search.
    ''' </summary>
    Private spdMeisai As New FarPoint.Win.Spread.FpSpread
    Private lblKensu As New Label With {.AutoSize = True}

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1000, 680)
        Me.StartPosition = FormStartPosition.CenterScreen
        btnF5.Text = "検索"
        btnF6.Text = "表示"
        btnF7.Text = "請求済"
        btnF8.Text = "設定保存"
        For Each btn As Button In New Button() {btnF9, btnF10, btnF11}
            btn.Enabled = False
        Next

        txtSimeYmd.MaxLength = 8
        txtSeqskCdFr.MaxLength = 10
        txtSeqskCdTo.MaxLength = 10
        txtSimeYmd.SetBounds(90, 10, 90, 22)
        txtSeqskCdFr.SetBounds(90, 38, 100, 22)
        txtSeqskCdTo.SetBounds(215, 38, 100, 22)
        chkInjiNykMei.Location = New Point(350, 10)
        chkInjiTekiyo.Location = New Point(350, 38)
        chkWRRenkeiOnly.Location = New Point(600, 10)
        ' Each grid gets one sheet that builds its columns from whatever DataTable is bound, so
        ' the grid's column order follows the table's column order.
        For Each spd As FarPoint.Win.Spread.FpSpread In New FarPoint.Win.Spread.FpSpread() {spdSeqsk, spdMeisai}
            spd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {New FarPoint.Win.Spread.SheetView})
            spd.ActiveSheet.AutoGenerateColumns = True
            spd.ActiveSheet.DataAutoCellTypes = True
        Next
        spdSeqsk.SetBounds(10, 70, 440, 500)
        spdMeisai.SetBounds(460, 70, 530, 500)
        spdSeqsk.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        spdMeisai.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblKensu.Location = New Point(10, 578)
        lblKensu.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        pnl1.Controls.AddRange(New Control() {
            New Label With {.Text = "締日", .AutoSize = True, .Location = New Point(10, 13)}, txtSimeYmd,
            New Label With {.Text = "請求先", .AutoSize = True, .Location = New Point(10, 41)}, txtSeqskCdFr,
            New Label With {.Text = "～", .AutoSize = True, .Location = New Point(195, 41)}, txtSeqskCdTo,
            chkInjiNykMei, chkInjiTekiyo, chkWRRenkeiOnly, spdSeqsk, spdMeisai, lblKensu})
    End Sub

    Private Sub FRM_DL18_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, "")
        '共有設定を読む
        m_Joken.Initialize()
        chkInjiNykMei.Checked = m_Joken.injiNykMei
        chkInjiTekiyo.Checked = m_Joken.injiTekiyo
        chkWRRenkeiOnly.Checked = m_Joken.WRRenkeiOnly
        '締日の初期値は今月末
        Dim dtm As Date = Date.Today
        ' DaysInMonth gives the month's last day, so a February in a leap year yields day 29; the
        ' text is formatted yyyyMMdd to fit the box's eight-character limit.
        txtSimeYmd.Text = New Date(dtm.Year, dtm.Month, Date.DaysInMonth(dtm.Year, dtm.Month)).ToString("yyyyMMdd")
        Me.ActiveControl = txtSimeYmd
    End Sub

    '画面の条件を m_Joken に入れる
    Private Sub SetJoken()
        ' SimeYmd is copied along with the print options, so F6 and F8 both use the closing date
        ' currently on screen.
        m_Joken.SimeYmd = txtSimeYmd.Text.Trim
        m_Joken.injiNykMei = chkInjiNykMei.Checked
        m_Joken.injiTekiyo = chkInjiTekiyo.Checked
        m_Joken.WRRenkeiOnly = chkWRRenkeiOnly.Checked
    End Sub

    '選択した請求先を m_dtPrintOn にする（0件なら False）
    Private Function SetPrintOn() As Boolean
        ' A fresh table is built on every call, so a previous selection never carries over; F6 and
        ' F7 both call this before doing any work.
        m_dtPrintOn = New DataTable
        m_dtPrintOn.Columns.Add("SEQSK_CD", GetType(String))
        If gdtFK26_Seqsk IsNot Nothing Then
            For Each dr As DataRow In gdtFK26_Seqsk.Rows
                ' SEL is checked for DBNull before CBool, because DBNull cannot be converted to
                ' Boolean.
                If dr("SEL") IsNot DBNull.Value AndAlso CBool(dr("SEL")) Then m_dtPrintOn.Rows.Add(CStr(dr("SEQSK_CD")))
            Next
        End If
        ' With no checked row, or before any search while gdtFK26_Seqsk is Nothing, the table
        ' stays empty and the caller stops after this warning.
        If m_dtPrintOn.Rows.Count = 0 Then
            MessageBox.Show("請求先を選択してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    '検索
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        ' A nonzero result from Com06_CheckYmd means the text is not a valid date; focus goes back
        ' to the box and nothing is searched.
        If Com06_CheckYmd(txtSimeYmd.Text) <> 0 Then
            MessageBox.Show("締日を正しく入力してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Me.ActiveControl = txtSimeYmd
            Exit Sub
        End If
        ' The shared condition is reset first so that fields set by another caller do not leak
        ' into this search; PgId identifies this screen to the FK26 routine.
        MDL_FK26_SEIQ.gusrFK26_Joken.Initialize()
        MDL_FK26_SEIQ.gusrFK26_Joken.PgId = "DL18"
        MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd = txtSimeYmd.Text.Trim
        MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdFr = txtSeqskCdFr.Text.Trim
        MDL_FK26_SEIQ.gusrFK26_Joken.SeqskCdTo = txtSeqskCdTo.Text.Trim
        ' A negative result means the search failed and strMsg carries the reason; the grid keeps
        ' its previous contents.
        If FK26_GetData_Seqsk(strMsg) < 0 Then
            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' SEL is inserted at ordinal 0 so the check box becomes the first grid column, matching
        ' the first label below; every row starts unchecked.
        gdtFK26_Seqsk.Columns.Add("SEL", GetType(Boolean)).SetOrdinal(0)
        For Each dr As DataRow In gdtFK26_Seqsk.Rows
            dr("SEL") = False
        Next
        With spdSeqsk.ActiveSheet
            .DataSource = gdtFK26_Seqsk
            Dim strLabel() As String = {"選択", "請求先", "名称", "請求済", "請求残高"}
            ' Labels are applied by position, and Math.Min stops at whichever list is shorter. For
            ' example, with 7 columns only the first 5 get labels and widths, and column 2 (the
            ' name) is widened to 160.
            For ii As Integer = 0 To Math.Min(.ColumnCount, strLabel.Length) - 1
                .Columns(ii).Label = strLabel(ii)
                .Columns(ii).Width = If(ii = 2, 160, 60)
            Next
            ' Every cell from column 1 to the last is locked, and Protect makes the locks take
            ' effect, so only the column-0 check box can be toggled.
            If .RowCount > 0 AndAlso .ColumnCount > 1 Then .Cells(0, 1, .RowCount - 1, .ColumnCount - 1).Locked = True
            .Protect = True
        End With
        ' Details from an earlier display may belong to customers that are not in the new result,
        ' so the right grid is cleared.
        spdMeisai.ActiveSheet.DataSource = Nothing
        spdMeisai.ActiveSheet.RowCount = 0
        lblKensu.Text = "請求先 " & gdtFK26_Seqsk.Rows.Count & " 件"
    End Sub

    '表示（請求データを読んで明細を出す）
    Protected Overrides Sub SubF6Syori()
        Dim strMsg As String = ""
        ' Stops here when nothing is selected. SetJoken then captures the screen options, and its
        ' SimeYmd is handed to the FK26 condition, so this order must stay.
        If Not SetPrintOn() Then Exit Sub
        SetJoken()
        MDL_FK26_SEIQ.gusrFK26_Joken.SimeYmd = m_Joken.SimeYmd
        ' The progress form is kept in m_frmSyori, which GetData_Seiqsyo advances while reading;
        ' the main form is disabled meanwhile so no other key can start work.
        m_frmSyori = New FRM_COM09_001(Me, True, "請求データの読込")
        Try
            Me.Enabled = False
            ' Exit Sub inside Try still runs the Finally block, so the progress form closes, the
            ' form is re-enabled and strMsg is shown before the sub returns without building the
            ' list.
            If GetData_Seiqsyo(strMsg) < 0 Then Exit Sub
        Finally
            m_frmSyori.Close()
            m_frmSyori = Nothing
            Me.Enabled = True
            If strMsg <> "" Then MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
        End Try

        '売上・契約・入金の明細を一覧にする
        Dim dt As New DataTable
        ' The five quantity and amount columns are typed Decimal so the grid treats them as
        ' numbers; all other columns are strings.
        For Each strCol As String In New String() {"区分", "日付", "伝票No", "得意先", "行", "商品コード", "品名", "数量", "単価", "金額", "税", "一括税"}
            dt.Columns.Add(strCol, If(Array.IndexOf(New String() {"数量", "単価", "金額", "税", "一括税"}, strCol) >= 0, GetType(Decimal), GetType(String)))
        Next
        For Each dr As DataRow In m_dsSeq.Tables("SeqUriage").Rows
            ' Sales rows whose DEN_BNR_CD is "H" are labelled as contract, all others as sales;
            ' contract and sales lines come first, then deposit lines.
            dt.Rows.Add(If(CStr(dr("DEN_BNR_CD")) = "H", "契約", "売上"), dr("DEN_YMD"), dr("DEN_NO"), dr("TOKSK_NM1"), dr("LINE_NO"), dr("HIN_CD"), dr("HIN_NM1"),
                        dr("SUR"), dr("TANKA"), dr("KIN"), dr("ZEI"), dr("IKKATUZEI"))
        Next
        For Each dr As DataRow In m_dsSeq.Tables("SeqNyukin").Rows
            ' Deposit lines have no product code, quantity, unit price or lump-sum tax, so those
            ' cells are an empty string or DBNull; the deposit section name goes in the item-name
            ' column.
            dt.Rows.Add("入金", dr("DEN_YMD"), dr("DEN_NO"), dr("TOKSK_NM1"), dr("LINE_NO"), "", dr("DENKU_RM"), DBNull.Value, DBNull.Value, dr("KIN"), dr("ZEI"), DBNull.Value)
        Next
        With spdMeisai.ActiveSheet
            .DataSource = dt
            .Protect = True
            If .RowCount > 0 Then .Cells(0, 0, .RowCount - 1, .ColumnCount - 1).Locked = True
        End With
        ' The counts come from three different tables: customers from SeqInfo, slips from
        ' m_dtSeqskDen, and lines from the table just built.
        lblKensu.Text = "請求先 " & m_dsSeq.Tables("SeqInfo").Rows.Count & " 件　伝票 " & m_dtSeqskDen.Rows.Count & " 件　明細 " & dt.Rows.Count & " 行"
    End Sub

    '請求済にする
    Protected Overrides Sub SubF7Syori()
        Dim strMsg As String = ""
        If Not SetPrintOn() Then Exit Sub
        If MessageBox.Show("選択した請求先を請求済にします。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        If UpdateFl_SEIQ_FL(strMsg) < 0 Then
            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Searching again rebinds the left grid, so the new billed state shows and every SEL check
        ' is cleared.
        SubF5Syori()
    End Sub

    '共有設定を保存する
    Protected Overrides Sub SubF8Syori()
        ' SetJoken runs first so that the values written are the ones now on screen, not the ones
        ' read at load time.
        SetJoken()
        WriteUnyo_Kyoyu()
        MessageBox.Show("共有設定を保存しました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
