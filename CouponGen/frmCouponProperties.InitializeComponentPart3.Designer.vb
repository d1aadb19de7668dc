Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponentPart3()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponProperties))
        Me.lblStyle_RIE_Anti_Pad_Additional_Size.Name = "lblStyle_RIE_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle_RIE_Ground_Pad_Size, "lblStyle_RIE_Ground_Pad_Size")
        Me.lblStyle_RIE_Ground_Pad_Size.Name = "lblStyle_RIE_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle_RIE_Signal_Pad_Size, "lblStyle_RIE_Signal_Pad_Size")
        Me.lblStyle_RIE_Signal_Pad_Size.Name = "lblStyle_RIE_Signal_Pad_Size"
        Me.Label_Underline_RIE.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label_Underline_RIE, "Label_Underline_RIE")
        Me.Label_Underline_RIE.Name = "Label_Underline_RIE"
        resources.ApplyResources(Me.chk_Style_RIE_CouponAutoWidth, "chk_Style_RIE_CouponAutoWidth")
        Me.chk_Style_RIE_CouponAutoWidth.Name = "chk_Style_RIE_CouponAutoWidth"
        Me.chk_Style_RIE_CouponAutoWidth.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chk_Style_RIE_ZigZag_Routing_toggle, "chk_Style_RIE_ZigZag_Routing_toggle")
        Me.chk_Style_RIE_ZigZag_Routing_toggle.Name = "chk_Style_RIE_ZigZag_Routing_toggle"
        Me.chk_Style_RIE_ZigZag_Routing_toggle.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength, "txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength")
        Me.txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength.Name = "txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength"
        resources.ApplyResources(Me.lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength, "lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength")
        Me.lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength.Name = "lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength"
        Me.txtStyle_RIE_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_RIE_CouponWidth, "txtStyle_RIE_CouponWidth")
        Me.txtStyle_RIE_CouponWidth.Name = "txtStyle_RIE_CouponWidth"
        resources.ApplyResources(Me.lblStyle_RIE_CouponWidth, "lblStyle_RIE_CouponWidth")
        Me.lblStyle_RIE_CouponWidth.Name = "lblStyle_RIE_CouponWidth"
        Me.txtStyle_RIE_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_RIE_CouponLength, "txtStyle_RIE_CouponLength")
        Me.txtStyle_RIE_CouponLength.Name = "txtStyle_RIE_CouponLength"
        resources.ApplyResources(Me.lblStyle_RIE_CouponLength, "lblStyle_RIE_CouponLength")
        Me.lblStyle_RIE_CouponLength.Name = "lblStyle_RIE_CouponLength"
        resources.ApplyResources(Me.txtStyle_RIE_SpacingBetweenStructures, "txtStyle_RIE_SpacingBetweenStructures")
        Me.txtStyle_RIE_SpacingBetweenStructures.Name = "txtStyle_RIE_SpacingBetweenStructures"
        resources.ApplyResources(Me.txtStyle_RIE_FirstStructureOffsetY, "txtStyle_RIE_FirstStructureOffsetY")
        Me.txtStyle_RIE_FirstStructureOffsetY.Name = "txtStyle_RIE_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_RIE_FirstStructureOffsetY, "lblStyle_RIE_FirstStructureOffsetY")
        Me.lblStyle_RIE_FirstStructureOffsetY.Name = "lblStyle_RIE_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_RIE_FirstStructureOffsetX, "lblStyle_RIE_FirstStructureOffsetX")
        Me.lblStyle_RIE_FirstStructureOffsetX.Name = "lblStyle_RIE_FirstStructureOffsetX"
        resources.ApplyResources(Me.lblStyle_RIE_SpacingBetweenStructures, "lblStyle_RIE_SpacingBetweenStructures")
        Me.lblStyle_RIE_SpacingBetweenStructures.Name = "lblStyle_RIE_SpacingBetweenStructures"
        resources.ApplyResources(Me.txtStyle_RIE_FirstStructureOffsetX, "txtStyle_RIE_FirstStructureOffsetX")
        Me.txtStyle_RIE_FirstStructureOffsetX.Name = "txtStyle_RIE_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle_RIE_TraceAngle, "txtStyle_RIE_TraceAngle")
        Me.txtStyle_RIE_TraceAngle.Name = "txtStyle_RIE_TraceAngle"
        resources.ApplyResources(Me.lblStyle_RIE_TraceAngle, "lblStyle_RIE_TraceAngle")
        Me.lblStyle_RIE_TraceAngle.Name = "lblStyle_RIE_TraceAngle"
        resources.ApplyResources(Me.txtStyle_RIE_ReferenceTraceLength, "txtStyle_RIE_ReferenceTraceLength")
        Me.txtStyle_RIE_ReferenceTraceLength.Name = "txtStyle_RIE_ReferenceTraceLength"
        resources.ApplyResources(Me.lblStyle_RIE_ReferenceTraceLength, "lblStyle_RIE_ReferenceTraceLength")
        Me.lblStyle_RIE_ReferenceTraceLength.Name = "lblStyle_RIE_ReferenceTraceLength"
        resources.ApplyResources(Me.txtStyle_RIE_TestTraceLength, "txtStyle_RIE_TestTraceLength")
        Me.txtStyle_RIE_TestTraceLength.Name = "txtStyle_RIE_TestTraceLength"
        resources.ApplyResources(Me.lblStyle_RIE_TestTraceLength, "lblStyle_RIE_TestTraceLength")
        Me.lblStyle_RIE_TestTraceLength.Name = "lblStyle_RIE_TestTraceLength"
        Me.TabPage_CouponStyle_SMA2.Controls.Add(Me.GroupBox_CouponStyle_SMA2)
        resources.ApplyResources(Me.TabPage_CouponStyle_SMA2, "TabPage_CouponStyle_SMA2")
        Me.TabPage_CouponStyle_SMA2.Name = "TabPage_CouponStyle_SMA2"
        Me.TabPage_CouponStyle_SMA2.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_Via_Hole_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_Via_Hole_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.chk_Style_SMA2_CouponAutoWidth)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_CouponWidth)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_CouponWidth)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_CouponLength)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_CouponLength)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.chk_Style_SMA2_Intermediate_SignalPads)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.txtStyle_SMA2_TraceLength)
        Me.GroupBox_CouponStyle_SMA2.Controls.Add(Me.lblStyle_SMA2_TraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle_SMA2, "GroupBox_CouponStyle_SMA2")
        Me.GroupBox_CouponStyle_SMA2.Name = "GroupBox_CouponStyle_SMA2"
        Me.GroupBox_CouponStyle_SMA2.TabStop = False
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.lblStyle_SMA2_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.lblStyle_SMA2_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.txtStyle_SMA2_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.txtStyle_SMA2_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.lblStyle_SMA2_ImpedanceTextOffsetY)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.lblStyle_SMA2_ImpedanceTextOffsetX)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.txtStyle_SMA2_ImpedanceTextOffsetY)
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Controls.Add(Me.txtStyle_SMA2_ImpedanceTextOffsetX)
        resources.ApplyResources(Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText, "GroupBox_CouponStyle_StyleSMA2_ImpedanceText")
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.Name = "GroupBox_CouponStyle_StyleSMA2_ImpedanceText"
        Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.lblStyle_SMA2_ImpedanceTextSize, "lblStyle_SMA2_ImpedanceTextSize")
        Me.lblStyle_SMA2_ImpedanceTextSize.Name = "lblStyle_SMA2_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing, "lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle_SMA2_ImpedanceTextStrokeSize, "lblStyle_SMA2_ImpedanceTextStrokeSize")
        Me.lblStyle_SMA2_ImpedanceTextStrokeSize.Name = "lblStyle_SMA2_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle_SMA2_ImpedanceTextSize, "txtStyle_SMA2_ImpedanceTextSize")
        Me.txtStyle_SMA2_ImpedanceTextSize.Name = "txtStyle_SMA2_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle_SMA2_ImpedanceTextStrokeSize, "txtStyle_SMA2_ImpedanceTextStrokeSize")
        Me.txtStyle_SMA2_ImpedanceTextStrokeSize.Name = "txtStyle_SMA2_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing, "txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle_SMA2_ImpedanceTextOffsetY, "lblStyle_SMA2_ImpedanceTextOffsetY")
        Me.lblStyle_SMA2_ImpedanceTextOffsetY.Name = "lblStyle_SMA2_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.lblStyle_SMA2_ImpedanceTextOffsetX, "lblStyle_SMA2_ImpedanceTextOffsetX")
        Me.lblStyle_SMA2_ImpedanceTextOffsetX.Name = "lblStyle_SMA2_ImpedanceTextOffsetX"
        Me.txtStyle_SMA2_ImpedanceTextOffsetY.AcceptsReturn = True
        resources.ApplyResources(Me.txtStyle_SMA2_ImpedanceTextOffsetY, "txtStyle_SMA2_ImpedanceTextOffsetY")
        Me.txtStyle_SMA2_ImpedanceTextOffsetY.Name = "txtStyle_SMA2_ImpedanceTextOffsetY"
        resources.ApplyResources(Me.txtStyle_SMA2_ImpedanceTextOffsetX, "txtStyle_SMA2_ImpedanceTextOffsetX")
        Me.txtStyle_SMA2_ImpedanceTextOffsetX.Name = "txtStyle_SMA2_ImpedanceTextOffsetX"
        resources.ApplyResources(Me.txtStyle_SMA2_Via_Hole_Size, "txtStyle_SMA2_Via_Hole_Size")
        Me.txtStyle_SMA2_Via_Hole_Size.Name = "txtStyle_SMA2_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle_SMA2_Anti_Pad_Additional_Size, "txtStyle_SMA2_Anti_Pad_Additional_Size")
        Me.txtStyle_SMA2_Anti_Pad_Additional_Size.Name = "txtStyle_SMA2_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle_SMA2_Ground_Pad_Size, "txtStyle_SMA2_Ground_Pad_Size")
        Me.txtStyle_SMA2_Ground_Pad_Size.Name = "txtStyle_SMA2_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle_SMA2_Signal_Pad_Size, "txtStyle_SMA2_Signal_Pad_Size")
        Me.txtStyle_SMA2_Signal_Pad_Size.Name = "txtStyle_SMA2_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle_SMA2_Via_Hole_Size, "lblStyle_SMA2_Via_Hole_Size")
        Me.lblStyle_SMA2_Via_Hole_Size.Name = "lblStyle_SMA2_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle_SMA2_Anti_Pad_Additional_Size, "lblStyle_SMA2_Anti_Pad_Additional_Size")
        Me.lblStyle_SMA2_Anti_Pad_Additional_Size.Name = "lblStyle_SMA2_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle_SMA2_Ground_Pad_Size, "lblStyle_SMA2_Ground_Pad_Size")
        Me.lblStyle_SMA2_Ground_Pad_Size.Name = "lblStyle_SMA2_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle_SMA2_Signal_Pad_Size, "lblStyle_SMA2_Signal_Pad_Size")
        Me.lblStyle_SMA2_Signal_Pad_Size.Name = "lblStyle_SMA2_Signal_Pad_Size"
        resources.ApplyResources(Me.chk_Style_SMA2_CouponAutoWidth, "chk_Style_SMA2_CouponAutoWidth")
        Me.chk_Style_SMA2_CouponAutoWidth.Name = "chk_Style_SMA2_CouponAutoWidth"
        Me.chk_Style_SMA2_CouponAutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle_SMA2_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_SMA2_CouponWidth, "txtStyle_SMA2_CouponWidth")
        Me.txtStyle_SMA2_CouponWidth.Name = "txtStyle_SMA2_CouponWidth"
        resources.ApplyResources(Me.lblStyle_SMA2_CouponWidth, "lblStyle_SMA2_CouponWidth")
        Me.lblStyle_SMA2_CouponWidth.Name = "lblStyle_SMA2_CouponWidth"
        Me.txtStyle_SMA2_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_SMA2_CouponLength, "txtStyle_SMA2_CouponLength")
        Me.txtStyle_SMA2_CouponLength.Name = "txtStyle_SMA2_CouponLength"
        resources.ApplyResources(Me.lblStyle_SMA2_CouponLength, "lblStyle_SMA2_CouponLength")
        Me.lblStyle_SMA2_CouponLength.Name = "lblStyle_SMA2_CouponLength"
        resources.ApplyResources(Me.chk_Style_SMA2_Intermediate_SignalPads, "chk_Style_SMA2_Intermediate_SignalPads")
        Me.chk_Style_SMA2_Intermediate_SignalPads.Name = "chk_Style_SMA2_Intermediate_SignalPads"
        Me.chk_Style_SMA2_Intermediate_SignalPads.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtStyle_SMA2_FirstStructureOffsetY, "txtStyle_SMA2_FirstStructureOffsetY")
        Me.txtStyle_SMA2_FirstStructureOffsetY.Name = "txtStyle_SMA2_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_SMA2_FirstStructureOffsetY, "lblStyle_SMA2_FirstStructureOffsetY")
        Me.lblStyle_SMA2_FirstStructureOffsetY.Name = "lblStyle_SMA2_FirstStructureOffsetY"
        resources.ApplyResources(Me.lblStyle_SMA2_FirstStructureOffsetX, "lblStyle_SMA2_FirstStructureOffsetX")
        Me.lblStyle_SMA2_FirstStructureOffsetX.Name = "lblStyle_SMA2_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle_SMA2_FirstStructureOffsetX, "txtStyle_SMA2_FirstStructureOffsetX")
        Me.txtStyle_SMA2_FirstStructureOffsetX.Name = "txtStyle_SMA2_FirstStructureOffsetX"
        resources.ApplyResources(Me.txtStyle_SMA2_TraceLength, "txtStyle_SMA2_TraceLength")
        Me.txtStyle_SMA2_TraceLength.Name = "txtStyle_SMA2_TraceLength"
        resources.ApplyResources(Me.lblStyle_SMA2_TraceLength, "lblStyle_SMA2_TraceLength")
        Me.lblStyle_SMA2_TraceLength.Name = "lblStyle_SMA2_TraceLength"
        Me.TabPage_CouponStyle_SMA1.Controls.Add(Me.GroupBox_CouponStyle_SMA1)
        resources.ApplyResources(Me.TabPage_CouponStyle_SMA1, "TabPage_CouponStyle_SMA1")
        Me.TabPage_CouponStyle_SMA1.Name = "TabPage_CouponStyle_SMA1"
        Me.TabPage_CouponStyle_SMA1.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_Via_Hole_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_Via_Hole_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_Ground_Pad_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_Signal_Pad_Size)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.chk_Style_SMA1_CouponAutoWidth)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_CouponWidth)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_CouponWidth)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_CouponLength)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_CouponLength)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.chk_Style_SMA1_Intermediate_SignalPads)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_AngledTraceDistance)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_AngledTraceDistance)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_AdditonalStructureYOffset)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_AdditonalStructureYOffset)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.lblStyle_SMA1_PadToEdgeOffset)
        Me.GroupBox_CouponStyle_SMA1.Controls.Add(Me.txtStyle_SMA1_PadToEdgeOffset)
        resources.ApplyResources(Me.GroupBox_CouponStyle_SMA1, "GroupBox_CouponStyle_SMA1")
        Me.GroupBox_CouponStyle_SMA1.Name = "GroupBox_CouponStyle_SMA1"
        Me.GroupBox_CouponStyle_SMA1.TabStop = False
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.lblStyle_SMA1_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.lblStyle_SMA1_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.txtStyle_SMA1_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.txtStyle_SMA1_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Controls.Add(Me.txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText, "GroupBox_CouponStyle_StyleSMA1_ImpedanceText")
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.Name = "GroupBox_CouponStyle_StyleSMA1_ImpedanceText"
        Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.lblStyle_SMA1_ImpedanceTextSize, "lblStyle_SMA1_ImpedanceTextSize")
        Me.lblStyle_SMA1_ImpedanceTextSize.Name = "lblStyle_SMA1_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing, "lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle_SMA1_ImpedanceTextStrokeSize, "lblStyle_SMA1_ImpedanceTextStrokeSize")
        Me.lblStyle_SMA1_ImpedanceTextStrokeSize.Name = "lblStyle_SMA1_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle_SMA1_ImpedanceTextSize, "txtStyle_SMA1_ImpedanceTextSize")
        Me.txtStyle_SMA1_ImpedanceTextSize.Name = "txtStyle_SMA1_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle_SMA1_ImpedanceTextStrokeSize, "txtStyle_SMA1_ImpedanceTextStrokeSize")
        Me.txtStyle_SMA1_ImpedanceTextStrokeSize.Name = "txtStyle_SMA1_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing, "txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.txtStyle_SMA1_Via_Hole_Size, "txtStyle_SMA1_Via_Hole_Size")
        Me.txtStyle_SMA1_Via_Hole_Size.Name = "txtStyle_SMA1_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle_SMA1_Anti_Pad_Additional_Size, "txtStyle_SMA1_Anti_Pad_Additional_Size")
        Me.txtStyle_SMA1_Anti_Pad_Additional_Size.Name = "txtStyle_SMA1_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle_SMA1_Ground_Pad_Size, "txtStyle_SMA1_Ground_Pad_Size")
        Me.txtStyle_SMA1_Ground_Pad_Size.Name = "txtStyle_SMA1_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle_SMA1_Signal_Pad_Size, "txtStyle_SMA1_Signal_Pad_Size")
        Me.txtStyle_SMA1_Signal_Pad_Size.Name = "txtStyle_SMA1_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle_SMA1_Via_Hole_Size, "lblStyle_SMA1_Via_Hole_Size")
        Me.lblStyle_SMA1_Via_Hole_Size.Name = "lblStyle_SMA1_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle_SMA1_Anti_Pad_Additional_Size, "lblStyle_SMA1_Anti_Pad_Additional_Size")
        Me.lblStyle_SMA1_Anti_Pad_Additional_Size.Name = "lblStyle_SMA1_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle_SMA1_Ground_Pad_Size, "lblStyle_SMA1_Ground_Pad_Size")
        Me.lblStyle_SMA1_Ground_Pad_Size.Name = "lblStyle_SMA1_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle_SMA1_Signal_Pad_Size, "lblStyle_SMA1_Signal_Pad_Size")
        Me.lblStyle_SMA1_Signal_Pad_Size.Name = "lblStyle_SMA1_Signal_Pad_Size"
        resources.ApplyResources(Me.chk_Style_SMA1_CouponAutoWidth, "chk_Style_SMA1_CouponAutoWidth")
        Me.chk_Style_SMA1_CouponAutoWidth.Name = "chk_Style_SMA1_CouponAutoWidth"
        Me.chk_Style_SMA1_CouponAutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle_SMA1_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_SMA1_CouponWidth, "txtStyle_SMA1_CouponWidth")
        Me.txtStyle_SMA1_CouponWidth.Name = "txtStyle_SMA1_CouponWidth"
        resources.ApplyResources(Me.lblStyle_SMA1_CouponWidth, "lblStyle_SMA1_CouponWidth")
        Me.lblStyle_SMA1_CouponWidth.Name = "lblStyle_SMA1_CouponWidth"
        Me.txtStyle_SMA1_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle_SMA1_CouponLength, "txtStyle_SMA1_CouponLength")
        Me.txtStyle_SMA1_CouponLength.Name = "txtStyle_SMA1_CouponLength"
        resources.ApplyResources(Me.lblStyle_SMA1_CouponLength, "lblStyle_SMA1_CouponLength")
        Me.lblStyle_SMA1_CouponLength.Name = "lblStyle_SMA1_CouponLength"
        resources.ApplyResources(Me.chk_Style_SMA1_Intermediate_SignalPads, "chk_Style_SMA1_Intermediate_SignalPads")
        Me.chk_Style_SMA1_Intermediate_SignalPads.Name = "chk_Style_SMA1_Intermediate_SignalPads"
        Me.chk_Style_SMA1_Intermediate_SignalPads.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.txtStyle_SMA1_AngledTraceDistance, "txtStyle_SMA1_AngledTraceDistance")
        Me.txtStyle_SMA1_AngledTraceDistance.Name = "txtStyle_SMA1_AngledTraceDistance"
        resources.ApplyResources(Me.lblStyle_SMA1_AngledTraceDistance, "lblStyle_SMA1_AngledTraceDistance")
        Me.lblStyle_SMA1_AngledTraceDistance.Name = "lblStyle_SMA1_AngledTraceDistance"
        resources.ApplyResources(Me.txtStyle_SMA1_AdditonalStructureYOffset, "txtStyle_SMA1_AdditonalStructureYOffset")
        Me.txtStyle_SMA1_AdditonalStructureYOffset.Name = "txtStyle_SMA1_AdditonalStructureYOffset"
        resources.ApplyResources(Me.lblStyle_SMA1_AdditonalStructureYOffset, "lblStyle_SMA1_AdditonalStructureYOffset")
        Me.lblStyle_SMA1_AdditonalStructureYOffset.Name = "lblStyle_SMA1_AdditonalStructureYOffset"
        resources.ApplyResources(Me.txtStyle_SMA1_SpaceBetweenStructures, "txtStyle_SMA1_SpaceBetweenStructures")
        Me.txtStyle_SMA1_SpaceBetweenStructures.Name = "txtStyle_SMA1_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle_SMA1_SpaceBetweenStructures, "lblStyle_SMA1_SpaceBetweenStructures")
        Me.lblStyle_SMA1_SpaceBetweenStructures.Name = "lblStyle_SMA1_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle_SMA1_PadToEdgeOffset, "lblStyle_SMA1_PadToEdgeOffset")
        Me.lblStyle_SMA1_PadToEdgeOffset.Name = "lblStyle_SMA1_PadToEdgeOffset"
        resources.ApplyResources(Me.txtStyle_SMA1_PadToEdgeOffset, "txtStyle_SMA1_PadToEdgeOffset")
        Me.txtStyle_SMA1_PadToEdgeOffset.Name = "txtStyle_SMA1_PadToEdgeOffset"
        Me.TabPage_CouponStyle4.Controls.Add(Me.GroupBox_CouponStyle4)
        resources.ApplyResources(Me.TabPage_CouponStyle4, "TabPage_CouponStyle4")
        Me.TabPage_CouponStyle4.Name = "TabPage_CouponStyle4"
        Me.TabPage_CouponStyle4.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle4.Controls.Add(Me.GroupBox_CouponStyle_Style4_ImpedanceText)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_Via_Hole_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_Ground_Pad_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_Signal_Pad_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_Via_Hole_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_Ground_Pad_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_Signal_Pad_Size)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.chk_Style4_CouponAutoWidth)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_CouponWidth)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_CouponWidth)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_CouponLength)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_CouponLength)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.chk_Style4_UseGuardRails)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.chk_Style4_LaunchPadsAtBothEnds)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_LaunchPadOffsetY_FromCenter)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_LaunchPadOffsetY_FromCenter)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_GuardTraceSeparation)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_GuardTraceSeparation)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.lblStyle4_LaunchPadOffsetX_FromEdge)
        Me.GroupBox_CouponStyle4.Controls.Add(Me.txtStyle4_LaunchPadOffsetX_FromEdge)
        resources.ApplyResources(Me.GroupBox_CouponStyle4, "GroupBox_CouponStyle4")
        Me.GroupBox_CouponStyle4.Name = "GroupBox_CouponStyle4"
        Me.GroupBox_CouponStyle4.TabStop = False
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.lblStyle4_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.lblStyle4_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.lblStyle4_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.txtStyle4_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.txtStyle4_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Controls.Add(Me.txtStyle4_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_CouponStyle_Style4_ImpedanceText, "GroupBox_CouponStyle_Style4_ImpedanceText")
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.Name = "GroupBox_CouponStyle_Style4_ImpedanceText"
        Me.GroupBox_CouponStyle_Style4_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.lblStyle4_ImpedanceTextSize, "lblStyle4_ImpedanceTextSize")
        Me.lblStyle4_ImpedanceTextSize.Name = "lblStyle4_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle4_ImpedanceTextAdditionalCharSpacing, "lblStyle4_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle4_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle4_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle4_ImpedanceTextStrokeSize, "lblStyle4_ImpedanceTextStrokeSize")
        Me.lblStyle4_ImpedanceTextStrokeSize.Name = "lblStyle4_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle4_ImpedanceTextSize, "txtStyle4_ImpedanceTextSize")
        Me.txtStyle4_ImpedanceTextSize.Name = "txtStyle4_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle4_ImpedanceTextStrokeSize, "txtStyle4_ImpedanceTextStrokeSize")
        Me.txtStyle4_ImpedanceTextStrokeSize.Name = "txtStyle4_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle4_ImpedanceTextAdditionalCharSpacing, "txtStyle4_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle4_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle4_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.txtStyle4_Via_Hole_Size, "txtStyle4_Via_Hole_Size")
        Me.txtStyle4_Via_Hole_Size.Name = "txtStyle4_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle4_Anti_Pad_Additional_Size, "txtStyle4_Anti_Pad_Additional_Size")
        Me.txtStyle4_Anti_Pad_Additional_Size.Name = "txtStyle4_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle4_Ground_Pad_Size, "txtStyle4_Ground_Pad_Size")
        Me.txtStyle4_Ground_Pad_Size.Name = "txtStyle4_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle4_Signal_Pad_Size, "txtStyle4_Signal_Pad_Size")
        Me.txtStyle4_Signal_Pad_Size.Name = "txtStyle4_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle4_Via_Hole_Size, "lblStyle4_Via_Hole_Size")
        Me.lblStyle4_Via_Hole_Size.Name = "lblStyle4_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle4_Anti_Pad_Additional_Size, "lblStyle4_Anti_Pad_Additional_Size")
        Me.lblStyle4_Anti_Pad_Additional_Size.Name = "lblStyle4_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle4_Ground_Pad_Size, "lblStyle4_Ground_Pad_Size")
        Me.lblStyle4_Ground_Pad_Size.Name = "lblStyle4_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle4_Signal_Pad_Size, "lblStyle4_Signal_Pad_Size")
        Me.lblStyle4_Signal_Pad_Size.Name = "lblStyle4_Signal_Pad_Size"
        resources.ApplyResources(Me.chk_Style4_CouponAutoWidth, "chk_Style4_CouponAutoWidth")
        Me.chk_Style4_CouponAutoWidth.Name = "chk_Style4_CouponAutoWidth"
        Me.chk_Style4_CouponAutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle4_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle4_CouponWidth, "txtStyle4_CouponWidth")
        Me.txtStyle4_CouponWidth.Name = "txtStyle4_CouponWidth"
        resources.ApplyResources(Me.lblStyle4_CouponWidth, "lblStyle4_CouponWidth")
        Me.lblStyle4_CouponWidth.Name = "lblStyle4_CouponWidth"
        Me.txtStyle4_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle4_CouponLength, "txtStyle4_CouponLength")
        Me.txtStyle4_CouponLength.Name = "txtStyle4_CouponLength"
        resources.ApplyResources(Me.lblStyle4_CouponLength, "lblStyle4_CouponLength")
        Me.lblStyle4_CouponLength.Name = "lblStyle4_CouponLength"
        resources.ApplyResources(Me.chk_Style4_UseGuardRails, "chk_Style4_UseGuardRails")
        Me.chk_Style4_UseGuardRails.Name = "chk_Style4_UseGuardRails"
        Me.chk_Style4_UseGuardRails.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chk_Style4_LaunchPadsAtBothEnds, "chk_Style4_LaunchPadsAtBothEnds")
        Me.chk_Style4_LaunchPadsAtBothEnds.Name = "chk_Style4_LaunchPadsAtBothEnds"
        Me.chk_Style4_LaunchPadsAtBothEnds.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblStyle4_LaunchPadOffsetY_FromCenter, "lblStyle4_LaunchPadOffsetY_FromCenter")
        Me.lblStyle4_LaunchPadOffsetY_FromCenter.Name = "lblStyle4_LaunchPadOffsetY_FromCenter"
        resources.ApplyResources(Me.txtStyle4_LaunchPadOffsetY_FromCenter, "txtStyle4_LaunchPadOffsetY_FromCenter")
        Me.txtStyle4_LaunchPadOffsetY_FromCenter.Name = "txtStyle4_LaunchPadOffsetY_FromCenter"
        resources.ApplyResources(Me.txtStyle4_GuardTraceSeparation, "txtStyle4_GuardTraceSeparation")
        Me.txtStyle4_GuardTraceSeparation.Name = "txtStyle4_GuardTraceSeparation"
        resources.ApplyResources(Me.lblStyle4_GuardTraceSeparation, "lblStyle4_GuardTraceSeparation")
        Me.lblStyle4_GuardTraceSeparation.Name = "lblStyle4_GuardTraceSeparation"
        resources.ApplyResources(Me.txtStyle4_SpaceBetweenStructures, "txtStyle4_SpaceBetweenStructures")
        Me.txtStyle4_SpaceBetweenStructures.Name = "txtStyle4_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle4_SpaceBetweenStructures, "lblStyle4_SpaceBetweenStructures")
        Me.lblStyle4_SpaceBetweenStructures.Name = "lblStyle4_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle4_LaunchPadOffsetX_FromEdge, "lblStyle4_LaunchPadOffsetX_FromEdge")
        Me.lblStyle4_LaunchPadOffsetX_FromEdge.Name = "lblStyle4_LaunchPadOffsetX_FromEdge"
        resources.ApplyResources(Me.txtStyle4_LaunchPadOffsetX_FromEdge, "txtStyle4_LaunchPadOffsetX_FromEdge")
        Me.txtStyle4_LaunchPadOffsetX_FromEdge.Name = "txtStyle4_LaunchPadOffsetX_FromEdge"
        Me.TabPage_CouponStyle2_3.Controls.Add(Me.GroupBox_CouponStyle2_3)
        resources.ApplyResources(Me.TabPage_CouponStyle2_3, "TabPage_CouponStyle2_3")
        Me.TabPage_CouponStyle2_3.Name = "TabPage_CouponStyle2_3"
        Me.TabPage_CouponStyle2_3.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.chk_Style2_3_IgnoreMinimumLimit)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.PictureBox1)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.chk_Style2_3_StructPlacementPattern)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.GroupBox_CouponStyle_2_3_ImpedanceText)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_Via_Hole_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_Ground_Pad_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_Signal_Pad_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_Via_Hole_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_Ground_Pad_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_Signal_Pad_Size)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.chk_Style2_3_CouponAutoWidth)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_CouponWidth)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_CouponWidth)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_CouponLength)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_CouponLength)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_AngledTraceDistance)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_AngledTraceDistance)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_AdditonalStructureYOffset)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_AdditonalStructureYOffset)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.lblStyle2_3_PadToEdgeOffset)
        Me.GroupBox_CouponStyle2_3.Controls.Add(Me.txtStyle2_3_PadToEdgeOffset)
        resources.ApplyResources(Me.GroupBox_CouponStyle2_3, "GroupBox_CouponStyle2_3")
        Me.GroupBox_CouponStyle2_3.Name = "GroupBox_CouponStyle2_3"
        Me.GroupBox_CouponStyle2_3.TabStop = False
        resources.ApplyResources(Me.chk_Style2_3_IgnoreMinimumLimit, "chk_Style2_3_IgnoreMinimumLimit")
        Me.chk_Style2_3_IgnoreMinimumLimit.Name = "chk_Style2_3_IgnoreMinimumLimit"
        Me.chk_Style2_3_IgnoreMinimumLimit.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        resources.ApplyResources(Me.chk_Style2_3_StructPlacementPattern, "chk_Style2_3_StructPlacementPattern")
        Me.chk_Style2_3_StructPlacementPattern.Name = "chk_Style2_3_StructPlacementPattern"
        Me.chk_Style2_3_StructPlacementPattern.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.Label1)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.chk_Style2_3_ShowTextOnInnerLayers)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.lblStyle2_3_ImpedanceTextAdditionalCharSpacing)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.lblStyle2_3_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.txtStyle2_3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.lblStyle2_3_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.txtStyle2_3_ImpedanceTextStrokeSize)
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Controls.Add(Me.txtStyle2_3_ImpedanceTextAdditionalCharSpacing)
        resources.ApplyResources(Me.GroupBox_CouponStyle_2_3_ImpedanceText, "GroupBox_CouponStyle_2_3_ImpedanceText")
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.Name = "GroupBox_CouponStyle_2_3_ImpedanceText"
        Me.GroupBox_CouponStyle_2_3_ImpedanceText.TabStop = False
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        resources.ApplyResources(Me.chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly, "chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly")
        Me.chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Name = "chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly"
        Me.chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.chk_Style2_3_ShowTextOnInnerLayers, "chk_Style2_3_ShowTextOnInnerLayers")
        Me.chk_Style2_3_ShowTextOnInnerLayers.Name = "chk_Style2_3_ShowTextOnInnerLayers"
        Me.chk_Style2_3_ShowTextOnInnerLayers.UseVisualStyleBackColor = True
        resources.ApplyResources(Me.lblStyle2_3_ImpedanceTextAdditionalCharSpacing, "lblStyle2_3_ImpedanceTextAdditionalCharSpacing")
        Me.lblStyle2_3_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle2_3_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.lblStyle2_3_ImpedanceTextStrokeSize, "lblStyle2_3_ImpedanceTextStrokeSize")
        Me.lblStyle2_3_ImpedanceTextStrokeSize.Name = "lblStyle2_3_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle2_3_ImpedanceTextSize, "txtStyle2_3_ImpedanceTextSize")
        Me.txtStyle2_3_ImpedanceTextSize.Name = "txtStyle2_3_ImpedanceTextSize"
        resources.ApplyResources(Me.lblStyle2_3_ImpedanceTextSize, "lblStyle2_3_ImpedanceTextSize")
        Me.lblStyle2_3_ImpedanceTextSize.Name = "lblStyle2_3_ImpedanceTextSize"
        resources.ApplyResources(Me.txtStyle2_3_ImpedanceTextStrokeSize, "txtStyle2_3_ImpedanceTextStrokeSize")
        Me.txtStyle2_3_ImpedanceTextStrokeSize.Name = "txtStyle2_3_ImpedanceTextStrokeSize"
        resources.ApplyResources(Me.txtStyle2_3_ImpedanceTextAdditionalCharSpacing, "txtStyle2_3_ImpedanceTextAdditionalCharSpacing")
        Me.txtStyle2_3_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle2_3_ImpedanceTextAdditionalCharSpacing"
        resources.ApplyResources(Me.txtStyle2_3_Via_Hole_Size, "txtStyle2_3_Via_Hole_Size")
        Me.txtStyle2_3_Via_Hole_Size.Name = "txtStyle2_3_Via_Hole_Size"
        resources.ApplyResources(Me.txtStyle2_3_Anti_Pad_Additional_Size, "txtStyle2_3_Anti_Pad_Additional_Size")
        Me.txtStyle2_3_Anti_Pad_Additional_Size.Name = "txtStyle2_3_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.txtStyle2_3_Ground_Pad_Size, "txtStyle2_3_Ground_Pad_Size")
        Me.txtStyle2_3_Ground_Pad_Size.Name = "txtStyle2_3_Ground_Pad_Size"
        resources.ApplyResources(Me.txtStyle2_3_Signal_Pad_Size, "txtStyle2_3_Signal_Pad_Size")
        Me.txtStyle2_3_Signal_Pad_Size.Name = "txtStyle2_3_Signal_Pad_Size"
        resources.ApplyResources(Me.lblStyle2_3_Via_Hole_Size, "lblStyle2_3_Via_Hole_Size")
        Me.lblStyle2_3_Via_Hole_Size.Name = "lblStyle2_3_Via_Hole_Size"
        resources.ApplyResources(Me.lblStyle2_3_Anti_Pad_Additional_Size, "lblStyle2_3_Anti_Pad_Additional_Size")
        Me.lblStyle2_3_Anti_Pad_Additional_Size.Name = "lblStyle2_3_Anti_Pad_Additional_Size"
        resources.ApplyResources(Me.lblStyle2_3_Ground_Pad_Size, "lblStyle2_3_Ground_Pad_Size")
        Me.lblStyle2_3_Ground_Pad_Size.Name = "lblStyle2_3_Ground_Pad_Size"
        resources.ApplyResources(Me.lblStyle2_3_Signal_Pad_Size, "lblStyle2_3_Signal_Pad_Size")
        Me.lblStyle2_3_Signal_Pad_Size.Name = "lblStyle2_3_Signal_Pad_Size"
        resources.ApplyResources(Me.chk_Style2_3_CouponAutoWidth, "chk_Style2_3_CouponAutoWidth")
        Me.chk_Style2_3_CouponAutoWidth.Name = "chk_Style2_3_CouponAutoWidth"
        Me.chk_Style2_3_CouponAutoWidth.UseVisualStyleBackColor = True
        Me.txtStyle2_3_CouponWidth.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle2_3_CouponWidth, "txtStyle2_3_CouponWidth")
        Me.txtStyle2_3_CouponWidth.Name = "txtStyle2_3_CouponWidth"
        resources.ApplyResources(Me.lblStyle2_3_CouponWidth, "lblStyle2_3_CouponWidth")
        Me.lblStyle2_3_CouponWidth.Name = "lblStyle2_3_CouponWidth"
        Me.txtStyle2_3_CouponLength.BackColor = System.Drawing.SystemColors.Window
        resources.ApplyResources(Me.txtStyle2_3_CouponLength, "txtStyle2_3_CouponLength")
        Me.txtStyle2_3_CouponLength.Name = "txtStyle2_3_CouponLength"
        resources.ApplyResources(Me.lblStyle2_3_CouponLength, "lblStyle2_3_CouponLength")
        Me.lblStyle2_3_CouponLength.Name = "lblStyle2_3_CouponLength"
        resources.ApplyResources(Me.txtStyle2_3_AngledTraceDistance, "txtStyle2_3_AngledTraceDistance")
        Me.txtStyle2_3_AngledTraceDistance.Name = "txtStyle2_3_AngledTraceDistance"
        resources.ApplyResources(Me.lblStyle2_3_AngledTraceDistance, "lblStyle2_3_AngledTraceDistance")
        Me.lblStyle2_3_AngledTraceDistance.Name = "lblStyle2_3_AngledTraceDistance"
        resources.ApplyResources(Me.txtStyle2_3_AdditonalStructureYOffset, "txtStyle2_3_AdditonalStructureYOffset")
        Me.txtStyle2_3_AdditonalStructureYOffset.Name = "txtStyle2_3_AdditonalStructureYOffset"
        resources.ApplyResources(Me.lblStyle2_3_AdditonalStructureYOffset, "lblStyle2_3_AdditonalStructureYOffset")
        Me.lblStyle2_3_AdditonalStructureYOffset.Name = "lblStyle2_3_AdditonalStructureYOffset"
        resources.ApplyResources(Me.txtStyle2_3_SpaceBetweenStructures, "txtStyle2_3_SpaceBetweenStructures")
        Me.txtStyle2_3_SpaceBetweenStructures.Name = "txtStyle2_3_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle2_3_SpaceBetweenStructures, "lblStyle2_3_SpaceBetweenStructures")
        Me.lblStyle2_3_SpaceBetweenStructures.Name = "lblStyle2_3_SpaceBetweenStructures"
        resources.ApplyResources(Me.lblStyle2_3_PadToEdgeOffset, "lblStyle2_3_PadToEdgeOffset")
        Me.lblStyle2_3_PadToEdgeOffset.Name = "lblStyle2_3_PadToEdgeOffset"
        resources.ApplyResources(Me.txtStyle2_3_PadToEdgeOffset, "txtStyle2_3_PadToEdgeOffset")
        Me.txtStyle2_3_PadToEdgeOffset.Name = "txtStyle2_3_PadToEdgeOffset"
        Me.TabPage_CouponStyle1.Controls.Add(Me.GroupBox_CouponStyle1)
        resources.ApplyResources(Me.TabPage_CouponStyle1, "TabPage_CouponStyle1")
        Me.TabPage_CouponStyle1.Name = "TabPage_CouponStyle1"
        Me.TabPage_CouponStyle1.UseVisualStyleBackColor = True
        Me.GroupBox_CouponStyle1.Controls.Add(Me.GroupBox_CouponStyle_Style1_ImpedanceText)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_Via_Hole_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_Ground_Pad_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_Signal_Pad_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_Via_Hole_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_Anti_Pad_Additional_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_Ground_Pad_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_Signal_Pad_Size)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.chk_Style1_CouponAutoWidth)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_CouponWidth)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_CouponWidth)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_CouponLength)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_CouponLength)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_CoplanarGroundHoleSize)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_CoplanarGroundPadSize)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_CoplanarGroundHoleSize)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_CoplanarWaveguideWidth)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_CoplanarGroundPadSize)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_CoplanarWaveguideWidth)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_FirstStructureOffsetY)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_SpaceBetweenStructures)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_FirstStructureOffsetX)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.txtStyle1_TraceLength)
        Me.GroupBox_CouponStyle1.Controls.Add(Me.lblStyle1_TraceLength)
        resources.ApplyResources(Me.GroupBox_CouponStyle1, "GroupBox_CouponStyle1")
        Me.GroupBox_CouponStyle1.Name = "GroupBox_CouponStyle1"
        Me.GroupBox_CouponStyle1.TabStop = False
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.Label4)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.chk_Style1_ShowTextOnInnerLayers)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.lblStyle1_ImpedanceTextSize)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.lblStyle1_ImpedanceTextOffsetY)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.lblStyle1_ImpedanceTextOffsetX)
        Me.GroupBox_CouponStyle_Style1_ImpedanceText.Controls.Add(Me.txtStyle1_ImpedanceTextOffsetY)
    End Sub
End Class
