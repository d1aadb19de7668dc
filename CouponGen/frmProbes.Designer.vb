<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmProbes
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
        Me.GroupBox_SingleEnded = New System.Windows.Forms.GroupBox()
        Me.cboSingleEndedProbe = New System.Windows.Forms.ComboBox()
        Me.PictureBox_SE_2Pin = New System.Windows.Forms.PictureBox()
        Me.PictureBox_SE_3Pin = New System.Windows.Forms.PictureBox()
        Me.lblSingleEndedNote = New System.Windows.Forms.Label()
        Me.PictureBox_SE_Footprint = New System.Windows.Forms.PictureBox()
        Me.GroupBox_Differential = New System.Windows.Forms.GroupBox()
        Me.cboDifferentialProbe = New System.Windows.Forms.ComboBox()
        Me.PictureBox_Diff_3Pin = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Diff_4Pin = New System.Windows.Forms.PictureBox()
        Me.PictureBox_Diff_Footprint = New System.Windows.Forms.PictureBox()
        Me.GroupBox_Other = New System.Windows.Forms.GroupBox()
        Me.cboOtherProbe = New System.Windows.Forms.ComboBox()
        Me.PictureBox_Other_Footprint = New System.Windows.Forms.PictureBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.GroupBox_SingleEnded.SuspendLayout()
        Me.GroupBox_Differential.SuspendLayout()
        Me.GroupBox_Other.SuspendLayout()
        CType(Me.PictureBox_SE_2Pin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SE_3Pin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_SE_Footprint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Diff_3Pin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Diff_4Pin, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Diff_Footprint, System.ComponentModel.ISupportInitialize).BeginInit()
        CType(Me.PictureBox_Other_Footprint, System.ComponentModel.ISupportInitialize).BeginInit()
        Me.SuspendLayout()
        '
        'GroupBox_SingleEnded
        '
        Me.GroupBox_SingleEnded.Controls.Add(Me.cboSingleEndedProbe)
        Me.GroupBox_SingleEnded.Controls.Add(Me.PictureBox_SE_2Pin)
        Me.GroupBox_SingleEnded.Controls.Add(Me.PictureBox_SE_3Pin)
        Me.GroupBox_SingleEnded.Controls.Add(Me.lblSingleEndedNote)
        Me.GroupBox_SingleEnded.Controls.Add(Me.PictureBox_SE_Footprint)
        Me.GroupBox_SingleEnded.Location = New System.Drawing.Point(12, 12)
        Me.GroupBox_SingleEnded.Size = New System.Drawing.Size(456, 150)
        Me.GroupBox_SingleEnded.Text = "Single-ended probe"
        Me.GroupBox_SingleEnded.Name = "GroupBox_SingleEnded"
        Me.GroupBox_SingleEnded.TabIndex = 0
        '
        'cboSingleEndedProbe
        '
        Me.cboSingleEndedProbe.Location = New System.Drawing.Point(12, 22)
        Me.cboSingleEndedProbe.Size = New System.Drawing.Size(260, 21)
        Me.cboSingleEndedProbe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboSingleEndedProbe.Name = "cboSingleEndedProbe"
        Me.cboSingleEndedProbe.TabIndex = 1
        '
        'PictureBox_SE_2Pin
        '
        Me.PictureBox_SE_2Pin.Location = New System.Drawing.Point(12, 52)
        Me.PictureBox_SE_2Pin.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox_SE_2Pin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SE_2Pin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_SE_2Pin.Name = "PictureBox_SE_2Pin"
        Me.PictureBox_SE_2Pin.TabIndex = 2
        '
        'PictureBox_SE_3Pin
        '
        Me.PictureBox_SE_3Pin.Location = New System.Drawing.Point(82, 52)
        Me.PictureBox_SE_3Pin.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox_SE_3Pin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SE_3Pin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_SE_3Pin.Name = "PictureBox_SE_3Pin"
        Me.PictureBox_SE_3Pin.TabIndex = 3
        '
        'lblSingleEndedNote
        '
        Me.lblSingleEndedNote.Location = New System.Drawing.Point(12, 118)
        Me.lblSingleEndedNote.Size = New System.Drawing.Size(266, 28)
        Me.lblSingleEndedNote.Name = "lblSingleEndedNote"
        Me.lblSingleEndedNote.TabIndex = 4
        '
        'PictureBox_SE_Footprint
        '
        Me.PictureBox_SE_Footprint.Location = New System.Drawing.Point(284, 18)
        Me.PictureBox_SE_Footprint.Size = New System.Drawing.Size(160, 120)
        Me.PictureBox_SE_Footprint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_SE_Footprint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_SE_Footprint.Name = "PictureBox_SE_Footprint"
        Me.PictureBox_SE_Footprint.TabIndex = 5
        '
        'GroupBox_Differential
        '
        Me.GroupBox_Differential.Controls.Add(Me.cboDifferentialProbe)
        Me.GroupBox_Differential.Controls.Add(Me.PictureBox_Diff_3Pin)
        Me.GroupBox_Differential.Controls.Add(Me.PictureBox_Diff_4Pin)
        Me.GroupBox_Differential.Controls.Add(Me.PictureBox_Diff_Footprint)
        Me.GroupBox_Differential.Location = New System.Drawing.Point(12, 168)
        Me.GroupBox_Differential.Size = New System.Drawing.Size(456, 150)
        Me.GroupBox_Differential.Text = "Differential probe"
        Me.GroupBox_Differential.Name = "GroupBox_Differential"
        Me.GroupBox_Differential.TabIndex = 6
        '
        'cboDifferentialProbe
        '
        Me.cboDifferentialProbe.Location = New System.Drawing.Point(12, 22)
        Me.cboDifferentialProbe.Size = New System.Drawing.Size(260, 21)
        Me.cboDifferentialProbe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboDifferentialProbe.Name = "cboDifferentialProbe"
        Me.cboDifferentialProbe.TabIndex = 7
        '
        'PictureBox_Diff_3Pin
        '
        Me.PictureBox_Diff_3Pin.Location = New System.Drawing.Point(12, 52)
        Me.PictureBox_Diff_3Pin.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox_Diff_3Pin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Diff_3Pin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Diff_3Pin.Name = "PictureBox_Diff_3Pin"
        Me.PictureBox_Diff_3Pin.TabIndex = 8
        '
        'PictureBox_Diff_4Pin
        '
        Me.PictureBox_Diff_4Pin.Location = New System.Drawing.Point(82, 52)
        Me.PictureBox_Diff_4Pin.Size = New System.Drawing.Size(64, 64)
        Me.PictureBox_Diff_4Pin.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Diff_4Pin.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Diff_4Pin.Name = "PictureBox_Diff_4Pin"
        Me.PictureBox_Diff_4Pin.TabIndex = 9
        '
        'PictureBox_Diff_Footprint
        '
        Me.PictureBox_Diff_Footprint.Location = New System.Drawing.Point(284, 18)
        Me.PictureBox_Diff_Footprint.Size = New System.Drawing.Size(160, 120)
        Me.PictureBox_Diff_Footprint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Diff_Footprint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Diff_Footprint.Name = "PictureBox_Diff_Footprint"
        Me.PictureBox_Diff_Footprint.TabIndex = 10
        '
        'GroupBox_Other
        '
        Me.GroupBox_Other.Controls.Add(Me.cboOtherProbe)
        Me.GroupBox_Other.Controls.Add(Me.PictureBox_Other_Footprint)
        Me.GroupBox_Other.Location = New System.Drawing.Point(12, 324)
        Me.GroupBox_Other.Size = New System.Drawing.Size(456, 150)
        Me.GroupBox_Other.Text = "Other probe"
        Me.GroupBox_Other.Name = "GroupBox_Other"
        Me.GroupBox_Other.TabIndex = 11
        '
        'cboOtherProbe
        '
        Me.cboOtherProbe.Location = New System.Drawing.Point(12, 22)
        Me.cboOtherProbe.Size = New System.Drawing.Size(260, 21)
        Me.cboOtherProbe.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cboOtherProbe.Name = "cboOtherProbe"
        Me.cboOtherProbe.TabIndex = 12
        '
        'PictureBox_Other_Footprint
        '
        Me.PictureBox_Other_Footprint.Location = New System.Drawing.Point(284, 18)
        Me.PictureBox_Other_Footprint.Size = New System.Drawing.Size(160, 120)
        Me.PictureBox_Other_Footprint.SizeMode = System.Windows.Forms.PictureBoxSizeMode.Zoom
        Me.PictureBox_Other_Footprint.BorderStyle = System.Windows.Forms.BorderStyle.FixedSingle
        Me.PictureBox_Other_Footprint.Name = "PictureBox_Other_Footprint"
        Me.PictureBox_Other_Footprint.TabIndex = 13
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(312, 484)
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.Text = "OK"
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 14
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(393, 484)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 15
        '
        'frmProbes
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(480, 521)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.GroupBox_Other)
        Me.Controls.Add(Me.GroupBox_Differential)
        Me.Controls.Add(Me.GroupBox_SingleEnded)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmProbes"
        Me.ShowInTaskbar = False
        Me.Text = "Define Probes"
        CType(Me.PictureBox_SE_2Pin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SE_3Pin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_SE_Footprint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Diff_3Pin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Diff_4Pin, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Diff_Footprint, System.ComponentModel.ISupportInitialize).EndInit()
        CType(Me.PictureBox_Other_Footprint, System.ComponentModel.ISupportInitialize).EndInit()
        Me.GroupBox_SingleEnded.ResumeLayout(False)
        Me.GroupBox_Differential.ResumeLayout(False)
        Me.GroupBox_Other.ResumeLayout(False)
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents GroupBox_SingleEnded As System.Windows.Forms.GroupBox
    Friend WithEvents cboSingleEndedProbe As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox_SE_2Pin As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_SE_3Pin As System.Windows.Forms.PictureBox
    Friend WithEvents lblSingleEndedNote As System.Windows.Forms.Label
    Friend WithEvents PictureBox_SE_Footprint As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_Differential As System.Windows.Forms.GroupBox
    Friend WithEvents cboDifferentialProbe As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox_Diff_3Pin As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Diff_4Pin As System.Windows.Forms.PictureBox
    Friend WithEvents PictureBox_Diff_Footprint As System.Windows.Forms.PictureBox
    Friend WithEvents GroupBox_Other As System.Windows.Forms.GroupBox
    Friend WithEvents cboOtherProbe As System.Windows.Forms.ComboBox
    Friend WithEvents PictureBox_Other_Footprint As System.Windows.Forms.PictureBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
