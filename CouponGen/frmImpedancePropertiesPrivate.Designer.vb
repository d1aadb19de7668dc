Partial Class frmImpedanceProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmImpedanceProperties))
        Me.dgvStructures = New System.Windows.Forms.DataGridView()
        Me.lblZoZDiff_long = New System.Windows.Forms.Label()
        Me.txtZoZDiff = New System.Windows.Forms.TextBox()
        Me.lblW1 = New System.Windows.Forms.Label()
        Me.txtW1 = New System.Windows.Forms.TextBox()
        Me.txtS1 = New System.Windows.Forms.TextBox()
        Me.lblS1 = New System.Windows.Forms.Label()
        Me.btnAdd = New System.Windows.Forms.Button()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.MenuStrip1 = New System.Windows.Forms.MenuStrip()
        Me.ToolStripTextBox1 = New System.Windows.Forms.ToolStripTextBox()
        Me.MenuItem_cbo_StructureCategoryList = New System.Windows.Forms.ToolStripComboBox()
        Me.ToolStripMenuItem1 = New System.Windows.Forms.ToolStripMenuItem()
        Me.ResetAllStructureParametersToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.ImportStructureSi8000Si9000ToolStripMenuItem = New System.Windows.Forms.ToolStripMenuItem()
        Me.btnImportStructureFromSiApp = New System.Windows.Forms.Button()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.chkFilterStructures = New System.Windows.Forms.CheckBox()
        Me.SIC = New SI_ImageControl_DLL.SI_ImageControl()
        Me.PictureBox_ChainLink = New System.Windows.Forms.PictureBox()
        Me.lblLoss_AntiPad_Additional = New System.Windows.Forms.Label()
        Me.txtLoss_AntiPad_Additional = New System.Windows.Forms.TextBox()
        Me.txtD1 = New System.Windows.Forms.TextBox()
        Me.lblD1 = New System.Windows.Forms.Label()
        Me.txtG1 = New System.Windows.Forms.TextBox()
        Me.lblG1 = New System.Windows.Forms.Label()
        Me.lblBroadside2ndLayer = New System.Windows.Forms.Label()
        Me.txtO1 = New System.Windows.Forms.TextBox()
        Me.lblO1 = New System.Windows.Forms.Label()
        Me.cboBroadside2ndLayer = New System.Windows.Forms.ComboBox()
        Me.lblZoZDiff = New System.Windows.Forms.Label()
        Me.lblW1_long = New System.Windows.Forms.Label()
        Me.lblS1_long = New System.Windows.Forms.Label()
        Me.lblG1_long = New System.Windows.Forms.Label()
        Me.lblD1_long = New System.Windows.Forms.Label()
        Me.lblO1_long = New System.Windows.Forms.Label()
        Me.txtTargetTolerance = New System.Windows.Forms.TextBox()
        Me.lblTargetTolerance = New System.Windows.Forms.Label()
        Me.GroupBox_Main = New System.Windows.Forms.GroupBox()
        Me.Panel5 = New System.Windows.Forms.Panel()
        Me.cbo_RefPlaneLower = New System.Windows.Forms.ComboBox()
        Me.lbl_RefPlaneUpper = New System.Windows.Forms.Label()
        Me.lbl_RefPlaneLower = New System.Windows.Forms.Label()
        Me.cbo_RefPlaneUpper = New System.Windows.Forms.ComboBox()
        Me.lblTargetTolerance_Long = New System.Windows.Forms.Label()
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL = New System.Windows.Forms.GroupBox()
        Me.Panel4 = New System.Windows.Forms.Panel()
        Me.btnDELTALDefaults = New System.Windows.Forms.Button()
        Me.btnSET2DILDefaults = New System.Windows.Forms.Button()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox_Loss_Surface_Launch = New System.Windows.Forms.GroupBox()
        Me.Panel1 = New System.Windows.Forms.Panel()
        Me.txtLoss_TraceWidth_ProbeExit = New System.Windows.Forms.TextBox()
        Me.lblLoss_TraceWidth_ProbeExit = New System.Windows.Forms.Label()
        Me.lblLoss_TraceWidth_LeadIn = New System.Windows.Forms.Label()
        Me.txtLoss_TraceWidth_LeadIn = New System.Windows.Forms.TextBox()
        Me.PictureBox_FieldLink = New System.Windows.Forms.PictureBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.lblLoss_SET2SEIL_TraceSeparation = New System.Windows.Forms.Label()
        Me.GroupBox_Loss_SignalPad_Params = New System.Windows.Forms.GroupBox()
        Me.Panel2 = New System.Windows.Forms.Panel()
        Me.lblLoss_SignalPad_Size = New System.Windows.Forms.Label()
        Me.txtLoss_SignalPad_Size = New System.Windows.Forms.TextBox()
        Me.GroupBox_Loss_ViaHole_Param = New System.Windows.Forms.GroupBox()
        Me.Panel3 = New System.Windows.Forms.Panel()
        Me.ComboBox_Loss_ViaHole_EndLayer = New System.Windows.Forms.ComboBox()
        Me.lblLoss_ViaHole_StartLayer = New System.Windows.Forms.Label()
        Me.lblLoss_ViaHole_EndLayer = New System.Windows.Forms.Label()
        Me.txtLoss_ViaHole_Size = New System.Windows.Forms.TextBox()
        Me.ComboBox_Loss_ViaHole_StartLayer = New System.Windows.Forms.ComboBox()
        Me.lblLoss_ViaHole_Size = New System.Windows.Forms.Label()
        Me.txtLoss_SET2SEIL_TraceSeparation = New System.Windows.Forms.TextBox()
        Me.StatusStrip1 = New System.Windows.Forms.StatusStrip()
        Me.ToolStripStatusLabel_Layer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_LayerVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_StructsOnCurrentLayer = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_StructsOnCurrentLayerVal = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_Units = New System.Windows.Forms.ToolStripStatusLabel()
        Me.ToolStripStatusLabel_UnitsVal = New System.Windows.Forms.ToolStripStatusLabel()
        CType(Me.dgvStructures, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.MenuStrip1.SuspendLayout()
        CType(Me.PictureBox_ChainLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Main.SuspendLayout()
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.SuspendLayout()
        Me.GroupBox_Loss_Surface_Launch.SuspendLayout()
        CType(Me.PictureBox_FieldLink, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_Loss_SignalPad_Params.SuspendLayout()
        Me.GroupBox_Loss_ViaHole_Param.SuspendLayout()
        Me.StatusStrip1.SuspendLayout()
        Me.SuspendLayout()
        '
        'dgvStructures
        '
        Me.dgvStructures.AllowUserToAddRows = False
        Me.dgvStructures.AllowUserToDeleteRows = False
        Me.dgvStructures.AllowUserToResizeRows = False
        Me.dgvStructures.BackgroundColor = System.Drawing.SystemColors.Window
        Me.dgvStructures.ColumnHeadersHeightSizeMode = System.Windows.Forms.DataGridViewColumnHeadersHeightSizeMode.AutoSize
        resources.ApplyResources(Me.dgvStructures, "dgvStructures")
        Me.dgvStructures.Name = "dgvStructures"
        Me.dgvStructures.ReadOnly = True
        Me.dgvStructures.SelectionMode = System.Windows.Forms.DataGridViewSelectionMode.FullRowSelect
        '
        'lblZoZDiff_long
        '
        resources.ApplyResources(Me.lblZoZDiff_long, "lblZoZDiff_long")
        Me.lblZoZDiff_long.Name = "lblZoZDiff_long"
        '
        'txtZoZDiff
        '
        resources.ApplyResources(Me.txtZoZDiff, "txtZoZDiff")
        Me.txtZoZDiff.Name = "txtZoZDiff"
        '
        'lblW1
        '
        resources.ApplyResources(Me.lblW1, "lblW1")
        Me.lblW1.Name = "lblW1"
        '
        'txtW1
        '
        resources.ApplyResources(Me.txtW1, "txtW1")
        Me.txtW1.Name = "txtW1"
        '
        'txtS1
        '
        resources.ApplyResources(Me.txtS1, "txtS1")
        Me.txtS1.Name = "txtS1"
        '
        'lblS1
        '
        resources.ApplyResources(Me.lblS1, "lblS1")
        Me.lblS1.Name = "lblS1"
        '
        'btnAdd
        '
        Me.btnAdd.BackColor = System.Drawing.Color.FromArgb(CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer), CType(CType(224, Byte), Integer))
        Me.btnAdd.FlatAppearance.BorderColor = System.Drawing.Color.Red
        resources.ApplyResources(Me.btnAdd, "btnAdd")
        Me.btnAdd.Name = "btnAdd"
        Me.btnAdd.UseVisualStyleBackColor = False
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'MenuStrip1
        '
        Me.MenuStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripTextBox1, Me.MenuItem_cbo_StructureCategoryList, Me.ToolStripMenuItem1})
        resources.ApplyResources(Me.MenuStrip1, "MenuStrip1")
        Me.MenuStrip1.Name = "MenuStrip1"
        Me.MenuStrip1.RenderMode = System.Windows.Forms.ToolStripRenderMode.System
        '
        'ToolStripTextBox1
        '
        resources.ApplyResources(Me.ToolStripTextBox1, "ToolStripTextBox1")
        Me.ToolStripTextBox1.Name = "ToolStripTextBox1"
        '
        'MenuItem_cbo_StructureCategoryList
        '
        resources.ApplyResources(Me.MenuItem_cbo_StructureCategoryList, "MenuItem_cbo_StructureCategoryList")
        Me.MenuItem_cbo_StructureCategoryList.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.MenuItem_cbo_StructureCategoryList.Items.AddRange(New Object() {resources.GetString("MenuItem_cbo_StructureCategoryList.Items"), resources.GetString("MenuItem_cbo_StructureCategoryList.Items1"), resources.GetString("MenuItem_cbo_StructureCategoryList.Items2")})
        Me.MenuItem_cbo_StructureCategoryList.Name = "MenuItem_cbo_StructureCategoryList"
        '
        'ToolStripMenuItem1
        '
        Me.ToolStripMenuItem1.DropDownItems.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ResetAllStructureParametersToolStripMenuItem, Me.ImportStructureSi8000Si9000ToolStripMenuItem})
        Me.ToolStripMenuItem1.Name = "ToolStripMenuItem1"
        resources.ApplyResources(Me.ToolStripMenuItem1, "ToolStripMenuItem1")
        '
        'ResetAllStructureParametersToolStripMenuItem
        '
        Me.ResetAllStructureParametersToolStripMenuItem.Name = "ResetAllStructureParametersToolStripMenuItem"
        resources.ApplyResources(Me.ResetAllStructureParametersToolStripMenuItem, "ResetAllStructureParametersToolStripMenuItem")
        '
        'ImportStructureSi8000Si9000ToolStripMenuItem
        '
        Me.ImportStructureSi8000Si9000ToolStripMenuItem.Name = "ImportStructureSi8000Si9000ToolStripMenuItem"
        resources.ApplyResources(Me.ImportStructureSi8000Si9000ToolStripMenuItem, "ImportStructureSi8000Si9000ToolStripMenuItem")
        '
        'btnImportStructureFromSiApp
        '
        resources.ApplyResources(Me.btnImportStructureFromSiApp, "btnImportStructureFromSiApp")
        Me.btnImportStructureFromSiApp.Name = "btnImportStructureFromSiApp"
        Me.ToolTip1.SetToolTip(Me.btnImportStructureFromSiApp, resources.GetString("btnImportStructureFromSiApp.ToolTip"))
        Me.btnImportStructureFromSiApp.UseVisualStyleBackColor = True
        '
        'chkFilterStructures
        '
        resources.ApplyResources(Me.chkFilterStructures, "chkFilterStructures")
        Me.chkFilterStructures.Checked = True
        Me.chkFilterStructures.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkFilterStructures.Name = "chkFilterStructures"
        Me.ToolTip1.SetToolTip(Me.chkFilterStructures, resources.GetString("chkFilterStructures.ToolTip"))
        Me.chkFilterStructures.UseVisualStyleBackColor = True
        '
        'SIC
        '
        Me.SIC.BackColor = System.Drawing.Color.DarkSlateGray
        resources.ApplyResources(Me.SIC, "SIC")
        Me.SIC.Name = "SIC"
        Me.ToolTip1.SetToolTip(Me.SIC, resources.GetString("SIC.ToolTip"))
        '
        'PictureBox_ChainLink
        '
        resources.ApplyResources(Me.PictureBox_ChainLink, "PictureBox_ChainLink")
        Me.PictureBox_ChainLink.Name = "PictureBox_ChainLink"
        Me.PictureBox_ChainLink.TabStop = False
        Me.ToolTip1.SetToolTip(Me.PictureBox_ChainLink, resources.GetString("PictureBox_ChainLink.ToolTip"))
        '
        'lblLoss_AntiPad_Additional
        '
        resources.ApplyResources(Me.lblLoss_AntiPad_Additional, "lblLoss_AntiPad_Additional")
        Me.lblLoss_AntiPad_Additional.Name = "lblLoss_AntiPad_Additional"
        Me.ToolTip1.SetToolTip(Me.lblLoss_AntiPad_Additional, resources.GetString("lblLoss_AntiPad_Additional.ToolTip"))
        '
        'txtLoss_AntiPad_Additional
        '
        resources.ApplyResources(Me.txtLoss_AntiPad_Additional, "txtLoss_AntiPad_Additional")
        Me.txtLoss_AntiPad_Additional.Name = "txtLoss_AntiPad_Additional"
        Me.ToolTip1.SetToolTip(Me.txtLoss_AntiPad_Additional, resources.GetString("txtLoss_AntiPad_Additional.ToolTip"))
        '
        'txtD1
        '
        resources.ApplyResources(Me.txtD1, "txtD1")
        Me.txtD1.Name = "txtD1"
        '
        'lblD1
        '
        resources.ApplyResources(Me.lblD1, "lblD1")
        Me.lblD1.Name = "lblD1"
        '
        'txtG1
        '
        resources.ApplyResources(Me.txtG1, "txtG1")
        Me.txtG1.Name = "txtG1"
        '
        'lblG1
        '
        resources.ApplyResources(Me.lblG1, "lblG1")
        Me.lblG1.Name = "lblG1"
        '
        'lblBroadside2ndLayer
        '
        resources.ApplyResources(Me.lblBroadside2ndLayer, "lblBroadside2ndLayer")
        Me.lblBroadside2ndLayer.Name = "lblBroadside2ndLayer"
        '
        'txtO1
        '
        resources.ApplyResources(Me.txtO1, "txtO1")
        Me.txtO1.Name = "txtO1"
        '
        'lblO1
        '
        resources.ApplyResources(Me.lblO1, "lblO1")
        Me.lblO1.Name = "lblO1"
        '
        'cboBroadside2ndLayer
        '
        Me.cboBroadside2ndLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cboBroadside2ndLayer, "cboBroadside2ndLayer")
        Me.cboBroadside2ndLayer.FormattingEnabled = True
        Me.cboBroadside2ndLayer.Name = "cboBroadside2ndLayer"
        '
        'lblZoZDiff
        '
        resources.ApplyResources(Me.lblZoZDiff, "lblZoZDiff")
        Me.lblZoZDiff.Name = "lblZoZDiff"
        '
        'lblW1_long
        '
        resources.ApplyResources(Me.lblW1_long, "lblW1_long")
        Me.lblW1_long.Name = "lblW1_long"
        '
        'lblS1_long
        '
        resources.ApplyResources(Me.lblS1_long, "lblS1_long")
        Me.lblS1_long.Name = "lblS1_long"
        '
        'lblG1_long
        '
        resources.ApplyResources(Me.lblG1_long, "lblG1_long")
        Me.lblG1_long.Name = "lblG1_long"
        '
        'lblD1_long
        '
        resources.ApplyResources(Me.lblD1_long, "lblD1_long")
        Me.lblD1_long.Name = "lblD1_long"
        '
        'lblO1_long
        '
        resources.ApplyResources(Me.lblO1_long, "lblO1_long")
        Me.lblO1_long.Name = "lblO1_long"
        '
        'txtTargetTolerance
        '
        resources.ApplyResources(Me.txtTargetTolerance, "txtTargetTolerance")
        Me.txtTargetTolerance.Name = "txtTargetTolerance"
        '
        'lblTargetTolerance
        '
        resources.ApplyResources(Me.lblTargetTolerance, "lblTargetTolerance")
        Me.lblTargetTolerance.Name = "lblTargetTolerance"
        '
        'GroupBox_Main
        '
        Me.GroupBox_Main.Controls.Add(Me.Panel5)
        Me.GroupBox_Main.Controls.Add(Me.btnImportStructureFromSiApp)
        Me.GroupBox_Main.Controls.Add(Me.cbo_RefPlaneLower)
        Me.GroupBox_Main.Controls.Add(Me.txtW1)
        Me.GroupBox_Main.Controls.Add(Me.lbl_RefPlaneUpper)
        Me.GroupBox_Main.Controls.Add(Me.lbl_RefPlaneLower)
        Me.GroupBox_Main.Controls.Add(Me.lblW1)
        Me.GroupBox_Main.Controls.Add(Me.cbo_RefPlaneUpper)
        Me.GroupBox_Main.Controls.Add(Me.cboBroadside2ndLayer)
        Me.GroupBox_Main.Controls.Add(Me.lblTargetTolerance_Long)
        Me.GroupBox_Main.Controls.Add(Me.lblZoZDiff_long)
        Me.GroupBox_Main.Controls.Add(Me.txtZoZDiff)
        Me.GroupBox_Main.Controls.Add(Me.lblW1_long)
        Me.GroupBox_Main.Controls.Add(Me.lblS1)
        Me.GroupBox_Main.Controls.Add(Me.lblBroadside2ndLayer)
        Me.GroupBox_Main.Controls.Add(Me.lblTargetTolerance)
        Me.GroupBox_Main.Controls.Add(Me.lblS1_long)
        Me.GroupBox_Main.Controls.Add(Me.txtS1)
        Me.GroupBox_Main.Controls.Add(Me.lblD1)
        Me.GroupBox_Main.Controls.Add(Me.lblD1_long)
        Me.GroupBox_Main.Controls.Add(Me.txtO1)
        Me.GroupBox_Main.Controls.Add(Me.txtD1)
        Me.GroupBox_Main.Controls.Add(Me.lblG1)
        Me.GroupBox_Main.Controls.Add(Me.lblZoZDiff)
        Me.GroupBox_Main.Controls.Add(Me.lblG1_long)
        Me.GroupBox_Main.Controls.Add(Me.txtTargetTolerance)
        Me.GroupBox_Main.Controls.Add(Me.lblO1_long)
        Me.GroupBox_Main.Controls.Add(Me.txtG1)
        Me.GroupBox_Main.Controls.Add(Me.lblO1)
        resources.ApplyResources(Me.GroupBox_Main, "GroupBox_Main")
        Me.GroupBox_Main.Name = "GroupBox_Main"
        Me.GroupBox_Main.TabStop = False
        '
        'Panel5
        '
        resources.ApplyResources(Me.Panel5, "Panel5")
        Me.Panel5.Name = "Panel5"
        '
        'cbo_RefPlaneLower
        '
        Me.cbo_RefPlaneLower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbo_RefPlaneLower, "cbo_RefPlaneLower")
        Me.cbo_RefPlaneLower.FormattingEnabled = True
        Me.cbo_RefPlaneLower.Name = "cbo_RefPlaneLower"
        '
        'lbl_RefPlaneUpper
        '
        resources.ApplyResources(Me.lbl_RefPlaneUpper, "lbl_RefPlaneUpper")
        Me.lbl_RefPlaneUpper.Name = "lbl_RefPlaneUpper"
        '
        'lbl_RefPlaneLower
        '
        resources.ApplyResources(Me.lbl_RefPlaneLower, "lbl_RefPlaneLower")
        Me.lbl_RefPlaneLower.Name = "lbl_RefPlaneLower"
        '
        'cbo_RefPlaneUpper
        '
        Me.cbo_RefPlaneUpper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.cbo_RefPlaneUpper, "cbo_RefPlaneUpper")
        Me.cbo_RefPlaneUpper.FormattingEnabled = True
        Me.cbo_RefPlaneUpper.Name = "cbo_RefPlaneUpper"
        '
        'lblTargetTolerance_Long
        '
        resources.ApplyResources(Me.lblTargetTolerance_Long, "lblTargetTolerance_Long")
        Me.lblTargetTolerance_Long.Name = "lblTargetTolerance_Long"
        '
        'GroupBox_Loss_Params_SET2DIL_SET2SEIL
        '
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.BackColor = System.Drawing.SystemColors.Control
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.Panel4)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.btnDELTALDefaults)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.btnSET2DILDefaults)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.Label2)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.GroupBox_Loss_Surface_Launch)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.Label1)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.lblLoss_SET2SEIL_TraceSeparation)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.GroupBox_Loss_SignalPad_Params)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.GroupBox_Loss_ViaHole_Param)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Controls.Add(Me.txtLoss_SET2SEIL_TraceSeparation)
        resources.ApplyResources(Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL, "GroupBox_Loss_Params_SET2DIL_SET2SEIL")
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.Name = "GroupBox_Loss_Params_SET2DIL_SET2SEIL"
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.TabStop = False
        '
        'Panel4
        '
        resources.ApplyResources(Me.Panel4, "Panel4")
        Me.Panel4.Name = "Panel4"
        '
        'btnDELTALDefaults
        '
        resources.ApplyResources(Me.btnDELTALDefaults, "btnDELTALDefaults")
        Me.btnDELTALDefaults.Name = "btnDELTALDefaults"
        Me.btnDELTALDefaults.UseVisualStyleBackColor = True
        '
        'btnSET2DILDefaults
        '
        resources.ApplyResources(Me.btnSET2DILDefaults, "btnSET2DILDefaults")
        Me.btnSET2DILDefaults.Name = "btnSET2DILDefaults"
        Me.btnSET2DILDefaults.UseVisualStyleBackColor = True
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'GroupBox_Loss_Surface_Launch
        '
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.Panel1)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.txtLoss_TraceWidth_ProbeExit)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.lblLoss_TraceWidth_ProbeExit)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.lblLoss_TraceWidth_LeadIn)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.txtLoss_TraceWidth_LeadIn)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.PictureBox_ChainLink)
        Me.GroupBox_Loss_Surface_Launch.Controls.Add(Me.PictureBox_FieldLink)
        resources.ApplyResources(Me.GroupBox_Loss_Surface_Launch, "GroupBox_Loss_Surface_Launch")
        Me.GroupBox_Loss_Surface_Launch.Name = "GroupBox_Loss_Surface_Launch"
        Me.GroupBox_Loss_Surface_Launch.TabStop = False
        '
        'Panel1
        '
        resources.ApplyResources(Me.Panel1, "Panel1")
        Me.Panel1.Name = "Panel1"
        '
        'txtLoss_TraceWidth_ProbeExit
        '
        resources.ApplyResources(Me.txtLoss_TraceWidth_ProbeExit, "txtLoss_TraceWidth_ProbeExit")
        Me.txtLoss_TraceWidth_ProbeExit.Name = "txtLoss_TraceWidth_ProbeExit"
        '
        'lblLoss_TraceWidth_ProbeExit
        '
        resources.ApplyResources(Me.lblLoss_TraceWidth_ProbeExit, "lblLoss_TraceWidth_ProbeExit")
        Me.lblLoss_TraceWidth_ProbeExit.Name = "lblLoss_TraceWidth_ProbeExit"
        '
        'lblLoss_TraceWidth_LeadIn
        '
        resources.ApplyResources(Me.lblLoss_TraceWidth_LeadIn, "lblLoss_TraceWidth_LeadIn")
        Me.lblLoss_TraceWidth_LeadIn.Name = "lblLoss_TraceWidth_LeadIn"
        '
        'txtLoss_TraceWidth_LeadIn
        '
        resources.ApplyResources(Me.txtLoss_TraceWidth_LeadIn, "txtLoss_TraceWidth_LeadIn")
        Me.txtLoss_TraceWidth_LeadIn.Name = "txtLoss_TraceWidth_LeadIn"
        '
        'PictureBox_FieldLink
        '
        resources.ApplyResources(Me.PictureBox_FieldLink, "PictureBox_FieldLink")
        Me.PictureBox_FieldLink.Name = "PictureBox_FieldLink"
        Me.PictureBox_FieldLink.TabStop = False
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'lblLoss_SET2SEIL_TraceSeparation
        '
        resources.ApplyResources(Me.lblLoss_SET2SEIL_TraceSeparation, "lblLoss_SET2SEIL_TraceSeparation")
        Me.lblLoss_SET2SEIL_TraceSeparation.Name = "lblLoss_SET2SEIL_TraceSeparation"
        '
        'GroupBox_Loss_SignalPad_Params
        '
        Me.GroupBox_Loss_SignalPad_Params.Controls.Add(Me.Panel2)
        Me.GroupBox_Loss_SignalPad_Params.Controls.Add(Me.lblLoss_SignalPad_Size)
        Me.GroupBox_Loss_SignalPad_Params.Controls.Add(Me.lblLoss_AntiPad_Additional)
        Me.GroupBox_Loss_SignalPad_Params.Controls.Add(Me.txtLoss_SignalPad_Size)
        Me.GroupBox_Loss_SignalPad_Params.Controls.Add(Me.txtLoss_AntiPad_Additional)
        resources.ApplyResources(Me.GroupBox_Loss_SignalPad_Params, "GroupBox_Loss_SignalPad_Params")
        Me.GroupBox_Loss_SignalPad_Params.Name = "GroupBox_Loss_SignalPad_Params"
        Me.GroupBox_Loss_SignalPad_Params.TabStop = False
        '
        'Panel2
        '
        resources.ApplyResources(Me.Panel2, "Panel2")
        Me.Panel2.Name = "Panel2"
        '
        'lblLoss_SignalPad_Size
        '
        resources.ApplyResources(Me.lblLoss_SignalPad_Size, "lblLoss_SignalPad_Size")
        Me.lblLoss_SignalPad_Size.Name = "lblLoss_SignalPad_Size"
        '
        'txtLoss_SignalPad_Size
        '
        resources.ApplyResources(Me.txtLoss_SignalPad_Size, "txtLoss_SignalPad_Size")
        Me.txtLoss_SignalPad_Size.Name = "txtLoss_SignalPad_Size"
        '
        'GroupBox_Loss_ViaHole_Param
        '
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.Panel3)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.ComboBox_Loss_ViaHole_EndLayer)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.lblLoss_ViaHole_StartLayer)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.lblLoss_ViaHole_EndLayer)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.txtLoss_ViaHole_Size)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.ComboBox_Loss_ViaHole_StartLayer)
        Me.GroupBox_Loss_ViaHole_Param.Controls.Add(Me.lblLoss_ViaHole_Size)
        resources.ApplyResources(Me.GroupBox_Loss_ViaHole_Param, "GroupBox_Loss_ViaHole_Param")
        Me.GroupBox_Loss_ViaHole_Param.Name = "GroupBox_Loss_ViaHole_Param"
        Me.GroupBox_Loss_ViaHole_Param.TabStop = False
        '
        'Panel3
        '
        resources.ApplyResources(Me.Panel3, "Panel3")
        Me.Panel3.Name = "Panel3"
        '
        'ComboBox_Loss_ViaHole_EndLayer
        '
        Me.ComboBox_Loss_ViaHole_EndLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox_Loss_ViaHole_EndLayer, "ComboBox_Loss_ViaHole_EndLayer")
        Me.ComboBox_Loss_ViaHole_EndLayer.FormattingEnabled = True
        Me.ComboBox_Loss_ViaHole_EndLayer.Name = "ComboBox_Loss_ViaHole_EndLayer"
        '
        'lblLoss_ViaHole_StartLayer
        '
        resources.ApplyResources(Me.lblLoss_ViaHole_StartLayer, "lblLoss_ViaHole_StartLayer")
        Me.lblLoss_ViaHole_StartLayer.Name = "lblLoss_ViaHole_StartLayer"
        '
        'lblLoss_ViaHole_EndLayer
        '
        resources.ApplyResources(Me.lblLoss_ViaHole_EndLayer, "lblLoss_ViaHole_EndLayer")
        Me.lblLoss_ViaHole_EndLayer.Name = "lblLoss_ViaHole_EndLayer"
        '
        'txtLoss_ViaHole_Size
        '
        resources.ApplyResources(Me.txtLoss_ViaHole_Size, "txtLoss_ViaHole_Size")
        Me.txtLoss_ViaHole_Size.Name = "txtLoss_ViaHole_Size"
        '
        'ComboBox_Loss_ViaHole_StartLayer
        '
        Me.ComboBox_Loss_ViaHole_StartLayer.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        resources.ApplyResources(Me.ComboBox_Loss_ViaHole_StartLayer, "ComboBox_Loss_ViaHole_StartLayer")
        Me.ComboBox_Loss_ViaHole_StartLayer.FormattingEnabled = True
        Me.ComboBox_Loss_ViaHole_StartLayer.Name = "ComboBox_Loss_ViaHole_StartLayer"
        '
        'lblLoss_ViaHole_Size
        '
        resources.ApplyResources(Me.lblLoss_ViaHole_Size, "lblLoss_ViaHole_Size")
        Me.lblLoss_ViaHole_Size.Name = "lblLoss_ViaHole_Size"
        '
        'txtLoss_SET2SEIL_TraceSeparation
        '
        resources.ApplyResources(Me.txtLoss_SET2SEIL_TraceSeparation, "txtLoss_SET2SEIL_TraceSeparation")
        Me.txtLoss_SET2SEIL_TraceSeparation.Name = "txtLoss_SET2SEIL_TraceSeparation"
        '
        'StatusStrip1
        '
        Me.StatusStrip1.Items.AddRange(New System.Windows.Forms.ToolStripItem() {Me.ToolStripStatusLabel_Layer, Me.ToolStripStatusLabel_LayerVal, Me.ToolStripStatusLabel_StructsOnCurrentLayer, Me.ToolStripStatusLabel_StructsOnCurrentLayerVal, Me.ToolStripStatusLabel_Units, Me.ToolStripStatusLabel_UnitsVal})
        resources.ApplyResources(Me.StatusStrip1, "StatusStrip1")
        Me.StatusStrip1.Name = "StatusStrip1"
        '
        'ToolStripStatusLabel_Layer
        '
        resources.ApplyResources(Me.ToolStripStatusLabel_Layer, "ToolStripStatusLabel_Layer")
        Me.ToolStripStatusLabel_Layer.Name = "ToolStripStatusLabel_Layer"
        '
        'ToolStripStatusLabel_LayerVal
        '
        resources.ApplyResources(Me.ToolStripStatusLabel_LayerVal, "ToolStripStatusLabel_LayerVal")
        Me.ToolStripStatusLabel_LayerVal.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.ToolStripStatusLabel_LayerVal.Name = "ToolStripStatusLabel_LayerVal"
        '
        'ToolStripStatusLabel_StructsOnCurrentLayer
        '
        Me.ToolStripStatusLabel_StructsOnCurrentLayer.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        Me.ToolStripStatusLabel_StructsOnCurrentLayer.DisplayStyle = System.Windows.Forms.ToolStripItemDisplayStyle.Text
        resources.ApplyResources(Me.ToolStripStatusLabel_StructsOnCurrentLayer, "ToolStripStatusLabel_StructsOnCurrentLayer")
        Me.ToolStripStatusLabel_StructsOnCurrentLayer.Name = "ToolStripStatusLabel_StructsOnCurrentLayer"
        '
        'ToolStripStatusLabel_StructsOnCurrentLayerVal
        '
        resources.ApplyResources(Me.ToolStripStatusLabel_StructsOnCurrentLayerVal, "ToolStripStatusLabel_StructsOnCurrentLayerVal")
        Me.ToolStripStatusLabel_StructsOnCurrentLayerVal.Margin = New System.Windows.Forms.Padding(0, 3, 20, 2)
        Me.ToolStripStatusLabel_StructsOnCurrentLayerVal.Name = "ToolStripStatusLabel_StructsOnCurrentLayerVal"
        '
        'ToolStripStatusLabel_Units
        '
        Me.ToolStripStatusLabel_Units.BorderSides = System.Windows.Forms.ToolStripStatusLabelBorderSides.Left
        resources.ApplyResources(Me.ToolStripStatusLabel_Units, "ToolStripStatusLabel_Units")
        Me.ToolStripStatusLabel_Units.Name = "ToolStripStatusLabel_Units"
        '
        'ToolStripStatusLabel_UnitsVal
        '
        resources.ApplyResources(Me.ToolStripStatusLabel_UnitsVal, "ToolStripStatusLabel_UnitsVal")
        Me.ToolStripStatusLabel_UnitsVal.Name = "ToolStripStatusLabel_UnitsVal"
        '
        'frmImpedanceProperties
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.StatusStrip1)
        Me.Controls.Add(Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL)
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.btnAdd)
        Me.Controls.Add(Me.chkFilterStructures)
        Me.Controls.Add(Me.SIC)
        Me.Controls.Add(Me.GroupBox_Main)
        Me.Controls.Add(Me.dgvStructures)
        Me.Controls.Add(Me.MenuStrip1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MainMenuStrip = Me.MenuStrip1
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmImpedanceProperties"
        Me.SizeGripStyle = System.Windows.Forms.SizeGripStyle.Hide
        CType(Me.dgvStructures, System.ComponentModel.ISupportInitialize).EndInit()
        Me.MenuStrip1.ResumeLayout(False)
        Me.MenuStrip1.PerformLayout()
        CType(Me.PictureBox_ChainLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Main.ResumeLayout(False)
        Me.GroupBox_Main.PerformLayout()
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.ResumeLayout(False)
        Me.GroupBox_Loss_Params_SET2DIL_SET2SEIL.PerformLayout()
        Me.GroupBox_Loss_Surface_Launch.ResumeLayout(False)
        Me.GroupBox_Loss_Surface_Launch.PerformLayout()
        CType(Me.PictureBox_FieldLink, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_Loss_SignalPad_Params.ResumeLayout(False)
        Me.GroupBox_Loss_SignalPad_Params.PerformLayout()
        Me.GroupBox_Loss_ViaHole_Param.ResumeLayout(False)
        Me.GroupBox_Loss_ViaHole_Param.PerformLayout()
        Me.StatusStrip1.ResumeLayout(False)
        Me.StatusStrip1.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
