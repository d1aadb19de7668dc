' Draws one layer's share of a three-pin differential coplanar waveguide coupon structure. It
' places a near-end ground pad and two signal pads from the differential probe footprint, and two
' parallel traces that jog in at 45 degrees, run side by side and jog back out to a matching set
' of far-end pads. Widths and gaps come from the structure list and pin offsets from the probe
' footprint. Every pad, anti-pad, hole, trace and anti-trace is handed to the engine reference for
' the single layer passed in. Holes are added only on the stack's first layer, and text only on
' the layers the engine's text settings select. The method also raises the shared right-extent
' field and records the last structure Y extent.
Imports System.Drawing
Imports ControlledImpedanceStructures
Imports StackLayerData
Imports StackLayerData.CConstants

Partial Public NotInheritable Class CStyleEngine_Style_01M

    ''' <summary>
    ''' pintSignalID numbers four signal pads: itself and +2 at the near end for the upper and lower
    ''' trace, +1 and +3 at the far end. pintGroundID and +1 number the near and far ground pads.
    ''' ppntSignalPadPosition is the near upper signal pad, and every other point is derived from
    ''' it.
    ''' </summary>
    Private Sub Generate_DifferentialCoplanarWaveguideStructure_3_Pin(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, _
                                                                            ByVal pintStructureIndex As Integer, ByVal pLayer As CLayer, ByVal ppntSignalPadPosition As PointF)
        'Generates 2 differential transmission lines.

        Dim sngStructureLeftExtent_X As Single = 0
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngTraceClearance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        Dim sngSignalTraceIsolation As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        ' Probe footprint positions are multiplied by this factor to bring them into the current
        ' units, while structure widths and the engine's pad, hole and trace sizes are used as
        ' they are.
        Dim sngUnitConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor
        Dim sngPinPitch As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitConversionFactor / 2
        Dim udtHoleStartEndLayerData As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer() 'This is the layer that holes are drilled to on multilayer boards.
        Dim pntProbeFootPrint_TOP As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitConversionFactor, (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitConversionFactor)) 'R1Lx upper trace.
        Dim pntProbeFootPrint_Bot As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitConversionFactor, (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitConversionFactor)) 'R1Lx lower trace.
        Dim pntProbeFootPrint_GND As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitConversionFactor, (CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitConversionFactor)) 'R1Lx GND pad.

        Dim sngTraceIsolation As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        Dim sngStructure_RefPlaneSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        Dim sngStructure_LineWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        ' The vertical distance between the two differential probe signal pins. It sets the
        ' spacing between the upper and lower signal pads at both ends and is the basis of the
        ' trace geometry.
        Dim sngProbeFootPrintDeltaY As Single = (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitConversionFactor) - _
                                                (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitConversionFactor)
        Dim eThisLayerType As eLAYERTYPE = pLayer.LayerType
        Dim intLayerNumber As Integer = pLayer.LayerNumber

        ' Holes are added only when the current layer matches the first entry of the stack's layer
        ' list, so each hole is added once rather than on every layer.
        Dim intTopLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim intTracePadNumber As Integer

        ' The pad number is the structure ID when this layer is the structure's first signal
        ' layer, and -1000 minus the ID otherwise. For example, ID 7 gives 7 or -1007. The same
        ' number tags all signal pads and the text below.
        Dim blnUseTop As Boolean = (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber)

        If (blnUseTop) Then
            intTracePadNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intTracePadNumber = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        Dim sngProbeSpacing As Single = sngProbeFootPrintDeltaY
        Dim sngHalfProbeSpacing As Single = (sngProbeSpacing / 2)
        ' The midpoint between the two near-end signal pads, which the trace pair straddles
        ' symmetrically.
        Dim sngStructureCenterY As Single = ppntSignalPadPosition.Y + sngHalfProbeSpacing
        ' The center-to-center distance of the pair is line width plus gap, W1 + S1.
        Dim sngTraceCenterSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' The ground pad is offset from the upper signal pad by the footprint's ground-pin X and
        ' Y.
        Dim pntGroundPadPosition_Pin3 As PointF = New PointF(ppntSignalPadPosition.X + pntProbeFootPrint_GND.X, ppntSignalPadPosition.Y + pntProbeFootPrint_GND.Y)
        Dim pntSignalPadPosition_Pin2_HOLE As PointF = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y) 'Starting location of sig-pad 2
        Dim pntSignalPadPosition_Pin4_HOLE As PointF = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngProbeSpacing) 'Starting location of sig-pad 4
        ' The left edge of the near-end ground pad. It is passed on as the text limit to every
        ' label call below.
        sngStructureLeftExtent_X = pntGroundPadPosition_Pin3.X - (CEngineRef.STYLE1M_Ground_Pad_Size / 2)

        'Put reference layer
        If eThisLayerType = eLAYERTYPE.PLANE OrElse (eThisLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) OrElse (eThisLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex)) Then 'A reference plane
            ' On plane layers, and on mixed layers that serve this structure as reference or
            ' signal layer, each signal pad gets a round clearance larger than the pad by the
            ' anti-pad addition.
            CEngineRef.Add_AntiPad(pntSignalPadPosition_Pin2_HOLE, eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1M_Signal_Pad_Size + (CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignalPadPosition_Pin4_HOLE, eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1M_Signal_Pad_Size + (CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
        End If

        ' Ground pads are square and numbered separately from the round signal pads.
        Dim pad_Probe3 As New CCouponPad_Ground(pintGroundID, pntGroundPadPosition_Pin3, eSHAPE.SQUARE, ePADTYPE.GROUND, _
                                                                               New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(pad_Probe3)
        'Pin 2 differential trace signal
        CEngineRef.AddPad_Signal(intTracePadNumber, pintSignalID, pntSignalPadPosition_Pin2_HOLE, eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        'Pin 4 differential trace signal.
        CEngineRef.AddPad_Signal(intTracePadNumber, (pintSignalID + 2), pntSignalPadPosition_Pin4_HOLE, eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' Holes run from the start to the end layer returned above, at each of the three near-end
        ' pad centers.
        If (intLayerNumber = intTopLayerNumber) Then
            CEngineRef.AddHole(pntGroundPadPosition_Pin3, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
            CEngineRef.AddHole(pntSignalPadPosition_Pin2_HOLE, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
            CEngineRef.AddHole(pntSignalPadPosition_Pin4_HOLE, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
        End If

        'Generate transmission line
        Dim sngAntiTraceWidth As Single = sngTraceWidth + (sngTraceClearance * 2)
        Dim pntP1 As PointF = pntSignalPadPosition_Pin2_HOLE
        ' For example, a probe spacing of 40 with W1 5 and S1 5 gives a center spacing of 10 and a
        ' center Y of pad Y + 20. That puts Y1 at pad Y + 15 and Y2 at pad Y + 25.
        Dim sngY1 As Single = sngStructureCenterY - (sngTraceCenterSpacing / 2)
        Dim sngY2 As Single = sngStructureCenterY + (sngTraceCenterSpacing / 2)
        ' The jog's vertical drop (15 in the example) is reused as its horizontal run, so the jogs
        ' are at 45 degrees. The lower trace climbs from pin 4 by the same amount in the other
        ' direction.
        Dim sngDeltaYToTrace As Single = sngY1 - ppntSignalPadPosition.Y 'Starting point for the traces
        Dim sngJogEndX = ppntSignalPadPosition.X + sngDeltaYToTrace

        Dim pntP2 As New PointF(sngJogEndX, sngY1)
        Dim pntP2_B As PointF = New PointF(pntP2.X, pntP2.Y)
        ' The straight run ends one jog length before pad X + TraceLength, so the return jog lands
        ' exactly at pad X + TraceLength. In the example the run goes from pad X + 15 to pad X + L
        ' - 15.
        Dim pntP3 As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - (sngDeltaYToTrace), sngY1)
        Dim pntP3_B As New PointF(pntP3.X, pntP3.Y)

        ' The upper trace returns to the Y of the near upper pad, so both end pads share one Y.
        Dim pntP4 As New PointF(pntP3.X + (sngDeltaYToTrace), ppntSignalPadPosition.Y) 'Ending point of the upper transmission line.
        Dim pntP5 As PointF = pntSignalPadPosition_Pin4_HOLE

        Dim pntP6 As New PointF(sngJogEndX, sngY2)
        Dim pntP6_B As New PointF(pntP6.X, pntP6.Y)
        Dim pntP7 As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - (sngDeltaYToTrace), sngY2)
        Dim pntP7_B As New PointF(pntP7.X, pntP7.Y)

        ' The lower trace likewise ends at the Y of pin 4, one probe spacing below the upper end.
        Dim pntP8 As New PointF(pntP7.X + (sngDeltaYToTrace), ppntSignalPadPosition.Y + sngProbeSpacing) 'Ending point of the lower transmission line.

        ' Copper traces are drawn only when this layer is the structure's signal layer and is of
        ' type SIGNAL or MIXED. Pads and anti-pads above and below are placed regardless.
        If CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) Then
            If eThisLayerType = eLAYERTYPE.SIGNAL OrElse eThisLayerType = eLAYERTYPE.MIXED Then
                Dim intStructureID As Integer

                intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                'Trace 1
                CEngineRef.AddTrace(intStructureID, pntP1, pntP2, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                ' Each copper segment is paired with an anti-trace of width W1 + 2 × D1, which
                ' leaves the coplanar gap D1 on both sides of the line. The round pen ends overlap
                ' at the shared jog points.
                CEngineRef.AddAntiTrace(pntP1, pntP2, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)
                'Trace 2
                CEngineRef.AddTrace(intStructureID, pntP2_B, pntP3, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddAntiTrace(pntP2_B, pntP3, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)
                'Trace 3
                CEngineRef.AddTrace(intStructureID, pntP3_B, pntP4, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddAntiTrace(pntP3_B, pntP4, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)
                'Trace 4
                CEngineRef.AddTrace(intStructureID, pntP5, pntP6, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddAntiTrace(pntP5, pntP6, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)
                'Trace 5 
                CEngineRef.AddTrace(intStructureID, pntP6_B, pntP7, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddAntiTrace(pntP6_B, pntP7, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)
                'Trace 6
                CEngineRef.AddTrace(intStructureID, pntP7_B, pntP8, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddAntiTrace(pntP7_B, pntP8, sngAntiTraceWidth, intLayerNumber, eTRACE_PEN_SHAPE.ROUND)

            End If
        End If
        'Create pads at the far end of the traces
        Dim pntGP3_Next As New PointF(pntP4.X + Math.Abs(pntProbeFootPrint_GND.X), ppntSignalPadPosition.Y + pntProbeFootPrint_GND.Y)
        ' The far signal pads sit exactly at the trace end points P4 and P8, mirroring the near
        ' pads at pad X + TraceLength.
        Dim pntSP2_Next As New PointF(pntP4.X, pntP4.Y)
        Dim pntSP4_HOLE As New PointF(pntP8.X, pntP8.Y)

        'Put reference layer
        If eThisLayerType = eLAYERTYPE.PLANE OrElse (eThisLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) OrElse (eThisLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex)) Then 'A reference plane
            ' The same layer rule as at the near end gives the far signal pads their clearances,
            ' numbered +1 and +3.
            CEngineRef.Add_AntiPad(pntSP2_Next, eSHAPE.ROUND, 1 + pintSignalID, CEngineRef.STYLE1M_Signal_Pad_Size + (CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
            CEngineRef.Add_AntiPad(pntSP4_HOLE, eSHAPE.ROUND, 3 + pintSignalID, CEngineRef.STYLE1M_Signal_Pad_Size + (CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
        End If

        ' The far ground pad is placed beyond the upper trace end by the absolute ground-pin X. It
        ' therefore lies to the right of the far signal pads even when the footprint puts the near
        ' ground pad left of its signal pin.
        Dim pad_Probe3_Next As New CCouponPad_Ground(pintGroundID + 1, pntGP3_Next, eSHAPE.SQUARE, ePADTYPE.GROUND, _
                                                                              New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(pad_Probe3_Next)
        ' The far pads reuse the near-end pad number, with signal IDs +1 for the upper trace and
        ' +3 for the lower.
        CEngineRef.AddPad_Signal(intTracePadNumber, pintSignalID + 1, pntSP2_Next, eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intTracePadNumber, pintSignalID + 3, pntSP4_HOLE, eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' Far-end holes follow the same first-layer rule, so a structure gets six holes in total.
        If intLayerNumber = intTopLayerNumber Then
            CEngineRef.AddHole(pntGP3_Next, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
            CEngineRef.AddHole(pntSP2_Next, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
            CEngineRef.AddHole(pntSP4_HOLE, CEngineRef.STYLE1M_Via_Hole_Size, udtHoleStartEndLayerData.StartLayer, udtHoleStartEndLayerData.EndLayer)
        End If

        ' _sngStructuresRightExtent only grows here. It is compared with both ground pad centers
        ' so it ends at whichever lies furthest right.
        If (pntGroundPadPosition_Pin3.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = pntGroundPadPosition_Pin3.X
        End If
        If (pntGP3_Next.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = pntGP3_Next.X
        End If

        'Add text for the top-most layer.
        If (CEngineRef.AllText_On_UpperSurfaceLayer_On) Then
            ' Upper-surface labels are written in normal reading order. Lower-surface labels below
            ' use the reversed generator, and the arrow is placed at the X it returns.
            If intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then 'On the top-most layer.
                Dim strProbe_ImpedanceTrace As String
                ' The label describes the structure's first signal layer even when drawn on
                ' another layer.
                strProbe_ImpedanceTrace = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1) 'Find the text to add

                ' Text starts at the near upper signal pad, with the left extent computed above as
                ' its limit. The returned X marks where the text ends.
                Dim sngMaxX As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                 strProbe_ImpedanceTrace, intTracePadNumber, sngStructureLeftExtent_X, _
                                                 intLayerNumber)
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngMaxX, ppntSignalPadPosition.Y), _
                                                                                    "->", _
                                                                                     intTracePadNumber, sngStructureLeftExtent_X, intLayerNumber)
            End If
        End If
        'Add text for the bottom-most layer.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            ' The lower-surface label is placed only on the stack's last layer, using the same
            ' impedance text as the upper one.
            If intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then
                Dim strProbe_ImpedanceTrace As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1) 'Find the text to add

                Dim sngMaxX As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                  strProbe_ImpedanceTrace, intTracePadNumber, sngStructureLeftExtent_X)
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngMaxX, ppntSignalPadPosition.Y), _
                                                                                     "->", _
                                                                                     intTracePadNumber, sngStructureLeftExtent_X, intLayerNumber)
            End If
        End If
        ' Inner-layer text is controlled by its own setting, independent of the surface-text
        ' switches, and receives the same pad number and left limit.
        If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers Then
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intTracePadNumber, sngStructureLeftExtent_X)
        End If

        ' Records the Y of the lower near-end signal pad, pad Y + probe spacing, as the last
        ' structure Y extent.
        _sngLastStructureYExtent = pntSignalPadPosition_Pin4_HOLE.Y

    End Sub

End Class
