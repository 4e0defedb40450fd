Partial Class FRM_FK02_001
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim DesignListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DesignListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DesignListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DesignListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem9 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DesignListItem10 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem11 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim DesignListItem12 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim DesignSubItem13 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_FK02_001))
        Me.lblZaikoYou = New System.Windows.Forms.Label()
        Me.lblBassui1_Rm = New System.Windows.Forms.Label()
        Me.lblBassui1 = New System.Windows.Forms.Label()
        Me.lblJigyou = New System.Windows.Forms.Label()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.btnClear = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.spdMain = New FarPoint.Win.Spread.FpSpread()
        Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.lblHinTaisyo = New System.Windows.Forms.Label()
        Me.btnMa = New System.Windows.Forms.Button()
        Me.btnHa = New System.Windows.Forms.Button()
        Me.btnYa = New System.Windows.Forms.Button()
        Me.btnNa = New System.Windows.Forms.Button()
        Me.btnRa = New System.Windows.Forms.Button()
        Me.btnTa = New System.Windows.Forms.Button()
        Me.btnWa = New System.Windows.Forms.Button()
        Me.btnSa = New System.Windows.Forms.Button()
        Me.btnKa = New System.Windows.Forms.Button()
        Me.btnAa = New System.Windows.Forms.Button()
        Me.pnlHinTaisyo = New System.Windows.Forms.Panel()
        Me.chkKousei_Set = New Ctl_ColorCheck()
        Me.chkKousei_Kansei = New Ctl_ColorCheck()
        Me.chkKousei_Nasi = New Ctl_ColorCheck()
        Me.lblFukumu = New System.Windows.Forms.Label()
        Me.btnSearchF4 = New System.Windows.Forms.Button()
        Me.lblHinBnrNm3 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm2 = New System.Windows.Forms.Label()
        Me.lblHinBnr = New System.Windows.Forms.Label()
        Me.lblHinBnrNm1 = New System.Windows.Forms.Label()
        Me.chkSiborikomi = New Ctl_ColorCheck()
        Me.txtHinBnrCd3 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd2 = New Ctl_GcCdBox(Me.components)
        Me.txtHinBnrCd1 = New Ctl_GcCdBox(Me.components)
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.txtAimai = New Ctl_GcColorText(Me.components)
        Me.txtBassui1_Cd = New Ctl_GcCdBox(Me.components)
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.radBassuiCd = New Ctl_ColorRadio()
        Me.radBassuiKm = New Ctl_ColorRadio()
        Me.radBassuiNm = New Ctl_ColorRadio()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.btnAlphaA = New System.Windows.Forms.Button()
        Me.btnAlphaB = New System.Windows.Forms.Button()
        Me.btnAlphaC = New System.Windows.Forms.Button()
        Me.btnAlphaD = New System.Windows.Forms.Button()
        Me.btnAlphaE = New System.Windows.Forms.Button()
        Me.btnAlphaF = New System.Windows.Forms.Button()
        Me.btnAlphaG = New System.Windows.Forms.Button()
        Me.btnAlphaH = New System.Windows.Forms.Button()
        Me.btnAlphaI = New System.Windows.Forms.Button()
        Me.btnAlphaJ = New System.Windows.Forms.Button()
        Me.btnAlphaK = New System.Windows.Forms.Button()
        Me.btnAlphaL = New System.Windows.Forms.Button()
        Me.btnAlphaM = New System.Windows.Forms.Button()
        Me.btnAlphaN = New System.Windows.Forms.Button()
        Me.btnAlphaO = New System.Windows.Forms.Button()
        Me.btnAlphaP = New System.Windows.Forms.Button()
        Me.btnAlphaQ = New System.Windows.Forms.Button()
        Me.btnAlphaR = New System.Windows.Forms.Button()
        Me.btnAlphaS = New System.Windows.Forms.Button()
        Me.btnAlphaT = New System.Windows.Forms.Button()
        Me.btnAlphaU = New System.Windows.Forms.Button()
        Me.btnAlphaV = New System.Windows.Forms.Button()
        Me.btnAlphaW = New System.Windows.Forms.Button()
        Me.btnAlphaX = New System.Windows.Forms.Button()
        Me.btnAlphaY = New System.Windows.Forms.Button()
        Me.btnAlphaZ = New System.Windows.Forms.Button()
        Me.chkTop100 = New Ctl_ColorCheck()
        Me.btnKanaHenko = New System.Windows.Forms.Button()
        Me.btnNum6 = New System.Windows.Forms.Button()
        Me.btnNum5 = New System.Windows.Forms.Button()
        Me.btnNum7 = New System.Windows.Forms.Button()
        Me.btnNum4 = New System.Windows.Forms.Button()
        Me.btnNum8 = New System.Windows.Forms.Button()
        Me.btnNum3 = New System.Windows.Forms.Button()
        Me.btnNum9 = New System.Windows.Forms.Button()
        Me.btnNum2 = New System.Windows.Forms.Button()
        Me.btnNum1 = New System.Windows.Forms.Button()
        Me.btnNum0 = New System.Windows.Forms.Button()
        Me.cboSortKey = New Ctl_GcColorCombo(Me.components)
        Me.cboSortType = New Ctl_GcColorCombo(Me.components)
        Me.cboBasyo = New Ctl_GcColorCombo(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblHinBnrNm4 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd4 = New Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm5 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd5 = New Ctl_GcCdBox(Me.components)
        Me.lblHinBnrNm6 = New System.Windows.Forms.Label()
        Me.txtHinBnrCd6 = New Ctl_GcCdBox(Me.components)
        Me.lblGaikoku = New System.Windows.Forms.Label()
        Me.pnlGaikoku = New System.Windows.Forms.Panel()
        Me.chkGaikoku_Yes = New Ctl_ColorCheck()
        Me.chkGaikoku_No = New Ctl_ColorCheck()
        Me.lblTitleTuka = New System.Windows.Forms.Label()
        Me.lblTuka = New System.Windows.Forms.Label()
        Me.lblSyokeihiTitle = New System.Windows.Forms.Label()
        Me.pnlSyokeihi = New System.Windows.Forms.Panel()
        Me.chkSyokeihiOn = New Ctl_ColorCheck()
        Me.chkSyokeihiOff = New Ctl_ColorCheck()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHinTaisyo.SuspendLayout()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAimai, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBassui1_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortKey, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboSortType, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboBasyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlGaikoku.SuspendLayout()
        Me.pnlSyokeihi.SuspendLayout()
        Me.Panel2.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblZaikoYou
        '
        Me.lblZaikoYou.AutoSize = True
        Me.lblZaikoYou.Location = New System.Drawing.Point(395, 6)
        Me.lblZaikoYou.Name = "lblZaikoYou"
        Me.lblZaikoYou.Size = New System.Drawing.Size(140, 13)
        Me.lblZaikoYou.TabIndex = 29
        Me.lblZaikoYou.Text = "、在庫管理=要の商品"
        '
        'lblBassui1_Rm
        '
        Me.lblBassui1_Rm.AutoSize = True
        Me.lblBassui1_Rm.Location = New System.Drawing.Point(366, 6)
        Me.lblBassui1_Rm.Name = "lblBassui1_Rm"
        Me.lblBassui1_Rm.Size = New System.Drawing.Size(147, 13)
        Me.lblBassui1_Rm.TabIndex = 27
        Me.lblBassui1_Rm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblBassui1
        '
        Me.lblBassui1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBassui1.Location = New System.Drawing.Point(185, 3)
        Me.lblBassui1.Name = "lblBassui1"
        Me.lblBassui1.Size = New System.Drawing.Size(56, 19)
        Me.lblBassui1.TabIndex = 26
        Me.lblBassui1.Text = "仕入先"
        Me.lblBassui1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblJigyou
        '
        Me.lblJigyou.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou.Location = New System.Drawing.Point(3, 3)
        Me.lblJigyou.Name = "lblJigyou"
        Me.lblJigyou.Size = New System.Drawing.Size(65, 19)
        Me.lblJigyou.TabIndex = 24
        Me.lblJigyou.Text = "事業所"
        Me.lblJigyou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(662, 61)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 28)
        Me.btnSearch.TabIndex = 12
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'btnClear
        '
        Me.btnClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnClear.ForeColor = System.Drawing.Color.White
        Me.btnClear.Location = New System.Drawing.Point(245, 14)
        Me.btnClear.Name = "btnClear"
        Me.btnClear.Size = New System.Drawing.Size(100, 23)
        Me.btnClear.TabIndex = 31
        Me.btnClear.Text = "条件ｸﾘｱ(&C)"
        Me.btnClear.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(667, 459)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(93, 30)
        Me.btnCancel.TabIndex = 17
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(ESC)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'btnOk
        '
        Me.btnOk.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(568, 459)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(93, 30)
        Me.btnOk.TabIndex = 16
        Me.btnOk.Text = "選択(Enter)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'spdMain
        '
        Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
        Me.spdMain.BackColor = System.Drawing.SystemColors.Control
        Me.spdMain.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spdMain.Location = New System.Drawing.Point(-3, 143)
        Me.spdMain.Name = "spdMain"
        Me.spdMain.RetainSelectionBlock = False
        Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdMain.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.Columns
        Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
        Me.spdMain.Size = New System.Drawing.Size(765, 307)
        Me.spdMain.TabIndex = 14
        '
        'spdMain_Sheet1
        '
        Me.spdMain_Sheet1.Reset()
        Me.spdMain_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdMain_Sheet1.ColumnCount = 5
        Me.spdMain_Sheet1.RowCount = 2
        Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Horizontal, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spdMain_Sheet1.OperationMode = FarPoint.Win.Spread.OperationMode.RowMode
        Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.Rows.Default.Height = 16.0!
        Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblHinTaisyo
        '
        Me.lblHinTaisyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinTaisyo.Location = New System.Drawing.Point(3, 60)
        Me.lblHinTaisyo.Name = "lblHinTaisyo"
        Me.lblHinTaisyo.Size = New System.Drawing.Size(65, 19)
        Me.lblHinTaisyo.TabIndex = 24
        Me.lblHinTaisyo.Text = "対象"
        Me.lblHinTaisyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'btnMa
        '
        Me.btnMa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMa.ForeColor = System.Drawing.Color.White
        Me.btnMa.Location = New System.Drawing.Point(321, 4)
        Me.btnMa.Name = "btnMa"
        Me.btnMa.Size = New System.Drawing.Size(53, 24)
        Me.btnMa.TabIndex = 22
        Me.btnMa.Text = "ま行"
        Me.ToolTip1.SetToolTip(Me.btnMa, "カナがま行で始まるデータを検索します")
        Me.btnMa.UseVisualStyleBackColor = False
        '
        'btnHa
        '
        Me.btnHa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnHa.ForeColor = System.Drawing.Color.White
        Me.btnHa.Location = New System.Drawing.Point(268, 4)
        Me.btnHa.Name = "btnHa"
        Me.btnHa.Size = New System.Drawing.Size(53, 24)
        Me.btnHa.TabIndex = 21
        Me.btnHa.Text = "は行"
        Me.ToolTip1.SetToolTip(Me.btnHa, "カナがは行で始まるデータを検索します")
        Me.btnHa.UseVisualStyleBackColor = False
        '
        'btnYa
        '
        Me.btnYa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnYa.ForeColor = System.Drawing.Color.White
        Me.btnYa.Location = New System.Drawing.Point(374, 4)
        Me.btnYa.Name = "btnYa"
        Me.btnYa.Size = New System.Drawing.Size(53, 24)
        Me.btnYa.TabIndex = 23
        Me.btnYa.Text = "や行"
        Me.ToolTip1.SetToolTip(Me.btnYa, "カナがや行で始まるデータを検索します")
        Me.btnYa.UseVisualStyleBackColor = False
        '
        'btnNa
        '
        Me.btnNa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNa.ForeColor = System.Drawing.Color.White
        Me.btnNa.Location = New System.Drawing.Point(215, 4)
        Me.btnNa.Name = "btnNa"
        Me.btnNa.Size = New System.Drawing.Size(53, 24)
        Me.btnNa.TabIndex = 20
        Me.btnNa.Text = "な行"
        Me.ToolTip1.SetToolTip(Me.btnNa, "カナがな行で始まるデータを検索します")
        Me.btnNa.UseVisualStyleBackColor = False
        '
        'btnRa
        '
        Me.btnRa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnRa.ForeColor = System.Drawing.Color.White
        Me.btnRa.Location = New System.Drawing.Point(427, 4)
        Me.btnRa.Name = "btnRa"
        Me.btnRa.Size = New System.Drawing.Size(53, 24)
        Me.btnRa.TabIndex = 24
        Me.btnRa.Text = "ら行"
        Me.ToolTip1.SetToolTip(Me.btnRa, "カナがら行で始まるデータを検索します")
        Me.btnRa.UseVisualStyleBackColor = False
        '
        'btnTa
        '
        Me.btnTa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnTa.ForeColor = System.Drawing.Color.White
        Me.btnTa.Location = New System.Drawing.Point(162, 4)
        Me.btnTa.Name = "btnTa"
        Me.btnTa.Size = New System.Drawing.Size(53, 24)
        Me.btnTa.TabIndex = 19
        Me.btnTa.Text = "た行"
        Me.ToolTip1.SetToolTip(Me.btnTa, "カナがた行で始まるデータを検索します")
        Me.btnTa.UseVisualStyleBackColor = False
        '
        'btnWa
        '
        Me.btnWa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnWa.ForeColor = System.Drawing.Color.White
        Me.btnWa.Location = New System.Drawing.Point(480, 4)
        Me.btnWa.Name = "btnWa"
        Me.btnWa.Size = New System.Drawing.Size(53, 24)
        Me.btnWa.TabIndex = 25
        Me.btnWa.Text = "わ行"
        Me.ToolTip1.SetToolTip(Me.btnWa, "カナがわ行で始まるデータを検索します")
        Me.btnWa.UseVisualStyleBackColor = False
        '
        'btnSa
        '
        Me.btnSa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSa.ForeColor = System.Drawing.Color.White
        Me.btnSa.Location = New System.Drawing.Point(109, 4)
        Me.btnSa.Name = "btnSa"
        Me.btnSa.Size = New System.Drawing.Size(53, 24)
        Me.btnSa.TabIndex = 18
        Me.btnSa.Text = "さ行"
        Me.ToolTip1.SetToolTip(Me.btnSa, "カナがさ行で始まるデータを検索します")
        Me.btnSa.UseVisualStyleBackColor = False
        '
        'btnKa
        '
        Me.btnKa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKa.ForeColor = System.Drawing.Color.White
        Me.btnKa.Location = New System.Drawing.Point(56, 4)
        Me.btnKa.Name = "btnKa"
        Me.btnKa.Size = New System.Drawing.Size(53, 24)
        Me.btnKa.TabIndex = 17
        Me.btnKa.Text = "か行"
        Me.ToolTip1.SetToolTip(Me.btnKa, "カナがか行で始まるデータを検索します")
        Me.btnKa.UseVisualStyleBackColor = False
        '
        'btnAa
        '
        Me.btnAa.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAa.ForeColor = System.Drawing.Color.White
        Me.btnAa.Location = New System.Drawing.Point(3, 4)
        Me.btnAa.Name = "btnAa"
        Me.btnAa.Size = New System.Drawing.Size(53, 24)
        Me.btnAa.TabIndex = 16
        Me.btnAa.Text = "あ行"
        Me.ToolTip1.SetToolTip(Me.btnAa, "カナがあ行で始まるデータを検索します")
        Me.btnAa.UseVisualStyleBackColor = False
        '
        'pnlHinTaisyo
        '
        Me.pnlHinTaisyo.Controls.Add(Me.chkKousei_Set)
        Me.pnlHinTaisyo.Controls.Add(Me.chkKousei_Kansei)
        Me.pnlHinTaisyo.Controls.Add(Me.chkKousei_Nasi)
        Me.pnlHinTaisyo.Location = New System.Drawing.Point(69, 60)
        Me.pnlHinTaisyo.Name = "pnlHinTaisyo"
        Me.pnlHinTaisyo.Size = New System.Drawing.Size(267, 19)
        Me.pnlHinTaisyo.TabIndex = 9
        '
        'chkKousei_Set
        '
        Me.chkKousei_Set.AutoSize = True
        Me.chkKousei_Set.Location = New System.Drawing.Point(159, 2)
        Me.chkKousei_Set.Name = "chkKousei_Set"
        Me.chkKousei_Set.Size = New System.Drawing.Size(82, 17)
        Me.chkKousei_Set.TabIndex = 2
        Me.chkKousei_Set.Text = "セット品"
        Me.chkKousei_Set.UseVisualStyleBackColor = True
        Me.chkKousei_Set.Visible = False
        '
        'chkKousei_Kansei
        '
        Me.chkKousei_Kansei.AutoSize = True
        Me.chkKousei_Kansei.Location = New System.Drawing.Point(C_CD4_WIDTH, 2)
        Me.chkKousei_Kansei.Name = "chkKousei_Kansei"
        Me.chkKousei_Kansei.Size = New System.Drawing.Size(68, 17)
        Me.chkKousei_Kansei.TabIndex = 1
        Me.chkKousei_Kansei.Text = "完成品"
        Me.chkKousei_Kansei.UseVisualStyleBackColor = True
        '
        'chkKousei_Nasi
        '
        Me.chkKousei_Nasi.AutoSize = True
        Me.chkKousei_Nasi.Location = New System.Drawing.Point(15, 2)
        Me.chkKousei_Nasi.Name = "chkKousei_Nasi"
        Me.chkKousei_Nasi.Size = New System.Drawing.Size(54, 17)
        Me.chkKousei_Nasi.TabIndex = 0
        Me.chkKousei_Nasi.Text = "一般"
        Me.chkKousei_Nasi.UseVisualStyleBackColor = True
        '
        'lblFukumu
        '
        Me.lblFukumu.AutoSize = True
        Me.lblFukumu.Location = New System.Drawing.Point(349, 6)
        Me.lblFukumu.Name = "lblFukumu"
        Me.lblFukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblFukumu.TabIndex = 29
        Me.lblFukumu.Text = "を含む"
        '
        'btnSearchF4
        '
        Me.btnSearchF4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearchF4.ForeColor = System.Drawing.Color.White
        Me.btnSearchF4.Location = New System.Drawing.Point(662, 32)
        Me.btnSearchF4.Name = "btnSearchF4"
        Me.btnSearchF4.Size = New System.Drawing.Size(100, 28)
        Me.btnSearchF4.TabIndex = 19
        Me.btnSearchF4.Text = "全検索(F4)"
        Me.btnSearchF4.UseVisualStyleBackColor = False
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(440, 27)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm3.TabIndex = 163
        Me.lblHinBnrNm3.Text = "商品分類名1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(282, 27)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm2.TabIndex = 161
        Me.lblHinBnrNm2.Text = "商品分類名1234"
        '
        'lblHinBnr
        '
        Me.lblHinBnr.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHinBnr.ForeColor = System.Drawing.Color.Black
        Me.lblHinBnr.Location = New System.Drawing.Point(3, 23)
        Me.lblHinBnr.Name = "lblHinBnr"
        Me.lblHinBnr.Size = New System.Drawing.Size(65, 19)
        Me.lblHinBnr.TabIndex = 159
        Me.lblHinBnr.Text = "商品分類"
        Me.lblHinBnr.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(122, 27)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(105, 13)
        Me.lblHinBnrNm1.TabIndex = 158
        Me.lblHinBnrNm1.Text = "商品分類名1234"
        '
        'chkSiborikomi
        '
        Me.chkSiborikomi.AutoSize = True
        Me.chkSiborikomi.Location = New System.Drawing.Point(660, 16)
        Me.chkSiborikomi.Name = "chkSiborikomi"
        Me.chkSiborikomi.Size = New System.Drawing.Size(C_CD14_WIDTH, 17)
        Me.chkSiborikomi.TabIndex = 18
        Me.chkSiborikomi.Text = "絞り込み検索"
        Me.ToolTip1.SetToolTip(Me.chkSiborikomi, "チェックONにすると検索結果からさらに絞り込み検索ができます")
        Me.chkSiborikomi.UseVisualStyleBackColor = True
        Me.chkSiborikomi.Visible = False
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(386, 23)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd3.TabIndex = 4
        Me.txtHinBnrCd3.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd3, "指定すると商品分類３で絞り込むことができます")
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(228, 24)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd2.TabIndex = 3
        Me.txtHinBnrCd2.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd2, "指定すると商品分類２で絞り込むことができます")
        '
        'txtHinBnrCd1
        '
        Me.txtHinBnrCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd1.Format = "Aa9#"
        Me.txtHinBnrCd1.HighlightText = True
        Me.txtHinBnrCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd1.Location = New System.Drawing.Point(68, 23)
        Me.txtHinBnrCd1.MaxLength = 4
        Me.txtHinBnrCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd1.Name = "txtHinBnrCd1"
        Me.txtHinBnrCd1.orgInvalidCdClear = True
        Me.txtHinBnrCd1.orgLabelNm1 = Nothing
        Me.txtHinBnrCd1.orgLabelNm2 = Nothing
        Me.txtHinBnrCd1.orgLabelRm = Me.lblHinBnrNm1
        Me.txtHinBnrCd1.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd1.orgNeedValidCheck = True
        Me.txtHinBnrCd1.orgNeedZaikoYou = False
        Me.txtHinBnrCd1.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd1.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr1
        Me.txtHinBnrCd1.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd1.TabIndex = 2
        Me.txtHinBnrCd1.Text = "1234"
        Me.ToolTip1.SetToolTip(Me.txtHinBnrCd1, "指定すると商品分類１で絞り込むことができます")
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(660, 1)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 28
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'txtAimai
        '
        Me.txtAimai.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtAimai.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAimai.DropDown.AllowDrop = False
        Me.txtAimai.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtAimai.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtAimai.HighlightText = True
        Me.txtAimai.Location = New System.Drawing.Point(203, 3)
        Me.txtAimai.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtAimai.Name = "txtAimai"
        Me.txtAimai.Size = New System.Drawing.Size(145, 19)
        Me.txtAimai.TabIndex = 12
        Me.ToolTip1.SetToolTip(Me.txtAimai, "コード/カナ/名称で絞り込むことができます")
        '
        'txtBassui1_Cd
        '
        Me.txtBassui1_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBassui1_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtBassui1_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBassui1_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBassui1_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBassui1_Cd.Format = "Aa9#"
        Me.txtBassui1_Cd.HighlightText = True
        Me.txtBassui1_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBassui1_Cd.Location = New System.Drawing.Point(240, 3)
        Me.txtBassui1_Cd.MaxLength = 4
        Me.txtBassui1_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBassui1_Cd.Name = "txtBassui1_Cd"
        Me.txtBassui1_Cd.orgInvalidCdClear = True
        Me.txtBassui1_Cd.orgLabelNm1 = Nothing
        Me.txtBassui1_Cd.orgLabelNm2 = Nothing
        Me.txtBassui1_Cd.orgLabelRm = Me.lblBassui1_Rm
        Me.txtBassui1_Cd.orgNeedKeyDownSansyo = False
        Me.txtBassui1_Cd.orgNeedValidCheck = True
        Me.txtBassui1_Cd.orgNeedZaikoYou = False
        Me.txtBassui1_Cd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtBassui1_Cd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtBassui1_Cd.Size = New System.Drawing.Size(125, 19)
        Me.txtBassui1_Cd.TabIndex = 1
        Me.txtBassui1_Cd.Text = "1234"
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.BackColor = System.Drawing.Color.White
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboJigyou.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(68, 3)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.GcShortcut1.SetShortcuts(Me.cboJigyou, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Space}, New Object() {Me.cboJigyou}, New String() {"SwitchDropDown"}))
        Me.cboJigyou.Size = New System.Drawing.Size(C_CD14_WIDTH, 19)
        Me.cboJigyou.TabIndex = 0
        Me.ToolTip1.SetToolTip(Me.cboJigyou, "指定するとマスタに設定している事業所で絞り込んで検索できます")
        '
        'radBassuiCd
        '
        Me.radBassuiCd.AutoSize = True
        Me.radBassuiCd.Checked = True
        Me.radBassuiCd.Location = New System.Drawing.Point(13, 4)
        Me.radBassuiCd.Name = "radBassuiCd"
        Me.radBassuiCd.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiCd.TabIndex = 10
        Me.radBassuiCd.TabStop = True
        Me.radBassuiCd.Text = "ｺｰﾄﾞ"
        Me.radBassuiCd.UseVisualStyleBackColor = True
        '
        'radBassuiKm
        '
        Me.radBassuiKm.AutoSize = True
        Me.radBassuiKm.Location = New System.Drawing.Point(72, 4)
        Me.radBassuiKm.Name = "radBassuiKm"
        Me.radBassuiKm.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiKm.TabIndex = 11
        Me.radBassuiKm.Text = "カナ"
        Me.radBassuiKm.UseVisualStyleBackColor = True
        '
        'radBassuiNm
        '
        Me.radBassuiNm.AutoSize = True
        Me.radBassuiNm.Location = New System.Drawing.Point(131, 4)
        Me.radBassuiNm.Name = "radBassuiNm"
        Me.radBassuiNm.Size = New System.Drawing.Size(53, 17)
        Me.radBassuiNm.TabIndex = 11
        Me.radBassuiNm.Text = "名称"
        Me.radBassuiNm.UseVisualStyleBackColor = True
        '
        'btnAlphaA
        '
        Me.btnAlphaA.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaA.ForeColor = System.Drawing.Color.White
        Me.btnAlphaA.Location = New System.Drawing.Point(8, 34)
        Me.btnAlphaA.Name = "btnAlphaA"
        Me.btnAlphaA.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaA.TabIndex = 166
        Me.btnAlphaA.Text = "A"
        Me.ToolTip1.SetToolTip(Me.btnAlphaA, "カナがAで始まるデータを検索します")
        Me.btnAlphaA.UseVisualStyleBackColor = False
        '
        'btnAlphaB
        '
        Me.btnAlphaB.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaB.ForeColor = System.Drawing.Color.White
        Me.btnAlphaB.Location = New System.Drawing.Point(30, 34)
        Me.btnAlphaB.Name = "btnAlphaB"
        Me.btnAlphaB.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaB.TabIndex = 166
        Me.btnAlphaB.Text = "B"
        Me.ToolTip1.SetToolTip(Me.btnAlphaB, "カナがBで始まるデータを検索します")
        Me.btnAlphaB.UseVisualStyleBackColor = False
        '
        'btnAlphaC
        '
        Me.btnAlphaC.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaC.ForeColor = System.Drawing.Color.White
        Me.btnAlphaC.Location = New System.Drawing.Point(52, 34)
        Me.btnAlphaC.Name = "btnAlphaC"
        Me.btnAlphaC.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaC.TabIndex = 166
        Me.btnAlphaC.Text = "C"
        Me.ToolTip1.SetToolTip(Me.btnAlphaC, "カナがCで始まるデータを検索します")
        Me.btnAlphaC.UseVisualStyleBackColor = False
        '
        'btnAlphaD
        '
        Me.btnAlphaD.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaD.ForeColor = System.Drawing.Color.White
        Me.btnAlphaD.Location = New System.Drawing.Point(74, 34)
        Me.btnAlphaD.Name = "btnAlphaD"
        Me.btnAlphaD.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaD.TabIndex = 166
        Me.btnAlphaD.Text = "D"
        Me.ToolTip1.SetToolTip(Me.btnAlphaD, "カナがDで始まるデータを検索します")
        Me.btnAlphaD.UseVisualStyleBackColor = False
        '
        'btnAlphaE
        '
        Me.btnAlphaE.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaE.ForeColor = System.Drawing.Color.White
        Me.btnAlphaE.Location = New System.Drawing.Point(96, 34)
        Me.btnAlphaE.Name = "btnAlphaE"
        Me.btnAlphaE.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaE.TabIndex = 166
        Me.btnAlphaE.Text = "E"
        Me.ToolTip1.SetToolTip(Me.btnAlphaE, "カナがEで始まるデータを検索します")
        Me.btnAlphaE.UseVisualStyleBackColor = False
        '
        'btnAlphaF
        '
        Me.btnAlphaF.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaF.ForeColor = System.Drawing.Color.White
        Me.btnAlphaF.Location = New System.Drawing.Point(118, 34)
        Me.btnAlphaF.Name = "btnAlphaF"
        Me.btnAlphaF.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaF.TabIndex = 166
        Me.btnAlphaF.Text = "F"
        Me.ToolTip1.SetToolTip(Me.btnAlphaF, "カナがFで始まるデータを検索します")
        Me.btnAlphaF.UseVisualStyleBackColor = False
        '
        'btnAlphaG
        '
        Me.btnAlphaG.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaG.ForeColor = System.Drawing.Color.White
        Me.btnAlphaG.Location = New System.Drawing.Point(140, 34)
        Me.btnAlphaG.Name = "btnAlphaG"
        Me.btnAlphaG.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaG.TabIndex = 166
        Me.btnAlphaG.Text = "G"
        Me.ToolTip1.SetToolTip(Me.btnAlphaG, "カナがGで始まるデータを検索します")
        Me.btnAlphaG.UseVisualStyleBackColor = False
        '
        'btnAlphaH
        '
        Me.btnAlphaH.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaH.ForeColor = System.Drawing.Color.White
        Me.btnAlphaH.Location = New System.Drawing.Point(162, 34)
        Me.btnAlphaH.Name = "btnAlphaH"
        Me.btnAlphaH.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaH.TabIndex = 166
        Me.btnAlphaH.Text = "H"
        Me.ToolTip1.SetToolTip(Me.btnAlphaH, "カナがHで始まるデータを検索します")
        Me.btnAlphaH.UseVisualStyleBackColor = False
        '
        'btnAlphaI
        '
        Me.btnAlphaI.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaI.ForeColor = System.Drawing.Color.White
        Me.btnAlphaI.Location = New System.Drawing.Point(184, 34)
        Me.btnAlphaI.Name = "btnAlphaI"
        Me.btnAlphaI.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaI.TabIndex = 166
        Me.btnAlphaI.Text = "I"
        Me.ToolTip1.SetToolTip(Me.btnAlphaI, "カナがIで始まるデータを検索します")
        Me.btnAlphaI.UseVisualStyleBackColor = False
        '
        'btnAlphaJ
        '
        Me.btnAlphaJ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaJ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaJ.Location = New System.Drawing.Point(206, 34)
        Me.btnAlphaJ.Name = "btnAlphaJ"
        Me.btnAlphaJ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaJ.TabIndex = 166
        Me.btnAlphaJ.Text = "J"
        Me.ToolTip1.SetToolTip(Me.btnAlphaJ, "カナがJで始まるデータを検索します")
        Me.btnAlphaJ.UseVisualStyleBackColor = False
        '
        'btnAlphaK
        '
        Me.btnAlphaK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaK.ForeColor = System.Drawing.Color.White
        Me.btnAlphaK.Location = New System.Drawing.Point(228, 34)
        Me.btnAlphaK.Name = "btnAlphaK"
        Me.btnAlphaK.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaK.TabIndex = 166
        Me.btnAlphaK.Text = "K"
        Me.ToolTip1.SetToolTip(Me.btnAlphaK, "カナがKで始まるデータを検索します")
        Me.btnAlphaK.UseVisualStyleBackColor = False
        '
        'btnAlphaL
        '
        Me.btnAlphaL.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaL.ForeColor = System.Drawing.Color.White
        Me.btnAlphaL.Location = New System.Drawing.Point(250, 34)
        Me.btnAlphaL.Name = "btnAlphaL"
        Me.btnAlphaL.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaL.TabIndex = 166
        Me.btnAlphaL.Text = "L"
        Me.ToolTip1.SetToolTip(Me.btnAlphaL, "カナがLで始まるデータを検索します")
        Me.btnAlphaL.UseVisualStyleBackColor = False
        '
        'btnAlphaM
        '
        Me.btnAlphaM.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaM.ForeColor = System.Drawing.Color.White
        Me.btnAlphaM.Location = New System.Drawing.Point(272, 34)
        Me.btnAlphaM.Name = "btnAlphaM"
        Me.btnAlphaM.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaM.TabIndex = 166
        Me.btnAlphaM.Text = "M"
        Me.ToolTip1.SetToolTip(Me.btnAlphaM, "カナがMで始まるデータを検索します")
        Me.btnAlphaM.UseVisualStyleBackColor = False
        '
        'btnAlphaN
        '
        Me.btnAlphaN.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaN.ForeColor = System.Drawing.Color.White
        Me.btnAlphaN.Location = New System.Drawing.Point(294, 34)
        Me.btnAlphaN.Name = "btnAlphaN"
        Me.btnAlphaN.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaN.TabIndex = 166
        Me.btnAlphaN.Text = "N"
        Me.ToolTip1.SetToolTip(Me.btnAlphaN, "カナがNで始まるデータを検索します")
        Me.btnAlphaN.UseVisualStyleBackColor = False
        '
        'btnAlphaO
        '
        Me.btnAlphaO.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaO.ForeColor = System.Drawing.Color.White
        Me.btnAlphaO.Location = New System.Drawing.Point(316, 34)
        Me.btnAlphaO.Name = "btnAlphaO"
        Me.btnAlphaO.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaO.TabIndex = 166
        Me.btnAlphaO.Text = "O"
        Me.ToolTip1.SetToolTip(Me.btnAlphaO, "カナがOで始まるデータを検索します")
        Me.btnAlphaO.UseVisualStyleBackColor = False
        '
        'btnAlphaP
        '
        Me.btnAlphaP.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaP.ForeColor = System.Drawing.Color.White
        Me.btnAlphaP.Location = New System.Drawing.Point(338, 34)
        Me.btnAlphaP.Name = "btnAlphaP"
        Me.btnAlphaP.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaP.TabIndex = 166
        Me.btnAlphaP.Text = "P"
        Me.ToolTip1.SetToolTip(Me.btnAlphaP, "カナがPで始まるデータを検索します")
        Me.btnAlphaP.UseVisualStyleBackColor = False
        '
        'btnAlphaQ
        '
        Me.btnAlphaQ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaQ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaQ.Location = New System.Drawing.Point(360, 34)
        Me.btnAlphaQ.Name = "btnAlphaQ"
        Me.btnAlphaQ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaQ.TabIndex = 166
        Me.btnAlphaQ.Text = "Q"
        Me.ToolTip1.SetToolTip(Me.btnAlphaQ, "カナがQで始まるデータを検索します")
        Me.btnAlphaQ.UseVisualStyleBackColor = False
        '
        'btnAlphaR
        '
        Me.btnAlphaR.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaR.ForeColor = System.Drawing.Color.White
        Me.btnAlphaR.Location = New System.Drawing.Point(382, 34)
        Me.btnAlphaR.Name = "btnAlphaR"
        Me.btnAlphaR.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaR.TabIndex = 166
        Me.btnAlphaR.Text = "R"
        Me.ToolTip1.SetToolTip(Me.btnAlphaR, "カナがRで始まるデータを検索します")
        Me.btnAlphaR.UseVisualStyleBackColor = False
        '
        'btnAlphaS
        '
        Me.btnAlphaS.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaS.ForeColor = System.Drawing.Color.White
        Me.btnAlphaS.Location = New System.Drawing.Point(404, 34)
        Me.btnAlphaS.Name = "btnAlphaS"
        Me.btnAlphaS.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaS.TabIndex = 166
        Me.btnAlphaS.Text = "S"
        Me.ToolTip1.SetToolTip(Me.btnAlphaS, "カナがSで始まるデータを検索します")
        Me.btnAlphaS.UseVisualStyleBackColor = False
        '
        'btnAlphaT
        '
        Me.btnAlphaT.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaT.ForeColor = System.Drawing.Color.White
        Me.btnAlphaT.Location = New System.Drawing.Point(426, 34)
        Me.btnAlphaT.Name = "btnAlphaT"
        Me.btnAlphaT.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaT.TabIndex = 166
        Me.btnAlphaT.Text = "T"
        Me.ToolTip1.SetToolTip(Me.btnAlphaT, "カナがTで始まるデータを検索します")
        Me.btnAlphaT.UseVisualStyleBackColor = False
        '
        'btnAlphaU
        '
        Me.btnAlphaU.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaU.ForeColor = System.Drawing.Color.White
        Me.btnAlphaU.Location = New System.Drawing.Point(448, 34)
        Me.btnAlphaU.Name = "btnAlphaU"
        Me.btnAlphaU.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaU.TabIndex = 166
        Me.btnAlphaU.Text = "U"
        Me.ToolTip1.SetToolTip(Me.btnAlphaU, "カナがUで始まるデータを検索します")
        Me.btnAlphaU.UseVisualStyleBackColor = False
        '
        'btnAlphaV
        '
        Me.btnAlphaV.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaV.ForeColor = System.Drawing.Color.White
        Me.btnAlphaV.Location = New System.Drawing.Point(470, 34)
        Me.btnAlphaV.Name = "btnAlphaV"
        Me.btnAlphaV.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaV.TabIndex = 166
        Me.btnAlphaV.Text = "V"
        Me.ToolTip1.SetToolTip(Me.btnAlphaV, "カナがVで始まるデータを検索します")
        Me.btnAlphaV.UseVisualStyleBackColor = False
        '
        'btnAlphaW
        '
        Me.btnAlphaW.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaW.ForeColor = System.Drawing.Color.White
        Me.btnAlphaW.Location = New System.Drawing.Point(492, 34)
        Me.btnAlphaW.Name = "btnAlphaW"
        Me.btnAlphaW.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaW.TabIndex = 166
        Me.btnAlphaW.Text = "W"
        Me.ToolTip1.SetToolTip(Me.btnAlphaW, "カナがWで始まるデータを検索します")
        Me.btnAlphaW.UseVisualStyleBackColor = False
        '
        'btnAlphaX
        '
        Me.btnAlphaX.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaX.ForeColor = System.Drawing.Color.White
        Me.btnAlphaX.Location = New System.Drawing.Point(514, 34)
        Me.btnAlphaX.Name = "btnAlphaX"
        Me.btnAlphaX.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaX.TabIndex = 166
        Me.btnAlphaX.Text = "X"
        Me.ToolTip1.SetToolTip(Me.btnAlphaX, "カナがXで始まるデータを検索します")
        Me.btnAlphaX.UseVisualStyleBackColor = False
        '
        'btnAlphaY
        '
        Me.btnAlphaY.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaY.ForeColor = System.Drawing.Color.White
        Me.btnAlphaY.Location = New System.Drawing.Point(536, 34)
        Me.btnAlphaY.Name = "btnAlphaY"
        Me.btnAlphaY.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaY.TabIndex = 166
        Me.btnAlphaY.Text = "Y"
        Me.ToolTip1.SetToolTip(Me.btnAlphaY, "カナがYで始まるデータを検索します")
        Me.btnAlphaY.UseVisualStyleBackColor = False
        '
        'btnAlphaZ
        '
        Me.btnAlphaZ.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnAlphaZ.ForeColor = System.Drawing.Color.White
        Me.btnAlphaZ.Location = New System.Drawing.Point(558, 34)
        Me.btnAlphaZ.Name = "btnAlphaZ"
        Me.btnAlphaZ.Size = New System.Drawing.Size(22, 24)
        Me.btnAlphaZ.TabIndex = 166
        Me.btnAlphaZ.Text = "Z"
        Me.ToolTip1.SetToolTip(Me.btnAlphaZ, "カナがZで始まるデータを検索します")
        Me.btnAlphaZ.UseVisualStyleBackColor = False
        '
        'chkTop100
        '
        Me.chkTop100.AutoSize = True
        Me.chkTop100.Location = New System.Drawing.Point(629, 121)
        Me.chkTop100.Name = "chkTop100"
        Me.chkTop100.Size = New System.Drawing.Size(131, 17)
        Me.chkTop100.TabIndex = 21
        Me.chkTop100.Text = "上位100件を抜粋"
        Me.ToolTip1.SetToolTip(Me.chkTop100, "チェックONにすると検索結果からさらに絞り込み検索ができます")
        Me.chkTop100.UseVisualStyleBackColor = True
        '
        'btnKanaHenko
        '
        Me.btnKanaHenko.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnKanaHenko.ForeColor = System.Drawing.Color.White
        Me.btnKanaHenko.Location = New System.Drawing.Point(694, 95)
        Me.btnKanaHenko.Name = "btnKanaHenko"
        Me.btnKanaHenko.Size = New System.Drawing.Size(66, 20)
        Me.btnKanaHenko.TabIndex = 20
        Me.btnKanaHenko.Text = "A/1/あ"
        Me.btnKanaHenko.UseVisualStyleBackColor = False
        '
        'btnNum6
        '
        Me.btnNum6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum6.ForeColor = System.Drawing.Color.White
        Me.btnNum6.Location = New System.Drawing.Point(325, 64)
        Me.btnNum6.Name = "btnNum6"
        Me.btnNum6.Size = New System.Drawing.Size(53, 24)
        Me.btnNum6.TabIndex = 19
        Me.btnNum6.Text = "６"
        Me.btnNum6.UseVisualStyleBackColor = False
        '
        'btnNum5
        '
        Me.btnNum5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum5.ForeColor = System.Drawing.Color.White
        Me.btnNum5.Location = New System.Drawing.Point(272, 64)
        Me.btnNum5.Name = "btnNum5"
        Me.btnNum5.Size = New System.Drawing.Size(53, 24)
        Me.btnNum5.TabIndex = 18
        Me.btnNum5.Text = "５"
        Me.btnNum5.UseVisualStyleBackColor = False
        '
        'btnNum7
        '
        Me.btnNum7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum7.ForeColor = System.Drawing.Color.White
        Me.btnNum7.Location = New System.Drawing.Point(378, 64)
        Me.btnNum7.Name = "btnNum7"
        Me.btnNum7.Size = New System.Drawing.Size(53, 24)
        Me.btnNum7.TabIndex = 20
        Me.btnNum7.Text = "７"
        Me.btnNum7.UseVisualStyleBackColor = False
        '
        'btnNum4
        '
        Me.btnNum4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum4.ForeColor = System.Drawing.Color.White
        Me.btnNum4.Location = New System.Drawing.Point(219, 64)
        Me.btnNum4.Name = "btnNum4"
        Me.btnNum4.Size = New System.Drawing.Size(53, 24)
        Me.btnNum4.TabIndex = 17
        Me.btnNum4.Text = "４"
        Me.btnNum4.UseVisualStyleBackColor = False
        '
        'btnNum8
        '
        Me.btnNum8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum8.ForeColor = System.Drawing.Color.White
        Me.btnNum8.Location = New System.Drawing.Point(431, 64)
        Me.btnNum8.Name = "btnNum8"
        Me.btnNum8.Size = New System.Drawing.Size(53, 24)
        Me.btnNum8.TabIndex = 21
        Me.btnNum8.Text = "８"
        Me.btnNum8.UseVisualStyleBackColor = False
        '
        'btnNum3
        '
        Me.btnNum3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum3.ForeColor = System.Drawing.Color.White
        Me.btnNum3.Location = New System.Drawing.Point(166, 64)
        Me.btnNum3.Name = "btnNum3"
        Me.btnNum3.Size = New System.Drawing.Size(53, 24)
        Me.btnNum3.TabIndex = 16
        Me.btnNum3.Text = "３"
        Me.btnNum3.UseVisualStyleBackColor = False
        '
        'btnNum9
        '
        Me.btnNum9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum9.ForeColor = System.Drawing.Color.White
        Me.btnNum9.Location = New System.Drawing.Point(484, 64)
        Me.btnNum9.Name = "btnNum9"
        Me.btnNum9.Size = New System.Drawing.Size(53, 24)
        Me.btnNum9.TabIndex = 22
        Me.btnNum9.Text = "９"
        Me.btnNum9.UseVisualStyleBackColor = False
        '
        'btnNum2
        '
        Me.btnNum2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum2.ForeColor = System.Drawing.Color.White
        Me.btnNum2.Location = New System.Drawing.Point(113, 64)
        Me.btnNum2.Name = "btnNum2"
        Me.btnNum2.Size = New System.Drawing.Size(53, 24)
        Me.btnNum2.TabIndex = 15
        Me.btnNum2.Text = "２"
        Me.btnNum2.UseVisualStyleBackColor = False
        '
        'btnNum1
        '
        Me.btnNum1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum1.ForeColor = System.Drawing.Color.White
        Me.btnNum1.Location = New System.Drawing.Point(60, 64)
        Me.btnNum1.Name = "btnNum1"
        Me.btnNum1.Size = New System.Drawing.Size(53, 24)
        Me.btnNum1.TabIndex = 14
        Me.btnNum1.Text = "１"
        Me.btnNum1.UseVisualStyleBackColor = False
        '
        'btnNum0
        '
        Me.btnNum0.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnNum0.ForeColor = System.Drawing.Color.White
        Me.btnNum0.Location = New System.Drawing.Point(7, 64)
        Me.btnNum0.Name = "btnNum0"
        Me.btnNum0.Size = New System.Drawing.Size(53, 24)
        Me.btnNum0.TabIndex = 13
        Me.btnNum0.Text = "0"
        Me.btnNum0.UseVisualStyleBackColor = False
        '
        'cboSortKey
        '
        Me.cboSortKey.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortKey.BackColor = System.Drawing.Color.White
        Me.cboSortKey.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortKey.DropDown.AllowResize = False
        Me.cboSortKey.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortKey.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortKey.ForeColor = System.Drawing.Color.Black
        Me.cboSortKey.ImeMode = System.Windows.Forms.ImeMode.Off
        DesignSubItem3.Value = "コード順"
        DesignListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem3})
        DesignSubItem5.Value = "カナ順"
        DesignListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem5})
        Me.cboSortKey.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {DesignListItem2, DesignListItem4})
        Me.cboSortKey.ListHeaderPane.Visible = False
        Me.cboSortKey.Location = New System.Drawing.Point(9, 18)
        Me.cboSortKey.Name = "cboSortKey"
        Me.cboSortKey.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortKey.Size = New System.Drawing.Size(84, 19)
        Me.cboSortKey.StatusBar.Text = "コード順"
        Me.cboSortKey.TabIndex = 28
        Me.cboSortKey.Text = "コード順"
        '
        'cboSortType
        '
        Me.cboSortType.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSortType.BackColor = System.Drawing.Color.White
        Me.cboSortType.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSortType.DropDown.AllowResize = False
        Me.cboSortType.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSortType.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboSortType.ForeColor = System.Drawing.Color.Black
        Me.cboSortType.ImeMode = System.Windows.Forms.ImeMode.Off
        DesignSubItem7.Value = "昇順"
        DesignListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem7})
        DesignSubItem9.Value = "降順"
        DesignListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem9})
        Me.cboSortType.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {DesignListItem6, DesignListItem8})
        Me.cboSortType.ListHeaderPane.Visible = False
        Me.cboSortType.Location = New System.Drawing.Point(97, 18)
        Me.cboSortType.Name = "cboSortType"
        Me.cboSortType.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSortType.Size = New System.Drawing.Size(62, 19)
        Me.cboSortType.StatusBar.Text = "昇順"
        Me.cboSortType.TabIndex = 29
        Me.cboSortType.Text = "昇順"
        '
        'cboBasyo
        '
        Me.cboBasyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboBasyo.BackColor = System.Drawing.Color.White
        Me.cboBasyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboBasyo.DropDown.AllowResize = False
        Me.cboBasyo.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboBasyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboBasyo.ForeColor = System.Drawing.Color.Black
        Me.cboBasyo.ImeMode = System.Windows.Forms.ImeMode.Off
        DesignSubItem11.Value = "含む"
        DesignListItem10.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem11})
        DesignSubItem13.Value = "始まる"
        DesignListItem12.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {DesignSubItem13})
        Me.cboBasyo.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {DesignListItem10, DesignListItem12})
        Me.cboBasyo.ListHeaderPane.Visible = False
        Me.cboBasyo.Location = New System.Drawing.Point(163, 18)
        Me.cboBasyo.Name = "cboBasyo"
        Me.cboBasyo.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboBasyo.Size = New System.Drawing.Size(77, 19)
        Me.cboBasyo.TabIndex = 30
        '
        'Label2
        '
        Me.Label2.Location = New System.Drawing.Point(163, 4)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(77, 13)
        Me.Label2.TabIndex = 171
        Me.Label2.Text = "検索場所"
        '
        'Label1
        '
        Me.Label1.Location = New System.Drawing.Point(9, 3)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(77, 13)
        Me.Label1.TabIndex = 170
        Me.Label1.Text = "並べ方"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(122, 45)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm4.TabIndex = 158
        Me.lblHinBnrNm4.Text = "商品分類名"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(68, 41)
        Me.txtHinBnrCd4.MaxLength = 4
        Me.txtHinBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.orgInvalidCdClear = True
        Me.txtHinBnrCd4.orgLabelNm1 = Nothing
        Me.txtHinBnrCd4.orgLabelNm2 = Nothing
        Me.txtHinBnrCd4.orgLabelRm = Me.lblHinBnrNm4
        Me.txtHinBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd4.orgNeedValidCheck = True
        Me.txtHinBnrCd4.orgNeedZaikoYou = False
        Me.txtHinBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd4.TabIndex = 5
        Me.txtHinBnrCd4.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(282, 45)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm5.TabIndex = 161
        Me.lblHinBnrNm5.Text = "商品分類名"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(228, 42)
        Me.txtHinBnrCd5.MaxLength = 4
        Me.txtHinBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.orgInvalidCdClear = True
        Me.txtHinBnrCd5.orgLabelNm1 = Nothing
        Me.txtHinBnrCd5.orgLabelNm2 = Nothing
        Me.txtHinBnrCd5.orgLabelRm = Me.lblHinBnrNm5
        Me.txtHinBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd5.orgNeedValidCheck = True
        Me.txtHinBnrCd5.orgNeedZaikoYou = False
        Me.txtHinBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd5.TabIndex = 6
        Me.txtHinBnrCd5.Text = "1234"
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(440, 45)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(77, 13)
        Me.lblHinBnrNm6.TabIndex = 163
        Me.lblHinBnrNm6.Text = "商品分類名"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(386, 41)
        Me.txtHinBnrCd6.MaxLength = 4
        Me.txtHinBnrCd6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.orgInvalidCdClear = True
        Me.txtHinBnrCd6.orgLabelNm1 = Nothing
        Me.txtHinBnrCd6.orgLabelNm2 = Nothing
        Me.txtHinBnrCd6.orgLabelRm = Me.lblHinBnrNm6
        Me.txtHinBnrCd6.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd6.orgNeedValidCheck = True
        Me.txtHinBnrCd6.orgNeedZaikoYou = False
        Me.txtHinBnrCd6.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtHinBnrCd6.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(54, 19)
        Me.txtHinBnrCd6.TabIndex = 7
        Me.txtHinBnrCd6.Text = "1234"
        '
        'lblGaikoku
        '
        Me.lblGaikoku.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGaikoku.Location = New System.Drawing.Point(3, 49)
        Me.lblGaikoku.Name = "lblGaikoku"
        Me.lblGaikoku.Size = New System.Drawing.Size(74, 19)
        Me.lblGaikoku.TabIndex = 24
        Me.lblGaikoku.Text = "国内/海外"
        Me.lblGaikoku.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlGaikoku
        '
        Me.pnlGaikoku.Controls.Add(Me.chkGaikoku_Yes)
        Me.pnlGaikoku.Controls.Add(Me.chkGaikoku_No)
        Me.pnlGaikoku.Location = New System.Drawing.Point(78, 49)
        Me.pnlGaikoku.Name = "pnlGaikoku"
        Me.pnlGaikoku.Size = New System.Drawing.Size(267, 19)
        Me.pnlGaikoku.TabIndex = 8
        '
        'chkGaikoku_Yes
        '
        Me.chkGaikoku_Yes.AutoSize = True
        Me.chkGaikoku_Yes.Location = New System.Drawing.Point(C_CD4_WIDTH, 2)
        Me.chkGaikoku_Yes.Name = "chkGaikoku_Yes"
        Me.chkGaikoku_Yes.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_Yes.TabIndex = 1
        Me.chkGaikoku_Yes.Text = "海外"
        Me.chkGaikoku_Yes.UseVisualStyleBackColor = True
        '
        'chkGaikoku_No
        '
        Me.chkGaikoku_No.AutoSize = True
        Me.chkGaikoku_No.Location = New System.Drawing.Point(15, 2)
        Me.chkGaikoku_No.Name = "chkGaikoku_No"
        Me.chkGaikoku_No.Size = New System.Drawing.Size(54, 17)
        Me.chkGaikoku_No.TabIndex = 0
        Me.chkGaikoku_No.Text = "国内"
        Me.chkGaikoku_No.UseVisualStyleBackColor = True
        '
        'lblTitleTuka
        '
        Me.lblTitleTuka.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTitleTuka.ForeColor = System.Drawing.Color.Black
        Me.lblTitleTuka.Location = New System.Drawing.Point(565, 3)
        Me.lblTitleTuka.Name = "lblTitleTuka"
        Me.lblTitleTuka.Size = New System.Drawing.Size(40, 19)
        Me.lblTitleTuka.TabIndex = 173
        Me.lblTitleTuka.Text = "通貨"
        Me.lblTitleTuka.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTuka
        '
        Me.lblTuka.AutoSize = True
        Me.lblTuka.Location = New System.Drawing.Point(610, 7)
        Me.lblTuka.Name = "lblTuka"
        Me.lblTuka.Size = New System.Drawing.Size(28, 13)
        Me.lblTuka.TabIndex = 174
        Me.lblTuka.Text = "KKK"
        '
        'lblSyokeihiTitle
        '
        Me.lblSyokeihiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSyokeihiTitle.Location = New System.Drawing.Point(383, 62)
        Me.lblSyokeihiTitle.Name = "lblSyokeihiTitle"
        Me.lblSyokeihiTitle.Size = New System.Drawing.Size(65, 19)
        Me.lblSyokeihiTitle.TabIndex = 24
        Me.lblSyokeihiTitle.Text = "諸経費"
        Me.lblSyokeihiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSyokeihi
        '
        Me.pnlSyokeihi.Controls.Add(Me.chkSyokeihiOn)
        Me.pnlSyokeihi.Controls.Add(Me.chkSyokeihiOff)
        Me.pnlSyokeihi.Location = New System.Drawing.Point(449, 62)
        Me.pnlSyokeihi.Name = "pnlSyokeihi"
        Me.pnlSyokeihi.Size = New System.Drawing.Size(160, 19)
        Me.pnlSyokeihi.TabIndex = 10
        '
        'chkSyokeihiOn
        '
        Me.chkSyokeihiOn.AutoSize = True
        Me.chkSyokeihiOn.Location = New System.Drawing.Point(64, 2)
        Me.chkSyokeihiOn.Name = "chkSyokeihiOn"
        Me.chkSyokeihiOn.Size = New System.Drawing.Size(68, 17)
        Me.chkSyokeihiOn.TabIndex = 1
        Me.chkSyokeihiOn.Text = "諸経費"
        Me.chkSyokeihiOn.UseVisualStyleBackColor = True
        '
        'chkSyokeihiOff
        '
        Me.chkSyokeihiOff.AutoSize = True
        Me.chkSyokeihiOff.Location = New System.Drawing.Point(5, 2)
        Me.chkSyokeihiOff.Name = "chkSyokeihiOff"
        Me.chkSyokeihiOff.Size = New System.Drawing.Size(54, 17)
        Me.chkSyokeihiOff.TabIndex = 0
        Me.chkSyokeihiOff.Text = "通常"
        Me.chkSyokeihiOff.UseVisualStyleBackColor = True
        '
        'Panel2
        '
        Me.Panel2.Controls.Add(Me.btnAa)
        Me.Panel2.Controls.Add(Me.btnMa)
        Me.Panel2.Controls.Add(Me.btnHa)
        Me.Panel2.Controls.Add(Me.btnYa)
        Me.Panel2.Controls.Add(Me.btnNa)
        Me.Panel2.Controls.Add(Me.btnRa)
        Me.Panel2.Controls.Add(Me.btnTa)
        Me.Panel2.Controls.Add(Me.btnWa)
        Me.Panel2.Controls.Add(Me.btnAlphaZ)
        Me.Panel2.Controls.Add(Me.btnSa)
        Me.Panel2.Controls.Add(Me.btnAlphaY)
        Me.Panel2.Controls.Add(Me.btnKa)
        Me.Panel2.Controls.Add(Me.btnAlphaX)
        Me.Panel2.Controls.Add(Me.btnAlphaA)
        Me.Panel2.Controls.Add(Me.btnAlphaW)
        Me.Panel2.Controls.Add(Me.btnNum6)
        Me.Panel2.Controls.Add(Me.btnAlphaV)
        Me.Panel2.Controls.Add(Me.btnNum5)
        Me.Panel2.Controls.Add(Me.btnAlphaU)
        Me.Panel2.Controls.Add(Me.btnNum7)
        Me.Panel2.Controls.Add(Me.btnAlphaT)
        Me.Panel2.Controls.Add(Me.btnNum4)
        Me.Panel2.Controls.Add(Me.btnAlphaS)
        Me.Panel2.Controls.Add(Me.btnNum8)
        Me.Panel2.Controls.Add(Me.btnAlphaR)
        Me.Panel2.Controls.Add(Me.btnNum3)
        Me.Panel2.Controls.Add(Me.btnAlphaQ)
        Me.Panel2.Controls.Add(Me.btnNum9)
        Me.Panel2.Controls.Add(Me.btnAlphaP)
        Me.Panel2.Controls.Add(Me.btnNum2)
        Me.Panel2.Controls.Add(Me.btnAlphaO)
        Me.Panel2.Controls.Add(Me.btnNum1)
        Me.Panel2.Controls.Add(Me.btnAlphaN)
        Me.Panel2.Controls.Add(Me.btnNum0)
        Me.Panel2.Controls.Add(Me.btnAlphaM)
        Me.Panel2.Controls.Add(Me.btnAlphaB)
        Me.Panel2.Controls.Add(Me.btnAlphaL)
        Me.Panel2.Controls.Add(Me.btnAlphaC)
        Me.Panel2.Controls.Add(Me.btnAlphaK)
        Me.Panel2.Controls.Add(Me.btnAlphaD)
        Me.Panel2.Controls.Add(Me.btnAlphaJ)
        Me.Panel2.Controls.Add(Me.btnAlphaE)
        Me.Panel2.Controls.Add(Me.btnAlphaI)
        Me.Panel2.Controls.Add(Me.btnAlphaF)
        Me.Panel2.Controls.Add(Me.btnAlphaH)
        Me.Panel2.Controls.Add(Me.btnAlphaG)
        Me.Panel2.Location = New System.Drawing.Point(6, 111)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(608, C_CD14_WIDTH)
        Me.Panel2.TabIndex = 13
        '
        'Panel3
        '
        Me.Panel3.Controls.Add(Me.radBassuiCd)
        Me.Panel3.Controls.Add(Me.radBassuiNm)
        Me.Panel3.Controls.Add(Me.radBassuiKm)
        Me.Panel3.Controls.Add(Me.txtAimai)
        Me.Panel3.Controls.Add(Me.lblZaikoYou)
        Me.Panel3.Controls.Add(Me.lblFukumu)
        Me.Panel3.Location = New System.Drawing.Point(6, 87)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(608, 28)
        Me.Panel3.TabIndex = 11
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.cboBasyo)
        Me.Panel1.Controls.Add(Me.cboSortType)
        Me.Panel1.Controls.Add(Me.cboSortKey)
        Me.Panel1.Controls.Add(Me.btnClear)
        Me.Panel1.Location = New System.Drawing.Point(-1, 453)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(355, 47)
        Me.Panel1.TabIndex = 15
        '
        'FRM_FK02_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(765, 493)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.chkTop100)
        Me.Controls.Add(Me.lblTuka)
        Me.Controls.Add(Me.lblTitleTuka)
        Me.Controls.Add(Me.chkSiborikomi)
        Me.Controls.Add(Me.txtHinBnrCd6)
        Me.Controls.Add(Me.txtHinBnrCd3)
        Me.Controls.Add(Me.lblHinBnrNm6)
        Me.Controls.Add(Me.lblHinBnrNm3)
        Me.Controls.Add(Me.txtHinBnrCd5)
        Me.Controls.Add(Me.txtHinBnrCd2)
        Me.Controls.Add(Me.lblHinBnrNm5)
        Me.Controls.Add(Me.lblHinBnrNm2)
        Me.Controls.Add(Me.lblHinBnr)
        Me.Controls.Add(Me.txtHinBnrCd4)
        Me.Controls.Add(Me.lblHinBnrNm4)
        Me.Controls.Add(Me.txtHinBnrCd1)
        Me.Controls.Add(Me.lblHinBnrNm1)
        Me.Controls.Add(Me.pnlGaikoku)
        Me.Controls.Add(Me.Panel3)
        Me.Controls.Add(Me.pnlSyokeihi)
        Me.Controls.Add(Me.pnlHinTaisyo)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Controls.Add(Me.lblGaikoku)
        Me.Controls.Add(Me.lblSyokeihiTitle)
        Me.Controls.Add(Me.lblHinTaisyo)
        Me.Controls.Add(Me.lblJigyou)
        Me.Controls.Add(Me.Ani_ProgressRev1)
        Me.Controls.Add(Me.btnSearchF4)
        Me.Controls.Add(Me.btnSearch)
        Me.Controls.Add(Me.lblBassui1_Rm)
        Me.Controls.Add(Me.lblBassui1)
        Me.Controls.Add(Me.txtBassui1_Cd)
        Me.Controls.Add(Me.btnKanaHenko)
        Me.Controls.Add(Me.cboJigyou)
        Me.Controls.Add(Me.spdMain)
        Me.Controls.Add(Me.Panel2)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = Me.C_MODULE_NAME
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = Me.C_MODULE_NAME
        CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHinTaisyo.ResumeLayout(False)
        Me.pnlHinTaisyo.PerformLayout()
        CType(Me.txtHinBnrCd3, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAimai, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBassui1_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortKey, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboSortType, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboBasyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd4, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd5, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinBnrCd6, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlGaikoku.ResumeLayout(False)
        Me.pnlGaikoku.PerformLayout()
        Me.pnlSyokeihi.ResumeLayout(False)
        Me.pnlSyokeihi.PerformLayout()
        Me.Panel2.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
