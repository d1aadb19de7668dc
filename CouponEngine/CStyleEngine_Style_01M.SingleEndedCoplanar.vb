Imports System.Drawing

Partial Public NotInheritable Class CStyleEngine_Style_01M
    'Reference to the main coupon engine.

    ''' <summary>
    ''' Draws one single-ended coplanar strip on one layer: two round signal pads joined by the
    ''' structure trace, a square ground pad beside each, and a coplanar ground strip above and
    ''' below the trace with a drill hole at each strip end. It is called once per layer and uses
    ''' IDs pintSignalID, pintSignalID + 1, pintGroundID and pintGroundID + 1. It updates the two
    ''' class extent fields.
    ''' </summary>
    Private Sub Generate_SingleEndedCoplanarStripsStructure(pintSignalID As Integer, pintGroundID As Integer, pintStructureIndex As Integer, ppntSignalPadPosition As PointF, pLayer As StackLayerData.CLayer)
        'Description: Draw a single place holder.
        Dim sngStructureLeftExtent_X As Single = 0 'Hold the left edge of the first ground pad for the impedance text.
        ' Only the probe footprint positions are multiplied by this factor; the STYLE1M sizes and
        ' the structure dimensions are used as they are.
        Dim unitsConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor() 'This is needed to convert visio units.


        'Make sure the hole offsets are positive.
        ppntSignalPadPosition.Y += Math.Abs((CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * unitsConversionFactor))

        'Get the drill layer start and end layer reference which is used for adding holes.
        Dim udtDrillLayerStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        'Local layer information variables.
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType 'Hold the layer type.
        Dim intLayerNumber As Integer = pLayer.LayerNumber 'Hold the layer number.

        'Local offset probe position coordinates offset by the probe foot print array so that the probe is located near the origin.
        Dim pntProbeOffset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * unitsConversionFactor, _
                                         CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * unitsConversionFactor)

        'Local parameters to the program owned by the structure that need to be retrieved for the local pad definitions.
        Dim pntGround_Pad_Position As New PointF(ppntSignalPadPosition.X + pntProbeOffset.X, ppntSignalPadPosition.Y + pntProbeOffset.Y)
        ' As used below, W1 is the trace width, D1 the gap from the trace edge to a coplanar
        ' strip, and G1 the strip width.
        Dim sngStructure_D1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_D1
        Dim sngStructure_W1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_W1
        Dim sngStructure_G1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_G1
        ' Vias are tested against the first entry of LayersList, while the surface text further
        ' down tests StackupRef.FirstLayerNumber.
        Dim intStackupFirstLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim intStructureID As Integer

        'The Connection_On must be on for the structure using this definition in order
        ' to set the proper structure ID.
        If CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        Else
            ' Only SignalLayer1 carries the real Structure_ID. Every other layer tags its shapes
            ' with -1000 minus the ID, so ID 7 becomes -1007, a value that cannot collide with a
            ' positive ID.
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        End If

        'Local pad locations.
        Dim pntFirst_Trace_Start_Position As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        Dim pntFirst_Ground_Position As New PointF(pntGround_Pad_Position.X, pntGround_Pad_Position.Y)
        Dim pntSecond_Trace_Start_Position As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength, ppntSignalPadPosition.Y)
        ' The first ground uses the signed probe X offset, but this one uses its absolute value.
        ' With an offset of -1.5, pad X 0 and trace length 20, the grounds sit at -1.5 and 21.5,
        ' one outside each signal pad.
        Dim pntSecond_Ground_Position As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength + Math.Abs(pntProbeOffset.X), _
                                                     pntGround_Pad_Position.Y)

        'Keep track of the furthest right structure used to draw so the border can be drawn around the image.
        If pntFirst_Ground_Position.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntFirst_Ground_Position.X 'Store the new extent.
        ' The extent only ever grows here; nothing in this method resets it.
        If pntSecond_Ground_Position.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntSecond_Ground_Position.X 'Store the new extent.


        'Draw the structure first so that the annular ring information can be used to add the signal and ground pads.
        'Draw the top structure.
        Dim pntCoplanarPad07_Position As PointF
        Dim pntCoplanarPad08_Position As PointF
        Dim pntCoplanarPad09_Position As PointF
        Dim pntCoplanarPad10_Position As PointF
        Dim objDrillPadGround05 As CCouponPad_Ground
        Dim objDrillPadGround06 As CCouponPad_Ground
        Dim pntCoplanarPad01_Position As PointF
        Dim pntCoplanarPad02_Position As PointF
        Dim pntCoplanarPad03_Position As PointF
        Dim pntCoplanarPad04_Position As PointF


        'Antipad addition must be done here because it adds an additional layer and messes up the layer count.
        'Only add the anti-pad for the reference plane layers.
        If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse (eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) Then
            'Add the anti-pad for both hole locations.
            CEngineRef.Add_AntiPad(pntFirst_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID, _
                                   (CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
            ' The anti-pad IDs match the two signal pad IDs, so pintSignalID + 1 must be free for
            ' the second pad.
            CEngineRef.Add_AntiPad(pntSecond_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, _
                                   (CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
        End If


        CEngineRef.AddPad_Signal(intStructureID, pintSignalID, pntFirst_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        objDrillPadGround05 = New CCouponPad_Ground(pintGroundID, pntFirst_Ground_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objDrillPadGround05)
        ' This is the left edge of the first ground pad. For example, ground X 5
        ' with pad size 2 gives 4. Only the impedance text uses it.
        sngStructureLeftExtent_X = pntFirst_Ground_Position.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2


        'Add the drill hole to the signal pad.
        If intLayerNumber = intStackupFirstLayerNumber Then 'Only add a drill hole to the first layer.
            CEngineRef.AddHole(pntFirst_Trace_Start_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntFirst_Ground_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If


        'Make sure that a trace that is a structure connection is not added as it is added as a contiguous trace of the structure not a single ended connection.
        If CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = True Then
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                ' This trace always uses the unmodified Structure_ID, even on a layer where
                ' intStructureID was made negative.
                CEngineRef.AddTrace(CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID, pntFirst_Trace_Start_Position, pntSecond_Trace_Start_Position, sngStructure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        'Bottom structure.
        CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 1, pntSecond_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        objDrillPadGround06 = New CCouponPad_Ground(pintGroundID + 1, pntSecond_Ground_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objDrillPadGround06)


        'Add the drill hole to the signal pad.
        If intLayerNumber = intStackupFirstLayerNumber Then 'Only add a drill hole to the first layer.
            CEngineRef.AddHole(pntSecond_Trace_Start_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSecond_Ground_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If


        'When the coplanar gap between the strips is too small between the structure and the ground hole then modify the 
        ' placement of the coplanar strips and grounds to they are close the ground pad on the left side to give more 
        ' drill separation between the two.
        If sngStructure_G1 < (CEngineRef.STYLE1M_CoplanarGroundHoleSize * 1.5) Then
            ' The strip centre line sits W1/2 + D1 + G1/2 from the trace centre. With W1 0.1, D1
            ' 0.15 and G1 0.2, that is 0.3 above the trace. In X it starts half a signal pad plus
            ' two coplanar pad sizes in from the signal pad centre.
            pntCoplanarPad01_Position = New PointF(pntFirst_Trace_Start_Position.X + ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y + (sngStructure_W1 / 2) + sngStructure_D1 + (sngStructure_G1 / 2))
            pntCoplanarPad02_Position = New PointF(pntSecond_Trace_Start_Position.X - ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y + (sngStructure_W1 / 2) + sngStructure_D1 + (sngStructure_G1 / 2))
            pntCoplanarPad03_Position = New PointF(pntFirst_Trace_Start_Position.X + ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y - (sngStructure_W1 / 2) - sngStructure_D1 - (sngStructure_G1 / 2))
            pntCoplanarPad04_Position = New PointF(pntSecond_Trace_Start_Position.X - ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y - (sngStructure_W1 / 2) - sngStructure_D1 - (sngStructure_G1 / 2))

            'Center the coplanar strip between the ground grounds and not the signal pads.
            pntCoplanarPad07_Position = New PointF(pntCoplanarPad01_Position.X - CEngineRef.STYLE1M_CoplanarGroundPadSize, _
                                                   pntCoplanarPad01_Position.Y + CEngineRef.STYLE1M_CoplanarGroundPadSize)
            ' Each hole moves one coplanar pad size toward its nearer signal pad and one pad size
            ' further from the trace. Pads 07 and 08 move up, and 09 and 10 move down.
            pntCoplanarPad08_Position = New PointF(pntCoplanarPad02_Position.X + CEngineRef.STYLE1M_CoplanarGroundPadSize, _
                                                   pntCoplanarPad02_Position.Y + CEngineRef.STYLE1M_CoplanarGroundPadSize)
            pntCoplanarPad09_Position = New PointF(pntCoplanarPad03_Position.X - CEngineRef.STYLE1M_CoplanarGroundPadSize, _
                                                   pntCoplanarPad03_Position.Y - CEngineRef.STYLE1M_CoplanarGroundPadSize)
            pntCoplanarPad10_Position = New PointF(pntCoplanarPad04_Position.X + CEngineRef.STYLE1M_CoplanarGroundPadSize, _
                                                   pntCoplanarPad04_Position.Y - CEngineRef.STYLE1M_CoplanarGroundPadSize)

        Else
            'Calculate the trace positions and pad positions.
            pntCoplanarPad01_Position = New PointF(pntFirst_Trace_Start_Position.X + ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y + (sngStructure_W1 / 2) + sngStructure_D1 + (sngStructure_G1 / 2))
            pntCoplanarPad02_Position = New PointF(pntSecond_Trace_Start_Position.X - ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y + (sngStructure_W1 / 2) + sngStructure_D1 + (sngStructure_G1 / 2))
            pntCoplanarPad03_Position = New PointF(pntFirst_Trace_Start_Position.X + ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y - (sngStructure_W1 / 2) - sngStructure_D1 - (sngStructure_G1 / 2))
            pntCoplanarPad04_Position = New PointF(pntSecond_Trace_Start_Position.X - ((CEngineRef.STYLE1M_Signal_Pad_Size / 2) + (CEngineRef.STYLE1M_CoplanarGroundPadSize * 2)), _
                                                   pntFirst_Trace_Start_Position.Y - (sngStructure_W1 / 2) - sngStructure_D1 - (sngStructure_G1 / 2))

            'Adjust the center of the coplanar grounds to be centered on the coplanar strip.
            pntCoplanarPad07_Position = New PointF(pntCoplanarPad01_Position.X, _
                                                   pntCoplanarPad01_Position.Y)
            pntCoplanarPad08_Position = New PointF(pntCoplanarPad02_Position.X, _
                                                   pntCoplanarPad02_Position.Y)
            pntCoplanarPad09_Position = New PointF(pntCoplanarPad03_Position.X, _
                                                   pntCoplanarPad03_Position.Y)
            pntCoplanarPad10_Position = New PointF(pntCoplanarPad04_Position.X, _
                                                   pntCoplanarPad04_Position.Y)
        End If


        'Make sure that a trace that is a structure connection is not added as it is added as a contiguous trace of the structure not a single ended connection.
        If CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = True Then
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                'Draw the left coplanar structure pads and the right strip.
                CEngineRef.AddTrace(intStructureID, pntCoplanarPad01_Position, pntCoplanarPad02_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                'Draw the right coplanar structure pads and the right strip.
                CEngineRef.AddTrace(intStructureID, pntCoplanarPad03_Position, pntCoplanarPad04_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                '******************************************************************************
                'This part add the drill holes to the signal pad and to the coplanar pads.
                '******************************************************************************
                'Coplaner drill ground.
                CEngineRef.AddHole(pntCoplanarPad07_Position, CEngineRef.STYLE1M_CoplanarGroundHoleSize, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                ' Unlike the signal and ground vias, these holes are added on every layer that
                ' passes the two checks above, not only on the first stackup layer.
                CEngineRef.AddHole(pntCoplanarPad08_Position, CEngineRef.STYLE1M_CoplanarGroundHoleSize, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntCoplanarPad09_Position, CEngineRef.STYLE1M_CoplanarGroundHoleSize, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntCoplanarPad10_Position, CEngineRef.STYLE1M_CoplanarGroundHoleSize, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)


                'When the coplanar gap between the strips is too small between the structure and the ground hole then modify the 
                ' placement of the coplanar strips and grounds to they are close the ground pad on the left side to give more 
                ' drill separation between the two.
                If sngStructure_G1 < (CEngineRef.STYLE1M_CoplanarGroundHoleSize * 1.5) Then
                    ' On the structure signal layer, pads at 07 to 10 are added only in this
                    ' narrow-gap case. In the other case the strip ends carry no separate pad
                    ' there.
                    CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad07_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad08_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad09_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad10_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)

                    'To keep the strips at the correct offset and centered under the ground pads.
                    Dim pntStartTop5_Position As New PointF(pntCoplanarPad01_Position.X - (sngStructure_G1 / 2), pntCoplanarPad01_Position.Y)
                    Dim pntEndTop5_Position As New PointF(pntCoplanarPad07_Position.X, pntCoplanarPad07_Position.Y)
                    Dim pntStartTop6_Position As New PointF(pntCoplanarPad02_Position.X + (sngStructure_G1 / 2), pntCoplanarPad02_Position.Y)
                    Dim pntEndTop6_Position As New PointF(pntCoplanarPad08_Position.X, pntCoplanarPad08_Position.Y)

                    Dim pntStartBottom5_Position As New PointF(pntCoplanarPad03_Position.X - (sngStructure_G1 / 2), pntCoplanarPad03_Position.Y)
                    Dim pntEndBottom5_Position As New PointF(pntCoplanarPad09_Position.X, pntCoplanarPad09_Position.Y)
                    Dim pntStartBottom6_Position As New PointF(pntCoplanarPad04_Position.X + (sngStructure_G1 / 2), pntCoplanarPad04_Position.Y)
                    Dim pntEndBottom6_Position As New PointF(pntCoplanarPad10_Position.X, pntCoplanarPad10_Position.Y)

                    CEngineRef.AddTrace(intStructureID, pntStartTop5_Position, pntEndTop5_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intStructureID, pntStartTop6_Position, pntEndTop6_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intStructureID, pntStartBottom5_Position, pntEndBottom5_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intStructureID, pntStartBottom6_Position, pntEndBottom6_Position, sngStructure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                End If

            End If
        End If

        '***************************************************************************************************************************************************
        'If the layer is not the First or the Last, then complete with the ground fill around that layer only if that layer is a signal or mixed layer
        'otherwise leave that space unfilled so that the coupon can be thinner.  You want to complete with ground fill for all layers except the trace layer.
        'Otherwise you end up with a very thick coupon.
        '***************************************************************************************************************************************************
        If CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1 <> intLayerNumber Then
            ' Reached only for layers other than SignalLayer1. A plain signal layer always gets
            ' the pads, but a mixed layer gets them only if it is neither a signal nor a reference
            ' layer of this structure. In the wide-gap case the pad points equal the strip end
            ' points.
            If _CEngineRef.IsSignalLayer(intLayerNumber) OrElse
                (CEngineRef.IsMixedlayer(intLayerNumber) AndAlso
                 CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = False AndAlso
                 CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = False) Then

                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad07_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad08_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad09_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCoplanarPad10_Position, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)

            End If
        End If


        'Add the first layer impedance text to the upper surface layer.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then
            ' The string is built for SignalLayer1, not the current layer, so the surface text
            ' always describes the structure's connected layer.
            Dim strImpedanceValues As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1, 0)
            ' The returned X is where the arrow symbol starts, so the arrow follows the end of the
            ' text.
            Dim sngTextRightExtentTop As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValues, intStructureID, sngStructureLeftExtent_X, intLayerNumber)
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtentTop, ppntSignalPadPosition.Y), "->", intStructureID, sngStructureLeftExtent_X, intLayerNumber)

        End If


        'Add the last layer impedance text to the lower surface layer.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then
            'String lines are separated by the control_M value which can be used as a line delimiter.
            Dim strImpedanceValues As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1, 0)
            ' Unlike the top-surface call, this one is not given the layer number; the arrow call
            ' that follows still is.
            Dim sngTextRightExtentBottom As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValues, intStructureID, sngStructureLeftExtent_X)
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtentBottom, ppntSignalPadPosition.Y), "->", intStructureID, sngStructureLeftExtent_X, intLayerNumber)

        End If


        ' This is an exact string comparison, including the trailing double quote written as "".
        If CEngineRef.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.14""" Then
            ' This reflects the ground Y across the shifted pad line, 2 * pad Y - ground Y. With
            ' pad Y 12.5 and ground Y 10 it stores 15.
            _sngLastStructureYExtent = pntSecond_Ground_Position.Y + (ppntSignalPadPosition.Y - pntSecond_Ground_Position.Y) * 2 'Store the Y coordinate of the last structure.
        Else
            _sngLastStructureYExtent = pntSecond_Ground_Position.Y 'Store the Y coordinate of the last structure.
        End If

    End Sub

    ''' <summary>
    ''' Draws one single-ended coplanar waveguide on one layer: two round signal pads, the structure
    ''' trace with a clearance anti-trace around it, and a square ground pad beside each signal pad.
    ''' It uses the same IDs and probe-based placement as the strip version, but adds no coplanar
    ''' strips or strip holes.
    ''' </summary>
    Private Sub Generate_SingleEndedCoplanarWaveguideStructure(pintSignalID As Integer, pintGroundID As Integer, pintStructureIndex As Integer, ppntSignalPadPosition As PointF, pLayer As StackLayerData.CLayer)
        'Description: Draw a single place holder.
        Dim sngStructureLeftExtent_X As Single = 0 'Hold the left edge of the first ground pad for the impedance text.
        Dim unitsConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor() 'This is needed to convert visio units.


        'Make sure the hole offsets are positive.
        ppntSignalPadPosition.Y += Math.Abs((CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * unitsConversionFactor))

        'Get the drill layer start and end layer reference which is used for adding holes.
        Dim udtDrillLayerStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        'Local layer information variables.
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType 'Hold the layer type.
        Dim intLayerNumber As Integer = pLayer.LayerNumber 'Hold the layer number.

        'Local offset probe position coordinates offset by the probe foot print array so that the probe is located near the origin.
        Dim pntProbeOffset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * unitsConversionFactor, _
                                         CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * unitsConversionFactor)

        'Local parameters to the program owned by the structure that need to be retrieved for the local pad definitions.
        Dim pntGround_Pad_Position As New PointF(ppntSignalPadPosition.X + pntProbeOffset.X, ppntSignalPadPosition.Y + pntProbeOffset.Y)
        Dim sngStructure_D1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_D1
        Dim sngStructure_W1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_W1
        Dim intStackupFirstLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim intStructureID As Integer

        'The Connection_On must be on for the structure using this definition in order
        ' to set the proper structure ID.
        If CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        Else
            ' The negative ID rule is the same as in the strip version: ID 7 on a non-signal layer
            ' becomes -1007.
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        End If

        'Local pad locations.
        Dim pntFirst_Trace_Start_Position As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        Dim pntFirst_Ground_Position As New PointF(pntGround_Pad_Position.X, pntGround_Pad_Position.Y)
        Dim pntSecond_Trace_Start_Position As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength, ppntSignalPadPosition.Y)
        Dim pntSecond_Ground_Position As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength + Math.Abs(pntProbeOffset.X), _
                                                     pntGround_Pad_Position.Y)


        'Keep track of the furthest right structure used to draw so the border can be drawn around the image.
        If pntFirst_Ground_Position.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntFirst_Ground_Position.X 'Store the new extent.
        If pntSecond_Ground_Position.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntSecond_Ground_Position.X 'Store the new extent.


        'Draw the structure first so that the annular ring information can be used to add the signal and ground pads.
        'Set the ground pad x offset for the measurement lines.
        sngStructureLeftExtent_X = pntFirst_Ground_Position.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2

        'Draw the top structure.
        Dim objDrillPadGround01 As CCouponPad_Ground
        Dim sngTopStructure_Total_W1 As Single
        Dim objDrillPadGround02 As CCouponPad_Ground


        'Antipad addition must be done here because it adds an additional layer and messes up the layer count.
        'Only add the anti-pad for the reference plane layers.
        If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse (eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso (CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) OrElse CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex))) Then
            'Add the anti-pad for both hole locations.
            CEngineRef.Add_AntiPad(pntFirst_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID, _
                                   (CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
            ' Here a mixed layer also gets anti-pads when it carries this structure's signal, not
            ' only when it is its reference plane; the strip version clears only the
            ' reference-plane case.
            CEngineRef.Add_AntiPad(pntSecond_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, _
                                   (CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size), intLayerNumber)
        End If

        CEngineRef.AddPad_Signal(intStructureID, pintSignalID, pntFirst_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        objDrillPadGround01 = New CCouponPad_Ground(pintGroundID, pntFirst_Ground_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objDrillPadGround01)


        'Add the drill hole to the signal pad.
        If intLayerNumber = intStackupFirstLayerNumber Then 'Only add a drill hole to the first layer.
            CEngineRef.AddHole(pntFirst_Trace_Start_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            ' As in the strip version, vias are added only when the call is for the first
            ' LayersList entry.
            CEngineRef.AddHole(pntFirst_Ground_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If


        'Use the total width of the W1 which is the Structure_D1 * 2 + the width W1 to set the anti-trace width.
        sngTopStructure_Total_W1 = sngStructure_W1 + (sngStructure_D1 * 2)

        'Make sure an anti-trace is not added when the layer is not a signal layer connected to the structuered being drawn.  This is usually
        'a reference plane of a signal layer.
        If CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = True Then
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                'Trace and antitrace are added here because it is the first point of contact between single ended and structure.
                CEngineRef.AddTrace(CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID, pntFirst_Trace_Start_Position, pntSecond_Trace_Start_Position, sngStructure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                ' The clearance width is W1 + 2 * D1, so D1 is kept clear on each side of the
                ' trace. With W1 0.1 and D1 0.15 the anti-trace is 0.4 wide, drawn with a round
                ' pen between the same two points as the trace.
                CEngineRef.AddAntiTrace(pntFirst_Trace_Start_Position, pntSecond_Trace_Start_Position, sngTopStructure_Total_W1, intLayerNumber, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
            End If
        End If

        ' The second signal pad is added after the trace and anti-trace, on every layer, with ID
        ' pintSignalID + 1.
        CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 1, pntSecond_Trace_Start_Position, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        'Draw the bottom composed of a ground pad and a drill hole.

        objDrillPadGround02 = New CCouponPad_Ground(pintGroundID + 1, pntSecond_Ground_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objDrillPadGround02)

        'Add the drill hole to the signal pad.
        If intLayerNumber = intStackupFirstLayerNumber Then 'Only add a drill hole to the first layer.
            CEngineRef.AddHole(pntSecond_Trace_Start_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSecond_Ground_Position, CEngineRef.STYLE1M_Via_Hole_Size, udtDrillLayerStartEndLayer.StartLayer, udtDrillLayerStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If


        'Add the first layer impedance text to the upper surface layer.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then
            Dim strImpedanceValues As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1, 0)
            Dim sngTextRightExtentTop As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValues, intStructureID, sngStructureLeftExtent_X, intLayerNumber)
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtentTop, ppntSignalPadPosition.Y), "->", intStructureID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        'Add the last layer impedance text to the lower surface layer.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then
            Dim strImpedanceValues As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1, 0)
            Dim sngTextRightExtentBottom As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValues, intStructureID, sngStructureLeftExtent_X)
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtentBottom, ppntSignalPadPosition.Y), "->", intStructureID, sngStructureLeftExtent_X, intLayerNumber)
        End If


        'Add the inner layer impedance text to the upper surface layer.
        If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers Then
            ' This is called for every layer whenever the option is on. Which layers get text is
            ' left to the helper, and only the waveguide style calls it.
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructureID, sngStructureLeftExtent_X)
        End If


        ' Same exact probe-name match as the strip version, so both styles advance the next
        ' structure's Y the same way.
        If CEngineRef.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.14""" Then
            _sngLastStructureYExtent = pntSecond_Ground_Position.Y + (ppntSignalPadPosition.Y - pntSecond_Ground_Position.Y) * 2 'Store the Y coordinate of the last structure.
        Else
            _sngLastStructureYExtent = pntSecond_Ground_Position.Y 'Store the Y coordinate of the last structure.
        End If

    End Sub

End Class
