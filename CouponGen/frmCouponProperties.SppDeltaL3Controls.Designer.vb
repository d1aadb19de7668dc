Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblCouponOutlineThickness As System.Windows.Forms.Label
    Friend WithEvents TabControl_Properties As System.Windows.Forms.TabControl

    Friend WithEvents MenuItem_RestorePropertiesToDefaults_SPP_Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents GroupBox_SPP_ViaStubMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_SPP_ViaStubMode_MaxLength As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_SPP_ViaStubMode_MinLength As System.Windows.Forms.RadioButton
    Friend WithEvents txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_SPP_DIFF_TestTraceLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_DIFF_TestTraceLength As System.Windows.Forms.Label

    Friend WithEvents TabPage_CouponStyle_ATLAS_DELTA_L3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox_CouponStyle_ATLAS_DELTA_L3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_Style_ATLAS_DELTA_L3_FibreWeaveMitigation As System.Windows.Forms.GroupBox
    Friend WithEvents cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments As System.Windows.Forms.ComboBox
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_FibreWeave_Segments As System.Windows.Forms.Label
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Style_ATLAS_DELTA_L3_ViaStubMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_DELTA_L3_ViaStubMode_MaxLength As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_DELTA_L3_ViaStubMode_MinLength As System.Windows.Forms.RadioButton
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize As System.Windows.Forms.Label
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size As System.Windows.Forms.Label
    Friend WithEvents chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth As System.Windows.Forms.CheckBox
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_Coupon_Width As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_Coupon_Width As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_Coupon_Length As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_Coupon_Length As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY As System.Windows.Forms.Label
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short As System.Windows.Forms.Label
    Friend WithEvents RadioButton_DELTA_L3_ViaStubMode_None As System.Windows.Forms.RadioButton
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_DELTA_L3_TestTraceLength_Medium As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Style_ATLAS_DELTA_L3_NumOfLines As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_DELTA_L3_3_Line As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_DELTA_L3_2_Line As System.Windows.Forms.RadioButton

End Class
