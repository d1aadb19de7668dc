Imports System.Drawing
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.CStructuresMain

Partial Public NotInheritable Class CStyleEngine_Style_02_03

#Region "Members"
    ' References to centralized files / classes.
    ' Reference to the controlled impedance coupon engine project
    Private ReadOnly _CEngineRef As CCouponEngine

    ' Coupon data.
    Private _sngCenterOfCouponY As Single
    ' Sets/ Get whether or not the value for an Hole to Pad comparison flag has
    ' already been issued for this coupon generation.
#End Region

#Region "Methods - Public"

    ''' <summary>
    ''' Generates a Coupon Style 3 Style for Current Layer of the Target Layer. 
    ''' 6/18/2019 - New Style, see pptx for additional details.
    ''' </summary>
    Private Sub Style3_Generate()
        ' The following two sub routines will maintain the number of signal pads (Alternating and Non-Alternating Layer layouts)
        ' and the center signal pad values, if script length is exceeded by the default max length.
        ' This is done by increasing the number of either ground or signal pads (or both) on each side of the baseline structure.
        ' Re-Calculates Signal Count Per Edge, Max Vert Distance, Coupon Length
        Reset_Warning_Flags()

        ' Added 7/22/2019: Needed to re-assign Current_Coupon_Style_Used to the target Style before coupon processing ins stared. Other wise the Text Area wiill not be updated correctly,  as the
        ' the repeated initial processes of, clear board, remove planes etc, require the correct current coupon style be set and cannot be reliance solely on the the Callers_Current_WorkingCoupon_Style value.
        ' For convenience as ref clarity I will process coupon styles 2,3,5 in the the same general location, procesing each in order ie style2 then style3 then style 4, with code otherwise being in the same exact location.

        CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE3 ' Added 7/22/2019: See above comment for eplanations.

        ' Added Aug 2019 for new Style2_3_GenerateByStructureType which generates based on the grouped structure types, ie: regular devices first then On planes then non-com devices sorted by layer number.
        CEngineRef.SetTotalNumberOfSignalPads_Style2_3()
        CEngineRef.STYLE2_3_MaxVerticalDistanceUsed = 0 ' Added 11/8/2019: Reset Max Vertical Distance Used during coupon generation.

        ' Generate Anti-Pad data on Power, Ground, and Signal Layers.
        If CEngineRef.Probe.CurrentSelected_SingleEndedProbe <> "" Then CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style2And3()
        If CEngineRef.Probe.CurrentSelected_DifferentialProbe <> "" Then CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style2And3()

        ' Get the layer at which the stripline or microstrip circuit circuits will be placed within the coupon.
        Dim holeLayerData = CEngineRef.Get_DrillHole_StartEnd_Layer


        '****************************************
        ' "Style_2_3_GenerateByStructureType" - This sub processes first grouped inside the "Structure Type       
        '   List", regular structures of different classes are grouped together as listed in the "Structure Type List"
        '   which is structure class based, then processes grouped "On Plane Coupon Designs ", then "Non-Common structures"
        '   which is dependent upon on the target layer number.
        '
        ' 12/7/2020 Design Nomenclature Change: On planes -> On Plane
        ' 12/9/2020 Replaced Common Plane-> On Plane(includes *.9, A+E), Horiz Common -> On Same Layer.
        '****************************************

        Dim PadToEdge As Single = 0
        Dim PadPos = New PointF(CEngineRef.STYLE2_3_PadToEdgeOffset, PadToEdge)

        M3_GenerateGroundPads(holeLayerData, PadPos)
        ' Both offsets come from the third differential footprint entry, converted to current
        ' units.
        Dim offset_X = CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * CEngineRef.GetCurrentUnitsConversionFactor()
        Dim offset_Y = CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * CEngineRef.GetCurrentUnitsConversionFactor()
        ' Signal pads start one footprint X offset to the right of the first ground pad. Their
        ' start Y equals VertPitch in M3_GenerateSignalPads, so the top row sits at +VertPitch
        ' and the bottom row at -VertPitch, either side of the ground row at Y = 0. Example:
        ' an offset of 0.05 after conversion puts the rows at 0.05, 0 and -0.05.
        Dim pntSignalPadPos = New PointF(CEngineRef.STYLE2_3_PadToEdgeOffset + offset_X, offset_Y)
        M3_GenerateSignalPads(holeLayerData, pntSignalPadPos)

        ' Each list receives only structures that were given pads, in StructuresUsedList
        ' order.
        Dim GroupedLayerRegularStructuresList = New List(Of Integer)
        Dim GroupedLayerOnPlaneStructuresList = New List(Of Integer)

        ' Loop through all structures under test placing each involving regular structures via structure class type
        'in their aligned regular grouped order as shown on in the "Structure Type List" on the GUI.
        '
        ' 12/1/2020 Rev 3.1.8366 Added B-Tilt
        ' 12/2/2020 Rev 3.1.8274 Added Disable Check At Top of loop. Need to transfer more code to the ImpedanceStructures.vb class
        Dim structure_data As CStructure

        ' Structures are served in StructuresUsedList order. Earlier entries take the pads
        ' found first, and once a layer runs out, later entries on it are recorded with
        ' NoSpaceOrPadAvailable.
        For M = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            structure_data = CEngineRef.ImpStructuresRef.StructuresUsedList(M)

            ' Structures not to be generated take no pad and are not recorded as incompatible.
            If structure_data.ToBeGenerated = False Then Continue For

            ' Start processing the regular grouped structure types first.

            If IsTypeOnlyRegularSingleEnded(structure_data.Structure_MainType).Item1 = True Then
                Dim SEIndex As Integer
                If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                    SEIndex = Get_Next_Available_PadIndex(structure_data.SignalLayer1) ' Get the next signal pad that has not been assigned a Structure ID.
                Else
                    SEIndex = Get_Next_Available_PadIndex_NonAlternating(structure_data.SignalLayer1) ' Get the next signal pad that has not been assigned a Structure ID.
                End If
                If SEIndex = -1 Then
                    ' The loop position M is stored with the ID.
                    ' DisableStructuresOnIncompatibleList, run at the end of this method,
                    ' works from this list.
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                    Continue For
                Else
                    Dim EndPadIndex = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(SEIndex).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.
                    Dim SigStartPos = CEngineRef.SignalPadList(SEIndex).PadCenterPoint
                    ' Calculate the structures center position & end position. 
                    Dim SigEndPos = CEngineRef.SignalPadList(EndPadIndex).PadCenterPoint

                    Dim StructID = structure_data.Structure_ID

                    ' 11/12/2019 added proper trace/space calcs and handling of diff non-com structures.
                    Add_Structure_SingleEnded(StructID, SEIndex, EndPadIndex, structure_data)
                    GroupedLayerRegularStructuresList.Add(StructID)
                End If
            ElseIf IsTypeOnlyRegularDifferential(structure_data.Structure_MainType).Item1 = True Then
                '11/18/2019 Added proper trace/space calcs for vert and horz diff structs
                Dim DiffPadPairIndex As MConstants_MISC.structDIFF_PAD_PAIR_DATA
                If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                    DiffPadPairIndex = Get_Next_Available_Pair_PadIndex(structure_data.SignalLayer1) ' Get the next pair of diff pins that has not been assigned a Structure ID.
                Else
                    DiffPadPairIndex = Get_Next_Available_Pair_PadIndex_NonAlternating(structure_data.SignalLayer1) ' Get the next pair of diff pins that has not been assigned a Structure ID.
                End If
                ' The pair finders set both indexes or neither, so this test is true only when
                ' no pair was found.
                If DiffPadPairIndex.Pad1Index = -1 AndAlso DiffPadPairIndex.Pad2Index = -1 Then
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                    Continue For
                Else
                    Dim EndPad1Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(DiffPadPairIndex.Pad1Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.
                    Dim EndPad2Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(DiffPadPairIndex.Pad2Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.

                    Dim StructID = structure_data.Structure_ID

                    If Me.IsSignalAboveOrBelowGND(CEngineRef.SignalPadList(DiffPadPairIndex.Pad1Index).SignalID) = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        Add_Structure_Diff_Above(StructID, DiffPadPairIndex.Pad1Index, DiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    Else
                        Add_Structure_Diff_Below(StructID, DiffPadPairIndex.Pad1Index, DiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    End If
                    ' Regular differential structures go into the second group. In
                    ' Style2_3_GroupedStructureTypesList they therefore follow every
                    ' single-ended structure.
                    GroupedLayerOnPlaneStructuresList.Add(StructID)
                End If
            ElseIf IsTypeAnyCoplanarStrips(structure_data.Structure_MainType) = True Then
                ' Coplanar strips are never placed in this style. They are only recorded as
                ' unsupported, and nothing else in the loop runs for them.
                _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1,
                                                                   CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
            ElseIf IsTypeOnlySingleEndedCoplanarWaveguide(structure_data.Structure_MainType).Item1 = True Then

                Dim SignalPadIndex As Integer
                If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                    SignalPadIndex = Get_Next_Available_PadIndex(structure_data.SignalLayer1) ' Get the next signal pad that has not been assigned a Structure ID.
                Else
                    SignalPadIndex = Get_Next_Available_PadIndex_NonAlternating(structure_data.SignalLayer1) ' Get the next signal pad that has not been assigned a Structure ID.
                End If

                If SignalPadIndex = -1 Then
                    ' Record the structure on the structures not placed list.
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                    Continue For
                Else
                    Dim EndPadIndex = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(SignalPadIndex).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.

                    ' Calculate the structures center position & end position

                    Dim StructID = structure_data.Structure_ID

                    Add_Structure_SingleEnded_Coplanar_Waveguide(StructID, SignalPadIndex, EndPadIndex, structure_data)
                    GroupedLayerRegularStructuresList.Add(StructID)
                End If
            ElseIf IsTypeOnlyDifferentialCoplanarWaveguide(structure_data.Structure_MainType).Item1 = True Then
                ' Redundent check for code but ok to leave for future design additions.
                ' placed here for on planes or common section below.
                Dim DiffPadPairIndex As MConstants_MISC.structDIFF_PAD_PAIR_DATA
                If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                    DiffPadPairIndex = Get_Next_Available_Pair_PadIndex(structure_data.SignalLayer1) ' Get the next pair of diff pins that has not been assigned a Structure ID.
                Else
                    DiffPadPairIndex = Get_Next_Available_Pair_PadIndex_NonAlternating(structure_data.SignalLayer1) ' Get the next pair of diff pins that has not been assigned a Structure ID.
                End If
                ' True exactly when a pair was found, since the pair finders set both indexes
                ' or neither.
                If DiffPadPairIndex.Pad1Index <> -1 OrElse DiffPadPairIndex.Pad2Index <> -1 Then ' Allow to continue if at least one single pad are still available.
                    Dim EndPad1Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(DiffPadPairIndex.Pad1Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.
                    Dim EndPad2Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(DiffPadPairIndex.Pad2Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.

                    Dim StructID = structure_data.Structure_ID

                    If Me.IsSignalAboveOrBelowGND(CEngineRef.SignalPadList(DiffPadPairIndex.Pad1Index).SignalID) = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        ' Calculate the structures center position & end position
                        Add_Structure_Diff_Coplanar_Waveguide_Above(StructID, DiffPadPairIndex.Pad1Index, DiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    Else
                        ' 11/21/2019 Added proper trace/space calcs for vert and horz diff structs.
                        Add_Structure_Diff_Coplanar_Waveguide_Below(StructID, DiffPadPairIndex.Pad1Index, DiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    End If
                    GroupedLayerOnPlaneStructuresList.Add(StructID)
                Else
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                    Continue For
                End If
            ElseIf IsTypeOnlyBroadside(structure_data.Structure_MainType) = True Then
                ' Started 10/15/2019: Added code here to allow for proper start up of either broad side structure. The FindFirstAvailableSignalPad_Y IGNORES
                ' the dipole for on planes (5, 9, and A+E), but it is enabled for common structures.
                Dim BroadsideDiffPadPairIndex As MConstants_MISC.structDIFF_PAD_PAIR_DATA
                If CEngineRef.STYLE2_3_StructurePlacementPattern = False Then
                    BroadsideDiffPadPairIndex = Get_Next_Available_Pair_PadIndex(structure_data.SignalLayer1)
                Else
                    BroadsideDiffPadPairIndex = Get_Next_Available_Pair_PadIndex_NonAlternating(structure_data.SignalLayer1)
                End If
                If BroadsideDiffPadPairIndex.Pad1Index = -1 AndAlso BroadsideDiffPadPairIndex.Pad2Index = -1 Then
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(M, structure_data.Structure_ID, structure_data.Structure_Name, structure_data.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.NoSpaceOrPadAvailable))
                    Continue For
                Else
                    Dim EndPad1Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(BroadsideDiffPadPairIndex.Pad1Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.
                    Dim EndPad2Index = Get_Opposite_EndPad_Index_Style2_3(CEngineRef.SignalPadList(BroadsideDiffPadPairIndex.Pad2Index).SignalID, structure_data.SignalLayer1) ' Gets the signal pad at the opposite end on the same layer.
                    Dim StructID = structure_data.Structure_ID

                    If Me.IsSignalAboveOrBelowGND(CEngineRef.SignalPadList(BroadsideDiffPadPairIndex.Pad1Index).SignalID) = eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
                        ' Calculate the structures center position & end position
                        Add_Structure_Broadside_Above(StructID, BroadsideDiffPadPairIndex.Pad1Index, BroadsideDiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    Else
                        Add_Structure_Broadside_Below(StructID, BroadsideDiffPadPairIndex.Pad1Index, BroadsideDiffPadPairIndex.Pad2Index, EndPad1Index, EndPad2Index, structure_data)
                    End If
                    GroupedLayerOnPlaneStructuresList.Add(StructID)
                End If
            End If
            ' Completed: Start processing the regular grouped structure types first.
        Next

        ' Copy the ids of the grouped structure data within their groups into the master ungenerated list.
        ' Reset Group structure data.
        _CEngineRef.Style2_3_GroupedStructureTypesList.Clear()

        ' Add all structures (by Class) in grouped structure type list order first.
        _CEngineRef.Style2_3_GroupedStructureTypesList.AddRange(GroupedLayerRegularStructuresList)

        ' Add all structures (by Class) in grouped structure type list order second (ie Diff regular on common ground).
        _CEngineRef.Style2_3_GroupedStructureTypesList.AddRange(GroupedLayerOnPlaneStructuresList)

        ' Generate the coupon size.
        Generate_CouponSize(PadPos)

        ' Generate plane layers.
        Generate_Plane_Layers()

        ' Generate Coupon Outline Rectangle here.
        Generate_Coupon_Outline()

        ' Area for layer specific text (The users have the option of placing all or None of the text on either target layer.
        ' If All or None is not ON there than the user defined text my be place based on Layer #.
        ' Generate the user defined text for Style 3.
        Dim sizeUserText = CEngineRef.GetGerberStringSize_UserDefinedText
        ' Centered on the CouponSize that Generate_CouponSize set above. Only X is shifted, by
        ' half the text width; Y stays at mid-height. Example: a width of 2.0 and text 0.6
        ' wide give X = 1.0 - 0.3 = 0.7.
        Dim userText_XY = New PointF(CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height / 2)

        ' Correct user text for the border lines, as the gerber is the center of the line and not the complete measurement.
        userText_XY.X -= sizeUserText.Width / 2

        Dim intLayer = _CEngineRef.StackupRef.FirstLayerNumber()

        If Not _CEngineRef.IsSignalLayer(intLayer) AndAlso Not _CEngineRef.IsMixedLayerProcessedAsSignal(intLayer) AndAlso Not _CEngineRef.IsPlaneLayer(intLayer) AndAlso Not _CEngineRef.IsMixedLayerProcessedAsPlane(intLayer) Then
        End If

        ' Adding text based on eLayerTextLocationSTYLE2_3 Existing Enum Conditions.
        ' Changed procesing to "IsMixedLayerProcessedAsSignal(intLayer)" 11-04-2013.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(userText_XY, -1)
        End If

        ' Added 12/20/2020 For Text Area, Style2_3 (ie every style except 4, as they have no text area)
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(userText_XY, -1)
        End If

        ' Generate Pad Indexes.
        GenerateText_PadIndex_And_ImpedanceLabels_Vertical()

        ' Generate Copper Thieving data for all layers.
        If CEngineRef.CopperThievingOn Then CEngineRef.Generate_Copper_Thieving_For_Layers()

        ' Set boolean flags for pin size generation warnings.
        If _CEngineRef.STYLE2_3_Via_Hole_Size > _CEngineRef.STYLE2_3_Signal_Pad_Size Then _blnViaHolesLargerThanSignalPads = True
        ' The comparison is strictly greater, so a hole equal to the pad size raises no flag.
        If _CEngineRef.STYLE2_3_Via_Hole_Size > _CEngineRef.STYLE2_3_Ground_Pad_Size Then _blnViaHolesLargerThanGroundPads = True

        ' Sorts traces by z order, lowest trace number last, highest first.
        _CEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)

        ' Disable any structures that could not be generated and set up the incompatible structure list.
        _CEngineRef.DisableStructuresOnIncompatibleList()
    End Sub
    ''' <summary>
    ''' Lays the same ground pad row on every layer in LayersList, split into a left and a right
    ''' group. Drill holes are added only on the first layer. CouponSize.Width is read as it
    ''' stands, because Style3_Generate calls Generate_CouponSize only after both pad rows are
    ''' laid.
    ''' </summary>
    Private Sub M3_GenerateGroundPads(a_holeLayers As MConstants_MISC.structHOLELAYER_DATA, a_pntPadEdgeOffset As PointF)

        ' 12/14/2020 Rev 383: Added For Non-Alternating Style 2 and 3 Configurations
        Dim CurrentPosition = New PointF(a_pntPadEdgeOffset.X, a_pntPadEdgeOffset.Y)
        Dim intLayerNumber As Integer
        ' Ground pads are spaced half the differential footprint X offset apart, in current
        ' units. Example: an offset of 0.1 gives 0.05.
        Dim HorzPitch = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * CEngineRef.GetCurrentUnitsConversionFactor / 2 ' Diff Pitch / 2
        ' Two more ground pads than signal columns. Example: 16 signal pads give 16 / 2 + 2 =
        ' 10 ground pads, 5 per side.
        Dim intPadCount = CInt(CEngineRef.TotalNumberOfSignalPads / 2 + 2)
        Dim intGroundPadIndex As Integer
        Dim BottomGroundPadInstance As CCouponPad_Ground

        ' Group ground pad generation by layer.
        For I = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            intLayerNumber = CEngineRef.StackupRef.LayersList(I).LayerNumber
            ' X restarts at the edge offset for each layer, so every layer gets pads at the
            ' same positions.
            CurrentPosition = New PointF(a_pntPadEdgeOffset.X, a_pntPadEdgeOffset.Y)

            For J = 0 To intPadCount - 1
                ' Ground pad indexes are 1-based and restart on each layer, so the same index
                ' repeats across layers.
                intGroundPadIndex = J + 1

                ' Add bottom ground pads. No individual anti-pads are required around the bottom ground pads.
                ' 5/1/2020: Allowed code to place via holes on all layers.
                BottomGroundPadInstance = New CCouponPad_Ground(intGroundPadIndex, New PointF(CurrentPosition.X, CurrentPosition.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE2_3_Ground_Pad_Size, CEngineRef.STYLE2_3_Ground_Pad_Size), intLayerNumber)

                CEngineRef.AddPad_Ground(BottomGroundPadInstance)

                ' Holes span StartLayer to EndLayer, so each position is drilled once rather
                ' than once per layer.
                If intLayerNumber = _CEngineRef.StackupRef.FirstLayerNumber Then
                    CEngineRef.AddHole(BottomGroundPadInstance.PadCenterPoint, CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                ' Check to see if the last ground pad on left hand side has been processed and if so then adjust location for the right hand side.
                If J = intPadCount / 2 - 1 Then
                    ' This branch is reached only when J equals intPadCount / 2 - 1, a Double,
                    ' so intPadCount must be even. With an odd count such as 9 (giving 3.5) no
                    ' J matches and all pads continue in one row. Example: Width 2.0, offset
                    ' 0.1, pitch 0.05 and 10 pads give 2.0 - 0.1 - 0.05 * 4 = 1.7, so the
                    ' right group runs from 1.7 to 1.9. It ends 0.1 from the right edge,
                    ' mirroring the left group's 0.1 from the left edge.
                    CurrentPosition.X = CSng(CEngineRef.CouponSize.Width - a_pntPadEdgeOffset.X - HorzPitch * (intPadCount / 2 - 1))
                Else
                    CurrentPosition.X = CurrentPosition.X + HorzPitch
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Per layer, lays intPinCount columns, each with a top pad at the start Y and a bottom pad
    ''' 2 * VertPitch below it. Anti-pads are added only on plane layers and mixed layers
    ''' processed as planes. Their diameter is the signal pad size plus
    ''' STYLE2_3_Anti_Pad_Addition_Size, for example 0.03 + 0.02 = 0.05.
    ''' </summary>
    Private Sub M3_GenerateSignalPads(a_holeLayers As MConstants_MISC.structHOLELAYER_DATA, a_pntEdgePinOffset As PointF)
        ' 12/14/2020 Rev 383: Added For Non-Alternating Style 2 and 3 Configurations

        Dim CurrentPosition = New PointF(a_pntEdgePinOffset.X, a_pntEdgePinOffset.Y)
        Dim HorzPitch = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * CEngineRef.GetCurrentUnitsConversionFactor / 2 ' Diff Pitch / 2
        Dim VertPitch = CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * CEngineRef.GetCurrentUnitsConversionFactor
        Dim AntiPadPinID As Integer = 0
        ' Each column holds two pads, so a layer gets TotalNumberOfSignalPads pads when that
        ' total is even.
        Dim intPinCount = CInt(CEngineRef.TotalNumberOfSignalPads / 2)

        Dim TopSignalPadInstance As CCouponPad_Signal
        Dim BottomSignalPadInstance As CCouponPad_Signal
        Dim TopSignalPadSize = New SizeF(CEngineRef.STYLE2_3_Signal_Pad_Size, CEngineRef.STYLE2_3_Signal_Pad_Size)
        Dim BottomSignalPadSize = New SizeF(CEngineRef.STYLE2_3_Signal_Pad_Size, CEngineRef.STYLE2_3_Signal_Pad_Size)

        For Each CurrentLayer In CEngineRef.StackupRef.LayersList
            CurrentPosition = New PointF(a_pntEdgePinOffset.X, a_pntEdgePinOffset.Y)
            ' Top pads get odd IDs and bottom pads even IDs: column k (from 0) gets 2k + 1 and
            ' 2k + 2. IDs restart at 1 on each layer.
            AntiPadPinID = 0

            ' Group signal pad generation by layer.
            For I = 0 To intPinCount - 1
                AntiPadPinID += 1

                ' Top Layer Anti-Pad and Pad.
                If CurrentLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CurrentLayer.LayerNumber) = True Then
                    ' Added 5/25/2020, top layer anti-pads now valid on for on planes designs.
                    CEngineRef.Add_AntiPad(New PointF(CurrentPosition.X, CurrentPosition.Y), eSHAPE.ROUND, AntiPadPinID, CEngineRef.STYLE2_3_Signal_Pad_Size + CEngineRef.STYLE2_3_Anti_Pad_Addition_Size, CurrentLayer.LayerNumber)
                End If
                TopSignalPadInstance = New CCouponPad_Signal(0, AntiPadPinID, New PointF(CurrentPosition.X, CurrentPosition.Y), eSHAPE.ROUND, ePADTYPE.SIGNAL, TopSignalPadSize, CurrentLayer.LayerNumber)
                CEngineRef.AddPad_Signal(TopSignalPadInstance)

                If CurrentLayer.LayerNumber = _CEngineRef.StackupRef.FirstLayerNumber Then
                    ' The hole is added only on the first layer and spans StartLayer to
                    ' EndLayer, as for the ground pads.
                    CEngineRef.AddHole(TopSignalPadInstance.PadCenterPoint, CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                AntiPadPinID += 1

                ' Bottom Layer Anti-Pad and Pad.
                If CurrentLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CurrentLayer.LayerNumber) = True Then
                    ' Added 5/25/2020, anti-pads now valid on for on planes designs.
                    CEngineRef.Add_AntiPad(New PointF(CurrentPosition.X, CurrentPosition.Y - VertPitch * 2), eSHAPE.ROUND, AntiPadPinID, CEngineRef.STYLE2_3_Signal_Pad_Size + CEngineRef.STYLE2_3_Anti_Pad_Addition_Size, CurrentLayer.LayerNumber)
                End If
                ' The bottom pad shares its column's X and sits 2 * VertPitch below the top
                ' pad.
                BottomSignalPadInstance = New CCouponPad_Signal(0, AntiPadPinID, New PointF(CurrentPosition.X, CurrentPosition.Y - VertPitch * 2), eSHAPE.ROUND, ePADTYPE.SIGNAL, BottomSignalPadSize, CurrentLayer.LayerNumber)
                CEngineRef.AddPad_Signal(BottomSignalPadInstance)

                If CurrentLayer.LayerNumber = _CEngineRef.StackupRef.FirstLayerNumber Then
                    CEngineRef.AddHole(BottomSignalPadInstance.PadCenterPoint, CEngineRef.STYLE2_3_Via_Hole_Size, a_holeLayers.StartLayer, a_holeLayers.EndLayer, eHOLE_TYPE.NORMAL)
                End If

                ' Check to see if the last signal pad on left hand side has been processed and if so then adjust location for the right hand side.
                If I = intPinCount / 2 - 1 Then
                    CurrentPosition.X = CSng(CEngineRef.CouponSize.Width - a_pntEdgePinOffset.X - HorzPitch * (intPinCount / 2 - 1))
                Else
                    CurrentPosition.X = CurrentPosition.X + HorzPitch
                End If
            Next
        Next
    End Sub
    ''' <summary>
    ''' Adds one plane per plane layer or mixed layer processed as a plane, inset from the edges
    ''' by PowerPlane_Edge_Cutback. It reads CouponSize, which Style3_Generate has set by the
    ''' time this runs. Example: Height 1.0 and a cutback of 0.05 give a plane height of 0.9.
    ''' </summary>
    Friend Sub Generate_Plane_Layers()

        ' 12/22/2020 Rev 427: replaced inline If statement
        For i = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            ' Only plane layers and mixed layers processed as planes get a plane.
            If CEngineRef.StackupRef.LayersList(i).LayerType <> StackLayerData.CConstants.eLAYERTYPE.PLANE AndAlso CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(i).LayerNumber) = False Then
                Continue For
            End If

            Dim sngPowerPlaneHeight = CEngineRef.CouponSize.Height - CEngineRef.PowerPlane_Edge_Cutback * 2
            Dim pntPowerPlaneStart = New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, 0)
            Dim pntPowerPlaneEnd = New PointF(CEngineRef.CouponSize.Width - CEngineRef.PowerPlane_Edge_Cutback * 2, 0)
            ' This is the plane length AddPlane takes (end X), so the plane is centred with one cutback at each end.
            Dim sngPowerPlaneLength = pntPowerPlaneStart.X + (pntPowerPlaneEnd.X - pntPowerPlaneStart.X)

            CEngineRef.AddPlane(pntPowerPlaneStart, pntPowerPlaneEnd, sngPowerPlaneHeight, sngPowerPlaneLength, CEngineRef.StackupRef.LayersList(i).LayerNumber)
        Next
    End Sub
    ''' <summary>
    ''' Draws four segments, top, right, bottom and left, each starting where the previous one
    ''' ends, so the outline closes. Example: Width 2, Height 1 and center Y 0 give corners (0,
    ''' -0.5), (2, -0.5), (2, 0.5) and (0, 0.5).
    ''' </summary>
    Public Sub Generate_Coupon_Outline()
        Dim pntCouponCenter = New PointF(CEngineRef.CouponSize.Width / 2, Me._sngCenterOfCouponY)

        ' Added 7/11/2018: Added code to create an outline rectangle around the coupon.

        Dim CouponPadMaxY = CEngineRef.CouponSize.Height / 2
        Dim pt1 = New PointF(0, Me._sngCenterOfCouponY - CouponPadMaxY)
        Dim pt2 = New PointF(CEngineRef.CouponSize.Width, _sngCenterOfCouponY - CouponPadMaxY)
        CEngineRef.AddCouponOutline(pt1, pt2)

        pt1 = New PointF(CEngineRef.CouponSize.Width, Me._sngCenterOfCouponY - CouponPadMaxY)
        pt2 = New PointF(CEngineRef.CouponSize.Width, Me._sngCenterOfCouponY + CouponPadMaxY)
        CEngineRef.AddCouponOutline(pt1, pt2)

        pt1 = New PointF(CEngineRef.CouponSize.Width, Me._sngCenterOfCouponY + CouponPadMaxY)
        pt2 = New PointF(0, Me._sngCenterOfCouponY + CouponPadMaxY)
        CEngineRef.AddCouponOutline(pt1, pt2)

        pt1 = New PointF(0, Me._sngCenterOfCouponY + CouponPadMaxY)
        pt2 = New PointF(0, Me._sngCenterOfCouponY - CouponPadMaxY)
        CEngineRef.AddCouponOutline(pt1, pt2)
    End Sub
    ' 7/8/2018: Replaced GetNext_AvailableSignalPinOrPad, the sorted list that was brought back in was a bad decicion.
    Private Function Get_Next_Available_PadIndex(pintStructLayer As Integer) As Integer

        ' Unlike the pair finders, this collects pads of any PadType on the layer.
        Dim TempSignalPadListByLayer As New ArrayList
        Dim intSignalPadIndex = -1

        ' The scan stops early only once the layer's list holds TotalNumberOfSignalPads
        ' entries and a pad on a higher layer number is met. Otherwise the whole SignalPadList
        ' is read.
        For I = 0 To CEngineRef.SignalPadList.Count - 1
            ' Add the pads of the target layer to the temporary list.
            If pintStructLayer = CEngineRef.SignalPadList(I).PadLayer Then
                TempSignalPadListByLayer.Add(CEngineRef.SignalPadList(I))
            End If
            ' Exit alternating mode when all signal pad are selected for the current layer.
            If TempSignalPadListByLayer.Count = CEngineRef.TotalNumberOfSignalPads AndAlso CEngineRef.SignalPadList(I).PadLayer > pintStructLayer Then Exit For
        Next

        ' Added 7/23/2019: Search TempSignalPadListByLyr in reverse order.
        For I = CInt(TempSignalPadListByLayer.Count / 2 - 1) To 0 Step -1
            ' Only the first half of the layer's list is searched, from its last position down
            ' to 0. Example: 16 pads on the layer search positions 7 down to 0. With no pads
            ' on the layer the range starts at -1 and nothing is searched.
            Dim TempSignalPad = CType(TempSignalPadListByLayer(I), CCouponPad_Signal)

            If TempSignalPad.StructureID = 0 Then
                intSignalPadIndex = Get_Signal_Pad_Index(TempSignalPad.SignalID, pintStructLayer)
                Exit For
            End If
        Next

        ' Stays -1 when the layer has no pads or every searched pad already has a StructureID.
        ' Style3_Generate treats -1 as no pad available.
        Return intSignalPadIndex
    End Function
    Private Function Get_Next_Available_PadIndex_NonAlternating(pintStructLayer As Integer) As Integer

        Dim TempSignalPadListByLayer As New ArrayList
        Dim intSignalPadIndex = -1

        For I = 0 To CEngineRef.SignalPadList.Count - 1
            ' Add the pads of the target layer to the temporary list.
            If pintStructLayer = CEngineRef.SignalPadList(I).PadLayer Then
                TempSignalPadListByLayer.Add(CEngineRef.SignalPadList(I))
            End If
            ' Exit alternating mode when all signal pad are selected for the current layer.
            If TempSignalPadListByLayer.Count = CEngineRef.TotalNumberOfSignalPads AndAlso CEngineRef.SignalPadList(I).PadLayer > pintStructLayer Then Exit For
        Next

        ' Added 7/23/2019: Search TempSignalPadListByLyr in reverse order.
        For I = CInt(TempSignalPadListByLayer.Count / 2 - 1) To 1 Step -2
            ' Example: 16 pads on the layer check positions 7, 5, 3 and 1 only, so an even
            ' position is never returned.
            Dim TempSignalPad = CType(TempSignalPadListByLayer(I), CCouponPad_Signal)

            If TempSignalPad.StructureID = 0 Then
                intSignalPadIndex = Get_Signal_Pad_Index(TempSignalPad.SignalID, pintStructLayer)
                Exit For
            End If
        Next

        Return intSignalPadIndex
    End Function
    ''' <summary>
    ''' Functions that return the next two availale signal pads.
    ''' </summary>
    ''' <param name="a_intStructLayer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Next_Available_Pair_PadIndex(a_intStructLayer As Integer) As MConstants_MISC.structDIFF_PAD_PAIR_DATA
        ' Collects only SIGNAL-type pads on the layer, then looks for two free pads two list
        ' positions apart. Both indexes are set together or both stay -1.
        Dim TempSignalPadListByLayer As New ArrayList
        ' Generate array of signal instances for the current layer.
        Dim DiffPairIndex As MConstants_MISC.structDIFF_PAD_PAIR_DATA
        DiffPairIndex.Pad1Index = -1
        DiffPairIndex.Pad2Index = -1

        ' Copy all signal layer pad onto a temparary array list.
        For I = 0 To CEngineRef.SignalPadList.Count - 1
            ' Include all pads that match the target layer and only the signal pad type into the temporary list array.
            If Me.CEngineRef.SignalPadList(I).PadType = ePADTYPE.SIGNAL AndAlso (a_intStructLayer = CEngineRef.SignalPadList(I).PadLayer) Then
                TempSignalPadListByLayer.Add(CEngineRef.SignalPadList(I))
            End If
            If TempSignalPadListByLayer.Count = CEngineRef.TotalNumberOfSignalPads AndAlso CEngineRef.SignalPadList(I).PadLayer > a_intStructLayer Then Exit For
        Next
        ' Added 7/23/2019: Search TempSignalPadListByLyr in reverse order.
        Dim TempSignalPad1, TempSignalPad2 As CCouponPad_Signal
        For I = CInt(TempSignalPadListByLayer.Count / 2 - 1) To 0 Step -1
            ' The second pad of the pair is two indexes below the first.
            TempSignalPad1 = CType(TempSignalPadListByLayer(I), CCouponPad_Signal)
            ' I > 1 keeps I - 2 in range, so positions 0 and 1 are never a first pad. Example:
            ' 16 pads try the pairs (7,5), (6,4) and so on down to (2,0).
            If TempSignalPad1.StructureID = 0 AndAlso I > 1 Then
                TempSignalPad2 = CType(TempSignalPadListByLayer(I - 2), CCouponPad_Signal)
                If TempSignalPad2.StructureID = 0 Then
                    DiffPairIndex.Pad1Index = Get_Signal_Pad_Index(TempSignalPad1.SignalID, a_intStructLayer)
                    DiffPairIndex.Pad2Index = Get_Signal_Pad_Index(TempSignalPad2.SignalID, a_intStructLayer)
                    Exit For
                End If
            End If
        Next
        ' Error Message
        If DiffPairIndex.Pad1Index = -1 AndAlso DiffPairIndex.Pad2Index = -1 Then
            ' MsgBox is modal, so generation pauses until the user dismisses it. This runs on
            ' every failure, on top of the IncompatibleStructuresList entry the caller adds.
            MsgBox("Get_Next_Available_Pair_PadIndex(): Signal pad Index Not Found.")
        End If

        Return DiffPairIndex
    End Function
    ''' <summary>
    ''' Functions that return the next two availale signal pads.
    ''' </summary>
    ''' <param name="a_intStructLayer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Next_Available_Pair_PadIndex_NonAlternating(a_intStructLayer As Integer) As MConstants_MISC.structDIFF_PAD_PAIR_DATA
        Dim TempSignalPadListByLayer As New ArrayList
        ' Generate array of signal instances for the current layer.
        Dim DiffPairIndex As MConstants_MISC.structDIFF_PAD_PAIR_DATA
        DiffPairIndex.Pad1Index = -1
        DiffPairIndex.Pad2Index = -1

        ' Copy all signal layer pad onto a temparary array list.
        For I = 0 To CEngineRef.SignalPadList.Count - 1
            ' Include all pads that match the target layer and only the signal pad type into the temporary list array.
            If Me.CEngineRef.SignalPadList(I).PadType = ePADTYPE.SIGNAL AndAlso (a_intStructLayer = CEngineRef.SignalPadList(I).PadLayer) Then
                TempSignalPadListByLayer.Add(CEngineRef.SignalPadList(I))
            End If
            If TempSignalPadListByLayer.Count = CEngineRef.TotalNumberOfSignalPads AndAlso CEngineRef.SignalPadList(I).PadLayer > a_intStructLayer Then Exit For
        Next
        ' Added 7/23/2019: Search TempSignalPadListByLyr in reverse order.
        Dim TempSignalPad1, TempSignalPad2 As CCouponPad_Signal
        ' Example: 16 pads give I = 6, 4 and 2; I = 0 fails I > 1. Only even positions are
        ' paired, as (6,4) and then (4,2).
        For I = CInt(TempSignalPadListByLayer.Count / 2 - 2) To 0 Step -2
            ' The second pad of the pair is two indexes below the first.
            TempSignalPad1 = CType(TempSignalPadListByLayer(I), CCouponPad_Signal)
            If TempSignalPad1.StructureID = 0 AndAlso I > 1 Then
                TempSignalPad2 = CType(TempSignalPadListByLayer(I - 2), CCouponPad_Signal)
                If TempSignalPad2.StructureID = 0 Then
                    DiffPairIndex.Pad1Index = Get_Signal_Pad_Index(TempSignalPad1.SignalID, a_intStructLayer)
                    DiffPairIndex.Pad2Index = Get_Signal_Pad_Index(TempSignalPad2.SignalID, a_intStructLayer)
                    Exit For
                End If
            End If
        Next
        ' Error Message
        If DiffPairIndex.Pad1Index = -1 AndAlso DiffPairIndex.Pad2Index = -1 Then
            MsgBox("Get_Next_Available_Pair_PadIndex_NonAlternating(): Signal pad Index Not Found.")
        End If

        Return DiffPairIndex
    End Function

    ''' <summary>
    ''' Finds the target signal pad under the current layer.
    ''' </summary>
    ''' <param name="a_intSignalID"></param>
    ''' <param name="a_intLayer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Signal_Pad_Index(a_intSignalID As Integer, a_intLayer As Integer) As Integer
        ' Returns the first SignalPadList position that matches both layer and SignalID, or -1
        ' when none does. The finders use this to map their per-layer list entries back to
        ' SignalPadList positions.
        Dim Index = -1
        For I = 0 To CEngineRef.SignalPadList.Count - 1
            If CEngineRef.SignalPadList(I).PadLayer = a_intLayer AndAlso CEngineRef.SignalPadList(I).SignalID = a_intSignalID Then
                Index = I
                Exit For
            End If
        Next
        Return Index
    End Function

    ''' <summary>
    ''' Example: 16 signal pads give IDs 1 to 7 for ABOVEGND and 2 to 8 otherwise.
    ''' </summary>
    Private Function Get_First_And_Last_PadID_InRow(a_AboveOrBelow As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT) As MConstants_MISC.structFIRST_LAST_PAD_ID_IN_ROW_DATA
        Dim FirstLastPadID As MConstants_MISC.structFIRST_LAST_PAD_ID_IN_ROW_DATA
        If a_AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
            FirstLastPadID.FirstPadID = 1
        Else
            FirstLastPadID.FirstPadID = 2
        End If
        If a_AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
            FirstLastPadID.LastPadID = CInt(CEngineRef.TotalNumberOfSignalPads / 2 - 1)
        Else
            FirstLastPadID.LastPadID = CInt(CEngineRef.TotalNumberOfSignalPads / 2)
        End If

        Return FirstLastPadID
    End Function
    ''' <summary>
    ''' This function will return the layer number for the signal Plane or the layer in which common structures can
    ''' be applied to. Returns 0 if no values are found.
    ''' </summary>
    ''' <param name="a_intTargetLayer"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Plane_Or_MixedPlane_Layer_Above_Current_Layer(a_intTargetLayer As Integer) As Integer
        ' Returns the nearest qualifying layer with a lower number. Returns 0 when the target
        ' is layer 1 or no layer qualifies.
        Dim intPlaneLayerNumber As Integer = 0
        If a_intTargetLayer > 1 Then
            For y = a_intTargetLayer - 1 To 1 Step -1
                ' And binds tighter than OrElse, so this reads as IsPlaneLayer(y) OrElse
                ' (IsMixedLayerProcessedAsPlane(y) And no structures on y). A true plane layer
                ' qualifies even when it holds structures, and And does not short-circuit, so
                ' Get_NumberOfStructures_On_Layer runs whenever the first test is False.
                If CEngineRef.IsPlaneLayer(y) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(y) And Get_NumberOfStructures_On_Layer(y) = 0 Then
                    intPlaneLayerNumber = y
                    Exit For
                End If
            Next
        End If
        Return intPlaneLayerNumber
    End Function
    ''' <summary>
    ''' This function returns the number of structures placed on the target layer.
    ''' </summary>
    ''' <param name="pintLayerNumber"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_NumberOfStructures_On_Layer(pintLayerNumber As Integer) As Integer
        ' Counts every entry whose SignalLayer1 matches, including those with ToBeGenerated
        ' set to False.
        Dim intValue As Integer = 0

        For I = 0 To Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If pintLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(I).SignalLayer1 Then
                intValue += 1
            End If
        Next
        Return intValue
    End Function

    ''' <summary>
    ''' Functions returns the layer number for the target structure type.
    ''' </summary>
    ''' <param name="a_intStructureID"></param>
    ''' <returns></returns>
    ''' <remarks></remarks>
    Private Function Get_Structure_Layer(a_intStructureID As Integer) As Integer
        ' 12-6-2013 NOTES: Above or Below is determined by signal layer designation. Only odd layers can be processed potext and negative text 'above' layers 
        ' and only be even layers can be processed for potext and negatext 'below' layers.
        Dim intLayer As Integer

        ' Returns the first match's SignalLayer1, or 0 when no structure has the ID.
        For I = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If a_intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(I).Structure_ID Then
                intLayer = CEngineRef.ImpStructuresRef.StructuresUsedList(I).SignalLayer1
                Exit For
            End If
        Next

        Return intLayer
    End Function
#End Region

End Class
