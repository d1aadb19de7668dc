<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCITS_TestProperties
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCITS_TestProperties))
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
        Me.GroupBox_Tolerance = New System.Windows.Forms.GroupBox()
        Me.lblTolSettingMsg = New System.Windows.Forms.Label()
        Me.lblUnbalancedWarningLimit = New System.Windows.Forms.Label()
        Me.lblToleranceMinus = New System.Windows.Forms.Label()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.lblTolUnit2 = New System.Windows.Forms.Label()
        Me.lblTolUnit1 = New System.Windows.Forms.Label()
        Me.lblTolerancePlus = New System.Windows.Forms.Label()
        Me.txtUnbalancedWarningLimit = New System.Windows.Forms.TextBox()
        Me.txtToleranceMinus = New System.Windows.Forms.TextBox()
        Me.txtTolerancePlus = New System.Windows.Forms.TextBox()
        Me.RadioButton_Tolerance_Ohms = New System.Windows.Forms.RadioButton()
        Me.RadioButton_Tolerance_Percent = New System.Windows.Forms.RadioButton()
        Me.GroupBox_ProbeChannelSelect = New System.Windows.Forms.GroupBox()
        Me.ComboBoxProbeChannelSelect_Differential = New System.Windows.Forms.ComboBox()
        Me.ComboBoxProbeChannelSelect_SingleEnded = New System.Windows.Forms.ComboBox()
        Me.RadioButtonProbeChannelSelect_Diff = New System.Windows.Forms.RadioButton()
        Me.RadioButton_ProbeChannelSelect_SE = New System.Windows.Forms.RadioButton()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.GroupBox_Vertical = New System.Windows.Forms.GroupBox()
        Me.ComboBox_OhmsPerDivision = New System.Windows.Forms.ComboBox()
        Me.lblOhmsPerDivision = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.GroupBox_Horizontal.SuspendLayout()
        Me.GroupBox_TestMethod.SuspendLayout()
        Me.GroupBox_Tolerance.SuspendLayout()
        Me.GroupBox_ProbeChannelSelect.SuspendLayout()
        Me.GroupBox_Vertical.SuspendLayout()
        Me.SuspendLayout()
        '
        'GroupBox_Horizontal
        '
        Me.GroupBox_Horizontal.Controls.Add(Me.GroupBox_TestMethod)
        Me.GroupBox_Horizontal.Controls.Add(Me.txtTestTo)
        Me.GroupBox_Horizontal.Controls.Add(Me.txtTestFrom)
        Me.GroupBox_Horizontal.Controls.Add(Me.lblTestTo)
        Me.GroupBox_Horizontal.Controls.Add(Me.lblTestFrom)
        Me.GroupBox_Horizontal.Controls.Add(Me.Label1)
        Me.GroupBox_Horizontal.Controls.Add(Me.ComboBox_Units)
        resources.ApplyResources(Me.GroupBox_Horizontal, "GroupBox_Horizontal")
        Me.GroupBox_Horizontal.Name = "GroupBox_Horizontal"
        Me.GroupBox_Horizontal.TabStop = False
        '
        'GroupBox_TestMethod
        '
        Me.GroupBox_TestMethod.Controls.Add(Me.RadioButton_TestMethod_Absolute)
        Me.GroupBox_TestMethod.Controls.Add(Me.RadioButton_TestMethod_Average)
        resources.ApplyResources(Me.GroupBox_TestMethod, "GroupBox_TestMethod")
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
        Me.ComboBox_Units.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_Units.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox_Units, "ComboBox_Units")
        Me.ComboBox_Units.Name = "ComboBox_Units"
        '
        'GroupBox_Tolerance
        '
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
        resources.ApplyResources(Me.GroupBox_Tolerance, "GroupBox_Tolerance")
        Me.GroupBox_Tolerance.Name = "GroupBox_Tolerance"
        Me.GroupBox_Tolerance.TabStop = False
        '
        'lblTolSettingMsg
        '
        resources.ApplyResources(Me.lblTolSettingMsg, "lblTolSettingMsg")
        Me.lblTolSettingMsg.Name = "lblTolSettingMsg"
        '
        'lblUnbalancedWarningLimit
        '
        resources.ApplyResources(Me.lblUnbalancedWarningLimit, "lblUnbalancedWarningLimit")
        Me.lblUnbalancedWarningLimit.Name = "lblUnbalancedWarningLimit"
        '
        'lblToleranceMinus
        '
        resources.ApplyResources(Me.lblToleranceMinus, "lblToleranceMinus")
        Me.lblToleranceMinus.Name = "lblToleranceMinus"
        '
        'Label3
        '
        Me.Label3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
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
        'GroupBox_ProbeChannelSelect
        '
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.ComboBoxProbeChannelSelect_Differential)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.ComboBoxProbeChannelSelect_SingleEnded)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.RadioButtonProbeChannelSelect_Diff)
        Me.GroupBox_ProbeChannelSelect.Controls.Add(Me.RadioButton_ProbeChannelSelect_SE)
        resources.ApplyResources(Me.GroupBox_ProbeChannelSelect, "GroupBox_ProbeChannelSelect")
        Me.GroupBox_ProbeChannelSelect.Name = "GroupBox_ProbeChannelSelect"
        Me.GroupBox_ProbeChannelSelect.TabStop = False
        '
        'ComboBoxProbeChannelSelect_Differential
        '
        Me.ComboBoxProbeChannelSelect_Differential.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProbeChannelSelect_Differential.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxProbeChannelSelect_Differential, "ComboBoxProbeChannelSelect_Differential")
        Me.ComboBoxProbeChannelSelect_Differential.Name = "ComboBoxProbeChannelSelect_Differential"
        '
        'ComboBoxProbeChannelSelect_SingleEnded
        '
        Me.ComboBoxProbeChannelSelect_SingleEnded.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBoxProbeChannelSelect_SingleEnded.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBoxProbeChannelSelect_SingleEnded, "ComboBoxProbeChannelSelect_SingleEnded")
        Me.ComboBoxProbeChannelSelect_SingleEnded.Name = "ComboBoxProbeChannelSelect_SingleEnded"
        '
        'RadioButtonProbeChannelSelect_Diff
        '
        resources.ApplyResources(Me.RadioButtonProbeChannelSelect_Diff, "RadioButtonProbeChannelSelect_Diff")
        Me.RadioButtonProbeChannelSelect_Diff.Name = "RadioButtonProbeChannelSelect_Diff"
        Me.RadioButtonProbeChannelSelect_Diff.TabStop = True
        Me.RadioButtonProbeChannelSelect_Diff.UseVisualStyleBackColor = True
        '
        'RadioButton_ProbeChannelSelect_SE
        '
        resources.ApplyResources(Me.RadioButton_ProbeChannelSelect_SE, "RadioButton_ProbeChannelSelect_SE")
        Me.RadioButton_ProbeChannelSelect_SE.Name = "RadioButton_ProbeChannelSelect_SE"
        Me.RadioButton_ProbeChannelSelect_SE.TabStop = True
        Me.RadioButton_ProbeChannelSelect_SE.UseVisualStyleBackColor = True
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        Me.btnOK.UseVisualStyleBackColor = True
        '
        'GroupBox_Vertical
        '
        Me.GroupBox_Vertical.Controls.Add(Me.ComboBox_OhmsPerDivision)
        Me.GroupBox_Vertical.Controls.Add(Me.lblOhmsPerDivision)
        resources.ApplyResources(Me.GroupBox_Vertical, "GroupBox_Vertical")
        Me.GroupBox_Vertical.Name = "GroupBox_Vertical"
        Me.GroupBox_Vertical.TabStop = False
        '
        'ComboBox_OhmsPerDivision
        '
        Me.ComboBox_OhmsPerDivision.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.ComboBox_OhmsPerDivision.FormattingEnabled = True
        resources.ApplyResources(Me.ComboBox_OhmsPerDivision, "ComboBox_OhmsPerDivision")
        Me.ComboBox_OhmsPerDivision.Name = "ComboBox_OhmsPerDivision"
        '
        'lblOhmsPerDivision
        '
        resources.ApplyResources(Me.lblOhmsPerDivision, "lblOhmsPerDivision")
        Me.lblOhmsPerDivision.Name = "lblOhmsPerDivision"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'frmCITS_TestProperties
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label2)
        Me.Controls.Add(Me.GroupBox_Vertical)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox_ProbeChannelSelect)
        Me.Controls.Add(Me.GroupBox_Tolerance)
        Me.Controls.Add(Me.GroupBox_Horizontal)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmCITS_TestProperties"
        Me.GroupBox_Horizontal.ResumeLayout(False)
        Me.GroupBox_Horizontal.PerformLayout()
        Me.GroupBox_TestMethod.ResumeLayout(False)
        Me.GroupBox_Tolerance.ResumeLayout(False)
        Me.GroupBox_Tolerance.PerformLayout()
        Me.GroupBox_ProbeChannelSelect.ResumeLayout(False)
        Me.GroupBox_Vertical.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents GroupBox_Horizontal As GroupBox
    Friend WithEvents lblTestTo As Label
    Friend WithEvents lblTestFrom As Label
    Friend WithEvents Label1 As Label
    Friend WithEvents ComboBox_Units As ComboBox
    Friend WithEvents GroupBox_TestMethod As GroupBox
    Friend WithEvents RadioButton_TestMethod_Absolute As RadioButton
    Friend WithEvents RadioButton_TestMethod_Average As RadioButton
    Friend WithEvents txtTestTo As TextBox
    Friend WithEvents txtTestFrom As TextBox
    Friend WithEvents GroupBox_Tolerance As GroupBox
    Friend WithEvents lblToleranceMinus As Label
    Friend WithEvents lblTolerancePlus As Label
    Friend WithEvents txtToleranceMinus As TextBox
    Friend WithEvents txtTolerancePlus As TextBox
    Friend WithEvents RadioButton_Tolerance_Ohms As RadioButton
    Friend WithEvents RadioButton_Tolerance_Percent As RadioButton
    Friend WithEvents GroupBox_ProbeChannelSelect As GroupBox
    Friend WithEvents RadioButtonProbeChannelSelect_Diff As RadioButton
    Friend WithEvents RadioButton_ProbeChannelSelect_SE As RadioButton
    Friend WithEvents ComboBoxProbeChannelSelect_SingleEnded As ComboBox
    Friend WithEvents btnOK As Button
    Friend WithEvents GroupBox_Vertical As GroupBox
    Friend WithEvents ComboBox_OhmsPerDivision As ComboBox
    Friend WithEvents lblOhmsPerDivision As Label
    Friend WithEvents lblUnbalancedWarningLimit As Label
    Friend WithEvents txtUnbalancedWarningLimit As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents lblTolUnit2 As Label
    Friend WithEvents lblTolUnit1 As Label
    Friend WithEvents ComboBoxProbeChannelSelect_Differential As ComboBox
    Friend WithEvents lblTolSettingMsg As Label
    Friend WithEvents Label2 As Label
End Class
