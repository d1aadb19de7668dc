Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblStyle_ATLAS_SPP_FirstStructureOffsetX As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_SPP_FirstStructureOffsetX As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle_ATLAS_SPP_Reference_To_Test_Spacing As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_Reference_To_Test_Spacing As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_SPP_SpacingBetweenStructures As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_SpacingBetweenStructures As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_SPP_SE_TestTraceLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_SE_TestTraceLength As System.Windows.Forms.Label
    Friend WithEvents TabPage_CouponStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox_CouponStyle_ATLAS_GGB_SET2DIL_REV3 As System.Windows.Forms.GroupBox
    Friend WithEvents chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch As System.Windows.Forms.CheckBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth As System.Windows.Forms.Label
    Friend WithEvents GroupBox_FibreWeave As System.Windows.Forms.GroupBox
    Friend WithEvents cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments As System.Windows.Forms.ComboBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments As System.Windows.Forms.Label
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle As System.Windows.Forms.Label
    Friend WithEvents GroupBox_GGBSET2DIL_REV3_ViaStubMode As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength As System.Windows.Forms.RadioButton
    Friend WithEvents chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine As System.Windows.Forms.CheckBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize As System.Windows.Forms.Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize As System.Windows.Forms.Label
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size As Label
    Friend WithEvents chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth As CheckBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY As Label
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX As TextBox
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures As TextBox
    Friend WithEvents lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures As Label
    Friend WithEvents txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength As TextBox
End Class
