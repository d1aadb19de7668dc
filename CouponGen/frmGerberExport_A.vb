' Collects Gerber export options for a coupon engine, writes them back into the engine and runs
' the export. The caller must pass the engine through SetCouponEngineReference before the form
' loads, because Load fills the text boxes from the engine's suffix, extension and oversize
' properties. On OK, the fields are validated and copied back into the engine by SaveData, with a
' default used for any blank box. The export then runs, and the chosen directory is stored under
' one application setting key, which the next Load reads back.
Imports ApplicationSettings   ' Manage program settings here.
Imports StringTools


Public Class frmGerberExport_A

    ''' <summary>
    ''' Nothing until SetCouponEngineReference is called, so Load, SaveData and the export call all
    ''' depend on that call coming first.
    ''' </summary>
    Private _couponEngineRef As CouponEngine.CCouponEngine                              ' Holds reference to object instance
    Private _regApplicationSettings As New CApplicationSettings

    Private Const strDEFAULT_BASE_FILENAME As String = "gerber_output"

    ' Retrieve from resource file
    Dim _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Both field initializers run when the form is constructed, so a missing LocalizationResource
    ''' assembly makes construction fail. The manager is used only to look up message text by key.
    ''' </summary>
    Private _locStringResource As New System.Resources.ResourceManager("LocalizationResource.ExportStrings", _myResources)

  
    Private Sub frmGerberExport_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        Dim strExportPath As String

        ' An unset setting comes back as "", and Directory.Exists("") is False. So a first run, or
        ' a folder deleted since the last export, falls back to the install directory.
        strExportPath = Read_RecentlyUsedExportDirectory_Setting()
        If IO.Directory.Exists(strExportPath) Then
            txtDirectoryPath.Text = strExportPath
        Else
            txtDirectoryPath.Text = System.Windows.Forms.Application.StartupPath  'default to applciation install directory
        End If

        ' Display app settings
        txtLayerFileSuffix.Text = _couponEngineRef.GerberExport_A_Layer_Suffix
        txtSoldermask_TopFileSuffix.Text = _couponEngineRef.GerberExport_A_SoldermaskUpper_Suffix
        txtSoldermask_BottomFileSuffix.Text = _couponEngineRef.GerberExport_A_SoldermaskLower_Suffix
        txtCoverlay_TopFileSuffix.Text = _couponEngineRef.GerberExport_A_CoverlayUpper_Suffix
        txtCoverlay_BottomFileSuffix.Text = _couponEngineRef.GerberExport_A_CoverlayLower_Suffix

        txtDrillFileSuffix.Text = _couponEngineRef.GerberExport_A_Drills_Suffix
        txtCouponOutlineFileSuffix.Text = _couponEngineRef.GerberExport_A_CouponOutline_Suffix
        txtIdent_TopFileSuffix.Text = _couponEngineRef.GerberExport_A_IdentUpper_Suffix
        txtIdent_BottomFileSuffix.Text = _couponEngineRef.GerberExport_A_IdentLower_Suffix
        txtGerberFileExtension.Text = _couponEngineRef.GerberExport_A_FileExtension
        ' ToString uses the current culture, as does the CSng in SaveData, so the value
        ' round-trips unchanged on the same machine.
        txtSoldermask_Coverlay_Pad_Oversize.Text = _couponEngineRef.Soldermask_Pad_Oversize.ToString
        lblSoldermask_Pad_Oversize_Units.Text = _couponEngineRef.Units.ToString

    End Sub

    ''' <summary>
    ''' Only the reference is kept, so the form edits the caller's engine object directly rather
    ''' than a copy.
    ''' </summary>
    Public Sub SetCouponEngineReference(ByRef cEng As CouponEngine.CCouponEngine)
        _couponEngineRef = cEng
    End Sub

    ' The OK button takes the user specified data from the form and applies
    ' it to the coupon to generate Gerber files.

    Private Sub OK_Button_Click(sender As Object, e As EventArgs) Handles OK_Button.Click
        Dim enumCoatingType As CouponEngine.MConstants_MISC.eCOATING_TYPE
        Dim blnIncludeDrillFile As Boolean


        ' Validate user entries before passing control to the Coupon Engine
        If FilenameIsOk() = False Then
            Exit Sub
        End If

        ' Default to not including coating layer image data.
        enumCoatingType = CouponEngine.MConstants_MISC.eCOATING_TYPE.NONE
        blnIncludeDrillFile = chkAddDrillFile.Checked

        ' The coating type stays NONE when the box is unchecked, whatever radio button is
        ' selected.
        If chkIncludeSoldermaskOrCoverlay_LayerFiles.Checked = True Then
            If RadioButton_AddSoldermaskLayerFiles.Checked = True Then
                enumCoatingType = CouponEngine.MConstants_MISC.eCOATING_TYPE.SOLDERMASK
            ElseIf RadioButton_AddCoverlayLayerFiles.Checked = True Then
                enumCoatingType = CouponEngine.MConstants_MISC.eCOATING_TYPE.COVERLAY
            End If
        End If

        Me.Cursor = Cursors.WaitCursor

        ' Save the display data values to the application settings for
        ' use when exporting future projects.
        SaveData()

        ' The base path is directory, backslash, then base name. For example, "C:\out" and "board"
        ' give "C:\out\board".
        _couponEngineRef.Export_To_Gerber_A(txtDirectoryPath.Text + "\" + txtBaseFilename.Text, enumCoatingType, blnIncludeDrillFile, chkSuppressRedundantInnerLayerPads.Checked)
        ' The directory is remembered only after the export call returns without throwing.
        Save_RecentlyUsedExportDirectory_Setting(txtDirectoryPath.Text)
        Me.Cursor = Cursors.Default

        Dim frmExportStatus As New frmGerberExportSuccess
        frmExportStatus.ShowInTaskbar = False
        frmExportStatus.ShowDialog()
        If frmExportStatus.DialogResult = DialogResult.Yes Then
            'Open file explorer at the current directory
            Dim startInfo As ProcessStartInfo = New ProcessStartInfo("explorer")
            Dim strPath As String
            ' The appended backslash makes GetDirectoryName return the folder itself. For example,
            ' "C:\out" becomes "C:\out\" and then "C:\out", where without it the parent "C:\"
            ' would be returned.
            strPath = System.IO.Path.GetDirectoryName(txtDirectoryPath.Text + "\")
            ' The quotes keep a path containing spaces as a single argument to explorer.
            startInfo.Arguments = """" & strPath & """"
            Process.Start(startInfo)
        End If
        frmExportStatus.Dispose()

        ' OK tells the caller that an export was performed, while Cancel_Button leaves the engine
        ' untouched.
        Me.DialogResult = DialogResult.OK
        Me.Close()

    End Sub

    Private Sub Cancel_Button_Click(sender As Object, e As EventArgs) Handles Cancel_Button.Click
        Me.DialogResult = DialogResult.Cancel
        Me.Close()
    End Sub

    ''' <summary>
    ''' Each blank text box gets a fixed default and any other text is copied as typed. For example,
    ''' an empty drill suffix box stores "_DRL", and an empty oversize box stores 0.
    ''' </summary>
    Private Sub SaveData()

        ' Only an empty string triggers the default, so text made only of spaces is stored as is.
        If txtLayerFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_Layer_Suffix = "_L_"
        Else
            _couponEngineRef.GerberExport_A_Layer_Suffix = txtLayerFileSuffix.Text
        End If

        If txtSoldermask_TopFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_SoldermaskUpper_Suffix = "_SMT"
        Else
            _couponEngineRef.GerberExport_A_SoldermaskUpper_Suffix = txtSoldermask_TopFileSuffix.Text
        End If

        If txtSoldermask_BottomFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_SoldermaskLower_Suffix = "_SMB"
        Else
            _couponEngineRef.GerberExport_A_SoldermaskLower_Suffix = txtSoldermask_BottomFileSuffix.Text
        End If

        If txtCoverlay_TopFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_CoverlayUpper_Suffix = "_CLT"
        Else
            _couponEngineRef.GerberExport_A_CoverlayUpper_Suffix = txtCoverlay_TopFileSuffix.Text
        End If

        If txtCoverlay_BottomFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_CoverlayLower_Suffix = "_CLB"
        Else
            _couponEngineRef.GerberExport_A_CoverlayLower_Suffix = txtCoverlay_BottomFileSuffix.Text
        End If

        If txtDrillFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_Drills_Suffix = "_DRL"
        Else
            _couponEngineRef.GerberExport_A_Drills_Suffix = txtDrillFileSuffix.Text
        End If

        If txtCouponOutlineFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_CouponOutline_Suffix = "_OL"
        Else
            _couponEngineRef.GerberExport_A_CouponOutline_Suffix = txtCouponOutlineFileSuffix.Text
        End If

        If txtGerberFileExtension.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_FileExtension = ".GER"
        Else
            _couponEngineRef.GerberExport_A_FileExtension = txtGerberFileExtension.Text
        End If

        If txtSoldermask_Coverlay_Pad_Oversize.Text.Length = 0 Then
            _couponEngineRef.Soldermask_Pad_Oversize = 0.0F
        Else
            ' CSng parses with the current culture. FilenameIsOk has already refused text that
            ' is not a number.
            _couponEngineRef.Soldermask_Pad_Oversize = CSng(txtSoldermask_Coverlay_Pad_Oversize.Text)
        End If

        If txtIdent_TopFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_IdentUpper_Suffix = "_IDT"
        Else
            _couponEngineRef.GerberExport_A_IdentUpper_Suffix = txtIdent_TopFileSuffix.Text
        End If

        If txtIdent_BottomFileSuffix.Text.Length = 0 Then
            _couponEngineRef.GerberExport_A_IdentLower_Suffix = "_IDB"
        Else
            _couponEngineRef.GerberExport_A_IdentLower_Suffix = txtIdent_BottomFileSuffix.Text
        End If

    End Sub

    ''' <summary>
    ''' Despite the name, this also checks the pad oversize box, and it reports only the first
    ''' failing check. A bad oversize shows no message; the box is focused and its text selected.
    ''' The check runs even while the box is disabled by the coating checkbox.
    ''' </summary>
    Private Function FilenameIsOk() As Boolean
        ' Return True if the data file name passes examination.

        FilenameIsOk = True

        ' The base filename is checked only for being empty, not for characters a path cannot
        ' hold.
        If txtBaseFilename.Text.Length = 0 Then
            MsgBox(_locStringResource.GetString("STR_PLEASE_ENTER_FILENAME"))
            FilenameIsOk = False
        ElseIf txtSoldermask_Coverlay_Pad_Oversize.Text.Length > 0 AndAlso Not IsNumeric(txtSoldermask_Coverlay_Pad_Oversize.Text) Then
            txtSoldermask_Coverlay_Pad_Oversize.Focus()
            txtSoldermask_Coverlay_Pad_Oversize.SelectAll()
            FilenameIsOk = False
        End If

    End Function

    Private Sub btnBrowseDirectory_Click(sender As Object, e As EventArgs) Handles btnBrowseDirectory.Click

        Dim dlg As New FolderBrowserDialog

        dlg.SelectedPath = txtDirectoryPath.Text
        dlg.ShowNewFolderButton = True
        ' The dialog's result is ignored. After Cancel, SelectedPath keeps the value set above, so
        ' the text box is left as it was.
        dlg.ShowDialog()

        txtDirectoryPath.Text = dlg.SelectedPath


    End Sub

    ''' <summary>
    ''' Runs only when the check state changes, so the enabled state shown when the form first opens
    ''' comes from the designer settings. The oversize box is enabled together with the radio
    ''' buttons because the oversize applies to whichever coating is chosen.
    ''' </summary>
    Private Sub chkIncludeSoldermaskOrCoverlay_LayerFiles_CheckedChanged(sender As Object, e As EventArgs) Handles chkIncludeSoldermaskOrCoverlay_LayerFiles.CheckedChanged

        ' Gray out options if not applicable.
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

    Private Function Read_RecentlyUsedExportDirectory_Setting() As String
        ' Recovers the most recent Gerber export path setting
        Dim strSettingData As String = ""
        strSettingData = _regApplicationSettings.GetAppSettingValue("Recent_Used_GerberExportA_Dir")
        ' String.IsNullOrEmpty already covers Nothing, so both tests reduce to one. Storing ""
        ' creates the key so later reads find it defined.
        If strSettingData Is Nothing OrElse String.IsNullOrEmpty(strSettingData) Then
            strSettingData = ""
            ' Save empty default setting since this setting was not previously defined.
            _regApplicationSettings.SetAppSettingValue("Recent_Used_GerberExportA_Dir", strSettingData)
        End If

        Return strSettingData

    End Function

    ''' <summary>
    ''' Called only after a successful export, so cancelling the dialog never changes the remembered
    ''' directory.
    ''' </summary>
    Private Sub Save_RecentlyUsedExportDirectory_Setting(pstrPath As String)
        ' Saves the most recent Gerber export path setting
        _regApplicationSettings.SetAppSettingValue("Recent_Used_GerberExportA_Dir", pstrPath)

    End Sub

    ''' <summary>
    ''' The polarity dialog gets the same engine reference, so its edits go straight into the engine
    ''' whether or not OK is later pressed here. Its dialog result is not checked.
    ''' </summary>
    Private Sub btnEditPlaneLayers_Click(sender As Object, e As EventArgs) Handles btnEditPlaneLayers.Click
        ' Display dialog to allow user to specify which planes will have positive, negative and only outlines
        Dim frmEditPlaneDlg As New frmEditPlanePolarity
        ' Must precede ShowDialog for the same reason SetCouponEngineReference must precede this
        ' form's own Load.
        frmEditPlaneDlg.SetCouponEngineRef(_couponEngineRef)
        frmEditPlaneDlg.ShowDialog()
    End Sub
End Class
