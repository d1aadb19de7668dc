Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ToolStripButton_ZoomExtents As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_RotateView90CCW As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_RotateView90CW As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_RulerTool As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ToggleCouponViewDataBox As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStrip_CouponViewControls As System.Windows.Forms.ToolStrip
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_RecentFiles As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator7 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_Tools As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_English As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_German As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_Japanese As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_Korean As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_Chinese_Simplified As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_Language_Chinese_Traditional As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_CurrentFileName As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_CopperThieving_KeepOut_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator15 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripComboBox_Units As System.Windows.Forms.ToolStripComboBox
    Friend WithEvents MenuItem_CouponView_ZoomTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator14 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripTextBox_UserCouponText As System.Windows.Forms.ToolStripTextBox
    Friend WithEvents ToolStripButton_OpenFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator16 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_SaveFile As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripSeparator17 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_DEBUG_OutputGerberStringsData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_FinishedUserTextEditing As System.Windows.Forms.ToolStripButton
    Friend WithEvents MenuItem_Tools_Environment_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo_Signal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo_Plane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo_Mixed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal As System.Windows.Forms.ToolStripMenuItem
End Class
