<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_LU44_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナーで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container
        Dim CultureInfo1 As System.Globalization.CultureInfo = New System.Globalization.CultureInfo("ja-JP", False)
        Dim ComplexBorder1 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None))
        Dim ComplexBorder2 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder3 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder4 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None, System.Drawing.Color.Gray), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder5 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder6 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder7 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ComplexBorder8 As FarPoint.Win.ComplexBorder = New FarPoint.Win.ComplexBorder(New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.None), New FarPoint.Win.ComplexBorderSide(FarPoint.Win.ComplexBorderSideStyle.ThinLine, System.Drawing.Color.Gray))
        Dim ctInputUri_3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ctInputSir_3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ctInputNyk_3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Dim ctInputSha_3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType
        Me.pnlHeader = New System.Windows.Forms.Panel
        Me.btnSyosai = New System.Windows.Forms.Button
        Me.btnSearch = New System.Windows.Forms.Button
        Me.pnlTorihiki = New System.Windows.Forms.Panel
        Me.radTorihikiMae = New Ctl_ColorRadio
        Me.radTorihikiAll = New Ctl_ColorRadio
        Me.radTorihikiKake = New Ctl_ColorRadio
        Me.radTorihikiCash = New Ctl_ColorRadio
        Me.Label5 = New System.Windows.Forms.Label
        Me.cboJigyou = New Ctl_GcColorCombo(Me.components)
        Me.lblDenJigyo = New System.Windows.Forms.Label
        Me.txtDenYmd_T = New Ctl_GcColorDate(Me.components)
        Me.txtDenYmd_F = New Ctl_GcColorDate(Me.components)
        Me.chkPreview = New Ctl_ColorCheck
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label1 = New System.Windows.Forms.Label
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.XlsxReport1 = New AdvanceSoftware.VBReport7.Xlsx.XlsxReport(Me.components)
        Me.spd1 = New FarPoint.Win.Spread.FpSpread
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlHeader.SuspendLayout()
        Me.pnlTorihiki.SuspendLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 531)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 9
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.TabIndex = 10
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 16
        '
        'btnF7
        '
        Me.btnF7.TabIndex = 11
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.TabIndex = 15
        Me.btnF11.Text = "エクセル"
        '
        'btnF8
        '
        Me.btnF8.TabIndex = 12
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.TabIndex = 14
        Me.btnF10.Text = "印刷"
        '
        'btnF9
        '
        Me.btnF9.TabIndex = 13
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "取引日計表"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.spd1)
        Me.pnl1.Controls.Add(Me.pnlHeader)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 497)
        '
        'pnlHeader
        '
        Me.pnlHeader.Controls.Add(Me.btnSyosai)
        Me.pnlHeader.Controls.Add(Me.btnSearch)
        Me.pnlHeader.Controls.Add(Me.pnlTorihiki)
        Me.pnlHeader.Controls.Add(Me.Label5)
        Me.pnlHeader.Controls.Add(Me.cboJigyou)
        Me.pnlHeader.Controls.Add(Me.lblDenJigyo)
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_T)
        Me.pnlHeader.Controls.Add(Me.txtDenYmd_F)
        Me.pnlHeader.Controls.Add(Me.chkPreview)
        Me.pnlHeader.Controls.Add(Me.Label3)
        Me.pnlHeader.Controls.Add(Me.Label6)
        Me.pnlHeader.Controls.Add(Me.Label1)
        Me.pnlHeader.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHeader.Location = New System.Drawing.Point(0, 0)
        Me.pnlHeader.Name = "pnlHeader"
        Me.pnlHeader.Size = New System.Drawing.Size(788, 121)
        Me.pnlHeader.TabIndex = 0
        '
        'btnSyosai
        '
        Me.btnSyosai.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSyosai.ForeColor = System.Drawing.Color.White
        Me.btnSyosai.Location = New System.Drawing.Point(663, 88)
        Me.btnSyosai.Name = "btnSyosai"
        Me.btnSyosai.Size = New System.Drawing.Size(100, 27)
        Me.btnSyosai.TabIndex = 39
        Me.btnSyosai.Text = "詳細設定(&S)"
        Me.btnSyosai.UseVisualStyleBackColor = False
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(557, 88)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 38
        Me.btnSearch.Text = "集計(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'pnlTorihiki
        '
        Me.pnlTorihiki.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiMae)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiAll)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiKake)
        Me.pnlTorihiki.Controls.Add(Me.radTorihikiCash)
        Me.pnlTorihiki.Location = New System.Drawing.Point(123, 69)
        Me.pnlTorihiki.Name = "pnlTorihiki"
        Me.pnlTorihiki.Size = New System.Drawing.Size(264, 19)
        Me.pnlTorihiki.TabIndex = 4
        '
        'radTorihikiMae
        '
        Me.radTorihikiMae.AutoSize = True
        Me.radTorihikiMae.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiMae.Location = New System.Drawing.Point(195, 1)
        Me.radTorihikiMae.Name = "radTorihikiMae"
        Me.radTorihikiMae.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiMae.TabIndex = 3
        Me.radTorihikiMae.Text = "前受"
        Me.radTorihikiMae.UseVisualStyleBackColor = False
        '
        'radTorihikiAll
        '
        Me.radTorihikiAll.AutoSize = True
        Me.radTorihikiAll.Checked = True
        Me.radTorihikiAll.Location = New System.Drawing.Point(11, 1)
        Me.radTorihikiAll.Name = "radTorihikiAll"
        Me.radTorihikiAll.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiAll.TabIndex = 0
        Me.radTorihikiAll.TabStop = True
        Me.radTorihikiAll.Text = "全て"
        Me.radTorihikiAll.UseVisualStyleBackColor = True
        '
        'radTorihikiKake
        '
        Me.radTorihikiKake.AutoSize = True
        Me.radTorihikiKake.Location = New System.Drawing.Point(77, 1)
        Me.radTorihikiKake.Name = "radTorihikiKake"
        Me.radTorihikiKake.Size = New System.Drawing.Size(39, 17)
        Me.radTorihikiKake.TabIndex = 1
        Me.radTorihikiKake.Text = "掛"
        Me.radTorihikiKake.UseVisualStyleBackColor = True
        '
        'radTorihikiCash
        '
        Me.radTorihikiCash.AutoSize = True
        Me.radTorihikiCash.ForeColor = System.Drawing.Color.Black
        Me.radTorihikiCash.Location = New System.Drawing.Point(129, 1)
        Me.radTorihikiCash.Name = "radTorihikiCash"
        Me.radTorihikiCash.Size = New System.Drawing.Size(53, 17)
        Me.radTorihikiCash.TabIndex = 2
        Me.radTorihikiCash.Text = "現金"
        Me.radTorihikiCash.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(26, 69)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(96, 19)
        Me.Label5.TabIndex = 37
        Me.Label5.Text = "取引対象"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboJigyou
        '
        Me.cboJigyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboJigyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboJigyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.DisabledForeColor = System.Drawing.Color.Black
        Me.cboJigyou.DropDown.AllowResize = False
        Me.cboJigyou.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboJigyou.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboJigyou.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboJigyou.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboJigyou.ListHeaderPane.Visible = False
        Me.cboJigyou.Location = New System.Drawing.Point(123, 27)
        Me.cboJigyou.Name = "cboJigyou"
        Me.cboJigyou.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboJigyou.Size = New System.Drawing.Size(99, 19)
        Me.cboJigyou.TabIndex = 1
        '
        'lblDenJigyo
        '
        Me.lblDenJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenJigyo.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenJigyo.ForeColor = System.Drawing.Color.Black
        Me.lblDenJigyo.Location = New System.Drawing.Point(26, 27)
        Me.lblDenJigyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenJigyo.Name = "lblDenJigyo"
        Me.lblDenJigyo.Size = New System.Drawing.Size(96, 19)
        Me.lblDenJigyo.TabIndex = 13
        Me.lblDenJigyo.Text = "伝票の事業所"
        Me.lblDenJigyo.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd_T
        '
        Me.txtDenYmd_T.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd_T.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_T.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_T.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_T.Location = New System.Drawing.Point(255, 48)
        Me.txtDenYmd_T.Name = "txtDenYmd_T"
        Me.txtDenYmd_T.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DefaultValue
        Me.txtDenYmd_T.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_T.orgMinValue = "0001/01/01"
        Me.txtDenYmd_T.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_T.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmd_T.Spin.AllowSpin = False
        Me.txtDenYmd_T.TabIndex = 3
        Me.txtDenYmd_T.Value = New Date(2010, 7, 8, 18, 26, 20, 0)
        '
        'txtDenYmd_F
        '
        Me.txtDenYmd_F.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtDenYmd_F.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd_F.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd_F.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd_F.Location = New System.Drawing.Point(123, 48)
        Me.txtDenYmd_F.Name = "txtDenYmd_F"
        Me.txtDenYmd_F.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.DefaultValue
        Me.txtDenYmd_F.orgMaxValue = "9999/12/31"
        Me.txtDenYmd_F.orgMinValue = "0001/01/01"
        Me.txtDenYmd_F.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd_F.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmd_F.Spin.AllowSpin = False
        Me.txtDenYmd_F.TabIndex = 2
        Me.txtDenYmd_F.Value = New Date(2010, 7, 8, 18, 26, 21, 0)
        '
        'chkPreview
        '
        Me.chkPreview.AutoSize = True
        Me.chkPreview.Location = New System.Drawing.Point(29, 94)
        Me.chkPreview.Name = "chkPreview"
        Me.chkPreview.Size = New System.Drawing.Size(152, 17)
        Me.chkPreview.TabIndex = 7
        Me.chkPreview.Text = "印刷プレビューあり"
        Me.chkPreview.UseVisualStyleBackColor = True
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(26, 48)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(96, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "伝票日付"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(228, 51)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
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
        'XlsxReport1
        '
        Me.XlsxReport1.TemporaryPath = ""
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Sheet1, Row 0, Column 0, * 取引金額合計 *"
        Me.spd1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.Location = New System.Drawing.Point(0, 121)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.spd1.Size = New System.Drawing.Size(788, 372)
        Me.spd1.TabIndex = 1
        Me.spd1.TabStrip.ActiveSheetTab.BackColor = System.Drawing.Color.White
        Me.spd1.TabStrip.ActiveSheetTab.ForeColor = System.Drawing.Color.Black
        Me.spd1.TabStrip.DefaultSheetTab.BackColor = System.Drawing.Color.FromArgb(CType(CType(188, Byte), Integer), CType(CType(248, Byte), Integer), CType(CType(233, Byte), Integer))
        Me.spd1.SetActiveViewport(0, 1, 0)
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 10
        Me.spd1_Sheet1.ColumnHeader.RowCount = 3
        Me.spd1_Sheet1.RowCount = 2
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 0).Border = ComplexBorder1
        Me.spd1_Sheet1.Cells.Get(0, 0).Value = "* 取引金額合計 *"
        Me.spd1_Sheet1.Cells.Get(0, 1).Border = ComplexBorder2
        Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 1).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = CType(99999999999, Long)
        Me.spd1_Sheet1.Cells.Get(0, 2).Border = ComplexBorder3
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "現金"
        Me.spd1_Sheet1.Cells.Get(0, 3).Border = ComplexBorder4
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 3).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = CType(99999999999, Long)
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "掛仕入"
        Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 5).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = CType(99999999999, Long)
        Me.spd1_Sheet1.Cells.Get(0, 6).Locked = False
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "現金"
        Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 7).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 7).Value = CType(99999999999, Long)
        Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 8).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = "棚卸調整入庫"
        Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatInfo = CType(CultureInfo1.NumberFormat.Clone, System.Globalization.NumberFormatInfo)
        CType(Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatInfo, System.Globalization.NumberFormatInfo).NumberDecimalDigits = 0
        Me.spd1_Sheet1.Cells.Get(0, 9).ParseFormatString = "n"
        Me.spd1_Sheet1.Cells.Get(0, 9).Value = CType(99999999999, Long)
        Me.spd1_Sheet1.Cells.Get(1, 0).Border = ComplexBorder5
        Me.spd1_Sheet1.Cells.Get(1, 1).Border = ComplexBorder6
        Me.spd1_Sheet1.Cells.Get(1, 2).Border = ComplexBorder7
        Me.spd1_Sheet1.Cells.Get(1, 3).Border = ComplexBorder8
        Me.spd1_Sheet1.Cells.Get(1, 6).Locked = False
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "売  上"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "支払先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "入  金"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "仕  入"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "支  払"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).ColumnSpan = 2
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "入 出 庫 ・ 生 産"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 0).Value = "取引区分名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 1).Value = "取引金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 2).Value = "取引区分名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 3).Value = "取引金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).Value = "取引区分名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.General
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 5).Value = "取引金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 6).Value = "取引区分名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 7).Value = "取引金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 8).Value = "取引区分名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(1, 9).Value = "取引金額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 0).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 1).Value = "消費税"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 2).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 3).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 4).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 5).Value = "消費税"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 6).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 7).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 8).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(2, 9).Value = " "
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 18.0!
        Me.spd1_Sheet1.Columns.Get(0).CellType = ctInputUri_3
        Me.spd1_Sheet1.Columns.Get(0).Label = " "
        Me.spd1_Sheet1.Columns.Get(0).Locked = False
        Me.spd1_Sheet1.Columns.Get(0).Width = 124.0!
        Me.spd1_Sheet1.Columns.Get(1).Label = "消費税"
        Me.spd1_Sheet1.Columns.Get(1).Width = 100.0!
        Me.spd1_Sheet1.Columns.Get(2).CellType = ctInputSir_3
        Me.spd1_Sheet1.Columns.Get(2).Label = " "
        Me.spd1_Sheet1.Columns.Get(2).Locked = False
        Me.spd1_Sheet1.Columns.Get(2).Width = 124.0!
        Me.spd1_Sheet1.Columns.Get(3).Label = " "
        Me.spd1_Sheet1.Columns.Get(3).Width = 100.0!
        Me.spd1_Sheet1.Columns.Get(4).Label = " "
        Me.spd1_Sheet1.Columns.Get(4).Width = 124.0!
        Me.spd1_Sheet1.Columns.Get(5).Label = "消費税"
        Me.spd1_Sheet1.Columns.Get(5).Width = 100.0!
        Me.spd1_Sheet1.Columns.Get(6).CellType = ctInputNyk_3
        Me.spd1_Sheet1.Columns.Get(6).Label = " "
        Me.spd1_Sheet1.Columns.Get(6).Locked = False
        Me.spd1_Sheet1.Columns.Get(6).Width = 124.0!
        Me.spd1_Sheet1.Columns.Get(7).Label = " "
        Me.spd1_Sheet1.Columns.Get(7).Width = 100.0!
        Me.spd1_Sheet1.Columns.Get(8).CellType = ctInputSha_3
        Me.spd1_Sheet1.Columns.Get(8).Label = " "
        Me.spd1_Sheet1.Columns.Get(8).Locked = False
        Me.spd1_Sheet1.Columns.Get(8).Width = 127.0!
        Me.spd1_Sheet1.Columns.Get(9).Label = " "
        Me.spd1_Sheet1.Columns.Get(9).Width = 100.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FrozenTrailingRowCount = 4
        Me.spd1_Sheet1.HorizontalGridLine = New FarPoint.Win.Spread.GridLine(FarPoint.Win.Spread.GridLineType.None)
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Visible = False
        Me.spd1_Sheet1.Rows.Default.Height = 19.0!
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'FRM_LU44_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 573)
        Me.Name = "FRM_LU44_001"
        Me.Text = "取引日計表 FRM_LU44_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.pnlHeader.ResumeLayout(False)
        Me.pnlHeader.PerformLayout()
        Me.pnlTorihiki.ResumeLayout(False)
        Me.pnlTorihiki.PerformLayout()
        CType(Me.cboJigyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_T, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd_F, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents pnlHeader As System.Windows.Forms.Panel
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents chkPreview As Ctl_ColorCheck
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents txtDenYmd_T As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtDenYmd_F As MiteRio.Ctl_GcColorDate
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents cboJigyou As Ctl_GcColorCombo
    Friend WithEvents lblDenJigyo As System.Windows.Forms.Label
    Friend WithEvents XlsxReport1 As AdvanceSoftware.VBReport7.Xlsx.XlsxReport
    Friend WithEvents pnlTorihiki As System.Windows.Forms.Panel
    Friend WithEvents radTorihikiMae As Ctl_ColorRadio
    Friend WithEvents radTorihikiAll As Ctl_ColorRadio
    Friend WithEvents radTorihikiKake As Ctl_ColorRadio
    Friend WithEvents radTorihikiCash As Ctl_ColorRadio
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents spd1 As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnSyosai As System.Windows.Forms.Button
    Friend WithEvents btnSearch As System.Windows.Forms.Button

End Class
