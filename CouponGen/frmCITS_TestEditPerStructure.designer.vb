<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCITS_TestEditPerStructure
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCITS_TestEditPerStructure))
        Me.lblUnbalancedWarningLimit = New System.Windows.Forms.Label()
        Me.GroupBox_Horizontal = New System.Windows.Forms.GroupBox()
        Me.GroupBox_TestMethod = New System.Windows.Forms.GroupBox()
        Me.RadioButton_TestMethod_Absolute = New System.Windows.Forms.RadioButton()
        Me.RadioButton_TestMethod_Average = New System.Windows.Forms.RadioButton()
        Me.txtTestTo = New System.Windows.Forms.TextBox()
        Me.txtTestFrom = New System.Windows.Forms.TextBox()
        Me.lblTestTo = New System.Windows.Forms.Label()
        Me.lblTestFrom = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.ComboBox_Units = New System.Windows.Forms.ComboBox()
        Me.GroupBox_ProbeChannelSelect = New System.Windows.Forms.GroupBox()
        Me.ComboBoxProbeChannelSelect_Differential = New System.Windows.Forms.ComboBox()
        Me.ComboBoxProbeChannelSelect_SingleEnded = New System.Windows.Forms.ComboBox()
        Me.RadioButton_ProbeChannelSelect_Diff = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ProbeChannelSelect_SE = New System.Windows.Forms.RadioButton()
        Me.lblToleranceMinus = New System.Windows.Forms.Label()
        Me.lblTolUnit2 = New System.Windows.Forms.Label()
        Me.lblTolUnit1 = New System.Windows.Forms.Label()
        Me.ComboBox_OhmsPerDivision = New System.Windows.Forms.ComboBox()
        Me.GroupBox_Vertical = New System.Windows.Forms.GroupBox()
        Me.lblOhmsPerDivision = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox_Tolerance = New System.Windows.Forms.GroupBox()
        Me.lblTolSettingMsg = New System.Windows.Forms.Label()
        Me.lblTolerancePlus = New System.Windows.Forms.Label()
        Me.txtUnbalancedWarningLimit = New System.Windows.Forms.TextBox()
        Me.txtToleranceMinus = New System.Windows.Forms.TextBox()
        Me.txtTolerancePlus = New System.Windows.Forms.TextBox()
        Me.RadioButton_Tolerance_Ohms = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Tolerance_Percent = New System.Windows.Forms.RadioButton()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtStructureSignalLayer = New System.Windows.Forms.TextBox()
        Me.txtStructureImpedance = New System.Windows.Forms.TextBox()
        Me.txtStructureDescription = New System.Windows.Forms.TextBox()
        Me.lblStructureSignalLayer = New System.Windows.Forms.Label()
        Me.lblStructureImpedance = New System.Windows.Forms.Label()
        Me.lblStructureDescription = New System.Windows.Forms.Label()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox_Horizontal.SuspendLayout()
        Me.GroupBox_TestMethod.SuspendLayout()
        Me.GroupBox_ProbeChannelSelect.SuspendLayout()
        Me.GroupBox_Vertical.SuspendLayout()
        Me.GroupBox_Tolerance.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'lblUnbalancedWarningLimit
        '
        resources.ApplyResources(Me.lblUnbalancedWarningLimit, "lblUnbalancedWarningLimit")
        Me.lblUnbalancedWarningLimit.Name = "lblUnbalancedWarningLimit"
        '
        'GroupBox_Horizontal
        '
        resources.ApplyResources(Me.GroupBox_Horizontal, "GroupBox_Horizontal")
        Me.GroupBox_Horizontal.Controls.Add(Me.GroupBox_TestMethod)
        Me.GroupBox_Horizontal.Controls.Add(Me.txtTestTo)
        Me.GroupBox_Horizontal.Controls.Add(Me.txtTestFrom)
        Me.GroupBox_Horizontal.Controls.Add(Me.lblTestTo)
        Me.GroupBox_Horizontal.Controls.Add(Me.lblTestFrom)
        Me.GroupBox_Horizontal.Controls.Add(Me.Label1)
        Me.GroupBox_Horizontal.Controls.Add(Me.ComboBox_Units)
        Me.GroupBox_Horizontal.Name = "GroupBox_Horizontal"
        Me.GroupBox_Horizontal.TabStop = False
        '
        'GroupBox_TestMethod
        '
        resources.ApplyResources(Me.GroupBox_TestMethod, "GroupBox_TestMethod")
        Me.GroupBox_TestMethod.Controls.Add(Me.RadioButton_TestMethod_Absolute)
        Me.GroupBox_TestMethod.Controls.Add(Me.RadioButton_TestMethod_Average)
        Me.GroupBox_TestMethod.Name = "GroupBox_TestMethod"
        Me.GroupBox_TestMethod.TabStop = False
        '
        'RadioButton_TestMethod_Absolute
        '
        resources.ApplyResources(Me.RadioButton_TestMethod_Absolute, "RadioButton_TestMethod_Absolute")
        Me.RadioButton_TestMethod_Absolute.Name = "RadioButton_TestMethod_Absolute"
        Me.RadioButton_TestMethod_Absolute.TabStop = True
        Me.RadioButton_TestMethod_Absolute.UseVisualStyleBackColor = True
        '
        'RadioButton_TestMethod_Average
        '
        resources.ApplyResources(Me.RadioButton_TestMethod_Average, "RadioButton_TestMethod_Average")
        Me.RadioButton_TestMethod_Average.Name = "RadioButton_TestMethod_Average"
        Me.RadioButton_TestMethod_Average.TabStop = True
        Me.RadioButton_TestMethod_Average.UseVisualStyleBackColor = True
        '
        'txtTestTo
        '
        resources.ApplyResources(Me.txtTestTo, "txtTestTo")
        Me.txtTestTo.Name = "txtTestTo"
        '
        'txtTestFrom
        '
        resources.ApplyResources(Me.txtTestFrom, "txtTestFrom")
        Me.txtTestFrom.Name = "txtTestFrom"
        '
        'lblTestTo
        '
        resources.ApplyResources(Me.lblTestTo, "lblTestTo")
        Me.lblTestTo.Name = "lblTestTo"
        '
        'lblTestFrom
        '
        resources.ApplyResources(Me.lblTestFrom, "lblTestFrom")
        Me.lblTestFrom.Name = "lblTestFrom"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'ComboBox_Units
        '
        resources.ApplyResources(Me.ComboBox_Units, "ComboBox_Units")
        Me.ComboBox_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Units.FormattingEnabled = True
        Me.ComboBox_Units.Name = "ComboBox_Units"
        '
        'GroupBox_ProbeChannelSelect
        '
        resources.ApplyResources(Me.GroupBox_ProbeChannelSelect, "GroupBox_ProbeChannelSelect")
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.ComboBoxProbeChannelSelect_Differential)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.ComboBoxProbeChannelSelect_SingleEnded)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.RadioButton_ProbeChannelSelect_Diff)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.RadioButton_ProbeChannelSelect_SE)
        Me.GroupBox_ProbeChannelSelect.Name = "GroupBox_ProbeChannelSelect"
        Me.GroupBox_ProbeChannelSelect.TabStop = False
        '
        'ComboBoxProbeChannelSelect_Differential
        '
        resources.ApplyResources(Me.ComboBoxProbeChannelSelect_Differential, "ComboBoxProbeChannelSelect_Differential")
        Me.ComboBoxProbeChannelSelect_Differential.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProbeChannelSelect_Differential.FormattingEnabled = True
        Me.ComboBoxProbeChannelSelect_Differential.Name = "ComboBoxProbeChannelSelect_Differential"
        '
        'ComboBoxProbeChannelSelect_SingleEnded
        '
        resources.ApplyResources(Me.ComboBoxProbeChannelSelect_SingleEnded, "ComboBoxProbeChannelSelect_SingleEnded")
        Me.ComboBoxProbeChannelSelect_SingleEnded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProbeChannelSelect_SingleEnded.FormattingEnabled = True
        Me.ComboBoxProbeChannelSelect_SingleEnded.Name = "ComboBoxProbeChannelSelect_SingleEnded"
        '
        'RadioButton_ProbeChannelSelect_Diff
        '
        resources.ApplyResources(Me.RadioButton_ProbeChannelSelect_Diff, "RadioButton_ProbeChannelSelect_Diff")
        Me.RadioButton_ProbeChannelSelect_Diff.Name = "RadioButton_ProbeChannelSelect_Diff"
        Me.RadioButton_ProbeChannelSelect_Diff.TabStop = True
        Me.RadioButton_ProbeChannelSelect_Diff.UseVisualStyleBackColor = True
        '
        'RadioButton_ProbeChannelSelect_SE
        '
        resources.ApplyResources(Me.RadioButton_ProbeChannelSelect_SE, "RadioButton_ProbeChannelSelect_SE")
        Me.RadioButton_ProbeChannelSelect_SE.Name = "RadioButton_ProbeChannelSelect_SE"
        Me.RadioButton_ProbeChannelSelect_SE.TabStop = True
        Me.RadioButton_ProbeChannelSelect_SE.UseVisualStyleBackColor = True
        '
        'lblToleranceMinus
        '
        resources.ApplyResources(Me.lblToleranceMinus, "lblToleranceMinus")
        Me.lblToleranceMinus.Name = "lblToleranceMinus"
        '
        'lblTolUnit2
        '
        resources.ApplyResources(Me.lblTolUnit2, "lblTolUnit2")
        Me.lblTolUnit2.Name = "lblTolUnit2"
        '
        'lblTolUnit1
        '
        resources.ApplyResources(Me.lblTolUnit1, "lblTolUnit1")
        Me.lblTolUnit1.Name = "lblTolUnit1"
        '
        'ComboBox_OhmsPerDivision
        '
        resources.ApplyResources(Me.ComboBox_OhmsPerDivision, "ComboBox_OhmsPerDivision")
        Me.ComboBox_OhmsPerDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_OhmsPerDivision.FormattingEnabled = True
        Me.ComboBox_OhmsPerDivision.Name = "ComboBox_OhmsPerDivision"
        '
        'GroupBox_Vertical
        '
        resources.ApplyResources(Me.GroupBox_Vertical, "GroupBox_Vertical")
        Me.GroupBox_Vertical.Controls.Add(Me.ComboBox_OhmsPerDivision)
        Me.GroupBox_Vertical.Controls.Add(Me.lblOhmsPerDivision)
        Me.GroupBox_Vertical.Name = "GroupBox_Vertical"
        Me.GroupBox_Vertical.TabStop = False
        '
        'lblOhmsPerDivision
        '
        resources.ApplyResources(Me.lblOhmsPerDivision, "lblOhmsPerDivision")
        Me.lblOhmsPerDivision.Name = "lblOhmsPerDivision"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.Label3.Name = "Label3"
        '
        'GroupBox_Tolerance
        '
        resources.ApplyResources(Me.GroupBox_Tolerance, "GroupBox_Tolerance")
        Me.GroupBox_Tolerance.Controls.Add(Me.lblTolSettingMsg)
        Me.GroupBox_Tolerance.Controls.Add(Me.lblUnbalancedWarningLimit)
        Me.GroupBox_Tolerance.Controls.Add(Me.lblToleranceMinus)
        Me.GroupBox_Tolerance.Controls.Add(Me.Label3)
        Me.GroupBox_Tolerance.Controls.Add(Me.lblTolUnit2)
        Me.GroupBox_Tolerance.Controls.Add(Me.lblTolUnit1)
        Me.GroupBox_Tolerance.Controls.Add(Me.lblTolerancePlus)
        Me.GroupBox_Tolerance.Controls.Add(Me.txtUnbalancedWarningLimit)
        Me.GroupBox_Tolerance.Controls.Add(Me.txtToleranceMinus)
        Me.GroupBox_Tolerance.Controls.Add(Me.txtTolerancePlus)
        Me.GroupBox_Tolerance.Controls.Add(Me.RadioButton_Tolerance_Ohms)
        Me.GroupBox_Tolerance.Controls.Add(Me.RadioButton_Tolerance_Percent)
        Me.GroupBox_Tolerance.Name = "GroupBox_Tolerance"
        Me.GroupBox_Tolerance.TabStop = False
        '
        'lblTolSettingMsg
        '
        resources.ApplyResources(Me.lblTolSettingMsg, "lblTolSettingMsg")
        Me.lblTolSettingMsg.Name = "lblTolSettingMsg"
        '
        'lblTolerancePlus
        '
        resources.ApplyResources(Me.lblTolerancePlus, "lblTolerancePlus")
        Me.lblTolerancePlus.Name = "lblTolerancePlus"
        '
        'txtUnbalancedWarningLimit
        '
        resources.ApplyResources(Me.txtUnbalancedWarningLimit, "txtUnbalancedWarningLimit")
        Me.txtUnbalancedWarningLimit.Name = "txtUnbalancedWarningLimit"
        '
        'txtToleranceMinus
        '
        resources.ApplyResources(Me.txtToleranceMinus, "txtToleranceMinus")
        Me.txtToleranceMinus.Name = "txtToleranceMinus"
        '
        'txtTolerancePlus
        '
        resources.ApplyResources(Me.txtTolerancePlus, "txtTolerancePlus")
        Me.txtTolerancePlus.Name = "txtTolerancePlus"
        '
        'RadioButton_Tolerance_Ohms
        '
        resources.ApplyResources(Me.RadioButton_Tolerance_Ohms, "RadioButton_Tolerance_Ohms")
        Me.RadioButton_Tolerance_Ohms.Name = "RadioButton_Tolerance_Ohms"
        Me.RadioButton_Tolerance_Ohms.TabStop = True
        Me.RadioButton_Tolerance_Ohms.UseVisualStyleBackColor = True
        '
        'RadioButton_Tolerance_Percent
        '
        resources.ApplyResources(Me.RadioButton_Tolerance_Percent, "RadioButton_Tolerance_Percent")
        Me.RadioButton_Tolerance_Percent.Name = "RadioButton_Tolerance_Percent"
        Me.RadioButton_Tolerance_Percent.TabStop = True
        Me.RadioButton_Tolerance_Percent.UseVisualStyleBackColor = True
        '
        'GroupBox1
        '
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Controls.Add(Me.txtStructureSignalLayer)
        Me.GroupBox1.Controls.Add(Me.txtStructureImpedance)
        Me.GroupBox1.Controls.Add(Me.txtStructureDescription)
        Me.GroupBox1.Controls.Add(Me.lblStructureSignalLayer)
        Me.GroupBox1.Controls.Add(Me.lblStructureImpedance)
        Me.GroupBox1.Controls.Add(Me.lblStructureDescription)
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtStructureSignalLayer
        '
        resources.ApplyResources(Me.txtStructureSignalLayer, "txtStructureSignalLayer")
        Me.txtStructureSignalLayer.Name = "txtStructureSignalLayer"
        Me.txtStructureSignalLayer.ReadOnly = True
        '
        'txtStructureImpedance
        '
        resources.ApplyResources(Me.txtStructureImpedance, "txtStructureImpedance")
        Me.txtStructureImpedance.Name = "txtStructureImpedance"
        Me.txtStructureImpedance.ReadOnly = True
        '
        'txtStructureDescription
        '
        resources.ApplyResources(Me.txtStructureDescription, "txtStructureDescription")
        Me.txtStructureDescription.Name = "txtStructureDescription"
        '
        'lblStructureSignalLayer
        '
        resources.ApplyResources(Me.lblStructureSignalLayer, "lblStructureSignalLayer")
        Me.lblStructureSignalLayer.Name = "lblStructureSignalLayer"
        '
        'lblStructureImpedance
        '
        resources.ApplyResources(Me.lblStructureImpedance, "lblStructureImpedance")
        Me.lblStructureImpedance.Name = "lblStructureImpedance"
        '
        'lblStructureDescription
        '
        resources.ApplyResources(Me.lblStructureDescription, "lblStructureDescription")
        Me.lblStructureDescription.Name = "lblStructureDescription"
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'frmCITS_TestEditPerStructure
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox_Horizontal)
        Me.Controls.Add(Me.GroupBox_ProbeChannelSelect)
        Me.Controls.Add(Me.GroupBox_Vertical)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox_Tolerance)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmCITS_TestEditPerStructure"
        Me.GroupBox_Horizontal.ResumeLayout(False)
        Me.GroupBox_Horizontal.PerformLayout()
        Me.GroupBox_TestMethod.ResumeLayout(False)
        Me.GroupBox_ProbeChannelSelect.ResumeLayout(False)
        Me.GroupBox_Vertical.ResumeLayout(False)
        Me.GroupBox_Tolerance.ResumeLayout(False)
        Me.GroupBox_Tolerance.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents lblUnbalancedWarningLimit As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Horizontal As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox_TestMethod As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_TestMethod_Absolute As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_TestMethod_Average As System.Windows.Forms.RadioButton
    Friend WithEvents txtTestTo As System.Windows.Forms.TextBox
    Friend WithEvents txtTestFrom As System.Windows.Forms.TextBox
    Friend WithEvents lblTestTo As System.Windows.Forms.Label
    Friend WithEvents lblTestFrom As System.Windows.Forms.Label
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_Units As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox_ProbeChannelSelect As System.Windows.Forms.GroupBox
    Friend WithEvents ComboBoxProbeChannelSelect_Differential As System.Windows.Forms.ComboBox
    Friend WithEvents ComboBoxProbeChannelSelect_SingleEnded As System.Windows.Forms.ComboBox
    Friend WithEvents RadioButton_ProbeChannelSelect_Diff As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_ProbeChannelSelect_SE As System.Windows.Forms.RadioButton
    Friend WithEvents lblToleranceMinus As System.Windows.Forms.Label
    Friend WithEvents lblTolUnit2 As System.Windows.Forms.Label
    Friend WithEvents lblTolUnit1 As System.Windows.Forms.Label
    Friend WithEvents ComboBox_OhmsPerDivision As System.Windows.Forms.ComboBox
    Friend WithEvents GroupBox_Vertical As System.Windows.Forms.GroupBox
    Friend WithEvents lblOhmsPerDivision As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents GroupBox_Tolerance As System.Windows.Forms.GroupBox
    Friend WithEvents lblTolerancePlus As System.Windows.Forms.Label
    Friend WithEvents txtUnbalancedWarningLimit As System.Windows.Forms.TextBox
    Friend WithEvents txtToleranceMinus As System.Windows.Forms.TextBox
    Friend WithEvents txtTolerancePlus As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_Tolerance_Ohms As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_Tolerance_Percent As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents txtStructureSignalLayer As System.Windows.Forms.TextBox
    Friend WithEvents txtStructureImpedance As System.Windows.Forms.TextBox
    Friend WithEvents txtStructureDescription As System.Windows.Forms.TextBox
    Friend WithEvents lblStructureSignalLayer As System.Windows.Forms.Label
    Friend WithEvents lblStructureImpedance As System.Windows.Forms.Label
    Friend WithEvents lblStructureDescription As System.Windows.Forms.Label
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents lblTolSettingMsg As System.Windows.Forms.Label
End Class
