Partial NotInheritable Class frmCouponProperties
  Inherits System.Windows.Forms.Form

  'NOTE: The following procedure is required by the Windows Form Designer
  'It can be modified using the Windows Form Designer.  
  'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
      Private Sub InitializeComponentPart5()
    Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponProperties))
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_Coupon_Width)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_Coupon_Width)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_Coupon_Length)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_Coupon_Length)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short)
    resources.ApplyResources(Me.GroupBox_CouponStyle_ATLAS_DELTA_L4, "GroupBox_CouponStyle_ATLAS_DELTA_L4")
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.Name = "GroupBox_CouponStyle_ATLAS_DELTA_L4"
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.TabStop = False
    '
    'btnMoreInfo_DeltaL4_Fiberweave
    '
    resources.ApplyResources(Me.btnMoreInfo_DeltaL4_Fiberweave, "btnMoreInfo_DeltaL4_Fiberweave")
    Me.btnMoreInfo_DeltaL4_Fiberweave.Name = "btnMoreInfo_DeltaL4_Fiberweave"
    Me.btnMoreInfo_DeltaL4_Fiberweave.UseVisualStyleBackColor = True
    '
    'GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText
    '
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Controls.Add(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize)
    resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText, "GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText")
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.Name = "GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText"
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.TabStop = False
    '
    'txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing, "txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing")
    Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.Name = "txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing"
    '
    'lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing, "lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing")
    Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.Name = "lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing"
    '
    'lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize, "lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize")
    Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.Name = "lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize"
    '
    'txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize, "txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize")
    Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize.Name = "txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize"
    '
    'lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize, "lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize")
    Me.lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize.Name = "lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize"
    '
    'txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize, "txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize")
    Me.txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.Name = "txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize"
    '
    'GroupBox_Style_ATLAS_DELTA_L4_NumOfLines
    '
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.Controls.Add(Me.RadioButton_DELTA_L4_3_Line)
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.Controls.Add(Me.RadioButton_DELTA_L4_2_Line)
    resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines, "GroupBox_Style_ATLAS_DELTA_L4_NumOfLines")
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.Name = "GroupBox_Style_ATLAS_DELTA_L4_NumOfLines"
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.TabStop = False
    '
    'RadioButton_DELTA_L4_3_Line
    '
    resources.ApplyResources(Me.RadioButton_DELTA_L4_3_Line, "RadioButton_DELTA_L4_3_Line")
    Me.RadioButton_DELTA_L4_3_Line.Name = "RadioButton_DELTA_L4_3_Line"
    Me.RadioButton_DELTA_L4_3_Line.TabStop = True
    Me.RadioButton_DELTA_L4_3_Line.UseVisualStyleBackColor = True
    '
    'RadioButton_DELTA_L4_2_Line
    '
    resources.ApplyResources(Me.RadioButton_DELTA_L4_2_Line, "RadioButton_DELTA_L4_2_Line")
    Me.RadioButton_DELTA_L4_2_Line.Name = "RadioButton_DELTA_L4_2_Line"
    Me.RadioButton_DELTA_L4_2_Line.TabStop = True
    Me.RadioButton_DELTA_L4_2_Line.UseVisualStyleBackColor = True
    '
    'txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long, "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long")
    Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long.Name = "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long"
    '
    'lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long, "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long")
    Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long.Name = "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long"
    '
    'txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med, "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med")
    Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med.Name = "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med"
    '
    'lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium, "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium")
    Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium.Name = "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium"
    '
    'GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode
    '
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L4_ViaStubMode_None)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L4_ViaStubMode_MaxLength)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.Controls.Add(Me.RadioButton_DELTA_L4_ViaStubMode_MinLength)
    resources.ApplyResources(Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode, "GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode")
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.Name = "GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode"
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.TabStop = False
    '
    'RadioButton_DELTA_L4_ViaStubMode_None
    '
    resources.ApplyResources(Me.RadioButton_DELTA_L4_ViaStubMode_None, "RadioButton_DELTA_L4_ViaStubMode_None")
    Me.RadioButton_DELTA_L4_ViaStubMode_None.Name = "RadioButton_DELTA_L4_ViaStubMode_None"
    Me.RadioButton_DELTA_L4_ViaStubMode_None.TabStop = True
    Me.RadioButton_DELTA_L4_ViaStubMode_None.UseVisualStyleBackColor = True
    '
    'RadioButton_DELTA_L4_ViaStubMode_MaxLength
    '
    resources.ApplyResources(Me.RadioButton_DELTA_L4_ViaStubMode_MaxLength, "RadioButton_DELTA_L4_ViaStubMode_MaxLength")
    Me.RadioButton_DELTA_L4_ViaStubMode_MaxLength.Name = "RadioButton_DELTA_L4_ViaStubMode_MaxLength"
    Me.RadioButton_DELTA_L4_ViaStubMode_MaxLength.TabStop = True
    Me.RadioButton_DELTA_L4_ViaStubMode_MaxLength.UseVisualStyleBackColor = True
    '
    'RadioButton_DELTA_L4_ViaStubMode_MinLength
    '
    resources.ApplyResources(Me.RadioButton_DELTA_L4_ViaStubMode_MinLength, "RadioButton_DELTA_L4_ViaStubMode_MinLength")
    Me.RadioButton_DELTA_L4_ViaStubMode_MinLength.Name = "RadioButton_DELTA_L4_ViaStubMode_MinLength"
    Me.RadioButton_DELTA_L4_ViaStubMode_MinLength.TabStop = True
    Me.RadioButton_DELTA_L4_ViaStubMode_MinLength.UseVisualStyleBackColor = True
    '
    'chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth
    '
    resources.ApplyResources(Me.chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth, "chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth")
    Me.chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Name = "chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth"
    Me.chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.UseVisualStyleBackColor = True
    '
    'txtStyle_ATLAS_DELTA_L4_Coupon_Width
    '
    Me.txtStyle_ATLAS_DELTA_L4_Coupon_Width.BackColor = System.Drawing.SystemColors.Window
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_Coupon_Width, "txtStyle_ATLAS_DELTA_L4_Coupon_Width")
    Me.txtStyle_ATLAS_DELTA_L4_Coupon_Width.Name = "txtStyle_ATLAS_DELTA_L4_Coupon_Width"
    '
    'lblStyle_ATLAS_DELTA_L4_Coupon_Width
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_Coupon_Width, "lblStyle_ATLAS_DELTA_L4_Coupon_Width")
    Me.lblStyle_ATLAS_DELTA_L4_Coupon_Width.Name = "lblStyle_ATLAS_DELTA_L4_Coupon_Width"
    '
    'txtStyle_ATLAS_DELTA_L4_Coupon_Length
    '
    Me.txtStyle_ATLAS_DELTA_L4_Coupon_Length.BackColor = System.Drawing.SystemColors.Window
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_Coupon_Length, "txtStyle_ATLAS_DELTA_L4_Coupon_Length")
    Me.txtStyle_ATLAS_DELTA_L4_Coupon_Length.Name = "txtStyle_ATLAS_DELTA_L4_Coupon_Length"
    '
    'lblStyle_ATLAS_DELTA_L4_Coupon_Length
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_Coupon_Length, "lblStyle_ATLAS_DELTA_L4_Coupon_Length")
    Me.lblStyle_ATLAS_DELTA_L4_Coupon_Length.Name = "lblStyle_ATLAS_DELTA_L4_Coupon_Length"
    '
    'txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY, "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY")
    Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY.Name = "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY"
    '
    'lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY, "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY")
    Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY.Name = "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY"
    '
    'lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX, "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX")
    Me.lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX.Name = "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX"
    '
    'txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX, "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX")
    Me.txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX.Name = "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX"
    '
    'txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short
    '
    resources.ApplyResources(Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short, "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short")
    Me.txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Name = "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short"
    '
    'lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short
    '
    resources.ApplyResources(Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short, "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short")
    Me.lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Name = "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short"
    '
    'Label4
    '
    resources.ApplyResources(Me.Label4, "Label4")
    Me.Label4.Name = "Label4"
    '
    'chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly
    '
    resources.ApplyResources(Me.chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly, "chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly")
    Me.chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Name = "chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly"
    Me.chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.UseVisualStyleBackColor = True
    '
    'chk_Style1_ShowTextOnInnerLayers
    '
    resources.ApplyResources(Me.chk_Style1_ShowTextOnInnerLayers, "chk_Style1_ShowTextOnInnerLayers")
    Me.chk_Style1_ShowTextOnInnerLayers.Name = "chk_Style1_ShowTextOnInnerLayers"
    Me.chk_Style1_ShowTextOnInnerLayers.UseVisualStyleBackColor = True
    '
    'Label5
    '
    resources.ApplyResources(Me.Label5, "Label5")
    Me.Label5.Name = "Label5"
    '
    'chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly
    '
    resources.ApplyResources(Me.chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly, "chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly")
    Me.chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Name = "chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly"
    Me.chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.UseVisualStyleBackColor = True
    '
    'chk_Style1M_ShowTextOnInnerLayers
    '
    resources.ApplyResources(Me.chk_Style1M_ShowTextOnInnerLayers, "chk_Style1M_ShowTextOnInnerLayers")
    Me.chk_Style1M_ShowTextOnInnerLayers.Name = "chk_Style1M_ShowTextOnInnerLayers"
    Me.chk_Style1M_ShowTextOnInnerLayers.UseVisualStyleBackColor = True
    '
    'frmCouponProperties
    '
    resources.ApplyResources(Me, "$this")
    Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
    Me.CancelButton = Me.btnClose
    Me.Controls.Add(Me.btnHelp)
    Me.Controls.Add(Me.btnClose)
    Me.Controls.Add(Me.TabControl_Properties)
    Me.Controls.Add(Me.btnApplyAndUpdate)
    Me.Controls.Add(Me.MenuStrip_Config)
    Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
    Me.MainMenuStrip = Me.MenuStrip_Config
    Me.MaximizeBox = False
    Me.MinimizeBox = False
    Me.Name = "frmCouponProperties"
    Me.MenuStrip_Config.ResumeLayout(False)
    Me.MenuStrip_Config.PerformLayout()
    Me.TabPage_CouponStyle_ATLAS_SPP.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_SPP.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_SPP.PerformLayout()
    Me.GroupBox_SPP_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_SPP_ImpedanceText.PerformLayout()
    Me.GroupBox_SPP_ViaStubMode.ResumeLayout(False)
    Me.GroupBox_SPP_ViaStubMode.PerformLayout()
    Me.TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3.PerformLayout()
    Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_Style_ATLAS_GGB_SET2DIL_REV3_ImpedanceText.PerformLayout()
    Me.GroupBox_FibreWeave.ResumeLayout(False)
    Me.GroupBox_FibreWeave.PerformLayout()
    Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.ResumeLayout(False)
    Me.GroupBox_GGBSET2DIL_REV3_ViaStubMode.PerformLayout()
    Me.TabPage_CouponStyle_Ingun.ResumeLayout(False)
    Me.GroupBox_CouponStyle_Ingun.ResumeLayout(False)
    Me.GroupBox_CouponStyle_Ingun.PerformLayout()
    Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_StyleIngun_ImpedanceText.PerformLayout()
    Me.TabPage_CouponStyle_RIE.ResumeLayout(False)
    Me.GroupBox_CouponStyle_RIE.ResumeLayout(False)
    Me.GroupBox_CouponStyle_RIE.PerformLayout()
    Me.TabPage_CouponStyle_SMA2.ResumeLayout(False)
    Me.GroupBox_CouponStyle_SMA2.ResumeLayout(False)
    Me.GroupBox_CouponStyle_SMA2.PerformLayout()
    Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_StyleSMA2_ImpedanceText.PerformLayout()
    Me.TabPage_CouponStyle_SMA1.ResumeLayout(False)
    Me.GroupBox_CouponStyle_SMA1.ResumeLayout(False)
    Me.GroupBox_CouponStyle_SMA1.PerformLayout()
    Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_StyleSMA1_ImpedanceText.PerformLayout()
    Me.TabPage_CouponStyle4.ResumeLayout(False)
    Me.GroupBox_CouponStyle4.ResumeLayout(False)
    Me.GroupBox_CouponStyle4.PerformLayout()
    Me.GroupBox_CouponStyle_Style4_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_Style4_ImpedanceText.PerformLayout()
    Me.TabPage_CouponStyle2_3.ResumeLayout(False)
    Me.GroupBox_CouponStyle2_3.ResumeLayout(False)
    Me.GroupBox_CouponStyle2_3.PerformLayout()
    CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
    Me.GroupBox_CouponStyle_2_3_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_2_3_ImpedanceText.PerformLayout()
    Me.TabPage_CouponStyle1.ResumeLayout(False)
    Me.GroupBox_CouponStyle1.ResumeLayout(False)
    Me.GroupBox_CouponStyle1.PerformLayout()
    Me.GroupBox_CouponStyle_Style1_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_Style1_ImpedanceText.PerformLayout()
    Me.TabPage_CopperThieving.ResumeLayout(False)
    Me.GroupBox_CopperThieving.ResumeLayout(False)
    Me.GroupBox_CopperThieving.PerformLayout()
    Me.TabPage_GlobalSettings.ResumeLayout(False)
    Me.GroupBox_GlobalSettings.ResumeLayout(False)
    Me.GroupBox_GlobalSettings.PerformLayout()
    Me.TabControl_Properties.ResumeLayout(False)
    Me.TabPage_CouponStyle1M.ResumeLayout(False)
    Me.GroupBox_CouponStyle1M.ResumeLayout(False)
    Me.GroupBox_CouponStyle1M.PerformLayout()
    Me.GroupBox2.ResumeLayout(False)
    Me.GroupBox2.PerformLayout()
    Me.TabPage_CouponStyle_ATLAS_DELTA_L3.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L3.PerformLayout()
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L3_ImpedanceText.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L3_NumOfLines.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode.PerformLayout()
    Me.TabPage_CouponStyle_ATLAS_DELTA_L4.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.ResumeLayout(False)
    Me.GroupBox_CouponStyle_ATLAS_DELTA_L4.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ImpedanceText.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L4_NumOfLines.PerformLayout()
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.ResumeLayout(False)
    Me.GroupBox_Style_ATLAS_DELTA_L4_ViaStubMode.PerformLayout()
    Me.ResumeLayout(False)
    Me.PerformLayout()

  End Sub
End Class
