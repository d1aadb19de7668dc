Option Strict Off
Option Explicit On

Partial Public NotInheritable Class frmCouponProperties
	Inherits System.Windows.Forms.Form
#Region "Windows Form Designer generated code "
	<System.Diagnostics.DebuggerStepThrough()> Private Sub InitializeComponentPart4()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponProperties))
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.txtStyle1_ImpedanceTextOffsetX)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.lblStyle1_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.lblStyle1_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.txtStyle1_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.txtStyle1_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.txtStyle1_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_CouponStyle_Style1_ImpedanceText, "GroupBox_CouponStyle_Style1_ImpedanceText")
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Name = "GroupBox_CouponStyle_Style1_ImpedanceText"
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.lblStyle1_ImpedanceTextSize, "lblStyle1_ImpedanceTextSize")
        Me.lblStyle1_ImpedanceTextSize.Name = "lblStyle1_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle1_ImpedanceTextOffsetY, "lblStyle1_ImpedanceTextOffsetY")
        Me.lblStyle1_ImpedanceTextOffsetY.Name = "lblStyle1_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.lblStyle1_ImpedanceTextOffsetX, "lblStyle1_ImpedanceTextOffsetX")
        Me.lblStyle1_ImpedanceTextOffsetX.Name = "lblStyle1_ImpedanceTextOffsetX"
        Me.txtStyle1_ImpedanceTextOffsetY.AcceptsReturn = True
        resources.ApplyResources(Me.txtStyle1_ImpedanceTextOffsetY, "txtStyle1_ImpedanceTextOffsetY")
        Me.txtStyle1_ImpedanceTextOffsetY.Name = "txtStyle1_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.txtStyle1_ImpedanceTextOffsetX, "txtStyle1_ImpedanceTextOffsetX")
        Me.txtStyle1_ImpedanceTextOffsetX.Name = "txtStyle1_ImpedanceTextOffsetX"
        resources.ApplyResources(Me.lblStyle1_ImpedanceTextAdditionalCharSpacing, "lblStyle1_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle1_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle1_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle1_ImpedanceTextStrokeSize, "lblStyle1_ImpedanceTextStrokeSize")
        Me.lblStyle1_ImpedanceTextStrokeSize.Name = "lblStyle1_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle1_ImpedanceTextSize, "txtStyle1_ImpedanceTextSize")
        Me.txtStyle1_ImpedanceTextSize.Name = "txtStyle1_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle1_ImpedanceTextStrokeSize, "txtStyle1_ImpedanceTextStrokeSize")
        Me.txtStyle1_ImpedanceTextStrokeSize.Name = "txtStyle1_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle1_ImpedanceTextAdditionalCharSpacing, "txtStyle1_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle1_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle1_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.txtStyle1_Via_Hole_Size, "txtStyle1_Via_Hole_Size")
        Me.txtStyle1_Via_Hole_Size.Name = "txtStyle1_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle1_Anti_Pad_Additional_Size, "txtStyle1_Anti_Pad_Additional_Size")
        Me.txtStyle1_Anti_Pad_Additional_Size.Name = "txtStyle1_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle1_Ground_Pad_Size, "txtStyle1_Ground_Pad_Size")
        Me.txtStyle1_Ground_Pad_Size.Name = "txtStyle1_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle1_Signal_Pad_Size, "txtStyle1_Signal_Pad_Size")
        Me.txtStyle1_Signal_Pad_Size.Name = "txtStyle1_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle1_Via_Hole_Size, "lblStyle1_Via_Hole_Size")
        Me.lblStyle1_Via_Hole_Size.Name = "lblStyle1_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle1_Anti_Pad_Additional_Size, "lblStyle1_Anti_Pad_Additional_Size")
        Me.lblStyle1_Anti_Pad_Additional_Size.Name = "lblStyle1_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle1_Ground_Pad_Size, "lblStyle1_Ground_Pad_Size")
        Me.lblStyle1_Ground_Pad_Size.Name = "lblStyle1_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle1_Signal_Pad_Size, "lblStyle1_Signal_Pad_Size")
        Me.lblStyle1_Signal_Pad_Size.Name = "lblStyle1_Signal_Pad_Size"
        resources.ApplyResources(Me.chk_Style1_CouponAutoWidth, "chk_Style1_CouponAutoWidth")
        Me.chk_Style1_CouponAutoWidth.Name = "chk_Style1_CouponAutoWidth"
        Me.chk_Style1_CouponAutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle1_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle1_CouponWidth, "txtStyle1_CouponWidth")
        Me.txtStyle1_CouponWidth.Name = "txtStyle1_CouponWidth"
        resources.ApplyResources(Me.lblStyle1_CouponWidth, "lblStyle1_CouponWidth")
        Me.lblStyle1_CouponWidth.Name = "lblStyle1_CouponWidth"
        Me.txtStyle1_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle1_CouponLength, "txtStyle1_CouponLength")
        Me.txtStyle1_CouponLength.Name = "txtStyle1_CouponLength"
        resources.ApplyResources(Me.lblStyle1_CouponLength, "lblStyle1_CouponLength")
        Me.lblStyle1_CouponLength.Name = "lblStyle1_CouponLength"
        resources.ApplyResources(Me.txtStyle1_CoplanarGroundHoleSize, "txtStyle1_CoplanarGroundHoleSize")
        Me.txtStyle1_CoplanarGroundHoleSize.Name = "txtStyle1_CoplanarGroundHoleSize"
        resources.ApplyResources(Me.txtStyle1_CoplanarGroundPadSize, "txtStyle1_CoplanarGroundPadSize")
        Me.txtStyle1_CoplanarGroundPadSize.Name = "txtStyle1_CoplanarGroundPadSize"
        resources.ApplyResources(Me.lblStyle1_CoplanarGroundHoleSize, "lblStyle1_CoplanarGroundHoleSize")
        Me.lblStyle1_CoplanarGroundHoleSize.Name = "lblStyle1_CoplanarGroundHoleSize"
        resources.ApplyResources(Me.txtStyle1_CoplanarWaveguideWidth, "txtStyle1_CoplanarWaveguideWidth")
        Me.txtStyle1_CoplanarWaveguideWidth.Name = "txtStyle1_CoplanarWaveguideWidth"
        resources.ApplyResources(Me.lblStyle1_CoplanarGroundPadSize, "lblStyle1_CoplanarGroundPadSize")
        Me.lblStyle1_CoplanarGroundPadSize.Name = "lblStyle1_CoplanarGroundPadSize"
        resources.ApplyResources(Me.lblStyle1_CoplanarWaveguideWidth, "lblStyle1_CoplanarWaveguideWidth")
        Me.lblStyle1_CoplanarWaveguideWidth.Name = "lblStyle1_CoplanarWaveguideWidth"
        resources.ApplyResources(Me.txtStyle1_FirstStructureOffsetY, "txtStyle1_FirstStructureOffsetY")
        Me.txtStyle1_FirstStructureOffsetY.Name = "txtStyle1_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle1_FirstStructureOffsetY, "lblStyle1_FirstStructureOffsetY")
        Me.lblStyle1_FirstStructureOffsetY.Name = "lblStyle1_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle1_FirstStructureOffsetX, "lblStyle1_FirstStructureOffsetX")
        Me.lblStyle1_FirstStructureOffsetX.Name = "lblStyle1_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle1_SpaceBetweenStructures, "txtStyle1_SpaceBetweenStructures")
        Me.txtStyle1_SpaceBetweenStructures.Name = "txtStyle1_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle1_SpaceBetweenStructures, "lblStyle1_SpaceBetweenStructures")
        Me.lblStyle1_SpaceBetweenStructures.Name = "lblStyle1_SpaceBetweenStructures"
        resources.ApplyResources(Me.txtStyle1_FirstStructureOffsetX, "txtStyle1_FirstStructureOffsetX")
        Me.txtStyle1_FirstStructureOffsetX.Name = "txtStyle1_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle1_TraceLength, "txtStyle1_TraceLength")
        Me.txtStyle1_TraceLength.Name = "txtStyle1_TraceLength"
        resources.ApplyResources(Me.lblStyle1_TraceLength, "lblStyle1_TraceLength")
        Me.lblStyle1_TraceLength.Name = "lblStyle1_TraceLength"
        Me.TabPage_CopperThieving.Controls.Add(Me.GroupBox_CopperThieving)
        resources.ApplyResources(Me.TabPage_CopperThieving, "TabPage_CopperThieving")
        Me.TabPage_CopperThieving.Name = "TabPage_CopperThieving"
        Me.TabPage_CopperThieving.UseVisualStyleBackColor = True
        Me.GroupBox_CopperThieving.Controls.Add(Me.lblLine7)
        Me.GroupBox_CopperThieving.Controls.Add(Me.RadioButton_CopperThieving_Apply_Surface_Layers_Only)
        Me.GroupBox_CopperThieving.Controls.Add(Me.RadioButton_CopperThieving_Apply_All_Layers)
        Me.GroupBox_CopperThieving.Controls.Add(Me.chk_CopperThievingAlternatingPattern)
        Me.GroupBox_CopperThieving.Controls.Add(Me.chk_ApplyCopperThieving)
        Me.GroupBox_CopperThieving.Controls.Add(Me.txtCopperThievingMinClearance)
        Me.GroupBox_CopperThieving.Controls.Add(Me.lblCopperThievingMinClearance)
        Me.GroupBox_CopperThieving.Controls.Add(Me.ComboBox_ThievingPadShape)
        Me.GroupBox_CopperThieving.Controls.Add(Me.txtCopperThievingPadSize)
        Me.GroupBox_CopperThieving.Controls.Add(Me.txtCopperThievingSpacing)
        Me.GroupBox_CopperThieving.Controls.Add(Me.lblCopperThievingSpacing)
        Me.GroupBox_CopperThieving.Controls.Add(Me.lblCopperThievingPadSize)
        Me.GroupBox_CopperThieving.Controls.Add(Me.lblCopperThievingPadShape)
        resources.ApplyResources(Me.GroupBox_CopperThieving, "GroupBox_CopperThieving")
        Me.GroupBox_CopperThieving.Name = "GroupBox_CopperThieving"
        Me.GroupBox_CopperThieving.TabStop = False
        Me.lblLine7.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblLine7, "lblLine7")
        Me.lblLine7.Name = "lblLine7"
        resources.ApplyResources(Me.RadioButton_CopperThieving_Apply_Surface_Layers_Only, "RadioButton_CopperThieving_Apply_Surface_Layers_Only")
        Me.RadioButton_CopperThieving_Apply_Surface_Layers_Only.Name = "RadioButton_CopperThieving_Apply_Surface_Layers_Only"
        Me.RadioButton_CopperThieving_Apply_Surface_Layers_Only.TabStop = True
        Me.RadioButton_CopperThieving_Apply_Surface_Layers_Only.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_CopperThieving_Apply_All_Layers, "RadioButton_CopperThieving_Apply_All_Layers")
        Me.RadioButton_CopperThieving_Apply_All_Layers.Name = "RadioButton_CopperThieving_Apply_All_Layers"
        Me.RadioButton_CopperThieving_Apply_All_Layers.TabStop = True
        Me.RadioButton_CopperThieving_Apply_All_Layers.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chk_CopperThievingAlternatingPattern, "chk_CopperThievingAlternatingPattern")
        Me.chk_CopperThievingAlternatingPattern.Name = "chk_CopperThievingAlternatingPattern"
        Me.chk_CopperThievingAlternatingPattern.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chk_ApplyCopperThieving, "chk_ApplyCopperThieving")
        Me.chk_ApplyCopperThieving.Name = "chk_ApplyCopperThieving"
        Me.chk_ApplyCopperThieving.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtCopperThievingMinClearance, "txtCopperThievingMinClearance")
        Me.txtCopperThievingMinClearance.Name = "txtCopperThievingMinClearance"
        resources.ApplyResources(Me.lblCopperThievingMinClearance, "lblCopperThievingMinClearance")
        Me.lblCopperThievingMinClearance.Name = "lblCopperThievingMinClearance"
        Me.ComboBox_ThievingPadShape.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_ThievingPadShape.FormattingEnabled = True
        Me.ComboBox_ThievingPadShape.Items.AddRange(New Object() {resources.GetString("ComboBox_ThievingPadShape.Items"), resources.GetString("ComboBox_ThievingPadShape.Items1")})
        resources.ApplyResources(Me.ComboBox_ThievingPadShape, "ComboBox_ThievingPadShape")
        Me.ComboBox_ThievingPadShape.Name = "ComboBox_ThievingPadShape"
        resources.ApplyResources(Me.txtCopperThievingPadSize, "txtCopperThievingPadSize")
        Me.txtCopperThievingPadSize.Name = "txtCopperThievingPadSize"
        resources.ApplyResources(Me.txtCopperThievingSpacing, "txtCopperThievingSpacing")
        Me.txtCopperThievingSpacing.Name = "txtCopperThievingSpacing"
        resources.ApplyResources(Me.lblCopperThievingSpacing, "lblCopperThievingSpacing")
        Me.lblCopperThievingSpacing.Name = "lblCopperThievingSpacing"
        resources.ApplyResources(Me.lblCopperThievingPadSize, "lblCopperThievingPadSize")
        Me.lblCopperThievingPadSize.Name = "lblCopperThievingPadSize"
        resources.ApplyResources(Me.lblCopperThievingPadShape, "lblCopperThievingPadShape")
        Me.lblCopperThievingPadShape.Name = "lblCopperThievingPadShape"
        Me.TabPage_GlobalSettings.Controls.Add(Me.GroupBox_GlobalSettings)
        resources.ApplyResources(Me.TabPage_GlobalSettings, "TabPage_GlobalSettings")
        Me.TabPage_GlobalSettings.Name = "TabPage_GlobalSettings"
        Me.TabPage_GlobalSettings.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.GroupBox_GlobalSettings, "GroupBox_GlobalSettings")
        Me.GroupBox_GlobalSettings.Controls.Add(Me.chkDisplayImpedanceTolerance)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.Label2)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.RadioButton_TextRenderMode_Ident)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.RadioButton_TextRenderMode_Copper)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblTextRenderMode)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.Label9)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.chkGenerateAllTextOnUpperSurfaceLayer)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.chkGenerateAllTextOnLowerSurfaceLayer)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.Label3)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblLine6)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.Label10)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.txtUserAdditionalCharSpacing)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.txtUserTextStrokeSize)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblUserTextSize)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.txtUserTextSize)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblUserTextStrokeSize)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.txtPowerPlaneEdgeCutback)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblUserAdditionalCharSpacing)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.txtCouponOutlineThickness)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblPowerPlaneEdgeCutback)
        Me.GroupBox_GlobalSettings.Controls.Add(Me.lblCouponOutlineThickness)
        Me.GroupBox_GlobalSettings.Name = "GroupBox_GlobalSettings"
        Me.GroupBox_GlobalSettings.TabStop = False
        resources.ApplyResources(Me.chkDisplayImpedanceTolerance, "chkDisplayImpedanceTolerance")
        Me.chkDisplayImpedanceTolerance.Name = "chkDisplayImpedanceTolerance"
        Me.chkDisplayImpedanceTolerance.UseVisualStyleBackColor = True
        Me.Label2.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        resources.ApplyResources(Me.RadioButton_TextRenderMode_Ident, "RadioButton_TextRenderMode_Ident")
        Me.RadioButton_TextRenderMode_Ident.Name = "RadioButton_TextRenderMode_Ident"
        Me.RadioButton_TextRenderMode_Ident.TabStop = True
        Me.RadioButton_TextRenderMode_Ident.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_TextRenderMode_Copper, "RadioButton_TextRenderMode_Copper")
        Me.RadioButton_TextRenderMode_Copper.Name = "RadioButton_TextRenderMode_Copper"
        Me.RadioButton_TextRenderMode_Copper.TabStop = True
        Me.RadioButton_TextRenderMode_Copper.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblTextRenderMode, "lblTextRenderMode")
        Me.lblTextRenderMode.Name = "lblTextRenderMode"
        Me.Label9.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        resources.ApplyResources(Me.chkGenerateAllTextOnUpperSurfaceLayer, "chkGenerateAllTextOnUpperSurfaceLayer")
        Me.chkGenerateAllTextOnUpperSurfaceLayer.Name = "chkGenerateAllTextOnUpperSurfaceLayer"
        Me.chkGenerateAllTextOnUpperSurfaceLayer.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chkGenerateAllTextOnLowerSurfaceLayer, "chkGenerateAllTextOnLowerSurfaceLayer")
        Me.chkGenerateAllTextOnLowerSurfaceLayer.Name = "chkGenerateAllTextOnLowerSurfaceLayer"
        Me.chkGenerateAllTextOnLowerSurfaceLayer.UseVisualStyleBackColor = True
        Me.Label3.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        Me.lblLine6.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.lblLine6, "lblLine6")
        Me.lblLine6.Name = "lblLine6"
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        resources.ApplyResources(Me.txtUserAdditionalCharSpacing, "txtUserAdditionalCharSpacing")
        Me.txtUserAdditionalCharSpacing.Name = "txtUserAdditionalCharSpacing"
        resources.ApplyResources(Me.txtUserTextStrokeSize, "txtUserTextStrokeSize")
        Me.txtUserTextStrokeSize.Name = "txtUserTextStrokeSize"
        resources.ApplyResources(Me.lblUserTextSize, "lblUserTextSize")
        Me.lblUserTextSize.Name = "lblUserTextSize"
        resources.ApplyResources(Me.txtUserTextSize, "txtUserTextSize")
        Me.txtUserTextSize.Name = "txtUserTextSize"
        resources.ApplyResources(Me.lblUserTextStrokeSize, "lblUserTextStrokeSize")
        Me.lblUserTextStrokeSize.Name = "lblUserTextStrokeSize"
        resources.ApplyResources(Me.txtPowerPlaneEdgeCutback, "txtPowerPlaneEdgeCutback")
        Me.txtPowerPlaneEdgeCutback.Name = "txtPowerPlaneEdgeCutback"
        resources.ApplyResources(Me.lblUserAdditionalCharSpacing, "lblUserAdditionalCharSpacing")
        Me.lblUserAdditionalCharSpacing.Name = "lblUserAdditionalCharSpacing"
        resources.ApplyResources(Me.txtCouponOutlineThickness, "txtCouponOutlineThickness")
        Me.txtCouponOutlineThickness.Name = "txtCouponOutlineThickness"
        resources.ApplyResources(Me.lblPowerPlaneEdgeCutback, "lblPowerPlaneEdgeCutback")
        Me.lblPowerPlaneEdgeCutback.Name = "lblPowerPlaneEdgeCutback"
        resources.ApplyResources(Me.lblCouponOutlineThickness, "lblCouponOutlineThickness")
        Me.lblCouponOutlineThickness.Name = "lblCouponOutlineThickness"
        resources.ApplyResources(Me.TabControl_Properties, "TabControl_Properties")
        Me.TabControl_Properties.Controls.Add(Me.TabPage_GlobalSettings)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CopperThieving)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle1)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle1M)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle2_3)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle4)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_SMA1)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_SMA2)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_RIE)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_Ingun)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_ATLAS_SPP)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_ATLAS_DELTA_L3)
        Me.TabControl_Properties.Controls.Add(Me.TabPage_CouponStyle_ATLAS_DELTA_L4)
        Me.TabControl_Properties.HotTrack = True
        Me.TabControl_Properties.Multiline = True
        Me.TabControl_Properties.Name = "TabControl_Properties"
        Me.TabControl_Properties.SelectedIndex = 0
        Me.TabPage_CouponStyle1M.Controls.Add(Me.GroupBox_CouponStyle1M)
        resources.ApplyResources(Me.TabPage_CouponStyle1M, "TabPage_CouponStyle1M")
        Me.TabPage_CouponStyle1M.Name = "TabPage_CouponStyle1M"
        Me.TabPage_CouponStyle1M.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.GroupBox2)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_Via_Hole_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_Ground_Pad_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_Signal_Pad_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_Via_Hole_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_Ground_Pad_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_Signal_Pad_Size)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_CouponWidth)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_CouponLength)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_CouponLength)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_CoplanarGroundHoleSize)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_CoplanarGroundPadSize)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_CoplanarGroundHoleSize)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_CoplanarWaveguideWidth)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_CoplanarGroundPadSize)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_CoplanarWaveguideWidth)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_SpaceBetweenCoupons)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_SpaceBetweenCoupons)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.txtStyle1M_TraceLength)
        Me.GroupBox_CouponStyle1M.Controls.Add(Me.lblStyle1M_TraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle1M, "GroupBox_CouponStyle1M")
        Me.GroupBox_CouponStyle1M.Name = "GroupBox_CouponStyle1M"
        Me.GroupBox_CouponStyle1M.TabStop = False
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly)
        Me.GroupBox2.Controls.Add(Me.chk_Style1M_ShowTextOnInnerLayers)
        Me.GroupBox2.Controls.Add(Me.lblStyle1M_ImpedanceTextSize)
        Me.GroupBox2.Controls.Add(Me.lblStyle1M_ImpedanceTextOffsetY)
        Me.GroupBox2.Controls.Add(Me.lblStyle1M_ImpedanceTextOffsetX)
        Me.GroupBox2.Controls.Add(Me.txtStyle1M_ImpedanceTextOffsetY)
        Me.GroupBox2.Controls.Add(Me.txtStyle1M_ImpedanceTextOffsetX)
        Me.GroupBox2.Controls.Add(Me.lblStyle1M_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox2.Controls.Add(Me.lblStyle1M_ImpedanceTextStrokeSize)
        Me.GroupBox2.Controls.Add(Me.txtStyle1M_ImpedanceTextSize)
        Me.GroupBox2.Controls.Add(Me.txtStyle1M_ImpedanceTextStrokeSize)
        Me.GroupBox2.Controls.Add(Me.txtStyle1M_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        resources.ApplyResources(Me.lblStyle1M_ImpedanceTextSize, "lblStyle1M_ImpedanceTextSize")
        Me.lblStyle1M_ImpedanceTextSize.Name = "lblStyle1M_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle1M_ImpedanceTextOffsetY, "lblStyle1M_ImpedanceTextOffsetY")
        Me.lblStyle1M_ImpedanceTextOffsetY.Name = "lblStyle1M_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.lblStyle1M_ImpedanceTextOffsetX, "lblStyle1M_ImpedanceTextOffsetX")
        Me.lblStyle1M_ImpedanceTextOffsetX.Name = "lblStyle1M_ImpedanceTextOffsetX"
        Me.txtStyle1M_ImpedanceTextOffsetY.AcceptsReturn = True
        resources.ApplyResources(Me.txtStyle1M_ImpedanceTextOffsetY, "txtStyle1M_ImpedanceTextOffsetY")
        Me.txtStyle1M_ImpedanceTextOffsetY.Name = "txtStyle1M_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.txtStyle1M_ImpedanceTextOffsetX, "txtStyle1M_ImpedanceTextOffsetX")
        Me.txtStyle1M_ImpedanceTextOffsetX.Name = "txtStyle1M_ImpedanceTextOffsetX"
        resources.ApplyResources(Me.lblStyle1M_ImpedanceTextAdditionalCharSpacing, "lblStyle1M_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle1M_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle1M_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle1M_ImpedanceTextStrokeSize, "lblStyle1M_ImpedanceTextStrokeSize")
        Me.lblStyle1M_ImpedanceTextStrokeSize.Name = "lblStyle1M_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle1M_ImpedanceTextSize, "txtStyle1M_ImpedanceTextSize")
        Me.txtStyle1M_ImpedanceTextSize.Name = "txtStyle1M_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle1M_ImpedanceTextStrokeSize, "txtStyle1M_ImpedanceTextStrokeSize")
        Me.txtStyle1M_ImpedanceTextStrokeSize.Name = "txtStyle1M_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle1M_ImpedanceTextAdditionalCharSpacing, "txtStyle1M_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle1M_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle1M_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.txtStyle1M_Via_Hole_Size, "txtStyle1M_Via_Hole_Size")
        Me.txtStyle1M_Via_Hole_Size.Name = "txtStyle1M_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle1M_Anti_Pad_Additional_Size, "txtStyle1M_Anti_Pad_Additional_Size")
        Me.txtStyle1M_Anti_Pad_Additional_Size.Name = "txtStyle1M_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle1M_Ground_Pad_Size, "txtStyle1M_Ground_Pad_Size")
        Me.txtStyle1M_Ground_Pad_Size.Name = "txtStyle1M_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle1M_Signal_Pad_Size, "txtStyle1M_Signal_Pad_Size")
        Me.txtStyle1M_Signal_Pad_Size.Name = "txtStyle1M_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle1M_Via_Hole_Size, "lblStyle1M_Via_Hole_Size")
        Me.lblStyle1M_Via_Hole_Size.Name = "lblStyle1M_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle1M_Anti_Pad_Additional_Size, "lblStyle1M_Anti_Pad_Additional_Size")
        Me.lblStyle1M_Anti_Pad_Additional_Size.Name = "lblStyle1M_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle1M_Ground_Pad_Size, "lblStyle1M_Ground_Pad_Size")
        Me.lblStyle1M_Ground_Pad_Size.Name = "lblStyle1M_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle1M_Signal_Pad_Size, "lblStyle1M_Signal_Pad_Size")
        Me.lblStyle1M_Signal_Pad_Size.Name = "lblStyle1M_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle1M_CouponWidth, "lblStyle1M_CouponWidth")
        Me.lblStyle1M_CouponWidth.Name = "lblStyle1M_CouponWidth"
        Me.txtStyle1M_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle1M_CouponLength, "txtStyle1M_CouponLength")
        Me.txtStyle1M_CouponLength.Name = "txtStyle1M_CouponLength"
        resources.ApplyResources(Me.lblStyle1M_CouponLength, "lblStyle1M_CouponLength")
        Me.lblStyle1M_CouponLength.Name = "lblStyle1M_CouponLength"
        resources.ApplyResources(Me.txtStyle1M_CoplanarGroundHoleSize, "txtStyle1M_CoplanarGroundHoleSize")
        Me.txtStyle1M_CoplanarGroundHoleSize.Name = "txtStyle1M_CoplanarGroundHoleSize"
        resources.ApplyResources(Me.txtStyle1M_CoplanarGroundPadSize, "txtStyle1M_CoplanarGroundPadSize")
        Me.txtStyle1M_CoplanarGroundPadSize.Name = "txtStyle1M_CoplanarGroundPadSize"
        resources.ApplyResources(Me.lblStyle1M_CoplanarGroundHoleSize, "lblStyle1M_CoplanarGroundHoleSize")
        Me.lblStyle1M_CoplanarGroundHoleSize.Name = "lblStyle1M_CoplanarGroundHoleSize"
        resources.ApplyResources(Me.txtStyle1M_CoplanarWaveguideWidth, "txtStyle1M_CoplanarWaveguideWidth")
        Me.txtStyle1M_CoplanarWaveguideWidth.Name = "txtStyle1M_CoplanarWaveguideWidth"
        resources.ApplyResources(Me.lblStyle1M_CoplanarGroundPadSize, "lblStyle1M_CoplanarGroundPadSize")
        Me.lblStyle1M_CoplanarGroundPadSize.Name = "lblStyle1M_CoplanarGroundPadSize"
        resources.ApplyResources(Me.lblStyle1M_CoplanarWaveguideWidth, "lblStyle1M_CoplanarWaveguideWidth")
        Me.lblStyle1M_CoplanarWaveguideWidth.Name = "lblStyle1M_CoplanarWaveguideWidth"
        resources.ApplyResources(Me.txtStyle1M_FirstStructureOffsetY, "txtStyle1M_FirstStructureOffsetY")
        Me.txtStyle1M_FirstStructureOffsetY.Name = "txtStyle1M_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle1M_FirstStructureOffsetY, "lblStyle1M_FirstStructureOffsetY")
        Me.lblStyle1M_FirstStructureOffsetY.Name = "lblStyle1M_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle1M_FirstStructureOffsetX, "lblStyle1M_FirstStructureOffsetX")
        Me.lblStyle1M_FirstStructureOffsetX.Name = "lblStyle1M_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle1M_SpaceBetweenCoupons, "txtStyle1M_SpaceBetweenCoupons")
        Me.txtStyle1M_SpaceBetweenCoupons.Name = "txtStyle1M_SpaceBetweenCoupons"
        resources.ApplyResources(Me.lblStyle1M_SpaceBetweenCoupons, "lblStyle1M_SpaceBetweenCoupons")
        Me.lblStyle1M_SpaceBetweenCoupons.Name = "lblStyle1M_SpaceBetweenCoupons"
        resources.ApplyResources(Me.txtStyle1M_FirstStructureOffsetX, "txtStyle1M_FirstStructureOffsetX")
        Me.txtStyle1M_FirstStructureOffsetX.Name = "txtStyle1M_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle1M_TraceLength, "txtStyle1M_TraceLength")
        Me.txtStyle1M_TraceLength.Name = "txtStyle1M_TraceLength"
        resources.ApplyResources(Me.lblStyle1M_TraceLength, "lblStyle1M_TraceLength")
        Me.lblStyle1M_TraceLength.Name = "lblStyle1M_TraceLength"
        Me.TabPage_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.GroupBox_CouponStyle_ATLAS_DELTA_L3)
        resources.ApplyResources(Me.TabPage_CouponStyle_ATLAS_DELTA_L3, "TabPage_CouponStyle_ATLAS_DELTA_L3")
        Me.TabPage_CouponStyle_ATLAS_DELTA_L3.Name = "TabPage_CouponStyle_ATLAS_DELTA_L3"
        Me.TabPage_CouponStyle_ATLAS_DELTA_L3.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_Coupon_Width)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_Coupon_Length)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short)
        resources.ApplyResources(Me.GroupBox_CouponStyle_ATLAS_DELTA_L3, "GroupBox_CouponStyle_ATLAS_DELTA_L3")
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.Name = "GroupBox_CouponStyle_ATLAS_DELTA_L3"
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.TabStop = False
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize)
        resources.ApplyResources(Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText, "GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText")
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.Name = "GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText"
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing, "txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing, "lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize, "lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize")
        Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.Name = "lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize, "txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize")
        Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize.Name = "txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize, "lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize")
        Me.lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize.Name = "lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize, "txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize")
        Me.txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.Name = "txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize"
        Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.Controls.Add(Me.RadioButton_DELTA_L3_3_Line)
        Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.Controls.Add(Me.RadioButton_DELTA_L3_2_Line)
        resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines, "GroupBox_Style_ATLAS_DELTA_L3_NumOfLines")
        Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.Name = "GroupBox_Style_ATLAS_DELTA_L3_NumOfLines"
        Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.TabStop = False
        resources.ApplyResources(Me.RadioButton_DELTA_L3_3_Line, "RadioButton_DELTA_L3_3_Line")
        Me.RadioButton_DELTA_L3_3_Line.Name = "RadioButton_DELTA_L3_3_Line"
        Me.RadioButton_DELTA_L3_3_Line.TabStop = True
        Me.RadioButton_DELTA_L3_3_Line.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_DELTA_L3_2_Line, "RadioButton_DELTA_L3_2_Line")
        Me.RadioButton_DELTA_L3_2_Line.Name = "RadioButton_DELTA_L3_2_Line"
        Me.RadioButton_DELTA_L3_2_Line.TabStop = True
        Me.RadioButton_DELTA_L3_2_Line.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long, "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long")
        Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long.Name = "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long, "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long")
        Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long.Name = "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med, "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med")
        Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med.Name = "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium, "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium")
        Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium.Name = "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium"
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.RadioButton_DELTA_L3_FibreWeave_Short)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.RadioButton_DELTA_L3_FibreWeave_Medium)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.RadioButton_DELTA_L3_FibreWeave_Long)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments)
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Controls.Add(Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle)
        resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation, "GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation")
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.Name = "GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation"
        Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.TabStop = False
        resources.ApplyResources(Me.RadioButton_DELTA_L3_FibreWeave_Short, "RadioButton_DELTA_L3_FibreWeave_Short")
        Me.RadioButton_DELTA_L3_FibreWeave_Short.Name = "RadioButton_DELTA_L3_FibreWeave_Short"
        Me.RadioButton_DELTA_L3_FibreWeave_Short.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_DELTA_L3_FibreWeave_Medium, "RadioButton_DELTA_L3_FibreWeave_Medium")
        Me.RadioButton_DELTA_L3_FibreWeave_Medium.Name = "RadioButton_DELTA_L3_FibreWeave_Medium"
        Me.RadioButton_DELTA_L3_FibreWeave_Medium.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_DELTA_L3_FibreWeave_Long, "RadioButton_DELTA_L3_FibreWeave_Long")
        Me.RadioButton_DELTA_L3_FibreWeave_Long.Checked = True
        Me.RadioButton_DELTA_L3_FibreWeave_Long.Name = "RadioButton_DELTA_L3_FibreWeave_Long"
        Me.RadioButton_DELTA_L3_FibreWeave_Long.TabStop = True
        Me.RadioButton_DELTA_L3_FibreWeave_Long.UseVisualStyleBackColor = True
        Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.FormattingEnabled = True
        Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items.AddRange(New Object() {resources.GetString("cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items"), resources.GetString("cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items1"), resources.GetString("cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items2"), resources.GetString("cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Items3")})
        resources.ApplyResources(Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments, "cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments")
        Me.cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Name = "cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle, "txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle")
        Me.txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Name = "txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments, "lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments")
        Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments.Name = "lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle, "lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle")
        Me.lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Name = "lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle"
        Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L3_ViaStubMode_None)
        Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L3_ViaStubMode_MaxLength)
        Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L3_ViaStubMode_MinLength)
        resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode, "GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode")
        Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.Name = "GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode"
        Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.TabStop = False
        resources.ApplyResources(Me.RadioButton_DELTA_L3_ViaStubMode_None, "RadioButton_DELTA_L3_ViaStubMode_None")
        Me.RadioButton_DELTA_L3_ViaStubMode_None.Name = "RadioButton_DELTA_L3_ViaStubMode_None"
        Me.RadioButton_DELTA_L3_ViaStubMode_None.TabStop = True
        Me.RadioButton_DELTA_L3_ViaStubMode_None.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_DELTA_L3_ViaStubMode_MaxLength, "RadioButton_DELTA_L3_ViaStubMode_MaxLength")
        Me.RadioButton_DELTA_L3_ViaStubMode_MaxLength.Name = "RadioButton_DELTA_L3_ViaStubMode_MaxLength"
        Me.RadioButton_DELTA_L3_ViaStubMode_MaxLength.TabStop = True
        Me.RadioButton_DELTA_L3_ViaStubMode_MaxLength.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.RadioButton_DELTA_L3_ViaStubMode_MinLength, "RadioButton_DELTA_L3_ViaStubMode_MinLength")
        Me.RadioButton_DELTA_L3_ViaStubMode_MinLength.Name = "RadioButton_DELTA_L3_ViaStubMode_MinLength"
        Me.RadioButton_DELTA_L3_ViaStubMode_MinLength.TabStop = True
        Me.RadioButton_DELTA_L3_ViaStubMode_MinLength.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size, "txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size")
        Me.txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.Name = "txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size, "lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size")
        Me.lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.Name = "lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth, "chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth")
        Me.chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Name = "chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth"
        Me.chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle_ATLAS_DELTA_L3_Coupon_Width.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_Coupon_Width, "txtStyle_ATLAS_DELTA_L3_Coupon_Width")
        Me.txtStyle_ATLAS_DELTA_L3_Coupon_Width.Name = "txtStyle_ATLAS_DELTA_L3_Coupon_Width"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_Coupon_Width, "lblStyle_ATLAS_DELTA_L3_Coupon_Width")
        Me.lblStyle_ATLAS_DELTA_L3_Coupon_Width.Name = "lblStyle_ATLAS_DELTA_L3_Coupon_Width"
        Me.txtStyle_ATLAS_DELTA_L3_Coupon_Length.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_Coupon_Length, "txtStyle_ATLAS_DELTA_L3_Coupon_Length")
        Me.txtStyle_ATLAS_DELTA_L3_Coupon_Length.Name = "txtStyle_ATLAS_DELTA_L3_Coupon_Length"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_Coupon_Length, "lblStyle_ATLAS_DELTA_L3_Coupon_Length")
        Me.lblStyle_ATLAS_DELTA_L3_Coupon_Length.Name = "lblStyle_ATLAS_DELTA_L3_Coupon_Length"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY, "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY")
        Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY.Name = "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY, "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY")
        Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY.Name = "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX, "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX")
        Me.lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX.Name = "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX, "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX")
        Me.txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX.Name = "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short, "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short")
        Me.txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Name = "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short"
        resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short, "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short")
        Me.lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Name = "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short"
        Me.TabPage_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.GroupBox_CouponStyle_ATLAS_DELTA_L4)
        resources.ApplyResources(Me.TabPage_CouponStyle_ATLAS_DELTA_L4, "TabPage_CouponStyle_ATLAS_DELTA_L4")
        Me.TabPage_CouponStyle_ATLAS_DELTA_L4.Name = "TabPage_CouponStyle_ATLAS_DELTA_L4"
        Me.TabPage_CouponStyle_ATLAS_DELTA_L4.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.btnMoreInfo_DeltaL4_Fiberweave)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long)
        Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med)
    End Sub
#End Region 
End Class
