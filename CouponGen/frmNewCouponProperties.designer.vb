<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmNewCouponProperties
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
        Me.components = New System.ComponentModel.Container()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmNewCouponProperties))
        Me.lblNumberOfLayers = New System.Windows.Forms.Label()
        Me.cboLayerCount = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox_LayerType_Assignment = New System.Windows.Forms.GroupBox()
        Me.picLayerType = New System.Windows.Forms.PictureBox()
        Me.RadioButton_Mixed = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Plane = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Signal = New System.Windows.Forms.RadioButton()
        Me.cboLayerType_Number = New System.Windows.Forms.ComboBox()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.chkSymmetry = New System.Windows.Forms.CheckBox()
        Me.ToolTip1 = New System.Windows.Forms.ToolTip(Me.components)
        Me.GroupBox_MixedLayerProcessing = New System.Windows.Forms.GroupBox()
        Me.RadioButton_ProcessMixedAsPlane = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ProcessMixedAsSignal = New System.Windows.Forms.RadioButton()
        Me.GroupBox_LayerType_Assignment.SuspendLayout()
        CType(Me.picLayerType, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.GroupBox_MixedLayerProcessing.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblNumberOfLayers
        '
        resources.ApplyResources(Me.lblNumberOfLayers, "lblNumberOfLayers")
        Me.lblNumberOfLayers.Name = "lblNumberOfLayers"
        '
        'cboLayerCount
        '
        Me.cboLayerCount.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayerCount.FormattingEnabled = True
        Me.cboLayerCount.Items.AddRange(New Object() {resources.GetString("cboLayerCount.Items"), resources.GetString("cboLayerCount.Items1"), resources.GetString("cboLayerCount.Items2"), resources.GetString("cboLayerCount.Items3"), resources.GetString("cboLayerCount.Items4"), resources.GetString("cboLayerCount.Items5"), resources.GetString("cboLayerCount.Items6"), resources.GetString("cboLayerCount.Items7"), resources.GetString("cboLayerCount.Items8"), resources.GetString("cboLayerCount.Items9"), resources.GetString("cboLayerCount.Items10"), resources.GetString("cboLayerCount.Items11"), resources.GetString("cboLayerCount.Items12"), resources.GetString("cboLayerCount.Items13"), resources.GetString("cboLayerCount.Items14"), resources.GetString("cboLayerCount.Items15")})
        resources.ApplyResources(Me.cboLayerCount, "cboLayerCount")
        Me.cboLayerCount.Name = "cboLayerCount"
        Me.ToolTip1.SetToolTip(Me.cboLayerCount, resources.GetString("cboLayerCount.ToolTip"))
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.DialogResult = System.Windows.Forms.DialogResult.OK
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'GroupBox_LayerType_Assignment
        '
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.picLayerType)
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.RadioButton_Mixed)
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.RadioButton_Plane)
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.RadioButton_Signal)
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.cboLayerType_Number)
        Me.GroupBox_LayerType_Assignment.Controls.Add(Me.Label1)
        resources.ApplyResources(Me.GroupBox_LayerType_Assignment, "GroupBox_LayerType_Assignment")
        Me.GroupBox_LayerType_Assignment.Name = "GroupBox_LayerType_Assignment"
        Me.GroupBox_LayerType_Assignment.TabStop = False
        '
        'picLayerType
        '
        Me.picLayerType.BackColor = System.Drawing.Color.Lime
        resources.ApplyResources(Me.picLayerType, "picLayerType")
        Me.picLayerType.Name = "picLayerType"
        Me.picLayerType.TabStop = False
        '
        'RadioButton_Mixed
        '
        resources.ApplyResources(Me.RadioButton_Mixed, "RadioButton_Mixed")
        Me.RadioButton_Mixed.Name = "RadioButton_Mixed"
        Me.RadioButton_Mixed.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton_Mixed, resources.GetString("RadioButton_Mixed.ToolTip"))
        Me.RadioButton_Mixed.UseVisualStyleBackColor = True
        '
        'RadioButton_Plane
        '
        resources.ApplyResources(Me.RadioButton_Plane, "RadioButton_Plane")
        Me.RadioButton_Plane.Name = "RadioButton_Plane"
        Me.RadioButton_Plane.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton_Plane, resources.GetString("RadioButton_Plane.ToolTip"))
        Me.RadioButton_Plane.UseVisualStyleBackColor = True
        '
        'RadioButton_Signal
        '
        resources.ApplyResources(Me.RadioButton_Signal, "RadioButton_Signal")
        Me.RadioButton_Signal.Name = "RadioButton_Signal"
        Me.RadioButton_Signal.TabStop = True
        Me.ToolTip1.SetToolTip(Me.RadioButton_Signal, resources.GetString("RadioButton_Signal.ToolTip"))
        Me.RadioButton_Signal.UseVisualStyleBackColor = True
        '
        'cboLayerType_Number
        '
        Me.cboLayerType_Number.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboLayerType_Number.FormattingEnabled = True
        resources.ApplyResources(Me.cboLayerType_Number, "cboLayerType_Number")
        Me.cboLayerType_Number.Name = "cboLayerType_Number"
        Me.ToolTip1.SetToolTip(Me.cboLayerType_Number, resources.GetString("cboLayerType_Number.ToolTip"))
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'chkSymmetry
        '
        resources.ApplyResources(Me.chkSymmetry, "chkSymmetry")
        Me.chkSymmetry.Checked = True
        Me.chkSymmetry.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkSymmetry.Name = "chkSymmetry"
        Me.ToolTip1.SetToolTip(Me.chkSymmetry, resources.GetString("chkSymmetry.ToolTip"))
        Me.chkSymmetry.UseVisualStyleBackColor = True
        '
        'GroupBox_MixedLayerProcessing
        '
        resources.ApplyResources(Me.GroupBox_MixedLayerProcessing, "GroupBox_MixedLayerProcessing")
        Me.GroupBox_MixedLayerProcessing.Controls.Add(Me.RadioButton_ProcessMixedAsPlane)
        Me.GroupBox_MixedLayerProcessing.Controls.Add(Me.RadioButton_ProcessMixedAsSignal)
        Me.GroupBox_MixedLayerProcessing.Name = "GroupBox_MixedLayerProcessing"
        Me.GroupBox_MixedLayerProcessing.TabStop = False
        '
        'RadioButton_ProcessMixedAsPlane
        '
        resources.ApplyResources(Me.RadioButton_ProcessMixedAsPlane, "RadioButton_ProcessMixedAsPlane")
        Me.RadioButton_ProcessMixedAsPlane.Name = "RadioButton_ProcessMixedAsPlane"
        Me.RadioButton_ProcessMixedAsPlane.TabStop = True
        Me.RadioButton_ProcessMixedAsPlane.UseVisualStyleBackColor = True
        '
        'RadioButton_ProcessMixedAsSignal
        '
        resources.ApplyResources(Me.RadioButton_ProcessMixedAsSignal, "RadioButton_ProcessMixedAsSignal")
        Me.RadioButton_ProcessMixedAsSignal.Checked = True
        Me.RadioButton_ProcessMixedAsSignal.Name = "RadioButton_ProcessMixedAsSignal"
        Me.RadioButton_ProcessMixedAsSignal.TabStop = True
        Me.RadioButton_ProcessMixedAsSignal.UseVisualStyleBackColor = True
        '
        'frmNewCouponProperties
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.chkSymmetry)
        Me.Controls.Add(Me.GroupBox_LayerType_Assignment)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cboLayerCount)
        Me.Controls.Add(Me.lblNumberOfLayers)
        Me.Controls.Add(Me.GroupBox_MixedLayerProcessing)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmNewCouponProperties"
        Me.GroupBox_LayerType_Assignment.ResumeLayout(False)
        Me.GroupBox_LayerType_Assignment.PerformLayout()
        CType(Me.picLayerType, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_MixedLayerProcessing.ResumeLayout(False)
        Me.GroupBox_MixedLayerProcessing.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents lblNumberOfLayers As System.Windows.Forms.Label
    Friend WithEvents cboLayerCount As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents GroupBox_LayerType_Assignment As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_Mixed As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Plane As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Signal As System.Windows.Forms.RadioButton
    Friend WithEvents cboLayerType_Number As System.Windows.Forms.ComboBox
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents chkSymmetry As System.Windows.Forms.CheckBox
    Friend WithEvents picLayerType As System.Windows.Forms.PictureBox
    Friend WithEvents ToolTip1 As System.Windows.Forms.ToolTip
    Friend WithEvents GroupBox_MixedLayerProcessing As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_ProcessMixedAsSignal As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ProcessMixedAsPlane As System.Windows.Forms.RadioButton
End Class
