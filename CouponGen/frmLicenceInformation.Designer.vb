Imports System.ComponentModel

Partial Class frmLicenceInformation
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents btnClose As System.Windows.Forms.Button
    Friend WithEvents lblLicenceEndDate As System.Windows.Forms.Label
    Friend WithEvents txtLicenceEndDate As System.Windows.Forms.TextBox

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenceInformation))
        Me.lblLicenceEndDate = New System.Windows.Forms.Label()
        Me.txtLicenceEndDate = New System.Windows.Forms.TextBox()
        Me.btnClose = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblLicenceEndDate
        '
        resources.ApplyResources(Me.lblLicenceEndDate, "lblLicenceEndDate")
        Me.lblLicenceEndDate.Name = "lblLicenceEndDate"
        '
        'txtLicenceEndDate
        '
        resources.ApplyResources(Me.txtLicenceEndDate, "txtLicenceEndDate")
        Me.txtLicenceEndDate.Name = "txtLicenceEndDate"
        Me.txtLicenceEndDate.ReadOnly = True
        '
        'btnClose
        '
        resources.ApplyResources(Me.btnClose, "btnClose")
        Me.btnClose.Name = "btnClose"
        '
        'dlgLicenceInformation
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.btnClose)
        Me.Controls.Add(Me.txtLicenceEndDate)
        Me.Controls.Add(Me.lblLicenceEndDate)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLicenceInformation"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
