Partial Public Class ContractHistoryForm
    Inherits FRM_COM01_001

    'メモ：以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType6 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType7 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType8 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType9 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType6 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType7 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType8 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType9 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(ContractHistoryForm))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.SequenceDestinationCodeLabel = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.TaxClassLabel = New System.Windows.Forms.Label()
        Me.lblTokskNm2 = New System.Windows.Forms.Label()
        Me.lblTokskNm1 = New System.Windows.Forms.Label()
        Me.lblTokskCd = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.lblMitLineNo = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbMitNo_Title = New System.Windows.Forms.Label()
        Me.lblKykUriType = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblNyuSouko_Title = New System.Windows.Forms.Label()
        Me.QuoteNoLabel = New System.Windows.Forms.Label()
        Me.ContractNoBox = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.HeaderGroup = New System.Windows.Forms.GroupBox()
        Me.HeaderPanel = New System.Windows.Forms.Panel()
        Me.pnlHdLine_8 = New System.Windows.Forms.Panel()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.lblTekiNm1 = New System.Windows.Forms.Label()
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.lblTekiCd = New System.Windows.Forms.Label()
        Me.lblTekiNm2 = New System.Windows.Forms.Label()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.lblKenmei = New System.Windows.Forms.Label()
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.lblTokskTno = New System.Windows.Forms.Label()
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblBusyo_Title = New System.Windows.Forms.Label()
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.lblTikuCd = New System.Windows.Forms.Label()
        Me.lblBusyoCd = New System.Windows.Forms.Label()
        Me.lblBusyoNm = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblFaxNo = New System.Windows.Forms.Label()
        Me.lblTelFaxNo_Title = New System.Windows.Forms.Label()
        Me.lblTelNo = New System.Windows.Forms.Label()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.lblAdr2 = New System.Windows.Forms.Label()
        Me.lblPostNo = New System.Windows.Forms.Label()
        Me.lblAdr1 = New System.Windows.Forms.Label()
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.lblNounyuNm2 = New System.Windows.Forms.Label()
        Me.lblNounyu_Title = New System.Windows.Forms.Label()
        Me.lblNounyuNm1 = New System.Windows.Forms.Label()
        Me.lblNounyuCd = New System.Windows.Forms.Label()
        Me.HeaderLine3 = New System.Windows.Forms.Panel()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.lblGotantou = New System.Windows.Forms.Label()
        Me.lblTanCd = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.BusinessRemarkLabel = New System.Windows.Forms.Label()
        Me.HeaderLine2 = New System.Windows.Forms.Panel()
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.lblSimeYmd = New System.Windows.Forms.Label()
        Me.lblDenYmd = New System.Windows.Forms.Label()
        Me.ContractDateLabel = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.HeaderLine1 = New System.Windows.Forms.Panel()
        Me.lblKikanYmTo = New System.Windows.Forms.Label()
        Me.lblGentanka = New System.Windows.Forms.Label()
        Me.lblTanka = New System.Windows.Forms.Label()
        Me.lblGenZeioff = New System.Windows.Forms.Label()
        Me.lblTaniNm = New System.Windows.Forms.Label()
        Me.lblSur = New System.Windows.Forms.Label()
        Me.lblZei = New System.Windows.Forms.Label()
        Me.lblKin = New System.Windows.Forms.Label()
        Me.lblKaisu = New System.Windows.Forms.Label()
        Me.lblKeijoDD = New System.Windows.Forms.Label()
        Me.lblKikanYmFrom = New System.Windows.Forms.Label()
        Me.lblKikaku = New System.Windows.Forms.Label()
        Me.lblHinNm1 = New System.Windows.Forms.Label()
        Me.lblArari = New System.Windows.Forms.Label()
        Me.lblHinCd = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.lblKazeiRm = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.lblZeiTitle = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.BodyGroup = New System.Windows.Forms.GroupBox()
        Me.BodySpreadPanel = New System.Windows.Forms.Panel()
        Me.DetailSpread = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblSumGenka = New System.Windows.Forms.Label()
        Me.lblSumGenka_Title = New System.Windows.Forms.Label()
        Me.lblSumKin = New System.Windows.Forms.Label()
        Me.lblSumKin_Title = New System.Windows.Forms.Label()
        Me.lblNotice = New System.Windows.Forms.Label()
        Me.HistoryPanel = New System.Windows.Forms.Panel()
        Me.btnMoveLast = New System.Windows.Forms.Button()
        Me.btnMoveNext = New System.Windows.Forms.Button()
        Me.lblLogFl = New System.Windows.Forms.Label()
        Me.MaintDateLabel = New System.Windows.Forms.Label()
        Me.InputManLabel = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblRirekiCnt = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblRirekiPos = New System.Windows.Forms.Label()
        Me.btnMovePrevious = New System.Windows.Forms.Button()
        Me.btnMoveFirst = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.MaintProgramLabel = New System.Windows.Forms.Label()
        Me.MaintPcLabel = New System.Windows.Forms.Label()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        CType(Me.ContractNoBox, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.HeaderGroup.SuspendLayout()
        Me.HeaderPanel.SuspendLayout()
        Me.pnlHdLine_8.SuspendLayout()
        Me.pnlHdLine_7.SuspendLayout()
        Me.pnlHdLine_6.SuspendLayout()
        Me.pnlHdLine_5.SuspendLayout()
        Me.pnlHdLine_4.SuspendLayout()
        Me.HeaderLine3.SuspendLayout()
        Me.HeaderLine2.SuspendLayout()
        Me.HeaderLine1.SuspendLayout()
        Me.pnlSetumei.SuspendLayout()
        Me.BodyGroup.SuspendLayout()
        Me.BodySpreadPanel.SuspendLayout()
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.HistoryPanel.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.MaintProgramLabel)
        Me.pnlFoot.Controls.Add(Me.MaintPcLabel)
        Me.pnlFoot.Controls.Add(Me.HistoryPanel)
        Me.pnlFoot.Location = New System.Drawing.Point(0, 584)
        Me.pnlFoot.Size = New System.Drawing.Size(1284, 42)
        Me.pnlFoot.TabIndex = 3
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.lblF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF9, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF10, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF8, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF11, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF7, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF12, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF6, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.btnF5, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.HistoryPanel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintPcLabel, 0)
        Me.pnlFoot.Controls.SetChildIndex(Me.MaintProgramLabel, 0)
        '
        'btnF5
        '
        Me.btnF5.Enabled = False
        Me.btnF5.Text = ""
        Me.btnF5.Visible = False
        '
        'btnF7
        '
        Me.btnF7.Enabled = False
        Me.btnF7.Text = ""
        Me.btnF7.Visible = False
        '
        'btnF11
        '
        Me.btnF11.Enabled = False
        Me.btnF11.Text = ""
        Me.btnF11.Visible = False
        '
        'btnF8
        '
        Me.btnF8.Enabled = False
        Me.btnF8.Text = ""
        Me.btnF8.Visible = False
        '
        'btnF10
        '
        Me.btnF10.Enabled = False
        Me.btnF10.Text = ""
        Me.btnF10.Visible = False
        '
        'btnF9
        '
        Me.btnF9.Enabled = False
        Me.btnF9.Text = ""
        Me.btnF9.Visible = False
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1284, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        '
        'lblF5
        '
        Me.lblF5.Visible = False
        '
        'lblF11
        '
        Me.lblF11.Visible = False
        '
        'lblF10
        '
        Me.lblF10.Visible = False
        '
        'lblF9
        '
        Me.lblF9.Visible = False
        '
        'lblF8
        '
        Me.lblF8.Visible = False
        '
        'lblF7
        '
        Me.lblF7.Visible = False
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = "契約更新履歴照会"
        Me.lblFrmTitle.UseMnemonic = False
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.BodyGroup)
        Me.pnl1.Controls.Add(Me.HeaderGroup)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1284, 523)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.Anchor = CType((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(1172, 12)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 1
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'grpKey
        '
        Me.grpKey.BackColor = System.Drawing.Color.Transparent
        Me.grpKey.Controls.Add(Me.pnlKey)
        Me.grpKey.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpKey.Location = New System.Drawing.Point(0, 0)
        Me.grpKey.Name = "grpKey"
        Me.grpKey.Size = New System.Drawing.Size(1282, 64)
        Me.grpKey.TabIndex = 1
        Me.grpKey.TabStop = False
        Me.grpKey.Text = "伝票指定"
        '
        'pnlKey
        '
        Me.pnlKey.Controls.Add(Me.SequenceDestinationCodeLabel)
        Me.pnlKey.Controls.Add(Me.Label4)
        Me.pnlKey.Controls.Add(Me.TaxClassLabel)
        Me.pnlKey.Controls.Add(Me.lblTokskNm2)
        Me.pnlKey.Controls.Add(Me.lblTokskNm1)
        Me.pnlKey.Controls.Add(Me.lblTokskCd)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.lblMitLineNo)
        Me.pnlKey.Controls.Add(Me.Label15)
        Me.pnlKey.Controls.Add(Me.lbMitNo_Title)
        Me.pnlKey.Controls.Add(Me.lblKykUriType)
        Me.pnlKey.Controls.Add(Me.Label3)
        Me.pnlKey.Controls.Add(Me.lblNyuSouko_Title)
        Me.pnlKey.Controls.Add(Me.QuoteNoLabel)
        Me.pnlKey.Controls.Add(Me.ContractNoBox)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1276, 45)
        Me.pnlKey.TabIndex = 0
        '
        'SequenceDestinationCodeLabel
        '
        Me.SequenceDestinationCodeLabel.AutoSize = True
        Me.SequenceDestinationCodeLabel.ForeColor = System.Drawing.Color.Black
        Me.SequenceDestinationCodeLabel.Location = New System.Drawing.Point(920, 26)
        Me.SequenceDestinationCodeLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.SequenceDestinationCodeLabel.Name = "lblSeqskCd"
        Me.SequenceDestinationCodeLabel.Size = New System.Drawing.Size(105, 13)
        Me.SequenceDestinationCodeLabel.TabIndex = 25
        Me.SequenceDestinationCodeLabel.Text = "XXXXQXXXXQXXXX"
        Me.SequenceDestinationCodeLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(821, 23)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 26
        Me.Label4.Text = "請求先ｺｰﾄﾞ"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'TaxClassLabel
        '
        Me.TaxClassLabel.ForeColor = System.Drawing.Color.Black
        Me.TaxClassLabel.Location = New System.Drawing.Point(912, 1)
        Me.TaxClassLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.TaxClassLabel.Name = "lblZeiKbn"
        Me.TaxClassLabel.Size = New System.Drawing.Size(150, 19)
        Me.TaxClassLabel.TabIndex = 24
        Me.TaxClassLabel.Text = "ＫＫＫ－ＫＫＫ－ＫＫ"
        Me.TaxClassLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.TaxClassLabel.UseMnemonic = False
        '
        'lblTokskNm2
        '
        Me.lblTokskNm2.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm2.Location = New System.Drawing.Point(523, 23)
        Me.lblTokskNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm2.Name = "lblTokskNm2"
        Me.lblTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm2.TabIndex = 23
        Me.lblTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm2.UseMnemonic = False
        '
        'lblTokskNm1
        '
        Me.lblTokskNm1.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTokskNm1.Location = New System.Drawing.Point(230, 23)
        Me.lblTokskNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskNm1.Name = "lblTokskNm1"
        Me.lblTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblTokskNm1.TabIndex = 22
        Me.lblTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTokskNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskNm1.UseMnemonic = False
        '
        'lblTokskCd
        '
        Me.lblTokskCd.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblTokskCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskCd.ForeColor = System.Drawing.Color.Black
        Me.lblTokskCd.Location = New System.Drawing.Point(91, 23)
        Me.lblTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskCd.Name = "lblTokskCd"
        Me.lblTokskCd.Size = New System.Drawing.Size(136, 19)
        Me.lblTokskCd.TabIndex = 21
        Me.lblTokskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblTokskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskCd.UseMnemonic = False
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 23)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 20
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblToksk_Title.UseMnemonic = False
        '
        'lblMitLineNo
        '
        Me.lblMitLineNo.AutoSize = True
        Me.lblMitLineNo.ForeColor = System.Drawing.Color.Black
        Me.lblMitLineNo.Location = New System.Drawing.Point(460, 4)
        Me.lblMitLineNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitLineNo.Name = "lblMitLineNo"
        Me.lblMitLineNo.Size = New System.Drawing.Size(28, 13)
        Me.lblMitLineNo.TabIndex = 17
        Me.lblMitLineNo.Text = "999"
        Me.lblMitLineNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(417, 1)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 19)
        Me.Label15.TabIndex = 18
        Me.Label15.Text = "行No"
        Me.Label15.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lbMitNo_Title
        '
        Me.lbMitNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lbMitNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lbMitNo_Title.Location = New System.Drawing.Point(227, 1)
        Me.lbMitNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lbMitNo_Title.Name = "lbMitNo_Title"
        Me.lbMitNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lbMitNo_Title.TabIndex = 19
        Me.lbMitNo_Title.Text = "見積No"
        Me.lbMitNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKykUriType
        '
        Me.lblKykUriType.BackColor = System.Drawing.Color.Transparent
        Me.lblKykUriType.ForeColor = System.Drawing.Color.Black
        Me.lblKykUriType.Location = New System.Drawing.Point(620, 1)
        Me.lblKykUriType.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKykUriType.Name = "lblKykUriType"
        Me.lblKykUriType.Size = New System.Drawing.Size(80, 19)
        Me.lblKykUriType.TabIndex = 12
        Me.lblKykUriType.Text = "ＫＫＫＫＱ"
        Me.lblKykUriType.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKykUriType.UseMnemonic = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(821, 1)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(90, 19)
        Me.Label3.TabIndex = 10
        Me.Label3.Text = "税処理区分"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label3.UseMnemonic = False
        '
        'lblNyuSouko_Title
        '
        Me.lblNyuSouko_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNyuSouko_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNyuSouko_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNyuSouko_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblNyuSouko_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNyuSouko_Title.Name = "lblNyuSouko_Title"
        Me.lblNyuSouko_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNyuSouko_Title.TabIndex = 10
        Me.lblNyuSouko_Title.Text = "計上形式"
        Me.lblNyuSouko_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNyuSouko_Title.UseMnemonic = False
        '
        'QuoteNoLabel
        '
        Me.QuoteNoLabel.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.QuoteNoLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.QuoteNoLabel.ForeColor = System.Drawing.Color.Black
        Me.QuoteNoLabel.Location = New System.Drawing.Point(318, 1)
        Me.QuoteNoLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.QuoteNoLabel.Name = "lblMitNo"
        Me.QuoteNoLabel.Size = New System.Drawing.Size(95, 19)
        Me.QuoteNoLabel.TabIndex = 9
        Me.QuoteNoLabel.Text = "XXXXQXXXX"
        Me.QuoteNoLabel.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.QuoteNoLabel.UseMnemonic = False
        '
        'ContractNoBox
        '
        Me.ContractNoBox.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.ContractNoBox.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Cut
        Me.ContractNoBox.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.ContractNoBox.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.ContractNoBox.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.ContractNoBox.DisabledForeColor = System.Drawing.Color.Black
        Me.ContractNoBox.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.ContractNoBox.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.ContractNoBox.Format = "9"
        Me.ContractNoBox.HighlightText = True
        Me.ContractNoBox.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.ContractNoBox.Location = New System.Drawing.Point(91, 1)
        Me.ContractNoBox.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ContractNoBox.MaxLength = 9
        Me.ContractNoBox.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.ContractNoBox.Name = "txtKykNo"
        Me.ContractNoBox.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.ContractNoBox.Size = New System.Drawing.Size(99, 19)
        Me.ContractNoBox.TabIndex = 1
        Me.ContractNoBox.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "契約No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenNo_Title.UseMnemonic = False
        '
        'HeaderGroup
        '
        Me.HeaderGroup.BackColor = System.Drawing.Color.Transparent
        Me.HeaderGroup.Controls.Add(Me.HeaderPanel)
        Me.HeaderGroup.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderGroup.Location = New System.Drawing.Point(0, 64)
        Me.HeaderGroup.Name = "grpHd"
        Me.HeaderGroup.Size = New System.Drawing.Size(1282, 256)
        Me.HeaderGroup.TabIndex = 2
        Me.HeaderGroup.TabStop = False
        Me.HeaderGroup.Text = "基本情報"
        '
        'HeaderPanel
        '
        Me.HeaderPanel.AutoScroll = True
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_8)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_7)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_6)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_5)
        Me.HeaderPanel.Controls.Add(Me.pnlHdLine_4)
        Me.HeaderPanel.Controls.Add(Me.HeaderLine3)
        Me.HeaderPanel.Controls.Add(Me.HeaderLine2)
        Me.HeaderPanel.Controls.Add(Me.HeaderLine1)
        Me.HeaderPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.HeaderPanel.Location = New System.Drawing.Point(3, 16)
        Me.HeaderPanel.Name = "pnlHd"
        Me.HeaderPanel.Size = New System.Drawing.Size(1276, 237)
        Me.HeaderPanel.TabIndex = 0
        '
        'pnlHdLine_8
        '
        Me.pnlHdLine_8.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_8.Controls.Add(Me.Label24)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiNm1)
        Me.pnlHdLine_8.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiCd)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiNm2)
        Me.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_8.Location = New System.Drawing.Point(0, 211)
        Me.pnlHdLine_8.Name = "pnlHdLine_8"
        Me.pnlHdLine_8.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_8.TabIndex = 14
        '
        'lblMemo
        '
        Me.lblMemo.AutoSize = True
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(623, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(77, 13)
        Me.lblMemo.TabIndex = 21
        Me.lblMemo.Text = "ＫＫＫＫＱ"
        Me.lblMemo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label24.ForeColor = System.Drawing.Color.Black
        Me.Label24.Location = New System.Drawing.Point(1, 1)
        Me.Label24.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label24.Name = "Label24"
        Me.Label24.Size = New System.Drawing.Size(90, 19)
        Me.Label24.TabIndex = 0
        Me.Label24.Text = "摘要"
        Me.Label24.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label24.UseMnemonic = False
        '
        'lblTekiNm1
        '
        Me.lblTekiNm1.BackColor = System.Drawing.Color.White
        Me.lblTekiNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm1.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm1.Location = New System.Drawing.Point(195, 1)
        Me.lblTekiNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm1.Name = "lblTekiNm1"
        Me.lblTekiNm1.Size = New System.Drawing.Size(159, 19)
        Me.lblTekiNm1.TabIndex = 18
        Me.lblTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm1.UseMnemonic = False
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(524, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(90, 21)
        Me.btnMemo.TabIndex = 4
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'lblTekiCd
        '
        Me.lblTekiCd.BackColor = System.Drawing.Color.White
        Me.lblTekiCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiCd.ForeColor = System.Drawing.Color.Black
        Me.lblTekiCd.Location = New System.Drawing.Point(92, 1)
        Me.lblTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiCd.Name = "lblTekiCd"
        Me.lblTekiCd.Size = New System.Drawing.Size(101, 19)
        Me.lblTekiCd.TabIndex = 17
        Me.lblTekiCd.Text = "XXXXQXX"
        Me.lblTekiCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiCd.UseMnemonic = False
        '
        'lblTekiNm2
        '
        Me.lblTekiNm2.BackColor = System.Drawing.Color.White
        Me.lblTekiNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTekiNm2.ForeColor = System.Drawing.Color.Black
        Me.lblTekiNm2.Location = New System.Drawing.Point(358, 1)
        Me.lblTekiNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiNm2.Name = "lblTekiNm2"
        Me.lblTekiNm2.Size = New System.Drawing.Size(163, 19)
        Me.lblTekiNm2.TabIndex = 19
        Me.lblTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblTekiNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTekiNm2.UseMnemonic = False
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.lblKenmei)
        Me.pnlHdLine_7.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_7.Controls.Add(Me.lblTokskTno)
        Me.pnlHdLine_7.Controls.Add(Me.lblTokskTno_Title)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 190)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_7.TabIndex = 13
        '
        'lblKenmei
        '
        Me.lblKenmei.BackColor = System.Drawing.Color.White
        Me.lblKenmei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKenmei.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei.Location = New System.Drawing.Point(92, 1)
        Me.lblKenmei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei.Name = "lblKenmei"
        Me.lblKenmei.Size = New System.Drawing.Size(290, 19)
        Me.lblKenmei.TabIndex = 18
        Me.lblKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKenmei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKenmei.UseMnemonic = False
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(1, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblKenmei_Title.UseMnemonic = False
        '
        'lblTokskTno
        '
        Me.lblTokskTno.BackColor = System.Drawing.Color.White
        Me.lblTokskTno.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTokskTno.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno.Location = New System.Drawing.Point(614, 1)
        Me.lblTokskTno.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno.Name = "lblTokskTno"
        Me.lblTokskTno.Size = New System.Drawing.Size(175, 19)
        Me.lblTokskTno.TabIndex = 17
        Me.lblTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        Me.lblTokskTno.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTokskTno.UseMnemonic = False
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(524, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTokskTno_Title.TabIndex = 3
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTokskTno_Title.UseMnemonic = False
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblBusyo_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTikuCd)
        Me.pnlHdLine_6.Controls.Add(Me.lblBusyoCd)
        Me.pnlHdLine_6.Controls.Add(Me.lblBusyoNm)
        Me.pnlHdLine_6.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 169)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_6.TabIndex = 12
        '
        'lblBusyo_Title
        '
        Me.lblBusyo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBusyo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblBusyo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblBusyo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblBusyo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBusyo_Title.Name = "lblBusyo_Title"
        Me.lblBusyo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblBusyo_Title.TabIndex = 3
        Me.lblBusyo_Title.Text = "部署"
        Me.lblBusyo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblBusyo_Title.UseMnemonic = False
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTiku_Title.UseMnemonic = False
        '
        'lblTikuCd
        '
        Me.lblTikuCd.BackColor = System.Drawing.Color.White
        Me.lblTikuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTikuCd.ForeColor = System.Drawing.Color.Black
        Me.lblTikuCd.Location = New System.Drawing.Point(613, 1)
        Me.lblTikuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuCd.Name = "lblTikuCd"
        Me.lblTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTikuCd.TabIndex = 16
        Me.lblTikuCd.Text = "XXXX"
        Me.lblTikuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTikuCd.UseMnemonic = False
        '
        'lblBusyoCd
        '
        Me.lblBusyoCd.BackColor = System.Drawing.Color.White
        Me.lblBusyoCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBusyoCd.ForeColor = System.Drawing.Color.Black
        Me.lblBusyoCd.Location = New System.Drawing.Point(91, 1)
        Me.lblBusyoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBusyoCd.Name = "lblBusyoCd"
        Me.lblBusyoCd.Size = New System.Drawing.Size(101, 19)
        Me.lblBusyoCd.TabIndex = 18
        Me.lblBusyoCd.Text = "XXXXQXX"
        Me.lblBusyoCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBusyoCd.UseMnemonic = False
        '
        'lblBusyoNm
        '
        Me.lblBusyoNm.BackColor = System.Drawing.Color.White
        Me.lblBusyoNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblBusyoNm.ForeColor = System.Drawing.Color.Black
        Me.lblBusyoNm.Location = New System.Drawing.Point(194, 1)
        Me.lblBusyoNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBusyoNm.Name = "lblBusyoNm"
        Me.lblBusyoNm.Size = New System.Drawing.Size(220, 19)
        Me.lblBusyoNm.TabIndex = 17
        Me.lblBusyoNm.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblBusyoNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblBusyoNm.UseMnemonic = False
        '
        'lblTikuNm
        '
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(671, 2)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(80, 19)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTikuNm.UseMnemonic = False
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr2)
        Me.pnlHdLine_5.Controls.Add(Me.lblPostNo)
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr1)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 148)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_5.TabIndex = 11
        '
        'lblFaxNo
        '
        Me.lblFaxNo.BackColor = System.Drawing.Color.White
        Me.lblFaxNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblFaxNo.ForeColor = System.Drawing.Color.Black
        Me.lblFaxNo.Location = New System.Drawing.Point(1027, 1)
        Me.lblFaxNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblFaxNo.Name = "lblFaxNo"
        Me.lblFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.lblFaxNo.TabIndex = 26
        Me.lblFaxNo.Text = "XXXXQXXXXQXXXXQ"
        Me.lblFaxNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblFaxNo.UseMnemonic = False
        '
        'lblTelFaxNo_Title
        '
        Me.lblTelFaxNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelFaxNo_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTelFaxNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelFaxNo_Title.Location = New System.Drawing.Point(821, 1)
        Me.lblTelFaxNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelFaxNo_Title.Name = "lblTelFaxNo_Title"
        Me.lblTelFaxNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelFaxNo_Title.TabIndex = 4
        Me.lblTelFaxNo_Title.Text = "TEL FAX"
        Me.lblTelFaxNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTelFaxNo_Title.UseMnemonic = False
        '
        'lblTelNo
        '
        Me.lblTelNo.BackColor = System.Drawing.Color.White
        Me.lblTelNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTelNo.ForeColor = System.Drawing.Color.Black
        Me.lblTelNo.Location = New System.Drawing.Point(912, 1)
        Me.lblTelNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelNo.Name = "lblTelNo"
        Me.lblTelNo.Size = New System.Drawing.Size(115, 19)
        Me.lblTelNo.TabIndex = 18
        Me.lblTelNo.Text = "XXXXQXXXXQXXXXQ"
        Me.lblTelNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTelNo.UseMnemonic = False
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblAdr_Title.UseMnemonic = False
        '
        'lblAdr2
        '
        Me.lblAdr2.BackColor = System.Drawing.Color.White
        Me.lblAdr2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr2.ForeColor = System.Drawing.Color.Black
        Me.lblAdr2.Location = New System.Drawing.Point(523, 1)
        Me.lblAdr2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr2.Name = "lblAdr2"
        Me.lblAdr2.Size = New System.Drawing.Size(265, 19)
        Me.lblAdr2.TabIndex = 17
        Me.lblAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr2.UseMnemonic = False
        '
        'lblPostNo
        '
        Me.lblPostNo.BackColor = System.Drawing.Color.White
        Me.lblPostNo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblPostNo.ForeColor = System.Drawing.Color.Black
        Me.lblPostNo.Location = New System.Drawing.Point(91, 1)
        Me.lblPostNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblPostNo.Name = "lblPostNo"
        Me.lblPostNo.Size = New System.Drawing.Size(101, 19)
        Me.lblPostNo.TabIndex = 15
        Me.lblPostNo.Text = "XXXXQXXX"
        Me.lblPostNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblPostNo.UseMnemonic = False
        '
        'lblAdr1
        '
        Me.lblAdr1.BackColor = System.Drawing.Color.White
        Me.lblAdr1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblAdr1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblAdr1.ForeColor = System.Drawing.Color.Black
        Me.lblAdr1.Location = New System.Drawing.Point(194, 1)
        Me.lblAdr1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr1.Name = "lblAdr1"
        Me.lblAdr1.Size = New System.Drawing.Size(326, 19)
        Me.lblAdr1.TabIndex = 16
        Me.lblAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblAdr1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblAdr1.UseMnemonic = False
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.lblFaxNo)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyuNm2)
        Me.pnlHdLine_4.Controls.Add(Me.lblTelFaxNo_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblTelNo)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyu_Title)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyuNm1)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyuCd)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 127)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1276, 21)
        Me.pnlHdLine_4.TabIndex = 10
        '
        'lblNounyuNm2
        '
        Me.lblNounyuNm2.BackColor = System.Drawing.Color.White
        Me.lblNounyuNm2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNounyuNm2.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuNm2.Location = New System.Drawing.Point(523, 1)
        Me.lblNounyuNm2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuNm2.Name = "lblNounyuNm2"
        Me.lblNounyuNm2.Size = New System.Drawing.Size(265, 19)
        Me.lblNounyuNm2.TabIndex = 17
        Me.lblNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuNm2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNounyuNm2.UseMnemonic = False
        '
        'lblNounyu_Title
        '
        Me.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyu_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblNounyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyu_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyu_Title.Name = "lblNounyu_Title"
        Me.lblNounyu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyu_Title.TabIndex = 0
        Me.lblNounyu_Title.Text = "納入先"
        Me.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblNounyu_Title.UseMnemonic = False
        '
        'lblNounyuNm1
        '
        Me.lblNounyuNm1.BackColor = System.Drawing.Color.White
        Me.lblNounyuNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNounyuNm1.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuNm1.Location = New System.Drawing.Point(194, 1)
        Me.lblNounyuNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuNm1.Name = "lblNounyuNm1"
        Me.lblNounyuNm1.Size = New System.Drawing.Size(326, 19)
        Me.lblNounyuNm1.TabIndex = 16
        Me.lblNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblNounyuNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNounyuNm1.UseMnemonic = False
        '
        'lblNounyuCd
        '
        Me.lblNounyuCd.BackColor = System.Drawing.Color.White
        Me.lblNounyuCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblNounyuCd.ForeColor = System.Drawing.Color.Black
        Me.lblNounyuCd.Location = New System.Drawing.Point(91, 1)
        Me.lblNounyuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyuCd.Name = "lblNounyuCd"
        Me.lblNounyuCd.Size = New System.Drawing.Size(101, 19)
        Me.lblNounyuCd.TabIndex = 15
        Me.lblNounyuCd.Text = "XXXXQXXXXQXXXX"
        Me.lblNounyuCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNounyuCd.UseMnemonic = False
        '
        'HeaderLine3
        '
        Me.HeaderLine3.Controls.Add(Me.lblGotantou_Sama)
        Me.HeaderLine3.Controls.Add(Me.lblGotantou_Title)
        Me.HeaderLine3.Controls.Add(Me.lblTanto_Title)
        Me.HeaderLine3.Controls.Add(Me.lblGotantou)
        Me.HeaderLine3.Controls.Add(Me.lblTanCd)
        Me.HeaderLine3.Controls.Add(Me.lblTanRm)
        Me.HeaderLine3.Controls.Add(Me.lblJigyou_Title)
        Me.HeaderLine3.Controls.Add(Me.BusinessRemarkLabel)
        Me.HeaderLine3.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLine3.Location = New System.Drawing.Point(0, 106)
        Me.HeaderLine3.Name = "pnlHdLine_3"
        Me.HeaderLine3.Size = New System.Drawing.Size(1276, 21)
        Me.HeaderLine3.TabIndex = 5
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(793, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 17
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(524, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 15
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblTanto_Title.UseMnemonic = False
        '
        'lblGotantou
        '
        Me.lblGotantou.BackColor = System.Drawing.Color.White
        Me.lblGotantou.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGotantou.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou.Location = New System.Drawing.Point(614, 1)
        Me.lblGotantou.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou.Name = "lblGotantou"
        Me.lblGotantou.Size = New System.Drawing.Size(176, 19)
        Me.lblGotantou.TabIndex = 17
        Me.lblGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblGotantou.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblGotantou.UseMnemonic = False
        '
        'lblTanCd
        '
        Me.lblTanCd.BackColor = System.Drawing.Color.White
        Me.lblTanCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanCd.ForeColor = System.Drawing.Color.Black
        Me.lblTanCd.Location = New System.Drawing.Point(91, 1)
        Me.lblTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanCd.Name = "lblTanCd"
        Me.lblTanCd.Size = New System.Drawing.Size(55, 19)
        Me.lblTanCd.TabIndex = 14
        Me.lblTanCd.Text = "XXXX"
        Me.lblTanCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanCd.UseMnemonic = False
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(146, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTanRm.UseMnemonic = False
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblJigyou_Title.UseMnemonic = False
        '
        'BusinessRemarkLabel
        '
        Me.BusinessRemarkLabel.ForeColor = System.Drawing.Color.Black
        Me.BusinessRemarkLabel.Location = New System.Drawing.Point(319, 1)
        Me.BusinessRemarkLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.BusinessRemarkLabel.Name = "lblJigyouRm"
        Me.BusinessRemarkLabel.Size = New System.Drawing.Size(80, 19)
        Me.BusinessRemarkLabel.TabIndex = 4
        Me.BusinessRemarkLabel.Text = "ＫＫＫＫＱ"
        Me.BusinessRemarkLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.BusinessRemarkLabel.UseMnemonic = False
        '
        'HeaderLine2
        '
        Me.HeaderLine2.Controls.Add(Me.lblSimeYmd_Title)
        Me.HeaderLine2.Controls.Add(Me.lblSimeYmd)
        Me.HeaderLine2.Controls.Add(Me.lblDenYmd)
        Me.HeaderLine2.Controls.Add(Me.ContractDateLabel)
        Me.HeaderLine2.Controls.Add(Me.Label17)
        Me.HeaderLine2.Controls.Add(Me.lblDenYmd_Title)
        Me.HeaderLine2.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLine2.Location = New System.Drawing.Point(0, 85)
        Me.HeaderLine2.Name = "pnlHdLine_2"
        Me.HeaderLine2.Size = New System.Drawing.Size(1276, 21)
        Me.HeaderLine2.TabIndex = 1
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 15
        Me.lblSimeYmd_Title.Text = "請求締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblSimeYmd_Title.UseMnemonic = False
        '
        'lblSimeYmd
        '
        Me.lblSimeYmd.BackColor = System.Drawing.Color.White
        Me.lblSimeYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSimeYmd.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd.Location = New System.Drawing.Point(317, 1)
        Me.lblSimeYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd.Name = "lblSimeYmd"
        Me.lblSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.lblSimeYmd.TabIndex = 16
        Me.lblSimeYmd.Text = "YYYY/MM/DD"
        Me.lblSimeYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSimeYmd.UseMnemonic = False
        '
        'lblDenYmd
        '
        Me.lblDenYmd.BackColor = System.Drawing.Color.White
        Me.lblDenYmd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblDenYmd.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd.Location = New System.Drawing.Point(911, 1)
        Me.lblDenYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd.Name = "lblDenYmd"
        Me.lblDenYmd.Size = New System.Drawing.Size(99, 19)
        Me.lblDenYmd.TabIndex = 13
        Me.lblDenYmd.Text = "YYYY/MM/DD"
        Me.lblDenYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblDenYmd.UseMnemonic = False
        '
        'ContractDateLabel
        '
        Me.ContractDateLabel.BackColor = System.Drawing.Color.White
        Me.ContractDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.ContractDateLabel.ForeColor = System.Drawing.Color.Black
        Me.ContractDateLabel.Location = New System.Drawing.Point(92, 1)
        Me.ContractDateLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.ContractDateLabel.Name = "lblKykYmd"
        Me.ContractDateLabel.Size = New System.Drawing.Size(99, 19)
        Me.ContractDateLabel.TabIndex = 13
        Me.ContractDateLabel.Text = "YYYY/MM/DD"
        Me.ContractDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.ContractDateLabel.UseMnemonic = False
        '
        'Label17
        '
        Me.Label17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label17.ForeColor = System.Drawing.Color.Black
        Me.Label17.Location = New System.Drawing.Point(821, 1)
        Me.Label17.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(90, 19)
        Me.Label17.TabIndex = 5
        Me.Label17.Text = "起票日"
        Me.Label17.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.Label17.UseMnemonic = False
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(1, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 5
        Me.lblDenYmd_Title.Text = "契約日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblDenYmd_Title.UseMnemonic = False
        '
        'HeaderLine1
        '
        Me.HeaderLine1.Controls.Add(Me.lblKikanYmTo)
        Me.HeaderLine1.Controls.Add(Me.lblGentanka)
        Me.HeaderLine1.Controls.Add(Me.lblTanka)
        Me.HeaderLine1.Controls.Add(Me.lblGenZeioff)
        Me.HeaderLine1.Controls.Add(Me.lblTaniNm)
        Me.HeaderLine1.Controls.Add(Me.lblSur)
        Me.HeaderLine1.Controls.Add(Me.lblZei)
        Me.HeaderLine1.Controls.Add(Me.lblKin)
        Me.HeaderLine1.Controls.Add(Me.lblKaisu)
        Me.HeaderLine1.Controls.Add(Me.lblKeijoDD)
        Me.HeaderLine1.Controls.Add(Me.lblKikanYmFrom)
        Me.HeaderLine1.Controls.Add(Me.lblKikaku)
        Me.HeaderLine1.Controls.Add(Me.lblHinNm1)
        Me.HeaderLine1.Controls.Add(Me.lblArari)
        Me.HeaderLine1.Controls.Add(Me.lblHinCd)
        Me.HeaderLine1.Controls.Add(Me.Label5)
        Me.HeaderLine1.Controls.Add(Me.Label6)
        Me.HeaderLine1.Controls.Add(Me.lblArariRitu)
        Me.HeaderLine1.Controls.Add(Me.Label7)
        Me.HeaderLine1.Controls.Add(Me.Label8)
        Me.HeaderLine1.Controls.Add(Me.Label9)
        Me.HeaderLine1.Controls.Add(Me.Label10)
        Me.HeaderLine1.Controls.Add(Me.Label11)
        Me.HeaderLine1.Controls.Add(Me.Label12)
        Me.HeaderLine1.Controls.Add(Me.lblKazeiRm)
        Me.HeaderLine1.Controls.Add(Me.Label14)
        Me.HeaderLine1.Controls.Add(Me.Label13)
        Me.HeaderLine1.Controls.Add(Me.lblZeiTitle)
        Me.HeaderLine1.Controls.Add(Me.Label16)
        Me.HeaderLine1.Dock = System.Windows.Forms.DockStyle.Top
        Me.HeaderLine1.Location = New System.Drawing.Point(0, 0)
        Me.HeaderLine1.Name = "pnlHdLine_1"
        Me.HeaderLine1.Size = New System.Drawing.Size(1276, 85)
        Me.HeaderLine1.TabIndex = 0
        '
        'lblKikanYmTo
        '
        Me.lblKikanYmTo.BackColor = System.Drawing.Color.White
        Me.lblKikanYmTo.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKikanYmTo.ForeColor = System.Drawing.Color.Black
        Me.lblKikanYmTo.Location = New System.Drawing.Point(230, 43)
        Me.lblKikanYmTo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikanYmTo.Name = "lblKikanYmTo"
        Me.lblKikanYmTo.Size = New System.Drawing.Size(99, 19)
        Me.lblKikanYmTo.TabIndex = 13
        Me.lblKikanYmTo.Text = "YYYY年MM月"
        Me.lblKikanYmTo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKikanYmTo.UseMnemonic = False
        '
        'lblGentanka
        '
        Me.lblGentanka.BackColor = System.Drawing.Color.White
        Me.lblGentanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGentanka.ForeColor = System.Drawing.Color.Black
        Me.lblGentanka.Location = New System.Drawing.Point(912, 22)
        Me.lblGentanka.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGentanka.Name = "lblGentanka"
        Me.lblGentanka.Size = New System.Drawing.Size(99, 19)
        Me.lblGentanka.TabIndex = 13
        Me.lblGentanka.Text = "999,999,999,999"
        Me.lblGentanka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGentanka.UseMnemonic = False
        '
        'lblTanka
        '
        Me.lblTanka.BackColor = System.Drawing.Color.White
        Me.lblTanka.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTanka.ForeColor = System.Drawing.Color.Black
        Me.lblTanka.Location = New System.Drawing.Point(912, 1)
        Me.lblTanka.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanka.Name = "lblTanka"
        Me.lblTanka.Size = New System.Drawing.Size(99, 19)
        Me.lblTanka.TabIndex = 13
        Me.lblTanka.Text = "999,999,999,999"
        Me.lblTanka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblTanka.UseMnemonic = False
        '
        'lblGenZeioff
        '
        Me.lblGenZeioff.BackColor = System.Drawing.Color.White
        Me.lblGenZeioff.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblGenZeioff.ForeColor = System.Drawing.Color.Black
        Me.lblGenZeioff.Location = New System.Drawing.Point(614, 64)
        Me.lblGenZeioff.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGenZeioff.Name = "lblGenZeioff"
        Me.lblGenZeioff.Size = New System.Drawing.Size(99, 19)
        Me.lblGenZeioff.TabIndex = 13
        Me.lblGenZeioff.Text = "999,999,999,999"
        Me.lblGenZeioff.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblGenZeioff.UseMnemonic = False
        '
        'lblTaniNm
        '
        Me.lblTaniNm.BackColor = System.Drawing.Color.White
        Me.lblTaniNm.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblTaniNm.ForeColor = System.Drawing.Color.Black
        Me.lblTaniNm.Location = New System.Drawing.Point(717, 1)
        Me.lblTaniNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTaniNm.Name = "lblTaniNm"
        Me.lblTaniNm.Size = New System.Drawing.Size(59, 19)
        Me.lblTaniNm.TabIndex = 13
        Me.lblTaniNm.Text = "ＫＫ"
        Me.lblTaniNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblTaniNm.UseMnemonic = False
        '
        'lblSur
        '
        Me.lblSur.BackColor = System.Drawing.Color.White
        Me.lblSur.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblSur.ForeColor = System.Drawing.Color.Black
        Me.lblSur.Location = New System.Drawing.Point(614, 1)
        Me.lblSur.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSur.Name = "lblSur"
        Me.lblSur.Size = New System.Drawing.Size(99, 19)
        Me.lblSur.TabIndex = 13
        Me.lblSur.Text = "999,999,999,999"
        Me.lblSur.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblSur.UseMnemonic = False
        '
        'lblZei
        '
        Me.lblZei.BackColor = System.Drawing.Color.White
        Me.lblZei.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblZei.ForeColor = System.Drawing.Color.Black
        Me.lblZei.Location = New System.Drawing.Point(317, 64)
        Me.lblZei.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZei.Name = "lblZei"
        Me.lblZei.Size = New System.Drawing.Size(99, 19)
        Me.lblZei.TabIndex = 13
        Me.lblZei.Text = "999,999,999,999"
        Me.lblZei.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblZei.UseMnemonic = False
        '
        'lblKin
        '
        Me.lblKin.BackColor = System.Drawing.Color.White
        Me.lblKin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKin.ForeColor = System.Drawing.Color.Black
        Me.lblKin.Location = New System.Drawing.Point(91, 65)
        Me.lblKin.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKin.Name = "lblKin"
        Me.lblKin.Size = New System.Drawing.Size(99, 19)
        Me.lblKin.TabIndex = 13
        Me.lblKin.Text = "999,999,999,999"
        Me.lblKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKin.UseMnemonic = False
        '
        'lblKaisu
        '
        Me.lblKaisu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblKaisu.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKaisu.ForeColor = System.Drawing.Color.Black
        Me.lblKaisu.Location = New System.Drawing.Point(332, 43)
        Me.lblKaisu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKaisu.Name = "lblKaisu"
        Me.lblKaisu.Size = New System.Drawing.Size(35, 19)
        Me.lblKaisu.TabIndex = 13
        Me.lblKaisu.Text = "99"
        Me.lblKaisu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKaisu.UseMnemonic = False
        '
        'lblKeijoDD
        '
        Me.lblKeijoDD.BackColor = System.Drawing.Color.White
        Me.lblKeijoDD.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKeijoDD.ForeColor = System.Drawing.Color.Black
        Me.lblKeijoDD.Location = New System.Drawing.Point(614, 43)
        Me.lblKeijoDD.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKeijoDD.Name = "lblKeijoDD"
        Me.lblKeijoDD.Size = New System.Drawing.Size(32, 19)
        Me.lblKeijoDD.TabIndex = 13
        Me.lblKeijoDD.Text = "99"
        Me.lblKeijoDD.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblKeijoDD.UseMnemonic = False
        '
        'lblKikanYmFrom
        '
        Me.lblKikanYmFrom.BackColor = System.Drawing.Color.White
        Me.lblKikanYmFrom.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKikanYmFrom.ForeColor = System.Drawing.Color.Black
        Me.lblKikanYmFrom.Location = New System.Drawing.Point(91, 43)
        Me.lblKikanYmFrom.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikanYmFrom.Name = "lblKikanYmFrom"
        Me.lblKikanYmFrom.Size = New System.Drawing.Size(99, 19)
        Me.lblKikanYmFrom.TabIndex = 13
        Me.lblKikanYmFrom.Text = "YYYY年MM月"
        Me.lblKikanYmFrom.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKikanYmFrom.UseMnemonic = False
        '
        'lblKikaku
        '
        Me.lblKikaku.BackColor = System.Drawing.Color.White
        Me.lblKikaku.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblKikaku.ForeColor = System.Drawing.Color.Black
        Me.lblKikaku.Location = New System.Drawing.Point(230, 22)
        Me.lblKikaku.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKikaku.Name = "lblKikaku"
        Me.lblKikaku.Size = New System.Drawing.Size(160, 19)
        Me.lblKikaku.TabIndex = 31
        Me.lblKikaku.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.lblKikaku.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblKikaku.UseMnemonic = False
        '
        'lblHinNm1
        '
        Me.lblHinNm1.BackColor = System.Drawing.Color.White
        Me.lblHinNm1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHinNm1.ForeColor = System.Drawing.Color.Black
        Me.lblHinNm1.Location = New System.Drawing.Point(230, 1)
        Me.lblHinNm1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinNm1.Name = "lblHinNm1"
        Me.lblHinNm1.Size = New System.Drawing.Size(290, 19)
        Me.lblHinNm1.TabIndex = 31
        Me.lblHinNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        Me.lblHinNm1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHinNm1.UseMnemonic = False
        '
        'lblArari
        '
        Me.lblArari.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArari.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblArari.ForeColor = System.Drawing.Color.Black
        Me.lblArari.Location = New System.Drawing.Point(911, 64)
        Me.lblArari.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblArari.Name = "lblArari"
        Me.lblArari.Size = New System.Drawing.Size(99, 19)
        Me.lblArari.TabIndex = 9
        Me.lblArari.Text = "999,999,999,999"
        Me.lblArari.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblArari.UseMnemonic = False
        '
        'lblHinCd
        '
        Me.lblHinCd.BackColor = System.Drawing.Color.White
        Me.lblHinCd.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.lblHinCd.ForeColor = System.Drawing.Color.Black
        Me.lblHinCd.Location = New System.Drawing.Point(91, 1)
        Me.lblHinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHinCd.Name = "lblHinCd"
        Me.lblHinCd.Size = New System.Drawing.Size(136, 19)
        Me.lblHinCd.TabIndex = 30
        Me.lblHinCd.Text = "XXXXQXXXXQXXXX"
        Me.lblHinCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblHinCd.UseMnemonic = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(0, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 15
        Me.Label5.Text = "商品"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(523, 43)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 23
        Me.Label6.Text = "計上日"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblArariRitu
        '
        Me.lblArariRitu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblArariRitu.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblArariRitu.ForeColor = System.Drawing.Color.Black
        Me.lblArariRitu.Location = New System.Drawing.Point(1015, 64)
        Me.lblArariRitu.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblArariRitu.Name = "lblArariRitu"
        Me.lblArariRitu.Size = New System.Drawing.Size(40, 19)
        Me.lblArariRitu.TabIndex = 28
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(196, 46)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 26
        Me.Label7.Text = "～"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(523, 1)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 19)
        Me.Label8.TabIndex = 16
        Me.Label8.Text = "数量"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label9.ForeColor = System.Drawing.Color.Black
        Me.Label9.Location = New System.Drawing.Point(1, 43)
        Me.Label9.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(90, 19)
        Me.Label9.TabIndex = 27
        Me.Label9.Text = "契約期間"
        Me.Label9.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(821, 1)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 19)
        Me.Label10.TabIndex = 17
        Me.Label10.Text = "単価"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(821, 22)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 19)
        Me.Label11.TabIndex = 18
        Me.Label11.Text = "原単価"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(1, 65)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 19)
        Me.Label12.TabIndex = 19
        Me.Label12.Text = "契約金額"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKazeiRm
        '
        Me.lblKazeiRm.AutoSize = True
        Me.lblKazeiRm.ForeColor = System.Drawing.Color.Black
        Me.lblKazeiRm.Location = New System.Drawing.Point(423, 68)
        Me.lblKazeiRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKazeiRm.Name = "lblKazeiRm"
        Me.lblKazeiRm.Size = New System.Drawing.Size(35, 13)
        Me.lblKazeiRm.TabIndex = 24
        Me.lblKazeiRm.Text = "ＫＫ"
        Me.lblKazeiRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(372, 46)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 24
        Me.Label14.Text = "ヶ月"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(523, 64)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 19)
        Me.Label13.TabIndex = 20
        Me.Label13.Text = "原価"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiTitle
        '
        Me.lblZeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiTitle.ForeColor = System.Drawing.Color.Black
        Me.lblZeiTitle.Location = New System.Drawing.Point(227, 64)
        Me.lblZeiTitle.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiTitle.Name = "lblZeiTitle"
        Me.lblZeiTitle.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiTitle.TabIndex = 21
        Me.lblZeiTitle.Text = "消費税"
        Me.lblZeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.ForeColor = System.Drawing.Color.Black
        Me.Label16.Location = New System.Drawing.Point(821, 64)
        Me.Label16.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(90, 19)
        Me.Label16.TabIndex = 22
        Me.Label16.Text = "粗利"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 557)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1284, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1284, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblSetumei.UseMnemonic = False
        '
        'BodyGroup
        '
        Me.BodyGroup.BackColor = System.Drawing.Color.Transparent
        Me.BodyGroup.Controls.Add(Me.BodySpreadPanel)
        Me.BodyGroup.Controls.Add(Me.pnlBd_Total)
        Me.BodyGroup.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodyGroup.Location = New System.Drawing.Point(0, 320)
        Me.BodyGroup.Name = "grpBd"
        Me.BodyGroup.Size = New System.Drawing.Size(1282, 201)
        Me.BodyGroup.TabIndex = 3
        Me.BodyGroup.TabStop = False
        Me.BodyGroup.Text = "売上予定"
        '
        'BodySpreadPanel
        '
        Me.BodySpreadPanel.Controls.Add(Me.DetailSpread)
        Me.BodySpreadPanel.Dock = System.Windows.Forms.DockStyle.Fill
        Me.BodySpreadPanel.Location = New System.Drawing.Point(3, 16)
        Me.BodySpreadPanel.Name = "pnlBd_Spd"
        Me.BodySpreadPanel.Size = New System.Drawing.Size(1276, 142)
        Me.BodySpreadPanel.TabIndex = 0
        '
        'DetailSpread
        '
        Me.DetailSpread.AccessibleDescription = "spd1, Main, Row 0, Column 0, ＫＫＫ"
        Me.DetailSpread.AllowUserZoom = False
        Me.DetailSpread.AutoClipboard = False
        Me.DetailSpread.BackColor = System.Drawing.Color.LightSkyBlue
        Me.DetailSpread.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.DetailSpread.Dock = System.Windows.Forms.DockStyle.Fill
        Me.DetailSpread.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.DetailSpread.Location = New System.Drawing.Point(0, 0)
        Me.DetailSpread.Name = "spd1"
        Me.DetailSpread.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.DetailSpread.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.DetailSpread.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.DetailSpread.Size = New System.Drawing.Size(1276, 142)
        Me.DetailSpread.TabIndex = 8
        Me.DetailSpread.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.DetailSpread.SetViewportLeftColumn(0, 0, 2)
        Me.DetailSpread.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        'Formulas and custom names must be loaded with R1C1 reference style
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 44
        Me.spd1_Main.RowCount = 48
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 0).Value = "9999/99/99 ▼"
        NumberCellType5.DecimalPlaces = 4
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 1).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 1).Value = 9999999.9999R
        NumberCellType6.DecimalPlaces = 4
        NumberCellType6.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 2).CellType = NumberCellType6
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 2).Value = 9999999.9999R
        NumberCellType7.DecimalPlaces = 4
        NumberCellType7.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 3).CellType = NumberCellType7
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 3).Value = 9999999.9999R
        NumberCellType8.DecimalPlaces = 4
        NumberCellType8.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 4).CellType = NumberCellType8
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 4).Value = 9999999.9999R
        NumberCellType9.DecimalPlaces = 4
        NumberCellType9.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 5).CellType = NumberCellType9
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 5).Value = 9999999.9999R
        Me.spd1_Main.Cells.Get(0, 6).CellType = TextCellType6
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 6).Value = "XXXX ▼"
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType7
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 7).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType8
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Left
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 9).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 9).Value = False
        Me.spd1_Main.Cells.Get(0, 9).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).CellType = TextCellType9
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 10).Value = "XXXXXXXXX"
        Me.spd1_Main.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooter.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooter.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnFooterSheetCornerStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Locked = False
        Me.spd1_Main.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnFooterSheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "売上日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "予定数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "予定単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "予定金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "予定原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "予定原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "出庫倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 8).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "停止"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "売上伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(0).Label = "売上日"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 104.0!
        Me.spd1_Main.Columns.Get(1).Label = "予定数量"
        Me.spd1_Main.Columns.Get(1).Width = 92.0!
        Me.spd1_Main.Columns.Get(2).Label = "予定単価"
        Me.spd1_Main.Columns.Get(2).Width = 108.0!
        Me.spd1_Main.Columns.Get(3).Label = "予定金額"
        Me.spd1_Main.Columns.Get(3).Width = 108.0!
        Me.spd1_Main.Columns.Get(4).Label = "予定原単価"
        Me.spd1_Main.Columns.Get(4).Width = 108.0!
        Me.spd1_Main.Columns.Get(5).Label = "予定原価"
        Me.spd1_Main.Columns.Get(5).Width = 108.0!
        Me.spd1_Main.Columns.Get(6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Label = "出庫倉庫"
        Me.spd1_Main.Columns.Get(6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(6).Width = 64.0!
        Me.spd1_Main.Columns.Get(7).Width = 85.0!
        Me.spd1_Main.Columns.Get(8).Label = "備考"
        Me.spd1_Main.Columns.Get(8).Width = 145.0!
        Me.spd1_Main.Columns.Get(9).Label = "停止"
        Me.spd1_Main.Columns.Get(9).Width = 44.0!
        Me.spd1_Main.Columns.Get(10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Columns.Get(10).Label = "売上伝票No"
        Me.spd1_Main.Columns.Get(10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(10).Width = 90.0!
        Me.spd1_Main.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spd1_Main.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.DefaultStyle.Locked = False
        Me.spd1_Main.DefaultStyle.Parent = "DataAreaDefault"
        Me.spd1_Main.FilterBar.DefaultStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBar.DefaultStyle.Locked = False
        Me.spd1_Main.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
        Me.spd1_Main.FilterBar.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FilterBarHeaderStyle.BackColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.ForeColor = System.Drawing.Color.Empty
        Me.spd1_Main.FilterBarHeaderStyle.Locked = False
        Me.spd1_Main.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
        Me.spd1_Main.FilterBarHeaderStyle.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spd1_Main.FrozenColumnCount = 2
        Me.spd1_Main.Protect = True
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Rows.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.SelectionPolicy = FarPoint.Win.Spread.Model.SelectionPolicy.Single
        Me.spd1_Main.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.SheetCornerStyle.Locked = False
        Me.spd1_Main.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spd1_Main.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        '
        'pnlBd_Total
        '
        Me.pnlBd_Total.BackColor = System.Drawing.Color.Transparent
        Me.pnlBd_Total.Controls.Add(Me.lblSumGenka)
        Me.pnlBd_Total.Controls.Add(Me.lblSumGenka_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblSumKin)
        Me.pnlBd_Total.Controls.Add(Me.lblSumKin_Title)
        Me.pnlBd_Total.Controls.Add(Me.lblNotice)
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 158)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1276, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblSumGenka
        '
        Me.lblSumGenka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSumGenka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka.ForeColor = System.Drawing.Color.Black
        Me.lblSumGenka.Location = New System.Drawing.Point(488, 20)
        Me.lblSumGenka.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSumGenka.Name = "lblSumGenka"
        Me.lblSumGenka.Size = New System.Drawing.Size(110, 19)
        Me.lblSumGenka.TabIndex = 21
        Me.lblSumGenka.Text = "99,999,999,999"
        Me.lblSumGenka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka_Title
        '
        Me.lblSumGenka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSumGenka_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSumGenka_Title.Location = New System.Drawing.Point(488, 1)
        Me.lblSumGenka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSumGenka_Title.Name = "lblSumGenka_Title"
        Me.lblSumGenka_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSumGenka_Title.TabIndex = 20
        Me.lblSumGenka_Title.Text = "予定原価計"
        Me.lblSumGenka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSumKin
        '
        Me.lblSumKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSumKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumKin.ForeColor = System.Drawing.Color.Black
        Me.lblSumKin.Location = New System.Drawing.Point(375, 20)
        Me.lblSumKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSumKin.Name = "lblSumKin"
        Me.lblSumKin.Size = New System.Drawing.Size(110, 19)
        Me.lblSumKin.TabIndex = 19
        Me.lblSumKin.Text = "99,999,999,999"
        Me.lblSumKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumKin_Title
        '
        Me.lblSumKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSumKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSumKin_Title.Location = New System.Drawing.Point(375, 1)
        Me.lblSumKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSumKin_Title.Name = "lblSumKin_Title"
        Me.lblSumKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSumKin_Title.TabIndex = 18
        Me.lblSumKin_Title.Text = "予定金額計"
        Me.lblSumKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNotice
        '
        Me.lblNotice.ForeColor = System.Drawing.Color.Red
        Me.lblNotice.Location = New System.Drawing.Point(20, 1)
        Me.lblNotice.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNotice.Name = "lblNotice"
        Me.lblNotice.Size = New System.Drawing.Size(300, 38)
        Me.lblNotice.TabIndex = 17
        Me.lblNotice.Text = "※この伝票は既に削除されています。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "　最終履歴デ" &
    "ータの内容を表示しています。"
        Me.lblNotice.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblNotice.UseMnemonic = False
        Me.lblNotice.Visible = False
        '
        'HistoryPanel
        '
        Me.HistoryPanel.Controls.Add(Me.btnMoveLast)
        Me.HistoryPanel.Controls.Add(Me.btnMoveNext)
        Me.HistoryPanel.Controls.Add(Me.lblLogFl)
        Me.HistoryPanel.Controls.Add(Me.MaintDateLabel)
        Me.HistoryPanel.Controls.Add(Me.InputManLabel)
        Me.HistoryPanel.Controls.Add(Me.Label1)
        Me.HistoryPanel.Controls.Add(Me.lblRirekiCnt)
        Me.HistoryPanel.Controls.Add(Me.Label2)
        Me.HistoryPanel.Controls.Add(Me.lblRirekiPos)
        Me.HistoryPanel.Controls.Add(Me.btnMovePrevious)
        Me.HistoryPanel.Controls.Add(Me.btnMoveFirst)
        Me.HistoryPanel.Location = New System.Drawing.Point(244, 0)
        Me.HistoryPanel.Name = "pnlRireki"
        Me.HistoryPanel.Size = New System.Drawing.Size(394, 42)
        Me.HistoryPanel.TabIndex = 0
        '
        'btnMoveLast
        '
        Me.btnMoveLast.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveLast.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveLast.ForeColor = System.Drawing.Color.White
        Me.btnMoveLast.Location = New System.Drawing.Point(350, 3)
        Me.btnMoveLast.Name = "btnMoveLast"
        Me.btnMoveLast.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveLast.TabIndex = 18
        Me.btnMoveLast.Text = ">|"
        Me.btnMoveLast.UseVisualStyleBackColor = False
        '
        'btnMoveNext
        '
        Me.btnMoveNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveNext.ForeColor = System.Drawing.Color.White
        Me.btnMoveNext.Location = New System.Drawing.Point(312, 3)
        Me.btnMoveNext.Name = "btnMoveNext"
        Me.btnMoveNext.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveNext.TabIndex = 17
        Me.btnMoveNext.Text = ">"
        Me.btnMoveNext.UseVisualStyleBackColor = False
        '
        'lblLogFl
        '
        Me.lblLogFl.BackColor = System.Drawing.Color.White
        Me.lblLogFl.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblLogFl.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblLogFl.ForeColor = System.Drawing.Color.Black
        Me.lblLogFl.Location = New System.Drawing.Point(250, 21)
        Me.lblLogFl.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblLogFl.Name = "lblLogFl"
        Me.lblLogFl.Size = New System.Drawing.Size(57, 19)
        Me.lblLogFl.TabIndex = 16
        Me.lblLogFl.Text = "ＫＫＫ"
        Me.lblLogFl.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.lblLogFl.UseMnemonic = False
        '
        'MaintDateLabel
        '
        Me.MaintDateLabel.BackColor = System.Drawing.Color.White
        Me.MaintDateLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.MaintDateLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintDateLabel.ForeColor = System.Drawing.Color.Black
        Me.MaintDateLabel.Location = New System.Drawing.Point(89, 21)
        Me.MaintDateLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.MaintDateLabel.Name = "lblMntYmd"
        Me.MaintDateLabel.Size = New System.Drawing.Size(148, 19)
        Me.MaintDateLabel.TabIndex = 15
        Me.MaintDateLabel.Text = "YYYY/DD/DD HH:MM:SS"
        Me.MaintDateLabel.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.MaintDateLabel.UseMnemonic = False
        '
        'InputManLabel
        '
        Me.InputManLabel.BackColor = System.Drawing.Color.White
        Me.InputManLabel.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.InputManLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.InputManLabel.ForeColor = System.Drawing.Color.Black
        Me.InputManLabel.Location = New System.Drawing.Point(227, 1)
        Me.InputManLabel.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.InputManLabel.Name = "lblInpManRm"
        Me.InputManLabel.Size = New System.Drawing.Size(80, 19)
        Me.InputManLabel.TabIndex = 14
        Me.InputManLabel.Text = "ＫＫＫＫＱ"
        Me.InputManLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.InputManLabel.UseMnemonic = False
        '
        'Label1
        '
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(189, 1)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(36, 19)
        Me.Label1.TabIndex = 13
        Me.Label1.Text = "件中"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label1.UseMnemonic = False
        '
        'lblRirekiCnt
        '
        Me.lblRirekiCnt.BackColor = System.Drawing.Color.White
        Me.lblRirekiCnt.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiCnt.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiCnt.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiCnt.Location = New System.Drawing.Point(157, 1)
        Me.lblRirekiCnt.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiCnt.Name = "lblRirekiCnt"
        Me.lblRirekiCnt.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiCnt.TabIndex = 12
        Me.lblRirekiCnt.Text = "999"
        Me.lblRirekiCnt.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiCnt.UseMnemonic = False
        '
        'Label2
        '
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(121, 1)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(36, 19)
        Me.Label2.TabIndex = 11
        Me.Label2.Text = "件目"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.Label2.UseMnemonic = False
        '
        'lblRirekiPos
        '
        Me.lblRirekiPos.BackColor = System.Drawing.Color.White
        Me.lblRirekiPos.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblRirekiPos.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblRirekiPos.ForeColor = System.Drawing.Color.Black
        Me.lblRirekiPos.Location = New System.Drawing.Point(89, 1)
        Me.lblRirekiPos.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblRirekiPos.Name = "lblRirekiPos"
        Me.lblRirekiPos.Size = New System.Drawing.Size(32, 19)
        Me.lblRirekiPos.TabIndex = 10
        Me.lblRirekiPos.Text = "999"
        Me.lblRirekiPos.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        Me.lblRirekiPos.UseMnemonic = False
        '
        'btnMovePrevious
        '
        Me.btnMovePrevious.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMovePrevious.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMovePrevious.ForeColor = System.Drawing.Color.White
        Me.btnMovePrevious.Location = New System.Drawing.Point(46, 3)
        Me.btnMovePrevious.Name = "btnMovePrevious"
        Me.btnMovePrevious.Size = New System.Drawing.Size(37, 35)
        Me.btnMovePrevious.TabIndex = 6
        Me.btnMovePrevious.Text = "<"
        Me.btnMovePrevious.UseVisualStyleBackColor = False
        '
        'btnMoveFirst
        '
        Me.btnMoveFirst.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMoveFirst.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnMoveFirst.ForeColor = System.Drawing.Color.White
        Me.btnMoveFirst.Location = New System.Drawing.Point(8, 3)
        Me.btnMoveFirst.Name = "btnMoveFirst"
        Me.btnMoveFirst.Size = New System.Drawing.Size(37, 35)
        Me.btnMoveFirst.TabIndex = 5
        Me.btnMoveFirst.Text = "|<"
        Me.btnMoveFirst.UseVisualStyleBackColor = False
        '
        'MaintProgramLabel
        '
        Me.MaintProgramLabel.AutoSize = True
        Me.MaintProgramLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintProgramLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintProgramLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintProgramLabel.Location = New System.Drawing.Point(840, 7)
        Me.MaintProgramLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintProgramLabel.Name = "lblMntPgId"
        Me.MaintProgramLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintProgramLabel.TabIndex = 65
        Me.MaintProgramLabel.Text = "更新PGID"
        Me.MaintProgramLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'MaintPcLabel
        '
        Me.MaintPcLabel.AutoSize = True
        Me.MaintPcLabel.BackColor = System.Drawing.Color.Transparent
        Me.MaintPcLabel.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.MaintPcLabel.ForeColor = System.Drawing.Color.DimGray
        Me.MaintPcLabel.Location = New System.Drawing.Point(840, 24)
        Me.MaintPcLabel.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.MaintPcLabel.Name = "lblMntPcNm"
        Me.MaintPcLabel.Size = New System.Drawing.Size(63, 13)
        Me.MaintPcLabel.TabIndex = 66
        Me.MaintPcLabel.Text = "更新PC名"
        Me.MaintPcLabel.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'ContractHistoryForm
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1284, 626)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(500, 560)
        Me.Name = "FRM_DR45_001"
        Me.Text = "契約更新履歴照会"
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlFoot.PerformLayout()
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        CType(Me.ContractNoBox, System.ComponentModel.ISupportInitialize).EndInit()
        Me.HeaderGroup.ResumeLayout(False)
        Me.HeaderPanel.ResumeLayout(False)
        Me.pnlHdLine_8.ResumeLayout(False)
        Me.pnlHdLine_8.PerformLayout()
        Me.pnlHdLine_7.ResumeLayout(False)
        Me.pnlHdLine_6.ResumeLayout(False)
        Me.pnlHdLine_5.ResumeLayout(False)
        Me.pnlHdLine_4.ResumeLayout(False)
        Me.HeaderLine3.ResumeLayout(False)
        Me.HeaderLine2.ResumeLayout(False)
        Me.HeaderLine1.ResumeLayout(False)
        Me.HeaderLine1.PerformLayout()
        Me.pnlSetumei.ResumeLayout(False)
        Me.BodyGroup.ResumeLayout(False)
        Me.BodySpreadPanel.ResumeLayout(False)
        CType(Me.DetailSpread, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.HistoryPanel.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

End Class
