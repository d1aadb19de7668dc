' Lays out one layer's share of a three-pin differential coplanar-strips test structure: a
' signal-pad pair and a ground pad at each end of two parallel tracks, with a grounded strip
' beside each track. The main routine scales the differential probe footprint by the current unit
' factor, then emits pads, anti-pads, holes and traces through the engine's Add methods. What it
' adds depends on whether the layer is the structure's own signal layer, another signal-like layer
' or a plane-like layer. It reads and writes class fields shared with the other structure
' generators: the running right extent, the last structure's Y extent and the coplanar pad
' alternator. Impedance text is written last, with the inner-layer helper repeating the surface
' text layout when its settings allow.
Imports ControlledImpedanceStructures
Imports CouponEngine.MConstants_MISC
Imports Metrics
Imports StackLayerData
Imports StackLayerData.CConstants
Imports StackLayerData.CLayer
Imports System.Math

Partial Public NotInheritable Class CStyleEngine_Style_01
    'local reference variables

#Region " Differential Probe Footprint Structures "
    ''' <summary>
    ''' Call once per layer for the same structure. pintSignalID is the base of four consecutive
    ''' signal IDs: +0 and +2 go to the left pad pair and +1 and +3 to the right pair. pintGroundID
    ''' is the base of two ground IDs, +0 for the left ground pad and +1 for the right one.
    ''' ppntSignalPadPosition is the reference point before the vertical step for this structure is
    ''' applied.
    ''' </summary>
    Private Sub Generate_DifferentialCoplanarStripsStructure_3_Pin(ByVal pintSignalID As Integer, _
                                                       ByVal pintGroundID As Integer, _
                                                       ByVal pintStructureIndex As Integer, _
                                                       ByVal pLayer As CLayer, _
                                                       ByVal ppntSignalPadPosition As PointF, _
                                                       ByVal pblnIsFirstStructure As Boolean)


        ' Structure dimensions are taken from the structures list and used unscaled. Only probe
        ' footprint positions are multiplied by the conversion factor.
        Dim sngTrackWidth As Single
        Dim sngStripGap As Single
        Dim sngPairGap As Single
        Dim sngCoplanarWidth As Single

        ' Multiplier from the probe footprint's stored units to the current working units, applied
        ' to every footprint coordinate below.
        Dim sngConversionFactor As Single

        ' Points 1 and 2 become the left signal pad pair and point 3 the left ground pad.
        Dim ptProbePoint_1 As PointF
        Dim ptProbePoint_2 As PointF
        Dim ptProbePoint_3 As PointF

        Dim intSignalID As Integer

        ' The structure ID on its own signal layer, or a negative encoded form on every other
        ' layer; see the branch below.
        Dim intStructureID As Integer

        Dim intStartLayer As Integer
        Dim intLayerNum As Integer

        ' Left edge of the left ground pad, passed to the text generators as the structure's left
        ' bound.
        Dim sngStructureLeftExtent_X As Single

        ' Square ground pads at the left and right ends of the structure.
        Dim CGroundPad_1 As CCouponPad_Ground
        Dim CGroundPad_2 As CCouponPad_Ground

        With pintStructureIndex

            'Single-Ended Structure Plane Layer Design Rules
            '*************************************************************************
            sngTrackWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

            ' D1 is the gap between each track's outer edge and its coplanar ground strip, as the
            ' strip Y offsets below show.
            sngStripGap = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
            ' S1 is the edge-to-edge gap between the two tracks of the pair.
            sngPairGap = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

            sngConversionFactor = _CEngineRef.GetCurrentUnitsConversionFactor

            'Need to use these *************************************************************
            sngCoplanarWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_G1
            '*******************************************************************************

            ptProbePoint_1.Y = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConversionFactor / 2

            'Calculate ProbePoint(3)
            '***************************************************************
            If pblnIsFirstStructure = True Then
                ' The first structure is pushed down by the magnitude of the ground pin's Y
                ' offset, so the ground pad does not start above the reference row. PointF is a
                ' structure passed ByVal, so this and the next shift change only the local copy,
                ' not the caller's point.
                ppntSignalPadPosition.Y += Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConversionFactor)
            Else
                ' Later structures step down by the fixed inter-structure spacing from the engine.
                ppntSignalPadPosition.Y += CEngineRef.STYLE1_SpaceBetweenStructures()
            End If
            '***************************************************************

            With Get_DrillHole_StartEnd_Layer()
                ' The footprint entries are scaled into offsets relative to the first signal pad.
                ' Entries 0 and 1 set the signal pin pitch, and entry 2 places the ground pad.
                Dim ptSignalPinOffset1 As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngConversionFactor, _
                                                    CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConversionFactor)

                Dim ptSignalPinOffset2 As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngConversionFactor, _
                                                    CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConversionFactor)

                Dim ptGroundPinOffset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngConversionFactor, _
                                                    CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConversionFactor)

                ' Copies of S1, D1 and W1 used for the Y extent at the end of the routine.
                Dim sngStructn_S1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
                Dim sngStructn_D1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
                Dim sngStructn_W1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

                'ProbePoint2 is positioned along the Y-Axis
                Dim sngSignalPadPitch As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConversionFactor - _
                                           CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConversionFactor

                '***************************************************************

                intLayerNum = pLayer.LayerNumber
                ' Holes further down are added only when the current layer equals this first stack
                ' layer.
                intStartLayer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

                ' On the structure's own signal layer the real ID is used. On any other layer it
                ' becomes -1000 - ID, so ID 7 turns into -1007, which keeps pads on other layers
                ' separate from the structure's own ID range.
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
                    intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                Else
                    intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                End If


                '*******************************************************************
                'Signal Pad centerline
                Dim sngTraceYCenter As Single = ppntSignalPadPosition.Y + sngSignalPadPitch / 2
                ' The trace centerline sits midway between the two signal pads, which are
                ' sngSignalPadPitch apart. Footprint points 0 and 1 at Y 0 and 40 (factor 1) put it
                ' 20 below the first pad.
                Dim sngTraceCentreSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + _
                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

                'UPDATE ProbePoint Positions
                '--------------------------------------------------------------------------
                ptProbePoint_3 = New PointF(ppntSignalPadPosition.X + ptGroundPinOffset.X, ppntSignalPadPosition.Y + ptGroundPinOffset.Y)

                ' Left signal pads: pad 1 at the reference point and pad 2 one pitch below it at
                ' the same X.
                ptProbePoint_1 = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)

                ptProbePoint_2 = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)

                'Calculate the starting X-Position for 2 R/Ps
                '**************************************************************************************************
                sngStructureLeftExtent_X = ptProbePoint_3.X - CEngineRef.STYLE1_Ground_Pad_Size / 2
                '**************************************************************************************************

                If pLayer.LayerType = eLAYERTYPE.PLANE OrElse _
                    CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then

                    ' Plane-like layers get round clearances around both left signal pads, each
                    ' sized as the signal pad plus the anti-pad addition, with the same IDs as the
                    ' pads.
                    CEngineRef.Add_AntiPad(ptProbePoint_1, eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)

                    CEngineRef.Add_AntiPad(ptProbePoint_2, eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
                End If

                '*******************************************************************
                'Add Ground Pad 1
                '-------------------------------------------------------------------

                CGroundPad_1 = New CCouponPad_Ground(pintGroundID, _
                                                          ptProbePoint_3, _
                                                          eSHAPE.SQUARE, _
                                                          ePADTYPE.GROUND, _
                                                          New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, _
                                                                    CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)

                ' The ground pad and both signal pads are added on every layer, whatever the layer
                ' type.
                CEngineRef.AddPad_Ground(CGroundPad_1)

                ' Left pads use signal IDs +0 and +2, the same IDs as their anti-pads.
                CEngineRef.AddPad_Signal(intStructureID, pintSignalID, ptProbePoint_1, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)
                CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 2, ptProbePoint_2, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)

                ' Holes run from the drill start layer to the drill end layer. They are added only
                ' while processing the first stack layer, so repeated per-layer calls do not drill
                ' them again.
                If intLayerNum = intStartLayer Then
                    'Be sure that a Via Hole is added with the Pad
                    CEngineRef.AddHole(ptProbePoint_3, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(ptProbePoint_1, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(ptProbePoint_2, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                End If

                'Add Signal Traces
                '-------------------------------------------------------------------
                'Left-Side-Top Trace
                'Left-Side-Bottom Trace
                'Right-Side-Top Trace
                'Right-Side-Bottom Trace
                Dim sngYMinus As Single
                ' The six points per track describe a left bend, a straight run and a right bend.
                ' The _Next points are copies of the run's endpoints, so consecutive segments join
                ' exactly.
                Dim sngYPlus As Single
                Dim sngTraceXOffset As Single
                Dim sngTraceLeftX As Single
                Dim ptXL_WG_Minus As PointF
                Dim ptXL_C_Minus As PointF
                Dim ptXL_C_Minus_Next As PointF
                Dim ptXR_C_Minus As PointF
                Dim ptXR_C_Minus_Next As PointF
                Dim ptXR_WG_Minus As PointF
                Dim ptXL_WG_Plus As PointF
                Dim ptXL_C_Plus As PointF
                Dim ptXL_C_Plus_Next As PointF
                Dim ptXR_C_Plus As PointF
                Dim ptXR_C_Plus_Next As PointF
                Dim ptXR_WG_Plus As PointF

                ' Each track centerline sits half of (W1 + S1) from the pair center. Example: pad
                ' Y 0, pitch 40, W1 5, S1 10 gives a center of 20, YMinus 12.5 and YPlus 27.5.
                sngYMinus = sngTraceYCenter - sngTraceCentreSpacing / 2
                sngYPlus = sngTraceYCenter + sngTraceCentreSpacing / 2
                ' The X inset equals the Y drop from pad 1 to the upper track, and it also equals
                ' the rise from pad 2 to the lower track. Both bends are therefore 45 degrees; in
                ' the example the inset is 12.5. The inset is negative when W1 + S1 exceeds the
                ' pitch.
                sngTraceXOffset = sngYMinus - ppntSignalPadPosition.Y
                sngTraceLeftX = ppntSignalPadPosition.X + sngTraceXOffset
                'Top Trace
                ptXL_WG_Minus = ptProbePoint_1
                ' Upper track: it bends from pad 1 down to its run, which starts at the inset X.
                ptXL_C_Minus = New PointF(sngTraceLeftX, sngYMinus)
                ptXL_C_Minus_Next = New PointF(ptXL_C_Minus.X, ptXL_C_Minus.Y)
                ' Each run ends the same inset short of TraceLength, so the right pads land
                ' exactly TraceLength to the right of the left pads.
                ptXR_C_Minus = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceXOffset, sngYMinus)
                ptXR_C_Minus_Next = New PointF(ptXR_C_Minus.X, ptXR_C_Minus.Y)
                ' The right upper bend returns to the pad row Y, mirroring the left bend.
                ptXR_WG_Minus = New PointF(ptXR_C_Minus_Next.X + sngTraceXOffset, ppntSignalPadPosition.Y)
                'Bottom Trace
                ptXL_WG_Plus = ptProbePoint_2
                ' Lower track: same construction, bending up from pad 2 to YPlus.
                ptXL_C_Plus = New PointF(sngTraceLeftX, sngYPlus)
                ptXL_C_Plus_Next = New PointF(ptXL_C_Plus.X, ptXL_C_Plus.Y)
                ptXR_C_Plus = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceXOffset, sngYPlus)
                ptXR_C_Plus_Next = New PointF(ptXR_C_Plus.X, ptXR_C_Plus.Y)
                ' The right lower bend returns to one pitch below the pad row, level with pad 2.
                ptXR_WG_Plus = New PointF(ptXR_C_Plus_Next.X + sngTraceXOffset, ppntSignalPadPosition.Y + sngSignalPadPitch)

                ' Tracks are drawn only on signal or signal-processed mixed layers, and only when
                ' that layer is the structure's SignalLayer1.
                If pLayer.LayerType = eLAYERTYPE.SIGNAL OrElse _
                   CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then

                    If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
                        'Use the Structure ID Number for Signal Trace 1 and Signal Trace 2

                        intSignalID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                        ' Six W1-wide segments, three per track, all tagged with the structure ID
                        ' and the STRUCTURE_TRACK type.
                        CEngineRef.AddTrace(intSignalID, _
                                            ptXL_WG_Minus, _
                                            ptXL_C_Minus, _
                                            CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                            intLayerNum, _
                                            eTRACETYPE.STRUCTURE_TRACK)
                        CEngineRef.AddTrace(intSignalID, _
                                             ptXL_C_Minus_Next, _
                                             ptXR_C_Minus, _
                                             CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                             intLayerNum, _
                                             eTRACETYPE.STRUCTURE_TRACK)
                        CEngineRef.AddTrace(intSignalID, _
                                             ptXR_C_Minus_Next, _
                                             ptXR_WG_Minus, _
                                             CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                             intLayerNum, _
                                             eTRACETYPE.STRUCTURE_TRACK)
                        CEngineRef.AddTrace(intSignalID, _
                                            ptXL_WG_Plus, _
                                            ptXL_C_Plus, _
                                            CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                            intLayerNum, _
                                            eTRACETYPE.STRUCTURE_TRACK)
                        CEngineRef.AddTrace(intSignalID, _
                                             ptXL_C_Plus_Next, _
                                             ptXR_C_Plus, _
                                             CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                             intLayerNum, _
                                             eTRACETYPE.STRUCTURE_TRACK)
                        CEngineRef.AddTrace(intSignalID, _
                                             ptXR_C_Plus_Next, _
                                             ptXR_WG_Plus, _
                                             CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                             intLayerNum, _
                                             eTRACETYPE.STRUCTURE_TRACK)

                    End If
                End If


                'Add the Second Ground Pad
                '-----------------------------------------------------------------------
                Dim ptGndPad_Pos_2 As PointF
                ' The right ground pad sits one absolute ground-offset X beyond the right upper
                ' pad, at the left ground pad's Y. Using Abs keeps it to the right of the right
                ' pads whatever the sign of the footprint offset.
                ptGndPad_Pos_2 = New PointF(ptXR_WG_Minus.X + Abs(ptGroundPinOffset.X), _
                                                            ppntSignalPadPosition.Y + ptGroundPinOffset.Y)

                ' The right signal pads sit on the end points of the right bends.
                Dim ptSigPad_TopRightPos As PointF
                ptSigPad_TopRightPos = New PointF(ptXR_WG_Minus.X, ptXR_WG_Minus.Y)

                Dim ptSigPad_BottomRightPos As PointF
                ptSigPad_BottomRightPos = New PointF(ptXR_WG_Plus.X, ptXR_WG_Plus.Y)

                If pLayer.LayerType = eLAYERTYPE.PLANE OrElse _
                    CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then

                    ' Right-pad clearances on plane-like layers, using signal IDs +1 and +3 to
                    ' match the pads below.
                    CEngineRef.Add_AntiPad(ptSigPad_TopRightPos, eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)

                    CEngineRef.Add_AntiPad(ptSigPad_BottomRightPos, eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
                End If

                ' The second ground pad takes ground ID +1 and the same square size as the first.
                CGroundPad_2 = New CCouponPad_Ground(pintGroundID + 1, _
                                                           ptGndPad_Pos_2, _
                                                           eSHAPE.SQUARE, _
                                                           ePADTYPE.GROUND, _
                                                           New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, _
                                                                    CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)


                CEngineRef.AddPad_Ground(CGroundPad_2)

                ' The right pads are added on every layer, like the left ones.
                CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 1, ptSigPad_TopRightPos, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)

                CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 3, ptSigPad_BottomRightPos, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)

                ' Drilled only on the first stack layer, for the same reason as the left-side
                ' holes.
                If intLayerNum = intStartLayer Then
                    'Be sure that a Via Hole is added with the Pad
                    CEngineRef.AddHole(ptGndPad_Pos_2, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(ptSigPad_TopRightPos, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                    CEngineRef.AddHole(ptSigPad_BottomRightPos, CEngineRef.STYLE1_Via_Hole_Size, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                End If

                'Add CoPlanar Ground Strip Pads here ...
                Dim ptCoplanarGroundPadPos_1 As PointF
                ' Positions 1 and 2 are the left and right ends of the strip below the lower
                ' track; positions 3 and 4 are the ends of the strip above the upper track. The
                ' hole positions are where the ground holes and their pads go.
                Dim ptCoplanarGroundPadPos_2 As PointF
                Dim ptCoplanarGroundPadPos_3 As PointF
                Dim ptCoplanarGroundPadPos_4 As PointF

                Dim ptCoplanarGroundPadHolePos_1 As PointF
                Dim ptCoplanarGroundPadHolePos_2 As PointF
                Dim ptCoplanarGroundPadHolePos_3 As PointF
                Dim ptCoplanarGroundPadHolePos_4 As PointF

                ' A strip narrower than 1.5 hole sizes cannot hold its ground hole. Example: a
                ' hole size of 10 gives a threshold of 15, so G1 = 12 takes this branch and has
                ' its holes moved off the strip, while G1 = 20 keeps the holes on the strip ends.
                If sngCoplanarWidth < CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then

                    ' The alternator field only selects the inset here; it is not changed in this
                    ' routine. False insets the strip ends by half a signal pad plus two coplanar
                    ' pad sizes, True by half a signal pad plus four pad sizes.
                    If _blnCoplanarGroundPadPosition_Alternator = False Then

                        ' Each strip centerline lies W1/2 + D1 + G1/2 from its track's centerline:
                        ' past the track edge, across the gap, then to the middle of the strip.
                        ' Strips 1 and 2 are offset downward from the lower track.
                        ptCoplanarGroundPadPos_1 = New PointF(ptXL_C_Plus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                              ptXL_C_Plus_Next.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                        ptCoplanarGroundPadPos_2 = New PointF(ptXR_C_Plus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                                ptXR_C_Plus.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                        ' Strips 3 and 4 mirror this upward from the upper track.
                        ptCoplanarGroundPadPos_3 = New PointF(ptXL_C_Minus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                                ptXL_C_Minus_Next.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)

                        ptCoplanarGroundPadPos_4 = New PointF(ptXR_C_Minus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                                ptXR_C_Minus.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)
                    Else
                        ptCoplanarGroundPadPos_1 = New PointF(ptXL_C_Plus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                              ptXL_C_Plus_Next.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                        ptCoplanarGroundPadPos_2 = New PointF(ptXR_C_Plus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                                ptXR_C_Plus.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                        ptCoplanarGroundPadPos_3 = New PointF(ptXL_C_Minus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                                ptXL_C_Minus_Next.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)

                        ptCoplanarGroundPadPos_4 = New PointF(ptXR_C_Minus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                                ptXR_C_Minus.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)


                    End If

                    ' Each hole is set one coplanar pad size beyond its strip end in X, and one
                    ' pad size further from the track in Y. Left holes move left, right holes move
                    ' right, and each moves away from the track pair.
                    ptCoplanarGroundPadHolePos_1 = New PointF(ptCoplanarGroundPadPos_1.X - CEngineRef.STYLE1_CoplanarGroundPadSize, _
                                                              ptCoplanarGroundPadPos_1.Y + CEngineRef.STYLE1_CoplanarGroundPadSize)
                    ptCoplanarGroundPadHolePos_2 = New PointF(ptCoplanarGroundPadPos_2.X + CEngineRef.STYLE1_CoplanarGroundPadSize, _
                                                              ptCoplanarGroundPadPos_2.Y + CEngineRef.STYLE1_CoplanarGroundPadSize)
                    ptCoplanarGroundPadHolePos_3 = New PointF(ptCoplanarGroundPadPos_3.X - CEngineRef.STYLE1_CoplanarGroundPadSize, _
                                                              ptCoplanarGroundPadPos_3.Y - CEngineRef.STYLE1_CoplanarGroundPadSize)
                    ptCoplanarGroundPadHolePos_4 = New PointF(ptCoplanarGroundPadPos_4.X + CEngineRef.STYLE1_CoplanarGroundPadSize, _
                                                              ptCoplanarGroundPadPos_4.Y - CEngineRef.STYLE1_CoplanarGroundPadSize)


                Else


                    ' Wide strips are inset only by half a signal pad plus half a coplanar pad.
                    ptCoplanarGroundPadPos_1 = New PointF(ptXL_C_Plus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), _
                                                          ptXL_C_Plus_Next.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                    ptCoplanarGroundPadPos_2 = New PointF(ptXR_C_Plus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), _
                                                            ptXR_C_Plus.Y + sngTrackWidth / 2 + sngStripGap + sngCoplanarWidth / 2)

                    ptCoplanarGroundPadPos_3 = New PointF(ptXL_C_Minus_Next.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), _
                                                            ptXL_C_Minus_Next.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)

                    ptCoplanarGroundPadPos_4 = New PointF(ptXR_C_Minus.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), _
                                                            ptXR_C_Minus.Y - sngTrackWidth / 2 - sngStripGap - sngCoplanarWidth / 2)

                    ' Each end is moved a further G1/2 toward the strip's middle, so a hole of
                    ' diameter below G1 can sit fully on the strip.
                    ptCoplanarGroundPadPos_1.X = ptCoplanarGroundPadPos_1.X + sngCoplanarWidth / 2
                    ptCoplanarGroundPadPos_2.X = ptCoplanarGroundPadPos_2.X - sngCoplanarWidth / 2
                    ptCoplanarGroundPadPos_3.X = ptCoplanarGroundPadPos_3.X + sngCoplanarWidth / 2
                    ptCoplanarGroundPadPos_4.X = ptCoplanarGroundPadPos_4.X - sngCoplanarWidth / 2

                    ' On wide strips the holes sit exactly at the strip end points.
                    ptCoplanarGroundPadHolePos_1 = New PointF(ptCoplanarGroundPadPos_1.X, ptCoplanarGroundPadPos_1.Y)
                    ptCoplanarGroundPadHolePos_2 = New PointF(ptCoplanarGroundPadPos_2.X, ptCoplanarGroundPadPos_2.Y)
                    ptCoplanarGroundPadHolePos_3 = New PointF(ptCoplanarGroundPadPos_3.X, ptCoplanarGroundPadPos_3.Y)
                    ptCoplanarGroundPadHolePos_4 = New PointF(ptCoplanarGroundPadPos_4.X, ptCoplanarGroundPadPos_4.Y)


                End If
                ' Strips, their holes and their stubs are added only on the structure's own signal
                ' layer, and only when that layer is handled as signal.
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then

                    If pLayer.LayerType = eLAYERTYPE.SIGNAL OrElse _
                       CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then

                        ' Two G1-wide strips with squared ends, one from each end pair, tagged
                        ' with the structure ID.
                        CEngineRef.AddTrace(intStructureID, _
                                            ptCoplanarGroundPadPos_1, _
                                            ptCoplanarGroundPadPos_2, _
                                            sngCoplanarWidth, _
                                            intLayerNum, _
                                            eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
                        CEngineRef.AddTrace(intStructureID, _
                                            ptCoplanarGroundPadPos_3, _
                                            ptCoplanarGroundPadPos_4, _
                                            sngCoplanarWidth, _
                                            intLayerNum, _
                                            eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                        ' Ground holes span the drill start and end layers. Because they are added
                        ' only on SignalLayer1, each structure gets one set regardless of how many
                        ' layers are processed.
                        CEngineRef.AddHole(ptCoplanarGroundPadHolePos_1, CEngineRef.STYLE1_CoplanarGroundHoleSize, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                        CEngineRef.AddHole(ptCoplanarGroundPadHolePos_2, CEngineRef.STYLE1_CoplanarGroundHoleSize, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                        CEngineRef.AddHole(ptCoplanarGroundPadHolePos_3, CEngineRef.STYLE1_CoplanarGroundHoleSize, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)
                        CEngineRef.AddHole(ptCoplanarGroundPadHolePos_4, CEngineRef.STYLE1_CoplanarGroundHoleSize, .StartLayer, .EndLayer, eHOLE_TYPE.NORMAL)


                        ' Only narrow strips need a pad at each off-strip hole plus a rounded stub
                        ' connecting the strip end to that pad.
                        If sngCoplanarWidth < CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then

                            CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_1, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                            CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_2, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                            CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_3, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                            CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_4, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)

                            ' Each stub starts G1/2 past the strip end point, outward along the
                            ' strip, and runs to its offset hole.
                            Dim ptXL_WG_Minus2 As New PointF(ptCoplanarGroundPadPos_1.X - sngCoplanarWidth / 2, ptCoplanarGroundPadPos_1.Y)
                            Dim ptXL_C_Minus2 As PointF = ptCoplanarGroundPadHolePos_1
                            Dim ptXR_WG_Plus2 As New PointF(ptCoplanarGroundPadPos_2.X + sngCoplanarWidth / 2, ptCoplanarGroundPadPos_2.Y)
                            Dim ptXR_C_Plus2 As PointF = ptCoplanarGroundPadHolePos_2
                            Dim ptXL_WG_Minus3 As New PointF(ptCoplanarGroundPadPos_3.X - sngCoplanarWidth / 2, ptCoplanarGroundPadPos_3.Y)
                            Dim ptXL_C_Minus3 As PointF = ptCoplanarGroundPadHolePos_3
                            Dim ptXR_WG_Plus3 As New PointF(ptCoplanarGroundPadPos_4.X + sngCoplanarWidth / 2, ptCoplanarGroundPadPos_4.Y)
                            Dim ptXR_C_Plus3 As PointF = ptCoplanarGroundPadHolePos_4


                            ' Four G1-wide rounded-end stubs, one per strip end, tagged with the
                            ' structure ID.
                            CEngineRef.AddTrace(intStructureID, _
                                                ptXL_WG_Minus2, _
                                                ptXL_C_Minus2, _
                                                sngCoplanarWidth, _
                                                intLayerNum, _
                                                eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                            CEngineRef.AddTrace(intStructureID, _
                                                ptXR_WG_Plus2, _
                                                ptXR_C_Plus2, _
                                                sngCoplanarWidth, _
                                                intLayerNum, _
                                                eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                            CEngineRef.AddTrace(intStructureID, _
                                                ptXL_WG_Minus3, _
                                                ptXL_C_Minus3, _
                                                sngCoplanarWidth, _
                                                intLayerNum, _
                                                eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                            CEngineRef.AddTrace(intStructureID, _
                                                ptXR_WG_Plus3, _
                                                ptXR_C_Plus3, _
                                                sngCoplanarWidth, _
                                                intLayerNum, _
                                                eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                        End If

                    End If
                End If

                ' On every other signal-like layer the strip itself is not drawn, but a coplanar
                ' ground pad is placed at each hole position, tagged with the encoded -1000 - ID.
                If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> intLayerNum Then

                    If _CEngineRef.IsSignalLayer(intLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNum) Then

                        CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_1, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                        CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_2, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                        CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_3, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                        CEngineRef.AddPad_CoplanarGroundPad(intStructureID, ptCoplanarGroundPadHolePos_4, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                    End If

                End If

                'We need to retrieve the max extents for the X and Y values
                If ptProbePoint_3.X >= _sngStructuresRightExtent Then
                    ' The shared right extent grows only, using the ground pad centers. The >=
                    ' test lets an equal value overwrite with the same result.
                    _sngStructuresRightExtent = ptProbePoint_3.X
                End If

                ' The right ground pad normally sets the final extent, since it lies past
                ' TraceLength.
                If ptGndPad_Pos_2.X >= _sngStructuresRightExtent Then
                    _sngStructuresRightExtent = ptGndPad_Pos_2.X
                End If


                ' Top-surface text is placed only when all text is enabled for the upper surface
                ' and this call is for the stack's first layer number.
                If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNum = CEngineRef.StackupRef.FirstLayerNumber Then
                    'Add Text String for Single-Ended Trace Impedance Value
                    '**********************************************************************************
                    Dim intSignal2_Broadside As Integer
                    Dim sngXPosition As Single

                    ' Broadside value 0 is passed to the impedance string builder for this
                    ' structure type.
                    intSignal2_Broadside = 0

                    Dim strImpedance_Value_Text As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, intSignal2_Broadside)

                    ' The text starts at the shifted pad reference point and is bounded by the
                    ' left extent. The returned X is where the text ended, and the arrow is placed
                    ' there on the same row.
                    sngXPosition = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                             strImpedance_Value_Text, _
                                                             intStructureID, _
                                                             sngStructureLeftExtent_X, intLayerNum)

                    Dim strArrowVal As String = "->"
                    GenerateGerberStringLines_ArrowSymbol(New PointF(sngXPosition, ppntSignalPadPosition.Y), strArrowVal, intStructureID, sngStructureLeftExtent_X, intLayerNum)


                End If

                ' Bottom-surface text is the same but only on the last layer number, using the
                ' reversed string generator so the text reads correctly from the other side.
                If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNum = CEngineRef.StackupRef.LastLayerNumber Then
                    'Add Text String for Single-Ended Trace Impedance Value
                    '**********************************************************************************
                    Dim intSignal2_Broadside As Integer
                    Dim sngXPosition As Single

                    intSignal2_Broadside = 0
                    Dim strImpedance_Value_Text As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, intSignal2_Broadside)

                    ' The reversed generator is not given the layer number, unlike the forward
                    ' one.
                    sngXPosition = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                                                strImpedance_Value_Text, intStructureID, sngStructureLeftExtent_X)

                    Dim strArrowVal As String = "->"
                    GenerateGerberStringLines_ArrowSymbol(New PointF(sngXPosition, ppntSignalPadPosition.Y), strArrowVal, intStructureID, sngStructureLeftExtent_X, intLayerNum)

                End If

                ' Inner-layer text is delegated; the helper decides per layer whether to draw.
                If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
                    GenerateText_ImpedanceStrings_InnerLayer(intLayerNum, pintStructureIndex, ppntSignalPadPosition, intStructureID, sngStructureLeftExtent_X)
                End If


                Dim sngStructureYExtent As Single
                ' Distance from the pair center to the far edge of the lower coplanar strip: (W1 +
                ' S1)/2 to the lower track center, then W1/2, D1 and G1. Example: center 20, S1
                ' 10, W1 5, D1 4, G1 6 gives 20 + 5 + 5 + 4 + 6 = 40.
                sngStructureYExtent = sngTraceYCenter + sngStructn_S1 / 2 + sngStructn_W1 + sngStructn_D1 + sngCoplanarWidth


                ' Stored in a shared field for whatever places or sizes after this structure.
                _sngLastStructureYExtent = sngStructureYExtent

            End With
        End With
    End Sub
#End Region

    ''' <summary>
    ''' Writes the same impedance text and arrow as the top-surface block, but only on inner layers.
    ''' </summary>
    Private Sub GenerateText_ImpedanceStrings_InnerLayer(ByVal intLayerNum As Integer, _
                                                         ByVal pintStructureIndex As Integer, _
                                                         ByVal ppntSignalPadPosition As PointF, _
                                                         ByVal StructureID As Integer, _
                                                         ByVal sngStructureLeftExtent_X As Single)
        Dim blnDrawText As Boolean = False

        ' Outer layers never get text from this helper, whatever the other settings are.
        If _CEngineRef.IsInnerLayer(intLayerNum) = True Then
            If _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = True Then

                ' In relevant-only mode, text appears only on layers the engine reports as a
                ' signal layer of this structure.
                If _CEngineRef.LayerIsStructureSignalLayer(intLayerNum, pintStructureIndex) Then
                    blnDrawText = True
                End If

            ElseIf _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = False Then
                ' Otherwise every inner layer gets the text.
                blnDrawText = True
            End If
        End If

        If blnDrawText = True Then
            Dim intSignal2_Broadside As Integer
            Dim sngXPosition As Single

            ' Same broadside value 0 and string source as the surface text, so all layers show the
            ' same impedance string.
            intSignal2_Broadside = 0
            Dim strImpedance_Value_Text As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, intSignal2_Broadside)

            ' The forward, non-reversed generator is used, with the layer number, so the text is
            ' laid out as on the top surface.
            sngXPosition = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                     strImpedance_Value_Text, StructureID, sngStructureLeftExtent_X, intLayerNum)

            Dim strArrowVal As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngXPosition, ppntSignalPadPosition.Y), strArrowVal, StructureID, sngStructureLeftExtent_X, intLayerNum)
        End If
    End Sub

End Class
