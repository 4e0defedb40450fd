Option Explicit On

'********************************************************************************
'*  クラス名 : FRM_DL22_001
'*  処理     : 海外文書（発注）PURCHASE ORDER
'*             条件で海外仕入先への発注を検索し（F5）、選んだ発注の明細を読んで表示する（F6）。
'*             選んだ発注を発行済にする（F7）。共有設定（CONSIGNEE・印字）を保存する（F8）。
'********************************************************************************
Public Class FRM_DL22_001
    Inherits FRM_COM01_001

    Private Const C_GAMEN_NAME As String = "海外文書（発注）"

    ''' <summary>
    ''' Maps each key given to AddText to its text box. T, Load, SetJoken and SubF8Syori look boxes
    ''' up by these keys, so a key that was never added throws, and adding the same key twice makes
    ''' AddText throw.
    ''' </summary>
    Private m_txt As New Dictionary(Of String, Ctl_GcColorText)
    ''' <summary>
    ''' The three issue radio buttons and the three mark radio buttons are placed in two separate
    ''' FlowLayoutPanels in the constructor, so each set of three is its own exclusive group.
    ''' </summary>
    Private radHakkoYet As New RadioButton With {.Text = "未発行", .AutoSize = True}
    Private radHakkoAlready As New RadioButton With {.Text = "発行済", .AutoSize = True}
    Private radHakkoAll As New RadioButton With {.Text = "全て", .AutoSize = True}
    Private radMarkAll As New RadioButton With {.Text = "全て", .AutoSize = True}
    Private radMarkOn As New RadioButton With {.Text = "マーク有", .AutoSize = True}
    Private radMarkOff As New RadioButton With {.Text = "マーク無", .AutoSize = True}
    Private chkUseSignGazo As New CheckBox With {.Text = "サイン画像", .AutoSize = True}
    Private chkInjiHinCd As New CheckBox With {.Text = "商品コード印字", .AutoSize = True}
    Private chkInjiHinNm2 As New CheckBox With {.Text = "品名２印字", .AutoSize = True}
    Private chkSurDecZero As New CheckBox With {.Text = "数量の小数0を印字", .AutoSize = True}
    Private chkTankaDecZero As New CheckBox With {.Text = "単価の小数0を印字", .AutoSize = True}
    ''' <summary>
    ''' Holds the CONSIGNEE text boxes and the print check boxes, which Load fills from m_Joken and
    ''' SubF8Syori writes back. Their keys share m_txt with the search conditions.
    ''' </summary>
    Private grpKyoyu As New GroupBox With {.Text = "共有設定"}
    Private spdDenpyo As New FarPoint.Win.Spread.FpSpread
    Private spdMeisai As New FarPoint.Win.Spread.FpSpread
    Private lblKensu As New Label With {.AutoSize = True}
    ''' <summary>
    ''' Passed to GetData_Denpyo and GetData_Meisai, but the grids are bound to m_dtDenpyo and
    ''' m_dtMeisai, not to tables read from this set.
    ''' </summary>
    Private m_ds As New DataSet

    Public Sub New()
        MyBase.New()
        Me.Text = C_GAMEN_NAME
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        Me.ClientSize = New Size(1100, 760)
        Me.StartPosition = FormStartPosition.CenterScreen
        btnF5.Text = "検索"
        btnF6.Text = "明細"
        btnF7.Text = "発行済"
        btnF8.Text = "設定保存"
        ' F9 to F11 are disabled because this form overrides only SubF5Syori to SubF8Syori.
        For Each btn As Button In New Button() {btnF9, btnF10, btnF11}
            btn.Enabled = False
        Next

        '検索条件（ラベル, 項目, 列, 行, 幅）。"～" は前の項目の終了側
        AddText(pnl1, "発注No", "HtuNoFr", 0, 0, 80) : AddText(pnl1, "～", "HtuNoTo", 1, 0, 80)
        AddText(pnl1, "発注日", "HtuYmdFr", 2, 0, 80) : AddText(pnl1, "～", "HtuYmdTo", 3, 0, 80)
        AddText(pnl1, "受注No", "JyuNoFr", 4, 0, 80) : AddText(pnl1, "～", "JyuNoTo", 5, 0, 80)
        AddText(pnl1, "仕入先", "SirskCd", 0, 1, 80) : AddText(pnl1, "仕入先名", "SirskNm_Like", 2, 1, 150)
        AddText(pnl1, "直送先", "ChokusoCd", 4, 1, 80) : AddText(pnl1, "直送先名", "ChokusoNm_Like", 6, 1, 150)
        AddText(pnl1, "事業所", "JigyouCd", 0, 2, 80) : AddText(pnl1, "部課", "BukaCd", 2, 2, 80)
        AddText(pnl1, "担当", "TanCd", 4, 2, 80) : AddText(pnl1, "入力者", "Inpman", 6, 2, 80)
        AddText(pnl1, "商品", "HinCd", 0, 3, 80) : AddText(pnl1, "品名", "HinNm_Like", 2, 3, 150)
        AddText(pnl1, "件名", "Kenmei_Like", 4, 3, 150) : AddText(pnl1, "摘要", "Tekiyou_Like", 6, 3, 150)
        AddText(pnl1, "備考", "Bikou_Like", 0, 4, 150) : AddText(pnl1, "変更日", "ChgYmdFr", 2, 4, 80)
        AddText(pnl1, "～", "ChgYmdTo", 3, 4, 80) : AddText(pnl1, "発注ﾃﾞｰﾀNo", "HDataNo", 4, 4, 80)
        ' Row 4 of the conditions sits at y = 8 + 4 * 27 = 116, and its 22-pixel boxes end at 138,
        ' so the issue and mark panels start just below at 140.
        Dim pnlHakko As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False, .Location = New Point(10, 140)}
        pnlHakko.Controls.AddRange(New Control() {New Label With {.Text = "発行", .AutoSize = True}, radHakkoYet, radHakkoAlready, radHakkoAll})
        Dim pnlMark As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False, .Location = New Point(300, 140)}
        pnlMark.Controls.AddRange(New Control() {New Label With {.Text = "マーク", .AutoSize = True}, radMarkAll, radMarkOn, radMarkOff})

        '共有設定
        grpKyoyu.SetBounds(10, 172, 1080, 108)
        ' Inside the group box, AddText starts at y = 18, so row 0 is at 18 and row 1 at 45. An
        ' empty label puts the box at the column's own x, for example column 2 at 280, just right
        ' of the CONSIGNEE box that ends at 75 + 200 = 275.
        AddText(grpKyoyu, "CONSIGNEE", "Consignnee_Nm1", 0, 0, 200) : AddText(grpKyoyu, "", "Consignnee_Nm2", 2, 0, 200)
        AddText(grpKyoyu, "ADDRESS", "Consignnee_Adr1", 0, 1, 200) : AddText(grpKyoyu, "", "Consignnee_Adr2", 2, 1, 200)
        AddText(grpKyoyu, "", "Consignnee_Adr3", 4, 1, 200) : AddText(grpKyoyu, "", "Consignnee_Adr4", 6, 1, 200)
        AddText(grpKyoyu, "TEL", "Consignnee_Tel", 4, 0, 120) : AddText(grpKyoyu, "FAX", "Consignnee_Fax", 6, 0, 120)
        ' y = 74 clears row 1 of the group box, which ends at 45 + 22 = 67.
        Dim pnlInji As New FlowLayoutPanel With {.AutoSize = True, .AutoSizeMode = AutoSizeMode.GrowAndShrink, .WrapContents = False, .Location = New Point(10, 74)}
        pnlInji.Controls.AddRange(New Control() {chkUseSignGazo, chkInjiHinCd, chkInjiHinNm2, chkSurDecZero, chkTankaDecZero})
        grpKyoyu.Controls.Add(pnlInji)

        ' Each grid gets one new sheet whose columns are generated from whatever DataTable
        ' ShowTable binds, so the grid columns follow the query's columns.
        For Each spd As FarPoint.Win.Spread.FpSpread In New FarPoint.Win.Spread.FpSpread() {spdDenpyo, spdMeisai}
            spd.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {New FarPoint.Win.Spread.SheetView})
            spd.ActiveSheet.AutoGenerateColumns = True
            spd.ActiveSheet.DataAutoCellTypes = True
        Next
        spdDenpyo.SetBounds(10, 288, 520, 330)
        spdMeisai.SetBounds(540, 288, 550, 330)
        ' The order grid has no right anchor and keeps its width, while the detail grid widens
        ' with the form.
        spdDenpyo.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left
        spdMeisai.Anchor = AnchorStyles.Top Or AnchorStyles.Bottom Or AnchorStyles.Left Or AnchorStyles.Right
        lblKensu.Location = New Point(10, 626)
        lblKensu.Anchor = AnchorStyles.Bottom Or AnchorStyles.Left
        pnl1.Controls.AddRange(New Control() {pnlHakko, pnlMark, grpKyoyu, spdDenpyo, spdMeisai, lblKensu})
    End Sub

    '条件の入力欄を置く（列は 135 ずつ、行は 27 ずつ）
    Private Sub AddText(ByVal PI_Parent As Control, ByVal PI_Label As String, ByVal PI_Key As String, ByVal PI_Col As Integer, ByVal PI_Row As Integer, ByVal PI_Width As Integer)
        ' For example, column 3, row 4 with label "～" on pnl1 gives intX = 10 + 3 * 135 = 415 and
        ' intY = 8 + 4 * 27 = 116. The label goes at x 427 and the box at x 445.
        Dim intX As Integer = 10 + PI_Col * 135
        ' Inside a GroupBox the rows start 10 pixels lower, leaving room for the group's caption.
        Dim intY As Integer = If(TypeOf PI_Parent Is GroupBox, 18, 8) + PI_Row * 27
        Dim txt As New Ctl_GcColorText
        ' An empty label adds no Label control. In that case the box is not shifted, while a
        ' normal label moves it 65 pixels right.
        If PI_Label <> "" Then PI_Parent.Controls.Add(New Label With {.Text = PI_Label, .AutoSize = True, .Location = New Point(intX + If(PI_Label = "～", 12, 0), intY + 3)})
        txt.SetBounds(intX + If(PI_Label = "～", 30, If(PI_Label = "", 0, 65)), intY, PI_Width, 22)
        PI_Parent.Controls.Add(txt)
        m_txt.Add(PI_Key, txt)
    End Sub

    ''' <summary>
    ''' Returns the trimmed text, so a box holding only spaces gives an empty string.
    ''' </summary>
    Private Function T(ByVal PI_Key As String) As String
        Return m_txt(PI_Key).Text.Trim
    End Function

    Private Sub FRM_DL22_001_Load(ByVal sender As Object, ByVal e As EventArgs) Handles Me.Load
        'プログラムの起動場所をアクティブにする（メニューが画面を前に出すときに使う）
        Call FK01_UpdateActivePG(gstrPgID, Me.Handle, "")
        '共有設定を読む
        m_Joken.Initialize()
        With m_Joken
            m_txt("Consignnee_Nm1").Text = .Consignnee_Nm1
            m_txt("Consignnee_Nm2").Text = .Consignnee_Nm2
            m_txt("Consignnee_Adr1").Text = .Consignnee_Adr1
            m_txt("Consignnee_Adr2").Text = .Consignnee_Adr2
            m_txt("Consignnee_Adr3").Text = .Consignnee_Adr3
            m_txt("Consignnee_Adr4").Text = .Consignnee_Adr4
            m_txt("Consignnee_Tel").Text = .Consignnee_Tel
            m_txt("Consignnee_Fax").Text = .Consignnee_Fax
            chkUseSignGazo.Checked = .UseSignGazo
            chkInjiHinCd.Checked = .InjiHinCd
            chkInjiHinNm2.Checked = .InjiHinNm2
            ' The box is ticked only when the value equals Zero. SubF8Syori writes back Zero or
            ' Nasi, so any other stored value is replaced by Nasi on the next save.
            chkSurDecZero.Checked = (.SurInjiDecZero = MDL_DL22_001.enmInjiDecimalZero.Zero)
            chkTankaDecZero.Checked = (.TankaInjiDecZero = MDL_DL22_001.enmInjiDecimalZero.Zero)
            ' If HakkoKbn matches none of the three values, no issue button is ticked, and
            ' SetJoken then sends All.
            radHakkoYet.Checked = (.HakkoKbn = MDL_DL22_001.enmHakkoKbn.Yet)
            radHakkoAlready.Checked = (.HakkoKbn = MDL_DL22_001.enmHakkoKbn.Already)
            radHakkoAll.Checked = (.HakkoKbn = MDL_DL22_001.enmHakkoKbn.All)
            ' The mark filter always starts at All, whatever m_Joken.Mark held.
            radMarkAll.Checked = True
        End With
        Me.ActiveControl = m_txt("HtuNoFr")
    End Sub

    '画面の検索条件を m_Joken に入れる
    Private Sub SetJoken()
        With m_Joken
            ' Yet if its button is ticked, otherwise Already if that one is, otherwise All, which
            ' also covers the case where no button is ticked.
            .HakkoKbn = If(radHakkoYet.Checked, MDL_DL22_001.enmHakkoKbn.Yet, If(radHakkoAlready.Checked, MDL_DL22_001.enmHakkoKbn.Already, MDL_DL22_001.enmHakkoKbn.All))
            .HDataNo = T("HDataNo")
            .ChgYmdFr = T("ChgYmdFr")
            .ChgYmdTo = T("ChgYmdTo")
            .HtuNoFr = T("HtuNoFr")
            .HtuNoTo = T("HtuNoTo")
            .HtuYmdFr = T("HtuYmdFr")
            .HtuYmdTo = T("HtuYmdTo")
            .JyuNoFr = T("JyuNoFr")
            .JyuNoTo = T("JyuNoTo")
            .SirskCd = T("SirskCd")
            .SirskNm_Like = T("SirskNm_Like")
            .ChokusoCd = T("ChokusoCd")
            .ChokusoNm_Like = T("ChokusoNm_Like")
            .JigyouCd = T("JigyouCd")
            .BukaCd = T("BukaCd")
            .TanCd = T("TanCd")
            .Tekiyou_Like = T("Tekiyou_Like")
            .HinCd = T("HinCd")
            .HinNm_Like = T("HinNm_Like")
            .Kenmei_Like = T("Kenmei_Like")
            .Bikou_Like = T("Bikou_Like")
            .Mark = If(radMarkOn.Checked, MDL_DL22_001.enmMark.MarkOn, If(radMarkOff.Checked, MDL_DL22_001.enmMark.MarkOff, MDL_DL22_001.enmMark.All))
            .Inpman = T("Inpman")
        End With
    End Sub

    '選択した発注を m_dtPrintOn にする（0件なら False）
    Private Function SetPrintOn() As Boolean
        ' A new table is built on every call, so a selection from an earlier call never carries
        ' over. It holds only HDATA_NO values.
        m_dtPrintOn = New DataTable
        m_dtPrintOn.Columns.Add("HDATA_NO", GetType(Integer))
        If m_dtDenpyo IsNot Nothing Then
            For Each dr As DataRow In m_dtDenpyo.Rows
                ' A null SEL counts as not ticked.
                If dr("SEL") IsNot DBNull.Value AndAlso CBool(dr("SEL")) Then m_dtPrintOn.Rows.Add(dr("HDATA_NO"))
            Next
        End If
        ' This is also the case before any search, when m_dtDenpyo is still Nothing.
        If m_dtPrintOn.Rows.Count = 0 Then
            MessageBox.Show("発注を選択してください", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Return False
        End If
        Return True
    End Function

    Private Sub ShowTable(ByVal PI_Spd As FarPoint.Win.Spread.FpSpread, ByVal PI_Dt As DataTable)
        With PI_Spd.ActiveSheet
            .DataSource = PI_Dt
            .Protect = True
            ' For spdDenpyo the locked range starts at column 1, leaving column 0 (SEL) as the
            ' only editable column. For spdMeisai it starts at column 0, so every cell is locked.
            ' The step is skipped for an empty table, where RowCount - 1 would be -1.
            If .RowCount > 0 Then .Cells(0, If(PI_Spd Is spdDenpyo, 1, 0), .RowCount - 1, .ColumnCount - 1).Locked = True
        End With
    End Sub

    '検索
    Protected Overrides Sub SubF5Syori()
        Dim strMsg As String = ""
        ' The conditions are copied from the screen before GetData_Denpyo, so the query uses what
        ' is currently entered.
        SetJoken()
        ' A negative result shows the message and returns, leaving both grids as they were.
        If GetData_Denpyo(m_ds, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ' Inserted at ordinal 0 so that it becomes the grid's first column, the one ShowTable
        ' leaves unlocked and the next lines label.
        m_dtDenpyo.Columns.Add("SEL", GetType(Boolean)).SetOrdinal(0)
        For Each dr As DataRow In m_dtDenpyo.Rows
            ' Every row starts unticked, so a new search never keeps an earlier selection.
            dr("SEL") = False
        Next
        ShowTable(spdDenpyo, m_dtDenpyo)
        spdDenpyo.ActiveSheet.Columns(0).Label = "選択"
        ' The detail grid is cleared because its rows belonged to the previous order list.
        spdMeisai.ActiveSheet.DataSource = Nothing
        spdMeisai.ActiveSheet.RowCount = 0
        lblKensu.Text = "発注 " & m_dtDenpyo.Rows.Count & " 件"
    End Sub

    '明細
    Protected Overrides Sub SubF6Syori()
        Dim strMsg As String = ""
        ' m_dtPrintOn is rebuilt from the ticked rows before GetData_Meisai is called, and that
        ' call happens only when at least one row is ticked.
        If Not SetPrintOn() Then Exit Sub
        If GetData_Meisai(m_ds, strMsg) < 0 Then
            MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
            Exit Sub
        End If
        ShowTable(spdMeisai, m_dtMeisai)
        ' The order count comes from the unchanged m_dtDenpyo, and the line count from the table
        ' just read.
        lblKensu.Text = "発注 " & m_dtDenpyo.Rows.Count & " 件　明細 " & m_dtMeisai.Rows.Count & " 行"
    End Sub

    '発行済にする
    Protected Overrides Sub SubF7Syori()
        Dim strMsg As String = ""
        If Not SetPrintOn() Then Exit Sub
        ' The confirmation is asked only after SetPrintOn has found at least one ticked order.
        If MessageBox.Show("選択した発注を発行済にします。よろしいですか？", C_GAMEN_NAME, MessageBoxButtons.YesNo, MessageBoxIcon.Question) <> DialogResult.Yes Then Exit Sub
        For Each dr As DataRow In m_dtPrintOn.Rows
            ' Orders are marked one at a time, in table order. The loop stops at the first
            ' negative result, and orders before it have already been passed to
            ' UpdateFl_PurchaseOrder.
            If UpdateFl_PurchaseOrder(CInt(dr("HDATA_NO")), strMsg) < 0 Then
                MessageBox.Show(strMsg, C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Exclamation)
                Exit For
            End If
        Next
        ' Runs even after a failure. It reads the current conditions again, reloads the list with
        ' every row unticked and clears the detail grid.
        SubF5Syori()
    End Sub

    '共有設定を保存する
    Protected Overrides Sub SubF8Syori()
        ' Only the shared settings are copied here. Search conditions in m_Joken are left as the
        ' last search set them.
        With m_Joken
            .Consignnee_Nm1 = T("Consignnee_Nm1")
            .Consignnee_Nm2 = T("Consignnee_Nm2")
            .Consignnee_Adr1 = T("Consignnee_Adr1")
            .Consignnee_Adr2 = T("Consignnee_Adr2")
            .Consignnee_Adr3 = T("Consignnee_Adr3")
            .Consignnee_Adr4 = T("Consignnee_Adr4")
            .Consignnee_Tel = T("Consignnee_Tel")
            .Consignnee_Fax = T("Consignnee_Fax")
            .UseSignGazo = chkUseSignGazo.Checked
            .InjiHinCd = chkInjiHinCd.Checked
            .InjiHinNm2 = chkInjiHinNm2.Checked
            .SurInjiDecZero = If(chkSurDecZero.Checked, MDL_DL22_001.enmInjiDecimalZero.Zero, MDL_DL22_001.enmInjiDecimalZero.Nasi)
            .TankaInjiDecZero = If(chkTankaDecZero.Checked, MDL_DL22_001.enmInjiDecimalZero.Zero, MDL_DL22_001.enmInjiDecimalZero.Nasi)
        End With
        WriteUnyo_Kyoyu()
        MessageBox.Show("共有設定を保存しました", C_GAMEN_NAME, MessageBoxButtons.OK, MessageBoxIcon.Information)
    End Sub

End Class
