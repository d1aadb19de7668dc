' Generates the trace geometry for broadside-coupled structures on a style 2-3 coupon and keeps
' the signal-pad bookkeeping that places later structures. Add_Structure_Broadside_Below and
' Add_Structure_Broadside_Above read four pad centers and ask GetTraceYSpacing how far from the
' pads to run. That function counts the structures already on the row
' (NumberOfstructuresAssignedOnRowOfPads) and sums their footprints
' (CalculateTraceWidthsAndSeparationsSofar). Each builder then emits segments through
' _CEngineRef.AddTrace, raises the shared STYLE2_3_MaxVerticalDistanceUsed, and stamps label and
' structure IDs on the pads. Stamping must happen before the next structure is spaced, because
' spacing reads the positive StructureID values left by earlier calls. IsSignalAboveOrBelowGND
' treats even signal IDs as below ground and odd ones as above, and CheckForErrors turns the
' class's error flags into a fresh error collection.
Option Explicit On


Partial Public NotInheritable Class CStyleEngine_Style_02_03


#Region "Private Data Members/Variables"

#End Region


#Region "New Structure Adding Functions - Broadside Stuff Coming"

    ''' <summary>
    ''' Routes a broadside pair below the pads. The first trace goes on SignalLayer1 from launch pad
    ''' 1 to receive pad 1, and the second goes on SignalLayer2 from launch pad 2 to receive pad 2.
    ''' Each path has seven segments: a diagonal escape, a vertical leg, a chamfer, a horizontal
    ''' run, a chamfer, a vertical leg and a diagonal return. Nothing is drawn or stamped unless
    ''' SignalLayer1 is a signal layer or a mixed layer processed as signal. The pad IDs are stamped
    ''' only after every segment exists.
    ''' </summary>
    Private Sub Add_Structure_Broadside_Below(ByRef a_intIDLabelID As Integer, ByRef a_intStartSignalPad1Index As Integer, ByRef a_intStartSignalPad2Index As Integer, ByRef a_intEndSignalPad1Index As Integer, ByRef a_intEndSignalPad2Index As Integer, ByRef a_structure As ControlledImpedanceStructures.CStructure)

        Dim intStructureID As Integer = a_structure.Structure_ID
        Dim intSignalLayer1 As Integer = a_structure.SignalLayer1
        Dim intSignalLayer2 As Integer = a_structure.SignalLayer2
        Dim sngW1 As Single = a_structure.Structure_W1
        Dim sngO1 As Single = a_structure.Structure_O1

        Dim LaunchPad1CenterPoint As PointF = _CEngineRef.SignalPadList(a_intStartSignalPad1Index).PadCenterPoint
        Dim LaunchPad2CenterPoint As PointF = _CEngineRef.SignalPadList(a_intStartSignalPad2Index).PadCenterPoint
        Dim ReceivePad1CenterPoint As PointF = _CEngineRef.SignalPadList(a_intEndSignalPad1Index).PadCenterPoint
        Dim ReceivePad2CenterPoint As PointF = _CEngineRef.SignalPadList(a_intEndSignalPad2Index).PadCenterPoint


        ' If this test fails, the pads keep their old StructureID, so later spacing calculations
        ' do not count this structure.
        If (_CEngineRef.IsSignalLayer(intSignalLayer1) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(intSignalLayer1)) Then

            Dim LeftTopLaunchX As Single = LaunchPad1CenterPoint.X
            Dim RightTopLaunchX As Single = LaunchPad2CenterPoint.X

            ' The same value is used as both the X and the Y offset of the first bend, so each
            ' escape and return leg has equal rise and run.
            Dim sqrdistanceFromO1 As Single = _CEngineRef.GetSquareDistanceFromO1(LaunchPad1CenterPoint, LaunchPad2CenterPoint, sngO1)
            Dim sqrdistance As Single = sngO1

            ' The spacing is computed from launch pad 1's signal ID and layer 1. S1, G1 and D1 are
            ' passed as zero, and for a broadside type GetTraceYSpacing adds (W1 + O1) / 2 on top
            ' of the row spacing.
            Dim sngVerticalTraceSpacing As Single = GetTraceYSpacing(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, intSignalLayer1, sngW1, 0, sngO1, 0, 0, a_structure.Structure_MainType)
            ' The vertical legs stop this far short of the horizontal run, and the run stops this
            ' far short of the receive-side leg. The corners therefore become chamfers with equal
            ' X and Y steps.
            Dim objAngleTraceDBDist = _CEngineRef.GetAngledTraceDragBackDistance(_CEngineRef.STYLE2_3_AngledTraceDistance)

            ' Below ground means decreasing Y. With a spacing of 50, the first horizontal run sits
            ' at launch Y - 50. With a drag-back of 5, the vertical leg ends at launch Y - 45 and
            ' the chamfer drops 5 while moving 5 in X.
            sngVerticalTraceSpacing = -sngVerticalTraceSpacing

            'Launch Pad (diff)
            Dim BLR1_PnA As New PointF(LaunchPad1CenterPoint.X, LaunchPad1CenterPoint.Y)
            ' The escape point is offset by minus the O1-derived distance in both X and Y, so the
            ' first trace leaves launch pad 1 toward lower X and lower Y.
            Dim BLR1_P0 As New PointF(LaunchPad1CenterPoint.X - sqrdistanceFromO1, LaunchPad1CenterPoint.Y - sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR1_PnA, BLR1_P0, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P1 As New PointF(BLR1_P0.X, BLR1_P0.Y)
            ' The vertical leg ends drag-back distance above the horizontal run, because the run's
            ' Y is already negative relative to the pad.
            Dim BLR1_P2 As New PointF(BLR1_P0.X, LaunchPad1CenterPoint.Y + sngVerticalTraceSpacing + objAngleTraceDBDist)
            _CEngineRef.AddTrace(intStructureID, BLR1_P1, BLR1_P2, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The chamfer end sits exactly on the run's Y and is shifted right by the drag-back
            ' distance.
            Dim BLR1_P2B As New PointF(BLR1_P0.X + objAngleTraceDBDist, LaunchPad1CenterPoint.Y + sngVerticalTraceSpacing)
            _CEngineRef.AddTrace(intStructureID, BLR1_P2, BLR1_P2B, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            ' The horizontal run stops drag-back distance short of the receive-side vertical,
            ' which sits at receive pad 1 X plus the O1-derived distance.
            Dim BLR1_P3 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1 - objAngleTraceDBDist, ReceivePad1CenterPoint.Y + sngVerticalTraceSpacing)
            _CEngineRef.AddTrace(intStructureID, BLR1_P2B, BLR1_P3, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' This mirrors the launch-side chamfer: it moves drag-back distance in X and rises by
            ' the same amount.
            Dim BLR1_P4 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1, ReceivePad1CenterPoint.Y + sngVerticalTraceSpacing + objAngleTraceDBDist)
            _CEngineRef.AddTrace(intStructureID, BLR1_P3, BLR1_P4, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The receive-side escape point is offset by +distance in X and -distance in Y, the
            ' mirror of the launch side in X.
            Dim BLR1_P5 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1, ReceivePad1CenterPoint.Y - sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR1_P4, BLR1_P5, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The first trace ends on the receive pad center itself.
            Dim BLR1_P0B As PointF = ReceivePad1CenterPoint
            _CEngineRef.AddTrace(intStructureID, BLR1_P5, BLR1_P0B, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            ' This delta offsets each bend of the second trace from the matching bend of the first
            ' trace. It is computed from W1 and O1 with zero spacing.
            Dim sngDiffBisideTraceDelta As Single = _CEngineRef.Get_Diff_Second_Trace_Delta_Point(0, sngW1, sngO1)
            'Target Pad Section (diff)
            Dim BLR2_PnA As New PointF(LaunchPad2CenterPoint.X, LaunchPad2CenterPoint.Y)
            ' The second trace escapes toward higher X, opposite to the first trace, and every one
            ' of its segments goes on SignalLayer2.
            Dim BLR2_P0 As New PointF(LaunchPad2CenterPoint.X + sqrdistanceFromO1, LaunchPad2CenterPoint.Y - sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_PnA, BLR2_P0, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P1 As New PointF(BLR2_P0.X, BLR2_P0.Y)
            ' The vertical leg ends delta below the first trace's chamfer start, which keeps the
            ' two chamfers offset from each other.
            Dim BLR2_P2 As New PointF(BLR2_P0.X, BLR1_P2.Y - sngDiffBisideTraceDelta)
            _CEngineRef.AddTrace(intStructureID, BLR2_P1, BLR2_P2, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The horizontal run is O1 farther from the pads than the first trace's run. With
            ' launch Y 0, spacing -50 and O1 12, the first run is at -50 and this one is at -62. X
            ' moves left by delta from the first trace's chamfer end.
            Dim BLR2_P3 As New PointF(BLR1_P2B.X - sngDiffBisideTraceDelta, LaunchPad2CenterPoint.Y + sngVerticalTraceSpacing - sngO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P2, BLR2_P3, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The run ends delta to the right of the first trace's run end, at receive pad 2's Y
            ' plus spacing minus O1.
            Dim BLR2_P4 As New PointF(BLR1_P3.X + sngDiffBisideTraceDelta, ReceivePad2CenterPoint.Y + sngVerticalTraceSpacing - sngO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P3, BLR2_P4, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The receive-side vertical sits at receive pad 2 X minus the distance, and its
            ' chamfer rises to delta below the first trace's matching bend.
            Dim BLR2_P5 As New PointF(ReceivePad2CenterPoint.X - sqrdistanceFromO1, BLR1_P4.Y - sngDiffBisideTraceDelta)
            _CEngineRef.AddTrace(intStructureID, BLR2_P4, BLR2_P5, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P0B As New PointF(ReceivePad2CenterPoint.X - sqrdistanceFromO1, ReceivePad2CenterPoint.Y - sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P5, BLR2_P0B, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_PnAB As PointF = ReceivePad2CenterPoint
            ' This is the closing segment. Afterwards, vertical space is measured from BLR2_P3.Y,
            ' the second trace's run, because it is the run farthest from the pads.
            _CEngineRef.AddTrace(intStructureID, BLR2_P0B, BLR2_PnAB, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            ''Update Maximum Vertcial Space Used (diff)
            UpdateVerticalSpaceUsed_DIFF(BLR2_P3.Y, sngW1, LaunchPad1CenterPoint.Y, MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND)

            ' Labels are matched by signal ID only, so every pad carrying any of the four IDs gets
            ' the label on every layer.
            Assign_LabelID_To_SignalPad_Pair(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intStartSignalPad2Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad2Index).SignalID, a_intIDLabelID)
            ' Pads on either broadside layer get the positive structure ID, and all other pads
            ' with these IDs get -1000 - ID (for ID 7, that is -1007). The > 0 tests in the
            ' spacing code therefore count the structure only on its own layers.
            Assign_Structure_To_Signal_SignalPad_Pair(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intStartSignalPad2Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad2Index).SignalID, intStructureID, intSignalLayer1, intSignalLayer2)

        End If
    End Sub


    ''' <summary>
    ''' This is the above-ground mirror of Add_Structure_Broadside_Below. The spacing is not
    ''' negated, so the runs sit at increasing Y, and every escape, chamfer and O1 step changes
    ''' sign. The vertical-space update uses ABOVEGND, and the pad stamping is identical.
    ''' </summary>
    Private Sub Add_Structure_Broadside_Above(ByRef a_intIDLabelID As Integer, ByRef a_intStartSignalPad1Index As Integer, ByRef a_intStartSignalPad2Index As Integer, ByRef a_intEndSignalPad1Index As Integer, ByRef a_intEndSignalPad2Index As Integer, ByRef a_structure As ControlledImpedanceStructures.CStructure)

        Dim intStructureID As Integer = a_structure.Structure_ID
        Dim intSignalLayer1 As Integer = a_structure.SignalLayer1
        Dim intSignalLayer2 As Integer = a_structure.SignalLayer2
        Dim sngW1 As Single = a_structure.Structure_W1
        Dim sngO1 As Single = a_structure.Structure_O1

        Dim LaunchPad1CenterPoint As PointF = _CEngineRef.SignalPadList(a_intStartSignalPad1Index).PadCenterPoint
        Dim LaunchPad2CenterPoint As PointF = _CEngineRef.SignalPadList(a_intStartSignalPad2Index).PadCenterPoint
        Dim ReceivePad1CenterPoint As PointF = _CEngineRef.SignalPadList(a_intEndSignalPad1Index).PadCenterPoint
        Dim ReceivePad2CenterPoint As PointF = _CEngineRef.SignalPadList(a_intEndSignalPad2Index).PadCenterPoint


        If (_CEngineRef.IsSignalLayer(intSignalLayer1) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(intSignalLayer1)) Then

            Dim LeftTopLaunchX As Single = LaunchPad1CenterPoint.X
            Dim RightTopLaunchX As Single = LaunchPad2CenterPoint.X

            ' Used as equal X and Y offsets, with Y now positive, so the escape legs go toward
            ' higher Y.
            Dim sqrdistanceFromO1 As Single = _CEngineRef.GetSquareDistanceFromO1(LaunchPad1CenterPoint, LaunchPad2CenterPoint, sngO1)
            Dim sqrdistance As Single = sngO1

            ' The spacing stays positive here. With 50, the first run sits at launch Y + 50.
            Dim sngVerticalTraceSpacing As Single = GetTraceYSpacing(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, intSignalLayer1, sngW1, 0, sngO1, 0, 0, a_structure.Structure_MainType)
            Dim objAngleTraceDBDist = _CEngineRef.GetAngledTraceDragBackDistance(_CEngineRef.STYLE2_3_AngledTraceDistance)

            'Launch Pad (diff)
            Dim BLR1_PnA As New PointF(LaunchPad1CenterPoint.X, LaunchPad1CenterPoint.Y)
            Dim BLR1_P0 As New PointF(LaunchPad1CenterPoint.X - sqrdistanceFromO1, LaunchPad1CenterPoint.Y + sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR1_PnA, BLR1_P0, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P1 As New PointF(BLR1_P0.X, BLR1_P0.Y)
            ' The vertical leg stops drag-back distance before the run, approaching from below
            ' because Y is increasing.
            Dim BLR1_P2 As New PointF(BLR1_P0.X, LaunchPad1CenterPoint.Y + sngVerticalTraceSpacing - objAngleTraceDBDist)
            _CEngineRef.AddTrace(intStructureID, BLR1_P1, BLR1_P2, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P2B As New PointF(BLR1_P0.X + objAngleTraceDBDist, LaunchPad1CenterPoint.Y + sngVerticalTraceSpacing)
            _CEngineRef.AddTrace(intStructureID, BLR1_P2, BLR1_P2B, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P3 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1 - objAngleTraceDBDist, ReceivePad1CenterPoint.Y + sngVerticalTraceSpacing)
            _CEngineRef.AddTrace(intStructureID, BLR1_P2B, BLR1_P3, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The receive-side chamfer descends from the run by the drag-back distance, mirroring
            ' the launch side.
            Dim BLR1_P4 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1, ReceivePad1CenterPoint.Y + sngVerticalTraceSpacing - objAngleTraceDBDist)
            _CEngineRef.AddTrace(intStructureID, BLR1_P3, BLR1_P4, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P5 As New PointF(ReceivePad1CenterPoint.X + sqrdistanceFromO1, ReceivePad1CenterPoint.Y + sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR1_P4, BLR1_P5, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR1_P0B As PointF = ReceivePad1CenterPoint
            _CEngineRef.AddTrace(intStructureID, BLR1_P5, BLR1_P0B, sngW1, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            ' This is the same bend offset as in the below-ground builder, but it is added instead
            ' of subtracted so the second trace lies on the far side of the first.
            Dim sngDiffBisideTraceDelta As Single = _CEngineRef.Get_Diff_Second_Trace_Delta_Point(0, sngW1, sngO1)
            'Target Pad Section (diff)
            Dim BLR2_PnA As New PointF(LaunchPad2CenterPoint.X, LaunchPad2CenterPoint.Y)
            Dim BLR2_P0 As New PointF(LaunchPad2CenterPoint.X + sqrdistanceFromO1, LaunchPad2CenterPoint.Y + sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_PnA, BLR2_P0, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P1 As New PointF(BLR2_P0.X, BLR2_P0.Y)
            ' The second trace's vertical leg ends delta beyond the first trace's chamfer start in
            ' +Y.
            Dim BLR2_P2 As New PointF(BLR2_P0.X, BLR1_P2.Y + sngDiffBisideTraceDelta)
            _CEngineRef.AddTrace(intStructureID, BLR2_P1, BLR2_P2, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            ' The horizontal run is O1 farther from the pads than the first trace's run. With
            ' launch Y 0, spacing 50 and O1 12, the runs are at 50 and 62.
            Dim BLR2_P3 As New PointF(BLR1_P2B.X - sngDiffBisideTraceDelta, LaunchPad2CenterPoint.Y + sngVerticalTraceSpacing + sngO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P2, BLR2_P3, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P4 As New PointF(BLR1_P3.X + sngDiffBisideTraceDelta, ReceivePad2CenterPoint.Y + sngVerticalTraceSpacing + sngO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P3, BLR2_P4, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P5 As New PointF(ReceivePad2CenterPoint.X - sqrdistanceFromO1, BLR1_P4.Y + sngDiffBisideTraceDelta)
            _CEngineRef.AddTrace(intStructureID, BLR2_P4, BLR2_P5, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_P0B As New PointF(ReceivePad2CenterPoint.X - sqrdistanceFromO1, ReceivePad2CenterPoint.Y + sqrdistanceFromO1)
            _CEngineRef.AddTrace(intStructureID, BLR2_P5, BLR2_P0B, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            Dim BLR2_PnAB As PointF = ReceivePad2CenterPoint
            ' After the closing segment, the outer run (BLR2_P3.Y) is the value used to update the
            ' vertical space.
            _CEngineRef.AddTrace(intStructureID, BLR2_P0B, BLR2_PnAB, sngW1, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


            ''Update Maximum Vertcial Space Used 
            UpdateVerticalSpaceUsed_DIFF(BLR2_P3.Y, sngW1, LaunchPad1CenterPoint.Y, MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND)

            ' Labels and structure IDs are written after routing, so later spacing calls see this
            ' structure on its two layers.
            Assign_LabelID_To_SignalPad_Pair(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intStartSignalPad2Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad2Index).SignalID, a_intIDLabelID)
            Assign_Structure_To_Signal_SignalPad_Pair(_CEngineRef.SignalPadList(a_intStartSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intStartSignalPad2Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad1Index).SignalID, _CEngineRef.SignalPadList(a_intEndSignalPad2Index).SignalID, intStructureID, intSignalLayer1, intSignalLayer2)

        End If


    End Sub

#End Region


#Region "Other New Shared Structure Adding Function"

    ''' <summary>
    ''' Gives the label ID to every pad whose signal ID equals either argument, on all layers. Pads
    ''' that do not match keep their current label.
    ''' </summary>
    Private Sub Assign_LabelID_To_SignalPad_Single(ByVal a_intStartSignalID1 As Integer, ByVal a_intEndSignalID As Integer, ByVal a_intIDLabelID As Integer)

        Dim i As Integer

        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            If (_CEngineRef.SignalPadList(i).SignalID = a_intStartSignalID1 OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID)) Then
                _CEngineRef.SignalPadList(i).LabelingID = a_intIDLabelID
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Works like the single version but matches four signal IDs. The loop visits the whole pad
    ''' list, so a pad is updated once per call however many IDs it matches.
    ''' </summary>
    Private Sub Assign_LabelID_To_SignalPad_Pair(ByVal a_intStartSignalID1 As Integer, ByVal a_intStartSignalID2 As Integer, ByVal a_intEndSignalID1 As Integer, ByVal a_intEndSignalID2 As Integer, ByVal a_intIDLabelID As Integer)

        Dim i As Integer

        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            If (_CEngineRef.SignalPadList(i).SignalID = a_intStartSignalID1 OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intStartSignalID2) _
                    OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID1) OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID2)) Then
                _CEngineRef.SignalPadList(i).LabelingID = a_intIDLabelID
            End If
        Next i

    End Sub


    ''' <summary>
    ''' A pad matching either signal ID gets the structure ID only if it lies on the structure's
    ''' layer. A matching pad on another layer gets -1000 - ID, which keeps it out of the &gt; 0
    ''' checks used for spacing. Non-matching pads are untouched.
    ''' </summary>
    Private Sub Assign_StructureID_To_SignalPad_Single(ByVal a_intStartSignalID As Integer, ByVal a_intEndSignalID As Integer, ByVal a_intStructureID As Integer, ByVal a_intStructLayer As Integer)

        Dim i As Integer

        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            If (_CEngineRef.SignalPadList(i).SignalID = a_intStartSignalID OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID)) Then
                If (_CEngineRef.SignalPadList(i).PadLayer = a_intStructLayer) Then
                    _CEngineRef.SignalPadList(i).StructureID = a_intStructureID
                Else
                    _CEngineRef.SignalPadList(i).StructureID = -1000 - a_intStructureID
                End If
            End If
        Next i

    End Sub

    ''' <summary>
    ''' Works like the single version, but a pad on either of the two structure layers gets the
    ''' positive ID. For broadside structures this means both coupled layers count as occupied.
    ''' </summary>
    Private Sub Assign_Structure_To_Signal_SignalPad_Pair(ByVal a_intStartSignalID1 As Integer, ByVal a_intStartSignalID2 As Integer, ByVal a_intEndSignalID1 As Integer, ByVal a_intEndSignalID2 As Integer, ByVal a_intStructureID As Integer, ByVal a_intStructLayer1 As Integer, ByVal a_intStructLayer2 As Integer)

        Dim i As Integer

        For i = 0 To _CEngineRef.SignalPadList.Count - 1
            If (_CEngineRef.SignalPadList(i).SignalID = a_intStartSignalID1 OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intStartSignalID2) _
                    OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID1) OrElse _CEngineRef.SignalPadList(i).SignalID = (a_intEndSignalID2)) Then
                If (_CEngineRef.SignalPadList(i).PadLayer = a_intStructLayer1 OrElse _CEngineRef.SignalPadList(i).PadLayer = a_intStructLayer2) Then
                    _CEngineRef.SignalPadList(i).StructureID = a_intStructureID
                Else
                    _CEngineRef.SignalPadList(i).StructureID = -1000 - a_intStructureID
                End If
            End If
        Next i

    End Sub



    ''' <summary>
    ''' Raises the coupon's maximum used vertical distance for a single-ended structure. The
    ''' measurement runs from the coupon center to the launch pad, plus from the pad to the trace
    ''' edge that lies away from the pads. Example below ground: center 0, pad Y -20, trace Y -70,
    ''' W1 10 gives edge -75, so 20 + 55 = 75. The stored maximum only ever grows.
    ''' </summary>
    Private Sub UpdateVerticalSpaceUsed_SE(ByVal sngMainTraceY As Single, ByVal sngW1 As Single, ByVal sngLaunchPadY As Single, ByVal AboveOrBelow As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT)

        'We measure to the top edge of the max W1 trace width OR the bottom edge (depending if a structure is below the ground or above the ground in the stackup)
        ' as the max distance used since the bends are not included.  It is a good approximation though.

        Dim sngTraceWidthEdge As Single
        Dim sngVerticalSpaceUsed As Single
        Dim sngHalfVerticalSpaceUsed As Single

        ' Below ground the far edge is at lower Y, and above ground it is at higher Y. This
        ' matches the sign of the spacing used by the builders.
        If (AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND) Then
            sngTraceWidthEdge = sngMainTraceY - (sngW1 / 2)
        ElseIf AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
            sngTraceWidthEdge = sngMainTraceY + (sngW1 / 2)
        End If

        sngHalfVerticalSpaceUsed = Math.Abs((sngTraceWidthEdge - sngLaunchPadY))
        ' The absolute values make the result independent of which side of the coupon center the
        ' pad row lies on.
        sngVerticalSpaceUsed = Math.Abs((sngLaunchPadY - _sngCenterOfCouponY)) + sngHalfVerticalSpaceUsed

        ' The >= test keeps the largest value seen across all structures. Equal values simply
        ' rewrite the same number.
        If sngVerticalSpaceUsed >= _CEngineRef.STYLE2_3_MaxVerticalDistanceUsed Then _CEngineRef.STYLE2_3_MaxVerticalDistanceUsed = sngVerticalSpaceUsed

    End Sub
    ''' <summary>
    ''' Uses the same formula as the single-ended version. Differential callers pass the Y of the
    ''' outer trace, so the result covers both traces of the pair.
    ''' </summary>
    Private Sub UpdateVerticalSpaceUsed_DIFF(ByVal sngOuterTraceY As Single, ByVal sngW1 As Single, ByVal sngLaunchPadY As Single, ByVal AboveOrBelow As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT)

        'We measure to the top edge of the max W1 trace width OR the bottom edge (depending if a structure is below the ground or above the ground in the stackup)
        ' as the max distance used since the bends are not included.  It is a good approximation though.

        Dim sngTraceWidthEdge As Single
        Dim sngVerticalSpaceUsed As Single
        Dim sngHalfVerticalSpaceUsed As Single

        If (AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND) Then
            sngTraceWidthEdge = sngOuterTraceY - (sngW1 / 2)
        ElseIf AboveOrBelow = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND Then
            sngTraceWidthEdge = sngOuterTraceY + (sngW1 / 2)
        End If

        sngHalfVerticalSpaceUsed = Math.Abs((sngTraceWidthEdge - sngLaunchPadY))
        sngVerticalSpaceUsed = Math.Abs((sngLaunchPadY - _sngCenterOfCouponY)) + sngHalfVerticalSpaceUsed

        If sngVerticalSpaceUsed >= _CEngineRef.STYLE2_3_MaxVerticalDistanceUsed Then _CEngineRef.STYLE2_3_MaxVerticalDistanceUsed = sngVerticalSpaceUsed
    End Sub


    ''' <summary>
    ''' Returns the distance from the pad row to the current structure's run. It is the row spacing
    ''' times the number of structures including this one, plus the summed footprint of earlier
    ''' structures, plus a type-specific half-width term, plus STYLE2_3_AdditionalStructureYOffset.
    ''' Example broadside: spacing 20 with one earlier structure gives 40, earlier W1+O1 of 30 gives
    ''' 70, current (8+12)/2 gives 80, and an offset of 5 gives 85.
    ''' </summary>
    Private Function GetTraceYSpacing(ByVal intPadSignalID As Integer, ByVal intTargetLayer As Integer, ByVal sngCurrentW1 As Single, ByVal sngCurrentS1 As Single, ByVal sngCurrentO1 As Single, ByVal sngCurrentG1 As Single, ByVal sngCurrentD1 As Single, ByVal eCurrentStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE) As Single

        Dim sngYSpace As Single = 0
        ' NumberOfstructuresAssignedOnRowOfPads returns an untyped value, so CInt converts it. The
        ' +1 counts the structure being placed now.
        Dim intStructureCount As Integer = (CInt(NumberOfstructuresAssignedOnRowOfPads(intPadSignalID, intTargetLayer)) + 1)

        ' Single-ended, differential and coplanar waveguide types add half of W1. Coplanar strips
        ' also add G1 and D1. A type that matches no branch gets only the additional offset.
        If (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(eCurrentStructureType).Item1) Then
            sngYSpace = _CEngineRef.STYLE2_3_SpaceBetweenStructures * intStructureCount + CalculateTraceWidthsAndSeparationsSofar(intPadSignalID, intTargetLayer) + sngCurrentW1 / 2

        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eCurrentStructureType).Item1) Then
            sngYSpace = _CEngineRef.STYLE2_3_SpaceBetweenStructures * intStructureCount + CalculateTraceWidthsAndSeparationsSofar(intPadSignalID, intTargetLayer) + sngCurrentW1 / 2

        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarStrips(eCurrentStructureType)) Then
            sngYSpace = _CEngineRef.STYLE2_3_SpaceBetweenStructures * intStructureCount + CalculateTraceWidthsAndSeparationsSofar(intPadSignalID, intTargetLayer) + sngCurrentG1 + sngCurrentD1 + sngCurrentW1 / 2

        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarWaveguide(eCurrentStructureType)) Then
            sngYSpace = _CEngineRef.STYLE2_3_SpaceBetweenStructures * intStructureCount + CalculateTraceWidthsAndSeparationsSofar(intPadSignalID, intTargetLayer) + sngCurrentW1 / 2
        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(eCurrentStructureType)) Then
            ' Broadside centers the pair, so half of W1 plus O1 is added. This matches the W1 + O1
            ' that CalculateTraceWidthsAndSeparationsSofar later records for it.
            sngYSpace = _CEngineRef.STYLE2_3_SpaceBetweenStructures * intStructureCount + CalculateTraceWidthsAndSeparationsSofar(intPadSignalID, intTargetLayer) + ((sngCurrentW1 + sngCurrentO1) / 2)
        End If

        sngYSpace += _CEngineRef.STYLE2_3_AdditionalStructureYOffset
        Return sngYSpace

    End Function

    ''' <summary>
    ''' Sums the Y footprint of every structure already stamped on the row. It scans layers from the
    ''' first stack layer (or from the layer just below the nearest plane above the target) up to
    ''' the target layer. Within each layer it steps signal IDs from the row's last pad down to the
    ''' first pad + 2, in steps of 2. Example: a differential pair with W1 5 and S1 6 adds 16, and a
    ''' broadside with W1 8 and O1 12 adds 20, giving 36.
    ''' </summary>
    Private Function CalculateTraceWidthsAndSeparationsSofar(ByVal intPadSignalID As Integer, ByVal intTargetLayer As Integer) As Single

        Dim sngEdgeYSpacing As Single = 0
        ' The parity of the pad's signal ID selects the above-ground or below-ground row, and that
        ' row's first and last pad IDs bound the search.
        Dim eStructurePlacement As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT = IsSignalAboveOrBelowGND(intPadSignalID)

        ' Get the first and last structure on a row.
        Dim LR_PadIDs_Struct As MConstants_MISC.structFIRST_LAST_PAD_ID_IN_ROW_DATA = Get_First_And_Last_PadID_InRow(eStructurePlacement)
        Dim intFirstStackLayer As Integer = Me._CEngineRef.StackupRef.LayersList(0).LayerNumber

        Dim sngW1 As Single
        Dim sngS1 As Single
        Dim sngD1 As Single
        Dim sngG1 As Single
        Dim sngO1 As Single

        '*** Get the first layer to add structures too if a plane interupts

        Dim i As Integer = Get_Plane_Or_MixedPlane_Layer_Above_Current_Layer(intTargetLayer)
        ' i holds the plane layer here, and a value above zero means a plane or mixed-as-plane
        ' layer lies above the target. The same variable is reused as the layer loop counter
        ' below.
        If i > 0 Then
            ' Check if there is a structure assigned below the plane or mixed as plane layer
            Dim intSignalPadIDAfterPlane As Integer = Get_First_Structure_AssigedPadID_AfterPlane(i, LR_PadIDs_Struct.FirstPadID, LR_PadIDs_Struct.LastPadID)
            ' A structure directly below the plane moves the search start to that pad, so
            ' structures above the plane are not added in.
            If intSignalPadIDAfterPlane > 0 Then
                ' Reassign LR_PadIDs_Struct.LastPadID so that the search starts at the first structure after the plane.
                LR_PadIDs_Struct.LastPadID = intSignalPadIDAfterPlane
            End If

            ' Force First Stack Layer to one layer below the Plane or Mixed
            intFirstStackLayer = i + 1

        End If


        Dim intPadIndex As Integer = 0
        Dim k As Integer
        ' Add all trace widths for column that has structures assigned to it.
        For i = intFirstStackLayer To intTargetLayer ' Loop through each Signal layer (For example, RGB or RGBT or RGBTB or RGB B)
            ' Modifying k inside the body changes the next iteration in VB. The extra -2 on
            ' two-trace types makes the loop step 4, which skips the partner signal ID of the pair
            ' so its footprint is not counted twice.
            For k = LR_PadIDs_Struct.LastPadID To LR_PadIDs_Struct.FirstPadID + 2 Step -2 ' Go through all signal pad with same Signal ID but opposite layer

                ' Find the pad on layer specified in i and loop through all signal leads until we have the same SignalID
                For intPadIndex = 0 To _CEngineRef.SignalPadList.Count - 1
                    ' Only pads stamped with a positive ID on this layer count. Pads stamped -1000
                    ' - ID because they are off the structure's layers are excluded.
                    If (_CEngineRef.SignalPadList(intPadIndex).PadLayer = i AndAlso _CEngineRef.SignalPadList(intPadIndex).SignalID = k AndAlso _CEngineRef.SignalPadList(intPadIndex).StructureID > 0) Then
                        ' Converts the structure ID stored on the pad into an index into
                        ' StructuresUsedList, which supplies the dimensions below.
                        Dim intTempStructureIndex As Integer = Get_Structure_Index(_CEngineRef.SignalPadList(intPadIndex).StructureID)

                        sngW1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_W1
                        sngS1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_S1
                        sngD1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_D1
                        sngG1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_G1
                        sngO1 = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_O1

                        Dim eStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = _CEngineRef.ImpStructuresRef.StructuresUsedList(intTempStructureIndex).Structure_MainType

                        ' The checks run in order, and the single-ended coplanar strip test comes
                        ' before the any-coplanar-strips test. The later branch therefore only
                        ' catches the differential strip, which adds 2*W1 + S1 + 2*D1 + 2*G1.
                        If (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(eStructureType).Item1) Then
                            sngEdgeYSpacing += sngW1

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eStructureType).Item1) Then
                            sngEdgeYSpacing += sngW1 * 2 + sngS1
                            'Decrement adjust incrementing SignalID by 2 ( For example. 2, 4, 6 etc)
                            k -= 2

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlySingleEndedCoplanarStrips(eStructureType).Item1) Then 'Coplanar strip
                            sngEdgeYSpacing += (sngW1 + sngD1 * 2 + sngG1 * 2)

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarStrips(eStructureType)) Then   ''' diff coplanar strip
                            sngEdgeYSpacing += (sngW1 * 2 + sngS1 + sngD1 * 2 + sngG1 * 2)
                            'Decrement adjust incrementing SignalID by 2 (example. 2, 4, 6 etc)
                            k -= 2

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(eStructureType).Item1) Then 'Coplanar waveguide
                            sngEdgeYSpacing += sngW1

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(eStructureType).Item1) Then 'diff cpw
                            sngEdgeYSpacing += (sngW1 * 2 + sngS1)
                            'Decrement adjust incrementing SignalID by 2 (example. 2, 4, 6 etc)
                            k -= 2

                        ElseIf (ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(eStructureType)) Then
                            ' Broadside adds W1 + O1 and, like the other two-trace types, skips
                            ' the partner signal ID.
                            sngEdgeYSpacing += (sngW1 + sngO1)
                            'Decrement adjust incrementing SignalID by 2 (example. 2, 4, 6 etc)
                            k -= 2
                        End If

                    End If
                Next intPadIndex

            Next k
        Next i

        Return sngEdgeYSpacing
    End Function

    ''' <summary>
    ''' Counts the structures on the target's row from the row's last pad ID down to the target ID +
    ''' 2. The count covers every layer from the first stack layer (or the one below an interrupting
    ''' plane) to the target layer. Parameters and return value are untyped. If the last pad ID is
    ''' below the target + 2, the loop does not run and the result is 0.
    ''' </summary>
    Private Function NumberOfstructuresAssignedOnRowOfPads(intTargetPadSignalID, intTargetLayer)

        Dim intPadIndex As Integer = 0
        Dim intStructureCount As Integer = 0
        Dim intPreviousStructureID As Integer = 0
        Dim intParallelPadSignalID As Integer = 0

        Dim eStructurePlacement As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT = IsSignalAboveOrBelowGND(intTargetPadSignalID)
        Dim LR_PadIDs_Struct As MConstants_MISC.structFIRST_LAST_PAD_ID_IN_ROW_DATA = Get_First_And_Last_PadID_InRow(eStructurePlacement)
        Dim intFirstStackLayer As Integer = Me._CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Check if we are starting on a plane layer.  If we are, restart on the layer
        ' after the plane(or mixed as plane) layer.
        Dim intPlaneLayer As Integer = Get_Plane_Or_MixedPlane_Layer_Above_Current_Layer(intTargetLayer)
        ' The plane handling is the same as in CalculateTraceWidthsAndSeparationsSofar, so the
        ' count and the footprint sum cover the same pads.
        If intPlaneLayer > 0 Then
            ' Check if there is a structure assigned below the plane or mixed as plane layer
            Dim intSignalPadIDAfterPlane As Integer = Get_First_Structure_AssigedPadID_AfterPlane(intPlaneLayer, LR_PadIDs_Struct.FirstPadID, LR_PadIDs_Struct.LastPadID)
            If intSignalPadIDAfterPlane > 0 Then
                ' Reassign LR_PadIDs_Struct.LastPadID so that the search starts at the first structure after the plane.
                LR_PadIDs_Struct.LastPadID = intSignalPadIDAfterPlane
            End If

            ' Force First Stack Layer to one layer below the Plane or Mixed
            intFirstStackLayer = intPlaneLayer + 1

        End If

        'Loop through all Signal layer (RGB or RGBT or RGBTB or RGB B)
        For i As Integer = intFirstStackLayer To intTargetLayer
            ' Parallel Signal Pad = target pad signal ID + 2.
            ' Target Pad Signal ID = parallel pad signal ID + 2 (for example: Coupons are done in pair, if the first pair is 2 and 4 then 
            ' the signal ID is incremented by 2 according to coupon RGBX 5 on left and RGBX 6 on right).
            For intParallelPadSignalID = LR_PadIDs_Struct.LastPadID To intTargetPadSignalID + 2 Step -2
                ' Look through every signal pad (Target Pad Signal ID) on Layer i in order to find a trace.  Once it has been determined that a structure
                ' has been assigned to the same column for a specific layer the search is stopped since only one structure can be assigned to
                For intPadIndex = 0 To _CEngineRef.SignalPadList.Count - 1
                    ' A hit whose structure ID equals the previous hit is not counted again. A
                    ' structure stamped on pads found one after another is therefore counted once,
                    ' and only consecutive repeats are collapsed this way.
                    If (_CEngineRef.SignalPadList(intPadIndex).PadLayer = i AndAlso _CEngineRef.SignalPadList(intPadIndex).SignalID = intParallelPadSignalID AndAlso _CEngineRef.SignalPadList(intPadIndex).StructureID > 0 AndAlso _CEngineRef.SignalPadList(intPadIndex).StructureID <> intPreviousStructureID) Then
                        intStructureCount = intStructureCount + 1
                        intPreviousStructureID = _CEngineRef.SignalPadList(intPadIndex).StructureID
                        ' Exit For leaves only the pad loop, so each layer and signal ID pair adds
                        ' at most one to the count.
                        Exit For
                    End If
                Next intPadIndex
            Next intParallelPadSignalID
        Next i

        Return intStructureCount
    End Function


    ''' <summary>
    ''' Scans signal IDs from the last one down to the first + 2 in steps of 2. It looks on the
    ''' layer just below the given plane and returns the first ID whose pad carries a positive
    ''' structure ID. It returns 0 when nothing is found or when the plane layer is not above zero,
    ''' because the result starts at its default of 0.
    ''' </summary>
    Private Function Get_First_Structure_AssigedPadID_AfterPlane(ByVal intPlaneOrMixedAsPlaneLayer As Integer, ByVal intFirstSignalID As Integer, ByVal intLastSignalID As Integer) As Integer

        Dim intTempSignalPadIndex As Integer
        Dim intTempSignalPadID As Integer
        Dim intStructurePadID As Integer = 0
        Dim intResult As Integer

        ' Check that we are passing a valid Plane or Mixed as Plane Layer
        If intPlaneOrMixedAsPlaneLayer > 0 Then
            ' Check Path from LastSignalID to 2 below FirstSignalID for a structure starting at the Layer directly below the Plane or Mixed as Plane Layer.
            ' Search from the last structure pad down to the second structure pad.
            For intTempSignalPadID = intLastSignalID To intFirstSignalID + 2 Step -2
                ' Get the SignalPad index based upon the intTempSignalPadID and the Layer directly below the Plane or Mixed as Plane layer
                intTempSignalPadIndex = Get_Signal_Pad_Index(intTempSignalPadID, intPlaneOrMixedAsPlaneLayer + 1)

                ' Check if a Structure has been assigned to this pad.
                ' A Structure ID has been assigned to the pad if the "StructureID" 
                ' field contains a value greater than zero.
                If _CEngineRef.SignalPadList(intTempSignalPadIndex).StructureID > 0 Then
                    ' The scan goes from the end of the row inward, so the pad farthest along the
                    ' row that carries a structure wins.
                    intStructurePadID = intTempSignalPadID
                    Exit For
                End If
            Next intTempSignalPadID

            intResult = intStructurePadID ' Return value for IF statement "If intSignalPadIDAfterPlane > 0 Then"
        End If

        Return intResult
    End Function

#End Region


#Region "Lists of Incomplete Structures/Handles Errors when Structures  Cannot Be added"

    ''' <summary>
    ''' Each entry is an index into StructuresUsedList, not a structure ID. The message lists the
    ''' matching Structure_ID values, one per line, in a modal box. An empty list shows nothing.
    ''' </summary>
    Private Sub DisplayUnaddedStructures(ByRef UnAddedStructuresArray As ArrayList)

        Dim strPrintList As String = ""

        If UnAddedStructuresArray.Count > 0 Then
            strPrintList = "The Following structures could not be added.  More Pads required:" + vbCrLf

            For i As Integer = 0 To UnAddedStructuresArray.Count - 1
                strPrintList = strPrintList + CStr(_CEngineRef.ImpStructuresRef.StructuresUsedList(CInt(UnAddedStructuresArray(i))).Structure_ID) + vbCrLf
            Next i
            MsgBox(strPrintList)
        End If

    End Sub

    ''' <summary>
    ''' Even signal IDs map to the below-ground row and positive odd IDs to the above-ground row. A
    ''' negative odd ID gives Mod -1, matches no case, and returns the enum's default value.
    ''' </summary>
    Private Function IsSignalAboveOrBelowGND(ByVal intSignalID As Integer) As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT

        Dim ereturn As MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT

        Select Case intSignalID Mod 2
            Case 0  'Even number
                ereturn = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.BELOWGND
            Case Is > 0 ' Odd number
                ereturn = MConstants_MISC.eSTYLE2_3_SIGNALPLACEMENT.ABOVEGND
        End Select

        Return ereturn

    End Function

    ''' <summary>
    ''' Finds the receive pad paired with a launch pad, using half the total pad count as the
    ''' segment count n. With n = 10, even ID 4 gives 4 + (10-4+1)*2 = 18, and odd ID 3 gives 3 +
    ''' (10-3)*2 = 17. It then looks up that signal ID on the requested layer.
    ''' </summary>
    Private Function Get_Opposite_EndPad_Index_Style2_3(ByVal LaunchPadSignalID As Integer, ByVal intLayer As Integer) As Integer

        Dim intNumberofSegments As Integer = 0
        Dim intOppositeSignalID As Integer = 0
        Dim blnIsEvenSignalID As Boolean = False


        'Find the Opposite SignalID
        intNumberofSegments = CInt(_CEngineRef.TotalNumberOfSignalPads / 2)
        blnIsEvenSignalID = False
        If LaunchPadSignalID Mod 2 = 0 Then
            blnIsEvenSignalID = True
        End If

        If blnIsEvenSignalID Then
            intOppositeSignalID = (LaunchPadSignalID) + (((intNumberofSegments - LaunchPadSignalID) + 1) * 2)
        Else
            intOppositeSignalID = (LaunchPadSignalID) + (((intNumberofSegments - LaunchPadSignalID)) * 2)
        End If

        'Return PadIndex 
        Return Get_Signal_Pad_Index(intOppositeSignalID, intLayer)


    End Function


#End Region


#Region "Error Checking and Rule Checking for Style 2-3"
    ''' <summary>
    ''' Rebuilds the error list from the class flags each time it is called, clearing earlier
    ''' results first. For each set flag it adds one error with a localized message and solution, in
    ''' the order: coupon too short, text pad collision, via holes larger than signal pads, via
    ''' holes larger than ground pads.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection
        _ErrorColl.Clear()

        'Base Class Errors
        If _blnCouponTooShort Then 'Coupon ran out of room to add structures
            Dim err001 As CCouponError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(err001)
        End If

        'Important Text - pad collision
        If _blnImpText_PadCollision Then
            Dim err003 As CCouponError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_003_IMP_TEXT_PAD_COLLISION"), _locErrorStringResource.GetString("STR_SOL_003b_IMP_TEXT_PAD_COLLISION"))
            _ErrorColl.Add(err003)
        End If

        'via hole larger than pad
        If _blnViaHolesLargerThanSignalPads Then
            Dim err005 As CCouponError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), _locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"))
            _ErrorColl.Add(err005)
        End If

        If _blnViaHolesLargerThanGroundPads Then
            Dim err006 As CCouponError = New CCouponError(_locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), _locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"))
            _ErrorColl.Add(err006)
        End If

        CheckForErrors = _ErrorColl

    End Function


#End Region


End Class
