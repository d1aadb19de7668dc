Partial Class frmMain
    Inherits System.Windows.Forms.Form

    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputStackLayerData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_AddImpedanceStructure As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_RemoveLayer As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_EditStructureParameters As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator20 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator21 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip_Stack_AddImpedanceStructure_FromSi As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputErrorCollection As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents StatusStrip1 As System.Windows.Forms.StatusStrip
    Friend WithEvents ToolStripSeparator23 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents TempToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator24 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ContextMenuStrip_Structures_RemoveAllStructuresFrom As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_File_Export_CITS_File As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_DEBUG_OutputAntiTraceData As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_SMA_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_SMA_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_RIE As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_01 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_02 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_03 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripButton_Generate_Style_04 As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ToolStripSeparator35 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator36 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator37 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents ToolStripSeparator28 As System.Windows.Forms.ToolStripSeparator
    Friend WithEvents LicenceToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_LicenseAgreement As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_Help_ResetLicenceSettings As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal As ToolStripMenuItem
    Friend WithEvents ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane As ToolStripMenuItem
End Class
