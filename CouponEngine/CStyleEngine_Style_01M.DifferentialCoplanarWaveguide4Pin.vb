' Lays out one four-pin differential coplanar waveguide test structure on a single stackup layer.
' It reads the structure's W1, S1 and D1 dimensions and the four-point differential probe
' footprint, then places two start signal pads with their ground pads. From those pads it routes
' two mirrored traces that jog in at 45 degrees to the pair pitch, run straight, and jog back out
' to matching end pads TraceLength to the right. Footprint positions are multiplied by the
' engine's current units conversion factor, while W1, S1, D1 and the STYLE1M sizes are used as
' stored. Anti-pads, anti-traces, drill holes and impedance text are emitted only when the layer's
' type, its role in the structure or the engine options call for them. The method also widens the
' shared right-extent field and records the last Y extent.
Imports StringTools
Imports ControlledImpedanceStructures
Imports Metrics

Partial Public NotInheritable Class CStyleEngine_Style_01M

    ''' <summary>
    ''' pintSignalID and pintGroundID are base IDs: offsets +0 and +2 go to the start pads of the
    ''' two lines and +1 and +3 to their end pads. ppntSignalPadPosition is a ByVal structure, so
    ''' the Y shift applied below changes only this method's copy, never the caller's point.
    ''' </summary>
    Private Sub Generate_DifferentialCoplanarWaveguideStructure_4_Pin(ByVal pintSignalID As Integer,
                                                                      ByVal pintGroundID As Integer,
                                                                      ByVal pintStructureIndex As Integer,
                                                                      ByVal pLayer As StackLayerData.CLayer,
                                                                      ByVal ppntSignalPadPosition As PointF)
        Dim sngStructureLeftExtent_X As Single = 0.0F
        Dim sngStructure_W1 As Single
        Dim sngStructure_D1 As Single
        Dim sngStructure_S1 As Single
        Dim sngCurrentUnitsConversionFactor As Single
        Dim sngHalfSpace As Single
        Dim ptsngSignal1Offset As PointF
        Dim ptsngSignal2Offset As PointF
        Dim ptsngGround1Offset As PointF
        Dim ptsngGround2Offset As PointF
        Dim sngSignalPadPitch As Single
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE
        Dim intLayerNumber_Local As Integer
        Dim intNetNumber_Local As Integer
        Dim sngStructureCenterY As Single
        Dim sngStructureWidthPlusSpace As Single
        Dim ptSignal1BottomPosition As PointF
        Dim ptGround1BottomPosition As PointF
        Dim ptSignal3BottomPosition As PointF
        Dim ptGround2BottomPosition As PointF
        Dim pad_g1 As CCouponPad_Ground
        Dim pad_g2 As CCouponPad_Ground
        Dim pad_g3 As CCouponPad_Ground
        Dim pad_g4 As CCouponPad_Ground
        Dim sngAntiTraceWidth As Single
        Dim sngTopTrace_Y As Single
        Dim sngBottomTrace_Y As Single
        Dim sngJogEndX As Single
        Dim sngJogLength As Single
        Dim ptTrace1Start As PointF
        Dim ptTrace1End As PointF
        Dim ptTrace2Start As PointF
        Dim ptTrace2End As PointF
        Dim ptTrace3Start As PointF
        Dim ptTrace3End As PointF
        Dim ptTrace4Start As PointF
        Dim ptTrace4End As PointF
        Dim ptTrace5Start As PointF
        Dim ptTrace5End As PointF
        Dim ptTrace6Start As PointF
        Dim ptTrace6End As PointF
        Dim holeLayerData As MConstants_MISC.structHOLELAYER_DATA
        Dim intFirstLayerNumber As Integer
        Dim ptSignalHole1 As PointF
        Dim ptGroundHole1 As PointF
        Dim ptSignalHole3 As PointF
        Dim ptGroundHole2 As PointF

        ' W1 is the trace width, S1 the copper gap between the pair and D1 the clearance added on
        ' each side of the anti-trace, as the arithmetic further down uses them.
        sngStructure_W1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        sngStructure_D1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        sngStructure_S1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' Every probe footprint coordinate below is multiplied by this factor, so the footprint
        ' table and the coupon geometry can be in different units.
        sngCurrentUnitsConversionFactor = _CEngineRef.GetCurrentUnitsConversionFactor

        sngHalfSpace = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngCurrentUnitsConversionFactor / 2

        'ADD Y OFFSET TO IT BASED UPON FOOTPRINT ITEM 3
        ppntSignalPadPosition.Y += Math.Abs(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngCurrentUnitsConversionFactor)

        ' The drill span is fetched once up front and reused for all eight holes. The first layer
        ' number comes from entry 0 of the stackup list and later decides which layer pass adds
        ' the holes.
        holeLayerData = Get_DrillHole_StartEnd_Layer()
        intFirstLayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Footprint items 0 and 1 are the two signal points and items 2 and 3 the two ground
        ' points. Only the ground offsets are applied to positions; the signal offsets feed
        ' nothing but the pitch calculation.
        ptsngSignal1Offset = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngCurrentUnitsConversionFactor,
                                          Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngCurrentUnitsConversionFactor)
        ptsngSignal2Offset = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngCurrentUnitsConversionFactor,
                                          Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngCurrentUnitsConversionFactor)
        ptsngGround1Offset = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngCurrentUnitsConversionFactor,
                                                   Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngCurrentUnitsConversionFactor)
        ptsngGround2Offset = New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngCurrentUnitsConversionFactor,
                                          Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngCurrentUnitsConversionFactor)

        sngStructure_S1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        sngStructure_D1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        sngStructure_W1 = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        ' Signal pad pitch is the scaled Y distance from footprint item 0 to item 1. With Y values
        ' 0 and 0.1 and a factor of 1 the pitch is 0.1, and the second signal pad sits 0.1 below
        ' the first.
        sngSignalPadPitch = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngCurrentUnitsConversionFactor - Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngCurrentUnitsConversionFactor

        eLayerType = pLayer.LayerType
        intLayerNumber_Local = pLayer.LayerNumber
        ' Copper on the structure's own signal layer gets the structure ID as its net. On any
        ' other layer it gets a separate negative net, so structure ID 5 becomes -1005.
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber_Local Then
            'This is a signal layer of the structure
            intNetNumber_Local = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            'This is a reference plane for the structure
            intNetNumber_Local = -1000 - Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        ' This is the midpoint between the two start signal pads, and both parallel trace runs are
        ' placed symmetrically about it. With pad Y 2.0 and pitch 0.1 the centre is 2.05.
        sngStructureCenterY = ppntSignalPadPosition.Y + (sngSignalPadPitch / 2)

        ' Pair pitch, centre to centre. Half of it is applied either side of sngStructureCenterY, so
        ' the copper gap equals S1: with W1 0.005 and S1 0.007 the centres are 0.012 apart and the
        ' edges 0.012 - 0.005 = 0.007 apart.
        sngStructureWidthPlusSpace = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 +
                                     Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' The ground positions add item 2 and item 3 offsets to a pad Y that has already been
        ' shifted by |item 2 Y|. If item 2's Y is -0.03, the pad moves down by 0.03, and the first
        ' ground pad lands back on the unshifted Y.
        ptSignal1BottomPosition = New PointF(ppntSignalPadPosition.X,
                                             ppntSignalPadPosition.Y)
        ptGround1BottomPosition = New PointF(ppntSignalPadPosition.X + ptsngGround1Offset.X,
                                             ppntSignalPadPosition.Y + ptsngGround1Offset.Y)
        ptSignal3BottomPosition = New PointF(ppntSignalPadPosition.X,
                                             ppntSignalPadPosition.Y + sngSignalPadPitch)
        ptGround2BottomPosition = New PointF(ppntSignalPadPosition.X + ptsngGround2Offset.X,
                                             ppntSignalPadPosition.Y + ptsngGround2Offset.Y)

        ' The left edge of the first start ground pad is passed to every text routine below as the
        ' structure's left limit.
        sngStructureLeftExtent_X = ptGround1BottomPosition.X - (Me.CEngineRef.STYLE1M_Ground_Pad_Size / 2)

        'ADD ROUND ANTI-PAD on signal start pads
        If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
                        (eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL AndAlso
                         Me.CEngineRef.LayerIsStructureRefPlane(intLayerNumber_Local, pintStructureIndex) OrElse
                         eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL AndAlso
                         Me.CEngineRef.LayerIsStructureSignalLayer(intLayerNumber_Local, pintStructureIndex)) Then
            ' AndAlso binds tighter than OrElse, so anti-pads go on every PLANE layer and on
            ' SIGNAL layers that are either a reference plane or a signal layer of this structure.
            ' Their diameter is the signal pad size plus the anti-pad addition.
            Me.CEngineRef.Add_AntiPad(ptSignal1BottomPosition,
                                      MConstants_MISC.eSHAPE.ROUND,
                                      pintSignalID,
                                      Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                      intLayerNumber_Local)

            ' This anti-pad sits at the same point as ptSignal3BottomPosition, the second start
            ' signal pad, and takes that pad's ID of pintSignalID + 2.
            Me.CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch),
                                      MConstants_MISC.eSHAPE.ROUND,
                                      pintSignalID + 2,
                                      Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                      intLayerNumber_Local)
        End If

        'SIGNAL PAD FOR LINE 1
        Me.CEngineRef.AddPad_Signal(intNetNumber_Local,
                                    pintSignalID,
                                    ptSignal1BottomPosition,
                                    MConstants_MISC.eSHAPE.ROUND,
                                    Me.CEngineRef.STYLE1M_Signal_Pad_Size,
                                    intLayerNumber_Local)

        'GROUND PAD FOR LINE 1
        pad_g1 = New CCouponPad_Ground(pintGroundID,
                                       ptGround1BottomPosition,
                                       MConstants_MISC.eSHAPE.SQUARE,
                                       MConstants_MISC.ePADTYPE.GROUND,
                                       New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size),
                                       intLayerNumber_Local)
        ' Ground pads are square and sized STYLE1M_Ground_Pad_Size on both axes. Unlike the signal
        ' pads, they carry no net number.
        Me.CEngineRef.AddPad_Ground(pad_g1)

        'SIGNAL PAD FOR LINE 2
        Me.CEngineRef.AddPad_Signal(intNetNumber_Local, pintSignalID + 2, ptSignal3BottomPosition, MConstants_MISC.eSHAPE.ROUND, Me.CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber_Local)

        'GROUND PAD FOR LINE 2
        pad_g2 = New CCouponPad_Ground(pintGroundID + 2,
                                       ptGround2BottomPosition,
                                       MConstants_MISC.eSHAPE.SQUARE,
                                       MConstants_MISC.ePADTYPE.GROUND,
                                       New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size),
                                       intLayerNumber_Local)
        Me.CEngineRef.AddPad_Ground(pad_g2)

        'DRILL HOLES THROUGH THE START PADS
        If intLayerNumber_Local = intFirstLayerNumber Then
            ' Holes go in only on the pass for the stackup's first listed layer, so a structure
            ' generated on several layers gets its holes once. Every hole uses the same start and
            ' end layers from holeLayerData.
            Me.CEngineRef.AddHole(ptSignal1BottomPosition,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptGround1BottomPosition,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptSignal3BottomPosition,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptGround2BottomPosition,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        ' The anti-trace is the trace width plus D1 on each side: with W1 0.005 and D1 0.01 it is
        ' 0.025 wide.
        sngAntiTraceWidth = sngStructure_W1 + sngStructure_D1 * 2

        ' The two parallel runs sit half a centre-to-centre pitch above and below the midpoint.
        ' With centre 2.05, W1 0.005 and S1 0.007 they lie at Y 2.044 and 2.056.
        sngTopTrace_Y = sngStructureCenterY - sngStructureWidthPlusSpace / 2
        sngBottomTrace_Y = sngStructureCenterY + sngStructureWidthPlusSpace / 2
        ' The jog is the vertical distance from the first start pad to the upper run, which is
        ' pitch/2 - (W1+S1)/2: 0.05 - 0.006 = 0.044 for a pitch of 0.1. If the pitch is smaller
        ' than W1+S1 it goes negative, and the jogs lean left instead of right.
        sngJogLength = sngTopTrace_Y - ppntSignalPadPosition.Y
        ' Moving right by the same amount as the vertical rise makes each jog a 45-degree
        ' diagonal.
        sngJogEndX = ppntSignalPadPosition.X + sngJogLength

        'UPPER TRACE POINTS
        ptTrace1Start = ptSignal1BottomPosition
        ' First segment of the upper line: the diagonal from the first start pad up to the start
        ' of the straight run.
        ptTrace1End = New PointF(sngJogEndX, sngTopTrace_Y)
        ptTrace2Start = New PointF(ptTrace1End.X, ptTrace1End.Y)
        ' The straight run stops sngJogLength short and the closing diagonal adds it back, so the
        ' end pads land exactly STYLE1M_TraceLength right of the start pads, back on the pad Y.
        ' With TraceLength 1.0 and 0.044 the straight part ends at X + 0.956 and the end pad sits
        ' at X + 1.0.
        ptTrace2End = New PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1M_TraceLength - sngJogLength, sngTopTrace_Y)
        ptTrace3Start = New PointF(ptTrace2End.X, ptTrace2End.Y)
        ' The closing diagonal drops by the jog back to the start pad's Y. Its end point becomes
        ' the first end signal pad.
        ptTrace3End = New PointF(ptTrace3Start.X + sngJogLength, ppntSignalPadPosition.Y)

        'LOWER TRACE POINTS
        ptTrace4Start = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        ' The lower trace mirrors the upper one: it rises from the second start pad by the same
        ' sngJogLength, so both traces reach the parallel section at the midpoint plus or minus
        ' half the pitch.
        ptTrace4End = New PointF(sngJogEndX, sngBottomTrace_Y)
        ' Each straight run begins exactly where its jog ended, so consecutive segments share end
        ' points and the path is continuous.
        ptTrace5Start = New PointF(ptTrace4End.X, ptTrace4End.Y)
        ' The lower straight run ends at the same X as the upper one, so both lines have equal
        ' length.
        ptTrace5End = New PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1M_TraceLength - sngJogLength, sngBottomTrace_Y)
        ptTrace6Start = New PointF(ptTrace5End.X, ptTrace5End.Y)
        ptTrace6End = New PointF(ptTrace6Start.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

        ' Traces are drawn only on this structure's signal layer, and only if that layer is typed
        ' PLANE or SIGNAL; each segment gets a round-pen anti-trace of
        ' sngAntiTraceWidth along the same path.
        If Me.CEngineRef.LayerIsStructureSignalLayer(intLayerNumber_Local, pintStructureIndex) Then
            ' The layer-type check still applies inside the signal-layer check; a structure signal
            ' layer of any other type gets neither traces nor anti-traces.
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
                                    eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                ' Traces take the structure ID directly as their net rather than
                ' intNetNumber_Local.
                Dim intStructureID_Local As Integer = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                'UPPER TRACE
                Me.CEngineRef.AddTrace(intStructureID_Local,
                                       ptTrace1Start,
                                       ptTrace1End,
                                       Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                       intLayerNumber_Local,
                                       MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                ' Each trace segment is followed by an anti-trace along the same two points, so
                ' the clearance follows the jogs as well as the straight run.
                Me.CEngineRef.AddAntiTrace(ptTrace1Start,
                                           ptTrace1End,
                                           sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                Me.CEngineRef.AddTrace(intStructureID_Local, ptTrace2Start, ptTrace2End, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber_Local, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                Me.CEngineRef.AddAntiTrace(ptTrace2Start, ptTrace2End, sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                Me.CEngineRef.AddTrace(intStructureID_Local, ptTrace3Start, ptTrace3End, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber_Local, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                Me.CEngineRef.AddAntiTrace(ptTrace3Start, ptTrace3End, sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)

                'LOWER TRACE
                Me.CEngineRef.AddTrace(intStructureID_Local, ptTrace4Start, ptTrace4End, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber_Local, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                Me.CEngineRef.AddAntiTrace(ptTrace4Start, ptTrace4End, sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                Me.CEngineRef.AddTrace(intStructureID_Local, ptTrace5Start, ptTrace5End, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber_Local, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                Me.CEngineRef.AddAntiTrace(ptTrace5Start, ptTrace5End, sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
                Me.CEngineRef.AddTrace(intStructureID_Local, ptTrace6Start, ptTrace6End, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber_Local, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                Me.CEngineRef.AddAntiTrace(ptTrace6Start, ptTrace6End, sngAntiTraceWidth, intLayerNumber_Local, MConstants_MISC.eTRACE_PEN_SHAPE.ROUND, False)
            End If
        End If

        'END PAD POSITIONS
        ptSignalHole1 = New PointF(ptTrace3End.X, ptTrace3End.Y)
        ' The end ground pads take the absolute ground X offset added to the end signal pad's X.
        ' Their Y offsets are the same signed values used for the start ground pads, so both ends
        ' share the same vertical arrangement.
        ptGroundHole1 = New PointF(ptTrace3End.X + Math.Abs(ptsngGround1Offset.X), ppntSignalPadPosition.Y + ptsngGround1Offset.Y)
        ptSignalHole3 = New PointF(ptTrace6End.X, ptTrace6End.Y)
        ' The X offset is absolute here, so this ground pad lies right of the end signal pad for
        ' any footprint sign. Y keeps the sign of item 3.
        ptGroundHole2 = New PointF(ptTrace6End.X + Math.Abs(ptsngGround2Offset.X), ppntSignalPadPosition.Y + ptsngGround2Offset.Y)

        'ADD ROUND ANTI-PAD on signal end pads
        If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
                        (eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL AndAlso
                         Me.CEngineRef.LayerIsStructureRefPlane(intLayerNumber_Local, pintStructureIndex) OrElse
                         eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL AndAlso
                         Me.CEngineRef.LayerIsStructureSignalLayer(intLayerNumber_Local, pintStructureIndex)) Then
            ' The end anti-pads follow the same layer rule as the start anti-pads and take the end
            ' pads' odd IDs, +1 and +3.
            Me.CEngineRef.Add_AntiPad(ptSignalHole1,
                                      MConstants_MISC.eSHAPE.ROUND,
                                      pintSignalID + 1,
                                      Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                      intLayerNumber_Local)

            Me.CEngineRef.Add_AntiPad(ptSignalHole3,
                                      MConstants_MISC.eSHAPE.ROUND,
                                      pintSignalID + 3,
                                      Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                      intLayerNumber_Local)
        End If

        'SIGNAL PAD FOR LINE 3
        Me.CEngineRef.AddPad_Signal(intNetNumber_Local, pintSignalID + 1, ptSignalHole1, MConstants_MISC.eSHAPE.ROUND, Me.CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber_Local)

        'GROUND PAD FOR LINE 3
        pad_g3 = New CCouponPad_Ground(pintGroundID + 1,
                                       ptGroundHole1,
                                       MConstants_MISC.eSHAPE.SQUARE,
                                       MConstants_MISC.ePADTYPE.GROUND,
                                       New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size),
                                       intLayerNumber_Local)
        ' The end ground pads use ground IDs +1 and +3, pairing each with the start ground pad of
        ' the same line (+0 and +2).
        Me.CEngineRef.AddPad_Ground(pad_g3)

        'SIGNAL PAD FOR LINE 4
        Me.CEngineRef.AddPad_Signal(intNetNumber_Local, pintSignalID + 3, ptSignalHole3, MConstants_MISC.eSHAPE.ROUND, Me.CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber_Local)

        'GROUND PAD FOR LINE 4
        pad_g4 = New CCouponPad_Ground(pintGroundID + 3,
                                       ptGroundHole2,
                                       MConstants_MISC.eSHAPE.SQUARE,
                                       MConstants_MISC.ePADTYPE.GROUND,
                                       New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size),
                                       intLayerNumber_Local)
        Me.CEngineRef.AddPad_Ground(pad_g4)

        'DRILL HOLES THROUGH THE END PADS
        If intLayerNumber_Local = intFirstLayerNumber Then
            ' The end-pad holes follow the same first-layer rule and drill span as the start-pad
            ' holes, so all eight holes are added in the same pass.
            Me.CEngineRef.AddHole(ptSignalHole1,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptGroundHole1,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptSignalHole3,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)

            Me.CEngineRef.AddHole(ptGroundHole2,
                                  Me.CEngineRef.STYLE1M_Via_Hole_Size,
                                  holeLayerData.StartLayer,
                                  holeLayerData.EndLayer,
                                  MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        'DETERMINE HOW FAR RIGHT THE EXTENTS ARE AND IF THEY ARE SMALLER THAN THE CURRENTLY STORED VALUE, THEN DON'T ASSIGN IT
        If ptGround1BottomPosition.X >= Me._sngStructuresRightExtent Then Me._sngStructuresRightExtent = ptGround1BottomPosition.X

        ' Each check keeps the larger X, so the field only ever grows across structures. The
        ' stored value is a pad centre, not the pad's right edge.
        If ptGroundHole1.X >= Me._sngStructuresRightExtent Then Me._sngStructuresRightExtent = ptGroundHole1.X

        If ptGround2BottomPosition.X >= Me._sngStructuresRightExtent Then Me._sngStructuresRightExtent = ptGround2BottomPosition.X

        If ptGroundHole2.X >= Me._sngStructuresRightExtent Then Me._sngStructuresRightExtent = ptGroundHole2.X

        ' Upper-surface text is checked against StackupRef.FirstLayerNumber, a separate source
        ' from the list entry that gates the drill holes.
        If Me.CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber_Local = Me.CEngineRef.StackupRef.FirstLayerNumber Then
            Dim strImpedanceText As String = Me.GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            ' The impedance text starts at the shifted first signal pad position. The call returns
            ' the X where the text ends, and the arrow is drawn from there.
            Dim sngTextRightExtent As Single = Me.GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y),
                                                                                    strImpedanceText, intNetNumber_Local, sngStructureLeftExtent_X, intLayerNumber_Local)
            Dim sImpedanceSymbolText As String = "->"
            ' The arrow goes on the same Y and net as the text and uses the same left limit.
            Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y),
                                                     sImpedanceSymbolText, intNetNumber_Local, sngStructureLeftExtent_X, intLayerNumber_Local)
        End If

        ' The lower-surface text uses the reversed string generator, which is given no layer
        ' number, while the arrow call that follows still gets one.
        If Me.CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber_Local = Me.CEngineRef.StackupRef.LastLayerNumber Then
            Dim strImpedanceText As String = Me.GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            ' The reversed text also returns a right extent, so the arrow is placed after it
            ' exactly as on the upper surface.
            Dim sngTextRightExtent As Single = Me.GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y),
                                                                                             strImpedanceText, intNetNumber_Local, sngStructureLeftExtent_X)
            Dim sImpedanceSymbolText2 As String = "->"
            Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y),
                                                     sImpedanceSymbolText2, intNetNumber_Local, sngStructureLeftExtent_X, intLayerNumber_Local)
        End If

        'SAME IMPEDANCE TEXT ON INNER LAYERS
        If Me.CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers Then
            ' Inner-layer text is governed only by its own option, and the called routine receives
            ' the layer number to make its own decision.
            Call GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber_Local, pintStructureIndex,
                                                          ppntSignalPadPosition, intNetNumber_Local, sngStructureLeftExtent_X)
        End If

        'SAVE THE LOWER RIGHT GROUND PAD TO THE LAST y VALUE EXTENT
        _sngLastStructureYExtent = ptGround2BottomPosition.Y
    End Sub

End Class
