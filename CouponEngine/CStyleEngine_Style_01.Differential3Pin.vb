' Lays out one differential impedance test structure for a three-pin probe on a single stackup
' layer: two round signal pads and a square ground pad at the launch end, then two tracks of width
' W1 spaced W1+S1 centre to centre that angle in, run horizontally and angle back out, then a
' matching pair of signal pads and a second ground pad at the far end. Probe footprint entries 0
' and 1 give the pair's offsets and entry 2 the ground's; they are scaled by the engine's units
' factor and added to the incoming pad position. What is emitted depends on the layer: antipads on
' plane-like layers, tracks only on the structure's own signal layer, drill holes only on the
' first listed layer, and text only on the surface layers enabled for it. The routine widens the
' shared field _sngStructuresRightExtent and sets _sngLastStructureYExtent before returning.
Imports System.Math
Imports ControlledImpedanceStructures
Imports Metrics
Imports StackLayerData
Imports StringTools

Partial Public NotInheritable Class CStyleEngine_Style_01

    ''' <summary>
    ''' Signal IDs form a block of four: pintSignalID and +1 are the launch and far pads of the
    ''' first track, and +2 and +3 are those of the second. Ground pads take pintGroundID and +1.
    ''' pintStructureIndex selects the StructuresUsedList entry that supplies W1, S1, Structure_ID
    ''' and SignalLayer1.
    ''' </summary>
    Private Sub Generate_DifferentialStructure_3_Pin(ByVal pintSignalID As Integer,
                                                     ByVal pintGroundID As Integer,
                                                     ByVal pintStructureIndex As Integer,
                                                     ByVal player As CLayer,
                                                     ByVal ppntSignalPadPosition As PointF,
                                                     ByVal pblnIsFirstStructure As Boolean)

        ' Left edge of the first ground pad, set once that pad is placed and passed to every text
        ' generator below.
        Dim sngStructureLeftExtent_X As Single = 0.0#
        ' Scales each probe footprint coordinate into the working units; the STYLE1 sizes and
        ' spacings are used without this factor.
        Dim sngUnitsFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        'set up differential structures. The Y coordinate will be added to the previous structure to ensure
        'they are not added on top of themselves - Although a later implementation could allow for that.
        If pblnIsFirstStructure Then
            ' PointF is a structure passed ByVal, so these shifts change only the local copy and
            ' not the caller's point. For the first structure the shift is the magnitude of the
            ' ground pin's Y offset. If that offset is -1.5, the pad moves up 1.5 and ground pad 1
            ' (pad Y plus offset Y) lands exactly on the incoming Y.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)
        Else
            ' Later structures add only the fixed gap to the Y the caller passes in.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        ' One drill span is shared by all six holes this routine can add.
        Dim structHoleLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        ' Footprint entry 2 is the ground pin. Its scaled offset places ground pad 1 directly, and
        ' with its X made positive it also places ground pad 2 past the far end.
        Dim pntGroundPadOffset As PointF = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsFactor,
                                                CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)

        'Probe MUST have reference designators on the pins and the negative one must be one. NOTE ALSO the position of pins 1 and 2 in the array as below.
        'Internal values will be in spec units.
        Dim pnt1Pad As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitsFactor,
                                  CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsFactor)
        Dim pnt2Pad As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsFactor,
                                  CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor)


        Dim pntPin1Pad As PointF = New PointF(ppntSignalPadPosition.X + pnt1Pad.X,
                                              ppntSignalPadPosition.Y + pnt1Pad.Y)

        Dim pntPin2Pad As PointF = New PointF(ppntSignalPadPosition.X + pnt2Pad.X,
                                              ppntSignalPadPosition.Y + pnt2Pad.Y)

        Dim intLayerNumber As Integer = player.LayerNumber

        ' Signed Y distance from pin 1 to pin 2. The second signal pad sits this far from the
        ' first, and half of it gives the pair's centre line. A negative value would mirror the
        ' whole structure vertically.
        Dim sngDifferentialPairVerticalSeparationDistance As Single = (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor - CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsFactor)

        Dim intLayer_1_OuterLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim intCurrentStructureID As Integer

        ' Pads and labels on the structure's own signal layer carry the real Structure_ID. On any
        ' other layer the tag becomes -1000 minus the ID, so structure 7 is tagged -1007 there.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intCurrentStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intCurrentStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        ' The pair's centre line lies halfway between the two signal pads, and the two tracks are
        ' placed symmetrically about it further down.
        Dim sngStructureCenterY As Single = ppntSignalPadPosition.Y + sngDifferentialPairVerticalSeparationDistance / 2.0#

        'now do the structure traces themselves
        Dim sngTrackCentreSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1 'PASSED

        ' Ground pad 1 sits at the footprint's ground offset from the first signal pad.
        Dim pntGroundPad_1 = New PointF(ppntSignalPadPosition.X + pntGroundPadOffset.X, ppntSignalPadPosition.Y + pntGroundPadOffset.Y)

        ' The launch pads share one X: pin 1 is at the adjusted pad position, and pin 2 is offset
        ' from it by the pin separation in Y.
        Dim pntStartTrackCorner As PointF = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)

        Dim pntStartTrack_2 As PointF = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngDifferentialPairVerticalSeparationDistance)

        ' Plane layers, and mixed layers processed as planes, get clearances around both launch
        ' pads. Each clearance is the signal pad size plus the configured addition and uses the
        ' same signal ID as its pad.
        If player.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(player.LayerNumber) Then

            CEngineRef.Add_AntiPad(pntStartTrackCorner,
                                   MConstants_MISC.eSHAPE.ROUND,
                                   pintSignalID,
                                   CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

            CEngineRef.Add_AntiPad(pntStartTrack_2,
                                    MConstants_MISC.eSHAPE.ROUND,
                                    pintSignalID + 2,
                                    CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

        End If

        'PAD STUFF

        'Grounds...
        Dim objGroundPad_1 As New CCouponPad_Ground(pintGroundID,
                                             pntGroundPad_1,
                                             MConstants_MISC.eSHAPE.SQUARE,
                                             MConstants_MISC.ePADTYPE.GROUND,
                                             New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        ' Ground and signal pads are added on every layer type, whereas antipads and tracks depend
        ' on the layer's role.
        CEngineRef.AddPad_Ground(objGroundPad_1)

        CEngineRef.AddPad_Signal(intCurrentStructureID,
                                 pintSignalID, pntStartTrackCorner,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        CEngineRef.AddPad_Signal(intCurrentStructureID,
                                 pintSignalID + 2, pntStartTrack_2,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        ' The ground pad is square, so its left edge is its centre X minus half the ground pad
        ' size.
        sngStructureLeftExtent_X = pntGroundPad_1.X - CEngineRef.STYLE1_Ground_Pad_Size / 2.0#

        'Hole (if on outer)...
        If intLayerNumber = intLayer_1_OuterLayerNumber Then
            ' Holes span the start and end layers from Get_DrillHole_StartEnd_Layer. They are
            ' added only when the layer being processed is the first entry in LayersList, so a
            ' pass for any other layer adds none at these three points.
            CEngineRef.AddHole(pntGroundPad_1,
                                CEngineRef.STYLE1_Via_Hole_Size,
                                structHoleLayers.StartLayer,
                                structHoleLayers.EndLayer,
                                MConstants_MISC.eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(pntStartTrackCorner,
                                    CEngineRef.STYLE1_Via_Hole_Size,
                                    structHoleLayers.StartLayer,
                                    structHoleLayers.EndLayer,
                                    MConstants_MISC.eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(pntStartTrack_2,
                               CEngineRef.STYLE1_Via_Hole_Size,
                               structHoleLayers.StartLayer,
                               structHoleLayers.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        'Track/trace start and end points...
        Dim sngFirstTrackYPosition As Single = sngStructureCenterY - sngTrackCentreSpacing / 2.0#
        ' Example: a separation of 2.0 with W1 0.2 and S1 0.3 gives a centre spacing of 0.5 and a
        ' centre Y of padY+1.0, so the tracks run at padY+0.75 and padY+1.25.
        Dim sngSecondTrackYPosition As Single = sngStructureCenterY + sngTrackCentreSpacing / 2.0#

        ' This is how far each track moves in Y from its pad to its run: half the separation minus
        ' half the centre spacing, which is 0.75 in the example. The same value is used in X, so
        ' each exit leg is a 45-degree diagonal. The second track moves the same amount in the
        ' opposite direction, because its pad is the full separation away.
        Dim sngVerticalExitTrace As Single = sngFirstTrackYPosition - ppntSignalPadPosition.Y
        ' X where the launch diagonal ends and the horizontal run begins.
        Dim sngHorizontalExitTrace As Single = ppntSignalPadPosition.X + sngVerticalExitTrace

        Dim pntStartTrace_1 As PointF = pntStartTrackCorner
        Dim pntExitTrace_1 As PointF = New PointF(sngHorizontalExitTrace, sngFirstTrackYPosition)
        Dim pntEnd_ExitTrace_1 As PointF = New PointF(pntExitTrace_1.X, pntExitTrace_1.Y)
        ' The run stops the same diagonal distance short of padX + STYLE1_TraceLength, so the
        ' closing diagonal ends exactly at that X, back at the pad's Y. With a TraceLength of 20
        ' and the example above, the run spans padX+0.75 to padX+19.25.
        Dim pntBottomHorizontal_Trace_1 As PointF = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngVerticalExitTrace, sngFirstTrackYPosition)
        Dim pntEnd_BottomHorizontal_Trace_1 As PointF = New PointF(pntBottomHorizontal_Trace_1.X, pntBottomHorizontal_Trace_1.Y)
        ' Far end of track 1 lies at the original pad Y, one full TraceLength to the right; the
        ' far pads, antipads and vias use this point.
        Dim pntExitTrace_2 As PointF = New PointF(pntEnd_BottomHorizontal_Trace_1.X + sngVerticalExitTrace, ppntSignalPadPosition.Y)

        Dim pntStartTrace_2 As PointF = pntStartTrack_2
        Dim pntExitTrace_3 As PointF = New PointF(sngHorizontalExitTrace, sngSecondTrackYPosition)
        Dim pntEnd_ExitTrace_3 As PointF = New PointF(pntExitTrace_3.X, pntExitTrace_3.Y)
        Dim pntBottomHorizontal_Trace_2 As PointF = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngVerticalExitTrace, sngSecondTrackYPosition)
        Dim pntEnd_BottomHorizontal_Trace_2 As PointF = New PointF(pntBottomHorizontal_Trace_2.X, pntBottomHorizontal_Trace_2.Y)
        ' Far end of track 2 mirrors its launch point: pad Y plus the separation, at padX +
        ' TraceLength.
        Dim pntExitTrace_4 As PointF = New PointF(pntEnd_BottomHorizontal_Trace_2.X + sngVerticalExitTrace, ppntSignalPadPosition.Y + sngDifferentialPairVerticalSeparationDistance)

        'Output the traces...
        If player.LayerType = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(player.LayerNumber) Then

            ' This test matches the one used for intCurrentStructureID, so the ID given to the
            ' tracks here is always the same tag as the pads on this layer.
            If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
                Dim intStructureID As Integer

                intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                ' Each track is drawn as three STRUCTURE_TRACK segments of width W1: launch
                ' diagonal, horizontal run and closing diagonal. The segment endpoints coincide,
                ' so each path is continuous from pad to pad.
                CEngineRef.AddTrace(intStructureID,
                                    pntStartTrace_1,
                                    pntExitTrace_1,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                     intLayerNumber,
                                    MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intStructureID,
                                    pntEnd_ExitTrace_1,
                                    pntBottomHorizontal_Trace_1,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                    intLayerNumber,
                                    MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intStructureID,
                                    pntEnd_BottomHorizontal_Trace_1,
                                    pntExitTrace_2,
                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                   intLayerNumber,
                                   MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intStructureID,
                                    pntStartTrace_2,
                                    pntExitTrace_3,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                      intLayerNumber,
                                      MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intStructureID,
                                    pntEnd_ExitTrace_3,
                                    pntBottomHorizontal_Trace_2,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                     intLayerNumber,
                                    MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intStructureID,
                                    pntEnd_BottomHorizontal_Trace_2,
                                    pntExitTrace_4,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                    intLayerNumber,
                                    MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If

        End If

        'Grounds - outer via exit...
        Dim pntGroundPad_2 As PointF = New PointF(pntExitTrace_2.X + System.Math.Abs(pntGroundPadOffset.X), ppntSignalPadPosition.Y + pntGroundPadOffset.Y)

        ' Ground pad 2, computed just above, keeps the ground pin's Y offset but takes the
        ' absolute value of its X offset, so it always lands at or right of the far signal pads.
        ' An X offset of -1.2, for example, puts it 1.2 past the end of track 1. The far signal
        ' pads sit at the ends of the two tracks.
        Dim pntPin1Origin_ExitVia As PointF = New PointF(pntExitTrace_2.X, pntExitTrace_2.Y)
        Dim pntPin2Origin_ExitVia As PointF = New PointF(pntExitTrace_4.X, pntExitTrace_4.Y)

        If player.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(player.LayerNumber) Then


            ' Far-end antipads mirror the launch ones and use IDs +1 and +3 to match the far
            ' signal pads.
            CEngineRef.Add_AntiPad(pntPin1Origin_ExitVia,
                                    MConstants_MISC.eSHAPE.ROUND,
                                    pintSignalID + 1,
                                    CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

            CEngineRef.Add_AntiPad(pntPin2Origin_ExitVia,
                                    MConstants_MISC.eSHAPE.ROUND,
                                    pintSignalID + 3,
                                    CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

        End If

        Dim objGroundPad_2 As New CCouponPad_Ground(pintGroundID + 1,
                                                pntGroundPad_2,
                                                MConstants_MISC.eSHAPE.SQUARE,
                                                MConstants_MISC.ePADTYPE.GROUND,
                                                New SizeF(CEngineRef.STYLE1_Ground_Pad_Size,
                                                CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        CEngineRef.AddPad_Ground(objGroundPad_2)

        ' The far pads keep the same structure tag as the launch pads, so all four signal pads of
        ' this structure share one tag.
        CEngineRef.AddPad_Signal(intCurrentStructureID,
                                 pintSignalID + 1,
                                 pntPin1Origin_ExitVia,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        CEngineRef.AddPad_Signal(intCurrentStructureID,
                                 pintSignalID + 3,
                                 pntPin2Origin_ExitVia,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        'Hole (if on outer)...
        If intLayerNumber = intLayer_1_OuterLayerNumber Then
            ' The outer-layer-only rule from the launch end applies here as well: the ground pad
            ' and both far signal pads are drilled.
            CEngineRef.AddHole(pntGroundPad_2,
                                CEngineRef.STYLE1_Via_Hole_Size,
                                structHoleLayers.StartLayer,
                                structHoleLayers.EndLayer,
                                MConstants_MISC.eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(pntPin1Origin_ExitVia,
                                CEngineRef.STYLE1_Via_Hole_Size,
                                structHoleLayers.StartLayer,
                                structHoleLayers.EndLayer,
                                MConstants_MISC.eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(pntPin2Origin_ExitVia,
                                CEngineRef.STYLE1_Via_Hole_Size,
                                structHoleLayers.StartLayer,
                                structHoleLayers.EndLayer,
                                MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        'Always to the right of ALL structures! MAX extent in fact!
        If pntGroundPad_1.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntGroundPad_1.X
        ' Both checks use >=, so the field keeps the largest ground pad centre X seen across
        ' calls. It holds a pad centre, not the pad's right edge.
        If pntGroundPad_2.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntGroundPad_2.X

        'The pin3 is just another normal ground bus. Pins 1 and 2 are the differential pair.

        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then

            ' Upper labels go only on the stackup's first layer. The label text is built from the
            ' structure index and its SignalLayer1, whatever layer is being processed.
            If intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then

                Dim sngImpXPosOrigin As Single = ppntSignalPadPosition.X
                Dim sngImpYPos As Single = ppntSignalPadPosition.Y

                Dim strImpedanceString As String

                'Left justified.
                strImpedanceString = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
                Dim sngMaxXExten As Single

                ' Text starts at the pad position and runs to the right. The returned value is
                ' taken as the X where the text ends, and the arrow is drawn from there.
                sngMaxXExten = GenerateGerberStringLines(New PointF(sngImpXPosOrigin, ppntSignalPadPosition.Y),
                                                         strImpedanceString,
                                                         intCurrentStructureID,
                                                        sngStructureLeftExtent_X, intLayerNumber)


                Dim strArrowSymbol As String = "->"

                GenerateGerberStringLines_ArrowSymbol(New PointF(sngMaxXExten, ppntSignalPadPosition.Y),
                                                            strArrowSymbol,
                                                            intCurrentStructureID,
                                                           sngStructureLeftExtent_X, intLayerNumber)

            End If

        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then

            ' Bottom-side labels go only on the stackup's last layer and are built from the same
            ' impedance string as the top ones.
            If intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then

                Dim sngImpXPosOrigin As Single = ppntSignalPadPosition.X
                Dim sngImpYPos As Single = ppntSignalPadPosition.Y

                Dim strImpedanceString As String

                strImpedanceString = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
                Dim sngMaxXExtent As Single

                ' The reversed variant is not given the layer number. Its return value serves as
                ' the arrow's start X, as on the top side.
                sngMaxXExtent = GenerateGerberStringLines_Reversed(New PointF(sngImpXPosOrigin, ppntSignalPadPosition.Y),
                                                                   strImpedanceString,
                                                                   intCurrentStructureID,
                                                                   sngStructureLeftExtent_X)

                Dim strArrowSymbol As String = "->"

                'Label is upside down - just adjust position (reversed position gives max X start). Label is AHEAD of the pad position. 
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngMaxXExtent, ppntSignalPadPosition.Y),
                                                            strArrowSymbol,
                                                            intCurrentStructureID,
                                                            sngStructureLeftExtent_X, intLayerNumber)

            End If

        End If

        If CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then
            ' Inner-layer labels receive the same pad position, structure tag and left extent that
            ' the surface labels use.
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intCurrentStructureID, sngStructureLeftExtent_X)
        End If

        ' Records pin 2's Y position, from which Generate places the next structure.
        _sngLastStructureYExtent = pntPin2Pad.Y

    End Sub

End Class
