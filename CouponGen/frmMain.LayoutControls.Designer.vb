Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MainMenu As System.Windows.Forms.MenuStrip
    Friend WithEvents MenuItem_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents toolStripSeparator1 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents toolStripSeparator2 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_File_Exit As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_Contents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_About As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripContainerMain As System.Windows.Forms.ToolStripContainer
    Friend WithEvents SplitContainerMain As System.Windows.Forms.SplitContainer
    Friend WithEvents SplitContainerLeftPanel As System.Windows.Forms.SplitContainer
    Friend WithEvents gboxStack As System.Windows.Forms.GroupBox
    Friend WithEvents dgvStack As System.Windows.Forms.DataGridView
    Friend WithEvents ToolStripMain_Standard As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_NewProject As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuItem_File_Import As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Export As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents gboxCouponView As System.Windows.Forms.GroupBox
    Friend WithEvents gboxStructures As System.Windows.Forms.GroupBox
    Friend WithEvents dgvStructures As System.Windows.Forms.DataGridView
    Friend WithEvents MenuItem_CouponView As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_CheckForUpdates As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_VisitPolarOnline As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator3 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _graphicsSurface As CMainGraphicsSurface
    Friend WithEvents MenuItem_CouponView_ZoomIn As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_ZoomOut As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_ZoomExtents As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_Rotate As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_Structures As System.Windows.Forms.ContextMenuStrip
    Friend WithEvents ContextMenuStrip_Structures_RemoveStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Export_GerberRS274X_A As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Export_NC_Drill As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_DefineProbes As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_CouponProperties As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripLeft As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Toggle_Stack_Panel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_Toggle_Structures_Panel As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton4_Toggle_Left_Panel As System.Windows.Forms.ToolStripButton
End Class
