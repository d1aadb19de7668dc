<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLossCouponsWarningMessage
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLossCouponsWarningMessage))
        Me.btnOkay = New System.Windows.Forms.Button()
        Me.CheckBox_DoNotShowAgain = New System.Windows.Forms.CheckBox()
        Me.lblMessage1 = New System.Windows.Forms.Label()
        Me.lblMessage2 = New System.Windows.Forms.Label()
        Me.lblMessage3 = New System.Windows.Forms.Label()
        Me.lblMessage4 = New System.Windows.Forms.Label()
        Me.SuspendLayout()
        '
        'btnOkay
        '
        resources.ApplyResources(Me.btnOkay, "btnOkay")
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.UseVisualStyleBackColor = True
        '
        'CheckBox_DoNotShowAgain
        '
        resources.ApplyResources(Me.CheckBox_DoNotShowAgain, "CheckBox_DoNotShowAgain")
        Me.CheckBox_DoNotShowAgain.Name = "CheckBox_DoNotShowAgain"
        Me.CheckBox_DoNotShowAgain.UseVisualStyleBackColor = True
        '
        'lblMessage1
        '
        Me.lblMessage1.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMessage1, "lblMessage1")
        Me.lblMessage1.Name = "lblMessage1"
        '
        'lblMessage2
        '
        Me.lblMessage2.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMessage2, "lblMessage2")
        Me.lblMessage2.Name = "lblMessage2"
        '
        'lblMessage3
        '
        Me.lblMessage3.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMessage3, "lblMessage3")
        Me.lblMessage3.Name = "lblMessage3"
        '
        'lblMessage4
        '
        Me.lblMessage4.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        resources.ApplyResources(Me.lblMessage4, "lblMessage4")
        Me.lblMessage4.Name = "lblMessage4"
        '
        'frmLossCouponsWarningMessage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblMessage4)
        Me.Controls.Add(Me.lblMessage3)
        Me.Controls.Add(Me.lblMessage2)
        Me.Controls.Add(Me.lblMessage1)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.CheckBox_DoNotShowAgain)
        Me.Name = "frmLossCouponsWarningMessage"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents btnOkay As Button
    Friend WithEvents CheckBox_DoNotShowAgain As CheckBox
    Friend WithEvents lblMessage1 As Label
    Friend WithEvents lblMessage2 As Label
    Friend WithEvents lblMessage3 As Label
    Friend WithEvents lblMessage4 As Label
End Class
