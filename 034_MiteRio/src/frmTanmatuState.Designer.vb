<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmTanmatuState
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
Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmTanmatuState))
Me.spdMain = New FarPoint.Win.Spread.FpSpread()
Me.spdMain_Sheet1 = New FarPoint.Win.Spread.SheetView()
Me.btnKaihou = New System.Windows.Forms.Button()
Me.btnClose = New System.Windows.Forms.Button()
Me.btnRefresh = New System.Windows.Forms.Button()
Me.lblYukoCL = New System.Windows.Forms.Label()
Me.lblActiveCL = New System.Windows.Forms.Label()
Me.lstPg = New System.Windows.Forms.ListBox()
Me.Label1 = New System.Windows.Forms.Label()
Me.pnlLicence = New System.Windows.Forms.Panel()
Me.btnKobetuClear = New System.Windows.Forms.Button()
Me.pnlKaiho = New System.Windows.Forms.Panel()
Me.btnKaihoCancel = New System.Windows.Forms.Button()
Me.btnStart = New System.Windows.Forms.Button()
Me.txtPassword = New MiteRio.Ctl_GcColorText(Me.components)
Me.Label4 = New System.Windows.Forms.Label()
Me.Label3 = New System.Windows.Forms.Label()
Me.Label2 = New System.Windows.Forms.Label()
Me.pnlKobetuClear = New System.Windows.Forms.Panel()
Me.btnKobetuCancel = New System.Windows.Forms.Button()
Me.Label8 = New System.Windows.Forms.Label()
Me.btnKobetuStart = New System.Windows.Forms.Button()
Me.Label7 = New System.Windows.Forms.Label()
Me.txtKobetuPassword = New MiteRio.Ctl_GcColorText(Me.components)
Me.txtPgId = New MiteRio.Ctl_GcColorText(Me.components)
Me.txtTanmatuID = New MiteRio.Ctl_GcColorText(Me.components)
Me.Label6 = New System.Windows.Forms.Label()
Me.Label5 = New System.Windows.Forms.Label()
Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
CType(Me.spdMain, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).BeginInit()
Me.pnlLicence.SuspendLayout()
Me.pnlKaiho.SuspendLayout()
CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).BeginInit()
Me.pnlKobetuClear.SuspendLayout()
CType(Me.txtKobetuPassword, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txtPgId, System.ComponentModel.ISupportInitialize).BeginInit()
CType(Me.txtTanmatuID, System.ComponentModel.ISupportInitialize).BeginInit()
Me.SuspendLayout()
'
'spdMain
'
Me.spdMain.AccessibleDescription = "spdMain, Sheet1, Row 0, Column 0, "
Me.spdMain.BackColor = System.Drawing.SystemColors.Control
Me.spdMain.Location = New System.Drawing.Point(7, 3)
Me.spdMain.Name = "spdMain"
Me.spdMain.RightToLeft = System.Windows.Forms.RightToLeft.No
Me.spdMain.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdMain_Sheet1})
Me.spdMain.Size = New System.Drawing.Size(727, 168)
Me.spdMain.TabIndex = 0
'
'spdMain_Sheet1
'
Me.spdMain_Sheet1.Reset()
Me.spdMain_Sheet1.SheetName = "Sheet1"
'Formula-related information has been moved to a new FarPoint.Win.Spread.CalculationEngine assembly.
Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
Me.spdMain_Sheet1.ColumnCount = 6
Me.spdMain_Sheet1.RowCount = 1
Me.spdMain_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204, Byte), Integer), CType(CType(51, Byte), Integer), CType(CType(51, Byte), Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, False, False, False, False, False, True, False, True, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
Me.spdMain_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
Me.spdMain_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "端末ライセンスID"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "稼動状況"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "コンピュータ名"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "処理会社"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "入力担当者"
Me.spdMain_Sheet1.ColumnHeader.Cells.Get(0, 5).Value = "起動日時"
Me.spdMain_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
Me.spdMain_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.ColumnHeader.Rows.Get(0).Height = 31.0!
Me.spdMain_Sheet1.Columns.Get(0).Label = "端末ライセンスID"
Me.spdMain_Sheet1.Columns.Get(0).Width = 122.0!
Me.spdMain_Sheet1.Columns.Get(1).Label = "稼動状況"
Me.spdMain_Sheet1.Columns.Get(1).Width = 74.0!
Me.spdMain_Sheet1.Columns.Get(2).Label = "コンピュータ名"
Me.spdMain_Sheet1.Columns.Get(2).Width = 137.0!
Me.spdMain_Sheet1.Columns.Get(3).Label = "処理会社"
Me.spdMain_Sheet1.Columns.Get(3).Width = 77.0!
Me.spdMain_Sheet1.Columns.Get(4).Label = "入力担当者"
Me.spdMain_Sheet1.Columns.Get(4).Width = 88.0!
Me.spdMain_Sheet1.Columns.Get(5).Label = "起動日時"
Me.spdMain_Sheet1.Columns.Get(5).Width = 167.0!
Me.spdMain_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
Me.spdMain_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
Me.spdMain_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
Me.spdMain_Sheet1.FilterBar.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.FilterBar.DefaultStyle.Parent = "FilterBarEnhanced"
Me.spdMain_Sheet1.FilterBarHeaderStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.FilterBarHeaderStyle.Parent = "RowHeaderEnhanced"
Me.spdMain_Sheet1.RowHeader.Columns.Default.Resizable = False
Me.spdMain_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.spdMain_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
Me.spdMain_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
Me.spdMain_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.[On]
Me.spdMain_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153, Byte), Integer), CType(CType(221, Byte), Integer), CType(CType(187, Byte), Integer))
Me.spdMain_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
Me.spdMain_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
Me.spdMain_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
Me.spdMain_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.[On]
'Formula-related information has been moved to a new FarPoint.Win.Spread.CalculationEngine assembly.
Me.spdMain_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
'
'btnKaihou
'
Me.btnKaihou.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnKaihou.ForeColor = System.Drawing.Color.White
Me.btnKaihou.Location = New System.Drawing.Point(431, 177)
Me.btnKaihou.Name = "btnKaihou"
Me.btnKaihou.Size = New System.Drawing.Size(182, 28)
Me.btnKaihou.TabIndex = 0
Me.btnKaihou.Text = "全端末開放(&A)"
Me.btnKaihou.UseVisualStyleBackColor = False
'
'btnClose
'
Me.btnClose.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
Me.btnClose.ForeColor = System.Drawing.Color.White
Me.btnClose.Location = New System.Drawing.Point(640, 296)
Me.btnClose.Name = "btnClose"
Me.btnClose.Size = New System.Drawing.Size(110, 28)
Me.btnClose.TabIndex = 1
Me.btnClose.Text = "閉じる"
Me.btnClose.UseVisualStyleBackColor = False
'
'btnRefresh
'
Me.btnRefresh.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnRefresh.ForeColor = System.Drawing.Color.White
Me.btnRefresh.Location = New System.Drawing.Point(619, 177)
Me.btnRefresh.Name = "btnRefresh"
Me.btnRefresh.Size = New System.Drawing.Size(114, 28)
Me.btnRefresh.TabIndex = 1
Me.btnRefresh.Text = "再表示(&R)"
Me.btnRefresh.UseVisualStyleBackColor = False
'
'lblYukoCL
'
Me.lblYukoCL.AutoSize = True
Me.lblYukoCL.Location = New System.Drawing.Point(12, 9)
Me.lblYukoCL.Name = "lblYukoCL"
Me.lblYukoCL.Size = New System.Drawing.Size(175, 13)
Me.lblYukoCL.TabIndex = 2
Me.lblYukoCL.Text = "利用可能クライアント数："
'
'lblActiveCL
'
Me.lblActiveCL.AutoSize = True
Me.lblActiveCL.Location = New System.Drawing.Point(275, 9)
Me.lblActiveCL.Name = "lblActiveCL"
Me.lblActiveCL.Size = New System.Drawing.Size(175, 13)
Me.lblActiveCL.TabIndex = 2
Me.lblActiveCL.Text = "稼働中のクライアント数："
'
'lstPg
'
Me.lstPg.FormattingEnabled = True
Me.lstPg.Location = New System.Drawing.Point(133, 177)
Me.lstPg.Name = "lstPg"
Me.lstPg.Size = New System.Drawing.Size(198, 82)
Me.lstPg.TabIndex = 3
'
'Label1
'
Me.Label1.AutoSize = True
Me.Label1.Location = New System.Drawing.Point(9, 177)
Me.Label1.Name = "Label1"
Me.Label1.Size = New System.Drawing.Size(105, 13)
Me.Label1.TabIndex = 4
Me.Label1.Text = "起動プログラム"
'
'pnlLicence
'
Me.pnlLicence.Controls.Add(Me.spdMain)
Me.pnlLicence.Controls.Add(Me.Label1)
Me.pnlLicence.Controls.Add(Me.lstPg)
Me.pnlLicence.Controls.Add(Me.btnRefresh)
Me.pnlLicence.Controls.Add(Me.btnKobetuClear)
Me.pnlLicence.Controls.Add(Me.btnKaihou)
Me.pnlLicence.Location = New System.Drawing.Point(17, 25)
Me.pnlLicence.Name = "pnlLicence"
Me.pnlLicence.Size = New System.Drawing.Size(742, 265)
Me.pnlLicence.TabIndex = 5
'
'btnKobetuClear
'
Me.btnKobetuClear.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnKobetuClear.ForeColor = System.Drawing.Color.White
Me.btnKobetuClear.Location = New System.Drawing.Point(431, 211)
Me.btnKobetuClear.Name = "btnKobetuClear"
Me.btnKobetuClear.Size = New System.Drawing.Size(182, 28)
Me.btnKobetuClear.TabIndex = 2
Me.btnKobetuClear.Text = "指定プログラムクリア(&C)"
Me.btnKobetuClear.UseVisualStyleBackColor = False
'
'pnlKaiho
'
Me.pnlKaiho.Controls.Add(Me.btnKaihoCancel)
Me.pnlKaiho.Controls.Add(Me.btnStart)
Me.pnlKaiho.Controls.Add(Me.txtPassword)
Me.pnlKaiho.Controls.Add(Me.Label4)
Me.pnlKaiho.Controls.Add(Me.Label3)
Me.pnlKaiho.Controls.Add(Me.Label2)
Me.pnlKaiho.Location = New System.Drawing.Point(12, 49)
Me.pnlKaiho.Name = "pnlKaiho"
Me.pnlKaiho.Size = New System.Drawing.Size(744, 166)
Me.pnlKaiho.TabIndex = 6
'
'btnKaihoCancel
'
Me.btnKaihoCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnKaihoCancel.ForeColor = System.Drawing.Color.White
Me.btnKaihoCancel.Location = New System.Drawing.Point(360, 102)
Me.btnKaihoCancel.Name = "btnKaihoCancel"
Me.btnKaihoCancel.Size = New System.Drawing.Size(114, 28)
Me.btnKaihoCancel.TabIndex = 5
Me.btnKaihoCancel.Text = "キャンセル"
Me.btnKaihoCancel.UseVisualStyleBackColor = False
'
'btnStart
'
Me.btnStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnStart.ForeColor = System.Drawing.Color.White
Me.btnStart.Location = New System.Drawing.Point(240, 102)
Me.btnStart.Name = "btnStart"
Me.btnStart.Size = New System.Drawing.Size(114, 28)
Me.btnStart.TabIndex = 4
Me.btnStart.Text = "実行"
Me.btnStart.UseVisualStyleBackColor = False
'
'txtPassword
'
Me.txtPassword.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disabled
Me.txtPassword.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtPassword.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
Me.txtPassword.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
Me.txtPassword.HighlightText = True
Me.txtPassword.ImeMode = System.Windows.Forms.ImeMode.Off
Me.txtPassword.Location = New System.Drawing.Point(91, 107)
Me.txtPassword.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
Me.txtPassword.Name = "txtPassword"
Me.txtPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
Me.txtPassword.Size = New System.Drawing.Size(120, 20)
Me.txtPassword.TabIndex = 3
Me.txtPassword.Text = "12345"
'
'Label4
'
Me.Label4.AutoSize = True
Me.Label4.Location = New System.Drawing.Point(29, 110)
Me.Label4.Name = "Label4"
Me.Label4.Size = New System.Drawing.Size(56, 13)
Me.Label4.TabIndex = 2
Me.Label4.Text = "ﾊﾟｽﾜｰﾄﾞ"
'
'Label3
'
Me.Label3.ForeColor = System.Drawing.Color.Red
Me.Label3.Location = New System.Drawing.Point(14, 60)
Me.Label3.Name = "Label3"
Me.Label3.Size = New System.Drawing.Size(590, 39)
Me.Label3.TabIndex = 1
Me.Label3.Text = "この処理は正しく行わなければ、システムに重大な障害を発生させる可能性があります。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "必ずシステム管理者の監督の元で行って下さい。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10)
'
'Label2
'
Me.Label2.AutoSize = True
Me.Label2.Location = New System.Drawing.Point(14, 12)
Me.Label2.Name = "Label2"
Me.Label2.Size = New System.Drawing.Size(581, 39)
Me.Label2.TabIndex = 0
Me.Label2.Text = "自端末以外の全端末のアクティブ状態をクリアします。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "停電や突然のエラーなどで正しく終了できなかった端末の情報を開放するための機能です。" & Global.Microsoft.VisualBasic.ChrW(13) & Global.Microsoft.VisualBasic.ChrW(10) & "他の端末がシステムを稼動していれば先に終了させてください。"
'
'pnlKobetuClear
'
Me.pnlKobetuClear.Controls.Add(Me.btnKobetuCancel)
Me.pnlKobetuClear.Controls.Add(Me.Label8)
Me.pnlKobetuClear.Controls.Add(Me.btnKobetuStart)
Me.pnlKobetuClear.Controls.Add(Me.Label7)
Me.pnlKobetuClear.Controls.Add(Me.txtKobetuPassword)
Me.pnlKobetuClear.Controls.Add(Me.txtPgId)
Me.pnlKobetuClear.Controls.Add(Me.txtTanmatuID)
Me.pnlKobetuClear.Controls.Add(Me.Label6)
Me.pnlKobetuClear.Controls.Add(Me.Label5)
Me.pnlKobetuClear.Location = New System.Drawing.Point(12, 218)
Me.pnlKobetuClear.Name = "pnlKobetuClear"
Me.pnlKobetuClear.Size = New System.Drawing.Size(744, 160)
Me.pnlKobetuClear.TabIndex = 7
'
'btnKobetuCancel
'
Me.btnKobetuCancel.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnKobetuCancel.ForeColor = System.Drawing.Color.White
Me.btnKobetuCancel.Location = New System.Drawing.Point(371, 109)
Me.btnKobetuCancel.Name = "btnKobetuCancel"
Me.btnKobetuCancel.Size = New System.Drawing.Size(114, 28)
Me.btnKobetuCancel.TabIndex = 4
Me.btnKobetuCancel.Text = "キャンセル"
Me.btnKobetuCancel.UseVisualStyleBackColor = False
'
'Label8
'
Me.Label8.AutoSize = True
Me.Label8.Location = New System.Drawing.Point(29, 87)
Me.Label8.Name = "Label8"
Me.Label8.Size = New System.Drawing.Size(56, 13)
Me.Label8.TabIndex = 2
Me.Label8.Text = "ﾊﾟｽﾜｰﾄﾞ"
'
'btnKobetuStart
'
Me.btnKobetuStart.BackColor = System.Drawing.Color.FromArgb(CType(CType(51, Byte), Integer), CType(CType(153, Byte), Integer), CType(CType(153, Byte), Integer))
Me.btnKobetuStart.ForeColor = System.Drawing.Color.White
Me.btnKobetuStart.Location = New System.Drawing.Point(251, 109)
Me.btnKobetuStart.Name = "btnKobetuStart"
Me.btnKobetuStart.Size = New System.Drawing.Size(114, 28)
Me.btnKobetuStart.TabIndex = 3
Me.btnKobetuStart.Text = "実行"
Me.btnKobetuStart.UseVisualStyleBackColor = False
'
'Label7
'
Me.Label7.AutoSize = True
Me.Label7.Location = New System.Drawing.Point(29, 62)
Me.Label7.Name = "Label7"
Me.Label7.Size = New System.Drawing.Size(119, 13)
Me.Label7.TabIndex = 2
Me.Label7.Text = "起動プログラムID"
'
'txtKobetuPassword
'
Me.txtKobetuPassword.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disabled
Me.txtKobetuPassword.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtKobetuPassword.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
Me.txtKobetuPassword.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
Me.txtKobetuPassword.HighlightText = True
Me.txtKobetuPassword.ImeMode = System.Windows.Forms.ImeMode.Off
Me.txtKobetuPassword.Location = New System.Drawing.Point(151, 84)
Me.txtKobetuPassword.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
Me.txtKobetuPassword.Name = "txtKobetuPassword"
Me.txtKobetuPassword.PasswordChar = Global.Microsoft.VisualBasic.ChrW(42)
Me.GcShortcut1.SetShortcuts(Me.txtKobetuPassword, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter}, New Object() {Me.GcShortcut1}, New String() {"NextControl"}))
Me.txtKobetuPassword.Size = New System.Drawing.Size(81, 20)
Me.txtKobetuPassword.TabIndex = 2
Me.txtKobetuPassword.Text = "12345"
'
'txtPgId
'
Me.txtPgId.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disabled
Me.txtPgId.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtPgId.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
Me.txtPgId.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
Me.txtPgId.HighlightText = True
Me.txtPgId.ImeMode = System.Windows.Forms.ImeMode.Off
Me.txtPgId.Location = New System.Drawing.Point(151, 59)
Me.txtPgId.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
Me.txtPgId.Name = "txtPgId"
Me.GcShortcut1.SetShortcuts(Me.txtPgId, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter}, New Object() {Me.GcShortcut1}, New String() {"NextControl"}))
Me.txtPgId.Size = New System.Drawing.Size(81, 20)
Me.txtPgId.TabIndex = 1
Me.txtPgId.Text = "12345"
'
'txtTanmatuID
'
Me.txtTanmatuID.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Disabled
Me.txtTanmatuID.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
Me.txtTanmatuID.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EndEllipsis
Me.txtTanmatuID.FlatStyle = GrapeCity.Win.Editors.FlatStyleEx.Popup
Me.txtTanmatuID.HighlightText = True
Me.txtTanmatuID.ImeMode = System.Windows.Forms.ImeMode.Off
Me.txtTanmatuID.Location = New System.Drawing.Point(151, 33)
Me.txtTanmatuID.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
Me.txtTanmatuID.Name = "txtTanmatuID"
Me.GcShortcut1.SetShortcuts(Me.txtTanmatuID, New GrapeCity.Win.Editors.ShortcutCollection(New System.Windows.Forms.Keys() {System.Windows.Forms.Keys.Enter}, New Object() {Me.GcShortcut1}, New String() {"NextControl"}))
Me.txtTanmatuID.Size = New System.Drawing.Size(81, 20)
Me.txtTanmatuID.TabIndex = 0
Me.txtTanmatuID.Text = "12345"
'
'Label6
'
Me.Label6.AutoSize = True
Me.Label6.Location = New System.Drawing.Point(29, 36)
Me.Label6.Name = "Label6"
Me.Label6.Size = New System.Drawing.Size(49, 13)
Me.Label6.TabIndex = 2
Me.Label6.Text = "端末ID"
'
'Label5
'
Me.Label5.AutoSize = True
Me.Label5.Location = New System.Drawing.Point(14, 12)
Me.Label5.Name = "Label5"
Me.Label5.Size = New System.Drawing.Size(413, 13)
Me.Label5.TabIndex = 2
Me.Label5.Text = "指定した端末IDのプログラムのアクティブ状態をクリアします。"
'
'frmTanmatuState
'
Me.AutoScaleDimensions = New System.Drawing.SizeF(7.0!, 13.0!)
Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
Me.BackColor = System.Drawing.Color.FromArgb(CType(CType(240, Byte), Integer), CType(CType(245, Byte), Integer), CType(CType(240, Byte), Integer))
Me.ClientSize = New System.Drawing.Size(759, 329)
Me.Controls.Add(Me.pnlKobetuClear)
Me.Controls.Add(Me.pnlLicence)
Me.Controls.Add(Me.pnlKaiho)
Me.Controls.Add(Me.lblActiveCL)
Me.Controls.Add(Me.lblYukoCL)
Me.Controls.Add(Me.btnClose)
Me.Font = New System.Drawing.Font("ＭＳ ゴシック", 9.75!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(128, Byte))
Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
Me.Icon = CType(resources.GetObject("$this.Icon"), System.Drawing.Icon)
Me.MaximizeBox = False
Me.MinimizeBox = False
Me.Name = "frmTanmatuState"
Me.StartPosition = System.Windows.Forms.FormStartPosition.CenterParent
Me.Text = "端末稼動状況表示"
CType(Me.spdMain, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.spdMain_Sheet1, System.ComponentModel.ISupportInitialize).EndInit()
Me.pnlLicence.ResumeLayout(False)
Me.pnlLicence.PerformLayout()
Me.pnlKaiho.ResumeLayout(False)
Me.pnlKaiho.PerformLayout()
CType(Me.txtPassword, System.ComponentModel.ISupportInitialize).EndInit()
Me.pnlKobetuClear.ResumeLayout(False)
Me.pnlKobetuClear.PerformLayout()
CType(Me.txtKobetuPassword, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txtPgId, System.ComponentModel.ISupportInitialize).EndInit()
CType(Me.txtTanmatuID, System.ComponentModel.ISupportInitialize).EndInit()
Me.ResumeLayout(False)
Me.PerformLayout()

End Sub
    Friend WithEvents spdMain As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdMain_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents btnKaihou As System.Windows.Forms.Button
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents btnRefresh As System.Windows.Forms.Button
    Friend WithEvents lblYukoCL As System.Windows.Forms.Label
    Friend WithEvents lblActiveCL As System.Windows.Forms.Label
    Friend WithEvents lstPg As System.Windows.Forms.ListBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents pnlLicence As System.Windows.Forms.Panel
    Friend WithEvents pnlKaiho As System.Windows.Forms.Panel
    Friend WithEvents btnKaihoCancel As System.Windows.Forms.Button
    Friend WithEvents btnStart As System.Windows.Forms.Button
    Friend WithEvents txtPassword As MiteRio.Ctl_GcColorText
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents btnKobetuClear As System.Windows.Forms.Button
    Friend WithEvents pnlKobetuClear As System.Windows.Forms.Panel
    Friend WithEvents btnKobetuCancel As System.Windows.Forms.Button
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents btnKobetuStart As System.Windows.Forms.Button
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtKobetuPassword As MiteRio.Ctl_GcColorText
    Friend WithEvents txtPgId As MiteRio.Ctl_GcColorText
    Friend WithEvents txtTanmatuID As MiteRio.Ctl_GcColorText
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
