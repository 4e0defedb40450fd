Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    'メモ: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmSysMenu))
        Me.menuMain = New System.Windows.Forms.MenuStrip
        Me.処理会社CToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItemKaisya = New System.Windows.Forms.ToolStripMenuItem
        Me.その他SToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItemTanmatu = New System.Windows.Forms.ToolStripMenuItem
        Me.menuItemAutoUpdate = New System.Windows.Forms.ToolStripMenuItem
        Me.radBunrui0 = New System.Windows.Forms.RadioButton
        Me.radBunrui1 = New System.Windows.Forms.RadioButton
        Me.radBunrui2 = New System.Windows.Forms.RadioButton
        Me.radBunrui3 = New System.Windows.Forms.RadioButton
        Me.radBunrui4 = New System.Windows.Forms.RadioButton
        Me.radBunrui5 = New System.Windows.Forms.RadioButton
        Me.radBunrui6 = New System.Windows.Forms.RadioButton
        Me.radBunrui7 = New System.Windows.Forms.RadioButton
        Me.btnEnd0 = New System.Windows.Forms.Button
        Me.stsBottom = New System.Windows.Forms.StatusStrip
        Me.stlblTanmatu = New System.Windows.Forms.ToolStripStatusLabel
        Me.bgWorker = New System.ComponentModel.BackgroundWorker
        Me.Label2 = New System.Windows.Forms.Label
        Me.pnlHead = New System.Windows.Forms.Panel
        Me.Ani_ProgressRev1 = New Ani_ProgressRev
        Me.pnlUri1 = New System.Windows.Forms.Panel
        Me.Label23 = New System.Windows.Forms.Label
        Me.Button125 = New System.Windows.Forms.Button
        Me.Button75 = New System.Windows.Forms.Button
        Me.Button74 = New System.Windows.Forms.Button
        Me.Button71 = New System.Windows.Forms.Button
        Me.Button70 = New System.Windows.Forms.Button
        Me.Button122 = New System.Windows.Forms.Button
        Me.Button22 = New System.Windows.Forms.Button
        Me.Button21 = New System.Windows.Forms.Button
        Me.Button20 = New System.Windows.Forms.Button
        Me.Button6 = New System.Windows.Forms.Button
        Me.Button5 = New System.Windows.Forms.Button
        Me.Button4 = New System.Windows.Forms.Button
        Me.Button3 = New System.Windows.Forms.Button
        Me.Button2 = New System.Windows.Forms.Button
        Me.Button9 = New System.Windows.Forms.Button
        Me.Button124 = New System.Windows.Forms.Button
        Me.Button8 = New System.Windows.Forms.Button
        Me.Button15 = New System.Windows.Forms.Button
        Me.Button14 = New System.Windows.Forms.Button
        Me.Button13 = New System.Windows.Forms.Button
        Me.Button12 = New System.Windows.Forms.Button
        Me.Button11 = New System.Windows.Forms.Button
        Me.Button7 = New System.Windows.Forms.Button
        Me.btnD06 = New System.Windows.Forms.Button
        Me.Panel4 = New System.Windows.Forms.Panel
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.btnPagePrev = New System.Windows.Forms.Button
        Me.btnPageNext = New System.Windows.Forms.Button
        Me.pnlSir = New System.Windows.Forms.Panel
        Me.Label13 = New System.Windows.Forms.Label
        Me.Button91 = New System.Windows.Forms.Button
        Me.Button68 = New System.Windows.Forms.Button
        Me.Button65 = New System.Windows.Forms.Button
        Me.Button64 = New System.Windows.Forms.Button
        Me.Button50 = New System.Windows.Forms.Button
        Me.Button51 = New System.Windows.Forms.Button
        Me.Button52 = New System.Windows.Forms.Button
        Me.Button29 = New System.Windows.Forms.Button
        Me.Button30 = New System.Windows.Forms.Button
        Me.Button31 = New System.Windows.Forms.Button
        Me.Button32 = New System.Windows.Forms.Button
        Me.Button33 = New System.Windows.Forms.Button
        Me.Button36 = New System.Windows.Forms.Button
        Me.Button43 = New System.Windows.Forms.Button
        Me.Button44 = New System.Windows.Forms.Button
        Me.Button46 = New System.Windows.Forms.Button
        Me.Button47 = New System.Windows.Forms.Button
        Me.btnD21 = New System.Windows.Forms.Button
        Me.Panel8 = New System.Windows.Forms.Panel
        Me.Label4 = New System.Windows.Forms.Label
        Me.Label8 = New System.Windows.Forms.Label
        Me.pnlZaiko1 = New System.Windows.Forms.Panel
        Me.Label14 = New System.Windows.Forms.Label
        Me.Button111 = New System.Windows.Forms.Button
        Me.Button55 = New System.Windows.Forms.Button
        Me.Button118 = New System.Windows.Forms.Button
        Me.Button34 = New System.Windows.Forms.Button
        Me.Button66 = New System.Windows.Forms.Button
        Me.Button67 = New System.Windows.Forms.Button
        Me.Button53 = New System.Windows.Forms.Button
        Me.Button54 = New System.Windows.Forms.Button
        Me.Button117 = New System.Windows.Forms.Button
        Me.Button57 = New System.Windows.Forms.Button
        Me.Button61 = New System.Windows.Forms.Button
        Me.Button63 = New System.Windows.Forms.Button
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label9 = New System.Windows.Forms.Label
        Me.pnlKaikei = New System.Windows.Forms.Panel
        Me.Label15 = New System.Windows.Forms.Label
        Me.Button72 = New System.Windows.Forms.Button
        Me.Button73 = New System.Windows.Forms.Button
        Me.Button62 = New System.Windows.Forms.Button
        Me.Button69 = New System.Windows.Forms.Button
        Me.Label12 = New System.Windows.Forms.Label
        Me.Label10 = New System.Windows.Forms.Label
        Me.pnlMaster = New System.Windows.Forms.Panel
        Me.Label16 = New System.Windows.Forms.Label
        Me.Button90 = New System.Windows.Forms.Button
        Me.Button89 = New System.Windows.Forms.Button
        Me.Button88 = New System.Windows.Forms.Button
        Me.Button83 = New System.Windows.Forms.Button
        Me.Button82 = New System.Windows.Forms.Button
        Me.Button81 = New System.Windows.Forms.Button
        Me.Button58 = New System.Windows.Forms.Button
        Me.Button121 = New System.Windows.Forms.Button
        Me.Button119 = New System.Windows.Forms.Button
        Me.Button10 = New System.Windows.Forms.Button
        Me.Button59 = New System.Windows.Forms.Button
        Me.Button76 = New System.Windows.Forms.Button
        Me.Button77 = New System.Windows.Forms.Button
        Me.Button78 = New System.Windows.Forms.Button
        Me.Button24 = New System.Windows.Forms.Button
        Me.Button23 = New System.Windows.Forms.Button
        Me.Button19 = New System.Windows.Forms.Button
        Me.Button18 = New System.Windows.Forms.Button
        Me.Button17 = New System.Windows.Forms.Button
        Me.Button16 = New System.Windows.Forms.Button
        Me.Button1 = New System.Windows.Forms.Button
        Me.Button79 = New System.Windows.Forms.Button
        Me.Button80 = New System.Windows.Forms.Button
        Me.Button84 = New System.Windows.Forms.Button
        Me.Button85 = New System.Windows.Forms.Button
        Me.Button86 = New System.Windows.Forms.Button
        Me.Button87 = New System.Windows.Forms.Button
        Me.tab1 = New System.Windows.Forms.TabControl
        Me.TabPage1 = New System.Windows.Forms.TabPage
        Me.TabPage7 = New System.Windows.Forms.TabPage
        Me.pnlUri2 = New System.Windows.Forms.Panel
        Me.Button123 = New System.Windows.Forms.Button
        Me.Label11 = New System.Windows.Forms.Label
        Me.Button113 = New System.Windows.Forms.Button
        Me.Button112 = New System.Windows.Forms.Button
        Me.Button109 = New System.Windows.Forms.Button
        Me.Button94 = New System.Windows.Forms.Button
        Me.Button93 = New System.Windows.Forms.Button
        Me.Button92 = New System.Windows.Forms.Button
        Me.Button60 = New System.Windows.Forms.Button
        Me.Button56 = New System.Windows.Forms.Button
        Me.Button39 = New System.Windows.Forms.Button
        Me.Button40 = New System.Windows.Forms.Button
        Me.Button41 = New System.Windows.Forms.Button
        Me.Button26 = New System.Windows.Forms.Button
        Me.Button27 = New System.Windows.Forms.Button
        Me.Button28 = New System.Windows.Forms.Button
        Me.Button42 = New System.Windows.Forms.Button
        Me.Button37 = New System.Windows.Forms.Button
        Me.Label3 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.TabPage2 = New System.Windows.Forms.TabPage
        Me.TabPage3 = New System.Windows.Forms.TabPage
        Me.TabPage4 = New System.Windows.Forms.TabPage
        Me.TabPage5 = New System.Windows.Forms.TabPage
        Me.TabPage6 = New System.Windows.Forms.TabPage
        Me.pnlSystem = New System.Windows.Forms.Panel
        Me.Label17 = New System.Windows.Forms.Label
        Me.Button126 = New System.Windows.Forms.Button
        Me.Button110 = New System.Windows.Forms.Button
        Me.Button116 = New System.Windows.Forms.Button
        Me.Button115 = New System.Windows.Forms.Button
        Me.Button114 = New System.Windows.Forms.Button
        Me.Button49 = New System.Windows.Forms.Button
        Me.Button48 = New System.Windows.Forms.Button
        Me.Button45 = New System.Windows.Forms.Button
        Me.Button38 = New System.Windows.Forms.Button
        Me.Button95 = New System.Windows.Forms.Button
        Me.Button96 = New System.Windows.Forms.Button
        Me.Button35 = New System.Windows.Forms.Button
        Me.Button25 = New System.Windows.Forms.Button
        Me.Button97 = New System.Windows.Forms.Button
        Me.Button98 = New System.Windows.Forms.Button
        Me.Button99 = New System.Windows.Forms.Button
        Me.Button100 = New System.Windows.Forms.Button
        Me.Button101 = New System.Windows.Forms.Button
        Me.Button102 = New System.Windows.Forms.Button
        Me.Button103 = New System.Windows.Forms.Button
        Me.Button104 = New System.Windows.Forms.Button
        Me.Button105 = New System.Windows.Forms.Button
        Me.Button120 = New System.Windows.Forms.Button
        Me.Button106 = New System.Windows.Forms.Button
        Me.Button107 = New System.Windows.Forms.Button
        Me.Button108 = New System.Windows.Forms.Button
        Me.Panel1 = New System.Windows.Forms.Panel
        Me.menuMain.SuspendLayout()
        Me.stsBottom.SuspendLayout()
        Me.pnlHead.SuspendLayout()
        Me.pnlUri1.SuspendLayout()
        Me.pnlSir.SuspendLayout()
        Me.pnlZaiko1.SuspendLayout()
        Me.pnlKaikei.SuspendLayout()
        Me.pnlMaster.SuspendLayout()
        Me.tab1.SuspendLayout()
        Me.TabPage1.SuspendLayout()
        Me.TabPage7.SuspendLayout()
        Me.pnlUri2.SuspendLayout()
        Me.TabPage2.SuspendLayout()
        Me.TabPage3.SuspendLayout()
        Me.TabPage4.SuspendLayout()
        Me.TabPage5.SuspendLayout()
        Me.TabPage6.SuspendLayout()
        Me.pnlSystem.SuspendLayout()
        Me.Panel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'menuMain
        '
        Me.menuMain.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.処理会社CToolStripMenuItem, Me.その他SToolStripMenuItem})
        Me.menuMain.Location = New System.Drawing.Point(0, 0)
        Me.menuMain.Name = "menuMain"
        Me.menuMain.Size = New System.Drawing.Size(755, 24)
        Me.menuMain.TabIndex = 0
        Me.menuMain.Text = "MenuStrip1"
        '
        '処理会社CToolStripMenuItem
        '
        Me.処理会社CToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemKaisya})
        Me.処理会社CToolStripMenuItem.Name = "処理会社CToolStripMenuItem"
        Me.処理会社CToolStripMenuItem.Size = New System.Drawing.Size(85, 20)
        Me.処理会社CToolStripMenuItem.Text = "処理会社(&C)"
        '
        'menuItemKaisya
        '
        Me.menuItemKaisya.Name = "menuItemKaisya"
        Me.menuItemKaisya.Size = New System.Drawing.Size(122, 22)
        Me.menuItemKaisya.Text = "会社選択"
        '
        'その他SToolStripMenuItem
        '
        Me.その他SToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.menuItemTanmatu, Me.menuItemAutoUpdate})
        Me.その他SToolStripMenuItem.Name = "その他SToolStripMenuItem"
        Me.その他SToolStripMenuItem.Size = New System.Drawing.Size(68, 20)
        Me.その他SToolStripMenuItem.Text = "その他(&S)"
        '
        'menuItemTanmatu
        '
        Me.menuItemTanmatu.Name = "menuItemTanmatu"
        Me.menuItemTanmatu.Size = New System.Drawing.Size(164, 22)
        Me.menuItemTanmatu.Text = "端末稼動状況(&T)"
        '
        'menuItemAutoUpdate
        '
        Me.menuItemAutoUpdate.Name = "menuItemAutoUpdate"
        Me.menuItemAutoUpdate.Size = New System.Drawing.Size(164, 22)
        Me.menuItemAutoUpdate.Text = "自動更新設定(&J)"
        '
        'radBunrui0
        '
        Me.radBunrui0.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui0.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui0.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui0.ForeColor = System.Drawing.Color.White
        Me.radBunrui0.Location = New System.Drawing.Point(0, 38)
        Me.radBunrui0.Name = "radBunrui0"
        Me.radBunrui0.Size = New System.Drawing.Size(107, 37)
        Me.radBunrui0.TabIndex = 0
        Me.radBunrui0.TabStop = True
        Me.radBunrui0.Tag = "0"
        Me.radBunrui0.Text = "売上管理"
        Me.radBunrui0.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui0.UseVisualStyleBackColor = False
        '
        'radBunrui1
        '
        Me.radBunrui1.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui1.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui1.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui1.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui1.ForeColor = System.Drawing.Color.White
        Me.radBunrui1.Location = New System.Drawing.Point(111, 38)
        Me.radBunrui1.Name = "radBunrui1"
        Me.radBunrui1.Size = New System.Drawing.Size(107, 37)
        Me.radBunrui1.TabIndex = 1
        Me.radBunrui1.TabStop = True
        Me.radBunrui1.Tag = "2"
        Me.radBunrui1.Text = "仕入管理"
        Me.radBunrui1.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui1.UseVisualStyleBackColor = False
        '
        'radBunrui2
        '
        Me.radBunrui2.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui2.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui2.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui2.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui2.ForeColor = System.Drawing.Color.White
        Me.radBunrui2.Location = New System.Drawing.Point(222, 38)
        Me.radBunrui2.Name = "radBunrui2"
        Me.radBunrui2.Size = New System.Drawing.Size(107, 37)
        Me.radBunrui2.TabIndex = 2
        Me.radBunrui2.TabStop = True
        Me.radBunrui2.Tag = "3"
        Me.radBunrui2.Text = "在庫管理"
        Me.radBunrui2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui2.UseVisualStyleBackColor = False
        '
        'radBunrui3
        '
        Me.radBunrui3.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui3.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui3.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui3.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui3.ForeColor = System.Drawing.Color.White
        Me.radBunrui3.Location = New System.Drawing.Point(333, 38)
        Me.radBunrui3.Name = "radBunrui3"
        Me.radBunrui3.Size = New System.Drawing.Size(107, 37)
        Me.radBunrui3.TabIndex = 3
        Me.radBunrui3.TabStop = True
        Me.radBunrui3.Tag = "4"
        Me.radBunrui3.Text = "会計連動"
        Me.radBunrui3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui3.UseVisualStyleBackColor = False
        '
        'radBunrui4
        '
        Me.radBunrui4.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui4.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui4.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui4.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui4.ForeColor = System.Drawing.Color.White
        Me.radBunrui4.Location = New System.Drawing.Point(548, 3)
        Me.radBunrui4.Name = "radBunrui4"
        Me.radBunrui4.Size = New System.Drawing.Size(97, 37)
        Me.radBunrui4.TabIndex = 4
        Me.radBunrui4.TabStop = True
        Me.radBunrui4.Tag = "4"
        Me.radBunrui4.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui4.UseVisualStyleBackColor = False
        Me.radBunrui4.Visible = False
        '
        'radBunrui5
        '
        Me.radBunrui5.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui5.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.radBunrui5.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui5.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui5.ForeColor = System.Drawing.Color.White
        Me.radBunrui5.Location = New System.Drawing.Point(656, 3)
        Me.radBunrui5.Name = "radBunrui5"
        Me.radBunrui5.Size = New System.Drawing.Size(97, 37)
        Me.radBunrui5.TabIndex = 5
        Me.radBunrui5.TabStop = True
        Me.radBunrui5.Tag = "5"
        Me.radBunrui5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui5.UseVisualStyleBackColor = False
        Me.radBunrui5.Visible = False
        '
        'radBunrui6
        '
        Me.radBunrui6.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui6.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui6.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui6.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui6.ForeColor = System.Drawing.Color.White
        Me.radBunrui6.Location = New System.Drawing.Point(444, 38)
        Me.radBunrui6.Name = "radBunrui6"
        Me.radBunrui6.Size = New System.Drawing.Size(107, 37)
        Me.radBunrui6.TabIndex = 6
        Me.radBunrui6.TabStop = True
        Me.radBunrui6.Tag = "5"
        Me.radBunrui6.Text = "マスタ管理"
        Me.radBunrui6.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui6.UseVisualStyleBackColor = False
        '
        'radBunrui7
        '
        Me.radBunrui7.Appearance = System.Windows.Forms.Appearance.Button
        Me.radBunrui7.BackColor = System.Drawing.Color.CadetBlue
        Me.radBunrui7.FlatStyle = System.Windows.Forms.FlatStyle.Flat
        Me.radBunrui7.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.radBunrui7.ForeColor = System.Drawing.Color.White
        Me.radBunrui7.Location = New System.Drawing.Point(560, 38)
        Me.radBunrui7.Name = "radBunrui7"
        Me.radBunrui7.Size = New System.Drawing.Size(113, 37)
        Me.radBunrui7.TabIndex = 7
        Me.radBunrui7.TabStop = True
        Me.radBunrui7.Tag = "6"
        Me.radBunrui7.Text = "システム管理"
        Me.radBunrui7.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        Me.radBunrui7.UseVisualStyleBackColor = False
        '
        'btnEnd0
        '
        Me.btnEnd0.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnEnd0.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnEnd0.Font = New System.Drawing.Font("ＭＳ ゴシック", 12.0!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnEnd0.ForeColor = System.Drawing.Color.Black
        Me.btnEnd0.Location = New System.Drawing.Point(600, 3)
        Me.btnEnd0.Name = "btnEnd0"
        Me.btnEnd0.Size = New System.Drawing.Size(143, 37)
        Me.btnEnd0.TabIndex = 2
        Me.btnEnd0.Text = "終 了"
        Me.btnEnd0.UseVisualStyleBackColor = False
        '
        'stsBottom
        '
        Me.stsBottom.BackColor = System.Drawing.Color.LightSlateGray
        Me.stsBottom.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.stlblTanmatu})
        Me.stsBottom.Location = New System.Drawing.Point(0, 546)
        Me.stsBottom.Name = "stsBottom"
        Me.stsBottom.Size = New System.Drawing.Size(755, 22)
        Me.stsBottom.TabIndex = 29
        Me.stsBottom.Text = "StatusStrip1"
        '
        'stlblTanmatu
        '
        Me.stlblTanmatu.ForeColor = System.Drawing.Color.White
        Me.stlblTanmatu.Name = "stlblTanmatu"
        Me.stlblTanmatu.Size = New System.Drawing.Size(156, 17)
        Me.stlblTanmatu.Text = "ﾛｰｶﾙﾏｼｰﾝ名 :   /  IPｱﾄﾞﾚｽ : "
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.SteelBlue
        Me.Label2.Font = New System.Drawing.Font("ＭＳ ゴシック", 15.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Label2.ForeColor = System.Drawing.Color.White
        Me.Label2.Location = New System.Drawing.Point(0, 0)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(463, 30)
        Me.Label2.TabIndex = 31
        Me.Label2.Text = "ふくろう販売管理 メインメニュー"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'pnlHead
        '
        Me.pnlHead.Controls.Add(Me.radBunrui0)
        Me.pnlHead.Controls.Add(Me.Ani_ProgressRev1)
        Me.pnlHead.Controls.Add(Me.radBunrui1)
        Me.pnlHead.Controls.Add(Me.radBunrui2)
        Me.pnlHead.Controls.Add(Me.radBunrui3)
        Me.pnlHead.Controls.Add(Me.radBunrui4)
        Me.pnlHead.Controls.Add(Me.radBunrui5)
        Me.pnlHead.Controls.Add(Me.radBunrui6)
        Me.pnlHead.Controls.Add(Me.radBunrui7)
        Me.pnlHead.Controls.Add(Me.Label2)
        Me.pnlHead.Dock = System.Windows.Forms.DockStyle.Top
        Me.pnlHead.Location = New System.Drawing.Point(0, 24)
        Me.pnlHead.Name = "pnlHead"
        Me.pnlHead.Size = New System.Drawing.Size(755, 72)
        Me.pnlHead.TabIndex = 32
        '
        'Ani_ProgressRev1
        '
        Me.Ani_ProgressRev1.BackColor = System.Drawing.Color.Transparent
        Me.Ani_ProgressRev1.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Ani_ProgressRev1.Location = New System.Drawing.Point(534, 15)
        Me.Ani_ProgressRev1.Name = "Ani_ProgressRev1"
        Me.Ani_ProgressRev1.Size = New System.Drawing.Size(100, 15)
        Me.Ani_ProgressRev1.StepInterval = 100
        Me.Ani_ProgressRev1.TabIndex = 30
        Me.Ani_ProgressRev1.TopDotColor = System.Drawing.Color.OrangeRed
        Me.Ani_ProgressRev1.Visible = False
        '
        'pnlUri1
        '
        Me.pnlUri1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlUri1.Controls.Add(Me.Label23)
        Me.pnlUri1.Controls.Add(Me.Button125)
        Me.pnlUri1.Controls.Add(Me.Button75)
        Me.pnlUri1.Controls.Add(Me.Button74)
        Me.pnlUri1.Controls.Add(Me.Button71)
        Me.pnlUri1.Controls.Add(Me.Button70)
        Me.pnlUri1.Controls.Add(Me.Button122)
        Me.pnlUri1.Controls.Add(Me.Button22)
        Me.pnlUri1.Controls.Add(Me.Button21)
        Me.pnlUri1.Controls.Add(Me.Button20)
        Me.pnlUri1.Controls.Add(Me.Button6)
        Me.pnlUri1.Controls.Add(Me.Button5)
        Me.pnlUri1.Controls.Add(Me.Button4)
        Me.pnlUri1.Controls.Add(Me.Button3)
        Me.pnlUri1.Controls.Add(Me.Button2)
        Me.pnlUri1.Controls.Add(Me.Button9)
        Me.pnlUri1.Controls.Add(Me.Button124)
        Me.pnlUri1.Controls.Add(Me.Button8)
        Me.pnlUri1.Controls.Add(Me.Button15)
        Me.pnlUri1.Controls.Add(Me.Button14)
        Me.pnlUri1.Controls.Add(Me.Button13)
        Me.pnlUri1.Controls.Add(Me.Button12)
        Me.pnlUri1.Controls.Add(Me.Button11)
        Me.pnlUri1.Controls.Add(Me.Button7)
        Me.pnlUri1.Controls.Add(Me.btnD06)
        Me.pnlUri1.Controls.Add(Me.Panel4)
        Me.pnlUri1.Controls.Add(Me.Label1)
        Me.pnlUri1.Controls.Add(Me.Label6)
        Me.pnlUri1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUri1.Location = New System.Drawing.Point(0, 0)
        Me.pnlUri1.Name = "pnlUri1"
        Me.pnlUri1.Size = New System.Drawing.Size(747, 379)
        Me.pnlUri1.TabIndex = 33
        '
        'Label23
        '
        Me.Label23.AutoSize = True
        Me.Label23.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label23.Location = New System.Drawing.Point(3, 3)
        Me.Label23.Name = "Label23"
        Me.Label23.Size = New System.Drawing.Size(725, 12)
        Me.Label23.TabIndex = 43
        Me.Label23.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button125
        '
        Me.Button125.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button125.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button125.ForeColor = System.Drawing.Color.Black
        Me.Button125.Location = New System.Drawing.Point(192, 284)
        Me.Button125.Name = "Button125"
        Me.Button125.Size = New System.Drawing.Size(174, 37)
        Me.Button125.TabIndex = 9
        Me.Button125.Tag = "LU33"
        Me.Button125.Text = "LU33月次元帳"
        Me.Button125.UseVisualStyleBackColor = False
        '
        'Button75
        '
        Me.Button75.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button75.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button75.ForeColor = System.Drawing.Color.Black
        Me.Button75.Location = New System.Drawing.Point(556, 153)
        Me.Button75.Name = "Button75"
        Me.Button75.Size = New System.Drawing.Size(174, 37)
        Me.Button75.TabIndex = 20
        Me.Button75.Tag = "DL09"
        Me.Button75.Text = "DL09DENSO売上データ照合表"
        Me.Button75.UseVisualStyleBackColor = False
        '
        'Button74
        '
        Me.Button74.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button74.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button74.ForeColor = System.Drawing.Color.Black
        Me.Button74.Location = New System.Drawing.Point(556, 106)
        Me.Button74.Name = "Button74"
        Me.Button74.Size = New System.Drawing.Size(174, 37)
        Me.Button74.TabIndex = 19
        Me.Button74.Tag = "DL12"
        Me.Button74.Text = "DL12海外文書（売上）"
        Me.Button74.UseVisualStyleBackColor = False
        '
        'Button71
        '
        Me.Button71.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button71.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button71.ForeColor = System.Drawing.Color.Black
        Me.Button71.Location = New System.Drawing.Point(556, 62)
        Me.Button71.Name = "Button71"
        Me.Button71.Size = New System.Drawing.Size(174, 37)
        Me.Button71.TabIndex = 18
        Me.Button71.Tag = "DL03"
        Me.Button71.Text = "DL03海外文書（受注）"
        Me.Button71.UseVisualStyleBackColor = False
        '
        'Button70
        '
        Me.Button70.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button70.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button70.ForeColor = System.Drawing.Color.Black
        Me.Button70.Location = New System.Drawing.Point(556, 18)
        Me.Button70.Name = "Button70"
        Me.Button70.Size = New System.Drawing.Size(174, 37)
        Me.Button70.TabIndex = 17
        Me.Button70.Tag = "DL02"
        Me.Button70.Text = "DL02海外文書（見積）"
        Me.Button70.UseVisualStyleBackColor = False
        '
        'Button122
        '
        Me.Button122.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button122.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button122.ForeColor = System.Drawing.Color.Black
        Me.Button122.Location = New System.Drawing.Point(556, 334)
        Me.Button122.Name = "Button122"
        Me.Button122.Size = New System.Drawing.Size(174, 37)
        Me.Button122.TabIndex = 24
        Me.Button122.Tag = "M66"
        Me.Button122.Text = "M66月別レート登録"
        Me.Button122.UseVisualStyleBackColor = False
        '
        'Button22
        '
        Me.Button22.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button22.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button22.ForeColor = System.Drawing.Color.Black
        Me.Button22.Location = New System.Drawing.Point(371, 334)
        Me.Button22.Name = "Button22"
        Me.Button22.Size = New System.Drawing.Size(174, 37)
        Me.Button22.TabIndex = 23
        Me.Button22.Tag = "M52"
        Me.Button22.Text = "M52商品登録"
        Me.Button22.UseVisualStyleBackColor = False
        '
        'Button21
        '
        Me.Button21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button21.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button21.ForeColor = System.Drawing.Color.Black
        Me.Button21.Location = New System.Drawing.Point(192, 334)
        Me.Button21.Name = "Button21"
        Me.Button21.Size = New System.Drawing.Size(174, 37)
        Me.Button21.TabIndex = 22
        Me.Button21.Tag = "M33"
        Me.Button21.Text = "M33納入先登録"
        Me.Button21.UseVisualStyleBackColor = False
        '
        'Button20
        '
        Me.Button20.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button20.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button20.ForeColor = System.Drawing.Color.Black
        Me.Button20.Location = New System.Drawing.Point(12, 334)
        Me.Button20.Name = "Button20"
        Me.Button20.Size = New System.Drawing.Size(174, 37)
        Me.Button20.TabIndex = 21
        Me.Button20.Tag = "M32"
        Me.Button20.Text = "M32得意先登録"
        Me.Button20.UseVisualStyleBackColor = False
        '
        'Button6
        '
        Me.Button6.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button6.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button6.ForeColor = System.Drawing.Color.Black
        Me.Button6.Location = New System.Drawing.Point(372, 284)
        Me.Button6.Name = "Button6"
        Me.Button6.Size = New System.Drawing.Size(174, 37)
        Me.Button6.TabIndex = 16
        Me.Button6.Tag = "LU31"
        Me.Button6.Text = "LU31得意先元帳"
        Me.Button6.UseVisualStyleBackColor = False
        '
        'Button5
        '
        Me.Button5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button5.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button5.ForeColor = System.Drawing.Color.Black
        Me.Button5.Location = New System.Drawing.Point(372, 239)
        Me.Button5.Name = "Button5"
        Me.Button5.Size = New System.Drawing.Size(174, 37)
        Me.Button5.TabIndex = 15
        Me.Button5.Tag = "LU30"
        Me.Button5.Text = "LU30売掛残高一覧表"
        Me.Button5.UseVisualStyleBackColor = False
        '
        'Button4
        '
        Me.Button4.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button4.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button4.ForeColor = System.Drawing.Color.Black
        Me.Button4.Location = New System.Drawing.Point(12, 196)
        Me.Button4.Name = "Button4"
        Me.Button4.Size = New System.Drawing.Size(174, 37)
        Me.Button4.TabIndex = 4
        Me.Button4.Tag = "D71"
        Me.Button4.Text = "D71入金入力"
        Me.Button4.UseVisualStyleBackColor = False
        '
        'Button3
        '
        Me.Button3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button3.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button3.ForeColor = System.Drawing.Color.Black
        Me.Button3.Location = New System.Drawing.Point(12, 151)
        Me.Button3.Name = "Button3"
        Me.Button3.Size = New System.Drawing.Size(174, 37)
        Me.Button3.TabIndex = 3
        Me.Button3.Tag = "LU10"
        Me.Button3.Text = "LU10請求締切処理"
        Me.Button3.UseVisualStyleBackColor = False
        '
        'Button2
        '
        Me.Button2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button2.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button2.ForeColor = System.Drawing.Color.Black
        Me.Button2.Location = New System.Drawing.Point(12, 106)
        Me.Button2.Name = "Button2"
        Me.Button2.Size = New System.Drawing.Size(174, 37)
        Me.Button2.TabIndex = 2
        Me.Button2.Tag = "D11"
        Me.Button2.Text = "D11売上入力"
        Me.Button2.UseVisualStyleBackColor = False
        '
        'Button9
        '
        Me.Button9.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button9.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button9.ForeColor = System.Drawing.Color.Black
        Me.Button9.Location = New System.Drawing.Point(192, 151)
        Me.Button9.Name = "Button9"
        Me.Button9.Size = New System.Drawing.Size(174, 37)
        Me.Button9.TabIndex = 8
        Me.Button9.Tag = "DL18"
        Me.Button9.Text = "DL18請求書"
        Me.Button9.UseVisualStyleBackColor = False
        '
        'Button124
        '
        Me.Button124.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button124.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button124.ForeColor = System.Drawing.Color.Black
        Me.Button124.Location = New System.Drawing.Point(192, 62)
        Me.Button124.Name = "Button124"
        Me.Button124.Size = New System.Drawing.Size(174, 37)
        Me.Button124.TabIndex = 6
        Me.Button124.Tag = "DL13"
        Me.Button124.Text = "DL13領収書"
        Me.Button124.UseVisualStyleBackColor = False
        '
        'Button8
        '
        Me.Button8.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button8.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button8.ForeColor = System.Drawing.Color.Black
        Me.Button8.Location = New System.Drawing.Point(192, 106)
        Me.Button8.Name = "Button8"
        Me.Button8.Size = New System.Drawing.Size(174, 37)
        Me.Button8.TabIndex = 7
        Me.Button8.Tag = "DL11"
        Me.Button8.Text = "DL11納品書"
        Me.Button8.UseVisualStyleBackColor = False
        '
        'Button15
        '
        Me.Button15.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button15.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button15.ForeColor = System.Drawing.Color.Black
        Me.Button15.Location = New System.Drawing.Point(372, 196)
        Me.Button15.Name = "Button15"
        Me.Button15.Size = New System.Drawing.Size(174, 37)
        Me.Button15.TabIndex = 14
        Me.Button15.Tag = "LU02"
        Me.Button15.Text = "LU02入金明細表"
        Me.Button15.UseVisualStyleBackColor = False
        '
        'Button14
        '
        Me.Button14.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button14.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button14.ForeColor = System.Drawing.Color.Black
        Me.Button14.Location = New System.Drawing.Point(372, 151)
        Me.Button14.Name = "Button14"
        Me.Button14.Size = New System.Drawing.Size(174, 37)
        Me.Button14.TabIndex = 13
        Me.Button14.Tag = "LU11"
        Me.Button14.Text = "LU11請求一覧表"
        Me.Button14.UseVisualStyleBackColor = False
        '
        'Button13
        '
        Me.Button13.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button13.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button13.ForeColor = System.Drawing.Color.Black
        Me.Button13.Location = New System.Drawing.Point(372, 106)
        Me.Button13.Name = "Button13"
        Me.Button13.Size = New System.Drawing.Size(174, 37)
        Me.Button13.TabIndex = 12
        Me.Button13.Tag = "LU01"
        Me.Button13.Text = "LU01売上明細表"
        Me.Button13.UseVisualStyleBackColor = False
        '
        'Button12
        '
        Me.Button12.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button12.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button12.ForeColor = System.Drawing.Color.Black
        Me.Button12.Location = New System.Drawing.Point(372, 62)
        Me.Button12.Name = "Button12"
        Me.Button12.Size = New System.Drawing.Size(174, 37)
        Me.Button12.TabIndex = 11
        Me.Button12.Tag = "LU06"
        Me.Button12.Text = "LU06受注明細表"
        Me.Button12.UseVisualStyleBackColor = False
        '
        'Button11
        '
        Me.Button11.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button11.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button11.ForeColor = System.Drawing.Color.Black
        Me.Button11.Location = New System.Drawing.Point(372, 18)
        Me.Button11.Name = "Button11"
        Me.Button11.Size = New System.Drawing.Size(174, 37)
        Me.Button11.TabIndex = 10
        Me.Button11.Tag = "LU03"
        Me.Button11.Text = "LU03見積明細表"
        Me.Button11.UseVisualStyleBackColor = False
        '
        'Button7
        '
        Me.Button7.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button7.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button7.ForeColor = System.Drawing.Color.Black
        Me.Button7.Location = New System.Drawing.Point(192, 18)
        Me.Button7.Name = "Button7"
        Me.Button7.Size = New System.Drawing.Size(174, 37)
        Me.Button7.TabIndex = 5
        Me.Button7.Tag = "DL01"
        Me.Button7.Text = "DL01見積書"
        Me.Button7.UseVisualStyleBackColor = False
        '
        'btnD06
        '
        Me.btnD06.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnD06.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnD06.ForeColor = System.Drawing.Color.Black
        Me.btnD06.Location = New System.Drawing.Point(12, 18)
        Me.btnD06.Name = "btnD06"
        Me.btnD06.Size = New System.Drawing.Size(174, 37)
        Me.btnD06.TabIndex = 0
        Me.btnD06.Tag = "D06"
        Me.btnD06.Text = "D06見積受注入力"
        Me.btnD06.UseVisualStyleBackColor = False
        '
        'Panel4
        '
        Me.Panel4.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel4.Location = New System.Drawing.Point(96, 37)
        Me.Panel4.Name = "Panel4"
        Me.Panel4.Size = New System.Drawing.Size(10, 177)
        Me.Panel4.TabIndex = 0
        '
        'Label1
        '
        Me.Label1.BackColor = System.Drawing.Color.Gainsboro
        Me.Label1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label1.Location = New System.Drawing.Point(0, 329)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(747, 50)
        Me.Label1.TabIndex = 35
        '
        'Label6
        '
        Me.Label6.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Label6.Location = New System.Drawing.Point(551, 148)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(196, 231)
        Me.Label6.TabIndex = 36
        '
        'btnPagePrev
        '
        Me.btnPagePrev.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnPagePrev.Enabled = False
        Me.btnPagePrev.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPagePrev.ForeColor = System.Drawing.Color.Black
        Me.btnPagePrev.Location = New System.Drawing.Point(317, 3)
        Me.btnPagePrev.Name = "btnPagePrev"
        Me.btnPagePrev.Size = New System.Drawing.Size(113, 37)
        Me.btnPagePrev.TabIndex = 0
        Me.btnPagePrev.Text = "前ページ"
        Me.btnPagePrev.UseVisualStyleBackColor = False
        '
        'btnPageNext
        '
        Me.btnPageNext.BackColor = System.Drawing.Color.FromArgb(CType(CType(230, Byte), Integer), CType(CType(240, Byte), Integer), CType(CType(156, Byte), Integer))
        Me.btnPageNext.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnPageNext.ForeColor = System.Drawing.Color.Black
        Me.btnPageNext.Location = New System.Drawing.Point(436, 3)
        Me.btnPageNext.Name = "btnPageNext"
        Me.btnPageNext.Size = New System.Drawing.Size(113, 37)
        Me.btnPageNext.TabIndex = 1
        Me.btnPageNext.Text = "次ページ"
        Me.btnPageNext.UseVisualStyleBackColor = False
        '
        'pnlSir
        '
        Me.pnlSir.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlSir.Controls.Add(Me.Label13)
        Me.pnlSir.Controls.Add(Me.Button91)
        Me.pnlSir.Controls.Add(Me.Button68)
        Me.pnlSir.Controls.Add(Me.Button65)
        Me.pnlSir.Controls.Add(Me.Button64)
        Me.pnlSir.Controls.Add(Me.Button50)
        Me.pnlSir.Controls.Add(Me.Button51)
        Me.pnlSir.Controls.Add(Me.Button52)
        Me.pnlSir.Controls.Add(Me.Button29)
        Me.pnlSir.Controls.Add(Me.Button30)
        Me.pnlSir.Controls.Add(Me.Button31)
        Me.pnlSir.Controls.Add(Me.Button32)
        Me.pnlSir.Controls.Add(Me.Button33)
        Me.pnlSir.Controls.Add(Me.Button36)
        Me.pnlSir.Controls.Add(Me.Button43)
        Me.pnlSir.Controls.Add(Me.Button44)
        Me.pnlSir.Controls.Add(Me.Button46)
        Me.pnlSir.Controls.Add(Me.Button47)
        Me.pnlSir.Controls.Add(Me.btnD21)
        Me.pnlSir.Controls.Add(Me.Panel8)
        Me.pnlSir.Controls.Add(Me.Label4)
        Me.pnlSir.Controls.Add(Me.Label8)
        Me.pnlSir.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSir.Location = New System.Drawing.Point(0, 0)
        Me.pnlSir.Name = "pnlSir"
        Me.pnlSir.Size = New System.Drawing.Size(747, 379)
        Me.pnlSir.TabIndex = 33
        '
        'Label13
        '
        Me.Label13.AutoSize = True
        Me.Label13.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label13.Location = New System.Drawing.Point(3, 3)
        Me.Label13.Name = "Label13"
        Me.Label13.Size = New System.Drawing.Size(725, 12)
        Me.Label13.TabIndex = 44
        Me.Label13.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button91
        '
        Me.Button91.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button91.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button91.ForeColor = System.Drawing.Color.Black
        Me.Button91.Location = New System.Drawing.Point(372, 282)
        Me.Button91.Name = "Button91"
        Me.Button91.Size = New System.Drawing.Size(174, 37)
        Me.Button91.TabIndex = 12
        Me.Button91.Tag = "LS32"
        Me.Button91.Text = "LS32前払残高一覧表"
        Me.Button91.UseVisualStyleBackColor = False
        '
        'Button68
        '
        Me.Button68.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button68.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button68.ForeColor = System.Drawing.Color.Black
        Me.Button68.Location = New System.Drawing.Point(556, 106)
        Me.Button68.Name = "Button68"
        Me.Button68.Size = New System.Drawing.Size(174, 37)
        Me.Button68.TabIndex = 15
        Me.Button68.Tag = C_PGID_MIHARAI_MOTO
        Me.Button68.Text = "LS34未払金元帳"
        Me.Button68.UseVisualStyleBackColor = False
        '
        'Button65
        '
        Me.Button65.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button65.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button65.ForeColor = System.Drawing.Color.Black
        Me.Button65.Location = New System.Drawing.Point(556, 61)
        Me.Button65.Name = "Button65"
        Me.Button65.Size = New System.Drawing.Size(174, 37)
        Me.Button65.TabIndex = 14
        Me.Button65.Tag = C_PGID_MIHARAI_ZAN
        Me.Button65.Text = "LS33未払残高一覧表"
        Me.Button65.UseVisualStyleBackColor = False
        '
        'Button64
        '
        Me.Button64.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button64.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button64.ForeColor = System.Drawing.Color.Black
        Me.Button64.Location = New System.Drawing.Point(556, 18)
        Me.Button64.Name = "Button64"
        Me.Button64.Size = New System.Drawing.Size(174, 37)
        Me.Button64.TabIndex = 13
        Me.Button64.Tag = "DL22"
        Me.Button64.Text = "DL22海外文書（発注）"
        Me.Button64.UseVisualStyleBackColor = False
        '
        'Button50
        '
        Me.Button50.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button50.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button50.ForeColor = System.Drawing.Color.Black
        Me.Button50.Location = New System.Drawing.Point(372, 334)
        Me.Button50.Name = "Button50"
        Me.Button50.Size = New System.Drawing.Size(174, 37)
        Me.Button50.TabIndex = 18
        Me.Button50.Tag = "M52"
        Me.Button50.Text = "M52商品登録"
        Me.Button50.UseVisualStyleBackColor = False
        '
        'Button51
        '
        Me.Button51.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button51.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button51.ForeColor = System.Drawing.Color.Black
        Me.Button51.Location = New System.Drawing.Point(192, 334)
        Me.Button51.Name = "Button51"
        Me.Button51.Size = New System.Drawing.Size(174, 37)
        Me.Button51.TabIndex = 17
        Me.Button51.Tag = "M34"
        Me.Button51.Text = "M34直送先登録"
        Me.Button51.UseVisualStyleBackColor = False
        '
        'Button52
        '
        Me.Button52.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button52.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button52.ForeColor = System.Drawing.Color.Black
        Me.Button52.Location = New System.Drawing.Point(12, 334)
        Me.Button52.Name = "Button52"
        Me.Button52.Size = New System.Drawing.Size(174, 37)
        Me.Button52.TabIndex = 16
        Me.Button52.Tag = "M42"
        Me.Button52.Text = "M42仕入先登録"
        Me.Button52.UseVisualStyleBackColor = False
        '
        'Button29
        '
        Me.Button29.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button29.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button29.ForeColor = System.Drawing.Color.Black
        Me.Button29.Location = New System.Drawing.Point(372, 239)
        Me.Button29.Name = "Button29"
        Me.Button29.Size = New System.Drawing.Size(174, 37)
        Me.Button29.TabIndex = 11
        Me.Button29.Tag = "LS31"
        Me.Button29.Text = "LS31仕入先元帳"
        Me.Button29.UseVisualStyleBackColor = False
        '
        'Button30
        '
        Me.Button30.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button30.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button30.ForeColor = System.Drawing.Color.Black
        Me.Button30.Location = New System.Drawing.Point(372, 194)
        Me.Button30.Name = "Button30"
        Me.Button30.Size = New System.Drawing.Size(174, 37)
        Me.Button30.TabIndex = 10
        Me.Button30.Tag = "LS30"
        Me.Button30.Text = "LS30買掛残高一覧表"
        Me.Button30.UseVisualStyleBackColor = False
        '
        'Button31
        '
        Me.Button31.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button31.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button31.ForeColor = System.Drawing.Color.Black
        Me.Button31.Location = New System.Drawing.Point(12, 196)
        Me.Button31.Name = "Button31"
        Me.Button31.Size = New System.Drawing.Size(174, 37)
        Me.Button31.TabIndex = 4
        Me.Button31.Tag = "D81"
        Me.Button31.Text = "D81支払入力"
        Me.Button31.UseVisualStyleBackColor = False
        '
        'Button32
        '
        Me.Button32.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button32.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button32.ForeColor = System.Drawing.Color.Black
        Me.Button32.Location = New System.Drawing.Point(12, 151)
        Me.Button32.Name = "Button32"
        Me.Button32.Size = New System.Drawing.Size(174, 37)
        Me.Button32.TabIndex = 3
        Me.Button32.Tag = "LS10"
        Me.Button32.Text = "LS10支払締切処理"
        Me.Button32.UseVisualStyleBackColor = False
        '
        'Button33
        '
        Me.Button33.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button33.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button33.ForeColor = System.Drawing.Color.Black
        Me.Button33.Location = New System.Drawing.Point(12, 106)
        Me.Button33.Name = "Button33"
        Me.Button33.Size = New System.Drawing.Size(174, 37)
        Me.Button33.TabIndex = 2
        Me.Button33.Tag = "D31"
        Me.Button33.Text = "D31仕入入力"
        Me.Button33.UseVisualStyleBackColor = False
        '
        'Button36
        '
        Me.Button36.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button36.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button36.ForeColor = System.Drawing.Color.Black
        Me.Button36.Location = New System.Drawing.Point(372, 151)
        Me.Button36.Name = "Button36"
        Me.Button36.Size = New System.Drawing.Size(174, 37)
        Me.Button36.TabIndex = 9
        Me.Button36.Tag = "LS04"
        Me.Button36.Text = "LS04支払明細表"
        Me.Button36.UseVisualStyleBackColor = False
        '
        'Button43
        '
        Me.Button43.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button43.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button43.ForeColor = System.Drawing.Color.Black
        Me.Button43.Location = New System.Drawing.Point(372, 106)
        Me.Button43.Name = "Button43"
        Me.Button43.Size = New System.Drawing.Size(174, 37)
        Me.Button43.TabIndex = 8
        Me.Button43.Tag = "LS21"
        Me.Button43.Text = "LS21請求一覧表"
        Me.Button43.UseVisualStyleBackColor = False
        '
        'Button44
        '
        Me.Button44.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button44.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button44.ForeColor = System.Drawing.Color.Black
        Me.Button44.Location = New System.Drawing.Point(372, 61)
        Me.Button44.Name = "Button44"
        Me.Button44.Size = New System.Drawing.Size(174, 37)
        Me.Button44.TabIndex = 7
        Me.Button44.Tag = "LS03"
        Me.Button44.Text = "LS03仕入明細表"
        Me.Button44.UseVisualStyleBackColor = False
        '
        'Button46
        '
        Me.Button46.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button46.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button46.ForeColor = System.Drawing.Color.Black
        Me.Button46.Location = New System.Drawing.Point(372, 18)
        Me.Button46.Name = "Button46"
        Me.Button46.Size = New System.Drawing.Size(174, 37)
        Me.Button46.TabIndex = 6
        Me.Button46.Tag = "LS01"
        Me.Button46.Text = "LS01発注明細表"
        Me.Button46.UseVisualStyleBackColor = False
        '
        'Button47
        '
        Me.Button47.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button47.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button47.ForeColor = System.Drawing.Color.Black
        Me.Button47.Location = New System.Drawing.Point(192, 18)
        Me.Button47.Name = "Button47"
        Me.Button47.Size = New System.Drawing.Size(174, 37)
        Me.Button47.TabIndex = 5
        Me.Button47.Tag = "DL21"
        Me.Button47.Text = "DL21注文書"
        Me.Button47.UseVisualStyleBackColor = False
        '
        'btnD21
        '
        Me.btnD21.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.btnD21.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.btnD21.ForeColor = System.Drawing.Color.Black
        Me.btnD21.Location = New System.Drawing.Point(12, 18)
        Me.btnD21.Name = "btnD21"
        Me.btnD21.Size = New System.Drawing.Size(174, 37)
        Me.btnD21.TabIndex = 0
        Me.btnD21.Tag = "D21"
        Me.btnD21.Text = "D21発注入力"
        Me.btnD21.UseVisualStyleBackColor = False
        '
        'Panel8
        '
        Me.Panel8.BackColor = System.Drawing.Color.SteelBlue
        Me.Panel8.Location = New System.Drawing.Point(96, 56)
        Me.Panel8.Name = "Panel8"
        Me.Panel8.Size = New System.Drawing.Size(11, 139)
        Me.Panel8.TabIndex = 12
        '
        'Label4
        '
        Me.Label4.BackColor = System.Drawing.Color.Gainsboro
        Me.Label4.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label4.Location = New System.Drawing.Point(0, 329)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(747, 50)
        Me.Label4.TabIndex = 37
        '
        'Label8
        '
        Me.Label8.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Label8.Location = New System.Drawing.Point(551, 146)
        Me.Label8.Name = "Label8"
        Me.Label8.Size = New System.Drawing.Size(196, 233)
        Me.Label8.TabIndex = 38
        '
        'pnlZaiko1
        '
        Me.pnlZaiko1.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlZaiko1.Controls.Add(Me.Label14)
        Me.pnlZaiko1.Controls.Add(Me.Button111)
        Me.pnlZaiko1.Controls.Add(Me.Button55)
        Me.pnlZaiko1.Controls.Add(Me.Button118)
        Me.pnlZaiko1.Controls.Add(Me.Button34)
        Me.pnlZaiko1.Controls.Add(Me.Button66)
        Me.pnlZaiko1.Controls.Add(Me.Button67)
        Me.pnlZaiko1.Controls.Add(Me.Button53)
        Me.pnlZaiko1.Controls.Add(Me.Button54)
        Me.pnlZaiko1.Controls.Add(Me.Button117)
        Me.pnlZaiko1.Controls.Add(Me.Button57)
        Me.pnlZaiko1.Controls.Add(Me.Button61)
        Me.pnlZaiko1.Controls.Add(Me.Button63)
        Me.pnlZaiko1.Controls.Add(Me.Label5)
        Me.pnlZaiko1.Controls.Add(Me.Label9)
        Me.pnlZaiko1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlZaiko1.Location = New System.Drawing.Point(0, 0)
        Me.pnlZaiko1.Name = "pnlZaiko1"
        Me.pnlZaiko1.Size = New System.Drawing.Size(747, 379)
        Me.pnlZaiko1.TabIndex = 0
        '
        'Label14
        '
        Me.Label14.AutoSize = True
        Me.Label14.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label14.Location = New System.Drawing.Point(3, 3)
        Me.Label14.Name = "Label14"
        Me.Label14.Size = New System.Drawing.Size(725, 12)
        Me.Label14.TabIndex = 44
        Me.Label14.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button111
        '
        Me.Button111.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button111.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button111.ForeColor = System.Drawing.Color.Black
        Me.Button111.Location = New System.Drawing.Point(192, 61)
        Me.Button111.Name = "Button111"
        Me.Button111.Size = New System.Drawing.Size(174, 37)
        Me.Button111.TabIndex = 4
        Me.Button111.Tag = "LZ31"
        Me.Button111.Text = "LZ31棚卸リスト"
        Me.Button111.UseVisualStyleBackColor = False
        '
        'Button55
        '
        Me.Button55.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button55.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button55.ForeColor = System.Drawing.Color.Black
        Me.Button55.Location = New System.Drawing.Point(373, 105)
        Me.Button55.Name = "Button55"
        Me.Button55.Size = New System.Drawing.Size(174, 37)
        Me.Button55.TabIndex = 9
        Me.Button55.Tag = "LZ21"
        Me.Button55.Text = "LZ21商品損益一覧表"
        Me.Button55.UseVisualStyleBackColor = False
        '
        'Button118
        '
        Me.Button118.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button118.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button118.ForeColor = System.Drawing.Color.Black
        Me.Button118.Location = New System.Drawing.Point(192, 193)
        Me.Button118.Name = "Button118"
        Me.Button118.Size = New System.Drawing.Size(174, 37)
        Me.Button118.TabIndex = 6
        Me.Button118.Tag = "LZ61"
        Me.Button118.Text = "LZ61生産日報"
        Me.Button118.UseVisualStyleBackColor = False
        '
        'Button34
        '
        Me.Button34.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button34.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button34.ForeColor = System.Drawing.Color.Black
        Me.Button34.Location = New System.Drawing.Point(192, 150)
        Me.Button34.Name = "Button34"
        Me.Button34.Size = New System.Drawing.Size(174, 37)
        Me.Button34.TabIndex = 5
        Me.Button34.Tag = "LZ62"
        Me.Button34.Text = "LZ62生産明細表"
        Me.Button34.UseVisualStyleBackColor = False
        '
        'Button66
        '
        Me.Button66.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button66.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button66.ForeColor = System.Drawing.Color.Black
        Me.Button66.Location = New System.Drawing.Point(192, 334)
        Me.Button66.Name = "Button66"
        Me.Button66.Size = New System.Drawing.Size(174, 37)
        Me.Button66.TabIndex = 11
        Me.Button66.Tag = "M50"
        Me.Button66.Text = "M50倉庫登録"
        Me.Button66.UseVisualStyleBackColor = False
        '
        'Button67
        '
        Me.Button67.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button67.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button67.ForeColor = System.Drawing.Color.Black
        Me.Button67.Location = New System.Drawing.Point(12, 334)
        Me.Button67.Name = "Button67"
        Me.Button67.Size = New System.Drawing.Size(174, 37)
        Me.Button67.TabIndex = 10
        Me.Button67.Tag = "M52"
        Me.Button67.Text = "M52商品登録"
        Me.Button67.UseVisualStyleBackColor = False
        '
        'Button53
        '
        Me.Button53.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button53.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button53.ForeColor = System.Drawing.Color.Black
        Me.Button53.Location = New System.Drawing.Point(374, 61)
        Me.Button53.Name = "Button53"
        Me.Button53.Size = New System.Drawing.Size(174, 37)
        Me.Button53.TabIndex = 8
        Me.Button53.Tag = "LZ12"
        Me.Button53.Text = "LZ12商品台帳"
        Me.Button53.UseVisualStyleBackColor = False
        '
        'Button54
        '
        Me.Button54.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button54.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button54.ForeColor = System.Drawing.Color.Black
        Me.Button54.Location = New System.Drawing.Point(373, 18)
        Me.Button54.Name = "Button54"
        Me.Button54.Size = New System.Drawing.Size(174, 37)
        Me.Button54.TabIndex = 7
        Me.Button54.Tag = "LZ11"
        Me.Button54.Text = "LZ11商品在庫一覧表"
        Me.Button54.UseVisualStyleBackColor = False
        '
        'Button117
        '
        Me.Button117.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button117.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button117.ForeColor = System.Drawing.Color.Black
        Me.Button117.Location = New System.Drawing.Point(12, 150)
        Me.Button117.Name = "Button117"
        Me.Button117.Size = New System.Drawing.Size(174, 37)
        Me.Button117.TabIndex = 2
        Me.Button117.Tag = "D61"
        Me.Button117.Text = "D61生産入力"
        Me.Button117.UseVisualStyleBackColor = False
        '
        'Button57
        '
        Me.Button57.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button57.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button57.ForeColor = System.Drawing.Color.Black
        Me.Button57.Location = New System.Drawing.Point(12, 61)
        Me.Button57.Name = "Button57"
        Me.Button57.Size = New System.Drawing.Size(174, 37)
        Me.Button57.TabIndex = 1
        Me.Button57.Tag = "D51"
        Me.Button57.Text = "D51棚卸入力"
        Me.Button57.UseVisualStyleBackColor = False
        '
        'Button61
        '
        Me.Button61.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button61.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button61.ForeColor = System.Drawing.Color.Black
        Me.Button61.Location = New System.Drawing.Point(192, 18)
        Me.Button61.Name = "Button61"
        Me.Button61.Size = New System.Drawing.Size(174, 37)
        Me.Button61.TabIndex = 3
        Me.Button61.Tag = "LZ01"
        Me.Button61.Text = "LZ01入出庫明細表"
        Me.Button61.UseVisualStyleBackColor = False
        '
        'Button63
        '
        Me.Button63.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button63.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button63.ForeColor = System.Drawing.Color.Black
        Me.Button63.Location = New System.Drawing.Point(12, 18)
        Me.Button63.Name = "Button63"
        Me.Button63.Size = New System.Drawing.Size(174, 37)
        Me.Button63.TabIndex = 0
        Me.Button63.Tag = "D41"
        Me.Button63.Text = "D41入出庫入力"
        Me.Button63.UseVisualStyleBackColor = False
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.Gainsboro
        Me.Label5.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label5.Location = New System.Drawing.Point(0, 329)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(551, 50)
        Me.Label5.TabIndex = 38
        '
        'Label9
        '
        Me.Label9.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Label9.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label9.Location = New System.Drawing.Point(551, 0)
        Me.Label9.Name = "Label9"
        Me.Label9.Size = New System.Drawing.Size(196, 379)
        Me.Label9.TabIndex = 39
        '
        'pnlKaikei
        '
        Me.pnlKaikei.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlKaikei.Controls.Add(Me.Label15)
        Me.pnlKaikei.Controls.Add(Me.Button72)
        Me.pnlKaikei.Controls.Add(Me.Button73)
        Me.pnlKaikei.Controls.Add(Me.Button62)
        Me.pnlKaikei.Controls.Add(Me.Button69)
        Me.pnlKaikei.Controls.Add(Me.Label12)
        Me.pnlKaikei.Controls.Add(Me.Label10)
        Me.pnlKaikei.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlKaikei.Location = New System.Drawing.Point(0, 0)
        Me.pnlKaikei.Name = "pnlKaikei"
        Me.pnlKaikei.Size = New System.Drawing.Size(747, 379)
        Me.pnlKaikei.TabIndex = 33
        '
        'Label15
        '
        Me.Label15.AutoSize = True
        Me.Label15.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label15.Location = New System.Drawing.Point(3, 3)
        Me.Label15.Name = "Label15"
        Me.Label15.Size = New System.Drawing.Size(725, 12)
        Me.Label15.TabIndex = 44
        Me.Label15.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button72
        '
        Me.Button72.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button72.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button72.ForeColor = System.Drawing.Color.Black
        Me.Button72.Location = New System.Drawing.Point(192, 334)
        Me.Button72.Name = "Button72"
        Me.Button72.Size = New System.Drawing.Size(174, 37)
        Me.Button72.TabIndex = 3
        Me.Button72.Tag = "M42"
        Me.Button72.Text = "M42仕入先登録"
        Me.Button72.UseVisualStyleBackColor = False
        '
        'Button73
        '
        Me.Button73.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button73.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button73.ForeColor = System.Drawing.Color.Black
        Me.Button73.Location = New System.Drawing.Point(12, 334)
        Me.Button73.Name = "Button73"
        Me.Button73.Size = New System.Drawing.Size(174, 37)
        Me.Button73.TabIndex = 2
        Me.Button73.Tag = "M32"
        Me.Button73.Text = "M32得意先登録"
        Me.Button73.UseVisualStyleBackColor = False
        '
        'Button62
        '
        Me.Button62.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button62.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button62.ForeColor = System.Drawing.Color.Black
        Me.Button62.Location = New System.Drawing.Point(12, 61)
        Me.Button62.Name = "Button62"
        Me.Button62.Size = New System.Drawing.Size(174, 37)
        Me.Button62.TabIndex = 1
        Me.Button62.Tag = C_PGID_YAYOI_SETTEI
        Me.Button62.Text = "F21弥生仕訳作成"
        Me.Button62.UseVisualStyleBackColor = False
        '
        'Button69
        '
        Me.Button69.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button69.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button69.ForeColor = System.Drawing.Color.Black
        Me.Button69.Location = New System.Drawing.Point(12, 18)
        Me.Button69.Name = "Button69"
        Me.Button69.Size = New System.Drawing.Size(174, 37)
        Me.Button69.TabIndex = 0
        Me.Button69.Tag = C_PGID_YAYOI_SAKUSEI
        Me.Button69.Text = "C81弥生仕訳科目設定"
        Me.Button69.UseVisualStyleBackColor = False
        '
        'Label12
        '
        Me.Label12.BackColor = System.Drawing.Color.Gainsboro
        Me.Label12.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label12.Location = New System.Drawing.Point(0, 329)
        Me.Label12.Name = "Label12"
        Me.Label12.Size = New System.Drawing.Size(551, 50)
        Me.Label12.TabIndex = 39
        '
        'Label10
        '
        Me.Label10.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Label10.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label10.Location = New System.Drawing.Point(551, 0)
        Me.Label10.Name = "Label10"
        Me.Label10.Size = New System.Drawing.Size(196, 379)
        Me.Label10.TabIndex = 37
        '
        'pnlMaster
        '
        Me.pnlMaster.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlMaster.Controls.Add(Me.Label16)
        Me.pnlMaster.Controls.Add(Me.Button90)
        Me.pnlMaster.Controls.Add(Me.Button89)
        Me.pnlMaster.Controls.Add(Me.Button88)
        Me.pnlMaster.Controls.Add(Me.Button83)
        Me.pnlMaster.Controls.Add(Me.Button82)
        Me.pnlMaster.Controls.Add(Me.Button81)
        Me.pnlMaster.Controls.Add(Me.Button58)
        Me.pnlMaster.Controls.Add(Me.Button121)
        Me.pnlMaster.Controls.Add(Me.Button119)
        Me.pnlMaster.Controls.Add(Me.Button10)
        Me.pnlMaster.Controls.Add(Me.Button59)
        Me.pnlMaster.Controls.Add(Me.Button76)
        Me.pnlMaster.Controls.Add(Me.Button77)
        Me.pnlMaster.Controls.Add(Me.Button78)
        Me.pnlMaster.Controls.Add(Me.Button24)
        Me.pnlMaster.Controls.Add(Me.Button23)
        Me.pnlMaster.Controls.Add(Me.Button19)
        Me.pnlMaster.Controls.Add(Me.Button18)
        Me.pnlMaster.Controls.Add(Me.Button17)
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
        Me.pnlMaster.Size = New System.Drawing.Size(747, 379)
        Me.pnlMaster.TabIndex = 33
        '
        'Label16
        '
        Me.Label16.AutoSize = True
        Me.Label16.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(3, 3)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(725, 12)
        Me.Label16.TabIndex = 44
        Me.Label16.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button90
        '
        Me.Button90.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button90.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button90.ForeColor = System.Drawing.Color.Black
        Me.Button90.Location = New System.Drawing.Point(372, 330)
        Me.Button90.Name = "Button90"
        Me.Button90.Size = New System.Drawing.Size(174, 37)
        Me.Button90.TabIndex = 23
        Me.Button90.Tag = ""
        Me.Button90.UseVisualStyleBackColor = False
        '
        'Button89
        '
        Me.Button89.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button89.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button89.ForeColor = System.Drawing.Color.Black
        Me.Button89.Location = New System.Drawing.Point(372, 285)
        Me.Button89.Name = "Button89"
        Me.Button89.Size = New System.Drawing.Size(174, 37)
        Me.Button89.TabIndex = 22
        Me.Button89.Tag = "F01"
        Me.Button89.Text = "F01"
        Me.Button89.UseVisualStyleBackColor = False
        '
        'Button88
        '
        Me.Button88.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button88.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button88.ForeColor = System.Drawing.Color.Black
        Me.Button88.Location = New System.Drawing.Point(372, 240)
        Me.Button88.Name = "Button88"
        Me.Button88.Size = New System.Drawing.Size(174, 37)
        Me.Button88.TabIndex = 21
        Me.Button88.Tag = ""
        Me.Button88.UseVisualStyleBackColor = False
        '
        'Button83
        '
        Me.Button83.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button83.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button83.ForeColor = System.Drawing.Color.Black
        Me.Button83.Location = New System.Drawing.Point(372, 196)
        Me.Button83.Name = "Button83"
        Me.Button83.Size = New System.Drawing.Size(174, 37)
        Me.Button83.TabIndex = 20
        Me.Button83.Tag = "M80"
        Me.Button83.Text = "M80"
        Me.Button83.UseVisualStyleBackColor = False
        '
        'Button82
        '
        Me.Button82.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button82.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button82.ForeColor = System.Drawing.Color.Black
        Me.Button82.Location = New System.Drawing.Point(372, 151)
        Me.Button82.Name = "Button82"
        Me.Button82.Size = New System.Drawing.Size(174, 37)
        Me.Button82.TabIndex = 19
        Me.Button82.Tag = "M09"
        Me.Button82.Text = "M09"
        Me.Button82.UseVisualStyleBackColor = False
        '
        'Button81
        '
        Me.Button81.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button81.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button81.ForeColor = System.Drawing.Color.Black
        Me.Button81.Location = New System.Drawing.Point(372, 106)
        Me.Button81.Name = "Button81"
        Me.Button81.Size = New System.Drawing.Size(174, 37)
        Me.Button81.TabIndex = 18
        Me.Button81.Tag = "ML61"
        Me.Button81.Text = "ML61"
        Me.Button81.UseVisualStyleBackColor = False
        '
        'Button58
        '
        Me.Button58.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button58.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button58.ForeColor = System.Drawing.Color.Black
        Me.Button58.Location = New System.Drawing.Point(192, 330)
        Me.Button58.Name = "Button58"
        Me.Button58.Size = New System.Drawing.Size(174, 37)
        Me.Button58.TabIndex = 15
        Me.Button58.Tag = "M23"
        Me.Button58.Text = "M23"
        Me.Button58.UseVisualStyleBackColor = False
        '
        'Button121
        '
        Me.Button121.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button121.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button121.ForeColor = System.Drawing.Color.Black
        Me.Button121.Location = New System.Drawing.Point(552, 106)
        Me.Button121.Name = "Button121"
        Me.Button121.Size = New System.Drawing.Size(174, 37)
        Me.Button121.TabIndex = 26
        Me.Button121.Tag = "M81"
        Me.Button121.Text = "M81部署登録"
        Me.Button121.UseVisualStyleBackColor = False
        '
        'Button119
        '
        Me.Button119.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button119.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button119.ForeColor = System.Drawing.Color.Black
        Me.Button119.Location = New System.Drawing.Point(552, 62)
        Me.Button119.Name = "Button119"
        Me.Button119.Size = New System.Drawing.Size(174, 37)
        Me.Button119.TabIndex = 25
        Me.Button119.Tag = "M66"
        Me.Button119.Text = "M66月別レート登録"
        Me.Button119.UseVisualStyleBackColor = False
        '
        'Button10
        '
        Me.Button10.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button10.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button10.ForeColor = System.Drawing.Color.Black
        Me.Button10.Location = New System.Drawing.Point(552, 18)
        Me.Button10.Name = "Button10"
        Me.Button10.Size = New System.Drawing.Size(174, 37)
        Me.Button10.TabIndex = 24
        Me.Button10.Tag = "M65"
        Me.Button10.Text = "M65通貨登録"
        Me.Button10.UseVisualStyleBackColor = False
        '
        'Button59
        '
        Me.Button59.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button59.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button59.ForeColor = System.Drawing.Color.Black
        Me.Button59.Location = New System.Drawing.Point(12, 330)
        Me.Button59.Name = "Button59"
        Me.Button59.Size = New System.Drawing.Size(174, 37)
        Me.Button59.TabIndex = 7
        Me.Button59.Tag = "M59"
        Me.Button59.Text = "M59構成商品登録"
        Me.Button59.UseVisualStyleBackColor = False
        '
        'Button76
        '
        Me.Button76.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button76.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button76.ForeColor = System.Drawing.Color.Black
        Me.Button76.Location = New System.Drawing.Point(12, 196)
        Me.Button76.Name = "Button76"
        Me.Button76.Size = New System.Drawing.Size(174, 37)
        Me.Button76.TabIndex = 4
        Me.Button76.Tag = "M52"
        Me.Button76.Text = "M52"
        Me.Button76.UseVisualStyleBackColor = False
        '
        'Button77
        '
        Me.Button77.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button77.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button77.ForeColor = System.Drawing.Color.Black
        Me.Button77.Location = New System.Drawing.Point(12, 151)
        Me.Button77.Name = "Button77"
        Me.Button77.Size = New System.Drawing.Size(174, 37)
        Me.Button77.TabIndex = 3
        Me.Button77.Tag = "M34"
        Me.Button77.Text = "M34"
        Me.Button77.UseVisualStyleBackColor = False
        '
        'Button78
        '
        Me.Button78.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button78.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button78.ForeColor = System.Drawing.Color.Black
        Me.Button78.Location = New System.Drawing.Point(12, 106)
        Me.Button78.Name = "Button78"
        Me.Button78.Size = New System.Drawing.Size(174, 37)
        Me.Button78.TabIndex = 2
        Me.Button78.Tag = "M42"
        Me.Button78.Text = "M42"
        Me.Button78.UseVisualStyleBackColor = False
        '
        'Button24
        '
        Me.Button24.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button24.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button24.ForeColor = System.Drawing.Color.Black
        Me.Button24.Location = New System.Drawing.Point(192, 285)
        Me.Button24.Name = "Button24"
        Me.Button24.Size = New System.Drawing.Size(174, 37)
        Me.Button24.TabIndex = 14
        Me.Button24.Tag = "M56"
        Me.Button24.Text = "M56"
        Me.Button24.UseVisualStyleBackColor = False
        '
        'Button23
        '
        Me.Button23.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button23.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button23.ForeColor = System.Drawing.Color.Black
        Me.Button23.Location = New System.Drawing.Point(192, 240)
        Me.Button23.Name = "Button23"
        Me.Button23.Size = New System.Drawing.Size(174, 37)
        Me.Button23.TabIndex = 13
        Me.Button23.Tag = "M55"
        Me.Button23.Text = "M55"
        Me.Button23.UseVisualStyleBackColor = False
        '
        'Button19
        '
        Me.Button19.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button19.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button19.ForeColor = System.Drawing.Color.Black
        Me.Button19.Location = New System.Drawing.Point(192, 196)
        Me.Button19.Name = "Button19"
        Me.Button19.Size = New System.Drawing.Size(174, 37)
        Me.Button19.TabIndex = 12
        Me.Button19.Tag = "M54"
        Me.Button19.Text = "M54"
        Me.Button19.UseVisualStyleBackColor = False
        '
        'Button18
        '
        Me.Button18.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button18.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button18.ForeColor = System.Drawing.Color.Black
        Me.Button18.Location = New System.Drawing.Point(192, 151)
        Me.Button18.Name = "Button18"
        Me.Button18.Size = New System.Drawing.Size(174, 37)
        Me.Button18.TabIndex = 11
        Me.Button18.Tag = "M24"
        Me.Button18.Text = "M24"
        Me.Button18.UseVisualStyleBackColor = False
        '
        'Button17
        '
        Me.Button17.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button17.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button17.ForeColor = System.Drawing.Color.Black
        Me.Button17.Location = New System.Drawing.Point(192, 106)
        Me.Button17.Name = "Button17"
        Me.Button17.Size = New System.Drawing.Size(174, 37)
        Me.Button17.TabIndex = 10
        Me.Button17.Tag = "M08"
        Me.Button17.Text = "M08"
        Me.Button17.UseVisualStyleBackColor = False
        '
        'Button16
        '
        Me.Button16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button16.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button16.ForeColor = System.Drawing.Color.Black
        Me.Button16.Location = New System.Drawing.Point(192, 62)
        Me.Button16.Name = "Button16"
        Me.Button16.Size = New System.Drawing.Size(174, 37)
        Me.Button16.TabIndex = 9
        Me.Button16.Tag = "M62"
        Me.Button16.Text = "M62"
        Me.Button16.UseVisualStyleBackColor = False
        '
        'Button1
        '
        Me.Button1.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button1.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button1.ForeColor = System.Drawing.Color.Black
        Me.Button1.Location = New System.Drawing.Point(192, 18)
        Me.Button1.Name = "Button1"
        Me.Button1.Size = New System.Drawing.Size(174, 37)
        Me.Button1.TabIndex = 8
        Me.Button1.Tag = "M21"
        Me.Button1.Text = "M21"
        Me.Button1.UseVisualStyleBackColor = False
        '
        'Button79
        '
        Me.Button79.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button79.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button79.ForeColor = System.Drawing.Color.Black
        Me.Button79.Location = New System.Drawing.Point(12, 285)
        Me.Button79.Name = "Button79"
        Me.Button79.Size = New System.Drawing.Size(174, 37)
        Me.Button79.TabIndex = 6
        Me.Button79.Tag = "M29"
        Me.Button79.Text = "M29"
        Me.Button79.UseVisualStyleBackColor = False
        '
        'Button80
        '
        Me.Button80.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button80.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button80.ForeColor = System.Drawing.Color.Black
        Me.Button80.Location = New System.Drawing.Point(12, 240)
        Me.Button80.Name = "Button80"
        Me.Button80.Size = New System.Drawing.Size(174, 37)
        Me.Button80.TabIndex = 5
        Me.Button80.Tag = "M50"
        Me.Button80.Text = "M50"
        Me.Button80.UseVisualStyleBackColor = False
        '
        'Button84
        '
        Me.Button84.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button84.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button84.ForeColor = System.Drawing.Color.Black
        Me.Button84.Location = New System.Drawing.Point(372, 62)
        Me.Button84.Name = "Button84"
        Me.Button84.Size = New System.Drawing.Size(174, 37)
        Me.Button84.TabIndex = 17
        Me.Button84.Tag = "M70"
        Me.Button84.Text = "ML70"
        Me.Button84.UseVisualStyleBackColor = False
        '
        'Button85
        '
        Me.Button85.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button85.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button85.ForeColor = System.Drawing.Color.Black
        Me.Button85.Location = New System.Drawing.Point(372, 18)
        Me.Button85.Name = "Button85"
        Me.Button85.Size = New System.Drawing.Size(174, 37)
        Me.Button85.TabIndex = 16
        Me.Button85.Tag = "M91"
        Me.Button85.Text = "M91"
        Me.Button85.UseVisualStyleBackColor = False
        '
        'Button86
        '
        Me.Button86.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button86.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button86.ForeColor = System.Drawing.Color.Black
        Me.Button86.Location = New System.Drawing.Point(12, 62)
        Me.Button86.Name = "Button86"
        Me.Button86.Size = New System.Drawing.Size(174, 37)
        Me.Button86.TabIndex = 1
        Me.Button86.Tag = "M33"
        Me.Button86.Text = "M33"
        Me.Button86.UseVisualStyleBackColor = False
        '
        'Button87
        '
        Me.Button87.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button87.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button87.ForeColor = System.Drawing.Color.Black
        Me.Button87.Location = New System.Drawing.Point(12, 18)
        Me.Button87.Name = "Button87"
        Me.Button87.Size = New System.Drawing.Size(174, 37)
        Me.Button87.TabIndex = 0
        Me.Button87.Tag = "M32"
        Me.Button87.Text = "M32"
        Me.Button87.UseVisualStyleBackColor = False
        '
        'tab1
        '
        Me.tab1.Alignment = System.Windows.Forms.TabAlignment.Bottom
        Me.tab1.Controls.Add(Me.TabPage1)
        Me.tab1.Controls.Add(Me.TabPage7)
        Me.tab1.Controls.Add(Me.TabPage2)
        Me.tab1.Controls.Add(Me.TabPage3)
        Me.tab1.Controls.Add(Me.TabPage4)
        Me.tab1.Controls.Add(Me.TabPage5)
        Me.tab1.Controls.Add(Me.TabPage6)
        Me.tab1.ItemSize = New System.Drawing.Size(48, 17)
        Me.tab1.Location = New System.Drawing.Point(0, 95)
        Me.tab1.Name = "tab1"
        Me.tab1.SelectedIndex = 0
        Me.tab1.Size = New System.Drawing.Size(755, 404)
        Me.tab1.TabIndex = 35
        Me.tab1.TabStop = False
        '
        'TabPage1
        '
        Me.TabPage1.Controls.Add(Me.pnlUri1)
        Me.TabPage1.Location = New System.Drawing.Point(4, 4)
        Me.TabPage1.Name = "TabPage1"
        Me.TabPage1.Size = New System.Drawing.Size(747, 379)
        Me.TabPage1.TabIndex = 0
        Me.TabPage1.Text = "売上１"
        Me.TabPage1.UseVisualStyleBackColor = True
        '
        'TabPage7
        '
        Me.TabPage7.Controls.Add(Me.pnlUri2)
        Me.TabPage7.Location = New System.Drawing.Point(4, 4)
        Me.TabPage7.Name = "TabPage7"
        Me.TabPage7.Size = New System.Drawing.Size(747, 379)
        Me.TabPage7.TabIndex = 6
        Me.TabPage7.Text = "売上２"
        Me.TabPage7.UseVisualStyleBackColor = True
        '
        'pnlUri2
        '
        Me.pnlUri2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.pnlUri2.Controls.Add(Me.Button123)
        Me.pnlUri2.Controls.Add(Me.Label11)
        Me.pnlUri2.Controls.Add(Me.Button113)
        Me.pnlUri2.Controls.Add(Me.Button112)
        Me.pnlUri2.Controls.Add(Me.Button109)
        Me.pnlUri2.Controls.Add(Me.Button94)
        Me.pnlUri2.Controls.Add(Me.Button93)
        Me.pnlUri2.Controls.Add(Me.Button92)
        Me.pnlUri2.Controls.Add(Me.Button60)
        Me.pnlUri2.Controls.Add(Me.Button56)
        Me.pnlUri2.Controls.Add(Me.Button39)
        Me.pnlUri2.Controls.Add(Me.Button40)
        Me.pnlUri2.Controls.Add(Me.Button41)
        Me.pnlUri2.Controls.Add(Me.Button26)
        Me.pnlUri2.Controls.Add(Me.Button27)
        Me.pnlUri2.Controls.Add(Me.Button28)
        Me.pnlUri2.Controls.Add(Me.Button42)
        Me.pnlUri2.Controls.Add(Me.Button37)
        Me.pnlUri2.Controls.Add(Me.Label3)
        Me.pnlUri2.Controls.Add(Me.Label7)
        Me.pnlUri2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlUri2.Location = New System.Drawing.Point(0, 0)
        Me.pnlUri2.Name = "pnlUri2"
        Me.pnlUri2.Size = New System.Drawing.Size(747, 379)
        Me.pnlUri2.TabIndex = 35
        '
        'Button123
        '
        Me.Button123.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button123.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button123.ForeColor = System.Drawing.Color.Black
        Me.Button123.Location = New System.Drawing.Point(192, 284)
        Me.Button123.Name = "Button123"
        Me.Button123.Size = New System.Drawing.Size(174, 37)
        Me.Button123.TabIndex = 45
        Me.Button123.Tag = ""
        Me.Button123.UseVisualStyleBackColor = False
        '
        'Label11
        '
        Me.Label11.AutoSize = True
        Me.Label11.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label11.Location = New System.Drawing.Point(3, 3)
        Me.Label11.Name = "Label11"
        Me.Label11.Size = New System.Drawing.Size(725, 12)
        Me.Label11.TabIndex = 44
        Me.Label11.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button113
        '
        Me.Button113.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button113.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button113.ForeColor = System.Drawing.Color.Black
        Me.Button113.Location = New System.Drawing.Point(192, 241)
        Me.Button113.Name = "Button113"
        Me.Button113.Size = New System.Drawing.Size(174, 37)
        Me.Button113.TabIndex = 12
        Me.Button113.Tag = "LU19"
        Me.Button113.Text = "LU19 担当者別回収予定・実績表"
        Me.Button113.UseVisualStyleBackColor = False
        '
        'Button112
        '
        Me.Button112.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button112.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button112.ForeColor = System.Drawing.Color.Black
        Me.Button112.Location = New System.Drawing.Point(192, 198)
        Me.Button112.Name = "Button112"
        Me.Button112.Size = New System.Drawing.Size(174, 37)
        Me.Button112.TabIndex = 11
        Me.Button112.Tag = "LU43"
        Me.Button112.Text = "LU43売上実績表"
        Me.Button112.UseVisualStyleBackColor = False
        '
        'Button109
        '
        Me.Button109.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button109.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button109.ForeColor = System.Drawing.Color.Black
        Me.Button109.Location = New System.Drawing.Point(192, 153)
        Me.Button109.Name = "Button109"
        Me.Button109.Size = New System.Drawing.Size(174, 37)
        Me.Button109.TabIndex = 10
        Me.Button109.Tag = "LU32"
        Me.Button109.Text = "LU32前受残高一覧表"
        Me.Button109.UseVisualStyleBackColor = False
        '
        'Button94
        '
        Me.Button94.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button94.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button94.ForeColor = System.Drawing.Color.Black
        Me.Button94.Location = New System.Drawing.Point(192, 108)
        Me.Button94.Name = "Button94"
        Me.Button94.Size = New System.Drawing.Size(174, 37)
        Me.Button94.TabIndex = 9
        Me.Button94.Tag = "LU61"
        Me.Button94.Text = "LU61概況書"
        Me.Button94.UseVisualStyleBackColor = False
        '
        'Button93
        '
        Me.Button93.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button93.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!)
        Me.Button93.ForeColor = System.Drawing.Color.Black
        Me.Button93.Location = New System.Drawing.Point(192, 62)
        Me.Button93.Name = "Button93"
        Me.Button93.Size = New System.Drawing.Size(174, 37)
        Me.Button93.TabIndex = 8
        Me.Button93.Tag = "LU52"
        Me.Button93.Text = "LU52与信管理表"
        Me.Button93.UseVisualStyleBackColor = False
        '
        'Button92
        '
        Me.Button92.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button92.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button92.ForeColor = System.Drawing.Color.Black
        Me.Button92.Location = New System.Drawing.Point(192, 18)
        Me.Button92.Name = "Button92"
        Me.Button92.Size = New System.Drawing.Size(174, 37)
        Me.Button92.TabIndex = 7
        Me.Button92.Tag = "LU42"
        Me.Button92.Text = "LU42合計集計表"
        Me.Button92.UseVisualStyleBackColor = False
        '
        'Button60
        '
        Me.Button60.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button60.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button60.ForeColor = System.Drawing.Color.Black
        Me.Button60.Location = New System.Drawing.Point(12, 284)
        Me.Button60.Name = "Button60"
        Me.Button60.Size = New System.Drawing.Size(174, 37)
        Me.Button60.TabIndex = 6
        Me.Button60.Tag = "LU22"
        Me.Button60.Text = "LU22残高確認書"
        Me.Button60.UseVisualStyleBackColor = False
        '
        'Button56
        '
        Me.Button56.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button56.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button56.ForeColor = System.Drawing.Color.Black
        Me.Button56.Location = New System.Drawing.Point(12, 241)
        Me.Button56.Name = "Button56"
        Me.Button56.Size = New System.Drawing.Size(174, 37)
        Me.Button56.TabIndex = 5
        Me.Button56.Tag = "LU21"
        Me.Button56.Text = "LU21回収状況一覧表"
        Me.Button56.UseVisualStyleBackColor = False
        '
        'Button39
        '
        Me.Button39.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button39.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button39.ForeColor = System.Drawing.Color.Black
        Me.Button39.Location = New System.Drawing.Point(372, 334)
        Me.Button39.Name = "Button39"
        Me.Button39.Size = New System.Drawing.Size(174, 37)
        Me.Button39.TabIndex = 15
        Me.Button39.Tag = "M52"
        Me.Button39.Text = "M52商品登録"
        Me.Button39.UseVisualStyleBackColor = False
        '
        'Button40
        '
        Me.Button40.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button40.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button40.ForeColor = System.Drawing.Color.Black
        Me.Button40.Location = New System.Drawing.Point(192, 334)
        Me.Button40.Name = "Button40"
        Me.Button40.Size = New System.Drawing.Size(174, 37)
        Me.Button40.TabIndex = 14
        Me.Button40.Tag = "M33"
        Me.Button40.Text = "M33納入先登録"
        Me.Button40.UseVisualStyleBackColor = False
        '
        'Button41
        '
        Me.Button41.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button41.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button41.ForeColor = System.Drawing.Color.Black
        Me.Button41.Location = New System.Drawing.Point(12, 334)
        Me.Button41.Name = "Button41"
        Me.Button41.Size = New System.Drawing.Size(174, 37)
        Me.Button41.TabIndex = 13
        Me.Button41.Tag = "M32"
        Me.Button41.Text = "M32得意先登録"
        Me.Button41.UseVisualStyleBackColor = False
        '
        'Button26
        '
        Me.Button26.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button26.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button26.ForeColor = System.Drawing.Color.Black
        Me.Button26.Location = New System.Drawing.Point(12, 198)
        Me.Button26.Name = "Button26"
        Me.Button26.Size = New System.Drawing.Size(174, 37)
        Me.Button26.TabIndex = 4
        Me.Button26.Tag = "LU20"
        Me.Button26.Text = "LU20回収予定表"
        Me.Button26.UseVisualStyleBackColor = False
        '
        'Button27
        '
        Me.Button27.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button27.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button27.ForeColor = System.Drawing.Color.Black
        Me.Button27.Location = New System.Drawing.Point(12, 153)
        Me.Button27.Name = "Button27"
        Me.Button27.Size = New System.Drawing.Size(174, 37)
        Me.Button27.TabIndex = 3
        Me.Button27.Tag = "LU41"
        Me.Button27.Text = "LU41売上分析表"
        Me.Button27.UseVisualStyleBackColor = False
        '
        'Button28
        '
        Me.Button28.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button28.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button28.ForeColor = System.Drawing.Color.Black
        Me.Button28.Location = New System.Drawing.Point(12, 108)
        Me.Button28.Name = "Button28"
        Me.Button28.Size = New System.Drawing.Size(174, 37)
        Me.Button28.TabIndex = 2
        Me.Button28.Tag = "LU51"
        Me.Button28.Text = "LU51受注No別原価表"
        Me.Button28.UseVisualStyleBackColor = False
        '
        'Button42
        '
        Me.Button42.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button42.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button42.ForeColor = System.Drawing.Color.Black
        Me.Button42.Location = New System.Drawing.Point(12, 62)
        Me.Button42.Name = "Button42"
        Me.Button42.Size = New System.Drawing.Size(174, 37)
        Me.Button42.TabIndex = 1
        Me.Button42.Tag = "LU08"
        Me.Button42.Text = "LU08売上入金日計表"
        Me.Button42.UseVisualStyleBackColor = False
        '
        'Button37
        '
        Me.Button37.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button37.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button37.ForeColor = System.Drawing.Color.Black
        Me.Button37.Location = New System.Drawing.Point(12, 18)
        Me.Button37.Name = "Button37"
        Me.Button37.Size = New System.Drawing.Size(174, 37)
        Me.Button37.TabIndex = 0
        Me.Button37.Tag = "LU07"
        Me.Button37.Text = "LU07日計表"
        Me.Button37.UseVisualStyleBackColor = False
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.Gainsboro
        Me.Label3.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Label3.Location = New System.Drawing.Point(0, 329)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(551, 50)
        Me.Label3.TabIndex = 36
        '
        'Label7
        '
        Me.Label7.BackColor = System.Drawing.Color.DarkSeaGreen
        Me.Label7.Dock = System.Windows.Forms.DockStyle.Right
        Me.Label7.Location = New System.Drawing.Point(551, 0)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(196, 379)
        Me.Label7.TabIndex = 37
        '
        'TabPage2
        '
        Me.TabPage2.Controls.Add(Me.pnlSir)
        Me.TabPage2.Location = New System.Drawing.Point(4, 4)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Size = New System.Drawing.Size(747, 379)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "仕入１"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'TabPage3
        '
        Me.TabPage3.Controls.Add(Me.pnlZaiko1)
        Me.TabPage3.Location = New System.Drawing.Point(4, 4)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(747, 379)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "在庫"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'TabPage4
        '
        Me.TabPage4.Controls.Add(Me.pnlKaikei)
        Me.TabPage4.Location = New System.Drawing.Point(4, 4)
        Me.TabPage4.Name = "TabPage4"
        Me.TabPage4.Size = New System.Drawing.Size(747, 379)
        Me.TabPage4.TabIndex = 3
        Me.TabPage4.Text = "会計"
        Me.TabPage4.UseVisualStyleBackColor = True
        '
        'TabPage5
        '
        Me.TabPage5.Controls.Add(Me.pnlMaster)
        Me.TabPage5.Location = New System.Drawing.Point(4, 4)
        Me.TabPage5.Name = "TabPage5"
        Me.TabPage5.Size = New System.Drawing.Size(747, 379)
        Me.TabPage5.TabIndex = 4
        Me.TabPage5.Text = "マスタ"
        Me.TabPage5.UseVisualStyleBackColor = True
        '
        'TabPage6
        '
        Me.TabPage6.Controls.Add(Me.pnlSystem)
        Me.TabPage6.Location = New System.Drawing.Point(4, 4)
        Me.TabPage6.Name = "TabPage6"
        Me.TabPage6.Size = New System.Drawing.Size(747, 379)
        Me.TabPage6.TabIndex = 5
        Me.TabPage6.Text = "システム"
        Me.TabPage6.UseVisualStyleBackColor = True
        '
        'pnlSystem
        '
        Me.pnlSystem.Controls.Add(Me.Label17)
        Me.pnlSystem.Controls.Add(Me.Button126)
        Me.pnlSystem.Controls.Add(Me.Button110)
        Me.pnlSystem.Controls.Add(Me.Button116)
        Me.pnlSystem.Controls.Add(Me.Button115)
        Me.pnlSystem.Controls.Add(Me.Button114)
        Me.pnlSystem.Controls.Add(Me.Button49)
        Me.pnlSystem.Controls.Add(Me.Button48)
        Me.pnlSystem.Controls.Add(Me.Button45)
        Me.pnlSystem.Controls.Add(Me.Button38)
        Me.pnlSystem.Controls.Add(Me.Button95)
        Me.pnlSystem.Controls.Add(Me.Button96)
        Me.pnlSystem.Controls.Add(Me.Button35)
        Me.pnlSystem.Controls.Add(Me.Button25)
        Me.pnlSystem.Controls.Add(Me.Button97)
        Me.pnlSystem.Controls.Add(Me.Button98)
        Me.pnlSystem.Controls.Add(Me.Button99)
        Me.pnlSystem.Controls.Add(Me.Button100)
        Me.pnlSystem.Controls.Add(Me.Button101)
        Me.pnlSystem.Controls.Add(Me.Button102)
        Me.pnlSystem.Controls.Add(Me.Button103)
        Me.pnlSystem.Controls.Add(Me.Button104)
        Me.pnlSystem.Controls.Add(Me.Button105)
        Me.pnlSystem.Controls.Add(Me.Button120)
        Me.pnlSystem.Controls.Add(Me.Button106)
        Me.pnlSystem.Controls.Add(Me.Button107)
        Me.pnlSystem.Controls.Add(Me.Button108)
        Me.pnlSystem.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlSystem.Location = New System.Drawing.Point(0, 0)
        Me.pnlSystem.Name = "pnlSystem"
        Me.pnlSystem.Size = New System.Drawing.Size(747, 379)
        Me.pnlSystem.TabIndex = 0
        '
        'Label17
        '
        Me.Label17.AutoSize = True
        Me.Label17.ForeColor = System.Drawing.Color.FromArgb(CType(CType(0, Byte), Integer), CType(CType(0, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.Label17.Location = New System.Drawing.Point(3, 3)
        Me.Label17.Name = "Label17"
        Me.Label17.Size = New System.Drawing.Size(725, 12)
        Me.Label17.TabIndex = 44
        Me.Label17.Text = "当システムは期間限定の評価版です。データはクラウド上に保存されており、毎月第１営業日にクリアされますのでご了承ください。"
        '
        'Button126
        '
        Me.Button126.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button126.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button126.ForeColor = System.Drawing.Color.Black
        Me.Button126.Location = New System.Drawing.Point(373, 18)
        Me.Button126.Name = "Button126"
        Me.Button126.Size = New System.Drawing.Size(174, 37)
        Me.Button126.TabIndex = 28
        Me.Button126.Tag = "BI01"
        Me.Button126.Text = "BI01"
        Me.Button126.UseVisualStyleBackColor = False
        '
        'Button110
        '
        Me.Button110.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button110.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button110.ForeColor = System.Drawing.Color.Black
        Me.Button110.Location = New System.Drawing.Point(192, 239)
        Me.Button110.Name = "Button110"
        Me.Button110.Size = New System.Drawing.Size(174, 37)
        Me.Button110.TabIndex = 12
        Me.Button110.Tag = "D15"
        Me.Button110.Text = "D15"
        Me.Button110.UseVisualStyleBackColor = False
        '
        'Button116
        '
        Me.Button116.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button116.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button116.ForeColor = System.Drawing.Color.Black
        Me.Button116.Location = New System.Drawing.Point(373, 284)
        Me.Button116.Name = "Button116"
        Me.Button116.Size = New System.Drawing.Size(174, 37)
        Me.Button116.TabIndex = 16
        Me.Button116.Tag = "MR52"
        Me.Button116.Text = "MR52"
        Me.Button116.UseVisualStyleBackColor = False
        '
        'Button115
        '
        Me.Button115.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button115.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button115.ForeColor = System.Drawing.Color.Black
        Me.Button115.Location = New System.Drawing.Point(372, 239)
        Me.Button115.Name = "Button115"
        Me.Button115.Size = New System.Drawing.Size(174, 37)
        Me.Button115.TabIndex = 15
        Me.Button115.Tag = "MR42"
        Me.Button115.Text = "MR42"
        Me.Button115.UseVisualStyleBackColor = False
        '
        'Button114
        '
        Me.Button114.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button114.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button114.ForeColor = System.Drawing.Color.Black
        Me.Button114.Location = New System.Drawing.Point(371, 196)
        Me.Button114.Name = "Button114"
        Me.Button114.Size = New System.Drawing.Size(174, 37)
        Me.Button114.TabIndex = 14
        Me.Button114.Tag = "MR32"
        Me.Button114.Text = "MR32"
        Me.Button114.UseVisualStyleBackColor = False
        '
        'Button49
        '
        Me.Button49.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button49.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button49.ForeColor = System.Drawing.Color.Black
        Me.Button49.Location = New System.Drawing.Point(192, 284)
        Me.Button49.Name = "Button49"
        Me.Button49.Size = New System.Drawing.Size(174, 37)
        Me.Button49.TabIndex = 13
        Me.Button49.Tag = "C15"
        Me.Button49.Text = "C15"
        Me.Button49.UseVisualStyleBackColor = False
        '
        'Button48
        '
        Me.Button48.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button48.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button48.ForeColor = System.Drawing.Color.Black
        Me.Button48.Location = New System.Drawing.Point(192, 196)
        Me.Button48.Name = "Button48"
        Me.Button48.Size = New System.Drawing.Size(174, 37)
        Me.Button48.TabIndex = 11
        Me.Button48.Tag = "M01"
        Me.Button48.Text = "M01"
        Me.Button48.UseVisualStyleBackColor = False
        '
        'Button45
        '
        Me.Button45.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button45.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button45.ForeColor = System.Drawing.Color.Black
        Me.Button45.Location = New System.Drawing.Point(192, 151)
        Me.Button45.Name = "Button45"
        Me.Button45.Size = New System.Drawing.Size(174, 37)
        Me.Button45.TabIndex = 10
        Me.Button45.Tag = "C03"
        Me.Button45.Text = "C03"
        Me.Button45.UseVisualStyleBackColor = False
        '
        'Button38
        '
        Me.Button38.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button38.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button38.ForeColor = System.Drawing.Color.Black
        Me.Button38.Location = New System.Drawing.Point(192, 106)
        Me.Button38.Name = "Button38"
        Me.Button38.Size = New System.Drawing.Size(174, 37)
        Me.Button38.TabIndex = 9
        Me.Button38.Tag = "C11"
        Me.Button38.Text = "C11"
        Me.Button38.UseVisualStyleBackColor = False
        '
        'Button95
        '
        Me.Button95.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button95.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button95.ForeColor = System.Drawing.Color.Black
        Me.Button95.Location = New System.Drawing.Point(192, 62)
        Me.Button95.Name = "Button95"
        Me.Button95.Size = New System.Drawing.Size(174, 37)
        Me.Button95.TabIndex = 8
        Me.Button95.Tag = "C10"
        Me.Button95.Text = "C10"
        Me.Button95.UseVisualStyleBackColor = False
        '
        'Button96
        '
        Me.Button96.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button96.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button96.ForeColor = System.Drawing.Color.Black
        Me.Button96.Location = New System.Drawing.Point(192, 18)
        Me.Button96.Name = "Button96"
        Me.Button96.Size = New System.Drawing.Size(174, 37)
        Me.Button96.TabIndex = 7
        Me.Button96.Tag = "M02"
        Me.Button96.Text = "M02"
        Me.Button96.UseVisualStyleBackColor = False
        '
        'Button35
        '
        Me.Button35.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button35.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button35.ForeColor = System.Drawing.Color.Black
        Me.Button35.Location = New System.Drawing.Point(12, 284)
        Me.Button35.Name = "Button35"
        Me.Button35.Size = New System.Drawing.Size(174, 37)
        Me.Button35.TabIndex = 6
        Me.Button35.Tag = "M53"
        Me.Button35.Text = "M53"
        Me.Button35.UseVisualStyleBackColor = False
        '
        'Button25
        '
        Me.Button25.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button25.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button25.ForeColor = System.Drawing.Color.Black
        Me.Button25.Location = New System.Drawing.Point(12, 239)
        Me.Button25.Name = "Button25"
        Me.Button25.Size = New System.Drawing.Size(174, 37)
        Me.Button25.TabIndex = 5
        Me.Button25.Tag = "M64"
        Me.Button25.Text = "M64"
        Me.Button25.UseVisualStyleBackColor = False
        '
        'Button97
        '
        Me.Button97.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button97.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button97.ForeColor = System.Drawing.Color.Black
        Me.Button97.Location = New System.Drawing.Point(12, 196)
        Me.Button97.Name = "Button97"
        Me.Button97.Size = New System.Drawing.Size(174, 37)
        Me.Button97.TabIndex = 4
        Me.Button97.Tag = "M63"
        Me.Button97.Text = "M63"
        Me.Button97.UseVisualStyleBackColor = False
        '
        'Button98
        '
        Me.Button98.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button98.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button98.ForeColor = System.Drawing.Color.Black
        Me.Button98.Location = New System.Drawing.Point(12, 151)
        Me.Button98.Name = "Button98"
        Me.Button98.Size = New System.Drawing.Size(174, 37)
        Me.Button98.TabIndex = 3
        Me.Button98.Tag = "F70"
        Me.Button98.Text = "F70"
        Me.Button98.UseVisualStyleBackColor = False
        '
        'Button99
        '
        Me.Button99.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button99.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button99.ForeColor = System.Drawing.Color.Black
        Me.Button99.Location = New System.Drawing.Point(12, 106)
        Me.Button99.Name = "Button99"
        Me.Button99.Size = New System.Drawing.Size(174, 37)
        Me.Button99.TabIndex = 2
        Me.Button99.Tag = "M61"
        Me.Button99.Text = "M61"
        Me.Button99.UseVisualStyleBackColor = False
        '
        'Button100
        '
        Me.Button100.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button100.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button100.ForeColor = System.Drawing.Color.Black
        Me.Button100.Location = New System.Drawing.Point(553, 151)
        Me.Button100.Name = "Button100"
        Me.Button100.Size = New System.Drawing.Size(174, 37)
        Me.Button100.TabIndex = 23
        Me.Button100.Tag = "DR21"
        Me.Button100.Text = "DR21"
        Me.Button100.UseVisualStyleBackColor = False
        '
        'Button101
        '
        Me.Button101.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button101.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button101.ForeColor = System.Drawing.Color.Black
        Me.Button101.Location = New System.Drawing.Point(553, 106)
        Me.Button101.Name = "Button101"
        Me.Button101.Size = New System.Drawing.Size(174, 37)
        Me.Button101.TabIndex = 22
        Me.Button101.Tag = "DR71"
        Me.Button101.Text = "DR71"
        Me.Button101.UseVisualStyleBackColor = False
        '
        'Button102
        '
        Me.Button102.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button102.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button102.ForeColor = System.Drawing.Color.Black
        Me.Button102.Location = New System.Drawing.Point(553, 284)
        Me.Button102.Name = "Button102"
        Me.Button102.Size = New System.Drawing.Size(174, 37)
        Me.Button102.TabIndex = 26
        Me.Button102.Tag = "DR41"
        Me.Button102.Text = "DR41"
        Me.Button102.UseVisualStyleBackColor = False
        '
        'Button103
        '
        Me.Button103.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button103.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button103.ForeColor = System.Drawing.Color.Black
        Me.Button103.Location = New System.Drawing.Point(553, 239)
        Me.Button103.Name = "Button103"
        Me.Button103.Size = New System.Drawing.Size(174, 37)
        Me.Button103.TabIndex = 25
        Me.Button103.Tag = "DR81"
        Me.Button103.Text = "DR81"
        Me.Button103.UseVisualStyleBackColor = False
        '
        'Button104
        '
        Me.Button104.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button104.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button104.ForeColor = System.Drawing.Color.Black
        Me.Button104.Location = New System.Drawing.Point(553, 196)
        Me.Button104.Name = "Button104"
        Me.Button104.Size = New System.Drawing.Size(174, 37)
        Me.Button104.TabIndex = 24
        Me.Button104.Tag = "DR31"
        Me.Button104.Text = "DR31"
        Me.Button104.UseVisualStyleBackColor = False
        '
        'Button105
        '
        Me.Button105.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button105.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button105.ForeColor = System.Drawing.Color.Black
        Me.Button105.Location = New System.Drawing.Point(553, 62)
        Me.Button105.Name = "Button105"
        Me.Button105.Size = New System.Drawing.Size(174, 37)
        Me.Button105.TabIndex = 21
        Me.Button105.Tag = "DR11"
        Me.Button105.Text = "DR11"
        Me.Button105.UseVisualStyleBackColor = False
        '
        'Button120
        '
        Me.Button120.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button120.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button120.ForeColor = System.Drawing.Color.Black
        Me.Button120.Location = New System.Drawing.Point(553, 327)
        Me.Button120.Name = "Button120"
        Me.Button120.Size = New System.Drawing.Size(174, 37)
        Me.Button120.TabIndex = 27
        Me.Button120.Tag = "DR61"
        Me.Button120.Text = "DR61生産更新履歴照会"
        Me.Button120.UseVisualStyleBackColor = False
        '
        'Button106
        '
        Me.Button106.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button106.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button106.ForeColor = System.Drawing.Color.Black
        Me.Button106.Location = New System.Drawing.Point(553, 18)
        Me.Button106.Name = "Button106"
        Me.Button106.Size = New System.Drawing.Size(174, 37)
        Me.Button106.TabIndex = 20
        Me.Button106.Tag = "DR06"
        Me.Button106.Text = "DR06"
        Me.Button106.UseVisualStyleBackColor = False
        '
        'Button107
        '
        Me.Button107.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button107.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button107.ForeColor = System.Drawing.Color.Black
        Me.Button107.Location = New System.Drawing.Point(12, 62)
        Me.Button107.Name = "Button107"
        Me.Button107.Size = New System.Drawing.Size(174, 37)
        Me.Button107.TabIndex = 1
        Me.Button107.Tag = "M30"
        Me.Button107.Text = "M30"
        Me.Button107.UseVisualStyleBackColor = False
        '
        'Button108
        '
        Me.Button108.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Button108.Font = New System.Drawing.Font("ＭＳ ゴシック", 11.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.Button108.ForeColor = System.Drawing.Color.Black
        Me.Button108.Location = New System.Drawing.Point(12, 18)
        Me.Button108.Name = "Button108"
        Me.Button108.Size = New System.Drawing.Size(174, 37)
        Me.Button108.TabIndex = 0
        Me.Button108.Tag = C_PGID_DB_BACKUP
        Me.Button108.Text = C_PGID_DB_BACKUP
        Me.Button108.UseVisualStyleBackColor = False
        '
        'Panel1
        '
        Me.Panel1.Controls.Add(Me.btnEnd0)
        Me.Panel1.Controls.Add(Me.btnPagePrev)
        Me.Panel1.Controls.Add(Me.btnPageNext)
        Me.Panel1.Dock = System.Windows.Forms.DockStyle.Bottom
        Me.Panel1.Location = New System.Drawing.Point(0, 501)
        Me.Panel1.Name = "Panel1"
        Me.Panel1.Size = New System.Drawing.Size(755, 45)
        Me.Panel1.TabIndex = 34
        '
        'frmSysMenu
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 12.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(755, 568)
        Me.Controls.Add(Me.Panel1)
        Me.Controls.Add(Me.pnlHead)
        Me.Controls.Add(Me.stsBottom)
        Me.Controls.Add(Me.menuMain)
        Me.Controls.Add(Me.tab1)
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
        Me.pnlUri1.ResumeLayout(False)
        Me.pnlUri1.PerformLayout()
        Me.pnlSir.ResumeLayout(False)
        Me.pnlSir.PerformLayout()
        Me.pnlZaiko1.ResumeLayout(False)
        Me.pnlZaiko1.PerformLayout()
        Me.pnlKaikei.ResumeLayout(False)
        Me.pnlKaikei.PerformLayout()
        Me.pnlMaster.ResumeLayout(False)
        Me.pnlMaster.PerformLayout()
        Me.tab1.ResumeLayout(False)
        Me.TabPage1.ResumeLayout(False)
        Me.TabPage7.ResumeLayout(False)
        Me.pnlUri2.ResumeLayout(False)
        Me.pnlUri2.PerformLayout()
        Me.TabPage2.ResumeLayout(False)
        Me.TabPage3.ResumeLayout(False)
        Me.TabPage4.ResumeLayout(False)
        Me.TabPage5.ResumeLayout(False)
        Me.TabPage6.ResumeLayout(False)
        Me.pnlSystem.ResumeLayout(False)
        Me.pnlSystem.PerformLayout()
        Me.Panel1.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
End Class
