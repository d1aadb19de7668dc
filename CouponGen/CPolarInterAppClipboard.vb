' Reads impedance-structure and stackup descriptions that another application has put on the
' clipboard as text, and turns them into data for this program. One path splits a '|'-separated
' list of NAME=value pairs, passes each piece through ExtractFieldAndValue, and fills a value-type
' record that it returns to the caller. The other path splits a '*'-separated stream into segments
' whose first segment is a version tag. It checks that tag, adds layers to the stackup and
' structures to the used-structure list, then sorts, renumbers and recounts signal pads through
' the coupon engine. The Set...Reference methods must run before any import, because the import
' code uses the form, stackup, structure and engine references they store.
Imports System.Collections.Generic
Imports System.Linq
Imports System.Text
Imports ControlledImpedanceStructures.MConstants
Imports ControlledImpedanceStructures
Imports StackLayerData
Imports System.Windows.Forms
Imports CouponEngine.MConstants_MISC
Imports Metrics

Public Class CPolarInterAppClipboard
    ''' <summary>
    ''' Form, stackup, structure, engine and graphics references are filled only by the
    ''' Set...Reference methods below, so each stays Nothing until its setter has been called.
    ''' </summary>
    Private _frmMainRef As frmMain
    Private _stackUpRef As CStackup
    Private _structures As CStructuresMain
    Private _CEngineRef As CouponEngine.CCouponEngine
    Private _gfxEngine As CMainGraphicsSurface

    ''' <summary>
    ''' Global defaults handed in by the constructor and applied to each structure the newest
    ''' stackup import creates.
    ''' </summary>
    Private _CITS_DefaultGlobalSettingsRef As CCITS_GlobalSettings

    'Localization Strings
    Dim _myResources As System.Reflection.Assembly
    ''' <summary>
    ''' Built in the constructor from the loaded resource assembly, and used for the import-failed
    ''' and hatch-warning messages.
    ''' </summary>
    Dim _locStringResource As System.Resources.ResourceManager

    'Structs
    Public Structure _strSi_ImpedanceData
        ''' <summary>
        ''' Record filled by PasteFromSi8000_Si9000Clipboard, one field per recognised clipboard
        ''' name. Because it is a Structure, every field the clipboard does not name stays at zero,
        ''' or at the enum's zero value for Unit. Integer fields receive the parsed Single through
        ''' CInt, which rounds half to even, so 2.5 becomes 2.
        ''' </summary>
        Dim StructureNumber As Integer
        Dim Unit As CUnits.eUNITS
        'original base variables
        Dim W1 As Single
        Dim W2 As Single
        Dim S1 As Single
        Dim G1 As Single
        Dim G2 As Single
        Dim D1 As Single
        Dim T1 As Single
        Dim O1 As Single
        'results
        Dim ZO As Single
        'passback
        Dim HP As Single
        Dim HW As Single
        'flags
        Dim HP_U As Integer
        Dim HP_L As Integer
        'fields
        Dim FD_LENGTHOFLINE As Integer
        Dim FD_TRACECONDUCTIVITY As Integer
        Dim FD_FREQUENCYMIN As Integer
        Dim FD_FREQUENCYMAX As Integer
        Dim FD_FREQUENCYSTEPS As Integer
        Dim FD_RESULTPRESENTATION As Integer
        Dim FD_ESD_H1REFFREQ As Integer
        Dim FD_ESD_H1REFER As Single
        Dim FD_ESD_H1REFTAND As Single
        Dim FD_SRC_MODEL As Integer
        'RMS
        Dim FD_SRC_RMS_R1 As Single
        Dim FD_SRC_RMS_R2 As Single
        Dim FD_SRC_RMS_R3 As Single
        Dim FD_SRC_RMS_R4 As Single
        Dim FD_SRC_RMS_R5 As Single
        Dim FD_SRC_RMS_R6 As Single
        'hURAY
        Dim FD_SRC_HURAY_RATIOOFAREAS As Integer
        Dim FD_SRC_HURAY_EFFECTIVEBALLRADIUS As Single
        Dim FD_SRC_HURAY_NUMBEROFBALLSINAREA As Integer
        Dim FD_SRC_HURAY_AREAOFBALLCOUNT As Integer
        Dim FD_SRC_HURAY_ENABLECANNONBALLHURAY As Integer
        Dim FD_SRC_HURAY_RZMATTE As Single
        Dim FD_SRC_HURAY_RZDRUM As Single
    End Structure
    ''' <summary>
    ''' One name/value pair as split by ExtractFieldAndValue; Value is already a number, with
    ''' non-numeric text turned into 0.
    ''' </summary>
    Public Structure _struFieldValueData
        Dim Field As String
        Dim Value As Single
    End Structure

    'constructor
    Public Sub New(ByRef citsDefaults As CCITS_GlobalSettings)

        'Load localization resource
        Me._myResources = System.Reflection.Assembly.Load("LocalizationResource")

        ' Assembly.Load throws if the resource assembly cannot be found, so construction fails
        ' rather than leaving the message strings unset.
        Me._locStringResource = New System.Resources.ResourceManager("LocalizationResource.ImportMessageStrings", Me._myResources)

        Me._CITS_DefaultGlobalSettingsRef = citsDefaults

    End Sub

    'get references
    Public Sub SetMainFormReference(ByRef a_frm As frmMain)
        ' Needed by Import_Speedstack_v10_01, which changes units by selecting an entry in this
        ' form's units combo box.
        Me._frmMainRef = a_frm
    End Sub
    Public Sub SetStackupReference(ByRef a_stackup As CStackup)
        ' Layers parsed from the stackup stream are appended to this stackup's LayersList.
        Me._stackUpRef = a_stackup
    End Sub
    Public Sub SetStructuresReference(ByRef a_structures As CStructuresMain)
        ' New structures are appended to StructuresUsedList, and their image, name and group are
        ' looked up here by structure number.
        Me._structures = a_structures
    End Sub
    Public Sub SetCouponEngineReference(ByRef a_couponEng As CouponEngine.CCouponEngine)
        ' The engine supplies the current units, the master structure collection, the stackup
        ' layer range, the layer sort and the pad count used after an import.
        Me._CEngineRef = a_couponEng
    End Sub
    Public Sub SetGraphicsSurfaceReference(ByRef a_gfxEngine As CMainGraphicsSurface)
        Me._gfxEngine = a_gfxEngine
    End Sub
    '************************************************************************************************************
    Public Function PasteFromSi8000_Si9000Clipboard() As _strSi_ImpedanceData
        ' The record starts all zeros and is returned as it is if the clipboard holds no text or
        ' the first piece is not the expected header. The loop runs again from index 0, so the
        ' header piece itself passes through the Select, matches no case and is ignored, as is any
        ' unknown name. When a name appears twice, the later value wins.
        Dim Si_ImpedanceData As _strSi_ImpedanceData

        Dim iData As IDataObject = Clipboard.GetDataObject()

        Dim strFromClipboard As String
        Dim arrFieldValuePairs() As String


        If (iData.GetDataPresent(DataFormats.Text)) Then
            strFromClipboard = CType(iData.GetData(DataFormats.Text), String)
            ' For example "HEADER|W1=5|S1=6" gives three pieces; each piece is one NAME=value
            ' pair.
            arrFieldValuePairs = Split(strFromClipboard, "|")

            Dim fieldValueData As _struFieldValueData = ExtractFieldAndValue(arrFieldValuePairs(0))

            If fieldValueData.Field = "POLAR SISTRUCTURE" Then
                For i As Integer = 0 To UBound(arrFieldValuePairs)
                    fieldValueData = ExtractFieldAndValue(arrFieldValuePairs(i))

                    Select Case fieldValueData.Field
                        Case "STRUCTURE NUMBER"
                            '(* we don't allow selection of structure number from the clip board, import into current structure *)

                            Si_ImpedanceData.StructureNumber = CInt(fieldValueData.Value)

                        Case "CURRENT UNITS"
                            '(* the clipboard only transfers the units used for the elements. they must be converted afterwards to the displayed units of the current workbook to match *)

                        Select Case CInt(fieldValueData.Value)
                            Case 3 : Si_ImpedanceData.Unit = CUnits.eUNITS.MICRONS
                            Case 4 : Si_ImpedanceData.Unit = CUnits.eUNITS.MILS
                            Case 5 : Si_ImpedanceData.Unit = CUnits.eUNITS.MM
                            Case 6 : Si_ImpedanceData.Unit = CUnits.eUNITS.INCH
                            Case Else : Si_ImpedanceData.Unit = CUnits.eUNITS.MILS
                        End Select

                    'original base variables
                        Case "W1"
                            Si_ImpedanceData.W1 = fieldValueData.Value
                        Case "W2"
                            Si_ImpedanceData.W2 = fieldValueData.Value
                        Case "S1"
                            Si_ImpedanceData.S1 = fieldValueData.Value
                        Case "G1"
                            Si_ImpedanceData.G1 = fieldValueData.Value
                        Case "G2"
                            Si_ImpedanceData.G2 = fieldValueData.Value
                        Case "D1"
                            Si_ImpedanceData.D1 = fieldValueData.Value
                        Case "T1"
                            Si_ImpedanceData.T1 = fieldValueData.Value
                        Case "O1"
                            Si_ImpedanceData.O1 = fieldValueData.Value
                    'results
                        Case "ZO"
                            Si_ImpedanceData.ZO = fieldValueData.Value
                        ' ZDIFF writes into the same ZO field as ZO, so for a pasted differential
                        ' structure ZO holds whichever of the two appeared last.
                        Case "ZDIFF"
                          Si_ImpedanceData.ZO = fieldValueData.Value

                    'transfer parameters from the Si9000 Structure to the Coupongen Structure

                    'passback
                        Case "HP"
                            Si_ImpedanceData.HP = fieldValueData.Value
                        Case "HW"
                            Si_ImpedanceData.HW = fieldValueData.Value
                    'flags
                        Case "HP_U"
                            Si_ImpedanceData.HP_U = CInt(fieldValueData.Value)
                        Case "HP_L"
                            Si_ImpedanceData.HP_L = CInt(fieldValueData.Value)
                    'fields
                        Case "FD_LENGTHOFLINE"
                            Si_ImpedanceData.FD_LENGTHOFLINE = CInt(fieldValueData.Value)
                        Case "FD_TRACECONDUCTIVITY"
                            Si_ImpedanceData.FD_TRACECONDUCTIVITY = CInt(fieldValueData.Value)
                        Case "FD_FREQUENCYMIN"
                            Si_ImpedanceData.FD_FREQUENCYMIN = CInt(fieldValueData.Value)
                        Case "FD_FREQUENCYMAX"
                            Si_ImpedanceData.FD_FREQUENCYMAX = CInt(fieldValueData.Value)
                        Case "FD_FREQUENCYSTEPS"
                            Si_ImpedanceData.FD_FREQUENCYSTEPS = CInt(fieldValueData.Value)
                        Case "FD_RESULTPRESENTATION"
                            Si_ImpedanceData.FD_RESULTPRESENTATION = CInt(fieldValueData.Value)
                        Case "FD_ESD_H1REFFREQ"
                            Si_ImpedanceData.FD_ESD_H1REFFREQ = CInt(fieldValueData.Value)
                        Case "FD_ESD_H1REFER"
                            Si_ImpedanceData.FD_ESD_H1REFER = fieldValueData.Value
                        Case "FD_ESD_H1REFTAND"
                            Si_ImpedanceData.FD_ESD_H1REFTAND = fieldValueData.Value
                        Case "FD_SRC_MODEL"
                            Si_ImpedanceData.FD_SRC_MODEL = CInt(fieldValueData.Value)
                    'RMS
                        Case "FD_SRC_RMS_R1"
                            Si_ImpedanceData.FD_SRC_RMS_R1 = fieldValueData.Value
                        Case "FD_SRC_RMS_R2"
                            Si_ImpedanceData.FD_SRC_RMS_R2 = fieldValueData.Value
                        Case "FD_SRC_RMS_R3"
                            Si_ImpedanceData.FD_SRC_RMS_R3 = fieldValueData.Value
                        Case "FD_SRC_RMS_R4"
                            Si_ImpedanceData.FD_SRC_RMS_R4 = fieldValueData.Value
                        Case "FD_SRC_RMS_R5"
                            Si_ImpedanceData.FD_SRC_RMS_R5 = fieldValueData.Value
                        Case "FD_SRC_RMS_R6"
                            Si_ImpedanceData.FD_SRC_RMS_R6 = fieldValueData.Value
                    'hURAY
                        Case "FD_SRC_HURAY_RATIOOFAREAS"
                            Si_ImpedanceData.FD_SRC_HURAY_RATIOOFAREAS = CInt(fieldValueData.Value)
                        Case "FD_SRC_HURAY_EFFECTIVEBALLRADIUS"
                            Si_ImpedanceData.FD_SRC_HURAY_EFFECTIVEBALLRADIUS = fieldValueData.Value
                        Case "FD_SRC_HURAY_NUMBEROFBALLSINAREA"
                            Si_ImpedanceData.FD_SRC_HURAY_NUMBEROFBALLSINAREA = CInt(fieldValueData.Value)
                        Case "FD_SRC_HURAY_AREAOFBALLCOUNT"
                            Si_ImpedanceData.FD_SRC_HURAY_AREAOFBALLCOUNT = CInt(fieldValueData.Value)
                        Case "FD_SRC_HURAY_ENABLECANNONBALLHURAY"
                            Si_ImpedanceData.FD_SRC_HURAY_ENABLECANNONBALLHURAY = CInt(fieldValueData.Value)
                        Case "FD_SRC_HURAY_RZMATTE"
                            Si_ImpedanceData.FD_SRC_HURAY_RZMATTE = fieldValueData.Value
                        Case "FD_SRC_HURAY_RZDRUM"
                            Si_ImpedanceData.FD_SRC_HURAY_RZDRUM = fieldValueData.Value
                    End Select
                Next i


            End If 'If fieldValueData.Field = "POLAR SISTRUCTURE" Then
        End If

        Return Si_ImpedanceData

    End Function
    ''' <summary>
    ''' Splits one "NAME=value" piece at its first "=", so "W1=5.2" gives Field "W1" and Value 5.2.
    ''' A piece without "=", like an empty piece, returns Field "" and Value 0, which matches no
    ''' field name.
    ''' </summary>
    Private Function ExtractFieldAndValue(ByVal strInput As String) As _struFieldValueData
        ' The 0 fallback also covers text that IsNumeric rejects, such as "W1=abc". Both IsNumeric
        ' and the CType conversion follow the current culture, so a comma decimal is read
        ' according to the machine's settings.
        Dim fieldValueData As _struFieldValueData

        fieldValueData.Field = ""
        fieldValueData.Value = 0


        Dim location As Integer = strInput.IndexOf("=")
        If location >= 0 Then
            Dim strField As String = strInput.Substring(0, location)


            'HINT TO THE LOCALIZER: DON'T TRANSLATE THE LETTERS IN ANY OF THESE STATEMENTS - ONLY THE DEFAULT VALUE ("0")
            Dim strValue As String = strInput.Substring(location + 1, strInput.Length - (location + 1))

            If Not (IsNumeric(strValue)) Then
                strValue = "0"
            End If

            fieldValueData.Field = strField
            fieldValueData.Value = CType(strValue, Single)
        End If


        Return fieldValueData

    End Function

    ''' <summary>
    ''' Reads the same '*'-separated text that PasteFromSpeedstackClipboard reads, but only compares
    ''' its first segment with three known version tags. Only the newest tag gives NO_ERROR; the two
    ''' older tags give OLDER_FORMAT, other text gives UNRECOGNISED_FORMAT, and a clipboard without
    ''' text gives NOT_TEXT_DATA. If an exception is thrown, its message goes to the console and the
    ''' function ends without a Return, so the caller gets the enum's default value.
    ''' </summary>
    Public Function SpeedstackClipboard_Version_PreCheck() As CouponEngine.MConstants_MISC.eSPEEDSTACK_IMPORT_ERROR
        Dim errorCode As eSPEEDSTACK_IMPORT_ERROR
        errorCode = eSPEEDSTACK_IMPORT_ERROR.NO_ERROR

        Try


            Dim iData As IDataObject = Clipboard.GetDataObject()

            'The Clipboard
            If (iData.GetDataPresent(DataFormats.Text)) Then

                Dim strFromClipboard As String = CType(iData.GetData(DataFormats.Text), String)
                Dim ClipboardLineSplit() As String = Split(strFromClipboard, "*")

                If ClipboardLineSplit(0) = "POLAR_SPEEDSTACK_COUPONGEN_V10_01" Then
                    errorCode = eSPEEDSTACK_IMPORT_ERROR.NO_ERROR
                ElseIf ClipboardLineSplit(0) = "POLAR_SPEEDSTACK_COUPONGEN_V3_2" Then
                    errorCode = eSPEEDSTACK_IMPORT_ERROR.OLDER_FORMAT
                ElseIf ClipboardLineSplit(0) = "POLAR_SPEEDSTACK_COUPONGEN" Then
                    errorCode = eSPEEDSTACK_IMPORT_ERROR.OLDER_FORMAT
                Else
                    errorCode = eSPEEDSTACK_IMPORT_ERROR.UNRECOGNISED_FORMAT
                End If

            Else
                'nothing in clipboard with the Text format
                errorCode = eSPEEDSTACK_IMPORT_ERROR.NOT_TEXT_DATA
            End If

            Return errorCode

        Catch ex As Exception
            Console.WriteLine(ex.Message)

        End Try

    End Function
    ''' <summary>
    ''' Only the newest version tag triggers an import. Text with any other tag, or no text at all,
    ''' still reaches the sort, renumber and pad-count steps below, which then work on the existing
    ''' structures.
    ''' </summary>
    Public Sub PasteFromSpeedstackClipboard()

        Try


            Dim iData As IDataObject = Clipboard.GetDataObject()

            'The Clipboard
            If (iData.GetDataPresent(DataFormats.Text)) Then

                Dim strFromClipboard As String = CType(iData.GetData(DataFormats.Text), String)
                ' Segment 0 is the version tag; the remaining segments describe units, layers or
                ' structures.
                Dim ClipboardLineSplit() As String = Split(strFromClipboard, "*")

                If ClipboardLineSplit(0) = "POLAR_SPEEDSTACK_COUPONGEN_V10_01" Then
                    Import_Speedstack_v10_01(ClipboardLineSplit)
                End If


            End If

            'sort all layers according to layer number
            _CEngineRef.Shell_Sort_Structures_By_Layer()

            'reassign structure IDs according to structure layer
            Dim structCollRef As List(Of CStructure) = _structures.StructuresUsedList
            ReAssignStructureIDNumbers(structCollRef)

            'set total Pad number
            _CEngineRef.SetTotalNumberOfSignalPads_Style2_3()

        Catch ex As Exception
            Console.WriteLine(ex.Message)
            ' Any exception here, including a malformed segment inside the import, is written to
            ' the console and reported with the localized import-failed message. Layers and
            ' structures added before the exception stay in their lists.
            Dim messageBox As New CustomMessageBox(Me._locStringResource.GetString("STR_IMPORT_FAILED"), MessageBoxButtons.OK)
            messageBox.ShowDialog()

        End Try
    End Sub
    ''' <summary>
    ''' Reads the oldest stream layout. A segment is a layer if the text "LAYER" appears anywhere in
    ''' it; otherwise it is a structure if "STRUCTURE" appears; any other segment is skipped. Layer
    ''' segments are TAG|type|number, and solder-mask layers are recognised but not added. Layer
    ''' type names are compared exactly, without upper-casing.
    ''' </summary>
    Private Sub Import_Speedstack_vLegacy(ClipboardLineSplit() As String)              'stores located at this index store the nessecary structure definition parameters

        Dim i As Integer = 0
        Dim ClipboardFieldSplit() As String            'Stores each line seperated 
        For i = 0 To UBound(ClipboardLineSplit)      'Runs for each line

            If InStr(ClipboardLineSplit(i), "LAYER") > 0 Then            'Line is a layer
                ClipboardFieldSplit = Split(ClipboardLineSplit(i), "|")    'Seperate each line | is used a delimiter

                If ClipboardFieldSplit(1) = "SOLDERMASK" Then            'Creates a stackup layer
                ElseIf ClipboardFieldSplit(1) = "SIGNAL" Then
                    _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.SIGNAL, CConstants.eMixedLayerProcessing.NotMixedLayer, False))
                ElseIf ClipboardFieldSplit(1) = "PLANE" Then
                    _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.PLANE, CConstants.eMixedLayerProcessing.NotMixedLayer, False))
                ElseIf ClipboardFieldSplit(1) = "MIXED" Then
                    _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsSignal, False))
                End If
            ElseIf InStr(ClipboardLineSplit(i), "STRUCTURE") > 0 Then
                ' Structure layout here is TAG|layer|structure number|S1|W1|G1|G2|O1|D1|target
                ' impedance. The String-to-number assignments convert implicitly using the current
                ' culture, and a missing field throws IndexOutOfRangeException.
                Dim clipboardSplit() As String = Split(ClipboardLineSplit(i), "|")


                Dim PolarSignalLayer1 As Integer = clipboardSplit(1)


                Dim PolarStructNum As Integer = clipboardSplit(2)


                Dim PolarPara_S1 As Single = clipboardSplit(3)    'Import specific structure properties by delimiter index
                Dim PolarPara_W1 As Single = clipboardSplit(4)
                Dim PolarPara_G1 As Single = clipboardSplit(5)
                Dim PolarPara_G2 As Single = clipboardSplit(6)
                Dim PolarPara_O1 As Single = clipboardSplit(7)
                Dim PolarPara_D1 As Single = clipboardSplit(8)

                Dim PolarTargetImpedance As Single = clipboardSplit(9)


                Dim NewS As New CStructure
                ' The ID is provisional; PasteFromSpeedstackClipboard renumbers all structures
                ' after sorting.
                NewS.Structure_ID = _structures.StructuresUsedList.Count + 1
                NewS.Structure_Image = _structures.GetStructureImageByNumber(PolarStructNum)
                NewS.Structure_Name = _structures.GetStructureNameByNumber(PolarStructNum).ToString
                NewS.Structure_Number = PolarStructNum

                NewS.SignalLayer1 = PolarSignalLayer1
                ' This layout carries a single signal layer, so the second is set to 0.
                NewS.SignalLayer2 = 0
                NewS.Structure_MainType = _structures.GetStructureGroupByNumber(PolarStructNum)


                NewS.TargetImpedance = PolarTargetImpedance

                NewS.Structure_W1 = PolarPara_W1                                'Creates new structure and apply found specifics
                NewS.Structure_S1 = PolarPara_S1
                NewS.Structure_G1 = PolarPara_G1
                NewS.Structure_G2 = PolarPara_G2
                NewS.Structure_O1 = PolarPara_O1
                NewS.Structure_D1 = PolarPara_D1

                ' A group that is neither single-ended nor differential leaves the sort type at
                ' its default value.
                If CStructuresMain.IsTypeAnySingleEnded(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.SingleEnded
                ElseIf CStructuresMain.IsTypeAnyDifferential(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.Differential
                End If

                _structures.StructuresUsedList.Add(NewS)                        'Adds a Structure

            End If
        Next i
    End Sub
    ''' <summary>
    ''' Same segment scan as the legacy reader, with two additions: a UNITS segment, and type names
    ''' that are upper-cased before matching. A UNITS segment is checked on its own If, so the same
    ''' segment is also tested for LAYER below.
    ''' </summary>
    Private Sub Import_Speedstack_v3_2(ClipboardLineSplit() As String)              'stores located at this index store the nessecary structure definition parameters

        Dim i As Integer = 0
        Dim ClipboardFieldSplit() As String            'Stores each line seperated 
        For i = 0 To UBound(ClipboardLineSplit)      'Runs for each line
            If InStr(ClipboardLineSplit(i), "UNITS") > 0 Then
                ClipboardFieldSplit = Split(ClipboardLineSplit(i), "|")
                ' The old units are captured before the switch so that the engine properties and
                ' the master structure collection can be converted from them to the new ones. A
                ' unit word outside the four listed leaves everything unchanged.
                Dim previousUnits As CUnits.eUNITS = _CEngineRef.Units
                Select Case ClipboardFieldSplit(1).ToUpper
                    Case "MILS" : _CEngineRef.Units = CUnits.eUNITS.MILS
                        _CEngineRef.ConvertPropertyUnits(previousUnits, CUnits.eUNITS.MILS)
                        _structures.ConvertUnits_MasterCollectionStructures(previousUnits, CUnits.eUNITS.MILS)

                    Case "MICRONS" : _CEngineRef.Units = CUnits.eUNITS.MICRONS
                        _CEngineRef.ConvertPropertyUnits(previousUnits, CUnits.eUNITS.MICRONS)
                        _structures.ConvertUnits_MasterCollectionStructures(previousUnits, CUnits.eUNITS.MICRONS)

                    Case "MILLIMETRES" : _CEngineRef.Units = CUnits.eUNITS.MM
                        _CEngineRef.ConvertPropertyUnits(previousUnits, CUnits.eUNITS.MM)
                        _structures.ConvertUnits_MasterCollectionStructures(previousUnits, CUnits.eUNITS.MM)

                    Case "INCHES" : _CEngineRef.Units = CUnits.eUNITS.INCH
                        _CEngineRef.ConvertPropertyUnits(previousUnits, CUnits.eUNITS.INCH)
                        _structures.ConvertUnits_MasterCollectionStructures(previousUnits, CUnits.eUNITS.INCH)

                End Select
            End If

            If InStr(ClipboardLineSplit(i), "LAYER") > 0 Then            'Line is a layer
                ClipboardFieldSplit = Split(ClipboardLineSplit(i), "|")    'Seperate each line | is used a delimiter

                Select Case ClipboardFieldSplit(1).ToUpper
                    Case "SOLDERMASK"            'Creates a stackup layer

                    Case "SIGNAL" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.SIGNAL, CConstants.eMixedLayerProcessing.NotMixedLayer, False))

                    Case "PLANE" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.PLANE, CConstants.eMixedLayerProcessing.NotMixedLayer, False))

                    Case "MIXED" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsSignal, False))
                End Select
            ElseIf InStr(ClipboardLineSplit(i), "STRUCTURE") > 0 Then

                ' Structure layout is TAG|layer1|layer2|plane over|plane under|structure number,
                ' then eight dimension fields, then target impedance and tolerance.
                Dim clipboardSplit() As String = Split(ClipboardLineSplit(i), "|")


                Dim PolarSignalLayer1 As Integer = clipboardSplit(1)
                Dim PolarSignalLayer2 As Integer = clipboardSplit(2)
                Dim PolarRefPlaneOverLayer As Integer = clipboardSplit(3)
                Dim PolarRefPlaneUnderLayer As Integer = clipboardSplit(4)

                Dim PolarStructNum As Integer = clipboardSplit(5)
                Dim strFrequency As String = clipboardSplit(6)

                ' The four characters all act as a decimal point in ToSingle_Fixed_Decimal, so
                ' "4,5" and "4.5" both give 4.5 whatever the machine culture is.
                Dim separators(3) As String
                separators(0) = "."
                separators(1) = ","
                separators(2) = ";"
                separators(3) = ":"

                Dim PolarPara_S1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(6), separators)    'Import specific structure properties by delimiter index
                Dim PolarPara_W1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(7), separators)
                Dim PolarPara_W2 As Single = ToSingle_Fixed_Decimal(clipboardSplit(8), separators)
                Dim PolarPara_G1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(9), separators)
                Dim PolarPara_G2 As Single = ToSingle_Fixed_Decimal(clipboardSplit(10), separators)
                Dim PolarPara_O1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(11), separators)
                Dim PolarPara_D1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(12), separators)
                Dim PolarPara_T1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(13), separators)

                Dim PolarTargetImpedance As Single = ToSingle_Fixed_Decimal(clipboardSplit(14), separators)
                Dim PolarTolerance As Single = ToSingle_Fixed_Decimal(clipboardSplit(15), separators)


                Dim NewS As New CStructure
                NewS.Structure_ID = _structures.StructuresUsedList.Count + 1
                NewS.Structure_Image = _structures.GetStructureImageByNumber(PolarStructNum)
                NewS.Structure_Name = _structures.GetStructureNameByNumber(PolarStructNum).ToString
                NewS.Structure_Number = PolarStructNum

                NewS.SignalLayer1 = PolarSignalLayer1
                NewS.SignalLayer2 = PolarSignalLayer2
                NewS.Structure_MainType = _structures.GetStructureGroupByNumber(PolarStructNum)


                NewS.TargetImpedance = PolarTargetImpedance

                NewS.Structure_W1 = PolarPara_W1                                'Creates new structure and apply found specifics
                NewS.Structure_W2 = PolarPara_W2
                NewS.Structure_S1 = PolarPara_S1
                NewS.Structure_G1 = PolarPara_G1
                NewS.Structure_G2 = PolarPara_G2
                NewS.Structure_O1 = PolarPara_O1
                NewS.Structure_D1 = PolarPara_D1
                NewS.Structure_T1 = PolarPara_T1
                NewS.RefPlaneLayerUpper = PolarRefPlaneOverLayer
                NewS.RefPlaneLayerLower = PolarRefPlaneUnderLayer
                NewS.TargetTolerance = PolarTolerance

                If CStructuresMain.IsTypeAnySingleEnded(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.SingleEnded
                ElseIf CStructuresMain.IsTypeAnyDifferential(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.Differential
                End If

                _structures.StructuresUsedList.Add(NewS)                        'Adds a Structure

            End If
        Next i
    End Sub
    ''' <summary>
    ''' Reads the newest layout, which has the same field positions as v3_2. For units it sets the
    ''' form's units combo box instead of converting directly, relying on that control's change
    ''' handler. Cover-lay and solder-mask layers are skipped. Hatched planes are skipped too, but
    ''' they set a flag so that one warning appears after the whole stream has been read, not once
    ''' per hatched layer.
    ''' </summary>
    Private Sub Import_Speedstack_v10_01(ClipboardLineSplit() As String)              'stores located at this index store the nessecary structure definition parameters

        Dim i As Integer
        Dim ClipboardFieldSplit() As String            'Stores each line seperated

        Dim bHatchDetected As Boolean = False

        For i = 0 To UBound(ClipboardLineSplit)      'Runs for each line
            If InStr(ClipboardLineSplit(i), "UNITS") > 0 Then
                ClipboardFieldSplit = Split(ClipboardLineSplit(i), "|")
                Select Case ClipboardFieldSplit(1).ToUpper
                    Case "MILS" : 'Units are changed via the ComboBox SelectedIndexChanged event.
                        ' Setting SelectedIndex raises SelectedIndexChanged only if the index
                        ' actually changes, so choosing the units already in use does no
                        ' conversion.
                        _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Thou


                    Case "MICRONS" : 'Units are changed via the ComboBox SelectedIndexChanged event.
                        _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Micron

                    Case "MILLIMETRES" : 'Units are changed via the ComboBox SelectedIndexChanged event.
                        _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Millimeter

                    Case "INCHES" : 'Units are changed via the ComboBox SelectedIndexChanged event.
                        _frmMainRef.ToolStripComboBox_Units.SelectedIndex = _frmMainRef.UnitsComboBox_Index_Inch

                End Select
            End If

            If InStr(ClipboardLineSplit(i), "LAYER") > 0 Then            'Line is a layer
                ClipboardFieldSplit = Split(ClipboardLineSplit(i), "|")    'Seperate each line | is used a delimiter

                Select Case ClipboardFieldSplit(1).ToUpper
                    Case "SOLDERMASK" 'skip these
                    Case "COVERLAY"    'skip these
                    Case "SIGNAL" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.SIGNAL, CConstants.eMixedLayerProcessing.NotMixedLayer, False))

                    Case "PLANE" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.PLANE, CConstants.eMixedLayerProcessing.NotMixedLayer, False))

                    Case "MIXED" : _stackUpRef.LayersList.Add(New CLayer(CInt(ClipboardFieldSplit(2)), CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsSignal, False))

                    Case "HATCH"
                        'hatched planes are skipped, the user is warned after the import
                        bHatchDetected = True

                End Select
            ElseIf InStr(ClipboardLineSplit(i), "STRUCTURE") > 0 Then

                Dim clipboardSplit() As String = Split(ClipboardLineSplit(i), "|")


                Dim PolarSignalLayer1 As Integer = clipboardSplit(1)
                Dim PolarSignalLayer2 As Integer = clipboardSplit(2)

                Dim PolarRefPlaneOverLayer As Integer = clipboardSplit(3)
                Dim PolarRefPlaneUnderLayer As Integer = clipboardSplit(4)

                Dim PolarStructNum As Integer = clipboardSplit(5)
                Dim strFrequency As String = clipboardSplit(6)
                Dim strPresentation As String = clipboardSplit(7)

                Dim separators(3) As String
                separators(0) = "."
                separators(1) = ","
                separators(2) = ";"
                separators(3) = ":"

                ' Each dimension field is parsed culture-independently; a value containing two
                ' separators, such as "1,234.5", becomes "1.234.5" and makes Single.Parse throw,
                ' which aborts the paste.
                Dim PolarPara_W1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(6), separators)    'Import specific structure properties by delimiter index
                Dim PolarPara_W2 As Single = ToSingle_Fixed_Decimal(clipboardSplit(7), separators)    'Import specific structure properties by delimiter index
                Dim PolarPara_S1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(8), separators)
                Dim PolarPara_G1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(9), separators)
                Dim PolarPara_G2 As Single = ToSingle_Fixed_Decimal(clipboardSplit(10), separators)
                Dim PolarPara_O1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(11), separators)
                Dim PolarPara_D1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(12), separators)
                Dim PolarPara_T1 As Single = ToSingle_Fixed_Decimal(clipboardSplit(13), separators)

                Dim PolarTargetImpedance As Single = ToSingle_Fixed_Decimal(clipboardSplit(14), separators)
                Dim PolarTolerance As Single = ToSingle_Fixed_Decimal(clipboardSplit(15), separators)


                Dim NewS As New CStructure
                NewS.Structure_ID = _structures.StructuresUsedList.Count + 1
                NewS.Structure_Image = _structures.GetStructureImageByNumber(PolarStructNum)
                NewS.Structure_Name = _structures.GetStructureNameByNumber(PolarStructNum).ToString
                NewS.Structure_Number = PolarStructNum

                NewS.SignalLayer1 = PolarSignalLayer1
                NewS.SignalLayer2 = PolarSignalLayer2
                NewS.Structure_MainType = _structures.GetStructureGroupByNumber(PolarStructNum)


                NewS.TargetImpedance = PolarTargetImpedance

                NewS.Structure_W1 = PolarPara_W1                                'Creates new structure and apply found specifics
                NewS.Structure_W2 = PolarPara_W2
                NewS.Structure_S1 = PolarPara_S1
                NewS.Structure_G1 = PolarPara_G1
                NewS.Structure_G2 = PolarPara_G2
                NewS.Structure_O1 = PolarPara_O1
                NewS.Structure_D1 = PolarPara_D1
                NewS.Structure_T1 = PolarPara_T1
                NewS.RefPlaneLayerUpper = PolarRefPlaneOverLayer
                NewS.RefPlaneLayerLower = PolarRefPlaneUnderLayer
                NewS.TargetTolerance = PolarTolerance

                If CStructuresMain.IsTypeAnySingleEnded(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.SingleEnded
                ElseIf CStructuresMain.IsTypeAnyDifferential(NewS.Structure_MainType) = True Then
                    NewS.Structure_SortType = eSTRUCTURE_SORT_TYPE.Differential
                End If


                'Initialize Loss Parameters
                Dim loss_Structure_Trace_Width_Probe_Exit As Single = 0
                Dim loss_Structure_Trace_Width_Lead_In As Single = 0
                Dim loss_Structure_Signal_Pad_Size As Single = 0
                Dim loss_Structure_AntiPad_Additional_Size As Single = 0
                Dim loss_Structure_Via_Hole_Size As Single = 0
                Dim loss_Structure_Via_Hole_Layer_Start As Integer = 0
                Dim loss_Structure_Via_Hole_Layer_End As Integer = 0
                Dim loss_Structure_SET2SEIL_Trace_Separation As Single = 0

                Dim loss_via_Layer_1 As Integer
                Dim loss_Via_Layer_2 As Integer

                Dim loss_Single_Plated_Through_Hole_Distance As Single = 0

                'Take the loss parameters from the master structure of the same number
                loss_Structure_Trace_Width_Probe_Exit = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_Trace_Width_Probe_Exit
                loss_Structure_Trace_Width_Lead_In = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_Trace_Width_Lead_In
                loss_Structure_Signal_Pad_Size = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_Signal_Pad_Size
                loss_Structure_AntiPad_Additional_Size = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_AntiPad_Additional_Size
                loss_Structure_Via_Hole_Size = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_Via_Hole_Size
                loss_Structure_SET2SEIL_Trace_Separation = _CEngineRef.ImpStructuresRef.GetStructureByNumber_FromMasterColl(PolarStructNum).Loss_Structure_SET2SEIL_Trace_Separation

                'Set the the starting and ending layers to the appropriate 50% of the stackup
                If NewS.SignalLayer1 <= (_CEngineRef.StackupRef.LastLayerNumber / 2) Then
                    loss_via_Layer_1 = _CEngineRef.StackupRef.LastLayerNumber
                    loss_Via_Layer_2 = _CEngineRef.StackupRef.FirstLayerNumber
                ElseIf NewS.SignalLayer1 > (_CEngineRef.StackupRef.LastLayerNumber / 2) Then
                    loss_via_Layer_1 = _CEngineRef.StackupRef.FirstLayerNumber
                    loss_Via_Layer_2 = _CEngineRef.StackupRef.LastLayerNumber
                End If

                'Apply the default to the value passed in if it is zero
                ' the clipboard carries no via layer data, so the value is zero
                If loss_Structure_Via_Hole_Layer_Start = 0 Then
                    loss_Structure_Via_Hole_Layer_Start = loss_via_Layer_1
                End If
                If loss_Structure_Via_Hole_Layer_End = 0 Then
                    loss_Structure_Via_Hole_Layer_End = loss_Via_Layer_2
                End If

                'Store Loss Parameters into the structure
                'these are in current units
                'the information just transfers the units so it shows up in the current coupon gen units
                NewS.Loss_Structure_Trace_Width_Probe_Exit = loss_Structure_Trace_Width_Probe_Exit
                NewS.Loss_Structure_Trace_Width_Lead_In = loss_Structure_Trace_Width_Lead_In
                NewS.Loss_Structure_Signal_Pad_Size = loss_Structure_Signal_Pad_Size
                NewS.Loss_Structure_AntiPad_Additional_Size = loss_Structure_AntiPad_Additional_Size
                NewS.Loss_Structure_Via_Hole_Size = loss_Structure_Via_Hole_Size
                NewS.Loss_Structure_Via_Hole_Layer_Start = loss_Structure_Via_Hole_Layer_Start
                NewS.Loss_Structure_Via_Hole_Layer_End = loss_Structure_Via_Hole_Layer_End
                NewS.Loss_Structure_SET2SEIL_Trace_Separation = loss_Structure_SET2SEIL_Trace_Separation


                'Load the CITs "Default global ICS settings" into the   coupon gen ALL Layers Assignments
                Dim isDifferential As Integer
                ' Any group that is not single-ended counts as differential here, whereas the sort
                ' type above stays unset for such a group.
                If CStructuresMain.IsTypeAnySingleEnded(NewS.Structure_MainType) = True Then
                    isDifferential = 0
                Else
                    isDifferential = 1
                End If

                ' Copies the global test defaults held since construction into the structure,
                ' selecting single-ended or differential settings by the 0 or 1 flag.
                NewS.Assign_CITs_Test_Settings_From_Global_Defaults(Me._CITS_DefaultGlobalSettingsRef, isDifferential)

                _structures.StructuresUsedList.Add(NewS)                        'Adds a Structure

            End If
        Next i

        If bHatchDetected Then
            ' MsgBox blocks until the user closes it, so the sort and renumber steps in the caller
            ' run after the warning.
            MsgBox(Me._locStringResource.GetString("STR_IMPORT_HATCH_PLANES_WARNING"))
        End If
    End Sub

    ''' <summary>
    ''' Returns how many of the engine's current units make one inch: 25400 microns, 25.4 mm or 1000
    ''' mils. Inches, IDF and any unit not listed give 1.
    ''' </summary>
    Private Function GetUnitsConversionFactor() As Single
        Dim res As Single = 1

        Select Case _CEngineRef.Units
            Case CUnits.eUNITS.INCH
                res = 1

            Case CUnits.eUNITS.MICRONS
                res = 25400

            Case CUnits.eUNITS.MM
                res = 25.4

            Case CUnits.eUNITS.MILS
                res = 1000

            Case CUnits.eUNITS.IDF
                res = 1

        End Select

        Return res

    End Function
    ''' <summary>
    ''' Parses a number whose decimal point may be any of the given characters. With no separators
    ''' it falls back to the current culture. Otherwise the first separator becomes the decimal
    ''' point and every later one is replaced by it, so with ".", ",", ";", ":" the text "12;5"
    ''' becomes "12.5" and parses as 12.5.
    ''' </summary>
    Shared Function ToSingle_Fixed_Decimal(ByVal stringNum As String, ByVal ParamArray decimalSeparators() As String) As Single
        ' A NumberFormatInfo object to hold the separators.
        Dim numberFormatInfo As New Globalization.NumberFormatInfo

        If decimalSeparators.Length = 0 Then
            ' Use the fallback NumberFormatInfo.
            numberFormatInfo = Globalization.CultureInfo.CurrentCulture.NumberFormat
        Else
            ' Make the specified separator the decimal separator.
            numberFormatInfo.NumberDecimalSeparator = decimalSeparators(0)
            ' Make the rest group separators.
            For ctr As Integer = 0 To UBound(decimalSeparators)
                ' A fresh NumberFormatInfo starts with "," as both group separators and "." as the
                ' currency decimal. After the loop, each of these holds a placeholder string
                ' unless it equalled every separator checked, which in practice leaves the group
                ' separators unable to match anything in the text.
                If numberFormatInfo.NumberGroupSeparator = decimalSeparators(ctr) Then
                    numberFormatInfo.NumberGroupSeparator = decimalSeparators(ctr)
                Else
                    numberFormatInfo.NumberGroupSeparator = "N/A1"
                End If

                If numberFormatInfo.CurrencyGroupSeparator = decimalSeparators(ctr) Then
                    numberFormatInfo.CurrencyGroupSeparator = decimalSeparators(ctr)
                Else
                    numberFormatInfo.CurrencyGroupSeparator = "N/A2"

                End If

                If numberFormatInfo.CurrencyDecimalSeparator = decimalSeparators(ctr) Then
                    numberFormatInfo.CurrencyDecimalSeparator = decimalSeparators(ctr)
                Else
                    numberFormatInfo.CurrencyDecimalSeparator = "N/A3"

                End If

                ' Replace non-primary separators with the primary separator.
                If ctr > 0 Then
                    ' Replacement happens in list order, so later separators all collapse onto the
                    ' first, and the string then contains only one kind of decimal mark.
                    stringNum = stringNum.Replace(decimalSeparators(ctr), decimalSeparators(0))
                End If
            Next
        End If

        ' Single.Parse with a format provider but no style accepts leading and trailing spaces, a
        ' sign, a decimal point and an exponent. Empty or non-numeric text throws, and so does
        ' text whose converted separators produce more than one decimal point.
        Return Single.Parse(stringNum, numberFormatInfo)
    End Function

    ''' <summary>
    ''' IDs become 1-based list positions, so calling this on a list that is not yet sorted numbers
    ''' structures in their current order.
    ''' </summary>
    Private Sub ReAssignStructureIDNumbers(ByRef a_structColl As List(Of CStructure))
        Dim i As Integer

        'sort collection (done outside this routine)


        'using the ordered list set the .ID values to match the index of the sorted list
        For i = 0 To a_structColl.Count - 1
            a_structColl.Item(i).Structure_ID = i + 1
        Next
    End Sub

End Class
