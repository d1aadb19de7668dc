Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents MenuItem_File_Import_SpeedStack_Data As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Rotate90CW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Rotate90CCW As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_RulerTool As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_CouponView_ToggleDataBox As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputSignalPadsData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputGroundPadsData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputTraceData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputCouponOutlineData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripDropDownButton_Generate As System.Windows.Forms.ToolStripDropDownButton
    Friend WithEvents MenuItem_DEBUG_OutputStructureData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_ApplyUpdateChanges As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_UnCheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_CheckAll As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_Check As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_Check_SingleEndedOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_Check_DifferentialOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Export_GerberRS274X_B As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputThievingPadsData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_NewCoupon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_OpenCouponFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_SaveCouponFile_As As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator8 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents _dlgSaveFile As System.Windows.Forms.SaveFileDialog
    Friend WithEvents _dlgOpenFile As System.Windows.Forms.OpenFileDialog
    Friend WithEvents ContextMenuStrip_Structures_MoveUp As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_MoveDown As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator11 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator9 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator12 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_File_SaveCouponFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Import_InStackCouponFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputCurrentLanguage As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputLanguageTestString As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator13 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_DEBUG_CurrentSelectedLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator6 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_ZoomIn As System.Windows.Forms.ToolStripButton
    Friend WithEvents ToolStripButton_ZoomOut As System.Windows.Forms.ToolStripButton

End Class
