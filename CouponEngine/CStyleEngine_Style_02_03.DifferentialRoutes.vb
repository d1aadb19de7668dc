' Draws the copper for one differential-pair test structure in three forms: a plain pair on signal
' layers, and coplanar-waveguide pairs on mixed layers processed as planes, routed either toward
' +Y or mirrored toward −Y. Each method reads four pad centres and the structure's W1, S1 (and D1)
' from CEngineRef. It routes the first trace from start pad 1 to end pad 1 as 45-degree escapes,
' vertical runs, cut corners and one long horizontal rail. It then builds the second trace, start
' pad 2 to end pad 2, from corner points saved off the first trace, pushed one rail pitch (S1 +
' W1) and a delta further out. The coplanar forms also cut a clearance under every segment and a
' wide band along the pair's centreline. Each method then records the vertical space used and
' links the label and structure to the four pads' signal IDs.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports ControlledImpedanceStructures

Partial Public NotInheritable Class CStyleEngine_Style_02_03

#Region "Structures - Differential pairs"

    ''' <summary>
    ''' Routes the plain pair toward +Y. It acts only when SignalLayer1 is a signal layer or a mixed
    ''' layer processed as signal; for any other layer it adds no traces, records no space and
    ''' assigns nothing. The ByRef parameters are only read, never assigned. After both traces, it
    ''' passes the second rail's Y, W1 and start pad 1's Y to UpdateVerticalSpaceUsed_DIFF with
    ''' ABOVEGND. It then ties the label ID, and the structure ID with its layer, to the four pads'
    ''' signal IDs.
    ''' </summary>
    Private Sub Add_Structure_Diff_Above(ByRef a_intIDLabelID As Integer, ByRef a_intStartSigPad1Index As Integer, ByRef a_intStartSigPad2Index As Integer, ByRef a_intEndSigPad1Index As Integer, ByRef a_intEndSigPad2Index As Integer, ByRef a_structure As CStructure)

        'Primary Points
        Dim l_pntStartSigPad1_Center As PointF      'Signal Pad 1
        Dim l_pntStartSigPad2_Center As PointF      'Signal Pad n
        Dim l_pntEndSigPad1_Center As PointF        'Signal Pad 1
        Dim l_pntEndSigPad2_Center As PointF        'Signal pad n+1

        ' The four indices must be valid positions in CEngineRef.SignalPadList. Start pad 1 and
        ' end pad 1 carry the first trace; start pad 2 and end pad 2 carry the second.
        l_pntStartSigPad1_Center = CEngineRef.SignalPadList(a_intStartSigPad1Index).PadCenterPoint
        l_pntStartSigPad2_Center = CEngineRef.SignalPadList(a_intStartSigPad2Index).PadCenterPoint
        l_pntEndSigPad1_Center = CEngineRef.SignalPadList(a_intEndSigPad1Index).PadCenterPoint
        l_pntEndSigPad2_Center = CEngineRef.SignalPadList(a_intEndSigPad2Index).PadCenterPoint

        Dim l_lngStructureID As Integer
        Dim l_lngSignalLayer1 As Integer
        Dim l_sngW1 As Single
        Dim l_sngS1 As Single

        ' Structure_ID tags every AddTrace below, so all fourteen segments belong to this one
        ' structure.
        l_lngStructureID = a_structure.Structure_ID
        l_lngSignalLayer1 = a_structure.SignalLayer1
        l_sngW1 = a_structure.Structure_W1
        l_sngS1 = a_structure.Structure_S1

        If CEngineRef.IsSignalLayer(l_lngSignalLayer1) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(l_lngSignalLayer1) Then
            'Process Signal Layer
            Dim l_sngA As Single
            Dim l_sngAddDistance As Single
            ' A is the escape offset: each escape leaves a pad centre on a 45-degree line, moving
            ' A in X and A in Y. CEngineRef derives it from the two start pad centres together
            ' with S1 and W1.
            l_sngA = CEngineRef.GetSquareDistanceFromS1(l_pntStartSigPad1_Center, l_pntStartSigPad2_Center, l_sngS1, l_sngW1)

            ' This is the centre-to-centre pitch between the two horizontal rails, so their copper
            ' edges stay S1 apart. With W1 = 5 and S1 = 4, the second rail lies 9 beyond the
            ' first, leaving 9 − 5 = 4 between edges when both start pads share a Y.
            l_sngAddDistance = l_sngS1 + l_sngW1
            Dim l_sngS2Distance As Single
            ' This is the Y distance from the start pad centre to the first rail, looked up for
            ' start pad 1's signal on this layer. It is kept positive here, so the rail lies on
            ' the +Y side.
            l_sngS2Distance = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, l_lngSignalLayer1, l_sngW1, l_sngS1, 0, 0, 0, a_structure.Structure_MainType) 'This is the price we must pay to y shift the angled escapes above the middle point.

            ' This is the length cut off each rail corner, so the turn between a vertical run and
            ' the rail becomes a diagonal. It is typed Object, and Option Strict Off lets it join
            ' the Single arithmetic below through late binding.
            Dim l_sngAngledTraceDragBackDistance As Object = CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance)

            l_sngS2Distance = l_sngS2Distance
            'Build the structure
            '------------------------------------------------------------------------
            '| _|          S2                              S2              |_       |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '|  _______________________SIGNALPAD______________________________      |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '| _|          S2                              S2              |_       |
            '------------------------------------------------------------------------

            'Connect Signal Pads S1 to S2
            'Connect Traces
            Dim l_pntStartBendingPoint As PointF
            Dim l_pntEndBendingPoint As PointF
            ' The corner points saved in these variables anchor the second trace, so the first
            ' trace must be fully routed before the second one starts.
            Dim l_pntDragBackStartPoint As PointF
            Dim l_pntMoveHorizontalStartBendingPoint As PointF
            Dim l_pntMoveHorizontalEndBendingPoint As PointF
            Dim l_pntDragBackEndPoint As PointF
            Dim l_pntDiffMoveHorizontalStartPoint As PointF

            'Start Point
            l_pntStartBendingPoint = l_pntStartSigPad1_Center

            'Add 1 Signal Escape
            '1 Signal Trace over the middle pad (S2 = 3)

            'Move back Horizontal S1
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA,
                                              l_pntStartSigPad1_Center.Y + l_sngA)
            ' Segment 1 is the 45-degree escape from start pad 1 to (X1 − A, Y1 + A). With the pad
            ' at (100, 50) and A = 6, it ends at (94, 56).
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE Horizontal
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 2 runs straight in Y and stops short of the rail by the drag-back, leaving
            ' room for the cut corner. With S2 = 40 and a drag-back of 3, it stops at Y = 50 + 40
            ' − 3 = 87.
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance - l_sngAngledTraceDragBackDistance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' Far end of the vertical run; the second trace's first vertical run targets this Y
            ' plus the diff delta.
            l_pntDragBackStartPoint = l_pntEndBendingPoint

            'MOVE S1/S2 VERTICAL V to T1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 3 is the cut corner: it moves the drag-back in both X and Y and lands on the
            ' rail at Y1 + S2. With the numbers above, it goes from (94, 87) to (97, 90).
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA + l_sngAngledTraceDragBackDistance,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'GOTO Signal Pad 2
            'T1 - GOTO TO T2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 4 is the horizontal rail at Y1 + S2. It ends the drag-back short of end pad
            ' 1's escape column, endX1 + A.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA - l_sngAngledTraceDragBackDistance,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' Both rail ends are kept. The second rail spans these X values widened by the diff
            ' delta at each end.
            l_pntMoveHorizontalStartBendingPoint = l_pntStartBendingPoint
            l_pntMoveHorizontalEndBendingPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 5 mirrors the cut corner at the far end: it reaches X = endX1 + A while
            ' stepping the drag-back back toward the pad in Y.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance - l_sngAngledTraceDragBackDistance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' Kept so the second trace's far vertical run can end at this Y plus the diff delta.
            l_pntDragBackEndPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 6 runs in Y to the end escape corner (endX1 + A, endY1 + A). The escape is
            ' offset +A in X here, opposite to the −A used at start pad 1.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA, l_pntEndSigPad1_Center.Y + l_sngA)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Segment 7 closes the first trace onto end pad 1's centre.
            l_pntEndBendingPoint = l_pntEndSigPad1_Center
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            'DIFF  NEEDS AN EXTRA SPACE HERE
            Dim l_sngS2DistanceDiff As Single
            ' This delta pushes the second trace's corners beyond the first trace's. It is added
            ' to the saved corner Ys, subtracted from the rail's start X and added to the rail's
            ' end X.
            l_sngS2DistanceDiff = CEngineRef.Get_Diff_Second_Trace_Delta_Point(l_sngS1, l_sngW1, 0)

            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntStartSigPad2_Center
            ' The second trace leaves start pad 2 toward (X2 + A, Y2 + A), in the opposite X
            ' direction from start pad 1's escape.
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad2_Center.X + l_sngA,
                                              l_pntStartSigPad2_Center.Y + l_sngA)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The vertical run ends at the first trace's saved corner Y plus the delta, so this
            ' corner sits the delta further toward +Y than the first one.
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntDragBackStartPoint.Y + l_sngS2DistanceDiff)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 DRAG B -- MOVE HOR TO B1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' This cut corner lands on the second rail. Its X is the first rail's start X minus
            ' the delta, and its Y is Y2 + S2 + (S1 + W1). With pad Y 50, S2 40, S1 4 and W1 5,
            ' this rail is at 99, against 90 for the first.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalStartBendingPoint.X - l_sngS2DistanceDiff,
                                              l_pntStartSigPad2_Center.Y + l_sngS2Distance + l_sngAddDistance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 DRAG B -- MOVE HOR TO B2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The rail runs to the first rail's end X plus the delta, so it overhangs the first
            ' rail by the delta at each end.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalEndBendingPoint.X + l_sngS2DistanceDiff,
                                              l_pntStartSigPad2_Center.Y + l_sngS2Distance + l_sngAddDistance)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' Start of the second rail. Its Y, the outermost routing line, is the value reported
            ' to UpdateVerticalSpaceUsed_DIFF.
            l_pntDiffMoveHorizontalStartPoint = l_pntStartBendingPoint

            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' This cut corner comes off the rail to end pad 2's escape column, endX2 − A, at the
            ' first trace's far corner Y plus the delta.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad2_Center.X - l_sngA, l_pntDragBackEndPoint.Y + l_sngS2DistanceDiff)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Runs in Y to the end escape corner (endX2 − A, endY2 + A), the mirror of end pad 1's
            ' +A offset.
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntEndSigPad2_Center.Y + l_sngA)
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Closes the second trace onto end pad 2's centre. The bookkeeping calls that follow
            ' pass the signal IDs in the order start 1, start 2, end 1, end 2.
            l_pntEndBendingPoint = l_pntEndSigPad2_Center
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            'Update trace vertical spacing in the y_direction (note most of the times it is equal to A, but we play and drag with B)
            UpdateVerticalSpaceUsed_DIFF(l_pntDiffMoveHorizontalStartPoint.Y, l_sngW1, l_pntStartSigPad1_Center.Y, MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND)

            'Assign the label
            Assign_LabelID_To_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, a_intIDLabelID)

            'Assign the trace to the corrent structure
            Assign_Structure_To_Signal_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, l_lngStructureID, l_lngSignalLayer1, 0)
        End If
    End Sub

    ''' <summary>
    ''' Routes a coplanar-waveguide pair toward −Y on a mixed layer processed as a plane. Each of
    ''' the fourteen trace segments is preceded by an AddAntiTrace with the same endpoints, width W1
    ''' + 2·D1 and a round pen, which clears the plane around the copper. The path follows
    ''' Add_Structure_Diff_Above with the Y signs reversed, and it reports the second rail's Y with
    ''' BELOWGND. A band of clearance is then laid along the pair's centreline. Any other layer type
    ''' produces nothing.
    ''' </summary>
    Private Sub Add_Structure_Diff_Coplanar_Waveguide_Below(ByRef a_intIDLabelID As Integer, ByRef a_intStartSigPad1Index As Integer, ByRef a_intStartSigPad2Index As Integer, ByRef a_intEndSigPad1Index As Integer, ByRef a_intEndSigPad2Index As Integer, ByRef a_structure As CStructure)
        'Primary Points
        Dim l_pntStartSigPad1_Center As PointF      'Signal Pad 1
        Dim l_pntStartSigPad2_Center As PointF      'Signal Pad n
        Dim l_pntEndSigPad1_Center As PointF        'Signal Pad 1
        Dim l_pntEndSigPad2_Center As PointF        'Signal pad n+1

        ' Pad roles match the plain routine: start 1 to end 1 is the first trace, start 2 to end 2
        ' is the second.
        l_pntStartSigPad1_Center = CEngineRef.SignalPadList(a_intStartSigPad1Index).PadCenterPoint
        l_pntStartSigPad2_Center = CEngineRef.SignalPadList(a_intStartSigPad2Index).PadCenterPoint
        l_pntEndSigPad1_Center = CEngineRef.SignalPadList(a_intEndSigPad1Index).PadCenterPoint
        l_pntEndSigPad2_Center = CEngineRef.SignalPadList(a_intEndSigPad2Index).PadCenterPoint

        Dim l_lngStructureID As Integer
        Dim l_lngSignalLayer1 As Integer
        Dim l_sngW1 As Single
        Dim l_sngS1 As Single
        Dim l_sngD1 As Single


        l_lngStructureID = a_structure.Structure_ID
        l_lngSignalLayer1 = a_structure.SignalLayer1
        l_sngW1 = a_structure.Structure_W1
        l_sngS1 = a_structure.Structure_S1
        ' D1 is used only to size the plane clearance; it never moves the copper.
        l_sngD1 = a_structure.Structure_D1

        ' This routine acts only when the layer is a mixed layer processed as plane. For any other
        ' layer, no trace, clearance, label or space record is produced.
        If CEngineRef.IsMixedLayerProcessedAsPlane(l_lngSignalLayer1) Then
            'Process Signal Layer
            Dim l_sngW_Plane As Single
            ' This is the clearance width under a single trace: the trace plus D1 on each side.
            ' With W1 = 5 and D1 = 3, it is 11, leaving 3 clear on each side of the 5-wide copper.
            l_sngW_Plane = l_sngW1 + l_sngD1 * 2
            Dim l_sngA As Single
            Dim l_sngAddDistance As Single
            Dim l_sngA_Plane As Single
            ' This is the band width spanning both traces, the gap between them and D1 outside
            ' each. With W1 = 5, S1 = 4 and D1 = 3, it is 10 + 4 + 6 = 20. Centred between the
            ' rails, its half-width of 10 equals 4.5 to a rail centre, plus 2.5 to its edge, plus
            ' 3.
            l_sngA_Plane = l_sngW1 * 2 + l_sngS1 + l_sngD1 * 2

            l_sngA = CEngineRef.GetSquareDistanceFromS1(l_pntStartSigPad1_Center, l_pntStartSigPad2_Center, l_sngS1, l_sngW1)

            l_sngAddDistance = l_sngS1 + l_sngW1
            Dim l_sngS2Distance As Single
            ' GetTraceYSpacing gives a positive distance here; it is flipped on the next step.
            l_sngS2Distance = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, l_lngSignalLayer1, l_sngW1, l_sngS1, 0, 0, 0, a_structure.Structure_MainType) 'This is the price we must pay to y shift the angled escapes below the middle point.
            Dim l_sngAngledTraceDragBackDistance As Object = CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance)

            ' Negating S2 mirrors every rail offset toward −Y. With S2 = 40 and pad Y 50, the
            ' first rail lies at 10.
            l_sngS2Distance = -l_sngS2Distance
            'Build the structure (S1 is the distance from S1 to S2 and not the distance from the pad center to center

            'AntiPadding
            '------------------------------------------------------------------------
            '|                         AntiPadding G1                                |
            '| _|          S2                              S2              |_       |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '|  _______________________SIGNALPAD______________________________      |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '| _|          S2                              S2              |_       |
            'Connect Signal Pads S1 to S2
            'Connect Traces
            Dim l_pntStartBendingPoint As PointF
            Dim l_pntEndBendingPoint As PointF
            Dim l_pntEscapeEndPoint As PointF
            Dim l_pntDragBackStartPoint As PointF
            Dim l_pntMoveHorizontalStartBendingPoint As PointF
            Dim l_pntMoveHorizontalEndBendingPoint As PointF
            Dim l_pntDragBackEndPoint As PointF
            Dim l_pntReturnStartPoint As PointF
            Dim l_pntDiffMoveHorizontalStartPoint As PointF

            'Start Point
            l_pntStartBendingPoint = l_pntStartSigPad1_Center

            'Add 1 Signal Escape
            '1 Signal Trace over the middle pad (S2 = 3)

            'Move back Horizontal S1
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA, l_pntStartSigPad1_Center.Y - l_sngA)
            ' For every segment, the clearance is cut first and then the copper is laid, using the
            ' same endpoints. The escape here goes to (X1 − A, Y1 − A).
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE Horizontal
            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance + l_sngAngledTraceDragBackDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The escape corner (X1 − A, Y1 − A) is kept as the anchor for the start of the
            ' centreline clearance band.
            l_pntEscapeEndPoint = l_pntStartBendingPoint
            l_pntDragBackStartPoint = l_pntEndBendingPoint

            'MOVE S1/S2 VERTICAL V to T1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Cut corner onto the first rail at Y1 + S2, moving the drag-back in X and toward −Y.
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA + l_sngAngledTraceDragBackDistance,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'GOTO Signal Pad 2
            'T1 - GOTO TO T2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' First rail, ending the drag-back short of end pad 1's escape column, endX1 + A.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA - l_sngAngledTraceDragBackDistance,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            l_pntMoveHorizontalStartBendingPoint = l_pntStartBendingPoint
            l_pntMoveHorizontalEndBendingPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Far cut corner, leaving the rail and stepping the drag-back back toward the pad.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA,
                                              l_pntStartSigPad1_Center.Y + l_sngS2Distance + l_sngAngledTraceDragBackDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            l_pntDragBackEndPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA, l_pntEndSigPad1_Center.Y - l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The far escape corner (endX1 + A, endY1 − A) is kept as the anchor for the end of
            ' the clearance band.
            l_pntReturnStartPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = l_pntEndSigPad1_Center
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'DIFF  NEEDS AN EXTRA SPACE HERE
            Dim l_sngS2DistanceDiff As Single
            ' Same delta as the plain routine, but it is subtracted from the saved corner Ys so
            ' the second trace's corners lie further toward −Y.
            l_sngS2DistanceDiff = CEngineRef.Get_Diff_Second_Trace_Delta_Point(l_sngS1, l_sngW1, 0)
            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntStartSigPad2_Center
            ' The second trace's escape from start pad 2 goes to (X2 + A, Y2 − A).
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad2_Center.X + l_sngA, l_pntStartSigPad2_Center.Y - l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Ends at the first trace's corner Y minus the delta, placing this corner beyond it on
            ' the −Y side.
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntDragBackStartPoint.Y - l_sngS2DistanceDiff)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 DRAG B -- MOVE HOR TO B1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The second rail sits at Y2 + S2 − (S1 + W1). With the numbers above, that is 10 − 9
            ' = 1, one pitch beyond the first rail.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalStartBendingPoint.X - l_sngS2DistanceDiff,
                                              l_pntStartSigPad2_Center.Y + l_sngS2Distance - l_sngAddDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 DRAG B -- MOVE HOR TO B2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The rail overhangs the first rail's end by the delta.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalEndBendingPoint.X + l_sngS2DistanceDiff,
                                              l_pntStartSigPad2_Center.Y + l_sngS2Distance - l_sngAddDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The Y of the second rail is the value passed to UpdateVerticalSpaceUsed_DIFF with
            ' BELOWGND.
            l_pntDiffMoveHorizontalStartPoint = l_pntStartBendingPoint

            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Cut corner down to end pad 2's escape column, at the first trace's far corner Y
            ' minus the delta.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad2_Center.X - l_sngA, l_pntDragBackEndPoint.Y - l_sngS2DistanceDiff)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Runs to the end escape corner (endX2 − A, endY2 − A).
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntEndSigPad2_Center.Y - l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Closes the second trace, with its clearance, on end pad 2's centre.
            l_pntEndBendingPoint = l_pntEndSigPad2_Center
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            'Update trace vertical spacing in the y_direction (note most of the times it is equal to A, but we play and drag with B)
            UpdateVerticalSpaceUsed_DIFF(l_pntDiffMoveHorizontalStartPoint.Y, l_sngW1, l_pntStartSigPad1_Center.Y, MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND)

            'Assign the label
            Assign_LabelID_To_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, a_intIDLabelID)

            'Assign the trace to the corrent structure
            Assign_Structure_To_Signal_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, l_lngStructureID, l_lngSignalLayer1, 0)

            'Add the plane fence stitching
            Dim l_sngPF2 As Single
            ' The centreline band is drawn after both traces because it reads corners saved from
            ' the first trace's route. PF2 from Get_Diff_Mid_Delta_Point shifts the band's corners
            ' in X and Y away from those saved corners.
            l_sngPF2 = CEngineRef.Get_Diff_Mid_Delta_Point(l_sngS1, l_sngW1, 0)

            ' This is the X midway between the two start pads. For example, X1 = 100 and X2 = 80
            ' give 90; the end midpoint is computed the same way for the end pads.
            Dim l_sngStartMidX As Single = l_pntStartSigPad1_Center.X - (l_pntStartSigPad1_Center.X - l_pntStartSigPad2_Center.X) / 2
            Dim l_sngEndMidX As Single = l_pntEndSigPad1_Center.X + (l_pntEndSigPad2_Center.X - l_pntEndSigPad1_Center.X) / 2

            ' The band starts beyond the escape corner by A_Plane / 2.5. The 2.5 literal makes the
            ' expression Double, so CSng turns it back into a Single. With A_Plane = 20, the step
            ' is 8.
            Dim p1 As New PointF(l_sngStartMidX, CSng(l_pntEscapeEndPoint.Y - l_sngA_Plane / 2.5))
            ' Runs down the start midline to the first trace's corner Y minus PF2.
            Dim p2 As New PointF(l_sngStartMidX, l_pntDragBackStartPoint.Y - l_sngPF2)
            CEngineRef.AddAntiTrace(p1, p2, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Y is the first rail minus half of W1 + S1, which is the midpoint between the two
            ' rails when both start pads share a Y: 10 − 4.5 = 5.5, halfway between 10 and 1.
            Dim p3 As New PointF(l_pntMoveHorizontalStartBendingPoint.X - l_sngPF2, l_pntMoveHorizontalStartBendingPoint.Y - l_sngW1 / 2 - l_sngS1 / 2)
            CEngineRef.AddAntiTrace(p2, p3, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Runs along the centreline to the first rail's end X plus PF2, matching the overhang
            ' on the other side.
            Dim p4 As New PointF(l_pntMoveHorizontalEndBendingPoint.X + l_sngPF2, l_pntMoveHorizontalEndBendingPoint.Y - l_sngW1 / 2 - l_sngS1 / 2)
            CEngineRef.AddAntiTrace(p3, p4, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Moves to the end midline at the first trace's far corner Y minus PF2.
            Dim p5 As New PointF(l_sngEndMidX, l_pntDragBackEndPoint.Y - l_sngPF2)
            CEngineRef.AddAntiTrace(p4, p5, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Ends the band A_Plane / 2.5 beyond the far escape corner, mirroring the start at p1.
            Dim p6 As New PointF(l_sngEndMidX, CSng(l_pntReturnStartPoint.Y - l_sngA_Plane / 2.5))
            CEngineRef.AddAntiTrace(p5, p6, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        End If
    End Sub

    ''' <summary>
    ''' Routes the coplanar-waveguide pair toward +Y, with the same clearance cuts and centreline
    ''' band as the −Y form and with ABOVEGND reporting. It acts only on a mixed layer processed as
    ''' plane. Unlike the other two routines, the rail heights here are measured from the escape
    ''' corners rather than the pad centres, so each rail lies A further toward +Y than in
    ''' Add_Structure_Diff_Above.
    ''' </summary>
    Private Sub Add_Structure_Diff_Coplanar_Waveguide_Above(ByRef a_intIDLabelID As Integer, ByRef a_intStartSigPad1Index As Integer, ByRef a_intStartSigPad2Index As Integer, ByRef a_intEndSigPad1Index As Integer, ByRef a_intEndSigPad2Index As Integer, ByRef a_structure As CStructure)
        'Primary Points
        Dim l_pntStartSigPad1_Center As PointF      'Signal Pad 1
        Dim l_pntStartSigPad2_Center As PointF      'Signal Pad n
        Dim l_pntEndSigPad1_Center As PointF        'Signal Pad 1
        Dim l_pntEndSigPad2_Center As PointF        'Signal pad n+1

        l_pntStartSigPad1_Center = CEngineRef.SignalPadList(a_intStartSigPad1Index).PadCenterPoint
        l_pntStartSigPad2_Center = CEngineRef.SignalPadList(a_intStartSigPad2Index).PadCenterPoint
        l_pntEndSigPad1_Center = CEngineRef.SignalPadList(a_intEndSigPad1Index).PadCenterPoint
        l_pntEndSigPad2_Center = CEngineRef.SignalPadList(a_intEndSigPad2Index).PadCenterPoint

        Dim l_lngStructureID As Integer
        Dim l_lngSignalLayer1 As Integer
        Dim l_sngW1 As Single
        Dim l_sngS1 As Single
        Dim l_sngD1 As Single


        l_lngStructureID = a_structure.Structure_ID
        l_lngSignalLayer1 = a_structure.SignalLayer1
        l_sngW1 = a_structure.Structure_W1
        l_sngS1 = a_structure.Structure_S1
        l_sngD1 = a_structure.Structure_D1

        If CEngineRef.IsMixedLayerProcessedAsPlane(l_lngSignalLayer1) Then
            'Process Signal Layer
            Dim l_sngW_Plane As Single
            ' This is the clearance width under each trace. With W1 = 5 and D1 = 3, it is 11.
            l_sngW_Plane = l_sngW1 + l_sngD1 * 2
            Dim l_sngA As Single
            Dim l_sngAddDistance As Single
            Dim l_sngA_Plane As Single
            ' This is the band width covering both traces, the gap and D1 on each side. With the
            ' same numbers plus S1 = 4, it is 20.
            l_sngA_Plane = l_sngW1 * 2 + l_sngS1 + l_sngD1 * 2
            l_sngA = CEngineRef.GetSquareDistanceFromS1(l_pntStartSigPad1_Center, l_pntStartSigPad2_Center, l_sngS1, l_sngW1)

            l_sngAddDistance = l_sngS1 + l_sngW1
            Dim l_sngS2Distance As Single
            ' S2 stays positive in this routine, so every offset goes toward +Y.
            l_sngS2Distance = GetTraceYSpacing(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, l_lngSignalLayer1, l_sngW1, l_sngS1, 0, 0, 0, a_structure.Structure_MainType) 'This is the price we must pay to y shift the angled escapes below the middle point.
            Dim l_sngAngledTraceDragBackDistance As Object = CEngineRef.GetAngledTraceDragBackDistance(CEngineRef.STYLE2_3_AngledTraceDistance)

            l_sngS2Distance = l_sngS2Distance
            'Build the structure (S1 is the distance from S1 to S2 and not the distance from the pad center to center

            'AntiPadding
            '------------------------------------------------------------------------
            '|                         AntiPadding G1                                |
            '| _|          S2                              S2              |_       |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '|  _______________________SIGNALPAD______________________________      |
            '| _|S1  W1 S1|_                                     _|S1  W1 S1|_     |
            '| _|          S2                              S2              |_       |
            'Connect Signal Pads S1 to S2
            'Connect Traces
            Dim l_pntStartBendingPoint As PointF
            Dim l_pntEndBendingPoint As PointF
            Dim l_pntEscapeEndPoint As PointF
            Dim l_pntDragBackStartPoint As PointF
            Dim l_pntMoveHorizontalStartBendingPoint As PointF
            Dim l_pntMoveHorizontalEndBendingPoint As PointF
            Dim l_pntDragBackEndPoint As PointF
            Dim l_pntReturnStartPoint As PointF
            Dim l_pntDiffEscapeEndPoint As PointF
            Dim l_pntDiffMoveHorizontalStartPoint As PointF

            'Start Point
            l_pntStartBendingPoint = l_pntStartSigPad1_Center

            'Add 1 Signal Escape
            '1 Signal Trace over the middle pad (S2 = 3)

            'Move back Horizontal S1
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA, l_pntStartSigPad1_Center.Y + l_sngA)
            ' Clearance, then copper, for the escape from start pad 1 to (X1 − A, Y1 + A).
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE Horizontal
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The vertical run starts from the escape corner, so with pad Y 50, A = 6, S2 = 40 and
            ' a drag-back of 3, it stops at 56 + 40 − 3 = 93.
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X,
                                              l_pntStartBendingPoint.Y + l_sngS2Distance - l_sngAngledTraceDragBackDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The escape corner is kept both for the rail height and for the start of the
            ' clearance band.
            l_pntEscapeEndPoint = l_pntStartBendingPoint
            l_pntDragBackStartPoint = l_pntEndBendingPoint

            'MOVE S1/S2 VERTICAL V to T1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Cut corner landing on the first rail at EscapeEnd.Y + S2, which is 96 with the
            ' numbers above.
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad1_Center.X - l_sngA + l_sngAngledTraceDragBackDistance,
                                              l_pntEscapeEndPoint.Y + l_sngS2Distance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'GOTO Signal Pad 2
            'T1 - GOTO TO T2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' First rail at 96, ending the drag-back short of endX1 + A.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA - l_sngAngledTraceDragBackDistance,
                                              l_pntEscapeEndPoint.Y + l_sngS2Distance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            l_pntMoveHorizontalStartBendingPoint = l_pntStartBendingPoint
            l_pntMoveHorizontalEndBendingPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Far cut corner; its Y is also measured from the start escape corner.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA, l_pntEscapeEndPoint.Y + l_sngS2Distance - l_sngAngledTraceDragBackDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            l_pntDragBackEndPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad1_Center.X + l_sngA, l_pntEndSigPad1_Center.Y + l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The far escape corner (endX1 + A, endY1 + A) anchors the end of the clearance band.
            l_pntReturnStartPoint = l_pntEndBendingPoint

            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = l_pntEndSigPad1_Center
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'DIFF  NEEDS AN EXTRA SPACE HERE
            Dim l_sngS2DistanceDiff As Single
            ' The delta is added to the saved corner Ys, so the second trace's corners lie beyond
            ' the first on the +Y side.
            l_sngS2DistanceDiff = CEngineRef.Get_Diff_Second_Trace_Delta_Point(l_sngS1, l_sngW1, 0)
            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntStartSigPad2_Center
            ' The second trace escapes from start pad 2 to (X2 + A, Y2 + A).
            l_pntEndBendingPoint = New PointF(l_pntStartSigPad2_Center.X + l_sngA, l_pntStartSigPad2_Center.Y + l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntDragBackStartPoint.Y + l_sngS2DistanceDiff)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' This escape corner sets the second rail's height, just as the first escape corner
            ' set the first rail's.
            l_pntDiffEscapeEndPoint = l_pntStartBendingPoint

            'S1/S2 DRAG B -- MOVE HOR TO B1
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The second rail is at Y2 + A + S2 + (S1 + W1). With the numbers above, that is 56 +
            ' 40 + 9 = 105, one pitch beyond the first rail's 96.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalStartBendingPoint.X - l_sngS2DistanceDiff,
                                              l_pntDiffEscapeEndPoint.Y + l_sngS2Distance + l_sngAddDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 DRAG B -- MOVE HOR TO B2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' The rail overhangs the first rail's end X by the delta.
            l_pntEndBendingPoint = New PointF(l_pntMoveHorizontalEndBendingPoint.X + l_sngS2DistanceDiff,
                                              l_pntDiffEscapeEndPoint.Y + l_sngS2Distance + l_sngAddDistance)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            ' The Y of the second rail is the value passed to UpdateVerticalSpaceUsed_DIFF with
            ' ABOVEGND.
            l_pntDiffMoveHorizontalStartPoint = l_pntStartBendingPoint

            'S1/S2 -- GOTO SIGNAL PAD 2
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Cut corner off the rail to endX2 − A, at the first trace's far corner Y plus the
            ' delta.
            l_pntEndBendingPoint = New PointF(l_pntEndSigPad2_Center.X - l_sngA, l_pntDragBackEndPoint.Y + l_sngS2DistanceDiff)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            'S1/S2 -- MOVE UP VERTICAL
            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Runs to the end escape corner (endX2 − A, endY2 + A).
            l_pntEndBendingPoint = New PointF(l_pntStartBendingPoint.X, l_pntEndSigPad2_Center.Y + l_sngA)
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            l_pntStartBendingPoint = l_pntEndBendingPoint
            ' Closes the second trace on end pad 2's centre.
            l_pntEndBendingPoint = l_pntEndSigPad2_Center
            CEngineRef.AddAntiTrace(l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)                                'AntiPad
            CEngineRef.AddTrace(l_lngStructureID, l_pntStartBendingPoint, l_pntEndBendingPoint, l_sngW1, l_lngSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            'Update trace vertical spacing in the y_direction (note most of the times it is equal to A, but we play and drag with B)
            UpdateVerticalSpaceUsed_DIFF(l_pntDiffMoveHorizontalStartPoint.Y, l_sngW1, l_pntStartSigPad1_Center.Y, MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND)

            'Assign the label
            Assign_LabelID_To_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, a_intIDLabelID)

            'Assign the trace to the corrent structure
            Assign_Structure_To_Signal_SignalPad_Pair(CEngineRef.SignalPadList(a_intStartSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intStartSigPad2Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad1Index).SignalID, CEngineRef.SignalPadList(a_intEndSigPad2Index).SignalID, l_lngStructureID, l_lngSignalLayer1, 0)

            'Add the plane fence stitching
            Dim l_sngPF2 As Single
            ' The band is built from corners of both routes, so it follows the traces. PF2 offsets
            ' its corners toward +Y and outward in X.
            l_sngPF2 = CEngineRef.Get_Diff_Mid_Delta_Point(l_sngS1, l_sngW1, 0)

            ' This is the start-pad midpoint in X. X1 = 100 and X2 = 80 give 90.
            Dim l_sngStartMidX As Single = l_pntStartSigPad1_Center.X - (l_pntStartSigPad1_Center.X - l_pntStartSigPad2_Center.X) / 2
            Dim l_sngEndMidX As Single = l_pntEndSigPad1_Center.X + (l_pntEndSigPad2_Center.X - l_pntEndSigPad1_Center.X) / 2

            ' The band begins A_Plane / 2.5 beyond the escape corner toward +Y, which is 56 + 8 =
            ' 64 with A_Plane = 20. CSng turns the Double result back into a Single.
            Dim p1 As New PointF(l_sngStartMidX, CSng(l_pntEscapeEndPoint.Y + l_sngA_Plane / 2.5))
            Dim p2 As New PointF(l_sngStartMidX, l_pntDragBackStartPoint.Y + l_sngPF2)
            CEngineRef.AddAntiTrace(p1, p2, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' This Y is the midpoint between the rails when the start pads share a Y: 96 + 4.5 =
            ' 100.5, halfway between 96 and 105.
            Dim p3 As New PointF(l_pntMoveHorizontalStartBendingPoint.X - l_sngPF2, l_pntMoveHorizontalStartBendingPoint.Y + l_sngW1 / 2 + l_sngS1 / 2)
            CEngineRef.AddAntiTrace(p2, p3, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Runs along the centreline to the first rail's end X plus PF2.
            Dim p4 As New PointF(l_pntMoveHorizontalEndBendingPoint.X + l_sngPF2, l_pntMoveHorizontalEndBendingPoint.Y + l_sngW1 / 2 + l_sngS1 / 2)
            CEngineRef.AddAntiTrace(p3, p4, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Moves onto the end midline at the far corner Y plus PF2.
            Dim p5 As New PointF(l_sngEndMidX, l_pntDragBackEndPoint.Y + l_sngPF2)
            CEngineRef.AddAntiTrace(p4, p5, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

            ' Ends the band A_Plane / 2.5 beyond the far escape corner, mirroring p1.
            Dim p6 As New PointF(l_sngEndMidX, CSng(l_pntReturnStartPoint.Y + l_sngA_Plane / 2.5))
            CEngineRef.AddAntiTrace(p5, p6, l_sngA_Plane, l_lngSignalLayer1, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
        End If
    End Sub

#End Region

End Class
