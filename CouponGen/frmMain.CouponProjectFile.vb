Imports System.IO
Imports System.Xml
Imports ControlledImpedanceStructures
Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports StackLayerData.CConstants

''' <summary>
''' Coupon project files (.cxf): COUPON_GENERATOR_FILE holding the HEADER, LAYERS, STRUCTURES,
''' PROBES and CONFIG sections in that order. The engine's config reader closes the file at the end
''' of its section, so CONFIG_SECTION stays last.
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "New project"

    ''' <summary>
    ''' Offers to save the current project, then empties it and lets the user build the new stack in
    ''' the wizard, which fills the stack grid as the layers are chosen.
    ''' </summary>
    Friend Sub NewCouponProject()
        ' The new project is built only when this returns False; on True nothing is cleared or
        ' opened, but the control state is still reset below.
        If CheckDataIsDirty_And_Save() = False Then
            ' Runs before the wizard so that the wizard fills an empty stack and an engine that
            ' has just been reset.
            InitialiseNewProject()

            ' The wizard gets the form, the engine and the same stack object the grid shows, so
            ' the layers it adds land directly in _stackUpData.
            _frmNewCouponWizard = New frmNewCouponProperties(Me, _CEngineRef, _stackUpData)
            _frmNewCouponWizard.StartPosition = FormStartPosition.CenterParent
            ' ShowDialog is modal, so the lines after it run only once the wizard has closed,
            ' whether it finished or was cancelled.
            _frmNewCouponWizard.ShowDialog()

            ' A cancelled wizard leaves an empty stack, which has nothing to save.
            _CEngineRef.DataHasChanged = (_stackUpData.LayersList.Count > 0)
            _graphicsSurface.Invalidate()
        End If
        ' Reached on both paths, including when the user kept the current project.
        _graphicsSurface.ResetCTRLState()
    End Sub

    ''' <summary>
    ''' Empties the stack, the structures used and the generated coupon. The coupon properties go
    ''' back to their defaults only when the user chose so for new projects; otherwise they stay.
    ''' </summary>
    Friend Sub InitialiseNewProject()
        ' Stack, used structures and engine are emptied first; the grid, structure list and coupon
        ' text refreshes below then show the emptied data.
        _stackUpData.InitialiseAll()
        _impedanceStructures.ClearUserSelectedStructureCollection()
        _CEngineRef.ResetEngine()
        ' When the flag is off, the engine keeps the current coupon properties across the new
        ' project.
        If Always_Restore_Properties_ForNewProjects_Flag Then
            _CEngineRef.SetDefaultCouponProperties(eCOUPON_PROPERTIES.ALL)
        End If

        ' An empty name leaves the project tied to no file until it is saved or opened.
        CurrentOpenedFile = ""
        LoadStackInDataGrid()
        ' Passes -1 here while OpenCouponFile passes 0, since here the used-structure list has
        ' just been emptied.
        RefreshStructuresGrid(-1)
        SetUserCouponText()
        StopFlashTimer()

        ' Cleared after all resets and refreshes so the emptied project counts as unchanged;
        ' NewCouponProject then sets it again from the layer count.
        _CEngineRef.DataHasChanged = False
        _graphicsSurface.Invalidate()
    End Sub

#End Region

#Region "Open"

    ''' <summary>
    ''' Reads a coupon file into a new project. The file's values are in its own units, which the
    ''' config section sets on the engine, so the structure catalogue and the units box follow them.
    ''' A file of an older format is copied aside first, since the next save writes the current one.
    ''' </summary>
    Friend Sub OpenCouponFile(ByVal a_strPath_FileName As String)
        ' A missing file returns before InitialiseNewProject, so the current project and its
        ' unsaved changes stay untouched.
        If File.Exists(a_strPath_FileName) = False Then
            Display_FadeMessageBox(_locStringResource.GetString("STR_FILE_DOES_NOT_EXIST"), -1, -1, False)
            Exit Sub
        End If

        ' Taken before the project is cleared and before the CONFIG section sets the file's units
        ' on the engine; at the conversion below it is the unit the structure catalogue is still
        ' held in.
        Dim ePreviousUnits As Metrics.CUnits.eUNITS = _CEngineRef.Units
        InitialiseNewProject()

        ' HeaderData holds default values until HEADER is read, and LAYERS and CONFIG take
        ' File_Version from it, so the header must precede them in the file or those readers get
        ' the default version.
        Dim HeaderData As New structCOUPONFILE_HEADER_DATA
        Dim xmlReader As New XmlTextReader(a_strPath_FileName)
        ' With no resolver, external DTDs and entities named in the file are not fetched.
        xmlReader.XmlResolver = Nothing
        ' Without whitespace nodes, each Read in a section reader lands directly on the next
        ' element, text or end tag; the indented layout SaveCouponFile writes depends on this.
        xmlReader.WhitespaceHandling = WhitespaceHandling.None
        Try
            ' Each section reader consumes its section and returns, and this loop continues from
            ' there; elements with other names are passed over node by node.
            While xmlReader.Read()
                If xmlReader.NodeType = XmlNodeType.Element Then
                    Select Case xmlReader.Name
                        Case _strCOUPON_PROJECT_FILE_HEADER_SECTION
                            HeaderData = ReadCouponFile_Header_Section(xmlReader)
                        Case _strCOUPON_PROJECT_FILE_LAYERS_SECTION
                            ReadCouponFile_Layers_Section(xmlReader, HeaderData.File_Version)
                        Case _strCOUPON_PROJECT_FILE_STRUCTURES_SECTION
                            ReadCouponFile_Structures_Section(xmlReader)
                        Case _strCOUPON_PROJECT_FILE_PROBES_SECTION
                            ReadCouponFile_Probe_Section(xmlReader)
                        Case _strCOUPON_PROJECT_FILE_CONFIG_SECTION
                            ReadCouponFile_Config_Section(xmlReader, HeaderData.File_Version, HeaderData.Style_Used)
                    End Select
                End If
            End While
        Finally
            ' Runs even when a value fails to parse. The exception then goes to the caller with
            ' the project already emptied and CurrentOpenedFile still blank.
            xmlReader.Close()
        End Try

        ' The version check uses the header just read; a file with no header is checked against
        ' the default version value.
        If CheckFileVersionCompatibility(HeaderData.File_Version) = MConstants.eFILE_VERSION_COMPARE_STATUS.OLDER Then
            CreateBackupOfFile(a_strPath_FileName, HeaderData)
        End If

        ' Converts the catalogue from the unit it had before opening to the one the file set. When
        ' both units are the same, it converts from and to that one unit.
        _impedanceStructures.ConvertUnits_MasterCollectionStructures(ePreviousUnits, _CEngineRef.Units)
        ' The drawing page, and then the units box, follow the unit the file set rather than the
        ' one used before opening.
        _graphicsSurface.SetPageUnitFromCurrentUnit()
        SelectUnitsComboBoxIndex(_CEngineRef.Units)

        LoadStackInDataGrid()
        ' Runs once StructuresUsedList has been filled by the STRUCTURES reader.
        RefreshStructuresGrid(0)
        SetUserCouponText()
        ' The style named in the header is set before ReGenerate rebuilds the coupon, and the view
        ' is zoomed to fit only after that rebuild.
        _CEngineRef.Current_Coupon_Style_Used = HeaderData.Style_Used
        ReGenerate()
        _graphicsSurface.ZoomExtents()

        ' The notice is shown after the coupon is rebuilt and displayed, so the user sees the
        ' loaded result behind it.
        If _blnOldMixedLayerDataInFile Then
            ' Mixed layers saved without a processing mode were loaded as signal layers.
            Dim frmMixedLayers As New frmMixedLayersMessage
            frmMixedLayers.StartPosition = FormStartPosition.CenterParent
            frmMixedLayers.ShowDialog()
        End If

        ' The path, the recent-files entry and the cleared change flag are set only after every
        ' step above has finished without an exception.
        CurrentOpenedFile = a_strPath_FileName
        _regMRU_List.Add(a_strPath_FileName)
        _CEngineRef.DataHasChanged = False
    End Sub

    ''' <summary>
    ''' Adds one used structure per STRUCTURE element. Its picture and group come from the
    ''' catalogue by its number, as for an import.
    ''' </summary>
    Private Sub ReadCouponFile_Structures_Section(ByRef xmlReader As XmlTextReader)
        ' The one variable is reused: each STRUCTURE start tag replaces it with a new instance, so
        ' every entry added to the list is a separate object.
        Dim objStructure As CStructure = Nothing

        While xmlReader.Read()
            ' Only end tags are tested here; field end tags are never reached, because
            ' ReadContentAsString below stops on them and the next Read moves past.
            If xmlReader.NodeType = XmlNodeType.EndElement Then
                If xmlReader.Name = _strCOUPON_PROJECT_FILE_STRUCTURE Then
                    ' The structure is added at its end tag, after all its fields have been set.
                    _impedanceStructures.StructuresUsedList.Add(objStructure)
                ElseIf xmlReader.Name = _strCOUPON_PROJECT_FILE_STRUCTURES_SECTION Then
                    ' Leaves the reader on the STRUCTURES end tag, so the next Read in
                    ' OpenCouponFile goes on to the following section.
                    Exit While
                End If
            ElseIf xmlReader.Name = _strCOUPON_PROJECT_FILE_STRUCTURE Then
                objStructure = New CStructure
            Else
                ' The name is kept before Read moves the reader off the element, since the value
                ' node that follows it carries no name.
                Dim strElement As String = xmlReader.Name
                ' Moves onto the value; an empty element leaves it on its end tag, read as "".
                xmlReader.Read()
                ' For a value such as "0.5", this reads the text and stops on the field's end tag.
                ' Already on an end tag, it returns "" without moving, and XmlConvert then throws
                ' for any numeric or boolean field.
                Dim strValue As String = xmlReader.ReadContentAsString()
                ' An element name not listed here has its value read and dropped, so unknown
                ' fields are skipped.
                Select Case strElement
                    ' XmlConvert parses without regard to the machine's culture, matching the
                    ' XmlConvert.ToString calls used when saving; for example, "0.5" reads back
                    ' the same under a comma-decimal locale.
                    Case _strCOUPON_PORJECT_FILE_STRUCTURE_ID : objStructure.Structure_ID = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_NAME : objStructure.Structure_Name = strValue
                    ' Picture and group are not saved in the file; both are looked up from the
                    ' catalogue each time the number is read.
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_NUMBER
                        objStructure.Structure_Number = XmlConvert.ToInt32(strValue)
                        objStructure.Structure_Image = _impedanceStructures.GetStructureImageByNumber(objStructure.Structure_Number)
                        objStructure.Structure_MainType = _impedanceStructures.GetStructureGroupByNumber(objStructure.Structure_Number)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_01 : objStructure.SignalLayer1 = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_02 : objStructure.SignalLayer2 = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_UPPER : objStructure.RefPlaneLayerUpper = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_LOWER : objStructure.RefPlaneLayerLower = XmlConvert.ToInt32(strValue)
                    ' XmlConvert.ToBoolean takes "true", "false", "1" or "0", and the writer
                    ' produces "true" or "false".
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_TOBE_GENERATED : objStructure.ToBeGenerated = XmlConvert.ToBoolean(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_S1 : objStructure.Structure_S1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W1 : objStructure.Structure_W1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W2 : objStructure.Structure_W2 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G1 : objStructure.Structure_G1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G2 : objStructure.Structure_G2 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_O1 : objStructure.Structure_O1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_D1 : objStructure.Structure_D1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_T1 : objStructure.Structure_T1 = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_ZO : objStructure.TargetImpedance = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_TOLERANCE : objStructure.TargetTolerance = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT : objStructure.Loss_Structure_Trace_Width_Probe_Exit = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_LEAD_IN : objStructure.Loss_Structure_Trace_Width_Lead_In = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SET2SEIL_TRACE_SEPARATION : objStructure.Loss_Structure_SET2SEIL_Trace_Separation = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SIGNAL_PAD_SIZE : objStructure.Loss_Structure_Signal_Pad_Size = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE : objStructure.Loss_Structure_AntiPad_Additional_Size = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_SIZE : objStructure.Loss_Structure_Via_Hole_Size = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_START : objStructure.Loss_Structure_Via_Hole_Layer_Start = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_END : objStructure.Loss_Structure_Via_Hole_Layer_End = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_STRUCTURE_DESCRIPTION : objStructure.CITSTEST_StructureDescription = strValue
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_IMPEDANCE : objStructure.CITSTEST_Impedance = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_SIGNAL_LAYER : objStructure.CITSTEST_SignalLayer = XmlConvert.ToInt32(strValue)
                    ' Enum-typed fields are saved as their integer values via CInt, so they are
                    ' read back here with ToInt32.
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_UNITS : objStructure.CITSTEST_Horizontal_Units = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_FROM : objStructure.CITSTEST_Horizontal_TestFrom = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_TO : objStructure.CITSTEST_Horizontal_TestTo = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_METHOD : objStructure.CITSTEST_Horizontal_TestMethod = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_VERTICAL_OHMS_PER_DIVISION : objStructure.CITSTEST_Vertical_OhmsPerDivision = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_LOCKED : objStructure.CITSTEST_ToleranceLocked = XmlConvert.ToBoolean(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MODE : objStructure.CITSTEST_ToleranceMode = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_PLUS : objStructure.CITSTEST_Tolerance_Plus = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MINUS : objStructure.CITSTEST_Tolerance_Minus = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_UNBALANCED_WARNING_LIMIT : objStructure.CITSTEST_UnbalancedWarningLimit = XmlConvert.ToSingle(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_TEST_TYPE : objStructure.CITSTEST_ProbeTestType = XmlConvert.ToInt32(strValue)
                    Case _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_CHANNEL_SELECTION : objStructure.CITSTEST_ProbeChannelSelection = XmlConvert.ToInt32(strValue)
                End Select
            End If
        End While
    End Sub

#End Region

#Region "Save"

    ''' <summary>
    ''' Writes the root element with HEADER, LAYERS, STRUCTURES and PROBES, then CONFIG, in the
    ''' order OpenCouponFile's readers need. An existing file at the path is overwritten.
    ''' </summary>
    Friend Sub SaveCouponFile(ByVal a_strPath_FileName As String)
        ' With no encoding given, XmlTextWriter writes UTF-8 and creates or truncates the file at
        ' once.
        Dim xmlWriter As New XmlTextWriter(a_strPath_FileName, Nothing)
        Try
            ' The indentation adds whitespace that the reader discards through
            ' WhitespaceHandling.None.
            xmlWriter.Formatting = Formatting.Indented
            xmlWriter.WriteStartDocument()
            xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_MAIN_HEADER)

            ' HEADER goes first because the LAYERS and CONFIG readers take the file version from
            ' it.
            WriteCouponFile_Header_Section(xmlWriter)
            WriteCouponFile_Layers_Section(xmlWriter)
            WriteCouponFile_Structures_Section(xmlWriter)
            WriteCouponFile_Probe_Section(xmlWriter)

            ' CONFIG is written last, and the engine fills its content, since the engine's config
            ' reader ends the read.
            xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_CONFIG_SECTION)
            _CEngineRef.WriteConfigContent(xmlWriter)
            xmlWriter.WriteEndElement()

            ' Closes the root element opened above.
            xmlWriter.WriteEndElement()
            xmlWriter.WriteEndDocument()
        Finally
            ' On an exception the file may be left partly written, and the path, recent-files list
            ' and change flag below are not updated.
            xmlWriter.Close()
        End Try

        ' Marks the saved path as the current file and the project as unchanged, only after the
        ' writer has closed without error.
        CurrentOpenedFile = a_strPath_FileName
        _regMRU_List.Add(a_strPath_FileName)
        _CEngineRef.DataHasChanged = False
    End Sub

    ''' <summary>
    ''' Opens in the folder used last for opening or saving, and remembers the folder saved to.
    ''' </summary>
    Friend Sub SaveCouponFileAs()
        _dlgSaveFile.DefaultExt = ".cxf"
        _dlgSaveFile.Filter = "Coupon Files (*.cxf)|*.cxf"
        _dlgSaveFile.InitialDirectory = Read_RecentlyUsed_Open_Save_Directory_Setting()
        ' Clearing the name stops the dialog from proposing the previous file name.
        _dlgSaveFile.FileName = ""
        If _dlgSaveFile.ShowDialog() = DialogResult.OK Then
            SaveCouponFile(_dlgSaveFile.FileName)
            ' The folder is stored only when a file was chosen and the save returned without an
            ' exception.
            Save_RecentlyUsedOpen_Save_Directory_Setting(Path.GetDirectoryName(_dlgSaveFile.FileName))
        End If
    End Sub

    ''' <summary>
    ''' Written as start tag, value, end tag even when empty, as the section readers expect; so are
    ''' the LAYERS and STRUCTURES sections, whose readers stop only at their end tag.
    ''' </summary>
    Private Shared Sub WriteCouponFileElement(ByRef a_xmlWriter As XmlTextWriter, ByVal a_strName As String, ByVal a_strValue As String)
        ' The start tag is written even for an empty value, so the reader always finds a value or
        ' an end tag right after it.
        a_xmlWriter.WriteStartElement(a_strName)
        a_xmlWriter.WriteString(a_strValue)
        ' WriteFullEndElement forces an end tag; a self-closing tag would make the reader's next
        ' Read skip to the following element.
        a_xmlWriter.WriteFullEndElement()
    End Sub

    ''' <summary>
    ''' STYLE_GENERATED takes the names ReadCouponFile_Header_Section reads; a style it has no name
    ''' for is saved as NONE.
    ''' </summary>
    Private Sub WriteCouponFile_Header_Section(ByRef a_xmlWriter As XmlTextWriter)
        Dim strStyle As String
        ' Most styles are written under their enum names, but three differ.
        ' STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 is written as STYLE_ATLAS_GGB_SET2DIL_REV3, and
        ' STYLE_ATLAS_DELTA_L is written as STYLE_ATLAS_DELTA_L3.
        Select Case _CEngineRef.Current_Coupon_Style_Used
            Case eCOUPONSTYLE.STYLE1 : strStyle = "STYLE1"
            Case eCOUPONSTYLE.STYLE1M : strStyle = "STYLE1M"
            Case eCOUPONSTYLE.STYLE2 : strStyle = "STYLE2"
            Case eCOUPONSTYLE.STYLE3 : strStyle = "STYLE3"
            Case eCOUPONSTYLE.STYLE4 : strStyle = "STYLE4"
            Case eCOUPONSTYLE.STYLE_SMA_1 : strStyle = "STYLE_SMA_1"
            Case eCOUPONSTYLE.STYLE_SMA_2 : strStyle = "STYLE_SMA_2"
            Case eCOUPONSTYLE.STYLE_RIE : strStyle = "STYLE_RIE"
            Case eCOUPONSTYLE.STYLE_INGUN : strStyle = "STYLE_INGUN"
            Case eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 : strStyle = "STYLE_ATLAS_GGB_SET2DIL_REV3"
            Case eCOUPONSTYLE.STYLE_ATLAS_SPP : strStyle = "STYLE_ATLAS_SPP"
            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L : strStyle = "STYLE_ATLAS_DELTA_L3"
            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4 : strStyle = "STYLE_ATLAS_DELTA_L4"
            Case eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL : strStyle = "STYLE_ATLAS_DELTA_L4_FINAL"
            Case Else : strStyle = "NONE"
        End Select

        a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_HEADER_SECTION)
        ' This version is what CheckFileVersionCompatibility compares on opening to decide whether
        ' a backup is made.
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_VERSION, MConstants._CURRENT_COUPON_FILE_VERSION.ToString)
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_APP_VERSION, My.Application.Info.Version.ToString)
        ' Units are written as the enum's member name, not its number.
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_UNITS, _CEngineRef.Units.ToString)
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_LAST_STYLE_GENERATED, strStyle)
        a_xmlWriter.WriteEndElement()
    End Sub

    ''' <summary>
    ''' Each layer with the type and mixed-processing texts ReadCouponFile_Layers_Section reads.
    ''' </summary>
    Private Sub WriteCouponFile_Layers_Section(ByRef a_xmlWriter As XmlTextWriter)
        a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_LAYERS_SECTION)
        For Each objLayer As CLayer In _stackUpData.LayersList
            ' Any type other than PLANE or MIXED is saved as SIGNAL.
            Dim strType As String = "SIGNAL"
            If objLayer.LayerType = eLAYERTYPE.PLANE Then strType = "PLANE"
            If objLayer.LayerType = eLAYERTYPE.MIXED Then strType = "MIXED"
            ' NONE is saved when the processing mode is neither of the two tested here, including
            ' for non-mixed layers.
            Dim strMixedMode As String = "NONE"
            If objLayer.MixedLayerProcessing = eMixedLayerProcessing.ProcessAsSignal Then strMixedMode = "SIGNAL_PROC"
            If objLayer.MixedLayerProcessing = eMixedLayerProcessing.ProcessAsPlane Then strMixedMode = "PLANE_PROC"

            a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_LAYER)
            ' The layer number and invert flag go through XmlConvert so they read back the same on
            ' any machine culture.
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_LAYER_NUMBER, XmlConvert.ToString(objLayer.LayerNumber))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_LAYER_TYPE, strType)
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_LAYER_MIXED_PROCESSING_MODE, strMixedMode)
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_LAYER_INVERT_TEXT, XmlConvert.ToString(objLayer.InvertText))
            ' A LAYER always has four children, so WriteEndElement here gives a full end tag.
            a_xmlWriter.WriteEndElement()
        Next
        ' With no layers, this still writes a separate end tag, on which the layers reader stops.
        a_xmlWriter.WriteFullEndElement()
    End Sub

    ''' <summary>
    ''' Writes one STRUCTURE per used structure, with fields matching
    ''' ReadCouponFile_Structures_Section. Picture and group are left out because the reader
    ''' rebuilds them from the structure number.
    ''' </summary>
    Private Sub WriteCouponFile_Structures_Section(ByRef a_xmlWriter As XmlTextWriter)
        a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_STRUCTURES_SECTION)
        For Each s As CStructure In _impedanceStructures.StructuresUsedList
            a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_STRUCTURE)
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PORJECT_FILE_STRUCTURE_ID, XmlConvert.ToString(s.Structure_ID))
            ' Free-text values such as the name and CITS description are escaped by WriteString,
            ' and ReadContentAsString restores them on reading.
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_NAME, s.Structure_Name)
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_NUMBER, XmlConvert.ToString(s.Structure_Number))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_01, XmlConvert.ToString(s.SignalLayer1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_02, XmlConvert.ToString(s.SignalLayer2))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_UPPER, XmlConvert.ToString(s.RefPlaneLayerUpper))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_LOWER, XmlConvert.ToString(s.RefPlaneLayerLower))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_TOBE_GENERATED, XmlConvert.ToString(s.ToBeGenerated))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_S1, XmlConvert.ToString(s.Structure_S1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W1, XmlConvert.ToString(s.Structure_W1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W2, XmlConvert.ToString(s.Structure_W2))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G1, XmlConvert.ToString(s.Structure_G1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G2, XmlConvert.ToString(s.Structure_G2))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_O1, XmlConvert.ToString(s.Structure_O1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_D1, XmlConvert.ToString(s.Structure_D1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_T1, XmlConvert.ToString(s.Structure_T1))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_ZO, XmlConvert.ToString(s.TargetImpedance))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_TOLERANCE, XmlConvert.ToString(s.TargetTolerance))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT, XmlConvert.ToString(s.Loss_Structure_Trace_Width_Probe_Exit))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_LEAD_IN, XmlConvert.ToString(s.Loss_Structure_Trace_Width_Lead_In))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SET2SEIL_TRACE_SEPARATION, XmlConvert.ToString(s.Loss_Structure_SET2SEIL_Trace_Separation))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SIGNAL_PAD_SIZE, XmlConvert.ToString(s.Loss_Structure_Signal_Pad_Size))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE, XmlConvert.ToString(s.Loss_Structure_AntiPad_Additional_Size))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_SIZE, XmlConvert.ToString(s.Loss_Structure_Via_Hole_Size))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_START, XmlConvert.ToString(s.Loss_Structure_Via_Hole_Layer_Start))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_END, XmlConvert.ToString(s.Loss_Structure_Via_Hole_Layer_End))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_STRUCTURE_DESCRIPTION, s.CITSTEST_StructureDescription)
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_IMPEDANCE, XmlConvert.ToString(s.CITSTEST_Impedance))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_SIGNAL_LAYER, XmlConvert.ToString(s.CITSTEST_SignalLayer))
            ' CInt saves the enum as its integer value, which the reader parses back with ToInt32.
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_UNITS, XmlConvert.ToString(CInt(s.CITSTEST_Horizontal_Units)))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_FROM, XmlConvert.ToString(s.CITSTEST_Horizontal_TestFrom))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_TO, XmlConvert.ToString(s.CITSTEST_Horizontal_TestTo))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_METHOD, XmlConvert.ToString(CInt(s.CITSTEST_Horizontal_TestMethod)))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_VERTICAL_OHMS_PER_DIVISION, XmlConvert.ToString(s.CITSTEST_Vertical_OhmsPerDivision))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_LOCKED, XmlConvert.ToString(s.CITSTEST_ToleranceLocked))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MODE, XmlConvert.ToString(CInt(s.CITSTEST_ToleranceMode)))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_PLUS, XmlConvert.ToString(s.CITSTEST_Tolerance_Plus))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MINUS, XmlConvert.ToString(s.CITSTEST_Tolerance_Minus))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_UNBALANCED_WARNING_LIMIT, XmlConvert.ToString(s.CITSTEST_UnbalancedWarningLimit))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_TEST_TYPE, XmlConvert.ToString(CInt(s.CITSTEST_ProbeTestType)))
            WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_CHANNEL_SELECTION, XmlConvert.ToString(CInt(s.CITSTEST_ProbeChannelSelection)))
            ' Every STRUCTURE has children, so its end tag is written in full.
            a_xmlWriter.WriteEndElement()
        Next
        ' A project with no used structures still gets a full STRUCTURES end tag, where the
        ' structures reader stops.
        a_xmlWriter.WriteFullEndElement()
    End Sub

    ''' <summary>
    ''' Writes the selected single-ended, differential and other probe names as text inside one
    ''' PROBE_SELECTION element.
    ''' </summary>
    Private Sub WriteCouponFile_Probe_Section(ByRef a_xmlWriter As XmlTextWriter)
        a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_PROBES_SECTION)
        a_xmlWriter.WriteStartElement(_strCOUPON_PROJECT_FILE_PROBE_SELECTION)
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_PROBE_SELECTED_SE, _CEngineRef.Probe.CurrentSelected_SingleEndedProbe)
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_PROBE_SELECTED_DIFF, _CEngineRef.Probe.CurrentSelected_DifferentialProbe)
        WriteCouponFileElement(a_xmlWriter, _strCOUPON_PROJECT_FILE_PROBE_SELECTED_OTHER, _CEngineRef.Probe.CurrentSelected_OtherProbe)
        ' The first call closes PROBE_SELECTION and the second closes the PROBES section.
        a_xmlWriter.WriteEndElement()
        a_xmlWriter.WriteEndElement()
    End Sub

#End Region

End Class
