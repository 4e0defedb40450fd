<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class FRM_M021_001
    Inherits MiteRio.FRM_COM01_001

    'フォームがコンポーネントの一覧をクリーンアップするために dispose をオーバーライドします。
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub

    'Windows フォーム デザイナで必要です。
    Private components As System.ComponentModel.IContainer

    'メモ: 以下のプロシージャは Windows フォーム デザイナで必要です。
    'Windows フォーム デザイナを使用して変更できます。  
    'コード エディタを使って変更しないでください。
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(FRM_M021_001))
        Me.pnlObject = New System.Windows.Forms.Panel()
        Me.txtBikou = New MiteRio.Ctl_GcColorText(Me.components)
        Me.lblBikou = New System.Windows.Forms.Label()
        Me.lblNewSetlYmd = New System.Windows.Forms.Label()
        Me.lblOldSetlYmd = New System.Windows.Forms.Label()
        Me.txtSettlingDayNew = New MiteRio.Ctl_GcColorDate(Me.components)
        Me.cboSettlingDayOld = New MiteRio.Ctl_GcColorCombo(Me.components)
        Me.spdBody = New FarPoint.Win.Spread.FpSpread()
        Me.spdBody_Sheet1 = New FarPoint.Win.Spread.SheetView()
        Me.lblNoUsed01 = New System.Windows.Forms.Label()
        Me.GcShortcut1 = New GrapeCity.Win.Editors.GcShortcut(Me.components)
        Me.pnlFoot.SuspendLayout()
        Me.pnlTitle.SuspendLayout()
        Me.pnl1.SuspendLayout()
        Me.pnlObject.SuspendLayout()
        CType(Me.txtBikou,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.txtSettlingDayNew,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.cboSettlingDayOld,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.spdBody,System.ComponentModel.ISupportInitialize).BeginInit
        CType(Me.spdBody_Sheet1,System.ComponentModel.ISupportInitialize).BeginInit
        Me.SuspendLayout
        '
        'pnlFoot
        '
        Me.pnlFoot.Location = New System.Drawing.Point(0, 375)
        Me.pnlFoot.Size = New System.Drawing.Size(770, 42)
        '
        'btnF5
        '
        Me.btnF5.TabIndex = 5
        Me.btnF5.Text = "実行"
        '
        'btnF6
        '
        Me.btnF6.Text = ""
        '
        'btnF12
        '
        Me.btnF12.TabIndex = 6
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
        Me.btnF10.TabIndex = 8
        Me.btnF10.Text = ""
        '
        'btnF9
        '
        Me.btnF9.Text = ""
        '
        'pnlTitle
        '
        Me.pnlTitle.Size = New System.Drawing.Size(770, 34)
        '
        'lblFrmTitle
        '
        Me.lblFrmTitle.Text = "決算年月日変更"
        '
        'pnl1
        '
        Me.pnl1.BorderStyle = System.Windows.Forms.BorderStyle.None
        Me.pnl1.Controls.Add(Me.lblNoUsed01)
        Me.pnl1.Controls.Add(Me.spdBody)
        Me.pnl1.Controls.Add(Me.pnlObject)
        Me.pnl1.Location = New System.Drawing.Point(0, 37)
        Me.pnl1.Size = New System.Drawing.Size(717, 336)
        '
        'pnlObject
        '
        Me.pnlObject.AutoScroll = true
        Me.pnlObject.Controls.Add(Me.txtBikou)
        Me.pnlObject.Controls.Add(Me.lblBikou)
        Me.pnlObject.Controls.Add(Me.lblNewSetlYmd)
        Me.pnlObject.Controls.Add(Me.lblOldSetlYmd)
        Me.pnlObject.Controls.Add(Me.txtSettlingDayNew)
        Me.pnlObject.Controls.Add(Me.cboSettlingDayOld)
        Me.pnlObject.Location = New System.Drawing.Point(10, 3)
        Me.pnlObject.Name = "pnlObject"
        Me.pnlObject.Size = New System.Drawing.Size(490, 87)
        Me.pnlObject.TabIndex = 0
        '
        'txtBikou
        '
        Me.txtBikou.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtBikou.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtBikou.Ellipsis = GrapeCity.Win.Editors.EllipsisMode.EllipsisEnd
        Me.txtBikou.HighlightText = true
        Me.txtBikou.ImeMode = System.Windows.Forms.ImeMode.Hiragana
        Me.txtBikou.Location = New System.Drawing.Point(108, 62)
        Me.txtBikou.MaxLength = 40
        Me.txtBikou.MaxLengthUnit = GrapeCity.Win.Editors.LengthUnit.Char
        Me.txtBikou.Name = "txtBikou"
        Me.txtBikou.Size = New System.Drawing.Size(336, 19)
        Me.txtBikou.TabIndex = 3
        Me.txtBikou.Text = "ＫＫＫＫ１０ＫＫＫＫ２０ＫＫＫＫ３０ＫＫ"
        '
        'lblBikou
        '
        Me.lblBikou.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.lblBikou.Location = New System.Drawing.Point(4, 62)
        Me.lblBikou.Name = "lblBikou"
        Me.lblBikou.Size = New System.Drawing.Size(104, 19)
        Me.lblBikou.TabIndex = 0
        Me.lblBikou.Text = "備考"
        Me.lblBikou.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblNewSetlYmd
        '
        Me.lblNewSetlYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.lblNewSetlYmd.Location = New System.Drawing.Point(4, 37)
        Me.lblNewSetlYmd.Name = "lblNewSetlYmd"
        Me.lblNewSetlYmd.Size = New System.Drawing.Size(104, 19)
        Me.lblNewSetlYmd.TabIndex = 0
        Me.lblNewSetlYmd.Text = "新決算年月日"
        Me.lblNewSetlYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'lblOldSetlYmd
        '
        Me.lblOldSetlYmd.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.lblOldSetlYmd.Location = New System.Drawing.Point(4, 12)
        Me.lblOldSetlYmd.Name = "lblOldSetlYmd"
        Me.lblOldSetlYmd.Size = New System.Drawing.Size(104, 19)
        Me.lblOldSetlYmd.TabIndex = 0
        Me.lblOldSetlYmd.Text = "旧決算年月日"
        Me.lblOldSetlYmd.TextAlign = System.Drawing.ContentAlignment.MiddleCenter
        '
        'txtSettlingDayNew
        '
        Me.txtSettlingDayNew.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.txtSettlingDayNew.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.txtSettlingDayNew.ImeMode = System.Windows.Forms.ImeMode.Disable
        Me.txtSettlingDayNew.Location = New System.Drawing.Point(108, 37)
        Me.txtSettlingDayNew.Name = "txtSettlingDayNew"
        Me.txtSettlingDayNew.orgInvalidValueAction = GrapeCity.Win.Editors.ValueProcessOption.ValueControlled
        Me.txtSettlingDayNew.orgMaxValue = "9999/12/31"
        Me.txtSettlingDayNew.orgMinValue = "0001/01/01"
        Me.txtSettlingDayNew.PromptChar = Global.Microsoft.VisualBasic.ChrW(32)
        Me.txtSettlingDayNew.Size = New System.Drawing.Size(100, 19)
        Me.txtSettlingDayNew.Spin.AllowSpin = false
        Me.txtSettlingDayNew.TabIndex = 2
        Me.txtSettlingDayNew.Value = New Date(2010, 7, 5, 2, 17, 20, 0)
        '
        'cboSettlingDayOld
        '
        Me.cboSettlingDayOld.AcceptsCrLf = GrapeCity.Win.Editors.CrLfMode.Cut
        Me.cboSettlingDayOld.ContentAlignment = System.Drawing.ContentAlignment.MiddleLeft
        Me.cboSettlingDayOld.DisabledBackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.cboSettlingDayOld.DropDown.AllowResize = false
        Me.cboSettlingDayOld.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSettlingDayOld.ImeMode = System.Windows.Forms.ImeMode.Off
        Me.cboSettlingDayOld.ListDisabledItemStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(219,Byte),Integer), CType(CType(255,Byte),Integer), CType(CType(150,Byte),Integer))
        Me.cboSettlingDayOld.ListHeaderPane.Visible = false
        Me.cboSettlingDayOld.Location = New System.Drawing.Point(108, 12)
        Me.cboSettlingDayOld.Name = "cboSettlingDayOld"
        Me.cboSettlingDayOld.Padding = New System.Windows.Forms.Padding(1, 0, 1, 1)
        Me.cboSettlingDayOld.Size = New System.Drawing.Size(100, 19)
        Me.cboSettlingDayOld.TabIndex = 1
        '
        'spdBody
        '
        Me.spdBody.AccessibleDescription = "spdBody, Sheet1, Row 0, Column 0, XXXX/XX/XX HH:MM:NN"
        Me.spdBody.BackColor = System.Drawing.Color.FromArgb(CType(CType(240,Byte),Integer), CType(CType(245,Byte),Integer), CType(CType(240,Byte),Integer))
        Me.spdBody.HorizontalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        Me.spdBody.Location = New System.Drawing.Point(10, 115)
        Me.spdBody.Name = "spdBody"
        Me.spdBody.RightToLeft = System.Windows.Forms.RightToLeft.No
        Me.spdBody.Sheets.AddRange(New FarPoint.Win.Spread.SheetView() {Me.spdBody_Sheet1})
        Me.spdBody.Size = New System.Drawing.Size(705, 218)
        Me.spdBody.TabIndex = 4
        Me.spdBody.VerticalScrollBarPolicy = FarPoint.Win.Spread.ScrollBarPolicy.AsNeeded
        '
        'spdBody_Sheet1
        '
        Me.spdBody_Sheet1.Reset
        Me.spdBody_Sheet1.SheetName = "Sheet1"
        '  Formulas and custom names must be loaded with R1C1 reference style
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.R1C1
        Me.spdBody_Sheet1.ColumnCount = 5
        Me.spdBody_Sheet1.ActiveSkin = New FarPoint.Win.Spread.SheetSkin("FKCommonSkin", System.Drawing.SystemColors.AppWorkspace, System.Drawing.Color.White, System.Drawing.Color.Black, System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer), CType(CType(153,Byte),Integer)), FarPoint.Win.Spread.GridLines.Both, System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer)), System.Drawing.Color.Empty, System.Drawing.Color.Black, System.Drawing.Color.Empty, System.Drawing.Color.FromArgb(CType(CType(204,Byte),Integer), CType(CType(51,Byte),Integer), CType(CType(51,Byte),Integer)), System.Drawing.Color.White, System.Drawing.Color.Empty, System.Drawing.Color.Empty, false, false, false, false, false, true, false, true, "HeaderDefault", "HeaderDefault", "HeaderDefault", "DataAreaDefault", "HeaderDefault")
        Me.spdBody_Sheet1.Cells.Get(0, 0).Value = "XXXX/XX/XX HH:MM:NN"
        Me.spdBody_Sheet1.Cells.Get(0, 1).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 2).Value = "YYYY/MM/DD"
        Me.spdBody_Sheet1.Cells.Get(0, 3).Value = "ＫＫＫＫ５"
        Me.spdBody_Sheet1.Cells.Get(0, 4).Value = "ＫＫＫＫ10ＫＫＫＫ20ＫＫＫＫ25"
        Me.spdBody_Sheet1.ColumnFooter.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.ColumnFooter.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnFooter.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Auto
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.ColumnFooterSheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).Value = "変更日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 0).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).Value = "旧決算年月日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 1).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).Value = "新決算年月日"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 2).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).Value = "変更者"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 3).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).HorizontalAlignment = FarPoint.Win.Spread.CellHorizontalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).Value = "備考"
        Me.spdBody_Sheet1.ColumnHeader.Cells.Get(0, 4).VerticalAlignment = FarPoint.Win.Spread.CellVerticalAlignment.Center
        Me.spdBody_Sheet1.ColumnHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.ColumnHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ColumnHeader.Rows.Get(0).Height = 21!
        Me.spdBody_Sheet1.Columns.Get(0).Label = "変更日"
        Me.spdBody_Sheet1.Columns.Get(0).Width = 147!
        Me.spdBody_Sheet1.Columns.Get(1).Label = "旧決算年月日"
        Me.spdBody_Sheet1.Columns.Get(1).Width = 101!
        Me.spdBody_Sheet1.Columns.Get(2).Label = "新決算年月日"
        Me.spdBody_Sheet1.Columns.Get(2).Width = 101!
        Me.spdBody_Sheet1.Columns.Get(3).Label = "変更者"
        Me.spdBody_Sheet1.Columns.Get(3).Width = 88!
        Me.spdBody_Sheet1.Columns.Get(4).Label = "備考"
        Me.spdBody_Sheet1.Columns.Get(4).Width = 217!
        Me.spdBody_Sheet1.DefaultStyle.BackColor = System.Drawing.Color.White
        Me.spdBody_Sheet1.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.DefaultStyle.Parent = "DataAreaDefault"
        Me.spdBody_Sheet1.RowHeader.Columns.Default.Resizable = true
        Me.spdBody_Sheet1.RowHeader.Columns.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.RowHeader.DefaultStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.RowHeader.Rows.Default.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.SheetCornerStyle.BackColor = System.Drawing.Color.FromArgb(CType(CType(153,Byte),Integer), CType(CType(221,Byte),Integer), CType(CType(187,Byte),Integer))
        Me.spdBody_Sheet1.SheetCornerStyle.ForeColor = System.Drawing.Color.Black
        Me.spdBody_Sheet1.SheetCornerStyle.NoteIndicatorColor = System.Drawing.Color.Red
        Me.spdBody_Sheet1.SheetCornerStyle.Parent = "HeaderDefault"
        Me.spdBody_Sheet1.SheetCornerStyle.VisualStyles = FarPoint.Win.VisualStyles.Off
        Me.spdBody_Sheet1.ReferenceStyle = FarPoint.Win.Spread.Model.ReferenceStyle.A1
        '
        'lblNoUsed01
        '
        Me.lblNoUsed01.Location = New System.Drawing.Point(9, 93)
        Me.lblNoUsed01.Name = "lblNoUsed01"
        Me.lblNoUsed01.Size = New System.Drawing.Size(249, 19)
        Me.lblNoUsed01.TabIndex = 0
        Me.lblNoUsed01.Text = "過去に変更した履歴を表示します。"
        Me.lblNoUsed01.TextAlign = System.Drawing.ContentAlignment.MiddleLeft
        '
        'FRM_M021_001
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(7!, 13!)
        Me.ClientSize = New System.Drawing.Size(770, 417)
        Me.Icon = CType(resources.GetObject("$this.Icon"),System.Drawing.Icon)
        Me.Name = "FRM_M021_001"
        Me.Text = "決算年月日変更"
        Me.pnlFoot.ResumeLayout(false)
        Me.pnlTitle.ResumeLayout(false)
        Me.pnl1.ResumeLayout(false)
        Me.pnlObject.ResumeLayout(false)
        CType(Me.txtBikou,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.txtSettlingDayNew,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.cboSettlingDayOld,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.spdBody,System.ComponentModel.ISupportInitialize).EndInit
        CType(Me.spdBody_Sheet1,System.ComponentModel.ISupportInitialize).EndInit
        Me.ResumeLayout(false)

End Sub
    Friend WithEvents pnlObject As System.Windows.Forms.Panel
    Friend WithEvents txtSettlingDayNew As MiteRio.Ctl_GcColorDate
    Friend WithEvents cboSettlingDayOld As MiteRio.Ctl_GcColorCombo
    Friend WithEvents spdBody As FarPoint.Win.Spread.FpSpread
    Friend WithEvents spdBody_Sheet1 As FarPoint.Win.Spread.SheetView
    Friend WithEvents lblNoUsed01 As System.Windows.Forms.Label
    Friend WithEvents lblOldSetlYmd As System.Windows.Forms.Label
    Friend WithEvents lblNewSetlYmd As System.Windows.Forms.Label
    Friend WithEvents txtBikou As MiteRio.Ctl_GcColorText
    Friend WithEvents lblBikou As System.Windows.Forms.Label
    Friend WithEvents GcShortcut1 As GrapeCity.Win.Editors.GcShortcut
End Class
