' Lays out one three-pin differential coplanar strip test structure on a single stackup layer. It
' places near and far signal pad pairs with a ground pad beside each pair, and adds anti-pads on
' plane layers. It also adds drill holes on the first layer, jogged parallel traces between the
' pads, and coplanar ground strips with their holes and pads on the structure's signal layer.
' Positions come from the probe differential footprint, scaled by the unit factor, plus the
' structure's W1, D1, S1 and G1 values. The class-level right and last-Y extents are updated at
' the end, and impedance text is drawn when surface text is enabled.
Option Explicit On

Imports System.Drawing
Imports CouponEngine.CCouponEngine
Imports StringTools

Partial Public NotInheritable Class CStyleEngine_Style_01M

#Region "Generate"

    '******************************************************************************
    'Procedure:  Generate_DifferentialCoplanarStripsStructure_3_Pin
    'Purpose:    This Sub takes the data from the Electrical Optimizer and physical stackup
    '            and generates the data to make a transmission line pattern.  It adds pads
    '            to the pad array and vertexes/segments to the trace array.
    '******************************************************************************
    Private Sub Generate_DifferentialCoplanarStripsStructure_3_Pin(pintSignalID As Integer,
                                                           pintGroundID As Integer,
                                                           pintStructureIndex As Integer,
                                                           pLayer As StackLayerData.CLayer,
                                                           ppntSignalPadPosition As PointF)


        ' Several of these locals are assigned below but never read again. Only the values that
        ' feed pads, traces, holes, extents and text affect the output.
        Dim sngPad_CenterToCenter As Single
        Dim sngHalfStructure_S1 As Single
        Dim sngStructure_S1 As Single
        Dim sngStructure_D1 As Single
        Dim sngStructure_W1 As Single
        Dim sngStructure_D2 As Single
        Dim intID As Integer                   'Structure ID number
        Dim intTraceStructureID As Integer
        Dim sngUnitsFactor As Single
        Dim sngStructure_G1 As Single
        Dim sngStructureCenterY As Single
        Dim pntSignalPadOffset_S1 As PointF
        Dim pntSignalPadOffset_S2 As PointF
        Dim pntGroundPadOffset As PointF
        Dim structHoleLayerData As MConstants_MISC.structHOLELAYER_DATA
        Dim sngLength_S1 As Single
        Dim sngHalfLength_S1 As Single
        Dim pntTracePosition_S1 As PointF
        Dim pntTracePosition_S2 As PointF
        Dim sngStartX As Single
        Dim sngTraceCentreSpacing As Single               'W1 + S1
        Dim sngStructure_TopPad_G1Offset As Single
        Dim sngStructureLeftExtent_X As Single
        Dim pntStartTraceEndPosition_Vertex_S1_Inside As PointF
        Dim pntStartTraceEndPosition_Vertex_S1 As PointF
        Dim pntStartTraceEndPosition_S1_Inside As PointF
        Dim pntSignalPadPosition_S1 As PointF
        Dim pntEndTraceEndPosition_Vertex_S1_Inside As PointF
        Dim pntSignalPadPosition_S2 As PointF

        Dim pntStartTraceEndPosition_Vertex_S2_Inside As PointF
        Dim pntStartTraceEndPosition_Vertex_S2 As PointF
        Dim pntStartTraceEndPosition_S2_Inside As PointF
        Dim pntEndTraceEndPosition_Vertex_S2_Inside As PointF

        Dim sngTraceY_S1 As Single
        Dim sngJogLength As Single
        Dim sngTraceY_S2 As Single

        Dim pntActualCenterPosition_S1 As PointF
        Dim pntActualCenterPosition_S2 As PointF

        Dim pntGroundPadPosition_Near As PointF

        Dim pntGroundPadPosition_Far As PointF
        Dim pntFarSignalPadPosition_S1 As PointF
        Dim pntFarSignalPadPosition_S2 As PointF

        Dim eCurrentLayerType As StackLayerData.CConstants.eLAYERTYPE
        Dim intLayerNumber As Integer
        Dim intFirstLayerNumber As Integer

        Dim pptCoplanarGroundPad_Arrow1_BottomTrace_S1 As PointF
        Dim pptCoplanarGroundPad_Arrow2_BottomTrace_S1 As PointF
        Dim pptCoplanarGroundPad_Arrow1_BottomTrace_S2 As PointF
        Dim pptCoplanarGroundPad_Arrow2_BottomTrace_S2 As PointF

        Dim pptCoplanarGroundPad_HoleLocation1_S1 As PointF
        Dim pptCoplanarGroundPad_HoleLocation2_S1 As PointF

        Dim pptCoplanarGroundPad_HoleLocation1_S2 As PointF
        Dim pptCoplanarGroundPad_HoleLocation2_S2 As PointF
        Dim sngSecondStructureTraceWidthMaxSize As Single
        '**********************************************************************

        sngStructureLeftExtent_X = 0


        ' W1, D1 and S1 come from the entry at pintStructureIndex, which must be a valid index
        ' into StructuresUsedList. These dimensions are used as stored. Only the probe footprint
        ' positions below are multiplied by the units factor.
        sngStructure_W1 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                          (pintStructureIndex).Structure_W1
        sngStructure_D1 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                          (pintStructureIndex).Structure_D1
        sngStructure_S1 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                          (pintStructureIndex).Structure_S1

        ' The factor scales every probe footprint coordinate read in this routine, so footprint
        ' geometry and structure dimensions end up in the same units.
        sngUnitsFactor = _CEngineRef.GetCurrentUnitsConversionFactor()

        sngStructure_G1 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                        (pintStructureIndex).Structure_G1

        sngHalfStructure_S1 = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor / 2

        ' ppntSignalPadPosition is a ByVal structure, so this shift changes only the local copy.
        ' Example: footprint entry 2 Y of -0.05 with factor 1 moves the pads up 0.05. The near
        ' ground pad then gets Y = shifted Y + (-0.05), which is the caller's original Y.
        ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + _
                Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)

        ' The drill span is fetched once and reused for every via and coplanar ground hole this
        ' routine adds.
        structHoleLayerData = Get_DrillHole_StartEnd_Layer()

        ' Only the ground offset built from entry 2 is used later. It places both ground pads.
        ' Entries 0 and 1 set the signal pad pitch through their Y values.
        pntSignalPadOffset_S1 = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitsFactor,
                                           CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsFactor)

        pntSignalPadOffset_S2 = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsFactor,
                                           CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor)
        pntGroundPadOffset = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsFactor,
                                           CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)

        sngLength_S1 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                       (pintStructureIndex).Structure_S1
        sngHalfLength_S1 = sngLength_S1 / 2.0F
        sngStructure_D2 = CEngineRef.ImpStructuresRef.StructuresUsedList _
                  (pintStructureIndex).Structure_D1
        sngSecondStructureTraceWidthMaxSize = CEngineRef.ImpStructuresRef.StructuresUsedList _
                  (pintStructureIndex).Structure_W1

        ' The pitch between the two signal pads is the Y difference of footprint entries 1 and 0.
        ' Example: Y values 0.00 and 0.04 give 0.04, so the S2 pads sit 0.04 above the S1 pads. If
        ' entry 1 is lower than entry 0, the pitch is negative and S2 ends up below S1.
        sngPad_CenterToCenter = ((CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor) -
                 (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsFactor))

        ' Hole placement compares against LayersList(0), so the stackup list must not be empty.
        ' Top text below uses StackupRef.FirstLayerNumber() instead.
        eCurrentLayerType = pLayer.LayerType
        intLayerNumber = pLayer.LayerNumber
        intFirstLayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' On the structure's first signal layer, pads use the plain structure ID. On any other
        ' layer they get -1000 minus that ID; for example, ID 7 becomes -1007. The trace calls
        ' further down use the plain ID regardless.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        'Generate Trace
        sngStructure_TopPad_G1Offset = ppntSignalPadPosition.Y

        'Moves Trace to middle of G1 spacing. This matches the way we process the signal pads, which count to
        'center of gaps. In this case vertically, not horizontally
        sngStructureCenterY = sngStructure_TopPad_G1Offset + (sngPad_CenterToCenter / 2.0F)


        'Centre spacing of the two traces
        sngTraceCentreSpacing = (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 +
                          CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1)

        'Define ground pad position
        pntGroundPadPosition_Near = New PointF(ppntSignalPadPosition.X +
                                         pntGroundPadOffset.X,
                                         ppntSignalPadPosition.Y +
                                         pntGroundPadOffset.Y)

        ' The near S1 pad sits at the shifted input position. Its through-hole, its anti-pad and
        ' the start of the S1 trace all share this point.
        pntSignalPadPosition_S1 = New PointF(ppntSignalPadPosition.X,
                                         ppntSignalPadPosition.Y)

        ' The near S2 pad is one pitch from S1 in Y at the same X, so the pair straddles
        ' sngStructureCenterY.
        pntSignalPadPosition_S2 = New PointF(ppntSignalPadPosition.X,
                                       ppntSignalPadPosition.Y +
                                       sngPad_CenterToCenter)

        ' The left edge of the structure is the near ground pad's left side, i.e. its centre minus
        ' half the square ground pad size. It is passed to the text generators as the left limit.
        sngStructureLeftExtent_X = pntGroundPadPosition_Near.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2.0F

        '*******************************************************************************
        'Generate ground pad down at top of breakout area
        '*******************************************************************************

        If eCurrentLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
                eCurrentLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso
                CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True Then

            'If layer is gnd or power then add anti-pads and pad
            'Bottom Structure (Lower Structure)
            'Note that these antipads also apply to other layers besides power or gnd because for Mixed type layers
            'these anti-pads also apply to reference plane layers

            CEngineRef.Add_AntiPad(pntSignalPadPosition_S1, MConstants_MISC.eSHAPE.ROUND, pintSignalID,
                    ((CEngineRef.STYLE1M_Signal_Pad_Size + _
                    CEngineRef.STYLE1M_Anti_Pad_Addition_Size)), intLayerNumber)

            'Top Structure (Upper Structure)
            CEngineRef.Add_AntiPad(pntSignalPadPosition_S2, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 2,
                    ((CEngineRef.STYLE1M_Signal_Pad_Size + _
                    CEngineRef.STYLE1M_Anti_Pad_Addition_Size)), intLayerNumber)

        End If

        'Add Ground pad
        Dim PadGroundA As New CCouponPad_Ground(pintGroundID,
                                    pntGroundPadPosition_Near,
                                    MConstants_MISC.eSHAPE.SQUARE,
                                    MConstants_MISC.ePADTYPE.GROUND,
                                    New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size),
                                    intLayerNumber)

        ' Ground pads take pintGroundID (near) and pintGroundID + 1 (far). Signal pads use
        ' pintSignalID and +2 for the near S1 and S2 pads, and +1 and +3 for the far pads. The
        ' anti-pads reuse the same numbering.
        CEngineRef.AddPad_Ground(PadGroundA)

        'Add Signal pad
        'Bottom Structure Pad
        CEngineRef.AddPad_Signal(intID, pintSignalID, pntSignalPadPosition_S1,
                                            MConstants_MISC.eSHAPE.ROUND, _
                                            CEngineRef.STYLE1M_Signal_Pad_Size, _
                                            intLayerNumber)
        'Top Structure Pad
        CEngineRef.AddPad_Signal(intID, pintSignalID + 2, pntSignalPadPosition_S2,
                                        MConstants_MISC.eSHAPE.ROUND, _
                                        CEngineRef.STYLE1M_Signal_Pad_Size, _
                                        intLayerNumber)

        'If layer is the First layer then add holes
        If intLayerNumber = intFirstLayerNumber Then

            'Ground Hole
            CEngineRef.AddHole(pntGroundPadPosition_Near,
             CEngineRef.STYLE1M_Via_Hole_Size,
             structHoleLayerData.StartLayer,
             structHoleLayerData.EndLayer,
             MConstants_MISC.eHOLE_TYPE.NORMAL)
            'Signal Holes
            CEngineRef.AddHole(pntSignalPadPosition_S1,
            CEngineRef.STYLE1M_Via_Hole_Size,
            structHoleLayerData.StartLayer,
            structHoleLayerData.EndLayer,
            MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' These three holes are added only when pLayer is the first layer of the stackup list.
            ' On every other layer, only pads, anti-pads and traces come from this routine, and
            ' each hole spans the start-to-end layers fetched above.
            CEngineRef.AddHole(pntSignalPadPosition_S2,
            CEngineRef.STYLE1M_Via_Hole_Size,
            structHoleLayerData.StartLayer,
            structHoleLayerData.EndLayer,
            MConstants_MISC.eHOLE_TYPE.NORMAL)


        End If


        '******************
        'Generate Trace
        '******************

        'Moves Trace to middle of G1 spacing. This matches the way we process the signal pads, which count to
        'center of gaps. In this case vertically, not horizontally
        sngTraceY_S1 = sngStructureCenterY - sngTraceCentreSpacing / 2.0F
        ' The two trace centerlines sit W1 + S1 apart, symmetric about the centre Y, the midpoint
        ' between the two near pads. This leaves exactly S1 of clear gap between the traces.
        ' Example: W1 0.005 and S1 0.006 put the centerlines 0.011 apart with 0.006 between the
        ' copper edges.
        sngTraceY_S2 = sngStructureCenterY + sngTraceCentreSpacing / 2.0F
        ' The Y drop from the near pad to the S1 trace row is reused as the X run, so the jog
        ' leaves the pad at 45 degrees. Example: pitch 0.040, W1 + S1 0.011 gives the centre Y = pad
        ' Y + 0.020, row Y = pad Y + 0.0145, offset 0.0145. If W1 + S1 exceeds the pad pitch the
        ' offset goes negative and the jog runs back in X.
        sngJogLength = sngTraceY_S1 - ppntSignalPadPosition.Y
        ' The first bend vertex is one jog length right of the pad and one jog length toward the
        ' centre in Y. The entry segment therefore runs diagonally from the pad centre to the
        ' trace row.
        sngStartX = ppntSignalPadPosition.X + sngJogLength

        'Give trace vertices for S1 structure a new alias
        pntStartTraceEndPosition_S1_Inside = pntSignalPadPosition_S1
        ' The entry segment's end vertex and the start of the long middle segment are the same
        ' point, so the two segments join without a gap.
        pntStartTraceEndPosition_Vertex_S1_Inside = New PointF(sngStartX, sngTraceY_S1)
        pntTracePosition_S1 = New PointF(pntStartTraceEndPosition_Vertex_S1_Inside.X,
                                         pntStartTraceEndPosition_Vertex_S1_Inside.Y)

        ' The middle segment stops one jog length short of pad X + TraceLength. The exit jog then
        ' adds that length back, so the far pad lands exactly TraceLength from the near pad.
        ' Example: TraceLength 1.0 and jog 0.0145 give a middle run from X + 0.0145 to X + 0.9855
        ' and a far pad at X + 1.0.
        pntActualCenterPosition_S1 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength,
                                         sngTraceY_S1)
        pntEndTraceEndPosition_Vertex_S1_Inside = New PointF(pntActualCenterPosition_S1.X,
                                                             pntActualCenterPosition_S1.Y)

        ' The exit jog mirrors the entry jog and returns to the shifted S1 pad Y, so near and far
        ' S1 pads share one row.
        pntStartTraceEndPosition_Vertex_S1 = New PointF(pntEndTraceEndPosition_Vertex_S1_Inside.X +
                                                        sngJogLength,
                                                        ppntSignalPadPosition.Y)

        'Give trace vertices for S2 structure a new alias
        pntStartTraceEndPosition_S2_Inside = pntSignalPadPosition_S2
        ' S2 reuses the S1 offset. Pads and trace rows are both symmetric about the centre Y, so
        ' the drop from the upper pad to the S2 row equals the same offset and this jog is also 45
        ' degrees.
        pntStartTraceEndPosition_Vertex_S2_Inside = New PointF(sngStartX, sngTraceY_S2)
        pntTracePosition_S2 = New PointF(pntStartTraceEndPosition_Vertex_S2_Inside.X,
                                         pntStartTraceEndPosition_Vertex_S2_Inside.Y)

        ' S2 uses the same middle-segment end X as S1, so both traces have identical lengths and
        ' bend points.
        pntActualCenterPosition_S2 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength,
                                 sngTraceY_S2)
        pntEndTraceEndPosition_Vertex_S2_Inside = New PointF(pntActualCenterPosition_S2.X,
                                                             pntActualCenterPosition_S2.Y)

        ' The far S2 vertex returns to one pitch above the shifted pad Y, matching the near S2 pad
        ' row.
        pntStartTraceEndPosition_Vertex_S2 = New PointF(pntEndTraceEndPosition_Vertex_S2_Inside.X +
                                                sngJogLength,
                                                ppntSignalPadPosition.Y +
                                                sngPad_CenterToCenter)

        ' Trace segments are added only on a layer that LayerIsStructureSignalLayer reports for
        ' this structure, and only if its type is SIGNAL or MIXED. A PLANE layer that happens to
        ' match gets none.
        Select Case (CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex))

            Case True
                Select Case (eCurrentLayerType)
                    Case StackLayerData.CConstants.eLAYERTYPE.SIGNAL,
                 StackLayerData.CConstants.eLAYERTYPE.MIXED

                        ' The traces always carry the plain structure ID, even on a signal layer
                        ' where the pads received the negative ID.
                        intTraceStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                        'Add traces for three vertices
                        'S1
                        CEngineRef.AddTrace(intTraceStructureID, pntStartTraceEndPosition_S1_Inside,
                            pntStartTraceEndPosition_Vertex_S1_Inside,
                            CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                            intLayerNumber,
                             MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                        ' This is the long straight run at the S1 trace row. It starts where the
                        ' entry jog ended, with width W1 like the two jog segments.
                        CEngineRef.AddTrace(intTraceStructureID, pntTracePosition_S1,
                                    pntActualCenterPosition_S1,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                    intLayerNumber,
                                     MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                        ' The exit jog runs from the end of the middle run down to the far S1 pad
                        ' centre.
                        CEngineRef.AddTrace(intTraceStructureID, pntEndTraceEndPosition_Vertex_S1_Inside,
                            pntStartTraceEndPosition_Vertex_S1,
                            CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                            intLayerNumber,
                             MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                        'S2
                        CEngineRef.AddTrace(intTraceStructureID, pntStartTraceEndPosition_S2_Inside,
                        pntStartTraceEndPosition_Vertex_S2_Inside,
                        CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                        intLayerNumber,
                         MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                        ' This is the S2 middle run, one trace centre spacing (W1 + S1) from the
                        ' S1 row.
                        CEngineRef.AddTrace(intTraceStructureID, pntTracePosition_S2,
                                    pntActualCenterPosition_S2,
                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                    intLayerNumber,
                                     MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                        ' The S2 exit jog ends at the far S2 pad centre.
                        CEngineRef.AddTrace(intTraceStructureID, pntEndTraceEndPosition_Vertex_S2_Inside,
                            pntStartTraceEndPosition_Vertex_S2,
                            CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                            intLayerNumber,
                             MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


                End Select
        End Select

        'Account for pin adjust. BGA type structures can have pin adjust because of their coplanar pads
        pntGroundPadPosition_Far = New PointF(pntStartTraceEndPosition_Vertex_S1.X + Math.Abs(pntGroundPadOffset.X),
                                                            ppntSignalPadPosition.Y + pntGroundPadOffset.Y)

        'Give trace vertices for S3 structure a new alias
        pntFarSignalPadPosition_S1 = New PointF(pntStartTraceEndPosition_Vertex_S1.X,
                                                             pntStartTraceEndPosition_Vertex_S1.Y)
        ' The far signal pads are placed exactly on the final trace vertices, so each trace ends
        ' at a pad centre.
        pntFarSignalPadPosition_S2 = New PointF(pntStartTraceEndPosition_Vertex_S2.X,
                                                      pntStartTraceEndPosition_Vertex_S2.Y)

        ' AndAlso binds tighter than OrElse here, so a PLANE layer always gets the far anti-pads.
        ' A MIXED layer gets them only when LayerIsStructureRefPlane is true, the same rule as the
        ' near anti-pads.
        If eCurrentLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
                eCurrentLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso
                CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True Then

            'If layer is gnd or power then add anti-pads and pad
            'Bottom Structure (Lower Structure)
            'Note that these antipads also apply to other layers besides power or gnd because for Mixed type layers
            'these anti-pads also apply to reference plane layers

            CEngineRef.Add_AntiPad(pntFarSignalPadPosition_S1, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1,
                    ((CEngineRef.STYLE1M_Signal_Pad_Size + _
                    CEngineRef.STYLE1M_Anti_Pad_Addition_Size)), intLayerNumber)

            'Top Structure (Upper Structure)
            CEngineRef.Add_AntiPad(pntFarSignalPadPosition_S2, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 3,
                    ((CEngineRef.STYLE1M_Signal_Pad_Size + _
                    CEngineRef.STYLE1M_Anti_Pad_Addition_Size)), intLayerNumber)

        End If

        '*******************************************************************************
        'Generate ground pad down at bottom of breakout area
        '*******************************************************************************

        Dim PadGroundB As New CCouponPad_Ground(pintGroundID + 1,
                                    pntGroundPadPosition_Far,
                                    MConstants_MISC.eSHAPE.SQUARE,
                                    MConstants_MISC.ePADTYPE.GROUND,
                                    New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size),
                                    intLayerNumber)

        ' The far ground pad is the absolute ground X offset to the right of the far S1 pad. It
        ' lands on the outer side even when the near ground pad sits left of its pads because of a
        ' negative offset. Its Y equals the near ground pad's Y.
        CEngineRef.AddPad_Ground(PadGroundB)

        'Bottom Structure Pad
        CEngineRef.AddPad_Signal(intID, pintSignalID + 1, pntFarSignalPadPosition_S1,
                                            MConstants_MISC.eSHAPE.ROUND, _
                                            CEngineRef.STYLE1M_Signal_Pad_Size, _
                                            intLayerNumber)
        'Top Structure Pad
        CEngineRef.AddPad_Signal(intID, pintSignalID + 3, pntFarSignalPadPosition_S2,
                                        MConstants_MISC.eSHAPE.ROUND, _
                                        CEngineRef.STYLE1M_Signal_Pad_Size, _
                                        intLayerNumber)

        'If layer is the First layer then add holes
        If intLayerNumber = intFirstLayerNumber Then

            ' Far ground and signal holes follow the same first-layer rule as the near holes,
            ' using the same via size and drill span.
            CEngineRef.AddHole(pntGroundPadPosition_Far,
             CEngineRef.STYLE1M_Via_Hole_Size,
             structHoleLayerData.StartLayer,
             structHoleLayerData.EndLayer,
             MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' The far S1 hole is drilled at the end of the S1 trace.
            CEngineRef.AddHole(pntFarSignalPadPosition_S1,
            CEngineRef.STYLE1M_Via_Hole_Size,
            structHoleLayerData.StartLayer,
            structHoleLayerData.EndLayer,
            MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' The far S2 hole is drilled at the end of the S2 trace.
            CEngineRef.AddHole(pntFarSignalPadPosition_S2,
            CEngineRef.STYLE1M_Via_Hole_Size,
            structHoleLayerData.StartLayer,
            structHoleLayerData.EndLayer,
            MConstants_MISC.eHOLE_TYPE.NORMAL)

        End If

        ' This test decides whether a coplanar ground hole fits inside a strip of width G1.
        ' Example: a hole size of 0.010 gives a limit of 0.015. A G1 of 0.012 takes this branch,
        ' which moves the holes out of the strip and adds pads and rounded links. A G1 of 0.020
        ' takes the Else branch.
        If sngStructure_G1 < CEngineRef.STYLE1M_CoplanarGroundHoleSize * 1.5 Then

            ' Despite the _S1 suffix, this strip is built from the S2 trace row. Its centreline
            ' sits W1/2 + D1 + G1/2 beyond that trace, leaving a clear gap of D1 between copper
            ' edges. Example: W1 0.005, D1 0.004, G1 0.012 give 0.0125. The strip starts half a
            ' signal pad plus two coplanar pad sizes right of the first bend.
            pptCoplanarGroundPad_Arrow1_BottomTrace_S1 = New PointF(pntTracePosition_S2.X +
                                                   (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                                   CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                                   pntTracePosition_S2.Y +
                                                   sngStructure_W1 / 2.0F + sngStructure_D1 + sngStructure_G1 / 2.0F)

            ' The strip end is inset by the same amount left of the end of the S2 middle run, so
            ' the strip is centred along the straight part of the trace.
            pptCoplanarGroundPad_Arrow2_BottomTrace_S1 = New PointF(pntActualCenterPosition_S2.X -
                                                   (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                                   CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                                   pntActualCenterPosition_S2.Y +
                                                   sngStructure_W1 / 2.0F + sngStructure_D1 + sngStructure_G1 / 2.0F)

            ' The _S2 strip mirrors the first one on the other side of the S1 trace row, by
            ' subtracting the same offset.
            pptCoplanarGroundPad_Arrow1_BottomTrace_S2 = New PointF(pntTracePosition_S1.X +
                                           (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                           pntTracePosition_S1.Y -
                                           sngStructure_W1 / 2.0F - sngStructure_D1 - sngStructure_G1 / 2.0F)

            pptCoplanarGroundPad_Arrow2_BottomTrace_S2 = New PointF(pntActualCenterPosition_S1.X -
                                           (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                           pntActualCenterPosition_S1.Y -
                                           sngStructure_W1 / 2.0F - sngStructure_D1 - sngStructure_G1 / 2.0F)

            'Top structure
            pptCoplanarGroundPad_HoleLocation1_S1 = New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S1.X -
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                               pptCoplanarGroundPad_Arrow1_BottomTrace_S1.Y +
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize)
            ' In the narrow case, each hole moves one coplanar pad size outward from the strip end
            ' in both X and Y. Hole 1 goes left and away from the trace, hole 2 goes right and
            ' away.
            pptCoplanarGroundPad_HoleLocation2_S1 = New PointF(pptCoplanarGroundPad_Arrow2_BottomTrace_S1.X +
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                               pptCoplanarGroundPad_Arrow2_BottomTrace_S1.Y +
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize)

            'Now define the same group of pads for the 2nd structure
            pptCoplanarGroundPad_HoleLocation1_S2 = New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S2.X -
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                               pptCoplanarGroundPad_Arrow1_BottomTrace_S2.Y -
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize)

            ' For the strip beside the S1 trace, "away from the trace" means decreasing Y, so both
            ' offsets subtract in Y.
            pptCoplanarGroundPad_HoleLocation2_S2 = New PointF(pptCoplanarGroundPad_Arrow2_BottomTrace_S2.X +
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                               pptCoplanarGroundPad_Arrow2_BottomTrace_S2.Y -
                                                               CEngineRef.STYLE1M_CoplanarGroundPadSize)
        Else

            ' The strip geometry in this branch is identical to the narrow branch. Only the hole
            ' placement that follows differs.
            pptCoplanarGroundPad_Arrow1_BottomTrace_S1 = New PointF(pntTracePosition_S2.X +
                                                   (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                                   CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                                   pntTracePosition_S2.Y +
                                                   sngStructure_W1 / 2.0F + sngStructure_D1 + sngStructure_G1 / 2.0F)

            pptCoplanarGroundPad_Arrow2_BottomTrace_S1 = New PointF(pntActualCenterPosition_S2.X -
                                                   (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                                   CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                                   pntActualCenterPosition_S2.Y +
                                                   sngStructure_W1 / 2.0F + sngStructure_D1 + sngStructure_G1 / 2.0F)

            pptCoplanarGroundPad_Arrow1_BottomTrace_S2 = New PointF(pntTracePosition_S1.X +
                                           (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                           pntTracePosition_S1.Y - sngStructure_W1 / 2.0F -
                                           sngStructure_D1 - sngStructure_G1 / 2.0F)

            pptCoplanarGroundPad_Arrow2_BottomTrace_S2 = New PointF(pntActualCenterPosition_S1.X -
                                           (CEngineRef.STYLE1M_Signal_Pad_Size / 2.0F +
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize * 2.0F),
                                           pntActualCenterPosition_S1.Y -
                                           sngStructure_W1 / 2.0F - sngStructure_D1 - sngStructure_G1 / 2.0F)


            'Do not adjust the y value for the holes because this is the widest trace
            pptCoplanarGroundPad_HoleLocation1_S1 = New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S1.X,
                                                               pptCoplanarGroundPad_Arrow1_BottomTrace_S1.Y)
            ' With a wide enough strip, the holes sit directly on the strip endpoints, so no
            ' separate pad or link is needed.
            pptCoplanarGroundPad_HoleLocation2_S1 = New PointF(pptCoplanarGroundPad_Arrow2_BottomTrace_S1.X,
                                                               pptCoplanarGroundPad_Arrow2_BottomTrace_S1.Y)

            'Now define the same group of pads for the 2nd structure

            pptCoplanarGroundPad_HoleLocation1_S2 = New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S2.X,
                                                               pptCoplanarGroundPad_Arrow1_BottomTrace_S2.Y)

            ' All four hole points now exist in both branches. They are reused below for holes
            ' and, on non-structure signal layers, for coplanar ground pads.
            pptCoplanarGroundPad_HoleLocation2_S2 = New PointF(pptCoplanarGroundPad_Arrow2_BottomTrace_S2.X,
                                                               pptCoplanarGroundPad_Arrow2_BottomTrace_S2.Y)
        End If

        'Now Make structure trace
        Select Case (CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex))
            ' Strips, their holes and any links are added only on this structure's signal layer,
            ' and only if its type is SIGNAL or MIXED, the same gate as the pad traces.
            Case True
                Select Case (eCurrentLayerType)
                    Case StackLayerData.CConstants.eLAYERTYPE.SIGNAL,
                     StackLayerData.CConstants.eLAYERTYPE.MIXED

                        ' The ground strips use intID rather than the plain trace ID, with width
                        ' G1 and squared ends.
                        CEngineRef.AddTrace(intID, pptCoplanarGroundPad_Arrow1_BottomTrace_S1,
                                           pptCoplanarGroundPad_Arrow2_BottomTrace_S1,
                                           sngStructure_G1,
                                           intLayerNumber, _
                                           MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                        CEngineRef.AddTrace(intID, pptCoplanarGroundPad_Arrow1_BottomTrace_S2,
                                           pptCoplanarGroundPad_Arrow2_BottomTrace_S2,
                                           sngStructure_G1,
                                           intLayerNumber, _
                                           MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                        'Add G1 ground pads here
                        'Structure 1
                        CEngineRef.AddHole(pptCoplanarGroundPad_HoleLocation1_S1,
                            CEngineRef.STYLE1M_CoplanarGroundHoleSize,
                            structHoleLayerData.StartLayer,
                            structHoleLayerData.EndLayer,
                            MConstants_MISC.eHOLE_TYPE.NORMAL)

                        ' Unlike the pad vias, these coplanar holes are not limited to the first
                        ' layer. They are added every time this branch runs, with the same drill
                        ' span as the vias.
                        CEngineRef.AddHole(pptCoplanarGroundPad_HoleLocation2_S1,
                            CEngineRef.STYLE1M_CoplanarGroundHoleSize,
                            structHoleLayerData.StartLayer,
                            structHoleLayerData.EndLayer,
                            MConstants_MISC.eHOLE_TYPE.NORMAL)

                        'Structure 2
                        CEngineRef.AddHole(pptCoplanarGroundPad_HoleLocation1_S2,
                            CEngineRef.STYLE1M_CoplanarGroundHoleSize,
                            structHoleLayerData.StartLayer,
                            structHoleLayerData.EndLayer,
                            MConstants_MISC.eHOLE_TYPE.NORMAL)

                        ' This completes the four coplanar holes, two at each end of the two
                        ' strips.
                        CEngineRef.AddHole(pptCoplanarGroundPad_HoleLocation2_S2,
                            CEngineRef.STYLE1M_CoplanarGroundHoleSize,
                            structHoleLayerData.StartLayer,
                            structHoleLayerData.EndLayer,
                            MConstants_MISC.eHOLE_TYPE.NORMAL)

                        ' The narrow-strip test is repeated because the holes were moved off the
                        ' strip. Pads and links are needed only in that case.
                        If sngStructure_G1 < CEngineRef.STYLE1M_CoplanarGroundHoleSize * 1.5 Then

                            ' A coplanar ground pad is placed at each moved hole, four in all,
                            ' using intID and the coplanar pad size.
                            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation1_S1,
                                                            CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                            intLayerNumber)

                            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation2_S1,
                                                            CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                            intLayerNumber)

                            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation1_S2,
                                                            CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                            intLayerNumber)

                            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation2_S2,
                                                            CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                                            intLayerNumber)

                            ' This link starts half a strip width left of the strip's start, on
                            ' its centreline, and runs to the offset hole. It joins the strip to
                            ' the pad diagonally.
                            Dim pntTopTrace1_S1 As New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S1.X -
                                                             sngStructure_G1 / 2.0F,
                                                             pptCoplanarGroundPad_Arrow1_BottomTrace_S1.Y)

                            Dim pntTopTraceCenter1_S1 As PointF = pptCoplanarGroundPad_HoleLocation1_S1

                            ' This link starts half a strip width right of the strip's end and
                            ' runs to the second offset hole.
                            Dim pntTopTrace2_S1 As New PointF((pptCoplanarGroundPad_Arrow2_BottomTrace_S1.X +
                                                             sngStructure_G1 / 2.0F),
                                                             pptCoplanarGroundPad_Arrow2_BottomTrace_S1.Y)

                            Dim pntTopTraceCenter2_S1 As PointF = pptCoplanarGroundPad_HoleLocation2_S1
                            'Lower
                            Dim pntTopTrace1_S2 As New PointF(pptCoplanarGroundPad_Arrow1_BottomTrace_S2.X -
                                                              sngStructure_G1 / 2.0F,
                                                              pptCoplanarGroundPad_Arrow1_BottomTrace_S2.Y)

                            Dim pntTopTraceCenter1_S2 As PointF = pptCoplanarGroundPad_HoleLocation1_S2

                            Dim pntTopTrace2_S2 As New PointF((pptCoplanarGroundPad_Arrow2_BottomTrace_S2.X +
                                                             sngStructure_G1 / 2.0F),
                                                             pptCoplanarGroundPad_Arrow2_BottomTrace_S2.Y)

                            Dim pntTopTraceCenter2_S2 As PointF = pptCoplanarGroundPad_HoleLocation2_S2


                            ' The links have width G1 and rounded ends, so they merge with the
                            ' squared strip and the round pad.
                            CEngineRef.AddTrace(intID, pntTopTrace1_S1, pntTopTraceCenter1_S1, sngStructure_G1,
                                       intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)

                            CEngineRef.AddTrace(intID, pntTopTrace2_S1, pntTopTraceCenter2_S1, sngStructure_G1,
                                       intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)

                            'Lower
                            CEngineRef.AddTrace(intID, pntTopTrace1_S2, pntTopTraceCenter1_S2,
                                       sngStructure_G1,
                                       intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)

                            ' This is the last of the four links, for the strip beside the S1
                            ' trace, at its far end.
                            CEngineRef.AddTrace(intID, pntTopTrace2_S2, pntTopTraceCenter2_S2,
                                       sngStructure_G1,
                                       intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)


                        End If
                End Select
        End Select

        'Update 2-7-07.  For vias feeding into the breakout area we still need to create the ground pads and holes
        'because there are no G1 ground pads (no room on top or bottom coplanar pads row).
        'So on signal layers we need to create them here. Note that on layers other than signal layers g1s
        'are created in the ReferencePlane anti-pad generate code.
        If CEngineRef.ImpStructuresRef.StructuresUsedList _
            (pintStructureIndex).SignalLayer1 = intLayerNumber Then
            ' On the structure's first signal layer, the jump skips only the extra coplanar ground
            ' pads. The extent update and the text steps after the label still run.
            GoTo CheckForTopTextGeneration
        End If

        ' Extra coplanar ground pads go on any signal layer. On a MIXED layer, they are added only
        ' when that layer is neither this structure's signal layer nor its reference plane.
        If _CEngineRef.IsSignalLayer(intLayerNumber) = True OrElse
           (CEngineRef.IsMixedlayer(intLayerNumber) = True AndAlso
                CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = False AndAlso
                CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = False) Then

            'Structure 1
            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation1_S1,
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                           intLayerNumber)
            ' These pads sit on the hole points computed above, so they line up with the coplanar
            ' holes.
            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation2_S1,
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                           intLayerNumber)

            'Structure 2
            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation1_S2,
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                           intLayerNumber)
            ' This is the fourth pad, at the second hole beside the S1 trace.
            CEngineRef.AddPad_CoplanarGroundPad(intID, pptCoplanarGroundPad_HoleLocation2_S2,
                                           CEngineRef.STYLE1M_CoplanarGroundPadSize,
                                           intLayerNumber)

        End If

' Every path through the routine reaches this label.
CheckForTopTextGeneration:

        ' _sngStructuresRightExtent keeps the largest ground pad X seen across calls. Both ground
        ' pads are checked, and the far pad is normally the larger.
        If pntGroundPadPosition_Near.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntGroundPadPosition_Near.X
        If pntGroundPadPosition_Far.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntGroundPadPosition_Far.X

        ' Top text is drawn only when the upper-surface text switch is on and the layer is the
        ' stackup's first layer number.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber() Then

            Dim strImpedanceText As String
            ' The impedance string is always built for the structure's SignalLayer1, whatever
            ' layer is currently being drawn.
            strImpedanceText = GenerateImpedanceString(pintStructureIndex,
                                           CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)

            Dim sngTextRightExtent As Single

            ' The text starts at the shifted signal pad position. The call returns the right edge
            ' of the text, which then positions the arrow.
            sngTextRightExtent = GenerateGerberStringLines(
                    New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y),
                      strImpedanceText, intID, sngStructureLeftExtent_X, intLayerNumber)

            Dim strArrow As String = "->"
            ' The arrow is drawn at the returned right edge on the same Y, with the same ID and
            ' left limit.
            GenerateGerberStringLines_ArrowSymbol(
                   New PointF(sngTextRightExtent, ppntSignalPadPosition.Y),
                     strArrow, intID, sngStructureLeftExtent_X, intLayerNumber)

        End If

        ' Bottom text uses the stackup's last layer number and the lower-surface switch. It
        ' mirrors the top-text steps.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber() Then
            Dim strImpedanceText As String
            strImpedanceText = GenerateImpedanceString(pintStructureIndex,
                                           CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            Dim sngTextRightExtent As Single
            ' The reversed generator receives no layer number argument, unlike the top-surface
            ' call.
            sngTextRightExtent = GenerateGerberStringLines_Reversed(
                    New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y),
                      strImpedanceText, intID, sngStructureLeftExtent_X)

            Dim strArrow As String = "->"
            ' The arrow on the bottom surface uses the same helper as the top, and does receive
            ' the layer number.
            GenerateGerberStringLines_ArrowSymbol(
                           New PointF(sngTextRightExtent, ppntSignalPadPosition.Y),
                             strArrow, intID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        ' After every call, the class-level last Y extent is the near ground pad's Y, which
        ' already includes the footprint shift made at the start.
        _sngLastStructureYExtent = pntGroundPadPosition_Near.Y

    End Sub

#End Region

End Class
