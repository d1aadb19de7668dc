Partial Class frmMain
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()>
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmMain))
        Dim DataGridViewCellStyle1 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle2 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle3 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle4 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle5 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Dim DataGridViewCellStyle6 As System.Windows.Forms.DataGridViewCellStyle = New System.Windows.Forms.DataGridViewCellStyle()
        Me.ToolStripContainerMain = New System.Windows.Forms.ToolStripContainer()
        Me.SplitContainerMain = New System.Windows.Forms.SplitContainer()
        Me.SplitContainerLeftPanel = New System.Windows.Forms.SplitContainer()
        Me.gboxStack = New System.Windows.Forms.GroupBox()
        Me.dgvStack = New System.Windows.Forms.DataGridView()
        Me.gboxStructures = New System.Windows.Forms.GroupBox()
        Me.dgvStructures = New System.Windows.Forms.DataGridView()
        Me.gboxCouponView = New System.Windows.Forms.GroupBox()
        Me._graphicsSurface = New CouponGen.CMainGraphicsSurface()
        Me.ToolStripLeft = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_Toggle_Stack_Panel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_Toggle_Structures_Panel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton4_Toggle_Left_Panel = New System.Windows.Forms.ToolStripButton()
        Me.ToolStrip_CouponViewControls = New System.Windows.Forms.ToolStrip()
        Me.MainMenu = New System.Windows.Forms.MenuStrip()
        Me.MenuItem_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_NewCoupon = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator1 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_File_OpenCouponFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_SaveCouponFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_SaveCouponFile_As = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator8 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_File_Import = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Import_SpeedStack_Data = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Import_SpeedStack_XML_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator5 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_File_Import_InStackCouponFile = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Export = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Export_GerberRS274X_A = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Export_GerberRS274X_B = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Export_NC_Drill = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_File_Export_CITS_File = New System.Windows.Forms.ToolStripMenuItem()
        Me.toolStripSeparator2 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_File_RecentFiles = New System.Windows.Forms.ToolStripMenuItem()
        Me.OpenMostrecentFileToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator7 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_File_Exit = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_ZoomIn = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_ZoomOut = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_ZoomTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_ZoomExtents = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_Rotate = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Rotate90CW = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Rotate90CCW = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_RulerTool = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_ToggleDataBox = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_CouponView_RefreshCurrentStyle = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_English = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_Chinese_Simplified = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_Chinese_Traditional = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_German = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_Japanese = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Language_Korean = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_Environment_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_License_Options = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator10 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Tools_DefineProbes = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_CouponProperties = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style1M = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style4 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style_SMA1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style_SMA2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style_RIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_Style_Ingun = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator4 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleSPP = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator27 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Tools_CITSSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Tools_ChangeCITSTestStructureDescriptioms = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator30 = New System.Windows.Forms.ToolStripSeparator()
        Me.ValidateStructuresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Help = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Help_Contents = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator29 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Help_MixedLayersInfo = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Help_CheckForUpdates = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator23 = New System.Windows.Forms.ToolStripSeparator()
        Me.LicenceToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Help_LicenseAgreement = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_Help_ResetLicenceSettings = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator24 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Help_VisitPolarOnline = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator3 = New System.Windows.Forms.ToolStripSeparator()
        Me.MenuItem_Help_About = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputSignalPadsData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputHolesData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputGerberStringsData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputGroundPadsData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputCoplanarGroundPads = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputTraceData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputAntiTraceData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputCouponOutlineData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputStructureData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputStructureData_LayerPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputStructureData_LaunchPriority = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputThievingPadsData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputCurrentLanguage = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputLanguageTestString = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_CurrentSelectedLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_CurrentFileName = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_CopperThieving_KeepOut_Data = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputStackLayerData = New System.Windows.Forms.ToolStripMenuItem()
        Me.MenuItem_DEBUG_OutputErrorCollection = New System.Windows.Forms.ToolStripMenuItem()
        Me.TempToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Temp2ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.Temp3ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowUngeneratedStructuresToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ShowCustomMessageBoxToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMain_Standard = New System.Windows.Forms.ToolStrip()
        Me.ToolStripButton_NewProject = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_OpenFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_SaveFile = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator36 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator16 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_DefineProbes = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_CouponProperties = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator37 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator6 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_ZoomIn = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ZoomOut = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ZoomExtents = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ZoomTo = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_RotateView90CCW = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_RotateView90CW = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator35 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_RulerTool = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ToggleCouponViewDataBox = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ToggleDrawMode = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripButton_ValidateStructures = New System.Windows.Forms.ToolStripButton()
        Me.ToolStripSeparator28 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripSeparator13 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripDropDownButton_Generate = New System.Windows.Forms.ToolStripDropDownButton()
        Me.ToolStripButton_Generate_Style_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_01M = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_03 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_04 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_SMA_01 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_SMA_02 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_RIE = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_Ingun = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator17 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_SPP = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L3 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator15 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripComboBox_Units = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripSeparator14 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripTextBox_UserCouponText = New System.Windows.Forms.ToolStripTextBox()
        Me.ToolStripButton_FinishedUserTextEditing = New System.Windows.Forms.ToolStripButton()
        Me.ContextMenuStrip_Structures = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuStrip_Structures_EditStructureParameters = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_EditCITSTestData = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator31 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Structures_UnCheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_CheckAll = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_Check = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_Check_SingleEndedOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_Check_DifferentialOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator9 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Structures_MoveUp = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_MoveDown = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator12 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Structures_RemoveStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator11 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Structures_ApplyUpdateChanges = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Structures_Duplicate = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ContextMenuStrip_Stack_InsertLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Signal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Plane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_InvertThisLayersText = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator20 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Stack_RemoveLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator21 = New System.Windows.Forms.ToolStripSeparator()
        Me.ContextMenuStrip_Stack_AddImpedanceStructure = New System.Windows.Forms.ToolStripMenuItem()
        Me.ContextMenuStrip_Stack_AddImpedanceStructure_FromSi = New System.Windows.Forms.ToolStripMenuItem()
        Me._dlgSaveFile = New System.Windows.Forms.SaveFileDialog()
        Me._dlgOpenFile = New System.Windows.Forms.OpenFileDialog()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel1 = New System.Windows.Forms.ToolStripStatusLabel()
        Me.flashTimer = New System.Windows.Forms.Timer(Me.components)
        Me.ContextMenuStrip_StructuresColumns_Header_Only = New System.Windows.Forms.ContextMenuStrip(Me.components)
        Me.ColumnsToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator19 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripMenuItem_TargetImpedance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_TargetTolerance = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_W1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_S1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_G1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_D1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_O1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_SignalLayer = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_RefLayer1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripMenuItem_RefLayer2 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ToolStripSeparator18 = New System.Windows.Forms.ToolStripSeparator()
        Me.ToolStripContainerMain.ContentPanel.SuspendLayout()
        Me.ToolStripContainerMain.LeftToolStripPanel.SuspendLayout()
        Me.ToolStripContainerMain.RightToolStripPanel.SuspendLayout()
        Me.ToolStripContainerMain.TopToolStripPanel.SuspendLayout()
        Me.ToolStripContainerMain.SuspendLayout()
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerMain.Panel1.SuspendLayout()
        Me.SplitContainerMain.Panel2.SuspendLayout()
        Me.SplitContainerMain.SuspendLayout()
        CType(Me.SplitContainerLeftPanel, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SplitContainerLeftPanel.Panel1.SuspendLayout()
        Me.SplitContainerLeftPanel.Panel2.SuspendLayout()
        Me.SplitContainerLeftPanel.SuspendLayout()
        Me.gboxStack.SuspendLayout()
        CType(Me.dgvStack, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxStructures.SuspendLayout()
        CType(Me.dgvStructures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.gboxCouponView.SuspendLayout()
        Me.ToolStripLeft.SuspendLayout()
        Me.MainMenu.SuspendLayout()
        Me.ToolStripMain_Standard.SuspendLayout()
        Me.ContextMenuStrip_Structures.SuspendLayout()
        Me.ContextMenuStrip_Stack.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.ContextMenuStrip_StructuresColumns_Header_Only.SuspendLayout()
        Me.SuspendLayout()
        '
        'ToolStripContainerMain
        '
        resources.ApplyResources(Me.ToolStripContainerMain, "ToolStripContainerMain")
        '
        'ToolStripContainerMain.ContentPanel
        '
        Me.ToolStripContainerMain.ContentPanel.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripContainerMain.ContentPanel.Controls.Add(Me.SplitContainerMain)
        resources.ApplyResources(Me.ToolStripContainerMain.ContentPanel, "ToolStripContainerMain.ContentPanel")
        '
        'ToolStripContainerMain.LeftToolStripPanel
        '
        Me.ToolStripContainerMain.LeftToolStripPanel.Controls.Add(Me.ToolStripLeft)
        Me.ToolStripContainerMain.Name = "ToolStripContainerMain"
        '
        'ToolStripContainerMain.RightToolStripPanel
        '
        Me.ToolStripContainerMain.RightToolStripPanel.Controls.Add(Me.ToolStrip_CouponViewControls)
        '
        'ToolStripContainerMain.TopToolStripPanel
        '
        Me.ToolStripContainerMain.TopToolStripPanel.Controls.Add(Me.MainMenu)
        Me.ToolStripContainerMain.TopToolStripPanel.Controls.Add(Me.ToolStripMain_Standard)
        '
        'SplitContainerMain
        '
        Me.SplitContainerMain.FixedPanel = System.Windows.Forms.FixedPanel.Panel1
        resources.ApplyResources(Me.SplitContainerMain, "SplitContainerMain")
        Me.SplitContainerMain.Name = "SplitContainerMain"
        '
        'SplitContainerMain.Panel1
        '
        Me.SplitContainerMain.Panel1.Controls.Add(Me.SplitContainerLeftPanel)
        '
        'SplitContainerMain.Panel2
        '
        Me.SplitContainerMain.Panel2.Controls.Add(Me.gboxCouponView)
        '
        'SplitContainerLeftPanel
        '
        resources.ApplyResources(Me.SplitContainerLeftPanel, "SplitContainerLeftPanel")
        Me.SplitContainerLeftPanel.Name = "SplitContainerLeftPanel"
        '
        'SplitContainerLeftPanel.Panel1
        '
        Me.SplitContainerLeftPanel.Panel1.BackColor = System.Drawing.Color.FromArgb(CType(CType(192, Byte), Integer), CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainerLeftPanel.Panel1.Controls.Add(Me.gboxStack)
        '
        'SplitContainerLeftPanel.Panel2
        '
        Me.SplitContainerLeftPanel.Panel2.BackColor = System.Drawing.Color.FromArgb(CType(CType(255, Byte), Integer), CType(CType(192, Byte), Integer), CType(CType(192, Byte), Integer))
        Me.SplitContainerLeftPanel.Panel2.Controls.Add(Me.gboxStructures)
        '
        'gboxStack
        '
        Me.gboxStack.BackColor = System.Drawing.Color.LightBlue
        Me.gboxStack.Controls.Add(Me.dgvStack)
        Me.gboxStack.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gboxStack, "gboxStack")
        Me.gboxStack.Name = "gboxStack"
        Me.gboxStack.TabStop = False
        '
        'dgvStack
        '
        Me.dgvStack.AllowUserToAddRows = False
        Me.dgvStack.AllowUserToDeleteRows = False
        Me.dgvStack.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle1.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle1.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle1.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle1.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle1.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle1.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle1.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvStack.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle1
        Me.dgvStack.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle2.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle2.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle2.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle2.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle2.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle2.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle2.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvStack.DefaultCellStyle = DataGridViewCellStyle2
        Me.dgvStack.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.dgvStack, "dgvStack")
        Me.dgvStack.MultiSelect = False
        Me.dgvStack.Name = "dgvStack"
        DataGridViewCellStyle3.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle3.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle3.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle3.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle3.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle3.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle3.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvStack.RowHeadersDefaultCellStyle = DataGridViewCellStyle3
        Me.dgvStack.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'gboxStructures
        '
        Me.gboxStructures.BackColor = System.Drawing.SystemColors.Control
        Me.gboxStructures.Controls.Add(Me.dgvStructures)
        Me.gboxStructures.ForeColor = System.Drawing.SystemColors.ControlText
        resources.ApplyResources(Me.gboxStructures, "gboxStructures")
        Me.gboxStructures.Name = "gboxStructures"
        Me.gboxStructures.TabStop = False
        '
        'dgvStructures
        '
        Me.dgvStructures.AllowUserToAddRows = False
        Me.dgvStructures.AllowUserToDeleteRows = False
        Me.dgvStructures.AllowUserToOrderColumns = True
        Me.dgvStructures.BackgroundColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle4.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle4.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle4.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle4.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle4.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle4.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle4.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvStructures.ColumnHeadersDefaultCellStyle = DataGridViewCellStyle4
        Me.dgvStructures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        DataGridViewCellStyle5.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle5.BackColor = System.Drawing.SystemColors.Window
        DataGridViewCellStyle5.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle5.ForeColor = System.Drawing.SystemColors.ControlText
        DataGridViewCellStyle5.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle5.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle5.WrapMode = System.Windows.Forms.DataGridViewTriState.[False]
        Me.dgvStructures.DefaultCellStyle = DataGridViewCellStyle5
        Me.dgvStructures.EditMode = System.Windows.Forms.DataGridViewEditMode.EditProgrammatically
        resources.ApplyResources(Me.dgvStructures, "dgvStructures")
        Me.dgvStructures.MultiSelect = False
        Me.dgvStructures.Name = "dgvStructures"
        Me.dgvStructures.ReadOnly = True
        DataGridViewCellStyle6.Alignment = System.Windows.Forms.DataGridViewContentAlignment.MiddleLeft
        DataGridViewCellStyle6.BackColor = System.Drawing.SystemColors.Control
        DataGridViewCellStyle6.Font = New System.Drawing.Font("Microsoft Sans Serif", 8.25!, System.Drawing.FontStyle.Regular, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        DataGridViewCellStyle6.ForeColor = System.Drawing.SystemColors.WindowText
        DataGridViewCellStyle6.SelectionBackColor = System.Drawing.SystemColors.Highlight
        DataGridViewCellStyle6.SelectionForeColor = System.Drawing.SystemColors.HighlightText
        DataGridViewCellStyle6.WrapMode = System.Windows.Forms.DataGridViewTriState.[True]
        Me.dgvStructures.RowHeadersDefaultCellStyle = DataGridViewCellStyle6
        '
        'gboxCouponView
        '
        Me.gboxCouponView.Controls.Add(Me._graphicsSurface)
        resources.ApplyResources(Me.gboxCouponView, "gboxCouponView")
        Me.gboxCouponView.ForeColor = System.Drawing.SystemColors.ControlText
        Me.gboxCouponView.Name = "gboxCouponView"
        Me.gboxCouponView.TabStop = False
        '
        '_graphicsSurface
        '
        Me._graphicsSurface.AllowDrop = True
        Me._graphicsSurface.AnimationOn = False
        Me._graphicsSurface.BackColor = System.Drawing.SystemColors.ButtonHighlight
        Me._graphicsSurface.CouponViewDataOn = True
        Me._graphicsSurface.CurrentLayerOnView = 0
        resources.ApplyResources(Me._graphicsSurface, "_graphicsSurface")
        Me._graphicsSurface.ForeColor = System.Drawing.Color.Silver
        Me._graphicsSurface.InterpolationMode = System.Drawing.Drawing2D.InterpolationMode.High
        Me._graphicsSurface.IsFirstTimePaint = True
        Me._graphicsSurface.Name = "_graphicsSurface"
        Me._graphicsSurface.RulerModeOn = False
        Me._graphicsSurface.RulerPoint1 = CType(resources.GetObject("_graphicsSurface.RulerPoint1"), System.Drawing.PointF)
        Me._graphicsSurface.RulerPoint1Set = False
        Me._graphicsSurface.RulerPoint2 = CType(resources.GetObject("_graphicsSurface.RulerPoint2"), System.Drawing.PointF)
        Me._graphicsSurface.RulerPoint2Set = False
        '
        'ToolStripLeft
        '
        resources.ApplyResources(Me.ToolStripLeft, "ToolStripLeft")
        Me.ToolStripLeft.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripLeft.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Toggle_Stack_Panel, Me.ToolStripButton_Toggle_Structures_Panel, Me.ToolStripButton4_Toggle_Left_Panel})
        Me.ToolStripLeft.Name = "ToolStripLeft"
        Me.ToolStripLeft.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripLeft.Stretch = True
        '
        'ToolStripButton_Toggle_Stack_Panel
        '
        Me.ToolStripButton_Toggle_Stack_Panel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_Toggle_Stack_Panel, "ToolStripButton_Toggle_Stack_Panel")
        Me.ToolStripButton_Toggle_Stack_Panel.Name = "ToolStripButton_Toggle_Stack_Panel"
        '
        'ToolStripButton_Toggle_Structures_Panel
        '
        Me.ToolStripButton_Toggle_Structures_Panel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_Toggle_Structures_Panel, "ToolStripButton_Toggle_Structures_Panel")
        Me.ToolStripButton_Toggle_Structures_Panel.Name = "ToolStripButton_Toggle_Structures_Panel"
        '
        'ToolStripButton4_Toggle_Left_Panel
        '
        Me.ToolStripButton4_Toggle_Left_Panel.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton4_Toggle_Left_Panel, "ToolStripButton4_Toggle_Left_Panel")
        Me.ToolStripButton4_Toggle_Left_Panel.Name = "ToolStripButton4_Toggle_Left_Panel"
        '
        'ToolStrip_CouponViewControls
        '
        resources.ApplyResources(Me.ToolStrip_CouponViewControls, "ToolStrip_CouponViewControls")
        Me.ToolStrip_CouponViewControls.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStrip_CouponViewControls.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStrip_CouponViewControls.Name = "ToolStrip_CouponViewControls"
        Me.ToolStrip_CouponViewControls.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStrip_CouponViewControls.Stretch = True
        '
        'MainMenu
        '
        Me.MainMenu.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.MainMenu, "MainMenu")
        Me.MainMenu.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_File, Me.MenuItem_CouponView, Me.MenuItem_Tools, Me.MenuItem_Help, Me.MenuItem_DEBUG})
        Me.MainMenu.Name = "MainMenu"
        '
        'MenuItem_File
        '
        Me.MenuItem_File.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_File.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_File_NewCoupon, Me.toolStripSeparator1, Me.MenuItem_File_OpenCouponFile, Me.MenuItem_File_SaveCouponFile, Me.MenuItem_File_SaveCouponFile_As, Me.ToolStripSeparator8, Me.MenuItem_File_Import, Me.MenuItem_File_Export, Me.toolStripSeparator2, Me.MenuItem_File_RecentFiles, Me.OpenMostrecentFileToolStripMenuItem, Me.ToolStripSeparator7, Me.MenuItem_File_Exit})
        Me.MenuItem_File.Name = "MenuItem_File"
        resources.ApplyResources(Me.MenuItem_File, "MenuItem_File")
        '
        'MenuItem_File_NewCoupon
        '
        resources.ApplyResources(Me.MenuItem_File_NewCoupon, "MenuItem_File_NewCoupon")
        Me.MenuItem_File_NewCoupon.Name = "MenuItem_File_NewCoupon"
        '
        'toolStripSeparator1
        '
        Me.toolStripSeparator1.Name = "toolStripSeparator1"
        resources.ApplyResources(Me.toolStripSeparator1, "toolStripSeparator1")
        '
        'MenuItem_File_OpenCouponFile
        '
        resources.ApplyResources(Me.MenuItem_File_OpenCouponFile, "MenuItem_File_OpenCouponFile")
        Me.MenuItem_File_OpenCouponFile.Name = "MenuItem_File_OpenCouponFile"
        '
        'MenuItem_File_SaveCouponFile
        '
        resources.ApplyResources(Me.MenuItem_File_SaveCouponFile, "MenuItem_File_SaveCouponFile")
        Me.MenuItem_File_SaveCouponFile.Name = "MenuItem_File_SaveCouponFile"
        '
        'MenuItem_File_SaveCouponFile_As
        '
        Me.MenuItem_File_SaveCouponFile_As.Name = "MenuItem_File_SaveCouponFile_As"
        resources.ApplyResources(Me.MenuItem_File_SaveCouponFile_As, "MenuItem_File_SaveCouponFile_As")
        '
        'ToolStripSeparator8
        '
        Me.ToolStripSeparator8.Name = "ToolStripSeparator8"
        resources.ApplyResources(Me.ToolStripSeparator8, "ToolStripSeparator8")
        '
        'MenuItem_File_Import
        '
        Me.MenuItem_File_Import.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_File_Import_SpeedStack_Data, Me.MenuItem_File_Import_SpeedStack_XML_File, Me.ToolStripSeparator5, Me.MenuItem_File_Import_InStackCouponFile})
        resources.ApplyResources(Me.MenuItem_File_Import, "MenuItem_File_Import")
        Me.MenuItem_File_Import.Name = "MenuItem_File_Import"
        '
        'MenuItem_File_Import_SpeedStack_Data
        '
        Me.MenuItem_File_Import_SpeedStack_Data.Name = "MenuItem_File_Import_SpeedStack_Data"
        resources.ApplyResources(Me.MenuItem_File_Import_SpeedStack_Data, "MenuItem_File_Import_SpeedStack_Data")
        '
        'MenuItem_File_Import_SpeedStack_XML_File
        '
        Me.MenuItem_File_Import_SpeedStack_XML_File.Name = "MenuItem_File_Import_SpeedStack_XML_File"
        resources.ApplyResources(Me.MenuItem_File_Import_SpeedStack_XML_File, "MenuItem_File_Import_SpeedStack_XML_File")
        '
        'ToolStripSeparator5
        '
        Me.ToolStripSeparator5.Name = "ToolStripSeparator5"
        resources.ApplyResources(Me.ToolStripSeparator5, "ToolStripSeparator5")
        '
        'MenuItem_File_Import_InStackCouponFile
        '
        Me.MenuItem_File_Import_InStackCouponFile.Name = "MenuItem_File_Import_InStackCouponFile"
        resources.ApplyResources(Me.MenuItem_File_Import_InStackCouponFile, "MenuItem_File_Import_InStackCouponFile")
        '
        'MenuItem_File_Export
        '
        Me.MenuItem_File_Export.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_File_Export_GerberRS274X_A, Me.MenuItem_File_Export_GerberRS274X_B, Me.MenuItem_File_Export_NC_Drill, Me.MenuItem_File_Export_CITS_File})
        resources.ApplyResources(Me.MenuItem_File_Export, "MenuItem_File_Export")
        Me.MenuItem_File_Export.Name = "MenuItem_File_Export"
        '
        'MenuItem_File_Export_GerberRS274X_A
        '
        Me.MenuItem_File_Export_GerberRS274X_A.Name = "MenuItem_File_Export_GerberRS274X_A"
        resources.ApplyResources(Me.MenuItem_File_Export_GerberRS274X_A, "MenuItem_File_Export_GerberRS274X_A")
        '
        'MenuItem_File_Export_GerberRS274X_B
        '
        Me.MenuItem_File_Export_GerberRS274X_B.Name = "MenuItem_File_Export_GerberRS274X_B"
        resources.ApplyResources(Me.MenuItem_File_Export_GerberRS274X_B, "MenuItem_File_Export_GerberRS274X_B")
        '
        'MenuItem_File_Export_NC_Drill
        '
        Me.MenuItem_File_Export_NC_Drill.Name = "MenuItem_File_Export_NC_Drill"
        resources.ApplyResources(Me.MenuItem_File_Export_NC_Drill, "MenuItem_File_Export_NC_Drill")
        '
        'MenuItem_File_Export_CITS_File
        '
        Me.MenuItem_File_Export_CITS_File.Name = "MenuItem_File_Export_CITS_File"
        resources.ApplyResources(Me.MenuItem_File_Export_CITS_File, "MenuItem_File_Export_CITS_File")
        '
        'toolStripSeparator2
        '
        Me.toolStripSeparator2.Name = "toolStripSeparator2"
        resources.ApplyResources(Me.toolStripSeparator2, "toolStripSeparator2")
        '
        'MenuItem_File_RecentFiles
        '
        Me.MenuItem_File_RecentFiles.Name = "MenuItem_File_RecentFiles"
        resources.ApplyResources(Me.MenuItem_File_RecentFiles, "MenuItem_File_RecentFiles")
        '
        'OpenMostrecentFileToolStripMenuItem
        '
        Me.OpenMostrecentFileToolStripMenuItem.Name = "OpenMostrecentFileToolStripMenuItem"
        resources.ApplyResources(Me.OpenMostrecentFileToolStripMenuItem, "OpenMostrecentFileToolStripMenuItem")
        '
        'ToolStripSeparator7
        '
        Me.ToolStripSeparator7.Name = "ToolStripSeparator7"
        resources.ApplyResources(Me.ToolStripSeparator7, "ToolStripSeparator7")
        '
        'MenuItem_File_Exit
        '
        Me.MenuItem_File_Exit.Name = "MenuItem_File_Exit"
        resources.ApplyResources(Me.MenuItem_File_Exit, "MenuItem_File_Exit")
        '
        'MenuItem_CouponView
        '
        Me.MenuItem_CouponView.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_CouponView.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_CouponView_ZoomIn, Me.MenuItem_CouponView_ZoomOut, Me.MenuItem_CouponView_ZoomTo, Me.MenuItem_CouponView_ZoomExtents, Me.MenuItem_CouponView_Rotate, Me.MenuItem_CouponView_RulerTool, Me.MenuItem_CouponView_ToggleDataBox, Me.MenuItem_CouponView_RefreshCurrentStyle})
        resources.ApplyResources(Me.MenuItem_CouponView, "MenuItem_CouponView")
        Me.MenuItem_CouponView.Name = "MenuItem_CouponView"
        '
        'MenuItem_CouponView_ZoomIn
        '
        resources.ApplyResources(Me.MenuItem_CouponView_ZoomIn, "MenuItem_CouponView_ZoomIn")
        Me.MenuItem_CouponView_ZoomIn.Name = "MenuItem_CouponView_ZoomIn"
        '
        'MenuItem_CouponView_ZoomOut
        '
        resources.ApplyResources(Me.MenuItem_CouponView_ZoomOut, "MenuItem_CouponView_ZoomOut")
        Me.MenuItem_CouponView_ZoomOut.Name = "MenuItem_CouponView_ZoomOut"
        '
        'MenuItem_CouponView_ZoomTo
        '
        Me.MenuItem_CouponView_ZoomTo.Name = "MenuItem_CouponView_ZoomTo"
        resources.ApplyResources(Me.MenuItem_CouponView_ZoomTo, "MenuItem_CouponView_ZoomTo")
        '
        'MenuItem_CouponView_ZoomExtents
        '
        resources.ApplyResources(Me.MenuItem_CouponView_ZoomExtents, "MenuItem_CouponView_ZoomExtents")
        Me.MenuItem_CouponView_ZoomExtents.Name = "MenuItem_CouponView_ZoomExtents"
        '
        'MenuItem_CouponView_Rotate
        '
        Me.MenuItem_CouponView_Rotate.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_CouponView_Rotate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Rotate90CW, Me.MenuItem_Rotate90CCW})
        Me.MenuItem_CouponView_Rotate.Name = "MenuItem_CouponView_Rotate"
        resources.ApplyResources(Me.MenuItem_CouponView_Rotate, "MenuItem_CouponView_Rotate")
        '
        'MenuItem_Rotate90CW
        '
        resources.ApplyResources(Me.MenuItem_Rotate90CW, "MenuItem_Rotate90CW")
        Me.MenuItem_Rotate90CW.Name = "MenuItem_Rotate90CW"
        '
        'MenuItem_Rotate90CCW
        '
        resources.ApplyResources(Me.MenuItem_Rotate90CCW, "MenuItem_Rotate90CCW")
        Me.MenuItem_Rotate90CCW.Name = "MenuItem_Rotate90CCW"
        '
        'MenuItem_CouponView_RulerTool
        '
        Me.MenuItem_CouponView_RulerTool.CheckOnClick = True
        resources.ApplyResources(Me.MenuItem_CouponView_RulerTool, "MenuItem_CouponView_RulerTool")
        Me.MenuItem_CouponView_RulerTool.Name = "MenuItem_CouponView_RulerTool"
        '
        'MenuItem_CouponView_ToggleDataBox
        '
        Me.MenuItem_CouponView_ToggleDataBox.Checked = True
        Me.MenuItem_CouponView_ToggleDataBox.CheckOnClick = True
        Me.MenuItem_CouponView_ToggleDataBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem_CouponView_ToggleDataBox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_CouponView_ToggleDataBox.Name = "MenuItem_CouponView_ToggleDataBox"
        resources.ApplyResources(Me.MenuItem_CouponView_ToggleDataBox, "MenuItem_CouponView_ToggleDataBox")
        '
        'MenuItem_CouponView_RefreshCurrentStyle
        '
        Me.MenuItem_CouponView_RefreshCurrentStyle.Name = "MenuItem_CouponView_RefreshCurrentStyle"
        resources.ApplyResources(Me.MenuItem_CouponView_RefreshCurrentStyle, "MenuItem_CouponView_RefreshCurrentStyle")
        '
        'MenuItem_Tools
        '
        Me.MenuItem_Tools.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Tools_Language_Options, Me.MenuItem_Tools_Environment_Options, Me.MenuItem_Tools_License_Options, Me.ToolStripSeparator10, Me.MenuItem_Tools_DefineProbes, Me.MenuItem_Tools_CouponProperties, Me.MenuItem_Tools_GenerateCoupon, Me.ToolStripSeparator27, Me.MenuItem_Tools_CITSSettings, Me.MenuItem_Tools_ChangeCITSTestStructureDescriptioms, Me.ToolStripSeparator30, Me.ValidateStructuresToolStripMenuItem})
        Me.MenuItem_Tools.Name = "MenuItem_Tools"
        resources.ApplyResources(Me.MenuItem_Tools, "MenuItem_Tools")
        '
        'MenuItem_Tools_Language_Options
        '
        Me.MenuItem_Tools_Language_Options.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Tools_Language_English, Me.MenuItem_Tools_Language_Chinese_Simplified, Me.MenuItem_Tools_Language_Chinese_Traditional, Me.MenuItem_Tools_Language_German, Me.MenuItem_Tools_Language_Japanese, Me.MenuItem_Tools_Language_Korean})
        resources.ApplyResources(Me.MenuItem_Tools_Language_Options, "MenuItem_Tools_Language_Options")
        Me.MenuItem_Tools_Language_Options.Name = "MenuItem_Tools_Language_Options"
        '
        'MenuItem_Tools_Language_English
        '
        resources.ApplyResources(Me.MenuItem_Tools_Language_English, "MenuItem_Tools_Language_English")
        Me.MenuItem_Tools_Language_English.Checked = True
        Me.MenuItem_Tools_Language_English.CheckState = System.Windows.Forms.CheckState.Checked
        Me.MenuItem_Tools_Language_English.Name = "MenuItem_Tools_Language_English"
        Me.MenuItem_Tools_Language_English.TextDirection = System.Windows.Forms.ToolStripTextDirection.Horizontal
        '
        'MenuItem_Tools_Language_Chinese_Simplified
        '
        Me.MenuItem_Tools_Language_Chinese_Simplified.Name = "MenuItem_Tools_Language_Chinese_Simplified"
        resources.ApplyResources(Me.MenuItem_Tools_Language_Chinese_Simplified, "MenuItem_Tools_Language_Chinese_Simplified")
        '
        'MenuItem_Tools_Language_Chinese_Traditional
        '
        Me.MenuItem_Tools_Language_Chinese_Traditional.Name = "MenuItem_Tools_Language_Chinese_Traditional"
        resources.ApplyResources(Me.MenuItem_Tools_Language_Chinese_Traditional, "MenuItem_Tools_Language_Chinese_Traditional")
        '
        'MenuItem_Tools_Language_German
        '
        Me.MenuItem_Tools_Language_German.Name = "MenuItem_Tools_Language_German"
        resources.ApplyResources(Me.MenuItem_Tools_Language_German, "MenuItem_Tools_Language_German")
        '
        'MenuItem_Tools_Language_Japanese
        '
        Me.MenuItem_Tools_Language_Japanese.Name = "MenuItem_Tools_Language_Japanese"
        resources.ApplyResources(Me.MenuItem_Tools_Language_Japanese, "MenuItem_Tools_Language_Japanese")
        '
        'MenuItem_Tools_Language_Korean
        '
        Me.MenuItem_Tools_Language_Korean.Name = "MenuItem_Tools_Language_Korean"
        resources.ApplyResources(Me.MenuItem_Tools_Language_Korean, "MenuItem_Tools_Language_Korean")
        '
        'MenuItem_Tools_Environment_Options
        '
        resources.ApplyResources(Me.MenuItem_Tools_Environment_Options, "MenuItem_Tools_Environment_Options")
        Me.MenuItem_Tools_Environment_Options.Name = "MenuItem_Tools_Environment_Options"
        '
        'MenuItem_Tools_License_Options
        '
        Me.MenuItem_Tools_License_Options.Name = "MenuItem_Tools_License_Options"
        resources.ApplyResources(Me.MenuItem_Tools_License_Options, "MenuItem_Tools_License_Options")
        '
        'ToolStripSeparator10
        '
        Me.ToolStripSeparator10.Name = "ToolStripSeparator10"
        resources.ApplyResources(Me.ToolStripSeparator10, "ToolStripSeparator10")
        '
        'MenuItem_Tools_DefineProbes
        '
        resources.ApplyResources(Me.MenuItem_Tools_DefineProbes, "MenuItem_Tools_DefineProbes")
        Me.MenuItem_Tools_DefineProbes.Name = "MenuItem_Tools_DefineProbes"
        '
        'MenuItem_Tools_CouponProperties
        '
        resources.ApplyResources(Me.MenuItem_Tools_CouponProperties, "MenuItem_Tools_CouponProperties")
        Me.MenuItem_Tools_CouponProperties.Name = "MenuItem_Tools_CouponProperties"
        '
        'MenuItem_Tools_GenerateCoupon
        '
        Me.MenuItem_Tools_GenerateCoupon.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Tools_GenerateCoupon_Style1, Me.MenuItem_Tools_GenerateCoupon_Style1M, Me.MenuItem_Tools_GenerateCoupon_Style2, Me.MenuItem_Tools_GenerateCoupon_Style3, Me.MenuItem_Tools_GenerateCoupon_Style4, Me.MenuItem_Tools_GenerateCoupon_Style_SMA1, Me.MenuItem_Tools_GenerateCoupon_Style_SMA2, Me.MenuItem_Tools_GenerateCoupon_Style_RIE, Me.MenuItem_Tools_GenerateCoupon_Style_Ingun, Me.ToolStripSeparator4, Me.MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL, Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2, Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3, Me.MenuItem_Tools_GenerateCoupon_StyleSPP, Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL3, Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA, Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL})
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon, "MenuItem_Tools_GenerateCoupon")
        Me.MenuItem_Tools_GenerateCoupon.Name = "MenuItem_Tools_GenerateCoupon"
        '
        'MenuItem_Tools_GenerateCoupon_Style1
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style1, "MenuItem_Tools_GenerateCoupon_Style1")
        Me.MenuItem_Tools_GenerateCoupon_Style1.Name = "MenuItem_Tools_GenerateCoupon_Style1"
        '
        'MenuItem_Tools_GenerateCoupon_Style1M
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style1M, "MenuItem_Tools_GenerateCoupon_Style1M")
        Me.MenuItem_Tools_GenerateCoupon_Style1M.Name = "MenuItem_Tools_GenerateCoupon_Style1M"
        '
        'MenuItem_Tools_GenerateCoupon_Style2
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style2, "MenuItem_Tools_GenerateCoupon_Style2")
        Me.MenuItem_Tools_GenerateCoupon_Style2.Name = "MenuItem_Tools_GenerateCoupon_Style2"
        '
        'MenuItem_Tools_GenerateCoupon_Style3
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style3, "MenuItem_Tools_GenerateCoupon_Style3")
        Me.MenuItem_Tools_GenerateCoupon_Style3.Name = "MenuItem_Tools_GenerateCoupon_Style3"
        '
        'MenuItem_Tools_GenerateCoupon_Style4
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style4, "MenuItem_Tools_GenerateCoupon_Style4")
        Me.MenuItem_Tools_GenerateCoupon_Style4.Name = "MenuItem_Tools_GenerateCoupon_Style4"
        '
        'MenuItem_Tools_GenerateCoupon_Style_SMA1
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style_SMA1, "MenuItem_Tools_GenerateCoupon_Style_SMA1")
        Me.MenuItem_Tools_GenerateCoupon_Style_SMA1.Name = "MenuItem_Tools_GenerateCoupon_Style_SMA1"
        '
        'MenuItem_Tools_GenerateCoupon_Style_SMA2
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style_SMA2, "MenuItem_Tools_GenerateCoupon_Style_SMA2")
        Me.MenuItem_Tools_GenerateCoupon_Style_SMA2.Name = "MenuItem_Tools_GenerateCoupon_Style_SMA2"
        '
        'MenuItem_Tools_GenerateCoupon_Style_RIE
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style_RIE, "MenuItem_Tools_GenerateCoupon_Style_RIE")
        Me.MenuItem_Tools_GenerateCoupon_Style_RIE.Name = "MenuItem_Tools_GenerateCoupon_Style_RIE"
        '
        'MenuItem_Tools_GenerateCoupon_Style_Ingun
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_Style_Ingun, "MenuItem_Tools_GenerateCoupon_Style_Ingun")
        Me.MenuItem_Tools_GenerateCoupon_Style_Ingun.Name = "MenuItem_Tools_GenerateCoupon_Style_Ingun"
        '
        'ToolStripSeparator4
        '
        Me.ToolStripSeparator4.Name = "ToolStripSeparator4"
        resources.ApplyResources(Me.ToolStripSeparator4, "ToolStripSeparator4")
        '
        'MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL, "MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL")
        Me.MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL.Name = "MenuItem_Tools_GenerateCoupon_StylePolarSET2DIL"
        '
        'MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2, "MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2")
        Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2.Name = "MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV2"
        '
        'MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3, "MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3")
        Me.MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3.Name = "MenuItem_Tools_GenerateCoupon_StyleGGBSET2DIL_REV3"
        '
        'MenuItem_Tools_GenerateCoupon_StyleSPP
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleSPP, "MenuItem_Tools_GenerateCoupon_StyleSPP")
        Me.MenuItem_Tools_GenerateCoupon_StyleSPP.Name = "MenuItem_Tools_GenerateCoupon_StyleSPP"
        '
        'MenuItem_Tools_GenerateCoupon_StyleDeltaL3
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL3, "MenuItem_Tools_GenerateCoupon_StyleDeltaL3")
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL3.Name = "MenuItem_Tools_GenerateCoupon_StyleDeltaL3"
        '
        'MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA, "MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA")
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA.Name = "MenuItem_Tools_GenerateCoupon_StyleDeltaL4_BETA"
        '
        'MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL
        '
        resources.ApplyResources(Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL, "MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL")
        Me.MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL.Name = "MenuItem_Tools_GenerateCoupon_StyleDeltaL4_FINAL"
        '
        'ToolStripSeparator27
        '
        Me.ToolStripSeparator27.Name = "ToolStripSeparator27"
        resources.ApplyResources(Me.ToolStripSeparator27, "ToolStripSeparator27")
        '
        'MenuItem_Tools_CITSSettings
        '
        Me.MenuItem_Tools_CITSSettings.Name = "MenuItem_Tools_CITSSettings"
        resources.ApplyResources(Me.MenuItem_Tools_CITSSettings, "MenuItem_Tools_CITSSettings")
        '
        'MenuItem_Tools_ChangeCITSTestStructureDescriptioms
        '
        Me.MenuItem_Tools_ChangeCITSTestStructureDescriptioms.Name = "MenuItem_Tools_ChangeCITSTestStructureDescriptioms"
        resources.ApplyResources(Me.MenuItem_Tools_ChangeCITSTestStructureDescriptioms, "MenuItem_Tools_ChangeCITSTestStructureDescriptioms")
        '
        'ToolStripSeparator30
        '
        Me.ToolStripSeparator30.Name = "ToolStripSeparator30"
        resources.ApplyResources(Me.ToolStripSeparator30, "ToolStripSeparator30")
        '
        'ValidateStructuresToolStripMenuItem
        '
        Me.ValidateStructuresToolStripMenuItem.Name = "ValidateStructuresToolStripMenuItem"
        resources.ApplyResources(Me.ValidateStructuresToolStripMenuItem, "ValidateStructuresToolStripMenuItem")
        '
        'MenuItem_Help
        '
        Me.MenuItem_Help.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_Help.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Help_Contents, Me.ToolStripSeparator29, Me.MenuItem_Help_MixedLayersInfo, Me.MenuItem_Help_CheckForUpdates, Me.ToolStripSeparator23, Me.LicenceToolStripMenuItem, Me.ToolStripSeparator24, Me.MenuItem_Help_VisitPolarOnline, Me.ToolStripSeparator3, Me.MenuItem_Help_About})
        Me.MenuItem_Help.Name = "MenuItem_Help"
        resources.ApplyResources(Me.MenuItem_Help, "MenuItem_Help")
        '
        'MenuItem_Help_Contents
        '
        Me.MenuItem_Help_Contents.Name = "MenuItem_Help_Contents"
        resources.ApplyResources(Me.MenuItem_Help_Contents, "MenuItem_Help_Contents")
        '
        'ToolStripSeparator29
        '
        Me.ToolStripSeparator29.Name = "ToolStripSeparator29"
        resources.ApplyResources(Me.ToolStripSeparator29, "ToolStripSeparator29")
        '
        'MenuItem_Help_MixedLayersInfo
        '
        Me.MenuItem_Help_MixedLayersInfo.Name = "MenuItem_Help_MixedLayersInfo"
        resources.ApplyResources(Me.MenuItem_Help_MixedLayersInfo, "MenuItem_Help_MixedLayersInfo")
        '
        'MenuItem_Help_CheckForUpdates
        '
        resources.ApplyResources(Me.MenuItem_Help_CheckForUpdates, "MenuItem_Help_CheckForUpdates")
        Me.MenuItem_Help_CheckForUpdates.Name = "MenuItem_Help_CheckForUpdates"
        '
        'ToolStripSeparator23
        '
        Me.ToolStripSeparator23.Name = "ToolStripSeparator23"
        resources.ApplyResources(Me.ToolStripSeparator23, "ToolStripSeparator23")
        '
        'LicenceToolStripMenuItem
        '
        Me.LicenceToolStripMenuItem.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_Help_LicenseAgreement, Me.MenuItem_Help_ResetLicenceSettings})
        Me.LicenceToolStripMenuItem.Name = "LicenceToolStripMenuItem"
        resources.ApplyResources(Me.LicenceToolStripMenuItem, "LicenceToolStripMenuItem")
        '
        'MenuItem_Help_LicenseAgreement
        '
        Me.MenuItem_Help_LicenseAgreement.Name = "MenuItem_Help_LicenseAgreement"
        resources.ApplyResources(Me.MenuItem_Help_LicenseAgreement, "MenuItem_Help_LicenseAgreement")
        '
        'MenuItem_Help_ResetLicenceSettings
        '
        Me.MenuItem_Help_ResetLicenceSettings.Name = "MenuItem_Help_ResetLicenceSettings"
        resources.ApplyResources(Me.MenuItem_Help_ResetLicenceSettings, "MenuItem_Help_ResetLicenceSettings")
        '
        'ToolStripSeparator24
        '
        Me.ToolStripSeparator24.Name = "ToolStripSeparator24"
        resources.ApplyResources(Me.ToolStripSeparator24, "ToolStripSeparator24")
        '
        'MenuItem_Help_VisitPolarOnline
        '
        Me.MenuItem_Help_VisitPolarOnline.Name = "MenuItem_Help_VisitPolarOnline"
        resources.ApplyResources(Me.MenuItem_Help_VisitPolarOnline, "MenuItem_Help_VisitPolarOnline")
        '
        'ToolStripSeparator3
        '
        Me.ToolStripSeparator3.Name = "ToolStripSeparator3"
        resources.ApplyResources(Me.ToolStripSeparator3, "ToolStripSeparator3")
        '
        'MenuItem_Help_About
        '
        Me.MenuItem_Help_About.Name = "MenuItem_Help_About"
        resources.ApplyResources(Me.MenuItem_Help_About, "MenuItem_Help_About")
        '
        'MenuItem_DEBUG
        '
        Me.MenuItem_DEBUG.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.MenuItem_DEBUG.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.MenuItem_DEBUG_OutputSignalPadsData, Me.MenuItem_DEBUG_OutputHolesData, Me.MenuItem_DEBUG_OutputGerberStringsData, Me.MenuItem_DEBUG_OutputGroundPadsData, Me.MenuItem_DEBUG_OutputCoplanarGroundPads, Me.MenuItem_DEBUG_OutputTraceData, Me.MenuItem_DEBUG_OutputAntiTraceData, Me.MenuItem_DEBUG_OutputCouponOutlineData, Me.MenuItem_DEBUG_OutputStructureData, Me.MenuItem_DEBUG_OutputStructureData_LayerPriority, Me.MenuItem_DEBUG_OutputStructureData_LaunchPriority, Me.MenuItem_DEBUG_OutputThievingPadsData, Me.MenuItem_DEBUG_OutputCurrentLanguage, Me.MenuItem_DEBUG_OutputLanguageTestString, Me.MenuItem_DEBUG_CurrentSelectedLayer, Me.MenuItem_DEBUG_CurrentFileName, Me.MenuItem_DEBUG_CopperThieving_KeepOut_Data, Me.MenuItem_DEBUG_OutputStackLayerData, Me.MenuItem_DEBUG_OutputErrorCollection, Me.TempToolStripMenuItem, Me.Temp2ToolStripMenuItem, Me.Temp3ToolStripMenuItem, Me.ShowUngeneratedStructuresToolStripMenuItem, Me.ShowCustomMessageBoxToolStripMenuItem})
        Me.MenuItem_DEBUG.Name = "MenuItem_DEBUG"
        resources.ApplyResources(Me.MenuItem_DEBUG, "MenuItem_DEBUG")
        '
        'MenuItem_DEBUG_OutputSignalPadsData
        '
        Me.MenuItem_DEBUG_OutputSignalPadsData.Name = "MenuItem_DEBUG_OutputSignalPadsData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputSignalPadsData, "MenuItem_DEBUG_OutputSignalPadsData")
        '
        'MenuItem_DEBUG_OutputHolesData
        '
        Me.MenuItem_DEBUG_OutputHolesData.Name = "MenuItem_DEBUG_OutputHolesData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputHolesData, "MenuItem_DEBUG_OutputHolesData")
        '
        'MenuItem_DEBUG_OutputGerberStringsData
        '
        Me.MenuItem_DEBUG_OutputGerberStringsData.Name = "MenuItem_DEBUG_OutputGerberStringsData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputGerberStringsData, "MenuItem_DEBUG_OutputGerberStringsData")
        '
        'MenuItem_DEBUG_OutputGroundPadsData
        '
        Me.MenuItem_DEBUG_OutputGroundPadsData.Name = "MenuItem_DEBUG_OutputGroundPadsData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputGroundPadsData, "MenuItem_DEBUG_OutputGroundPadsData")
        '
        'MenuItem_DEBUG_OutputCoplanarGroundPads
        '
        Me.MenuItem_DEBUG_OutputCoplanarGroundPads.Name = "MenuItem_DEBUG_OutputCoplanarGroundPads"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputCoplanarGroundPads, "MenuItem_DEBUG_OutputCoplanarGroundPads")
        '
        'MenuItem_DEBUG_OutputTraceData
        '
        Me.MenuItem_DEBUG_OutputTraceData.Name = "MenuItem_DEBUG_OutputTraceData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputTraceData, "MenuItem_DEBUG_OutputTraceData")
        '
        'MenuItem_DEBUG_OutputAntiTraceData
        '
        Me.MenuItem_DEBUG_OutputAntiTraceData.Name = "MenuItem_DEBUG_OutputAntiTraceData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputAntiTraceData, "MenuItem_DEBUG_OutputAntiTraceData")
        '
        'MenuItem_DEBUG_OutputCouponOutlineData
        '
        Me.MenuItem_DEBUG_OutputCouponOutlineData.Name = "MenuItem_DEBUG_OutputCouponOutlineData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputCouponOutlineData, "MenuItem_DEBUG_OutputCouponOutlineData")
        '
        'MenuItem_DEBUG_OutputStructureData
        '
        Me.MenuItem_DEBUG_OutputStructureData.Name = "MenuItem_DEBUG_OutputStructureData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputStructureData, "MenuItem_DEBUG_OutputStructureData")
        '
        'MenuItem_DEBUG_OutputStructureData_LayerPriority
        '
        Me.MenuItem_DEBUG_OutputStructureData_LayerPriority.Name = "MenuItem_DEBUG_OutputStructureData_LayerPriority"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputStructureData_LayerPriority, "MenuItem_DEBUG_OutputStructureData_LayerPriority")
        '
        'MenuItem_DEBUG_OutputStructureData_LaunchPriority
        '
        Me.MenuItem_DEBUG_OutputStructureData_LaunchPriority.Name = "MenuItem_DEBUG_OutputStructureData_LaunchPriority"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputStructureData_LaunchPriority, "MenuItem_DEBUG_OutputStructureData_LaunchPriority")
        '
        'MenuItem_DEBUG_OutputThievingPadsData
        '
        Me.MenuItem_DEBUG_OutputThievingPadsData.Name = "MenuItem_DEBUG_OutputThievingPadsData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputThievingPadsData, "MenuItem_DEBUG_OutputThievingPadsData")
        '
        'MenuItem_DEBUG_OutputCurrentLanguage
        '
        Me.MenuItem_DEBUG_OutputCurrentLanguage.Name = "MenuItem_DEBUG_OutputCurrentLanguage"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputCurrentLanguage, "MenuItem_DEBUG_OutputCurrentLanguage")
        '
        'MenuItem_DEBUG_OutputLanguageTestString
        '
        Me.MenuItem_DEBUG_OutputLanguageTestString.Name = "MenuItem_DEBUG_OutputLanguageTestString"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputLanguageTestString, "MenuItem_DEBUG_OutputLanguageTestString")
        '
        'MenuItem_DEBUG_CurrentSelectedLayer
        '
        Me.MenuItem_DEBUG_CurrentSelectedLayer.Name = "MenuItem_DEBUG_CurrentSelectedLayer"
        resources.ApplyResources(Me.MenuItem_DEBUG_CurrentSelectedLayer, "MenuItem_DEBUG_CurrentSelectedLayer")
        '
        'MenuItem_DEBUG_CurrentFileName
        '
        Me.MenuItem_DEBUG_CurrentFileName.Name = "MenuItem_DEBUG_CurrentFileName"
        resources.ApplyResources(Me.MenuItem_DEBUG_CurrentFileName, "MenuItem_DEBUG_CurrentFileName")
        '
        'MenuItem_DEBUG_CopperThieving_KeepOut_Data
        '
        Me.MenuItem_DEBUG_CopperThieving_KeepOut_Data.Name = "MenuItem_DEBUG_CopperThieving_KeepOut_Data"
        resources.ApplyResources(Me.MenuItem_DEBUG_CopperThieving_KeepOut_Data, "MenuItem_DEBUG_CopperThieving_KeepOut_Data")
        '
        'MenuItem_DEBUG_OutputStackLayerData
        '
        Me.MenuItem_DEBUG_OutputStackLayerData.Name = "MenuItem_DEBUG_OutputStackLayerData"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputStackLayerData, "MenuItem_DEBUG_OutputStackLayerData")
        '
        'MenuItem_DEBUG_OutputErrorCollection
        '
        Me.MenuItem_DEBUG_OutputErrorCollection.Name = "MenuItem_DEBUG_OutputErrorCollection"
        resources.ApplyResources(Me.MenuItem_DEBUG_OutputErrorCollection, "MenuItem_DEBUG_OutputErrorCollection")
        '
        'TempToolStripMenuItem
        '
        Me.TempToolStripMenuItem.Name = "TempToolStripMenuItem"
        resources.ApplyResources(Me.TempToolStripMenuItem, "TempToolStripMenuItem")
        '
        'Temp2ToolStripMenuItem
        '
        Me.Temp2ToolStripMenuItem.Name = "Temp2ToolStripMenuItem"
        resources.ApplyResources(Me.Temp2ToolStripMenuItem, "Temp2ToolStripMenuItem")
        '
        'Temp3ToolStripMenuItem
        '
        Me.Temp3ToolStripMenuItem.Name = "Temp3ToolStripMenuItem"
        resources.ApplyResources(Me.Temp3ToolStripMenuItem, "Temp3ToolStripMenuItem")
        '
        'ShowUngeneratedStructuresToolStripMenuItem
        '
        Me.ShowUngeneratedStructuresToolStripMenuItem.Name = "ShowUngeneratedStructuresToolStripMenuItem"
        resources.ApplyResources(Me.ShowUngeneratedStructuresToolStripMenuItem, "ShowUngeneratedStructuresToolStripMenuItem")
        '
        'ShowCustomMessageBoxToolStripMenuItem
        '
        Me.ShowCustomMessageBoxToolStripMenuItem.Name = "ShowCustomMessageBoxToolStripMenuItem"
        resources.ApplyResources(Me.ShowCustomMessageBoxToolStripMenuItem, "ShowCustomMessageBoxToolStripMenuItem")
        '
        'ToolStripMain_Standard
        '
        resources.ApplyResources(Me.ToolStripMain_Standard, "ToolStripMain_Standard")
        Me.ToolStripMain_Standard.GripMargin = New System.Windows.Forms.Padding(0)
        Me.ToolStripMain_Standard.GripStyle = System.Windows.Forms.ToolStripGripStyle.Hidden
        Me.ToolStripMain_Standard.ImageScalingSize = New System.Drawing.Size(36, 36)
        Me.ToolStripMain_Standard.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_NewProject, Me.ToolStripButton_OpenFile, Me.ToolStripButton_SaveFile, Me.ToolStripSeparator36, Me.ToolStripSeparator16, Me.ToolStripButton_DefineProbes, Me.ToolStripButton_CouponProperties, Me.ToolStripSeparator37, Me.ToolStripSeparator6, Me.ToolStripButton_ZoomIn, Me.ToolStripButton_ZoomOut, Me.ToolStripButton_ZoomExtents, Me.ToolStripButton_ZoomTo, Me.ToolStripButton_RotateView90CCW, Me.ToolStripButton_RotateView90CW, Me.ToolStripSeparator35, Me.ToolStripButton_RulerTool, Me.ToolStripButton_ToggleCouponViewDataBox, Me.ToolStripButton_ToggleDrawMode, Me.ToolStripButton_ValidateStructures, Me.ToolStripSeparator28, Me.ToolStripSeparator13, Me.ToolStripDropDownButton_Generate, Me.ToolStripSeparator15, Me.ToolStripComboBox_Units, Me.ToolStripSeparator14, Me.ToolStripTextBox_UserCouponText, Me.ToolStripButton_FinishedUserTextEditing})
        Me.ToolStripMain_Standard.Name = "ToolStripMain_Standard"
        Me.ToolStripMain_Standard.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ToolStripMain_Standard.Stretch = True
        '
        'ToolStripButton_NewProject
        '
        resources.ApplyResources(Me.ToolStripButton_NewProject, "ToolStripButton_NewProject")
        Me.ToolStripButton_NewProject.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_NewProject.Name = "ToolStripButton_NewProject"
        '
        'ToolStripButton_OpenFile
        '
        resources.ApplyResources(Me.ToolStripButton_OpenFile, "ToolStripButton_OpenFile")
        Me.ToolStripButton_OpenFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_OpenFile.Name = "ToolStripButton_OpenFile"
        '
        'ToolStripButton_SaveFile
        '
        resources.ApplyResources(Me.ToolStripButton_SaveFile, "ToolStripButton_SaveFile")
        Me.ToolStripButton_SaveFile.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_SaveFile.Name = "ToolStripButton_SaveFile"
        '
        'ToolStripSeparator36
        '
        resources.ApplyResources(Me.ToolStripSeparator36, "ToolStripSeparator36")
        Me.ToolStripSeparator36.Name = "ToolStripSeparator36"
        '
        'ToolStripSeparator16
        '
        Me.ToolStripSeparator16.Name = "ToolStripSeparator16"
        resources.ApplyResources(Me.ToolStripSeparator16, "ToolStripSeparator16")
        '
        'ToolStripButton_DefineProbes
        '
        resources.ApplyResources(Me.ToolStripButton_DefineProbes, "ToolStripButton_DefineProbes")
        Me.ToolStripButton_DefineProbes.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_DefineProbes.Name = "ToolStripButton_DefineProbes"
        '
        'ToolStripButton_CouponProperties
        '
        resources.ApplyResources(Me.ToolStripButton_CouponProperties, "ToolStripButton_CouponProperties")
        Me.ToolStripButton_CouponProperties.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_CouponProperties.Name = "ToolStripButton_CouponProperties"
        '
        'ToolStripSeparator37
        '
        resources.ApplyResources(Me.ToolStripSeparator37, "ToolStripSeparator37")
        Me.ToolStripSeparator37.Name = "ToolStripSeparator37"
        '
        'ToolStripSeparator6
        '
        Me.ToolStripSeparator6.Name = "ToolStripSeparator6"
        resources.ApplyResources(Me.ToolStripSeparator6, "ToolStripSeparator6")
        '
        'ToolStripButton_ZoomIn
        '
        resources.ApplyResources(Me.ToolStripButton_ZoomIn, "ToolStripButton_ZoomIn")
        Me.ToolStripButton_ZoomIn.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_ZoomIn.Name = "ToolStripButton_ZoomIn"
        '
        'ToolStripButton_ZoomOut
        '
        resources.ApplyResources(Me.ToolStripButton_ZoomOut, "ToolStripButton_ZoomOut")
        Me.ToolStripButton_ZoomOut.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_ZoomOut.Name = "ToolStripButton_ZoomOut"
        '
        'ToolStripButton_ZoomExtents
        '
        resources.ApplyResources(Me.ToolStripButton_ZoomExtents, "ToolStripButton_ZoomExtents")
        Me.ToolStripButton_ZoomExtents.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_ZoomExtents.Name = "ToolStripButton_ZoomExtents"
        '
        'ToolStripButton_ZoomTo
        '
        resources.ApplyResources(Me.ToolStripButton_ZoomTo, "ToolStripButton_ZoomTo")
        Me.ToolStripButton_ZoomTo.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_ZoomTo.Name = "ToolStripButton_ZoomTo"
        '
        'ToolStripButton_RotateView90CCW
        '
        resources.ApplyResources(Me.ToolStripButton_RotateView90CCW, "ToolStripButton_RotateView90CCW")
        Me.ToolStripButton_RotateView90CCW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_RotateView90CCW.Name = "ToolStripButton_RotateView90CCW"
        '
        'ToolStripButton_RotateView90CW
        '
        resources.ApplyResources(Me.ToolStripButton_RotateView90CW, "ToolStripButton_RotateView90CW")
        Me.ToolStripButton_RotateView90CW.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_RotateView90CW.Name = "ToolStripButton_RotateView90CW"
        '
        'ToolStripSeparator35
        '
        Me.ToolStripSeparator35.Name = "ToolStripSeparator35"
        resources.ApplyResources(Me.ToolStripSeparator35, "ToolStripSeparator35")
        '
        'ToolStripButton_RulerTool
        '
        resources.ApplyResources(Me.ToolStripButton_RulerTool, "ToolStripButton_RulerTool")
        Me.ToolStripButton_RulerTool.CheckOnClick = True
        Me.ToolStripButton_RulerTool.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_RulerTool.Name = "ToolStripButton_RulerTool"
        '
        'ToolStripButton_ToggleCouponViewDataBox
        '
        resources.ApplyResources(Me.ToolStripButton_ToggleCouponViewDataBox, "ToolStripButton_ToggleCouponViewDataBox")
        Me.ToolStripButton_ToggleCouponViewDataBox.Checked = True
        Me.ToolStripButton_ToggleCouponViewDataBox.CheckOnClick = True
        Me.ToolStripButton_ToggleCouponViewDataBox.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripButton_ToggleCouponViewDataBox.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        Me.ToolStripButton_ToggleCouponViewDataBox.Name = "ToolStripButton_ToggleCouponViewDataBox"
        '
        'ToolStripButton_ToggleDrawMode
        '
        Me.ToolStripButton_ToggleDrawMode.CheckOnClick = True
        Me.ToolStripButton_ToggleDrawMode.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_ToggleDrawMode, "ToolStripButton_ToggleDrawMode")
        Me.ToolStripButton_ToggleDrawMode.Name = "ToolStripButton_ToggleDrawMode"
        '
        'ToolStripButton_ValidateStructures
        '
        Me.ToolStripButton_ValidateStructures.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_ValidateStructures, "ToolStripButton_ValidateStructures")
        Me.ToolStripButton_ValidateStructures.Name = "ToolStripButton_ValidateStructures"
        '
        'ToolStripSeparator28
        '
        resources.ApplyResources(Me.ToolStripSeparator28, "ToolStripSeparator28")
        Me.ToolStripSeparator28.Name = "ToolStripSeparator28"
        '
        'ToolStripSeparator13
        '
        Me.ToolStripSeparator13.Name = "ToolStripSeparator13"
        Me.ToolStripSeparator13.Padding = New System.Windows.Forms.Padding(40, 0, 40, 0)
        resources.ApplyResources(Me.ToolStripSeparator13, "ToolStripSeparator13")
        '
        'ToolStripDropDownButton_Generate
        '
        resources.ApplyResources(Me.ToolStripDropDownButton_Generate, "ToolStripDropDownButton_Generate")
        Me.ToolStripDropDownButton_Generate.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripButton_Generate_Style_01, Me.ToolStripButton_Generate_Style_01M, Me.ToolStripButton_Generate_Style_02, Me.ToolStripButton_Generate_Style_03, Me.ToolStripButton_Generate_Style_04, Me.ToolStripButton_Generate_Style_SMA_01, Me.ToolStripButton_Generate_Style_SMA_02, Me.ToolStripButton_Generate_Style_RIE, Me.ToolStripButton_Generate_Style_Ingun, Me.ToolStripSeparator17, Me.ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL, Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2, Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3, Me.ToolStripButton_Generate_Style_ATLAS_SPP, Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L3, Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA, Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL})
        Me.ToolStripDropDownButton_Generate.Name = "ToolStripDropDownButton_Generate"
        '
        'ToolStripButton_Generate_Style_01
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_01, "ToolStripButton_Generate_Style_01")
        Me.ToolStripButton_Generate_Style_01.Name = "ToolStripButton_Generate_Style_01"
        '
        'ToolStripButton_Generate_Style_01M
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_01M, "ToolStripButton_Generate_Style_01M")
        Me.ToolStripButton_Generate_Style_01M.Name = "ToolStripButton_Generate_Style_01M"
        '
        'ToolStripButton_Generate_Style_02
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_02, "ToolStripButton_Generate_Style_02")
        Me.ToolStripButton_Generate_Style_02.Name = "ToolStripButton_Generate_Style_02"
        '
        'ToolStripButton_Generate_Style_03
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_03, "ToolStripButton_Generate_Style_03")
        Me.ToolStripButton_Generate_Style_03.Name = "ToolStripButton_Generate_Style_03"
        '
        'ToolStripButton_Generate_Style_04
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_04, "ToolStripButton_Generate_Style_04")
        Me.ToolStripButton_Generate_Style_04.Name = "ToolStripButton_Generate_Style_04"
        '
        'ToolStripButton_Generate_Style_SMA_01
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_SMA_01, "ToolStripButton_Generate_Style_SMA_01")
        Me.ToolStripButton_Generate_Style_SMA_01.Name = "ToolStripButton_Generate_Style_SMA_01"
        '
        'ToolStripButton_Generate_Style_SMA_02
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_SMA_02, "ToolStripButton_Generate_Style_SMA_02")
        Me.ToolStripButton_Generate_Style_SMA_02.Name = "ToolStripButton_Generate_Style_SMA_02"
        '
        'ToolStripButton_Generate_Style_RIE
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_RIE, "ToolStripButton_Generate_Style_RIE")
        Me.ToolStripButton_Generate_Style_RIE.Name = "ToolStripButton_Generate_Style_RIE"
        '
        'ToolStripButton_Generate_Style_Ingun
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_Ingun, "ToolStripButton_Generate_Style_Ingun")
        Me.ToolStripButton_Generate_Style_Ingun.Name = "ToolStripButton_Generate_Style_Ingun"
        '
        'ToolStripSeparator17
        '
        Me.ToolStripSeparator17.Name = "ToolStripSeparator17"
        resources.ApplyResources(Me.ToolStripSeparator17, "ToolStripSeparator17")
        '
        'ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL
        '
        Me.ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL.AutoToolTip = True
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL, "ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL")
        Me.ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL.Name = "ToolStripButton_Generate_Style_ATLAS_POLAR_SET2DIL"
        '
        'ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2, "ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2")
        Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2.Name = "ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV2"
        '
        'ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3, "ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3")
        Me.ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3.Name = "ToolStripButton_Generate_Style_ATLAS_GGB_SET2DIL_REV3"
        '
        'ToolStripButton_Generate_Style_ATLAS_SPP
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_SPP, "ToolStripButton_Generate_Style_ATLAS_SPP")
        Me.ToolStripButton_Generate_Style_ATLAS_SPP.Name = "ToolStripButton_Generate_Style_ATLAS_SPP"
        '
        'ToolStripButton_Generate_Style_ATLAS_DELTA_L3
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L3, "ToolStripButton_Generate_Style_ATLAS_DELTA_L3")
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L3.Name = "ToolStripButton_Generate_Style_ATLAS_DELTA_L3"
        '
        'ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA, "ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA")
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA.Name = "ToolStripButton_Generate_Style_ATLAS_DELTA_L4_BETA"
        '
        'ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL
        '
        resources.ApplyResources(Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL, "ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL")
        Me.ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL.Name = "ToolStripButton_Generate_Style_ATLAS_DELTA_L4_FINAL"
        '
        'ToolStripSeparator15
        '
        Me.ToolStripSeparator15.Name = "ToolStripSeparator15"
        Me.ToolStripSeparator15.Padding = New System.Windows.Forms.Padding(4, 0, 4, 0)
        resources.ApplyResources(Me.ToolStripSeparator15, "ToolStripSeparator15")
        '
        'ToolStripComboBox_Units
        '
        Me.ToolStripComboBox_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ToolStripComboBox_Units, "ToolStripComboBox_Units")
        Me.ToolStripComboBox_Units.Name = "ToolStripComboBox_Units"
        '
        'ToolStripSeparator14
        '
        Me.ToolStripSeparator14.Name = "ToolStripSeparator14"
        resources.ApplyResources(Me.ToolStripSeparator14, "ToolStripSeparator14")
        '
        'ToolStripTextBox_UserCouponText
        '
        resources.ApplyResources(Me.ToolStripTextBox_UserCouponText, "ToolStripTextBox_UserCouponText")
        Me.ToolStripTextBox_UserCouponText.Name = "ToolStripTextBox_UserCouponText"
        '
        'ToolStripButton_FinishedUserTextEditing
        '
        Me.ToolStripButton_FinishedUserTextEditing.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Image
        resources.ApplyResources(Me.ToolStripButton_FinishedUserTextEditing, "ToolStripButton_FinishedUserTextEditing")
        Me.ToolStripButton_FinishedUserTextEditing.Name = "ToolStripButton_FinishedUserTextEditing"
        '
        'ContextMenuStrip_Structures
        '
        Me.ContextMenuStrip_Structures.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Structures_EditStructureParameters, Me.ContextMenuStrip_Structures_EditCITSTestData, Me.ToolStripSeparator31, Me.ContextMenuStrip_Structures_UnCheckAll, Me.ContextMenuStrip_Structures_CheckAll, Me.ContextMenuStrip_Structures_Check, Me.ToolStripSeparator9, Me.ContextMenuStrip_Structures_MoveUp, Me.ContextMenuStrip_Structures_MoveDown, Me.ToolStripSeparator12, Me.ContextMenuStrip_Structures_RemoveStructure, Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom, Me.ToolStripSeparator11, Me.ContextMenuStrip_Structures_ApplyUpdateChanges, Me.ContextMenuStrip_Structures_Duplicate})
        Me.ContextMenuStrip_Structures.Name = "ContextMenuStrip_Structures"
        Me.ContextMenuStrip_Structures.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip_Structures.ShowImageMargin = False
        resources.ApplyResources(Me.ContextMenuStrip_Structures, "ContextMenuStrip_Structures")
        '
        'ContextMenuStrip_Structures_EditStructureParameters
        '
        Me.ContextMenuStrip_Structures_EditStructureParameters.Name = "ContextMenuStrip_Structures_EditStructureParameters"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_EditStructureParameters, "ContextMenuStrip_Structures_EditStructureParameters")
        '
        'ContextMenuStrip_Structures_EditCITSTestData
        '
        Me.ContextMenuStrip_Structures_EditCITSTestData.Name = "ContextMenuStrip_Structures_EditCITSTestData"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_EditCITSTestData, "ContextMenuStrip_Structures_EditCITSTestData")
        '
        'ToolStripSeparator31
        '
        Me.ToolStripSeparator31.Name = "ToolStripSeparator31"
        resources.ApplyResources(Me.ToolStripSeparator31, "ToolStripSeparator31")
        '
        'ContextMenuStrip_Structures_UnCheckAll
        '
        Me.ContextMenuStrip_Structures_UnCheckAll.Name = "ContextMenuStrip_Structures_UnCheckAll"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_UnCheckAll, "ContextMenuStrip_Structures_UnCheckAll")
        '
        'ContextMenuStrip_Structures_CheckAll
        '
        Me.ContextMenuStrip_Structures_CheckAll.Name = "ContextMenuStrip_Structures_CheckAll"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_CheckAll, "ContextMenuStrip_Structures_CheckAll")
        '
        'ContextMenuStrip_Structures_Check
        '
        Me.ContextMenuStrip_Structures_Check.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Structures_Check_SingleEndedOnly, Me.ContextMenuStrip_Structures_Check_DifferentialOnly})
        Me.ContextMenuStrip_Structures_Check.Name = "ContextMenuStrip_Structures_Check"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_Check, "ContextMenuStrip_Structures_Check")
        '
        'ContextMenuStrip_Structures_Check_SingleEndedOnly
        '
        Me.ContextMenuStrip_Structures_Check_SingleEndedOnly.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Structures_Check_SingleEndedOnly.Name = "ContextMenuStrip_Structures_Check_SingleEndedOnly"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_Check_SingleEndedOnly, "ContextMenuStrip_Structures_Check_SingleEndedOnly")
        '
        'ContextMenuStrip_Structures_Check_DifferentialOnly
        '
        Me.ContextMenuStrip_Structures_Check_DifferentialOnly.Name = "ContextMenuStrip_Structures_Check_DifferentialOnly"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_Check_DifferentialOnly, "ContextMenuStrip_Structures_Check_DifferentialOnly")
        '
        'ToolStripSeparator9
        '
        Me.ToolStripSeparator9.Name = "ToolStripSeparator9"
        resources.ApplyResources(Me.ToolStripSeparator9, "ToolStripSeparator9")
        '
        'ContextMenuStrip_Structures_MoveUp
        '
        resources.ApplyResources(Me.ContextMenuStrip_Structures_MoveUp, "ContextMenuStrip_Structures_MoveUp")
        Me.ContextMenuStrip_Structures_MoveUp.Name = "ContextMenuStrip_Structures_MoveUp"
        '
        'ContextMenuStrip_Structures_MoveDown
        '
        Me.ContextMenuStrip_Structures_MoveDown.Name = "ContextMenuStrip_Structures_MoveDown"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_MoveDown, "ContextMenuStrip_Structures_MoveDown")
        '
        'ToolStripSeparator12
        '
        Me.ToolStripSeparator12.Name = "ToolStripSeparator12"
        resources.ApplyResources(Me.ToolStripSeparator12, "ToolStripSeparator12")
        '
        'ContextMenuStrip_Structures_RemoveStructure
        '
        Me.ContextMenuStrip_Structures_RemoveStructure.Name = "ContextMenuStrip_Structures_RemoveStructure"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_RemoveStructure, "ContextMenuStrip_Structures_RemoveStructure")
        '
        'ContextMenuStrip_Structures_RemoveAllStructuresFrom
        '
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly, Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers})
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom.Name = "ContextMenuStrip_Structures_RemoveAllStructuresFrom"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom, "ContextMenuStrip_Structures_RemoveAllStructuresFrom")
        '
        'ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly
        '
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly.Name = "ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly, "ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly")
        '
        'ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers
        '
        Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers.Name = "ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers, "ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers")
        '
        'ToolStripSeparator11
        '
        Me.ToolStripSeparator11.Name = "ToolStripSeparator11"
        resources.ApplyResources(Me.ToolStripSeparator11, "ToolStripSeparator11")
        '
        'ContextMenuStrip_Structures_ApplyUpdateChanges
        '
        Me.ContextMenuStrip_Structures_ApplyUpdateChanges.Name = "ContextMenuStrip_Structures_ApplyUpdateChanges"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_ApplyUpdateChanges, "ContextMenuStrip_Structures_ApplyUpdateChanges")
        '
        'ContextMenuStrip_Structures_Duplicate
        '
        Me.ContextMenuStrip_Structures_Duplicate.Name = "ContextMenuStrip_Structures_Duplicate"
        resources.ApplyResources(Me.ContextMenuStrip_Structures_Duplicate, "ContextMenuStrip_Structures_Duplicate")
        '
        'ContextMenuStrip_Stack
        '
        Me.ContextMenuStrip_Stack.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer, Me.ContextMenuStrip_Stack_SwitchLayerTo, Me.ContextMenuStrip_Stack_InvertThisLayersText, Me.ToolStripSeparator20, Me.ContextMenuStrip_Stack_RemoveLayer, Me.ToolStripSeparator21, Me.ContextMenuStrip_Stack_AddImpedanceStructure, Me.ContextMenuStrip_Stack_AddImpedanceStructure_FromSi})
        Me.ContextMenuStrip_Stack.Name = "ContextMenuStrip_Stack"
        Me.ContextMenuStrip_Stack.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        Me.ContextMenuStrip_Stack.ShowImageMargin = False
        resources.ApplyResources(Me.ContextMenuStrip_Stack, "ContextMenuStrip_Stack")
        '
        'ContextMenuStrip_Stack_InsertLayer
        '
        Me.ContextMenuStrip_Stack_InsertLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer, Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer})
        Me.ContextMenuStrip_Stack_InsertLayer.Name = "ContextMenuStrip_Stack_InsertLayer"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer, "ContextMenuStrip_Stack_InsertLayer")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal, Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane, Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed})
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal, Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane})
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal")
        '
        'ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane
        '
        Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane.Name = "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane, "ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal, Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane, Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed})
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal, Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane})
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal")
        '
        'ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane
        '
        Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane.Name = "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane, "ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_SwitchLayerTo_Signal, Me.ContextMenuStrip_Stack_SwitchLayerTo_Plane, Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed})
        Me.ContextMenuStrip_Stack_SwitchLayerTo.Name = "ContextMenuStrip_Stack_SwitchLayerTo"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo, "ContextMenuStrip_Stack_SwitchLayerTo")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo_Signal
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Signal.Name = "ContextMenuStrip_Stack_SwitchLayerTo_Signal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo_Signal, "ContextMenuStrip_Stack_SwitchLayerTo_Signal")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo_Plane
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Plane.Name = "ContextMenuStrip_Stack_SwitchLayerTo_Plane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo_Plane, "ContextMenuStrip_Stack_SwitchLayerTo_Plane")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo_Mixed
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal, Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane})
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed.Name = "ContextMenuStrip_Stack_SwitchLayerTo_Mixed"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed, "ContextMenuStrip_Stack_SwitchLayerTo_Mixed")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Name = "ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal, "ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal")
        '
        'ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane
        '
        Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Name = "ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane, "ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane")
        '
        'ContextMenuStrip_Stack_InvertThisLayersText
        '
        Me.ContextMenuStrip_Stack_InvertThisLayersText.Name = "ContextMenuStrip_Stack_InvertThisLayersText"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_InvertThisLayersText, "ContextMenuStrip_Stack_InvertThisLayersText")
        '
        'ToolStripSeparator20
        '
        Me.ToolStripSeparator20.Name = "ToolStripSeparator20"
        resources.ApplyResources(Me.ToolStripSeparator20, "ToolStripSeparator20")
        '
        'ContextMenuStrip_Stack_RemoveLayer
        '
        Me.ContextMenuStrip_Stack_RemoveLayer.Name = "ContextMenuStrip_Stack_RemoveLayer"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_RemoveLayer, "ContextMenuStrip_Stack_RemoveLayer")
        '
        'ToolStripSeparator21
        '
        Me.ToolStripSeparator21.Name = "ToolStripSeparator21"
        resources.ApplyResources(Me.ToolStripSeparator21, "ToolStripSeparator21")
        '
        'ContextMenuStrip_Stack_AddImpedanceStructure
        '
        Me.ContextMenuStrip_Stack_AddImpedanceStructure.Name = "ContextMenuStrip_Stack_AddImpedanceStructure"
        resources.ApplyResources(Me.ContextMenuStrip_Stack_AddImpedanceStructure, "ContextMenuStrip_Stack_AddImpedanceStructure")
        '
        'ContextMenuStrip_Stack_AddImpedanceStructure_FromSi
        '
        resources.ApplyResources(Me.ContextMenuStrip_Stack_AddImpedanceStructure_FromSi, "ContextMenuStrip_Stack_AddImpedanceStructure_FromSi")
        Me.ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Name = "ContextMenuStrip_Stack_AddImpedanceStructure_FromSi"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel1})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel1
        '
        Me.ToolStripStatusLabel1.BackColor = System.Drawing.SystemColors.Control
        resources.ApplyResources(Me.ToolStripStatusLabel1, "ToolStripStatusLabel1")
        Me.ToolStripStatusLabel1.ForeColor = System.Drawing.SystemColors.InactiveCaptionText
        Me.ToolStripStatusLabel1.Name = "ToolStripStatusLabel1"
        Me.ToolStripStatusLabel1.Spring = True
        '
        'flashTimer
        '
        Me.flashTimer.Interval = 500
        '
        'ContextMenuStrip_StructuresColumns_Header_Only
        '
        Me.ContextMenuStrip_StructuresColumns_Header_Only.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ColumnsToolStripMenuItem, Me.ToolStripSeparator19, Me.ToolStripMenuItem_TargetImpedance, Me.ToolStripMenuItem_TargetTolerance, Me.ToolStripMenuItem_W1, Me.ToolStripMenuItem_S1, Me.ToolStripMenuItem_G1, Me.ToolStripMenuItem_D1, Me.ToolStripMenuItem_O1, Me.ToolStripMenuItem_SignalLayer, Me.ToolStripMenuItem_RefLayer1, Me.ToolStripMenuItem_RefLayer2})
        Me.ContextMenuStrip_StructuresColumns_Header_Only.Name = "ContextMenuStrip_StructuresColumns_Header_Only"
        resources.ApplyResources(Me.ContextMenuStrip_StructuresColumns_Header_Only, "ContextMenuStrip_StructuresColumns_Header_Only")
        '
        'ColumnsToolStripMenuItem
        '
        resources.ApplyResources(Me.ColumnsToolStripMenuItem, "ColumnsToolStripMenuItem")
        Me.ColumnsToolStripMenuItem.Name = "ColumnsToolStripMenuItem"
        '
        'ToolStripSeparator19
        '
        Me.ToolStripSeparator19.Name = "ToolStripSeparator19"
        resources.ApplyResources(Me.ToolStripSeparator19, "ToolStripSeparator19")
        '
        'ToolStripMenuItem_TargetImpedance
        '
        Me.ToolStripMenuItem_TargetImpedance.BackColor = System.Drawing.SystemColors.Control
        Me.ToolStripMenuItem_TargetImpedance.Checked = True
        Me.ToolStripMenuItem_TargetImpedance.CheckOnClick = True
        Me.ToolStripMenuItem_TargetImpedance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_TargetImpedance.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem_TargetImpedance.Name = "ToolStripMenuItem_TargetImpedance"
        resources.ApplyResources(Me.ToolStripMenuItem_TargetImpedance, "ToolStripMenuItem_TargetImpedance")
        '
        'ToolStripMenuItem_TargetTolerance
        '
        Me.ToolStripMenuItem_TargetTolerance.Checked = True
        Me.ToolStripMenuItem_TargetTolerance.CheckOnClick = True
        Me.ToolStripMenuItem_TargetTolerance.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_TargetTolerance.Name = "ToolStripMenuItem_TargetTolerance"
        resources.ApplyResources(Me.ToolStripMenuItem_TargetTolerance, "ToolStripMenuItem_TargetTolerance")
        '
        'ToolStripMenuItem_W1
        '
        Me.ToolStripMenuItem_W1.Checked = True
        Me.ToolStripMenuItem_W1.CheckOnClick = True
        Me.ToolStripMenuItem_W1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_W1.Name = "ToolStripMenuItem_W1"
        resources.ApplyResources(Me.ToolStripMenuItem_W1, "ToolStripMenuItem_W1")
        '
        'ToolStripMenuItem_S1
        '
        Me.ToolStripMenuItem_S1.Checked = True
        Me.ToolStripMenuItem_S1.CheckOnClick = True
        Me.ToolStripMenuItem_S1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_S1.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        Me.ToolStripMenuItem_S1.Name = "ToolStripMenuItem_S1"
        resources.ApplyResources(Me.ToolStripMenuItem_S1, "ToolStripMenuItem_S1")
        '
        'ToolStripMenuItem_G1
        '
        Me.ToolStripMenuItem_G1.Checked = True
        Me.ToolStripMenuItem_G1.CheckOnClick = True
        Me.ToolStripMenuItem_G1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_G1.Name = "ToolStripMenuItem_G1"
        resources.ApplyResources(Me.ToolStripMenuItem_G1, "ToolStripMenuItem_G1")
        '
        'ToolStripMenuItem_D1
        '
        Me.ToolStripMenuItem_D1.Checked = True
        Me.ToolStripMenuItem_D1.CheckOnClick = True
        Me.ToolStripMenuItem_D1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_D1.Name = "ToolStripMenuItem_D1"
        resources.ApplyResources(Me.ToolStripMenuItem_D1, "ToolStripMenuItem_D1")
        '
        'ToolStripMenuItem_O1
        '
        Me.ToolStripMenuItem_O1.Checked = True
        Me.ToolStripMenuItem_O1.CheckOnClick = True
        Me.ToolStripMenuItem_O1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_O1.Name = "ToolStripMenuItem_O1"
        resources.ApplyResources(Me.ToolStripMenuItem_O1, "ToolStripMenuItem_O1")
        '
        'ToolStripMenuItem_SignalLayer
        '
        Me.ToolStripMenuItem_SignalLayer.Checked = True
        Me.ToolStripMenuItem_SignalLayer.CheckOnClick = True
        Me.ToolStripMenuItem_SignalLayer.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_SignalLayer.Name = "ToolStripMenuItem_SignalLayer"
        resources.ApplyResources(Me.ToolStripMenuItem_SignalLayer, "ToolStripMenuItem_SignalLayer")
        '
        'ToolStripMenuItem_RefLayer1
        '
        Me.ToolStripMenuItem_RefLayer1.Checked = True
        Me.ToolStripMenuItem_RefLayer1.CheckOnClick = True
        Me.ToolStripMenuItem_RefLayer1.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_RefLayer1.Name = "ToolStripMenuItem_RefLayer1"
        resources.ApplyResources(Me.ToolStripMenuItem_RefLayer1, "ToolStripMenuItem_RefLayer1")
        '
        'ToolStripMenuItem_RefLayer2
        '
        Me.ToolStripMenuItem_RefLayer2.Checked = True
        Me.ToolStripMenuItem_RefLayer2.CheckOnClick = True
        Me.ToolStripMenuItem_RefLayer2.CheckState = System.Windows.Forms.CheckState.Checked
        Me.ToolStripMenuItem_RefLayer2.Name = "ToolStripMenuItem_RefLayer2"
        resources.ApplyResources(Me.ToolStripMenuItem_RefLayer2, "ToolStripMenuItem_RefLayer2")
        '
        'ToolStripSeparator18
        '
        resources.ApplyResources(Me.ToolStripSeparator18, "ToolStripSeparator18")
        Me.ToolStripSeparator18.Name = "ToolStripSeparator18"
        '
        'frmMain
        '
        Me.AllowDrop = True
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.ToolStripContainerMain)
        Me.Controls.Add(Me.StatusStrip1)
        Me.DoubleBuffered = True
        Me.Name = "frmMain"
        Me.TransparencyKey = System.Drawing.Color.Magenta
        Me.ToolStripContainerMain.ContentPanel.ResumeLayout(False)
        Me.ToolStripContainerMain.LeftToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainerMain.LeftToolStripPanel.PerformLayout()
        Me.ToolStripContainerMain.RightToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainerMain.RightToolStripPanel.PerformLayout()
        Me.ToolStripContainerMain.TopToolStripPanel.ResumeLayout(False)
        Me.ToolStripContainerMain.TopToolStripPanel.PerformLayout()
        Me.ToolStripContainerMain.ResumeLayout(False)
        Me.ToolStripContainerMain.PerformLayout()
        Me.SplitContainerMain.Panel1.ResumeLayout(False)
        Me.SplitContainerMain.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerMain, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerMain.ResumeLayout(False)
        Me.SplitContainerLeftPanel.Panel1.ResumeLayout(False)
        Me.SplitContainerLeftPanel.Panel2.ResumeLayout(False)
        CType(Me.SplitContainerLeftPanel, System.ComponentModel.ISupportInitialize).EndInit()
        Me.SplitContainerLeftPanel.ResumeLayout(False)
        Me.gboxStack.ResumeLayout(False)
        CType(Me.dgvStack, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxStructures.ResumeLayout(False)
        CType(Me.dgvStructures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.gboxCouponView.ResumeLayout(False)
        Me.ToolStripLeft.ResumeLayout(False)
        Me.ToolStripLeft.PerformLayout()
        Me.MainMenu.ResumeLayout(False)
        Me.MainMenu.PerformLayout()
        Me.ToolStripMain_Standard.ResumeLayout(False)
        Me.ToolStripMain_Standard.PerformLayout()
        Me.ContextMenuStrip_Structures.ResumeLayout(False)
        Me.ContextMenuStrip_Stack.ResumeLayout(False)
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ContextMenuStrip_StructuresColumns_Header_Only.ResumeLayout(False)
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
