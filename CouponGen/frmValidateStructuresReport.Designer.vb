<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmValidateStructuresReport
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmValidateStructuresReport))
        Me.btnClose = New System.Windows.Forms.Button()
        Me.rtxtReport = New System.Windows.Forms.RichTextBox()
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.btnCopyData = New System.Windows.Forms.Button()
        Me.btnMoreAboutMixedLayers = New System.Windows.Forms.Button()
        Me.btnAboutReferenceLayers = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'btnClose
        '
        Me.btnClose.DialogResult = System.Windows.Forms.DialogResult.Cancel
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        Me.btnClose.UseVisualStyleBackColor = True
        '
        'rtxtReport
        '
        resources.ApplyResources(Me.rtxtReport, "rtxtReport")
        Me.rtxtReport.Name = "rtxtReport"
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.Name = "lblTitle"
        '
        'btnCopyData
        '
        resources.ApplyResources(Me.btnCopyData, "btnCopyData")
        Me.btnCopyData.Name = "btnCopyData"
        Me.btnCopyData.UseVisualStyleBackColor = True
        '
        'btnMoreAboutMixedLayers
        '
        resources.ApplyResources(Me.btnMoreAboutMixedLayers, "btnMoreAboutMixedLayers")
        Me.btnMoreAboutMixedLayers.Name = "btnMoreAboutMixedLayers"
        Me.btnMoreAboutMixedLayers.UseVisualStyleBackColor = True
        '
        'btnAboutReferenceLayers
        '
        resources.ApplyResources(Me.btnAboutReferenceLayers, "btnAboutReferenceLayers")
        Me.btnAboutReferenceLayers.Name = "btnAboutReferenceLayers"
        Me.btnAboutReferenceLayers.UseVisualStyleBackColor = True
        '
        'frmValidateStructuresReport
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.CancelButton = Me.btnClose
        Me.Controls.Add(Me.btnAboutReferenceLayers)
        Me.Controls.Add(Me.btnMoreAboutMixedLayers)
        Me.Controls.Add(Me.lblTitle)
        Me.Controls.Add(Me.rtxtReport)
        Me.Controls.Add(Me.btnCopyData)
        Me.Controls.Add(Me.btnClose)
        Me.DoubleBuffered = True
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedSingle
        Me.Name = "frmValidateStructuresReport"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents btnClose As Button
    Friend WithEvents rtxtReport As RichTextBox
    Friend WithEvents lblTitle As Label
    Friend WithEvents btnCopyData As Button
    Friend WithEvents btnMoreAboutMixedLayers As Button
    Friend WithEvents btnAboutReferenceLayers As Button
End Class
