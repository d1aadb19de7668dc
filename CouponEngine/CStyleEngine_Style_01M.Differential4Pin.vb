' Lays out one 4-pin differential impedance test structure on the given stack layer per call, plus
' a variant that adds coplanar ground strips beside the pair. The base routine derives every
' position from the probe's differential footprint. It places near signal and ground pads, a pair
' of slanted-then-straight traces, and matching far pads, and hands each pad, anti-pad, hole,
' trace and text item to the engine reference. Near and far holes go in only when the first
' stackup layer is processed, and traces only on the structure's signal layer. The routine shares
' two class fields across calls, the running right extent and the last Y extent. The strips
' variant calls the base first and then rebuilds its geometry to lay strips along the same
' straight run.
Option Strict Off
Option Explicit On

Imports System.Math

Imports StringTools

Partial Public NotInheritable Class CStyleEngine_Style_01M


#Region " Generate Differential Structure "

    ''' <summary>
    ''' Pads and anti-pads are emitted on pLayer, while holes, traces and text depend on which layer
    ''' it is. Each call uses four consecutive signal IDs from pintSignalID and four ground IDs from
    ''' pintGroundID: offsets 0 and 2 at the near (start) end and offsets 1 and 3 at the far end.
    ''' </summary>
    Private Sub Generate_DifferentialStructure_4_Pin(ByVal pintSignalID As Integer,
                                                 ByVal pintGroundID As Integer,
                                                 ByVal pintStructureIndex As Integer,
                                                 ByVal pLayer As StackLayerData.CLayer,
                                                 ByVal ppntSignalPadPosition As PointF)

        ' Left limit handed to the text generators; it gets its real value only after the near
        ' ground pads are placed.
        Dim sngStructureLeftExtent_X As Single = 0.0F

        ' Footprint positions are scaled by this factor so every derived distance is in current
        ' units. The Y shift that follows adds the absolute first ground pad offset. PointF is a
        ' structure passed ByVal, so only this call's copy moves, and every later position,
        ' including the text anchor, uses the shifted Y.
        Dim sngConvert As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        '*** Generate the START pad and the END pad
        ppntSignalPadPosition.Y += System.Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConvert)

        '*** Get the hole start and end layers
        Dim structHoleLayerData As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        '*** Get the relative position of the pad based on the footprint file.
        Dim pntGroundPad1_RelativePosition As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngConvert,
                                                       CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConvert)

        '*** Get the relative position of the pad based on the footprint file.
        Dim pntGroundPad2_RelativePosition As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngConvert,
                                                       CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngConvert)

        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType
        Dim intLayerNumber As Integer = pLayer.LayerNumber
        ' Y distance between the two signal pads, from footprint entries 0 and 1. For example,
        ' entry 0 at Y 0 and entry 1 at Y 1.0 with factor 1 give a pitch of 1.0, placing pad 3 one
        ' unit further in +Y.
        Dim sngSignalPadPitch As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConvert -
                                        CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConvert

        ' Holes are added only when pLayer matches the first entry of the stackup's layer list, so
        ' each through hole is emitted once rather than once per layer.
        Dim intFirstLayerNumber As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        Dim intStructure_ID As Integer

        '*** If this layer is an end pad layer then make the structure ID positive or negative based on signal layer
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber) Then
            ' On SignalLayer1 the pads carry the structure's own ID.
            intStructure_ID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            ' On every other layer the pad ID becomes -1000 minus the structure ID, so ID 7 gives
            ' -1007, which is at most -1000 for any non-negative ID.
            intStructure_ID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        '*** Center y of signal trace.
        Dim sngCenterY As Single = ppntSignalPadPosition.Y + sngSignalPadPitch / 2

        ' Centre-to-centre distance of the two traces: one trace width W1 plus the edge spacing
        ' S1.
        Dim sngTraceCentreSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(
                pintStructureIndex).Structure_W1 +
                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        '*** Get the position of the pads.
        Dim pntPad1CenterPosition As New PointF(ppntSignalPadPosition.X,
                                                    ppntSignalPadPosition.Y)
        ' Ground pads are offset from their signal pad by the footprint's relative positions with
        ' signs kept, so they can fall on either side of it.
        Dim pntPad2CenterPosition As New PointF(ppntSignalPadPosition.X + pntGroundPad1_RelativePosition.X,
                                                    ppntSignalPadPosition.Y + pntGroundPad1_RelativePosition.Y)
        ' The second signal pad lies one pitch away in Y at the same X as pad 1.
        Dim pntPad3CenterPosition As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        Dim pntPad4CenterPosition As New PointF(ppntSignalPadPosition.X + pntGroundPad2_RelativePosition.X,
                                                    ppntSignalPadPosition.Y + pntGroundPad2_RelativePosition.Y)

        '*** Output signal pads
        '*** If this is a reference plane then put an anti-pad.
        If (eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
            eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso
            CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True) Then
            ' The condition reads PLANE OrElse (MIXED AndAlso reference plane) because AndAlso
            ' binds tighter. Every plane layer gets the near anti-pads, but a mixed layer gets
            ' them only when it is this structure's reference plane. Each anti-pad is the signal
            ' pad size plus the clearance addition and shares its pad's ID.
            CEngineRef.Add_AntiPad(pntPad1CenterPosition, MConstants_MISC.eSHAPE.ROUND, pintSignalID,
                                   CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                   intLayerNumber)
            CEngineRef.Add_AntiPad(pntPad3CenterPosition, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 2,
                                   CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                   intLayerNumber)
        End If

        ' Signal pads are placed on every layer with the layer-dependent ID; ground pads are built
        ' as CCouponPad_Ground objects first and then handed over.
        CEngineRef.AddPad_Signal(intStructure_ID, pintSignalID, pntPad1CenterPosition,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        '*** Add a ground pad (always square for now....)
        Dim GroundPad1 As New CCouponPad_Ground(pintGroundID, pntPad2CenterPosition, MConstants_MISC.eSHAPE.SQUARE,
                                                MConstants_MISC.ePADTYPE.GROUND,
                                                New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size,
                                                           CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(GroundPad1)


        CEngineRef.AddPad_Signal(intStructure_ID, pintSignalID + 2, pntPad3CenterPosition,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        '*** Add a ground pad (always square for now....)
        Dim GroundPad2 As New CCouponPad_Ground(pintGroundID + 2, pntPad4CenterPosition,
                                                MConstants_MISC.eSHAPE.SQUARE,
                                                MConstants_MISC.ePADTYPE.GROUND,
                                                New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size,
                                                           CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(GroundPad2)

        ' This is the left edge of the near top ground pad when its relative X is positive. It is
        ' only handed to the text generators.
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + pntGroundPad1_RelativePosition.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2.0F

        '*** Add the holes to the drill file IF this is the first layer because these are plated-thru holes.
        If (intLayerNumber = intFirstLayerNumber) Then
            ' Near holes sit at the four pad centres and span the start and end layers returned by
            ' Get_DrillHole_StartEnd_Layer.
            CEngineRef.AddHole(pntPad1CenterPosition, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad2CenterPosition, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad3CenterPosition, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntPad4CenterPosition, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        '*** Add the trace
        '*** This is the top of the rectangular STRUCTURE.

        Dim sngTraceStart_Y As Single = sngCenterY - sngTraceCentreSpacing / 2.0F
        ' The two trace levels lie half the centre spacing either side of the mid-line between the
        ' signal pads.
        Dim sngTraceEnd_Y As Single = sngCenterY + sngTraceCentreSpacing / 2.0F
        ' The slant height h is the Y distance from pad 1 to the upper trace, that is pitch/2 -
        ' (W1+S1)/2. With a pitch of 1.0 and W1 = S1 = 0.1, h = 0.5 - 0.1 = 0.4, so the traces run
        ' at pad Y + 0.4 and pad Y + 0.6, which are 0.2 apart.
        Dim sngSlantedTraceHeight As Single = sngTraceStart_Y - ppntSignalPadPosition.Y
        ' Moving X by the same h as Y makes each launch a 45-degree segment; with h = 0.4, trace 1
        ' runs from (X, Y) to (X+0.4, Y+0.4). When the pitch equals W1+S1, h is zero and the
        ' slants vanish.
        Dim sngSlantEnd_X As Single = ppntSignalPadPosition.X + sngSlantedTraceHeight

        '*** Line 1 start of the TRACE
        Dim pntTrace1_Line1_Start As PointF = pntPad1CenterPosition,
            pntTrace1_Line1_End As New PointF(sngSlantEnd_X,
                                                sngTraceStart_Y)

        '*** Trace 2 start and end
        Dim pntTrace2_Line1_Start As New PointF(pntTrace1_Line1_End.X,
                                                  pntTrace1_Line1_End.Y),
            pntTrace2_Line1_End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength -
                                                  sngSlantedTraceHeight,
                                                  sngTraceStart_Y)

        '*** Trace 3 start and end
        Dim pntTrace3_Line1_Start As New PointF(pntTrace2_Line1_End.X, pntTrace2_Line1_End.Y),
            pntTrace3_Line1_End As New PointF(pntTrace2_Line1_End.X + sngSlantedTraceHeight,
                                                ppntSignalPadPosition.Y)

        '*** Trace 4 start and end
        Dim pntTrace4_Line1_Start As PointF = pntPad3CenterPosition,
            pntTrace4_Line1_End As New PointF(sngSlantEnd_X,
                                                sngTraceEnd_Y)

        '*** Trace 5 start and end
        Dim pntTrace5_Line1_Start As New PointF(pntTrace4_Line1_End.X, pntTrace4_Line1_End.Y),
            pntTrace5_Line1_End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength -
                                                  sngSlantedTraceHeight,
                                                  sngTraceEnd_Y)

        '*** Trace 6 start and end
        Dim pntTrace6_Line1_Start As New PointF(pntTrace5_Line1_End.X, pntTrace5_Line1_End.Y),
            pntTrace6_Line1_End As New PointF(pntTrace5_Line1_End.X + sngSlantedTraceHeight,
                                                ppntSignalPadPosition.Y + sngSignalPadPitch)

        ' Trace 1 slants in from pad 1, trace 2 runs straight from X+h to X+TraceLength-h, and
        ' trace 3 slants back out to (X+TraceLength, pad Y); traces 4 to 6 mirror this from pad 3.
        ' They are drawn only on the structure's signal layer when it is SIGNAL or MIXED, while
        ' the far pad positions below are derived from them on every layer.
        If (CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = True AndAlso
            (eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse
             eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED)) Then
            ' Traces use the plain structure ID, not the -1000 form the pads get away from
            ' SignalLayer1.
            Dim intTraceStructureID As Integer = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(
                                                pintStructureIndex).Structure_ID
            ' All six segments share width W1, the layer and the STRUCTURE_TRACK type.
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace1_Line1_Start,
                                pntTrace1_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace2_Line1_Start,
                                pntTrace2_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace3_Line1_Start,
                                pntTrace3_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace4_Line1_Start,
                                pntTrace4_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace5_Line1_Start,
                                pntTrace5_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(intTraceStructureID,
                                pntTrace6_Line1_Start,
                                pntTrace6_Line1_End,
                                CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1,
                                intLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        End If

        '*** Output the GROUND launches traces
        Dim pntFarSignalPad1_Position As New PointF(pntTrace3_Line1_End.X, pntTrace3_Line1_End.Y),
            pntFarGroundPad1_Position As New PointF(pntTrace3_Line1_End.X + Abs(pntGroundPad1_RelativePosition.X),
                                                ppntSignalPadPosition.Y + pntGroundPad1_RelativePosition.Y)

        ' The far signal pads sit at the slant ends (pad X + TraceLength) and the far ground pads
        ' |relative X| further right.
        Dim pntFarSignalPad2_Position As New PointF(pntTrace6_Line1_End.X, pntTrace6_Line1_End.Y),
            pntFarGroundPad2_Position As New PointF(pntTrace6_Line1_End.X + Abs(pntGroundPad2_RelativePosition.X),
                                                ppntSignalPadPosition.Y + pntGroundPad2_RelativePosition.Y)

        '*** If this is a reference plane then put an anti-pad.
        If (eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
            eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso
            CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True) Then

            ' Far anti-pads follow the same PLANE-or-reference-MIXED rule as the near ones, with
            ' IDs +1 and +3 to match the far signal pads.
            CEngineRef.Add_AntiPad(pntFarSignalPad1_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1,
                                   CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                   intLayerNumber)
            CEngineRef.Add_AntiPad(pntFarSignalPad2_Position, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 3,
                                   CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size,
                                   intLayerNumber)

        End If

        ' The far signal pads sit at the slant ends. The far ground pads use the absolute relative
        ' X, so they land right of the far signal pad even when the near ground pads lie to the
        ' left, while their Y keeps the signed offset.
        CEngineRef.AddPad_Signal(intStructure_ID, pintSignalID + 1, pntFarSignalPad1_Position,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        '*** Add a ground pad (always square for now....)
        Dim GroundPad3 As New CCouponPad_Ground(pintGroundID + 1, pntFarGroundPad1_Position, MConstants_MISC.eSHAPE.SQUARE,
                                                MConstants_MISC.ePADTYPE.GROUND,
                                                New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size,
                                                           CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(GroundPad3)


        CEngineRef.AddPad_Signal(intStructure_ID, pintSignalID + 3, pntFarSignalPad2_Position,
                                 MConstants_MISC.eSHAPE.ROUND,
                                 CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        '*** Add a ground pad (always square for now....)
        Dim GroundPad4 As New CCouponPad_Ground(pintGroundID + 3, pntFarGroundPad2_Position, MConstants_MISC.eSHAPE.SQUARE,
                                                MConstants_MISC.ePADTYPE.GROUND,
                                                New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size,
                                                           CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(GroundPad4)

        '*** Add the holes to the drill file.
        If (intLayerNumber = intFirstLayerNumber) Then
            ' Far holes follow the same first-layer rule and hole size as the near holes.
            CEngineRef.AddHole(pntFarSignalPad1_Position, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntFarGroundPad1_Position, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntFarSignalPad2_Position, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntFarGroundPad2_Position, CEngineRef.STYLE1M_Via_Hole_Size,
                               structHoleLayerData.StartLayer, structHoleLayerData.EndLayer,
                               MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        '*** Keep track of where the structures end in X.
        If (pntPad2CenterPosition.X >= _sngStructuresRightExtent) Then
            ' _sngStructuresRightExtent is a class field that only grows, since a ground pad
            ' centre X replaces it whenever it is at least as large. For example, a field of 10
            ' with near ground X 10.5 and far ground X 25.5 ends at 25.5. Pad half-widths are not
            ' included.
            _sngStructuresRightExtent = pntPad2CenterPosition.X
        End If
        If (pntFarGroundPad1_Position.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = pntFarGroundPad1_Position.X
        End If
        If (pntPad4CenterPosition.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = pntPad4CenterPosition.X
        End If
        If (pntFarGroundPad2_Position.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = pntFarGroundPad2_Position.X
        End If

        '*** Add the impedance text and structure name for this structure.
        '*** The layer name is the name of the first layer
        '*** This is at the beginning of the traces (already shifted).
        If (CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber) Then
            ' Upper-surface text appears only on the layer whose number equals the stackup's
            ' FirstLayerNumber, and the string is always built for SignalLayer1.
            Dim strImpedanceString As String = GenerateImpedanceString(pintStructureIndex,
                                                                       CEngineRef.ImpStructuresRef.StructuresUsedList(
                                                                           pintStructureIndex).SignalLayer1, 0)

            ' The returned X is where the arrow starts, so the arrow follows the impedance text
            ' along the shifted pad Y.
            Dim sngImpedanceString_X As Single = GenerateGerberStringLines(
                    New PointF(ppntSignalPadPosition.X,
                                ppntSignalPadPosition.Y), strImpedanceString,
                    intStructure_ID, sngStructureLeftExtent_X, intLayerNumber)

            Dim strArrowString As String = "->"
            ' The arrow is drawn with the same structure ID, left extent and layer as the text.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngImpedanceString_X,
                                                               ppntSignalPadPosition.Y), strArrowString,
                                      intStructure_ID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        '*** Add the impedance text and structure name for this structure.
        '*** The layer name is the name of the last layer
        '*** This is at the beginning of the traces (already shifted).
        If (CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber) Then
            ' Lower-surface text uses the same string, but only on the stackup's LastLayerNumber
            ' and only when its option is on.
            Dim strImpedanceString As String = GenerateImpedanceString(pintStructureIndex,
                                                                       CEngineRef.ImpStructuresRef.StructuresUsedList(
                                                                           pintStructureIndex).SignalLayer1, 0)

            ' The reversed generator takes no layer number, and its returned X again positions the
            ' arrow.
            Dim sngImpedanceString_X As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X,
                                                                                               ppntSignalPadPosition.Y),
                                                                                    strImpedanceString,
                                                                                    intStructure_ID,
                                                                                    sngStructureLeftExtent_X)

            Dim strArrowString As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngImpedanceString_X,
                                                             ppntSignalPadPosition.Y), strArrowString,
                                                  intStructure_ID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        '*** Add an impedance strings on all the ground layers
        If (CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True) Then
            ' When the inner-layer option is on, this is called for every layer passed in, with
            ' the same shifted anchor, structure ID and left extent.
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber,
                                                     pintStructureIndex,
                                                     ppntSignalPadPosition,
                                                     intStructure_ID,
                                                     sngStructureLeftExtent_X)
        End If


        ' A class field records the Y of the second near ground pad, overwriting the previous
        ' value rather than keeping a maximum.
        _sngLastStructureYExtent = pntPad4CenterPosition.Y

    End Sub

    ''' <summary>
    ''' The 4-pin differential structure with a G1 wide coplanar ground strip D1 outside each trace
    ''' along the straight run, on the structure's signal layer. Each strip is grounded through a
    ''' coplanar ground hole at both ends, with a capture pad where the strip is too narrow to hold
    ''' the hole, as in the 3-pin coplanar strips structure.
    ''' </summary>
    Private Sub Generate_DifferentialCoplanarStripsStructure_4_Pin(ByVal pintSignalID As Integer,
                                                              ByVal pintGroundID As Integer,
                                                              ByVal pintStructureIndex As Integer,
                                                              ByVal pLayer As StackLayerData.CLayer,
                                                              ByVal ppntSignalPadPosition As PointF)

        ' The full base structure is drawn first on every layer; the strips below are added only
        ' on the structure's SIGNAL or MIXED signal layer, hence the early exit.
        Generate_DifferentialStructure_4_Pin(pintSignalID, pintGroundID, pintStructureIndex, pLayer, ppntSignalPadPosition)

        Dim objStructure As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex)
        Dim intLayerNumber As Integer = pLayer.LayerNumber
        If Not (CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) AndAlso
                (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED)) Then
            Exit Sub
        End If

        ' The same straight run as Generate_DifferentialStructure_4_Pin lays its traces 2 and 5 on.
        Dim sngConvert As Single = _CEngineRef.GetCurrentUnitsConversionFactor()
        ' Rebuilds the shifted pad Y the base routine used, because the base shifted only its own
        ' copy of the position.
        Dim sngPadY As Single = ppntSignalPadPosition.Y + Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConvert)
        Dim sngSignalPadPitch As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConvert -
                                          CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConvert
        Dim sngCenterY As Single = sngPadY + sngSignalPadPitch / 2
        Dim sngHalfPairWidth As Single = (objStructure.Structure_W1 + objStructure.Structure_S1) / 2.0F
        ' This is the same slant height h as in the base, so the run from X+h to X+TraceLength-h
        ' matches traces 2 and 5.
        Dim sngSlantedTraceHeight As Single = sngCenterY - sngHalfPairWidth - sngPadY
        Dim sngRunStart_X As Single = ppntSignalPadPosition.X + sngSlantedTraceHeight
        Dim sngRunEnd_X As Single = ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngSlantedTraceHeight
        ' Strip centres: half a trace, the gap D1 and half a strip outside each trace centre.
        Dim sngStripOffset As Single = sngHalfPairWidth + objStructure.Structure_W1 / 2.0F + objStructure.Structure_D1 + objStructure.Structure_G1 / 2.0F
        Dim structHoleLayerData As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        ' With W1 = S1 = 0.1, D1 = 0.2 and G1 = 0.3, the offset is 0.1 + 0.05 + 0.2 + 0.15 = 0.5.
        ' The upper trace's outer edge lies 0.15 from the centre, so the strip fills 0.35 to 0.65
        ' and leaves the 0.2 gap D1.
        For Each sngStripY As Single In New Single() {sngCenterY - sngStripOffset, sngCenterY + sngStripOffset}
            Dim pntStripStart As New PointF(sngRunStart_X, sngStripY)
            Dim pntStripEnd As New PointF(sngRunEnd_X, sngStripY)
            ' Each strip is one straight trace of width G1 with the squared strip type, under the
            ' plain structure ID.
            CEngineRef.AddTrace(objStructure.Structure_ID, pntStripStart, pntStripEnd, objStructure.Structure_G1, intLayerNumber, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
            For Each pntHole As PointF In New PointF() {pntStripStart, pntStripEnd}
                ' A coplanar ground hole goes at both ends of each strip, spanning the same start
                ' and end layers as the pad holes.
                CEngineRef.AddHole(pntHole, CEngineRef.STYLE1M_CoplanarGroundHoleSize, structHoleLayerData.StartLayer, structHoleLayerData.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                ' A capture pad is added when G1 is under 1.5 times the hole size. A hole of 0.3
                ' gives a limit of 0.45, so a 0.3 strip gets pads and a 0.5 strip does not.
                If objStructure.Structure_G1 < CEngineRef.STYLE1M_CoplanarGroundHoleSize * 1.5 Then
                    CEngineRef.AddPad_CoplanarGroundPad(objStructure.Structure_ID, pntHole, CEngineRef.STYLE1M_CoplanarGroundPadSize, intLayerNumber)
                End If
            Next
        Next

    End Sub

#End Region

End Class
