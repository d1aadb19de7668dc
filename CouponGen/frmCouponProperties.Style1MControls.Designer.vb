Partial Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    Friend WithEvents lblStyle1M_Ground_Pad_Size As System.Windows.Forms.Label
    Friend WithEvents lblStyle1M_Signal_Pad_Size As System.Windows.Forms.Label
    Friend WithEvents lblStyle1M_CouponWidth As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_CouponLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_CouponLength As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_CoplanarGroundHoleSize As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle1M_CoplanarGroundPadSize As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_CoplanarGroundHoleSize As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_CoplanarWaveguideWidth As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_CoplanarGroundPadSize As System.Windows.Forms.Label
    Friend WithEvents lblStyle1M_CoplanarWaveguideWidth As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_FirstStructureOffsetY As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_FirstStructureOffsetY As System.Windows.Forms.Label
    Friend WithEvents lblStyle1M_FirstStructureOffsetX As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_SpaceBetweenCoupons As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_SpaceBetweenCoupons As System.Windows.Forms.Label
    Friend WithEvents txtStyle1M_FirstStructureOffsetX As System.Windows.Forms.TextBox
    Friend WithEvents txtStyle1M_TraceLength As System.Windows.Forms.TextBox
    Friend WithEvents lblStyle1M_TraceLength As System.Windows.Forms.Label
    Friend WithEvents MenuItem_RestorePropertiesToDefaults_Style1MOnly As System.Windows.Forms.ToolStripMenuItem
    Friend WithEvents chk_Style2_3_IgnoreMinimumLimit As System.Windows.Forms.CheckBox
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Style1_ShowTextOnInnerLayers As System.Windows.Forms.CheckBox
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Style1M_ShowTextOnInnerLayers As System.Windows.Forms.CheckBox
End Class
