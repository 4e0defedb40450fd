<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class RecurringSalesForm
    Inherits FRM_COM01_001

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
        Me.components = New System.ComponentModel.Container()
        Dim CellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CellType7 As FarPoint.Win.Spread.CellType.CurrencyCellType = New FarPoint.Win.Spread.CellType.CurrencyCellType()
        Dim CellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(RecurringSalesForm))
        Me.pnlJoken = New System.Windows.Forms.Panel()
        Me.pnlKykAddType = New System.Windows.Forms.Panel()
        Me.radKykUriType_MaeSeiq = New MiteRio.Ctl_ColorRadio()
        Me.radKykUriType_TeikiUri = New MiteRio.Ctl_ColorRadio()
        Me.lblTokskNm = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.lblToksk = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblEstDate = New System.Windows.Forms.Label()
        Me.txtKeijoYm = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSearch = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.ResultSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlJoken.SuspendLayout()
        Me.pnlKykAddType.SuspendLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeijoYm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF7
        '
        Me.btnF7.Text = ""
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = ""
        '
        'btnF10
        '
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "定期売上作成"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.ResultSpread)
        Me.pnl1.Controls.Add(Me.pnlJoken)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 490)
        '
        'pnlJoken
        '
        Me.pnlJoken.Controls.Add(Me.pnlKykAddType)
        Me.pnlJoken.Controls.Add(Me.lblTokskNm)
        Me.pnlJoken.Controls.Add(Me.txtTokskCd)
        Me.pnlJoken.Controls.Add(Me.lblToksk)
        Me.pnlJoken.Controls.Add(Me.Label2)
        Me.pnlJoken.Controls.Add(Me.lblEstDate)
        Me.pnlJoken.Controls.Add(Me.txtKeijoYm)
        Me.pnlJoken.Controls.Add(Me.btnSearch)
        Me.pnlJoken.Controls.Add(Me.Label1)
        Me.pnlJoken.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlJoken.Location = New System.Drawing.Point(0, 0)
        Me.pnlJoken.Name = "pnlJoken"
        Me.pnlJoken.Size = New System.Drawing.Size(788, 118)
        Me.pnlJoken.TabIndex = 0
        '
        'pnlKykAddType
        '
        Me.pnlKykAddType.BackColor = System.Drawing.Color.Transparent
        Me.pnlKykAddType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKykAddType.Controls.Add(Me.radKykUriType_MaeSeiq)
        Me.pnlKykAddType.Controls.Add(Me.radKykUriType_TeikiUri)
        Me.pnlKykAddType.Location = New System.Drawing.Point(537, 27)
        Me.pnlKykAddType.Name = "pnlKykAddType"
        Me.pnlKykAddType.Size = New System.Drawing.Size(200, 19)
        Me.pnlKykAddType.TabIndex = 3
        '
        'radKykUriType_MaeSeiq
        '
        Me.radKykUriType_MaeSeiq.AutoSize = True
        Me.radKykUriType_MaeSeiq.Location = New System.Drawing.Point(94, 0)
        Me.radKykUriType_MaeSeiq.Name = "radKykUriType_MaeSeiq"
        Me.radKykUriType_MaeSeiq.Size = New System.Drawing.Size(81, 17)
        Me.radKykUriType_MaeSeiq.TabIndex = 1
        Me.radKykUriType_MaeSeiq.Text = "前受請求"
        Me.radKykUriType_MaeSeiq.UseVisualStyleBackColor = True
        '
        'radKykUriType_TeikiUri
        '
        Me.radKykUriType_TeikiUri.AutoSize = True
        Me.radKykUriType_TeikiUri.Checked = True
        Me.radKykUriType_TeikiUri.Location = New System.Drawing.Point(4, 0)
        Me.radKykUriType_TeikiUri.Name = "radKykUriType_TeikiUri"
        Me.radKykUriType_TeikiUri.Size = New System.Drawing.Size(81, 17)
        Me.radKykUriType_TeikiUri.TabIndex = 0
        Me.radKykUriType_TeikiUri.TabStop = True
        Me.radKykUriType_TeikiUri.Text = "定期売上"
        Me.radKykUriType_TeikiUri.UseVisualStyleBackColor = True
        '
        'lblTokskNm
        '
        Me.lblTokskNm.AutoSize = True
        Me.lblTokskNm.Location = New System.Drawing.Point(250, 57)
        Me.lblTokskNm.Name = "lblTokskNm"
        Me.lblTokskNm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskNm.TabIndex = 43
        Me.lblTokskNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Narrow
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(117, 54)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.orgInvalidCdClear = True
        Me.txtTokskCd.orgLabelNm1 = Nothing
        Me.txtTokskCd.orgLabelNm2 = Nothing
        Me.txtTokskCd.orgLabelRm = Me.lblTokskNm
        Me.txtTokskCd.orgNeedKeyDownSansyo = True
        Me.txtTokskCd.orgNeedValidCheck = True
        Me.txtTokskCd.orgNeedZaikoYou = False
        Me.txtTokskCd.orgSiyoFlg = MiteRio.FK02.FK02Siyokbn.SiyoOn
        Me.txtTokskCd.orgTargetMaster = MiteRio.Ctl_GcCdBox.CdBoxMstType.Toksk
        Me.txtTokskCd.Size = New System.Drawing.Size(127, 19)
        Me.txtTokskCd.TabIndex = 1
        Me.txtTokskCd.Text = "XXXXXXXXXXXXXQ"
        '
        'lblToksk
        '
        Me.lblToksk.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk.ForeColor = System.Drawing.Color.Black
        Me.lblToksk.Location = New System.Drawing.Point(26, 54)
        Me.lblToksk.Name = "lblToksk"
        Me.lblToksk.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk.TabIndex = 45
        Me.lblToksk.Text = "得意先"
        Me.lblToksk.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(445, 27)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 40
        Me.Label2.Text = "計上形式"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblEstDate
        '
        Me.lblEstDate.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblEstDate.ForeColor = System.Drawing.Color.Black
        Me.lblEstDate.Location = New System.Drawing.Point(26, 27)
        Me.lblEstDate.Name = "lblEstDate"
        Me.lblEstDate.Size = New System.Drawing.Size(90, 19)
        Me.lblEstDate.TabIndex = 40
        Me.lblEstDate.Text = "計上月"
        Me.lblEstDate.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKeijoYm
        '
        Me.txtKeijoYm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtKeijoYm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKeijoYm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKeijoYm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKeijoYm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKeijoYm.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKeijoYm.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeijoYm.Location = New System.Drawing.Point(117, 27)
        Me.txtKeijoYm.Name = "txtKeijoYm"
        Me.txtKeijoYm.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.[Throw]
        Me.txtKeijoYm.orgMaxValue = "9999/12/31"
        Me.txtKeijoYm.orgMinValue = "0001/01/01"
        Me.txtKeijoYm.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKeijoYm.Size = New System.Drawing.Size(127, 19)
        Me.txtKeijoYm.Spin.AllowSpin = False
        Me.txtKeijoYm.TabIndex = 0
        Me.txtKeijoYm.Value = New Date(2010, 7, 5, 16, 45, 59, 0)
        '
        'btnSearch
        '
        Me.btnSearch.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSearch.ForeColor = System.Drawing.Color.White
        Me.btnSearch.Location = New System.Drawing.Point(637, 85)
        Me.btnSearch.Name = "btnSearch"
        Me.btnSearch.Size = New System.Drawing.Size(100, 27)
        Me.btnSearch.TabIndex = 2
        Me.btnSearch.Text = "検索(F1)"
        Me.btnSearch.UseVisualStyleBackColor = False
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(12, 10)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(63, 13)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "検索条件"
        '
        'ResultSpread
        '
        Me.ResultSpread.AccessibleDescription = "ResultSpread, Bnr, Row 0, Column 0"
        Me.ResultSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.ResultSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.ResultSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ResultSpread.Location = New System.Drawing.Point(0, 118)
        Me.ResultSpread.Name = "ResultSpread"
        Me.ResultSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.ResultSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Sheet1})
        Me.ResultSpread.Size = New System.Drawing.Size(788, 368)
        Me.ResultSpread.TabIndex = 2
        '
        'spd1_Sheet1
        '
        Me.spd1_Sheet1.Reset()
        Me.spd1_Sheet1.SheetName = "Bnr"
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Sheet1.ColumnCount = 9
        Me.spd1_Sheet1.RowCount = 10
        Me.spd1_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Sheet1.Cells.Get(0, 1).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(0, 2).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 3).Value = "ZZZZZZZZZ"
        Me.spd1_Sheet1.Cells.Get(0, 4).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(0, 5).Value = "ＫＫＫＫＫＫＫＫＫＱＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(0, 6).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(0, 8).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(3, 1).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(3, 2).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(3, 4).Value = "1234567890X1234"
        Me.spd1_Sheet1.Cells.Get(3, 5).Value = "ＫＫＫＫＫＫＫＫＫＱ"
        Me.spd1_Sheet1.Cells.Get(3, 6).Value = "9999/99/99"
        Me.spd1_Sheet1.Cells.Get(3, 8).Value = "1234567890X1234"
        Me.spd1_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "売上データNo"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "得意先コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "得意先略名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "契約No"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "商品コード"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "品名"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!)
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 6).Value = "今回売上日"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 7).Value = "今回売上額"
        Me.spd1_Sheet1.ColumnHeader.Cells.Get(0, 8).Value = "請求先コード"
        Me.spd1_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ColumnHeader.Rows.Get(0).Height = 29.0!
        Me.spd1_Sheet1.Columns.Get(1).CellType = CellType1
        Me.spd1_Sheet1.Columns.Get(1).Label = "得意先コード"
        Me.spd1_Sheet1.Columns.Get(1).Width = 111.0!
        Me.spd1_Sheet1.Columns.Get(2).CellType = CellType2
        Me.spd1_Sheet1.Columns.Get(2).Label = "得意先略名"
        Me.spd1_Sheet1.Columns.Get(2).Width = 151.0!
        Me.spd1_Sheet1.Columns.Get(3).CellType = CellType3
        Me.spd1_Sheet1.Columns.Get(3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Sheet1.Columns.Get(3).Label = "契約No"
        Me.spd1_Sheet1.Columns.Get(3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(3).Width = 66.0!
        Me.spd1_Sheet1.Columns.Get(4).CellType = CellType4
        Me.spd1_Sheet1.Columns.Get(4).Label = "商品コード"
        Me.spd1_Sheet1.Columns.Get(4).Width = 111.0!
        Me.spd1_Sheet1.Columns.Get(5).CellType = CellType5
        Me.spd1_Sheet1.Columns.Get(5).Label = "品名"
        Me.spd1_Sheet1.Columns.Get(5).Width = 274.0!
        Me.spd1_Sheet1.Columns.Get(6).CellType = CellType6
        Me.spd1_Sheet1.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Label = "今回売上日"
        Me.spd1_Sheet1.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(6).Width = 83.0!
        CellType7.DecimalPlaces = 0
        CellType7.ShowCurrencySymbol = False
        CellType7.ShowSeparator = True
        Me.spd1_Sheet1.Columns.Get(7).CellType = CellType7
        Me.spd1_Sheet1.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Sheet1.Columns.Get(7).Label = "今回売上額"
        Me.spd1_Sheet1.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Sheet1.Columns.Get(7).Width = 90.0!
        Me.spd1_Sheet1.Columns.Get(8).CellType = CellType8
        Me.spd1_Sheet1.Columns.Get(8).Label = "請求先コード"
        Me.spd1_Sheet1.Columns.Get(8).Width = 111.0!
        Me.spd1_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.DefaultStyle.Locked = False
        Me.spd1_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Sheet1.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Sheet1.FilterBarHeaderStyle.Locked = False
        Me.spd1_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Sheet1.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Sheet1.Protect = True
        Me.spd1_Sheet1.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Columns.Get(0).Width = 42.0!
        Me.spd1_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Sheet1.SheetCornerStyle.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.spd1_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Sheet1.SheetCornerStyle.Locked = False
        Me.spd1_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'RecurringSalesForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 566)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.Name = "RecurringSalesForm"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.pnlJoken.ResumeLayout(False)
        Me.pnlJoken.PerformLayout()
        Me.pnlKykAddType.ResumeLayout(False)
        Me.pnlKykAddType.PerformLayout()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeijoYm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.ResultSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents pnlJoken As Panel
    Friend WithEvents Label1 As Label
    Friend WithEvents btnSearch As Button
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents ResultSpread As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spd1_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblEstDate As Label
    Friend WithEvents txtKeijoYm As Ctl_GcColorDate
    Friend WithEvents lblTokskNm As Label
    Friend WithEvents txtTokskCd As Ctl_GcCdBox
    Friend WithEvents lblToksk As Label
    Friend WithEvents pnlKykAddType As Panel
    Friend WithEvents radKykUriType_MaeSeiq As Ctl_ColorRadio
    Friend WithEvents radKykUriType_TeikiUri As Ctl_ColorRadio
    Friend WithEvents Label2 As Label
End Class
