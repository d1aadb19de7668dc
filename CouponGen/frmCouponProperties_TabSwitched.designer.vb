<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCouponProperties_TabSwitched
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCouponProperties_TabSwitched))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.btn_Style2 = New System.Windows.Forms.Button()
        Me.btn_Style3 = New System.Windows.Forms.Button()
        Me.Label_Message = New System.Windows.Forms.Label()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.btn_Style2, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.btn_Style3, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'btn_Style2
        '
        resources.ApplyResources(Me.btn_Style2, "btn_Style2")
        Me.btn_Style2.Name = "btn_Style2"
        '
        'btn_Style3
        '
        resources.ApplyResources(Me.btn_Style3, "btn_Style3")
        Me.btn_Style3.Name = "btn_Style3"
        '
        'Label_Message
        '
        resources.ApplyResources(Me.Label_Message, "Label_Message")
        Me.Label_Message.Name = "Label_Message"
        '
        'frmCouponProperties_TabSwitched
        '
        Me.AcceptButton = Me.btn_Style2
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.Label_Message)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmCouponProperties_TabSwitched"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents btn_Style2 As Button
    Friend WithEvents Label_Message As Label
    Friend WithEvents btn_Style3 As Button
End Class
