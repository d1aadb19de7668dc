Imports System.ComponentModel

Partial Class frmLicenceDaysRemaining
    Inherits System.Windows.Forms.Form

    'Form overrides dispose to clean up the component list.
    Protected Overrides Sub Dispose(ByVal disposing As Boolean)
        If disposing AndAlso components IsNot Nothing Then
            components.Dispose()
        End If
        MyBase.Dispose(disposing)
    End Sub
    Friend WithEvents lblTitle As System.Windows.Forms.Label
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents lnkWebsite As System.Windows.Forms.LinkLabel
    Friend WithEvents lblLicenceDaysRemaining As System.Windows.Forms.Label

    'Required by the Windows Form Designer
    Private components As IContainer

    'NOTE: The following procedure is required by the Windows Form Designer
    'It can be modified using the Windows Form Designer.  
    'Do not modify it using the code editor.
    <System.Diagnostics.DebuggerStepThrough()> _
    Private Sub InitializeComponent()
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenceDaysRemaining))
        Me.lblTitle = New System.Windows.Forms.Label()
        Me.lblLicenceDaysRemaining = New System.Windows.Forms.Label()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.lnkWebsite = New System.Windows.Forms.LinkLabel()

        Me.SuspendLayout()
        '
        'lblTitle
        '
        resources.ApplyResources(Me.lblTitle, "lblTitle")
        Me.lblTitle.ForeColor = System.Drawing.Color.Navy
        Me.lblTitle.Name = "lblTitle"
        '
        'lblLicenceDaysRemaining
        '
        resources.ApplyResources(Me.lblLicenceDaysRemaining, "lblLicenceDaysRemaining")
        Me.lblLicenceDaysRemaining.Name = "lblLicenceDaysRemaining"
        '
        'btnOK
        '
        resources.ApplyResources(Me.btnOK, "btnOK")
        Me.btnOK.Name = "btnOK"
        '
        'lnkWebsite
        '
        resources.ApplyResources(Me.lnkWebsite, "lnkWebsite")
        Me.lnkWebsite.Name = "lnkWebsite"
        Me.lnkWebsite.TabStop = True
        '
        'dlgLicenceDaysRemaining
        '
        resources.ApplyResources(Me, "$this")
        Me.Controls.Add(Me.lnkWebsite)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.lblLicenceDaysRemaining)
        Me.Controls.Add(Me.lblTitle)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "dlgLicenceDaysRemaining"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

End Class
