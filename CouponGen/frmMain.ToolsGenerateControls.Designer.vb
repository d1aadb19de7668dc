Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator29 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_Help_MixedLayersInfo As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputHolesData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_Ingun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_License_Options As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_CITSSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator10 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_Tools_DefineProbes As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_CouponProperties As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style4 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style_SMA1 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style_SMA2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style_RIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_Style_Ingun As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator4 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator27 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator30 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip_Structures_EditCITSTestData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator31 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputStructureData_LayerPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputStructureData_LaunchPriority As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_ATLAS_SPP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Tools_GenerateCoupon_StyleSPP As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_ToggleDrawMode As System.Windows.Forms.ToolStripButton

    Friend WithEvents MenuItem_File_Import_SpeedStack_XML_File As System.Windows.Forms.ToolStripMenuItem
End Class
