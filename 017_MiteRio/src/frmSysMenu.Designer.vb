Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

#Region "Windows フォーム デザイナーで必要です。"

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。Windows フォーム デザイナーを使用して変更してください。
    'コード エディターを使って変更しないでください。

    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysMenu))
        Me.menuMain = New System.Windows.Forms.MenuStrip()
        Me.処理会社CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemInsKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelKaisya = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemDelDenData = New System.Windows.Forms.ToolStripMenuItem()
        Me.その他SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemTanmatu = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemAutoUpdate = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemOpelog = New System.Windows.Forms.ToolStripMenuItem()
        Me.menuItemLicense = New System.Windows.Forms.ToolStripMenuItem()
        Me.帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.売上管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU06 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU14 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU19 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU33 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LU07 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU08 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU51 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU41 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU42 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU61 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU43 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU22 = New System.Windows.Forms.ToolStripMenuItem()
        Me.仕入管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS20 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LS30 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS31 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.在庫管理帳票ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ62 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStrip_LZ11 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ12 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LZ21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.マニュアルToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_GyomuManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SousaManual = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_LornefenSupport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_FAQ = New System.Windows.Forms.ToolStripMenuItem()
        Me.オプションToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_Kaikei = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F21 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_C81 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_Miharai = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F51_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS33_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LS34_2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_FBhiki = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F52 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_D73 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_Syounin = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F81 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_TeikiUri = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_D45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F35 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU25 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_LU32 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_DR45 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_BtoB = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F90 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_OP_WebReport = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F92 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStrip_F93 = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnEnd0 = New System.Windows.Forms.Button()
        Me.stsBottom = New System.Windows.Forms.StatusStrip()
        Me.stlblTanmatu = New System.Windows.Forms.ToolStripStatusLabel()
        Me.bgWorker = New System.ComponentModel.BackgroundWorker()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.pnlHead = New System.Windows.Forms.Panel()
        Me.lblSelfUserID = New System.Windows.Forms.Label()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblCloudMsg = New System.Windows.Forms.Label()
        Me.Ani_ProgressRev1 = New MiteRio.Ani_ProgressRev()
        Me.pnlUri1 = New System.Windows.Forms.Panel()
        Me.btnUriDoc = New System.Windows.Forms.Button()
        Me.btnDL02 = New System.Windows.Forms.Button()
        Me.Button7 = New System.Windows.Forms.Button()
        Me.btnDL13 = New System.Windows.Forms.Button()
        Me.btnDL11 = New System.Windows.Forms.Button()
        Me.Button9 = New System.Windows.Forms.Button()
        Me.Button6 = New System.Windows.Forms.Button()
        Me.Button127 = New System.Windows.Forms.Button()
        Me.btnD71 = New System.Windows.Forms.Button()
        Me.Button132 = New System.Windows.Forms.Button()
        Me.Button138 = New System.Windows.Forms.Button()
        Me.Button2 = New System.Windows.Forms.Button()
        Me.btnLU10 = New System.Windows.Forms.Button()
        Me.btnD01 = New System.Windows.Forms.Button()
        Me.Button142 = New System.Windows.Forms.Button()
        Me.pnlSir = New System.Windows.Forms.Panel()
        Me.btnSirDoc = New System.Windows.Forms.Button()
        Me.Button31 = New System.Windows.Forms.Button()
        Me.Button32 = New System.Windows.Forms.Button()
        Me.Button33 = New System.Windows.Forms.Button()
        Me.Button47 = New System.Windows.Forms.Button()
        Me.btnD21 = New System.Windows.Forms.Button()
        Me.pnlZaiko1 = New System.Windows.Forms.Panel()
        Me.btnZaiDoc = New System.Windows.Forms.Button()
        Me.Button111 = New System.Windows.Forms.Button()
        Me.Button117 = New System.Windows.Forms.Button()
        Me.Button57 = New System.Windows.Forms.Button()
        Me.Button63 = New System.Windows.Forms.Button()
        Me.pnlKaikei = New System.Windows.Forms.Panel()
        Me.Button62 = New System.Windows.Forms.Button()
        Me.Button69 = New System.Windows.Forms.Button()
        Me.pnlMaster = New System.Windows.Forms.Panel()
        Me.Button89 = New System.Windows.Forms.Button()
        Me.Button82 = New System.Windows.Forms.Button()
        Me.Button58 = New System.Windows.Forms.Button()
        Me.Button59 = New System.Windows.Forms.Button()
        Me.Button76 = New System.Windows.Forms.Button()
        Me.Button77 = New System.Windows.Forms.Button()
        Me.Button78 = New System.Windows.Forms.Button()
        Me.Button24 = New System.Windows.Forms.Button()
        Me.Button23 = New System.Windows.Forms.Button()
        Me.Button19 = New System.Windows.Forms.Button()
        Me.Button18 = New System.Windows.Forms.Button()
        Me.Button16 = New System.Windows.Forms.Button()
        Me.Button1 = New System.Windows.Forms.Button()
        Me.Button79 = New System.Windows.Forms.Button()
        Me.Button80 = New System.Windows.Forms.Button()
        Me.Button84 = New System.Windows.Forms.Button()
        Me.Button85 = New System.Windows.Forms.Button()
        Me.Button86 = New System.Windows.Forms.Button()
        Me.Button87 = New System.Windows.Forms.Button()
        Me.Button128 = New System.Windows.Forms.Button()
        Me.tabMenu = New System.Windows.Forms.TabControl()
        Me.TabPageUri = New System.Windows.Forms.TabPage()
        Me.TabPageSir = New System.Windows.Forms.TabPage()
        Me.TabPageZai = New System.Windows.Forms.TabPage()
        Me.TabPageKai = New System.Windows.Forms.TabPage()
        Me.TabPageMst = New System.Windows.Forms.TabPage()
        Me.TabPageRireki = New System.Windows.Forms.TabPage()
        Me.pnlRireki = New System.Windows.Forms.Panel()
        Me.Button28 = New System.Windows.Forms.Button()
        Me.Button29 = New System.Windows.Forms.Button()
        Me.Button30 = New System.Windows.Forms.Button()
        Me.Button52 = New System.Windows.Forms.Button()
        Me.Button53 = New System.Windows.Forms.Button()
        Me.Button54 = New System.Windows.Forms.Button()
        Me.Button55 = New System.Windows.Forms.Button()
        Me.Button56 = New System.Windows.Forms.Button()
        Me.Button60 = New System.Windows.Forms.Button()
        Me.Button61 = New System.Windows.Forms.Button()
        Me.Button64 = New System.Windows.Forms.Button()
        Me.Button65 = New System.Windows.Forms.Button()
        Me.TabPageSys = New System.Windows.Forms.TabPage()
        Me.pnlSystem = New System.Windows.Forms.Panel()
        Me.Button3 = New System.Windows.Forms.Button()
        Me.Button141 = New System.Windows.Forms.Button()
        Me.Button110 = New System.Windows.Forms.Button()
        Me.Button8 = New System.Windows.Forms.Button()
        Me.Button49 = New System.Windows.Forms.Button()
        Me.Button48 = New System.Windows.Forms.Button()
        Me.Button45 = New System.Windows.Forms.Button()
        Me.Button38 = New System.Windows.Forms.Button()
        Me.Button95 = New System.Windows.Forms.Button()
        Me.Button14 = New System.Windows.Forms.Button()
        Me.Button96 = New System.Windows.Forms.Button()
        Me.Button129 = New System.Windows.Forms.Button()
        Me.Button35 = New System.Windows.Forms.Button()
        Me.Button25 = New System.Windows.Forms.Button()
        Me.Button97 = New System.Windows.Forms.Button()
        Me.Button98 = New System.Windows.Forms.Button()
        Me.Button107 = New System.Windows.Forms.Button()
        Me.Button108 = New System.Windows.Forms.Button()
        Me.TabPageBtoB = New System.Windows.Forms.TabPage()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.LinkLabel9 = New System.Windows.Forms.LinkLabel()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.pnlfoot = New System.Windows.Forms.Panel()
        Me.pnlMenu = New System.Windows.Forms.Panel()
        Me.pnlflowMenu = New System.Windows.Forms.FlowLayoutPanel()
        Me.btnMenuUri = New System.Windows.Forms.Button()
        Me.btnMenuSir = New System.Windows.Forms.Button()
        Me.btnMenuZai = New System.Windows.Forms.Button()
        Me.btnMenuKai = New System.Windows.Forms.Button()
        Me.btnMenuMst = New System.Windows.Forms.Button()
        Me.btnMenuRireki = New System.Windows.Forms.Button()
        Me.btnMenuSys = New System.Windows.Forms.Button()
        Me.btnMenuBtoB = New System.Windows.Forms.Button()
        Me.Timer1 = New System.Windows.Forms.Timer(Me.components)
        Me.lblTitleOsirase = New System.Windows.Forms.Label()
        Me.pnlInfo = New System.Windows.Forms.Panel()
        Me.pnlInfoMain = New System.Windows.Forms.Panel()
        Me.btnInfo = New System.Windows.Forms.Button()
        Me.pnlDoc = New System.Windows.Forms.Panel()
        Me.TabTyouhyou = New System.Windows.Forms.TabControl()
        Me.TabPageTyohyoUri = New System.Windows.Forms.TabPage()
        Me.LinkLabel26 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel24 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel23 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel22 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel21 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel20 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel18 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel17 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel25 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel16 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel15 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel14 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel13 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel8 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel7 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel6 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel5 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel4 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel3 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel2 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel1 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoSir = New System.Windows.Forms.TabPage()
        Me.LinkLabel10 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel34 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel40 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel27 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel33 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel32 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel31 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel30 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoZai = New System.Windows.Forms.TabPage()
        Me.LinkLabel39 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel38 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel37 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel36 = New System.Windows.Forms.LinkLabel()
        Me.LinkLabel35 = New System.Windows.Forms.LinkLabel()
        Me.TabPageTyohyoNone = New System.Windows.Forms.TabPage()
        Me.lblTitleDoc = New System.Windows.Forms.Label()
        Me.menuMain.SuspendLayout()
        Me.stsBottom.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        Me.pnlUri1.SuspendLayout()
        Me.pnlSir.SuspendLayout()
        Me.pnlZaiko1.SuspendLayout()
        Me.pnlKaikei.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        Me.tabMenu.SuspendLayout()
        Me.TabPageUri.SuspendLayout()
        Me.TabPageSir.SuspendLayout()
        Me.TabPageZai.SuspendLayout()
        Me.TabPageKai.SuspendLayout()
        Me.TabPageMst.SuspendLayout()
        Me.TabPageRireki.SuspendLayout()
        Me.pnlRireki.SuspendLayout()
        Me.TabPageSys.SuspendLayout()
        Me.pnlSystem.SuspendLayout()
        Me.TabPageBtoB.SuspendLayout()
        Me.Panel3.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.Panel5.SuspendLayout()
        Me.pnlfoot.SuspendLayout()
        Me.pnlMenu.SuspendLayout()
        Me.pnlflowMenu.SuspendLayout()
        Me.pnlInfo.SuspendLayout()
        Me.pnlDoc.SuspendLayout()
        Me.TabTyouhyou.SuspendLayout()
        Me.TabPageTyohyoUri.SuspendLayout()
        Me.TabPageTyohyoSir.SuspendLayout()
        Me.TabPageTyohyoZai.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.処理会社CToolStripMenuItem, Me.その他SToolStripMenuItem, Me.帳票ToolStripMenuItem, Me.マニュアルToolStripMenuItem, Me.オプションToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(1188, 28)
        Me.menuMain.TabIndex = 0
        Me.menuMain.Text = "MenuStrip1"
        '
        '処理会社CToolStripMenuItem
        '
        Me.処理会社CToolStripMenuItem.Checked = True
        Me.処理会社CToolStripMenuItem.CheckState = System.Windows.Forms.CheckState.Checked
        Me.処理会社CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemKaisya, Me.menuItemInsKaisya, Me.menuItemDelKaisya, Me.menuItemDelDenData})
        Me.処理会社CToolStripMenuItem.Name = "処理会社CToolStripMenuItem"
        Me.処理会社CToolStripMenuItem.Size = New System.Drawing.Size(102, 24)
        Me.処理会社CToolStripMenuItem.Text = "処理会社(&C)"
        '
        'menuItemKaisya
        '
        Me.menuItemKaisya.Name = "menuItemKaisya"
        Me.menuItemKaisya.Size = New System.Drawing.Size(187, 26)
        Me.menuItemKaisya.Text = "会社選択"
        '
        'menuItemInsKaisya
        '
        Me.menuItemInsKaisya.Name = "menuItemInsKaisya"
        Me.menuItemInsKaisya.Size = New System.Drawing.Size(187, 26)
        Me.menuItemInsKaisya.Text = "会社データ追加"
        '
        'menuItemDelKaisya
        '
        Me.menuItemDelKaisya.Name = "menuItemDelKaisya"
        Me.menuItemDelKaisya.Size = New System.Drawing.Size(187, 26)
        Me.menuItemDelKaisya.Text = "会社データ削除"
        '
        'menuItemDelDenData
        '
        Me.menuItemDelDenData.Name = "menuItemDelDenData"
        Me.menuItemDelDenData.Size = New System.Drawing.Size(187, 26)
        Me.menuItemDelDenData.Text = "テストデータ削除"
        '
        'その他SToolStripMenuItem
        '
        Me.その他SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemTanmatu, Me.menuItemAutoUpdate, Me.menuItemOpelog, Me.menuItemLicense})
        Me.その他SToolStripMenuItem.Name = "その他SToolStripMenuItem"
        Me.その他SToolStripMenuItem.Size = New System.Drawing.Size(79, 24)
        Me.その他SToolStripMenuItem.Text = "その他(&S)"
        '
        'menuItemTanmatu
        '
        Me.menuItemTanmatu.Name = "menuItemTanmatu"
        Me.menuItemTanmatu.Size = New System.Drawing.Size(215, 26)
        Me.menuItemTanmatu.Text = "端末稼動状況(&T)"
        '
        'menuItemAutoUpdate
        '
        Me.menuItemAutoUpdate.Name = "menuItemAutoUpdate"
        Me.menuItemAutoUpdate.Size = New System.Drawing.Size(215, 26)
        Me.menuItemAutoUpdate.Text = "自動更新設定(&J)"
        '
        'menuItemOpelog
        '
        Me.menuItemOpelog.Name = "menuItemOpelog"
        Me.menuItemOpelog.Size = New System.Drawing.Size(215, 26)
        Me.menuItemOpelog.Text = "操作ログ"
        '
        'menuItemLicense
        '
        Me.menuItemLicense.Name = "menuItemLicense"
        Me.menuItemLicense.Size = New System.Drawing.Size(215, 26)
        Me.menuItemLicense.Text = "ライセンス追加・延長"
        '
        '帳票ToolStripMenuItem
        '
        Me.帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.売上管理帳票ToolStripMenuItem, Me.仕入管理帳票ToolStripMenuItem, Me.在庫管理帳票ToolStripMenuItem})
        Me.帳票ToolStripMenuItem.Name = "帳票ToolStripMenuItem"
        Me.帳票ToolStripMenuItem.Size = New System.Drawing.Size(68, 24)
        Me.帳票ToolStripMenuItem.Text = "帳　票"
        '
        '売上管理帳票ToolStripMenuItem
        '
        Me.売上管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LU03, Me.ToolStrip_LU06, Me.ToolStrip_LU01, Me.ToolStrip_LU02, Me.ToolStripSeparator1, Me.ToolStrip_LU11, Me.ToolStrip_LU14, Me.ToolStrip_LU20, Me.ToolStrip_LU21, Me.ToolStrip_LU19, Me.ToolStripSeparator2, Me.ToolStrip_LU30, Me.ToolStrip_LU31, Me.ToolStrip_LU33, Me.ToolStripSeparator3, Me.ToolStrip_LU07, Me.ToolStrip_LU08, Me.ToolStrip_LU51, Me.ToolStrip_LU41, Me.ToolStrip_LU42, Me.ToolStrip_LU61, Me.ToolStrip_LU43, Me.ToolStrip_LU52, Me.ToolStrip_LU22})
        Me.売上管理帳票ToolStripMenuItem.Name = "売上管理帳票ToolStripMenuItem"
        Me.売上管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(182, 26)
        Me.売上管理帳票ToolStripMenuItem.Text = "売上管理帳票"
        '
        'ToolStrip_LU03
        '
        Me.ToolStrip_LU03.Name = "ToolStrip_LU03"
        Me.ToolStrip_LU03.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU03.Tag = "LU03"
        Me.ToolStrip_LU03.Text = "見積明細表"
        '
        'ToolStrip_LU06
        '
        Me.ToolStrip_LU06.Name = "ToolStrip_LU06"
        Me.ToolStrip_LU06.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU06.Tag = "LU06"
        Me.ToolStrip_LU06.Text = "受注明細表"
        '
        'ToolStrip_LU01
        '
        Me.ToolStrip_LU01.Name = "ToolStrip_LU01"
        Me.ToolStrip_LU01.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU01.Tag = "LU01"
        Me.ToolStrip_LU01.Text = "売上明細表"
        '
        'ToolStrip_LU02
        '
        Me.ToolStrip_LU02.Name = "ToolStrip_LU02"
        Me.ToolStrip_LU02.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU02.Tag = "LU02"
        Me.ToolStrip_LU02.Text = "入金明細表"
        '
        'ToolStripSeparator1
        '
        Me.ToolStripSeparator1.Name = "ToolStripSeparator1"
        Me.ToolStripSeparator1.Size = New System.Drawing.Size(262, 6)
        '
        'ToolStrip_LU11
        '
        Me.ToolStrip_LU11.Name = "ToolStrip_LU11"
        Me.ToolStrip_LU11.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU11.Tag = "LU11"
        Me.ToolStrip_LU11.Text = "請求一覧表"
        '
        'ToolStrip_LU14
        '
        Me.ToolStrip_LU14.Name = "ToolStrip_LU14"
        Me.ToolStrip_LU14.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU14.Tag = "LU14"
        Me.ToolStrip_LU14.Text = "請求推移表"
        '
        'ToolStrip_LU20
        '
        Me.ToolStrip_LU20.Name = "ToolStrip_LU20"
        Me.ToolStrip_LU20.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU20.Tag = "LU20"
        Me.ToolStrip_LU20.Text = "回収予定表"
        '
        'ToolStrip_LU21
        '
        Me.ToolStrip_LU21.Name = "ToolStrip_LU21"
        Me.ToolStrip_LU21.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU21.Tag = "LU21"
        Me.ToolStrip_LU21.Text = "回収状況一覧表"
        '
        'ToolStrip_LU19
        '
        Me.ToolStrip_LU19.Name = "ToolStrip_LU19"
        Me.ToolStrip_LU19.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU19.Tag = "LU19"
        Me.ToolStrip_LU19.Text = "担当者別回収予定・実績表"
        '
        'ToolStripSeparator2
        '
        Me.ToolStripSeparator2.Name = "ToolStripSeparator2"
        Me.ToolStripSeparator2.Size = New System.Drawing.Size(262, 6)
        '
        'ToolStrip_LU30
        '
        Me.ToolStrip_LU30.Name = "ToolStrip_LU30"
        Me.ToolStrip_LU30.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU30.Tag = "LU30"
        Me.ToolStrip_LU30.Text = "売掛残高一覧表"
        '
        'ToolStrip_LU31
        '
        Me.ToolStrip_LU31.Name = "ToolStrip_LU31"
        Me.ToolStrip_LU31.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU31.Tag = "LU31"
        Me.ToolStrip_LU31.Text = "得意先元帳"
        '
        'ToolStrip_LU33
        '
        Me.ToolStrip_LU33.Name = "ToolStrip_LU33"
        Me.ToolStrip_LU33.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU33.Tag = "LU33"
        Me.ToolStrip_LU33.Text = "月次元帳"
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        Me.ToolStripSeparator3.Size = New System.Drawing.Size(262, 6)
        '
        'ToolStrip_LU07
        '
        Me.ToolStrip_LU07.Name = "ToolStrip_LU07"
        Me.ToolStrip_LU07.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU07.Tag = "LU07"
        Me.ToolStrip_LU07.Text = "日計表"
        '
        'ToolStrip_LU08
        '
        Me.ToolStrip_LU08.Name = "ToolStrip_LU08"
        Me.ToolStrip_LU08.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU08.Tag = "LU08"
        Me.ToolStrip_LU08.Text = "売上入金日計表"
        '
        'ToolStrip_LU51
        '
        Me.ToolStrip_LU51.Name = "ToolStrip_LU51"
        Me.ToolStrip_LU51.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU51.Tag = "LU51"
        Me.ToolStrip_LU51.Text = "受注No別原価表"
        '
        'ToolStrip_LU41
        '
        Me.ToolStrip_LU41.Name = "ToolStrip_LU41"
        Me.ToolStrip_LU41.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU41.Tag = "LU41"
        Me.ToolStrip_LU41.Text = "売上分析表"
        '
        'ToolStrip_LU42
        '
        Me.ToolStrip_LU42.Name = "ToolStrip_LU42"
        Me.ToolStrip_LU42.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU42.Tag = "LU42"
        Me.ToolStrip_LU42.Text = "合計集計表"
        '
        'ToolStrip_LU61
        '
        Me.ToolStrip_LU61.Name = "ToolStrip_LU61"
        Me.ToolStrip_LU61.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU61.Tag = "LU61"
        Me.ToolStrip_LU61.Text = "概況書"
        '
        'ToolStrip_LU43
        '
        Me.ToolStrip_LU43.Name = "ToolStrip_LU43"
        Me.ToolStrip_LU43.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU43.Tag = "LU43"
        Me.ToolStrip_LU43.Text = "売上実績表"
        '
        'ToolStrip_LU52
        '
        Me.ToolStrip_LU52.Name = "ToolStrip_LU52"
        Me.ToolStrip_LU52.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU52.Tag = "LU52"
        Me.ToolStrip_LU52.Text = "与信管理表"
        '
        'ToolStrip_LU22
        '
        Me.ToolStrip_LU22.Name = "ToolStrip_LU22"
        Me.ToolStrip_LU22.Size = New System.Drawing.Size(265, 26)
        Me.ToolStrip_LU22.Tag = "LU22"
        Me.ToolStrip_LU22.Text = "残高確認書"
        '
        '仕入管理帳票ToolStripMenuItem
        '
        Me.仕入管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LS01, Me.ToolStrip_LS03, Me.ToolStrip_LS04, Me.ToolStripSeparator4, Me.ToolStrip_LS11, Me.ToolStrip_LS20, Me.ToolStrip_LS21, Me.ToolStripSeparator5, Me.ToolStrip_LS30, Me.ToolStrip_LS31, Me.ToolStripSeparator6})
        Me.仕入管理帳票ToolStripMenuItem.Name = "仕入管理帳票ToolStripMenuItem"
        Me.仕入管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(182, 26)
        Me.仕入管理帳票ToolStripMenuItem.Text = "仕入管理帳票"
        '
        'ToolStrip_LS01
        '
        Me.ToolStrip_LS01.Name = "ToolStrip_LS01"
        Me.ToolStrip_LS01.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS01.Tag = "LS01"
        Me.ToolStrip_LS01.Text = "発注明細表"
        '
        'ToolStrip_LS03
        '
        Me.ToolStrip_LS03.Name = "ToolStrip_LS03"
        Me.ToolStrip_LS03.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS03.Tag = "LS03"
        Me.ToolStrip_LS03.Text = "仕入明細表"
        '
        'ToolStrip_LS04
        '
        Me.ToolStrip_LS04.Name = "ToolStrip_LS04"
        Me.ToolStrip_LS04.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS04.Tag = "LS04"
        Me.ToolStrip_LS04.Text = "支払明細表"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        Me.ToolStripSeparator4.Size = New System.Drawing.Size(194, 6)
        '
        'ToolStrip_LS11
        '
        Me.ToolStrip_LS11.Name = "ToolStrip_LS11"
        Me.ToolStrip_LS11.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS11.Tag = "LS11"
        Me.ToolStrip_LS11.Text = "支払一覧表"
        '
        'ToolStrip_LS20
        '
        Me.ToolStrip_LS20.Name = "ToolStrip_LS20"
        Me.ToolStrip_LS20.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS20.Tag = "LS20"
        Me.ToolStrip_LS20.Text = "支払予定表"
        '
        'ToolStrip_LS21
        '
        Me.ToolStrip_LS21.Name = "ToolStrip_LS21"
        Me.ToolStrip_LS21.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS21.Tag = "LS21"
        Me.ToolStrip_LS21.Text = "支払状況一覧表"
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        Me.ToolStripSeparator5.Size = New System.Drawing.Size(194, 6)
        '
        'ToolStrip_LS30
        '
        Me.ToolStrip_LS30.Name = "ToolStrip_LS30"
        Me.ToolStrip_LS30.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS30.Tag = "LS30"
        Me.ToolStrip_LS30.Text = "買掛残高一覧表"
        '
        'ToolStrip_LS31
        '
        Me.ToolStrip_LS31.Name = "ToolStrip_LS31"
        Me.ToolStrip_LS31.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS31.Tag = "LS31"
        Me.ToolStrip_LS31.Text = "仕入先元帳"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        Me.ToolStripSeparator6.Size = New System.Drawing.Size(194, 6)
        '
        '在庫管理帳票ToolStripMenuItem
        '
        Me.在庫管理帳票ToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_LZ01, Me.ToolStrip_LZ62, Me.ToolStripSeparator7, Me.ToolStrip_LZ11, Me.ToolStrip_LZ12, Me.ToolStrip_LZ21})
        Me.在庫管理帳票ToolStripMenuItem.Name = "在庫管理帳票ToolStripMenuItem"
        Me.在庫管理帳票ToolStripMenuItem.Size = New System.Drawing.Size(182, 26)
        Me.在庫管理帳票ToolStripMenuItem.Text = "在庫管理帳票"
        '
        'ToolStrip_LZ01
        '
        Me.ToolStrip_LZ01.Name = "ToolStrip_LZ01"
        Me.ToolStrip_LZ01.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LZ01.Tag = "LZ01"
        Me.ToolStrip_LZ01.Text = "入出庫明細表"
        '
        'ToolStrip_LZ62
        '
        Me.ToolStrip_LZ62.Name = "ToolStrip_LZ62"
        Me.ToolStrip_LZ62.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LZ62.Tag = "LZ62"
        Me.ToolStrip_LZ62.Text = "生産明細表"
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        Me.ToolStripSeparator7.Size = New System.Drawing.Size(194, 6)
        '
        'ToolStrip_LZ11
        '
        Me.ToolStrip_LZ11.Name = "ToolStrip_LZ11"
        Me.ToolStrip_LZ11.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LZ11.Tag = "LZ11"
        Me.ToolStrip_LZ11.Text = "商品在庫一覧表"
        '
        'ToolStrip_LZ12
        '
        Me.ToolStrip_LZ12.Name = "ToolStrip_LZ12"
        Me.ToolStrip_LZ12.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LZ12.Tag = "LZ12"
        Me.ToolStrip_LZ12.Text = "商品台帳"
        '
        'ToolStrip_LZ21
        '
        Me.ToolStrip_LZ21.Name = "ToolStrip_LZ21"
        Me.ToolStrip_LZ21.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LZ21.Tag = "LZ21"
        Me.ToolStrip_LZ21.Text = "商品損益一覧表"
        '
        'マニュアルToolStripMenuItem
        '
        Me.マニュアルToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_GyomuManual, Me.ToolStripMenuItem_SousaManual, Me.ToolStripMenuItem_LornefenSupport, Me.ToolStripMenuItem_FAQ})
        Me.マニュアルToolStripMenuItem.Name = "マニュアルToolStripMenuItem"
        Me.マニュアルToolStripMenuItem.Size = New System.Drawing.Size(79, 24)
        Me.マニュアルToolStripMenuItem.Text = "マニュアル"
        '
        'ToolStripMenuItem_GyomuManual
        '
        Me.ToolStripMenuItem_GyomuManual.Name = "ToolStripMenuItem_GyomuManual"
        Me.ToolStripMenuItem_GyomuManual.Size = New System.Drawing.Size(195, 26)
        Me.ToolStripMenuItem_GyomuManual.Text = "業務マニュアル"
        '
        'ToolStripMenuItem_SousaManual
        '
        Me.ToolStripMenuItem_SousaManual.Name = "ToolStripMenuItem_SousaManual"
        Me.ToolStripMenuItem_SousaManual.Size = New System.Drawing.Size(195, 26)
        Me.ToolStripMenuItem_SousaManual.Text = "操作マニュアル"
        '
        'ToolStripMenuItem_LornefenSupport
        '
        Me.ToolStripMenuItem_LornefenSupport.Name = "ToolStripMenuItem_LornefenSupport"
        Me.ToolStripMenuItem_LornefenSupport.Size = New System.Drawing.Size(195, 26)
        Me.ToolStripMenuItem_LornefenSupport.Text = "リモート保守ソフト"
        '
        'ToolStripMenuItem_FAQ
        '
        Me.ToolStripMenuItem_FAQ.Name = "ToolStripMenuItem_FAQ"
        Me.ToolStripMenuItem_FAQ.Size = New System.Drawing.Size(195, 26)
        Me.ToolStripMenuItem_FAQ.Text = "FAQ検索"
        '
        'オプションToolStripMenuItem
        '
        Me.オプションToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripMenuItem_OP_Kaikei, Me.ToolStripMenuItem_OP_Miharai, Me.ToolStripMenuItem_OP_FBhiki, Me.ToolStripMenuItem_OP_Syounin, Me.ToolStripMenuItem_OP_TeikiUri, Me.ToolStripMenuItem_OP_BtoB, Me.ToolStripMenuItem_OP_WebReport})
        Me.オプションToolStripMenuItem.Name = "オプションToolStripMenuItem"
        Me.オプションToolStripMenuItem.Size = New System.Drawing.Size(77, 24)
        Me.オプションToolStripMenuItem.Text = "オプション"
        '
        'ToolStripMenuItem_OP_Kaikei
        '
        Me.ToolStripMenuItem_OP_Kaikei.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F21, Me.ToolStrip_C81})
        Me.ToolStripMenuItem_OP_Kaikei.Name = "ToolStripMenuItem_OP_Kaikei"
        Me.ToolStripMenuItem_OP_Kaikei.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_Kaikei.Text = "会計連動"
        '
        'ToolStrip_F21
        '
        Me.ToolStrip_F21.Name = "ToolStrip_F21"
        Me.ToolStrip_F21.Size = New System.Drawing.Size(182, 26)
        Me.ToolStrip_F21.Tag = MiteRio.frmSysMenu.C_PGID_YAYOI_SETTEI
        Me.ToolStrip_F21.Text = "仕訳作成"
        '
        'ToolStrip_C81
        '
        Me.ToolStrip_C81.Name = "ToolStrip_C81"
        Me.ToolStrip_C81.Size = New System.Drawing.Size(182, 26)
        Me.ToolStrip_C81.Tag = MiteRio.frmSysMenu.C_PGID_YAYOI_SAKUSEI
        Me.ToolStrip_C81.Text = "仕訳科目設定"
        '
        'ToolStripMenuItem_OP_Miharai
        '
        Me.ToolStripMenuItem_OP_Miharai.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F51_2, Me.ToolStrip_LS33_2, Me.ToolStrip_LS34_2})
        Me.ToolStripMenuItem_OP_Miharai.Name = "ToolStripMenuItem_OP_Miharai"
        Me.ToolStripMenuItem_OP_Miharai.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_Miharai.Text = "未払金管理・ＦＢ支払"
        '
        'ToolStrip_F51_2
        '
        Me.ToolStrip_F51_2.Name = "ToolStrip_F51_2"
        Me.ToolStrip_F51_2.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_F51_2.Tag = "F51"
        Me.ToolStrip_F51_2.Text = "FBデータ作成"
        '
        'ToolStrip_LS33_2
        '
        Me.ToolStrip_LS33_2.Name = "ToolStrip_LS33_2"
        Me.ToolStrip_LS33_2.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS33_2.Tag = "LS33"
        Me.ToolStrip_LS33_2.Text = "未払残高一覧表"
        '
        'ToolStrip_LS34_2
        '
        Me.ToolStrip_LS34_2.Name = "ToolStrip_LS34_2"
        Me.ToolStrip_LS34_2.Size = New System.Drawing.Size(197, 26)
        Me.ToolStrip_LS34_2.Tag = "LS34"
        Me.ToolStrip_LS34_2.Text = "未払金元帳"
        '
        'ToolStripMenuItem_OP_FBhiki
        '
        Me.ToolStripMenuItem_OP_FBhiki.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F52, Me.ToolStrip_D73})
        Me.ToolStripMenuItem_OP_FBhiki.Name = "ToolStripMenuItem_OP_FBhiki"
        Me.ToolStripMenuItem_OP_FBhiki.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_FBhiki.Text = "ＦＢ引落・入金"
        '
        'ToolStrip_F52
        '
        Me.ToolStrip_F52.Name = "ToolStrip_F52"
        Me.ToolStrip_F52.Size = New System.Drawing.Size(198, 26)
        Me.ToolStrip_F52.Tag = "F52"
        Me.ToolStrip_F52.Text = "FB振替依頼作成"
        '
        'ToolStrip_D73
        '
        Me.ToolStrip_D73.Name = "ToolStrip_D73"
        Me.ToolStrip_D73.Size = New System.Drawing.Size(198, 26)
        Me.ToolStrip_D73.Tag = "D73"
        Me.ToolStrip_D73.Text = "FB入金インポート"
        '
        'ToolStripMenuItem_OP_Syounin
        '
        Me.ToolStripMenuItem_OP_Syounin.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F81})
        Me.ToolStripMenuItem_OP_Syounin.Name = "ToolStripMenuItem_OP_Syounin"
        Me.ToolStripMenuItem_OP_Syounin.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_Syounin.Text = "承認機能"
        '
        'ToolStrip_F81
        '
        Me.ToolStrip_F81.Name = "ToolStrip_F81"
        Me.ToolStrip_F81.Size = New System.Drawing.Size(152, 26)
        Me.ToolStrip_F81.Tag = MiteRio.frmSysMenu.C_PGID_APPROVE
        Me.ToolStrip_F81.Text = "承認確認"
        '
        'ToolStripMenuItem_OP_TeikiUri
        '
        Me.ToolStripMenuItem_OP_TeikiUri.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_D45, Me.ToolStrip_F35, Me.ToolStrip_LU04, Me.ToolStrip_LU25, Me.ToolStrip_LU32, Me.ToolStrip_DR45})
        Me.ToolStripMenuItem_OP_TeikiUri.Name = "ToolStripMenuItem_OP_TeikiUri"
        Me.ToolStripMenuItem_OP_TeikiUri.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_TeikiUri.Text = "定期売上"
        '
        'ToolStrip_D45
        '
        Me.ToolStrip_D45.Name = "ToolStrip_D45"
        Me.ToolStrip_D45.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_D45.Tag = "D45"
        Me.ToolStrip_D45.Text = "契約入力"
        '
        'ToolStrip_F35
        '
        Me.ToolStrip_F35.Name = "ToolStrip_F35"
        Me.ToolStrip_F35.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_F35.Tag = "F35"
        Me.ToolStrip_F35.Text = "定期売上作成"
        '
        'ToolStrip_LU04
        '
        Me.ToolStrip_LU04.Name = "ToolStrip_LU04"
        Me.ToolStrip_LU04.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_LU04.Tag = "LU04"
        Me.ToolStrip_LU04.Text = "契約明細表"
        '
        'ToolStrip_LU25
        '
        Me.ToolStrip_LU25.Name = "ToolStrip_LU25"
        Me.ToolStrip_LU25.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_LU25.Tag = "LU25"
        Me.ToolStrip_LU25.Text = "定期売上予定表"
        '
        'ToolStrip_LU32
        '
        Me.ToolStrip_LU32.Name = "ToolStrip_LU32"
        Me.ToolStrip_LU32.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_LU32.Tag = "LU32"
        Me.ToolStrip_LU32.Text = "前受残高一覧表"
        '
        'ToolStrip_DR45
        '
        Me.ToolStrip_DR45.Name = "ToolStrip_DR45"
        Me.ToolStrip_DR45.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_DR45.Tag = "DR45"
        Me.ToolStrip_DR45.Text = "契約履歴"
        '
        'ToolStripMenuItem_OP_BtoB
        '
        Me.ToolStripMenuItem_OP_BtoB.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F90})
        Me.ToolStripMenuItem_OP_BtoB.Name = "ToolStripMenuItem_OP_BtoB"
        Me.ToolStripMenuItem_OP_BtoB.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_BtoB.Text = "BtoB"
        '
        'ToolStrip_F90
        '
        Me.ToolStrip_F90.Name = "ToolStrip_F90"
        Me.ToolStrip_F90.Size = New System.Drawing.Size(224, 26)
        Me.ToolStrip_F90.Tag = MiteRio.frmSysMenu.C_PGID_BtoB_JYU_INP
        Me.ToolStrip_F90.Text = "BtoB受注インポート"
        '
        'ToolStripMenuItem_OP_WebReport
        '
        Me.ToolStripMenuItem_OP_WebReport.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStrip_F92, Me.ToolStrip_F93})
        Me.ToolStripMenuItem_OP_WebReport.Name = "ToolStripMenuItem_OP_WebReport"
        Me.ToolStripMenuItem_OP_WebReport.Size = New System.Drawing.Size(235, 26)
        Me.ToolStripMenuItem_OP_WebReport.Text = "WebReport"
        '
        'ToolStrip_F92
        '
        Me.ToolStrip_F92.Name = "ToolStrip_F92"
        Me.ToolStrip_F92.Size = New System.Drawing.Size(237, 26)
        Me.ToolStrip_F92.Tag = "F92"
        Me.ToolStrip_F92.Text = "WebReportｱｶｳﾝﾄ追加"
        '
        'ToolStrip_F93
        '
        Me.ToolStrip_F93.Name = "ToolStrip_F93"
        Me.ToolStrip_F93.Size = New System.Drawing.Size(237, 26)
        Me.ToolStrip_F93.Tag = "F93"
        Me.ToolStrip_F93.Text = "WebReport公開設定"
        '
        'btnEnd0
        '
        Me.btnEnd0.BackColor = System.Drawing.Color.SteelBlue
        Me.btnEnd0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnd0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnEnd0.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnEnd0.ForeColor = System.Drawing.Color.White
        Me.btnEnd0.Location = New System.Drawing.Point(404, 3)
        Me.btnEnd0.Name = "btnEnd0"
        Me.btnEnd0.Size = New System.Drawing.Size(152, 40)
        Me.btnEnd0.TabIndex = 2
        Me.btnEnd0.Text = "終 了"
        Me.btnEnd0.UseVisualStyleBackColor = False
        '
        'stsBottom
        '
        Me.stsBottom.BackColor = System.Drawing.Color.LightSlateGray
        Me.stsBottom.ImageScalingSize = New System.Drawing.Size(22, 22)
        Me.stsBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlblTanmatu})
        Me.stsBottom.Location = New System.Drawing.Point(0, 494)
        Me.stsBottom.Name = "stsBottom"
        Me.stsBottom.Size = New System.Drawing.Size(1188, 26)
        Me.stsBottom.SizingGrip = False
        Me.stsBottom.TabIndex = 29
        Me.stsBottom.Text = "StatusStrip1"
        '
        'stlblTanmatu
        '
        Me.stlblTanmatu.ForeColor = System.Drawing.Color.White
        Me.stlblTanmatu.Name = "stlblTanmatu"
        Me.stlblTanmatu.Size = New System.Drawing.Size(184, 20)
        Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 :   /  IPｱﾄﾞﾚｽ : "
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Font = New System.Drawing.Font("Meiryo UI", 21.75!)
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(307, 40)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = MiteRio.frmSysMenu.C_MSGBOX_PK_TITLE
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHead
        '
        Me.pnlHead.Controls.Add(Me.lblSelfUserID)
        Me.pnlHead.Controls.Add(Me.Panel2)
        Me.pnlHead.Controls.Add(Me.lblCloudMsg)
        Me.pnlHead.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlHead.Controls.Add(Me.Label2)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Location = New System.Drawing.Point(0, 0)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(692, 40)
        Me.pnlHead.TabIndex = 32
        '
        'lblSelfUserID
        '
        Me.lblSelfUserID.AutoSize = True
        Me.lblSelfUserID.Font = New System.Drawing.Font("Meiryo UI", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblSelfUserID.ForeColor = System.Drawing.Color.Black
        Me.lblSelfUserID.Location = New System.Drawing.Point(544, 3)
        Me.lblSelfUserID.Name = "lblSelfUserID"
        Me.lblSelfUserID.Size = New System.Drawing.Size(183, 22)
        Me.lblSelfUserID.TabIndex = 44
        Me.lblSelfUserID.Text = "ユーザID：XXXX-9999"
        '
        'Panel2
        '
        Me.Panel2.AutoScroll = True
        Me.Panel2.Location = New System.Drawing.Point(781, 20)
        Me.Panel2.Name = "Panel2"
        Me.Panel2.Size = New System.Drawing.Size(234, 480)
        Me.Panel2.TabIndex = 37
        '
        'lblCloudMsg
        '
        Me.lblCloudMsg.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.lblCloudMsg.Location = New System.Drawing.Point(401, 3)
        Me.lblCloudMsg.Name = "lblCloudMsg"
        Me.lblCloudMsg.Size = New System.Drawing.Size(282, 37)
        Me.lblCloudMsg.TabIndex = 43
        Me.lblCloudMsg.Text = "当システムは期間限定の評価版です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力データはクラウド上に保存されおり、" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "毎月第１営業日に初期化される場合があります。"
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(313, 19)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(82, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 30
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlUri1
        '
        Me.pnlUri1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlUri1.Controls.Add(Me.btnUriDoc)
        Me.pnlUri1.Controls.Add(Me.btnDL02)
        Me.pnlUri1.Controls.Add(Me.Button7)
        Me.pnlUri1.Controls.Add(Me.btnDL13)
        Me.pnlUri1.Controls.Add(Me.btnDL11)
        Me.pnlUri1.Controls.Add(Me.Button9)
        Me.pnlUri1.Controls.Add(Me.Button6)
        Me.pnlUri1.Controls.Add(Me.Button127)
        Me.pnlUri1.Controls.Add(Me.btnD71)
        Me.pnlUri1.Controls.Add(Me.Button132)
        Me.pnlUri1.Controls.Add(Me.Button138)
        Me.pnlUri1.Controls.Add(Me.Button2)
        Me.pnlUri1.Controls.Add(Me.btnLU10)
        Me.pnlUri1.Controls.Add(Me.btnD01)
        Me.pnlUri1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUri1.Location = New System.Drawing.Point(0, 0)
        Me.pnlUri1.Name = "pnlUri1"
        Me.pnlUri1.Size = New System.Drawing.Size(557, 347)
        Me.pnlUri1.TabIndex = 33
        '
        'btnUriDoc
        '
        Me.btnUriDoc.BackColor = System.Drawing.Color.White
        Me.btnUriDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriDoc.FlatAppearance.BorderSize = 5
        Me.btnUriDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnUriDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnUriDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnUriDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnUriDoc.Location = New System.Drawing.Point(219, 192)
        Me.btnUriDoc.Name = "btnUriDoc"
        Me.btnUriDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnUriDoc.TabIndex = 14
        Me.btnUriDoc.Text = "管理帳票　》"
        Me.btnUriDoc.UseVisualStyleBackColor = False
        '
        'btnDL02
        '
        Me.btnDL02.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDL02.FlatAppearance.BorderSize = 4
        Me.btnDL02.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDL02.Font = New System.Drawing.Font("Meiryo UI", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnDL02.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDL02.Location = New System.Drawing.Point(107, 136)
        Me.btnDL02.Name = "btnDL02"
        Me.btnDL02.Size = New System.Drawing.Size(104, 48)
        Me.btnDL02.TabIndex = 3
        Me.btnDL02.Tag = "DL02"
        Me.btnDL02.Text = "出荷指示書"
        Me.btnDL02.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button7.FlatAppearance.BorderSize = 4
        Me.Button7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button7.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button7.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button7.Location = New System.Drawing.Point(107, 42)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(104, 48)
        Me.Button7.TabIndex = 1
        Me.Button7.Tag = "DL01"
        Me.Button7.Text = "見積書"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'btnDL13
        '
        Me.btnDL13.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDL13.FlatAppearance.BorderSize = 4
        Me.btnDL13.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDL13.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnDL13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDL13.Location = New System.Drawing.Point(324, 136)
        Me.btnDL13.Name = "btnDL13"
        Me.btnDL13.Size = New System.Drawing.Size(104, 48)
        Me.btnDL13.TabIndex = 11
        Me.btnDL13.Tag = "DL13"
        Me.btnDL13.Text = "領収書"
        Me.btnDL13.UseVisualStyleBackColor = False
        '
        'btnDL11
        '
        Me.btnDL11.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnDL11.FlatAppearance.BorderSize = 4
        Me.btnDL11.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnDL11.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnDL11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnDL11.Location = New System.Drawing.Point(107, 231)
        Me.btnDL11.Name = "btnDL11"
        Me.btnDL11.Size = New System.Drawing.Size(104, 48)
        Me.btnDL11.TabIndex = 5
        Me.btnDL11.Tag = "DL11"
        Me.btnDL11.Text = "納品書"
        Me.btnDL11.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button9.FlatAppearance.BorderSize = 4
        Me.Button9.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button9.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button9.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button9.Location = New System.Drawing.Point(324, 43)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(104, 48)
        Me.Button9.TabIndex = 7
        Me.Button9.Tag = "DL18"
        Me.Button9.Text = "請求書"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button6.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button6.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button6.Location = New System.Drawing.Point(435, 97)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(117, 39)
        Me.Button6.TabIndex = 12
        Me.Button6.Tag = "D72"
        Me.Button6.Text = "入金振替"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button127
        '
        Me.Button127.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button127.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button127.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button127.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button127.Location = New System.Drawing.Point(435, 4)
        Me.Button127.Name = "Button127"
        Me.Button127.Size = New System.Drawing.Size(117, 84)
        Me.Button127.TabIndex = 8
        Me.Button127.Tag = "LU13"
        Me.Button127.Text = "請求確定"
        Me.Button127.UseVisualStyleBackColor = False
        '
        'btnD71
        '
        Me.btnD71.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnD71.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnD71.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnD71.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnD71.Location = New System.Drawing.Point(219, 97)
        Me.btnD71.Name = "btnD71"
        Me.btnD71.Size = New System.Drawing.Size(206, 84)
        Me.btnD71.TabIndex = 9
        Me.btnD71.Tag = "D71"
        Me.btnD71.Text = "入金" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.btnD71.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnD71.UseVisualStyleBackColor = False
        '
        'Button132
        '
        Me.Button132.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button132.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button132.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button132.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button132.Location = New System.Drawing.Point(435, 142)
        Me.Button132.Name = "Button132"
        Me.Button132.Size = New System.Drawing.Size(117, 39)
        Me.Button132.TabIndex = 13
        Me.Button132.Tag = "D16"
        Me.Button132.Text = "個別消込"
        Me.Button132.UseVisualStyleBackColor = False
        '
        'Button138
        '
        Me.Button138.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button138.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button138.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button138.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button138.Location = New System.Drawing.Point(2, 97)
        Me.Button138.Name = "Button138"
        Me.Button138.Size = New System.Drawing.Size(206, 84)
        Me.Button138.TabIndex = 2
        Me.Button138.Tag = "D06"
        Me.Button138.Text = "受注" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button138.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button138.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button2.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button2.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button2.Location = New System.Drawing.Point(2, 192)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(206, 84)
        Me.Button2.TabIndex = 4
        Me.Button2.Tag = "D11"
        Me.Button2.Text = "売上" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button2.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button2.UseVisualStyleBackColor = False
        '
        'btnLU10
        '
        Me.btnLU10.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnLU10.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnLU10.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnLU10.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnLU10.Location = New System.Drawing.Point(219, 4)
        Me.btnLU10.Name = "btnLU10"
        Me.btnLU10.Size = New System.Drawing.Size(206, 84)
        Me.btnLU10.TabIndex = 6
        Me.btnLU10.Tag = "LU10"
        Me.btnLU10.Text = "請求" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "締切"
        Me.btnLU10.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnLU10.UseVisualStyleBackColor = False
        '
        'btnD01
        '
        Me.btnD01.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnD01.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnD01.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnD01.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnD01.Location = New System.Drawing.Point(2, 3)
        Me.btnD01.Name = "btnD01"
        Me.btnD01.Size = New System.Drawing.Size(206, 84)
        Me.btnD01.TabIndex = 0
        Me.btnD01.Tag = "D01"
        Me.btnD01.Text = "見積" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.btnD01.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnD01.UseVisualStyleBackColor = False
        '
        'Button142
        '
        Me.Button142.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button142.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button142.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button142.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button142.Location = New System.Drawing.Point(2, 3)
        Me.Button142.Name = "Button142"
        Me.Button142.Size = New System.Drawing.Size(206, 84)
        Me.Button142.TabIndex = 45
        Me.Button142.Tag = MiteRio.frmSysMenu.C_PGID_BtoB_JYU_INP
        Me.Button142.Text = "BtoB受注" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポート"
        Me.Button142.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button142.UseVisualStyleBackColor = False
        '
        'pnlSir
        '
        Me.pnlSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlSir.Controls.Add(Me.btnSirDoc)
        Me.pnlSir.Controls.Add(Me.Button31)
        Me.pnlSir.Controls.Add(Me.Button32)
        Me.pnlSir.Controls.Add(Me.Button33)
        Me.pnlSir.Controls.Add(Me.Button47)
        Me.pnlSir.Controls.Add(Me.btnD21)
        Me.pnlSir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSir.Location = New System.Drawing.Point(0, 0)
        Me.pnlSir.Name = "pnlSir"
        Me.pnlSir.Size = New System.Drawing.Size(557, 347)
        Me.pnlSir.TabIndex = 33
        '
        'btnSirDoc
        '
        Me.btnSirDoc.BackColor = System.Drawing.Color.White
        Me.btnSirDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirDoc.FlatAppearance.BorderSize = 5
        Me.btnSirDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnSirDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnSirDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnSirDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSirDoc.Location = New System.Drawing.Point(219, 192)
        Me.btnSirDoc.Name = "btnSirDoc"
        Me.btnSirDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnSirDoc.TabIndex = 6
        Me.btnSirDoc.Text = "管理帳票　》"
        Me.btnSirDoc.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button31.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button31.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button31.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button31.Location = New System.Drawing.Point(219, 97)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(206, 84)
        Me.Button31.TabIndex = 5
        Me.Button31.Tag = "D81"
        Me.Button31.Text = "支払" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button31.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button32.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button32.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button32.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button32.Location = New System.Drawing.Point(219, 4)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(206, 84)
        Me.Button32.TabIndex = 4
        Me.Button32.Tag = "LS10"
        Me.Button32.Text = "支払" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "締切"
        Me.Button32.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button33.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button33.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button33.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button33.Location = New System.Drawing.Point(2, 97)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(206, 84)
        Me.Button33.TabIndex = 2
        Me.Button33.Tag = "D31"
        Me.Button33.Text = "仕入" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button33.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button47.FlatAppearance.BorderSize = 4
        Me.Button47.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button47.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button47.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button47.Location = New System.Drawing.Point(107, 42)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(104, 48)
        Me.Button47.TabIndex = 1
        Me.Button47.Tag = "DL21"
        Me.Button47.Text = "注文書"
        Me.Button47.UseVisualStyleBackColor = False
        '
        'btnD21
        '
        Me.btnD21.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnD21.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnD21.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnD21.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnD21.Location = New System.Drawing.Point(2, 3)
        Me.btnD21.Name = "btnD21"
        Me.btnD21.Size = New System.Drawing.Size(206, 84)
        Me.btnD21.TabIndex = 0
        Me.btnD21.Tag = "D21"
        Me.btnD21.Text = "発注" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.btnD21.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.btnD21.UseVisualStyleBackColor = False
        '
        'pnlZaiko1
        '
        Me.pnlZaiko1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlZaiko1.Controls.Add(Me.btnZaiDoc)
        Me.pnlZaiko1.Controls.Add(Me.Button111)
        Me.pnlZaiko1.Controls.Add(Me.Button117)
        Me.pnlZaiko1.Controls.Add(Me.Button57)
        Me.pnlZaiko1.Controls.Add(Me.Button63)
        Me.pnlZaiko1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlZaiko1.Location = New System.Drawing.Point(0, 0)
        Me.pnlZaiko1.Name = "pnlZaiko1"
        Me.pnlZaiko1.Size = New System.Drawing.Size(557, 347)
        Me.pnlZaiko1.TabIndex = 0
        '
        'btnZaiDoc
        '
        Me.btnZaiDoc.BackColor = System.Drawing.Color.White
        Me.btnZaiDoc.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnZaiDoc.FlatAppearance.BorderSize = 5
        Me.btnZaiDoc.FlatAppearance.MouseOverBackColor = System.Drawing.Color.FromArgb(CType(CType(170, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(214, Byte), Integer))
        Me.btnZaiDoc.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnZaiDoc.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.btnZaiDoc.ForeColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnZaiDoc.Location = New System.Drawing.Point(219, 192)
        Me.btnZaiDoc.Name = "btnZaiDoc"
        Me.btnZaiDoc.Size = New System.Drawing.Size(334, 84)
        Me.btnZaiDoc.TabIndex = 4
        Me.btnZaiDoc.Text = "管理帳票　》"
        Me.btnZaiDoc.UseVisualStyleBackColor = False
        '
        'Button111
        '
        Me.Button111.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button111.FlatAppearance.BorderSize = 4
        Me.Button111.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button111.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.Button111.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button111.Location = New System.Drawing.Point(323, 42)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(104, 48)
        Me.Button111.TabIndex = 3
        Me.Button111.Tag = "LZ31"
        Me.Button111.Text = "棚卸リスト"
        Me.Button111.UseVisualStyleBackColor = False
        '
        'Button117
        '
        Me.Button117.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button117.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button117.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button117.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button117.Location = New System.Drawing.Point(2, 97)
        Me.Button117.Name = "Button117"
        Me.Button117.Size = New System.Drawing.Size(206, 83)
        Me.Button117.TabIndex = 1
        Me.Button117.Tag = "D61"
        Me.Button117.Text = "生産" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button117.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button117.UseVisualStyleBackColor = False
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button57.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button57.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button57.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button57.Location = New System.Drawing.Point(219, 4)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(206, 83)
        Me.Button57.TabIndex = 2
        Me.Button57.Tag = "D51"
        Me.Button57.Text = "棚卸" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button57.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button57.UseVisualStyleBackColor = False
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button63.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button63.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button63.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button63.Location = New System.Drawing.Point(2, 3)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(206, 83)
        Me.Button63.TabIndex = 0
        Me.Button63.Tag = "D41"
        Me.Button63.Text = "入出庫" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "入力"
        Me.Button63.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button63.UseVisualStyleBackColor = False
        '
        'pnlKaikei
        '
        Me.pnlKaikei.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlKaikei.Controls.Add(Me.Button62)
        Me.pnlKaikei.Controls.Add(Me.Button69)
        Me.pnlKaikei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKaikei.Location = New System.Drawing.Point(0, 0)
        Me.pnlKaikei.Name = "pnlKaikei"
        Me.pnlKaikei.Size = New System.Drawing.Size(557, 347)
        Me.pnlKaikei.TabIndex = 33
        '
        'Button62
        '
        Me.Button62.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button62.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button62.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button62.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button62.Location = New System.Drawing.Point(2, 97)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(206, 84)
        Me.Button62.TabIndex = 1
        Me.Button62.Tag = MiteRio.frmSysMenu.C_PGID_YAYOI_SETTEI
        Me.Button62.Text = "仕訳" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "作成"
        Me.Button62.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button62.UseVisualStyleBackColor = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button69.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button69.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button69.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button69.Location = New System.Drawing.Point(2, 3)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(206, 84)
        Me.Button69.TabIndex = 0
        Me.Button69.Tag = MiteRio.frmSysMenu.C_PGID_YAYOI_SAKUSEI
        Me.Button69.Text = "仕訳科目" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定"
        Me.Button69.TextAlign = System.Drawing.ContentAlignment.TopLeft
        Me.Button69.UseVisualStyleBackColor = False
        '
        'pnlMaster
        '
        Me.pnlMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlMaster.Controls.Add(Me.Button89)
        Me.pnlMaster.Controls.Add(Me.Button82)
        Me.pnlMaster.Controls.Add(Me.Button58)
        Me.pnlMaster.Controls.Add(Me.Button59)
        Me.pnlMaster.Controls.Add(Me.Button76)
        Me.pnlMaster.Controls.Add(Me.Button77)
        Me.pnlMaster.Controls.Add(Me.Button78)
        Me.pnlMaster.Controls.Add(Me.Button24)
        Me.pnlMaster.Controls.Add(Me.Button23)
        Me.pnlMaster.Controls.Add(Me.Button19)
        Me.pnlMaster.Controls.Add(Me.Button18)
        Me.pnlMaster.Controls.Add(Me.Button16)
        Me.pnlMaster.Controls.Add(Me.Button1)
        Me.pnlMaster.Controls.Add(Me.Button79)
        Me.pnlMaster.Controls.Add(Me.Button80)
        Me.pnlMaster.Controls.Add(Me.Button84)
        Me.pnlMaster.Controls.Add(Me.Button85)
        Me.pnlMaster.Controls.Add(Me.Button86)
        Me.pnlMaster.Controls.Add(Me.Button87)
        Me.pnlMaster.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlMaster.Location = New System.Drawing.Point(0, 0)
        Me.pnlMaster.Name = "pnlMaster"
        Me.pnlMaster.Size = New System.Drawing.Size(557, 347)
        Me.pnlMaster.TabIndex = 33
        '
        'Button89
        '
        Me.Button89.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button89.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button89.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button89.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button89.Location = New System.Drawing.Point(426, 239)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(99, 51)
        Me.Button89.TabIndex = 24
        Me.Button89.Tag = "F01"
        Me.Button89.Text = "マスタ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "インポート"
        Me.Button89.UseVisualStyleBackColor = False
        '
        'Button82
        '
        Me.Button82.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button82.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button82.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button82.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button82.Location = New System.Drawing.Point(426, 62)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(99, 51)
        Me.Button82.TabIndex = 22
        Me.Button82.Tag = "M80"
        Me.Button82.Text = "期日" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変換登録"
        Me.Button82.UseVisualStyleBackColor = False
        '
        'Button58
        '
        Me.Button58.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button58.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button58.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button58.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button58.Location = New System.Drawing.Point(320, 62)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(99, 51)
        Me.Button58.TabIndex = 16
        Me.Button58.Tag = "M23"
        Me.Button58.Text = "回収・支払" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "方法登録"
        Me.Button58.UseVisualStyleBackColor = False
        '
        'Button59
        '
        Me.Button59.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button59.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button59.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button59.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button59.Location = New System.Drawing.Point(214, 180)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(99, 51)
        Me.Button59.TabIndex = 18
        Me.Button59.Tag = "M59"
        Me.Button59.Text = "構成商品" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button59.UseVisualStyleBackColor = False
        '
        'Button76
        '
        Me.Button76.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button76.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button76.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button76.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button76.Location = New System.Drawing.Point(2, 121)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(205, 51)
        Me.Button76.TabIndex = 2
        Me.Button76.Tag = "M52"
        Me.Button76.Text = "商品登録"
        Me.Button76.UseVisualStyleBackColor = False
        '
        'Button77
        '
        Me.Button77.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button77.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button77.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button77.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button77.Location = New System.Drawing.Point(2, 239)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(99, 51)
        Me.Button77.TabIndex = 4
        Me.Button77.Tag = "M29"
        Me.Button77.Text = "担当者登録"
        Me.Button77.UseVisualStyleBackColor = False
        '
        'Button78
        '
        Me.Button78.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button78.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button78.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button78.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button78.Location = New System.Drawing.Point(2, 62)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(205, 51)
        Me.Button78.TabIndex = 1
        Me.Button78.Tag = "M42"
        Me.Button78.Text = "仕入先登録"
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button24.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button24.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button24.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button24.Location = New System.Drawing.Point(214, 121)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(99, 51)
        Me.Button24.TabIndex = 11
        Me.Button24.Tag = "M56"
        Me.Button24.Text = "数量別" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単価登録"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button23.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button23.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button23.Location = New System.Drawing.Point(214, 62)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(99, 51)
        Me.Button23.TabIndex = 10
        Me.Button23.Tag = "M55"
        Me.Button23.Text = "仕入先別" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単価登録"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button19.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button19.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button19.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button19.Location = New System.Drawing.Point(214, 3)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(99, 51)
        Me.Button19.TabIndex = 9
        Me.Button19.Tag = "M54"
        Me.Button19.Text = "得意先別" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "単価登録"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button18.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button18.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button18.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button18.Location = New System.Drawing.Point(320, 121)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(99, 51)
        Me.Button18.TabIndex = 17
        Me.Button18.Tag = "M24"
        Me.Button18.Text = "口座登録"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button16.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button16.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button16.Location = New System.Drawing.Point(215, 239)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(99, 51)
        Me.Button16.TabIndex = 14
        Me.Button16.Tag = "M62"
        Me.Button16.Text = "商品種別" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button1.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button1.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button1.Location = New System.Drawing.Point(320, 3)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(99, 51)
        Me.Button1.TabIndex = 15
        Me.Button1.Tag = "M21"
        Me.Button1.Text = "補助分類" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button79
        '
        Me.Button79.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button79.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button79.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button79.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button79.Location = New System.Drawing.Point(107, 239)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(99, 51)
        Me.Button79.TabIndex = 7
        Me.Button79.Tag = "M34"
        Me.Button79.Text = "直送先登録"
        Me.Button79.UseVisualStyleBackColor = False
        '
        'Button80
        '
        Me.Button80.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button80.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button80.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button80.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button80.Location = New System.Drawing.Point(108, 180)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(99, 51)
        Me.Button80.TabIndex = 6
        Me.Button80.Tag = "M50"
        Me.Button80.Text = "倉庫登録"
        Me.Button80.UseVisualStyleBackColor = False
        '
        'Button84
        '
        Me.Button84.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button84.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button84.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button84.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button84.Location = New System.Drawing.Point(320, 239)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(99, 51)
        Me.Button84.TabIndex = 19
        Me.Button84.Tag = "M09"
        Me.Button84.Text = "印刷用商品" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ｺｰﾄﾞ登録"
        Me.Button84.UseVisualStyleBackColor = False
        '
        'Button85
        '
        Me.Button85.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button85.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button85.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button85.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button85.Location = New System.Drawing.Point(426, 3)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(99, 51)
        Me.Button85.TabIndex = 21
        Me.Button85.Tag = "M91"
        Me.Button85.Text = "予算登録"
        Me.Button85.UseVisualStyleBackColor = False
        '
        'Button86
        '
        Me.Button86.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button86.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button86.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button86.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button86.Location = New System.Drawing.Point(2, 180)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(99, 51)
        Me.Button86.TabIndex = 3
        Me.Button86.Tag = "M33"
        Me.Button86.Text = "納入先登録"
        Me.Button86.UseVisualStyleBackColor = False
        '
        'Button87
        '
        Me.Button87.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button87.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button87.Font = New System.Drawing.Font("Meiryo UI", 18.0!)
        Me.Button87.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button87.Location = New System.Drawing.Point(2, 3)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(205, 51)
        Me.Button87.TabIndex = 0
        Me.Button87.Tag = "M32"
        Me.Button87.Text = "得意先登録"
        Me.Button87.UseVisualStyleBackColor = False
        '
        'Button128
        '
        Me.Button128.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button128.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button128.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button128.ForeColor = System.Drawing.Color.White
        Me.Button128.Location = New System.Drawing.Point(400, 135)
        Me.Button128.Name = "Button128"
        Me.Button128.Size = New System.Drawing.Size(99, 51)
        Me.Button128.TabIndex = 20
        Me.Button128.Tag = "xML71"
        Me.Button128.Text = "現品票"
        Me.Button128.UseVisualStyleBackColor = False
        Me.Button128.Visible = False
        '
        'tabMenu
        '
        Me.tabMenu.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tabMenu.Controls.Add(Me.TabPageUri)
        Me.tabMenu.Controls.Add(Me.TabPageSir)
        Me.tabMenu.Controls.Add(Me.TabPageZai)
        Me.tabMenu.Controls.Add(Me.TabPageKai)
        Me.tabMenu.Controls.Add(Me.TabPageMst)
        Me.tabMenu.Controls.Add(Me.TabPageRireki)
        Me.tabMenu.Controls.Add(Me.TabPageSys)
        Me.tabMenu.Controls.Add(Me.TabPageBtoB)
        Me.tabMenu.ItemSize = New System.Drawing.Size(48, 17)
        Me.tabMenu.Location = New System.Drawing.Point(0, 0)
        Me.tabMenu.Name = "tabMenu"
        Me.tabMenu.SelectedIndex = 0
        Me.tabMenu.Size = New System.Drawing.Size(565, 372)
        Me.tabMenu.TabIndex = 35
        Me.tabMenu.TabStop = False
        '
        'TabPageUri
        '
        Me.TabPageUri.Controls.Add(Me.pnlUri1)
        Me.TabPageUri.Location = New System.Drawing.Point(4, 4)
        Me.TabPageUri.Name = "TabPageUri"
        Me.TabPageUri.Size = New System.Drawing.Size(557, 347)
        Me.TabPageUri.TabIndex = 0
        Me.TabPageUri.Tag = "URI"
        Me.TabPageUri.Text = "売上"
        Me.TabPageUri.UseVisualStyleBackColor = True
        '
        'TabPageSir
        '
        Me.TabPageSir.Controls.Add(Me.pnlSir)
        Me.TabPageSir.Location = New System.Drawing.Point(4, 4)
        Me.TabPageSir.Name = "TabPageSir"
        Me.TabPageSir.Size = New System.Drawing.Size(557, 347)
        Me.TabPageSir.TabIndex = 1
        Me.TabPageSir.Tag = "SIR"
        Me.TabPageSir.Text = "仕入"
        Me.TabPageSir.UseVisualStyleBackColor = True
        '
        'TabPageZai
        '
        Me.TabPageZai.Controls.Add(Me.pnlZaiko1)
        Me.TabPageZai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageZai.Name = "TabPageZai"
        Me.TabPageZai.Size = New System.Drawing.Size(557, 347)
        Me.TabPageZai.TabIndex = 2
        Me.TabPageZai.Tag = "ZAI"
        Me.TabPageZai.Text = "在庫"
        Me.TabPageZai.UseVisualStyleBackColor = True
        '
        'TabPageKai
        '
        Me.TabPageKai.Controls.Add(Me.pnlKaikei)
        Me.TabPageKai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageKai.Name = "TabPageKai"
        Me.TabPageKai.Size = New System.Drawing.Size(557, 347)
        Me.TabPageKai.TabIndex = 3
        Me.TabPageKai.Tag = "KAI"
        Me.TabPageKai.Text = "会計"
        Me.TabPageKai.UseVisualStyleBackColor = True
        '
        'TabPageMst
        '
        Me.TabPageMst.Controls.Add(Me.pnlMaster)
        Me.TabPageMst.Location = New System.Drawing.Point(4, 4)
        Me.TabPageMst.Name = "TabPageMst"
        Me.TabPageMst.Size = New System.Drawing.Size(557, 347)
        Me.TabPageMst.TabIndex = 4
        Me.TabPageMst.Tag = "MST"
        Me.TabPageMst.Text = "マスタ"
        Me.TabPageMst.UseVisualStyleBackColor = True
        '
        'TabPageRireki
        '
        Me.TabPageRireki.Controls.Add(Me.pnlRireki)
        Me.TabPageRireki.Location = New System.Drawing.Point(4, 4)
        Me.TabPageRireki.Name = "TabPageRireki"
        Me.TabPageRireki.Size = New System.Drawing.Size(557, 347)
        Me.TabPageRireki.TabIndex = 6
        Me.TabPageRireki.Tag = "RIREKI"
        Me.TabPageRireki.Text = "履歴"
        Me.TabPageRireki.UseVisualStyleBackColor = True
        '
        'pnlRireki
        '
        Me.pnlRireki.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlRireki.Controls.Add(Me.Button28)
        Me.pnlRireki.Controls.Add(Me.Button29)
        Me.pnlRireki.Controls.Add(Me.Button30)
        Me.pnlRireki.Controls.Add(Me.Button52)
        Me.pnlRireki.Controls.Add(Me.Button53)
        Me.pnlRireki.Controls.Add(Me.Button54)
        Me.pnlRireki.Controls.Add(Me.Button55)
        Me.pnlRireki.Controls.Add(Me.Button56)
        Me.pnlRireki.Controls.Add(Me.Button60)
        Me.pnlRireki.Controls.Add(Me.Button61)
        Me.pnlRireki.Controls.Add(Me.Button64)
        Me.pnlRireki.Controls.Add(Me.Button65)
        Me.pnlRireki.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlRireki.Location = New System.Drawing.Point(0, 0)
        Me.pnlRireki.Name = "pnlRireki"
        Me.pnlRireki.Size = New System.Drawing.Size(557, 347)
        Me.pnlRireki.TabIndex = 1
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button28.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button28.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button28.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button28.Location = New System.Drawing.Point(214, 121)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(99, 51)
        Me.Button28.TabIndex = 11
        Me.Button28.Tag = "MR52"
        Me.Button28.Text = "商品ﾏｽﾀ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "履歴"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button29.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button29.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button29.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button29.Location = New System.Drawing.Point(214, 62)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(99, 51)
        Me.Button29.TabIndex = 10
        Me.Button29.Tag = "MR42"
        Me.Button29.Text = "仕入先ﾏｽﾀ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "履歴"
        Me.Button29.UseVisualStyleBackColor = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button30.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button30.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button30.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button30.Location = New System.Drawing.Point(214, 3)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(99, 51)
        Me.Button30.TabIndex = 9
        Me.Button30.Tag = "MR32"
        Me.Button30.Text = "得意先ﾏｽﾀ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "履歴"
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button52.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button52.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button52.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button52.Location = New System.Drawing.Point(2, 180)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(99, 51)
        Me.Button52.TabIndex = 3
        Me.Button52.Tag = "DR71"
        Me.Button52.Text = "入金履歴"
        Me.Button52.UseVisualStyleBackColor = False
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button53.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button53.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button53.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button53.Location = New System.Drawing.Point(2, 121)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(99, 51)
        Me.Button53.TabIndex = 2
        Me.Button53.Tag = "DR11"
        Me.Button53.Text = "売上履歴"
        Me.Button53.UseVisualStyleBackColor = False
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button54.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button54.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button54.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button54.Location = New System.Drawing.Point(2, 239)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(99, 51)
        Me.Button54.TabIndex = 4
        Me.Button54.Tag = "DR41"
        Me.Button54.Text = "入出庫" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "履歴"
        Me.Button54.UseVisualStyleBackColor = False
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button55.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button55.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button55.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button55.Location = New System.Drawing.Point(108, 121)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(99, 51)
        Me.Button55.TabIndex = 7
        Me.Button55.Tag = "DR81"
        Me.Button55.Text = "支払履歴"
        Me.Button55.UseVisualStyleBackColor = False
        '
        'Button56
        '
        Me.Button56.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button56.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button56.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button56.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button56.Location = New System.Drawing.Point(108, 62)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(99, 51)
        Me.Button56.TabIndex = 6
        Me.Button56.Tag = "DR31"
        Me.Button56.Text = "仕入履歴"
        Me.Button56.UseVisualStyleBackColor = False
        '
        'Button60
        '
        Me.Button60.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button60.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button60.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button60.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button60.Location = New System.Drawing.Point(108, 3)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(99, 51)
        Me.Button60.TabIndex = 5
        Me.Button60.Tag = "DR21"
        Me.Button60.Text = "発注履歴"
        Me.Button60.UseVisualStyleBackColor = False
        '
        'Button61
        '
        Me.Button61.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button61.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button61.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button61.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button61.Location = New System.Drawing.Point(2, 62)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(99, 51)
        Me.Button61.TabIndex = 1
        Me.Button61.Tag = "DR06"
        Me.Button61.Text = "受注履歴"
        Me.Button61.UseVisualStyleBackColor = False
        '
        'Button64
        '
        Me.Button64.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button64.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button64.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button64.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button64.Location = New System.Drawing.Point(107, 239)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(99, 51)
        Me.Button64.TabIndex = 8
        Me.Button64.Tag = "DR61"
        Me.Button64.Text = "生産履歴"
        Me.Button64.UseVisualStyleBackColor = False
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button65.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button65.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button65.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button65.Location = New System.Drawing.Point(2, 3)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(99, 51)
        Me.Button65.TabIndex = 0
        Me.Button65.Tag = "DR01"
        Me.Button65.Text = "見積履歴"
        Me.Button65.UseVisualStyleBackColor = False
        '
        'TabPageSys
        '
        Me.TabPageSys.Controls.Add(Me.pnlSystem)
        Me.TabPageSys.Location = New System.Drawing.Point(4, 4)
        Me.TabPageSys.Name = "TabPageSys"
        Me.TabPageSys.Size = New System.Drawing.Size(557, 347)
        Me.TabPageSys.TabIndex = 5
        Me.TabPageSys.Tag = "SYS"
        Me.TabPageSys.Text = "システム"
        Me.TabPageSys.UseVisualStyleBackColor = True
        '
        'pnlSystem
        '
        Me.pnlSystem.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlSystem.Controls.Add(Me.Button3)
        Me.pnlSystem.Controls.Add(Me.Button141)
        Me.pnlSystem.Controls.Add(Me.Button110)
        Me.pnlSystem.Controls.Add(Me.Button8)
        Me.pnlSystem.Controls.Add(Me.Button49)
        Me.pnlSystem.Controls.Add(Me.Button48)
        Me.pnlSystem.Controls.Add(Me.Button45)
        Me.pnlSystem.Controls.Add(Me.Button38)
        Me.pnlSystem.Controls.Add(Me.Button95)
        Me.pnlSystem.Controls.Add(Me.Button14)
        Me.pnlSystem.Controls.Add(Me.Button96)
        Me.pnlSystem.Controls.Add(Me.Button129)
        Me.pnlSystem.Controls.Add(Me.Button35)
        Me.pnlSystem.Controls.Add(Me.Button25)
        Me.pnlSystem.Controls.Add(Me.Button97)
        Me.pnlSystem.Controls.Add(Me.Button98)
        Me.pnlSystem.Controls.Add(Me.Button107)
        Me.pnlSystem.Controls.Add(Me.Button108)
        Me.pnlSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSystem.Location = New System.Drawing.Point(0, 0)
        Me.pnlSystem.Name = "pnlSystem"
        Me.pnlSystem.Size = New System.Drawing.Size(557, 347)
        Me.pnlSystem.TabIndex = 0
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button3.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button3.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button3.Location = New System.Drawing.Point(319, 121)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(99, 51)
        Me.Button3.TabIndex = 17
        Me.Button3.Tag = "C30"
        Me.Button3.Text = "ﾃﾞｰﾀ削除"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button141
        '
        Me.Button141.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button141.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button141.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button141.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button141.Location = New System.Drawing.Point(2, 239)
        Me.Button141.Name = "Button141"
        Me.Button141.Size = New System.Drawing.Size(99, 51)
        Me.Button141.TabIndex = 4
        Me.Button141.Tag = ""
        Me.Button141.UseVisualStyleBackColor = False
        '
        'Button110
        '
        Me.Button110.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button110.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button110.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button110.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button110.Location = New System.Drawing.Point(108, 239)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(99, 51)
        Me.Button110.TabIndex = 9
        Me.Button110.Tag = "D15"
        Me.Button110.Text = "移動平均" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "原価再計算"
        Me.Button110.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button8.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button8.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button8.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button8.Location = New System.Drawing.Point(319, 62)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(99, 51)
        Me.Button8.TabIndex = 16
        Me.Button8.Tag = "C21"
        Me.Button8.Text = "年号登録"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button49.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button49.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button49.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button49.Location = New System.Drawing.Point(320, 3)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(99, 51)
        Me.Button49.TabIndex = 15
        Me.Button49.Tag = "C15"
        Me.Button49.Text = "運用設定"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button48.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button48.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button48.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button48.Location = New System.Drawing.Point(108, 180)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(99, 51)
        Me.Button48.TabIndex = 8
        Me.Button48.Tag = "M01"
        Me.Button48.Text = "消費税率" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button48.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button45.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button45.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button45.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button45.Location = New System.Drawing.Point(108, 121)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(99, 51)
        Me.Button45.TabIndex = 7
        Me.Button45.Tag = "C03"
        Me.Button45.Text = "採番管理" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button38.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button38.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button38.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button38.Location = New System.Drawing.Point(108, 3)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(99, 51)
        Me.Button38.TabIndex = 5
        Me.Button38.Tag = "C11"
        Me.Button38.Text = "項目ｽｷｯﾌﾟ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "設定"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button95
        '
        Me.Button95.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button95.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button95.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button95.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button95.Location = New System.Drawing.Point(108, 62)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(99, 51)
        Me.Button95.TabIndex = 6
        Me.Button95.Tag = "C10"
        Me.Button95.Text = "伝票" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "機能設定"
        Me.Button95.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button14.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button14.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button14.Location = New System.Drawing.Point(214, 180)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(99, 51)
        Me.Button14.TabIndex = 13
        Me.Button14.Tag = "C22"
        Me.Button14.Text = "伝票ｲﾝﾎﾟｰﾄ"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button96
        '
        Me.Button96.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button96.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button96.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button96.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button96.Location = New System.Drawing.Point(214, 121)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(99, 51)
        Me.Button96.TabIndex = 12
        Me.Button96.Tag = "M02"
        Me.Button96.Text = "会社登録"
        Me.Button96.UseVisualStyleBackColor = False
        '
        'Button129
        '
        Me.Button129.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button129.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button129.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button129.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button129.Location = New System.Drawing.Point(214, 3)
        Me.Button129.Name = "Button129"
        Me.Button129.Size = New System.Drawing.Size(99, 51)
        Me.Button129.TabIndex = 10
        Me.Button129.Tag = "F71"
        Me.Button129.Text = "ﾏｽﾀ締日" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "変更"
        Me.Button129.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button35.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button35.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button35.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button35.Location = New System.Drawing.Point(2, 180)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(99, 51)
        Me.Button35.TabIndex = 3
        Me.Button35.Tag = "F02"
        Me.Button35.Text = "開始在庫" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "登録"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button25.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button25.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button25.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button25.Location = New System.Drawing.Point(2, 121)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(99, 51)
        Me.Button25.TabIndex = 2
        Me.Button25.Tag = "M64"
        Me.Button25.Text = "支払先" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "残高登録"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button97
        '
        Me.Button97.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button97.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button97.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button97.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button97.Location = New System.Drawing.Point(2, 62)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(99, 51)
        Me.Button97.TabIndex = 1
        Me.Button97.Tag = "M63"
        Me.Button97.Text = "請求先" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "残高登録"
        Me.Button97.UseVisualStyleBackColor = False
        '
        'Button98
        '
        Me.Button98.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button98.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button98.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button98.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button98.Location = New System.Drawing.Point(214, 62)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(99, 51)
        Me.Button98.TabIndex = 11
        Me.Button98.Tag = "F70"
        Me.Button98.Text = "ｺｰﾄﾞ変更"
        Me.Button98.UseVisualStyleBackColor = False
        '
        'Button107
        '
        Me.Button107.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button107.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button107.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button107.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button107.Location = New System.Drawing.Point(2, 3)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(99, 51)
        Me.Button107.TabIndex = 0
        Me.Button107.Tag = "M30"
        Me.Button107.Text = "担当者" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "機能制限"
        Me.Button107.UseVisualStyleBackColor = False
        '
        'Button108
        '
        Me.Button108.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.Button108.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.Button108.Font = New System.Drawing.Font("Meiryo UI", 11.25!)
        Me.Button108.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Button108.Location = New System.Drawing.Point(214, 239)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(99, 51)
        Me.Button108.TabIndex = 14
        Me.Button108.Tag = MiteRio.frmSysMenu.C_PGID_DB_BACKUP
        Me.Button108.Text = "ﾃﾞｰﾀﾍﾞｰｽ" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "ﾊﾞｯｸｱｯﾌﾟ"
        Me.Button108.UseVisualStyleBackColor = False
        '
        'TabPageBtoB
        '
        Me.TabPageBtoB.Controls.Add(Me.Panel3)
        Me.TabPageBtoB.Location = New System.Drawing.Point(4, 4)
        Me.TabPageBtoB.Name = "TabPageBtoB"
        Me.TabPageBtoB.Size = New System.Drawing.Size(557, 347)
        Me.TabPageBtoB.TabIndex = 7
        Me.TabPageBtoB.Tag = "BTOB"
        Me.TabPageBtoB.Text = "BtoB"
        Me.TabPageBtoB.UseVisualStyleBackColor = True
        '
        'Panel3
        '
        Me.Panel3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.Panel3.Controls.Add(Me.Button128)
        Me.Panel3.Controls.Add(Me.LinkLabel9)
        Me.Panel3.Controls.Add(Me.Button142)
        Me.Panel3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel3.Location = New System.Drawing.Point(0, 0)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(557, 347)
        Me.Panel3.TabIndex = 1
        '
        'LinkLabel9
        '
        Me.LinkLabel9.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel9.AutoSize = True
        Me.LinkLabel9.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel9.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel9.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel9.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel9.Location = New System.Drawing.Point(397, 116)
        Me.LinkLabel9.Name = "LinkLabel9"
        Me.LinkLabel9.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel9.TabIndex = 0
        Me.LinkLabel9.TabStop = True
        Me.LinkLabel9.Tag = "xDL15"
        Me.LinkLabel9.Text = "出荷検品リスト"
        Me.LinkLabel9.Visible = False
        Me.LinkLabel9.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'Panel1
        '
        Me.Panel1.AutoSizeMode = System.Windows.Forms.AutoSizeMode.GrowAndShrink
        Me.Panel1.Controls.Add(Me.Panel5)
        Me.Panel1.Controls.Add(Me.pnlfoot)
        Me.Panel1.Controls.Add(Me.pnlMenu)
        Me.Panel1.Controls.Add(Me.pnlHead)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Left
        Me.Panel1.Location = New System.Drawing.Point(0, 28)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(692, 466)
        Me.Panel1.TabIndex = 34
        '
        'Panel5
        '
        Me.Panel5.Controls.Add(Me.tabMenu)
        Me.Panel5.Dock = System.Windows.Forms.DockStyle.Fill
        Me.Panel5.Location = New System.Drawing.Point(127, 40)
        Me.Panel5.Name = "Panel5"
        Me.Panel5.Size = New System.Drawing.Size(565, 376)
        Me.Panel5.TabIndex = 5
        '
        'pnlfoot
        '
        Me.pnlfoot.Controls.Add(Me.btnEnd0)
        Me.pnlfoot.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.pnlfoot.Location = New System.Drawing.Point(127, 416)
        Me.pnlfoot.Name = "pnlfoot"
        Me.pnlfoot.Size = New System.Drawing.Size(565, 50)
        Me.pnlfoot.TabIndex = 3
        '
        'pnlMenu
        '
        Me.pnlMenu.Controls.Add(Me.pnlflowMenu)
        Me.pnlMenu.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlMenu.Location = New System.Drawing.Point(0, 40)
        Me.pnlMenu.Name = "pnlMenu"
        Me.pnlMenu.Size = New System.Drawing.Size(127, 426)
        Me.pnlMenu.TabIndex = 4
        '
        'pnlflowMenu
        '
        Me.pnlflowMenu.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuUri)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSir)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuZai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuKai)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuMst)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuRireki)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuSys)
        Me.pnlflowMenu.Controls.Add(Me.btnMenuBtoB)
        Me.pnlflowMenu.Location = New System.Drawing.Point(0, 7)
        Me.pnlflowMenu.Name = "pnlflowMenu"
        Me.pnlflowMenu.Size = New System.Drawing.Size(127, 381)
        Me.pnlflowMenu.TabIndex = 6
        '
        'btnMenuUri
        '
        Me.btnMenuUri.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuUri.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuUri.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuUri.FlatAppearance.BorderSize = 0
        Me.btnMenuUri.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuUri.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuUri.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuUri.Location = New System.Drawing.Point(3, 3)
        Me.btnMenuUri.Name = "btnMenuUri"
        Me.btnMenuUri.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuUri.TabIndex = 0
        Me.btnMenuUri.Tag = "URI"
        Me.btnMenuUri.Text = "売上管理"
        Me.btnMenuUri.UseVisualStyleBackColor = False
        '
        'btnMenuSir
        '
        Me.btnMenuSir.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuSir.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSir.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSir.FlatAppearance.BorderSize = 0
        Me.btnMenuSir.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSir.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuSir.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSir.Location = New System.Drawing.Point(3, 46)
        Me.btnMenuSir.Name = "btnMenuSir"
        Me.btnMenuSir.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuSir.TabIndex = 1
        Me.btnMenuSir.Tag = "SIR"
        Me.btnMenuSir.Text = "仕入管理"
        Me.btnMenuSir.UseVisualStyleBackColor = False
        '
        'btnMenuZai
        '
        Me.btnMenuZai.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuZai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuZai.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuZai.FlatAppearance.BorderSize = 0
        Me.btnMenuZai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuZai.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuZai.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuZai.Location = New System.Drawing.Point(3, 89)
        Me.btnMenuZai.Name = "btnMenuZai"
        Me.btnMenuZai.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuZai.TabIndex = 2
        Me.btnMenuZai.Tag = "ZAI"
        Me.btnMenuZai.Text = "在庫管理"
        Me.btnMenuZai.UseVisualStyleBackColor = False
        '
        'btnMenuKai
        '
        Me.btnMenuKai.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuKai.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuKai.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuKai.FlatAppearance.BorderSize = 0
        Me.btnMenuKai.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuKai.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuKai.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuKai.Location = New System.Drawing.Point(3, 132)
        Me.btnMenuKai.Name = "btnMenuKai"
        Me.btnMenuKai.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuKai.TabIndex = 3
        Me.btnMenuKai.Tag = "KAI"
        Me.btnMenuKai.Text = "会計連動"
        Me.btnMenuKai.UseVisualStyleBackColor = False
        '
        'btnMenuMst
        '
        Me.btnMenuMst.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuMst.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuMst.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuMst.FlatAppearance.BorderSize = 0
        Me.btnMenuMst.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuMst.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuMst.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuMst.Location = New System.Drawing.Point(3, 175)
        Me.btnMenuMst.Name = "btnMenuMst"
        Me.btnMenuMst.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuMst.TabIndex = 4
        Me.btnMenuMst.Tag = "MST"
        Me.btnMenuMst.Text = "ﾏｽﾀ管理"
        Me.btnMenuMst.UseVisualStyleBackColor = False
        '
        'btnMenuRireki
        '
        Me.btnMenuRireki.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuRireki.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuRireki.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuRireki.FlatAppearance.BorderSize = 0
        Me.btnMenuRireki.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuRireki.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuRireki.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuRireki.Location = New System.Drawing.Point(3, 218)
        Me.btnMenuRireki.Name = "btnMenuRireki"
        Me.btnMenuRireki.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuRireki.TabIndex = 5
        Me.btnMenuRireki.Tag = "RIREKI"
        Me.btnMenuRireki.Text = "履歴照会"
        Me.btnMenuRireki.UseVisualStyleBackColor = False
        '
        'btnMenuSys
        '
        Me.btnMenuSys.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuSys.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuSys.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSys.FlatAppearance.BorderSize = 0
        Me.btnMenuSys.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuSys.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuSys.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuSys.Location = New System.Drawing.Point(3, 261)
        Me.btnMenuSys.Name = "btnMenuSys"
        Me.btnMenuSys.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuSys.TabIndex = 6
        Me.btnMenuSys.Tag = "SYS"
        Me.btnMenuSys.Text = "ｼｽﾃﾑ管理"
        Me.btnMenuSys.UseVisualStyleBackColor = False
        '
        'btnMenuBtoB
        '
        Me.btnMenuBtoB.Anchor = CType(((System.Windows.Forms.AnchorStyles.Top Or System.Windows.Forms.AnchorStyles.Left) _
            Or System.Windows.Forms.AnchorStyles.Right), System.Windows.Forms.AnchorStyles)
        Me.btnMenuBtoB.BackColor = System.Drawing.Color.SteelBlue
        Me.btnMenuBtoB.FlatAppearance.BorderColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnMenuBtoB.FlatAppearance.BorderSize = 0
        Me.btnMenuBtoB.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnMenuBtoB.Font = New System.Drawing.Font("Meiryo UI", 12.0!)
        Me.btnMenuBtoB.ForeColor = System.Drawing.Color.White
        Me.btnMenuBtoB.Location = New System.Drawing.Point(3, 304)
        Me.btnMenuBtoB.Name = "btnMenuBtoB"
        Me.btnMenuBtoB.Size = New System.Drawing.Size(124, 37)
        Me.btnMenuBtoB.TabIndex = 7
        Me.btnMenuBtoB.Tag = ""
        Me.btnMenuBtoB.UseVisualStyleBackColor = False
        Me.btnMenuBtoB.Visible = False
        '
        'Timer1
        '
        Me.Timer1.Enabled = True
        Me.Timer1.Interval = 3600000
        '
        'lblTitleOsirase
        '
        Me.lblTitleOsirase.BackColor = System.Drawing.Color.SteelBlue
        Me.lblTitleOsirase.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.lblTitleOsirase.ForeColor = System.Drawing.Color.White
        Me.lblTitleOsirase.Location = New System.Drawing.Point(3, 13)
        Me.lblTitleOsirase.Name = "lblTitleOsirase"
        Me.lblTitleOsirase.Size = New System.Drawing.Size(240, 24)
        Me.lblTitleOsirase.TabIndex = 36
        Me.lblTitleOsirase.Text = "お知らせ"
        Me.lblTitleOsirase.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlInfo
        '
        Me.pnlInfo.AutoScroll = True
        Me.pnlInfo.Controls.Add(Me.pnlInfoMain)
        Me.pnlInfo.Controls.Add(Me.btnInfo)
        Me.pnlInfo.Controls.Add(Me.lblTitleOsirase)
        Me.pnlInfo.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlInfo.Location = New System.Drawing.Point(941, 28)
        Me.pnlInfo.Name = "pnlInfo"
        Me.pnlInfo.Size = New System.Drawing.Size(249, 466)
        Me.pnlInfo.TabIndex = 37
        '
        'pnlInfoMain
        '
        Me.pnlInfoMain.AutoScroll = True
        Me.pnlInfoMain.Location = New System.Drawing.Point(3, 43)
        Me.pnlInfoMain.Name = "pnlInfoMain"
        Me.pnlInfoMain.Size = New System.Drawing.Size(240, 321)
        Me.pnlInfoMain.TabIndex = 74
        '
        'btnInfo
        '
        Me.btnInfo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnInfo.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.btnInfo.Font = New System.Drawing.Font("Meiryo UI", 11.0!)
        Me.btnInfo.ForeColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.btnInfo.Location = New System.Drawing.Point(3, 370)
        Me.btnInfo.Name = "btnInfo"
        Me.btnInfo.Size = New System.Drawing.Size(240, 33)
        Me.btnInfo.TabIndex = 73
        Me.btnInfo.Tag = ""
        Me.btnInfo.Text = "通知を更新"
        Me.btnInfo.UseVisualStyleBackColor = False
        '
        'pnlDoc
        '
        Me.pnlDoc.Controls.Add(Me.TabTyouhyou)
        Me.pnlDoc.Controls.Add(Me.lblTitleDoc)
        Me.pnlDoc.Dock = System.Windows.Forms.DockStyle.Left
        Me.pnlDoc.Location = New System.Drawing.Point(692, 28)
        Me.pnlDoc.Name = "pnlDoc"
        Me.pnlDoc.Size = New System.Drawing.Size(249, 466)
        Me.pnlDoc.TabIndex = 74
        '
        'TabTyouhyou
        '
        Me.TabTyouhyou.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoUri)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoSir)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoZai)
        Me.TabTyouhyou.Controls.Add(Me.TabPageTyohyoNone)
        Me.TabTyouhyou.Location = New System.Drawing.Point(0, 40)
        Me.TabTyouhyou.Multiline = True
        Me.TabTyouhyou.Name = "TabTyouhyou"
        Me.TabTyouhyou.SelectedIndex = 0
        Me.TabTyouhyou.Size = New System.Drawing.Size(249, 415)
        Me.TabTyouhyou.TabIndex = 1
        '
        'TabPageTyohyoUri
        '
        Me.TabPageTyohyoUri.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel26)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel24)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel23)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel22)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel21)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel20)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel18)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel17)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel25)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel16)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel15)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel14)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel13)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel8)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel7)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel6)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel5)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel4)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel3)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel2)
        Me.TabPageTyohyoUri.Controls.Add(Me.LinkLabel1)
        Me.TabPageTyohyoUri.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoUri.Name = "TabPageTyohyoUri"
        Me.TabPageTyohyoUri.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoUri.Size = New System.Drawing.Size(241, 386)
        Me.TabPageTyohyoUri.TabIndex = 0
        Me.TabPageTyohyoUri.Tag = "URI"
        Me.TabPageTyohyoUri.Text = "売上"
        '
        'LinkLabel26
        '
        Me.LinkLabel26.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel26.AutoSize = True
        Me.LinkLabel26.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel26.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel26.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel26.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel26.Location = New System.Drawing.Point(133, 133)
        Me.LinkLabel26.Name = "LinkLabel26"
        Me.LinkLabel26.Size = New System.Drawing.Size(62, 17)
        Me.LinkLabel26.TabIndex = 19
        Me.LinkLabel26.TabStop = True
        Me.LinkLabel26.Tag = "LU61"
        Me.LinkLabel26.Text = "概況書"
        Me.LinkLabel26.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel24
        '
        Me.LinkLabel24.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel24.AutoSize = True
        Me.LinkLabel24.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel24.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel24.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel24.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel24.Location = New System.Drawing.Point(3, 183)
        Me.LinkLabel24.Name = "LinkLabel24"
        Me.LinkLabel24.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel24.TabIndex = 6
        Me.LinkLabel24.TabStop = True
        Me.LinkLabel24.Tag = "LU20"
        Me.LinkLabel24.Text = "回収予定表"
        Me.LinkLabel24.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel23
        '
        Me.LinkLabel23.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel23.AutoSize = True
        Me.LinkLabel23.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel23.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel23.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel23.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel23.Location = New System.Drawing.Point(3, 208)
        Me.LinkLabel23.Name = "LinkLabel23"
        Me.LinkLabel23.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel23.TabIndex = 7
        Me.LinkLabel23.TabStop = True
        Me.LinkLabel23.Tag = "LU21"
        Me.LinkLabel23.Text = "回収状況一覧表"
        Me.LinkLabel23.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel22
        '
        Me.LinkLabel22.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel22.AutoSize = True
        Me.LinkLabel22.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel22.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel22.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel22.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel22.Location = New System.Drawing.Point(133, 58)
        Me.LinkLabel22.Name = "LinkLabel22"
        Me.LinkLabel22.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel22.TabIndex = 16
        Me.LinkLabel22.TabStop = True
        Me.LinkLabel22.Tag = "LU51"
        Me.LinkLabel22.Text = "受注No別原価表"
        Me.LinkLabel22.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel21
        '
        Me.LinkLabel21.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel21.AutoSize = True
        Me.LinkLabel21.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel21.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel21.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel21.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel21.Location = New System.Drawing.Point(133, 83)
        Me.LinkLabel21.Name = "LinkLabel21"
        Me.LinkLabel21.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel21.TabIndex = 17
        Me.LinkLabel21.TabStop = True
        Me.LinkLabel21.Tag = "LU41"
        Me.LinkLabel21.Text = "売上分析表"
        Me.LinkLabel21.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel20
        '
        Me.LinkLabel20.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel20.AutoSize = True
        Me.LinkLabel20.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel20.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel20.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel20.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel20.Location = New System.Drawing.Point(133, 108)
        Me.LinkLabel20.Name = "LinkLabel20"
        Me.LinkLabel20.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel20.TabIndex = 18
        Me.LinkLabel20.TabStop = True
        Me.LinkLabel20.Tag = "LU42"
        Me.LinkLabel20.Text = "合計集計表"
        Me.LinkLabel20.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel18
        '
        Me.LinkLabel18.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel18.AutoSize = True
        Me.LinkLabel18.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel18.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel18.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel18.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel18.Location = New System.Drawing.Point(133, 158)
        Me.LinkLabel18.Name = "LinkLabel18"
        Me.LinkLabel18.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel18.TabIndex = 20
        Me.LinkLabel18.TabStop = True
        Me.LinkLabel18.Tag = "LU43"
        Me.LinkLabel18.Text = "売上実績表"
        Me.LinkLabel18.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel17
        '
        Me.LinkLabel17.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel17.AutoSize = True
        Me.LinkLabel17.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel17.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel17.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel17.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel17.Location = New System.Drawing.Point(133, 308)
        Me.LinkLabel17.Name = "LinkLabel17"
        Me.LinkLabel17.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel17.TabIndex = 22
        Me.LinkLabel17.TabStop = True
        Me.LinkLabel17.Tag = "LU22"
        Me.LinkLabel17.Text = "残高確認書"
        Me.LinkLabel17.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel25
        '
        Me.LinkLabel25.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel25.AutoSize = True
        Me.LinkLabel25.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel25.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel25.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel25.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel25.Location = New System.Drawing.Point(133, 283)
        Me.LinkLabel25.Name = "LinkLabel25"
        Me.LinkLabel25.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel25.TabIndex = 21
        Me.LinkLabel25.TabStop = True
        Me.LinkLabel25.Tag = "LU52"
        Me.LinkLabel25.Text = "与信管理表"
        Me.LinkLabel25.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel16
        '
        Me.LinkLabel16.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel16.AutoSize = True
        Me.LinkLabel16.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel16.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel16.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel16.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel16.Location = New System.Drawing.Point(3, 333)
        Me.LinkLabel16.Name = "LinkLabel16"
        Me.LinkLabel16.Size = New System.Drawing.Size(80, 17)
        Me.LinkLabel16.TabIndex = 12
        Me.LinkLabel16.TabStop = True
        Me.LinkLabel16.Tag = "LU33"
        Me.LinkLabel16.Text = "月次元帳"
        Me.LinkLabel16.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel15
        '
        Me.LinkLabel15.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel15.AutoSize = True
        Me.LinkLabel15.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel15.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel15.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel15.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel15.Location = New System.Drawing.Point(3, 233)
        Me.LinkLabel15.Name = "LinkLabel15"
        Me.LinkLabel15.Size = New System.Drawing.Size(224, 17)
        Me.LinkLabel15.TabIndex = 8
        Me.LinkLabel15.TabStop = True
        Me.LinkLabel15.Tag = "LU19"
        Me.LinkLabel15.Text = "担当者別回収予定・実績表"
        Me.LinkLabel15.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel14
        '
        Me.LinkLabel14.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel14.AutoSize = True
        Me.LinkLabel14.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel14.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel14.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel14.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel14.Location = New System.Drawing.Point(133, 33)
        Me.LinkLabel14.Name = "LinkLabel14"
        Me.LinkLabel14.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel14.TabIndex = 15
        Me.LinkLabel14.TabStop = True
        Me.LinkLabel14.Tag = "LU08"
        Me.LinkLabel14.Text = "売上入金日計表"
        Me.LinkLabel14.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel13
        '
        Me.LinkLabel13.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel13.AutoSize = True
        Me.LinkLabel13.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel13.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel13.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel13.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel13.Location = New System.Drawing.Point(133, 8)
        Me.LinkLabel13.Name = "LinkLabel13"
        Me.LinkLabel13.Size = New System.Drawing.Size(62, 17)
        Me.LinkLabel13.TabIndex = 14
        Me.LinkLabel13.TabStop = True
        Me.LinkLabel13.Tag = "LU07"
        Me.LinkLabel13.Text = "日計表"
        Me.LinkLabel13.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel8
        '
        Me.LinkLabel8.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel8.AutoSize = True
        Me.LinkLabel8.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel8.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel8.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel8.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel8.Location = New System.Drawing.Point(3, 283)
        Me.LinkLabel8.Name = "LinkLabel8"
        Me.LinkLabel8.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel8.TabIndex = 10
        Me.LinkLabel8.TabStop = True
        Me.LinkLabel8.Tag = "LU30"
        Me.LinkLabel8.Text = "売掛残高一覧表"
        Me.LinkLabel8.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel7
        '
        Me.LinkLabel7.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel7.AutoSize = True
        Me.LinkLabel7.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel7.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel7.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel7.Location = New System.Drawing.Point(3, 308)
        Me.LinkLabel7.Name = "LinkLabel7"
        Me.LinkLabel7.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel7.TabIndex = 11
        Me.LinkLabel7.TabStop = True
        Me.LinkLabel7.Tag = "LU31"
        Me.LinkLabel7.Text = "得意先元帳"
        Me.LinkLabel7.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel6
        '
        Me.LinkLabel6.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.AutoSize = True
        Me.LinkLabel6.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel6.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel6.Location = New System.Drawing.Point(3, 83)
        Me.LinkLabel6.Name = "LinkLabel6"
        Me.LinkLabel6.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel6.TabIndex = 3
        Me.LinkLabel6.TabStop = True
        Me.LinkLabel6.Tag = "LU02"
        Me.LinkLabel6.Text = "入金明細表"
        Me.LinkLabel6.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel5
        '
        Me.LinkLabel5.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.AutoSize = True
        Me.LinkLabel5.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel5.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel5.Location = New System.Drawing.Point(3, 133)
        Me.LinkLabel5.Name = "LinkLabel5"
        Me.LinkLabel5.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel5.TabIndex = 4
        Me.LinkLabel5.TabStop = True
        Me.LinkLabel5.Tag = "LU11"
        Me.LinkLabel5.Text = "請求一覧表"
        Me.LinkLabel5.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel4
        '
        Me.LinkLabel4.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.AutoSize = True
        Me.LinkLabel4.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel4.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel4.Location = New System.Drawing.Point(3, 158)
        Me.LinkLabel4.Name = "LinkLabel4"
        Me.LinkLabel4.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel4.TabIndex = 5
        Me.LinkLabel4.TabStop = True
        Me.LinkLabel4.Tag = "LU14"
        Me.LinkLabel4.Text = "請求推移表"
        Me.LinkLabel4.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel3
        '
        Me.LinkLabel3.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.AutoSize = True
        Me.LinkLabel3.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel3.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel3.Location = New System.Drawing.Point(3, 58)
        Me.LinkLabel3.Name = "LinkLabel3"
        Me.LinkLabel3.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel3.TabIndex = 2
        Me.LinkLabel3.TabStop = True
        Me.LinkLabel3.Tag = "LU01"
        Me.LinkLabel3.Text = "売上明細表"
        Me.LinkLabel3.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel2
        '
        Me.LinkLabel2.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.AutoSize = True
        Me.LinkLabel2.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel2.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel2.Location = New System.Drawing.Point(3, 33)
        Me.LinkLabel2.Name = "LinkLabel2"
        Me.LinkLabel2.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel2.TabIndex = 1
        Me.LinkLabel2.TabStop = True
        Me.LinkLabel2.Tag = "LU06"
        Me.LinkLabel2.Text = "受注明細表"
        Me.LinkLabel2.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel1
        '
        Me.LinkLabel1.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.AutoSize = True
        Me.LinkLabel1.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel1.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel1.Location = New System.Drawing.Point(3, 8)
        Me.LinkLabel1.Name = "LinkLabel1"
        Me.LinkLabel1.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel1.TabIndex = 0
        Me.LinkLabel1.TabStop = True
        Me.LinkLabel1.Tag = "LU03"
        Me.LinkLabel1.Text = "見積明細表"
        Me.LinkLabel1.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoSir
        '
        Me.TabPageTyohyoSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel10)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel34)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel40)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel27)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel33)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel32)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel31)
        Me.TabPageTyohyoSir.Controls.Add(Me.LinkLabel30)
        Me.TabPageTyohyoSir.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoSir.Name = "TabPageTyohyoSir"
        Me.TabPageTyohyoSir.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoSir.Size = New System.Drawing.Size(241, 386)
        Me.TabPageTyohyoSir.TabIndex = 1
        Me.TabPageTyohyoSir.Tag = "SIR"
        Me.TabPageTyohyoSir.Text = "仕入"
        '
        'LinkLabel10
        '
        Me.LinkLabel10.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel10.AutoSize = True
        Me.LinkLabel10.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel10.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel10.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel10.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel10.Location = New System.Drawing.Point(3, 8)
        Me.LinkLabel10.Name = "LinkLabel10"
        Me.LinkLabel10.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel10.TabIndex = 0
        Me.LinkLabel10.TabStop = True
        Me.LinkLabel10.Tag = "LS01"
        Me.LinkLabel10.Text = "発注明細表"
        Me.LinkLabel10.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel34
        '
        Me.LinkLabel34.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel34.AutoSize = True
        Me.LinkLabel34.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel34.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel34.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel34.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel34.Location = New System.Drawing.Point(3, 33)
        Me.LinkLabel34.Name = "LinkLabel34"
        Me.LinkLabel34.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel34.TabIndex = 1
        Me.LinkLabel34.TabStop = True
        Me.LinkLabel34.Tag = "LS03"
        Me.LinkLabel34.Text = "仕入明細表"
        Me.LinkLabel34.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel40
        '
        Me.LinkLabel40.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel40.AutoSize = True
        Me.LinkLabel40.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel40.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel40.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel40.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel40.Location = New System.Drawing.Point(3, 158)
        Me.LinkLabel40.Name = "LinkLabel40"
        Me.LinkLabel40.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel40.TabIndex = 3
        Me.LinkLabel40.TabStop = True
        Me.LinkLabel40.Tag = "LS21"
        Me.LinkLabel40.Text = "支払状況一覧表"
        Me.LinkLabel40.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel27
        '
        Me.LinkLabel27.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel27.AutoSize = True
        Me.LinkLabel27.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel27.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel27.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel27.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel27.Location = New System.Drawing.Point(3, 133)
        Me.LinkLabel27.Name = "LinkLabel27"
        Me.LinkLabel27.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel27.TabIndex = 3
        Me.LinkLabel27.TabStop = True
        Me.LinkLabel27.Tag = "LS20"
        Me.LinkLabel27.Text = "支払予定表"
        Me.LinkLabel27.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel33
        '
        Me.LinkLabel33.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel33.AutoSize = True
        Me.LinkLabel33.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel33.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel33.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel33.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel33.Location = New System.Drawing.Point(3, 108)
        Me.LinkLabel33.Name = "LinkLabel33"
        Me.LinkLabel33.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel33.TabIndex = 3
        Me.LinkLabel33.TabStop = True
        Me.LinkLabel33.Tag = "LS11"
        Me.LinkLabel33.Text = "支払一覧表"
        Me.LinkLabel33.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel32
        '
        Me.LinkLabel32.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel32.AutoSize = True
        Me.LinkLabel32.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel32.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel32.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel32.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel32.Location = New System.Drawing.Point(3, 58)
        Me.LinkLabel32.Name = "LinkLabel32"
        Me.LinkLabel32.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel32.TabIndex = 2
        Me.LinkLabel32.TabStop = True
        Me.LinkLabel32.Tag = "LS04"
        Me.LinkLabel32.Text = "支払明細表"
        Me.LinkLabel32.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel31
        '
        Me.LinkLabel31.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel31.AutoSize = True
        Me.LinkLabel31.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel31.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel31.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel31.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel31.Location = New System.Drawing.Point(3, 208)
        Me.LinkLabel31.Name = "LinkLabel31"
        Me.LinkLabel31.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel31.TabIndex = 4
        Me.LinkLabel31.TabStop = True
        Me.LinkLabel31.Tag = "LS30"
        Me.LinkLabel31.Text = "買掛残高一覧表"
        Me.LinkLabel31.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel30
        '
        Me.LinkLabel30.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel30.AutoSize = True
        Me.LinkLabel30.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel30.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel30.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel30.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel30.Location = New System.Drawing.Point(3, 233)
        Me.LinkLabel30.Name = "LinkLabel30"
        Me.LinkLabel30.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel30.TabIndex = 5
        Me.LinkLabel30.TabStop = True
        Me.LinkLabel30.Tag = "LS31"
        Me.LinkLabel30.Text = "仕入先元帳"
        Me.LinkLabel30.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoZai
        '
        Me.TabPageTyohyoZai.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel39)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel38)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel37)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel36)
        Me.TabPageTyohyoZai.Controls.Add(Me.LinkLabel35)
        Me.TabPageTyohyoZai.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoZai.Name = "TabPageTyohyoZai"
        Me.TabPageTyohyoZai.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoZai.Size = New System.Drawing.Size(241, 386)
        Me.TabPageTyohyoZai.TabIndex = 2
        Me.TabPageTyohyoZai.Tag = "ZAI"
        Me.TabPageTyohyoZai.Text = "在庫"
        '
        'LinkLabel39
        '
        Me.LinkLabel39.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel39.AutoSize = True
        Me.LinkLabel39.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel39.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel39.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel39.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel39.Location = New System.Drawing.Point(3, 82)
        Me.LinkLabel39.Name = "LinkLabel39"
        Me.LinkLabel39.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel39.TabIndex = 0
        Me.LinkLabel39.TabStop = True
        Me.LinkLabel39.Tag = "LZ11"
        Me.LinkLabel39.Text = "商品在庫一覧表"
        Me.LinkLabel39.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel38
        '
        Me.LinkLabel38.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel38.AutoSize = True
        Me.LinkLabel38.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel38.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel38.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel38.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel38.Location = New System.Drawing.Point(3, 107)
        Me.LinkLabel38.Name = "LinkLabel38"
        Me.LinkLabel38.Size = New System.Drawing.Size(80, 17)
        Me.LinkLabel38.TabIndex = 0
        Me.LinkLabel38.TabStop = True
        Me.LinkLabel38.Tag = "LZ12"
        Me.LinkLabel38.Text = "商品台帳"
        Me.LinkLabel38.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel37
        '
        Me.LinkLabel37.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel37.AutoSize = True
        Me.LinkLabel37.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel37.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel37.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel37.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel37.Location = New System.Drawing.Point(3, 132)
        Me.LinkLabel37.Name = "LinkLabel37"
        Me.LinkLabel37.Size = New System.Drawing.Size(134, 17)
        Me.LinkLabel37.TabIndex = 0
        Me.LinkLabel37.TabStop = True
        Me.LinkLabel37.Tag = "LZ21"
        Me.LinkLabel37.Text = "商品損益一覧表"
        Me.LinkLabel37.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel36
        '
        Me.LinkLabel36.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel36.AutoSize = True
        Me.LinkLabel36.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel36.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel36.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel36.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel36.Location = New System.Drawing.Point(3, 33)
        Me.LinkLabel36.Name = "LinkLabel36"
        Me.LinkLabel36.Size = New System.Drawing.Size(98, 17)
        Me.LinkLabel36.TabIndex = 0
        Me.LinkLabel36.TabStop = True
        Me.LinkLabel36.Tag = "LZ62"
        Me.LinkLabel36.Text = "生産明細表"
        Me.LinkLabel36.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'LinkLabel35
        '
        Me.LinkLabel35.ActiveLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel35.AutoSize = True
        Me.LinkLabel35.DisabledLinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel35.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.LinkLabel35.ForeColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel35.LinkColor = System.Drawing.Color.MidnightBlue
        Me.LinkLabel35.Location = New System.Drawing.Point(3, 8)
        Me.LinkLabel35.Name = "LinkLabel35"
        Me.LinkLabel35.Size = New System.Drawing.Size(116, 17)
        Me.LinkLabel35.TabIndex = 0
        Me.LinkLabel35.TabStop = True
        Me.LinkLabel35.Tag = "LZ01"
        Me.LinkLabel35.Text = "入出庫明細表"
        Me.LinkLabel35.VisitedLinkColor = System.Drawing.Color.MidnightBlue
        '
        'TabPageTyohyoNone
        '
        Me.TabPageTyohyoNone.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPageTyohyoNone.Location = New System.Drawing.Point(4, 4)
        Me.TabPageTyohyoNone.Name = "TabPageTyohyoNone"
        Me.TabPageTyohyoNone.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPageTyohyoNone.Size = New System.Drawing.Size(241, 386)
        Me.TabPageTyohyoNone.TabIndex = 3
        Me.TabPageTyohyoNone.Tag = "None"
        Me.TabPageTyohyoNone.Text = "空白"
        '
        'lblTitleDoc
        '
        Me.lblTitleDoc.BackColor = System.Drawing.Color.SteelBlue
        Me.lblTitleDoc.Font = New System.Drawing.Font("メイリオ", 11.25!)
        Me.lblTitleDoc.ForeColor = System.Drawing.Color.White
        Me.lblTitleDoc.Location = New System.Drawing.Point(3, 14)
        Me.lblTitleDoc.Name = "lblTitleDoc"
        Me.lblTitleDoc.Size = New System.Drawing.Size(240, 24)
        Me.lblTitleDoc.TabIndex = 0
        Me.lblTitleDoc.Text = "帳 票"
        Me.lblTitleDoc.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'frmSysMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(8.0!, 15.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(1188, 520)
        Me.Controls.Add(Me.pnlInfo)
        Me.Controls.Add(Me.pnlDoc)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.stsBottom)
        Me.Controls.Add(Me.menuMain)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MainMenuStrip = Me.menuMain
        Me.MaximizeBox = False
        Me.Name = "frmSysMenu"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "Form1"
        Me.menuMain.ResumeLayout(False)
        Me.menuMain.PerformLayout()
        Me.stsBottom.ResumeLayout(False)
        Me.stsBottom.PerformLayout()
        Me.pnlHead.ResumeLayout(False)
        Me.pnlHead.PerformLayout()
        Me.pnlUri1.ResumeLayout(False)
        Me.pnlSir.ResumeLayout(False)
        Me.pnlZaiko1.ResumeLayout(False)
        Me.pnlKaikei.ResumeLayout(False)
        Me.pnlMaster.ResumeLayout(False)
        Me.tabMenu.ResumeLayout(False)
        Me.TabPageUri.ResumeLayout(False)
        Me.TabPageSir.ResumeLayout(False)
        Me.TabPageZai.ResumeLayout(False)
        Me.TabPageKai.ResumeLayout(False)
        Me.TabPageMst.ResumeLayout(False)
        Me.TabPageRireki.ResumeLayout(False)
        Me.pnlRireki.ResumeLayout(False)
        Me.TabPageSys.ResumeLayout(False)
        Me.pnlSystem.ResumeLayout(False)
        Me.TabPageBtoB.ResumeLayout(False)
        Me.Panel3.ResumeLayout(False)
        Me.Panel3.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.Panel5.ResumeLayout(False)
        Me.pnlfoot.ResumeLayout(False)
        Me.pnlMenu.ResumeLayout(False)
        Me.pnlflowMenu.ResumeLayout(False)
        Me.pnlInfo.ResumeLayout(False)
        Me.pnlDoc.ResumeLayout(False)
        Me.TabTyouhyou.ResumeLayout(False)
        Me.TabPageTyohyoUri.ResumeLayout(False)
        Me.TabPageTyohyoUri.PerformLayout()
        Me.TabPageTyohyoSir.ResumeLayout(False)
        Me.TabPageTyohyoSir.PerformLayout()
        Me.TabPageTyohyoZai.ResumeLayout(False)
        Me.TabPageTyohyoZai.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
#End Region

End Class
