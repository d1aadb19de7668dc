' Builds one four-pin differential coplanar-strips test structure on a single stackup layer,
' emitting all geometry through the CEngineRef add routines (pads, anti-pads, holes, traces) and
' then impedance text. The incoming signal pad point is moved along Y and the probe's differential
' footprint offsets are scaled to working units. The near pads, two parallel traces with 45-degree
' jogs, far pads and coplanar ground strips are all derived from that one point. What is emitted
' depends on the layer: anti-pads only on plane-like layers, traces and strips only on the
' structure's own signal layer, ground pads alone on other signal layers, and pad vias only on the
' first layer in the stackup list. Afterwards it raises the shared _sngStructuresRightExtent and
' stores _sngLastStructureYExtent; it also reads _blnCoplanarGroundPadPosition_Alternator to
' choose the ground hole inset.
Option Strict On

Imports StackLayerData
Imports ControlledImpedanceStructures
Imports Metrics
Imports ApplicationSettings
Imports System.Math
Imports System.WeakReference
Imports CouponEngine.MConstants_MISC
Imports System.Drawing.Drawing2D

Partial Public NotInheritable Class CStyleEngine_Style_01

    '====================================================================================
#Region "Generate DIFFERENTIAL SIGNALLING STRUCTURES Methods"
    '====================================================================================

    '********************************************************************************************
    'Description:  Procedure does the work of creating Differential COPLANAR STRIPS structure
    '              for this style but with 4 pin
    '
    'Parameters:
    '
    'Returns:      Nothing
    '
    'Revision:
    ' 11-04-2017  Ver 3.1    Initial Version
    ' 11-15-2017  Ver 3.1    Copy from earlier coupon wizard StyleEngine_Style_01 class
    ' 11-22-2017  Ver 3.1    Put arrow text into generate imp string
    '********************************************************************************************
    Private Sub Generate_DifferentialCoplanarStripsStructure_4_Pin(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, ByVal pintStructureIndex As Integer, ByVal pLayer As CLayer, _
                                                            ByVal ppntSignalPadPosition As PointF, ByVal pblnIsFirstStructure As Boolean)

        ' Left X edge of the ground pad beside pad 1, set once the pad positions are known and
        ' passed to every text routine as the structure's left boundary.
        Dim sngStructureLeftExtent_X As Single = 0
        ' Structure dimensions: W1 is used as the width of both traces, S1 as the copper gap
        ' between them, D1 as the gap from a trace edge to its coplanar ground strip and G1 as
        ' that strip's width. They are used unscaled alongside the footprint values, which are
        ' multiplied by the conversion factor.
        Dim sngW1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngD1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        Dim sngS1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        ' Every probe footprint coordinate read in this method is multiplied by this factor so pad
        ' offsets share the units of the structure dimensions and style sizes.
        Dim sngUnitsScaleFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngCoplanarGoundWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_G1
        Dim sngEE_S1 As Single
        Dim sngEE_D1 As Single
        Dim sngEE_W1 As Single
        Dim sngSignalPadPitch As Single
        Dim intOuterTraceID As Integer
        Dim intLayerNumber As Integer
        Dim intFirstLayerInStackupNumber As Integer
        Dim intNetNumber As Integer
        Dim holeInfo As structHOLELAYER_DATA
        Dim ptPad1_DiffWizard As PointF
        Dim ptPad2_DiffWizard As PointF
        Dim ptPad3_DiffWizard As PointF
        Dim ptPad4_DiffWizard As PointF
        Dim CP_Pad1_DiffWizard As PointF
        Dim CP_Pad2_DiffWizard As PointF
        Dim CP_Pad3_DiffWizard As PointF
        Dim CP_Pad4_DiffWizard As PointF
        ' Y midway between near signal pads 1 and 3; the two traces are placed symmetrically about
        ' it.
        Dim sngStructureCenter_Y As Single
        Dim sngTraceCentreSpacing As Single
        Dim sngTopTraceY As Single
        Dim sngBottomTraceY As Single
        Dim sngTraceOffset As Single
        Dim sngTraceStartX As Single
        Dim ptPad1Trace_Pt1 As PointF
        Dim ptPad1Trace_Pt2 As PointF
        Dim ptPad1Trace_Pt3 As PointF
        Dim ptPad1Trace_Pt4 As PointF
        Dim ptPad1Trace_Pt5 As PointF
        Dim ptPad1Trace_Pt6 As PointF
        Dim ptPad3Trace_Pt1 As PointF
        Dim ptPad3Trace_Pt2 As PointF
        Dim ptPad3Trace_Pt3 As PointF
        Dim ptPad3Trace_Pt4 As PointF
        Dim ptPad3Trace_Pt5 As PointF
        Dim ptPad3Trace_Pt6 As PointF
        Dim ptTopEndSignalPadPosition As PointF
        Dim ptTopEndGroundPadPosition As PointF
        Dim ptBottomEndSignalPadPosition As PointF
        Dim ptBottomEndGroundPadPosition As PointF
        Dim ptCoplanarGroundHolePosition1 As PointF
        Dim ptCoplanarGroundHolePosition2 As PointF
        Dim ptCoplanarGroundHolePosition3 As PointF
        Dim ptCoplanarGroundHolePosition4 As PointF
        Dim ptCoplanarGroundHoleTop As PointF
        Dim ptCoplanarGroundHoleBottom As PointF
        Dim ptCoplanarGroundHolePositionTop As PointF
        Dim ptCoplanarGroundHolePositionBottom As PointF
        '
        'Get some local variables for code readability
        'Note:
        '   1) all coordinates are absolute unless specifically indicated as relative

        'For differential structures the reference pad is declared as the (-) signal trace
        'See Differential Wizard draw routine for reference to Probe Footprint nomenclature
        ' Pin1 => Pad 1 (Signal + trace)
        ' Pin2 => Pad 1A (Ground pad to Pad 1)
        ' Pin3 => Pad 2 (Signal - trace)
        ' Pin4 => Pad 2A (Ground pad to Pad 2)

        'If this is the first differential stucture created for this layer, align the probes trace pad #2's y center position
        'with the first structure's pad y center position 
        '
        If pblnIsFirstStructure Then
            ' PointF is a structure passed ByVal, so this shift and the one below change only the
            ' local copy and the caller's point is unchanged. The first structure moves by the
            ' magnitude of footprint entry 2's scaled Y, e.g. an entry Y of -0.05 with factor 1
            ' takes the pad from Y 1.00 to 1.05.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsScaleFactor)
        Else
            ' Later structures step by the fixed style spacing from the incoming position, not
            ' from any stored extent.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        'Set hole start and end layer from the probe footprint 
        holeInfo = Get_DrillHole_StartEnd_Layer() 'sets the start and end layer and the net number

        'Relative positions
        'pad positions scaled to working units
        ptPad1_DiffWizard = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitsScaleFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsScaleFactor)
        ' Entries 2 and 3, held in ptPad3_DiffWizard and ptPad4_DiffWizard, are the offsets used
        ' later for the ground pads beside pads 1 and 3. X and Y are scaled separately and keep
        ' their signs, so a negative X puts a near ground pad left of its signal pad.
        ptPad2_DiffWizard = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsScaleFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsScaleFactor)
        ptPad3_DiffWizard = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsScaleFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsScaleFactor)
        ptPad4_DiffWizard = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.X * sngUnitsScaleFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngUnitsScaleFactor)
        'END Probe Footprint pads 1 - 4

        'Set structure declaration values
        'Outer Edge Extents
        sngEE_S1 = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        ' These outer-edge copies feed only the Y extent computed at the end of the method.
        sngEE_D1 = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1
        sngEE_W1 = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        ' This is the scaled Y distance from footprint entry 0 to entry 1. It sets the pitch
        ' between the near signal pads 1 and 3.
        sngSignalPadPitch = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsScaleFactor - CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsScaleFactor

        'Set structure layer and net declarations
        intLayerNumber = pLayer.LayerNumber
        ' Pad vias are added only when pLayer is this first-listed layer, so if the method runs
        ' once per layer each via is still emitted once.
        intFirstLayerInStackupNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber
        'Set net declaration value
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            ' On the structure's own signal layer the net is the structure ID. On any other layer,
            ' not only mixed ones, it is mapped into a negative range: structure ID 7 gives -1007.
            ' Copper placed there therefore carries a net distinct from the structure's traces.
            intNetNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else 'This is a mixed layer and we will be processing this mixed layer as a plane
            intNetNumber = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        'Center of the structure and distance between the two trace centers
        sngStructureCenter_Y = ppntSignalPadPosition.Y + sngSignalPadPitch / 2
        ' Centre spacing is W1 + S1. With W1 = 0.2 and S1 = 0.3 the centres are 0.5 apart and the
        ' copper gap between the traces is 0.5 - 0.2 = 0.3, which is S1.
        sngTraceCentreSpacing = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        'CP these absolute coordinates are used to set the pad pitch using the signal pad position (sign + trace is ref point)
        CP_Pad1_DiffWizard = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        ' The ground pad beside pad 1 takes the offset of footprint entry 2, and the one beside
        ' pad 3 takes the offset of entry 3. Pad 3 itself keeps pad 1's X and lies sngSignalPadPitch
        ' further along Y.
        CP_Pad2_DiffWizard = New PointF(ppntSignalPadPosition.X + ptPad3_DiffWizard.X, ppntSignalPadPosition.Y + ptPad3_DiffWizard.Y)
        CP_Pad3_DiffWizard = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        CP_Pad4_DiffWizard = New PointF(ppntSignalPadPosition.X + ptPad4_DiffWizard.X, ppntSignalPadPosition.Y + ptPad4_DiffWizard.Y)

        ' The ground pad is square with side STYLE1_Ground_Pad_Size, so subtracting half the side
        ' gives its left edge. Only the pad beside pad 1 is measured, not the one beside pad 3.
        sngStructureLeftExtent_X = CP_Pad2_DiffWizard.X - CEngineRef.STYLE1_Ground_Pad_Size / 2

        '
        'FIRST step is to create pair of pads (top(+) and bottom(-))
        'Pads must be outside reference plane, square and contain net coming from the probe footprint
        '
        If pLayer.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            ' On plane layers, or mixed layers handled as planes, round clearances wider than the
            ' signal pad by STYLE1_Anti_Pad_Addition_Size keep plane copper off the near signal
            ' pads. The anti-pad IDs match the signal pad IDs they surround.
            CEngineRef.Add_AntiPad(CP_Pad1_DiffWizard, eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(CP_Pad3_DiffWizard, eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If
        'create top signal pad and the ground pad next to it
        CEngineRef.AddPad_Signal(intNetNumber, pintSignalID, CP_Pad1_DiffWizard, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        ' Like the signal pad above, this square ground pad is added on every layer whatever its
        ' type. IDs follow one scheme for both pintSignalID and pintGroundID: +0 and +2 are the
        ' near top and bottom pads, +1 and +3 the far top and bottom pads.
        Dim objGroundPad1 As New CCouponPad_Ground(pintGroundID, CP_Pad2_DiffWizard, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad1)
        'create bottom signal pad and the ground pad next to it
        CEngineRef.AddPad_Signal(intNetNumber, pintSignalID + 2, CP_Pad3_DiffWizard, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        Dim objGroundPad3 As New CCouponPad_Ground(pintGroundID + 2, CP_Pad4_DiffWizard, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad3)

        If intLayerNumber = intFirstLayerInStackupNumber Then
            ' Through holes for all four near pads are sized STYLE1_Via_Hole_Size, span holeInfo's
            ' layers and are emitted only on the first-layer pass.
            CEngineRef.AddHole(CP_Pad1_DiffWizard, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(CP_Pad2_DiffWizard, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(CP_Pad3_DiffWizard, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(CP_Pad4_DiffWizard, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
        End If

        '==================================================================================================
        'Calculate the points of the two differential traces
        '==================================================================================================
        sngTopTraceY = sngStructureCenter_Y - sngTraceCentreSpacing / 2
        ' With pad Y = 0 and a pitch of 0.6 the centre is 0.3, so a spacing of 0.5 puts the top
        ' trace at 0.05 and the bottom trace at 0.55.
        sngBottomTraceY = sngStructureCenter_Y + sngTraceCentreSpacing / 2
        ' The offset is both the X run and the Y rise of each jog from a pad to its trace, so jogs
        ' are at 45 degrees. In the example it is 0.05 - 0 = 0.05, and pad 3 at Y 0.6 is also 0.05
        ' from the bottom trace at 0.55. If W1 + S1 exceeds the pitch the offset turns negative
        ' and the jogs lean toward smaller X; if they are equal the jogs have zero length.
        sngTraceOffset = sngTopTraceY - ppntSignalPadPosition.Y
        sngTraceStartX = ppntSignalPadPosition.X + sngTraceOffset

        ' Each trace has three segments: a jog from the pad, the straight run, then a jog back to
        ' the far pad row. Pt3 and Pt5 repeat Pt2 and Pt4 so the segments meet end to end.
        ptPad1Trace_Pt1 = CP_Pad1_DiffWizard
        ptPad1Trace_Pt2 = New PointF(sngTraceStartX, sngTopTraceY)
        ptPad1Trace_Pt3 = New PointF(ptPad1Trace_Pt2.X, ptPad1Trace_Pt2.Y)
        ' The offset is subtracted here and added back in Pt6, so the far top pad lies exactly
        ' STYLE1_TraceLength to the right of pad 1, on pad 1's Y.
        ptPad1Trace_Pt4 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceOffset, sngTopTraceY)
        ptPad1Trace_Pt5 = New PointF(ptPad1Trace_Pt4.X, ptPad1Trace_Pt4.Y)
        ptPad1Trace_Pt6 = New PointF(ptPad1Trace_Pt5.X + sngTraceOffset, ppntSignalPadPosition.Y)

        ptPad3Trace_Pt1 = CP_Pad3_DiffWizard
        ptPad3Trace_Pt2 = New PointF(sngTraceStartX, sngBottomTraceY)
        ptPad3Trace_Pt3 = New PointF(ptPad3Trace_Pt2.X, ptPad3Trace_Pt2.Y)
        ptPad3Trace_Pt4 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngTraceOffset, sngBottomTraceY)
        ptPad3Trace_Pt5 = New PointF(ptPad3Trace_Pt4.X, ptPad3Trace_Pt4.Y)
        ' The bottom trace ends on pad 3's row, so the far bottom pad is STYLE1_TraceLength from
        ' pad 3 on the same Y.
        ptPad3Trace_Pt6 = New PointF(ptPad3Trace_Pt5.X + sngTraceOffset, ppntSignalPadPosition.Y + sngSignalPadPitch)

        'The traces are generated on the signal layer, or on a mixed layer that is processed as a signal layer
        If pLayer.LayerType = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then
            ' Traces are drawn only when the layer is also the structure's SignalLayer1. On that
            ' layer intNetNumber equals Structure_ID, so the traces, pads and strips share one
            ' net; both traces use this ID and width W1.
            If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
                intOuterTraceID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
                'Top trace
                CEngineRef.AddTrace(intOuterTraceID, ptPad1Trace_Pt1, ptPad1Trace_Pt2, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intOuterTraceID, ptPad1Trace_Pt3, ptPad1Trace_Pt4, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intOuterTraceID, ptPad1Trace_Pt5, ptPad1Trace_Pt6, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)

                'Bottom trace
                CEngineRef.AddTrace(intOuterTraceID, ptPad3Trace_Pt1, ptPad3Trace_Pt2, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intOuterTraceID, ptPad3Trace_Pt3, ptPad3Trace_Pt4, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intOuterTraceID, ptPad3Trace_Pt5, ptPad3Trace_Pt6, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        '==============================================================================================================================
        'Generate the signal and ground pads at the far end of the traces
        '==============================================================================================================================
        ptTopEndSignalPadPosition = New PointF(ptPad1Trace_Pt6.X, ptPad1Trace_Pt6.Y)
        ' Far ground pads keep the near ground pads' Y but use the absolute footprint X, so each
        ' lies at or to the right of its far signal pad. A near ground pad at offset X -0.1
        ' becomes a far one at +0.1, mirrored about its signal pad.
        ptTopEndGroundPadPosition = New PointF(ptPad1Trace_Pt6.X + Abs(ptPad3_DiffWizard.X), ppntSignalPadPosition.Y + ptPad3_DiffWizard.Y)
        ptBottomEndSignalPadPosition = New PointF(ptPad3Trace_Pt6.X, ptPad3Trace_Pt6.Y)
        ptBottomEndGroundPadPosition = New PointF(ptPad3Trace_Pt6.X + Abs(ptPad4_DiffWizard.X), ppntSignalPadPosition.Y + ptPad4_DiffWizard.Y)

        If pLayer.LayerType = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            ' Same clearance rule as at the near end, with IDs +1 and +3 matching the far signal
            ' pads.
            CEngineRef.Add_AntiPad(ptTopEndSignalPadPosition, eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(ptBottomEndSignalPadPosition, eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        'create top end signal pad and the ground pad next to it
        CEngineRef.AddPad_Signal(intNetNumber, pintSignalID + 1, ptTopEndSignalPadPosition, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        Dim objGroundPad2 As New CCouponPad_Ground(pintGroundID + 1, ptTopEndGroundPadPosition, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad2)

        'create bottom end signal pad and the ground pad next to it
        CEngineRef.AddPad_Signal(intNetNumber, pintSignalID + 3, ptBottomEndSignalPadPosition, eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNumber)
        Dim objGroundPad4 As New CCouponPad_Ground(pintGroundID + 3, ptBottomEndGroundPadPosition, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGroundPad4)

        If intLayerNumber = intFirstLayerInStackupNumber Then
            ' Far-end vias use the same first-layer gate and hole size as the near-end vias.
            CEngineRef.AddHole(ptTopEndSignalPadPosition, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(ptTopEndGroundPadPosition, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(ptBottomEndSignalPadPosition, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(ptBottomEndGroundPadPosition, CEngineRef.STYLE1_Via_Hole_Size, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
        End If

        '=============================================================================================================================
        'Generate Coplanar Ground Section for Signal layer
        '=============================================================================================================================
        If sngCoplanarGoundWidth < CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then

            'Alternate the position of the ground pad
            If Not _blnCoplanarGroundPadPosition_Alternator Then

                ' Positions 1 and 2 are the start and end of the strip on the bottom trace's side
                ' (larger Y); 3 and 4 belong to the strip beside the top trace. Y is the strip
                ' centre line, trace centre + W1/2 + D1 + G1/2, e.g. 0.55 + 0.1 + 0.1 + 0.075 =
                ' 0.825. Ends are inset from the straight run's ends by half a signal pad plus two
                ' ground pad sizes.
                ptCoplanarGroundHolePosition1 = New PointF(ptPad3Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                             ptPad3Trace_Pt3.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition2 = New PointF(ptPad3Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                             ptPad3Trace_Pt4.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition3 = New PointF(ptPad1Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                             ptPad1Trace_Pt3.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition4 = New PointF(ptPad1Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 2), _
                                                             ptPad1Trace_Pt4.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)
            Else

                ' With the alternator set, the inset grows to four ground pad sizes instead of two
                ' and the strips get shorter; this method does not change the field.
                ptCoplanarGroundHolePosition1 = New PointF(ptPad3Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                             ptPad3Trace_Pt3.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition2 = New PointF(ptPad3Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                             ptPad3Trace_Pt4.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition3 = New PointF(ptPad1Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                             ptPad1Trace_Pt3.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)

                ptCoplanarGroundHolePosition4 = New PointF(ptPad1Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize * 4), _
                                                             ptPad1Trace_Pt4.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)
            End If
            'Ground holes are offset from the ends of the coplanar ground strips
            ptCoplanarGroundHoleTop = New PointF(ptCoplanarGroundHolePosition1.X - CEngineRef.STYLE1_CoplanarGroundPadSize, ptCoplanarGroundHolePosition1.Y + CEngineRef.STYLE1_CoplanarGroundPadSize)
            ' Each hole lies one ground pad size beyond its strip end in X and one pad size
            ' further from the traces in Y. HoleTop and HoleBottom come from the larger-Y strip
            ' (positions 1 and 2); PositionTop and PositionBottom come from the other strip (3 and
            ' 4).
            ptCoplanarGroundHoleBottom = New PointF(ptCoplanarGroundHolePosition2.X + CEngineRef.STYLE1_CoplanarGroundPadSize, ptCoplanarGroundHolePosition2.Y + CEngineRef.STYLE1_CoplanarGroundPadSize)
            ptCoplanarGroundHolePositionTop = New PointF(ptCoplanarGroundHolePosition3.X - CEngineRef.STYLE1_CoplanarGroundPadSize, ptCoplanarGroundHolePosition3.Y - CEngineRef.STYLE1_CoplanarGroundPadSize)
            ptCoplanarGroundHolePositionBottom = New PointF(ptCoplanarGroundHolePosition4.X + CEngineRef.STYLE1_CoplanarGroundPadSize, ptCoplanarGroundHolePosition4.Y - CEngineRef.STYLE1_CoplanarGroundPadSize)
        Else
            ' Wide form: ends are first inset by half a signal pad plus half a ground pad.
            ptCoplanarGroundHolePosition1 = New PointF(ptPad3Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), ptPad3Trace_Pt3.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)
            ptCoplanarGroundHolePosition2 = New PointF(ptPad3Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), ptPad3Trace_Pt4.Y + sngW1 / 2 + sngD1 + sngCoplanarGoundWidth / 2)
            ptCoplanarGroundHolePosition3 = New PointF(ptPad1Trace_Pt3.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), ptPad1Trace_Pt3.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)
            ptCoplanarGroundHolePosition4 = New PointF(ptPad1Trace_Pt4.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2 + CEngineRef.STYLE1_CoplanarGroundPadSize / 2), ptPad1Trace_Pt4.Y - sngW1 / 2 - sngD1 - sngCoplanarGoundWidth / 2)
            'Ground holes are placed in the coplanar ground strips, wide enough to hold them
            ptCoplanarGroundHolePosition1.X = ptCoplanarGroundHolePosition1.X + sngCoplanarGoundWidth / 2
            ' Each end moves inward by another G1/2, and the hole is centred on that moved end
            ' point, on the strip's centre line where the strip is at least 1.5 hole sizes across.
            ptCoplanarGroundHolePosition2.X = ptCoplanarGroundHolePosition2.X - sngCoplanarGoundWidth / 2
            ptCoplanarGroundHolePosition3.X = ptCoplanarGroundHolePosition3.X + sngCoplanarGoundWidth / 2
            ptCoplanarGroundHolePosition4.X = ptCoplanarGroundHolePosition4.X - sngCoplanarGoundWidth / 2
            ' In this form the holes coincide with the strip end points, so the pads and
            ' connecting traces below are not generated.
            ptCoplanarGroundHoleTop = New PointF(ptCoplanarGroundHolePosition1.X, ptCoplanarGroundHolePosition1.Y)
            ptCoplanarGroundHoleBottom = New PointF(ptCoplanarGroundHolePosition2.X, ptCoplanarGroundHolePosition2.Y)
            ptCoplanarGroundHolePositionTop = New PointF(ptCoplanarGroundHolePosition3.X, ptCoplanarGroundHolePosition3.Y)
            ptCoplanarGroundHolePositionBottom = New PointF(ptCoplanarGroundHolePosition4.X, ptCoplanarGroundHolePosition4.Y)
        End If

        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            ' Strips and coplanar ground holes are produced only on the structure's own signal
            ' layer. Unlike the pad vias, these holes are not gated on the first stackup layer;
            ' they are emitted while this layer is processed.
            If pLayer.LayerType = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) Then

                ' Each strip is a squared-end trace of width G1 between the end points chosen
                ' above, on the structure's net.
                CEngineRef.AddTrace(intNetNumber, ptCoplanarGroundHolePosition1, ptCoplanarGroundHolePosition2, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
                CEngineRef.AddTrace(intNetNumber, ptCoplanarGroundHolePosition3, ptCoplanarGroundHolePosition4, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                CEngineRef.AddHole(ptCoplanarGroundHoleTop, CEngineRef.STYLE1_CoplanarGroundHoleSize, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(ptCoplanarGroundHoleBottom, CEngineRef.STYLE1_CoplanarGroundHoleSize, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(ptCoplanarGroundHolePositionTop, CEngineRef.STYLE1_CoplanarGroundHoleSize, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(ptCoplanarGroundHolePositionBottom, CEngineRef.STYLE1_CoplanarGroundHoleSize, holeInfo.StartLayer, holeInfo.EndLayer, eHOLE_TYPE.NORMAL)

                'Generate CoplanarGroundPads and the traces connecting them to the coplanar ground strips
                If sngCoplanarGoundWidth < CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5 Then
                    ' Narrow form only: a coplanar ground pad goes on each hole, then a rounded
                    ' trace of width G1 links the pad to its strip.
                    CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHoleTop, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHoleBottom, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHolePositionTop, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                    CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHolePositionBottom, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)

                    ' Each link starts G1/2 beyond the strip end, on the side facing its hole and
                    ' on the strip centre line. It then runs diagonally to the hole, which is
                    ' offset one pad size in both X and Y.
                    Dim ptCoplanarStripWGTrace1_Pt1 As New PointF(ptCoplanarGroundHolePosition1.X - sngCoplanarGoundWidth / 2, ptCoplanarGroundHolePosition1.Y)
                    Dim ptCoplanarStripWGTrace1_Pt2 As PointF = ptCoplanarGroundHoleTop
                    Dim ptCoplanarStripWGTrace2_Pt1 As New PointF(ptCoplanarGroundHolePosition2.X + sngCoplanarGoundWidth / 2, ptCoplanarGroundHolePosition2.Y)
                    Dim ptCoplanarStripWGTrace2_Pt2 As PointF = ptCoplanarGroundHoleBottom
                    Dim ptCoplanarStripWGTrace3_Pt1 As New PointF(ptCoplanarGroundHolePosition3.X - sngCoplanarGoundWidth / 2, ptCoplanarGroundHolePosition3.Y)
                    Dim ptCoplanarStripWGTrace3_Pt2 As PointF = ptCoplanarGroundHolePositionTop
                    Dim ptCoplanarStripWGTrace4_Pt1 As New PointF(ptCoplanarGroundHolePosition4.X + sngCoplanarGoundWidth / 2, ptCoplanarGroundHolePosition4.Y)
                    Dim ptCoplanarStripWGTrace4_Pt2 As PointF = ptCoplanarGroundHolePositionBottom

                    'Generate Coplanar Ground traces
                    CEngineRef.AddTrace(intNetNumber, ptCoplanarStripWGTrace1_Pt1, ptCoplanarStripWGTrace1_Pt2, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intNetNumber, ptCoplanarStripWGTrace2_Pt1, ptCoplanarStripWGTrace2_Pt2, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intNetNumber, ptCoplanarStripWGTrace3_Pt1, ptCoplanarStripWGTrace3_Pt2, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(intNetNumber, ptCoplanarStripWGTrace4_Pt1, ptCoplanarStripWGTrace4_Pt2, sngCoplanarGoundWidth, intLayerNumber, eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                End If

            End If
        End If

        '==========================================================================================================================================================
        'Generate coplanar ground pads on the other signal layers
        '==========================================================================================================================================================
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> intLayerNumber Then
            ' On every other signal layer, or mixed layer handled as signal, only the four
            ' coplanar ground pads are placed at the hole positions computed above, in either
            ' form. They use the negative net from intNetNumber, and no strips are drawn.
            If _CEngineRef.IsSignalLayer(intLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) Then

                CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHoleTop, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHoleBottom, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHolePositionTop, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)
                CEngineRef.AddPad_CoplanarGroundPad(intNetNumber, ptCoplanarGroundHolePositionBottom, CEngineRef.STYLE1_CoplanarGroundPadSize, intLayerNumber)

            End If
        End If

        ' This method only raises the shared _sngStructuresRightExtent: it ends as the largest of
        ' its previous value and the four ground pad centre X values.
        If CP_Pad2_DiffWizard.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = CP_Pad2_DiffWizard.X
        End If
        If ptTopEndGroundPadPosition.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = ptTopEndGroundPadPosition.X
        End If
        If CP_Pad4_DiffWizard.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = CP_Pad4_DiffWizard.X
        End If
        If ptBottomEndGroundPadPosition.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = ptBottomEndGroundPadPosition.X
        End If

        ' Upper-surface text goes on StackupRef.FirstLayerNumber, a different property from the
        ' LayersList(0) entry used for the vias. The text starts at the near signal pad, and its
        ' returned end X anchors the arrow symbol on the same Y.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then  ' Generate impedance text
            Dim strImpedance As String
            'Generate impedance text
            strImpedance = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            Dim sngEndOfTextLine As Single
            sngEndOfTextLine = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intNetNumber, sngStructureLeftExtent_X, intLayerNumber)
            'Generate base of arrow 
            Dim strImpedanceConnectingSymbol As String
            strImpedanceConnectingSymbol = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngEndOfTextLine, ppntSignalPadPosition.Y), strImpedanceConnectingSymbol, intNetNumber, sngStructureLeftExtent_X, intLayerNumber)
        End If

        'IMPEDANCE STRINGS LOWER
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber Then  ' Generate impedance text
            Dim strImpedance As String
            'Generate impedance text
            strImpedance = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            Dim sngEndOfTextLine As Single
            ' The lower-surface variant uses the reversed string routine, which is not given the
            ' layer number, then places the same arrow at its returned end X.
            sngEndOfTextLine = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedance, intNetNumber, sngStructureLeftExtent_X)
            'Generate base of arrow 
            Dim strImpedanceConnectingSymbol As String
            strImpedanceConnectingSymbol = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngEndOfTextLine, ppntSignalPadPosition.Y), strImpedanceConnectingSymbol, intNetNumber, sngStructureLeftExtent_X, intLayerNumber)
        End If

        'Generate impedance text on the inner layers
        If CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then
            ' When the style flag is set, inner-layer text is requested for whatever layer this
            ' call processes, with the structure, pad position, net and left extent.
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intNetNumber, sngStructureLeftExtent_X)
        End If

        'Set sngLast structure Y extent value for all structures
        Dim sngDiffStructureTopYExtent As Single
        Dim sngDiffStructureBottomYExtent As Single
        ' The top candidate is the row of the ground pad beside pad 3: pad Y plus footprint entry
        ' 3's scaled Y.
        sngDiffStructureTopYExtent = ppntSignalPadPosition.Y + CEngineRef.Probe.ProbeFootPrintArray_Differential(3).Position.Y * sngUnitsScaleFactor
        ' The bottom candidate is the outer edge of the strip on the bottom trace's side. Centre +
        ' S1/2 + W1 reaches the bottom trace's outer edge, then D1 and G1 add the gap and the
        ' strip: 0.3 + 0.15 + 0.2 + 0.1 + 0.15 = 0.9.
        sngDiffStructureBottomYExtent = sngStructureCenter_Y + sngEE_S1 / 2 + sngEE_W1 + sngEE_D1 + sngCoplanarGoundWidth
        Dim sngStructureYExtent As Single = 0

        ' The larger candidate is kept, and the first wins a tie. A pad row at 0.6 against a strip
        ' edge at 0.9 stores 0.9 in _sngLastStructureYExtent.
        If sngDiffStructureTopYExtent >= sngDiffStructureBottomYExtent Then
            sngStructureYExtent = sngDiffStructureTopYExtent
        ElseIf sngDiffStructureBottomYExtent >= sngDiffStructureTopYExtent Then
            sngStructureYExtent = sngDiffStructureBottomYExtent
        End If
        _sngLastStructureYExtent = sngStructureYExtent
    End Sub

#End Region    'Generate DIFFERENTIAL SIGNALLING STRUCTURES

End Class      '=== END CStyleEngine_Style_01 CLASS ==============================================
