<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_BI01_001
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
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.Label1 = New System.Windows.Forms.Label
        Me.Label6 = New System.Windows.Forms.Label
        Me.Label3 = New System.Windows.Forms.Label
        Me.txtDenYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtDenYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.btnSansyo = New System.Windows.Forms.Button
        Me.txtDirNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label16 = New System.Windows.Forms.Label
        Me.Panel3 = New System.Windows.Forms.Panel
        Me.chkUri = New MiteRio.Ctl_ColorCheck
        Me.panel1 = New System.Windows.Forms.Panel
        Me.chkZai = New MiteRio.Ctl_ColorCheck
        Me.txtZaiYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtZaiYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label5 = New System.Windows.Forms.Label
        Me.Label7 = New System.Windows.Forms.Label
        Me.chkKai = New MiteRio.Ctl_ColorCheck
        Me.txtKaiYmdTo = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.txtKaiYmdFr = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.Label2 = New System.Windows.Forms.Label
        Me.Label4 = New System.Windows.Forms.Label
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtDirNm, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.panel1.SuspendLayout()
        CType(Me.txtZaiYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtZaiYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaiYmdTo, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtKaiYmdFr, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 379)
        Me.pnlFoot.TabIndex = 1
        '
        'btnF5
        '
        Me.btnF5.Text = ""
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 13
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
        Me.btnF10.TabIndex = 12
        Me.btnF10.Text = "ｴｸｽﾎﾟｰﾄ"
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.TabIndex = 0
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "BIデータエクスポート"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.panel1)
        Me.pnl1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.pnl1.Location = New System.Drawing.Point(0, 34)
        Me.pnl1.Size = New System.Drawing.Size(792, 345)
        Me.pnl1.TabIndex = 0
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
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(320, 71)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(21, 13)
        Me.Label6.TabIndex = 0
        Me.Label6.Text = "～"
        '
        'Label3
        '
        Me.Label3.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label3.Location = New System.Drawing.Point(67, 68)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(149, 19)
        Me.Label3.TabIndex = 0
        Me.Label3.Text = "売上日/納期"
        Me.Label3.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtDenYmdFr
        '
        Me.txtDenYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtDenYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtDenYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdFr.Location = New System.Drawing.Point(215, 68)
        Me.txtDenYmdFr.Name = "txtDenYmdFr"
        Me.txtDenYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtDenYmdFr.orgMaxValue = "9999/12/31"
        Me.txtDenYmdFr.orgMinValue = "0001/01/01"
        Me.txtDenYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtDenYmdFr.Spin.AllowSpin = False
        Me.txtDenYmdFr.TabIndex = 1
        Me.txtDenYmdFr.Value = New Date(2010, 7, 9, 9, 30, 51, 0)
        '
        'txtDenYmdTo
        '
        Me.txtDenYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtDenYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDenYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDenYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtDenYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtDenYmdTo.Location = New System.Drawing.Point(347, 68)
        Me.txtDenYmdTo.Name = "txtDenYmdTo"
        Me.txtDenYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtDenYmdTo.orgMaxValue = "9999/12/31"
        Me.txtDenYmdTo.orgMinValue = "0001/01/01"
        Me.txtDenYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtDenYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtDenYmdTo.Spin.AllowSpin = False
        Me.txtDenYmdTo.TabIndex = 2
        Me.txtDenYmdTo.Value = New Date(2010, 7, 9, 9, 30, 50, 0)
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(641, 296)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(72, 26)
        Me.btnSansyo.TabIndex = 11
        Me.btnSansyo.Text = "参照(&F)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'txtDirNm
        '
        Me.txtDirNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtDirNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtDirNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
        Me.txtDirNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtDirNm.HighlightText = True
        Me.txtDirNm.Location = New System.Drawing.Point(143, 300)
        Me.txtDirNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Character
        Me.txtDirNm.Name = "txtDirNm"
        Me.txtDirNm.Size = New System.Drawing.Size(494, 19)
        Me.txtDirNm.TabIndex = 10
        '
        'Label16
        '
        Me.Label16.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label16.Location = New System.Drawing.Point(33, 300)
        Me.Label16.Name = "Label16"
        Me.Label16.Size = New System.Drawing.Size(110, 19)
        Me.Label16.TabIndex = 48
        Me.Label16.Text = "出力先フォルダ"
        Me.Label16.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Panel3
        '
        Me.Panel3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Panel3.Location = New System.Drawing.Point(33, 291)
        Me.Panel3.Name = "Panel3"
        Me.Panel3.Size = New System.Drawing.Size(707, 1)
        Me.Panel3.TabIndex = 63
        '
        'chkUri
        '
        Me.chkUri.AutoSize = True
        Me.chkUri.Location = New System.Drawing.Point(34, 36)
        Me.chkUri.Name = "chkUri"
        Me.chkUri.Size = New System.Drawing.Size(208, 17)
        Me.chkUri.TabIndex = 0
        Me.chkUri.Text = "売上推移表、分析表用データ"
        Me.chkUri.UseVisualStyleBackColor = True
        '
        'panel1
        '
        Me.panel1.Controls.Add(Me.chkZai)
        Me.panel1.Controls.Add(Me.txtZaiYmdTo)
        Me.panel1.Controls.Add(Me.txtZaiYmdFr)
        Me.panel1.Controls.Add(Me.Label5)
        Me.panel1.Controls.Add(Me.Label7)
        Me.panel1.Controls.Add(Me.chkKai)
        Me.panel1.Controls.Add(Me.txtKaiYmdTo)
        Me.panel1.Controls.Add(Me.txtKaiYmdFr)
        Me.panel1.Controls.Add(Me.Label2)
        Me.panel1.Controls.Add(Me.Label4)
        Me.panel1.Controls.Add(Me.chkUri)
        Me.panel1.Controls.Add(Me.Panel3)
        Me.panel1.Controls.Add(Me.Label16)
        Me.panel1.Controls.Add(Me.txtDirNm)
        Me.panel1.Controls.Add(Me.btnSansyo)
        Me.panel1.Controls.Add(Me.txtDenYmdTo)
        Me.panel1.Controls.Add(Me.txtDenYmdFr)
        Me.panel1.Controls.Add(Me.Label3)
        Me.panel1.Controls.Add(Me.Label6)
        Me.panel1.Controls.Add(Me.Label1)
        Me.panel1.Dock = System.Windows.Forms.DockStyle.Fill
        Me.panel1.Location = New System.Drawing.Point(0, 0)
        Me.panel1.Name = "panel1"
        Me.panel1.Size = New System.Drawing.Size(788, 341)
        Me.panel1.TabIndex = 0
        '
        'chkZai
        '
        Me.chkZai.AutoSize = True
        Me.chkZai.Location = New System.Drawing.Point(34, 216)
        Me.chkZai.Name = "chkZai"
        Me.chkZai.Size = New System.Drawing.Size(152, 17)
        Me.chkZai.TabIndex = 6
        Me.chkZai.Text = "在庫分析表用データ"
        Me.chkZai.UseVisualStyleBackColor = True
        '
        'txtZaiYmdTo
        '
        Me.txtZaiYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtZaiYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtZaiYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZaiYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtZaiYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZaiYmdTo.Location = New System.Drawing.Point(347, 248)
        Me.txtZaiYmdTo.Name = "txtZaiYmdTo"
        Me.txtZaiYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtZaiYmdTo.orgMaxValue = "9999/12/31"
        Me.txtZaiYmdTo.orgMinValue = "0001/01/01"
        Me.txtZaiYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZaiYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtZaiYmdTo.Spin.AllowSpin = False
        Me.txtZaiYmdTo.TabIndex = 8
        Me.txtZaiYmdTo.Value = New Date(2010, 7, 9, 9, 30, 50, 0)
        '
        'txtZaiYmdFr
        '
        Me.txtZaiYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtZaiYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtZaiYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtZaiYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtZaiYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtZaiYmdFr.Location = New System.Drawing.Point(215, 248)
        Me.txtZaiYmdFr.Name = "txtZaiYmdFr"
        Me.txtZaiYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtZaiYmdFr.orgMaxValue = "9999/12/31"
        Me.txtZaiYmdFr.orgMinValue = "0001/01/01"
        Me.txtZaiYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtZaiYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtZaiYmdFr.Spin.AllowSpin = False
        Me.txtZaiYmdFr.TabIndex = 7
        Me.txtZaiYmdFr.Value = New Date(2010, 7, 9, 9, 30, 51, 0)
        '
        'Label5
        '
        Me.Label5.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label5.Location = New System.Drawing.Point(67, 248)
        Me.Label5.Name = "Label5"
        Me.Label5.Size = New System.Drawing.Size(149, 19)
        Me.Label5.TabIndex = 71
        Me.Label5.Text = "期間"
        Me.Label5.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label7
        '
        Me.Label7.AutoSize = True
        Me.Label7.Location = New System.Drawing.Point(320, 251)
        Me.Label7.Name = "Label7"
        Me.Label7.Size = New System.Drawing.Size(21, 13)
        Me.Label7.TabIndex = 72
        Me.Label7.Text = "～"
        '
        'chkKai
        '
        Me.chkKai.AutoSize = True
        Me.chkKai.Location = New System.Drawing.Point(34, 128)
        Me.chkKai.Name = "chkKai"
        Me.chkKai.Size = New System.Drawing.Size(208, 17)
        Me.chkKai.TabIndex = 3
        Me.chkKai.Text = "回収・支払予定確認用データ"
        Me.chkKai.UseVisualStyleBackColor = True
        '
        'txtKaiYmdTo
        '
        Me.txtKaiYmdTo.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtKaiYmdTo.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaiYmdTo.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaiYmdTo.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtKaiYmdTo.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaiYmdTo.Location = New System.Drawing.Point(347, 160)
        Me.txtKaiYmdTo.Name = "txtKaiYmdTo"
        Me.txtKaiYmdTo.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtKaiYmdTo.orgMaxValue = "9999/12/31"
        Me.txtKaiYmdTo.orgMinValue = "0001/01/01"
        Me.txtKaiYmdTo.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKaiYmdTo.Size = New System.Drawing.Size(97, 19)
        Me.txtKaiYmdTo.Spin.AllowSpin = False
        Me.txtKaiYmdTo.TabIndex = 5
        Me.txtKaiYmdTo.Value = New Date(2010, 7, 9, 9, 30, 50, 0)
        '
        'txtKaiYmdFr
        '
        Me.txtKaiYmdFr.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Auto
        Me.txtKaiYmdFr.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtKaiYmdFr.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtKaiYmdFr.HighlightText = GrapeCity.Win.Editors.HighlightText.Always
        Me.txtKaiYmdFr.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtKaiYmdFr.Location = New System.Drawing.Point(215, 160)
        Me.txtKaiYmdFr.Name = "txtKaiYmdFr"
        Me.txtKaiYmdFr.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ClearError
        Me.txtKaiYmdFr.orgMaxValue = "9999/12/31"
        Me.txtKaiYmdFr.orgMinValue = "0001/01/01"
        Me.txtKaiYmdFr.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtKaiYmdFr.Size = New System.Drawing.Size(99, 19)
        Me.txtKaiYmdFr.Spin.AllowSpin = False
        Me.txtKaiYmdFr.TabIndex = 4
        Me.txtKaiYmdFr.Value = New Date(2010, 7, 9, 9, 30, 51, 0)
        '
        'Label2
        '
        Me.Label2.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
        Me.Label2.Location = New System.Drawing.Point(67, 160)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(149, 19)
        Me.Label2.TabIndex = 66
        Me.Label2.Text = "回収/支払予定日"
        Me.Label2.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'Label4
        '
        Me.Label4.AutoSize = True
        Me.Label4.Location = New System.Drawing.Point(320, 163)
        Me.Label4.Name = "Label4"
        Me.Label4.Size = New System.Drawing.Size(21, 13)
        Me.Label4.TabIndex = 67
        Me.Label4.Text = "～"
        '
        'FRM_BI01_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.ClientSize = New System.Drawing.Size(792, 421)
        Me.Name = "FRM_BI01_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.Manual
        Me.Text = "FRM_BI01_001"
        Me.pnlFoot.ResumeLayout(False)
        Me.pnlTitle.ResumeLayout(False)
        Me.pnl1.ResumeLayout(False)
        CType(Me.txtDenYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDenYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtDirNm, System.ComponentModel.ISupportInitialize).EndInit()
        Me.panel1.ResumeLayout(False)
        Me.panel1.PerformLayout()
        CType(Me.txtZaiYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtZaiYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaiYmdTo, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtKaiYmdFr, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents panel1 As System.Windows.Forms.Panel
    Friend WithEvents chkZai As Ctl_ColorCheck
    Friend WithEvents txtZaiYmdTo As Ctl_GcColorDate
    Friend WithEvents txtZaiYmdFr As Ctl_GcColorDate
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents chkKai As Ctl_ColorCheck
    Friend WithEvents txtKaiYmdTo As Ctl_GcColorDate
    Friend WithEvents txtKaiYmdFr As Ctl_GcColorDate
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chkUri As Ctl_ColorCheck
    Friend WithEvents Panel3 As System.Windows.Forms.Panel
    Friend WithEvents Label16 As System.Windows.Forms.Label
    Friend WithEvents txtDirNm As MiteRio.Ctl_GcColorText
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents txtDenYmdTo As MiteRio.Ctl_GcColorDate
    Friend WithEvents txtDenYmdFr As MiteRio.Ctl_GcColorDate
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
End Class
