<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCheckUpdate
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCheckUpdate))
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.ProgressBar_Update = New System.Windows.Forms.ProgressBar()
        Me.lblMessage1 = New System.Windows.Forms.Label()
        Me.BackgroundWorker1 = New System.ComponentModel.BackgroundWorker()
        Me.SuspendLayout()
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'ProgressBar_Update
        '
        resources.ApplyResources(Me.ProgressBar_Update, "ProgressBar_Update")
        Me.ProgressBar_Update.MarqueeAnimationSpeed = 50
        Me.ProgressBar_Update.Name = "ProgressBar_Update"
        Me.ProgressBar_Update.Style = System.Windows.Forms.ProgressBarStyle.Marquee
        '
        'lblMessage1
        '
        resources.ApplyResources(Me.lblMessage1, "lblMessage1")
        Me.lblMessage1.Name = "lblMessage1"
        '
        'BackgroundWorker1
        '
        '
        'frmCheckUpdate
        '
        Me.AcceptButton = Me.OK_Button
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.OK_Button)
        Me.Controls.Add(Me.lblMessage1)
        Me.Controls.Add(Me.ProgressBar_Update)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCheckUpdate"
        Me.ShowInTaskbar = False
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents ProgressBar_Update As System.Windows.Forms.ProgressBar
    Friend WithEvents lblMessage1 As System.Windows.Forms.Label
    Friend WithEvents BackgroundWorker1 As System.ComponentModel.BackgroundWorker
End Class
