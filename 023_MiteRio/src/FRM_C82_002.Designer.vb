Partial Class FRM_C82_002
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_C82_002))
        Me.tlpFoot = New System.Windows.Forms.TableLayoutPanel()
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnlTitle = New System.Windows.Forms.Panel()
        Me.Ani_ProgressRev1 = New Ani_ProgressRev()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.grpKmk = New System.Windows.Forms.GroupBox()
        Me.pnlKmk = New System.Windows.Forms.Panel()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtKasiJigyo = New Ctl_GcColorText(Me.components)
        Me.txtKasiZeiKbn = New Ctl_GcColorText(Me.components)
        Me.txtKasiGak = New Ctl_GcColorText(Me.components)
        Me.txtKariZeiKbn = New Ctl_GcColorText(Me.components)
        Me.txtKariGak = New Ctl_GcColorText(Me.components)
        Me.txtKasiBmnCd = New Ctl_GcColorText(Me.components)
        Me.txtKasiBunKmkCd2 = New Ctl_GcColorText(Me.components)
        Me.txtKasiBunKmkCd1 = New Ctl_GcColorText(Me.components)
        Me.txtKasiHjoCd = New Ctl_GcColorText(Me.components)
        Me.txtKasiKmkCd = New Ctl_GcColorText(Me.components)
        Me.lblKasiBunKmk_SubTitle2 = New System.Windows.Forms.Label()
        Me.lblKasiBunKmk_SubTitle1 = New System.Windows.Forms.Label()
        Me.chkKasiBunFl = New Ctl_ColorCheck()
        Me.chkKasiBmnFl = New Ctl_ColorCheck()
        Me.chkKasiHjoFl = New Ctl_ColorCheck()
        Me.txtKariBmnCd = New Ctl_GcColorText(Me.components)
        Me.txtKariBunKmkCd2 = New Ctl_GcColorText(Me.components)
        Me.txtKariBunKmkCd1 = New Ctl_GcColorText(Me.components)
        Me.txtKariHjoCd = New Ctl_GcColorText(Me.components)
        Me.txtKariKmkCd = New Ctl_GcColorText(Me.components)
        Me.cboKessanFl = New Ctl_GcColorCombo(Me.components)
        Me.lblKariBunKmk_SubTitle2 = New System.Windows.Forms.Label()
        Me.lblKariBunKmk_SubTitle1 = New System.Windows.Forms.Label()
        Me.lblKasiBunKmk_Title = New System.Windows.Forms.Label()
        Me.chkKariBunFl = New Ctl_ColorCheck()
        Me.lblKariHjo_Title = New System.Windows.Forms.Label()
        Me.txtKasiZeiKeisan = New Ctl_GcColorText(Me.components)
        Me.txtKasiZei = New Ctl_GcColorText(Me.components)
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblKasiHjo_Title = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.txtKariJigyo = New Ctl_GcColorText(Me.components)
        Me.txtTekiyou = New Ctl_GcColorText(Me.components)
        Me.txtKariZeiKeisan = New Ctl_GcColorText(Me.components)
        Me.txtKariZei = New Ctl_GcColorText(Me.components)
        Me.chkKariBmnFl = New Ctl_ColorCheck()
        Me.chkKariHjoFl = New Ctl_ColorCheck()
        Me.txtDenpyoNo = New Ctl_GcColorText(Me.components)
        Me.txtDenpyoYmd = New Ctl_GcColorText(Me.components)
        Me.txtDenpyoFl = New Ctl_GcColorText(Me.components)
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.lblKariBunKmk_Title = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.grpDenku = New System.Windows.Forms.GroupBox()
        Me.pnlDenku = New System.Windows.Forms.Panel()
        Me.lblDenkuRm = New System.Windows.Forms.Label()
        Me.lblGenkakeFl = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.lblDenBnrNm = New System.Windows.Forms.Label()
        Me.lblDenkuCd = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.grpTenkiKbn = New System.Windows.Forms.GroupBox()
        Me.pnlTenkiKbn = New System.Windows.Forms.Panel()
        Me.lblTenkiKbn = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblBmnSiyo = New System.Windows.Forms.Label()
        Me.lblKaikeiSoftNm = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.tlpFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKmk.SuspendLayout()
        Me.pnlKmk.SuspendLayout()
        CType(Me.txtKasiJigyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiZeiKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiGak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariZeiKbn, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariGak, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiBmnCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiBunKmkCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiBunKmkCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiHjoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiKmkCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBmnCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBunKmkCd2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariBunKmkCd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariHjoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariKmkCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKessanFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiZeiKeisan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKasiZei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariJigyo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariZeiKeisan, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKariZei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenpyoNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenpyoYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenpyoFl, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpDenku.SuspendLayout()
        Me.pnlDenku.SuspendLayout()
        Me.grpTenkiKbn.SuspendLayout()
        Me.pnlTenkiKbn.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.SuspendLayout()
        '
        'tlpFoot
        '
        Me.tlpFoot.BackColor = System.Drawing.Color.Transparent
        Me.tlpFoot.ColumnCount = 3
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 124.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.ColumnStyles.Add(New System.Windows.Forms.ColumnStyle(System.Windows.Forms.SizeType.Absolute, 20.0!))
        Me.tlpFoot.Controls.Add(Me.btnOk, 1, 0)
        Me.tlpFoot.Controls.Add(Me.btnCancel, 2, 0)
        Me.tlpFoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.tlpFoot.Location = New System.Drawing.Point(0, 449)
        Me.tlpFoot.Name = "tlpFoot"
        Me.tlpFoot.RowCount = 1
        Me.tlpFoot.RowStyles.Add(New System.Windows.Forms.RowStyle(System.Windows.Forms.SizeType.Percent, 100.0!))
        Me.tlpFoot.Size = New System.Drawing.Size(804, 34)
        Me.tlpFoot.TabIndex = 3
        '
        'btnOk
        '
        Me.btnOk.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnOk.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOk.ForeColor = System.Drawing.Color.White
        Me.btnOk.Location = New System.Drawing.Point(559, 3)
        Me.btnOk.Name = "btnOk"
        Me.btnOk.Size = New System.Drawing.Size(117, 27)
        Me.btnOk.TabIndex = 0
        Me.btnOk.Text = "OK(F5)"
        Me.btnOk.UseVisualStyleBackColor = False
        '
        'btnCancel
        '
        Me.btnCancel.Anchor = System.Windows.Forms.AnchorStyles.None
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(683, 3)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(117, 27)
        Me.btnCancel.TabIndex = 1
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnlTitle
        '
        Me.pnlTitle.BackColor = System.Drawing.Color.Transparent
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlTitle.Location = New System.Drawing.Point(0, 0)
        Me.pnlTitle.Name = "pnlTitle"
        Me.pnlTitle.Size = New System.Drawing.Size(804, 22)
        Me.pnlTitle.TabIndex = 0
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(700, 4)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 2
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.grpKmk)
        Me.pnl1.Controls.Add(Me.grpDenku)
        Me.pnl1.Controls.Add(Me.grpTenkiKbn)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 22)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(804, 400)
        Me.pnl1.TabIndex = 1
        '
        'grpKmk
        '
        Me.grpKmk.Controls.Add(Me.pnlKmk)
        Me.grpKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpKmk.Location = New System.Drawing.Point(0, 86)
        Me.grpKmk.Name = "grpKmk"
        Me.grpKmk.Size = New System.Drawing.Size(804, 314)
        Me.grpKmk.TabIndex = 4
        Me.grpKmk.TabStop = False
        Me.grpKmk.Text = "科目設定"
        '
        'pnlKmk
        '
        Me.pnlKmk.Controls.Add(Me.Label20)
        Me.pnlKmk.Controls.Add(Me.Label13)
        Me.pnlKmk.Controls.Add(Me.txtKasiJigyo)
        Me.pnlKmk.Controls.Add(Me.txtKasiZeiKbn)
        Me.pnlKmk.Controls.Add(Me.txtKasiGak)
        Me.pnlKmk.Controls.Add(Me.txtKariZeiKbn)
        Me.pnlKmk.Controls.Add(Me.txtKariGak)
        Me.pnlKmk.Controls.Add(Me.txtKasiBmnCd)
        Me.pnlKmk.Controls.Add(Me.txtKasiBunKmkCd2)
        Me.pnlKmk.Controls.Add(Me.txtKasiBunKmkCd1)
        Me.pnlKmk.Controls.Add(Me.txtKasiHjoCd)
        Me.pnlKmk.Controls.Add(Me.txtKasiKmkCd)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_SubTitle2)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_SubTitle1)
        Me.pnlKmk.Controls.Add(Me.chkKasiBunFl)
        Me.pnlKmk.Controls.Add(Me.chkKasiBmnFl)
        Me.pnlKmk.Controls.Add(Me.chkKasiHjoFl)
        Me.pnlKmk.Controls.Add(Me.txtKariBmnCd)
        Me.pnlKmk.Controls.Add(Me.txtKariBunKmkCd2)
        Me.pnlKmk.Controls.Add(Me.txtKariBunKmkCd1)
        Me.pnlKmk.Controls.Add(Me.txtKariHjoCd)
        Me.pnlKmk.Controls.Add(Me.txtKariKmkCd)
        Me.pnlKmk.Controls.Add(Me.cboKessanFl)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_SubTitle2)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_SubTitle1)
        Me.pnlKmk.Controls.Add(Me.lblKasiBunKmk_Title)
        Me.pnlKmk.Controls.Add(Me.chkKariBunFl)
        Me.pnlKmk.Controls.Add(Me.lblKariHjo_Title)
        Me.pnlKmk.Controls.Add(Me.txtKasiZeiKeisan)
        Me.pnlKmk.Controls.Add(Me.txtKasiZei)
        Me.pnlKmk.Controls.Add(Me.Label21)
        Me.pnlKmk.Controls.Add(Me.Label22)
        Me.pnlKmk.Controls.Add(Me.Label23)
        Me.pnlKmk.Controls.Add(Me.Label24)
        Me.pnlKmk.Controls.Add(Me.lblKasiHjo_Title)
        Me.pnlKmk.Controls.Add(Me.Label26)
        Me.pnlKmk.Controls.Add(Me.txtKariJigyo)
        Me.pnlKmk.Controls.Add(Me.txtTekiyou)
        Me.pnlKmk.Controls.Add(Me.txtKariZeiKeisan)
        Me.pnlKmk.Controls.Add(Me.txtKariZei)
        Me.pnlKmk.Controls.Add(Me.chkKariBmnFl)
        Me.pnlKmk.Controls.Add(Me.chkKariHjoFl)
        Me.pnlKmk.Controls.Add(Me.txtDenpyoNo)
        Me.pnlKmk.Controls.Add(Me.txtDenpyoYmd)
        Me.pnlKmk.Controls.Add(Me.txtDenpyoFl)
        Me.pnlKmk.Controls.Add(Me.Label19)
        Me.pnlKmk.Controls.Add(Me.Label18)
        Me.pnlKmk.Controls.Add(Me.Label17)
        Me.pnlKmk.Controls.Add(Me.Label16)
        Me.pnlKmk.Controls.Add(Me.Label15)
        Me.pnlKmk.Controls.Add(Me.Label14)
        Me.pnlKmk.Controls.Add(Me.lblKariBunKmk_Title)
        Me.pnlKmk.Controls.Add(Me.Label10)
        Me.pnlKmk.Controls.Add(Me.Label7)
        Me.pnlKmk.Controls.Add(Me.Label4)
        Me.pnlKmk.Controls.Add(Me.Label6)
        Me.pnlKmk.Controls.Add(Me.Label11)
        Me.pnlKmk.Controls.Add(Me.Label12)
        Me.pnlKmk.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKmk.Location = New System.Drawing.Point(3, 16)
        Me.pnlKmk.Name = "pnlKmk"
        Me.pnlKmk.Size = New System.Drawing.Size(798, 295)
        Me.pnlKmk.TabIndex = 1
        '
        'Label20
        '
        Me.Label20.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label20.ForeColor = System.Drawing.Color.Black
        Me.Label20.Location = New System.Drawing.Point(400, 244)
        Me.Label20.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label20.Name = "Label20"
        Me.Label20.Size = New System.Drawing.Size(95, 19)
        Me.Label20.TabIndex = 64
        Me.Label20.Text = "貸方事業区分"
        Me.Label20.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(400, 220)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(95, 19)
        Me.Label13.TabIndex = 60
        Me.Label13.Text = "貸方税区分"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKasiJigyo
        '
        Me.txtKasiJigyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiJigyo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiJigyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiJigyo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiJigyo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiJigyo.DropDown.AllowDrop = False
        Me.txtKasiJigyo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiJigyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiJigyo.ForeColor = System.Drawing.Color.Black
        Me.txtKasiJigyo.HighlightText = True
        Me.txtKasiJigyo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiJigyo.Location = New System.Drawing.Point(495, 244)
        Me.txtKasiJigyo.MaxLength = 10
        Me.txtKasiJigyo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiJigyo.Name = "txtKasiJigyo"
        Me.txtKasiJigyo.ReadOnly = True
        Me.txtKasiJigyo.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiJigyo.TabIndex = 65
        Me.txtKasiJigyo.TabStop = False
        '
        'txtKasiZeiKbn
        '
        Me.txtKasiZeiKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiZeiKbn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiZeiKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZeiKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiZeiKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZeiKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiZeiKbn.DropDown.AllowDrop = False
        Me.txtKasiZeiKbn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiZeiKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiZeiKbn.ForeColor = System.Drawing.Color.Black
        Me.txtKasiZeiKbn.HighlightText = True
        Me.txtKasiZeiKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiZeiKbn.Location = New System.Drawing.Point(495, 220)
        Me.txtKasiZeiKbn.MaxLength = 10
        Me.txtKasiZeiKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiZeiKbn.Name = "txtKasiZeiKbn"
        Me.txtKasiZeiKbn.ReadOnly = True
        Me.txtKasiZeiKbn.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiZeiKbn.TabIndex = 61
        Me.txtKasiZeiKbn.TabStop = False
        '
        'txtKasiGak
        '
        Me.txtKasiGak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiGak.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiGak.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiGak.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiGak.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiGak.DropDown.AllowDrop = False
        Me.txtKasiGak.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiGak.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiGak.ForeColor = System.Drawing.Color.Black
        Me.txtKasiGak.HighlightText = True
        Me.txtKasiGak.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiGak.Location = New System.Drawing.Point(495, 148)
        Me.txtKasiGak.MaxLength = 10
        Me.txtKasiGak.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiGak.Name = "txtKasiGak"
        Me.txtKasiGak.ReadOnly = True
        Me.txtKasiGak.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiGak.TabIndex = 49
        Me.txtKasiGak.TabStop = False
        '
        'txtKariZeiKbn
        '
        Me.txtKariZeiKbn.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariZeiKbn.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariZeiKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZeiKbn.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariZeiKbn.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZeiKbn.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariZeiKbn.DropDown.AllowDrop = False
        Me.txtKariZeiKbn.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariZeiKbn.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariZeiKbn.ForeColor = System.Drawing.Color.Black
        Me.txtKariZeiKbn.HighlightText = True
        Me.txtKariZeiKbn.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariZeiKbn.Location = New System.Drawing.Point(95, 220)
        Me.txtKariZeiKbn.MaxLength = 10
        Me.txtKariZeiKbn.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariZeiKbn.Name = "txtKariZeiKbn"
        Me.txtKariZeiKbn.ReadOnly = True
        Me.txtKariZeiKbn.Size = New System.Drawing.Size(80, 19)
        Me.txtKariZeiKbn.TabIndex = 59
        Me.txtKariZeiKbn.TabStop = False
        '
        'txtKariGak
        '
        Me.txtKariGak.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariGak.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariGak.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariGak.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariGak.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariGak.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariGak.DropDown.AllowDrop = False
        Me.txtKariGak.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariGak.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariGak.ForeColor = System.Drawing.Color.Black
        Me.txtKariGak.HighlightText = True
        Me.txtKariGak.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariGak.Location = New System.Drawing.Point(95, 148)
        Me.txtKariGak.MaxLength = 10
        Me.txtKariGak.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariGak.Name = "txtKariGak"
        Me.txtKariGak.ReadOnly = True
        Me.txtKariGak.Size = New System.Drawing.Size(80, 19)
        Me.txtKariGak.TabIndex = 47
        Me.txtKariGak.TabStop = False
        '
        'txtKasiBmnCd
        '
        Me.txtKasiBmnCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBmnCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiBmnCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiBmnCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBmnCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBmnCd.DropDown.AllowDrop = False
        Me.txtKasiBmnCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBmnCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiBmnCd.Format = "9"
        Me.txtKasiBmnCd.HighlightText = True
        Me.txtKasiBmnCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiBmnCd.Location = New System.Drawing.Point(525, 25)
        Me.txtKasiBmnCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiBmnCd.MaxLength = 4
        Me.txtKasiBmnCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBmnCd.Name = "txtKasiBmnCd"
        Me.txtKasiBmnCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiBmnCd.TabIndex = 14
        Me.txtKasiBmnCd.Text = "9999"
        '
        'txtKasiBunKmkCd2
        '
        Me.txtKasiBunKmkCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBunKmkCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiBunKmkCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiBunKmkCd2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBunKmkCd2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBunKmkCd2.DropDown.AllowDrop = False
        Me.txtKasiBunKmkCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBunKmkCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiBunKmkCd2.Format = "9"
        Me.txtKasiBunKmkCd2.HighlightText = True
        Me.txtKasiBunKmkCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiBunKmkCd2.Location = New System.Drawing.Point(525, 123)
        Me.txtKasiBunKmkCd2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiBunKmkCd2.MaxLength = 4
        Me.txtKasiBunKmkCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBunKmkCd2.Name = "txtKasiBunKmkCd2"
        Me.txtKasiBunKmkCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiBunKmkCd2.TabIndex = 43
        Me.txtKasiBunKmkCd2.Text = "9999"
        '
        'txtKasiBunKmkCd1
        '
        Me.txtKasiBunKmkCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiBunKmkCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiBunKmkCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiBunKmkCd1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiBunKmkCd1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiBunKmkCd1.DropDown.AllowDrop = False
        Me.txtKasiBunKmkCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiBunKmkCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiBunKmkCd1.Format = "9"
        Me.txtKasiBunKmkCd1.HighlightText = True
        Me.txtKasiBunKmkCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiBunKmkCd1.Location = New System.Drawing.Point(525, 99)
        Me.txtKasiBunKmkCd1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiBunKmkCd1.MaxLength = 4
        Me.txtKasiBunKmkCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiBunKmkCd1.Name = "txtKasiBunKmkCd1"
        Me.txtKasiBunKmkCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiBunKmkCd1.TabIndex = 40
        Me.txtKasiBunKmkCd1.Text = "9999"
        '
        'txtKasiHjoCd
        '
        Me.txtKasiHjoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiHjoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiHjoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiHjoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiHjoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiHjoCd.DropDown.AllowDrop = False
        Me.txtKasiHjoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiHjoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiHjoCd.Format = "9"
        Me.txtKasiHjoCd.HighlightText = True
        Me.txtKasiHjoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiHjoCd.Location = New System.Drawing.Point(525, 74)
        Me.txtKasiHjoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiHjoCd.MaxLength = 4
        Me.txtKasiHjoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiHjoCd.Name = "txtKasiHjoCd"
        Me.txtKasiHjoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiHjoCd.TabIndex = 28
        Me.txtKasiHjoCd.Text = "9999"
        '
        'txtKasiKmkCd
        '
        Me.txtKasiKmkCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiKmkCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiKmkCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKasiKmkCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiKmkCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiKmkCd.DropDown.AllowDrop = False
        Me.txtKasiKmkCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiKmkCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiKmkCd.Format = "9"
        Me.txtKasiKmkCd.HighlightText = True
        Me.txtKasiKmkCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiKmkCd.Location = New System.Drawing.Point(495, 49)
        Me.txtKasiKmkCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKasiKmkCd.MaxLength = 4
        Me.txtKasiKmkCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiKmkCd.Name = "txtKasiKmkCd"
        Me.txtKasiKmkCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKasiKmkCd.TabIndex = 20
        Me.txtKasiKmkCd.Text = "9999"
        '
        'lblKasiBunKmk_SubTitle2
        '
        Me.lblKasiBunKmk_SubTitle2.AutoSize = True
        Me.lblKasiBunKmk_SubTitle2.Location = New System.Drawing.Point(583, 126)
        Me.lblKasiBunKmk_SubTitle2.Name = "lblKasiBunKmk_SubTitle2"
        Me.lblKasiBunKmk_SubTitle2.Size = New System.Drawing.Size(35, 13)
        Me.lblKasiBunKmk_SubTitle2.TabIndex = 45
        Me.lblKasiBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
        '
        'lblKasiBunKmk_SubTitle1
        '
        Me.lblKasiBunKmk_SubTitle1.AutoSize = True
        Me.lblKasiBunKmk_SubTitle1.Location = New System.Drawing.Point(583, 102)
        Me.lblKasiBunKmk_SubTitle1.Name = "lblKasiBunKmk_SubTitle1"
        Me.lblKasiBunKmk_SubTitle1.Size = New System.Drawing.Size(35, 13)
        Me.lblKasiBunKmk_SubTitle1.TabIndex = 42
        Me.lblKasiBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
        '
        'chkKasiBunFl
        '
        Me.chkKasiBunFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiBunFl.Checked = True
        Me.chkKasiBunFl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKasiBunFl.Location = New System.Drawing.Point(498, 99)
        Me.chkKasiBunFl.Name = "chkKasiBunFl"
        Me.chkKasiBunFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiBunFl.TabIndex = 39
        Me.chkKasiBunFl.UseVisualStyleBackColor = True
        '
        'chkKasiBmnFl
        '
        Me.chkKasiBmnFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiBmnFl.Location = New System.Drawing.Point(498, 25)
        Me.chkKasiBmnFl.Name = "chkKasiBmnFl"
        Me.chkKasiBmnFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiBmnFl.TabIndex = 13
        Me.chkKasiBmnFl.UseVisualStyleBackColor = True
        '
        'chkKasiHjoFl
        '
        Me.chkKasiHjoFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKasiHjoFl.Location = New System.Drawing.Point(498, 74)
        Me.chkKasiHjoFl.Name = "chkKasiHjoFl"
        Me.chkKasiHjoFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKasiHjoFl.TabIndex = 27
        Me.chkKasiHjoFl.UseVisualStyleBackColor = True
        '
        'txtKariBmnCd
        '
        Me.txtKariBmnCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBmnCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariBmnCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKariBmnCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBmnCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBmnCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBmnCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariBmnCd.Format = "9"
        Me.txtKariBmnCd.HighlightText = True
        Me.txtKariBmnCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariBmnCd.Location = New System.Drawing.Point(125, 25)
        Me.txtKariBmnCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKariBmnCd.MaxLength = 4
        Me.txtKariBmnCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBmnCd.Name = "txtKariBmnCd"
        Me.txtKariBmnCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKariBmnCd.TabIndex = 10
        Me.txtKariBmnCd.Text = "9999"
        '
        'txtKariBunKmkCd2
        '
        Me.txtKariBunKmkCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBunKmkCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariBunKmkCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKariBunKmkCd2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBunKmkCd2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBunKmkCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBunKmkCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariBunKmkCd2.Format = "9"
        Me.txtKariBunKmkCd2.HighlightText = True
        Me.txtKariBunKmkCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariBunKmkCd2.Location = New System.Drawing.Point(125, 123)
        Me.txtKariBunKmkCd2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKariBunKmkCd2.MaxLength = 4
        Me.txtKariBunKmkCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBunKmkCd2.Name = "txtKariBunKmkCd2"
        Me.txtKariBunKmkCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtKariBunKmkCd2.TabIndex = 35
        Me.txtKariBunKmkCd2.Text = "9999"
        '
        'txtKariBunKmkCd1
        '
        Me.txtKariBunKmkCd1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariBunKmkCd1.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariBunKmkCd1.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKariBunKmkCd1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariBunKmkCd1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariBunKmkCd1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariBunKmkCd1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariBunKmkCd1.Format = "9"
        Me.txtKariBunKmkCd1.HighlightText = True
        Me.txtKariBunKmkCd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariBunKmkCd1.Location = New System.Drawing.Point(125, 99)
        Me.txtKariBunKmkCd1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKariBunKmkCd1.MaxLength = 4
        Me.txtKariBunKmkCd1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariBunKmkCd1.Name = "txtKariBunKmkCd1"
        Me.txtKariBunKmkCd1.Size = New System.Drawing.Size(55, 19)
        Me.txtKariBunKmkCd1.TabIndex = 32
        Me.txtKariBunKmkCd1.Text = "9999"
        '
        'txtKariHjoCd
        '
        Me.txtKariHjoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariHjoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariHjoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKariHjoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariHjoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariHjoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariHjoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariHjoCd.Format = "9"
        Me.txtKariHjoCd.HighlightText = True
        Me.txtKariHjoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariHjoCd.Location = New System.Drawing.Point(125, 74)
        Me.txtKariHjoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKariHjoCd.MaxLength = 4
        Me.txtKariHjoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariHjoCd.Name = "txtKariHjoCd"
        Me.txtKariHjoCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKariHjoCd.TabIndex = 24
        Me.txtKariHjoCd.Text = "9999"
        '
        'txtKariKmkCd
        '
        Me.txtKariKmkCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariKmkCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariKmkCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKariKmkCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariKmkCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariKmkCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariKmkCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariKmkCd.Format = "9"
        Me.txtKariKmkCd.HighlightText = True
        Me.txtKariKmkCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariKmkCd.Location = New System.Drawing.Point(95, 49)
        Me.txtKariKmkCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKariKmkCd.MaxLength = 4
        Me.txtKariKmkCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariKmkCd.Name = "txtKariKmkCd"
        Me.txtKariKmkCd.Size = New System.Drawing.Size(55, 19)
        Me.txtKariKmkCd.TabIndex = 17
        Me.txtKariKmkCd.Text = "9999"
        '
        'cboKessanFl
        '
        Me.cboKessanFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.cboKessanFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKessanFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKessanFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKessanFl.DropDown.AllowResize = False
        Me.cboKessanFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKessanFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.cboKessanFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKessanFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKessanFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKessanFl.ListHeaderPane.Visible = False
        Me.cboKessanFl.Location = New System.Drawing.Point(300, 1)
        Me.cboKessanFl.Name = "cboKessanFl"
        Me.cboKessanFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKessanFl.Size = New System.Drawing.Size(55, 19)
        Me.cboKessanFl.Spin.Wrap = False
        Me.cboKessanFl.TabIndex = 3
        '
        'lblKariBunKmk_SubTitle2
        '
        Me.lblKariBunKmk_SubTitle2.AutoSize = True
        Me.lblKariBunKmk_SubTitle2.Location = New System.Drawing.Point(183, 126)
        Me.lblKariBunKmk_SubTitle2.Name = "lblKariBunKmk_SubTitle2"
        Me.lblKariBunKmk_SubTitle2.Size = New System.Drawing.Size(35, 13)
        Me.lblKariBunKmk_SubTitle2.TabIndex = 37
        Me.lblKariBunKmk_SubTitle2.Text = C_BUN_KMK_TITLE_KOZA2
        '
        'lblKariBunKmk_SubTitle1
        '
        Me.lblKariBunKmk_SubTitle1.AutoSize = True
        Me.lblKariBunKmk_SubTitle1.Location = New System.Drawing.Point(183, 102)
        Me.lblKariBunKmk_SubTitle1.Name = "lblKariBunKmk_SubTitle1"
        Me.lblKariBunKmk_SubTitle1.Size = New System.Drawing.Size(35, 13)
        Me.lblKariBunKmk_SubTitle1.TabIndex = 34
        Me.lblKariBunKmk_SubTitle1.Text = C_BUN_KMK_TITLE_KOZA1
        '
        'lblKasiBunKmk_Title
        '
        Me.lblKasiBunKmk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblKasiBunKmk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiBunKmk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiBunKmk_Title.Location = New System.Drawing.Point(400, 99)
        Me.lblKasiBunKmk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiBunKmk_Title.Name = "lblKasiBunKmk_Title"
        Me.lblKasiBunKmk_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblKasiBunKmk_Title.TabIndex = 38
        Me.lblKasiBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
        Me.lblKasiBunKmk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkKariBunFl
        '
        Me.chkKariBunFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariBunFl.Checked = True
        Me.chkKariBunFl.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkKariBunFl.Location = New System.Drawing.Point(98, 99)
        Me.chkKariBunFl.Name = "chkKariBunFl"
        Me.chkKariBunFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariBunFl.TabIndex = 31
        Me.chkKariBunFl.UseVisualStyleBackColor = True
        '
        'lblKariHjo_Title
        '
        Me.lblKariHjo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKariHjo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariHjo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariHjo_Title.Location = New System.Drawing.Point(0, 74)
        Me.lblKariHjo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariHjo_Title.Name = "lblKariHjo_Title"
        Me.lblKariHjo_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblKariHjo_Title.TabIndex = 22
        Me.lblKariHjo_Title.Text = "借方補助"
        Me.lblKariHjo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKasiZeiKeisan
        '
        Me.txtKasiZeiKeisan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiZeiKeisan.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiZeiKeisan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZeiKeisan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiZeiKeisan.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZeiKeisan.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiZeiKeisan.DropDown.AllowDrop = False
        Me.txtKasiZeiKeisan.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiZeiKeisan.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiZeiKeisan.ForeColor = System.Drawing.Color.Black
        Me.txtKasiZeiKeisan.HighlightText = True
        Me.txtKasiZeiKeisan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiZeiKeisan.Location = New System.Drawing.Point(495, 196)
        Me.txtKasiZeiKeisan.MaxLength = 10
        Me.txtKasiZeiKeisan.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiZeiKeisan.Name = "txtKasiZeiKeisan"
        Me.txtKasiZeiKeisan.ReadOnly = True
        Me.txtKasiZeiKeisan.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiZeiKeisan.TabIndex = 57
        Me.txtKasiZeiKeisan.TabStop = False
        '
        'txtKasiZei
        '
        Me.txtKasiZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKasiZei.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKasiZei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKasiZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKasiZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKasiZei.DropDown.AllowDrop = False
        Me.txtKasiZei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKasiZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKasiZei.ForeColor = System.Drawing.Color.Black
        Me.txtKasiZei.HighlightText = True
        Me.txtKasiZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKasiZei.Location = New System.Drawing.Point(495, 172)
        Me.txtKasiZei.MaxLength = 10
        Me.txtKasiZei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKasiZei.Name = "txtKasiZei"
        Me.txtKasiZei.ReadOnly = True
        Me.txtKasiZei.Size = New System.Drawing.Size(80, 19)
        Me.txtKasiZei.TabIndex = 53
        Me.txtKasiZei.TabStop = False
        '
        'Label21
        '
        Me.Label21.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label21.ForeColor = System.Drawing.Color.Black
        Me.Label21.Location = New System.Drawing.Point(400, 196)
        Me.Label21.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label21.Name = "Label21"
        Me.Label21.Size = New System.Drawing.Size(95, 19)
        Me.Label21.TabIndex = 56
        Me.Label21.Text = "貸方税計算"
        Me.Label21.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label22
        '
        Me.Label22.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label22.ForeColor = System.Drawing.Color.Black
        Me.Label22.Location = New System.Drawing.Point(400, 172)
        Me.Label22.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label22.Name = "Label22"
        Me.Label22.Size = New System.Drawing.Size(95, 19)
        Me.Label22.TabIndex = 52
        Me.Label22.Text = "貸方消費税"
        Me.Label22.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label23.ForeColor = System.Drawing.Color.Black
        Me.Label23.Location = New System.Drawing.Point(400, 148)
        Me.Label23.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(95, 19)
        Me.Label23.TabIndex = 48
        Me.Label23.Text = "貸方金額"
        Me.Label23.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(400, 25)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(95, 19)
        Me.Label24.TabIndex = 12
        Me.Label24.Text = "貸方部門"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKasiHjo_Title
        '
        Me.lblKasiHjo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblKasiHjo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKasiHjo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKasiHjo_Title.Location = New System.Drawing.Point(400, 74)
        Me.lblKasiHjo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKasiHjo_Title.Name = "lblKasiHjo_Title"
        Me.lblKasiHjo_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblKasiHjo_Title.TabIndex = 26
        Me.lblKasiHjo_Title.Text = "貸方補助"
        Me.lblKasiHjo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label26
        '
        Me.Label26.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label26.ForeColor = System.Drawing.Color.Black
        Me.Label26.Location = New System.Drawing.Point(400, 49)
        Me.Label26.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label26.Name = "Label26"
        Me.Label26.Size = New System.Drawing.Size(95, 19)
        Me.Label26.TabIndex = 19
        Me.Label26.Text = "貸方科目"
        Me.Label26.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKariJigyo
        '
        Me.txtKariJigyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariJigyo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariJigyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariJigyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariJigyo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariJigyo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariJigyo.DropDown.AllowDrop = False
        Me.txtKariJigyo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariJigyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariJigyo.ForeColor = System.Drawing.Color.Black
        Me.txtKariJigyo.HighlightText = True
        Me.txtKariJigyo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariJigyo.Location = New System.Drawing.Point(95, 244)
        Me.txtKariJigyo.MaxLength = 10
        Me.txtKariJigyo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariJigyo.Name = "txtKariJigyo"
        Me.txtKariJigyo.ReadOnly = True
        Me.txtKariJigyo.Size = New System.Drawing.Size(80, 19)
        Me.txtKariJigyo.TabIndex = 63
        Me.txtKariJigyo.TabStop = False
        '
        'txtTekiyou
        '
        Me.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtTekiyou.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtTekiyou.BackColor = System.Drawing.Color.White
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiyou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiyou.DropDown.AllowDrop = False
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiyou.ForeColor = System.Drawing.Color.Black
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(95, 268)
        Me.txtTekiyou.MaxLength = 40
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(290, 19)
        Me.txtTekiyou.TabIndex = 67
        Me.txtTekiyou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtKariZeiKeisan
        '
        Me.txtKariZeiKeisan.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariZeiKeisan.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariZeiKeisan.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZeiKeisan.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariZeiKeisan.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZeiKeisan.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariZeiKeisan.DropDown.AllowDrop = False
        Me.txtKariZeiKeisan.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariZeiKeisan.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariZeiKeisan.ForeColor = System.Drawing.Color.Black
        Me.txtKariZeiKeisan.HighlightText = True
        Me.txtKariZeiKeisan.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariZeiKeisan.Location = New System.Drawing.Point(95, 196)
        Me.txtKariZeiKeisan.MaxLength = 10
        Me.txtKariZeiKeisan.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariZeiKeisan.Name = "txtKariZeiKeisan"
        Me.txtKariZeiKeisan.ReadOnly = True
        Me.txtKariZeiKeisan.Size = New System.Drawing.Size(80, 19)
        Me.txtKariZeiKeisan.TabIndex = 55
        Me.txtKariZeiKeisan.TabStop = False
        '
        'txtKariZei
        '
        Me.txtKariZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtKariZei.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtKariZei.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKariZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKariZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKariZei.DropDown.AllowDrop = False
        Me.txtKariZei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtKariZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKariZei.ForeColor = System.Drawing.Color.Black
        Me.txtKariZei.HighlightText = True
        Me.txtKariZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKariZei.Location = New System.Drawing.Point(95, 172)
        Me.txtKariZei.MaxLength = 10
        Me.txtKariZei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKariZei.Name = "txtKariZei"
        Me.txtKariZei.ReadOnly = True
        Me.txtKariZei.Size = New System.Drawing.Size(80, 19)
        Me.txtKariZei.TabIndex = 51
        Me.txtKariZei.TabStop = False
        '
        'chkKariBmnFl
        '
        Me.chkKariBmnFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariBmnFl.Location = New System.Drawing.Point(98, 25)
        Me.chkKariBmnFl.Name = "chkKariBmnFl"
        Me.chkKariBmnFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariBmnFl.TabIndex = 9
        Me.chkKariBmnFl.UseVisualStyleBackColor = True
        '
        'chkKariHjoFl
        '
        Me.chkKariHjoFl.CheckAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.chkKariHjoFl.Location = New System.Drawing.Point(98, 74)
        Me.chkKariHjoFl.Name = "chkKariHjoFl"
        Me.chkKariHjoFl.Size = New System.Drawing.Size(25, 19)
        Me.chkKariHjoFl.TabIndex = 23
        Me.chkKariHjoFl.UseVisualStyleBackColor = True
        '
        'txtDenpyoNo
        '
        Me.txtDenpyoNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenpyoNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenpyoNo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenpyoNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenpyoNo.DropDown.AllowDrop = False
        Me.txtDenpyoNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenpyoNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenpyoNo.ForeColor = System.Drawing.Color.Black
        Me.txtDenpyoNo.HighlightText = True
        Me.txtDenpyoNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenpyoNo.Location = New System.Drawing.Point(695, 1)
        Me.txtDenpyoNo.MaxLength = 10
        Me.txtDenpyoNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenpyoNo.Name = "txtDenpyoNo"
        Me.txtDenpyoNo.ReadOnly = True
        Me.txtDenpyoNo.Size = New System.Drawing.Size(80, 19)
        Me.txtDenpyoNo.TabIndex = 7
        Me.txtDenpyoNo.TabStop = False
        '
        'txtDenpyoYmd
        '
        Me.txtDenpyoYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenpyoYmd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenpyoYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenpyoYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenpyoYmd.DropDown.AllowDrop = False
        Me.txtDenpyoYmd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenpyoYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenpyoYmd.ForeColor = System.Drawing.Color.Black
        Me.txtDenpyoYmd.HighlightText = True
        Me.txtDenpyoYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenpyoYmd.Location = New System.Drawing.Point(495, 1)
        Me.txtDenpyoYmd.MaxLength = 10
        Me.txtDenpyoYmd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenpyoYmd.Name = "txtDenpyoYmd"
        Me.txtDenpyoYmd.ReadOnly = True
        Me.txtDenpyoYmd.Size = New System.Drawing.Size(80, 19)
        Me.txtDenpyoYmd.TabIndex = 5
        Me.txtDenpyoYmd.TabStop = False
        '
        'txtDenpyoFl
        '
        Me.txtDenpyoFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.NoControl
        Me.txtDenpyoFl.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtDenpyoFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenpyoFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenpyoFl.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenpyoFl.DropDown.AllowDrop = False
        Me.txtDenpyoFl.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtDenpyoFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtDenpyoFl.ForeColor = System.Drawing.Color.Black
        Me.txtDenpyoFl.HighlightText = True
        Me.txtDenpyoFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenpyoFl.Location = New System.Drawing.Point(95, 1)
        Me.txtDenpyoFl.MaxLength = 10
        Me.txtDenpyoFl.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtDenpyoFl.Name = "txtDenpyoFl"
        Me.txtDenpyoFl.ReadOnly = True
        Me.txtDenpyoFl.Size = New System.Drawing.Size(40, 19)
        Me.txtDenpyoFl.TabIndex = 1
        Me.txtDenpyoFl.TabStop = False
        '
        'Label19
        '
        Me.Label19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label19.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label19.ForeColor = System.Drawing.Color.Black
        Me.Label19.Location = New System.Drawing.Point(0, 268)
        Me.Label19.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label19.Name = "Label19"
        Me.Label19.Size = New System.Drawing.Size(95, 19)
        Me.Label19.TabIndex = 66
        Me.Label19.Text = "摘要"
        Me.Label19.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label18
        '
        Me.Label18.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label18.ForeColor = System.Drawing.Color.Black
        Me.Label18.Location = New System.Drawing.Point(0, 244)
        Me.Label18.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label18.Name = "Label18"
        Me.Label18.Size = New System.Drawing.Size(95, 19)
        Me.Label18.TabIndex = 62
        Me.Label18.Text = "借方事業区分"
        Me.Label18.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(0, 220)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(95, 19)
        Me.Label17.TabIndex = 58
        Me.Label17.Text = "借方税区分"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(0, 196)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(95, 19)
        Me.Label16.TabIndex = 54
        Me.Label16.Text = "借方税計算"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(0, 172)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(95, 19)
        Me.Label15.TabIndex = 50
        Me.Label15.Text = "借方消費税"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label14
        '
        Me.Label14.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(0, 148)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(95, 19)
        Me.Label14.TabIndex = 46
        Me.Label14.Text = "借方金額"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKariBunKmk_Title
        '
        Me.lblKariBunKmk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.lblKariBunKmk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKariBunKmk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKariBunKmk_Title.Location = New System.Drawing.Point(0, 99)
        Me.lblKariBunKmk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKariBunKmk_Title.Name = "lblKariBunKmk_Title"
        Me.lblKariBunKmk_Title.Size = New System.Drawing.Size(95, 19)
        Me.lblKariBunKmk_Title.TabIndex = 30
        Me.lblKariBunKmk_Title.Text = C_BUN_KMK_TITLE_KOZA
        Me.lblKariBunKmk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(0, 49)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(95, 19)
        Me.Label10.TabIndex = 16
        Me.Label10.Text = "借方科目"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer))
        Me.Label7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(0, 25)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(95, 19)
        Me.Label7.TabIndex = 8
        Me.Label7.Text = "借方部門"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(600, 1)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(95, 19)
        Me.Label4.TabIndex = 6
        Me.Label4.Text = "伝票番号"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(400, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(95, 19)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "伝票日付"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(205, 1)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(95, 19)
        Me.Label11.TabIndex = 2
        Me.Label11.Text = "決算処理ﾌﾗｸﾞ"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(0, 1)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(95, 19)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "伝票区切"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpDenku
        '
        Me.grpDenku.BackColor = System.Drawing.Color.Transparent
        Me.grpDenku.Controls.Add(Me.pnlDenku)
        Me.grpDenku.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpDenku.Location = New System.Drawing.Point(0, 43)
        Me.grpDenku.Name = "grpDenku"
        Me.grpDenku.Size = New System.Drawing.Size(804, 43)
        Me.grpDenku.TabIndex = 3
        Me.grpDenku.TabStop = False
        Me.grpDenku.Text = "伝票区分"
        '
        'pnlDenku
        '
        Me.pnlDenku.Controls.Add(Me.lblDenkuRm)
        Me.pnlDenku.Controls.Add(Me.lblGenkakeFl)
        Me.pnlDenku.Controls.Add(Me.Label5)
        Me.pnlDenku.Controls.Add(Me.lblDenBnrNm)
        Me.pnlDenku.Controls.Add(Me.lblDenkuCd)
        Me.pnlDenku.Controls.Add(Me.Label8)
        Me.pnlDenku.Controls.Add(Me.Label9)
        Me.pnlDenku.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlDenku.Location = New System.Drawing.Point(3, 16)
        Me.pnlDenku.Name = "pnlDenku"
        Me.pnlDenku.Size = New System.Drawing.Size(798, 24)
        Me.pnlDenku.TabIndex = 2
        '
        'lblDenkuRm
        '
        Me.lblDenkuRm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenkuRm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenkuRm.ForeColor = System.Drawing.Color.Black
        Me.lblDenkuRm.Location = New System.Drawing.Point(120, 1)
        Me.lblDenkuRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenkuRm.Name = "lblDenkuRm"
        Me.lblDenkuRm.Size = New System.Drawing.Size(55, 19)
        Me.lblDenkuRm.TabIndex = 65
        Me.lblDenkuRm.Text = "ＫＫＫ"
        Me.lblDenkuRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGenkakeFl
        '
        Me.lblGenkakeFl.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblGenkakeFl.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenkakeFl.ForeColor = System.Drawing.Color.Black
        Me.lblGenkakeFl.Location = New System.Drawing.Point(480, 1)
        Me.lblGenkakeFl.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenkakeFl.Name = "lblGenkakeFl"
        Me.lblGenkakeFl.Size = New System.Drawing.Size(40, 19)
        Me.lblGenkakeFl.TabIndex = 64
        Me.lblGenkakeFl.Text = "ＫＫ"
        Me.lblGenkakeFl.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(400, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(80, 19)
        Me.Label5.TabIndex = 10
        Me.Label5.Text = "現掛区分"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblDenBnrNm
        '
        Me.lblDenBnrNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenBnrNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenBnrNm.ForeColor = System.Drawing.Color.Black
        Me.lblDenBnrNm.Location = New System.Drawing.Point(300, 1)
        Me.lblDenBnrNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenBnrNm.Name = "lblDenBnrNm"
        Me.lblDenBnrNm.Size = New System.Drawing.Size(40, 19)
        Me.lblDenBnrNm.TabIndex = 9
        Me.lblDenBnrNm.Text = "ＫＫ"
        Me.lblDenBnrNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblDenkuCd
        '
        Me.lblDenkuCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblDenkuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenkuCd.ForeColor = System.Drawing.Color.Black
        Me.lblDenkuCd.Location = New System.Drawing.Point(80, 1)
        Me.lblDenkuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenkuCd.Name = "lblDenkuCd"
        Me.lblDenkuCd.Size = New System.Drawing.Size(40, 19)
        Me.lblDenkuCd.TabIndex = 8
        Me.lblDenkuCd.Text = "XXX"
        Me.lblDenkuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(220, 1)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(80, 19)
        Me.Label8.TabIndex = 4
        Me.Label8.Text = "伝票分類"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(0, 1)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(80, 19)
        Me.Label9.TabIndex = 0
        Me.Label9.Text = "伝区"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpTenkiKbn
        '
        Me.grpTenkiKbn.BackColor = System.Drawing.Color.Transparent
        Me.grpTenkiKbn.Controls.Add(Me.pnlTenkiKbn)
        Me.grpTenkiKbn.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpTenkiKbn.Location = New System.Drawing.Point(0, 0)
        Me.grpTenkiKbn.Name = "grpTenkiKbn"
        Me.grpTenkiKbn.Size = New System.Drawing.Size(804, 43)
        Me.grpTenkiKbn.TabIndex = 1
        Me.grpTenkiKbn.TabStop = False
        Me.grpTenkiKbn.Text = "転記種類"
        '
        'pnlTenkiKbn
        '
        Me.pnlTenkiKbn.Controls.Add(Me.lblTenkiKbn)
        Me.pnlTenkiKbn.Controls.Add(Me.Label3)
        Me.pnlTenkiKbn.Controls.Add(Me.lblBmnSiyo)
        Me.pnlTenkiKbn.Controls.Add(Me.lblKaikeiSoftNm)
        Me.pnlTenkiKbn.Controls.Add(Me.Label2)
        Me.pnlTenkiKbn.Controls.Add(Me.Label1)
        Me.pnlTenkiKbn.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTenkiKbn.Location = New System.Drawing.Point(3, 16)
        Me.pnlTenkiKbn.Name = "pnlTenkiKbn"
        Me.pnlTenkiKbn.Size = New System.Drawing.Size(798, 24)
        Me.pnlTenkiKbn.TabIndex = 1
        '
        'lblTenkiKbn
        '
        Me.lblTenkiKbn.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTenkiKbn.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTenkiKbn.ForeColor = System.Drawing.Color.Black
        Me.lblTenkiKbn.Location = New System.Drawing.Point(480, 1)
        Me.lblTenkiKbn.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTenkiKbn.Name = "lblTenkiKbn"
        Me.lblTenkiKbn.Size = New System.Drawing.Size(95, 19)
        Me.lblTenkiKbn.TabIndex = 64
        Me.lblTenkiKbn.Text = "ＫＫＫＫＱＫ"
        Me.lblTenkiKbn.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(400, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(80, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "転記種類"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblBmnSiyo
        '
        Me.lblBmnSiyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblBmnSiyo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBmnSiyo.ForeColor = System.Drawing.Color.Black
        Me.lblBmnSiyo.Location = New System.Drawing.Point(300, 1)
        Me.lblBmnSiyo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBmnSiyo.Name = "lblBmnSiyo"
        Me.lblBmnSiyo.Size = New System.Drawing.Size(40, 19)
        Me.lblBmnSiyo.TabIndex = 9
        Me.lblBmnSiyo.Text = "有り"
        Me.lblBmnSiyo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblKaikeiSoftNm
        '
        Me.lblKaikeiSoftNm.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaikeiSoftNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaikeiSoftNm.ForeColor = System.Drawing.Color.Black
        Me.lblKaikeiSoftNm.Location = New System.Drawing.Point(80, 1)
        Me.lblKaikeiSoftNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaikeiSoftNm.Name = "lblKaikeiSoftNm"
        Me.lblKaikeiSoftNm.Size = New System.Drawing.Size(125, 19)
        Me.lblKaikeiSoftNm.TabIndex = 8
        Me.lblKaikeiSoftNm.Text = "勘定奉行"
        Me.lblKaikeiSoftNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(220, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(80, 19)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "部門使用"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(0, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(80, 19)
        Me.Label1.TabIndex = 0
        Me.Label1.Text = "会計ソフト"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 422)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(804, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(804, 27)
        Me.lblSetumei.TabIndex = 0
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_C82_002
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(804, 483)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlTitle)
        Me.Controls.Add(Me.tlpFoot)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.KeyPreview = True
        Me.MinimizeBox = False
        Me.MinimumSize = New System.Drawing.Size(820, 520)
        Me.Name = "FRM_C82_002"
        Me.ShowInTaskbar = False
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "奉行仕訳科目設定 － 個別設定画面"
        Me.tlpFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        Me.grpKmk.ResumeLayout(False)
        Me.pnlKmk.ResumeLayout(False)
        Me.pnlKmk.PerformLayout()
        CType(Me.txtKasiJigyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiZeiKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiGak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariZeiKbn, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariGak, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiBmnCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiBunKmkCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiBunKmkCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiHjoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiKmkCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBmnCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBunKmkCd2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariBunKmkCd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariHjoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariKmkCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKessanFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiZeiKeisan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKasiZei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariJigyo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiyou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariZeiKeisan, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKariZei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenpyoNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenpyoYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenpyoFl, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpDenku.ResumeLayout(False)
        Me.pnlDenku.ResumeLayout(False)
        Me.grpTenkiKbn.ResumeLayout(False)
        Me.pnlTenkiKbn.ResumeLayout(False)
        Me.pnlSetumei.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
