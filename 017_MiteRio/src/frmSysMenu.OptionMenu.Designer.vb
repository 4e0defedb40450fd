Partial Class frmSysMenu
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStrip_LU04 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU25 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_BtoB As ToolStripMenuItem
    Friend WithEvents ToolStrip_F90 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_Miharai As ToolStripMenuItem
    Friend WithEvents ToolStrip_F51_2 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS33_2 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LS34_2 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_FBhiki As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_Kaikei As ToolStripMenuItem
    Friend WithEvents ToolStrip_F21 As ToolStripMenuItem
    Friend WithEvents ToolStrip_C81 As ToolStripMenuItem
    Friend WithEvents ToolStrip_D73 As ToolStripMenuItem
    Friend WithEvents ToolStrip_F52 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_Syounin As ToolStripMenuItem
    Friend WithEvents ToolStrip_F81 As ToolStripMenuItem
    Friend WithEvents btnMenuBtoB As Button
    Friend WithEvents ToolStrip_DR45 As ToolStripMenuItem
    Friend WithEvents ToolStrip_LU32 As ToolStripMenuItem
    Friend WithEvents ToolStripMenuItem_OP_WebReport As ToolStripMenuItem
    Friend WithEvents ToolStrip_F92 As ToolStripMenuItem
    Friend WithEvents ToolStrip_F93 As ToolStripMenuItem
End Class
