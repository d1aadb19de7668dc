' Builds the geometry of one coplanar waveguide test structure for the SMA style 2 coupon, either
' single-ended or differential, by adding pads, anti-pads, holes, traces and labels through
' CEngineRef. The signal ID, ground ID and start point are passed ByRef. Each call consumes IDs
' and moves the start point, so a caller can pass the same variables straight to the next
' structure. The single-ended method also raises the shared _sngLastStructureYExtent field. The
' differential method hands pads, holes, text and the move to Generate_SMA2_DifferentialStructure,
' then adds its two trace legs itself.
Partial Public NotInheritable Class CStyleEngine_Style_SMA_02

    ''' <summary>
    ''' Places two signal pads TraceLength apart along X, with ground pads around each port and, on
    ''' the top layer, vias under them. It updates a_intSignalID, a_intGroundID and
    ''' a_pntFirstSignalPin for the next structure. The structure and layer index arguments are only
    ''' read.
    ''' </summary>
    Private Sub Generate_SMA2_SingleEndedCoplanarWaveguideStructure(ByRef a_intSignalID As Integer, ByRef a_intGroundID As Integer, ByRef a_intStructureIndex As Integer, ByRef a_pntFirstSignalPin As PointF, ByRef a_intLayerIndex As Integer)
        Dim sngStructureLeftExtent_X As Single = 0
        Dim sngUnitsConversionFactor As Single = GetUnitsConversionFactor()
        ' The caller's own point is shifted by footprint element 0's offset, scaled to the current
        ' units. Element 0 locates the signal pad, and elements 1 to 4 give the ground pins
        ' relative to it.
        a_pntFirstSignalPin.X += CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.X * sngUnitsConversionFactor
        a_pntFirstSignalPin.Y += CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.Y * sngUnitsConversionFactor

        Dim pntSMAPort1Center As New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y)
        ' Port 2 sits STYLE_SMA2_TraceLength further along X at the same Y. The length is used as
        ' it stands.
        Dim pntSMAPort2Center As New PointF(pntSMAPort1Center.X + CEngineRef.STYLE_SMA2_TraceLength, pntSMAPort1Center.Y)
        ' Each ground pin is a port center plus a scaled footprint offset. For example, port 1 at
        ' (100, 200) with element 1 at (-30, 40) and a factor of 1 gives (70, 240). The port 2
        ' pins below reuse the same offsets around port 2.
        Dim pntPinGnd1Port1 As New PointF(pntSMAPort1Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnitsConversionFactor, pntSMAPort1Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd2Port1 As New PointF(pntSMAPort1Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnitsConversionFactor, pntSMAPort1Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd3Port1 As New PointF(pntSMAPort1Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnitsConversionFactor, pntSMAPort1Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd4Port1 As New PointF(pntSMAPort1Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnitsConversionFactor, pntSMAPort1Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnitsConversionFactor)

        Dim pntPinGnd1Port2 As New PointF(pntSMAPort2Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnitsConversionFactor, pntSMAPort2Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd2Port2 As New PointF(pntSMAPort2Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnitsConversionFactor, pntSMAPort2Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd3Port2 As New PointF(pntSMAPort2Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnitsConversionFactor, pntSMAPort2Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnitsConversionFactor)
        Dim pntPinGnd4Port2 As New PointF(pntSMAPort2Center.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnitsConversionFactor, pntSMAPort2Center.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnitsConversionFactor)

        ' The left edge of the port 1 ground pin 1 pad (its center minus half the pad size). The
        ' label calls below receive it as a whole number at the text and unrounded at the arrow.
        sngStructureLeftExtent_X = pntPinGnd1Port1.X - CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2

        ' The extent check receives all eight ground pin centers, even in the branch below that
        ' places only four ground pads.
        DetermineExtentOfStructure_OutsideCoupon(pntPinGnd1Port1, pntPinGnd2Port1, pntPinGnd3Port1, pntPinGnd4Port1, pntPinGnd1Port2, pntPinGnd2Port2, pntPinGnd3Port2, pntPinGnd4Port2)

        Dim intLayerNumber As Integer = CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber
        Dim sngStructure_W1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_W1
        Dim sngStructure_D1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_D1
        ' The clearance width is the trace plus a D1 gap on each side. For example, W1 of 5 and D1
        ' of 10 give 25.
        Dim sngAntiTraceWidth As Single = sngStructure_W1 + (sngStructure_D1 * 2)

        ' Read once here; its start and end layers are used by every hole this method adds.
        Dim structHoleDrillRule As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim bolIsFirstStructureInCouponFlow As Boolean = False
        Dim intFirstStructureIndex As Integer = FindFirstAllowableStructureToBeRendered(a_intLayerIndex)

        ' The structure that FindFirstAllowableStructureToBeRendered reports for this layer always
        ' gets the full ground pad and via set below.
        If a_intStructureIndex = intFirstStructureIndex Then bolIsFirstStructureInCouponFlow = True Else bolIsFirstStructureInCouponFlow = False

        ' The net number is the structure ID on the structure's own signal layer and -1000 minus
        ' the ID elsewhere. For example, ID 7 gives -1007, so pads on other layers get a negative
        ' net number that differs for each structure ID.
        Dim intNetNumber_Port1 As Integer
        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
            intNetNumber_Port1 = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        Else
            intNetNumber_Port1 = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        End If

        ' Anti-pads are cut on every non-mixed layer and on mixed layers processed as planes.
        ' Their diameter is the signal pad size plus the addition size, and their IDs match the
        ' two signal pads placed next.
        If (CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType <> StackLayerData.CConstants.eLAYERTYPE.MIXED) OrElse (CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber)) Then
            CEngineRef.Add_AntiPad(pntSMAPort1Center, MConstants_MISC.eSHAPE.ROUND, a_intSignalID, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSMAPort2Center, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 1, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        ' Both ports carry the same net number. Signal IDs are used in pairs, so a_intSignalID
        ' leaves this method 2 higher.
        CEngineRef.AddPad_Signal(intNetNumber_Port1, a_intSignalID, pntSMAPort1Center, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intNetNumber_Port1, a_intSignalID + 1, pntSMAPort2Center, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        a_intSignalID += 2

        ' The full set of four ground pads per port, with IDs a_intGroundID to a_intGroundID+7, is
        ' used for the first structure on the layer or whenever intermediate signal pads are off.
        If bolIsFirstStructureInCouponFlow OrElse CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then

            'Add the 4 pads for north and south of SMA Footpfint first & Final connector
            Dim Pad_Gnd1 As New CCouponPad_Ground(a_intGroundID, pntPinGnd1Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd1)
            Dim Pad_Gnd2 As New CCouponPad_Ground(a_intGroundID + 1, pntPinGnd2Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd2)
            Dim Pad_Gnd3 As New CCouponPad_Ground(a_intGroundID + 2, pntPinGnd3Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd3)
            Dim Pad_Gnd4 As New CCouponPad_Ground(a_intGroundID + 3, pntPinGnd4Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd4)
            Dim Pad_Gnd5 As New CCouponPad_Ground(a_intGroundID + 4, pntPinGnd1Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd5)
            Dim Pad_Gnd6 As New CCouponPad_Ground(a_intGroundID + 5, pntPinGnd2Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd6)
            Dim Pad_Gnd7 As New CCouponPad_Ground(a_intGroundID + 6, pntPinGnd3Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd7)
            Dim Pad_Gnd8 As New CCouponPad_Ground(a_intGroundID + 7, pntPinGnd4Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd8)

            a_intGroundID += 8
        Else
            ' The reduced set keeps only footprint pins 1 and 2 at each port, with IDs
            ' a_intGroundID to a_intGroundID+3.
            Dim Pad_Gnd1 As New CCouponPad_Ground(a_intGroundID, pntPinGnd1Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd1)
            Dim Pad_Gnd2 As New CCouponPad_Ground(a_intGroundID + 1, pntPinGnd2Port1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd2)
            Dim Pad_Gnd3 As New CCouponPad_Ground(a_intGroundID + 2, pntPinGnd1Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd3)
            Dim Pad_Gnd4 As New CCouponPad_Ground(a_intGroundID + 3, pntPinGnd2Port2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(Pad_Gnd4)
            ' In this branch the ground counter moves on by 5; in the full branch it moves on by
            ' 8.
            a_intGroundID = a_intGroundID + 5
        End If

        ' Holes are added only when the structure's layer is the first entry of the stack's layer
        ' list. Calls for other layers place pads but no holes.
        Dim intLayerNumber_Top As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        If intLayerNumber = intLayerNumber_Top Then
            CEngineRef.AddHole(pntSMAPort1Center, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSMAPort2Center, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            ' Uses the same condition as the ground pads, so each ground pad placed gets a via of
            ' STYLE_SMA2_Via_Hole_Size at its center, next to the two signal vias.
            If bolIsFirstStructureInCouponFlow OrElse CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then
                CEngineRef.AddHole(pntPinGnd1Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd2Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd3Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd4Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd1Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd2Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd3Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd4Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

            Else
                CEngineRef.AddHole(pntPinGnd1Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd2Port1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd1Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntPinGnd2Port2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleDrillRule.StartLayer, structHoleDrillRule.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            End If
        End If

        ' The trace and its clearance are drawn only on the structure's own signal layer, and only
        ' when IsMixedLayerProcessedAsPlane accepts that layer number.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
            If CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) Then
                Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
                ' The anti-trace is added before the trace, and both run between the two port
                ' centers. In this branch intNetNumber_Port1 equals the structure ID, so the trace
                ' and pads share one net.
                CEngineRef.AddAntiTrace(pntSMAPort1Center, pntSMAPort2Center, sngAntiTraceWidth, intLayerNumber, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                CEngineRef.AddTrace(intStructureID, pntSMAPort1Center, pntSMAPort2Center, sngStructure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' The impedance text is built for the structure's signal layer, not the layer being drawn.
        ' Its start point, a_pntFirstSignalPin, equals the port 1 center at this step.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber() Then
            'Write down Single-Ended Impedance Value

            Dim strImpedanceText As String = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            ' The value returned here is used as the X position of the arrow.
            Dim sngTextRightExtent As Single = GenerateGerberStringLines(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedanceText, intNetNumber_Port1, CInt(sngStructureLeftExtent_X))
            Dim strSymbol As String = "->"
            ' The arrow takes the same net number and layer as the text and sits at the text's Y.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, a_pntFirstSignalPin.Y), strSymbol, intNetNumber_Port1, sngStructureLeftExtent_X, intLayerNumber)
        End If
        ' The lower surface label repeats the upper one through the Reversed text generator. It is
        ' gated by the lower text flag and the stack's last layer number.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber() Then
            'Write down Single-Ended Impedance Value

            Dim strImpedanceText As String = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            Dim sngTextRightExtent As Single = GenerateGerberStringLines_Reversed(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedanceText, intNetNumber_Port1, CInt(sngStructureLeftExtent_X))
            Dim strSymbol As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, a_pntFirstSignalPin.Y), strSymbol, intNetNumber_Port1, sngStructureLeftExtent_X, intLayerNumber)
        End If
        ' Gives the next structure its start point: X stays at port 1's center, and Y moves by a
        ' multiple of element 1's Y offset. For example, an offset of 40 with a factor of 1 moves
        ' it 80 with intermediate pads and 160 without. A following call adds element 0's offset
        ' to this point again.
        a_pntFirstSignalPin.X = pntSMAPort1Center.X
        If CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            Dim sngDistanceY As Single = CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 2 * sngUnitsConversionFactor 'added * 2 for pad size of 16plus rotations mil (65mil wide)rotated 90 ended up on top of first structure traces
            a_pntFirstSignalPin.Y = pntSMAPort1Center.Y + sngDistanceY
        Else
            Dim sngDistanceY As Single = CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 4 * sngUnitsConversionFactor
            a_pntFirstSignalPin.Y = pntSMAPort1Center.Y + sngDistanceY
        End If
        ' _sngLastStructureYExtent only ever rises here. It records the largest port 2 ground pin
        ' 1 center Y seen across calls, which is a pin center and not a pad edge.
        If pntPinGnd1Port2.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pntPinGnd1Port2.Y
        End If


    End Sub

    ''' <summary>
    ''' The differential structure with its pair run as a coplanar waveguide. Pads, holes, text and
    ''' the move to the next structure are those of the differential structure. As for the
    ''' single-ended waveguide, when the structure's layer is a mixed layer processed as a plane
    ''' both traces are cut out of the plane copper with a clearance of D1 on each side.
    ''' </summary>
    Private Sub Generate_SMA2_DifferentialCoplanarWaveguideStructure(ByRef a_intSignalID As Integer, ByRef a_intGroundID As Integer, ByRef a_intStructureIndex As Integer, ByRef a_pntFirstSignalPin As PointF, ByRef a_intLayerIndex As Integer)
        ' Port 1's center is worked out from the point as it arrives, before the delegated call,
        ' which takes a_pntFirstSignalPin ByRef and may move it.
        Dim sngUnitsConversionFactor As Single = GetUnitsConversionFactor()
        Dim pntSMAPort1Center As New PointF(a_pntFirstSignalPin.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.X * sngUnitsConversionFactor,
                                            a_pntFirstSignalPin.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.Y * sngUnitsConversionFactor)
        ' The same gap between the two legs as the differential structure uses.
        Dim sngLegSpacing As Single = Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnitsConversionFactor) +
                                      Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnitsConversionFactor)
        If Not CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then sngLegSpacing *= 2

        ' Every ByRef argument goes through unchanged, so the IDs and the next start point come
        ' only from this call. The traces added below take no IDs from the counters.
        Generate_SMA2_DifferentialStructure(a_intSignalID, a_intGroundID, a_intStructureIndex, a_pntFirstSignalPin, a_intLayerIndex)

        Dim intLayerNumber As Integer = CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber
        Dim objStructure As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex)
        ' Uses the same gate as the single-ended trace: the structure's own signal layer, and a
        ' mixed layer processed as a plane.
        If objStructure.SignalLayer1 = intLayerNumber AndAlso CEngineRef.IsMixedLayerProcessedAsPlane(intLayerNumber) Then
            ' Two legs of equal length along X: the first at port 1's Y, the second sngLegSpacing
            ' away. For example, port 1 at (100, 200), a spacing of 80 and a length of 500 give
            ' (100,200)-(600,200) and (100,280)-(600,280).
            For Each sngLegY As Single In New Single() {pntSMAPort1Center.Y, pntSMAPort1Center.Y + sngLegSpacing}
                Dim pntLegStart As New PointF(pntSMAPort1Center.X, sngLegY)
                Dim pntLegEnd As New PointF(pntSMAPort1Center.X + CEngineRef.STYLE_SMA2_TraceLength, sngLegY)
                ' Each leg gets its clearance before its trace, and both traces carry Structure_ID
                ' as their net.
                CEngineRef.AddAntiTrace(pntLegStart, pntLegEnd, objStructure.Structure_W1 + (objStructure.Structure_D1 * 2), intLayerNumber, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                CEngineRef.AddTrace(objStructure.Structure_ID, pntLegStart, pntLegEnd, objStructure.Structure_W1, intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            Next
        End If
    End Sub

End Class
