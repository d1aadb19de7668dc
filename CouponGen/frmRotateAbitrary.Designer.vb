<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmRotateAbitrary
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmRotateAbitrary))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.lblAngle = New System.Windows.Forms.Label()
        Me.txtAngle = New System.Windows.Forms.TextBox()
        Me.RadioButton_CW = New System.Windows.Forms.RadioButton()
        Me.RadioButton_CCW = New System.Windows.Forms.RadioButton()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'lblAngle
        '
        resources.ApplyResources(Me.lblAngle, "lblAngle")
        Me.lblAngle.Name = "lblAngle"
        '
        'txtAngle
        '
        resources.ApplyResources(Me.txtAngle, "txtAngle")
        Me.txtAngle.Name = "txtAngle"
        '
        'RadioButton_CW
        '
        resources.ApplyResources(Me.RadioButton_CW, "RadioButton_CW")
        Me.RadioButton_CW.Checked = True
        Me.RadioButton_CW.Name = "RadioButton_CW"
        Me.RadioButton_CW.TabStop = True
        Me.RadioButton_CW.UseVisualStyleBackColor = True
        '
        'RadioButton_CCW
        '
        resources.ApplyResources(Me.RadioButton_CCW, "RadioButton_CCW")
        Me.RadioButton_CCW.Name = "RadioButton_CCW"
        Me.RadioButton_CCW.UseVisualStyleBackColor = True
        '
        'dlgRotateAbitrary
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.Cancel_Button
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.RadioButton_CCW)
        Me.Controls.Add(Me.Cancel_Button)
        Me.Controls.Add(Me.RadioButton_CW)
        Me.Controls.Add(Me.txtAngle)
        Me.Controls.Add(Me.lblAngle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "dlgRotateAbitrary"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents lblAngle As System.Windows.Forms.Label
    Friend WithEvents txtAngle As System.Windows.Forms.TextBox
    Friend WithEvents RadioButton_CW As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_CCW As System.Windows.Forms.RadioButton

End Class
