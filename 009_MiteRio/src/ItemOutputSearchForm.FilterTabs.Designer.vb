Partial Class ItemOutputSearchForm
    Inherits System.Windows.Forms.Form

    '注意: 以下のプロシージャは Windows フォーム デザイナーで必要です。
    'Windows フォーム デザイナーを使用して変更できます。  
    'コード エディターを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponentPart3()
        Me.txtTokskCd.Format = "Aa9#"
        Me.txtTokskCd.HighlightText = True
        Me.txtTokskCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokskCd.Location = New System.Drawing.Point(85, 33)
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
        'lblTokskRm
        '
        Me.lblTokskRm.AutoSize = True
        Me.lblTokskRm.Location = New System.Drawing.Point(217, 36)
        Me.lblTokskRm.Name = "lblTokskRm"
        Me.lblTokskRm.Size = New System.Drawing.Size(147, 13)
        Me.lblTokskRm.TabIndex = 8
        Me.lblTokskRm.Text = "得意先略名ＫＫＫＫＱ"
        '
        'lblBukaRm
        '
        Me.lblBukaRm.AutoSize = True
        Me.lblBukaRm.Location = New System.Drawing.Point(349, 80)
        Me.lblBukaRm.Name = "lblBukaRm"
        Me.lblBukaRm.Size = New System.Drawing.Size(63, 13)
        Me.lblBukaRm.TabIndex = 8
        Me.lblBukaRm.Text = "部課略名"
        '
        'txtBukaCd
        '
        Me.txtBukaCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtBukaCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtBukaCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBukaCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtBukaCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBukaCd.Format = "Aa9#"
        Me.txtBukaCd.HighlightText = True
        Me.txtBukaCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtBukaCd.Location = New System.Drawing.Point(291, 77)
        Me.txtBukaCd.MaxLength = 4
        Me.txtBukaCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBukaCd.Name = "txtBukaCd"
        Me.txtBukaCd.orgInvalidCdClear = True
        Me.txtBukaCd.orgLabelNm1 = Nothing
        Me.txtBukaCd.orgLabelNm2 = Nothing
        Me.txtBukaCd.orgLabelRm = Me.lblBukaRm
        Me.txtBukaCd.orgNeedKeyDownSansyo = True
        Me.txtBukaCd.orgNeedValidCheck = True
        Me.txtBukaCd.orgNeedZaikoYou = False
        Me.txtBukaCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtBukaCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Buka
        Me.txtBukaCd.Size = New System.Drawing.Size(55, 19)
        Me.txtBukaCd.TabIndex = 10
        Me.txtBukaCd.Text = "1234"
        '
        'txtTanCd
        '
        Me.txtTanCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTanCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTanCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTanCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTanCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTanCd.Format = "Aa9#"
        Me.txtTanCd.HighlightText = True
        Me.txtTanCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTanCd.Location = New System.Drawing.Point(523, 77)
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
        Me.txtTanCd.TabIndex = 11
        Me.txtTanCd.Text = "1234"
        '
        'TabPage2
        '
        Me.TabPage2.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage2.Controls.Add(Me.pnlTab2)
        Me.TabPage2.Location = New System.Drawing.Point(4, 23)
        Me.TabPage2.Name = "TabPage2"
        Me.TabPage2.Padding = New System.Windows.Forms.Padding(3)
        Me.TabPage2.Size = New System.Drawing.Size(832, 267)
        Me.TabPage2.TabIndex = 1
        Me.TabPage2.Text = "抜粋条件２"
        Me.TabPage2.UseVisualStyleBackColor = True
        '
        'pnlTab2
        '
        Me.pnlTab2.Controls.Add(Me.lblGotantouTitle)
        Me.pnlTab2.Controls.Add(Me.txtGotantou)
        Me.pnlTab2.Controls.Add(Me.lblGotantouHukumu)
        Me.pnlTab2.Controls.Add(Me.Label47)
        Me.pnlTab2.Controls.Add(Me.txtTokskTno)
        Me.pnlTab2.Controls.Add(Me.lblTekiyouTitle)
        Me.pnlTab2.Controls.Add(Me.Label48)
        Me.pnlTab2.Controls.Add(Me.txtBusyo)
        Me.pnlTab2.Controls.Add(Me.txtMemo)
        Me.pnlTab2.Controls.Add(Me.lblTikuTitle)
        Me.pnlTab2.Controls.Add(Me.lblMemoTitle)
        Me.pnlTab2.Controls.Add(Me.txtTikuCd)
        Me.pnlTab2.Controls.Add(Me.lblMemoHukumu)
        Me.pnlTab2.Controls.Add(Me.lblTokskTnoTitle)
        Me.pnlTab2.Controls.Add(Me.txtTekiyou)
        Me.pnlTab2.Controls.Add(Me.txtTikuNm)
        Me.pnlTab2.Controls.Add(Me.lblTekiyouHukumu)
        Me.pnlTab2.Controls.Add(Me.lblTokskTnoHukumu)
        Me.pnlTab2.Controls.Add(Me.txtKenmei)
        Me.pnlTab2.Controls.Add(Me.lblNounyuTitle)
        Me.pnlTab2.Controls.Add(Me.lblKenmeiHukumu)
        Me.pnlTab2.Controls.Add(Me.lblNounyuRm)
        Me.pnlTab2.Controls.Add(Me.lblKenmeiTitle)
        Me.pnlTab2.Controls.Add(Me.txtNounyuCd)
        Me.pnlTab2.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab2.Location = New System.Drawing.Point(3, 3)
        Me.pnlTab2.Name = "pnlTab2"
        Me.pnlTab2.Size = New System.Drawing.Size(826, 261)
        Me.pnlTab2.TabIndex = 32
        '
        'lblGotantouTitle
        '
        Me.lblGotantouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblGotantouTitle.Location = New System.Drawing.Point(8, 33)
        Me.lblGotantouTitle.Name = "lblGotantouTitle"
        Me.lblGotantouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblGotantouTitle.TabIndex = 0
        Me.lblGotantouTitle.Text = "先方担当者"
        Me.lblGotantouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtGotantou
        '
        Me.txtGotantou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtGotantou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtGotantou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtGotantou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtGotantou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtGotantou.HighlightText = True
        Me.txtGotantou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtGotantou.Location = New System.Drawing.Point(85, 33)
        Me.txtGotantou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtGotantou.Name = "txtGotantou"
        Me.txtGotantou.Size = New System.Drawing.Size(126, 19)
        Me.txtGotantou.TabIndex = 1
        Me.txtGotantou.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'lblGotantouHukumu
        '
        Me.lblGotantouHukumu.AutoSize = True
        Me.lblGotantouHukumu.Location = New System.Drawing.Point(216, 36)
        Me.lblGotantouHukumu.Name = "lblGotantouHukumu"
        Me.lblGotantouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblGotantouHukumu.TabIndex = 11
        Me.lblGotantouHukumu.Text = "を含む"
        '
        'Label47
        '
        Me.Label47.AutoSize = True
        Me.Label47.Location = New System.Drawing.Point(216, 80)
        Me.Label47.Name = "Label47"
        Me.Label47.Size = New System.Drawing.Size(49, 13)
        Me.Label47.TabIndex = 78
        Me.Label47.Text = "を含む"
        '
        'txtTokskTno
        '
        Me.txtTokskTno.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokskTno.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTokskTno.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokskTno.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokskTno.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskTno.HighlightText = True
        Me.txtTokskTno.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskTno.Location = New System.Drawing.Point(524, 33)
        Me.txtTokskTno.MaxLength = 20
        Me.txtTokskTno.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskTno.Name = "txtTokskTno"
        Me.txtTokskTno.Size = New System.Drawing.Size(126, 19)
        Me.txtTokskTno.TabIndex = 2
        Me.txtTokskTno.Text = "XXXXQXXXXQXXXXQXXXXQ"
        '
        'lblTekiyouTitle
        '
        Me.lblTekiyouTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTekiyouTitle.Location = New System.Drawing.Point(8, 99)
        Me.lblTekiyouTitle.Name = "lblTekiyouTitle"
        Me.lblTekiyouTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTekiyouTitle.TabIndex = 0
        Me.lblTekiyouTitle.Text = "摘要"
        Me.lblTekiyouTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label48
        '
        Me.Label48.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label48.Location = New System.Drawing.Point(8, 77)
        Me.Label48.Name = "Label48"
        Me.Label48.Size = New System.Drawing.Size(77, 19)
        Me.Label48.TabIndex = 77
        Me.Label48.Text = "部署"
        Me.Label48.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtBusyo
        '
        Me.txtBusyo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtBusyo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtBusyo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBusyo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtBusyo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtBusyo.HighlightText = True
        Me.txtBusyo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBusyo.Location = New System.Drawing.Point(85, 77)
        Me.txtBusyo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtBusyo.Name = "txtBusyo"
        Me.txtBusyo.Size = New System.Drawing.Size(126, 19)
        Me.txtBusyo.TabIndex = 4
        Me.txtBusyo.Text = "ＫＫＫＫＱＫＫＫＫＱ"
        '
        'txtMemo
        '
        Me.txtMemo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtMemo.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtMemo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtMemo.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtMemo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtMemo.HighlightText = True
        Me.txtMemo.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtMemo.Location = New System.Drawing.Point(524, 99)
        Me.txtMemo.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtMemo.Name = "txtMemo"
        Me.txtMemo.Size = New System.Drawing.Size(126, 19)
        Me.txtMemo.TabIndex = 7
        '
        'lblTikuTitle
        '
        Me.lblTikuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTikuTitle.Location = New System.Drawing.Point(446, 74)
        Me.lblTikuTitle.Name = "lblTikuTitle"
        Me.lblTikuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTikuTitle.TabIndex = 0
        Me.lblTikuTitle.Text = "地区"
        Me.lblTikuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblMemoTitle
        '
        Me.lblMemoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblMemoTitle.Location = New System.Drawing.Point(446, 99)
        Me.lblMemoTitle.Name = "lblMemoTitle"
        Me.lblMemoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblMemoTitle.TabIndex = 0
        Me.lblMemoTitle.Text = "メモ"
        Me.lblMemoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTikuCd
        '
        Me.txtTikuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTikuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTikuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTikuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTikuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTikuCd.Format = "Aa9#"
        Me.txtTikuCd.HighlightText = True
        Me.txtTikuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTikuCd.Location = New System.Drawing.Point(523, 74)
        Me.txtTikuCd.MaxLength = 4
        Me.txtTikuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTikuCd.Name = "txtTikuCd"
        Me.txtTikuCd.orgInvalidCdClear = True
        Me.txtTikuCd.orgLabelNm1 = Nothing
        Me.txtTikuCd.orgLabelNm2 = Nothing
        Me.txtTikuCd.orgLabelRm = Me.txtTikuNm
        Me.txtTikuCd.orgNeedKeyDownSansyo = True
        Me.txtTikuCd.orgNeedValidCheck = True
        Me.txtTikuCd.orgNeedZaikoYou = False
        Me.txtTikuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTikuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Tiku
        Me.txtTikuCd.Size = New System.Drawing.Size(55, 19)
        Me.txtTikuCd.TabIndex = 5
        Me.txtTikuCd.Text = "1234"
        '
        'txtTikuNm
        '
        Me.txtTikuNm.AutoSize = True
        Me.txtTikuNm.Location = New System.Drawing.Point(583, 77)
        Me.txtTikuNm.Name = "txtTikuNm"
        Me.txtTikuNm.Size = New System.Drawing.Size(49, 13)
        Me.txtTikuNm.TabIndex = 8
        Me.txtTikuNm.Text = "地区名"
        '
        'lblMemoHukumu
        '
        Me.lblMemoHukumu.AutoSize = True
        Me.lblMemoHukumu.Location = New System.Drawing.Point(656, 102)
        Me.lblMemoHukumu.Name = "lblMemoHukumu"
        Me.lblMemoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblMemoHukumu.TabIndex = 13
        Me.lblMemoHukumu.Text = "を含む"
        '
        'lblTokskTnoTitle
        '
        Me.lblTokskTnoTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblTokskTnoTitle.Location = New System.Drawing.Point(446, 33)
        Me.lblTokskTnoTitle.Name = "lblTokskTnoTitle"
        Me.lblTokskTnoTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblTokskTnoTitle.TabIndex = 58
        Me.lblTokskTnoTitle.Text = "先方注文No"
        Me.lblTokskTnoTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtTekiyou
        '
        Me.txtTekiyou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTekiyou.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTekiyou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTekiyou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTekiyou.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTekiyou.HighlightText = True
        Me.txtTekiyou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtTekiyou.Location = New System.Drawing.Point(85, 99)
        Me.txtTekiyou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTekiyou.Name = "txtTekiyou"
        Me.txtTekiyou.Size = New System.Drawing.Size(126, 19)
        Me.txtTekiyou.TabIndex = 6
        '
        'lblTekiyouHukumu
        '
        Me.lblTekiyouHukumu.AutoSize = True
        Me.lblTekiyouHukumu.Location = New System.Drawing.Point(216, 102)
        Me.lblTekiyouHukumu.Name = "lblTekiyouHukumu"
        Me.lblTekiyouHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTekiyouHukumu.TabIndex = 15
        Me.lblTekiyouHukumu.Text = "を含む"
        '
        'lblTokskTnoHukumu
        '
        Me.lblTokskTnoHukumu.AutoSize = True
        Me.lblTokskTnoHukumu.Location = New System.Drawing.Point(656, 36)
        Me.lblTokskTnoHukumu.Name = "lblTokskTnoHukumu"
        Me.lblTokskTnoHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblTokskTnoHukumu.TabIndex = 60
        Me.lblTokskTnoHukumu.Text = "を含む"
        '
        'txtKenmei
        '
        Me.txtKenmei.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtKenmei.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtKenmei.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKenmei.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtKenmei.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtKenmei.HighlightText = True
        Me.txtKenmei.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtKenmei.Location = New System.Drawing.Point(86, 55)
        Me.txtKenmei.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtKenmei.Name = "txtKenmei"
        Me.txtKenmei.Size = New System.Drawing.Size(126, 19)
        Me.txtKenmei.TabIndex = 3
        '
        'lblNounyuTitle
        '
        Me.lblNounyuTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblNounyuTitle.Location = New System.Drawing.Point(8, 11)
        Me.lblNounyuTitle.Name = "lblNounyuTitle"
        Me.lblNounyuTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblNounyuTitle.TabIndex = 0
        Me.lblNounyuTitle.Text = "納入先"
        Me.lblNounyuTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblKenmeiHukumu
        '
        Me.lblKenmeiHukumu.AutoSize = True
        Me.lblKenmeiHukumu.Location = New System.Drawing.Point(216, 58)
        Me.lblKenmeiHukumu.Name = "lblKenmeiHukumu"
        Me.lblKenmeiHukumu.Size = New System.Drawing.Size(49, 13)
        Me.lblKenmeiHukumu.TabIndex = 12
        Me.lblKenmeiHukumu.Text = "を含む"
        '
        'lblNounyuRm
        '
        Me.lblNounyuRm.AutoSize = True
        Me.lblNounyuRm.Location = New System.Drawing.Point(216, 14)
        Me.lblNounyuRm.Name = "lblNounyuRm"
        Me.lblNounyuRm.Size = New System.Drawing.Size(147, 13)
        Me.lblNounyuRm.TabIndex = 8
        Me.lblNounyuRm.Text = "納入先略名ＫＫＫＫＱ"
        '
        'lblKenmeiTitle
        '
        Me.lblKenmeiTitle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.lblKenmeiTitle.Location = New System.Drawing.Point(8, 55)
        Me.lblKenmeiTitle.Name = "lblKenmeiTitle"
        Me.lblKenmeiTitle.Size = New System.Drawing.Size(77, 19)
        Me.lblKenmeiTitle.TabIndex = 0
        Me.lblKenmeiTitle.Text = "件名"
        Me.lblKenmeiTitle.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtNounyuCd
        '
        Me.txtNounyuCd.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtNounyuCd.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtNounyuCd.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtNounyuCd.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtNounyuCd.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtNounyuCd.Format = "Aa9#"
        Me.txtNounyuCd.HighlightText = True
        Me.txtNounyuCd.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtNounyuCd.Location = New System.Drawing.Point(85, 11)
        Me.txtNounyuCd.MaxLength = 14
        Me.txtNounyuCd.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtNounyuCd.Name = "txtNounyuCd"
        Me.txtNounyuCd.orgInvalidCdClear = True
        Me.txtNounyuCd.orgLabelNm1 = Nothing
        Me.txtNounyuCd.orgLabelNm2 = Nothing
        Me.txtNounyuCd.orgLabelRm = Me.lblNounyuRm
        Me.txtNounyuCd.orgNeedKeyDownSansyo = True
        Me.txtNounyuCd.orgNeedValidCheck = True
        Me.txtNounyuCd.orgNeedZaikoYou = False
        Me.txtNounyuCd.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtNounyuCd.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.Nounyu
        Me.txtNounyuCd.Size = New System.Drawing.Size(126, 19)
        Me.txtNounyuCd.TabIndex = 0
        Me.txtNounyuCd.Text = "12345678901234"
        '
        'TabPage3
        '
        Me.TabPage3.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.TabPage3.Controls.Add(Me.pnlTab3)
        Me.TabPage3.Location = New System.Drawing.Point(4, 23)
        Me.TabPage3.Name = "TabPage3"
        Me.TabPage3.Size = New System.Drawing.Size(832, 267)
        Me.TabPage3.TabIndex = 2
        Me.TabPage3.Text = "抜粋条件(その他)"
        Me.TabPage3.UseVisualStyleBackColor = True
        '
        'pnlTab3
        '
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm5)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm4)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd5)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd4)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm3)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm2)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd3)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm6)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd6)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd5)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd4)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd3)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd2)
        Me.pnlTab3.Controls.Add(Me.Label75)
        Me.pnlTab3.Controls.Add(Me.Label74)
        Me.pnlTab3.Controls.Add(Me.lblTokTanRm)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn1)
        Me.pnlTab3.Controls.Add(Me.lblTokBukaRm)
        Me.pnlTab3.Controls.Add(Me.txtTokSime)
        Me.pnlTab3.Controls.Add(Me.Label63)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn1)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn2)
        Me.pnlTab3.Controls.Add(Me.lblHinBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn2)
        Me.pnlTab3.Controls.Add(Me.lblTokBnrNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn3)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn3)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm5)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn4)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn4)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm4)
        Me.pnlTab3.Controls.Add(Me.txtTokskKbn5)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtHinKbn5)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm3)
        Me.pnlTab3.Controls.Add(Me.txtTokBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm2)
        Me.pnlTab3.Controls.Add(Me.txtHinBnrCd1)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm2)
        Me.pnlTab3.Controls.Add(Me.cboTokJigyou)
        Me.pnlTab3.Controls.Add(Me.lblHinKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokBukaCd)
        Me.pnlTab3.Controls.Add(Me.lblTokskKbnNm1)
        Me.pnlTab3.Controls.Add(Me.txtTokTanCd)
        Me.pnlTab3.Controls.Add(Me.Label43)
        Me.pnlTab3.Controls.Add(Me.Label38)
        Me.pnlTab3.Controls.Add(Me.Label44)
        Me.pnlTab3.Controls.Add(Me.Label39)
        Me.pnlTab3.Controls.Add(Me.Label45)
        Me.pnlTab3.Controls.Add(Me.Label40)
        Me.pnlTab3.Controls.Add(Me.Label42)
        Me.pnlTab3.Controls.Add(Me.Label41)
        Me.pnlTab3.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnlTab3.Location = New System.Drawing.Point(0, 0)
        Me.pnlTab3.Name = "pnlTab3"
        Me.pnlTab3.Size = New System.Drawing.Size(832, 267)
        Me.pnlTab3.TabIndex = 19
        '
        'lblTokBnrNm5
        '
        Me.lblTokBnrNm5.AutoSize = True
        Me.lblTokBnrNm5.Location = New System.Drawing.Point(370, 78)
        Me.lblTokBnrNm5.Name = "lblTokBnrNm5"
        Me.lblTokBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm5.TabIndex = 51
        Me.lblTokBnrNm5.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm4
        '
        Me.lblTokBnrNm4.AutoSize = True
        Me.lblTokBnrNm4.Location = New System.Drawing.Point(151, 78)
        Me.lblTokBnrNm4.Name = "lblTokBnrNm4"
        Me.lblTokBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm4.TabIndex = 52
        Me.lblTokBnrNm4.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd5
        '
        Me.txtTokBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd5.Format = "Aa9#"
        Me.txtTokBnrCd5.HighlightText = True
        Me.txtTokBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd5.Location = New System.Drawing.Point(313, 75)
        Me.txtTokBnrCd5.MaxLength = 4
        Me.txtTokBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd5.Name = "txtTokBnrCd5"
        Me.txtTokBnrCd5.orgInvalidCdClear = True
        Me.txtTokBnrCd5.orgLabelNm1 = Nothing
        Me.txtTokBnrCd5.orgLabelNm2 = Nothing
        Me.txtTokBnrCd5.orgLabelRm = Me.lblTokBnrNm5
        Me.txtTokBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd5.orgNeedValidCheck = True
        Me.txtTokBnrCd5.orgNeedZaikoYou = False
        Me.txtTokBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr5
        Me.txtTokBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd5.TabIndex = 9
        Me.txtTokBnrCd5.Text = "1234"
        '
        'txtTokBnrCd4
        '
        Me.txtTokBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd4.Format = "Aa9#"
        Me.txtTokBnrCd4.HighlightText = True
        Me.txtTokBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd4.Location = New System.Drawing.Point(93, 75)
        Me.txtTokBnrCd4.MaxLength = 4
        Me.txtTokBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd4.Name = "txtTokBnrCd4"
        Me.txtTokBnrCd4.orgInvalidCdClear = True
        Me.txtTokBnrCd4.orgLabelNm1 = Nothing
        Me.txtTokBnrCd4.orgLabelNm2 = Nothing
        Me.txtTokBnrCd4.orgLabelRm = Me.lblTokBnrNm4
        Me.txtTokBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd4.orgNeedValidCheck = True
        Me.txtTokBnrCd4.orgNeedZaikoYou = False
        Me.txtTokBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr4
        Me.txtTokBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd4.TabIndex = 8
        Me.txtTokBnrCd4.Text = "1234"
        '
        'lblTokBnrNm3
        '
        Me.lblTokBnrNm3.AutoSize = True
        Me.lblTokBnrNm3.Location = New System.Drawing.Point(593, 58)
        Me.lblTokBnrNm3.Name = "lblTokBnrNm3"
        Me.lblTokBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm3.TabIndex = 47
        Me.lblTokBnrNm3.Text = "分類名ＫＱ６７８９０"
        '
        'lblTokBnrNm2
        '
        Me.lblTokBnrNm2.AutoSize = True
        Me.lblTokBnrNm2.Location = New System.Drawing.Point(370, 58)
        Me.lblTokBnrNm2.Name = "lblTokBnrNm2"
        Me.lblTokBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm2.TabIndex = 48
        Me.lblTokBnrNm2.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokBnrCd3
        '
        Me.txtTokBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd3.Format = "Aa9#"
        Me.txtTokBnrCd3.HighlightText = True
        Me.txtTokBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd3.Location = New System.Drawing.Point(536, 55)
        Me.txtTokBnrCd3.MaxLength = 4
        Me.txtTokBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd3.Name = "txtTokBnrCd3"
        Me.txtTokBnrCd3.orgInvalidCdClear = True
        Me.txtTokBnrCd3.orgLabelNm1 = Nothing
        Me.txtTokBnrCd3.orgLabelNm2 = Nothing
        Me.txtTokBnrCd3.orgLabelRm = Me.lblTokBnrNm3
        Me.txtTokBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd3.orgNeedValidCheck = True
        Me.txtTokBnrCd3.orgNeedZaikoYou = False
        Me.txtTokBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr3
        Me.txtTokBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd3.TabIndex = 7
        Me.txtTokBnrCd3.Text = "1234"
        '
        'txtTokBnrCd2
        '
        Me.txtTokBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokBnrCd2.Format = "Aa9#"
        Me.txtTokBnrCd2.HighlightText = True
        Me.txtTokBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtTokBnrCd2.Location = New System.Drawing.Point(313, 55)
        Me.txtTokBnrCd2.MaxLength = 4
        Me.txtTokBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokBnrCd2.Name = "txtTokBnrCd2"
        Me.txtTokBnrCd2.orgInvalidCdClear = True
        Me.txtTokBnrCd2.orgLabelNm1 = Nothing
        Me.txtTokBnrCd2.orgLabelNm2 = Nothing
        Me.txtTokBnrCd2.orgLabelRm = Me.lblTokBnrNm2
        Me.txtTokBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtTokBnrCd2.orgNeedValidCheck = True
        Me.txtTokBnrCd2.orgNeedZaikoYou = False
        Me.txtTokBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtTokBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.TokskBnr2
        Me.txtTokBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtTokBnrCd2.TabIndex = 6
        Me.txtTokBnrCd2.Text = "1234"
        '
        'lblHinBnrNm6
        '
        Me.lblHinBnrNm6.AutoSize = True
        Me.lblHinBnrNm6.Location = New System.Drawing.Point(593, 228)
        Me.lblHinBnrNm6.Name = "lblHinBnrNm6"
        Me.lblHinBnrNm6.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm6.TabIndex = 44
        Me.lblHinBnrNm6.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd6
        '
        Me.txtHinBnrCd6.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinBnrCd6.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd6.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd6.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinBnrCd6.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd6.Format = "Aa9#"
        Me.txtHinBnrCd6.HighlightText = True
        Me.txtHinBnrCd6.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd6.Location = New System.Drawing.Point(536, 225)
        Me.txtHinBnrCd6.MaxLength = 4
        Me.txtHinBnrCd6.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd6.Name = "txtHinBnrCd6"
        Me.txtHinBnrCd6.orgInvalidCdClear = True
        Me.txtHinBnrCd6.orgLabelNm1 = Nothing
        Me.txtHinBnrCd6.orgLabelNm2 = Nothing
        Me.txtHinBnrCd6.orgLabelRm = Me.lblHinBnrNm6
        Me.txtHinBnrCd6.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd6.orgNeedValidCheck = True
        Me.txtHinBnrCd6.orgNeedZaikoYou = False
        Me.txtHinBnrCd6.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd6.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr6
        Me.txtHinBnrCd6.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd6.TabIndex = 26
        Me.txtHinBnrCd6.Text = "1234"
        '
        'lblHinBnrNm5
        '
        Me.lblHinBnrNm5.AutoSize = True
        Me.lblHinBnrNm5.Location = New System.Drawing.Point(370, 228)
        Me.lblHinBnrNm5.Name = "lblHinBnrNm5"
        Me.lblHinBnrNm5.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm5.TabIndex = 43
        Me.lblHinBnrNm5.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd5
        '
        Me.txtHinBnrCd5.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinBnrCd5.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd5.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd5.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinBnrCd5.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd5.Format = "Aa9#"
        Me.txtHinBnrCd5.HighlightText = True
        Me.txtHinBnrCd5.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd5.Location = New System.Drawing.Point(313, 225)
        Me.txtHinBnrCd5.MaxLength = 4
        Me.txtHinBnrCd5.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd5.Name = "txtHinBnrCd5"
        Me.txtHinBnrCd5.orgInvalidCdClear = True
        Me.txtHinBnrCd5.orgLabelNm1 = Nothing
        Me.txtHinBnrCd5.orgLabelNm2 = Nothing
        Me.txtHinBnrCd5.orgLabelRm = Me.lblHinBnrNm5
        Me.txtHinBnrCd5.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd5.orgNeedValidCheck = True
        Me.txtHinBnrCd5.orgNeedZaikoYou = False
        Me.txtHinBnrCd5.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd5.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr5
        Me.txtHinBnrCd5.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd5.TabIndex = 25
        Me.txtHinBnrCd5.Text = "1234"
        '
        'lblHinBnrNm4
        '
        Me.lblHinBnrNm4.AutoSize = True
        Me.lblHinBnrNm4.Location = New System.Drawing.Point(151, 228)
        Me.lblHinBnrNm4.Name = "lblHinBnrNm4"
        Me.lblHinBnrNm4.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm4.TabIndex = 42
        Me.lblHinBnrNm4.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd4
        '
        Me.txtHinBnrCd4.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinBnrCd4.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd4.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd4.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinBnrCd4.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd4.Format = "Aa9#"
        Me.txtHinBnrCd4.HighlightText = True
        Me.txtHinBnrCd4.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd4.Location = New System.Drawing.Point(93, 225)
        Me.txtHinBnrCd4.MaxLength = 4
        Me.txtHinBnrCd4.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd4.Name = "txtHinBnrCd4"
        Me.txtHinBnrCd4.orgInvalidCdClear = True
        Me.txtHinBnrCd4.orgLabelNm1 = Nothing
        Me.txtHinBnrCd4.orgLabelNm2 = Nothing
        Me.txtHinBnrCd4.orgLabelRm = Me.lblHinBnrNm4
        Me.txtHinBnrCd4.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd4.orgNeedValidCheck = True
        Me.txtHinBnrCd4.orgNeedZaikoYou = False
        Me.txtHinBnrCd4.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd4.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr4
        Me.txtHinBnrCd4.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd4.TabIndex = 24
        Me.txtHinBnrCd4.Text = "1234"
        '
        'lblHinBnrNm3
        '
        Me.lblHinBnrNm3.AutoSize = True
        Me.lblHinBnrNm3.Location = New System.Drawing.Point(593, 209)
        Me.lblHinBnrNm3.Name = "lblHinBnrNm3"
        Me.lblHinBnrNm3.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm3.TabIndex = 25
        Me.lblHinBnrNm3.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd3
        '
        Me.txtHinBnrCd3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinBnrCd3.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd3.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinBnrCd3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd3.Format = "Aa9#"
        Me.txtHinBnrCd3.HighlightText = True
        Me.txtHinBnrCd3.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd3.Location = New System.Drawing.Point(536, 206)
        Me.txtHinBnrCd3.MaxLength = 4
        Me.txtHinBnrCd3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd3.Name = "txtHinBnrCd3"
        Me.txtHinBnrCd3.orgInvalidCdClear = True
        Me.txtHinBnrCd3.orgLabelNm1 = Nothing
        Me.txtHinBnrCd3.orgLabelNm2 = Nothing
        Me.txtHinBnrCd3.orgLabelRm = Me.lblHinBnrNm3
        Me.txtHinBnrCd3.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd3.orgNeedValidCheck = True
        Me.txtHinBnrCd3.orgNeedZaikoYou = False
        Me.txtHinBnrCd3.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd3.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr3
        Me.txtHinBnrCd3.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd3.TabIndex = 23
        Me.txtHinBnrCd3.Text = "1234"
        '
        'lblHinBnrNm2
        '
        Me.lblHinBnrNm2.AutoSize = True
        Me.lblHinBnrNm2.Location = New System.Drawing.Point(370, 209)
        Me.lblHinBnrNm2.Name = "lblHinBnrNm2"
        Me.lblHinBnrNm2.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm2.TabIndex = 24
        Me.lblHinBnrNm2.Text = "商品分類名１２３４５"
        '
        'txtHinBnrCd2
        '
        Me.txtHinBnrCd2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinBnrCd2.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtHinBnrCd2.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtHinBnrCd2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinBnrCd2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinBnrCd2.Format = "Aa9#"
        Me.txtHinBnrCd2.HighlightText = True
        Me.txtHinBnrCd2.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtHinBnrCd2.Location = New System.Drawing.Point(313, 206)
        Me.txtHinBnrCd2.MaxLength = 4
        Me.txtHinBnrCd2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinBnrCd2.Name = "txtHinBnrCd2"
        Me.txtHinBnrCd2.orgInvalidCdClear = True
        Me.txtHinBnrCd2.orgLabelNm1 = Nothing
        Me.txtHinBnrCd2.orgLabelNm2 = Nothing
        Me.txtHinBnrCd2.orgLabelRm = Me.lblHinBnrNm2
        Me.txtHinBnrCd2.orgNeedKeyDownSansyo = True
        Me.txtHinBnrCd2.orgNeedValidCheck = True
        Me.txtHinBnrCd2.orgNeedZaikoYou = False
        Me.txtHinBnrCd2.orgSiyoFlg = FK02.FK02Siyokbn.SiyoAll
        Me.txtHinBnrCd2.orgTargetMaster = Ctl_GcCdBox.CdBoxMstType.HinBnr2
        Me.txtHinBnrCd2.Size = New System.Drawing.Size(55, 19)
        Me.txtHinBnrCd2.TabIndex = 22
        Me.txtHinBnrCd2.Text = "1234"
        '
        'Label75
        '
        Me.Label75.AutoSize = True
        Me.Label75.Location = New System.Drawing.Point(12, 167)
        Me.Label75.Name = "Label75"
        Me.Label75.Size = New System.Drawing.Size(105, 13)
        Me.Label75.TabIndex = 18
        Me.Label75.Text = "商品マスタ条件"
        Me.Label75.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'Label74
        '
        Me.Label74.AutoSize = True
        Me.Label74.Location = New System.Drawing.Point(12, 18)
        Me.Label74.Name = "Label74"
        Me.Label74.Size = New System.Drawing.Size(119, 13)
        Me.Label74.TabIndex = 12
        Me.Label74.Text = "得意先マスタ条件"
        Me.Label74.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'lblTokTanRm
        '
        Me.lblTokTanRm.AutoSize = True
        Me.lblTokTanRm.Location = New System.Drawing.Point(596, 121)
        Me.lblTokTanRm.Name = "lblTokTanRm"
        Me.lblTokTanRm.Size = New System.Drawing.Size(63, 13)
        Me.lblTokTanRm.TabIndex = 16
        Me.lblTokTanRm.Text = "担当略名"
        '
        'txtTokskKbn1
        '
        Me.txtTokskKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokskKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTokskKbn1.BackColor = System.Drawing.Color.White
        Me.txtTokskKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokskKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtTokskKbn1.Format = "H"
        Me.txtTokskKbn1.HighlightText = True
        Me.txtTokskKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn1.Location = New System.Drawing.Point(177, 33)
        Me.txtTokskKbn1.MaxLength = 1
        Me.txtTokskKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn1.Name = "txtTokskKbn1"
        Me.txtTokskKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn1.TabIndex = 0
        '
        'lblTokBukaRm
        '
        Me.lblTokBukaRm.AutoSize = True
        Me.lblTokBukaRm.Location = New System.Drawing.Point(370, 121)
        Me.lblTokBukaRm.Name = "lblTokBukaRm"
        Me.lblTokBukaRm.Size = New System.Drawing.Size(77, 13)
        Me.lblTokBukaRm.TabIndex = 17
        Me.lblTokBukaRm.Text = "部課略名Ｑ"
        '
        'txtTokSime
        '
        Me.txtTokSime.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokSime.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTokSime.AllowSpace = GrapeCity.Win.Editors.AllowSpace.No
        Me.txtTokSime.BackColor = System.Drawing.Color.White
        Me.txtTokSime.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtTokSime.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokSime.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokSime.ForeColor = System.Drawing.Color.Black
        Me.txtTokSime.Format = "9"
        Me.txtTokSime.HighlightText = True
        Me.txtTokSime.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokSime.Location = New System.Drawing.Point(93, 96)
        Me.txtTokSime.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokSime.Name = "txtTokSime"
        Me.txtTokSime.Size = New System.Drawing.Size(28, 19)
        Me.txtTokSime.TabIndex = 10
        Me.txtTokSime.Text = "99"
        '
        'Label63
        '
        Me.Label63.AutoSize = True
        Me.Label63.Location = New System.Drawing.Point(119, 99)
        Me.Label63.Name = "Label63"
        Me.Label63.Size = New System.Drawing.Size(161, 13)
        Me.Label63.TabIndex = 12
        Me.Label63.Text = "(月末=99、都度請求=0）"
        Me.Label63.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtHinKbn1
        '
        Me.txtHinKbn1.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinKbn1.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtHinKbn1.BackColor = System.Drawing.Color.White
        Me.txtHinKbn1.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn1.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinKbn1.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn1.ForeColor = System.Drawing.Color.Black
        Me.txtHinKbn1.Format = "H"
        Me.txtHinKbn1.HighlightText = True
        Me.txtHinKbn1.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn1.Location = New System.Drawing.Point(177, 182)
        Me.txtHinKbn1.MaxLength = 1
        Me.txtHinKbn1.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn1.Name = "txtHinKbn1"
        Me.txtHinKbn1.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn1.TabIndex = 16
        '
        'txtTokskKbn2
        '
        Me.txtTokskKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokskKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTokskKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokskKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn2.Format = "H"
        Me.txtTokskKbn2.HighlightText = True
        Me.txtTokskKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn2.Location = New System.Drawing.Point(287, 33)
        Me.txtTokskKbn2.MaxLength = 1
        Me.txtTokskKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn2.Name = "txtTokskKbn2"
        Me.txtTokskKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn2.TabIndex = 1
        '
        'lblHinBnrNm1
        '
        Me.lblHinBnrNm1.AutoSize = True
        Me.lblHinBnrNm1.Location = New System.Drawing.Point(151, 209)
        Me.lblHinBnrNm1.Name = "lblHinBnrNm1"
        Me.lblHinBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblHinBnrNm1.TabIndex = 12
        Me.lblHinBnrNm1.Text = "商品分類名１２３４５"
        '
        'txtHinKbn2
        '
        Me.txtHinKbn2.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinKbn2.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtHinKbn2.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn2.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinKbn2.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn2.Format = "H"
        Me.txtHinKbn2.HighlightText = True
        Me.txtHinKbn2.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn2.Location = New System.Drawing.Point(287, 182)
        Me.txtHinKbn2.MaxLength = 1
        Me.txtHinKbn2.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn2.Name = "txtHinKbn2"
        Me.txtHinKbn2.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn2.TabIndex = 17
        '
        'lblTokBnrNm1
        '
        Me.lblTokBnrNm1.AutoSize = True
        Me.lblTokBnrNm1.Location = New System.Drawing.Point(151, 58)
        Me.lblTokBnrNm1.Name = "lblTokBnrNm1"
        Me.lblTokBnrNm1.Size = New System.Drawing.Size(147, 13)
        Me.lblTokBnrNm1.TabIndex = 12
        Me.lblTokBnrNm1.Text = "分類名ＫＱ６７８９０"
        '
        'txtTokskKbn3
        '
        Me.txtTokskKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtTokskKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtTokskKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtTokskKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtTokskKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtTokskKbn3.Format = "H"
        Me.txtTokskKbn3.HighlightText = True
        Me.txtTokskKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtTokskKbn3.Location = New System.Drawing.Point(401, 33)
        Me.txtTokskKbn3.MaxLength = 1
        Me.txtTokskKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtTokskKbn3.Name = "txtTokskKbn3"
        Me.txtTokskKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtTokskKbn3.TabIndex = 2
        '
        'lblHinKbnNm5
        '
        Me.lblHinKbnNm5.AutoSize = True
        Me.lblHinKbnNm5.Location = New System.Drawing.Point(559, 185)
        Me.lblHinKbnNm5.Name = "lblHinKbnNm5"
        Me.lblHinKbnNm5.Size = New System.Drawing.Size(77, 13)
        Me.lblHinKbnNm5.TabIndex = 9
        Me.lblHinKbnNm5.Text = "ＫＫＫＫＱ"
        '
        'txtHinKbn3
        '
        Me.txtHinKbn3.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Delete
        Me.txtHinKbn3.AcceptsTabChar = GrapeCity.Win.Editors.TabCharMode.Add
        Me.txtHinKbn3.ContentAlignment = System.Drawing.ContentAlignment.MiddleCenter
        Me.txtHinKbn3.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.Click
        Me.txtHinKbn3.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
        Me.txtHinKbn3.Format = "H"
        Me.txtHinKbn3.HighlightText = True
        Me.txtHinKbn3.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtHinKbn3.Location = New System.Drawing.Point(401, 182)
        Me.txtHinKbn3.MaxLength = 1
        Me.txtHinKbn3.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtHinKbn3.Name = "txtHinKbn3"
        Me.txtHinKbn3.Size = New System.Drawing.Size(20, 19)
        Me.txtHinKbn3.TabIndex = 18
        '
        'lblTokskKbnNm5
        '
        Me.lblTokskKbnNm5.AutoSize = True
        Me.lblTokskKbnNm5.Location = New System.Drawing.Point(559, 36)
        Me.lblTokskKbnNm5.Name = "lblTokskKbnNm5"
    End Sub

End Class
