<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmEditImpedanceStructure_Params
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
        Me.lblStructureName = New System.Windows.Forms.Label()
        Me.lblZoZDiff = New System.Windows.Forms.Label()
        Me.txtZoZDiff = New System.Windows.Forms.TextBox()
        Me.lblTargetTolerance = New System.Windows.Forms.Label()
        Me.txtTargetTolerance = New System.Windows.Forms.TextBox()
        Me.lblW1 = New System.Windows.Forms.Label()
        Me.txtW1 = New System.Windows.Forms.TextBox()
        Me.lblS1 = New System.Windows.Forms.Label()
        Me.txtS1 = New System.Windows.Forms.TextBox()
        Me.lblG1 = New System.Windows.Forms.Label()
        Me.txtG1 = New System.Windows.Forms.TextBox()
        Me.lblD1 = New System.Windows.Forms.Label()
        Me.txtD1 = New System.Windows.Forms.TextBox()
        Me.lblO1 = New System.Windows.Forms.Label()
        Me.txtO1 = New System.Windows.Forms.TextBox()
        Me.lbl_RefPlaneUpper = New System.Windows.Forms.Label()
        Me.cbo_RefPlaneUpper = New System.Windows.Forms.ComboBox()
        Me.lbl_RefPlaneLower = New System.Windows.Forms.Label()
        Me.cbo_RefPlaneLower = New System.Windows.Forms.ComboBox()
        Me.btnOK = New System.Windows.Forms.Button()
        Me.btnCancel = New System.Windows.Forms.Button()
        Me.SuspendLayout()
        '
        'lblStructureName
        '
        Me.lblStructureName.Location = New System.Drawing.Point(12, 12)
        Me.lblStructureName.Size = New System.Drawing.Size(296, 20)
        Me.lblStructureName.Font = New System.Drawing.Font("Arial", 9.75!, System.Drawing.FontStyle.Bold, System.Drawing.GraphicsUnit.Point, CType(0, Byte))
        Me.lblStructureName.Name = "lblStructureName"
        Me.lblStructureName.TabIndex = 0
        '
        'lblZoZDiff
        '
        Me.lblZoZDiff.Location = New System.Drawing.Point(12, 45)
        Me.lblZoZDiff.Size = New System.Drawing.Size(190, 18)
        Me.lblZoZDiff.Name = "lblZoZDiff"
        Me.lblZoZDiff.TabIndex = 1
        '
        'txtZoZDiff
        '
        Me.txtZoZDiff.Location = New System.Drawing.Point(208, 42)
        Me.txtZoZDiff.Size = New System.Drawing.Size(100, 20)
        Me.txtZoZDiff.Name = "txtZoZDiff"
        Me.txtZoZDiff.TabIndex = 2
        '
        'lblTargetTolerance
        '
        Me.lblTargetTolerance.Location = New System.Drawing.Point(12, 73)
        Me.lblTargetTolerance.Size = New System.Drawing.Size(190, 18)
        Me.lblTargetTolerance.Name = "lblTargetTolerance"
        Me.lblTargetTolerance.TabIndex = 3
        '
        'txtTargetTolerance
        '
        Me.txtTargetTolerance.Location = New System.Drawing.Point(208, 70)
        Me.txtTargetTolerance.Size = New System.Drawing.Size(100, 20)
        Me.txtTargetTolerance.Name = "txtTargetTolerance"
        Me.txtTargetTolerance.TabIndex = 4
        '
        'lblW1
        '
        Me.lblW1.Location = New System.Drawing.Point(12, 101)
        Me.lblW1.Size = New System.Drawing.Size(190, 18)
        Me.lblW1.Name = "lblW1"
        Me.lblW1.TabIndex = 5
        '
        'txtW1
        '
        Me.txtW1.Location = New System.Drawing.Point(208, 98)
        Me.txtW1.Size = New System.Drawing.Size(100, 20)
        Me.txtW1.Name = "txtW1"
        Me.txtW1.TabIndex = 6
        '
        'lblS1
        '
        Me.lblS1.Location = New System.Drawing.Point(12, 129)
        Me.lblS1.Size = New System.Drawing.Size(190, 18)
        Me.lblS1.Name = "lblS1"
        Me.lblS1.TabIndex = 7
        '
        'txtS1
        '
        Me.txtS1.Location = New System.Drawing.Point(208, 126)
        Me.txtS1.Size = New System.Drawing.Size(100, 20)
        Me.txtS1.Name = "txtS1"
        Me.txtS1.TabIndex = 8
        '
        'lblG1
        '
        Me.lblG1.Location = New System.Drawing.Point(12, 157)
        Me.lblG1.Size = New System.Drawing.Size(190, 18)
        Me.lblG1.Name = "lblG1"
        Me.lblG1.TabIndex = 9
        '
        'txtG1
        '
        Me.txtG1.Location = New System.Drawing.Point(208, 154)
        Me.txtG1.Size = New System.Drawing.Size(100, 20)
        Me.txtG1.Name = "txtG1"
        Me.txtG1.TabIndex = 10
        '
        'lblD1
        '
        Me.lblD1.Location = New System.Drawing.Point(12, 185)
        Me.lblD1.Size = New System.Drawing.Size(190, 18)
        Me.lblD1.Name = "lblD1"
        Me.lblD1.TabIndex = 11
        '
        'txtD1
        '
        Me.txtD1.Location = New System.Drawing.Point(208, 182)
        Me.txtD1.Size = New System.Drawing.Size(100, 20)
        Me.txtD1.Name = "txtD1"
        Me.txtD1.TabIndex = 12
        '
        'lblO1
        '
        Me.lblO1.Location = New System.Drawing.Point(12, 213)
        Me.lblO1.Size = New System.Drawing.Size(190, 18)
        Me.lblO1.Name = "lblO1"
        Me.lblO1.TabIndex = 13
        '
        'txtO1
        '
        Me.txtO1.Location = New System.Drawing.Point(208, 210)
        Me.txtO1.Size = New System.Drawing.Size(100, 20)
        Me.txtO1.Name = "txtO1"
        Me.txtO1.TabIndex = 14
        '
        'lbl_RefPlaneUpper
        '
        Me.lbl_RefPlaneUpper.Location = New System.Drawing.Point(12, 241)
        Me.lbl_RefPlaneUpper.Size = New System.Drawing.Size(190, 18)
        Me.lbl_RefPlaneUpper.Name = "lbl_RefPlaneUpper"
        Me.lbl_RefPlaneUpper.TabIndex = 15
        '
        'cbo_RefPlaneUpper
        '
        Me.cbo_RefPlaneUpper.Location = New System.Drawing.Point(208, 238)
        Me.cbo_RefPlaneUpper.Size = New System.Drawing.Size(100, 20)
        Me.cbo_RefPlaneUpper.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_RefPlaneUpper.Name = "cbo_RefPlaneUpper"
        Me.cbo_RefPlaneUpper.TabIndex = 16
        '
        'lbl_RefPlaneLower
        '
        Me.lbl_RefPlaneLower.Location = New System.Drawing.Point(12, 269)
        Me.lbl_RefPlaneLower.Size = New System.Drawing.Size(190, 18)
        Me.lbl_RefPlaneLower.Name = "lbl_RefPlaneLower"
        Me.lbl_RefPlaneLower.TabIndex = 17
        '
        'cbo_RefPlaneLower
        '
        Me.cbo_RefPlaneLower.Location = New System.Drawing.Point(208, 266)
        Me.cbo_RefPlaneLower.Size = New System.Drawing.Size(100, 20)
        Me.cbo_RefPlaneLower.DropDownStyle = System.Windows.Forms.ComboBoxStyle.DropDownList
        Me.cbo_RefPlaneLower.Name = "cbo_RefPlaneLower"
        Me.cbo_RefPlaneLower.TabIndex = 18
        '
        'btnOK
        '
        Me.btnOK.Location = New System.Drawing.Point(152, 302)
        Me.btnOK.Size = New System.Drawing.Size(75, 25)
        Me.btnOK.Text = "OK"
        Me.btnOK.Name = "btnOK"
        Me.btnOK.TabIndex = 19
        '
        'btnCancel
        '
        Me.btnCancel.Location = New System.Drawing.Point(233, 302)
        Me.btnCancel.Size = New System.Drawing.Size(75, 25)
        Me.btnCancel.Text = "Cancel"
        Me.btnCancel.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.btnCancel.Name = "btnCancel"
        Me.btnCancel.TabIndex = 20
        '
        'frmEditImpedanceStructure_Params
        '
        Me.AutoScaleDimensions = New System.Drawing.SizeF(6.0!, 13.0!)
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.ClientSize = New System.Drawing.Size(320, 339)
        Me.Controls.Add(Me.btnCancel)
        Me.Controls.Add(Me.btnOK)
        Me.Controls.Add(Me.cbo_RefPlaneLower)
        Me.Controls.Add(Me.lbl_RefPlaneLower)
        Me.Controls.Add(Me.cbo_RefPlaneUpper)
        Me.Controls.Add(Me.lbl_RefPlaneUpper)
        Me.Controls.Add(Me.txtO1)
        Me.Controls.Add(Me.lblO1)
        Me.Controls.Add(Me.txtD1)
        Me.Controls.Add(Me.lblD1)
        Me.Controls.Add(Me.txtG1)
        Me.Controls.Add(Me.lblG1)
        Me.Controls.Add(Me.txtS1)
        Me.Controls.Add(Me.lblS1)
        Me.Controls.Add(Me.txtW1)
        Me.Controls.Add(Me.lblW1)
        Me.Controls.Add(Me.txtTargetTolerance)
        Me.Controls.Add(Me.lblTargetTolerance)
        Me.Controls.Add(Me.txtZoZDiff)
        Me.Controls.Add(Me.lblZoZDiff)
        Me.Controls.Add(Me.lblStructureName)
        Me.AcceptButton = Me.btnOK
        Me.CancelButton = Me.btnCancel
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmEditImpedanceStructure_Params"
        Me.ShowInTaskbar = False
        Me.Text = "Edit structure parameters"
        Me.ResumeLayout(False)

    End Sub

    Friend WithEvents lblStructureName As System.Windows.Forms.Label
    Friend WithEvents lblZoZDiff As System.Windows.Forms.Label
    Friend WithEvents txtZoZDiff As System.Windows.Forms.TextBox
    Friend WithEvents lblTargetTolerance As System.Windows.Forms.Label
    Friend WithEvents txtTargetTolerance As System.Windows.Forms.TextBox
    Friend WithEvents lblW1 As System.Windows.Forms.Label
    Friend WithEvents txtW1 As System.Windows.Forms.TextBox
    Friend WithEvents lblS1 As System.Windows.Forms.Label
    Friend WithEvents txtS1 As System.Windows.Forms.TextBox
    Friend WithEvents lblG1 As System.Windows.Forms.Label
    Friend WithEvents txtG1 As System.Windows.Forms.TextBox
    Friend WithEvents lblD1 As System.Windows.Forms.Label
    Friend WithEvents txtD1 As System.Windows.Forms.TextBox
    Friend WithEvents lblO1 As System.Windows.Forms.Label
    Friend WithEvents txtO1 As System.Windows.Forms.TextBox
    Friend WithEvents lbl_RefPlaneUpper As System.Windows.Forms.Label
    Friend WithEvents cbo_RefPlaneUpper As System.Windows.Forms.ComboBox
    Friend WithEvents lbl_RefPlaneLower As System.Windows.Forms.Label
    Friend WithEvents cbo_RefPlaneLower As System.Windows.Forms.ComboBox
    Friend WithEvents btnOK As System.Windows.Forms.Button
    Friend WithEvents btnCancel As System.Windows.Forms.Button
End Class
