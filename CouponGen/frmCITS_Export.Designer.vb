<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmCITS_Export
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmCITS_Export))
        Me.btnOk = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.txtCustomer = New System.Windows.Forms.TextBox()
        Me.txtBoardType = New System.Windows.Forms.TextBox()
        Me.txtPartNumber = New System.Windows.Forms.TextBox()
        Me.txtRevisionNumber = New System.Windows.Forms.TextBox()
        Me.txtNotes = New System.Windows.Forms.TextBox()
        Me.lblCustomer = New System.Windows.Forms.Label()
        Me.lblBoardType = New System.Windows.Forms.Label()
        Me.lblPartNumber = New System.Windows.Forms.Label()
        Me.lblRevisionNumber = New System.Windows.Forms.Label()
        Me.lblNotes = New System.Windows.Forms.Label()
        Me.RadioButton_ID_Order = New System.Windows.Forms.RadioButton()
        Me.GroupBox = New System.Windows.Forms.GroupBox()
        Me.RadioButton_StructType_Order = New System.Windows.Forms.RadioButton()
        Me.GroupBox.SuspendLayout()
        Me.SuspendLayout()
        '
        'btnOk
        '
        resources.ApplyResources(Me.btnOk, "btnOk")
        Me.btnOk.Name = "btnOk"
        Me.btnOk.UseVisualStyleBackColor = True
        '
        'btnCancel
        '
        resources.ApplyResources(Me.btnCancel, "btnCancel")
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.UseVisualStyleBackColor = True
        '
        'txtCustomer
        '
        resources.ApplyResources(Me.txtCustomer, "txtCustomer")
        Me.txtCustomer.Name = "txtCustomer"
        '
        'txtBoardType
        '
        resources.ApplyResources(Me.txtBoardType, "txtBoardType")
        Me.txtBoardType.Name = "txtBoardType"
        '
        'txtPartNumber
        '
        resources.ApplyResources(Me.txtPartNumber, "txtPartNumber")
        Me.txtPartNumber.Name = "txtPartNumber"
        '
        'txtRevisionNumber
        '
        resources.ApplyResources(Me.txtRevisionNumber, "txtRevisionNumber")
        Me.txtRevisionNumber.Name = "txtRevisionNumber"
        '
        'txtNotes
        '
        resources.ApplyResources(Me.txtNotes, "txtNotes")
        Me.txtNotes.Name = "txtNotes"
        '
        'lblCustomer
        '
        resources.ApplyResources(Me.lblCustomer, "lblCustomer")
        Me.lblCustomer.Name = "lblCustomer"
        '
        'lblBoardType
        '
        resources.ApplyResources(Me.lblBoardType, "lblBoardType")
        Me.lblBoardType.Name = "lblBoardType"
        '
        'lblPartNumber
        '
        resources.ApplyResources(Me.lblPartNumber, "lblPartNumber")
        Me.lblPartNumber.Name = "lblPartNumber"
        '
        'lblRevisionNumber
        '
        resources.ApplyResources(Me.lblRevisionNumber, "lblRevisionNumber")
        Me.lblRevisionNumber.Name = "lblRevisionNumber"
        '
        'lblNotes
        '
        resources.ApplyResources(Me.lblNotes, "lblNotes")
        Me.lblNotes.Name = "lblNotes"
        '
        'RadioButton_ID_Order
        '
        resources.ApplyResources(Me.RadioButton_ID_Order, "RadioButton_ID_Order")
        Me.RadioButton_ID_Order.Checked = True
        Me.RadioButton_ID_Order.Name = "RadioButton_ID_Order"
        Me.RadioButton_ID_Order.TabStop = True
        Me.RadioButton_ID_Order.UseVisualStyleBackColor = True
        '
        'GroupBox
        '
        Me.GroupBox.Controls.Add(Me.RadioButton_StructType_Order)
        Me.GroupBox.Controls.Add(Me.RadioButton_ID_Order)
        resources.ApplyResources(Me.GroupBox, "GroupBox")
        Me.GroupBox.Name = "GroupBox"
        Me.GroupBox.TabStop = False
        '
        'RadioButton_StructType_Order
        '
        resources.ApplyResources(Me.RadioButton_StructType_Order, "RadioButton_StructType_Order")
        Me.RadioButton_StructType_Order.Name = "RadioButton_StructType_Order"
        Me.RadioButton_StructType_Order.UseVisualStyleBackColor = True
        '
        'frmCITS_Export
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox)
        Me.Controls.Add(Me.lblNotes)
        Me.Controls.Add(Me.lblRevisionNumber)
        Me.Controls.Add(Me.lblPartNumber)
        Me.Controls.Add(Me.lblBoardType)
        Me.Controls.Add(Me.lblCustomer)
        Me.Controls.Add(Me.txtNotes)
        Me.Controls.Add(Me.txtRevisionNumber)
        Me.Controls.Add(Me.txtPartNumber)
        Me.Controls.Add(Me.txtBoardType)
        Me.Controls.Add(Me.txtCustomer)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOk)
        Me.Name = "frmCITS_Export"
        Me.GroupBox.ResumeLayout(False)
        Me.GroupBox.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents btnOk As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
    Friend WithEvents txtCustomer As System.Windows.Forms.TextBox
    Friend WithEvents txtBoardType As System.Windows.Forms.TextBox
    Friend WithEvents txtPartNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtRevisionNumber As System.Windows.Forms.TextBox
    Friend WithEvents txtNotes As System.Windows.Forms.TextBox
    Friend WithEvents lblCustomer As System.Windows.Forms.Label
    Friend WithEvents lblBoardType As System.Windows.Forms.Label
    Friend WithEvents lblPartNumber As System.Windows.Forms.Label
    Friend WithEvents lblRevisionNumber As System.Windows.Forms.Label
    Friend WithEvents lblNotes As System.Windows.Forms.Label
    Friend WithEvents RadioButton_ID_Order As System.Windows.Forms.RadioButton
    Friend WithEvents GroupBox As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_StructType_Order As System.Windows.Forms.RadioButton
End Class
