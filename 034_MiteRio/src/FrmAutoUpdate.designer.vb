<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAutoUpdate
    Inherits System.Windows.Forms.Form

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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAutoUpdate))
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.pnl1 = New System.Windows.Forms.Panel()
        Me.txtPassword = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtPcNm = New MiteRio.Ctl_GcColorText(Me.components)
        Me.txtSrcDir = New MiteRio.Ctl_GcColorText(Me.components)
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.btnSansyo = New System.Windows.Forms.Button()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.btnOK = New System.Windows.Forms.Button()
        Me.pnl1.SuspendLayout()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtPcNm, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.txtSrcDir, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'btnCancel
        '
        Me.btnCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.ForeColor = System.Drawing.Color.White
        Me.btnCancel.Location = New System.Drawing.Point(564, 167)
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.Size = New System.Drawing.Size(110, 28)
        Me.btnCancel.TabIndex = 2
        Me.btnCancel.Text = "ｷｬﾝｾﾙ(Esc)"
        Me.btnCancel.UseVisualStyleBackColor = False
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.txtPassword)
        Me.pnl1.Controls.Add(Me.txtPcNm)
        Me.pnl1.Controls.Add(Me.txtSrcDir)
        Me.pnl1.Controls.Add(Me.Label2)
        Me.pnl1.Controls.Add(Me.Label1)
        Me.pnl1.Controls.Add(Me.Label3)
        Me.pnl1.Controls.Add(Me.Label6)
        Me.pnl1.Controls.Add(Me.btnSansyo)
        Me.pnl1.Location = New System.Drawing.Point(4, 1)
        Me.pnl1.Name = "pnl1"
        Me.pnl1.Size = New System.Drawing.Size(670, 160)
        Me.pnl1.TabIndex = 0
        '
        'txtPassword
        '
        Me.txtPassword.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPassword.AllowSpace = GrapeCity.Win.Editors.AllowSpace.None
        Me.txtPassword.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPassword.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPassword.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPassword.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPassword.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPassword.HighlightText = True
        Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPassword.Location = New System.Drawing.Point(13, 138)
        Me.txtPassword.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPassword.Name = "txtPassword"
        Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
        Me.txtPassword.Size = New System.Drawing.Size(183, 19)
        Me.txtPassword.TabIndex = 3
        '
        'txtPcNm
        '
        Me.txtPcNm.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtPcNm.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtPcNm.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtPcNm.DisabledForeColor = System.Drawing.Color.Black
        Me.txtPcNm.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtPcNm.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtPcNm.HighlightText = True
        Me.txtPcNm.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtPcNm.Location = New System.Drawing.Point(12, 24)
        Me.txtPcNm.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtPcNm.Name = "txtPcNm"
        Me.txtPcNm.Size = New System.Drawing.Size(183, 19)
        Me.txtPcNm.TabIndex = 0
        '
        'txtSrcDir
        '
        Me.txtSrcDir.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSrcDir.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSrcDir.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(150, Byte), Integer))
        Me.txtSrcDir.DisabledForeColor = System.Drawing.Color.Black
        Me.txtSrcDir.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtSrcDir.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Flat
        Me.txtSrcDir.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.0!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.txtSrcDir.HighlightText = True
        Me.txtSrcDir.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.txtSrcDir.Location = New System.Drawing.Point(12, 84)
        Me.txtSrcDir.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Byte
        Me.txtSrcDir.Name = "txtSrcDir"
        Me.GcShortcut1.SetShortcuts(Me.txtSrcDir, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.F2}, New Object() {Me.txtSrcDir}, New String() {"ShortcutClear"}))
        Me.txtSrcDir.Size = New System.Drawing.Size(562, 19)
        Me.txtSrcDir.TabIndex = 1
        '
        'Label2
        '
        Me.Label2.AutoSize = True
        Me.Label2.Location = New System.Drawing.Point(9, 68)
        Me.Label2.Name = "Label2"
        Me.Label2.Size = New System.Drawing.Size(434, 13)
        Me.Label2.TabIndex = 4
        Me.Label2.Text = "(Binではありません。Binの１つ上のフォルダを指定してください）"
        '
        'Label1
        '
        Me.Label1.AutoSize = True
        Me.Label1.Location = New System.Drawing.Point(9, 52)
        Me.Label1.Name = "Label1"
        Me.Label1.Size = New System.Drawing.Size(371, 13)
        Me.Label1.TabIndex = 4
        Me.Label1.Text = "コピー元のふくろう販売管理フォルダを指定してください"
        '
        'Label3
        '
        Me.Label3.AutoSize = True
        Me.Label3.Location = New System.Drawing.Point(9, 122)
        Me.Label3.Name = "Label3"
        Me.Label3.Size = New System.Drawing.Size(497, 13)
        Me.Label3.TabIndex = 4
        Me.Label3.Text = "OKボタンをクリックして設定を更新する場合はパスワードを入力してください"
        '
        'Label6
        '
        Me.Label6.AutoSize = True
        Me.Label6.Location = New System.Drawing.Point(8, 8)
        Me.Label6.Name = "Label6"
        Me.Label6.Size = New System.Drawing.Size(567, 13)
        Me.Label6.TabIndex = 4
        Me.Label6.Text = "コピー元のPC名を指定してください（コピー元と同じ端末の場合はコピーを行いません）"
        '
        'btnSansyo
        '
        Me.btnSansyo.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnSansyo.ForeColor = System.Drawing.Color.White
        Me.btnSansyo.Location = New System.Drawing.Point(580, 80)
        Me.btnSansyo.Name = "btnSansyo"
        Me.btnSansyo.Size = New System.Drawing.Size(83, 24)
        Me.btnSansyo.TabIndex = 2
        Me.btnSansyo.TabStop = False
        Me.btnSansyo.Text = "参照(&S)"
        Me.btnSansyo.UseVisualStyleBackColor = False
        '
        'btnOK
        '
        Me.btnOK.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
        Me.btnOK.ForeColor = System.Drawing.Color.White
        Me.btnOK.Location = New System.Drawing.Point(448, 167)
        Me.btnOK.Name = "btnOK"
        Me.btnOK.Size = New System.Drawing.Size(110, 28)
        Me.btnOK.TabIndex = 1
        Me.btnOK.Text = "OK(F5)"
        Me.btnOK.UseVisualStyleBackColor = False
        '
        'frmAutoUpdate
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
        Me.ClientSize = New System.Drawing.Size(683, 202)
        Me.Controls.Add(Me.pnl1)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.btnCancel)
        Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAutoUpdate"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
        Me.Text = "自動更新設定"
        Me.pnl1.ResumeLayout(False)
        Me.pnl1.PerformLayout()
        CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtPcNm, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.txtSrcDir, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents pnl1 As System.Windows.Forms.Panel
    Friend WithEvents txtSrcDir As Ctl_GcColorText
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents txtPcNm As Ctl_GcColorText
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents btnSansyo As System.Windows.Forms.Button
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents txtPassword As Ctl_GcColorText
    Friend WithEvents Label3 As System.Windows.Forms.Label

End Class
