Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents MenuStrip_Config As System.Windows.Forms.MenuStrip
    Friend WithEvents FileToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_SaveConfigToFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_LoadConfigFromFile As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents btnApplyAndUpdate As System.Windows.Forms.Button
    Friend WithEvents ToolsToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_AllTabs As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents AllPropertiesInTabToolStripMenuItem As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_GlobalOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_CopperThievingOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_Style1Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_Style2_3Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_Style4Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_SMA1Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_SMA2Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_RIEOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_PolarSET2DILOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV2Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_GeneralOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents Timer_Resizer As System.Windows.Forms.Timer
    Friend WithEvents btnHelp As System.Windows.Forms.Button
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_IngunOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_AlwaysForNewProjects As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_GGBSET2DIL_REV3Only As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents TabPage_CouponStyle_ATLAS_SPP As System.Windows.Forms.TabPage
    Friend WithEvents GroupBox_CouponStyle_ATLAS_SPP As System.Windows.Forms.GroupBox
    Friend WithEvents txtStyle_ATLAS_SPP_SE_Ref_TraceLength As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_SE_Ref_TraceLength As Label
    Friend WithEvents chk_Style_ATLAS_SPP_Mode_InLine As CheckBox
    Friend WithEvents txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing As TextBox
    Friend WithEvents txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_ImpedanceTextSize As Label
    Friend WithEvents txtStyle_ATLAS_SPP_ImpedanceTextSize As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize As Label
    Friend WithEvents lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing As Label
    Friend WithEvents chk_Style_ATLAS_SPP_Coupon_AutoWidth As CheckBox
    Friend WithEvents txtStyle_ATLAS_SPP_Coupon_Width As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_Coupon_Width As Label
    Friend WithEvents txtStyle_ATLAS_SPP_Coupon_Length As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_Coupon_Length As Label
    Friend WithEvents txtStyle_ATLAS_SPP_FirstStructureOffsetY As TextBox
    Friend WithEvents lblStyle_ATLAS_SPP_FirstStructureOffsetY As Label
End Class
