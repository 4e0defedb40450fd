Partial Class RegularSalesScheduleForm
    Inherits FRM_COM01_001

    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim ListItem1 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem1 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem2 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem2 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem3 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem3 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem4 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem4 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem5 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem5 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem6 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem6 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem7 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem7 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Dim ListItem8 As GrapeCity.Win.Editors.ListItem = New GrapeCity.Win.Editors.ListItem()
        Dim SubItem8 As GrapeCity.Win.Editors.SubItem = New GrapeCity.Win.Editors.SubItem()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.ContractNoToBox = New Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.ContractNoFromBox = New Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblTokskRm = New System.Windows.Forms.Label()
        Me.txtHinCd = New Ctl_GcCdBox(Me.components)
        Me.txtTokskCd = New Ctl_GcCdBox(Me.components)
        Me.txtUriYmTo = New Ctl_GcColorDate(Me.components)
        Me.txtUriYmFr = New Ctl_GcColorDate(Me.components)
        Me.btnSyosai = New System.Windows.Forms.Button()
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.chkPreview = New Ctl_ColorCheck()
        Me.PrintTargetComboBox = New Ctl_GcColorCombo(Me.components)
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.SalesPlanSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.ContractNoSheet = New FarPoint.Win.Spread.SheetView()
        Me.spd1_Toksk = New FarPoint.Win.Spread.SheetView()
        Me.ProductSheet = New FarPoint.Win.Spread.SheetView()
        Me.XlsxReport1 = New AdvanceSoftware.VBReport.CellReport(Me.components)
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label9 = New System.Windows.Forms.Label()
        Me.BusinessComboBox = New Ctl_GcColorCombo(Me.components)
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.txtTanCd = New Ctl_GcCdBox(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.Panel1.SuspendLayout()
        CType(Me.ContractNoToBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContractNoFromBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriYmTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtUriYmFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PrintTargetComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.SalesPlanSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ContractNoSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Toksk, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ProductSheet, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.BusinessComboBox, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = C_XLS_SHEET_NM
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.SalesPlanSpread)
        Me.pnl1.Controls.Add(Me.Panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.Label9)
        Me.Panel1.Controls.Add(Me.BusinessComboBox)
        Me.Panel1.Controls.Add(Me.Label15)
        Me.Panel1.Controls.Add(Me.lblTanRm)
        Me.Panel1.Controls.Add(Me.txtTanCd)
        Me.Panel1.Controls.Add(Me.ContractNoToBox)
        Me.Panel1.Controls.Add(Me.ContractNoFromBox)
        Me.Panel1.Controls.Add(Me.lblDenNo_Title)
        Me.Panel1.Controls.Add(Me.Label5)
        Me.Panel1.Controls.Add(Me.Label7)
        Me.Panel1.Controls.Add(Me.Label11)
        Me.Panel1.Controls.Add(Me.Label8)
        Me.Panel1.Controls.Add(Me.lblTokskRm)
        Me.Panel1.Controls.Add(Me.txtHinCd)
        Me.Panel1.Controls.Add(Me.txtTokskCd)
        Me.Panel1.Controls.Add(Me.txtUriYmTo)
        Me.Panel1.Controls.Add(Me.txtUriYmFr)
        Me.Panel1.Controls.Add(Me.btnSyosai)
        Me.Panel1.Controls.Add(Me.btnSearch)
        Me.Panel1.Controls.Add(Me.chkPreview)
        Me.Panel1.Controls.Add(Me.PrintTargetComboBox)
        Me.Panel1.Controls.Add(Me.Label6)
        Me.Panel1.Controls.Add(Me.Label3)
        Me.Panel1.Controls.Add(Me.Label2)
        Me.Panel1.Controls.Add(Me.Label4)
        Me.Panel1.Controls.Add(Me.Label1)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Top
        Me.Panel1.Location = New System.Drawing.Point(0, 0)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(788, 152)
        Me.Panel1.TabIndex = 0
        '
        'ContractNoToBox
        '
        Me.ContractNoToBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ContractNoToBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.ContractNoToBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.ContractNoToBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ContractNoToBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ContractNoToBox.DisabledForeColor = System.Drawing.Color.Black
        Me.ContractNoToBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.ContractNoToBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ContractNoToBox.Format = "H"
        Me.ContractNoToBox.HighlightText = True
        Me.ContractNoToBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ContractNoToBox.Location = New System.Drawing.Point(234, 91)
        Me.ContractNoToBox.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ContractNoToBox.MaxLength = 9
        Me.ContractNoToBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.ContractNoToBox.Name = "ContractNoToBox"
        Me.ContractNoToBox.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.ContractNoToBox.Size = New System.Drawing.Size(99, 19)
        Me.ContractNoToBox.TabIndex = 8
        Me.ContractNoToBox.Text = "999999999"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'ContractNoFromBox
        '
        Me.ContractNoFromBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ContractNoFromBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.ContractNoFromBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.ContractNoFromBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ContractNoFromBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ContractNoFromBox.DisabledForeColor = System.Drawing.Color.Black
        Me.ContractNoFromBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.ContractNoFromBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ContractNoFromBox.Format = "H"
        Me.ContractNoFromBox.HighlightText = True
        Me.ContractNoFromBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ContractNoFromBox.Location = New System.Drawing.Point(103, 92)
        Me.ContractNoFromBox.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ContractNoFromBox.MaxLength = 9
        Me.ContractNoFromBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.ContractNoFromBox.Name = "ContractNoFromBox"
        Me.ContractNoFromBox.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.ContractNoFromBox.Size = New System.Drawing.Size(99, 19)
        Me.ContractNoFromBox.TabIndex = 7
        Me.ContractNoFromBox.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(12, 92)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 20
        Me.lblDenNo_Title.Text = "契約No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label5
        '
        Me.Label5.AutoSize = True
        Me.Label5.Location = New System.Drawing.Point(622, 28)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(21, 13)
        Me.Label5.TabIndex = 19
        Me.Label5.Text = "～"
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(650, 50)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(147, 13)
        Me.Label7.TabIndex = 18
        Me.Label7.Text = "商品略名ＱＫＫＫＫＱ"
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.Location = New System.Drawing.Point(205, 93)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(21, 13)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "～"
        '
        'Label8
        '
        Me.Label8.AutoSize = True
        Me.Label8.Location = New System.Drawing.Point(235, 28)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(91, 13)
        Me.Label8.TabIndex = 18
        Me.Label8.Text = "予定売上日順"
        '
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(231, 50)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 18
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinCd.Format = "Aa9#"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(517, 47)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.orgInvalidCdClear = True
        Me.txtHinCd.orgLabelNm1 = Nothing
        Me.txtHinCd.orgLabelNm2 = Nothing
        Me.txtHinCd.orgLabelRm = Me.Label7
        Me.txtHinCd.orgNeedKeyDownSansyo = True
        Me.txtHinCd.orgNeedValidCheck = True
        Me.txtHinCd.orgNeedZaikoYou = False
        Me.txtHinCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Hin
        Me.txtHinCd.Size = New System.Drawing.Size(126, 19)
        Me.txtHinCd.TabIndex = 4
        Me.txtHinCd.Text = "12345678901234"
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(103, 47)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskRm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokskCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskCd.TabIndex = 3
        Me.txtTokskCd.Text = "12345678901234"
        '
        'txtUriYmTo
        '
        Me.txtUriYmTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriYmTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUriYmTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUriYmTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUriYmTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriYmTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtUriYmTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriYmTo.Location = New System.Drawing.Point(647, 25)
        Me.txtUriYmTo.Name = "txtUriYmTo"
        Me.txtUriYmTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtUriYmTo.orgMaxValue = "9999/12/31"
        Me.txtUriYmTo.orgMinValue = "0001/01/01"
        Me.txtUriYmTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtUriYmTo.Size = New System.Drawing.Size(99, 19)
        Me.txtUriYmTo.Spin.AllowSpin = False
        Me.txtUriYmTo.TabIndex = 2
        Me.txtUriYmTo.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'txtUriYmFr
        '
        Me.txtUriYmFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtUriYmFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtUriYmFr.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtUriYmFr.DisabledForeColor = System.Drawing.Color.Black
        Me.txtUriYmFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtUriYmFr.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtUriYmFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtUriYmFr.Location = New System.Drawing.Point(517, 25)
        Me.txtUriYmFr.Name = "txtUriYmFr"
        Me.txtUriYmFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Revert
        Me.txtUriYmFr.orgMaxValue = "9999/12/31"
        Me.txtUriYmFr.orgMinValue = "0001/01/01"
        Me.txtUriYmFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtUriYmFr.Size = New System.Drawing.Size(99, 19)
        Me.txtUriYmFr.Spin.AllowSpin = False
        Me.txtUriYmFr.TabIndex = 1
        Me.txtUriYmFr.Value = New Date(2010, 7, 1, 12, 3, 25, 0)
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(677, 115)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 11
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(571, 115)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 10
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(40, 121)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 9
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'PrintTargetComboBox
        '
        Me.PrintTargetComboBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.PrintTargetComboBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.PrintTargetComboBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.PrintTargetComboBox.DisabledForeColor = System.Drawing.Color.Black
        Me.PrintTargetComboBox.DropDown.AllowResize = False
        Me.PrintTargetComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.PrintTargetComboBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.PrintTargetComboBox.ImeMode = System.Windows.Forms.ImeMode.Off
        SubItem1.Value = "回収予定日・請求先コード順"
        ListItem1.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem1})
        SubItem2.Value = "請求先コード・回収予定日順"
        ListItem2.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem2})
        SubItem3.Value = "主担当者別回収予定日・請求先コード順"
        ListItem3.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem3})
        SubItem4.Value = "主担当者別請求先コード・回収予定日順"
        ListItem4.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem4})
        SubItem5.Value = "回収予定日・請求先カナ順"
        ListItem5.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem5})
        SubItem6.Value = "請求先カナ・回収予定日順"
        ListItem6.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem6})
        SubItem7.Value = "主担当者別回収予定日・請求先カナ順"
        ListItem7.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem7})
        SubItem8.Value = "主担当者別請求先カナ・回収予定日順"
        ListItem8.SubItems.AddRange(New GrapeCity.Win.Editors.SubItem() {SubItem8})
        Me.PrintTargetComboBox.Items.AddRange(New GrapeCity.Win.Editors.ListItem() {ListItem1, ListItem2, ListItem3, ListItem4, ListItem5, ListItem6, ListItem7, ListItem8})
        Me.PrintTargetComboBox.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.PrintTargetComboBox.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.PrintTargetComboBox.ListHeaderPane.Visible = False
        Me.PrintTargetComboBox.Location = New System.Drawing.Point(103, 25)
        Me.PrintTargetComboBox.Name = "PrintTargetComboBox"
        Me.PrintTargetComboBox.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.PrintTargetComboBox.Size = New System.Drawing.Size(126, 19)
        Me.PrintTargetComboBox.TabIndex = 0
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Location = New System.Drawing.Point(427, 47)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "商品"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(12, 47)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "得意先"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(427, 25)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 0
        Me.Label2.Text = "予定年月"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Location = New System.Drawing.Point(12, 25)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 0
        Me.Label4.Text = "帳票種別"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "出力条件"
        '
        'SalesPlanSpread
        '
        Me.SalesPlanSpread.AccessibleDescription = "SalesPlanSpread, KykNo, Row 0, Column 0"
        Me.SalesPlanSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.SalesPlanSpread.Location = New System.Drawing.Point(0, 152)
        Me.SalesPlanSpread.Name = "SalesPlanSpread"
        Me.SalesPlanSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.SalesPlanSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1, Me.ContractNoSheet, Me.spd1_Toksk, Me.ProductSheet})
        Me.SalesPlanSpread.Size = New System.Drawing.Size(788, 334)
        Me.SalesPlanSpread.TabIndex = 0
        Me.SalesPlanSpread.ActiveSheetIndex = 3
        Me.SalesPlanSpread.SetViewportLeftColumn(0, 0, 3)
        Me.SalesPlanSpread.SetViewportLeftColumn(1, 0, 3)
        Me.SalesPlanSpread.SetActiveViewport(1, 0, -1)
        Me.SalesPlanSpread.SetViewportLeftColumn(2, 0, 3)
        Me.SalesPlanSpread.SetActiveViewport(2, 0, -1)
        Me.SalesPlanSpread.SetViewportLeftColumn(3, 0, 3)
        Me.SalesPlanSpread.SetActiveViewport(3, 0, -1)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 16
        Me.spd1_Sheet1.RowCount = 1
        Me.spd1_Sheet1.ActiveColumnIndex = 12
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "99999999A"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "XXXXQXXXXQXXX"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = "XXXXQXXXXQXXX"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 10).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 11).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 12).Value = 99999999999L
        Me.spd1_Sheet1.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, C_DSN_COLS).Value = "99999999A"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "契約ﾃﾞｰﾀNo"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "予定売上日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "契約No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "得意先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "予定数量"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 9).Value = "予定単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 10).Value = "予定金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 11).Value = "予定原単価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 12).Value = "予定原価"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 13).Value = "備考"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 14).Value = "停止"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "売上No"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Sheet1.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.Columns.Get(0).Label = "契約ﾃﾞｰﾀNo"
        Me.spd1_Sheet1.Columns.Get(0).Width = 82.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "予定売上日"
        Me.spd1_Sheet1.Columns.Get(1).Width = 82.0!
        Me.spd1_Sheet1.Columns.Get(2).Label = "契約No"
        Me.spd1_Sheet1.Columns.Get(2).Width = 65.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(3).Width = 95.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = "得意先略名"
        Me.spd1_Sheet1.Columns.Get(4).Width = 140.0!
        Me.spd1_Sheet1.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Sheet1.Columns.Get(5).Width = 95.0!
        Me.spd1_Sheet1.Columns.Get(6).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(6).Width = 270.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = "規格・型番"
        Me.spd1_Sheet1.Columns.Get(7).Width = 94.0!
        Me.spd1_Sheet1.Columns.Get(8).Label = "予定数量"
        Me.spd1_Sheet1.Columns.Get(8).Width = 65.0!
        Me.spd1_Sheet1.Columns.Get(9).Label = "予定単価"
        Me.spd1_Sheet1.Columns.Get(9).Width = 82.0!
        Me.spd1_Sheet1.Columns.Get(10).Label = "予定金額"
        Me.spd1_Sheet1.Columns.Get(10).Width = 90.0!
        Me.spd1_Sheet1.Columns.Get(11).Label = "予定原単価"
        Me.spd1_Sheet1.Columns.Get(11).Width = 82.0!
        Me.spd1_Sheet1.Columns.Get(12).Label = "予定原価"
        Me.spd1_Sheet1.Columns.Get(12).Width = 90.0!
        Me.spd1_Sheet1.Columns.Get(13).Label = "備考"
        Me.spd1_Sheet1.Columns.Get(13).Width = 140.0!
        Me.spd1_Sheet1.Columns.Get(14).Label = "停止"
        Me.spd1_Sheet1.Columns.Get(14).Width = 49.0!
        Me.spd1_Sheet1.Columns.Get(C_DSN_COLS).Label = "売上No"
        Me.spd1_Sheet1.Columns.Get(C_DSN_COLS).Width = 65.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.FrozenColumnCount = 3
        Me.spd1_Sheet1.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Sheet1.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Sheet1.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        'Formulas and custom names must be saved with A1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ContractNoSheet
        '
        Me.ContractNoSheet.Reset()
        Me.ContractNoSheet.SheetName = "KykNo"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.ContractNoSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.ContractNoSheet.ColumnCount = 16
        Me.ContractNoSheet.RowCount = 1
        Me.ContractNoSheet.Cells.Get(0, 1).Value = "99999999A"
        Me.ContractNoSheet.Cells.Get(0, 2).Value = "9999/99/99"
        Me.ContractNoSheet.Cells.Get(0, 3).Value = "XXXXQXXXXQXXX"
        Me.ContractNoSheet.Cells.Get(0, 4).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ContractNoSheet.Cells.Get(0, 5).Value = "XXXXQXXXXQXXX"
        Me.ContractNoSheet.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.ContractNoSheet.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ContractNoSheet.Cells.Get(0, 8).Value = 99999999999L
        Me.ContractNoSheet.Cells.Get(0, 9).Value = 99999999999L
        Me.ContractNoSheet.Cells.Get(0, 10).Value = 99999999999L
        Me.ContractNoSheet.Cells.Get(0, 11).Value = 99999999999L
        Me.ContractNoSheet.Cells.Get(0, 12).Value = 99999999999L
        Me.ContractNoSheet.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ContractNoSheet.Cells.Get(0, C_DSN_COLS).Value = "99999999A"
        Me.ContractNoSheet.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.ColumnFooter.DefaultStyle.Locked = False
        Me.ContractNoSheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.ContractNoSheet.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.ContractNoSheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.ContractNoSheet.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 0).Value = "契約ﾃﾞｰﾀNo"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 1).Value = "契約No"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 2).Value = "予定売上日"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 3).Value = "得意先ｺｰﾄﾞ"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 4).Value = "得意先略名"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 8).Value = "予定数量"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 9).Value = "予定単価"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 10).Value = "予定金額"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 11).Value = "予定原単価"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 12).Value = "予定原価"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 13).Value = "備考"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, 14).Value = "停止"
        Me.ContractNoSheet.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "売上No"
        Me.ContractNoSheet.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ContractNoSheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ContractNoSheet.ColumnHeader.DefaultStyle.Locked = False
        Me.ContractNoSheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ContractNoSheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.ContractNoSheet.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.Columns.Get(0).Label = "契約ﾃﾞｰﾀNo"
        Me.ContractNoSheet.Columns.Get(0).Width = 82.0!
        Me.ContractNoSheet.Columns.Get(1).Label = "契約No"
        Me.ContractNoSheet.Columns.Get(1).Width = 65.0!
        Me.ContractNoSheet.Columns.Get(2).Label = "予定売上日"
        Me.ContractNoSheet.Columns.Get(2).Width = 82.0!
        Me.ContractNoSheet.Columns.Get(3).Label = "得意先ｺｰﾄﾞ"
        Me.ContractNoSheet.Columns.Get(3).Width = 95.0!
        Me.ContractNoSheet.Columns.Get(4).Label = "得意先略名"
        Me.ContractNoSheet.Columns.Get(4).Width = 140.0!
        Me.ContractNoSheet.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.ContractNoSheet.Columns.Get(5).Width = 95.0!
        Me.ContractNoSheet.Columns.Get(6).Label = "品名"
        Me.ContractNoSheet.Columns.Get(6).Width = 270.0!
        Me.ContractNoSheet.Columns.Get(7).Label = "規格・型番"
        Me.ContractNoSheet.Columns.Get(7).Width = 94.0!
        Me.ContractNoSheet.Columns.Get(8).Label = "予定数量"
        Me.ContractNoSheet.Columns.Get(8).Width = 65.0!
        Me.ContractNoSheet.Columns.Get(9).Label = "予定単価"
        Me.ContractNoSheet.Columns.Get(9).Width = 82.0!
        Me.ContractNoSheet.Columns.Get(10).Label = "予定金額"
        Me.ContractNoSheet.Columns.Get(10).Width = 90.0!
        Me.ContractNoSheet.Columns.Get(11).Label = "予定原単価"
        Me.ContractNoSheet.Columns.Get(11).Width = 82.0!
        Me.ContractNoSheet.Columns.Get(12).Label = "予定原価"
        Me.ContractNoSheet.Columns.Get(12).Width = 90.0!
        Me.ContractNoSheet.Columns.Get(13).Label = "備考"
        Me.ContractNoSheet.Columns.Get(13).Width = 140.0!
        Me.ContractNoSheet.Columns.Get(14).Label = "停止"
        Me.ContractNoSheet.Columns.Get(14).Width = 49.0!
        Me.ContractNoSheet.Columns.Get(C_DSN_COLS).Label = "売上No"
        Me.ContractNoSheet.Columns.Get(C_DSN_COLS).Width = 65.0!
        Me.ContractNoSheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.ContractNoSheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ContractNoSheet.DefaultStyle.Locked = False
        Me.ContractNoSheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.ContractNoSheet.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.FilterBar.DefaultStyle.Locked = False
        Me.ContractNoSheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.ContractNoSheet.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.ContractNoSheet.FilterBarHeaderStyle.Locked = False
        Me.ContractNoSheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.ContractNoSheet.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ContractNoSheet.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.FrozenColumnCount = 3
        Me.ContractNoSheet.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ContractNoSheet.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.Protect = True
        Me.ContractNoSheet.RowHeader.Columns.Default.Resizable = False
        Me.ContractNoSheet.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ContractNoSheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ContractNoSheet.RowHeader.DefaultStyle.Locked = False
        Me.ContractNoSheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ContractNoSheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.ContractNoSheet.SelectionForeColor = System.Drawing.Color.White
        Me.ContractNoSheet.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ContractNoSheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.ContractNoSheet.SheetCornerStyle.Locked = False
        Me.ContractNoSheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.ContractNoSheet.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.ContractNoSheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ContractNoSheet.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ContractNoSheet.VisualStyles = FarPoint.Win.VisualStyles.Off
        'Formulas and custom names must be saved with A1 reference style
        Me.ContractNoSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'spd1_Toksk
        '
        Me.spd1_Toksk.Reset()
        Me.spd1_Toksk.SheetName = "Toksk"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Toksk.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Toksk.ColumnCount = 16
        Me.spd1_Toksk.RowCount = 1
        Me.spd1_Toksk.ActiveColumnIndex = 2
        Me.spd1_Toksk.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.spd1_Toksk.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Toksk.Cells.Get(0, 3).Value = "9999/99/99"
        Me.spd1_Toksk.Cells.Get(0, 4).Value = "99999999A"
        Me.spd1_Toksk.Cells.Get(0, 5).Value = "XXXXQXXXXQXXX"
        Me.spd1_Toksk.Cells.Get(0, 6).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Toksk.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Toksk.Cells.Get(0, 8).Value = 99999999999L
        Me.spd1_Toksk.Cells.Get(0, 9).Value = 99999999999L
        Me.spd1_Toksk.Cells.Get(0, 10).Value = 99999999999L
        Me.spd1_Toksk.Cells.Get(0, 11).Value = 99999999999L
        Me.spd1_Toksk.Cells.Get(0, 12).Value = 99999999999L
        Me.spd1_Toksk.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Toksk.Cells.Get(0, C_DSN_COLS).Value = "99999999A"
        Me.spd1_Toksk.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Toksk.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Toksk.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Toksk.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Toksk.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 0).Value = "契約ﾃﾞｰﾀNo"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 1).Value = "得意先ｺｰﾄﾞ"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 3).Value = "予定売上日"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 4).Value = "契約No"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 5).Value = "商品ｺｰﾄﾞ"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 6).Value = "品名"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 7).Value = "規格・型番"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 8).Value = "予定数量"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 9).Value = "予定単価"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 10).Value = "予定金額"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 11).Value = "予定原単価"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 12).Value = "予定原価"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 13).Value = "備考"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, 14).Value = "停止"
        Me.spd1_Toksk.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "売上No"
        Me.spd1_Toksk.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Toksk.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Toksk.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Toksk.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Toksk.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Toksk.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.Columns.Get(0).Label = "契約ﾃﾞｰﾀNo"
        Me.spd1_Toksk.Columns.Get(0).Width = 82.0!
        Me.spd1_Toksk.Columns.Get(1).Label = "得意先ｺｰﾄﾞ"
        Me.spd1_Toksk.Columns.Get(1).Width = 95.0!
        Me.spd1_Toksk.Columns.Get(2).Label = "得意先略名"
        Me.spd1_Toksk.Columns.Get(2).Width = 140.0!
        Me.spd1_Toksk.Columns.Get(3).Label = "予定売上日"
        Me.spd1_Toksk.Columns.Get(3).Width = 82.0!
        Me.spd1_Toksk.Columns.Get(4).Label = "契約No"
        Me.spd1_Toksk.Columns.Get(4).Width = 65.0!
        Me.spd1_Toksk.Columns.Get(5).Label = "商品ｺｰﾄﾞ"
        Me.spd1_Toksk.Columns.Get(5).Width = 95.0!
        Me.spd1_Toksk.Columns.Get(6).Label = "品名"
        Me.spd1_Toksk.Columns.Get(6).Width = 270.0!
        Me.spd1_Toksk.Columns.Get(7).Label = "規格・型番"
        Me.spd1_Toksk.Columns.Get(7).Width = 94.0!
        Me.spd1_Toksk.Columns.Get(8).Label = "予定数量"
        Me.spd1_Toksk.Columns.Get(8).Width = 65.0!
        Me.spd1_Toksk.Columns.Get(9).Label = "予定単価"
        Me.spd1_Toksk.Columns.Get(9).Width = 82.0!
        Me.spd1_Toksk.Columns.Get(10).Label = "予定金額"
        Me.spd1_Toksk.Columns.Get(10).Width = 90.0!
        Me.spd1_Toksk.Columns.Get(11).Label = "予定原単価"
        Me.spd1_Toksk.Columns.Get(11).Width = 82.0!
        Me.spd1_Toksk.Columns.Get(12).Label = "予定原価"
        Me.spd1_Toksk.Columns.Get(12).Width = 90.0!
        Me.spd1_Toksk.Columns.Get(13).Label = "備考"
        Me.spd1_Toksk.Columns.Get(13).Width = 140.0!
        Me.spd1_Toksk.Columns.Get(14).Label = "停止"
        Me.spd1_Toksk.Columns.Get(14).Width = 49.0!
        Me.spd1_Toksk.Columns.Get(C_DSN_COLS).Label = "売上No"
        Me.spd1_Toksk.Columns.Get(C_DSN_COLS).Width = 65.0!
        Me.spd1_Toksk.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Toksk.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Toksk.DefaultStyle.Locked = False
        Me.spd1_Toksk.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Toksk.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Toksk.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Toksk.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Toksk.FilterBarHeaderStyle.Locked = False
        Me.spd1_Toksk.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Toksk.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Toksk.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.FrozenColumnCount = 3
        Me.spd1_Toksk.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.spd1_Toksk.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.Protect = True
        Me.spd1_Toksk.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Toksk.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Toksk.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Toksk.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Toksk.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Toksk.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.spd1_Toksk.SelectionForeColor = System.Drawing.Color.White
        Me.spd1_Toksk.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Toksk.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Toksk.SheetCornerStyle.Locked = False
        Me.spd1_Toksk.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Toksk.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Toksk.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Toksk.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.spd1_Toksk.VisualStyles = FarPoint.Win.VisualStyles.Off
        'Formulas and custom names must be saved with A1 reference style
        Me.spd1_Toksk.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'ProductSheet
        '
        Me.ProductSheet.Reset()
        Me.ProductSheet.SheetName = "Hin"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.ProductSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.ProductSheet.ColumnCount = 16
        Me.ProductSheet.RowCount = 1
        Me.ProductSheet.Cells.Get(0, 1).Value = "XXXXQXXXXQXXX"
        Me.ProductSheet.Cells.Get(0, 2).Value = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductSheet.Cells.Get(0, 3).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductSheet.Cells.Get(0, 4).Value = "9999/99/99"
        Me.ProductSheet.Cells.Get(0, 5).Value = "99999999A"
        Me.ProductSheet.Cells.Get(0, 6).Value = "XXXXQXXXXQXXX"
        Me.ProductSheet.Cells.Get(0, 7).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductSheet.Cells.Get(0, 8).Value = 99999999999L
        Me.ProductSheet.Cells.Get(0, 9).Value = 99999999999L
        Me.ProductSheet.Cells.Get(0, 10).Value = 99999999999L
        Me.ProductSheet.Cells.Get(0, 11).Value = 99999999999L
        Me.ProductSheet.Cells.Get(0, 12).Value = 99999999999L
        Me.ProductSheet.Cells.Get(0, 13).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.ProductSheet.Cells.Get(0, C_DSN_COLS).Value = "99999999A"
        Me.ProductSheet.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.ProductSheet.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.ProductSheet.ColumnFooter.DefaultStyle.Locked = False
        Me.ProductSheet.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.ProductSheet.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.ColumnFooter.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.ColumnFooter.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.ColumnFooterSheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.ProductSheet.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.ProductSheet.ColumnFooterSheetCornerStyle.Locked = False
        Me.ProductSheet.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.ProductSheet.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.ColumnFooterSheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 0).Value = "契約ﾃﾞｰﾀNo"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 1).Value = "商品ｺｰﾄﾞ"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 2).Value = "品名"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 3).Value = "規格・型番"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 4).Value = "予定売上日"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 5).Value = "契約No"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 6).Value = "得意先ｺｰﾄﾞ"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 7).Value = "得意先略名"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 8).Value = "予定数量"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 9).Value = "予定単価"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 10).Value = "予定金額"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 11).Value = "予定原単価"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 12).Value = "予定原価"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 13).Value = "備考"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, 14).Value = "停止"
        Me.ProductSheet.ColumnHeader.Cells.Get(0, C_DSN_COLS).Value = "売上No"
        Me.ProductSheet.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ProductSheet.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ProductSheet.ColumnHeader.DefaultStyle.Locked = False
        Me.ProductSheet.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ProductSheet.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.ColumnHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.ProductSheet.ColumnHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.Columns.Get(0).Label = "契約ﾃﾞｰﾀNo"
        Me.ProductSheet.Columns.Get(0).Width = 82.0!
        Me.ProductSheet.Columns.Get(1).Label = "商品ｺｰﾄﾞ"
        Me.ProductSheet.Columns.Get(1).Width = 95.0!
        Me.ProductSheet.Columns.Get(2).Label = "品名"
        Me.ProductSheet.Columns.Get(2).Width = 270.0!
        Me.ProductSheet.Columns.Get(3).Label = "規格・型番"
        Me.ProductSheet.Columns.Get(3).Width = 94.0!
        Me.ProductSheet.Columns.Get(4).Label = "予定売上日"
        Me.ProductSheet.Columns.Get(4).Width = 82.0!
        Me.ProductSheet.Columns.Get(5).Label = "契約No"
        Me.ProductSheet.Columns.Get(5).Width = 65.0!
        Me.ProductSheet.Columns.Get(6).Label = "得意先ｺｰﾄﾞ"
        Me.ProductSheet.Columns.Get(6).Width = 95.0!
        Me.ProductSheet.Columns.Get(7).Label = "得意先略名"
        Me.ProductSheet.Columns.Get(7).Width = 140.0!
        Me.ProductSheet.Columns.Get(8).Label = "予定数量"
        Me.ProductSheet.Columns.Get(8).Width = 65.0!
        Me.ProductSheet.Columns.Get(9).Label = "予定単価"
        Me.ProductSheet.Columns.Get(9).Width = 82.0!
        Me.ProductSheet.Columns.Get(10).Label = "予定金額"
        Me.ProductSheet.Columns.Get(10).Width = 90.0!
        Me.ProductSheet.Columns.Get(11).Label = "予定原単価"
        Me.ProductSheet.Columns.Get(11).Width = 82.0!
        Me.ProductSheet.Columns.Get(12).Label = "予定原価"
        Me.ProductSheet.Columns.Get(12).Width = 90.0!
        Me.ProductSheet.Columns.Get(13).Label = "備考"
        Me.ProductSheet.Columns.Get(13).Width = 140.0!
        Me.ProductSheet.Columns.Get(14).Label = "停止"
        Me.ProductSheet.Columns.Get(14).Width = 49.0!
        Me.ProductSheet.Columns.Get(C_DSN_COLS).Label = "売上No"
        Me.ProductSheet.Columns.Get(C_DSN_COLS).Width = 65.0!
        Me.ProductSheet.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.ProductSheet.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ProductSheet.DefaultStyle.Locked = False
        Me.ProductSheet.DefaultStyle.Parent = "DataAreaDefault"
        Me.ProductSheet.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.ProductSheet.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.ProductSheet.FilterBar.DefaultStyle.Locked = False
        Me.ProductSheet.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.ProductSheet.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.FilterBar.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.FilterBar.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.FilterBarHeaderHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.ProductSheet.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.ProductSheet.FilterBarHeaderStyle.Locked = False
        Me.ProductSheet.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.ProductSheet.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.ProductSheet.FilterBarHeaderVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.FrozenColumnCount = 3
        Me.ProductSheet.GrayAreaBackColor = System.Drawing.SystemColors.AppWorkspace
        Me.ProductSheet.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.Protect = True
        Me.ProductSheet.RowHeader.Columns.Default.Resizable = False
        Me.ProductSheet.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ProductSheet.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.ProductSheet.RowHeader.DefaultStyle.Locked = False
        Me.ProductSheet.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.ProductSheet.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.RowHeader.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.RowHeader.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.SelectionBackColor = System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer))
        Me.ProductSheet.SelectionForeColor = System.Drawing.Color.White
        Me.ProductSheet.SheetCornerHorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.ProductSheet.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.ProductSheet.SheetCornerStyle.Locked = False
        Me.ProductSheet.SheetCornerStyle.Parent = "HeaderDefault"
        Me.ProductSheet.SheetCornerStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.ProductSheet.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.ProductSheet.SheetCornerVerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.VerticalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.Flat, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)))
        Me.ProductSheet.VisualStyles = FarPoint.Win.VisualStyles.Off
        'Formulas and custom names must be saved with A1 reference style
        Me.ProductSheet.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = Nothing
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Location = New System.Drawing.Point(12, 69)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(89, 19)
        Me.Label9.TabIndex = 21
        Me.Label9.Text = "伝票事業所"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'BusinessComboBox
        '
        Me.BusinessComboBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.BusinessComboBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessComboBox.DropDown.AllowResize = False
        Me.BusinessComboBox.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.BusinessComboBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.BusinessComboBox.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.BusinessComboBox.ListHeaderPane.Visible = False
        Me.BusinessComboBox.Location = New System.Drawing.Point(101, 69)
        Me.BusinessComboBox.Name = "BusinessComboBox"
        Me.BusinessComboBox.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.BusinessComboBox.Size = New System.Drawing.Size(126, 19)
        Me.BusinessComboBox.TabIndex = 5
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(427, 69)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(89, 19)
        Me.Label15.TabIndex = 24
        Me.Label15.Text = "伝票担当者"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.AutoSize = True
        Me.lblTanRm.Location = New System.Drawing.Point(580, 72)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTanRm.TabIndex = 25
        Me.lblTanRm.Text = "担当略名"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(517, 69)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.orgInvalidCdClear = True
        Me.txtTanCd.orgLabelNm1 = Nothing
        Me.txtTanCd.orgLabelNm2 = Nothing
        Me.txtTanCd.orgLabelRm = Me.lblTanRm
        Me.txtTanCd.orgNeedKeyDownSansyo = True
        Me.txtTanCd.orgNeedValidCheck = True
        Me.txtTanCd.orgNeedZaikoYou = False
        Me.txtTanCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTanCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tanto
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 6
        Me.txtTanCd.Text = "1234"
        '
        'RegularSalesScheduleForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Name = "RegularSalesScheduleForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.Panel1.ResumeLayout(False)
        Me.Panel1.PerformLayout()
        CType(Me.ContractNoToBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContractNoFromBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriYmTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtUriYmFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PrintTargetComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.SalesPlanSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ContractNoSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Toksk, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ProductSheet, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.BusinessComboBox, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

End Class
