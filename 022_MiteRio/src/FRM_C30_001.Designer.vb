<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_C30_001
    Inherits FRM_COM01_001

    'Windows フォーム デザイナーで必要です。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.lblDelSetlYmd = New System.Windows.Forms.Label()
        Me.txtDelSetlYmd = New Ctl_GcColorDate()
        Me.grpDenpyo = New System.Windows.Forms.GroupBox()
        Me.pnl1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblDelSetlYmd
        '
        Me.lblDelSetlYmd.Location = New System.Drawing.Point(24, 24)
        Me.lblDelSetlYmd.Name = "lblDelSetlYmd"
        Me.lblDelSetlYmd.Size = New System.Drawing.Size(96, 22)
        Me.lblDelSetlYmd.Text = "削除基準日"
        Me.lblDelSetlYmd.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'txtDelSetlYmd
        '
        Me.txtDelSetlYmd.Location = New System.Drawing.Point(124, 24)
        Me.txtDelSetlYmd.Name = "txtDelSetlYmd"
        Me.txtDelSetlYmd.Size = New System.Drawing.Size(120, 22)
        Me.txtDelSetlYmd.TabIndex = 0
        '
        'grpDenpyo
        '
        Me.grpDenpyo.Location = New System.Drawing.Point(24, 64)
        Me.grpDenpyo.Name = "grpDenpyo"
        Me.grpDenpyo.Size = New System.Drawing.Size(460, 112)
        Me.grpDenpyo.TabIndex = 1
        Me.grpDenpyo.Text = "削除する伝票"
        '
        'pnl1
        '
        Me.pnl1.Controls.Add(Me.lblDelSetlYmd)
        Me.pnl1.Controls.Add(Me.txtDelSetlYmd)
        Me.pnl1.Controls.Add(Me.grpDenpyo)
        '
        'FRM_C30_001
        '
        Me.ClientSize = New System.Drawing.Size(780, 300)
        Me.Name = "FRM_C30_001"
        Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterScreen
        Me.Text = "データ削除"
        Me.pnl1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblDelSetlYmd As System.Windows.Forms.Label
    Friend WithEvents txtDelSetlYmd As Ctl_GcColorDate
    Friend WithEvents grpDenpyo As System.Windows.Forms.GroupBox
End Class
