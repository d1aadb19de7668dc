<Global.Microsoft.VisualBasic.CompilerServices.DesignerGenerated()> _
Partial Class frmGerberExport_B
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
        Dim resources As ComponentModel.ComponentResourceManager = New ComponentModel.ComponentResourceManager(GetType(frmGerberExport_B))
        Me.txtGerberExport_B_TopLayer = New System.Windows.Forms.TextBox()
        Me.Label3 = New System.Windows.Forms.Label()
        Me.GroupBox1 = New System.Windows.Forms.GroupBox()
        Me.txtGerberExport_B_DrillFile = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_CouponOutline = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_CoverlayLower = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_CoverlayUpper = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_SoldermaskLower = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_SoldermaskUpper = New System.Windows.Forms.TextBox()
        Me.Label10 = New System.Windows.Forms.Label()
        Me.Label22 = New System.Windows.Forms.Label()
        Me.Label11 = New System.Windows.Forms.Label()
        Me.Label21 = New System.Windows.Forms.Label()
        Me.Label12 = New System.Windows.Forms.Label()
        Me.Label13 = New System.Windows.Forms.Label()
        Me.txtGerberExport_B_InnerSignalLayer = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_InnerPlaneLayer = New System.Windows.Forms.TextBox()
        Me.Label4 = New System.Windows.Forms.Label()
        Me.txtGerberExport_B_BottomLayer = New System.Windows.Forms.TextBox()
        Me.Label2 = New System.Windows.Forms.Label()
        Me.Label1 = New System.Windows.Forms.Label()
        Me.Label17 = New System.Windows.Forms.Label()
        Me.Label20 = New System.Windows.Forms.Label()
        Me.Label16 = New System.Windows.Forms.Label()
        Me.Label19 = New System.Windows.Forms.Label()
        Me.Label15 = New System.Windows.Forms.Label()
        Me.Label14 = New System.Windows.Forms.Label()
        Me.Label8 = New System.Windows.Forms.Label()
        Me.Label7 = New System.Windows.Forms.Label()
        Me.Label6 = New System.Windows.Forms.Label()
        Me.Label5 = New System.Windows.Forms.Label()
        Me.btnEditPlaneLayers = New System.Windows.Forms.Button()
        Me.chkSuppressRedundantInnerLayerPads = New System.Windows.Forms.CheckBox()
        Me.txtSoldermask_Coverlay_Pad_Oversize = New System.Windows.Forms.TextBox()
        Me.lblSoldermask_Pad_Oversize_Units = New System.Windows.Forms.Label()
        Me.lblSoldermask_Pad_Oversize = New System.Windows.Forms.Label()
        Me.CheckBox_GerberExport_B_UseFileExtension = New System.Windows.Forms.CheckBox()
        Me.txtGerberExport_B_FileExtension = New System.Windows.Forms.TextBox()
        Me.Label9 = New System.Windows.Forms.Label()
        Me.Label18 = New System.Windows.Forms.Label()
        Me.btnBrowseDirectory = New System.Windows.Forms.Button()
        Me.txtDirectoryPath = New System.Windows.Forms.TextBox()
        Me.TableLayoutPanel1 = New System.Windows.Forms.TableLayoutPanel()
        Me.Cancel_Button = New System.Windows.Forms.Button()
        Me.OK_Button = New System.Windows.Forms.Button()
        Me.FolderBrowserDialog1 = New System.Windows.Forms.FolderBrowserDialog()
        Me.GroupBox3 = New System.Windows.Forms.GroupBox()
        Me.Label24 = New System.Windows.Forms.Label()
        Me.Label23 = New System.Windows.Forms.Label()
        Me.RadioButton_AddCoverlayLayerFiles = New System.Windows.Forms.RadioButton()
        Me.RadioButton_AddSoldermaskLayerFiles = New System.Windows.Forms.RadioButton()
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles = New System.Windows.Forms.CheckBox()
        Me.Label25 = New System.Windows.Forms.Label()
        Me.Label26 = New System.Windows.Forms.Label()
        Me.Label27 = New System.Windows.Forms.Label()
        Me.Label28 = New System.Windows.Forms.Label()
        Me.txtGerberExport_B_IdentUpper = New System.Windows.Forms.TextBox()
        Me.txtGerberExport_B_IdentLower = New System.Windows.Forms.TextBox()
        Me.GroupBox1.SuspendLayout()
        Me.TableLayoutPanel1.SuspendLayout()
        Me.GroupBox3.SuspendLayout()
        Me.SuspendLayout()
        '
        'txtGerberExport_B_TopLayer
        '
        resources.ApplyResources(Me.txtGerberExport_B_TopLayer, "txtGerberExport_B_TopLayer")
        Me.txtGerberExport_B_TopLayer.Name = "txtGerberExport_B_TopLayer"
        '
        'Label3
        '
        resources.ApplyResources(Me.Label3, "Label3")
        Me.Label3.Name = "Label3"
        '
        'GroupBox1
        '
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_DrillFile)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_CouponOutline)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_IdentLower)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_IdentUpper)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_CoverlayLower)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_CoverlayUpper)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_SoldermaskLower)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_SoldermaskUpper)
        Me.GroupBox1.Controls.Add(Me.Label28)
        Me.GroupBox1.Controls.Add(Me.Label10)
        Me.GroupBox1.Controls.Add(Me.Label22)
        Me.GroupBox1.Controls.Add(Me.Label27)
        Me.GroupBox1.Controls.Add(Me.Label11)
        Me.GroupBox1.Controls.Add(Me.Label21)
        Me.GroupBox1.Controls.Add(Me.Label12)
        Me.GroupBox1.Controls.Add(Me.Label13)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_InnerSignalLayer)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_InnerPlaneLayer)
        Me.GroupBox1.Controls.Add(Me.Label4)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_BottomLayer)
        Me.GroupBox1.Controls.Add(Me.Label2)
        Me.GroupBox1.Controls.Add(Me.Label1)
        Me.GroupBox1.Controls.Add(Me.txtGerberExport_B_TopLayer)
        Me.GroupBox1.Controls.Add(Me.Label26)
        Me.GroupBox1.Controls.Add(Me.Label17)
        Me.GroupBox1.Controls.Add(Me.Label20)
        Me.GroupBox1.Controls.Add(Me.Label25)
        Me.GroupBox1.Controls.Add(Me.Label16)
        Me.GroupBox1.Controls.Add(Me.Label19)
        Me.GroupBox1.Controls.Add(Me.Label15)
        Me.GroupBox1.Controls.Add(Me.Label14)
        Me.GroupBox1.Controls.Add(Me.Label8)
        Me.GroupBox1.Controls.Add(Me.Label7)
        Me.GroupBox1.Controls.Add(Me.Label6)
        Me.GroupBox1.Controls.Add(Me.Label5)
        Me.GroupBox1.Controls.Add(Me.Label3)
        resources.ApplyResources(Me.GroupBox1, "GroupBox1")
        Me.GroupBox1.Name = "GroupBox1"
        Me.GroupBox1.TabStop = False
        '
        'txtGerberExport_B_DrillFile
        '
        resources.ApplyResources(Me.txtGerberExport_B_DrillFile, "txtGerberExport_B_DrillFile")
        Me.txtGerberExport_B_DrillFile.Name = "txtGerberExport_B_DrillFile"
        '
        'txtGerberExport_B_CouponOutline
        '
        resources.ApplyResources(Me.txtGerberExport_B_CouponOutline, "txtGerberExport_B_CouponOutline")
        Me.txtGerberExport_B_CouponOutline.Name = "txtGerberExport_B_CouponOutline"
        '
        'txtGerberExport_B_CoverlayLower
        '
        resources.ApplyResources(Me.txtGerberExport_B_CoverlayLower, "txtGerberExport_B_CoverlayLower")
        Me.txtGerberExport_B_CoverlayLower.Name = "txtGerberExport_B_CoverlayLower"
        '
        'txtGerberExport_B_CoverlayUpper
        '
        resources.ApplyResources(Me.txtGerberExport_B_CoverlayUpper, "txtGerberExport_B_CoverlayUpper")
        Me.txtGerberExport_B_CoverlayUpper.Name = "txtGerberExport_B_CoverlayUpper"
        '
        'txtGerberExport_B_SoldermaskLower
        '
        resources.ApplyResources(Me.txtGerberExport_B_SoldermaskLower, "txtGerberExport_B_SoldermaskLower")
        Me.txtGerberExport_B_SoldermaskLower.Name = "txtGerberExport_B_SoldermaskLower"
        '
        'txtGerberExport_B_SoldermaskUpper
        '
        resources.ApplyResources(Me.txtGerberExport_B_SoldermaskUpper, "txtGerberExport_B_SoldermaskUpper")
        Me.txtGerberExport_B_SoldermaskUpper.Name = "txtGerberExport_B_SoldermaskUpper"
        '
        'Label10
        '
        resources.ApplyResources(Me.Label10, "Label10")
        Me.Label10.Name = "Label10"
        '
        'Label22
        '
        resources.ApplyResources(Me.Label22, "Label22")
        Me.Label22.Name = "Label22"
        '
        'Label11
        '
        resources.ApplyResources(Me.Label11, "Label11")
        Me.Label11.Name = "Label11"
        '
        'Label21
        '
        resources.ApplyResources(Me.Label21, "Label21")
        Me.Label21.Name = "Label21"
        '
        'Label12
        '
        resources.ApplyResources(Me.Label12, "Label12")
        Me.Label12.Name = "Label12"
        '
        'Label13
        '
        resources.ApplyResources(Me.Label13, "Label13")
        Me.Label13.Name = "Label13"
        '
        'txtGerberExport_B_InnerSignalLayer
        '
        resources.ApplyResources(Me.txtGerberExport_B_InnerSignalLayer, "txtGerberExport_B_InnerSignalLayer")
        Me.txtGerberExport_B_InnerSignalLayer.Name = "txtGerberExport_B_InnerSignalLayer"
        '
        'txtGerberExport_B_InnerPlaneLayer
        '
        resources.ApplyResources(Me.txtGerberExport_B_InnerPlaneLayer, "txtGerberExport_B_InnerPlaneLayer")
        Me.txtGerberExport_B_InnerPlaneLayer.Name = "txtGerberExport_B_InnerPlaneLayer"
        '
        'Label4
        '
        resources.ApplyResources(Me.Label4, "Label4")
        Me.Label4.Name = "Label4"
        '
        'txtGerberExport_B_BottomLayer
        '
        resources.ApplyResources(Me.txtGerberExport_B_BottomLayer, "txtGerberExport_B_BottomLayer")
        Me.txtGerberExport_B_BottomLayer.Name = "txtGerberExport_B_BottomLayer"
        '
        'Label2
        '
        resources.ApplyResources(Me.Label2, "Label2")
        Me.Label2.Name = "Label2"
        '
        'Label1
        '
        resources.ApplyResources(Me.Label1, "Label1")
        Me.Label1.Name = "Label1"
        '
        'Label17
        '
        resources.ApplyResources(Me.Label17, "Label17")
        Me.Label17.Name = "Label17"
        '
        'Label20
        '
        resources.ApplyResources(Me.Label20, "Label20")
        Me.Label20.Name = "Label20"
        '
        'Label16
        '
        resources.ApplyResources(Me.Label16, "Label16")
        Me.Label16.Name = "Label16"
        '
        'Label19
        '
        resources.ApplyResources(Me.Label19, "Label19")
        Me.Label19.Name = "Label19"
        '
        'Label15
        '
        resources.ApplyResources(Me.Label15, "Label15")
        Me.Label15.Name = "Label15"
        '
        'Label14
        '
        resources.ApplyResources(Me.Label14, "Label14")
        Me.Label14.Name = "Label14"
        '
        'Label8
        '
        resources.ApplyResources(Me.Label8, "Label8")
        Me.Label8.Name = "Label8"
        '
        'Label7
        '
        resources.ApplyResources(Me.Label7, "Label7")
        Me.Label7.Name = "Label7"
        '
        'Label6
        '
        resources.ApplyResources(Me.Label6, "Label6")
        Me.Label6.Name = "Label6"
        '
        'Label5
        '
        resources.ApplyResources(Me.Label5, "Label5")
        Me.Label5.Name = "Label5"
        '
        'btnEditPlaneLayers
        '
        resources.ApplyResources(Me.btnEditPlaneLayers, "btnEditPlaneLayers")
        Me.btnEditPlaneLayers.Name = "btnEditPlaneLayers"
        Me.btnEditPlaneLayers.UseVisualStyleBackColor = True
        '
        'chkSuppressRedundantInnerLayerPads
        '
        resources.ApplyResources(Me.chkSuppressRedundantInnerLayerPads, "chkSuppressRedundantInnerLayerPads")
        Me.chkSuppressRedundantInnerLayerPads.Name = "chkSuppressRedundantInnerLayerPads"
        Me.chkSuppressRedundantInnerLayerPads.UseVisualStyleBackColor = True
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
        'lblSoldermask_Pad_Oversize
        '
        resources.ApplyResources(Me.lblSoldermask_Pad_Oversize, "lblSoldermask_Pad_Oversize")
        Me.lblSoldermask_Pad_Oversize.Name = "lblSoldermask_Pad_Oversize"
        '
        'CheckBox_GerberExport_B_UseFileExtension
        '
        resources.ApplyResources(Me.CheckBox_GerberExport_B_UseFileExtension, "CheckBox_GerberExport_B_UseFileExtension")
        Me.CheckBox_GerberExport_B_UseFileExtension.Name = "CheckBox_GerberExport_B_UseFileExtension"
        Me.CheckBox_GerberExport_B_UseFileExtension.UseVisualStyleBackColor = True
        '
        'txtGerberExport_B_FileExtension
        '
        resources.ApplyResources(Me.txtGerberExport_B_FileExtension, "txtGerberExport_B_FileExtension")
        Me.txtGerberExport_B_FileExtension.Name = "txtGerberExport_B_FileExtension"
        '
        'Label9
        '
        resources.ApplyResources(Me.Label9, "Label9")
        Me.Label9.Name = "Label9"
        '
        'Label18
        '
        resources.ApplyResources(Me.Label18, "Label18")
        Me.Label18.Name = "Label18"
        '
        'btnBrowseDirectory
        '
        resources.ApplyResources(Me.btnBrowseDirectory, "btnBrowseDirectory")
        Me.btnBrowseDirectory.Name = "btnBrowseDirectory"
        Me.btnBrowseDirectory.UseVisualStyleBackColor = True
        '
        'txtDirectoryPath
        '
        resources.ApplyResources(Me.txtDirectoryPath, "txtDirectoryPath")
        Me.txtDirectoryPath.Name = "txtDirectoryPath"
        '
        'TableLayoutPanel1
        '
        resources.ApplyResources(Me.TableLayoutPanel1, "TableLayoutPanel1")
        Me.TableLayoutPanel1.Controls.Add(Me.Cancel_Button, 1, 0)
        Me.TableLayoutPanel1.Controls.Add(Me.OK_Button, 0, 0)
        Me.TableLayoutPanel1.Name = "TableLayoutPanel1"
        '
        'Cancel_Button
        '
        resources.ApplyResources(Me.Cancel_Button, "Cancel_Button")
        Me.Cancel_Button.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Cancel_Button.Name = "Cancel_Button"
        '
        'OK_Button
        '
        resources.ApplyResources(Me.OK_Button, "OK_Button")
        Me.OK_Button.Name = "OK_Button"
        '
        'GroupBox3
        '
        Me.GroupBox3.Controls.Add(Me.Label24)
        Me.GroupBox3.Controls.Add(Me.Label23)
        Me.GroupBox3.Controls.Add(Me.RadioButton_AddCoverlayLayerFiles)
        Me.GroupBox3.Controls.Add(Me.RadioButton_AddSoldermaskLayerFiles)
        Me.GroupBox3.Controls.Add(Me.chkIncludeSoldermaskOrCoverlay_LayerFiles)
        Me.GroupBox3.Controls.Add(Me.btnEditPlaneLayers)
        Me.GroupBox3.Controls.Add(Me.txtSoldermask_Coverlay_Pad_Oversize)
        Me.GroupBox3.Controls.Add(Me.lblSoldermask_Pad_Oversize_Units)
        Me.GroupBox3.Controls.Add(Me.CheckBox_GerberExport_B_UseFileExtension)
        Me.GroupBox3.Controls.Add(Me.txtGerberExport_B_FileExtension)
        Me.GroupBox3.Controls.Add(Me.lblSoldermask_Pad_Oversize)
        Me.GroupBox3.Controls.Add(Me.Label9)
        Me.GroupBox3.Controls.Add(Me.chkSuppressRedundantInnerLayerPads)
        resources.ApplyResources(Me.GroupBox3, "GroupBox3")
        Me.GroupBox3.Name = "GroupBox3"
        Me.GroupBox3.TabStop = False
        '
        'Label24
        '
        Me.Label24.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label24, "Label24")
        Me.Label24.Name = "Label24"
        '
        'Label23
        '
        Me.Label23.BackColor = System.Drawing.Color.Black
        resources.ApplyResources(Me.Label23, "Label23")
        Me.Label23.Name = "Label23"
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
        'chkIncludeSoldermaskOrCoverlay_LayerFiles
        '
        resources.ApplyResources(Me.chkIncludeSoldermaskOrCoverlay_LayerFiles, "chkIncludeSoldermaskOrCoverlay_LayerFiles")
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = True
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.CheckState = System.Windows.Forms.CheckState.Checked
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.Name = "chkIncludeSoldermaskOrCoverlay_LayerFiles"
        Me.chkIncludeSoldermaskOrCoverlay_LayerFiles.UseVisualStyleBackColor = True
        '
        'Label25
        '
        resources.ApplyResources(Me.Label25, "Label25")
        Me.Label25.Name = "Label25"
        '
        'Label26
        '
        resources.ApplyResources(Me.Label26, "Label26")
        Me.Label26.Name = "Label26"
        '
        'Label27
        '
        resources.ApplyResources(Me.Label27, "Label27")
        Me.Label27.Name = "Label27"
        '
        'Label28
        '
        resources.ApplyResources(Me.Label28, "Label28")
        Me.Label28.Name = "Label28"
        '
        'txtGerberExport_B_IdentUpper
        '
        resources.ApplyResources(Me.txtGerberExport_B_IdentUpper, "txtGerberExport_B_IdentUpper")
        Me.txtGerberExport_B_IdentUpper.Name = "txtGerberExport_B_IdentUpper"
        '
        'txtGerberExport_B_IdentLower
        '
        resources.ApplyResources(Me.txtGerberExport_B_IdentLower, "txtGerberExport_B_IdentLower")
        Me.txtGerberExport_B_IdentLower.Name = "txtGerberExport_B_IdentLower"
        '
        'frmGerberExport_B
        '
        resources.ApplyResources(Me, "$this")
        Me.AutoScaleMode = System.Windows.Forms.AutoScaleMode.Font
        Me.Controls.Add(Me.GroupBox3)
        Me.Controls.Add(Me.TableLayoutPanel1)
        Me.Controls.Add(Me.Label18)
        Me.Controls.Add(Me.btnBrowseDirectory)
        Me.Controls.Add(Me.txtDirectoryPath)
        Me.Controls.Add(Me.GroupBox1)
        Me.FormBorderStyle = System.Windows.Forms.FormBorderStyle.FixedDialog
        Me.Name = "frmGerberExport_B"
        Me.GroupBox1.ResumeLayout(False)
        Me.GroupBox1.PerformLayout()
        Me.TableLayoutPanel1.ResumeLayout(False)
        Me.GroupBox3.ResumeLayout(False)
        Me.GroupBox3.PerformLayout()
        Me.ResumeLayout(False)
        Me.PerformLayout()

    End Sub

    Friend WithEvents txtGerberExport_B_TopLayer As TextBox
    Friend WithEvents Label3 As Label
    Friend WithEvents GroupBox1 As GroupBox
    Friend WithEvents txtGerberExport_B_BottomLayer As TextBox
    Friend WithEvents Label1 As Label
    Friend WithEvents txtGerberExport_B_InnerSignalLayer As TextBox
    Friend WithEvents txtGerberExport_B_InnerPlaneLayer As TextBox
    Friend WithEvents Label4 As Label
    Friend WithEvents Label2 As Label
    Friend WithEvents Label8 As Label
    Friend WithEvents Label7 As Label
    Friend WithEvents Label6 As Label
    Friend WithEvents Label5 As Label
    Friend WithEvents txtGerberExport_B_FileExtension As TextBox
    Friend WithEvents txtGerberExport_B_DrillFile As TextBox
    Friend WithEvents txtGerberExport_B_CouponOutline As TextBox
    Friend WithEvents txtGerberExport_B_SoldermaskLower As TextBox
    Friend WithEvents txtGerberExport_B_SoldermaskUpper As TextBox
    Friend WithEvents Label9 As Label
    Friend WithEvents Label10 As Label
    Friend WithEvents Label11 As Label
    Friend WithEvents Label12 As Label
    Friend WithEvents Label13 As Label
    Friend WithEvents CheckBox_GerberExport_B_UseFileExtension As CheckBox
    Friend WithEvents Label17 As Label
    Friend WithEvents Label16 As Label
    Friend WithEvents Label15 As Label
    Friend WithEvents Label14 As Label
    Friend WithEvents Label18 As Label
    Friend WithEvents btnBrowseDirectory As Button
    Friend WithEvents txtDirectoryPath As TextBox
    Friend WithEvents TableLayoutPanel1 As TableLayoutPanel
    Friend WithEvents OK_Button As Button
    Friend WithEvents Cancel_Button As Button
    Friend WithEvents txtSoldermask_Coverlay_Pad_Oversize As TextBox
    Friend WithEvents lblSoldermask_Pad_Oversize As Label
    Friend WithEvents lblSoldermask_Pad_Oversize_Units As Label
    Friend WithEvents chkSuppressRedundantInnerLayerPads As CheckBox
    Friend WithEvents btnEditPlaneLayers As Button
    Friend WithEvents FolderBrowserDialog1 As FolderBrowserDialog
    Friend WithEvents txtGerberExport_B_CoverlayLower As TextBox
    Friend WithEvents txtGerberExport_B_CoverlayUpper As TextBox
    Friend WithEvents Label22 As Label
    Friend WithEvents Label21 As Label
    Friend WithEvents Label20 As Label
    Friend WithEvents Label19 As Label
    Friend WithEvents GroupBox3 As GroupBox
    Friend WithEvents RadioButton_AddCoverlayLayerFiles As RadioButton
    Friend WithEvents RadioButton_AddSoldermaskLayerFiles As RadioButton
    Friend WithEvents chkIncludeSoldermaskOrCoverlay_LayerFiles As CheckBox
    Friend WithEvents Label24 As Label
    Friend WithEvents Label23 As Label
    Friend WithEvents txtGerberExport_B_IdentLower As TextBox
    Friend WithEvents txtGerberExport_B_IdentUpper As TextBox
    Friend WithEvents Label28 As Label
    Friend WithEvents Label27 As Label
    Friend WithEvents Label26 As Label
    Friend WithEvents Label25 As Label
End Class
