Imports StackLayerData.CConstants
Imports System.Math
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class CStyleEngine_Style_01M

#Region " CLASS MEMBERS "

#End Region

#Region " EXPORT TO GERBER functions "

#Region " Generate_BroadsideStructure_4_Pin "
    'this function generates a broadside coupled structure
    '  The traces are terminated at both ends by signal pads, each with a ground pad beside it.
    '  The holes are only added while the first layer is generated.
    Private Sub Generate_BroadsideStructure_4_Pin(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, _
                                                    ByVal pintStructureIndex As Integer, ByVal pLayer As StackLayerData.CLayer, _
                                                    ByVal ppntSignalPadPosition As PointF)

        Dim sngStructureLeftExtent_X As Single
        Dim sngCurrentUnits_Conversion_Factor As Single

        'initialize
        sngStructureLeftExtent_X = 0

        'get the current unit of measure conversion factor
        sngCurrentUnits_Conversion_Factor = _
                   _CEngineRef.GetCurrentUnitsConversionFactor()

        'the structure y value passed in is the top of the structure area, increment the y value to get to the middle of the signal pad (top)
        ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + _
                 Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y _
                             * sngCurrentUnits_Conversion_Factor)

        'define the drill hole start/end layers
        Dim structHoleLayerStartEnd As structHOLELAYER_DATA
        'get the drill hole start end layer data
        structHoleLayerStartEnd = Get_DrillHole_StartEnd_Layer()

        'get the first layer for use in drill hole start/end
        Dim intFirstLayer As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        'define the offsets of the GND pads from center of ppntSignalPadPosition
        Dim pntBottomLeftSignalGND_P_PadOffset As PointF

        Dim pntBottomRightSignalGND_N_PadOffset As PointF

        ' Footprint entry 2 also gave the Abs shift applied to the pad row above. So when its Y is
        ' negative, the first ground pad lands back on the top of the structure area. With the
        ' area top at 0 and entry 2 Y of -1.5, the signal pad is at 1.5 and this ground pad at 0.
        pntBottomLeftSignalGND_P_PadOffset = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngCurrentUnits_Conversion_Factor, CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngCurrentUnits_Conversion_Factor)

        pntBottomRightSignalGND_N_PadOffset = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngCurrentUnits_Conversion_Factor, CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngCurrentUnits_Conversion_Factor)


        Dim layerType As eLAYERTYPE = _
                 pLayer.LayerType

        Dim intLayerNumber As Integer = pLayer.LayerNumber

        'depending on the signal layer number, use proper structureID
        Dim iStructureID As Integer
        ' Only SignalLayer1 carries the positive Structure_ID. Every other layer, SignalLayer2 and
        ' planes included, tags its pads and traces with -1000 minus the ID, so ID 5 becomes
        ' -1005.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            iStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            'we have a negative pad to identify
            iStructureID = -1000 - _
                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        'calc y offset from center of one pad to center of next (y+ or y-)
        'note: do not use Signal_Spc because it is not always correct and can add to confusion 
        Dim sngYOffset As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngCurrentUnits_Conversion_Factor - CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngCurrentUnits_Conversion_Factor
        ' Midpoint between the two signal pad rows; with pad Y 10 and sngYOffset 4 it is 12.
        ' sngYOffset is negative when footprint entry 1 has the smaller Y.
        Dim sngSignalAreaMidY As Single = _
                 ppntSignalPadPosition.Y + (sngYOffset / 2)

        'get the separation of the two traces
        Dim sngTraceSeparation As Single = _
                 Abs(0 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2) + _
                 Abs(0 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2)

        'on a reference plane layer, add antipads around the first pair of signal pads
        If layerType = eLAYERTYPE.PLANE OrElse layerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) Then

            'add an antipad at the first signal pad
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)

            'add an antipad at the second signal pad
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngYOffset), eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)

        End If

        'add the signal pad
        CEngineRef.AddPad_Signal(iStructureID, pintSignalID, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' Signal and ground pads share one ID scheme. +0 and +2 are the start pads of the first
        ' and second trace, and +1 and +3 are their end pads. Antipads reuse the signal IDs.
        Dim cpadGND_P As New CCouponPad_Ground(pintGroundID, New PointF(ppntSignalPadPosition.X + pntBottomLeftSignalGND_P_PadOffset.X, ppntSignalPadPosition.Y + pntBottomLeftSignalGND_P_PadOffset.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(cpadGND_P)

        'add the second signal pad
        CEngineRef.AddPad_Signal(iStructureID, pintSignalID + 2, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngYOffset), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' Both start ground pads are offset from the first signal pad, not from the second. Entry
        ' 3 of the footprint therefore gives this pad's position relative to the first pad.
        Dim cpadGND_N As New CCouponPad_Ground(pintGroundID + 2, New PointF(ppntSignalPadPosition.X + pntBottomRightSignalGND_N_PadOffset.X, ppntSignalPadPosition.Y + pntBottomRightSignalGND_N_PadOffset.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(cpadGND_N)

        ' The left edge of the first ground pad, which is passed to every text routine below.
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + pntBottomLeftSignalGND_P_PadOffset.X - (CEngineRef.STYLE1M_Ground_Pad_Size / 2)

        'add the holes
        'Do this only on the first (top) layer so that for subsequent layers the addhole will skip adding the holes due to duplicate locations.
        If intLayerNumber = intFirstLayer Then


            ' Each hole carries its own start and end layer from Get_DrillHole_StartEnd_Layer, so
            ' adding it on one layer is enough. These four positions must stay equal to the pad
            ' centers above.
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + pntBottomLeftSignalGND_P_PadOffset.X, ppntSignalPadPosition.Y + pntBottomLeftSignalGND_P_PadOffset.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)


            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngYOffset), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + pntBottomRightSignalGND_N_PadOffset.X, ppntSignalPadPosition.Y + pntBottomRightSignalGND_N_PadOffset.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

        End If

        'calc the y positions of the traces around the middle of the signal area
        Dim sngFirstTrace_Y As Single
        Dim sngSecondTrace_Y As Single
        Dim sngJogLength As Single

        ' The two trace lines are |Structure_O1| apart and centered on the midpoint between the
        ' signal pad rows. The first pad's trace takes the line with the smaller y, and the second
        ' pad's trace takes the larger one.
        sngFirstTrace_Y = sngSignalAreaMidY - (sngTraceSeparation / 2)
        sngSecondTrace_Y = sngSignalAreaMidY + (sngTraceSeparation / 2)

        'calc the offset in y of the trace from the signal pad center
        sngJogLength = sngFirstTrace_Y - ppntSignalPadPosition.Y

        Dim sngJogEndX As Single
        ' X where the diagonal jog from a start pad meets its trace line. The jog moves
        ' sngJogLength in y and the same distance in x, so it is drawn at 45
        ' degrees. With pad Y 10, sngYOffset 4 and Structure_O1 1, the trace lines sit at y 11.5
        ' and 12.5, the jog is 1.5 and this x is pad X + 1.5.
        sngJogEndX = (ppntSignalPadPosition.X) + sngJogLength

        'points of the trace starting at the first signal pad
        Dim pntTopLeftSignalTrace_P_StartPoint, pntTopLeftSignalTrace_N_StartPoint As PointF
        pntTopLeftSignalTrace_P_StartPoint = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        pntTopLeftSignalTrace_N_StartPoint = New PointF(sngJogEndX, sngFirstTrace_Y)

        Dim pntTopLeftSignalTrace_N_MidStartPoint As PointF
        ' Copy of the jog end, so the middle segment starts where the first segment stops.
        pntTopLeftSignalTrace_N_MidStartPoint = New PointF(pntTopLeftSignalTrace_N_StartPoint.X, pntTopLeftSignalTrace_N_StartPoint.Y)

        Dim pntTopLeftSignalTrace_P_MidEndPoint, pntTopLeftSignalTrace_N_MidEndPoint As PointF
        ' The straight coupled section stops one jog short of TraceLength, so the closing jog puts
        ' the end pad exactly TraceLength to the right of the start pad. With TraceLength 20 and a
        ' jog of 1.5, the straight part runs from pad X + 1.5 to pad X + 18.5. A TraceLength under
        ' twice the jog makes this segment run backwards.
        pntTopLeftSignalTrace_P_MidEndPoint = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngFirstTrace_Y)
        pntTopLeftSignalTrace_N_MidEndPoint = New PointF(pntTopLeftSignalTrace_P_MidEndPoint.X, pntTopLeftSignalTrace_P_MidEndPoint.Y)

        Dim pntTopLeftSignalTrace_P_EndPoint As PointF
        pntTopLeftSignalTrace_P_EndPoint = New PointF(pntTopLeftSignalTrace_N_MidEndPoint.X + sngJogLength, ppntSignalPadPosition.Y)

        'points of the trace starting at the second signal pad
        Dim pntBottomLeftSignalTrace_P_StartPoint, pntBottomLeftSignalTrace_N_StartPoint As PointF
        pntBottomLeftSignalTrace_P_StartPoint = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngYOffset)
        pntBottomLeftSignalTrace_N_StartPoint = New PointF(sngJogEndX, sngSecondTrace_Y)

        Dim pntBottomLeftSignalTrace_N_MidStartPoint As PointF
        pntBottomLeftSignalTrace_N_MidStartPoint = New PointF(pntBottomLeftSignalTrace_N_StartPoint.X, pntBottomLeftSignalTrace_N_StartPoint.Y)

        Dim pntBottomLeftSignalTrace_P_MidEndPoint As PointF
        pntBottomLeftSignalTrace_P_MidEndPoint = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngSecondTrace_Y)
        Dim pntBottomLeftSignalTrace_N_MidEndPoint As PointF
        pntBottomLeftSignalTrace_N_MidEndPoint = New PointF(pntBottomLeftSignalTrace_P_MidEndPoint.X, pntBottomLeftSignalTrace_P_MidEndPoint.Y)

        Dim pntBottomLeftSignalTrace_P_EndPoint As PointF
        pntBottomLeftSignalTrace_P_EndPoint = New PointF(pntBottomLeftSignalTrace_N_MidEndPoint.X + sngJogLength, ppntSignalPadPosition.Y + sngYOffset)

        '-------------------------------------------------------------------------------------------------------
        'add the traces on the signal layers
        If intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 Then
            'only add the traces to the appropriate layer
            If layerType = eLAYERTYPE.SIGNAL OrElse layerType = eLAYERTYPE.MIXED Then

                ' On SignalLayer1 the trace starts at the second signal pad. The three segments
                ' share endpoints, so they join without gaps. Traces are drawn only when the layer
                ' is SIGNAL or MIXED, so a PLANE layer gets pads but no traces.
                CEngineRef.AddTrace(iStructureID, pntBottomLeftSignalTrace_P_StartPoint, pntBottomLeftSignalTrace_N_StartPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(iStructureID, pntBottomLeftSignalTrace_N_MidStartPoint, pntBottomLeftSignalTrace_P_MidEndPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(iStructureID, pntBottomLeftSignalTrace_N_MidEndPoint, pntBottomLeftSignalTrace_P_EndPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
 
            End If
            'check if the signal is on the second signal layer
        ElseIf intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2 Then
            'only add the traces to the appropriate layer
            If layerType = eLAYERTYPE.SIGNAL OrElse layerType = eLAYERTYPE.MIXED Then


                ' On SignalLayer2 the trace starts at the first signal pad. The two traces
                ' therefore lie on different layers, |Structure_O1| apart in y.
                CEngineRef.AddTrace(iStructureID, pntTopLeftSignalTrace_P_StartPoint, pntTopLeftSignalTrace_N_StartPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(iStructureID, pntTopLeftSignalTrace_N_MidStartPoint, pntTopLeftSignalTrace_P_MidEndPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                CEngineRef.AddTrace(iStructureID, pntTopLeftSignalTrace_N_MidEndPoint, pntTopLeftSignalTrace_P_EndPoint, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)


            End If
        End If

        'on a reference plane layer, add antipads around the signal pads at the end of the traces
        If layerType = eLAYERTYPE.PLANE OrElse layerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) Then

            'add an antipad at the end of the first trace
            CEngineRef.Add_AntiPad(New PointF(pntTopLeftSignalTrace_P_EndPoint.X, pntTopLeftSignalTrace_P_EndPoint.Y), eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)

            'add an antipad at the end of the second trace
            CEngineRef.Add_AntiPad(New PointF(pntBottomLeftSignalTrace_P_EndPoint.X, pntBottomLeftSignalTrace_P_EndPoint.Y), eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)

        End If

        'add the signal pad at the end of the first trace
        CEngineRef.AddPad_Signal(iStructureID, pintSignalID + 1, New PointF(pntTopLeftSignalTrace_P_EndPoint.X, pntTopLeftSignalTrace_P_EndPoint.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' Abs keeps this ground pad to the right of its end signal pad whatever the sign of the
        ' footprint X offset. Its y is taken from the first start pad row, not from the end pad.
        Dim cpadGND_P_End As New CCouponPad_Ground(pintGroundID + 1, New PointF(pntTopLeftSignalTrace_P_EndPoint.X + Abs(pntBottomLeftSignalGND_P_PadOffset.X), ppntSignalPadPosition.Y + pntBottomLeftSignalGND_P_PadOffset.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(cpadGND_P_End)

        'add the signal pad at the end of the second trace
        CEngineRef.AddPad_Signal(iStructureID, pintSignalID + 3, New PointF(pntBottomLeftSignalTrace_P_EndPoint.X, pntBottomLeftSignalTrace_P_EndPoint.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' As on the P side, the y offset keeps the sign of entry 3's Y, matching the start pad.
        Dim cpadGND_N_End As New CCouponPad_Ground(pintGroundID + 3, New PointF(pntBottomLeftSignalTrace_P_EndPoint.X + Abs(pntBottomRightSignalGND_N_PadOffset.X), ppntSignalPadPosition.Y + pntBottomRightSignalGND_N_PadOffset.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(cpadGND_N_End)

        'add the holes at the end of the traces
        'on first layer only add the holes
        If intLayerNumber = intFirstLayer Then

            CEngineRef.AddHole(New PointF(pntTopLeftSignalTrace_P_EndPoint.X, pntTopLeftSignalTrace_P_EndPoint.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

            ' Must repeat the position of cpadGND_P_End so the hole lands in its pad.
            CEngineRef.AddHole(New PointF(pntTopLeftSignalTrace_P_EndPoint.X + Abs(pntBottomLeftSignalGND_P_PadOffset.X), ppntSignalPadPosition.Y + pntBottomLeftSignalGND_P_PadOffset.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(New PointF(pntBottomLeftSignalTrace_P_EndPoint.X, pntBottomLeftSignalTrace_P_EndPoint.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

            ' Must repeat the position of cpadGND_N_End so the hole lands in its pad.
            CEngineRef.AddHole(New PointF(pntBottomLeftSignalTrace_P_EndPoint.X + Abs(pntBottomRightSignalGND_N_PadOffset.X), ppntSignalPadPosition.Y + pntBottomRightSignalGND_N_PadOffset.Y), CEngineRef.STYLE1M_Via_Hole_Size, structHoleLayerStartEnd.StartLayer, structHoleLayerStartEnd.EndLayer, eHOLE_TYPE.NORMAL)

        End If

        '_________________________________________________________________________________
        'Add in the text at the top and bottom

        'get the top and bottom layer numbers
        Dim intTopLayer As Integer = _
                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intBottomLayer As Integer = _
                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2

        'generate Top Text
        If (CEngineRef.AllText_On_UpperSurfaceLayer_On) Then
            ' Every layer calls this routine, but the top text is written only on the stack's
            ' first layer.
            If (pLayer.LayerNumber = CEngineRef.StackupRef.FirstLayerNumber()) Then

                'get the impedance string
                Dim strImpedance As String = _
                    GenerateImpedanceString(pintStructureIndex, intTopLayer, intBottomLayer)

                'output Just the text using the first phrase/line coordinates.
                Dim sngLastPosition As Single
                ' Returns the x where the text ended, and the arrow starts there.
                sngLastPosition = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                 strImpedance, iStructureID, sngStructureLeftExtent_X, intLayerNumber)

                'output the arrow text
                Dim strArrow As String = "->"
                GenerateGerberStringLines_ArrowSymbol(New PointF(sngLastPosition, ppntSignalPadPosition.Y), strArrow, _
                               iStructureID, sngStructureLeftExtent_X, pLayer.LayerNumber)

            End If
        End If

        'generate Bottom Text
        If (CEngineRef.AllText_On_LowerSurfaceLayer_On) Then
            ' The bottom text is written only on the stack's last layer.
            If (pLayer.LayerNumber = CEngineRef.StackupRef.LastLayerNumber()) Then
                'get the impedance string
                Dim strImpedance As String

                strImpedance = _
                GenerateImpedanceString(pintStructureIndex, intTopLayer, intBottomLayer)

                'the string gets output from/right justified to the first position so shift right by the string length
                Dim sngLastPosition As Single

                ' The returned x again places the arrow, just past the reversed text.
                sngLastPosition = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                 strImpedance, iStructureID, sngStructureLeftExtent_X)

                'output the arrow text
                Dim strArrow As String

                strArrow = "->"

                GenerateGerberStringLines_ArrowSymbol(New PointF(sngLastPosition, ppntSignalPadPosition.Y), strArrow, _
                             iStructureID, sngStructureLeftExtent_X, pLayer.LayerNumber)
            End If
        End If

        'add impedance id text on inner layers
        If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
            'generate the text at the signal/ground pad location
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, _
                              ppntSignalPadPosition, iStructureID, sngStructureLeftExtent_X)
        End If

        'record the end of this structure
        _sngLastStructureYExtent = ppntSignalPadPosition.Y + sngYOffset

    End Sub
#End Region

#End Region

End Class
