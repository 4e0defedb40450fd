<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class ItemOutputSearchForm
    Inherits System.Windows.Forms.Form

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    '（InitializeComponentPart2～4 は ItemOutputSearchForm.Designer.vb / .FilterTabs.Designer.vb / .ReportSettings.Designer.vb にある）
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.cboJoken = New Ctl_GcColorCombo()
        Me.tab1 = New System.Windows.Forms.TabControl()
        Me.TabPage4 = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.cboKey1 = New Ctl_GcColorCombo()
        Me.cboKey2 = New Ctl_GcColorCombo()
        Me.cboKey3 = New Ctl_GcColorCombo()
        Me.TabPage5 = New System.Windows.Forms.TabPage()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.pnlKoumokuGoukei = New System.Windows.Forms.Panel()
        Me.spdOutputItem = New FarPoint.Win.Spread.FpSpread()
        Me.spdOutputItem_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ContextMenuStrip1 = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.spdOutputItem_Sheet2 = New FarPoint.Win.Spread.SheetView()
        Me.btnMoveLeft = New System.Windows.Forms.Button()
        Me.btnAddColumn = New System.Windows.Forms.Button()
        Me.btnMoveRight = New System.Windows.Forms.Button()
        Me.btnSelectOutput = New System.Windows.Forms.Button()
        Me.TabPage1 = New System.Windows.Forms.TabPage()
        Me.pnlTab1 = New System.Windows.Forms.Panel()
        Me.Label35 = New System.Windows.Forms.Label()
        Me.txtSimeYmd = New Ctl_GcColorDate()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.chkKykYmd_Ari = New Ctl_ColorCheck()
        Me.chkKykUriTypeFl_TeikiUri = New Ctl_ColorCheck()
        Me.cboKazeiRm = New Ctl_GcColorCombo()
        Me.chkKykYmd_Nasi = New Ctl_ColorCheck()
        Me.chkKykUriTypeFl_MaeSeiq = New Ctl_ColorCheck()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblSyouninState = New System.Windows.Forms.Label()
        Me.Label29 = New System.Windows.Forms.Label()
        Me.Label34 = New System.Windows.Forms.Label()
        Me.txtKinFr = New Ctl_GcColorNum()
        Me.txtTankaFr = New Ctl_GcColorNum()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label79 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblHinNm2Title = New System.Windows.Forms.Label()
        Me.Label33 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtTankaTo = New Ctl_GcColorNum()
        Me.Label78 = New System.Windows.Forms.Label()
        Me.txtKinTo = New Ctl_GcColorNum()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.txtSurFr = New Ctl_GcColorNum()
        Me.Label56 = New System.Windows.Forms.Label()
        Me.txtSurTo = New Ctl_GcColorNum()
        Me.lblHinRmFr = New System.Windows.Forms.Label()
        Me.Label57 = New System.Windows.Forms.Label()
        Me.txtKeijoDD = New Ctl_GcColorText()
        Me.txtChgYmdTo = New Ctl_GcColorDate()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.txtKikaku = New Ctl_GcColorText()
        Me.lblHinRmTo = New System.Windows.Forms.Label()
        Me.txtHinmei = New Ctl_GcColorText()
        Me.txtKikanYmTo = New Ctl_GcColorDate()
        Me.txtKikanYmFrom = New Ctl_GcColorDate()
        Me.txtChgYmdFr = New Ctl_GcColorDate()
        Me.Label73 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label60 = New System.Windows.Forms.Label()
        Me.txtHinCdTo = New Ctl_GcCdBox()
        Me.Label61 = New System.Windows.Forms.Label()
        Me.txtHinCdFr = New Ctl_GcCdBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label71 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.lblInpmanRm = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtInpman = New Ctl_GcCdBox()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtMitNo = New Ctl_GcColorText()
        Me.DropDownButton21 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKykNoFr = New Ctl_GcColorText()
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKykNoTo = New Ctl_GcColorText()
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.cboJigyou = New Ctl_GcColorCombo()
        Me.txtTokskCd = New Ctl_GcCdBox()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.lblBukaRm = New System.Windows.Forms.Label()
        Me.txtBukaCd = New Ctl_GcCdBox()
        Me.txtTanCd = New Ctl_GcCdBox()
        Me.TabPage2 = New System.Windows.Forms.TabPage()
        Me.pnlTab2 = New System.Windows.Forms.Panel()
        Me.lblGotantouTitle = New System.Windows.Forms.Label()
        Me.txtGotantou = New Ctl_GcColorText()
        Me.lblGotantouHukumu = New System.Windows.Forms.Label()
        Me.Label47 = New System.Windows.Forms.Label()
        Me.txtTokskTno = New Ctl_GcColorText()
        Me.lblTekiyouTitle = New System.Windows.Forms.Label()
        Me.Label48 = New System.Windows.Forms.Label()
        Me.txtBusyo = New Ctl_GcColorText()
        Me.txtMemo = New Ctl_GcColorText()
        Me.lblTikuTitle = New System.Windows.Forms.Label()
        Me.lblMemoTitle = New System.Windows.Forms.Label()
        Me.txtTikuCd = New Ctl_GcCdBox()
        Me.txtTikuNm = New System.Windows.Forms.Label()
        Me.lblMemoHukumu = New System.Windows.Forms.Label()
        Me.lblTokskTnoTitle = New System.Windows.Forms.Label()
        Me.txtTekiyou = New Ctl_GcColorText()
        Me.lblTekiyouHukumu = New System.Windows.Forms.Label()
        Me.lblTokskTnoHukumu = New System.Windows.Forms.Label()
        Me.txtKenmei = New Ctl_GcColorText()
        Me.lblNounyuTitle = New System.Windows.Forms.Label()
        Me.lblKenmeiHukumu = New System.Windows.Forms.Label()
        Me.lblNounyuRm = New System.Windows.Forms.Label()
        Me.lblKenmeiTitle = New System.Windows.Forms.Label()
        Me.txtNounyuCd = New Ctl_GcCdBox()
        Me.TabPage3 = New System.Windows.Forms.TabPage()
        Me.pnlTab3 = New System.Windows.Forms.Panel()
        Me.lblTokBnrNm5 = New System.Windows.Forms.Label()
        Me.lblTokBnrNm4 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd5 = New Ctl_GcCdBox()
        Me.txtTokBnrCd4 = New Ctl_GcCdBox()
        Me.lblTokBnrNm3 = New System.Windows.Forms.Label()
        Me.lblTokBnrNm2 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd3 = New Ctl_GcCdBox()
        Me.txtTokBnrCd2 = New Ctl_GcCdBox()
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New Ctl_GcCdBox()
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd5 = New Ctl_GcCdBox()
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd4 = New Ctl_GcCdBox()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd3 = New Ctl_GcCdBox()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd2 = New Ctl_GcCdBox()
        Me.Label75 = New System.Windows.Forms.Label()
        Me.Label74 = New System.Windows.Forms.Label()
        Me.lblTokTanRm = New System.Windows.Forms.Label()
        Me.txtTokskKbn1 = New Ctl_GcColorText()
        Me.lblTokBukaRm = New System.Windows.Forms.Label()
        Me.txtTokSime = New Ctl_GcColorText()
        Me.Label63 = New System.Windows.Forms.Label()
        Me.txtHinKbn1 = New Ctl_GcColorText()
        Me.txtTokskKbn2 = New Ctl_GcColorText()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.txtHinKbn2 = New Ctl_GcColorText()
        Me.lblTokBnrNm1 = New System.Windows.Forms.Label()
        Me.txtTokskKbn3 = New Ctl_GcColorText()
        Me.lblHinKbnNm5 = New System.Windows.Forms.Label()
        Me.txtHinKbn3 = New Ctl_GcColorText()
        Me.lblTokskKbnNm5 = New System.Windows.Forms.Label()
        Me.txtTokskKbn4 = New Ctl_GcColorText()
        Me.lblHinKbnNm4 = New System.Windows.Forms.Label()
        Me.txtHinKbn4 = New Ctl_GcColorText()
        Me.lblTokskKbnNm4 = New System.Windows.Forms.Label()
        Me.txtTokskKbn5 = New Ctl_GcColorText()
        Me.lblHinKbnNm3 = New System.Windows.Forms.Label()
        Me.txtHinKbn5 = New Ctl_GcColorText()
        Me.lblTokskKbnNm3 = New System.Windows.Forms.Label()
        Me.txtTokBnrCd1 = New Ctl_GcCdBox()
        Me.lblHinKbnNm2 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd1 = New Ctl_GcCdBox()
        Me.lblTokskKbnNm2 = New System.Windows.Forms.Label()
        Me.cboTokJigyou = New Ctl_GcColorCombo()
        Me.lblHinKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokBukaCd = New Ctl_GcCdBox()
        Me.lblTokskKbnNm1 = New System.Windows.Forms.Label()
        Me.txtTokTanCd = New Ctl_GcCdBox()
        Me.Label43 = New System.Windows.Forms.Label()
        Me.Label38 = New System.Windows.Forms.Label()
        Me.Label44 = New System.Windows.Forms.Label()
        Me.Label39 = New System.Windows.Forms.Label()
        Me.Label45 = New System.Windows.Forms.Label()
        Me.Label40 = New System.Windows.Forms.Label()
        Me.Label42 = New System.Windows.Forms.Label()
        Me.Label41 = New System.Windows.Forms.Label()
        Me.TabPage6 = New System.Windows.Forms.TabPage()
        Me.pnl6 = New System.Windows.Forms.Panel()
        Me.chkKaiPage = New Ctl_ColorCheck()
        Me.txtDesignSheetNm = New Ctl_GcColorText()
        Me.btnShowDesignXls = New System.Windows.Forms.Button()
        Me.Label62 = New System.Windows.Forms.Label()
        Me.Label64 = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.cboPrinter = New Ctl_GcColorCombo()
        Me.Ctl_GcColorDate_NoFormat1 = New Ctl_GcColorDate()
        Me.DropDownButton19 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.txtDataStartLine = New Ctl_GcColorNum()
        Me.txtPageRowCount = New Ctl_GcColorNum()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Panel1.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.pnlKoumokuGoukei.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.pnlTab1.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.pnlTab2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.pnlTab3.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.pnl6.SuspendLayout()
        CType(Me.cboJoken, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKey3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdOutputItem_Sheet2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazeiRm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTankaTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKinTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSurTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeijoDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanYmTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanYmFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtChgYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtInpman, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKykNoFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKykNoTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMemo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokSime, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinKbn5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTokJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokBukaCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDesignSheetNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboPrinter, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.Ctl_GcColorDate_NoFormat1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDataStartLine, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPageRowCount, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.ContextMenuStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.cboJoken)
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(845, 46)
        Me.Panel1.TabIndex = 0
        '
        'cboJoken
        '
        Me.cboJoken.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJoken.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboJoken.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJoken.ListHeaderPane.Visible = False
        Me.cboJoken.Location = New System.Drawing.Point(16, 14)
        Me.cboJoken.Name = "cboJoken"
        Me.cboJoken.Size = New System.Drawing.Size(526, 19)
        Me.cboJoken.TabIndex = 0
        '
        'tab1
        '
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.Location = New System.Drawing.Point(2, 50)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(840, 294)
        Me.tab1.TabIndex = 1
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.Panel3)
        Me.TabPage4.Location = New System.Drawing.Point(4, 23)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage4.Size = New System.Drawing.Size(832, 267)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "並び順"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.cboKey1)
        Me.Panel3.Controls.Add(Me.cboKey2)
        Me.Panel3.Controls.Add(Me.cboKey3)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(3, 3)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(826, 261)
        Me.Panel3.TabIndex = 0
        '
        'cboKey1
        '
        Me.cboKey1.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey1.ListHeaderPane.Visible = False
        Me.cboKey1.Location = New System.Drawing.Point(15, 15)
        Me.cboKey1.Name = "cboKey1"
        Me.cboKey1.Size = New System.Drawing.Size(300, 19)
        Me.cboKey1.TabIndex = 0
        '
        'cboKey2
        '
        Me.cboKey2.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey2.ListHeaderPane.Visible = False
        Me.cboKey2.Location = New System.Drawing.Point(15, 43)
        Me.cboKey2.Name = "cboKey2"
        Me.cboKey2.Size = New System.Drawing.Size(300, 19)
        Me.cboKey2.TabIndex = 1
        '
        'cboKey3
        '
        Me.cboKey3.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKey3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKey3.ListHeaderPane.Visible = False
        Me.cboKey3.Location = New System.Drawing.Point(15, 71)
        Me.cboKey3.Name = "cboKey3"
        Me.cboKey3.Size = New System.Drawing.Size(300, 19)
        Me.cboKey3.TabIndex = 2
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.Panel2)
        Me.TabPage5.Location = New System.Drawing.Point(4, 23)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage5.Size = New System.Drawing.Size(832, 267)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "出力項目"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.spdOutputItem)
        Me.Panel2.Controls.Add(Me.btnSelectOutput)
        Me.Panel2.Controls.Add(Me.btnMoveLeft)
        Me.Panel2.Controls.Add(Me.btnMoveRight)
        Me.Panel2.Controls.Add(Me.btnAddColumn)
        Me.Panel2.Controls.Add(Me.pnlKoumokuGoukei)
        Me.Panel2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel2.Location = New System.Drawing.Point(3, 3)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(826, 261)
        Me.Panel2.TabIndex = 0
        '
        'spdOutputItem
        '
        Me.spdOutputItem.ContextMenuStrip = Me.ContextMenuStrip1
        Me.spdOutputItem.Location = New System.Drawing.Point(18, 8)
        Me.spdOutputItem.Name = "spdOutputItem"
        Me.spdOutputItem.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdOutputItem_Sheet1, Me.spdOutputItem_Sheet2})
        Me.spdOutputItem.Size = New System.Drawing.Size(790, 131)
        Me.spdOutputItem.TabIndex = 0
        '
        'ContextMenuStrip1
        '
        Me.ContextMenuStrip1.Name = "ContextMenuStrip1"
        Me.ContextMenuStrip1.Size = New System.Drawing.Size(61, 4)
        '
        'spdOutputItem_Sheet1
        '
        Me.spdOutputItem_Sheet1.Reset()
        Me.spdOutputItem_Sheet1.SheetName = "出力項目"
        Me.spdOutputItem_Sheet1.ColumnCount = 0
        Me.spdOutputItem_Sheet1.RowCount = 1
        Me.spdOutputItem_Sheet1.RowHeader.Visible = False
        Me.spdOutputItem_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'pnlKoumokuGoukei
        '
        Me.pnlKoumokuGoukei.Location = New System.Drawing.Point(18, 186)
        Me.pnlKoumokuGoukei.Name = "pnlKoumokuGoukei"
        Me.pnlKoumokuGoukei.Size = New System.Drawing.Size(790, 70)
        Me.pnlKoumokuGoukei.TabIndex = 5
        '
        'spdOutputItem_Sheet2
        '
        Me.spdOutputItem_Sheet2.Reset()
        Me.spdOutputItem_Sheet2.SheetName = "項目合計"
        Me.spdOutputItem_Sheet2.ColumnCount = 0
        Me.spdOutputItem_Sheet2.RowCount = 1
        Me.InitializeComponentPart2()
        Me.InitializeComponentPart3()
        Me.InitializeComponentPart4()
    End Sub

    Friend WithEvents Panel1 As System.Windows.Forms.Panel
    Friend WithEvents cboJoken As Ctl_GcColorCombo
    Friend WithEvents tab1 As System.Windows.Forms.TabControl
    Friend WithEvents TabPage4 As System.Windows.Forms.TabPage
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents cboKey1 As Ctl_GcColorCombo
    Friend WithEvents cboKey2 As Ctl_GcColorCombo
    Friend WithEvents cboKey3 As Ctl_GcColorCombo
    Friend WithEvents TabPage5 As System.Windows.Forms.TabPage
    Friend WithEvents Panel2 As System.Windows.Forms.Panel
    Friend WithEvents pnlKoumokuGoukei As System.Windows.Forms.Panel
    Friend WithEvents spdOutputItem As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdOutputItem_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents ContextMenuStrip1 As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents spdOutputItem_Sheet2 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnMoveLeft As System.Windows.Forms.Button
    Friend WithEvents btnAddColumn As System.Windows.Forms.Button
    Friend WithEvents btnMoveRight As System.Windows.Forms.Button
    Friend WithEvents btnSelectOutput As System.Windows.Forms.Button
    Friend WithEvents TabPage1 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab1 As System.Windows.Forms.Panel
    Friend WithEvents Label35 As System.Windows.Forms.Label
    Friend WithEvents txtSimeYmd As Ctl_GcColorDate
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkKykYmd_Ari As Ctl_ColorCheck
    Friend WithEvents chkKykUriTypeFl_TeikiUri As Ctl_ColorCheck
    Friend WithEvents cboKazeiRm As Ctl_GcColorCombo
    Friend WithEvents chkKykYmd_Nasi As Ctl_ColorCheck
    Friend WithEvents chkKykUriTypeFl_MaeSeiq As Ctl_ColorCheck
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents lblSyouninState As System.Windows.Forms.Label
    Friend WithEvents Label29 As System.Windows.Forms.Label
    Friend WithEvents Label34 As System.Windows.Forms.Label
    Friend WithEvents txtKinFr As Ctl_GcColorNum
    Friend WithEvents txtTankaFr As Ctl_GcColorNum
    Friend WithEvents Label25 As System.Windows.Forms.Label
    Friend WithEvents Label79 As System.Windows.Forms.Label
    Friend WithEvents Label13 As System.Windows.Forms.Label
    Friend WithEvents lblHinNm2Title As System.Windows.Forms.Label
    Friend WithEvents Label33 As System.Windows.Forms.Label
    Friend WithEvents Label28 As System.Windows.Forms.Label
    Friend WithEvents txtTankaTo As Ctl_GcColorNum
    Friend WithEvents Label78 As System.Windows.Forms.Label
    Friend WithEvents txtKinTo As Ctl_GcColorNum
    Friend WithEvents Label24 As System.Windows.Forms.Label
    Friend WithEvents txtSurFr As Ctl_GcColorNum
    Friend WithEvents Label56 As System.Windows.Forms.Label
    Friend WithEvents txtSurTo As Ctl_GcColorNum
    Friend WithEvents lblHinRmFr As System.Windows.Forms.Label
    Friend WithEvents Label57 As System.Windows.Forms.Label
    Friend WithEvents txtKeijoDD As Ctl_GcColorText
    Friend WithEvents txtChgYmdTo As Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents txtKikaku As Ctl_GcColorText
    Friend WithEvents lblHinRmTo As System.Windows.Forms.Label
    Friend WithEvents txtHinmei As Ctl_GcColorText
    Friend WithEvents txtKikanYmTo As Ctl_GcColorDate
    Friend WithEvents txtKikanYmFrom As Ctl_GcColorDate
    Friend WithEvents txtChgYmdFr As Ctl_GcColorDate
    Friend WithEvents Label73 As System.Windows.Forms.Label
    Friend WithEvents Label11 As System.Windows.Forms.Label
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents Label60 As System.Windows.Forms.Label
    Friend WithEvents txtHinCdTo As Ctl_GcCdBox
    Friend WithEvents Label61 As System.Windows.Forms.Label
    Friend WithEvents txtHinCdFr As Ctl_GcCdBox
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label71 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents Label15 As System.Windows.Forms.Label
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents lblInpmanRm As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtInpman As Ctl_GcCdBox
    Friend WithEvents Label14 As System.Windows.Forms.Label
    Friend WithEvents txtMitNo As Ctl_GcColorText
    Friend WithEvents DropDownButton21 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKykNoFr As Ctl_GcColorText
    Friend WithEvents DropDownButton11 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents txtKykNoTo As Ctl_GcColorText
    Friend WithEvents DropDownButton12 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents lblTanRm As System.Windows.Forms.Label
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblTokskRm As System.Windows.Forms.Label
    Friend WithEvents lblBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtBukaCd As Ctl_GcCdBox
    Friend WithEvents txtTanCd As Ctl_GcCdBox
    Friend WithEvents TabPage2 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab2 As System.Windows.Forms.Panel
    Friend WithEvents lblGotantouTitle As System.Windows.Forms.Label
    Friend WithEvents txtGotantou As Ctl_GcColorText
    Friend WithEvents lblGotantouHukumu As System.Windows.Forms.Label
    Friend WithEvents Label47 As System.Windows.Forms.Label
    Friend WithEvents txtTokskTno As Ctl_GcColorText
    Friend WithEvents lblTekiyouTitle As System.Windows.Forms.Label
    Friend WithEvents Label48 As System.Windows.Forms.Label
    Friend WithEvents txtBusyo As Ctl_GcColorText
    Friend WithEvents txtMemo As Ctl_GcColorText
    Friend WithEvents lblTikuTitle As System.Windows.Forms.Label
    Friend WithEvents lblMemoTitle As System.Windows.Forms.Label
    Friend WithEvents txtTikuCd As Ctl_GcCdBox
    Friend WithEvents txtTikuNm As System.Windows.Forms.Label
    Friend WithEvents lblMemoHukumu As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoTitle As System.Windows.Forms.Label
    Friend WithEvents txtTekiyou As Ctl_GcColorText
    Friend WithEvents lblTekiyouHukumu As System.Windows.Forms.Label
    Friend WithEvents lblTokskTnoHukumu As System.Windows.Forms.Label
    Friend WithEvents txtKenmei As Ctl_GcColorText
    Friend WithEvents lblNounyuTitle As System.Windows.Forms.Label
    Friend WithEvents lblKenmeiHukumu As System.Windows.Forms.Label
    Friend WithEvents lblNounyuRm As System.Windows.Forms.Label
    Friend WithEvents lblKenmeiTitle As System.Windows.Forms.Label
    Friend WithEvents txtNounyuCd As Ctl_GcCdBox
    Friend WithEvents TabPage3 As System.Windows.Forms.TabPage
    Friend WithEvents pnlTab3 As System.Windows.Forms.Panel
    Friend WithEvents lblTokBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents lblTokBnrNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCd5 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblTokBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents lblTokBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCd3 As Ctl_GcCdBox
    Friend WithEvents txtTokBnrCd2 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm6 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd6 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd5 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd4 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd3 As Ctl_GcCdBox
    Friend WithEvents lblHinBnrNm2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd2 As Ctl_GcCdBox
    Friend WithEvents Label75 As System.Windows.Forms.Label
    Friend WithEvents Label74 As System.Windows.Forms.Label
    Friend WithEvents lblTokTanRm As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn1 As Ctl_GcColorText
    Friend WithEvents lblTokBukaRm As System.Windows.Forms.Label
    Friend WithEvents txtTokSime As Ctl_GcColorText
    Friend WithEvents Label63 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn1 As Ctl_GcColorText
    Friend WithEvents txtTokskKbn2 As Ctl_GcColorText
    Friend WithEvents lblHinBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn2 As Ctl_GcColorText
    Friend WithEvents lblTokBnrNm1 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn3 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn3 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm5 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn4 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn4 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm4 As System.Windows.Forms.Label
    Friend WithEvents txtTokskKbn5 As Ctl_GcColorText
    Friend WithEvents lblHinKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents txtHinKbn5 As Ctl_GcColorText
    Friend WithEvents lblTokskKbnNm3 As System.Windows.Forms.Label
    Friend WithEvents txtTokBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblHinKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents txtHinBnrCd1 As Ctl_GcCdBox
    Friend WithEvents lblTokskKbnNm2 As System.Windows.Forms.Label
    Friend WithEvents cboTokJigyou As Ctl_GcColorCombo
    Friend WithEvents lblHinKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents txtTokBukaCd As Ctl_GcCdBox
    Friend WithEvents lblTokskKbnNm1 As System.Windows.Forms.Label
    Friend WithEvents txtTokTanCd As Ctl_GcCdBox
    Friend WithEvents Label43 As System.Windows.Forms.Label
    Friend WithEvents Label38 As System.Windows.Forms.Label
    Friend WithEvents Label44 As System.Windows.Forms.Label
    Friend WithEvents Label39 As System.Windows.Forms.Label
    Friend WithEvents Label45 As System.Windows.Forms.Label
    Friend WithEvents Label40 As System.Windows.Forms.Label
    Friend WithEvents Label42 As System.Windows.Forms.Label
    Friend WithEvents Label41 As System.Windows.Forms.Label
    Friend WithEvents TabPage6 As System.Windows.Forms.TabPage
    Friend WithEvents pnl6 As System.Windows.Forms.Panel
    Friend WithEvents chkKaiPage As Ctl_ColorCheck
    Friend WithEvents txtDesignSheetNm As Ctl_GcColorText
    Friend WithEvents btnShowDesignXls As System.Windows.Forms.Button
    Friend WithEvents Label62 As System.Windows.Forms.Label
    Friend WithEvents Label64 As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents Label21 As System.Windows.Forms.Label
    Friend WithEvents cboPrinter As Ctl_GcColorCombo
    Friend WithEvents Ctl_GcColorDate_NoFormat1 As Ctl_GcColorDate
    Friend WithEvents DropDownButton19 As GrapeCity.Win.Editors.DropDownButton
    Friend WithEvents Label22 As System.Windows.Forms.Label
    Friend WithEvents Label20 As System.Windows.Forms.Label
    Friend WithEvents txtDataStartLine As Ctl_GcColorNum
    Friend WithEvents txtPageRowCount As Ctl_GcColorNum
    Friend WithEvents Label19 As System.Windows.Forms.Label
    Friend WithEvents Label18 As System.Windows.Forms.Label

End Class
