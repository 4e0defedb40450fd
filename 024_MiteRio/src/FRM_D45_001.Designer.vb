Namespace MiteRio
Partial Class FRM_D45_001
    Inherits FRM_COM01_001

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim CheckBoxCellType1 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType1 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim NumberCellType1 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType2 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType3 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType4 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim NumberCellType5 As FarPoint.Win.Spread.CellType.NumberCellType = New FarPoint.Win.Spread.CellType.NumberCellType()
        Dim TextCellType2 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType3 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim TextCellType4 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim CheckBoxCellType2 As FarPoint.Win.Spread.CellType.CheckBoxCellType = New FarPoint.Win.Spread.CellType.CheckBoxCellType()
        Dim TextCellType5 As FarPoint.Win.Spread.CellType.TextCellType = New FarPoint.Win.Spread.CellType.TextCellType()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_D45_001))
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.grpKey = New System.Windows.Forms.GroupBox()
        Me.pnlKey = New System.Windows.Forms.Panel()
        Me.pnlKykUriType = New System.Windows.Forms.Panel()
        Me.radKykUriType_MaeSeiq = New MiteRio.Ctl_ColorRadio()
        Me.radKykUriType_TeikiUri = New MiteRio.Ctl_ColorRadio()
        Me.lblDenpyoSyu = New System.Windows.Forms.Label()
        Me.txtTokskNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTokskNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.cboTaxProcFl = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.lblSeqskCd = New System.Windows.Forms.Label()
        Me.lblMitLineNo = New System.Windows.Forms.Label()
        Me.txtMitNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton2 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.lbMitNo_Title = New System.Windows.Forms.Label()
        Me.txtTokskCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton3 = New GrapeCity.Win.Editors.DropDownButton()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.lblZeiKbn_Title = New System.Windows.Forms.Label()
        Me.lblToksk_Title = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtKykNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton1 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblDenNo_Title = New System.Windows.Forms.Label()
        Me.grpHd = New System.Windows.Forms.GroupBox()
        Me.pnlHd = New System.Windows.Forms.Panel()
        Me.pnlHdLine_8 = New System.Windows.Forms.Panel()
        Me.btnMakeUriYotei = New System.Windows.Forms.Button()
        Me.lblMemo = New System.Windows.Forms.Label()
        Me.lblTekiyou_Title = New System.Windows.Forms.Label()
        Me.txtTekiNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTekiCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton6 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtTekiNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.btnMemo = New System.Windows.Forms.Button()
        Me.pnlHdLine_7 = New System.Windows.Forms.Panel()
        Me.txtKenmei = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblKenmei_Title = New System.Windows.Forms.Label()
        Me.lblTokskTno_Title = New System.Windows.Forms.Label()
        Me.txtTokskTno = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_6 = New System.Windows.Forms.Panel()
        Me.lblBusyo_Title = New System.Windows.Forms.Label()
        Me.lblTiku_Title = New System.Windows.Forms.Label()
        Me.lblTikuNm = New System.Windows.Forms.Label()
        Me.txtBusyoCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton12 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtBusyoNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtTikuCd = New MiteRio.Ctl_GcCdBox(Me.components)
        Me.pnlHdLine_5 = New System.Windows.Forms.Panel()
        Me.lblAdr_Title = New System.Windows.Forms.Label()
        Me.txtAdr1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtAdr2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPostNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.pnlHdLine_4 = New System.Windows.Forms.Panel()
        Me.txtFaxNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuNm2 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblNounyu_Title = New System.Windows.Forms.Label()
        Me.txtTelNo = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtNounyuCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton5 = New GrapeCity.Win.Editors.DropDownButton()
        Me.lblTelFaxNo_Title = New System.Windows.Forms.Label()
        Me.pnlHdLine_3 = New System.Windows.Forms.Panel()
        Me.lblGotantou_Sama = New System.Windows.Forms.Label()
        Me.lblJigyouRm = New System.Windows.Forms.Label()
        Me.lblTanto_Title = New System.Windows.Forms.Label()
        Me.txtGotantou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblJigyou_Title = New System.Windows.Forms.Label()
        Me.lblTanRm = New System.Windows.Forms.Label()
        Me.lblGotantou_Title = New System.Windows.Forms.Label()
        Me.txtTanCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton4 = New GrapeCity.Win.Editors.DropDownButton()
        Me.pnlHdLine_2 = New System.Windows.Forms.Panel()
        Me.lblDenYmd_Title = New System.Windows.Forms.Label()
        Me.txtKykYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblHaitYmd = New System.Windows.Forms.Label()
        Me.txtSimeYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.lblSimeYmd_Title = New System.Windows.Forms.Label()
        Me.txtDenYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.pnlHdLine_1 = New System.Windows.Forms.Panel()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.cboTaniNm = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.Label4 = New System.Windows.Forms.Label()
        Me.cboKazei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtKaisu = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.lblArariRitu = New System.Windows.Forms.Label()
        Me.txtKeijoDD = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtHinCd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton11 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtKikanYmFrom = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtZeioff = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtZei = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKikanYmTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtHinNm1 = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.txtGenZeioff = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtKin = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label10 = New System.Windows.Forms.Label()
        Me.txtArari = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtGentanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label8 = New System.Windows.Forms.Label()
        Me.lblZeirit = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.txtTanka = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.Label11 = New System.Windows.Forms.Label()
        Me.txtSur = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.txtKikaku = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblZeiTitle = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.chkSokuden_Kyk = New MiteRio.Ctl_ColorCheck()
        Me.pnlSetumei = New System.Windows.Forms.Panel()
        Me.lblSetumei = New System.Windows.Forms.Label()
        Me.grpBd = New System.Windows.Forms.GroupBox()
        Me.pnlBd_Spd = New System.Windows.Forms.Panel()
        Me.cboEditor_Kazei = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Syukka = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorStr_Cd = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton7 = New GrapeCity.Win.Editors.DropDownButton()
        Me.cboEditor_Tani = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Hinsyu = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.cboEditor_Denku = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.txtEditorYmd = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtEditorNum = New MiteRio.Ctl_GcColorNum(Me.components)
        Me.DropDownButton9 = New GrapeCity.Win.Editors.DropDownButton()
        Me.txtEditorStr_Nm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.DropDownButton8 = New GrapeCity.Win.Editors.DropDownButton()
        Me.spd1 = New FarPoint.Win.Spread.FpSpread()
        Me.spd1_Main = New FarPoint.Win.Spread.SheetView()
        Me.pnlBd_Total = New System.Windows.Forms.Panel()
        Me.lblSumGenka = New System.Windows.Forms.Label()
        Me.lblSumGenka_Title = New System.Windows.Forms.Label()
        Me.lblSumKin = New System.Windows.Forms.Label()
        Me.lblSumKin_Title = New System.Windows.Forms.Label()
        Me.bgwKousin = New System.ComponentModel.BackgroundWorker()
        Me.lblMode = New System.Windows.Forms.Label()
        Me.mnuSpd = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.bgwKick_WithWait = New System.ComponentModel.BackgroundWorker()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.bgwKick_NoWait = New System.ComponentModel.BackgroundWorker()
        Me.pnlSokuden = New System.Windows.Forms.Panel()
        Me.lblDenpyoInfo = New System.Windows.Forms.Label()
        Me.chkChangeSeiq = New MiteRio.Ctl_ColorCheck()
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.grpKey.SuspendLayout()
        Me.pnlKey.SuspendLayout()
        Me.pnlKykUriType.SuspendLayout()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKykNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.grpHd.SuspendLayout()
        Me.pnlHd.SuspendLayout()
        Me.pnlHdLine_8.SuspendLayout()
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_7.SuspendLayout()
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_6.SuspendLayout()
        CType(Me.txtBusyoCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtBusyoNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_5.SuspendLayout()
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_4.SuspendLayout()
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_3.SuspendLayout()
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_2.SuspendLayout()
        CType(Me.txtKykYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlHdLine_1.SuspendLayout()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboKazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaisu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKeijoDD, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanYmFrom, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZeioff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikanYmTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtHinNm1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGenZeioff, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtArari, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtGentanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtTanka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlSetumei.SuspendLayout()
        Me.grpBd.SuspendLayout()
        Me.pnlBd_Spd.SuspendLayout()
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Syukka, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.pnlBd_Total.SuspendLayout()
        Me.mnuSpd.SuspendLayout()
        Me.pnlSokuden.SuspendLayout()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Controls.Add(Me.lblDenpyoInfo)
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
        Me.pnlFoot.Controls.SetChildIndex(Me.lblDenpyoInfo, 0)
        '
        'btnF5
        '
        Me.btnF5.Text = "更新"
        '
        'btnF11
        '
        Me.btnF11.Text = ""
        '
        'btnF8
        '
        Me.btnF8.Text = "修正"
        '
        'btnF10
        '
        Me.btnF10.Text = "複写"
        '
        'pnlTitle
        '
        Me.pnlTitle.Controls.Add(Me.lblMode)
        Me.pnlTitle.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlTitle.Size = New System.Drawing.Size(1284, 34)
        Me.pnlTitle.TabIndex = 0
        Me.pnlTitle.Controls.SetChildIndex(Me.Ani_ProgressRev1, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblFrmTitle, 0)
        Me.pnlTitle.Controls.SetChildIndex(Me.lblMode, 0)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.TabIndex = 0
        Me.lblFrmTitle.Text = C_GAMEN_NAME
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnl1.Controls.Add(Me.grpBd)
        Me.pnl1.Controls.Add(Me.grpHd)
        Me.pnl1.Controls.Add(Me.grpKey)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(1284, 502)
        Me.pnl1.TabIndex = 1
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(454, 3)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(80, 10)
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
        Me.pnlKey.Controls.Add(Me.pnlKykUriType)
        Me.pnlKey.Controls.Add(Me.lblDenpyoSyu)
        Me.pnlKey.Controls.Add(Me.txtTokskNm2)
        Me.pnlKey.Controls.Add(Me.txtTokskNm1)
        Me.pnlKey.Controls.Add(Me.cboTaxProcFl)
        Me.pnlKey.Controls.Add(Me.lblSeqskCd)
        Me.pnlKey.Controls.Add(Me.lblMitLineNo)
        Me.pnlKey.Controls.Add(Me.txtMitNo)
        Me.pnlKey.Controls.Add(Me.Label15)
        Me.pnlKey.Controls.Add(Me.lbMitNo_Title)
        Me.pnlKey.Controls.Add(Me.txtTokskCd)
        Me.pnlKey.Controls.Add(Me.Label2)
        Me.pnlKey.Controls.Add(Me.lblZeiKbn_Title)
        Me.pnlKey.Controls.Add(Me.lblToksk_Title)
        Me.pnlKey.Controls.Add(Me.Label13)
        Me.pnlKey.Controls.Add(Me.txtKykNo)
        Me.pnlKey.Controls.Add(Me.lblDenNo_Title)
        Me.pnlKey.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKey.Location = New System.Drawing.Point(3, 16)
        Me.pnlKey.Name = "pnlKey"
        Me.pnlKey.Size = New System.Drawing.Size(1276, 45)
        Me.pnlKey.TabIndex = 0
        '
        'pnlKykUriType
        '
        Me.pnlKykUriType.BackColor = System.Drawing.Color.Transparent
        Me.pnlKykUriType.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlKykUriType.Controls.Add(Me.radKykUriType_MaeSeiq)
        Me.pnlKykUriType.Controls.Add(Me.radKykUriType_TeikiUri)
        Me.pnlKykUriType.Location = New System.Drawing.Point(613, 1)
        Me.pnlKykUriType.Name = "pnlKykUriType"
        Me.pnlKykUriType.Size = New System.Drawing.Size(200, 19)
        Me.pnlKykUriType.TabIndex = 6
        '
        'radKykUriType_MaeSeiq
        '
        Me.radKykUriType_MaeSeiq.AutoSize = True
        Me.radKykUriType_MaeSeiq.Location = New System.Drawing.Point(104, 0)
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
        'lblDenpyoSyu
        '
        Me.lblDenpyoSyu.AutoEllipsis = True
        Me.lblDenpyoSyu.AutoSize = True
        Me.lblDenpyoSyu.ForeColor = System.Drawing.Color.Blue
        Me.lblDenpyoSyu.Location = New System.Drawing.Point(1051, 4)
        Me.lblDenpyoSyu.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoSyu.MaximumSize = New System.Drawing.Size(430, 17)
        Me.lblDenpyoSyu.Name = "lblDenpyoSyu"
        Me.lblDenpyoSyu.Size = New System.Drawing.Size(77, 13)
        Me.lblDenpyoSyu.TabIndex = 24
        Me.lblDenpyoSyu.Text = "インポート"
        Me.lblDenpyoSyu.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTokskNm2
        '
        Me.txtTokskNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTokskNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskNm2.HighlightText = True
        Me.txtTokskNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm2.Location = New System.Drawing.Point(523, 22)
        Me.txtTokskNm2.MaxLength = 40
        Me.txtTokskNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskNm2.Name = "txtTokskNm2"
        Me.txtTokskNm2.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm2.TabIndex = 8
        Me.txtTokskNm2.TabStop = False
        Me.txtTokskNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTokskNm1
        '
        Me.txtTokskNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTokskNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskNm1.HighlightText = True
        Me.txtTokskNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTokskNm1.Location = New System.Drawing.Point(227, 22)
        Me.txtTokskNm1.MaxLength = 40
        Me.txtTokskNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskNm1.Name = "txtTokskNm1"
        Me.txtTokskNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtTokskNm1.TabIndex = 7
        Me.txtTokskNm1.TabStop = False
        Me.txtTokskNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'cboTaxProcFl
        '
        Me.cboTaxProcFl.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboTaxProcFl.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaxProcFl.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.DropDown.AllowResize = False
        Me.cboTaxProcFl.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboTaxProcFl.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaxProcFl.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboTaxProcFl.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaxProcFl.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaxProcFl.ListHeaderPane.Visible = False
        Me.cboTaxProcFl.Location = New System.Drawing.Point(912, 0)
        Me.cboTaxProcFl.Name = "cboTaxProcFl"
        Me.cboTaxProcFl.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaxProcFl.Size = New System.Drawing.Size(125, 19)
        Me.cboTaxProcFl.Spin.Wrap = False
        Me.cboTaxProcFl.TabIndex = 9
        Me.cboTaxProcFl.TabStop = False
        '
        'lblSeqskCd
        '
        Me.lblSeqskCd.AutoSize = True
        Me.lblSeqskCd.ForeColor = System.Drawing.Color.Black
        Me.lblSeqskCd.Location = New System.Drawing.Point(920, 25)
        Me.lblSeqskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSeqskCd.Name = "lblSeqskCd"
        Me.lblSeqskCd.Size = New System.Drawing.Size(105, 13)
        Me.lblSeqskCd.TabIndex = 2
        Me.lblSeqskCd.Text = "XXXXQXXXXQXXXX"
        Me.lblSeqskCd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblMitLineNo
        '
        Me.lblMitLineNo.AutoSize = True
        Me.lblMitLineNo.ForeColor = System.Drawing.Color.Black
        Me.lblMitLineNo.Location = New System.Drawing.Point(460, 4)
        Me.lblMitLineNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMitLineNo.Name = "lblMitLineNo"
        Me.lblMitLineNo.Size = New System.Drawing.Size(28, 13)
        Me.lblMitLineNo.TabIndex = 2
        Me.lblMitLineNo.Text = "999"
        Me.lblMitLineNo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtMitNo
        '
        Me.txtMitNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtMitNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtMitNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtMitNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtMitNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtMitNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtMitNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtMitNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtMitNo.Format = "Aa9"
        Me.txtMitNo.HighlightText = True
        Me.txtMitNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtMitNo.Location = New System.Drawing.Point(318, 1)
        Me.txtMitNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtMitNo.MaxLength = 9
        Me.txtMitNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMitNo.Name = "txtMitNo"
        Me.txtMitNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton2})
        Me.txtMitNo.Size = New System.Drawing.Size(99, 19)
        Me.txtMitNo.TabIndex = 3
        Me.txtMitNo.Text = "XXXXQXXXX"
        '
        'DropDownButton2
        '
        Me.DropDownButton2.Name = "DropDownButton2"
        '
        'Label15
        '
        Me.Label15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label15.ForeColor = System.Drawing.Color.Black
        Me.Label15.Location = New System.Drawing.Point(417, 1)
        Me.Label15.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(41, 19)
        Me.Label15.TabIndex = 2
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
        Me.lbMitNo_Title.TabIndex = 2
        Me.lbMitNo_Title.Text = "見積No"
        Me.lbMitNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskCd
        '
        Me.txtTokskCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokskCd.BackColor = System.Drawing.Color.White
        Me.txtTokskCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTokskCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskCd.ForeColor = System.Drawing.Color.Black
        Me.txtTokskCd.Format = "Aa9"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(91, 22)
        Me.txtTokskCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTokskCd.MaxLength = 14
        Me.txtTokskCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskCd.Name = "txtTokskCd"
        Me.txtTokskCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton3})
        Me.txtTokskCd.Size = New System.Drawing.Size(136, 19)
        Me.txtTokskCd.TabIndex = 5
        Me.txtTokskCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton3
        '
        Me.DropDownButton3.Name = "DropDownButton3"
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.ForeColor = System.Drawing.Color.Black
        Me.Label2.Location = New System.Drawing.Point(821, 22)
        Me.Label2.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(90, 19)
        Me.Label2.TabIndex = 8
        Me.Label2.Text = "請求先ｺｰﾄﾞ"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeiKbn_Title
        '
        Me.lblZeiKbn_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiKbn_Title.ForeColor = System.Drawing.Color.Black
        Me.lblZeiKbn_Title.Location = New System.Drawing.Point(821, 1)
        Me.lblZeiKbn_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiKbn_Title.Name = "lblZeiKbn_Title"
        Me.lblZeiKbn_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiKbn_Title.TabIndex = 8
        Me.lblZeiKbn_Title.Text = "税処理区分"
        Me.lblZeiKbn_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblToksk_Title
        '
        Me.lblToksk_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblToksk_Title.ForeColor = System.Drawing.Color.Black
        Me.lblToksk_Title.Location = New System.Drawing.Point(0, 22)
        Me.lblToksk_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblToksk_Title.Name = "lblToksk_Title"
        Me.lblToksk_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblToksk_Title.TabIndex = 4
        Me.lblToksk_Title.Text = "得意先"
        Me.lblToksk_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label13.ForeColor = System.Drawing.Color.Black
        Me.Label13.Location = New System.Drawing.Point(523, 1)
        Me.Label13.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(90, 19)
        Me.Label13.TabIndex = 6
        Me.Label13.Text = "計上形式"
        Me.Label13.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKykNo
        '
        Me.txtKykNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKykNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKykNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtKykNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKykNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKykNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKykNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtKykNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKykNo.Format = "Aa9"
        Me.txtKykNo.HighlightText = True
        Me.txtKykNo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKykNo.Location = New System.Drawing.Point(91, 1)
        Me.txtKykNo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtKykNo.MaxLength = 9
        Me.txtKykNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKykNo.Name = "txtKykNo"
        Me.txtKykNo.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton1})
        Me.txtKykNo.Size = New System.Drawing.Size(99, 19)
        Me.txtKykNo.TabIndex = 1
        Me.txtKykNo.Text = "999999999"
        '
        'DropDownButton1
        '
        Me.DropDownButton1.Name = "DropDownButton1"
        '
        'lblDenNo_Title
        '
        Me.lblDenNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenNo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblDenNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenNo_Title.Name = "lblDenNo_Title"
        Me.lblDenNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenNo_Title.TabIndex = 0
        Me.lblDenNo_Title.Text = "契約No"
        Me.lblDenNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'grpHd
        '
        Me.grpHd.BackColor = System.Drawing.Color.Transparent
        Me.grpHd.Controls.Add(Me.pnlHd)
        Me.grpHd.Dock = System.Windows.Forms.DockStyle.Top
        Me.grpHd.Location = New System.Drawing.Point(0, 64)
        Me.grpHd.Name = "grpHd"
        Me.grpHd.Size = New System.Drawing.Size(1282, 247)
        Me.grpHd.TabIndex = 2
        Me.grpHd.TabStop = False
        Me.grpHd.Text = "基本情報"
        '
        'pnlHd
        '
        Me.pnlHd.AutoScroll = True
        Me.pnlHd.Controls.Add(Me.pnlHdLine_8)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_7)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_6)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_5)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_4)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_3)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_2)
        Me.pnlHd.Controls.Add(Me.pnlHdLine_1)
        Me.pnlHd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlHd.Location = New System.Drawing.Point(3, 16)
        Me.pnlHd.Name = "pnlHd"
        Me.pnlHd.Size = New System.Drawing.Size(1276, 228)
        Me.pnlHd.TabIndex = 0
        '
        'pnlHdLine_8
        '
        Me.pnlHdLine_8.Controls.Add(Me.btnMakeUriYotei)
        Me.pnlHdLine_8.Controls.Add(Me.lblMemo)
        Me.pnlHdLine_8.Controls.Add(Me.lblTekiyou_Title)
        Me.pnlHdLine_8.Controls.Add(Me.txtTekiNm2)
        Me.pnlHdLine_8.Controls.Add(Me.txtTekiCd)
        Me.pnlHdLine_8.Controls.Add(Me.txtTekiNm1)
        Me.pnlHdLine_8.Controls.Add(Me.btnMemo)
        Me.pnlHdLine_8.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_8.Location = New System.Drawing.Point(0, 211)
        Me.pnlHdLine_8.Name = "pnlHdLine_8"
        Me.pnlHdLine_8.Size = New System.Drawing.Size(1259, 30)
        Me.pnlHdLine_8.TabIndex = 7
        '
        'btnMakeUriYotei
        '
        Me.btnMakeUriYotei.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMakeUriYotei.ForeColor = System.Drawing.Color.White
        Me.btnMakeUriYotei.Location = New System.Drawing.Point(821, 0)
        Me.btnMakeUriYotei.Name = "btnMakeUriYotei"
        Me.btnMakeUriYotei.Size = New System.Drawing.Size(135, 29)
        Me.btnMakeUriYotei.TabIndex = 4
        Me.btnMakeUriYotei.Text = "売上予定作成(&Y)"
        Me.btnMakeUriYotei.UseVisualStyleBackColor = False
        '
        'lblMemo
        '
        Me.lblMemo.ForeColor = System.Drawing.Color.Blue
        Me.lblMemo.Location = New System.Drawing.Point(625, 4)
        Me.lblMemo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMemo.Name = "lblMemo"
        Me.lblMemo.Size = New System.Drawing.Size(187, 25)
        Me.lblMemo.TabIndex = 15
        Me.lblMemo.Text = "ＫＫＫＫＡＫＫＫＫＢＫＫＫＫＣ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ＫＫＫＫＤＫＫＫＫＥ"
        '
        'lblTekiyou_Title
        '
        Me.lblTekiyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTekiyou_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTekiyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTekiyou_Title.Name = "lblTekiyou_Title"
        Me.lblTekiyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTekiyou_Title.TabIndex = 0
        Me.lblTekiyou_Title.Text = "摘要"
        Me.lblTekiyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTekiNm2
        '
        Me.txtTekiNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTekiNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTekiNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTekiNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm2.HighlightText = True
        Me.txtTekiNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm2.Location = New System.Drawing.Point(357, 1)
        Me.txtTekiNm2.MaxLength = 20
        Me.txtTekiNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiNm2.Name = "txtTekiNm2"
        Me.txtTekiNm2.Size = New System.Drawing.Size(163, 19)
        Me.txtTekiNm2.TabIndex = 2
        Me.txtTekiNm2.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTekiCd
        '
        Me.txtTekiCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTekiCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTekiCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTekiCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTekiCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiCd.Format = "Aa9"
        Me.txtTekiCd.HighlightText = True
        Me.txtTekiCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTekiCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTekiCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTekiCd.MaxLength = 7
        Me.txtTekiCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiCd.Name = "txtTekiCd"
        Me.txtTekiCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton6})
        Me.txtTekiCd.Size = New System.Drawing.Size(101, 19)
        Me.txtTekiCd.TabIndex = 0
        Me.txtTekiCd.Text = "XXXXQXX"
        '
        'DropDownButton6
        '
        Me.DropDownButton6.Name = "DropDownButton6"
        '
        'txtTekiNm1
        '
        Me.txtTekiNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTekiNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTekiNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTekiNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTekiNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTekiNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTekiNm1.HighlightText = True
        Me.txtTekiNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtTekiNm1.MaxLength = 20
        Me.txtTekiNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiNm1.Name = "txtTekiNm1"
        Me.txtTekiNm1.Size = New System.Drawing.Size(159, 19)
        Me.txtTekiNm1.TabIndex = 1
        Me.txtTekiNm1.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'btnMemo
        '
        Me.btnMemo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnMemo.ForeColor = System.Drawing.Color.White
        Me.btnMemo.Location = New System.Drawing.Point(523, 0)
        Me.btnMemo.Name = "btnMemo"
        Me.btnMemo.Size = New System.Drawing.Size(94, C_HD_PANEL_HEIGHT)
        Me.btnMemo.TabIndex = 3
        Me.btnMemo.Text = "メモ 有"
        Me.btnMemo.UseVisualStyleBackColor = False
        '
        'pnlHdLine_7
        '
        Me.pnlHdLine_7.Controls.Add(Me.txtKenmei)
        Me.pnlHdLine_7.Controls.Add(Me.lblKenmei_Title)
        Me.pnlHdLine_7.Controls.Add(Me.lblTokskTno_Title)
        Me.pnlHdLine_7.Controls.Add(Me.txtTokskTno)
        Me.pnlHdLine_7.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_7.Location = New System.Drawing.Point(0, 190)
        Me.pnlHdLine_7.Name = "pnlHdLine_7"
        Me.pnlHdLine_7.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_7.TabIndex = 6
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKenmei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(91, 1)
        Me.txtKenmei.MaxLength = 40
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(290, 19)
        Me.txtKenmei.TabIndex = 0
        Me.txtKenmei.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblKenmei_Title
        '
        Me.lblKenmei_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmei_Title.ForeColor = System.Drawing.Color.Black
        Me.lblKenmei_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblKenmei_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblKenmei_Title.Name = "lblKenmei_Title"
        Me.lblKenmei_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblKenmei_Title.TabIndex = 5
        Me.lblKenmei_Title.Text = "件名"
        Me.lblKenmei_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTokskTno_Title
        '
        Me.lblTokskTno_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTno_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTokskTno_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTokskTno_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTokskTno_Title.Name = "lblTokskTno_Title"
        Me.lblTokskTno_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTokskTno_Title.TabIndex = 3
        Me.lblTokskTno_Title.Text = "先方注文No"
        Me.lblTokskTno_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTokskTno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTokskTno.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTokskTno.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTokskTno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTokskTno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskTno.Location = New System.Drawing.Point(613, 1)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(175, 19)
        Me.txtTokskTno.TabIndex = 1
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'pnlHdLine_6
        '
        Me.pnlHdLine_6.Controls.Add(Me.lblBusyo_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTiku_Title)
        Me.pnlHdLine_6.Controls.Add(Me.lblTikuNm)
        Me.pnlHdLine_6.Controls.Add(Me.txtBusyoCd)
        Me.pnlHdLine_6.Controls.Add(Me.txtBusyoNm)
        Me.pnlHdLine_6.Controls.Add(Me.txtTikuCd)
        Me.pnlHdLine_6.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_6.Location = New System.Drawing.Point(0, 169)
        Me.pnlHdLine_6.Name = "pnlHdLine_6"
        Me.pnlHdLine_6.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_6.TabIndex = 5
        Me.pnlHdLine_6.Tag = "海外"
        '
        'lblBusyo_Title
        '
        Me.lblBusyo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblBusyo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblBusyo_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblBusyo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblBusyo_Title.Name = "lblBusyo_Title"
        Me.lblBusyo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblBusyo_Title.TabIndex = 3
        Me.lblBusyo_Title.Text = "部署"
        Me.lblBusyo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTiku_Title
        '
        Me.lblTiku_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTiku_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTiku_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblTiku_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTiku_Title.Name = "lblTiku_Title"
        Me.lblTiku_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTiku_Title.TabIndex = 0
        Me.lblTiku_Title.Text = "地区"
        Me.lblTiku_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTikuNm
        '
        Me.lblTikuNm.ForeColor = System.Drawing.Color.Black
        Me.lblTikuNm.Location = New System.Drawing.Point(695, 1)
        Me.lblTikuNm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTikuNm.Name = "lblTikuNm"
        Me.lblTikuNm.Size = New System.Drawing.Size(80, 19)
        Me.lblTikuNm.TabIndex = 2
        Me.lblTikuNm.Text = "ＫＫＫＫＱ"
        Me.lblTikuNm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtBusyoCd
        '
        Me.txtBusyoCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtBusyoCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtBusyoCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtBusyoCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBusyoCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBusyoCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBusyoCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtBusyoCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBusyoCd.Format = "Aa9"
        Me.txtBusyoCd.HighlightText = True
        Me.txtBusyoCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBusyoCd.Location = New System.Drawing.Point(91, 1)
        Me.txtBusyoCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtBusyoCd.MaxLength = 7
        Me.txtBusyoCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBusyoCd.Name = "txtBusyoCd"
        Me.txtBusyoCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton12})
        Me.txtBusyoCd.Size = New System.Drawing.Size(101, 19)
        Me.txtBusyoCd.TabIndex = 0
        Me.txtBusyoCd.Text = "XXXXQXX"
        '
        'DropDownButton12
        '
        Me.DropDownButton12.Name = "DropDownButton12"
        '
        'txtBusyoNm
        '
        Me.txtBusyoNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtBusyoNm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtBusyoNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBusyoNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtBusyoNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtBusyoNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtBusyoNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtBusyoNm.HighlightText = True
        Me.txtBusyoNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBusyoNm.Location = New System.Drawing.Point(194, 1)
        Me.txtBusyoNm.MaxLength = 60
        Me.txtBusyoNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBusyoNm.Name = "txtBusyoNm"
        Me.txtBusyoNm.Size = New System.Drawing.Size(326, 19)
        Me.txtBusyoNm.TabIndex = 1
        Me.txtBusyoNm.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTikuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(613, 1)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.lblTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoOn
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(75, 19)
        Me.txtTikuCd.TabIndex = 2
        Me.txtTikuCd.Text = "XXXX"
        '
        'pnlHdLine_5
        '
        Me.pnlHdLine_5.Controls.Add(Me.lblAdr_Title)
        Me.pnlHdLine_5.Controls.Add(Me.txtAdr1)
        Me.pnlHdLine_5.Controls.Add(Me.txtAdr2)
        Me.pnlHdLine_5.Controls.Add(Me.txtPostNo)
        Me.pnlHdLine_5.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_5.Location = New System.Drawing.Point(0, 148)
        Me.pnlHdLine_5.Name = "pnlHdLine_5"
        Me.pnlHdLine_5.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_5.TabIndex = 4
        '
        'lblAdr_Title
        '
        Me.lblAdr_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblAdr_Title.ForeColor = System.Drawing.Color.Black
        Me.lblAdr_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblAdr_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblAdr_Title.Name = "lblAdr_Title"
        Me.lblAdr_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblAdr_Title.TabIndex = 0
        Me.lblAdr_Title.Text = "住所"
        Me.lblAdr_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtAdr1
        '
        Me.txtAdr1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtAdr1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtAdr1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr1.HighlightText = True
        Me.txtAdr1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr1.Location = New System.Drawing.Point(194, 1)
        Me.txtAdr1.MaxLength = 40
        Me.txtAdr1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr1.Name = "txtAdr1"
        Me.txtAdr1.Size = New System.Drawing.Size(326, 19)
        Me.txtAdr1.TabIndex = 2
        Me.txtAdr1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtAdr2
        '
        Me.txtAdr2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtAdr2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtAdr2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtAdr2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtAdr2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtAdr2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtAdr2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtAdr2.HighlightText = True
        Me.txtAdr2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtAdr2.Location = New System.Drawing.Point(523, 1)
        Me.txtAdr2.MaxLength = 40
        Me.txtAdr2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtAdr2.Name = "txtAdr2"
        Me.txtAdr2.Size = New System.Drawing.Size(265, 19)
        Me.txtAdr2.TabIndex = 3
        Me.txtAdr2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtPostNo
        '
        Me.txtPostNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtPostNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtPostNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtPostNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPostNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPostNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPostNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtPostNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPostNo.HighlightText = True
        Me.txtPostNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPostNo.Location = New System.Drawing.Point(91, 1)
        Me.txtPostNo.MaxLength = 8
        Me.txtPostNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPostNo.Name = "txtPostNo"
        Me.txtPostNo.Size = New System.Drawing.Size(101, 19)
        Me.txtPostNo.TabIndex = 1
        Me.txtPostNo.Text = "XXXXQXXX"
        '
        'pnlHdLine_4
        '
        Me.pnlHdLine_4.Controls.Add(Me.txtFaxNo)
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuNm2)
        Me.pnlHdLine_4.Controls.Add(Me.lblNounyu_Title)
        Me.pnlHdLine_4.Controls.Add(Me.txtTelNo)
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuNm1)
        Me.pnlHdLine_4.Controls.Add(Me.txtNounyuCd)
        Me.pnlHdLine_4.Controls.Add(Me.lblTelFaxNo_Title)
        Me.pnlHdLine_4.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_4.Location = New System.Drawing.Point(0, 127)
        Me.pnlHdLine_4.Name = "pnlHdLine_4"
        Me.pnlHdLine_4.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_4.TabIndex = 3
        '
        'txtFaxNo
        '
        Me.txtFaxNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtFaxNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtFaxNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtFaxNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtFaxNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtFaxNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtFaxNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtFaxNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtFaxNo.HighlightText = True
        Me.txtFaxNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtFaxNo.Location = New System.Drawing.Point(1029, 1)
        Me.txtFaxNo.MaxLength = 15
        Me.txtFaxNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtFaxNo.Name = "txtFaxNo"
        Me.txtFaxNo.Size = New System.Drawing.Size(115, 19)
        Me.txtFaxNo.TabIndex = 6
        Me.txtFaxNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtNounyuNm2
        '
        Me.txtNounyuNm2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtNounyuNm2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtNounyuNm2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm2.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm2.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtNounyuNm2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuNm2.HighlightText = True
        Me.txtNounyuNm2.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm2.Location = New System.Drawing.Point(523, 1)
        Me.txtNounyuNm2.MaxLength = 40
        Me.txtNounyuNm2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuNm2.Name = "txtNounyuNm2"
        Me.txtNounyuNm2.Size = New System.Drawing.Size(265, 19)
        Me.txtNounyuNm2.TabIndex = 3
        Me.txtNounyuNm2.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblNounyu_Title
        '
        Me.lblNounyu_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyu_Title.ForeColor = System.Drawing.Color.Black
        Me.lblNounyu_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblNounyu_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblNounyu_Title.Name = "lblNounyu_Title"
        Me.lblNounyu_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblNounyu_Title.TabIndex = 0
        Me.lblNounyu_Title.Text = "納入先"
        Me.lblNounyu_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTelNo
        '
        Me.txtTelNo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTelNo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTelNo.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTelNo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTelNo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTelNo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTelNo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTelNo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTelNo.HighlightText = True
        Me.txtTelNo.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTelNo.Location = New System.Drawing.Point(911, 1)
        Me.txtTelNo.MaxLength = 15
        Me.txtTelNo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTelNo.Name = "txtTelNo"
        Me.txtTelNo.Size = New System.Drawing.Size(115, 19)
        Me.txtTelNo.TabIndex = 5
        Me.txtTelNo.Text = "XXXXQXXXXQXXXXQ"
        '
        'txtNounyuNm1
        '
        Me.txtNounyuNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtNounyuNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtNounyuNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtNounyuNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuNm1.HighlightText = True
        Me.txtNounyuNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtNounyuNm1.Location = New System.Drawing.Point(194, 1)
        Me.txtNounyuNm1.MaxLength = 40
        Me.txtNounyuNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuNm1.Name = "txtNounyuNm1"
        Me.txtNounyuNm1.Size = New System.Drawing.Size(326, 19)
        Me.txtNounyuNm1.TabIndex = 2
        Me.txtNounyuNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtNounyuCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtNounyuCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtNounyuCd.Format = "Aa9"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(91, 1)
        Me.txtNounyuCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton5})
        Me.txtNounyuCd.Size = New System.Drawing.Size(101, 19)
        Me.txtNounyuCd.TabIndex = 1
        Me.txtNounyuCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton5
        '
        Me.DropDownButton5.Name = "DropDownButton5"
        '
        'lblTelFaxNo_Title
        '
        Me.lblTelFaxNo_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTelFaxNo_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTelFaxNo_Title.Location = New System.Drawing.Point(821, 1)
        Me.lblTelFaxNo_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTelFaxNo_Title.Name = "lblTelFaxNo_Title"
        Me.lblTelFaxNo_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTelFaxNo_Title.TabIndex = 4
        Me.lblTelFaxNo_Title.Text = "TEL FAX"
        Me.lblTelFaxNo_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHdLine_3
        '
        Me.pnlHdLine_3.Controls.Add(Me.lblGotantou_Sama)
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyouRm)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanto_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtGotantou)
        Me.pnlHdLine_3.Controls.Add(Me.lblJigyou_Title)
        Me.pnlHdLine_3.Controls.Add(Me.lblTanRm)
        Me.pnlHdLine_3.Controls.Add(Me.lblGotantou_Title)
        Me.pnlHdLine_3.Controls.Add(Me.txtTanCd)
        Me.pnlHdLine_3.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_3.Location = New System.Drawing.Point(0, 106)
        Me.pnlHdLine_3.Name = "pnlHdLine_3"
        Me.pnlHdLine_3.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_3.TabIndex = 2
        '
        'lblGotantou_Sama
        '
        Me.lblGotantou_Sama.BackColor = System.Drawing.Color.Transparent
        Me.lblGotantou_Sama.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Sama.Location = New System.Drawing.Point(792, 1)
        Me.lblGotantou_Sama.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Sama.Name = "lblGotantou_Sama"
        Me.lblGotantou_Sama.Size = New System.Drawing.Size(20, 19)
        Me.lblGotantou_Sama.TabIndex = 8
        Me.lblGotantou_Sama.Text = "様"
        Me.lblGotantou_Sama.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblJigyouRm
        '
        Me.lblJigyouRm.ForeColor = System.Drawing.Color.Black
        Me.lblJigyouRm.Location = New System.Drawing.Point(323, 1)
        Me.lblJigyouRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyouRm.Name = "lblJigyouRm"
        Me.lblJigyouRm.Size = New System.Drawing.Size(80, 19)
        Me.lblJigyouRm.TabIndex = 4
        Me.lblJigyouRm.Text = "ＫＫＫＫＱ"
        Me.lblJigyouRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTanto_Title
        '
        Me.lblTanto_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTanto_Title.ForeColor = System.Drawing.Color.Black
        Me.lblTanto_Title.Location = New System.Drawing.Point(0, 1)
        Me.lblTanto_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanto_Title.Name = "lblTanto_Title"
        Me.lblTanto_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblTanto_Title.TabIndex = 0
        Me.lblTanto_Title.Text = "担当者"
        Me.lblTanto_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGotantou.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(613, 1)
        Me.txtGotantou.MaxLength = 100
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(176, 19)
        Me.txtGotantou.TabIndex = 7
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblJigyou_Title
        '
        Me.lblJigyou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblJigyou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblJigyou_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblJigyou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblJigyou_Title.Name = "lblJigyou_Title"
        Me.lblJigyou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblJigyou_Title.TabIndex = 3
        Me.lblJigyou_Title.Text = "事業所"
        Me.lblJigyou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblTanRm
        '
        Me.lblTanRm.ForeColor = System.Drawing.Color.Black
        Me.lblTanRm.Location = New System.Drawing.Point(148, 1)
        Me.lblTanRm.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblTanRm.Name = "lblTanRm"
        Me.lblTanRm.Size = New System.Drawing.Size(80, 19)
        Me.lblTanRm.TabIndex = 2
        Me.lblTanRm.Text = "ＫＫＫＫＱ"
        Me.lblTanRm.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblGotantou_Title
        '
        Me.lblGotantou_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantou_Title.ForeColor = System.Drawing.Color.Black
        Me.lblGotantou_Title.Location = New System.Drawing.Point(523, 1)
        Me.lblGotantou_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblGotantou_Title.Name = "lblGotantou_Title"
        Me.lblGotantou_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblGotantou_Title.TabIndex = 6
        Me.lblGotantou_Title.Text = "先方担当者"
        Me.lblGotantou_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTanCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanCd.Format = "Aa9"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(91, 1)
        Me.txtTanCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtTanCd.MaxLength = 4
        Me.txtTanCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTanCd.Name = "txtTanCd"
        Me.txtTanCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton4})
        Me.txtTanCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTanCd.TabIndex = 1
        Me.txtTanCd.Text = "XXXX"
        '
        'DropDownButton4
        '
        Me.DropDownButton4.Name = "DropDownButton4"
        '
        'pnlHdLine_2
        '
        Me.pnlHdLine_2.Controls.Add(Me.chkChangeSeiq)
        Me.pnlHdLine_2.Controls.Add(Me.lblDenYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtKykYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblHaitYmd)
        Me.pnlHdLine_2.Controls.Add(Me.txtSimeYmd)
        Me.pnlHdLine_2.Controls.Add(Me.lblSimeYmd_Title)
        Me.pnlHdLine_2.Controls.Add(Me.txtDenYmd)
        Me.pnlHdLine_2.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_2.Location = New System.Drawing.Point(0, 85)
        Me.pnlHdLine_2.Name = "pnlHdLine_2"
        Me.pnlHdLine_2.Size = New System.Drawing.Size(1259, C_HD_PANEL_HEIGHT)
        Me.pnlHdLine_2.TabIndex = 1
        '
        'lblDenYmd_Title
        '
        Me.lblDenYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblDenYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblDenYmd_Title.Location = New System.Drawing.Point(821, 1)
        Me.lblDenYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenYmd_Title.Name = "lblDenYmd_Title"
        Me.lblDenYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblDenYmd_Title.TabIndex = 2
        Me.lblDenYmd_Title.Text = "起票日"
        Me.lblDenYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKykYmd
        '
        Me.txtKykYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKykYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKykYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKykYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKykYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKykYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKykYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKykYmd.Location = New System.Drawing.Point(91, 1)
        Me.txtKykYmd.Name = "txtKykYmd"
        Me.txtKykYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtKykYmd.orgMaxValue = "9999/12/31"
        Me.txtKykYmd.orgMinValue = "0001/01/01"
        Me.txtKykYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKykYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtKykYmd.Spin.AllowSpin = False
        Me.txtKykYmd.TabIndex = 0
        Me.txtKykYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblHaitYmd
        '
        Me.lblHaitYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblHaitYmd.ForeColor = System.Drawing.Color.Black
        Me.lblHaitYmd.Location = New System.Drawing.Point(0, 1)
        Me.lblHaitYmd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblHaitYmd.Name = "lblHaitYmd"
        Me.lblHaitYmd.Size = New System.Drawing.Size(90, 19)
        Me.lblHaitYmd.TabIndex = 6
        Me.lblHaitYmd.Text = "契約日"
        Me.lblHaitYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSimeYmd
        '
        Me.txtSimeYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSimeYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSimeYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSimeYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSimeYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSimeYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtSimeYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSimeYmd.Location = New System.Drawing.Point(318, 1)
        Me.txtSimeYmd.Name = "txtSimeYmd"
        Me.txtSimeYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtSimeYmd.orgMaxValue = "9999/12/31"
        Me.txtSimeYmd.orgMinValue = "0001/01/01"
        Me.txtSimeYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSimeYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtSimeYmd.Spin.AllowSpin = False
        Me.txtSimeYmd.TabIndex = 1
        Me.txtSimeYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'lblSimeYmd_Title
        '
        Me.lblSimeYmd_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSimeYmd_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSimeYmd_Title.Location = New System.Drawing.Point(227, 1)
        Me.lblSimeYmd_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblSimeYmd_Title.Name = "lblSimeYmd_Title"
        Me.lblSimeYmd_Title.Size = New System.Drawing.Size(90, 19)
        Me.lblSimeYmd_Title.TabIndex = 4
        Me.lblSimeYmd_Title.Text = "請求締日"
        Me.lblSimeYmd_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmd
        '
        Me.txtDenYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtDenYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtDenYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtDenYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtDenYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmd.Location = New System.Drawing.Point(911, 1)
        Me.txtDenYmd.Name = "txtDenYmd"
        Me.txtDenYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtDenYmd.orgMaxValue = "9999/12/31"
        Me.txtDenYmd.orgMinValue = "0001/01/01"
        Me.txtDenYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmd.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmd.Spin.AllowSpin = False
        Me.txtDenYmd.TabIndex = 3
        Me.txtDenYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'pnlHdLine_1
        '
        Me.pnlHdLine_1.Controls.Add(Me.Label5)
        Me.pnlHdLine_1.Controls.Add(Me.cboTaniNm)
        Me.pnlHdLine_1.Controls.Add(Me.Label4)
        Me.pnlHdLine_1.Controls.Add(Me.cboKazei)
        Me.pnlHdLine_1.Controls.Add(Me.txtKaisu)
        Me.pnlHdLine_1.Controls.Add(Me.lblArariRitu)
        Me.pnlHdLine_1.Controls.Add(Me.txtKeijoDD)
        Me.pnlHdLine_1.Controls.Add(Me.txtHinCd)
        Me.pnlHdLine_1.Controls.Add(Me.txtKikanYmFrom)
        Me.pnlHdLine_1.Controls.Add(Me.txtZeioff)
        Me.pnlHdLine_1.Controls.Add(Me.txtZei)
        Me.pnlHdLine_1.Controls.Add(Me.txtKikanYmTo)
        Me.pnlHdLine_1.Controls.Add(Me.txtHinNm1)
        Me.pnlHdLine_1.Controls.Add(Me.Label3)
        Me.pnlHdLine_1.Controls.Add(Me.Label6)
        Me.pnlHdLine_1.Controls.Add(Me.txtGenZeioff)
        Me.pnlHdLine_1.Controls.Add(Me.Label1)
        Me.pnlHdLine_1.Controls.Add(Me.Label7)
        Me.pnlHdLine_1.Controls.Add(Me.txtKin)
        Me.pnlHdLine_1.Controls.Add(Me.Label10)
        Me.pnlHdLine_1.Controls.Add(Me.txtArari)
        Me.pnlHdLine_1.Controls.Add(Me.txtGentanka)
        Me.pnlHdLine_1.Controls.Add(Me.Label8)
        Me.pnlHdLine_1.Controls.Add(Me.lblZeirit)
        Me.pnlHdLine_1.Controls.Add(Me.Label14)
        Me.pnlHdLine_1.Controls.Add(Me.txtTanka)
        Me.pnlHdLine_1.Controls.Add(Me.Label11)
        Me.pnlHdLine_1.Controls.Add(Me.txtSur)
        Me.pnlHdLine_1.Controls.Add(Me.txtKikaku)
        Me.pnlHdLine_1.Controls.Add(Me.lblZeiTitle)
        Me.pnlHdLine_1.Controls.Add(Me.Label12)
        Me.pnlHdLine_1.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHdLine_1.Location = New System.Drawing.Point(0, 0)
        Me.pnlHdLine_1.Name = "pnlHdLine_1"
        Me.pnlHdLine_1.Size = New System.Drawing.Size(1259, 85)
        Me.pnlHdLine_1.TabIndex = 0
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.ForeColor = System.Drawing.Color.Black
        Me.Label5.Location = New System.Drawing.Point(0, 1)
        Me.Label5.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(90, 19)
        Me.Label5.TabIndex = 0
        Me.Label5.Text = "商品"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboTaniNm
        '
        Me.cboTaniNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboTaniNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboTaniNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaniNm.DisabledForeColor = System.Drawing.Color.Black
        Me.cboTaniNm.DropDown.AllowResize = False
        Me.cboTaniNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboTaniNm.HighlightText = True
        Me.cboTaniNm.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboTaniNm.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboTaniNm.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboTaniNm.ListHeaderPane.Visible = False
        Me.cboTaniNm.Location = New System.Drawing.Point(717, 1)
        Me.cboTaniNm.Name = "cboTaniNm"
        Me.cboTaniNm.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboTaniNm.Size = New System.Drawing.Size(59, 19)
        Me.cboTaniNm.Spin.Wrap = False
        Me.cboTaniNm.TabIndex = 4
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label4.ForeColor = System.Drawing.Color.Black
        Me.Label4.Location = New System.Drawing.Point(523, 43)
        Me.Label4.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(90, 19)
        Me.Label4.TabIndex = 2
        Me.Label4.Text = "計上日"
        Me.Label4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'cboKazei
        '
        Me.cboKazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboKazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboKazei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboKazei.DropDown.AllowResize = False
        Me.cboKazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboKazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboKazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboKazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.cboKazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboKazei.ListHeaderPane.Visible = False
        Me.cboKazei.Location = New System.Drawing.Point(422, 64)
        Me.cboKazei.Name = "cboKazei"
        Me.cboKazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboKazei.Size = New System.Drawing.Size(59, 19)
        Me.cboKazei.Spin.Wrap = False
        Me.cboKazei.TabIndex = 12
        '
        'txtKaisu
        '
        Me.txtKaisu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKaisu.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKaisu.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKaisu.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKaisu.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKaisu.DropDown.AllowDrop = False
        Me.txtKaisu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaisu.ForeColor = System.Drawing.Color.Black
        Me.txtKaisu.HighlightText = True
        Me.txtKaisu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaisu.Location = New System.Drawing.Point(332, 43)
        Me.txtKaisu.Name = "txtKaisu"
        Me.txtKaisu.orgDisableArrowKeys = False
        Me.txtKaisu.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtKaisu.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKaisu.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKaisu.ReadOnly = True
        Me.txtKaisu.Size = New System.Drawing.Size(35, 19)
        Me.txtKaisu.Spin.AllowSpin = False
        Me.txtKaisu.Spin.SpinOnKeys = False
        Me.txtKaisu.Spin.SpinOnWheel = False
        Me.txtKaisu.Spin.Wrap = False
        Me.txtKaisu.TabIndex = 4
        Me.txtKaisu.TabStop = False
        Me.txtKaisu.Value = New Decimal(New Integer() {9999, 0, 0, 0})
        Me.txtKaisu.ValueSign = GrapeCity.Win.Editors.ValueSignControl.Minus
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
        Me.lblArariRitu.TabIndex = 9
        Me.lblArariRitu.Text = "999%"
        Me.lblArariRitu.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'txtKeijoDD
        '
        Me.txtKeijoDD.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKeijoDD.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKeijoDD.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtKeijoDD.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKeijoDD.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKeijoDD.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKeijoDD.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtKeijoDD.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKeijoDD.Format = "9"
        Me.txtKeijoDD.HighlightText = True
        Me.txtKeijoDD.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKeijoDD.Location = New System.Drawing.Point(614, 43)
        Me.txtKeijoDD.MaxLength = 2
        Me.txtKeijoDD.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKeijoDD.Name = "txtKeijoDD"
        Me.txtKeijoDD.Size = New System.Drawing.Size(32, 19)
        Me.txtKeijoDD.TabIndex = 9
        Me.txtKeijoDD.Text = "99"
        '
        'txtHinCd
        '
        Me.txtHinCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinCd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtHinCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinCd.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinCd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtHinCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinCd.Format = "Aa9"
        Me.txtHinCd.HighlightText = True
        Me.txtHinCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinCd.Location = New System.Drawing.Point(91, 1)
        Me.txtHinCd.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.txtHinCd.MaxLength = 14
        Me.txtHinCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinCd.Name = "txtHinCd"
        Me.txtHinCd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton11})
        Me.txtHinCd.Size = New System.Drawing.Size(136, 19)
        Me.txtHinCd.TabIndex = 0
        Me.txtHinCd.Text = "XXXXQXXXXQXXXX"
        '
        'DropDownButton11
        '
        Me.DropDownButton11.Name = "DropDownButton11"
        '
        'txtKikanYmFrom
        '
        Me.txtKikanYmFrom.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanYmFrom.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanYmFrom.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanYmFrom.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanYmFrom.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanYmFrom.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanYmFrom.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanYmFrom.Location = New System.Drawing.Point(91, 43)
        Me.txtKikanYmFrom.Name = "txtKikanYmFrom"
        Me.txtKikanYmFrom.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtKikanYmFrom.orgMaxValue = "9999/12/31"
        Me.txtKikanYmFrom.orgMinValue = "0001/01/01"
        Me.txtKikanYmFrom.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanYmFrom.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanYmFrom.Spin.AllowSpin = False
        Me.txtKikanYmFrom.TabIndex = 7
        Me.txtKikanYmFrom.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtZeioff
        '
        Me.txtZeioff.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtZeioff.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZeioff.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZeioff.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZeioff.DropDown.AllowDrop = False
        Me.txtZeioff.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZeioff.HighlightText = True
        Me.txtZeioff.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZeioff.Location = New System.Drawing.Point(422, 51)
        Me.txtZeioff.Name = "txtZeioff"
        Me.txtZeioff.orgDisableArrowKeys = False
        Me.txtZeioff.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtZeioff.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZeioff.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZeioff.Size = New System.Drawing.Size(99, 19)
        Me.txtZeioff.Spin.AllowSpin = False
        Me.txtZeioff.Spin.SpinOnKeys = False
        Me.txtZeioff.Spin.SpinOnWheel = False
        Me.txtZeioff.Spin.Wrap = False
        Me.txtZeioff.TabIndex = 14
        Me.txtZeioff.TabStop = False
        Me.txtZeioff.Visible = False
        '
        'txtZei
        '
        Me.txtZei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtZei.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtZei.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtZei.DisabledForeColor = System.Drawing.Color.Black
        Me.txtZei.DropDown.AllowDrop = False
        Me.txtZei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZei.HighlightText = True
        Me.txtZei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZei.Location = New System.Drawing.Point(317, 64)
        Me.txtZei.Name = "txtZei"
        Me.txtZei.orgDisableArrowKeys = False
        Me.txtZei.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtZei.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtZei.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtZei.Size = New System.Drawing.Size(99, 19)
        Me.txtZei.Spin.AllowSpin = False
        Me.txtZei.Spin.SpinOnKeys = False
        Me.txtZei.Spin.SpinOnWheel = False
        Me.txtZei.Spin.Wrap = False
        Me.txtZei.TabIndex = 11
        '
        'txtKikanYmTo
        '
        Me.txtKikanYmTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikanYmTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikanYmTo.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikanYmTo.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikanYmTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikanYmTo.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtKikanYmTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKikanYmTo.Location = New System.Drawing.Point(227, 43)
        Me.txtKikanYmTo.Name = "txtKikanYmTo"
        Me.txtKikanYmTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtKikanYmTo.orgMaxValue = "9999/12/31"
        Me.txtKikanYmTo.orgMinValue = "0001/01/01"
        Me.txtKikanYmTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKikanYmTo.Size = New System.Drawing.Size(99, 19)
        Me.txtKikanYmTo.Spin.AllowSpin = False
        Me.txtKikanYmTo.TabIndex = 8
        Me.txtKikanYmTo.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        '
        'txtHinNm1
        '
        Me.txtHinNm1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtHinNm1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtHinNm1.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinNm1.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtHinNm1.DisabledForeColor = System.Drawing.Color.Black
        Me.txtHinNm1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtHinNm1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtHinNm1.HighlightText = True
        Me.txtHinNm1.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtHinNm1.Location = New System.Drawing.Point(227, 1)
        Me.txtHinNm1.MaxLength = 40
        Me.txtHinNm1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinNm1.Name = "txtHinNm1"
        Me.txtHinNm1.Size = New System.Drawing.Size(290, 19)
        Me.txtHinNm1.TabIndex = 1
        Me.txtHinNm1.Text = "ＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱＫＫＫＫＱ"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.ForeColor = System.Drawing.Color.Black
        Me.Label3.Location = New System.Drawing.Point(196, 46)
        Me.Label3.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(C_HD_PANEL_HEIGHT, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "～"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label6.ForeColor = System.Drawing.Color.Black
        Me.Label6.Location = New System.Drawing.Point(523, 1)
        Me.Label6.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(90, 19)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "数量"
        Me.Label6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGenZeioff
        '
        Me.txtGenZeioff.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtGenZeioff.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGenZeioff.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGenZeioff.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGenZeioff.DropDown.AllowDrop = False
        Me.txtGenZeioff.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGenZeioff.HighlightText = True
        Me.txtGenZeioff.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGenZeioff.Location = New System.Drawing.Point(613, 64)
        Me.txtGenZeioff.Name = "txtGenZeioff"
        Me.txtGenZeioff.orgDisableArrowKeys = False
        Me.txtGenZeioff.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtGenZeioff.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGenZeioff.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGenZeioff.Size = New System.Drawing.Size(99, 19)
        Me.txtGenZeioff.Spin.AllowSpin = False
        Me.txtGenZeioff.Spin.SpinOnKeys = False
        Me.txtGenZeioff.Spin.SpinOnWheel = False
        Me.txtGenZeioff.Spin.Wrap = False
        Me.txtGenZeioff.TabIndex = 13
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label1.ForeColor = System.Drawing.Color.Black
        Me.Label1.Location = New System.Drawing.Point(1, 43)
        Me.Label1.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(90, 19)
        Me.Label1.TabIndex = 6
        Me.Label1.Text = "契約期間"
        Me.Label1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label7.ForeColor = System.Drawing.Color.Black
        Me.Label7.Location = New System.Drawing.Point(821, 1)
        Me.Label7.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(90, 19)
        Me.Label7.TabIndex = 0
        Me.Label7.Text = "単価"
        Me.Label7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtKin
        '
        Me.txtKin.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKin.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtKin.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKin.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKin.DropDown.AllowDrop = False
        Me.txtKin.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKin.HighlightText = True
        Me.txtKin.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKin.Location = New System.Drawing.Point(91, 65)
        Me.txtKin.Name = "txtKin"
        Me.txtKin.orgDisableArrowKeys = False
        Me.txtKin.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtKin.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtKin.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtKin.Size = New System.Drawing.Size(99, 19)
        Me.txtKin.Spin.AllowSpin = False
        Me.txtKin.Spin.SpinOnKeys = False
        Me.txtKin.Spin.SpinOnWheel = False
        Me.txtKin.Spin.Wrap = False
        Me.txtKin.TabIndex = 10
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label10.ForeColor = System.Drawing.Color.Black
        Me.Label10.Location = New System.Drawing.Point(821, 22)
        Me.Label10.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(90, 19)
        Me.Label10.TabIndex = 0
        Me.Label10.Text = "原単価"
        Me.Label10.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtArari
        '
        Me.txtArari.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtArari.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtArari.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtArari.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtArari.DisabledForeColor = System.Drawing.Color.Black
        Me.txtArari.DropDown.AllowDrop = False
        Me.txtArari.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtArari.ForeColor = System.Drawing.Color.Black
        Me.txtArari.HighlightText = True
        Me.txtArari.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtArari.Location = New System.Drawing.Point(911, 64)
        Me.txtArari.Name = "txtArari"
        Me.txtArari.orgDisableArrowKeys = False
        Me.txtArari.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtArari.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtArari.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtArari.ReadOnly = True
        Me.txtArari.Size = New System.Drawing.Size(99, 19)
        Me.txtArari.Spin.AllowSpin = False
        Me.txtArari.Spin.SpinOnKeys = False
        Me.txtArari.Spin.SpinOnWheel = False
        Me.txtArari.Spin.Wrap = False
        Me.txtArari.TabIndex = 14
        Me.txtArari.TabStop = False
        '
        'txtGentanka
        '
        Me.txtGentanka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtGentanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtGentanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtGentanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtGentanka.DropDown.AllowDrop = False
        Me.txtGentanka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtGentanka.HighlightText = True
        Me.txtGentanka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtGentanka.Location = New System.Drawing.Point(912, 22)
        Me.txtGentanka.Name = "txtGentanka"
        Me.txtGentanka.orgDisableArrowKeys = False
        Me.txtGentanka.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtGentanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtGentanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtGentanka.Size = New System.Drawing.Size(99, 19)
        Me.txtGentanka.Spin.AllowSpin = False
        Me.txtGentanka.Spin.SpinOnKeys = False
        Me.txtGentanka.Spin.SpinOnWheel = False
        Me.txtGentanka.Spin.Wrap = False
        Me.txtGentanka.TabIndex = 6
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label8.ForeColor = System.Drawing.Color.Black
        Me.Label8.Location = New System.Drawing.Point(1, 65)
        Me.Label8.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(90, 19)
        Me.Label8.TabIndex = 0
        Me.Label8.Text = "契約金額"
        Me.Label8.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblZeirit
        '
        Me.lblZeirit.AutoSize = True
        Me.lblZeirit.ForeColor = System.Drawing.Color.Black
        Me.lblZeirit.Location = New System.Drawing.Point(482, 67)
        Me.lblZeirit.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeirit.Name = "lblZeirit"
        Me.lblZeirit.Size = New System.Drawing.Size(35, 13)
        Me.lblZeirit.TabIndex = 2
        Me.lblZeirit.Text = "税率"
        Me.lblZeirit.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        Me.lblZeirit.Visible = False
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.Black
        Me.Label14.Location = New System.Drawing.Point(372, 46)
        Me.Label14.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(35, 13)
        Me.Label14.TabIndex = 2
        Me.Label14.Text = "ヶ月"
        Me.Label14.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtTanka
        '
        Me.txtTanka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtTanka.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtTanka.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtTanka.DisabledForeColor = System.Drawing.Color.Black
        Me.txtTanka.DropDown.AllowDrop = False
        Me.txtTanka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtTanka.HighlightText = True
        Me.txtTanka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanka.Location = New System.Drawing.Point(912, 1)
        Me.txtTanka.Name = "txtTanka"
        Me.txtTanka.orgDisableArrowKeys = False
        Me.txtTanka.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtTanka.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtTanka.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtTanka.Size = New System.Drawing.Size(99, 19)
        Me.txtTanka.Spin.AllowSpin = False
        Me.txtTanka.Spin.SpinOnKeys = False
        Me.txtTanka.Spin.SpinOnWheel = False
        Me.txtTanka.Spin.Wrap = False
        Me.txtTanka.TabIndex = 5
        '
        'Label11
        '
        Me.Label11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label11.ForeColor = System.Drawing.Color.Black
        Me.Label11.Location = New System.Drawing.Point(523, 64)
        Me.Label11.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(90, 19)
        Me.Label11.TabIndex = 0
        Me.Label11.Text = "原価"
        Me.Label11.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSur
        '
        Me.txtSur.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtSur.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtSur.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSur.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSur.DropDown.AllowDrop = False
        Me.txtSur.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSur.HighlightText = True
        Me.txtSur.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSur.Location = New System.Drawing.Point(614, 1)
        Me.txtSur.Name = "txtSur"
        Me.txtSur.orgDisableArrowKeys = False
        Me.txtSur.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtSur.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtSur.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtSur.Size = New System.Drawing.Size(99, 19)
        Me.txtSur.Spin.AllowSpin = False
        Me.txtSur.Spin.SpinOnKeys = False
        Me.txtSur.Spin.SpinOnWheel = False
        Me.txtSur.Spin.Wrap = False
        Me.txtSur.TabIndex = 3
        Me.txtSur.Value = New Decimal(New Integer() {111, 0, 0, 0})
        '
        'txtKikaku
        '
        Me.txtKikaku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtKikaku.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtKikaku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKikaku.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtKikaku.DisabledForeColor = System.Drawing.Color.Black
        Me.txtKikaku.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtKikaku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKikaku.HighlightText = True
        Me.txtKikaku.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKikaku.Location = New System.Drawing.Point(227, 22)
        Me.txtKikaku.MaxLength = 40
        Me.txtKikaku.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKikaku.Name = "txtKikaku"
        Me.txtKikaku.Size = New System.Drawing.Size(160, 19)
        Me.txtKikaku.TabIndex = 2
        Me.txtKikaku.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblZeiTitle
        '
        Me.lblZeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblZeiTitle.ForeColor = System.Drawing.Color.Black
        Me.lblZeiTitle.Location = New System.Drawing.Point(227, 64)
        Me.lblZeiTitle.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblZeiTitle.Name = "lblZeiTitle"
        Me.lblZeiTitle.Size = New System.Drawing.Size(90, 19)
        Me.lblZeiTitle.TabIndex = 0
        Me.lblZeiTitle.Text = "消費税"
        Me.lblZeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label12.ForeColor = System.Drawing.Color.Black
        Me.Label12.Location = New System.Drawing.Point(821, 64)
        Me.Label12.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(90, 19)
        Me.Label12.TabIndex = 0
        Me.Label12.Text = "粗利"
        Me.Label12.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'chkSokuden_Kyk
        '
        Me.chkSokuden_Kyk.AutoSize = True
        Me.chkSokuden_Kyk.Location = New System.Drawing.Point(10, 2)
        Me.chkSokuden_Kyk.Name = "chkSokuden_Kyk"
        Me.chkSokuden_Kyk.Size = New System.Drawing.Size(222, 17)
        Me.chkSokuden_Kyk.TabIndex = 9
        Me.chkSokuden_Kyk.TabStop = False
        Me.chkSokuden_Kyk.Text = "契約書（現在プログラムなし）"
        Me.chkSokuden_Kyk.UseVisualStyleBackColor = True
        Me.chkSokuden_Kyk.Visible = False
        '
        'pnlSetumei
        '
        Me.pnlSetumei.BackColor = System.Drawing.Color.Transparent
        Me.pnlSetumei.Controls.Add(Me.lblSetumei)
        Me.pnlSetumei.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSetumei.Location = New System.Drawing.Point(0, 536)
        Me.pnlSetumei.Name = "pnlSetumei"
        Me.pnlSetumei.Size = New System.Drawing.Size(1284, 27)
        Me.pnlSetumei.TabIndex = 2
        '
        'lblSetumei
        '
        Me.lblSetumei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.lblSetumei.Location = New System.Drawing.Point(0, 0)
        Me.lblSetumei.Name = "lblSetumei"
        Me.lblSetumei.Size = New System.Drawing.Size(1284, 27)
        Me.lblSetumei.TabIndex = 22
        Me.lblSetumei.Text = "項目説明文"
        Me.lblSetumei.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'grpBd
        '
        Me.grpBd.BackColor = System.Drawing.Color.Transparent
        Me.grpBd.Controls.Add(Me.pnlBd_Spd)
        Me.grpBd.Controls.Add(Me.pnlBd_Total)
        Me.grpBd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.grpBd.Location = New System.Drawing.Point(0, 311)
        Me.grpBd.Name = "grpBd"
        Me.grpBd.Size = New System.Drawing.Size(1282, 189)
        Me.grpBd.TabIndex = 3
        Me.grpBd.TabStop = False
        Me.grpBd.Text = "売上予定"
        '
        'pnlBd_Spd
        '
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Kazei)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Syukka)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Cd)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Tani)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Hinsyu)
        Me.pnlBd_Spd.Controls.Add(Me.cboEditor_Denku)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorYmd)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorNum)
        Me.pnlBd_Spd.Controls.Add(Me.txtEditorStr_Nm)
        Me.pnlBd_Spd.Controls.Add(Me.spd1)
        Me.pnlBd_Spd.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlBd_Spd.Location = New System.Drawing.Point(3, 16)
        Me.pnlBd_Spd.Name = "pnlBd_Spd"
        Me.pnlBd_Spd.Size = New System.Drawing.Size(1276, 130)
        Me.pnlBd_Spd.TabIndex = 0
        '
        'cboEditor_Kazei
        '
        Me.cboEditor_Kazei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboEditor_Kazei.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Kazei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Kazei.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.DropDown.AllowResize = False
        Me.cboEditor_Kazei.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Kazei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Kazei.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Kazei.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Kazei.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Kazei.ListHeaderPane.Visible = False
        Me.cboEditor_Kazei.Location = New System.Drawing.Point(845, 90)
        Me.cboEditor_Kazei.Name = "cboEditor_Kazei"
        Me.cboEditor_Kazei.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Kazei.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Kazei.Spin.AllowSpin = False
        Me.cboEditor_Kazei.Spin.SpinOnKeys = False
        Me.cboEditor_Kazei.Spin.Wrap = False
        Me.cboEditor_Kazei.TabIndex = 9
        Me.cboEditor_Kazei.Visible = False
        '
        'cboEditor_Syukka
        '
        Me.cboEditor_Syukka.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboEditor_Syukka.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Syukka.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Syukka.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Syukka.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Syukka.DropDown.AllowResize = False
        Me.cboEditor_Syukka.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Syukka.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Syukka.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Syukka.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Syukka.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Syukka.ListHeaderPane.Visible = False
        Me.cboEditor_Syukka.Location = New System.Drawing.Point(660, 90)
        Me.cboEditor_Syukka.Name = "cboEditor_Syukka"
        Me.cboEditor_Syukka.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Syukka.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Syukka.Spin.AllowSpin = False
        Me.cboEditor_Syukka.TabIndex = 6
        Me.cboEditor_Syukka.Visible = False
        '
        'txtEditorStr_Cd
        '
        Me.txtEditorStr_Cd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtEditorStr_Cd.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtEditorStr_Cd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.Disable
        Me.txtEditorStr_Cd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Cd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Cd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Cd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Cd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtEditorStr_Cd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Cd.Format = "Aa9"
        Me.txtEditorStr_Cd.HighlightText = True
        Me.txtEditorStr_Cd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorStr_Cd.Location = New System.Drawing.Point(160, 90)
        Me.txtEditorStr_Cd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Cd.Name = "txtEditorStr_Cd"
        Me.txtEditorStr_Cd.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton7})
        Me.txtEditorStr_Cd.Size = New System.Drawing.Size(61, 19)
        Me.txtEditorStr_Cd.TabIndex = 1
        Me.txtEditorStr_Cd.Text = "XXXXQ"
        Me.txtEditorStr_Cd.Visible = False
        '
        'DropDownButton7
        '
        Me.DropDownButton7.Name = "DropDownButton7"
        '
        'cboEditor_Tani
        '
        Me.cboEditor_Tani.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboEditor_Tani.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Tani.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Tani.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.DropDown.AllowResize = False
        Me.cboEditor_Tani.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Tani.HighlightText = True
        Me.cboEditor_Tani.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.cboEditor_Tani.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Tani.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Tani.ListHeaderPane.Visible = False
        Me.cboEditor_Tani.Location = New System.Drawing.Point(789, 90)
        Me.cboEditor_Tani.Name = "cboEditor_Tani"
        Me.cboEditor_Tani.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Tani.Size = New System.Drawing.Size(50, 19)
        Me.cboEditor_Tani.Spin.AllowSpin = False
        Me.cboEditor_Tani.TabIndex = 8
        Me.cboEditor_Tani.Text = "ＫＫ"
        Me.cboEditor_Tani.Visible = False
        '
        'cboEditor_Hinsyu
        '
        Me.cboEditor_Hinsyu.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboEditor_Hinsyu.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Hinsyu.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Hinsyu.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.DropDown.AllowResize = False
        Me.cboEditor_Hinsyu.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Hinsyu.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Hinsyu.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Hinsyu.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Hinsyu.ListHeaderPane.Visible = False
        Me.cboEditor_Hinsyu.Location = New System.Drawing.Point(725, 90)
        Me.cboEditor_Hinsyu.Name = "cboEditor_Hinsyu"
        Me.cboEditor_Hinsyu.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Hinsyu.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Hinsyu.Spin.AllowSpin = False
        Me.cboEditor_Hinsyu.TabIndex = 7
        Me.cboEditor_Hinsyu.Visible = False
        '
        'cboEditor_Denku
        '
        Me.cboEditor_Denku.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.cboEditor_Denku.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.cboEditor_Denku.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboEditor_Denku.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.DisabledForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.DropDown.AllowResize = False
        Me.cboEditor_Denku.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboEditor_Denku.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.cboEditor_Denku.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.cboEditor_Denku.ListDisabledItemStyle.BackColor = System.Drawing.Color.PaleGreen
        Me.cboEditor_Denku.ListDisabledItemStyle.ForeColor = System.Drawing.Color.Black
        Me.cboEditor_Denku.ListHeaderPane.Visible = False
        Me.cboEditor_Denku.Location = New System.Drawing.Point(587, 90)
        Me.cboEditor_Denku.Name = "cboEditor_Denku"
        Me.cboEditor_Denku.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboEditor_Denku.Size = New System.Drawing.Size(58, 19)
        Me.cboEditor_Denku.Spin.AllowSpin = False
        Me.cboEditor_Denku.TabIndex = 5
        Me.cboEditor_Denku.Visible = False
        '
        'txtEditorYmd
        '
        Me.txtEditorYmd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtEditorYmd.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorYmd.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtEditorYmd.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorYmd.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorYmd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorYmd.HighlightText = GrapeCity.Win.Editors.HighlightText.All
        Me.txtEditorYmd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorYmd.Location = New System.Drawing.Point(471, 90)
        Me.txtEditorYmd.Name = "txtEditorYmd"
        Me.txtEditorYmd.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtEditorYmd.orgMaxValue = "9999/12/31"
        Me.txtEditorYmd.orgMinValue = "0001/01/01"
        Me.txtEditorYmd.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtEditorYmd.Size = New System.Drawing.Size(97, 19)
        Me.txtEditorYmd.Spin.AllowSpin = False
        Me.txtEditorYmd.TabIndex = 4
        Me.txtEditorYmd.Value = New Date(2010, 6, 11, 12, 0, 0, 0)
        Me.txtEditorYmd.Visible = False
        '
        'txtEditorNum
        '
        Me.txtEditorNum.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtEditorNum.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorNum.ContentAlignment = System.Drawing.ContentAlignment.MiddleRight
        Me.txtEditorNum.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorNum.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorNum.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorNum.HighlightText = True
        Me.txtEditorNum.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtEditorNum.Location = New System.Drawing.Point(345, 90)
        Me.txtEditorNum.Name = "txtEditorNum"
        Me.txtEditorNum.orgDisableArrowKeys = True
        Me.txtEditorNum.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.Clip
        Me.txtEditorNum.orgMaxValue = New Decimal(New Integer() {-1, -1, -1, 0})
        Me.txtEditorNum.orgMinValue = New Decimal(New Integer() {-1, -1, -1, -2147483648})
        Me.txtEditorNum.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton9})
        Me.txtEditorNum.Size = New System.Drawing.Size(109, 19)
        Me.txtEditorNum.Spin.AllowSpin = False
        Me.txtEditorNum.TabIndex = 3
        Me.txtEditorNum.Value = New Decimal(New Integer() {999999999, 0, 0, 0})
        Me.txtEditorNum.Visible = False
        '
        'DropDownButton9
        '
        Me.DropDownButton9.Name = "DropDownButton9"
        '
        'txtEditorStr_Nm
        '
        Me.txtEditorStr_Nm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Replace
        Me.txtEditorStr_Nm.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Replace
        Me.txtEditorStr_Nm.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.txtEditorStr_Nm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtEditorStr_Nm.DisabledBackColor = System.Drawing.Color.PaleGreen
        Me.txtEditorStr_Nm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtEditorStr_Nm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Character
        Me.txtEditorStr_Nm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtEditorStr_Nm.HighlightText = True
        Me.txtEditorStr_Nm.Location = New System.Drawing.Point(235, 90)
        Me.txtEditorStr_Nm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtEditorStr_Nm.Name = "txtEditorStr_Nm"
        Me.txtEditorStr_Nm.SideButtons.AddRange(New GrapeCity.Win.Editors.SideButtonBase() {Me.DropDownButton8})
        Me.txtEditorStr_Nm.Size = New System.Drawing.Size(101, 19)
        Me.txtEditorStr_Nm.TabIndex = 2
        Me.txtEditorStr_Nm.Text = "ＫＫＫＫＱ"
        Me.txtEditorStr_Nm.Visible = False
        '
        'DropDownButton8
        '
        Me.DropDownButton8.Name = "DropDownButton8"
        '
        'spd1
        '
        Me.spd1.AccessibleDescription = "spd1, Main, Row 0, Column 0"
        Me.spd1.AllowUserZoom = False
        Me.spd1.AutoClipboard = False
        Me.spd1.BackColor = System.Drawing.Color.LightSkyBlue
        Me.spd1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.spd1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.spd1.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.spd1.Location = New System.Drawing.Point(0, 0)
        Me.spd1.Name = "spd1"
        Me.spd1.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spd1.SelectionBlockOptions = FarPoint.Win.Spread.SelectionBlockOptions.None
        Me.spd1.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spd1_Main})
        Me.spd1.Size = New System.Drawing.Size(1276, 130)
        Me.spd1.TabIndex = 99
        Me.spd1.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1.SetViewportLeftColumn(0, 0, 2)
        Me.spd1.SetActiveViewport(0, 0, -1)
        '
        'spd1_Main
        '
        Me.spd1_Main.Reset()
        Me.spd1_Main.SheetName = "Main"
        Me.spd1_Main.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spd1_Main.ColumnCount = 48
        Me.spd1_Main.RowCount = 47
        Me.spd1_Main.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKMultiLineSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.LightGray, FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spd1_Main.Cells.Get(0, 0).CellType = CheckBoxCellType1
        Me.spd1_Main.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 0).Value = False
        Me.spd1_Main.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 1).CellType = TextCellType1
        Me.spd1_Main.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 1).Value = "9999/99/99 ▼"
        NumberCellType1.DecimalPlaces = 4
        NumberCellType1.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 2).CellType = NumberCellType1
        Me.spd1_Main.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 2).Value = 9999999.9999R
        NumberCellType2.DecimalPlaces = 4
        NumberCellType2.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 3).CellType = NumberCellType2
        Me.spd1_Main.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 3).Value = 9999999.9999R
        NumberCellType3.DecimalPlaces = 4
        NumberCellType3.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 4).CellType = NumberCellType3
        Me.spd1_Main.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 4).Value = 9999999.9999R
        NumberCellType4.DecimalPlaces = 4
        NumberCellType4.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 5).CellType = NumberCellType4
        Me.spd1_Main.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 5).Value = 9999999.9999R
        NumberCellType5.DecimalPlaces = 4
        NumberCellType5.ShowSeparator = True
        Me.spd1_Main.Cells.Get(0, 6).CellType = NumberCellType5
        Me.spd1_Main.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 6).Value = 9999999.9999R
        Me.spd1_Main.Cells.Get(0, 7).CellType = TextCellType2
        Me.spd1_Main.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 7).Value = "XXXX ▼"
        Me.spd1_Main.Cells.Get(0, 8).CellType = TextCellType3
        Me.spd1_Main.Cells.Get(0, 8).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 8).Value = "ＫＫＫＫＫ"
        Me.spd1_Main.Cells.Get(0, 9).CellType = TextCellType4
        Me.spd1_Main.Cells.Get(0, 9).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.General
        Me.spd1_Main.Cells.Get(0, 9).Value = "ＫＫＫＫＱＫＫＫＫＱ"
        Me.spd1_Main.Cells.Get(0, 10).CellType = CheckBoxCellType2
        Me.spd1_Main.Cells.Get(0, 10).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 10).Value = False
        Me.spd1_Main.Cells.Get(0, 10).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Cells.Get(0, 11).CellType = TextCellType5
        Me.spd1_Main.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Cells.Get(0, 11).Value = "XXXXXXXXX"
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
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).Value = "削除"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).Value = "売上日"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).Value = "予定数量"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).Value = "予定単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).Value = "予定金額"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).Value = "予定原単価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 5).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).Value = "予定原価"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 6).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).ColumnSpan = 2
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).Value = "出庫倉庫"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 9).Value = "備考"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 10).Value = "停止"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).Value = "売上伝票No"
        Me.spd1_Main.ColumnHeader.Cells.Get(0, 11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.ColumnHeader.DefaultStyle.Locked = False
        Me.spd1_Main.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.ColumnHeader.Rows.Get(0).Height = 21.0!
        Me.spd1_Main.Columns.Get(0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Label = "削除"
        Me.spd1_Main.Columns.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(0).Width = 44.0!
        Me.spd1_Main.Columns.Get(1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(1).Label = "売上日"
        Me.spd1_Main.Columns.Get(1).Locked = False
        Me.spd1_Main.Columns.Get(1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(1).Width = 104.0!
        Me.spd1_Main.Columns.Get(2).Label = "予定数量"
        Me.spd1_Main.Columns.Get(2).Width = 92.0!
        Me.spd1_Main.Columns.Get(3).Label = "予定単価"
        Me.spd1_Main.Columns.Get(3).Width = 108.0!
        Me.spd1_Main.Columns.Get(4).Label = "予定金額"
        Me.spd1_Main.Columns.Get(4).Width = 108.0!
        Me.spd1_Main.Columns.Get(5).Label = "予定原単価"
        Me.spd1_Main.Columns.Get(5).Width = 108.0!
        Me.spd1_Main.Columns.Get(6).Label = "予定原価"
        Me.spd1_Main.Columns.Get(6).Width = 108.0!
        Me.spd1_Main.Columns.Get(7).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Label = "出庫倉庫"
        Me.spd1_Main.Columns.Get(7).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(7).Width = 64.0!
        Me.spd1_Main.Columns.Get(8).Width = 85.0!
        Me.spd1_Main.Columns.Get(9).Label = "備考"
        Me.spd1_Main.Columns.Get(9).Width = 145.0!
        Me.spd1_Main.Columns.Get(10).Label = "停止"
        Me.spd1_Main.Columns.Get(10).Width = 44.0!
        Me.spd1_Main.Columns.Get(11).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.Columns.Get(11).Label = "売上伝票No"
        Me.spd1_Main.Columns.Get(11).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.Columns.Get(11).Width = 90.0!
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
        Me.spd1_Main.RowHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.Columns.Default.Resizable = False
        Me.spd1_Main.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Columns.Get(0).Width = 36.0!
        Me.spd1_Main.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.spd1_Main.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spd1_Main.RowHeader.DefaultStyle.HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Right
        Me.spd1_Main.RowHeader.DefaultStyle.Locked = False
        Me.spd1_Main.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spd1_Main.RowHeader.DefaultStyle.VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spd1_Main.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spd1_Main.Rows.Get(0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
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
        Me.pnlBd_Total.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlBd_Total.Location = New System.Drawing.Point(3, 146)
        Me.pnlBd_Total.Name = "pnlBd_Total"
        Me.pnlBd_Total.Size = New System.Drawing.Size(1276, 40)
        Me.pnlBd_Total.TabIndex = 1
        '
        'lblSumGenka
        '
        Me.lblSumGenka.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSumGenka.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka.ForeColor = System.Drawing.Color.Black
        Me.lblSumGenka.Location = New System.Drawing.Point(118, 20)
        Me.lblSumGenka.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSumGenka.Name = "lblSumGenka"
        Me.lblSumGenka.Size = New System.Drawing.Size(110, 19)
        Me.lblSumGenka.TabIndex = 15
        Me.lblSumGenka.Text = "99,999,999,999"
        Me.lblSumGenka.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumGenka_Title
        '
        Me.lblSumGenka_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSumGenka_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumGenka_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSumGenka_Title.Location = New System.Drawing.Point(118, 1)
        Me.lblSumGenka_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSumGenka_Title.Name = "lblSumGenka_Title"
        Me.lblSumGenka_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSumGenka_Title.TabIndex = 14
        Me.lblSumGenka_Title.Text = "予定原価計"
        Me.lblSumGenka_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblSumKin
        '
        Me.lblSumKin.BackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.lblSumKin.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumKin.ForeColor = System.Drawing.Color.Black
        Me.lblSumKin.Location = New System.Drawing.Point(5, 20)
        Me.lblSumKin.Margin = New System.Windows.Forms.Padding(0, 0, 0, 1)
        Me.lblSumKin.Name = "lblSumKin"
        Me.lblSumKin.Size = New System.Drawing.Size(110, 19)
        Me.lblSumKin.TabIndex = 11
        Me.lblSumKin.Text = "99,999,999,999"
        Me.lblSumKin.TextAlign = System.Drawing.ContentAlignment.MiddleRight
        '
        'lblSumKin_Title
        '
        Me.lblSumKin_Title.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblSumKin_Title.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblSumKin_Title.ForeColor = System.Drawing.Color.Black
        Me.lblSumKin_Title.Location = New System.Drawing.Point(5, 1)
        Me.lblSumKin_Title.Margin = New System.Windows.Forms.Padding(0, 1, 0, 0)
        Me.lblSumKin_Title.Name = "lblSumKin_Title"
        Me.lblSumKin_Title.Size = New System.Drawing.Size(110, 19)
        Me.lblSumKin_Title.TabIndex = 10
        Me.lblSumKin_Title.Text = "予定金額計"
        Me.lblSumKin_Title.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'bgwKousin
        '
        '
        'lblMode
        '
        Me.lblMode.BackColor = System.Drawing.Color.MediumSeaGreen
        Me.lblMode.BorderStyle = System.Windows.Forms.BorderStyle.Fixed3D
        Me.lblMode.ForeColor = System.Drawing.Color.White
        Me.lblMode.Location = New System.Drawing.Point(454, 15)
        Me.lblMode.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblMode.Name = "lblMode"
        Me.lblMode.Size = New System.Drawing.Size(80, 19)
        Me.lblMode.TabIndex = 3
        Me.lblMode.Text = "新規伝票"
        Me.lblMode.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'mnuSpd
        '
        Me.mnuSpd.Font = New System.Drawing.Font("メイリオ", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.mnuSpd.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripSeparator1})
        Me.mnuSpd.Name = "ContextMenuStrip1"
        Me.mnuSpd.Size = New System.Drawing.Size(61, 10)
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(57, 6)
        '
        'bgwKick_WithWait
        '
        '
        'GcShortcut1
        '
        Me.GcShortcut1.ContainerControl = Me
        '
        'bgwKick_NoWait
        '
        '
        'pnlSokuden
        '
        Me.pnlSokuden.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.pnlSokuden.Controls.Add(Me.chkSokuden_Kyk)
        Me.pnlSokuden.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlSokuden.Location = New System.Drawing.Point(0, 563)
        Me.pnlSokuden.Name = "pnlSokuden"
        Me.pnlSokuden.Size = New System.Drawing.Size(1284, C_HD_PANEL_HEIGHT)
        Me.pnlSokuden.TabIndex = 23
        '
        'lblDenpyoInfo
        '
        Me.lblDenpyoInfo.ForeColor = System.Drawing.Color.Black
        Me.lblDenpyoInfo.Location = New System.Drawing.Point(789, 3)
        Me.lblDenpyoInfo.Margin = New System.Windows.Forms.Padding(0, 1, 0, 1)
        Me.lblDenpyoInfo.Name = "lblDenpyoInfo"
        Me.lblDenpyoInfo.Size = New System.Drawing.Size(295, 37)
        Me.lblDenpyoInfo.TabIndex = 61
        Me.lblDenpyoInfo.Text = "登録日時:9999/99/99 99:99:99" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力担当者："
        Me.lblDenpyoInfo.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'chkChangeSeiq
        '
        Me.chkChangeSeiq.AutoSize = True
        Me.chkChangeSeiq.Location = New System.Drawing.Point(423, 3)
        Me.chkChangeSeiq.Name = "chkChangeSeiq"
        Me.chkChangeSeiq.Size = New System.Drawing.Size(152, 17)
        Me.chkChangeSeiq.TabIndex = 2
        Me.chkChangeSeiq.TabStop = False
        Me.chkChangeSeiq.Text = "請求内容を変更する"
        Me.chkChangeSeiq.UseVisualStyleBackColor = True
        Me.chkChangeSeiq.Visible = False
        '
        'FRM_D45_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(1284, 626)
        Me.Controls.Add(Me.pnlSetumei)
        Me.Controls.Add(Me.pnlSokuden)
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MinimumSize = New System.Drawing.Size(600, 560)
        Me.Name = "FRM_D45_001"
        Me.Text = C_GAMEN_NAME
        Me.Controls.SetChildIndex(Me.pnlTitle, 0)
        Me.Controls.SetChildIndex(Me.pnlFoot, 0)
        Me.Controls.SetChildIndex(Me.pnlSokuden, 0)
        Me.Controls.SetChildIndex(Me.pnlSetumei, 0)
        Me.Controls.SetChildIndex(Me.pnl1, 0)
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnlTitle.PerformLayout()
        Me.pnl1.ResumeLayout(False)
        Me.grpKey.ResumeLayout(False)
        Me.pnlKey.ResumeLayout(False)
        Me.pnlKey.PerformLayout()
        Me.pnlKykUriType.ResumeLayout(False)
        Me.pnlKykUriType.PerformLayout()
        CType(Me.txtTokskNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboTaxProcFl, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtMitNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKykNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.grpHd.ResumeLayout(False)
        Me.pnlHd.ResumeLayout(False)
        Me.pnlHdLine_8.ResumeLayout(False)
        CType(Me.txtTekiNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTekiNm1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_7.ResumeLayout(False)
        CType(Me.txtKenmei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTokskTno, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_6.ResumeLayout(False)
        CType(Me.txtBusyoCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtBusyoNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTikuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_5.ResumeLayout(False)
        CType(Me.txtAdr1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtAdr2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPostNo, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_4.ResumeLayout(False)
        CType(Me.txtFaxNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm2, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTelNo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtNounyuCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_3.ResumeLayout(False)
        CType(Me.txtGotantou, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanCd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_2.ResumeLayout(False)
        Me.pnlHdLine_2.PerformLayout()
        CType(Me.txtKykYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSimeYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmd, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlHdLine_1.ResumeLayout(False)
        Me.pnlHdLine_1.PerformLayout()
        CType(Me.cboTaniNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboKazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaisu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKeijoDD, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinCd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanYmFrom, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZeioff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikanYmTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtHinNm1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGenZeioff, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtArari, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtGentanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtTanka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSur, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKikaku, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlSetumei.ResumeLayout(False)
        Me.grpBd.ResumeLayout(False)
        Me.pnlBd_Spd.ResumeLayout(False)
        CType(Me.cboEditor_Kazei, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Syukka, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Cd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Tani, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Hinsyu, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.cboEditor_Denku, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorYmd, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorNum, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtEditorStr_Nm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.spd1_Main, System.ComponentModel.ISupportInitialize).EndInit()
        Me.pnlBd_Total.ResumeLayout(False)
        Me.mnuSpd.ResumeLayout(False)
        Me.pnlSokuden.ResumeLayout(False)
        Me.pnlSokuden.PerformLayout()
        Me.ResumeLayout(False)

    End Sub

End Class
End Namespace
