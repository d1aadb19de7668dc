<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmLicenseOptions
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmLicenseOptions))
        Me.chk_UseLossyCouponLicencing = New System.Windows.Forms.CheckBox()
        Me.chk_UseIngunCouponLicencing = New System.Windows.Forms.CheckBox()
        Me.Button_Ok = New System.Windows.Forms.Button()
        Me.Button_Cancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'chk_UseLossyCouponLicencing
        '
        resources.ApplyResources(Me.chk_UseLossyCouponLicencing, "chk_UseLossyCouponLicencing")
        Me.chk_UseLossyCouponLicencing.Name = "chk_UseLossyCouponLicencing"
        Me.chk_UseLossyCouponLicencing.UseVisualStyleBackColor = True
        '
        'chk_UseIngunCouponLicencing
        '
        resources.ApplyResources(Me.chk_UseIngunCouponLicencing, "chk_UseIngunCouponLicencing")
        Me.chk_UseIngunCouponLicencing.Name = "chk_UseIngunCouponLicencing"
        Me.chk_UseIngunCouponLicencing.UseVisualStyleBackColor = True
        '
        'Button_Ok
        '
        resources.ApplyResources(Me.Button_Ok, "Button_Ok")
        Me.Button_Ok.Name = "Button_Ok"
        Me.Button_Ok.UseVisualStyleBackColor = True
        '
        'Button_Cancel
        '
        resources.ApplyResources(Me.Button_Cancel, "Button_Cancel")
        Me.Button_Cancel.Name = "Button_Cancel"
        Me.Button_Cancel.UseVisualStyleBackColor = True
        '
        'frmLicenseOptions
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Button_Cancel)
        Me.Controls.Add(Me.Button_Ok)
        Me.Controls.Add(Me.chk_UseIngunCouponLicencing)
        Me.Controls.Add(Me.chk_UseLossyCouponLicencing)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmLicenseOptions"
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents chk_UseLossyCouponLicencing As CheckBox
    Friend WithEvents chk_UseIngunCouponLicencing As CheckBox
    Friend WithEvents Button_Ok As Button
    Friend WithEvents Button_Cancel As Button
End Class
