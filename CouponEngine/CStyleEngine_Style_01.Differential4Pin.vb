' Builds one four-pin differential test structure on the layer passed in. The incoming signal pad
' position is shifted down, and four near-end pin points are derived from differential probe
' footprint entries 0 to 3, scaled to current units. Signal and ground pads are added on every
' layer; antipads are added only on plane layers, drill holes only on the top stack layer, and the
' two three-segment traces only on the structure's SignalLayer1. The traces lead to a matching
' far-end set of pads. The method then widens the shared _sngStructuresRightExtent field, records
' _sngLastStructureYExtent, and writes impedance text on surface or inner layers when the matching
' options are set.
Imports System.Math

Imports CouponEngine.MConstants_MISC
Imports StringTools

Imports Metrics
Imports StackLayerData
Imports CouponEngine.CCouponEngine

Partial Public NotInheritable Class CStyleEngine_Style_01
    '! ---------------------------------------------------------------------------------------------------------------------
    '! 
    '!  PURPOSE: Sub-Class
    '!
    '! ---------------------------------------------------------------------------------------------------------------------

#Region "Class Members"
#End Region

#Region "Class Variables"

#End Region

#Region "Class Proeprties"
#End Region

    '! ---------------------------------------------------------------------------------------------------------------------
    '! GENERATE Differential STRUCTURE - 4 SMA Pins
    '! ---------------------------------------------------------------------------------------------------------------------
    Private Sub Generate_DifferentialStructure_4_Pin(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, _
                                                     ByVal pintStructureIndex As Integer, _
                                                     ByVal pLayer As CLayer, ByVal ppntSignalPadPosition As PointF, _
                                                     ByVal pblnIsFirstStructure As Boolean)

        ' Later set to the left edge of the pin 2 ground pad and passed to every text generator as
        ' the structure's left bound; it stays 0 only until that point.
        Dim sngStructureLeftExtent_X As Single = 0.0R


        '!------------------------------------------------------------------------------------
        '! LOCAL VARIABLES
        '!------------------------------------------------------------------------------------
        Dim pntPadOffsetP As PointF
        Dim pntPadOffsetN As PointF
        ' Pins 1 and 3 are signal pads one pitch apart vertically; pins 2 and 4 are square ground
        ' pads placed by the footprint offsets.
        Dim pntPad1P As PointF
        Dim pntPad2N As PointF
        Dim pntPad3P As PointF
        Dim pntPad4N As PointF
        ' The current layer is compared with the first stack layer so that drill holes are emitted
        ' only once for the whole stack.
        Dim intLayerNumber As Integer
        Dim intTopLayerNumber As Integer

        ' Ground pads at the near pins 2 and 4; Pad3_Ground and Pad4_Ground are their far-end
        ' counterparts.
        Dim Pad1_Ground As CCouponPad_Ground
        Dim Pad2_Ground As CCouponPad_Ground

        ' Size of the 45-degree bend at each end of both traces, in both X and Y.
        Dim sngJogLength As Single
        Dim sngJogEndX As Single

        Dim sngCenterY As Single
        Dim sngUpperTraceY, sngLowerTraceY As Single
        ' Centre-to-centre distance of the two traces, taken from the structure's W1 plus S1.
        Dim sngTraceCentreSpacing As Single
        Dim sngSignalPadPitch As Single
        ' Three segments per trace: a bend out of the pad, a straight run, and a bend back to pad
        ' height.
        Dim pntUpperSeg1Start As PointF
        Dim pntUpperSeg1End As PointF
        Dim pntLowerSeg1End As PointF
        Dim pntUpperSeg2Start As PointF

        Dim pntLowerSeg2Start As PointF
        Dim pntUpperSeg3Start As PointF
        Dim pntLowerSeg3Start As PointF
        Dim pntUpperSeg3End As PointF
        Dim pntLowerSeg3End As PointF
        Dim pntLowerSeg1Start As PointF

        Dim pntUpperSeg2End As PointF
        Dim pntLowerSeg2End As PointF

        ' Far-end pads: 1 and 3 are signal pads at the trace ends, 2 and 4 are their ground pads.
        Dim pntViaPad1 As PointF
        Dim pntViaPad2 As PointF
        Dim pntViaPad3 As PointF
        Dim pntViaPad4 As PointF

        Dim Pad3_Ground As CCouponPad_Ground
        Dim Pad4_Ground As CCouponPad_Ground

        ' Every probe footprint coordinate is multiplied by this factor before use, so pad offsets
        ' follow the engine's current units.
        Dim sngUnitsConversionFactor As Single


        '! UNITS CONVERSION FOR PROBE FOOTPRINT COORDS
        sngUnitsConversionFactor = _CEngineRef.GetCurrentUnitsConversionFactor()

        ' PointF is a structure passed ByVal, so this shift changes only the local copy, not the
        ' caller's point. The first structure moves down by the magnitude of entry 2's Y offset.
        ' For example, an offset of -3 shifts the pad by +3, so pin 2 (Y plus -3) lands back on
        ' the incoming Y.
        If pblnIsFirstStructure Then
            ppntSignalPadPosition.Y += Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversionFactor)
        Else
            ' Later structures are moved down by the configured gap from whatever Y the caller
            ' passes in.
            ppntSignalPadPosition.Y += CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        '! DRILL HOLE START / END LAYERS
        Dim HoleLayerData As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        '! PROBE FOOTPRINT OFFSETS FOR THE DUMMY PADS
        pntPadOffsetP = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsConversionFactor, _
                                   CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversionFactor)

        ' Entry 2 places pin 2 and entry 3 places pin 4, both relative to pin 1. Entries 0 and 1
        ' are used only for the signal pitch below.
        pntPadOffsetN = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngUnitsConversionFactor, _
                                   CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngUnitsConversionFactor)


        ' This layer number is stamped on every pad, antipad and trace created below.
        intLayerNumber = pLayer.LayerNumber

        '! VERTICAL DISTANCE BETWEEN THE TWO SIGNAL PINS
        sngSignalPadPitch = (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversionFactor) - (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsConversionFactor)

        '! FIRST LAYER OF THE STACKUP (DRILL HOLES)
        intTopLayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        '!------------------------------------------------------------------------
        '! VIA REF
        '!------------------------------------------------------------------------
        Dim intStructID As Integer
        ' Pads and text get the plain structure ID only on the structure's SignalLayer1. On other
        ' layers they get -1000 minus the ID, so ID 7 becomes -1007. Traces always use the plain
        ' ID.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intStructID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        '! SIGNAL TRACE REF COORDS
        sngCenterY = ppntSignalPadPosition.Y + (sngSignalPadPitch / 2)
        ' Example: W1 0.2 and S1 0.3 give 0.5, putting the two trace rows 0.25 either side of the
        ' midpoint between pins 1 and 3.
        sngTraceCentreSpacing = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + _
                     CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        '!------------------------------------------------------------------------
        '! PINS
        '!------------------------------------------------------------------------
        '! PIN 1  (P):  SIGNAL PAD = 50ohm SMA PIN
        pntPad1P = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)

        '! PIN 2 (N): ADJUSTED DUMMY PAD
        pntPad2N = New PointF(ppntSignalPadPosition.X + pntPadOffsetP.X, ppntSignalPadPosition.Y + pntPadOffsetP.Y)

        '! PIN 3 (P):  SIGNAL PAD
        pntPad3P = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)

        '! PIN 4 (N): ADJUSTED DUMMY PAD
        pntPad4N = New PointF(ppntSignalPadPosition.X + pntPadOffsetN.X, ppntSignalPadPosition.Y + pntPadOffsetN.Y)


        '!-------------------------------------------------------------------------------------------------------------
        '! ANTI PADS (PLANE LAYERS)
        '!-------------------------------------------------------------------------------------------------------------
        If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE) OrElse (CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber)) Then

            CEngineRef.Add_AntiPad(pntPad1P, MConstants_MISC.eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntPad3P, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        '!-------------------------------------------------------------------------------------------------------------
        '! SIGNAL SMA PADS
        '!-------------------------------------------------------------------------------------------------------------

        '! PIN 1: 50Ohm SMAPIN = SIGNAL
        CEngineRef.AddPad_Signal(intStructID, pintSignalID, pntPad1P, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)


        '! PIN 2: VERT VIA BARREL PAD (DUMMY)
        Pad1_Ground = New CCouponPad_Ground(pintGroundID, pntPad2N, _
                                             MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, _
                                             New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        ' Ground and signal pads are added whatever the layer type, unlike antipads and traces.
        ' Ground IDs follow the same +0/+2 near and +1/+3 far pattern as the signal IDs.
        CEngineRef.AddPad_Ground(Pad1_Ground)

        '! PIN 3: 50Ohm SMAPIN = SIGNAL
        CEngineRef.AddPad_Signal(intStructID, pintSignalID + 2, pntPad3P, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        '! PIN 4: VERT VIA BARREL PAD (DUMMY)
        Pad2_Ground = New CCouponPad_Ground(pintGroundID + 2, pntPad4N, _
                                             MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, _
                                             New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        '! LAYER SENSITVE PADS
        CEngineRef.AddPad_Ground(Pad2_Ground)

        '! IMPEDANCE TEXT OFFSET
        sngStructureLeftExtent_X = (ppntSignalPadPosition.X + pntPadOffsetP.X) - (CEngineRef.STYLE1_Ground_Pad_Size / 2)


        '! ADD HOLE TO SIGNAL PAD LOCATION
        If intLayerNumber = intTopLayerNumber Then
            ' All four near-end holes use the via hole size and span the start and end layers from
            ' Get_DrillHole_StartEnd_Layer.
            CEngineRef.AddHole(pntPad1P, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad2N, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad3P, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad4N, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        '!-------------------------------------------------------------------------------------------------------------
        '! ROUTING COORD POINTS
        '!-------------------------------------------------------------------------------------------------------------
        sngUpperTraceY = sngCenterY - (sngTraceCentreSpacing / 2)
        ' The two rows sit symmetrically about sngCenterY, half the trace spacing above and below
        ' it.
        sngLowerTraceY = sngCenterY + (sngTraceCentreSpacing / 2)

        ' Equals half of (pitch minus trace spacing), the vertical drop from a pad down to its
        ' trace row. It is zero when the spacing equals the pitch, which leaves the bend segments
        ' with zero length.
        sngJogLength = sngUpperTraceY - ppntSignalPadPosition.Y
        ' The bend offset is used for both X and Y, so each end segment runs at 45 degrees.
        ' Example: pad at (0,0), sngSignalPadPitch 10 and sngTraceCentreSpacing 2 give a center
        ' of 5, trace rows 4 and 6, sngJogLength 4 and a bend point of (4,4). The lower run bends
        ' from (0,10) to (4,6).
        sngJogEndX = ppntSignalPadPosition.X + sngJogLength

        ' Each segment starts where the previous one ends: pntUpperSeg2Start copies
        ' pntUpperSeg1End, and pntUpperSeg3Start copies pntUpperSeg2End.
        pntUpperSeg1Start = pntPad1P
        pntUpperSeg1End = New PointF(sngJogEndX, sngUpperTraceY)
        pntUpperSeg2Start = New PointF(pntUpperSeg1End.X, pntUpperSeg1End.Y)
        ' Subtracting sngJogLength here and adding it back at pntUpperSeg3End puts the far end
        ' exactly STYLE1_TraceLength right of the pins. The straight run has non-negative length
        ' only while STYLE1_TraceLength is at least twice sngJogLength.
        pntUpperSeg2End = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngUpperTraceY)
        ' The upper trace ends back at pin 1's Y, exactly STYLE1_TraceLength to its right, where
        ' pntViaPad1 is placed.
        pntUpperSeg3Start = New PointF(pntUpperSeg2End.X, pntUpperSeg2End.Y)
        pntUpperSeg3End = New PointF(pntUpperSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y)

        ' The lower trace mirrors the upper one: it starts at pin 3, rises to the lower row, and
        ' returns to pin 3's Y at the far end.
        pntLowerSeg1Start = pntPad3P
        pntLowerSeg1End = New PointF(sngJogEndX, sngLowerTraceY)
        pntLowerSeg2Start = New PointF(pntLowerSeg1End.X, pntLowerSeg1End.Y)
        ' Uses the same X as the upper straight run, so both straight runs have equal length and
        ' stay parallel at the W1+S1 spacing.
        pntLowerSeg2End = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngLowerTraceY)
        pntLowerSeg3Start = New PointF(pntLowerSeg2End.X, pntLowerSeg2End.Y)
        pntLowerSeg3End = New PointF(pntLowerSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

        '!-------------------------------------------------------------------------------------------------------------
        '! MICROSTRIP TRACES
        '!-------------------------------------------------------------------------------------------------------------
        If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL) OrElse (CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber)) Then

            ' Traces are drawn only on a signal layer, or a mixed layer processed as signal, that
            ' is also the structure's SignalLayer1. On any other layer only pads, antipads and
            ' holes appear.
            If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then

                ' All six segments use width W1 and the unsigned structure ID, not intStructID.
                Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                '!UPPER TRACES #1/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntUpperSeg1Start, pntUpperSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                '!UPPER TRACES #2/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntUpperSeg2Start, pntUpperSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                '!UPPER TRACES #3/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntUpperSeg3Start, pntUpperSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                '!LOWER TRACES #1/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntLowerSeg1Start, pntLowerSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                '!LOWER TRACES #2/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntLowerSeg2Start, pntLowerSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                '!LOWER TRACES #3/3
                CEngineRef.AddTrace(intStructureID, _
                                    pntLowerSeg3Start, pntLowerSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                    intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' Far signal pads sit exactly on the trace end points. The far ground pads take the
        ' absolute X offset, so they are always at or right of the far signal pads, while the near
        ' ground pads use the signed offset. For example, an offset X of -2 puts pin 2 at X-2 but
        ' the far ground pad at far X+2.
        pntViaPad1 = New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y)
        pntViaPad2 = New PointF(pntUpperSeg3End.X + System.Math.Abs(pntPadOffsetP.X), ppntSignalPadPosition.Y + pntPadOffsetP.Y)
        pntViaPad3 = New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y)
        pntViaPad4 = New PointF(pntLowerSeg3End.X + System.Math.Abs(pntPadOffsetN.X), ppntSignalPadPosition.Y + pntPadOffsetN.Y)

        '!-------------------------------------------------------------------------------------------------------------
        '! SIGNAL VIAS (2 CORNERS)
        '!-------------------------------------------------------------------------------------------------------------
        '! MULTI FLOOD GLAYER (GROUND.. POWER PLANES)

        If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE) OrElse (CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber)) Then

            ' Only the two far signal pads get antipads here. None of the four ground pads gets
            ' one.
            CEngineRef.Add_AntiPad(pntViaPad1, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntViaPad3, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        '! UPPER RIGHT SIGNAL PAD
        CEngineRef.AddPad_Signal(intStructID, _
                                 pintSignalID + 1, pntViaPad1, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        '! UPPER RIGHT GROUND PAD
        Pad3_Ground = New CCouponPad_Ground(pintGroundID + 1, pntViaPad2, _
                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        ' Added on every layer, like the near ground pads.
        CEngineRef.AddPad_Ground(Pad3_Ground)

        '!-------------------------------------------------------------------------------------------------------------
        '! LOWER SMA SIGNAL PIN - 
        '!-------------------------------------------------------------------------------------------------------------
        '! DIRECT BACKSIDE CONNECTION TO 50 OHM SMA CONNECTOR PIN
        CEngineRef.AddPad_Signal(intStructID, pintSignalID + 3, pntViaPad3, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

        '! LOWER RIGHT GROUND PAD
        Pad4_Ground = New CCouponPad_Ground(pintGroundID + 3, pntViaPad4, _
                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)

        ' Y of this pad comes from pin 4's footprint offset, not from pntLowerSeg3End, so it
        ' matches pin 4's vertical position.
        CEngineRef.AddPad_Ground(Pad4_Ground)

        '! ADD HOLE TO SIGNAL PAD LOCATION
        If intLayerNumber = intTopLayerNumber Then
            ' Far-end holes are emitted under the same top-layer condition as the near-end ones,
            ' with identical size and layer span.
            CEngineRef.AddHole(pntViaPad1, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntViaPad2, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntViaPad3, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntViaPad4, CEngineRef.STYLE1_Via_Hole_Size, HoleLayerData.StartLayer, HoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

        End If

        ' _sngStructuresRightExtent is a running maximum shared across calls. Only the centres of
        ' the four ground pads are compared, not their edges. It only ever grows here.
        If pntPad2N.X >= Me._sngStructuresRightExtent Then _sngStructuresRightExtent = pntPad2N.X
        If pntViaPad2.X >= Me._sngStructuresRightExtent Then _sngStructuresRightExtent = pntViaPad2.X

        If pntPad4N.X >= Me._sngStructuresRightExtent Then _sngStructuresRightExtent = pntPad4N.X
        If pntViaPad4.X >= Me._sngStructuresRightExtent Then _sngStructuresRightExtent = pntViaPad4.X

        '!-------------------------------------------------------------------------------------------------------------
        '! GENERATE IMPEDANCE GERBER TEXT
        '!-------------------------------------------------------------------------------------------------------------
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = Me.CEngineRef.StackupRef.FirstLayerNumber() Then

            '! IMPEDANCE STRING CREATION
            Dim sSignalLayerImpedance As String = _
                GenerateImpedanceString(pintStructureIndex, _
                                        CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                        Nothing)

            '! IMPEDANCE TEXT DISPLAY
            Dim sngTextRightExtent As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                                     sSignalLayerImpedance, intStructID, sngStructureLeftExtent_X, intLayerNumber)

            '! ARROW IMPEDANCE TEXT POINTING UP
            Dim sArrow As String = "->"
            ' The arrow starts at the right extent returned for the text and sits on the same Y as
            ' the text origin.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), _
                                                  sArrow, intStructID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        ' On the last stack layer the reversed text generator is used. Unlike the upper surface
        ' call, it is not given the layer number.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = Me.CEngineRef.StackupRef.LastLayerNumber() Then

            '! IMPEDANCE STRING CREATION
            Dim sSignalLayerImpedance As String = _
                GenerateImpedanceString(pintStructureIndex, _
                                        CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                        Nothing)

            '! REVERSED IMPEDANCE TEXT DISPLAY
            Dim sngTextRightExtent As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                                      sSignalLayerImpedance, intStructID, sngStructureLeftExtent_X)

            '! ARROW IMPEDANCE TEXT POINTING UP
            Dim sArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), _
                                                  sArrow, intStructID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        '!-------------------------------------------------------------------------------------------------------------
        '! OPTIONAL GENERATION OF TEXT - SHOW IMPEDANCE STRINGS ON INNERLAYERS
        '!-------------------------------------------------------------------------------------------------------------
        If CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then
            ' Called on every layer when the option is on; the layer number is passed so the
            ' called method decides what to draw for this layer.
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructID, sngStructureLeftExtent_X)
        End If

        ' Records pin 4's centre Y as the vertical extent of this structure, not the lowest pad
        ' edge.
        Me._sngLastStructureYExtent = pntPad4N.Y
    End Sub

End Class
