' Imports a stackup and impedance-structure description from an XML file with the .stkx extension
' into the coupon generator's data. Import_Speedstack_XML lets the user pick the file, then makes
' two separate forward-only passes over it with an XmlTextReader: one scans for a cross-hatch
' layer type to warn about, and the other dispatches top-level sections to nested readers. Each
' nested reader advances the shared reader until its own closing tag or a known last child, then
' returns control to its caller's loop. Copper entries become CLayer objects appended to the
' stackup, and structure entries become CStructure objects appended to the used-structures list,
' which is then sorted and renumbered. The Set...Reference methods must all be called before
' importing, because every stage uses those references.
Imports System.IO
Imports StackLayerData
Imports CouponEngine
Imports ControlledImpedanceStructures
Imports System.Xml
Imports System.Resources
Imports System.Reflection
Imports System.ComponentModel

Imports Metrics
Public Class CPolarSpeedstackXML_Importer


    ''' <summary>
    ''' Main form, used for the recent-directory setting, the cursor, the units combo box, fade
    ''' messages and decimal parsing.
    ''' </summary>
    Dim _frmMainRef As frmMain
    ''' <summary>
    ''' Stackup whose LayersList receives one CLayer per accepted copper entry, in file order.
    ''' </summary>
    Dim _stackUpRef As CStackup
    Dim _structures As CStructuresMain
    ''' <summary>
    ''' Coupon engine, used to sort structures and count signal pads after the import, and to supply
    ''' the master structure collection and the stackup layer range for each imported structure.
    ''' </summary>
    Dim _couponEngine As CCouponEngine
    Dim _gfxEngine As CMainGraphicsSurface
    ''' <summary>
    ''' Defaults handed to every imported structure through
    ''' Assign_CITs_Test_Settings_From_Global_Defaults.
    ''' </summary>
    Private _CITS_DefaultGlobalSettingsRef As CCITS_GlobalSettings
    ''' <summary>
    ''' The assembly is loaded in a field initializer, so a missing LocalizationResource assembly
    ''' makes construction of this class throw.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private _locStringResource As ResourceManager = New ResourceManager("LocalizationResource.ImportMessageStrings", _myResources)

    ''' <summary>
    ''' Only the test-setting defaults come in here; all other references arrive through the setter
    ''' methods below.
    ''' </summary>
    Public Sub New(ByRef citsDefaults As CCITS_GlobalSettings)
        _CITS_DefaultGlobalSettingsRef = citsDefaults

    End Sub
    Public Sub SetMainFormReference(ByRef a_frm As frmMain)

        _frmMainRef = a_frm
    End Sub


    Public Sub SetStackupReference(ByRef a_stackup As CStackup)
        _stackUpRef = a_stackup
    End Sub


    Public Sub SetStructuresReference(ByRef a_structures As CStructuresMain)
        _structures = a_structures
    End Sub
    Public Sub SetCouponEngineReference(ByRef a_couponEng As CCouponEngine)
        _couponEngine = a_couponEng
    End Sub

    Public Sub SetGraphicsSurfaceReference(ByRef a_gfxEngine As CMainGraphicsSurface)

        _gfxEngine = a_gfxEngine
    End Sub

    ''' <summary>
    ''' Entry point for an import. Any exception from the dialog, either pass over the file, or the
    ''' post-processing lands in the single Catch below, and layers or structures added before the
    ''' failure stay in their lists.
    ''' </summary>
    Public Sub Import_Speedstack_XML()
        Try
            Dim OFD As New OpenFileDialog
            OFD.DefaultExt = ".stkx"
            OFD.CheckPathExists = True
            OFD.Filter = "Speedstack XML Files (*.stkx)|*.stkx"

            ' An empty stored setting and a directory that no longer exists both fall back to the
            ' executable's folder.
            Dim strRecentDir As String = _frmMainRef.Read_RecentlyUsed_Open_Save_Directory_Setting

            ' An empty stored setting and a directory that no longer exists both fall back to the
            ' executable's folder.
            If strRecentDir = "" Then
                OFD.InitialDirectory = Application.StartupPath
            Else
                If (System.IO.Directory.Exists(strRecentDir)) Then
                    OFD.InitialDirectory = strRecentDir
                Else
                    OFD.InitialDirectory = Application.StartupPath
                End If
            End If
            OFD.FileName = ""
            Dim strSpeedstackXMLFilePath As String = ""

            ' A cancelled dialog skips both file passes, but the sort, renumbering and pad count
            ' below still run on the existing structure list.
            If OFD.ShowDialog = System.Windows.Forms.DialogResult.OK Then
                ' Each file pass also checks existence and read-only state and sets its own
                ' cursor, so the wait cursor here mainly covers the gap between the dialog closing
                ' and the first pass starting.
                _frmMainRef.Cursor = Cursors.WaitCursor
                strSpeedstackXMLFilePath = OFD.FileName

                'Search for hatch planes in XML file and warn user that hatch will not come in.
                'Set a flag for hatch plane so that it will not be converted.

                CheckSpeedstackXMLFile_ForCrossHatchLayers(strSpeedstackXMLFilePath)

                ' A second independent pass that opens its own reader. The hatch check above only
                ' shows a warning; cross-hatch copper is dropped later in GetCopperData because
                ' its layer type falls into that method's Case Else.
                OpenAndReadSpeedstackXMLFile(strSpeedstackXMLFilePath)

                _frmMainRef.Cursor = Cursors.Default

            End If
            ' Sorting must come before renumbering so that IDs 1..n follow the sorted order; the
            ' provisional Count+1 IDs set while reading are overwritten here.
            _couponEngine.Shell_Sort_Structures_By_Layer()
            ReAssignStructureIDNumbers(_structures.StructuresUsedList)

            _couponEngine.SetTotalNumberOfSignalPads_Style2_3()


        Catch oFileEx As Exception

            _frmMainRef.Cursor = Cursors.Default
            System.Console.WriteLine(oFileEx.Message)
            Dim _msgBox As New CustomMessageBox(_locStringResource.GetString("STR_IMPORT_FAILED"), MessageBoxButtons.OK)
            _msgBox.ShowDialog()


        End Try
    End Sub
    ''' <summary>
    ''' Scans layer types until the first cross-hatch one and warns once if any is found. A missing
    ''' file shows a fade message and returns, and a read-only file only triggers an informational
    ''' box before reading goes on.
    ''' </summary>
    Public Sub CheckSpeedstackXMLFile_ForCrossHatchLayers(ByVal pstrSpeedstackXMLFilePath As String)
        Dim bolIsHatchLayerPresent As Boolean = False

        Dim bolFileExists As Boolean = True
        If Not (System.IO.File.Exists(pstrSpeedstackXMLFilePath)) Then
            bolFileExists = False

        End If
        If bolFileExists = False Then
            _frmMainRef.Display_FadeMessageBox(_locStringResource.GetString("STR_FILE_DOES_NOT_EXIST"), -1, -1, False)
            _frmMainRef.Cursor = Cursors.Default
            Exit Sub
        End If


        If (System.IO.File.GetAttributes(pstrSpeedstackXMLFilePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Dim _msgBox As New CustomMessageBox(_locStringResource.GetString("STR_FILE_OPENING_IS_READ_ONLY"), MessageBoxButtons.OK)
            _msgBox.ShowDialog()
        End If
        ' Lets the form repaint after the dialog closes, before the wait cursor is set and the
        ' blocking read starts.
        Application.DoEvents()
        _frmMainRef.Cursor = Cursors.WaitCursor


        Dim xmlreader As New XmlTextReader(pstrSpeedstackXMLFilePath)
        xmlreader.WhitespaceHandling = WhitespaceHandling.None
        ' With no resolver, external references in the file are not fetched.
        xmlreader.XmlResolver = Nothing
        Try

        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "LayerType"
                        ' Read moves from the LayerType start tag onto its text node, so
                        ' ReadContentAsString returns the element's text, e.g.
                        ' <LayerType>5</LayerType> gives "5".
                        xmlreader.Read()
                        Dim str_layerType = xmlreader.ReadContentAsString
                        ' A plain string comparison, so text such as "05" is not treated as
                        ' cross-hatch.
                        If str_layerType = "5" Then ' Cross Hatch layer
                            bolIsHatchLayerPresent = True
                            Exit While
                        End If

                End Select
            Else
                ' Scanning stops at the end of the Stack element even if more content follows.
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "Stack") Then
                    Exit While
                End If

            End If

        End While

        Finally
            ' Closing in Finally releases the file even when parsing throws; the exception still
            ' reaches the Catch in Import_Speedstack_XML.
            xmlreader.Close()
        End Try

        If bolIsHatchLayerPresent = True Then
            MsgBox(_locStringResource.GetString("STR_IMPORT_HATCH_PLANES_WARNING"))
        End If


    End Sub
    ''' <summary>
    ''' Reads the whole stack. Section readers are called while the reader sits on a section's start
    ''' tag, and each one returns once it reaches that section's end tag, so this loop resumes with
    ''' the next sibling. Layers are therefore appended in the order the StackCollection lists them.
    ''' </summary>
    Private Sub OpenAndReadSpeedstackXMLFile(ByVal pstrSpeedstackXMLFilePath As String)


        Dim bolFileExists As Boolean = True
        If Not (System.IO.File.Exists(pstrSpeedstackXMLFilePath)) Then
            bolFileExists = False

        End If
        If bolFileExists = False Then
            _frmMainRef.Display_FadeMessageBox(_locStringResource.GetString("STR_FILE_DOES_NOT_EXIST"), -1, -1, False)
            _frmMainRef.Cursor = Cursors.Default
            Exit Sub
        End If


        If (System.IO.File.GetAttributes(pstrSpeedstackXMLFilePath) And FileAttributes.ReadOnly) = FileAttributes.ReadOnly Then
            Dim _msgBox As New CustomMessageBox(_locStringResource.GetString("STR_FILE_OPENING_IS_READ_ONLY"), MessageBoxButtons.OK)
            _msgBox.ShowDialog()
        End If
        Application.DoEvents()
        _frmMainRef.Cursor = Cursors.WaitCursor

        Dim xmlreader As New XmlTextReader(pstrSpeedstackXMLFilePath)
        xmlreader.WhitespaceHandling = WhitespaceHandling.None
        xmlreader.XmlResolver = Nothing
        Try


        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "Version"
                        xmlreader.Read()
                        Dim VersionNumber_String = xmlreader.ReadContentAsString
                    Case "Units"
                        xmlreader.Read()
                        Dim str_units = xmlreader.ReadContentAsString
                        ' CInt throws on non-numeric text, which aborts the import. Codes map 3 to
                        ' micron, 4 to thou, 5 to millimeter and 6 to inch; any other number falls
                        ' back to thou.
                        Select Case CInt(str_units)
                            Case Is = 3
                                _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Micron
                            Case Is = 4
                                _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Thou
                            Case Is = 5
                                _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Millimeter
                            Case Is = 6
                                _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Inch
                            Case Else
                                _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Thou
                        End Select
                    Case "FileName"
                        xmlreader.Read()
                        Dim str_file_name = xmlreader.ReadContentAsString
                    ' No call is made here, so this loop walks StackDescription's child nodes
                    ' itself, and they match none of the cases.
                    Case "StackDescription"
                        'don't need to read
                    Case "HatchProfile"
                        Read_SpeedstackXMLFile_HatchProfileSection(xmlreader)
                    Case "StackCollection"
                        Read_SpeedstackXMLFile_StackCollectionSection(xmlreader)
                    Case "StructureCollection"
                        Read_SpeedstackXMLFile_StructureCollectionSection(xmlreader)
                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "Stack") Then
                    Exit While
                End If

            End If

        End While

        Finally
            xmlreader.Close()
        End Try
    End Sub
    ''' <summary>
    ''' Walks HatchProfile up to its end tag. Pitch and width text goes to the form's fixed-decimal
    ''' parser, which gets the four separators listed here.
    ''' </summary>
    Private Sub Read_SpeedstackXMLFile_HatchProfileSection(ByRef xmlReader As XmlTextReader)
        Dim strarrDelimiters() As String = {".", ",", ";", ":"}

        While (xmlReader.Read())
            ' Do some work here on the data.
            If (xmlReader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlReader.Name
                Dim strHatchData As String
                Select Case node_name
                    Case "HatchPitch"
                        xmlReader.Read()
                        strHatchData = xmlReader.ReadContentAsString
                        _frmMainRef.ToSingle_Fixed_Decimal(strHatchData, strarrDelimiters)
                    Case "HatchWidth"
                        xmlReader.Read()
                        strHatchData = xmlReader.ReadContentAsString
                        _frmMainRef.ToSingle_Fixed_Decimal(strHatchData, strarrDelimiters)
                    Case "HatchSet"
                        xmlReader.Read()
                        Dim HatchSetNumber = xmlReader.ReadContentAsString

                End Select
            Else
                If (xmlReader.NodeType = System.Xml.XmlNodeType.EndElement And xmlReader.Name = "HatchProfile") Then
                    Exit While
                End If

            End If

        End While
    End Sub


    ''' <summary>
    ''' Hands each Structure start element to Extract_And_Save_StructureData. Elements that reader
    ''' leaves behind match no case here and are passed over until the StructureCollection end tag.
    ''' </summary>
    Private Sub Read_SpeedstackXMLFile_StructureCollectionSection(ByRef xmlReader As XmlTextReader)
        While (xmlReader.Read())
            ' Do some work here on the data.
            If (xmlReader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlReader.Name
                Select Case node_name
                    Case "Structure"
                        Extract_And_Save_StructureData(xmlReader)
                End Select
            Else
                If (xmlReader.NodeType = System.Xml.XmlNodeType.EndElement And xmlReader.Name = "StructureCollection") Then
                    Exit While
                End If

            End If

        End While
    End Sub

    ''' <summary>
    ''' Copper in the stack comes from four element kinds. FlexCore shares the Core reader, so it
    ''' follows the same CopperPresent, UpperCopper and LowerCopper rules.
    ''' </summary>
    Private Sub Read_SpeedstackXMLFile_StackCollectionSection(ByRef xmlReader As XmlTextReader)

        While (xmlReader.Read())
            ' Do some work here on the data.
            If (xmlReader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlReader.Name
                Select Case node_name
                    Case "Foil"
                        Extract_And_Save_FoilLayerData(xmlReader)
                    Case "Core"
                        Extract_And_save_CoreLayerData(xmlReader)
                    Case "FlexCore"
                        Extract_And_save_CoreLayerData(xmlReader)
                    Case "RCC"
                        Extract_And_save_RCCLayerData(xmlReader)

                End Select
            Else
                If (xmlReader.NodeType = System.Xml.XmlNodeType.EndElement And xmlReader.Name = "StackCollection") Then
                    Exit While
                End If

            End If

        End While


    End Sub
    ''' <summary>
    ''' Collects one structure's fields and appends a new CStructure. Any field absent from the file
    ''' stays 0, or "" for the name. T1 is never read, so Structure_T1 is always 0 here.
    ''' </summary>
    Private Sub Extract_And_Save_StructureData(ByRef xmlreader As XmlTextReader)
        Dim strStructName As String = ""
        Dim StructName As String
        Dim intStructNumber As Integer
        Dim intLayerSignal1 As Integer
        Dim intLayerSignal2 As Integer
        Dim intRefPlaneLayerUpper As Integer
        Dim intRefPlaneLayerLower As Integer
        Dim fltW1 As Single
        Dim fltW2 As Single
        Dim fltS1 As Single
        Dim fltG1 As Single
        Dim fltG2 As Single
        Dim fltO1 As Single
        Dim fltD1 As Single
        Dim fltT1 As Single
        Dim fltTargetImpedance As Single
        Dim fltTargetTolerance As Single

        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "StructureName"
                        xmlreader.Read()
                        strStructName = xmlreader.ReadContentAsString
                    Case "UpperSignalLayer"
                        xmlreader.Read()
                        ' ReadContentAsInt and ReadContentAsFloat throw on text that is not a
                        ' number, which ends the whole import in the failure box.
                        intLayerSignal1 = xmlreader.ReadContentAsInt
                    Case "LowerSignalLayer"
                        xmlreader.Read()
                        intLayerSignal2 = xmlreader.ReadContentAsInt
                    Case "UpperPlane"
                        xmlreader.Read()
                        intRefPlaneLayerUpper = xmlreader.ReadContentAsInt
                    Case "LowerPlane"
                        xmlreader.Read()
                        intRefPlaneLayerLower = xmlreader.ReadContentAsInt
                    Case "W1"
                        xmlreader.Read()
                        fltW1 = xmlreader.ReadContentAsFloat
                    Case "W2"
                        xmlreader.Read()
                        fltW2 = xmlreader.ReadContentAsFloat
                    Case "S1"
                        xmlreader.Read()
                        fltS1 = xmlreader.ReadContentAsFloat
                    Case "G1"
                        xmlreader.Read()
                        fltG1 = xmlreader.ReadContentAsFloat
                    Case "G2"
                        xmlreader.Read()
                        fltG2 = xmlreader.ReadContentAsFloat
                    Case "O1"
                        xmlreader.Read()
                        fltO1 = xmlreader.ReadContentAsFloat
                    Case "D1"
                        xmlreader.Read()
                        fltD1 = xmlreader.ReadContentAsFloat
                    ' REr and Impedance match so they take no action; the loop then reaches their
                    ' text and end tags, which match no case either.
                    Case "REr"

                    Case "Impedance"

                    Case "TargetImpedance"
                        xmlreader.Read()
                        fltTargetImpedance = xmlreader.ReadContentAsFloat
                    Case "Tolerance"
                        xmlreader.Read()
                        fltTargetTolerance = xmlreader.ReadContentAsFloat
                        ' Tolerance ends the read, so fields placed after it in a Structure are
                        ' never read into this structure.
                        Exit While
                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "Structure") Then
                    Exit While
                End If

            End If

        End While

        Dim NewStructure As New CStructure
        ' The file's name is first rewritten into this application's naming, and the number found
        ' for that name drives the image, group and master-collection lookups below.
        StructName = MapSpeedstackStructureName_To_CGenStructureName(strStructName)
        intStructNumber = _structures.GetStructureNumberByName(StructName)

        ' A provisional ID; ReAssignStructureIDNumbers renumbers the whole list after sorting.
        NewStructure.Structure_ID = ((_structures.StructuresUsedList.Count) + 1)
        NewStructure.Structure_Image = _structures.GetStructureImageByNumber(intStructNumber)
        NewStructure.Structure_Name = StructName
        NewStructure.Structure_Number = intStructNumber
        NewStructure.SignalLayer1 = intLayerSignal1
        NewStructure.SignalLayer2 = intLayerSignal2
        NewStructure.Structure_MainType = _structures.GetStructureGroupByNumber(intStructNumber)
        NewStructure.TargetImpedance = fltTargetImpedance
        NewStructure.Structure_W1 = fltW1
        NewStructure.Structure_W2 = fltW2
        NewStructure.Structure_S1 = fltS1
        NewStructure.Structure_G1 = fltG1
        NewStructure.Structure_G2 = fltG2
        NewStructure.Structure_O1 = fltO1
        NewStructure.Structure_D1 = fltD1
        NewStructure.Structure_T1 = fltT1
        NewStructure.RefPlaneLayerUpper = intRefPlaneLayerUpper
        NewStructure.RefPlaneLayerLower = intRefPlaneLayerLower
        NewStructure.TargetTolerance = fltTargetTolerance

        'Structure Additional Variables initialized to 0, which flags the app to use the default settings instead of custom settings
        'In the app, if the Value=0, use the default. Else, use what is assigned in this variable.

        Dim fltLoss_Structure_Trace_Width_Probe_Exit As Single = 0
        Dim fltLoss_Structure_Trace_Width_Lead_In As Single = 0
        Dim fltLoss_Structure_Signal_Pad_Size As Single = 0
        Dim fltLoss_Structure_AntiPad_Additional_Size As Single = 0
        Dim fltLoss_Structure_Via_Hole_Size As Single = 0

        Dim intLoss_Structure_Via_Hole_Layer_Start As Integer = 0
        Dim intLoss_Structure_Via_Hole_Layer_End As Integer = 0
        Dim fltLoss_Structure_SET2SEIL_Trace_Separation As Single = 0

        ' Loss settings are copied from the master-collection entry with the same structure
        ' number. Per the comment above, a value of 0 means the application default applies.
        fltLoss_Structure_Trace_Width_Probe_Exit = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_Trace_Width_Probe_Exit
        fltLoss_Structure_Trace_Width_Lead_In = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_Trace_Width_Lead_In
        fltLoss_Structure_Signal_Pad_Size = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_Signal_Pad_Size
        fltLoss_Structure_AntiPad_Additional_Size = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_AntiPad_Additional_Size
        fltLoss_Structure_Via_Hole_Size = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_Via_Hole_Size


        fltLoss_Structure_SET2SEIL_Trace_Separation = _couponEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(intStructNumber).Loss_Structure_SET2SEIL_Trace_Separation


        Dim intTopSignalLayer As Integer
        Dim intBottomSignalLayer As Integer
        ' Picks the via direction from the side the first signal layer is on. The division is
        ' floating point: for a stackup of layers 1 to 8 the split is 4, so layer 4 drills from 8
        ' to 1 and layer 5 from 1 to 8. With 7 layers the split is 3.5. The ElseIf is the exact
        ' complement, so one branch always runs.
        If NewStructure.SignalLayer1 <= _couponEngine.StackupRef.LastLayerNumber / 2 Then
            intTopSignalLayer = _couponEngine.StackupRef.LastLayerNumber
            intBottomSignalLayer = _couponEngine.StackupRef.FirstLayerNumber

        ElseIf NewStructure.SignalLayer1 > _couponEngine.StackupRef.LastLayerNumber / 2 Then
            intTopSignalLayer = _couponEngine.StackupRef.FirstLayerNumber
            intBottomSignalLayer = _couponEngine.StackupRef.LastLayerNumber

        End If
        'Check if via layer start andf stop values Are known And if not, use the FULL depth of the Stack
        If intLoss_Structure_Via_Hole_Layer_Start = 0 Then
            intLoss_Structure_Via_Hole_Layer_Start = intTopSignalLayer
        End If

        If intLoss_Structure_Via_Hole_Layer_End = 0 Then
            intLoss_Structure_Via_Hole_Layer_End = intBottomSignalLayer
        End If


        NewStructure.Loss_Structure_Trace_Width_Probe_Exit = fltLoss_Structure_Trace_Width_Probe_Exit
        NewStructure.Loss_Structure_Trace_Width_Lead_In = fltLoss_Structure_Trace_Width_Lead_In
        NewStructure.Loss_Structure_Signal_Pad_Size = fltLoss_Structure_Signal_Pad_Size
        NewStructure.Loss_Structure_AntiPad_Additional_Size = fltLoss_Structure_AntiPad_Additional_Size
        NewStructure.Loss_Structure_Via_Hole_Size = fltLoss_Structure_Via_Hole_Size
        NewStructure.Loss_Structure_Via_Hole_Layer_Start = intLoss_Structure_Via_Hole_Layer_Start
        NewStructure.Loss_Structure_Via_Hole_Layer_End = intLoss_Structure_Via_Hole_Layer_End

        NewStructure.Loss_Structure_SET2SEIL_Trace_Separation = fltLoss_Structure_SET2SEIL_Trace_Separation

        Dim intProbeChannelType As Integer
        ' Channel type 0 is used for any single-ended main type, and 1 for every other type.
        If CStructuresMain.IsTypeAnySingleEnded(NewStructure.Structure_MainType) = True Then
            intProbeChannelType = 0
        Else
            intProbeChannelType = 1
        End If

        NewStructure.Assign_CITs_Test_Settings_From_Global_Defaults(_CITS_DefaultGlobalSettingsRef, intProbeChannelType)

        _structures.StructuresUsedList.Add(NewStructure)


    End Sub
    ''' <summary>
    ''' Rewrites structure names that differ between the two naming schemes, e.g. "Broadside-Coupled
    ''' Stripline" becomes "Broadside Stripline" and "With Lower Ground" becomes "With Lower GND".
    ''' The second replacement works on the first one's result, so both can apply, and both matches
    ''' are case-sensitive. Names that match neither are returned unchanged.
    ''' </summary>
    Private Function MapSpeedstackStructureName_To_CGenStructureName(ByVal pstrSS_StructName As String) As String
        Dim strResult As String = pstrSS_StructName

        If InStr(pstrSS_StructName, "Broadside-Coupled Stripline") > 0 Then
            strResult = pstrSS_StructName.Replace("-Coupled", "")

        End If

        If InStr(pstrSS_StructName, "With Lower Ground") > 0 Then
            strResult = strResult.Replace("With Lower Ground", "With Lower GND")

        End If

        Return strResult

    End Function
    ''' <summary>
    ''' Only the first Copper child of a Foil is read. The remaining Foil content is walked by the
    ''' StackCollection loop, which skips names it does not handle.
    ''' </summary>
    Private Sub Extract_And_Save_FoilLayerData(ByRef xmlreader As XmlTextReader)

        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name

                    Case "Copper"
                        GetCopperData(xmlreader)
                        Exit While


                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "Foil") Then
                    Exit While
                End If

            End If

        End While

    End Sub

    ''' <summary>
    ''' CopperPresent must come before UpperCopper and LowerCopper, because both flags start False
    ''' and unflagged copper is not read. The loop ends after LowerCopper whether or not that copper
    ''' was read.
    ''' </summary>
    Private Sub Extract_And_save_CoreLayerData(ByRef xmlreader As XmlTextReader)
        'Save Top Copper Layer if Copper Present
        'Save Bottom Copper Layer if Copper Present
        Dim bolIsTopCopperPresent As Boolean
        Dim bolIsBottomCopperPresent As Boolean

        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "CopperPresent"
                        GetCoreCopperPresentFlags(xmlreader, bolIsTopCopperPresent, bolIsBottomCopperPresent)
                    Case "UpperCopper"
                        If bolIsTopCopperPresent = True Then
                            GetCopperData(xmlreader)
                        End If
                    Case "LowerCopper"
                        If bolIsBottomCopperPresent = True Then
                            GetCopperData(xmlreader)

                        End If
                        Exit While

                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "Core") Then
                    Exit While
                End If

            End If

        End While

    End Sub
    ''' <summary>
    ''' The flags come back through ByRef. Reading stops after BottomCopperPresent, so if it comes
    ''' before TopCopperPresent the upper flag stays False. Text that CBool cannot convert throws
    ''' and aborts the import.
    ''' </summary>
    Private Sub GetCoreCopperPresentFlags(ByRef xmlreader As XmlTextReader, ByRef UpperPresent As Boolean, ByRef LowerPresent As Boolean)
        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "TopCopperPresent"
                        xmlreader.Read()
                        Dim strTopPresent_str = xmlreader.ReadContentAsString
                        UpperPresent = CBool(strTopPresent_str)

                    Case "BottomCopperPresent"
                        xmlreader.Read()
                        Dim strBottomPresent_str = xmlreader.ReadContentAsString
                        LowerPresent = CBool(strBottomPresent_str)


                        Exit While

                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "CopperPresent") Then
                    Exit While
                End If

            End If

        End While
    End Sub
    ''' <summary>
    ''' Only the first RCCCopper child of an RCC is read.
    ''' </summary>
    Private Sub Extract_And_save_RCCLayerData(ByRef xmlreader As XmlTextReader)
        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "RCCCopper"
                        GetCopperData(xmlreader)
                        Exit While

                End Select
            Else
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And xmlreader.Name = "RCC") Then
                    Exit While
                End If

            End If

        End While
    End Sub

    ''' <summary>
    ''' Reads one copper entry and appends a layer. If ElectricalLayer is missing, the layer number
    ''' stays 0.
    ''' </summary>
    Private Sub GetCopperData(ByRef xmlreader As XmlTextReader)
        Dim intLayerNumber As Integer
        Dim intLayerType As Integer
        Dim eLayerType As CConstants.eLAYERTYPE

        While (xmlreader.Read())
            ' Do some work here on the data.
            If (xmlreader.NodeType <> System.Xml.XmlNodeType.EndElement) Then
                Dim node_name As String = xmlreader.Name
                Select Case node_name
                    Case "LayerType"
                        xmlreader.Read()
                        intLayerType = xmlreader.ReadContentAsInt
                    Case "ElectricalLayer"
                        xmlreader.Read()
                        intLayerNumber = xmlreader.ReadContentAsInt
                        ' ElectricalLayer ends the copper read, so LayerType must come before it.
                        ' If it does not, intLayerType stays 0 and the layer is added as a
                        ' signal layer.
                        Exit While
                End Select
            Else
                ' One end-tag test serves all four copper wrappers, so this reader works for Foil,
                ' Core, FlexCore and RCC copper alike.
                If (xmlreader.NodeType = System.Xml.XmlNodeType.EndElement And (xmlreader.Name = "Copper" Or
                    xmlreader.Name = "UpperCopper" Or
                    xmlreader.Name = "LowerCopper" Or
                    xmlreader.Name = "RCCCopper")) Then
                    Exit While
                End If

            End If

        End While


        'Convert LayerType Number to CGen Layer Type Constant
        Select Case intLayerType
            ' File codes 0 and 3 become signal layers, and 1 and 2 become planes. Any other code,
            ' including the cross-hatch value 5, returns without adding a layer.
            Case Is = 0
                eLayerType = CConstants.eLAYERTYPE.SIGNAL
            Case Is = 1
                eLayerType = CConstants.eLAYERTYPE.PLANE
            Case Is = 2
                eLayerType = CConstants.eLAYERTYPE.PLANE
            Case Is = 3
                eLayerType = CConstants.eLAYERTYPE.SIGNAL
            Case Else
                Exit Sub
        End Select

        ' Only planes get ProcessAsPlane. All other copper layers are added with
        ' NotMixedLayer.
        If eLayerType = CConstants.eLAYERTYPE.PLANE Then
            _stackUpRef.LayersList.Add(New CLayer(intLayerNumber, eLayerType, CConstants.eMixedLayerProcessing.ProcessAsPlane, False))
        Else
            _stackUpRef.LayersList.Add(New CLayer(intLayerNumber, eLayerType, CConstants.eMixedLayerProcessing.NotMixedLayer, False))

        End If

    End Sub

    ''' <summary>
    ''' Gives IDs 1..n in list order, e.g. three structures get 1, 2 and 3; an empty list is left as
    ''' is.
    ''' </summary>
    Private Sub ReAssignStructureIDNumbers(ByRef a_structColl As List(Of CStructure))

        For i = 0 To a_structColl.Count - 1
            a_structColl(i).Structure_ID = i + 1
        Next
    End Sub
    ''' <summary>
    ''' A value type grouping one structure's number, units and dimensional values with its ZO
    ''' value.
    ''' </summary>
    Public Structure _strSi_ImpedanceData
        Dim StructureNumber As Integer
        Dim Unit As CUnits.eUNITS

        'PreviousALLEGRO SI IMPEDANCE DATA
        Dim W1 As Single
        Dim W2 As Single
        Dim S1 As Single
        Dim G1 As Single
        Dim G2 As Single
        Dim D1 As Single
        Dim T1 As Single
        Dim O1 As Single
        Dim ZO As Single
    End Structure


End Class
