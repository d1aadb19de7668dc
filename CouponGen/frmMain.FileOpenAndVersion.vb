' Opens and manages coupon files for the main form. The open dialog, the recent-files list and
' external requests all lead to OpenCouponFile; the dialog and external paths first check the
' licence and offer to save unsaved changes. The HEADER_SECTION of an XML coupon file is read into
' a header structure. Its file version can be compared with the current coupon file version and is
' used to name a backup copy of the file. The last directory used for open and save is kept in the
' application settings so the open dialog can start there.
Option Explicit On

Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports ApplicationSettings
Imports System.Xml
Imports System.IO


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Private Member Data"

#End Region

    ''' <summary>
    ''' Parses text as a Single using the given separators. With no separators the current culture's
    ''' format is used. Otherwise the first separator is the decimal mark and every later one is
    ''' rewritten to it. Example: separators ".", "," and text "3,5": "," becomes ".", giving "3.5",
    ''' which parses as 3.5. Single.Parse throws on text it cannot read.
    ''' </summary>
    Function ToSingle_Fixed_Decimal(ByVal stringNum As String, ByVal ParamArray decimalSeparators() As String) As Single
        ' A new NumberFormatInfo starts with invariant defaults: "," as group separators and "."
        ' as the currency decimal mark.
        Dim culture As New System.Globalization.NumberFormatInfo()

        If decimalSeparators.Length = 0 Then
            culture = System.Globalization.CultureInfo.CurrentCulture.NumberFormat()
        Else
            Dim i As Integer
            culture.NumberDecimalSeparator = decimalSeparators(0)
            For i = 0 To UBound(decimalSeparators)
                ' Any group or currency separator that differs from the separator being checked is
                ' set to a placeholder, so it cannot match characters in the text.
                If culture.NumberGroupSeparator = decimalSeparators(i) Then
                    culture.NumberGroupSeparator = decimalSeparators(i)
                Else
                    culture.NumberGroupSeparator = "N/A1"
                End If
                If culture.CurrencyGroupSeparator = decimalSeparators(i) Then
                    culture.CurrencyGroupSeparator = decimalSeparators(i)
                Else
                    culture.CurrencyGroupSeparator = "N/A2"
                End If
                If culture.CurrencyDecimalSeparator = decimalSeparators(i) Then
                    culture.CurrencyDecimalSeparator = decimalSeparators(i)
                Else
                    culture.CurrencyDecimalSeparator = "N/A3"
                End If
                ' Later separators are turned into the first one, so Parse sees only the decimal
                ' mark set above.
                If i > 0 Then stringNum = stringNum.Replace(decimalSeparators(i), decimalSeparators(0))
            Next
        End If

        Return Single.Parse(stringNum, culture)

    End Function

    ''' <summary>
    ''' Get all the Header Data
    ''' </summary>
    Private Function ReadCouponFile_Header_Section(ByRef xmlReader As XmlTextReader) As structCOUPONFILE_HEADER_DATA

        ' Fields whose elements are absent keep their default values; for example, the Version
        ' fields stay Nothing.
        Dim HeaderData As New structCOUPONFILE_HEADER_DATA

        'Reading input file header
        Do While xmlReader.Read
            ' Reads forward until the closing HEADER_SECTION tag. Other end tags are skipped, and
            ' unknown element names fall through the Select.
            If Not (xmlReader.NodeType = XmlNodeType.EndElement) Then

                Select Case xmlReader.Name
                    Case "FILE_VERSION"
                        ' Read moves from the start tag to its text node, which
                        ' ReadContentAsString then consumes. The Version constructor throws if
                        ' that text is not a valid version.
                        xmlReader.Read()
                        HeaderData.File_Version = New System.Version(xmlReader.ReadContentAsString)

                    Case "APP_VERSION"
                        xmlReader.Read()
                        HeaderData.CGen_Version = New Version(xmlReader.ReadContentAsString)

                    Case "UNITS"
                        xmlReader.Read()
                        HeaderData.File_Units = xmlReader.ReadContentAsString

                    Case "STYLE_GENERATED"
                        xmlReader.Read()
                        Dim style_UsedText As String = xmlReader.ReadContentAsString
                        ' Several stored names map to the same style, for example both DELTA_L
                        ' spellings and both L4 spellings. An unrecognised name leaves Style_Used
                        ' unchanged.
                        Select Case style_UsedText
                            Case "NONE"
                                HeaderData.Style_Used = eCOUPONSTYLE.NONE
                            Case "STYLE1"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE1
                            Case "STYLE1M"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE1M
                            Case "STYLE2"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE2
                            Case "STYLE3"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE3
                            Case "STYLE4"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE4
                            Case "STYLE_SMA_1"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_SMA_1
                            Case "STYLE_SMA_2"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_SMA_2
                            Case "STYLE_RIE"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_RIE
                            Case "STYLE_INGUN"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_INGUN
                            Case "STYLE_ATLAS_GGB_SET2DIL_REV3", "STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                            Case "STYLE_ATLAS_SPP"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_ATLAS_SPP
                            Case "STYLE_ATLAS_DELTA_L", "STYLE_ATLAS_DELTA_L3"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L
                            Case "STYLE_ATLAS_DELTA_L4", "STYLE_ATLAS_DELTA_L4_BETA"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4
                            Case "STYLE_ATLAS_DELTA_L4_FINAL"
                                HeaderData.Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL

                        End Select
                End Select
            ElseIf xmlReader.NodeType = XmlNodeType.EndElement And xmlReader.Name = "HEADER_SECTION" Then
                Exit Do
            End If

        Loop

        Return HeaderData

    End Function

    ''' <summary>
    ''' Copies the file next to itself with the file version in the name. For example, board.cxf at
    ''' version 1.2 is copied to board_backup_v1.2.cxf.
    ''' </summary>
    Private Shared Sub CreateBackupOfFile(ByVal pstrPath_FileName As String,
                                   ByVal FileHeaderData As structCOUPONFILE_HEADER_DATA)
        Dim currentFilePath As String = pstrPath_FileName
        Dim directoryPath As String = System.IO.Path.GetDirectoryName(currentFilePath)
        Dim fileName As String = System.IO.Path.GetFileNameWithoutExtension(currentFilePath)
        Dim fileExtension As String = System.IO.Path.GetExtension(currentFilePath)
        Dim localCurDirPath As String = System.IO.Path.Combine(directoryPath, fileName & "_backup_v")
        Dim localBackupFilePath As String = String.Format("{0}{1}{2}", localCurDirPath, FileHeaderData.File_Version, fileExtension)

        ' If that backup already exists, a yyyyMMddHHmmssfff timestamp is added after "_", giving
        ' board_backup_v1.2_<timestamp>.cxf. File.Copy without overwrite throws if the target
        ' still exists.
        If System.IO.File.Exists(localBackupFilePath) Then
            Dim currentDateTime As String = System.DateTime.Now.ToString("yyyyMMddHHmmssfff")
            localBackupFilePath = String.Format("{0}{1}_{2}{3}", localCurDirPath, FileHeaderData.File_Version, currentDateTime, fileExtension)
        End If

        System.IO.File.Copy(currentFilePath, localBackupFilePath)
    End Sub


    ''' <summary>
    ''' Check that the Opened/Read Version File complies with the current version of the Coupon data structure file.
    ''' </summary>
    Private Function CheckFileVersionCompatibility(ByVal a_ReadfileVersion As Version) As MConstants.eFILE_VERSION_COMPARE_STATUS

        ' Version.CompareTo gives a negative, zero or positive result against the current file
        ' version, which maps to OLDER, SAME or NEWER. A Nothing read version throws here.
        Dim compareReadFileStatus As MConstants.eFILE_VERSION_COMPARE_STATUS
        ' Compare if file read is older/same/newer than the current version
        If (a_ReadfileVersion.CompareTo(MConstants._CURRENT_COUPON_FILE_VERSION) < 0) Then
            compareReadFileStatus = MConstants.eFILE_VERSION_COMPARE_STATUS.OLDER
        ElseIf a_ReadfileVersion.CompareTo(MConstants._CURRENT_COUPON_FILE_VERSION) = 0 Then
            compareReadFileStatus = MConstants.eFILE_VERSION_COMPARE_STATUS.SAME
        ElseIf a_ReadfileVersion.CompareTo(MConstants._CURRENT_COUPON_FILE_VERSION) > 0 Then
            compareReadFileStatus = MConstants.eFILE_VERSION_COMPARE_STATUS.NEWER
        End If
        Return compareReadFileStatus

    End Function

    ''' <summary>
    ''' The recent-files list raises OpenFile, and this handler passes the name straight to
    ''' OpenCouponFile with no licence or unsaved-data check of its own.
    ''' </summary>
    Private Sub OpenFile_From_MRUList(ByVal file_name As String) Handles _regMRU_List.OpenFile

        OpenCouponFile(file_name)


    End Sub
    Private Sub OpenFile_With_OpenDialog()

        ' The licence is checked first, then unsaved data is offered for saving. The dialog is
        ' shown only if the user did not cancel.
        If Licence_Authorised() = True Then
            'Need to check if current structure has already been saved or not.
            Dim operationWasCanceled As Boolean = CheckDataIsDirty_And_Save()
            'check if a project/job has already been saved./is not dirty
            If operationWasCanceled = False Then
                Dim resultAction As DialogResult = DisplayOpenFileDialog()

                If resultAction = DialogResult.OK Then

                    ' The wait cursor covers only the load itself and is restored after
                    ' OpenCouponFile returns.
                    Me.Cursor = Cursors.WaitCursor
                    OpenCouponFile(_dlgOpenFile.FileName)
                    Me.Cursor = Cursors.Default

                End If
            End If
        End If

        ' Runs on every path, including refusal or cancel, so the drawing surface's control state
        ' is always reset.
        _graphicsSurface.ResetCTRLState()
    End Sub

    ''' <summary>
    ''' Returns True only when the user chooses Cancel. Yes saves to the open file, or through Save
    ''' As if none is open. No carries on without saving. The prompt appears only when layers exist
    ''' and the engine reports changes.
    ''' </summary>
    Private Function CheckDataIsDirty_And_Save() As Boolean
        Dim operationCanceled As Boolean = False
        'do not prompt user if no stackup has been defined
        If (_stackUpData.LayersList.Count > 0 AndAlso _CEngineRef.DataHasChanged = True) Then
            Dim oMsgBox As New CustomMessageBox(_locStringResource.GetString("STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT"), MessageBoxButtons.YesNoCancel)
            'ask user if present data need to be saved before creating new project
            Dim theResult As DialogResult = oMsgBox.ShowDialog()
            If (theResult = DialogResult.Yes) Then
                'Launch function to save the project data
                If CurrentOpenedFile.Length > 0 Then
                    SaveCouponFile(CurrentOpenedFile)
                Else
                    SaveCouponFileAs()
                End If
            ElseIf theResult = DialogResult.Cancel Then
                operationCanceled = True
            End If
        End If
        Return operationCanceled
    End Function

    ''' <summary>
    ''' The start folder is the saved directory if it still exists, and the startup path otherwise,
    ''' including when no directory is saved.
    ''' </summary>
    Private Function DisplayOpenFileDialog() As DialogResult
        _dlgOpenFile.DefaultExt = ".cxf"
        _dlgOpenFile.CheckPathExists = True
        _dlgOpenFile.Filter = "Coupon Files (*.cxf)|*.cxf"

        Dim localDirectory As String = Read_RecentlyUsed_Open_Save_Directory_Setting()
        If localDirectory = "" Then
            _dlgOpenFile.InitialDirectory = Application.StartupPath
        ElseIf Directory.Exists(localDirectory) Then
            _dlgOpenFile.InitialDirectory = localDirectory
        Else
            _dlgOpenFile.InitialDirectory = Application.StartupPath
        End If
        _dlgOpenFile.FileName = ""

        ' The chosen start folder is written back before the dialog opens, so a saved folder that
        ' no longer exists is replaced by the startup path.
        Save_RecentlyUsedOpen_Save_Directory_Setting(_dlgOpenFile.InitialDirectory)

        Return _dlgOpenFile.ShowDialog()

    End Function
    Public Function Read_RecentlyUsed_Open_Save_Directory_Setting() As String
        Dim localPathText As String = ""
        ' A missing setting is stored as "" so later reads find an entry; callers treat "" as
        ' having no recent directory.
        localPathText = _regApplicationSettings.GetAppSettingValue("Recent_Used_Open_Save_Dir")
        If String.IsNullOrEmpty(localPathText) Then
            localPathText = ""
            ' save in registry
            _regApplicationSettings.SetAppSettingValue("Recent_Used_Open_Save_Dir", localPathText)
        End If
        Return localPathText

    End Function
    Private Sub Save_RecentlyUsedOpen_Save_Directory_Setting(pstrPath As String)
        ' save in registry
        _regApplicationSettings.SetAppSettingValue("Recent_Used_Open_Save_Dir", pstrPath.ToString)

    End Sub

    Private Sub SaveFile_FromMenu_And_Toolbar_Button()

        ' A file that has already been opened or saved is written in place; otherwise the user is
        ' asked for a name through Save As.
        If CurrentOpenedFile.Length > 0 Then
            SaveCouponFile(CurrentOpenedFile)
        Else
            SaveCouponFileAs()
        End If

        _graphicsSurface.ResetCTRLState()
    End Sub
    ''' <summary>
    ''' Applies the same licence and unsaved-data checks as the dialog path, but does not change the
    ''' cursor or reset the drawing surface.
    ''' </summary>
    Public Sub OpenFile_ExternalEvent(ByVal pstrPath_FileName As String)


        If Licence_Authorised() Then
            Dim operationWasCanceled As Boolean = CheckDataIsDirty_And_Save()
            If operationWasCanceled = False Then
                OpenCouponFile(pstrPath_FileName)
            End If
        End If

    End Sub

End Class
