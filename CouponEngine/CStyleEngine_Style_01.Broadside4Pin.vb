Imports System.Drawing


Partial Public NotInheritable Class CStyleEngine_Style_01


    '*************************************************************************************************
    'PRIVATE REFERENCE TO THE MAIN COUPON ENGINE CLASS
    '*************************************************************************************************
    '*************************************************************************************************
    '*************************************************************************************************


    Private Sub Generate_BroadsideStructure_4_Pin(ByVal pintSignalID As Integer,
                                                  ByVal pintGroundID As Integer,
                                                  ByVal pintStructureIndex As Integer,
                                                  ByVal pLayer As StackLayerData.CLayer, 'current build Layer Object (layer shape where features are built)
                                                  ByVal ppntSignalPadPosition As PointF,
                                                  ByVal pblnIsFirstStructure As Boolean)


        ' Pad IDs use four consecutive offsets from each base ID: +0 is pin 1, +2 is pin 1 dyff,
        ' +1 is pin 2 and +3 is pin 2 dyff. Callers must leave all four free for both pintSignalID
        ' and pintGroundID.
        Dim objGroundPad_Pin1 As CCouponPad_Ground
        Dim objGroundPad_Pin1Dyff As CCouponPad_Ground
        Dim objGroundPad_Pin2 As CCouponPad_Ground
        Dim objGroundPad_Pin2Dyff As CCouponPad_Ground
        Dim sngStructureLeftExtent_X As Single = 0.0!


        ' Probe footprint positions are scaled by this factor, but the STYLE1 sizes and spacings
        ' are used as they are. Keep that split when adding new dimensions.
        Dim sngUnitConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor

        '--------------------------------------------------------------------------------------------------------

        'ADD EXTRA SPACE TO STRUCTURES BASED ON PIN 1 PIN 2 DISTANCE
        If pblnIsFirstStructure Then
            ' PointF is a value type passed ByVal, so this shift moves only this call's copy of
            ' the position. The first structure is pushed down by the pin 1 ground offset so its
            ' ground pad stays on the coupon, while later ones use the fixed structure spacing.
            ppntSignalPadPosition.Y += Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitConversionFactor)
        Else
            ppntSignalPadPosition.Y += CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        ' This is the drill span shared by all eight holes of the structure.
        Dim structHoleInfo As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim intPTHEndLayerTop As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber 'layer_name.screen - current gerber film file #


        '-------------------------------------------------------------------------------------------------
        'GET PROBE MECHANICAL DATA
        '-------------------------------------------------------------------------------------------------

        Dim pntPin1Offset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitConversionFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitConversionFactor) 'positive E9 Direction
        Dim pntPin2Offset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngUnitConversionFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngUnitConversionFactor) 'positive E9 Direction
        '-------------------------------------------------------------------------------------------------


        '------------------------------------------------------------------------------------------------------          
        'CREATE NORMAL BROADSIDE STRUCTURES - 4 PROBE PADS
        '------------------------------------------------------------------------------------------------------    
        Dim intLayerNumber As Integer = pLayer.LayerNumber
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType


        Dim intCircuitID As Integer

        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intCircuitID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            ' Layers other than SignalLayer1 get a negative circuit ID, -1000 minus the structure
            ' ID (ID 5 gives -1005). This keeps the features on each layer of the pair apart and
            ' never collides with a non-negative structure ID.
            intCircuitID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        'DEFINES THE ROUTE HEIGHT BETWEEN THE 4 PROBE PAD POINTS
        Dim sngSignalPadPitch As Single = (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitConversionFactor) - (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitConversionFactor)

        ' This is the Y midway between the two pad rows, and the traces are centered on it.
        Dim sngStructureCenterY As Single = ppntSignalPadPosition.Y + (sngSignalPadPitch / 2)


        'STRUCTURE AIR GAP DISTANCE IS GOING TO BE SMALLER AT THE DEFINED LEFT PAD LOCATION.
        'NEED TO DEFINE INCREASED STRUCTURE AIR GAP SEPERATION
        Dim sngTraceSeparation As Single = System.Math.Abs(0 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2) + System.Math.Abs(0 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2)

        ' Only plane layers get anti pads, cleared larger than the signal pad by
        ' STYLE1_Anti_Pad_Addition_Size. They must share the signal pad IDs so each clearance
        ' matches its pad.
        If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            'CREATE ANTI PADS - LAYER NEGATIVE
            'PIN 1
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            'PIN 1 dyff
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        'CREATE SIGNAL PADS
        'PIN 1
        CEngineRef.AddPad_Signal(intCircuitID, pintSignalID, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        'GROUND PADS
        objGroundPad_Pin1 = New CCouponPad_Ground(pintGroundID, New PointF(ppntSignalPadPosition.X + pntPin1Offset.X, ppntSignalPadPosition.Y + pntPin1Offset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad_Pin1)

        'PIN 1 dyff
        CEngineRef.AddPad_Signal(intCircuitID, pintSignalID + 2, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        'GROUND PADS - MPAD
        objGroundPad_Pin1Dyff = New CCouponPad_Ground(pintGroundID + 2, New PointF(ppntSignalPadPosition.X + pntPin2Offset.X, ppntSignalPadPosition.Y + pntPin2Offset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad_Pin1Dyff)
        ' This is the left edge of the pin 1 ground pad, which the text routines receive as their
        ' start X.
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + pntPin1Offset.X - (CEngineRef.STYLE1_Ground_Pad_Size / 2)
        '--------------------------------------------------------------------------------------------------------
        'ADD SIGNAL PAD VIA HOLES - FROM GROUND PAD TO CONNTECTING SURFACE LAYER
        'THERMAL RELIEFS WILL ADD ZERO OHM CONNECTION
        'MAKE SURE TO SET NET LIST VIA ON GROUND TO SMALL AS NOTHING CAN BE TIED TO THE COPPER AROUND THE GROUND PAD
        '--------------------------------------------------------------------------------------------------------

        'ADD PTH SIGNAL VIAS - top layer to bottom layer
        If intLayerNumber = intPTHEndLayerTop Then
            ' Holes are added only while building the first stackup layer. Each hole already spans
            ' StartLayer to EndLayer, so adding them on every layer would duplicate the drills.
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + pntPin1Offset.X, ppntSignalPadPosition.Y + pntPin1Offset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + pntPin2Offset.X, ppntSignalPadPosition.Y + pntPin2Offset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        '--------------------------------------------------------------------------------------------------------------------------
        'ADD TRACES
        '--------------------------------------------------------------------------------------------------------------------------

        '1x1 TRACES
        'OFFSET SIGNAL POINTS JUST IN CASE SIGNAL PADS ARE AN AUTOROUTE POINT
        'NOTE - MUST HAVE SAME TRACE WIDTH TO SIGNAL PADS ELSE AUTOROUTER WILL TRIM THE TRACE
        'SIGNAL 1
        Dim sngUpperTraceY As Single = sngStructureCenterY - sngTraceSeparation / 2
        Dim sngLowerTraceY As Single = sngStructureCenterY + sngTraceSeparation / 2

        ' The skew equals the vertical drop from the pad row to the trace row, so each end jog
        ' runs at 45 degrees. For example, a row spacing of 0.10 and an O1 of 0.02 give a skew of
        ' 0.05 - 0.01 = 0.04, so the trace goes from (X, Y) to (X + 0.04, Y + 0.04).
        Dim sngJogLength As Single = sngUpperTraceY - ppntSignalPadPosition.Y

        Dim sngJogEndX As Single = ppntSignalPadPosition.X + sngJogLength

        Dim pntUpperSeg1Start As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        Dim pntUpperSeg1End As New PointF(sngJogEndX, sngUpperTraceY)
        ' Each segment gets its own endpoint copy, with the same coordinates, so consecutive
        ' segments meet exactly.
        Dim pntUpperSeg2Start As New PointF(pntUpperSeg1End.X, pntUpperSeg1End.Y)
        ' The straight run stops one skew short of X + STYLE1_TraceLength, and the closing jog
        ' adds the skew back. So the pin 2 pads always land exactly STYLE1_TraceLength to the
        ' right of the pin 1 pads.
        Dim pntUpperSeg2End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngUpperTraceY)
        Dim pntUpperSeg3Start As New PointF(pntUpperSeg2End.X, pntUpperSeg2End.Y)
        Dim pntUpperSeg3End As New PointF(pntUpperSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y)

        ' The second row jogs upward by the same skew, because sngLowerTraceY - (Y + pitch) =
        ' -(pitch / 2 - separation / 2). Both traces therefore converge toward the midpoint
        ' symmetrically.
        Dim pntLowerSeg1Start As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        Dim pntLowerSeg1End As New PointF(sngJogEndX, sngLowerTraceY)
        Dim pntLowerSeg2Start As New PointF(pntLowerSeg1End.X, pntLowerSeg1End.Y)
        Dim pntLowerSeg2End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngLowerTraceY)
        Dim pntLowerSeg3Start As New PointF(pntLowerSeg2End.X, pntLowerSeg2End.Y)
        Dim pntLowerSeg3End As New PointF(pntLowerSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

        'ADD ROUTE TRACES FOR 3-4 PIN COUPON STRUCTURE
        If intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 Then
            'Create Top Trace Lines 
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                CEngineRef.AddTrace(intCircuitID, pntLowerSeg1Start, pntLowerSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCircuitID, pntLowerSeg2Start, pntLowerSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCircuitID, pntLowerSeg3Start, pntLowerSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        ElseIf intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2 Then
            'Create Bottom Trace Lines 
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                CEngineRef.AddTrace(intCircuitID, pntUpperSeg1Start, pntUpperSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCircuitID, pntUpperSeg2Start, pntUpperSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCircuitID, pntUpperSeg3Start, pntUpperSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        'ADD ANTIPAD TO THE OTHER END OF THE PROBE PADS - ANTIPAD - TRACE EXTENDS PAST COUPON BOUNDARY - ADD ANTIPAD ON OTHER SIDE FOR FULL ANTIPAD
        'SET NEGATIVE TO LAYER IF LAYER IS OF TYPE GROUND/POWER ELSE SET POSTIVE        
        If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            'PIN2 side
            CEngineRef.Add_AntiPad(New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            'PIN2 dyff side
            CEngineRef.Add_AntiPad(New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        'SIGNAL PADS
        'PIN 2
        CEngineRef.AddPad_Signal(intCircuitID, pintSignalID + 1, New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        'PIN 2 GROUND PAD
        objGroundPad_Pin2 = New CCouponPad_Ground(pintGroundID + 1, New PointF(pntUpperSeg3End.X + Math.Abs(pntPin1Offset.X), ppntSignalPadPosition.Y + pntPin1Offset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad_Pin2)
        'PIN 2 dyff side
        CEngineRef.AddPad_Signal(intCircuitID, pintSignalID + 3, New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        'PIN 2 dyff side GROUND PAD
        objGroundPad_Pin2Dyff = New CCouponPad_Ground(pintGroundID + 3, New PointF(pntLowerSeg3End.X + Math.Abs(pntPin2Offset.X), ppntSignalPadPosition.Y + pntPin2Offset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad_Pin2Dyff)

        'ADD VIAS
        'ADD PTH SIGNAL VIAS - top layer to bottom layer
        If intLayerNumber = intPTHEndLayerTop Then
            'Pin 2
            CEngineRef.AddHole(New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            'Pin 2 ground
            CEngineRef.AddHole(New PointF(pntUpperSeg3End.X + Math.Abs(pntPin1Offset.X), ppntSignalPadPosition.Y + pntPin1Offset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            'Pin 2 dyff
            CEngineRef.AddHole(New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            'Pin 2 dyff ground
            CEngineRef.AddHole(New PointF(pntLowerSeg3End.X + Math.Abs(pntPin2Offset.X), ppntSignalPadPosition.Y + pntPin2Offset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleInfo.StartLayer, structHoleInfo.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        ' Both signal layers of the pair go into the impedance string, whichever layer is being
        ' built.
        Dim intTopSignalLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intBottomSignalLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2

        'IF FIRST SURFACE LAYER - TOP LAYER
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            ' The top label is drawn only on the first stackup layer, and only when upper surface
            ' text is enabled.
            If pLayer.LayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then
                'ADD IMPEDANCE STRING TO THE END OF THE DIFFERENTIAL STRUCTURE
                Dim strImpedance As String = GenerateImpedanceString(pintStructureIndex, intTopSignalLayer, intBottomSignalLayer)
                Dim sngTextRightExtent As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intCircuitID, sngStructureLeftExtent_X, intLayerNumber)

                'ADD IN ARROW POINTER TO POINT THE DIFFERENTIAL STRUCTURE
                'DIRECTION OF WORDS IS REVERSED IN COUPON LIST
                Dim strArrowString As String = "->"
                ' The value returned by the text routine is used as the arrow's X coordinate, so
                ' the arrow follows directly after the impedance text.
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), strArrowString, intCircuitID, sngStructureLeftExtent_X, pLayer.LayerNumber)
            End If
        End If

        'IF LAST SURFACE LAYER - BOTTOM LAYER
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            ' The bottom label uses the reversed text routine so it reads correctly from the
            ' bottom side.
            If pLayer.LayerNumber = CEngineRef.StackupRef.LastLayerNumber Then
                'ADD IMPEDANCE STRING TO THE START OF THE DIFFERENTIAL STRUCTURE
                'DIRECTION OF WORDS IS REVERSED IN COUPON LIST
                Dim strImpedance As String = GenerateImpedanceString(pintStructureIndex, intTopSignalLayer, intBottomSignalLayer)
                Dim sngTextRightExtent As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intCircuitID, sngStructureLeftExtent_X)

                'ADD IN ARROW POINTER TO POINT THE DIFFERENTIAL STRUCTURE
                'DIRECTION OF WORDS IS REVERSED IN COUPON LIST
                Dim strArrowString As String = "->"
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), strArrowString, intCircuitID, sngStructureLeftExtent_X, pLayer.LayerNumber)
            End If
        End If

        ' This call is made for every layer passed in. The routine receives the layer number to
        ' decide what to draw.
        If CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then
            'ADD IMPEDANCE STRING TO THE START OF THE DIFFERENTIAL STRUCTURE
            'DIRECTION OF WORDS IS REVERSED IN COUPON LIST
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intCircuitID, sngStructureLeftExtent_X)
        End If

        'MOVE REFERENCE POINT OF COUPON DOWN TO BOTTOM OF STRUCTURE
        Dim sngLastPadHeight As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y
        ' This records the center, not the edge, of the pin 1 dyff ground pad as the structure's Y
        ' extent.
        _sngLastStructureYExtent = objGroundPad_Pin1Dyff.PadCenterPoint.Y

    End Sub

End Class
