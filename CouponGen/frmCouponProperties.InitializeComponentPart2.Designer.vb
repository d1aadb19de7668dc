Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart2()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponProperties))
        '
        'MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only
        '
        Me.MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only.Name = "MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only"
        '
        'MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only
        '
        Me.MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only.Name = "MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only, "MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only")
        '
        'MenuItem_RestorePropertiesToDefaults_SPP_Only
        '
        Me.MenuItem_RestorePropertiesToDefaults_SPP_Only.Name = "MenuItem_RestorePropertiesToDefaults_SPP_Only"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_SPP_Only, "MenuItem_RestorePropertiesToDefaults_SPP_Only")
        '
        'MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only
        '
        Me.MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only.Name = "MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only, "MenuItem_RestorePropertiesToDefaults_DELTA_L3_Only")
        '
        'MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only
        '
        Me.MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only.Name = "MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only, "MenuItem_RestorePropertiesToDefaults_DELTA_L4_Only")
        '
        'MenuItem_RestorePropertiesToDefaults_AllTabs
        '
        Me.MenuItem_RestorePropertiesToDefaults_AllTabs.Name = "MenuItem_RestorePropertiesToDefaults_AllTabs"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_AllTabs, "MenuItem_RestorePropertiesToDefaults_AllTabs")
        '
        'MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects
        '
        Me.MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.CheckOnClick = True
        Me.MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects.Name = "MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects"
        resources.ApplyResources(Me.MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects, "MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects")
        '
        'btnApplyAndUpdate
        '
        resources.ApplyResources(Me.btnApplyAndUpdate, "btnApplyAndUpdate")
        Me.btnApplyAndUpdate.Name = "btnApplyAndUpdate"
        Me.btnApplyAndUpdate.UseVisualStyleBackColor = True
        '
        'btnHelp
        '
        resources.ApplyResources(Me.btnHelp, "btnHelp")
        Me.btnHelp.Name = "btnHelp"
        Me.btnHelp.UseVisualStyleBackColor = True
        '
        'TabPage_CouponStyle_ATLAS_SPP
        '
        Me.TabPage_CouponStyle_ATLAS_SPP.Controls.Add(Me.GroupBox_CouponStyle_ATLAS_SPP)
        resources.ApplyResources(Me.TabPage_CouponStyle_ATLAS_SPP, "TabPage_CouponStyle_ATLAS_SPP")
        Me.TabPage_CouponStyle_ATLAS_SPP.Name = "TabPage_CouponStyle_ATLAS_SPP"
        Me.TabPage_CouponStyle_ATLAS_SPP.UseVisualStyleBackColor = True
        '
        'GroupBox_CouponStyle_ATLAS_SPP
        '
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.GroupBox_SPP_ImpedanceText)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.GroupBox_SPP_ViaStubMode)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_SE_Ref_TraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_SE_Ref_TraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.chk_Style_ATLAS_SPP_Mode_InLine)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.chk_Style_ATLAS_SPP_Coupon_AutoWidth)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_Reference_To_Test_Spacing)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_Reference_To_Test_Spacing)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_DIFF_TestTraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_DIFF_TestTraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.txtStyle_ATLAS_SPP_SE_TestTraceLength)
        Me.GroupBox_CouponStyle_ATLAS_SPP.Controls.Add(Me.lblStyle_ATLAS_SPP_SE_TestTraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle_ATLAS_SPP, "GroupBox_CouponStyle_ATLAS_SPP")
        Me.GroupBox_CouponStyle_ATLAS_SPP.Name = "GroupBox_CouponStyle_ATLAS_SPP"
        Me.GroupBox_CouponStyle_ATLAS_SPP.TabStop = False
        '
        'GroupBox_SPP_ImpedanceText
        '
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_SPP_ImpedanceTextSize)
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize)
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_SPP_ImpedanceTextSize)
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize)
        Me.GroupBox_SPP_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_SPP_ImpedanceText, "GroupBox_SPP_ImpedanceText")
        Me.GroupBox_SPP_ImpedanceText.Name = "GroupBox_SPP_ImpedanceText"
        Me.GroupBox_SPP_ImpedanceText.TabStop = False
        '
        'lblStyle_ATLAS_SPP_ImpedanceTextSize
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_ImpedanceTextSize, "lblStyle_ATLAS_SPP_ImpedanceTextSize")
        Me.lblStyle_ATLAS_SPP_ImpedanceTextSize.Name = "lblStyle_ATLAS_SPP_ImpedanceTextSize"
        '
        'lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing, "lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing"
        '
        'lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize, "lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize")
        Me.lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize.Name = "lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize"
        '
        'txtStyle_ATLAS_SPP_ImpedanceTextSize
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_ImpedanceTextSize, "txtStyle_ATLAS_SPP_ImpedanceTextSize")
        Me.txtStyle_ATLAS_SPP_ImpedanceTextSize.Name = "txtStyle_ATLAS_SPP_ImpedanceTextSize"
        '
        'txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize, "txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize")
        Me.txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize.Name = "txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize"
        '
        'txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing, "txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing"
        '
        'GroupBox_SPP_ViaStubMode
        '
        Me.GroupBox_SPP_ViaStubMode.Controls.Add(Me.RadioButton_SPP_ViaStubMode_OFF)
        Me.GroupBox_SPP_ViaStubMode.Controls.Add(Me.RadioButton_SPP_ViaStubMode_MaxLength)
        Me.GroupBox_SPP_ViaStubMode.Controls.Add(Me.RadioButton_SPP_ViaStubMode_MinLength)
        resources.ApplyResources(Me.GroupBox_SPP_ViaStubMode, "GroupBox_SPP_ViaStubMode")
        Me.GroupBox_SPP_ViaStubMode.Name = "GroupBox_SPP_ViaStubMode"
        Me.GroupBox_SPP_ViaStubMode.TabStop = False
        '
        'RadioButton_SPP_ViaStubMode_OFF
        '
        resources.ApplyResources(Me.RadioButton_SPP_ViaStubMode_OFF, "RadioButton_SPP_ViaStubMode_OFF")
        Me.RadioButton_SPP_ViaStubMode_OFF.Name = "RadioButton_SPP_ViaStubMode_OFF"
        Me.RadioButton_SPP_ViaStubMode_OFF.TabStop = True
        Me.RadioButton_SPP_ViaStubMode_OFF.UseVisualStyleBackColor = True
        '
        'RadioButton_SPP_ViaStubMode_MaxLength
        '
        resources.ApplyResources(Me.RadioButton_SPP_ViaStubMode_MaxLength, "RadioButton_SPP_ViaStubMode_MaxLength")
        Me.RadioButton_SPP_ViaStubMode_MaxLength.Name = "RadioButton_SPP_ViaStubMode_MaxLength"
        Me.RadioButton_SPP_ViaStubMode_MaxLength.TabStop = True
        Me.RadioButton_SPP_ViaStubMode_MaxLength.UseVisualStyleBackColor = True
        '
        'RadioButton_SPP_ViaStubMode_MinLength
        '
        resources.ApplyResources(Me.RadioButton_SPP_ViaStubMode_MinLength, "RadioButton_SPP_ViaStubMode_MinLength")
        Me.RadioButton_SPP_ViaStubMode_MinLength.Name = "RadioButton_SPP_ViaStubMode_MinLength"
        Me.RadioButton_SPP_ViaStubMode_MinLength.TabStop = True
        Me.RadioButton_SPP_ViaStubMode_MinLength.UseVisualStyleBackColor = True
        '
        'txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength, "txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength")
        Me.txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength.Name = "txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength"
        '
        'txtStyle_ATLAS_SPP_SE_Ref_TraceLength
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_SE_Ref_TraceLength, "txtStyle_ATLAS_SPP_SE_Ref_TraceLength")
        Me.txtStyle_ATLAS_SPP_SE_Ref_TraceLength.Name = "txtStyle_ATLAS_SPP_SE_Ref_TraceLength"
        '
        'lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength, "lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength")
        Me.lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength.Name = "lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength"
        '
        'lblStyle_ATLAS_SPP_SE_Ref_TraceLength
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_SE_Ref_TraceLength, "lblStyle_ATLAS_SPP_SE_Ref_TraceLength")
        Me.lblStyle_ATLAS_SPP_SE_Ref_TraceLength.Name = "lblStyle_ATLAS_SPP_SE_Ref_TraceLength"
        '
        'chk_Style_ATLAS_SPP_Mode_InLine
        '
        resources.ApplyResources(Me.chk_Style_ATLAS_SPP_Mode_InLine, "chk_Style_ATLAS_SPP_Mode_InLine")
        Me.chk_Style_ATLAS_SPP_Mode_InLine.Name = "chk_Style_ATLAS_SPP_Mode_InLine"
        Me.chk_Style_ATLAS_SPP_Mode_InLine.UseVisualStyleBackColor = True
        '
        'chk_Style_ATLAS_SPP_Coupon_AutoWidth
        '
        resources.ApplyResources(Me.chk_Style_ATLAS_SPP_Coupon_AutoWidth, "chk_Style_ATLAS_SPP_Coupon_AutoWidth")
        Me.chk_Style_ATLAS_SPP_Coupon_AutoWidth.Name = "chk_Style_ATLAS_SPP_Coupon_AutoWidth"
        Me.chk_Style_ATLAS_SPP_Coupon_AutoWidth.UseVisualStyleBackColor = True
        '
        'txtStyle_ATLAS_SPP_Coupon_Width
        '
        Me.txtStyle_ATLAS_SPP_Coupon_Width.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_Coupon_Width, "txtStyle_ATLAS_SPP_Coupon_Width")
        Me.txtStyle_ATLAS_SPP_Coupon_Width.Name = "txtStyle_ATLAS_SPP_Coupon_Width"
        '
        'lblStyle_ATLAS_SPP_Coupon_Width
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_Coupon_Width, "lblStyle_ATLAS_SPP_Coupon_Width")
        Me.lblStyle_ATLAS_SPP_Coupon_Width.Name = "lblStyle_ATLAS_SPP_Coupon_Width"
        '
        'txtStyle_ATLAS_SPP_Coupon_Length
        '
        Me.txtStyle_ATLAS_SPP_Coupon_Length.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_Coupon_Length, "txtStyle_ATLAS_SPP_Coupon_Length")
        Me.txtStyle_ATLAS_SPP_Coupon_Length.Name = "txtStyle_ATLAS_SPP_Coupon_Length"
        '
        'lblStyle_ATLAS_SPP_Coupon_Length
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_Coupon_Length, "lblStyle_ATLAS_SPP_Coupon_Length")
        Me.lblStyle_ATLAS_SPP_Coupon_Length.Name = "lblStyle_ATLAS_SPP_Coupon_Length"
        '
        'txtStyle_ATLAS_SPP_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_FirstStructureOffsetY, "txtStyle_ATLAS_SPP_FirstStructureOffsetY")
        Me.txtStyle_ATLAS_SPP_FirstStructureOffsetY.Name = "txtStyle_ATLAS_SPP_FirstStructureOffsetY"
        '
        'lblStyle_ATLAS_SPP_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_FirstStructureOffsetY, "lblStyle_ATLAS_SPP_FirstStructureOffsetY")
        Me.lblStyle_ATLAS_SPP_FirstStructureOffsetY.Name = "lblStyle_ATLAS_SPP_FirstStructureOffsetY"
        '
        'lblStyle_ATLAS_SPP_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_FirstStructureOffsetX, "lblStyle_ATLAS_SPP_FirstStructureOffsetX")
        Me.lblStyle_ATLAS_SPP_FirstStructureOffsetX.Name = "lblStyle_ATLAS_SPP_FirstStructureOffsetX"
        '
        'txtStyle_ATLAS_SPP_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_FirstStructureOffsetX, "txtStyle_ATLAS_SPP_FirstStructureOffsetX")
        Me.txtStyle_ATLAS_SPP_FirstStructureOffsetX.Name = "txtStyle_ATLAS_SPP_FirstStructureOffsetX"
        '
        'txtStyle_ATLAS_SPP_Reference_To_Test_Spacing
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_Reference_To_Test_Spacing, "txtStyle_ATLAS_SPP_Reference_To_Test_Spacing")
        Me.txtStyle_ATLAS_SPP_Reference_To_Test_Spacing.Name = "txtStyle_ATLAS_SPP_Reference_To_Test_Spacing"
        '
        'lblStyle_ATLAS_SPP_Reference_To_Test_Spacing
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_Reference_To_Test_Spacing, "lblStyle_ATLAS_SPP_Reference_To_Test_Spacing")
        Me.lblStyle_ATLAS_SPP_Reference_To_Test_Spacing.Name = "lblStyle_ATLAS_SPP_Reference_To_Test_Spacing"
        '
        'txtStyle_ATLAS_SPP_SpacingBetweenStructures
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_SpacingBetweenStructures, "txtStyle_ATLAS_SPP_SpacingBetweenStructures")
        Me.txtStyle_ATLAS_SPP_SpacingBetweenStructures.Name = "txtStyle_ATLAS_SPP_SpacingBetweenStructures"
        '
        'txtStyle_ATLAS_SPP_DIFF_TestTraceLength
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_DIFF_TestTraceLength, "txtStyle_ATLAS_SPP_DIFF_TestTraceLength")
        Me.txtStyle_ATLAS_SPP_DIFF_TestTraceLength.Name = "txtStyle_ATLAS_SPP_DIFF_TestTraceLength"
        '
        'lblStyle_ATLAS_SPP_SpacingBetweenStructures
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_SpacingBetweenStructures, "lblStyle_ATLAS_SPP_SpacingBetweenStructures")
        Me.lblStyle_ATLAS_SPP_SpacingBetweenStructures.Name = "lblStyle_ATLAS_SPP_SpacingBetweenStructures"
        '
        'lblStyle_ATLAS_SPP_DIFF_TestTraceLength
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_DIFF_TestTraceLength, "lblStyle_ATLAS_SPP_DIFF_TestTraceLength")
        Me.lblStyle_ATLAS_SPP_DIFF_TestTraceLength.Name = "lblStyle_ATLAS_SPP_DIFF_TestTraceLength"
        '
        'txtStyle_ATLAS_SPP_SE_TestTraceLength
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_SPP_SE_TestTraceLength, "txtStyle_ATLAS_SPP_SE_TestTraceLength")
        Me.txtStyle_ATLAS_SPP_SE_TestTraceLength.Name = "txtStyle_ATLAS_SPP_SE_TestTraceLength"
        '
        'lblStyle_ATLAS_SPP_SE_TestTraceLength
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_SPP_SE_TestTraceLength, "lblStyle_ATLAS_SPP_SE_TestTraceLength")
        Me.lblStyle_ATLAS_SPP_SE_TestTraceLength.Name = "lblStyle_ATLAS_SPP_SE_TestTraceLength"
        '
        'TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
        '
        Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.Controls.Add(Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3)
        resources.ApplyResources(Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3, "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3")
        Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.Name = "TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"
        Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.UseVisualStyleBackColor = True
        '
        'GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3
        '
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.GroupBox_FibreWeave)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength)
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3, "GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3")
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.Name = "GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3"
        Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.TabStop = False
        '
        'GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText
        '
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText, "GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText")
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.Name = "GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText"
        Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.TabStop = False
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize, "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing, "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize, "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing"
        '
        'chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch
        '
        resources.ApplyResources(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch, "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch")
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Name = "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch"
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.UseVisualStyleBackColor = True
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth, "lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth"
        '
        'GroupBox_FibreWeave
        '
        Me.GroupBox_FibreWeave.Controls.Add(Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments)
        Me.GroupBox_FibreWeave.Controls.Add(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle)
        Me.GroupBox_FibreWeave.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments)
        Me.GroupBox_FibreWeave.Controls.Add(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle)
        resources.ApplyResources(Me.GroupBox_FibreWeave, "GroupBox_FibreWeave")
        Me.GroupBox_FibreWeave.Name = "GroupBox_FibreWeave"
        Me.GroupBox_FibreWeave.TabStop = False
        '
        'cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments
        '
        Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.FormattingEnabled = True
        Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items.AddRange(New Object() {resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items1"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items2"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items3"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items4"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items5"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items6"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items7"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items8"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items9"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items10"), resources.GetString("cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Items11")})
        resources.ApplyResources(Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments, "cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments")
        Me.cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.Name = "cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments, "lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle, "lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle"
        '
        'GroupBox_GGBSET2DIL_REV3_ViaStubMode
        '
        Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.Controls.Add(Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength)
        Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.Controls.Add(Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength)
        resources.ApplyResources(Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode, "GroupBox_GGBSET2DIL_REV3_ViaStubMode")
        Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.Name = "GroupBox_GGBSET2DIL_REV3_ViaStubMode"
        Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.TabStop = False
        '
        'RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength
        '
        resources.ApplyResources(Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength, "RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength")
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.Name = "RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength"
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.TabStop = True
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.UseVisualStyleBackColor = True
        '
        'RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength
        '
        resources.ApplyResources(Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength, "RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength")
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.Name = "RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength"
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.TabStop = True
        Me.RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.UseVisualStyleBackColor = True
        '
        'chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine
        '
        resources.ApplyResources(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine, "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine")
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.Name = "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine"
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.UseVisualStyleBackColor = True
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size, "lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size"
        '
        'chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth
        '
        resources.ApplyResources(Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth, "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth")
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Name = "chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth"
        Me.chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.UseVisualStyleBackColor = True
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width
        '
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width, "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length
        '
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length, "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY, "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX, "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing, "lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures, "lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures"
        '
        'txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength
        '
        resources.ApplyResources(Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength")
        Me.txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength.Name = "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength"
        '
        'lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength
        '
        resources.ApplyResources(Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength, "lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength")
        Me.lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength.Name = "lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength"
        '
        'TabPage_CouponStyle_Ingun
        '
        Me.TabPage_CouponStyle_Ingun.Controls.Add(Me.GroupBox_CouponStyle_Ingun)
        resources.ApplyResources(Me.TabPage_CouponStyle_Ingun, "TabPage_CouponStyle_Ingun")
        Me.TabPage_CouponStyle_Ingun.Name = "TabPage_CouponStyle_Ingun"
        Me.TabPage_CouponStyle_Ingun.UseVisualStyleBackColor = True
        '
        'GroupBox_CouponStyle_Ingun
        '
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_Insert_Sequence_Indicators)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.Label13)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_Via_Hole_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_Via_Hole_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_CouponWidth)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_CouponWidth)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_CouponLength)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_CouponLength)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_SpacingBetweenPads)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_SpacingBetweenPads)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.txtStyle_Ingun_TestTraceLength)
        Me.GroupBox_CouponStyle_Ingun.Controls.Add(Me.lblStyle_Ingun_TestTraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle_Ingun, "GroupBox_CouponStyle_Ingun")
        Me.GroupBox_CouponStyle_Ingun.Name = "GroupBox_CouponStyle_Ingun"
        Me.GroupBox_CouponStyle_Ingun.TabStop = False
        '
        'GroupBox_CouponStyle_StyleIngun_ImpedanceText
        '
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.lblStyle_Ingun_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.lblStyle_Ingun_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.txtStyle_Ingun_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.txtStyle_Ingun_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.CheckBox_Style_Ingun_Show_Tolerance)
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Controls.Add(Me.CheckBox_Style_Ingun_Show_Impedance)
        resources.ApplyResources(Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText, "GroupBox_CouponStyle_StyleIngun_ImpedanceText")
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.Name = "GroupBox_CouponStyle_StyleIngun_ImpedanceText"
        Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.TabStop = False
        '
        'lblStyle_Ingun_ImpedanceTextSize
        '
        resources.ApplyResources(Me.lblStyle_Ingun_ImpedanceTextSize, "lblStyle_Ingun_ImpedanceTextSize")
        Me.lblStyle_Ingun_ImpedanceTextSize.Name = "lblStyle_Ingun_ImpedanceTextSize"
        '
        'lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing, "lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing"
        '
        'lblStyle_Ingun_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.lblStyle_Ingun_ImpedanceTextStrokeSize, "lblStyle_Ingun_ImpedanceTextStrokeSize")
        Me.lblStyle_Ingun_ImpedanceTextStrokeSize.Name = "lblStyle_Ingun_ImpedanceTextStrokeSize"
        '
        'txtStyle_Ingun_ImpedanceTextSize
        '
        resources.ApplyResources(Me.txtStyle_Ingun_ImpedanceTextSize, "txtStyle_Ingun_ImpedanceTextSize")
        Me.txtStyle_Ingun_ImpedanceTextSize.Name = "txtStyle_Ingun_ImpedanceTextSize"
        '
        'txtStyle_Ingun_ImpedanceTextStrokeSize
        '
        resources.ApplyResources(Me.txtStyle_Ingun_ImpedanceTextStrokeSize, "txtStyle_Ingun_ImpedanceTextStrokeSize")
        Me.txtStyle_Ingun_ImpedanceTextStrokeSize.Name = "txtStyle_Ingun_ImpedanceTextStrokeSize"
        '
        'txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing
        '
        resources.ApplyResources(Me.txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing, "txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing"
        '
        'CheckBox_Style_Ingun_Show_Tolerance
        '
        resources.ApplyResources(Me.CheckBox_Style_Ingun_Show_Tolerance, "CheckBox_Style_Ingun_Show_Tolerance")
        Me.CheckBox_Style_Ingun_Show_Tolerance.Name = "CheckBox_Style_Ingun_Show_Tolerance"
        Me.CheckBox_Style_Ingun_Show_Tolerance.UseVisualStyleBackColor = True
        '
        'CheckBox_Style_Ingun_Show_Impedance
        '
        resources.ApplyResources(Me.CheckBox_Style_Ingun_Show_Impedance, "CheckBox_Style_Ingun_Show_Impedance")
        Me.CheckBox_Style_Ingun_Show_Impedance.Name = "CheckBox_Style_Ingun_Show_Impedance"
        Me.CheckBox_Style_Ingun_Show_Impedance.UseVisualStyleBackColor = True
        '
        'RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC
        '
        resources.ApplyResources(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC, "RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC")
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.Name = "RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC"
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.TabStop = True
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.UseVisualStyleBackColor = True
        '
        'RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC
        '
        resources.ApplyResources(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC, "RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC")
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.Name = "RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC"
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.TabStop = True
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.UseVisualStyleBackColor = True
        '
        'RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF
        '
        resources.ApplyResources(Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF, "RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF")
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.Name = "RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF"
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.TabStop = True
        Me.RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.UseVisualStyleBackColor = True
        '
        'lblStyle_Ingun_Insert_Sequence_Indicators
        '
        resources.ApplyResources(Me.lblStyle_Ingun_Insert_Sequence_Indicators, "lblStyle_Ingun_Insert_Sequence_Indicators")
        Me.lblStyle_Ingun_Insert_Sequence_Indicators.Name = "lblStyle_Ingun_Insert_Sequence_Indicators"
        '
        'Label13
        '
        Me.Label13.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtStyle_Ingun_Via_Hole_Size
        '
        resources.ApplyResources(Me.txtStyle_Ingun_Via_Hole_Size, "txtStyle_Ingun_Via_Hole_Size")
        Me.txtStyle_Ingun_Via_Hole_Size.Name = "txtStyle_Ingun_Via_Hole_Size"
        '
        'txtStyle_Ingun_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.txtStyle_Ingun_Anti_Pad_Additional_Size, "txtStyle_Ingun_Anti_Pad_Additional_Size")
        Me.txtStyle_Ingun_Anti_Pad_Additional_Size.Name = "txtStyle_Ingun_Anti_Pad_Additional_Size"
        '
        'txtStyle_Ingun_Ground_Pad_Size
        '
        resources.ApplyResources(Me.txtStyle_Ingun_Ground_Pad_Size, "txtStyle_Ingun_Ground_Pad_Size")
        Me.txtStyle_Ingun_Ground_Pad_Size.Name = "txtStyle_Ingun_Ground_Pad_Size"
        '
        'txtStyle_Ingun_Signal_Pad_Size
        '
        resources.ApplyResources(Me.txtStyle_Ingun_Signal_Pad_Size, "txtStyle_Ingun_Signal_Pad_Size")
        Me.txtStyle_Ingun_Signal_Pad_Size.Name = "txtStyle_Ingun_Signal_Pad_Size"
        '
        'lblStyle_Ingun_Via_Hole_Size
        '
        resources.ApplyResources(Me.lblStyle_Ingun_Via_Hole_Size, "lblStyle_Ingun_Via_Hole_Size")
        Me.lblStyle_Ingun_Via_Hole_Size.Name = "lblStyle_Ingun_Via_Hole_Size"
        '
        'lblStyle_Ingun_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.lblStyle_Ingun_Anti_Pad_Additional_Size, "lblStyle_Ingun_Anti_Pad_Additional_Size")
        Me.lblStyle_Ingun_Anti_Pad_Additional_Size.Name = "lblStyle_Ingun_Anti_Pad_Additional_Size"
        '
        'lblStyle_Ingun_Ground_Pad_Size
        '
        resources.ApplyResources(Me.lblStyle_Ingun_Ground_Pad_Size, "lblStyle_Ingun_Ground_Pad_Size")
        Me.lblStyle_Ingun_Ground_Pad_Size.Name = "lblStyle_Ingun_Ground_Pad_Size"
        '
        'lblStyle_Ingun_Signal_Pad_Size
        '
        resources.ApplyResources(Me.lblStyle_Ingun_Signal_Pad_Size, "lblStyle_Ingun_Signal_Pad_Size")
        Me.lblStyle_Ingun_Signal_Pad_Size.Name = "lblStyle_Ingun_Signal_Pad_Size"
        '
        'txtStyle_Ingun_CouponWidth
        '
        Me.txtStyle_Ingun_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_Ingun_CouponWidth, "txtStyle_Ingun_CouponWidth")
        Me.txtStyle_Ingun_CouponWidth.Name = "txtStyle_Ingun_CouponWidth"
        '
        'lblStyle_Ingun_CouponWidth
        '
        resources.ApplyResources(Me.lblStyle_Ingun_CouponWidth, "lblStyle_Ingun_CouponWidth")
        Me.lblStyle_Ingun_CouponWidth.Name = "lblStyle_Ingun_CouponWidth"
        '
        'txtStyle_Ingun_CouponLength
        '
        Me.txtStyle_Ingun_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_Ingun_CouponLength, "txtStyle_Ingun_CouponLength")
        Me.txtStyle_Ingun_CouponLength.Name = "txtStyle_Ingun_CouponLength"
        '
        'lblStyle_Ingun_CouponLength
        '
        resources.ApplyResources(Me.lblStyle_Ingun_CouponLength, "lblStyle_Ingun_CouponLength")
        Me.lblStyle_Ingun_CouponLength.Name = "lblStyle_Ingun_CouponLength"
        '
        'txtStyle_Ingun_SpacingBetweenPads
        '
        resources.ApplyResources(Me.txtStyle_Ingun_SpacingBetweenPads, "txtStyle_Ingun_SpacingBetweenPads")
        Me.txtStyle_Ingun_SpacingBetweenPads.Name = "txtStyle_Ingun_SpacingBetweenPads"
        '
        'txtStyle_Ingun_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.txtStyle_Ingun_FirstStructureOffsetY, "txtStyle_Ingun_FirstStructureOffsetY")
        Me.txtStyle_Ingun_FirstStructureOffsetY.Name = "txtStyle_Ingun_FirstStructureOffsetY"
        '
        'lblStyle_Ingun_FirstStructureOffsetY
        '
        resources.ApplyResources(Me.lblStyle_Ingun_FirstStructureOffsetY, "lblStyle_Ingun_FirstStructureOffsetY")
        Me.lblStyle_Ingun_FirstStructureOffsetY.Name = "lblStyle_Ingun_FirstStructureOffsetY"
        '
        'lblStyle_Ingun_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.lblStyle_Ingun_FirstStructureOffsetX, "lblStyle_Ingun_FirstStructureOffsetX")
        Me.lblStyle_Ingun_FirstStructureOffsetX.Name = "lblStyle_Ingun_FirstStructureOffsetX"
        '
        'lblStyle_Ingun_SpacingBetweenPads
        '
        resources.ApplyResources(Me.lblStyle_Ingun_SpacingBetweenPads, "lblStyle_Ingun_SpacingBetweenPads")
        Me.lblStyle_Ingun_SpacingBetweenPads.Name = "lblStyle_Ingun_SpacingBetweenPads"
        '
        'txtStyle_Ingun_FirstStructureOffsetX
        '
        resources.ApplyResources(Me.txtStyle_Ingun_FirstStructureOffsetX, "txtStyle_Ingun_FirstStructureOffsetX")
        Me.txtStyle_Ingun_FirstStructureOffsetX.Name = "txtStyle_Ingun_FirstStructureOffsetX"
        '
        'txtStyle_Ingun_TestTraceLength
        '
        resources.ApplyResources(Me.txtStyle_Ingun_TestTraceLength, "txtStyle_Ingun_TestTraceLength")
        Me.txtStyle_Ingun_TestTraceLength.Name = "txtStyle_Ingun_TestTraceLength"
        '
        'lblStyle_Ingun_TestTraceLength
        '
        resources.ApplyResources(Me.lblStyle_Ingun_TestTraceLength, "lblStyle_Ingun_TestTraceLength")
        Me.lblStyle_Ingun_TestTraceLength.Name = "lblStyle_Ingun_TestTraceLength"
        '
        'TabPage_CouponStyle_RIE
        '
        Me.TabPage_CouponStyle_RIE.Controls.Add(Me.GroupBox_CouponStyle_RIE)
        resources.ApplyResources(Me.TabPage_CouponStyle_RIE, "TabPage_CouponStyle_RIE")
        Me.TabPage_CouponStyle_RIE.Name = "TabPage_CouponStyle_RIE"
        Me.TabPage_CouponStyle_RIE.UseVisualStyleBackColor = True
        '
        'GroupBox_CouponStyle_RIE
        '
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_Via_Hole_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_Via_Hole_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.Label_Underline_RIE)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.chk_Style_RIE_CouponAutoWidth)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.chk_Style_RIE_ZigZag_Routing_toggle)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_CouponWidth)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_CouponWidth)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_CouponLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_CouponLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_SpacingBetweenStructures)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_TraceAngle)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_TraceAngle)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_ReferenceTraceLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_ReferenceTraceLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.txtStyle_RIE_TestTraceLength)
        Me.GroupBox_CouponStyle_RIE.Controls.Add(Me.lblStyle_RIE_TestTraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle_RIE, "GroupBox_CouponStyle_RIE")
        Me.GroupBox_CouponStyle_RIE.Name = "GroupBox_CouponStyle_RIE"
        Me.GroupBox_CouponStyle_RIE.TabStop = False
        '
        'txtStyle_RIE_Via_Hole_Size
        '
        resources.ApplyResources(Me.txtStyle_RIE_Via_Hole_Size, "txtStyle_RIE_Via_Hole_Size")
        Me.txtStyle_RIE_Via_Hole_Size.Name = "txtStyle_RIE_Via_Hole_Size"
        '
        'txtStyle_RIE_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.txtStyle_RIE_Anti_Pad_Additional_Size, "txtStyle_RIE_Anti_Pad_Additional_Size")
        Me.txtStyle_RIE_Anti_Pad_Additional_Size.Name = "txtStyle_RIE_Anti_Pad_Additional_Size"
        '
        'txtStyle_RIE_Ground_Pad_Size
        '
        resources.ApplyResources(Me.txtStyle_RIE_Ground_Pad_Size, "txtStyle_RIE_Ground_Pad_Size")
        Me.txtStyle_RIE_Ground_Pad_Size.Name = "txtStyle_RIE_Ground_Pad_Size"
        '
        'txtStyle_RIE_Signal_Pad_Size
        '
        resources.ApplyResources(Me.txtStyle_RIE_Signal_Pad_Size, "txtStyle_RIE_Signal_Pad_Size")
        Me.txtStyle_RIE_Signal_Pad_Size.Name = "txtStyle_RIE_Signal_Pad_Size"
        '
        'lblStyle_RIE_Via_Hole_Size
        '
        resources.ApplyResources(Me.lblStyle_RIE_Via_Hole_Size, "lblStyle_RIE_Via_Hole_Size")
        Me.lblStyle_RIE_Via_Hole_Size.Name = "lblStyle_RIE_Via_Hole_Size"
        '
        'lblStyle_RIE_Anti_Pad_Additional_Size
        '
        resources.ApplyResources(Me.lblStyle_RIE_Anti_Pad_Additional_Size, "lblStyle_RIE_Anti_Pad_Additional_Size")
    End Sub
End Class
