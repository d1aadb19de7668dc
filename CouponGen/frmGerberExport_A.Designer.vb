<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGerberExport_A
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
        Dim resources As System.ComponentModel.ComponentResourceManager = New System.ComponentModel.ComponentResourceManager(GetType(frmGerberExport_A))
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.txtBaseFilename = New System.Windows.Forms.TextBox()
        Me.txtDirectoryPath = New System.Windows.Forms.TextBox()
        Me.btnBrowseDirectory = New System.Windows.Forms.Button()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles = New System.Windows.Forms.CheckBox()
        Me.chkAddDrillFile = New System.Windows.Forms.CheckBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.txtLayerFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtSoldermask_TopFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtSoldermask_BottomFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtCouponOutlineFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtDrillFileSuffix = New System.Windows.Forms.TextBox()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.txtGerberFileExtension = New System.Windows.Forms.TextBox()
        Me.lblSoldermask_Pad_Oversize = New System.Windows.Forms.Label()
        Me.txtSoldermask_Coverlay_Pad_Oversize = New System.Windows.Forms.TextBox()
        Me.lblSoldermask_Pad_Oversize_Units = New System.Windows.Forms.Label()
        Me.chkSuppressRedundantInnerLayerPads = New System.Windows.Forms.CheckBox()
        Me.RadioButton_AddCoverlayLayerFiles = New System.Windows.Forms.RadioButton()
        Me.RadioButton_AddSoldermaskLayerFiles = New System.Windows.Forms.RadioButton()
        Me.GroupBox2 = New System.Windows.Forms.GroupBox()
        Me.lblIdent_TopFileSuffix = New System.Windows.Forms.Label()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Ident_BottomFileSuffix = New System.Windows.Forms.Label()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.txtIdent_TopFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtCoverlay_TopFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtIdent_BottomFileSuffix = New System.Windows.Forms.TextBox()
        Me.txtCoverlay_BottomFileSuffix = New System.Windows.Forms.TextBox()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.GroupBox4 = New System.Windows.Forms.GroupBox()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.btnEditPlaneLayers = New System.Windows.Forms.Button()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox2.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.GroupBox4.SuspendLayout()
        Me.GroupBox1.SuspendLayout()
        Me.SuspendLayout()
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'txtBaseFilename
        '
        resources.ApplyResources(Me.txtBaseFilename, "txtBaseFilename")
        Me.txtBaseFilename.Name = "txtBaseFilename"
        '
        'txtDirectoryPath
        '
        resources.ApplyResources(Me.txtDirectoryPath, "txtDirectoryPath")
        Me.txtDirectoryPath.Name = "txtDirectoryPath"
        '
        'btnBrowseDirectory
        '
        resources.ApplyResources(Me.btnBrowseDirectory, "btnBrowseDirectory")
        Me.btnBrowseDirectory.Name = "btnBrowseDirectory"
        Me.btnBrowseDirectory.UseVisualStyleBackColor = True
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'chkIncludeSoldermaskOrCoverlay_LayerFiles
        '
        resources.ApplyResources(Me.chkIncludeSoldermaskOrCoverlay_LayerFiles, "chkIncludeSoldermaskOrCoverlay_LayerFiles")
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = True
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.Name = "chkIncludeSoldermaskOrCoverlay_LayerFiles"
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.UseVisualStyleBackColor = True
        '
        'chkAddDrillFile
        '
        resources.ApplyResources(Me.chkAddDrillFile, "chkAddDrillFile")
        Me.chkAddDrillFile.Name = "chkAddDrillFile"
        Me.chkAddDrillFile.UseVisualStyleBackColor = True
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'txtLayerFileSuffix
        '
        resources.ApplyResources(Me.txtLayerFileSuffix, "txtLayerFileSuffix")
        Me.txtLayerFileSuffix.Name = "txtLayerFileSuffix"
        '
        'txtSoldermask_TopFileSuffix
        '
        resources.ApplyResources(Me.txtSoldermask_TopFileSuffix, "txtSoldermask_TopFileSuffix")
        Me.txtSoldermask_TopFileSuffix.Name = "txtSoldermask_TopFileSuffix"
        '
        'txtSoldermask_BottomFileSuffix
        '
        resources.ApplyResources(Me.txtSoldermask_BottomFileSuffix, "txtSoldermask_BottomFileSuffix")
        Me.txtSoldermask_BottomFileSuffix.Name = "txtSoldermask_BottomFileSuffix"
        '
        'txtCouponOutlineFileSuffix
        '
        resources.ApplyResources(Me.txtCouponOutlineFileSuffix, "txtCouponOutlineFileSuffix")
        Me.txtCouponOutlineFileSuffix.Name = "txtCouponOutlineFileSuffix"
        '
        'txtDrillFileSuffix
        '
        resources.ApplyResources(Me.txtDrillFileSuffix, "txtDrillFileSuffix")
        Me.txtDrillFileSuffix.Name = "txtDrillFileSuffix"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'txtGerberFileExtension
        '
        resources.ApplyResources(Me.txtGerberFileExtension, "txtGerberFileExtension")
        Me.txtGerberFileExtension.Name = "txtGerberFileExtension"
        '
        'lblSoldermask_Pad_Oversize
        '
        resources.ApplyResources(Me.lblSoldermask_Pad_Oversize, "lblSoldermask_Pad_Oversize")
        Me.lblSoldermask_Pad_Oversize.Name = "lblSoldermask_Pad_Oversize"
        '
        'txtSoldermask_Coverlay_Pad_Oversize
        '
        resources.ApplyResources(Me.txtSoldermask_Coverlay_Pad_Oversize, "txtSoldermask_Coverlay_Pad_Oversize")
        Me.txtSoldermask_Coverlay_Pad_Oversize.Name = "txtSoldermask_Coverlay_Pad_Oversize"
        '
        'lblSoldermask_Pad_Oversize_Units
        '
        resources.ApplyResources(Me.lblSoldermask_Pad_Oversize_Units, "lblSoldermask_Pad_Oversize_Units")
        Me.lblSoldermask_Pad_Oversize_Units.Name = "lblSoldermask_Pad_Oversize_Units"
        '
        'chkSuppressRedundantInnerLayerPads
        '
        resources.ApplyResources(Me.chkSuppressRedundantInnerLayerPads, "chkSuppressRedundantInnerLayerPads")
        Me.chkSuppressRedundantInnerLayerPads.Name = "chkSuppressRedundantInnerLayerPads"
        Me.chkSuppressRedundantInnerLayerPads.UseVisualStyleBackColor = True
        '
        'RadioButton_AddCoverlayLayerFiles
        '
        resources.ApplyResources(Me.RadioButton_AddCoverlayLayerFiles, "RadioButton_AddCoverlayLayerFiles")
        Me.RadioButton_AddCoverlayLayerFiles.Name = "RadioButton_AddCoverlayLayerFiles"
        Me.RadioButton_AddCoverlayLayerFiles.UseVisualStyleBackColor = True
        '
        'RadioButton_AddSoldermaskLayerFiles
        '
        resources.ApplyResources(Me.RadioButton_AddSoldermaskLayerFiles, "RadioButton_AddSoldermaskLayerFiles")
        Me.RadioButton_AddSoldermaskLayerFiles.Checked = True
        Me.RadioButton_AddSoldermaskLayerFiles.Name = "RadioButton_AddSoldermaskLayerFiles"
        Me.RadioButton_AddSoldermaskLayerFiles.TabStop = True
        Me.RadioButton_AddSoldermaskLayerFiles.UseVisualStyleBackColor = True
        '
        'GroupBox2
        '
        Me.GroupBox2.Controls.Add(Me.txtLayerFileSuffix)
        Me.GroupBox2.Controls.Add(Me.Label3)
        Me.GroupBox2.Controls.Add(Me.txtGerberFileExtension)
        Me.GroupBox2.Controls.Add(Me.txtDrillFileSuffix)
        Me.GroupBox2.Controls.Add(Me.txtCouponOutlineFileSuffix)
        Me.GroupBox2.Controls.Add(Me.lblIdent_TopFileSuffix)
        Me.GroupBox2.Controls.Add(Me.Label10)
        Me.GroupBox2.Controls.Add(Me.Label6)
        Me.GroupBox2.Controls.Add(Me.Label4)
        Me.GroupBox2.Controls.Add(Me.Label7)
        Me.GroupBox2.Controls.Add(Me.Label8)
        Me.GroupBox2.Controls.Add(Me.Ident_BottomFileSuffix)
        Me.GroupBox2.Controls.Add(Me.Label9)
        Me.GroupBox2.Controls.Add(Me.txtSoldermask_TopFileSuffix)
        Me.GroupBox2.Controls.Add(Me.Label5)
        Me.GroupBox2.Controls.Add(Me.txtSoldermask_BottomFileSuffix)
        Me.GroupBox2.Controls.Add(Me.txtIdent_TopFileSuffix)
        Me.GroupBox2.Controls.Add(Me.txtCoverlay_TopFileSuffix)
        Me.GroupBox2.Controls.Add(Me.txtIdent_BottomFileSuffix)
        Me.GroupBox2.Controls.Add(Me.txtCoverlay_BottomFileSuffix)
        resources.ApplyResources(Me.GroupBox2, "GroupBox2")
        Me.GroupBox2.Name = "GroupBox2"
        Me.GroupBox2.TabStop = False
        '
        'lblIdent_TopFileSuffix
        '
        resources.ApplyResources(Me.lblIdent_TopFileSuffix, "lblIdent_TopFileSuffix")
        Me.lblIdent_TopFileSuffix.Name = "lblIdent_TopFileSuffix"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Ident_BottomFileSuffix
        '
        resources.ApplyResources(Me.Ident_BottomFileSuffix, "Ident_BottomFileSuffix")
        Me.Ident_BottomFileSuffix.Name = "Ident_BottomFileSuffix"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'txtIdent_TopFileSuffix
        '
        resources.ApplyResources(Me.txtIdent_TopFileSuffix, "txtIdent_TopFileSuffix")
        Me.txtIdent_TopFileSuffix.Name = "txtIdent_TopFileSuffix"
        '
        'txtCoverlay_TopFileSuffix
        '
        resources.ApplyResources(Me.txtCoverlay_TopFileSuffix, "txtCoverlay_TopFileSuffix")
        Me.txtCoverlay_TopFileSuffix.Name = "txtCoverlay_TopFileSuffix"
        '
        'txtIdent_BottomFileSuffix
        '
        resources.ApplyResources(Me.txtIdent_BottomFileSuffix, "txtIdent_BottomFileSuffix")
        Me.txtIdent_BottomFileSuffix.Name = "txtIdent_BottomFileSuffix"
        '
        'txtCoverlay_BottomFileSuffix
        '
        resources.ApplyResources(Me.txtCoverlay_BottomFileSuffix, "txtCoverlay_BottomFileSuffix")
        Me.txtCoverlay_BottomFileSuffix.Name = "txtCoverlay_BottomFileSuffix"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label1)
        Me.GroupBox3.Controls.Add(Me.txtBaseFilename)
        Me.GroupBox3.Controls.Add(Me.txtDirectoryPath)
        Me.GroupBox3.Controls.Add(Me.btnBrowseDirectory)
        Me.GroupBox3.Controls.Add(Me.Label2)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'GroupBox4
        '
        Me.GroupBox4.Controls.Add(Me.btnEditPlaneLayers)
        Me.GroupBox4.Controls.Add(Me.RadioButton_AddCoverlayLayerFiles)
        Me.GroupBox4.Controls.Add(Me.RadioButton_AddSoldermaskLayerFiles)
        Me.GroupBox4.Controls.Add(Me.chkIncludeSoldermaskOrCoverlay_LayerFiles)
        Me.GroupBox4.Controls.Add(Me.txtSoldermask_Coverlay_Pad_Oversize)
        Me.GroupBox4.Controls.Add(Me.lblSoldermask_Pad_Oversize_Units)
        Me.GroupBox4.Controls.Add(Me.lblSoldermask_Pad_Oversize)
        resources.ApplyResources(Me.GroupBox4, "GroupBox4")
        Me.GroupBox4.Name = "GroupBox4"
        Me.GroupBox4.TabStop = False
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.chkAddDrillFile)
        Me.GroupBox1.Controls.Add(Me.chkSuppressRedundantInnerLayerPads)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'btnEditPlaneLayers
        '
        resources.ApplyResources(Me.btnEditPlaneLayers, "btnEditPlaneLayers")
        Me.btnEditPlaneLayers.Name = "btnEditPlaneLayers"
        Me.btnEditPlaneLayers.UseVisualStyleBackColor = True
        '
        'frmGerberExport_A
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox1)
        Me.Controls.Add(Me.GroupBox4)
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.GroupBox2)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.MaximizeBox = False
        Me.MinimizeBox = False
        Me.Name = "frmGerberExport_A"
        Me.ShowInTaskbar = False
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox2.ResumeLayout(False)
        Me.GroupBox2.PerformLayout()
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.GroupBox4.ResumeLayout(False)
        Me.GroupBox4.PerformLayout()
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.ResumeLayout(False)

    End Sub
    Friend WithEvents TableLayoutPanel1 As System.Windows.Forms.TableLayoutPanel
    Friend WithEvents OK_Button As System.Windows.Forms.Button
    Friend WithEvents Cancel_Button As System.Windows.Forms.Button
    Friend WithEvents txtBaseFilename As System.Windows.Forms.TextBox
    Friend WithEvents txtDirectoryPath As System.Windows.Forms.TextBox
    Friend WithEvents btnBrowseDirectory As System.Windows.Forms.Button
    Friend WithEvents Label1 As System.Windows.Forms.Label
    Friend WithEvents Label2 As System.Windows.Forms.Label
    Friend WithEvents chkIncludeSoldermaskOrCoverlay_LayerFiles As System.Windows.Forms.CheckBox
    Friend WithEvents chkAddDrillFile As System.Windows.Forms.CheckBox
    Friend WithEvents Label3 As System.Windows.Forms.Label
    Friend WithEvents Label4 As System.Windows.Forms.Label
    Friend WithEvents Label5 As System.Windows.Forms.Label
    Friend WithEvents Label6 As System.Windows.Forms.Label
    Friend WithEvents Label7 As System.Windows.Forms.Label
    Friend WithEvents txtLayerFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtSoldermask_TopFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtSoldermask_BottomFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtCouponOutlineFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtDrillFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents Label8 As System.Windows.Forms.Label
    Friend WithEvents txtGerberFileExtension As System.Windows.Forms.TextBox
    Friend WithEvents lblSoldermask_Pad_Oversize As System.Windows.Forms.Label
    Friend WithEvents txtSoldermask_Coverlay_Pad_Oversize As System.Windows.Forms.TextBox
    Friend WithEvents lblSoldermask_Pad_Oversize_Units As System.Windows.Forms.Label
    Friend WithEvents chkSuppressRedundantInnerLayerPads As System.Windows.Forms.CheckBox
    Friend WithEvents GroupBox2 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox3 As System.Windows.Forms.GroupBox
    Friend WithEvents GroupBox4 As System.Windows.Forms.GroupBox
    Friend WithEvents RadioButton_AddCoverlayLayerFiles As System.Windows.Forms.RadioButton
    Friend WithEvents RadioButton_AddSoldermaskLayerFiles As System.Windows.Forms.RadioButton
    Friend WithEvents Label10 As System.Windows.Forms.Label
    Friend WithEvents Label9 As System.Windows.Forms.Label
    Friend WithEvents txtCoverlay_TopFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtCoverlay_BottomFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents GroupBox1 As System.Windows.Forms.GroupBox
    Friend WithEvents lblIdent_TopFileSuffix As System.Windows.Forms.Label
    Friend WithEvents Ident_BottomFileSuffix As System.Windows.Forms.Label
    Friend WithEvents txtIdent_TopFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents txtIdent_BottomFileSuffix As System.Windows.Forms.TextBox
    Friend WithEvents btnEditPlaneLayers As System.Windows.Forms.Button
End Class
