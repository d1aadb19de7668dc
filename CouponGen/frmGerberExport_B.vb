' Collects the output filenames, optional file extension and soldermask or coverlay pad oversize
' for the B-style Gerber export, then runs that export into a chosen directory. The coupon engine
' must be handed in through SetCouponEngineReference before the form loads, because Load fills
' every box from the engine's properties. On OK, CheckFilenames validates the boxes, SaveData
' writes them back into the same engine, Export_To_Gerber_B is called and the directory is stored
' in the application settings. The next Load then offers that directory again, and a confirmation
' dialog can open it in Explorer.
Imports System.IO
Imports ApplicationSettings
Imports System.Reflection
Imports System.Resources

Public Class frmGerberExport_B
    Private _couponEngineRef As CouponEngine.CCouponEngine
    ''' <summary>
    ''' Reads and stores the last used export directory under the key
    ''' "Recent_Used_GerberExportB_Dir".
    ''' </summary>
    Private _regApplicationSettings As New CApplicationSettings()

    ''' <summary>
    ''' The assembly is loaded when the form is constructed, so a missing LocalizationResource
    ''' assembly makes construction fail rather than the later message lookup.
    ''' </summary>
    Private _myResources As Assembly = Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Supplies localized message text such as STR_EMPTYFIELDS from the ExportStrings resource.
    ''' </summary>
    Private _locStringResource As New ResourceManager("LocalizationResource.ExportStrings", _myResources)


    ''' <summary>
    ''' Load and SaveData both work on the engine stored here, so it must be set before the form is
    ''' shown or Load fails on the first property read.
    ''' </summary>
    Public Sub SetCouponEngineReference(ByRef cEng As CouponEngine.CCouponEngine)
        _couponEngineRef = cEng
    End Sub



    Private Sub frmGerberExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        ' A missing setting comes back as "", and Directory.Exists("") is False, so a first run or
        ' a deleted directory falls back to the application's startup folder.
        Dim strLastDir As String = Read_RecentlyUsedExportDirectory_Setting()

        If System.IO.Directory.Exists(strLastDir) Then
            txtDirectoryPath.Text = strLastDir
        Else
            txtDirectoryPath.Text = System.Windows.Forms.Application.StartupPath
        End If

        ' The boxes start with the engine's current names, so the dialog reopens with the last
        ' used values.
        txtGerberExport_B_TopLayer.Text = _couponEngineRef.GerberExport_B_TopLayer_Filename
        txtGerberExport_B_BottomLayer.Text = _couponEngineRef.GerberExport_B_BottomLayer_Filename

        txtGerberExport_B_InnerPlaneLayer.Text = _couponEngineRef.GerberExport_B_InnerPlaneLayer_Filename
        txtGerberExport_B_InnerSignalLayer.Text = _couponEngineRef.GerberExport_B_InnerSignalLayer_Filename

        txtGerberExport_B_SoldermaskUpper.Text = _couponEngineRef.GerberExport_B_SoldermaskUpper_Filename
        txtGerberExport_B_SoldermaskLower.Text = _couponEngineRef.GerberExport_B_SoldermaskLower_Filename

        txtGerberExport_B_CoverlayUpper.Text = _couponEngineRef.GerberExport_B_CoverlayUpper_Filename
        txtGerberExport_B_CoverlayLower.Text = _couponEngineRef.GerberExport_B_CoverlayLower_Filename

        txtGerberExport_B_IdentUpper.Text = _couponEngineRef.GerberExport_B_IdentUpper_Filename
        txtGerberExport_B_IdentLower.Text = _couponEngineRef.GerberExport_B_IdentLower_Filename

        txtGerberExport_B_CouponOutline.Text = _couponEngineRef.GerberExport_B_CouponOutline_Filename
        txtGerberExport_B_DrillFile.Text = _couponEngineRef.GerberExport_B_Drills_Filename

        CheckBox_GerberExport_B_UseFileExtension.Checked = _couponEngineRef.GerberExport_B_UseFileExension
        txtGerberExport_B_FileExtension.Text = _couponEngineRef.GerberExport_B_FileExtension
        txtSoldermask_Coverlay_Pad_Oversize.Text = _couponEngineRef.Soldermask_Pad_Oversize.ToString
        ' The units label shows the engine's unit so the oversize value is read in those units.
        lblSoldermask_Pad_Oversize_Units.Text = _couponEngineRef.Units.ToString
    End Sub
    ''' <summary>
    ''' Runs only after CheckFilenames has passed, so the oversize text is either empty or numeric
    ''' when CSng converts it. The oversize is validated and saved even when the coating checkbox is
    ''' off and its box is disabled.
    ''' </summary>
    Private Sub SaveData()
        _couponEngineRef.GerberExport_B_TopLayer_Filename = txtGerberExport_B_TopLayer.Text
        _couponEngineRef.GerberExport_B_BottomLayer_Filename = txtGerberExport_B_BottomLayer.Text

        _couponEngineRef.GerberExport_B_InnerPlaneLayer_Filename = txtGerberExport_B_InnerPlaneLayer.Text
        _couponEngineRef.GerberExport_B_InnerSignalLayer_Filename = txtGerberExport_B_InnerSignalLayer.Text

        _couponEngineRef.GerberExport_B_SoldermaskUpper_Filename = txtGerberExport_B_SoldermaskUpper.Text
        _couponEngineRef.GerberExport_B_SoldermaskLower_Filename = txtGerberExport_B_SoldermaskLower.Text

        _couponEngineRef.GerberExport_B_CoverlayUpper_Filename = txtGerberExport_B_CoverlayUpper.Text
        _couponEngineRef.GerberExport_B_CoverlayLower_Filename = txtGerberExport_B_CoverlayLower.Text

        _couponEngineRef.GerberExport_B_IdentUpper_Filename = txtGerberExport_B_IdentUpper.Text
        _couponEngineRef.GerberExport_B_IdentLower_Filename = txtGerberExport_B_IdentLower.Text

        _couponEngineRef.GerberExport_B_CouponOutline_Filename = txtGerberExport_B_CouponOutline.Text
        _couponEngineRef.GerberExport_B_Drills_Filename = txtGerberExport_B_DrillFile.Text
        _couponEngineRef.GerberExport_B_UseFileExension = CheckBox_GerberExport_B_UseFileExtension.Checked
        _couponEngineRef.GerberExport_B_FileExtension = txtGerberExport_B_FileExtension.Text

        ' An empty oversize box is stored as 0, for example "" gives 0.0 while "0.05" gives 0.05.
        If txtSoldermask_Coverlay_Pad_Oversize.Text.Length = 0 Then
            _couponEngineRef.Soldermask_Pad_Oversize = 0.0F
        Else
            _couponEngineRef.Soldermask_Pad_Oversize = CSng(txtSoldermask_Coverlay_Pad_Oversize.Text)
        End If
    End Sub
    ''' <summary>
    ''' Returns True when all required fields are filled and the pad oversize is empty or numeric.
    ''' Otherwise it shows the empty-fields message or selects the oversize box, and returns False.
    ''' </summary>
    Private Function CheckFilenames() As Boolean
        Dim bolFilenamesOk As Boolean = True
        ' The extension box is only required when the use-extension checkbox is ticked; every
        ' filename box is required regardless of which coating option is chosen.
        If txtGerberExport_B_BottomLayer.TextLength = 0 Or
            txtGerberExport_B_TopLayer.TextLength = 0 Or
            txtGerberExport_B_BottomLayer.TextLength = 0 Or
            txtGerberExport_B_InnerPlaneLayer.TextLength = 0 Or
            txtGerberExport_B_InnerSignalLayer.TextLength = 0 Or
            txtGerberExport_B_SoldermaskUpper.TextLength = 0 Or
            txtGerberExport_B_SoldermaskLower.TextLength = 0 Or
            txtGerberExport_B_CoverlayUpper.TextLength = 0 Or
            txtGerberExport_B_CoverlayLower.TextLength = 0 Or
            txtGerberExport_B_IdentUpper.TextLength = 0 Or
            txtGerberExport_B_IdentLower.TextLength = 0 Or
            txtGerberExport_B_CouponOutline.TextLength = 0 Or
            txtGerberExport_B_DrillFile.TextLength = 0 Or
            (CheckBox_GerberExport_B_UseFileExtension.Checked And (txtGerberExport_B_FileExtension.TextLength = 0)) Then

            MsgBox(_locStringResource.GetString("STR_EMPTYFIELDS"))
            bolFilenamesOk = False
        ElseIf txtSoldermask_Coverlay_Pad_Oversize.Text.Length > 0 AndAlso Not IsNumeric(txtSoldermask_Coverlay_Pad_Oversize.Text) Then
            txtSoldermask_Coverlay_Pad_Oversize.Focus()
            txtSoldermask_Coverlay_Pad_Oversize.SelectAll()
            bolFilenamesOk = False
        End If

        Return bolFilenamesOk
    End Function

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = System.Windows.Forms.DialogResult.Cancel
        Me.Close()
    End Sub

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        ' On failed validation nothing is saved and the dialog stays open with no DialogResult
        ' set.
        If CheckFilenames() = True Then
            Me.Cursor = System.Windows.Forms.Cursors.WaitCursor

            Dim bolSuppressRedundantPads As Boolean = chkSuppressRedundantInnerLayerPads.Checked
            ' The coating stays NONE unless the include checkbox is ticked and one of the two
            ' radio buttons is selected.
            Dim eCoatingType As CouponEngine.MConstants_MISC.eCOATING_TYPE = CouponEngine.MConstants_MISC.eCOATING_TYPE.NONE

            If chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = True Then
                If RadioButton_AddSoldermaskLayerFiles.Checked = True Then
                    eCoatingType = CouponEngine.MConstants_MISC.eCOATING_TYPE.SOLDERMASK
                ElseIf RadioButton_AddCoverlayLayerFiles.Checked = True Then
                    eCoatingType = CouponEngine.MConstants_MISC.eCOATING_TYPE.COVERLAY
                End If
            End If

            ' SaveData runs first so the engine's filename properties already hold the dialog's
            ' values when the export is called.
            SaveData()
            _couponEngineRef.Export_To_Gerber_B(txtDirectoryPath.Text, bolSuppressRedundantPads, eCoatingType)
            ' If the export throws, the directory is not saved, the cursor stays as the wait
            ' cursor and the dialog stays open.
            Save_RecentlyUsedExportDirectory_Setting(txtDirectoryPath.Text)

            Me.Cursor = System.Windows.Forms.Cursors.Default

            Dim export_Success As New frmGerberExportSuccess()
            export_Success.ShowInTaskbar = False
            export_Success.ShowDialog()

            ' Yes on the success dialog means the user wants to see the output folder.
            If export_Success.DialogResult = System.Windows.Forms.DialogResult.Yes Then

                Dim startInfo As ProcessStartInfo
                Dim strDirectory As String
                startInfo = New System.Diagnostics.ProcessStartInfo("explorer")
                ' Appending a backslash makes GetDirectoryName return the whole folder path, for
                ' example "C:\Out" becomes "C:\Out\" and then "C:\Out".
                strDirectory = Path.GetDirectoryName(txtDirectoryPath.Text & "\")
                startInfo.Arguments = strDirectory
                Process.Start(startInfo)

            End If
            ' A form shown with ShowDialog is not disposed when it closes, so it is disposed here
            ' after its DialogResult has been read.
            export_Success.Dispose()

            Me.DialogResult = System.Windows.Forms.DialogResult.OK

            Me.Close()
        End If
    End Sub

    ''' <summary>
    ''' The polarity editor receives the same engine reference, and its dialog result is not
    ''' checked.
    ''' </summary>
    Private Sub btnEditPlaneLayers_Click(sender As Object, e As EventArgs) Handles btnEditPlaneLayers.Click
        Dim frm As New frmEditPlanePolarity()
        frm.SetCouponEngineRef(_couponEngineRef)
        frm.ShowDialog()
    End Sub

    Private Sub btnBrowseDirectory_Click(sender As Object, e As EventArgs) Handles btnBrowseDirectory.Click
        FolderBrowserDialog1.ShowNewFolderButton = True
        ' Starting from the current box text means Cancel leaves SelectedPath unchanged, so
        ' copying it back keeps the old directory.
        FolderBrowserDialog1.SelectedPath = txtDirectoryPath.Text
        FolderBrowserDialog1.ShowDialog()
        txtDirectoryPath.Text = FolderBrowserDialog1.SelectedPath
    End Sub

    Private Sub chkIncludeSoldermaskOrCoverlay_LayerFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeSoldermaskOrCoverlay_LayerFiles.CheckedChanged
        ' The oversize controls are only usable while soldermask or coverlay files are requested.
        If chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = True Then
            RadioButton_AddSoldermaskLayerFiles.Enabled = True
            RadioButton_AddCoverlayLayerFiles.Enabled = True
            lblSoldermask_Pad_Oversize.Enabled = True
            lblSoldermask_Pad_Oversize_Units.Enabled = True
            txtSoldermask_Coverlay_Pad_Oversize.Enabled = True
        ElseIf chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = False Then
            RadioButton_AddSoldermaskLayerFiles.Enabled = False
            RadioButton_AddCoverlayLayerFiles.Enabled = False
            lblSoldermask_Pad_Oversize.Enabled = False
            lblSoldermask_Pad_Oversize_Units.Enabled = False
            txtSoldermask_Coverlay_Pad_Oversize.Enabled = False
        End If

    End Sub
#Region "Registry Routines"
    ''' <summary>
    ''' Returns "" when no directory has been saved yet, and writes that "" back so the key exists
    ''' afterwards.
    ''' </summary>
    Private Function Read_RecentlyUsedExportDirectory_Setting() As String
        Dim strPath As String = ""

        strPath = _regApplicationSettings.GetAppSettingValue("Recent_Used_GerberExportB_Dir")

        If String.IsNullOrEmpty(strPath) Then
            strPath = ""
            _regApplicationSettings.SetAppSettingValue("Recent_Used_GerberExportB_Dir", strPath)
        End If
        Return strPath
    End Function
    ''' <summary>
    ''' Stores the path exactly as typed in the box, without checking that it exists; the next Load
    ''' does that check.
    ''' </summary>
    Private Sub Save_RecentlyUsedExportDirectory_Setting(pstrPath As String)
        _regApplicationSettings.SetAppSettingValue("Recent_Used_GerberExportB_Dir", pstrPath)
    End Sub
#End Region

End Class
