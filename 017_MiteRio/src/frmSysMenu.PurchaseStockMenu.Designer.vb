Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip_LU41 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU42 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU61 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU43 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU52 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU22 As ToolStripMenuItem
    Friend WithEvents 仕入管理帳票ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents 在庫管理帳票ToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS01 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS03 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS04 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As ToolStripSeparator
    Friend WithEvents ToolStrip_LS11 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator5 As ToolStripSeparator
    Friend WithEvents ToolStrip_LS30 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS31 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ01 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ62 As ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As ToolStripSeparator
    Friend WithEvents ToolStrip_LZ11 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ12 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LZ21 As ToolStripMenuItem
    Friend WithEvents マニュアルToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_GyomuManual As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_SousaManual As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_LornefenSupport As ToolStripMenuItem
    Friend WithEvents LinkLabel40 As LinkLabel
    Friend WithEvents LinkLabel27 As LinkLabel
    Friend WithEvents ToolStrip_LS20 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS21 As ToolStripMenuItem
    Friend WithEvents Button14 As Button
    Friend WithEvents btnDL02 As Button
    Friend WithEvents Button8 As Button
    Friend WithEvents ToolStripMenuItem_FAQ As ToolStripMenuItem
    Friend WithEvents menuItemOpelog As ToolStripMenuItem
    Friend WithEvents menuItemLicense As ToolStripMenuItem
    Friend WithEvents lblSelfUserID As Label
    Friend WithEvents menuItemDelDenData As ToolStripMenuItem
    Friend WithEvents Button3 As Button
    Friend WithEvents オプションToolStripMenuItem As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_TeikiUri As ToolStripMenuItem
    Friend WithEvents ToolStrip_D45 As ToolStripMenuItem
    Friend WithEvents ToolStrip_F35 As ToolStripMenuItem
End Class
