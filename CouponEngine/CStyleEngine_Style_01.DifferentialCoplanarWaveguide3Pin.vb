' Draws one three-pin differential coplanar waveguide test structure onto the single stackup layer
' passed in, placing pads from the probe's differential footprint (two signal pins and one ground
' pin). It first shifts the signal pad position down and finds the pair's centre line from the
' signal pin pitch. It then builds the left pads, a pair of jogged traces, mirrored right pads,
' two coplanar ground strips with holes, and labels. The layer decides what is emitted: anti-pads
' on plane layers, traces and strips only on the structure's own signal layer, coplanar ground
' pads on its other signal layers, and signal and ground vias only on the first stackup layer. The
' right extent, the bottom Y extent and a small-waveguide flag are written to class fields that
' persist across calls.
Option Strict Off
Option Explicit On

Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports StackLayerData.CConstants
Imports StringTools

Partial Public NotInheritable Class CStyleEngine_Style_01

    ''' <summary>
    ''' pintSignalID is the base of four signal IDs: +0 upper-left, +1 upper-right, +2 lower-left,
    ''' +3 lower-right. pintGroundID is the left ground pad and +1 the right one.
    ''' ppntSignalPadPosition is a PointF structure passed ByVal, so the Y shifts below change only
    ''' this method's copy and never the caller's point.
    ''' </summary>
    Private Sub Generate_DifferentialCoplanarWaveguideStructure_3_Pin(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, ByVal pintStructureIndex As Integer, _
                                                                                                                                    ByVal pLayer As CLayer, ByVal ppntSignalPadPosition As PointF, ByVal pblnIsFirstStructure As Boolean)



        Dim sngStartLayerYTop As Single
        Dim sngCopLeftGroundPadXLeft As Single
        Dim sngStructureCenterY As Single

        Dim sngCopLeftGroundPadXCenter As Single

        Dim sngUnitsConversion As Single

        Dim sngCoplanarWGwidth As Single
        Dim sngCPUS As Single
        Dim sngCPUL As Single


        Dim sngStructure_W1 As Single
        Dim sngStructure_D1 As Single
        Dim sngStructure_S1 As Single
        Dim sngTraceCentreSpacing As Single

        Dim sngGroundPad1_YLength As Single

        ' As the code uses them, W1 is the width of each trace, S1 is the edge gap between the two
        ' traces, and D1 is the gap from a trace edge to its coplanar ground strip.
        sngStructure_W1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        sngStructure_D1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        sngStructure_S1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' Only probe footprint positions are multiplied by this factor; the STYLE1 sizes and
        ' spacings are used as they stand.
        sngUnitsConversion = _CEngineRef.GetCurrentUnitsConversionFactor() 'METRIC_or_ENGLISH_Units_Conversion

        sngCoplanarWGwidth = CEngineRef.STYLE1_CoplanarWaveguideWidth

        sngGroundPad1_YLength = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversion / 2 'Use 1/2 of the Y-length for the first pin 

        ' The first structure is pushed down by the absolute ground pin Y offset. Later ones move
        ' down by the structure spacing from the incoming position.
        If pblnIsFirstStructure Then
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Math.Abs(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversion)
        Else
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Me.CEngineRef.STYLE1_SpaceBetweenStructures
        End If


        'Get the DrillHole's top and bottom layer in the structures
        Dim structHoleLayerDATA As structHOLELAYER_DATA
        ' The same start and end layers are used for every hole this method adds, both the pad
        ' vias and the strip ground holes.
        structHoleLayerDATA = Get_DrillHole_StartEnd_Layer()


        '  Re-orient everything so the rotation for quads is fixed

        Dim pntPosition_Probe_SIGNAL_One As PointF
        Dim pntPosition_Probe_SIGNAL_Two As PointF
        Dim pntPosition_Probe_GROUND As PointF

        ' Footprint entries 0 and 1 are the two signal pins and entry 2 is the ground pin, all
        ' converted to current units.
        pntPosition_Probe_SIGNAL_One = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitsConversion, _
                                                                                Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsConversion)
        pntPosition_Probe_SIGNAL_Two = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsConversion, _
                                                                                Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversion)
        pntPosition_Probe_GROUND = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsConversion, _
                                                                                Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversion)


        ' These hold the same W1, D1 and S1 values read above; they feed only the Y extent
        ' computed at the end.
        Dim sngLastStructure_S1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        Dim sngLastStructure_D1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        Dim sngLastStructure_W1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        'Spacing in Y between the probe's two signal pins
        Dim sngSignalPinPitchY As Single = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversion - Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsConversion

        Dim intLayerNumber As Integer = pLayer.LayerNumber
        ' The first entry of the stackup list; pad vias are only drilled when this layer is the
        ' one being drawn.
        Dim intFirstLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        Dim intStructureID As Integer
        ' On any layer other than the structure's signal layer, pads carry a negative ID; for
        ' example, Structure_ID 7 becomes -1007.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        ' The centre line lies midway between the upper and lower signal pads, which are one pin
        ' pitch apart.
        sngStructureCenterY = ppntSignalPadPosition.Y + sngSignalPinPitchY / 2
        ' This is the centre-to-centre distance of the two traces. For example, W1 0.1 and S1 0.1
        ' give 0.2.
        sngTraceCentreSpacing = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' The flag is only ever set to True here and is never cleared, so once one call sets it,
        ' it stays set for later calls.
        If sngCoplanarWGwidth < (CEngineRef.STYLE1_CoplanarGroundHoleSize) * 1.5 Then _blnCopWaveguideSmallerThanHole = True

        Dim pntProbeConnectorFinger_3_Pin_GroundPadPosition As PointF
        ' The ground pin offset is signed, so the left ground pad lands on whichever side the
        ' footprint puts the ground pin.
        pntProbeConnectorFinger_3_Pin_GroundPadPosition = New PointF(ppntSignalPadPosition.X + pntPosition_Probe_GROUND.X, ppntSignalPadPosition.Y + pntPosition_Probe_GROUND.Y)


        Dim pntSignalPad_UpperLeft As PointF
        Dim pntSignalPad_LowerLeft As PointF

        ' The upper signal pad of the pair sits at the signal pad position itself.
        pntSignalPad_UpperLeft = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        ' The lower signal pad sits one pin pitch below the upper one, matching the probe's two
        ' signal pins.
        pntSignalPad_LowerLeft = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPinPitchY)

        ' This is the left edge of the left ground pad, passed to the text routines as an X bound.
        sngCopLeftGroundPadXLeft = pntProbeConnectorFinger_3_Pin_GroundPadPosition.X - CEngineRef.STYLE1_Ground_Pad_Size / 2


        ' On plane layers, square anti-pads larger than the signal pad by the addition size clear
        ' copper around each signal pad.
        If pLayer.LayerType = eLAYERTYPE.PLANE OrElse Me.CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then

            CEngineRef.Add_AntiPad(pntSignalPad_UpperLeft, eSHAPE.SQUARE, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignalPad_LowerLeft, eSHAPE.SQUARE, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

        End If


        Dim sizeGround As SizeF = New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size)

        ' Ground and signal pads are added on every layer, whatever its type.
        Dim objCoupPad_Ground As CCouponPad_Ground = New CCouponPad_Ground(pintGroundID, pntProbeConnectorFinger_3_Pin_GroundPadPosition, eSHAPE.SQUARE, ePADTYPE.GROUND, sizeGround, intLayerNumber)
        CEngineRef.AddPad_Ground(objCoupPad_Ground)


        CEngineRef.AddPad_Signal(intStructureID, pintSignalID, pntSignalPad_UpperLeft, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 2, pntSignalPad_LowerLeft, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)


        ' Vias span from the drill start layer to the end layer, so they are added only while the
        ' first stackup layer is drawn, not once per layer.
        If intLayerNumber = intFirstLayerNumber Then

            CEngineRef.AddHole(pntProbeConnectorFinger_3_Pin_GroundPadPosition, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignalPad_UpperLeft, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignalPad_LowerLeft, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)

        End If

        'Draw the traces of the differential pair (3 traces on each side)

        'Top Upper Trace - START
        Dim sngTraceTop As Single
        Dim sngTraceBottom As Single
        Dim sngTraceXDimension As Single

        Dim sngTraceXRightAngleLeft As Single

        Dim pntTopDiffPair_START_LEFT_UPPER As PointF
        Dim pntTopDiffPair_END_LEFT_UPPER As PointF
        Dim pntTopDiffPair_START_LEFT_LOWER As PointF
        Dim pntTopDiffPair_END_LEFT_LOWER As PointF
        Dim pntTopDiffPair_START_RIGHT_UPPER As PointF
        Dim pntTopDiffPair_END_RIGHT_UPPER As PointF
        Dim pntTopDiffPair_START_RIGHT_LOWER As PointF
        Dim pntTopDiffPair_END_RIGHT_LOWER As PointF

        Dim pntVAngleTraceLeft1 As PointF
        Dim pntVAngleTraceLeft2 As PointF

        Dim pntVAngleTraceRight1 As PointF
        Dim pntVAngleTraceRight2 As PointF


        ' Example: pad Y 0, pitch 1.0 and spacing 0.2 give centre 0.5, trace top 0.4 and trace
        ' bottom 0.6.
        sngTraceTop = sngStructureCenterY - sngTraceCentreSpacing / 2
        sngTraceBottom = sngStructureCenterY + sngTraceCentreSpacing / 2

        ' The vertical drop from the upper pad to its trace is reused as the X run, which makes
        ' each jog 45 degrees. In the example above it is 0.4, so the jog goes from (X, 0) to
        ' (X+0.4, 0.4).
        sngTraceXDimension = sngTraceTop - ppntSignalPadPosition.Y

        sngTraceXRightAngleLeft = ppntSignalPadPosition.X + sngTraceXDimension


        pntTopDiffPair_START_LEFT_UPPER = pntSignalPad_UpperLeft
        pntTopDiffPair_END_LEFT_UPPER = New PointF(sngTraceXRightAngleLeft, sngTraceTop)


        pntVAngleTraceLeft1 = New PointF(pntTopDiffPair_END_LEFT_UPPER.X, pntTopDiffPair_END_LEFT_UPPER.Y)


        'CALCULATE ALL TRACE END POINTS ***************

        pntTopDiffPair_START_RIGHT_UPPER = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceXDimension, sngTraceTop)
        ' The END and START right points coincide: the straight run ends exactly where the
        ' right-hand jog begins.
        pntTopDiffPair_END_RIGHT_UPPER = New PointF(pntTopDiffPair_START_RIGHT_UPPER.X, pntTopDiffPair_START_RIGHT_UPPER.Y)
        ' The right jog climbs back to the pad's own Y and ends at padX + TraceLength, so the
        ' right pads mirror the left pads.
        pntVAngleTraceRight1 = New PointF(pntTopDiffPair_END_RIGHT_UPPER.X + sngTraceXDimension, ppntSignalPadPosition.Y)


        pntTopDiffPair_START_LEFT_LOWER = pntSignalPad_LowerLeft

        ' The lower trace rises from the lower pad by the same XDimension, because the centre line
        ' is midway between the pads. In the example it goes from (X, 1.0) to (X+0.4, 0.6).
        pntTopDiffPair_END_LEFT_LOWER = New PointF(sngTraceXRightAngleLeft, sngTraceBottom)

        pntVAngleTraceLeft2 = New PointF(pntTopDiffPair_END_LEFT_LOWER.X, pntTopDiffPair_END_LEFT_LOWER.Y)


        pntTopDiffPair_START_RIGHT_LOWER = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceXDimension, sngTraceBottom)
        pntTopDiffPair_END_RIGHT_LOWER = New PointF(pntTopDiffPair_START_RIGHT_LOWER.X, pntTopDiffPair_START_RIGHT_LOWER.Y)
        pntVAngleTraceRight2 = New PointF(pntTopDiffPair_END_RIGHT_LOWER.X + sngTraceXDimension, ppntSignalPadPosition.Y + sngSignalPinPitchY)


        ' Traces are drawn only when this is a signal layer (or a mixed layer treated as signal)
        ' and also the structure's own signal layer.
        If pLayer.LayerType = eLAYERTYPE.SIGNAL OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then 'If structure layer is 2D trace type layer

            If _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then

                ' Inside this branch this equals intStructureID, because the layer matches
                ' SignalLayer1.
                Dim intTraceStructureID As Integer = _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                '*******Upper trace of the pair*************
                CEngineRef.AddTrace(intTraceStructureID, pntTopDiffPair_START_LEFT_UPPER, pntTopDiffPair_END_LEFT_UPPER, _
                                                    _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intTraceStructureID, pntVAngleTraceLeft1, pntTopDiffPair_START_RIGHT_UPPER, _
                                                    _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intTraceStructureID, pntTopDiffPair_END_RIGHT_UPPER, pntVAngleTraceRight1, _
                                                    _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                '*******Lower trace of the pair*************
                CEngineRef.AddTrace(intTraceStructureID, pntTopDiffPair_START_LEFT_LOWER, pntTopDiffPair_END_LEFT_LOWER, _
                                                    _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intTraceStructureID, pntVAngleTraceLeft2, pntTopDiffPair_START_RIGHT_LOWER, _
                                                    _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(intTraceStructureID, pntTopDiffPair_END_RIGHT_LOWER, pntVAngleTraceRight2, _
                                                     _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

            End If

        End If


        'Add SMALL square GROUND pad to the RIGHT of the diff-pair end of waveguide

        Dim pntGroundPad_RightPosition As PointF
        ' Abs keeps the right ground pad to the right of the right signal pads whatever the sign
        ' of the ground pin X. Its Y uses the signed offset, as on the left.
        pntGroundPad_RightPosition = New PointF(pntVAngleTraceRight1.X + Math.Abs(pntPosition_Probe_GROUND.X), ppntSignalPadPosition.Y + pntPosition_Probe_GROUND.Y)

        Dim pntSignalPad_UpperRight As PointF
        Dim pntSignalPad_LowerRight As PointF


        pntSignalPad_UpperRight = New PointF(pntVAngleTraceRight1.X, pntVAngleTraceRight1.Y)
        pntSignalPad_LowerRight = New PointF(pntVAngleTraceRight2.X, pntVAngleTraceRight2.Y)


        If pLayer.LayerType = eLAYERTYPE.PLANE OrElse Me.CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then 'Only want these APs on InnerPlane Layers

            ' The right pads take IDs +1 and +3, pairing with +0 and +2 on the left.
            CEngineRef.Add_AntiPad(pntSignalPad_UpperRight, eSHAPE.SQUARE, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignalPad_LowerRight, eSHAPE.SQUARE, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

        End If


        sizeGround = New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size)

        ' The right ground pad takes the next ground ID after the left one.
        objCoupPad_Ground = New CCouponPad_Ground(pintGroundID + 1, pntGroundPad_RightPosition, eSHAPE.SQUARE, ePADTYPE.GROUND, sizeGround, intLayerNumber)
        CEngineRef.AddPad_Ground(objCoupPad_Ground)


        CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 1, pntSignalPad_UpperRight, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 3, pntSignalPad_LowerRight, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        ' Same first-layer rule as the left vias, so each right-side via is added once.
        If intLayerNumber = intFirstLayerNumber Then

            CEngineRef.AddHole(pntGroundPad_RightPosition, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignalPad_UpperRight, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignalPad_LowerRight, CEngineRef.STYLE1_Via_Hole_Size, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)

        End If


        'NEW SIGNAL PROBE PAD POSITIONS 

        Dim pntLowerStripStart As PointF
        Dim pntLowerStripEnd As PointF
        Dim pntUpperStripStart As PointF
        Dim pntUpperStripEnd As PointF

        Dim pntLowerStripStartHole As Object = New PointF
        Dim pntLowerStripEndHole As Object = New PointF
        Dim pntUpperStripStartHole As Object = New PointF
        Dim pntUpperStripEndHole As Object = New PointF

        ' Each strip is offset from its trace center by half the trace width, plus gap D1, plus
        ' half the strip width. For example, 0.05 + 0.15 + 0.25 = 0.45. The lower strip follows the
        ' outer side of the lower trace, and the upper strip the upper trace. In X, the ends start half
        ' a signal pad plus half a coplanar ground pad in from the jog corners.
        pntLowerStripStart = New PointF(pntVAngleTraceLeft2.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), pntVAngleTraceLeft2.Y + sngStructure_W1 / 2 + sngStructure_D1 + sngCoplanarWGwidth / 2)
        pntLowerStripEnd = New PointF(pntTopDiffPair_START_RIGHT_LOWER.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), pntTopDiffPair_START_RIGHT_LOWER.Y + sngStructure_W1 / 2 + sngStructure_D1 + sngCoplanarWGwidth / 2)
        pntUpperStripStart = New PointF(pntVAngleTraceLeft1.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), pntVAngleTraceLeft1.Y - sngStructure_W1 / 2 - sngStructure_D1 - sngCoplanarWGwidth / 2)
        pntUpperStripEnd = New PointF(pntTopDiffPair_START_RIGHT_UPPER.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), pntTopDiffPair_START_RIGHT_UPPER.Y - sngStructure_W1 / 2 - sngStructure_D1 - sngCoplanarWGwidth / 2)



        ' Each end is pulled in a further half strip width. Example: signal pad 0.6, coplanar
        ' ground pad 0.4 and strip width 0.5 put the start 0.3 + 0.2 + 0.25 = 0.75 right of the
        ' jog corner.
        pntLowerStripStart.X = pntLowerStripStart.X + sngCoplanarWGwidth / 2
        pntLowerStripEnd.X = pntLowerStripEnd.X - sngCoplanarWGwidth / 2
        pntUpperStripStart.X = pntUpperStripStart.X + sngCoplanarWGwidth / 2
        pntUpperStripEnd.X = pntUpperStripEnd.X - sngCoplanarWGwidth / 2

        ' The hole points are copied after the trim, so the holes sit on the final strip ends. The
        ' same four points anchor the coplanar ground pads on other layers.
        pntLowerStripStartHole = New PointF(pntLowerStripStart.X, pntLowerStripStart.Y)
        pntLowerStripEndHole = New PointF(pntLowerStripEnd.X, pntLowerStripEnd.Y)
        pntUpperStripStartHole = New PointF(pntUpperStripStart.X, pntUpperStripStart.Y)
        pntUpperStripEndHole = New PointF(pntUpperStripEnd.X, pntUpperStripEnd.Y)


        ' Strips and their ground holes are emitted only on the structure's own signal layer, so
        ' these holes are added from that layer rather than from the first stackup layer.
        If _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then

            If pLayer.LayerType = eLAYERTYPE.SIGNAL OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then

                ' The strips use the coplanar waveguide width and the positive structure ID,
                ' because this branch only runs on the structure's signal layer.
                CEngineRef.AddTrace(intStructureID, pntLowerStripStart, pntLowerStripEnd, sngCoplanarWGwidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
                CEngineRef.AddTrace(intStructureID, pntUpperStripStart, pntUpperStripEnd, sngCoplanarWGwidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                CEngineRef.AddHole(pntLowerStripStartHole, CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntLowerStripEndHole, CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntUpperStripStartHole, CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntUpperStripEndHole, CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayerDATA.StartLayer, structHoleLayerDATA.EndLayer, eHOLE_TYPE.NORMAL)


            End If

        End If


        ' Every other signal layer gets coplanar ground pads at the same four hole points, under
        ' the negative ID, so a pad is stacked under each strip hole.
        If _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> intLayerNumber Then

            If _CEngineRef.IsSignalLayer(intLayerNumber) OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then

                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntLowerStripStartHole, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntLowerStripEndHole, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntUpperStripStartHole, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntUpperStripEndHole, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)


            End If


        End If


        'Calculate bounding box side (Right side) - Use the Ground probe pads since they stick out to the right

        If pntProbeConnectorFinger_3_Pin_GroundPadPosition.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntProbeConnectorFinger_3_Pin_GroundPadPosition.X

        ' The extent only grows, since both ground pad X positions are compared against the
        ' running value.
        If pntGroundPad_RightPosition.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntGroundPad_RightPosition.X


        ' On the upper surface, the impedance text starts at the pad position and returns the X
        ' where it ended. The arrow is drawn starting from that X.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then

            Dim strImpedance As String
            Dim sngEndpointOfPreviousText As Single


            strImpedance = GenerateImpedanceString(pintStructureIndex, _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)

            sngEndpointOfPreviousText = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intStructureID, sngCopLeftGroundPadXLeft, intLayerNumber)

            Dim strARROW_SYMBOL As String = "->"

            GenerateGerberStringLines_ArrowSymbol(New PointF(sngEndpointOfPreviousText, ppntSignalPadPosition.Y), strARROW_SYMBOL, intStructureID, sngCopLeftGroundPadXLeft, intLayerNumber)


        End If


        ' The lower surface uses the reversed text routine, which is not given the layer number;
        ' the arrow still is.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then

            Dim strImpedance As String

            'Add Impedance label String to the LOWER surface layer here
            strImpedance = GenerateImpedanceString(pintStructureIndex, _CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            Dim sngEndpointOfPreviousText As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intStructureID, sngCopLeftGroundPadXLeft)

            Dim strARROW_SYMBOL As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngEndpointOfPreviousText, ppntSignalPadPosition.Y), strARROW_SYMBOL, intStructureID, sngCopLeftGroundPadXLeft, intLayerNumber)

        End If

        ' Inner-layer text is handed this layer and structure, and that routine decides what to
        ' draw.
        If Me.CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then Me.GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructureID, sngCopLeftGroundPadXLeft)


        Dim sngStructureYExtent As Single
        ' This is the outer edge of the lower ground strip: S1/2 + W1 reaches the lower trace's
        ' outer edge, then D1 and the full strip width follow. Example: S1 0.1, W1 0.1, D1 0.15
        ' and strip 0.5 give centre + 0.8.
        sngStructureYExtent = sngStructureCenterY + sngLastStructure_S1 / 2 + sngLastStructure_W1 + sngLastStructure_D1 + sngCoplanarWGwidth
        ' This overwrites the field on each call rather than keeping a maximum.
        _sngLastStructureYExtent = sngStructureYExtent

    End Sub

End Class
