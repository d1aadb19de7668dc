' Draws one four-pin differential coplanar waveguide test structure onto a single layer per call
' and records how far it reaches. Pad positions come from the probe's differential footprint,
' scaled into current units and offset from the incoming signal pad point. Anti-pads go only on
' plane layers, signal and ground pads go on every layer, and pad vias are added only for the
' first stackup layer. The two coupled traces, with 45° jogs, and the two coplanar ground strips
' with their holes go only on the structure's own signal layer; other signal layers get coplanar
' ground pads at the strip ends instead. The method reads and writes class fields for the
' waveguide-too-small flag, the right X extent and the last bottom Y extent, and a small helper
' toggles a separate alternator flag.
Option Strict On
Option Explicit On
Option Infer Off

Imports CouponEngine.MConstants_MISC.eSHAPE
Imports StackLayerData

Partial Public NotInheritable Class CStyleEngine_Style_01



#Region " Generate Coupon Artwork."

  ''' <summary>
  ''' Signal IDs pintSignalID to +3 and ground IDs pintGroundID to +3 go to the pads. Offsets 0 and
  ''' 2 go to the near pair at the pad point, and 1 and 3 to the far pair at X + STYLE1_TraceLength.
  ''' Every item is drawn on pLayer's number except holes, which span the looked-up start and end
  ''' layers.
  ''' </summary>
  Private Sub Generate_DifferentialCoplanarWaveguideStructure_4_Pin(ByVal pintSignalID As Integer, _
                                                                    ByVal pintGroundID As Integer, _
                                                                    ByVal pintStructureIndex As Integer, _
                                                                    ByVal pLayer As CLayer, _
                                                                    ByVal ppntSignalPadPosition As Drawing.PointF, _
                                                                    ByVal pblnIsFirstStructure As Boolean)

    Dim sngStructureLeftExtent_X As Single = 0

    ' W1 is used as the trace width, D1 as the gap from a trace edge to its ground strip, and S1
    ' as the gap between the coupled traces. The same values are read again as sngTraceWidth,
    ' sngGapSize and sngCoupledTraceOffset for the bottom-extent sum.
    Dim sngW1 As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
    Dim sngD1 As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
    Dim sngS1 As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

    ' Only probe footprint offsets are multiplied by this factor. The STYLE1_ sizes and lengths
    ' and the structure's W1, D1 and S1 are used as they are.
    Dim sngConv As Single = Me._CEngineRef.GetCurrentUnitsConversionFactor()

    Dim sngCoplanarWGwidth As Single = Me.CEngineRef.STYLE1_CoplanarWaveguideWidth
    Dim sngClearance_DiffGroundHole_Y As Single = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConv / 2.0F

    If pblnIsFirstStructure Then
      ' The first structure shifts down by the size of footprint(2)'s Y. With footprint(2).Y = -30
      ' and a factor of 1, the pad moves to Y + 30 and ground pad 1 lands back on the incoming Y.
      ' PointF is a structure passed ByVal, so only this method's copy moves.
      ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Math.Abs(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConv)
    Else
      ' Later structures move down by the fixed STYLE1_SpaceBetweenStructures instead of a
      ' footprint-based amount.
      ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Me.CEngineRef.STYLE1_SpaceBetweenStructures
    End If

    ' The start and end layers from this single lookup are shared by every hole this method adds,
    ' both the pad vias and the coplanar ground holes.
    Dim udtDrillHole_StartEnd_Layers As MConstants_MISC.structHOLELAYER_DATA = _
    Me.Get_DrillHole_StartEnd_Layer()

    'Local variables.
    Dim intDrillStartLayer As Integer = Me._CEngineRef.StackupRef.LayersList(0).LayerNumber

    Dim pntdiff_sigpad1_offset As New Drawing.PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngConv, Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConv)
    Dim pntdiff_sigpad2_offset As New Drawing.PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngConv, Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConv)
    ' Footprint slots (2) and (3) place the ground pads. Slots (0) and (1) affect placement only
    ' through the signal pad pitch.
    Dim pntdiff_gndpad1_offset As New Drawing.PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngConv, Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConv)
    Dim pntdiff_gndpad2_offset As New Drawing.PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngConv, Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngConv)

    Dim sngCoupledTraceOffset As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
    Dim sngGapSize As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
    Dim sngTraceWidth As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
    ' Y distance between the two signal pads. For example, footprint(0).Y = 0 and
    ' footprint(1).Y = 40 with a factor of 1 gives 40.
    Dim sngSignalPadPitch As Single = Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConv - Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConv

    '' The trace offset of the coupled traces from the signal pad position.
    Dim sngJogLength As Single

    Dim intLayerNumber As Integer = pLayer.LayerNumber

    Dim intStructID As Integer
    If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
      intStructID = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
    Else
      ' Layers other than SignalLayer1 get a negative ID, so pads and text there are kept apart
      ' from the real structure. For example, ID 5 becomes -1005.
      intStructID = -1000 - Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
    End If

    ' Midpoint between signal pad 1 (at pad Y) and signal pad 2 (at pad Y + pitch). The two
    ' coupled traces are centred on it.
    Dim sngStructureCenterY As Single = (ppntSignalPadPosition.Y + (sngSignalPadPitch / 2.0F))
    ' This is the centre-to-centre distance of the coupled traces: half a trace width, the S1 gap,
    ' then another half width. With W1 = 5 and S1 = 6 it is 11, so each trace sits 5.5 from the
    ' centre.
    Dim sngTraceCentreSpacing As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

    ' This method only ever sets the class flag to True and never clears it. Once any structure's
    ' strip is narrower than 1.5 ground holes, the flag stays set. For example, a hole of 8 needs
    ' a width of at least 12, so a width of 10 sets it.
    If sngCoplanarWGwidth < Me.CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then
      _blnCopWaveguideSmallerThanHole = True
    End If

    Dim pntd1_sigpad1_pos As New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
    ' The square ground pads sit at footprint offsets (2) and (3) from the structure origin. Signal
    ' pad 1 sits on the origin itself.
    Dim pntd1_gndpad1_pos As New Drawing.PointF(ppntSignalPadPosition.X + pntdiff_gndpad1_offset.X, ppntSignalPadPosition.Y + pntdiff_gndpad1_offset.Y)
    ' Signal pad 2 reuses pad 1's X and adds only the Y pitch, so footprint(1).X never moves it.
    Dim pntd1_sigpad2_pos As New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
    Dim pntd1_gndpad2_pos As New Drawing.PointF(ppntSignalPadPosition.X + pntdiff_gndpad2_offset.X, ppntSignalPadPosition.Y + pntdiff_gndpad2_offset.Y)

    ' This is the left edge of ground pad 1. A pad at X - 30 with size 20 gives X - 40, and that
    ' value is passed to each text routine below as the structure's left bound.
    sngStructureLeftExtent_X = pntd1_gndpad1_pos.X - Me.CEngineRef.STYLE1_Ground_Pad_Size / 2.0F

    ' Anti-pads are made only on plane layers or mixed layers treated as planes. Their size is the
    ' signal pad plus the anti-pad addition, and the pads and holes after the label have their own
    ' checks.
    If pLayer.LayerType <> CConstants.eLAYERTYPE.PLANE AndAlso Not CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then GoTo SKIP_COPLANAR_PAD_ANTIPAD_GENERATION

    'Autogenerate the anti-pads.
    Me.CEngineRef.Add_AntiPad(pntd1_sigpad1_pos, eSHAPE.ROUND, pintSignalID, Me.CEngineRef.STYLE1_Signal_Pad_Size + Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
    'Autogenerate the anti-pads.
    Me.CEngineRef.Add_AntiPad(New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), eSHAPE.ROUND, pintSignalID + 2, Me.CEngineRef.STYLE1_Signal_Pad_Size + Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

SKIP_COPLANAR_PAD_ANTIPAD_GENERATION:

    '' Generate the pads for the differential to ground offset holes.
    Me.CEngineRef.AddPad_Signal(intStructID, pintSignalID, pntd1_sigpad1_pos, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

    '' Generate the pads for the ground plane.
    Dim ocpad_d1_gnd1 As New CCouponPad_Ground(pintGroundID, pntd1_gndpad1_pos, eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New Drawing.SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
    ' Ground pads, like signal pads, are added on every layer, each a square
    ' STYLE1_Ground_Pad_Size on a side.
    Me.CEngineRef.AddPad_Ground(ocpad_d1_gnd1)

    '' Generate the pads for the differential to ground offset holes.
    Me.CEngineRef.AddPad_Signal(intStructID, pintSignalID + 2, pntd1_sigpad2_pos, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

    '' Generate the pads for the ground plane.
    Dim ocpad_d1_gnd2 As New CCouponPad_Ground(pintGroundID + 2, pntd1_gndpad2_pos, eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New Drawing.SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
    Me.CEngineRef.AddPad_Ground(ocpad_d1_gnd2)

    '' Generate the holes.
    If intLayerNumber = intDrillStartLayer Then
      ' Four vias of STYLE1_Via_Hole_Size are added, one under each near pad.
      Me.CEngineRef.AddHole(pntd1_sigpad1_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntd1_gndpad1_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntd1_sigpad2_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntd1_gndpad2_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
    End If '' _If_Add_GND_Hole_

    '' Generate the structure info for the coupled traces
    Dim sngPosTraceY As Single = sngStructureCenterY - sngTraceCentreSpacing / 2.0F
    ' With the centre at Y + 20 and a spacing of 11, the positive trace runs at Y + 14.5 and the
    ' negative trace at Y + 25.5.
    Dim sngNegTraceY As Single = sngStructureCenterY + sngTraceCentreSpacing / 2.0F

    ' The X run of the entry jog equals its Y drop, which makes a 45° leg. Because the centre Y is
    ' the midpoint, the negative trace gets the same 45° leg: 40 - 25.5 = 14.5.
    sngJogLength = sngPosTraceY - ppntSignalPadPosition.Y

    ' Both traces end their entry jog at this X. If W1 + S1 equals the pitch, the jog length is 0
    ' and the first and third segments shrink to points.
    Dim sngJogEndX As Single = ppntSignalPadPosition.X + sngJogLength

    ' The positive path runs from pad 1, down a 45° jog to the trace Y, along the straight run,
    ' then back up to pad 1's Y. Each segment's end is the next segment's start, so the three
    ' pieces join.
    Dim pntd1psig_trace_start_pos As Drawing.PointF = pntd1_sigpad1_pos
    Dim pntd1psig_trace_end_pos As New Drawing.PointF(sngJogEndX, sngPosTraceY)
    Dim pntd1psig_trace_start_pos_2 As New Drawing.PointF(pntd1psig_trace_end_pos.X, pntd1psig_trace_end_pos.Y)
    ' The straight run stops sngJogLength short, so the exit jog ends exactly at X +
    ' STYLE1_TraceLength.
    Dim pntd1psig_trace_end_pos_2 As New Drawing.PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1_TraceLength - sngJogLength, sngPosTraceY)
    Dim pntd1psig_trace_start_pos_3 As New Drawing.PointF(pntd1psig_trace_end_pos_2.X, pntd1psig_trace_end_pos_2.Y)
    ' With STYLE1_TraceLength = 500 and a jog of 14.5, the straight run ends at X + 485.5 and this
    ' point sits at X + 500 on the pad Y, which is where the far pad goes.
    Dim pntd1psig_trace_end_pos_3 As New Drawing.PointF(pntd1psig_trace_start_pos_3.X + sngJogLength, ppntSignalPadPosition.Y)

    ' The negative trace mirrors the positive one: it starts at signal pad 2, climbs to its trace
    ' Y and returns to pad 2's Y at the far end.
    Dim pntd1nsig_trace_start_pos As New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
    Dim pntd1nsig_trace_end_pos As New Drawing.PointF(sngJogEndX, sngNegTraceY)
    Dim pntd1nsig_trace_start_pos_2 As New Drawing.PointF(pntd1nsig_trace_end_pos.X, pntd1nsig_trace_end_pos.Y)
    Dim pntd1nsig_trace_end_pos_2 As New Drawing.PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1_TraceLength - sngJogLength, sngNegTraceY)
    Dim pntd1nsig_trace_start_pos_3 As New Drawing.PointF(pntd1nsig_trace_end_pos_2.X, pntd1nsig_trace_end_pos_2.Y)
    Dim pntd1nsig_trace_end_pos_3 As New Drawing.PointF(pntd1nsig_trace_start_pos_3.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

    ' Traces are drawn only on signal layers or mixed layers treated as signal. Together with the
    ' SignalLayer1 test, they land on exactly one layer.
    If pLayer.LayerType <> CConstants.eLAYERTYPE.SIGNAL AndAlso Not CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then GoTo SKIP_COPLANAR_TRACE_GENERATION

    ' Traces are drawn only on the structure's own signal layer, using the plain Structure_ID
    ' rather than intStructID.
    If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
      Dim intStructureID As Integer = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

      'Generate the positive signal traces.
      Me.CEngineRef.AddTrace(intStructureID, pntd1psig_trace_start_pos, pntd1psig_trace_end_pos,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

      ' All six segments are W1 wide and of type STRUCTURE_TRACK.
      Me.CEngineRef.AddTrace(intStructureID, pntd1psig_trace_start_pos_2, pntd1psig_trace_end_pos_2,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

      Me.CEngineRef.AddTrace(intStructureID, pntd1psig_trace_start_pos_3, pntd1psig_trace_end_pos_3,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

      'Generate the negative signal traces.
      Me.CEngineRef.AddTrace(intStructureID, pntd1nsig_trace_start_pos, pntd1nsig_trace_end_pos,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

      Me.CEngineRef.AddTrace(intStructureID, pntd1nsig_trace_start_pos_2, pntd1nsig_trace_end_pos_2,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

      Me.CEngineRef.AddTrace(intStructureID, pntd1nsig_trace_start_pos_3, pntd1nsig_trace_end_pos_3,
                             Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

    End If   '' _If_It_Is_Origin_Signal_Layer

SKIP_COPLANAR_TRACE_GENERATION:

    '' Generate the left positive and negative pads
    Dim pntdfar_sigpad1_pos As New Drawing.PointF(pntd1psig_trace_end_pos_3.X, pntd1psig_trace_end_pos_3.Y)
    ' Math.Abs on the X offset always puts the far ground pad at +X from its signal pad, whatever
    ' the footprint's sign. pad2 keeps the signed footprint(2) Y, and pad4 keeps the signed
    ' footprint(3) Y.
    Dim pntdfar_gndpad1_pos As New Drawing.PointF(pntd1psig_trace_end_pos_3.X + Math.Abs(pntdiff_gndpad1_offset.X), ppntSignalPadPosition.Y + pntdiff_gndpad1_offset.Y)
    Dim pntdfar_sigpad2_pos As New Drawing.PointF(pntd1nsig_trace_end_pos_3.X, pntd1nsig_trace_end_pos_3.Y)
    ' With ground offsets of X = -30, the near ground pads sit 30 left of their signal pads and
    ' the far ones 30 right, so both ground pairs lie outside the trace run.
    Dim pntdfar_gndpad2_pos As New Drawing.PointF(pntd1nsig_trace_end_pos_3.X + Math.Abs(pntdiff_gndpad2_offset.X), ppntSignalPadPosition.Y + pntdiff_gndpad2_offset.Y)

    ' The far anti-pads follow the same plane-layer rule as the near end, under IDs +1 and +3.
    If pLayer.LayerType <> CConstants.eLAYERTYPE.PLANE AndAlso Not CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then GoTo SKIP_SIGNAL_COPPAD_GENERATION

    'Autogenerate the anti-pads.
    Me.CEngineRef.Add_AntiPad(pntdfar_sigpad1_pos, eSHAPE.ROUND, pintSignalID + 1, Me.CEngineRef.STYLE1_Signal_Pad_Size + Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
    'Autogenerate the anti-pads.
    Me.CEngineRef.Add_AntiPad(pntdfar_sigpad2_pos, eSHAPE.ROUND, pintSignalID + 3, Me.CEngineRef.STYLE1_Signal_Pad_Size + Me.CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)

SKIP_SIGNAL_COPPAD_GENERATION:

    '' Generate the pads for the differential-pair signal pad pins
    Me.CEngineRef.AddPad_Signal(intStructID, pintSignalID + 1, pntdfar_sigpad1_pos, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

    '' Generate the pads for the ground plane.
    Dim ocpad_dfar_gnd1 As New CCouponPad_Ground(pintGroundID + 1, pntdfar_gndpad1_pos, eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New Drawing.SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
    Me.CEngineRef.AddPad_Ground(ocpad_dfar_gnd1)

    '' Generate the pads for the differential-pair signal pad pins
    Me.CEngineRef.AddPad_Signal(intStructID, pintSignalID + 3, pntdfar_sigpad2_pos, eSHAPE.ROUND, Me.CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)

    '' Generate the pads for the ground plane.
    Dim ocpad_dfar_gnd2 As New CCouponPad_Ground(pintGroundID + 3, pntdfar_gndpad2_pos, eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New Drawing.SizeF(Me.CEngineRef.STYLE1_Ground_Pad_Size, Me.CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
    Me.CEngineRef.AddPad_Ground(ocpad_dfar_gnd2)

    'Generate the holes.
    If intLayerNumber = intDrillStartLayer Then
      ' Far vias follow the same drill-start-layer rule as the near vias.
      Me.CEngineRef.AddHole(pntdfar_sigpad1_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntdfar_gndpad1_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntdfar_sigpad2_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
      Me.CEngineRef.AddHole(pntdfar_gndpad2_pos, Me.CEngineRef.STYLE1_Via_Hole_Size, udtDrillHole_StartEnd_Layers.StartLayer, _
                            udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
    End If '' _If_Add_GND_Hole_

    '' Pin 1
    Dim pntp1cpw_gnd1_pos As Drawing.PointF = New Drawing.PointF(pntd1nsig_trace_start_pos_2.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + Me.CEngineRef.STYLE1_CoplanarGroundPadSize / 2.0F), pntd1nsig_trace_start_pos_2.Y + sngW1 / 2.0F + sngD1 + sngCoplanarWGwidth / 2.0F)
    Dim pntn1cpw_gnd1_pos As Drawing.PointF = New Drawing.PointF(pntd1nsig_trace_end_pos_2.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + Me.CEngineRef.STYLE1_CoplanarGroundPadSize / 2.0F), pntd1nsig_trace_end_pos_2.Y + sngW1 / 2.0F + sngD1 + sngCoplanarWGwidth / 2.0F)
    ' Strip 2 mirrors strip 1 above the positive trace by subtracting the same amounts from that
    ' trace's Y.
    Dim pntp1cpw_gnd2_pos As Drawing.PointF = New Drawing.PointF(pntd1psig_trace_start_pos_2.X + (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + Me.CEngineRef.STYLE1_CoplanarGroundPadSize / 2.0F), pntd1psig_trace_start_pos_2.Y - sngW1 / 2.0F - sngD1 - sngCoplanarWGwidth / 2.0F)
    Dim pntn1cpw_gnd2_pos As Drawing.PointF = New Drawing.PointF(pntd1psig_trace_end_pos_2.X - (Me.CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + Me.CEngineRef.STYLE1_CoplanarGroundPadSize / 2.0F), pntd1psig_trace_end_pos_2.Y - sngW1 / 2.0F - sngD1 - sngCoplanarWGwidth / 2.0F)

    ' Each strip end moves inward by half the strip width. The strip width is
    ' sngCoplanarWGwidth.
    pntp1cpw_gnd1_pos.X += sngCoplanarWGwidth / 2.0F
    ' With a signal pad of 20, a coplanar pad of 12 and a width of 10, each strip end lands 16 + 5
    ' = 21 inside the straight run.
    pntn1cpw_gnd1_pos.X -= sngCoplanarWGwidth / 2.0F
    pntp1cpw_gnd2_pos.X += sngCoplanarWGwidth / 2.0F
    pntn1cpw_gnd2_pos.X -= sngCoplanarWGwidth / 2.0F

    ' These copies of the strip end points are where the coplanar ground holes and pads are
    ' placed.
    Dim pntPosGnd1 As Drawing.PointF = New Drawing.PointF(pntp1cpw_gnd1_pos.X, pntp1cpw_gnd1_pos.Y)
    Dim pntNegGnd1 As Drawing.PointF = New Drawing.PointF(pntn1cpw_gnd1_pos.X, pntn1cpw_gnd1_pos.Y)
    Dim pntPosGnd2 As Drawing.PointF = New Drawing.PointF(pntp1cpw_gnd2_pos.X, pntp1cpw_gnd2_pos.Y)
    Dim pntNegGnd2 As Drawing.PointF = New Drawing.PointF(pntn1cpw_gnd2_pos.X, pntn1cpw_gnd2_pos.Y)


    ' Strips and their holes are made only on the structure's own signal layer, so intStructID
    ' here equals the plain Structure_ID.
    If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> intLayerNumber Then GoTo SKIP_COPLANAR_PADHOLE_GENERATION

    If pLayer.LayerType <> CConstants.eLAYERTYPE.SIGNAL AndAlso Not CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then GoTo SKIP_COPLANAR_PADHOLE_GENERATION

    '' Generate the pads
    Me.CEngineRef.AddTrace(intStructID, pntp1cpw_gnd1_pos, pntn1cpw_gnd1_pos,
                           sngCoplanarWGwidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

    Me.CEngineRef.AddTrace(intStructID, pntp1cpw_gnd2_pos, pntn1cpw_gnd2_pos,
                           sngCoplanarWGwidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

    ' Coplanar ground holes of STYLE1_CoplanarGroundHoleSize go at the four strip ends. They
    ' depend on the structure's signal layer, not the drill start layer that the pad vias use.
    Me.CEngineRef.AddHole(pntPosGnd1, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, udtDrillHole_StartEnd_Layers.StartLayer, _
                          udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
    Me.CEngineRef.AddHole(pntNegGnd1, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, udtDrillHole_StartEnd_Layers.StartLayer, _
                          udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)

    Me.CEngineRef.AddHole(pntPosGnd2, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, udtDrillHole_StartEnd_Layers.StartLayer, _
                          udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)
    Me.CEngineRef.AddHole(pntNegGnd2, Me.CEngineRef.STYLE1_CoplanarGroundHoleSize, udtDrillHole_StartEnd_Layers.StartLayer, _
                          udtDrillHole_StartEnd_Layers.EndLayer, eHOLE_TYPE.NORMAL)

SKIP_COPLANAR_PADHOLE_GENERATION:

    ' Instead of strips, other signal layers get a coplanar ground pad at each of the same four
    ' points, under the negative intStructID.
    If Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then GoTo SKIP_ADD_COPLANAR

    ' Unlike the other checks, this test uses IsSignalLayer on the layer number rather than
    ' pLayer.LayerType.
    If Me._CEngineRef.IsSignalLayer(intLayerNumber) OrElse Me.CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then
      '' Generate 4 coplanar ground pads at the center of each pins
      Me.CEngineRef.AddPad_CoplanarGroundPad(intStructID, pntPosGnd1, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
      Me.CEngineRef.AddPad_CoplanarGroundPad(intStructID, pntNegGnd1, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
      Me.CEngineRef.AddPad_CoplanarGroundPad(intStructID, pntPosGnd2, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
      Me.CEngineRef.AddPad_CoplanarGroundPad(intStructID, pntNegGnd2, Me.CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
    End If

SKIP_ADD_COPLANAR:

    '' Account for the X location
    If pntd1_gndpad1_pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntd1_gndpad1_pos.X
    ' The class field holds the largest ground pad centre X seen. It only grows here, so across
    ' calls it keeps the maximum over every structure drawn.
    If pntdfar_gndpad1_pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntdfar_gndpad1_pos.X
    If pntd1_gndpad2_pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntd1_gndpad2_pos.X
    If pntdfar_gndpad2_pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntdfar_gndpad2_pos.X

    '' Generate the impedance text on the upper surface layer
    If Me.CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = Me.CEngineRef.StackupRef.FirstLayerNumber Then
      Dim strDifferentialImp_String As String = Me.GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
      Dim sngStringEndPoint As Single = Me.GenerateGerberStringLines(New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                        strDifferentialImp_String, _
                                        intStructID, _
                                        sngStructureLeftExtent_X, _
                                        intLayerNumber)
      Dim strArrowSymbol As String = "->"
      Me.GenerateGerberStringLines_ArrowSymbol(New Drawing.PointF(sngStringEndPoint, ppntSignalPadPosition.Y), _
                                               strArrowSymbol, _
                                               intStructID, _
                                               sngStructureLeftExtent_X, _
                                               intLayerNumber)
    End If

    If Me.CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = Me.CEngineRef.StackupRef.LastLayerNumber Then
      Dim strDifferentialImp_String As String = Me.GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
      ' The lower-surface string uses the reversed routine, which takes no layer number, while the
      ' arrow call still does.
      Dim sngStringEndPoint As Single = Me.GenerateGerberStringLines_Reversed(New Drawing.PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                        strDifferentialImp_String, _
                                        intStructID, _
                                        sngStructureLeftExtent_X)
      Dim strArrowSymbol As String = "->"
      Me.GenerateGerberStringLines_ArrowSymbol(New Drawing.PointF(sngStringEndPoint, ppntSignalPadPosition.Y), _
                                               strArrowSymbol, _
                                               intStructID, _
                                               sngStructureLeftExtent_X, _
                                               intLayerNumber)
    End If

    ' Add the impedance string on the inner layers if enabled.
    If Me.CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = True Then

      ' When enabled, this runs for every layer that reaches this point, including surface layers.
      ' It receives the layer number, structure index, pad origin, ID and left bound.
      Me.GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructID, sngStructureLeftExtent_X)

    End If

    ' The footprint bottom is the pad Y plus footprint(3)'s scaled Y.
    Dim sngFootprintMaxY As Single = ppntSignalPadPosition.Y + Me.CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngConv
    ' This is the outer edge of the lower strip: centre + S1/2 + W1 + D1 + width. With centre Y +
    ' 20, S1 = 6, W1 = 5, D1 = 4 and width 10, it gives Y + 42, matching the strip centre Y + 37
    ' plus half its width.
    Dim sngStripEdgeMaxY As Single = sngStructureCenterY + sngCoupledTraceOffset / 2.0F + sngTraceWidth + sngGapSize + sngCoplanarWGwidth
    Dim sngStructureMaxY As Single = 0.0F

    ' The larger of the two values is taken, and a tie takes the first branch. If neither
    ' comparison holds, as with a NaN value, the result stays 0.
    If sngFootprintMaxY >= sngStripEdgeMaxY Then
      sngStructureMaxY = sngFootprintMaxY
    ElseIf sngStripEdgeMaxY >= sngFootprintMaxY Then
      sngStructureMaxY = sngStripEdgeMaxY
    End If

    ' The field is overwritten on every call, so it holds only the latest structure's bottom
    ' extent.
    _sngLastStructureYExtent = sngStructureMaxY

  End Sub

  ''' -----------------------------------------------------------------------------
  ''' <summary>
  ''' On first call from engine flag is set to reset any
  ''' previous variable settings
  ''' </summary>
  ''' -----------------------------------------------------------------------------
  Private Sub Flip_CoplanarGroundPadPosition_Alternator_Flag(Optional ByVal reset As Boolean = False)
    ' Passing reset forces the flag to False. Otherwise each call inverts it, so after a reset
    ' successive calls give True, False, True and so on.
    If reset Then
      _blnCoplanarGroundPadPosition_Alternator = False
    Else
      If _blnCoplanarGroundPadPosition_Alternator Then
        _blnCoplanarGroundPadPosition_Alternator = False
      Else
        _blnCoplanarGroundPadPosition_Alternator = True
      End If
    End If
  End Sub ' Flip_CoplanarGroundPadPosition_Alternator_Flag

#End Region

End Class
