Imports System.ComponentModel

<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmScrubberHelpMessage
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
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmScrubberHelpMessage))
        Me.PictureBox1 = New System.Windows.Forms.PictureBox()
        Me.CheckBox_DoNotShowAgain = New System.Windows.Forms.CheckBox()
        Me.btnOkay = New System.Windows.Forms.Button()
        Me.lblMessage = New System.Windows.Forms.Label()
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'PictureBox1
        '
        resources.ApplyResources(Me.PictureBox1, "PictureBox1")
        Me.PictureBox1.Name = "PictureBox1"
        Me.PictureBox1.TabStop = False
        '
        'CheckBox_DoNotShowAgain
        '
        resources.ApplyResources(Me.CheckBox_DoNotShowAgain, "CheckBox_DoNotShowAgain")
        Me.CheckBox_DoNotShowAgain.Name = "CheckBox_DoNotShowAgain"
        Me.CheckBox_DoNotShowAgain.UseVisualStyleBackColor = True
        '
        'btnOkay
        '
        resources.ApplyResources(Me.btnOkay, "btnOkay")
        Me.btnOkay.Name = "btnOkay"
        Me.btnOkay.UseVisualStyleBackColor = True
        '
        'lblMessage
        '
        resources.ApplyResources(Me.lblMessage, "lblMessage")
        Me.lblMessage.Name = "lblMessage"
        '
        'dlgScrubberHelpMessage
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.lblMessage)
        Me.Controls.Add(Me.btnOkay)
        Me.Controls.Add(Me.CheckBox_DoNotShowAgain)
        Me.Controls.Add(Me.PictureBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmScrubberHelpMessage"
        CType(Me.PictureBox1, System.ComponentModel.ISupportInitialize).EndInit()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub
    Friend WithEvents PictureBox1 As System.Windows.Forms.PictureBox
    Friend WithEvents CheckBox_DoNotShowAgain As System.Windows.Forms.CheckBox
    Friend WithEvents btnOkay As System.Windows.Forms.Button
    Friend WithEvents lblMessage As System.Windows.Forms.Label
End Class
