<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmAppEnvironmentOptions
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    <System.Diagnostics.DebuggerNonUserCode()> _
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        Try
            If disposing AndAlso components IsNot Nothing Then
                components.Dispose()
            End If
        Finally
            MyBase.Dispose(disposing)
        End Try
    End Sub

    'Required by the Windows Form Designer
    Private components As System.ComponentModel.IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmAppEnvironmentOptions))
        Me.chk_Display_Scrubber_Dialog_On_PropertiesForm_Load = New System.Windows.Forms.CheckBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.TabControl_Environment_Options = New System.Windows.Forms.TabControl()
        Me.TabPage_General = New System.Windows.Forms.TabPage()
        Me.chk_Display_Loss_Coupons_Message = New System.Windows.Forms.CheckBox()
        Me.chk_DisplayMixedLayersMessage = New System.Windows.Forms.CheckBox()
        Me.GroupBox_CopperThievingExclusionOverlay = New System.Windows.Forms.GroupBox()
        Me.chk_CopperThieving_Display_Exclusion_Overlay = New System.Windows.Forms.CheckBox()
        Me.chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw = New System.Windows.Forms.CheckBox()
        Me.lblCopper_Thieving_Exclusion_Overlay_Opacity = New System.Windows.Forms.Label()
        Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity = New System.Windows.Forms.TrackBar()
        Me.lblCopper_Thieving_Exclusion_Overlay_Opacity_Value = New System.Windows.Forms.Label()
        Me.NumericUpDown_NumberOf_MRU_Entries = New System.Windows.Forms.NumericUpDown()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chk_ZoomEffects = New System.Windows.Forms.CheckBox()
        Me.chk_Display_Delete_Structure_Warning_On_Layer_Delete = New System.Windows.Forms.CheckBox()
        Me.TabPage_Colors = New System.Windows.Forms.TabPage()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.TrackBar_RulerToolOpacity = New System.Windows.Forms.TrackBar()
        Me.lblRulerToolOpacityValue = New System.Windows.Forms.Label()
        Me.btnAllDefaults = New System.Windows.Forms.Button()
        Me.btnDefaultColors = New System.Windows.Forms.Button()
        Me.TrackBar_DataBoxOpacity = New System.Windows.Forms.TrackBar()
        Me.lblDataBoxOpacityValue = New System.Windows.Forms.Label()
        Me.lblDataBoxOpacity = New System.Windows.Forms.Label()
        Me.btnCustomColor = New System.Windows.Forms.Button()
        Me.Panel_Color = New System.Windows.Forms.Panel()
        Me.ListBox_Color_Items = New System.Windows.Forms.ListBox()
        Me.TabControl_Environment_Options.SuspendLayout()
        Me.TabPage_General.SuspendLayout()
        Me.GroupBox_CopperThievingExclusionOverlay.SuspendLayout()
        CType(Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.NumericUpDown_NumberOf_MRU_Entries, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.TabPage_Colors.SuspendLayout()
        CType(Me.TrackBar_RulerToolOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.TrackBar_DataBoxOpacity, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'chk_Display_Scrubber_Dialog_On_PropertiesForm_Load
        '
        resources.ApplyResources(Me.chk_Display_Scrubber_Dialog_On_PropertiesForm_Load, "chk_Display_Scrubber_Dialog_On_PropertiesForm_Load")
        Me.chk_Display_Scrubber_Dialog_On_PropertiesForm_Load.Name = "chk_Display_Scrubber_Dialog_On_PropertiesForm_Load"
        Me.chk_Display_Scrubber_Dialog_On_PropertiesForm_Load.UseVisualStyleBackColor = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'TabControl_Environment_Options
        '
        Me.TabControl_Environment_Options.Controls.Add(Me.TabPage_General)
        Me.TabControl_Environment_Options.Controls.Add(Me.TabPage_Colors)
        resources.ApplyResources(Me.TabControl_Environment_Options, "TabControl_Environment_Options")
        Me.TabControl_Environment_Options.Name = "TabControl_Environment_Options"
        Me.TabControl_Environment_Options.SelectedIndex = 0
        '
        'TabPage_General
        '
        Me.TabPage_General.Controls.Add(Me.chk_Display_Loss_Coupons_Message)
        Me.TabPage_General.Controls.Add(Me.chk_DisplayMixedLayersMessage)
        Me.TabPage_General.Controls.Add(Me.GroupBox_CopperThievingExclusionOverlay)
        Me.TabPage_General.Controls.Add(Me.NumericUpDown_NumberOf_MRU_Entries)
        Me.TabPage_General.Controls.Add(Me.Label1)
        Me.TabPage_General.Controls.Add(Me.chk_ZoomEffects)
        Me.TabPage_General.Controls.Add(Me.chk_Display_Delete_Structure_Warning_On_Layer_Delete)
        Me.TabPage_General.Controls.Add(Me.chk_Display_Scrubber_Dialog_On_PropertiesForm_Load)
        resources.ApplyResources(Me.TabPage_General, "TabPage_General")
        Me.TabPage_General.Name = "TabPage_General"
        Me.TabPage_General.UseVisualStyleBackColor = True
        '
        'chk_Display_Loss_Coupons_Message
        '
        resources.ApplyResources(Me.chk_Display_Loss_Coupons_Message, "chk_Display_Loss_Coupons_Message")
        Me.chk_Display_Loss_Coupons_Message.Name = "chk_Display_Loss_Coupons_Message"
        Me.chk_Display_Loss_Coupons_Message.UseVisualStyleBackColor = True
        '
        'chk_DisplayMixedLayersMessage
        '
        resources.ApplyResources(Me.chk_DisplayMixedLayersMessage, "chk_DisplayMixedLayersMessage")
        Me.chk_DisplayMixedLayersMessage.Name = "chk_DisplayMixedLayersMessage"
        Me.chk_DisplayMixedLayersMessage.UseVisualStyleBackColor = True
        '
        'GroupBox_CopperThievingExclusionOverlay
        '
        Me.GroupBox_CopperThievingExclusionOverlay.Controls.Add(Me.chk_CopperThieving_Display_Exclusion_Overlay)
        Me.GroupBox_CopperThievingExclusionOverlay.Controls.Add(Me.chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw)
        Me.GroupBox_CopperThievingExclusionOverlay.Controls.Add(Me.lblCopper_Thieving_Exclusion_Overlay_Opacity)
        Me.GroupBox_CopperThievingExclusionOverlay.Controls.Add(Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity)
        Me.GroupBox_CopperThievingExclusionOverlay.Controls.Add(Me.lblCopper_Thieving_Exclusion_Overlay_Opacity_Value)
        resources.ApplyResources(Me.GroupBox_CopperThievingExclusionOverlay, "GroupBox_CopperThievingExclusionOverlay")
        Me.GroupBox_CopperThievingExclusionOverlay.Name = "GroupBox_CopperThievingExclusionOverlay"
        Me.GroupBox_CopperThievingExclusionOverlay.TabStop = False
        '
        'chk_CopperThieving_Display_Exclusion_Overlay
        '
        resources.ApplyResources(Me.chk_CopperThieving_Display_Exclusion_Overlay, "chk_CopperThieving_Display_Exclusion_Overlay")
        Me.chk_CopperThieving_Display_Exclusion_Overlay.Name = "chk_CopperThieving_Display_Exclusion_Overlay"
        Me.chk_CopperThieving_Display_Exclusion_Overlay.UseVisualStyleBackColor = True
        '
        'chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw
        '
        resources.ApplyResources(Me.chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw, "chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw")
        Me.chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw.Name = "chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw"
        Me.chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw.UseVisualStyleBackColor = True
        '
        'lblCopper_Thieving_Exclusion_Overlay_Opacity
        '
        resources.ApplyResources(Me.lblCopper_Thieving_Exclusion_Overlay_Opacity, "lblCopper_Thieving_Exclusion_Overlay_Opacity")
        Me.lblCopper_Thieving_Exclusion_Overlay_Opacity.Name = "lblCopper_Thieving_Exclusion_Overlay_Opacity"
        '
        'TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity
        '
        resources.ApplyResources(Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity, "TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity")
        Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.LargeChange = 10
        Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.Maximum = 100
        Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.Name = "TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity"
        Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblCopper_Thieving_Exclusion_Overlay_Opacity_Value
        '
        resources.ApplyResources(Me.lblCopper_Thieving_Exclusion_Overlay_Opacity_Value, "lblCopper_Thieving_Exclusion_Overlay_Opacity_Value")
        Me.lblCopper_Thieving_Exclusion_Overlay_Opacity_Value.Name = "lblCopper_Thieving_Exclusion_Overlay_Opacity_Value"
        '
        'NumericUpDown_NumberOf_MRU_Entries
        '
        resources.ApplyResources(Me.NumericUpDown_NumberOf_MRU_Entries, "NumericUpDown_NumberOf_MRU_Entries")
        Me.NumericUpDown_NumberOf_MRU_Entries.Maximum = New Decimal(New Integer() {30, 0, 0, 0})
        Me.NumericUpDown_NumberOf_MRU_Entries.Name = "NumericUpDown_NumberOf_MRU_Entries"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chk_ZoomEffects
        '
        resources.ApplyResources(Me.chk_ZoomEffects, "chk_ZoomEffects")
        Me.chk_ZoomEffects.Name = "chk_ZoomEffects"
        Me.chk_ZoomEffects.UseVisualStyleBackColor = True
        '
        'chk_Display_Delete_Structure_Warning_On_Layer_Delete
        '
        resources.ApplyResources(Me.chk_Display_Delete_Structure_Warning_On_Layer_Delete, "chk_Display_Delete_Structure_Warning_On_Layer_Delete")
        Me.chk_Display_Delete_Structure_Warning_On_Layer_Delete.Name = "chk_Display_Delete_Structure_Warning_On_Layer_Delete"
        Me.chk_Display_Delete_Structure_Warning_On_Layer_Delete.UseVisualStyleBackColor = True
        '
        'TabPage_Colors
        '
        Me.TabPage_Colors.Controls.Add(Me.Label3)
        Me.TabPage_Colors.Controls.Add(Me.TrackBar_RulerToolOpacity)
        Me.TabPage_Colors.Controls.Add(Me.lblRulerToolOpacityValue)
        Me.TabPage_Colors.Controls.Add(Me.btnAllDefaults)
        Me.TabPage_Colors.Controls.Add(Me.btnDefaultColors)
        Me.TabPage_Colors.Controls.Add(Me.TrackBar_DataBoxOpacity)
        Me.TabPage_Colors.Controls.Add(Me.lblDataBoxOpacityValue)
        Me.TabPage_Colors.Controls.Add(Me.lblDataBoxOpacity)
        Me.TabPage_Colors.Controls.Add(Me.btnCustomColor)
        Me.TabPage_Colors.Controls.Add(Me.Panel_Color)
        Me.TabPage_Colors.Controls.Add(Me.ListBox_Color_Items)
        resources.ApplyResources(Me.TabPage_Colors, "TabPage_Colors")
        Me.TabPage_Colors.Name = "TabPage_Colors"
        Me.TabPage_Colors.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'TrackBar_RulerToolOpacity
        '
        resources.ApplyResources(Me.TrackBar_RulerToolOpacity, "TrackBar_RulerToolOpacity")
        Me.TrackBar_RulerToolOpacity.LargeChange = 10
        Me.TrackBar_RulerToolOpacity.Maximum = 100
        Me.TrackBar_RulerToolOpacity.Name = "TrackBar_RulerToolOpacity"
        Me.TrackBar_RulerToolOpacity.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblRulerToolOpacityValue
        '
        resources.ApplyResources(Me.lblRulerToolOpacityValue, "lblRulerToolOpacityValue")
        Me.lblRulerToolOpacityValue.Name = "lblRulerToolOpacityValue"
        '
        'btnAllDefaults
        '
        resources.ApplyResources(Me.btnAllDefaults, "btnAllDefaults")
        Me.btnAllDefaults.Name = "btnAllDefaults"
        Me.btnAllDefaults.UseVisualStyleBackColor = True
        '
        'btnDefaultColors
        '
        resources.ApplyResources(Me.btnDefaultColors, "btnDefaultColors")
        Me.btnDefaultColors.Name = "btnDefaultColors"
        Me.btnDefaultColors.UseVisualStyleBackColor = True
        '
        'TrackBar_DataBoxOpacity
        '
        resources.ApplyResources(Me.TrackBar_DataBoxOpacity, "TrackBar_DataBoxOpacity")
        Me.TrackBar_DataBoxOpacity.LargeChange = 10
        Me.TrackBar_DataBoxOpacity.Maximum = 100
        Me.TrackBar_DataBoxOpacity.Name = "TrackBar_DataBoxOpacity"
        Me.TrackBar_DataBoxOpacity.TickStyle = System.Windows.Forms.TickStyle.None
        '
        'lblDataBoxOpacityValue
        '
        resources.ApplyResources(Me.lblDataBoxOpacityValue, "lblDataBoxOpacityValue")
        Me.lblDataBoxOpacityValue.Name = "lblDataBoxOpacityValue"
        '
        'lblDataBoxOpacity
        '
        resources.ApplyResources(Me.lblDataBoxOpacity, "lblDataBoxOpacity")
        Me.lblDataBoxOpacity.Name = "lblDataBoxOpacity"
        '
        'btnCustomColor
        '
        resources.ApplyResources(Me.btnCustomColor, "btnCustomColor")
        Me.btnCustomColor.Name = "btnCustomColor"
        Me.btnCustomColor.UseVisualStyleBackColor = True
        '
        'Panel_Color
        '
        Me.Panel_Color.BackColor = System.Drawing.Color.Black
        Me.Panel_Color.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Panel_Color, "Panel_Color")
        Me.Panel_Color.Name = "Panel_Color"
        '
        'ListBox_Color_Items
        '
        Me.ListBox_Color_Items.FormattingEnabled = True
        resources.ApplyResources(Me.ListBox_Color_Items, "ListBox_Color_Items")
        Me.ListBox_Color_Items.Name = "ListBox_Color_Items"
        '
        'frmAppEnvironmentOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.TabControl_Environment_Options)
        Me.Controls.Add(Me.btnClose)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmAppEnvironmentOptions"
        Me.TabControl_Environment_Options.ResumeLayout(False)
        Me.TabPage_General.ResumeLayout(False)
        Me.TabPage_General.PerformLayout()
        Me.GroupBox_CopperThievingExclusionOverlay.ResumeLayout(False)
        Me.GroupBox_CopperThievingExclusionOverlay.PerformLayout()
        CType(Me.TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.NumericUpDown_NumberOf_MRU_Entries, System.ComponentModel.ISupportInitialize).EndInit()
        Me.TabPage_Colors.ResumeLayout(False)
        CType(Me.TrackBar_RulerToolOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.TrackBar_DataBoxOpacity, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents chk_Display_Scrubber_Dialog_On_PropertiesForm_Load As System.Windows.Forms.CheckBox
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents TabControl_Environment_Options As System.Windows.Forms.TabControl
    Friend WithEvents TabPage_General As System.Windows.Forms.TabPage
    Friend WithEvents TabPage_Colors As System.Windows.Forms.TabPage
    Friend WithEvents ListBox_Color_Items As System.Windows.Forms.ListBox
    Friend WithEvents btnCustomColor As System.Windows.Forms.Button
    Friend WithEvents Panel_Color As System.Windows.Forms.Panel
    Friend WithEvents TrackBar_DataBoxOpacity As System.Windows.Forms.TrackBar
    Friend WithEvents lblDataBoxOpacityValue As System.Windows.Forms.Label
    Friend WithEvents lblDataBoxOpacity As System.Windows.Forms.Label
    Friend WithEvents btnDefaultColors As System.Windows.Forms.Button
    Friend WithEvents btnAllDefaults As System.Windows.Forms.Button
    Friend WithEvents chk_ZoomEffects As System.Windows.Forms.CheckBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents NumericUpDown_NumberOf_MRU_Entries As System.Windows.Forms.NumericUpDown
    Friend WithEvents chk_Display_Delete_Structure_Warning_On_Layer_Delete As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox_CopperThievingExclusionOverlay As System.Windows.Forms.GroupBox
    Friend WithEvents chk_CopperThieving_Display_Exclusion_Overlay As System.Windows.Forms.CheckBox
    Friend WithEvents chk_CopperThieving_Display_Exclusion_Overlay_CombinedDraw As System.Windows.Forms.CheckBox
    Friend WithEvents lblCopper_Thieving_Exclusion_Overlay_Opacity As System.Windows.Forms.Label
    Friend WithEvents TrackBar_Copper_Thieving_Exclusion_Overlay_Opacity As System.Windows.Forms.TrackBar
    Friend WithEvents lblCopper_Thieving_Exclusion_Overlay_Opacity_Value As System.Windows.Forms.Label
    Friend WithEvents chk_DisplayMixedLayersMessage As System.Windows.Forms.CheckBox
    Friend WithEvents chk_Display_Loss_Coupons_Message As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents TrackBar_RulerToolOpacity As System.Windows.Forms.TrackBar
    Friend WithEvents lblRulerToolOpacityValue As System.Windows.Forms.Label
End Class
