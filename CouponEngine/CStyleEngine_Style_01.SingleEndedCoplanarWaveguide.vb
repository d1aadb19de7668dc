' Builds one single-ended coplanar waveguide test structure on a single stackup layer. It places a
' trace between two round signal pads, two square ground pads set off by the probe footprint, and
' one grounded coplanar strip above and one below the trace. Drill holes, anti-pads and impedance
' text are added depending on the layer. Everything is pushed into the engine reached through
' CEngineRef. The method also updates class state shared between structures:
' _sngStructuresRightExtent, _blnCopWaveguideSmallerThanHole and
' _blnCoplanarGroundPadPosition_Alternator. At the end it sets _sngLastStructureYExtent to the pad
' Y plus W1/2 + D1 + waveguide width, the outer edge of the upper strip; for example 100 + 2.5 + 6
' + 20 = 128.5.
Option Strict On
Option Explicit On

Imports System.Drawing
Imports ControlledImpedanceStructures

Partial Public NotInheritable Class CStyleEngine_Style_01

    ' REFERENCE TO THE COUPON ENGINE - CONVENIENCE

    Private Sub Generate_SingleEndedCoplanarWaveguideStructure(ByVal pintSignalID As Int32, ByVal pintGroundID As Int32, _
                                                                ByVal pintStructureIndex As Int32, ByVal ppntSignalPadPosition As PointF,
                                                                ByVal pLayer As StackLayerData.CLayer, ByVal pblnIsFirstStructure As Boolean)

        ' Style 1: One trace on surface coplanar

        Dim sngGroundPad_X_Position As Single = 0.0
        ' Only the probe footprint positions are scaled by this factor. The STYLE1_* sizes and
        ' lengths below are used as they are.
        Dim sngCurrentUnitsConversionFactor As Single = Me._CEngineRef.GetCurrentUnitsConversionFactor

        ' PointF is a structure passed ByVal, so this Y shift changes only this call's copy of the
        ' position. The caller does not see it and must track placement itself, for example
        ' through _sngLastStructureYExtent.
        If pblnIsFirstStructure Then
            ' The first structure is moved by the magnitude of the probe ground offset in Y. For
            ' example, an offset Y of -0.05 with a factor of 1000 adds 50, which keeps the ground
            ' pad that sits above or below the signal pad clear of the starting edge.
            ppntSignalPadPosition.Y += Math.Abs((Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y) * sngCurrentUnitsConversionFactor)
        Else
            ' Every later structure is moved by the fixed style spacing instead.
            ppntSignalPadPosition.Y += Me.CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        ' All holes in this structure share one start/end layer pair, so each hole spans the same
        ' drilled range.
        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA = Me.Get_DrillHole_StartEnd_Layer()
        Dim intLayerNum As Integer = pLayer.LayerNumber

        ' Probe Footprint 
        Dim pntProbeGround_OffsetFromSignal As New PointF( _
                                                Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * sngCurrentUnitsConversionFactor, _
                                                Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * sngCurrentUnitsConversionFactor)

        ' The start ground pad sits at the signal pad plus the scaled probe offset, matching the
        ' probe's signal-to-ground pitch.
        Dim pntGroundPad_Position As New PointF(ppntSignalPadPosition.X + pntProbeGround_OffsetFromSignal.X, _
                                                ppntSignalPadPosition.Y + pntProbeGround_OffsetFromSignal.Y)

        ' D1 is used below as the gap between the trace edge and the inner edge of each coplanar
        ' strip. W1 is the trace width.
        Dim sngD1 As Single = Me._CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        Dim sngW1 As Single = Me._CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngWeaveguideWidth As Single = Me.CEngineRef.STYLE1_CoplanarWaveguideWidth

        ' The first entry of LayersList is treated as the top layer. Holes are added only when
        ' this method runs for that layer.
        Dim intTopLayer As Int32 = Me._CEngineRef.StackupRef.LayersList(0).LayerNumber

        'Check if the waveguide is smaller than the Via/Ground hole
        'This will cause a problem generating the inner plane and the crc/hole clearance
        If sngWeaveguideWidth < Me.CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then _
            _blnCopWaveguideSmallerThanHole = True

        ' On the structure's own signal layer the ID stays positive; on other layers it is -1000
        ' minus the ID. For example, ID 3 becomes -1003, so the two cases never share a value.
        Dim intStructureID As Int32
        'If Layer1 = Structure Signal Layer than the structure ID is positive on that layer - Set it negative for the opposite layer
        'This is used later for NetList output
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
            intStructureID = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intStructureID = -1000 - Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If


        ' Step 1: Set the PAD Position
        Dim pntSignalPad_Position As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)

        ' The start ground pad keeps the probe offset in both X and Y.
        Dim pntGroundPad_Start_Position As New PointF(pntGroundPad_Position.X, pntGroundPad_Position.Y)

        ' The end signal pad lies exactly STYLE1_TraceLength to the right on the same Y.
        Dim pntSignalPad_End_Position As New PointF( _
                                        ppntSignalPadPosition.X + Me.CEngineRef.STYLE1_TraceLength, _
                                        ppntSignalPadPosition.Y)

        ' The end ground X uses the absolute offset, so the end ground mirrors the start ground.
        ' For example, with signal X 10, offset X -2 and length 100, the start ground is at 8 and
        ' the end ground at 112, both outside the pads.
        Dim pntGroundPad_End_Position As New PointF( _
                                            ppntSignalPadPosition.X + Me.CEngineRef.STYLE1_TraceLength + Math.Abs(pntProbeGround_OffsetFromSignal.X), _
                                            pntGroundPad_Position.Y)

        'Get the rightmost extent for the text filled boundary
        '---------------------------------------------------------------------------------------------------------
        If pntGroundPad_Start_Position.X >= Me._sngStructuresRightExtent Then _
            Me._sngStructuresRightExtent = pntGroundPad_Start_Position.X
        ' Both ground pad X values are tested, so the extent ends up as the largest X reached by
        ' any structure so far.
        If pntGroundPad_End_Position.X >= Me._sngStructuresRightExtent Then _
            Me._sngStructuresRightExtent = pntGroundPad_End_Position.X

        ' Add Anti-Pad if needed then add pad
        '------------------------------------
        ' Coplanar Signal pad
        '--------------------
        'Ground pad Start
        sngGroundPad_X_Position = pntGroundPad_Start_Position.X - (Me.CEngineRef.STYLE1_Ground_Pad_Size / 2.0F)

        ' Signal pad start
        '-----------------
        If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse Me.CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            ' Anti-pads are added only on plane layers or mixed layers treated as planes. Each one
            ' is the signal pad size plus the addition size, and it uses the same ID as the pad it
            ' clears.
            Me.CEngineRef.Add_AntiPad(pntSignalPad_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID, Me.CEngineRef.STYLE1_Signal_Pad_Size + (Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size), intLayerNum)

            ' The end anti-pad uses pintSignalID + 1, matching the ID of the end signal pad added
            ' later.
            Me.CEngineRef.Add_AntiPad(pntSignalPad_End_Position, MConstants_MISC.eSHAPE.ROUND, (pintSignalID + 1), Me.CEngineRef.STYLE1_Signal_Pad_Size + (Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size), intLayerNum)
        End If

        'Center
        Me.CEngineRef.AddPad_Signal(intStructureID, pintSignalID, pntSignalPad_Position, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)
        ' Ground pads are square with equal sides. The start pad uses pintGroundID and the end pad
        ' uses pintGroundID + 1.
        Dim objGround1 As New CCouponPad_Ground(pintGroundID, pntGroundPad_Start_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)
        Me.CEngineRef.AddPad_Ground(objGround1)

        ' Holes span from the structure's start layer to its end layer, so they are added only in
        ' the top layer pass rather than once for each layer.
        If intLayerNum = intTopLayer Then

            Me.CEngineRef.AddHole(pntSignalPad_Position, Me.CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            Me.CEngineRef.AddHole(pntGroundPad_Start_Position, Me.CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        ' Trace or plane layer - check for exclusion layer
        '-------------------------------------------------
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
            ' The trace is drawn only on the structure's SignalLayer1, and only if that layer is a
            ' signal layer or a mixed layer treated as signal. Under this condition Structure_ID
            ' equals intStructureID.
            If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then
                Me.CEngineRef.AddTrace(Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID, pntSignalPad_Position, _
                                      pntSignalPad_End_Position, sngW1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' The end pads are added in the same way as the start pads, with IDs offset by one.
        Me.CEngineRef.AddPad_Signal(intStructureID, (pintSignalID + 1), pntSignalPad_End_Position, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)
        Dim objGround2 As New CCouponPad_Ground((pintGroundID + 1), pntGroundPad_End_Position, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)
        Me.CEngineRef.AddPad_Ground(objGround2)

        ' Check to add a hole
        '--------------------
        If intLayerNum = intTopLayer Then

            ' These are the end-pad holes, on the same top-layer-only rule as the start holes.
            Me.CEngineRef.AddHole(pntSignalPad_End_Position, Me.CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            Me.CEngineRef.AddHole(pntGroundPad_End_Position, Me.CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If


        ' GET THE CO-PLANAR WAVEGUIDE COORDINATES
        '----------------------------------------

        'Also place grounding via holes next to the waveguide signal pads (Start)
        'Changed the coplanar ground pad location to be farther from the trace - some fabricators
        'Had an issue with this influencing impedance or causing shorts to the nearby metal
        Dim pntCop_GroundStart_1_Position As PointF
        Dim pntCop_GroundStart_2_Position As PointF
        Dim pntCop_GroundEnd_1_Position As PointF
        Dim pntCop_GroundEnd_2_Position As PointF

        ' This uses the same narrow test that set _blnCopWaveguideSmallerThanHole. For example, a
        ' hole size of 10 gives a threshold of 15, so a width of 12 takes this branch. Narrow
        ' structures alternate their X inset between 2 and 4 ground pad sizes, so holes of
        ' consecutive narrow structures are staggered.
        If sngWeaveguideWidth < Me.CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then
            ' If the waveguide width is somewhat smaller than the grounding via size then
            ' we had to modify the position of a grounding hole so it does not interfere with the waveguide
            '---------------------------------------------------------------------------------------------

            If Not Me._blnCoplanarGroundPadPosition_Alternator Then

                ' The X inset from the pad center is half the signal pad size plus twice the
                ' coplanar ground pad size; for example, 60/2 + 2*20 = 70. Each strip centerline
                ' is W1/2 + D1 + width/2 from the trace; for example, 2.5 + 6 + 10 = 18.5. The
                ' strip's inner edge therefore lies D1 beyond the trace edge.
                pntCop_GroundStart_1_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
                pntCop_GroundEnd_1_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
                ' The lower strip mirrors the upper strip about the trace centerline, using the
                ' same X values.
                pntCop_GroundStart_2_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))
                pntCop_GroundEnd_2_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))

                ' The flag is left set, so the next narrow structure takes the 4x inset branch.
                Me._blnCoplanarGroundPadPosition_Alternator = True
            Else


                ' The inset here is four ground pad sizes; for example, 60/2 + 4*20 = 110. Y
                ' values are unchanged.
                pntCop_GroundStart_1_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 4.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
                pntCop_GroundEnd_1_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 4.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
                pntCop_GroundStart_2_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 4.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))
                pntCop_GroundEnd_2_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 4.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))


                ' Resetting the flag makes the next narrow structure use the 2x inset again. Wide
                ' structures do not change the flag.
                Me._blnCoplanarGroundPadPosition_Alternator = False
            End If
        Else
            ' If the waveguide width is smaller than the grounding via size then
            ' else place the grounding hole in the default location which is beside the waveguide trace
            '----------------------------------------------------------------------------------------------

            pntCop_GroundStart_1_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
            ' Wide waveguides always use the 2x inset, the same geometry as the first branch of
            ' the narrow case.
            pntCop_GroundEnd_1_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y + (sngW1 / 2.0F) + sngD1 + (sngWeaveguideWidth / 2.0F))
            pntCop_GroundStart_2_Position = New PointF(pntSignalPad_Position.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))
            pntCop_GroundEnd_2_Position = New PointF(pntSignalPad_End_Position.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (Me.CEngineRef.STYLE1_CoplanarGroundPadSize * 2.0F)), pntSignalPad_Position.Y - (sngW1 / 2.0F) - sngD1 - (sngWeaveguideWidth / 2.0F))
        End If

        ' The coplanar ground holes and pads sit exactly at the strip endpoints, so each strip is
        ' stitched at both ends.
        Dim pntCop_GroundHole_1_Start As New PointF(pntCop_GroundStart_1_Position.X, pntCop_GroundStart_1_Position.Y)
        Dim pntCop_GroundHole_1_End As New PointF(pntCop_GroundEnd_1_Position.X, pntCop_GroundEnd_1_Position.Y)
        Dim pntCop_GroundHole_2_Start As New PointF(pntCop_GroundStart_2_Position.X, pntCop_GroundStart_2_Position.Y)
        Dim pntCop_GroundHole_2_End As New PointF(pntCop_GroundEnd_2_Position.X, pntCop_GroundEnd_2_Position.Y)

        ' Trace or plane layer - check for exclusion layer
        '-------------------------------------------------
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
            If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then
                ' Both strips carry intStructureID and use the squared coplanar trace type, with
                ' the full waveguide width as their trace width.
                Me.CEngineRef.AddTrace(intStructureID, pntCop_GroundStart_1_Position, pntCop_GroundEnd_1_Position, sngWeaveguideWidth, intLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
                Me.CEngineRef.AddTrace(intStructureID, pntCop_GroundStart_2_Position, pntCop_GroundEnd_2_Position, sngWeaveguideWidth, intLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                ' The coplanar ground holes are added only in the structure's signal layer pass.
                ' This is the same pass that draws the strips, so every strip end gets a hole.
                Me.CEngineRef.AddHole(pntCop_GroundHole_1_Start, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                Me.CEngineRef.AddHole(pntCop_GroundHole_1_End, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                Me.CEngineRef.AddHole(pntCop_GroundHole_2_Start, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                Me.CEngineRef.AddHole(pntCop_GroundHole_2_End, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            End If
        End If

        ' On every other signal or mixed-as-signal layer, only a pad is placed at each hole
        ' position. Because the layer differs from SignalLayer1, these pads carry the negative ID.
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> intLayerNum Then
            If (Me._CEngineRef.IsSignalLayer(intLayerNum)) OrElse (Me.CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNum)) Then
                Me.CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCop_GroundHole_1_Start, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                Me.CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCop_GroundHole_1_End, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                Me.CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCop_GroundHole_2_Start, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
                Me.CEngineRef.AddPad_CoplanarGroundPad(intStructureID, pntCop_GroundHole_2_End, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNum)
            End If
        End If

        'Add the structure Impedance Text to the TOP layer if option is set
        '--------------------------------------------------------------------------------------------------------
        If Me.CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNum = Me.CEngineRef.StackupRef.FirstLayerNumber Then
            'GenerateGerberStringLines and pass a string with pad/text size
            '---------------------------------------------------------------
            Dim sngTextNextStartPosition As Single

            ' Text and the arrow go on the first layer only when the upper surface option is on.
            Dim strImpedanceValue As String = GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)

            ' The returned value is the X where the next text should start, so the arrow is placed
            ' right after the impedance string. The X position of the start ground pad's left edge
            ' (its center X minus half the ground pad size) is also passed in.
            sngTextNextStartPosition = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValue, intStructureID, sngGroundPad_X_Position, intLayerNum)

            Dim strArrow As String = "->"

            ' The arrow is drawn at the same Y as the pad row.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextNextStartPosition, ppntSignalPadPosition.Y), strArrow, intStructureID, sngGroundPad_X_Position, intLayerNum)

        End If

        'Add the structure Impedance Text to the BOTTOM layer in mirror X coordinates
        '--------------------------------------------------------------------------------------------------------
        If Me.CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNum = Me.CEngineRef.StackupRef.LastLayerNumber Then
            'GenerateGerberStringLines and pass a string with pad/text size
            '---------------------------------------------------------------
            Dim sngTextNextStartPosition As Single

            ' On the last layer, the text is produced by the reversed generator. It gets no layer
            ' number, unlike the top layer call.
            Dim strImpedanceValue As String = GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)

            'On the bottom layer, reverse the string pads and polarity
            sngTextNextStartPosition = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceValue, intStructureID, sngGroundPad_X_Position)
            Dim strArrow As String = "->"

            ' The same "->" string is used as on the top layer, starting at the X returned by the
            ' reversed generator.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextNextStartPosition, ppntSignalPadPosition.Y), strArrow, intStructureID, sngGroundPad_X_Position, intLayerNum)

        End If

        ' This runs for every layer when the option is set, and the current layer number is passed
        ' along.
        If Me.CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = True Then
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNum, pintStructureIndex, _
                                                     ppntSignalPadPosition, intStructureID, sngGroundPad_X_Position)
        End If

        ' Calculate the functions for the above
        Dim sngY As Single = (sngW1 / 2.0F) + sngD1 + sngWeaveguideWidth
        'Height := (Y-) - (Y+)
        'OR
        ' Height := 2 * Y+
        _sngLastStructureYExtent = ppntSignalPadPosition.Y + sngY
    End Sub

End Class
