' Lays out one broadside-coupled SMA test structure for one layer pass. It starts from the
' caller's start point and the SMA probe footprint, and computes two rows of signal pads with
' ground pads around each one. It then adds anti-pads, signal pads, ground pads, drill holes, two
' jogged traces and surface labels to the engine. Which of these are added depends on the layer's
' type and on whether this pass is for the first stack layer, SignalLayer1, or a surface layer.
' The method is called once per structure per layer. The ByRef signal ID, ground ID and start
' point carry state from one call to the next, and _sngLastStructureYExtent keeps the lowest
' ground row reached.
Partial Public NotInheritable Class CStyleEngine_Style_SMA_02
    Inherits CCouponBase

    ''' <summary>
    ''' a_intSignalID and a_intGroundID are running counters. On return they point past the IDs this
    ''' call used. a_pntFirstSignalPin also comes back moved to where the next structure's first
    ''' signal pad starts. a_intStructureIndex selects the entry in StructuresUsedList.
    ''' a_intLayerIndex selects the entry in LayersList, and its LayerNumber tags every pad and
    ''' anti-pad added here.
    ''' </summary>
    Private Sub Generate_SMA2_BroadsideStructure(ByRef a_intSignalID As Integer, ByRef a_intGroundID As Integer, ByRef a_intStructureIndex As Integer, ByRef a_pntFirstSignalPin As PointF, ByRef a_intLayerIndex As Integer)
        Dim sngStructureLeftExtent_X As Single = 0
        Dim blnFirstStructure As Boolean = False
        ' blnFirstStructure is true when this index equals the structure
        ' FindFirstAllowableStructureToBeRendered reports for this layer. Together with the
        ' intermediate-pads flag, it selects how many ground pads and ground holes are added
        ' further down.
        Dim intFirstStructureIndex As Integer = FindFirstAllowableStructureToBeRendered(a_intLayerIndex)
        If a_intStructureIndex = intFirstStructureIndex Then
            blnFirstStructure = True
        Else
            blnFirstStructure = False
        End If
        ' Footprint positions are multiplied by this factor wherever they are used. The STYLE_SMA2
        ' sizes and the trace length are used without it.
        Dim sngUnits As Single = GetUnitsConversionFactor()
        Dim sngRowSpacing As Single
        ' The vertical gap between the two signal rows is built from the magnitudes of the X
        ' offsets of footprint entries 1 and 3. For example, X offsets of -0.05 and 0.05 with a
        ' factor of 1 give 0.1 with intermediate pads, and 0.2 in the Else branch after doubling.
        If CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            sngRowSpacing = Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits) + Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits)
        Else
            sngRowSpacing = Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits) + Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits)
            sngRowSpacing *= 2.0F
        End If
        ' The caller's point is moved by footprint entry 0's offset. Because it is ByRef, the
        ' caller sees this move, and it becomes the position of the first signal pad.
        a_pntFirstSignalPin.X = a_pntFirstSignalPin.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.X * sngUnits
        a_pntFirstSignalPin.Y = a_pntFirstSignalPin.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.Y * sngUnits
        ' Signal pads 1 and 2 form the upper row, one trace length apart in X. Pads 3 and 4 repeat
        ' them one row spacing lower, so pad 1 is above pad 3 and pad 2 is above pad 4.
        Dim pntSignal1 As New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y)
        Dim pntSignal2 As New PointF(pntSignal1.X + CEngineRef.STYLE_SMA2_TraceLength, pntSignal1.Y)
        Dim pntSignal3 As New PointF(pntSignal1.X, a_pntFirstSignalPin.Y + sngRowSpacing)
        Dim pntSignal4 As New PointF(pntSignal3.X + CEngineRef.STYLE_SMA2_TraceLength, pntSignal3.Y)
        ' Each signal pad gets four ground positions at footprint entries 1 to 4, offset from that
        ' pad. pntGndN_k is entry k around signal pad N, giving sixteen candidate ground
        ' positions; the branches below choose which of them are used.
        Dim pntGnd1_1 As New PointF(pntSignal1.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits, pntSignal1.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnits)
        Dim pntGnd1_2 As New PointF(pntSignal1.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnits, pntSignal1.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnits)
        Dim pntGnd1_3 As New PointF(pntSignal1.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits, pntSignal1.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnits)
        Dim pntGnd1_4 As New PointF(pntSignal1.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnits, pntSignal1.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnits)
        Dim pntGnd2_1 As New PointF(pntSignal2.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits, pntSignal2.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnits)
        Dim pntGnd2_2 As New PointF(pntSignal2.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnits, pntSignal2.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnits)
        Dim pntGnd2_3 As New PointF(pntSignal2.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits, pntSignal2.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnits)
        Dim pntGnd2_4 As New PointF(pntSignal2.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnits, pntSignal2.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnits)
        Dim pntGnd3_1 As New PointF(pntSignal3.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits, pntSignal3.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnits)
        Dim pntGnd3_2 As New PointF(pntSignal3.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnits, pntSignal3.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnits)
        Dim pntGnd3_3 As New PointF(pntSignal3.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits, pntSignal3.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnits)
        Dim pntGnd3_4 As New PointF(pntSignal3.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnits, pntSignal3.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnits)
        Dim pntGnd4_1 As New PointF(pntSignal4.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * sngUnits, pntSignal4.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * sngUnits)
        Dim pntGnd4_2 As New PointF(pntSignal4.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * sngUnits, pntSignal4.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * sngUnits)
        Dim pntGnd4_3 As New PointF(pntSignal4.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * sngUnits, pntSignal4.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * sngUnits)
        Dim pntGnd4_4 As New PointF(pntSignal4.X + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * sngUnits, pntSignal4.Y + CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * sngUnits)
        ' Left edge of the first ground pad, which the label text must not reach.
        sngStructureLeftExtent_X = pntGnd1_1.X - CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2.0F
        ' Only the eight ground positions of the upper row, around signal pads 1 and 2, are passed
        ' for the extent calculation.
        DetermineExtentOfStructure_OutsideCoupon(pntGnd1_1, pntGnd1_2, pntGnd1_3, pntGnd1_4, pntGnd2_1, pntGnd2_2, pntGnd2_3, pntGnd2_4)
        Dim intLayerNumber As Integer = CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber
        Dim intSignalLayer1 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1
        Dim intSignalLayer2 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer2
        ' The same W1 width is used for all ten trace segments of both traces.
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_W1
        ' O1 becomes the vertical separation between the straight middle parts of the upper and
        ' lower traces.
        Dim sngTraceOffset As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_O1
        ' Midway between the rows: with the upper row at Y = 0 and a row spacing of 0.2, the
        ' centre is at 0.1.
        Dim sngCenterY As Single = pntSignal1.Y + sngRowSpacing / 2.0F
        ' Read once, this start and end layer pair is used for every hole this call adds.
        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        Dim intStructureID As Integer
        ' In the pass for SignalLayer1 the pads carry the plain Structure_ID. In every other pass
        ' they carry -1000 minus it: ID 7 becomes -1007. This ID goes to the signal pads and to
        ' the label calls.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        Else
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        End If
        ' Assigned just before the hole step from the first entry in LayersList.
        Dim intFirstLayerNumber As Integer

        ' Anti-pads go only on plane layers or mixed layers treated as planes, to
        ' clear the signal pads from copper there. Each one is round, sized as the signal pad
        ' plus the addition, and carries the same ID as the signal pad it clears.
        If CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) Then
            CEngineRef.Add_AntiPad(pntSignal1, MConstants_MISC.eSHAPE.ROUND, a_intSignalID, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignal2, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 1, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignal3, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 2, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(pntSignal4, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 3, CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        ' The four signal pads take IDs a_intSignalID to a_intSignalID + 3, the same IDs the
        ' anti-pads above used. The counter therefore has to be advanced only after both groups
        ' are added.
        CEngineRef.AddPad_Signal(intStructureID, a_intSignalID, pntSignal1, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, a_intSignalID + 1, pntSignal2, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, a_intSignalID + 2, pntSignal3, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, a_intSignalID + 3, pntSignal4, MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNumber)
        ' The next call starts numbering its signal pads after these four.
        a_intSignalID = a_intSignalID + 4

        ' Both halves of this test hold whenever intermediate signal pads are off, first structure
        ' or not, so every such structure gets all sixteen ground pads. With the two ElseIf tests
        ' below, every combination is covered, so exactly one branch runs.
        If (blnFirstStructure AndAlso Not CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads) OrElse (Not blnFirstStructure AndAlso Not CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads) Then
            ' All ground pads are square with sides of STYLE_SMA2_Ground_Pad_Size, and take
            ' consecutive IDs from a_intGroundID in the order they are built.
            Dim objGround1 As New CCouponPad_Ground(a_intGroundID, pntGnd1_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround2 As New CCouponPad_Ground(a_intGroundID + 1, pntGnd1_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround3 As New CCouponPad_Ground(a_intGroundID + 2, pntGnd1_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround4 As New CCouponPad_Ground(a_intGroundID + 3, pntGnd1_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround5 As New CCouponPad_Ground(a_intGroundID + 4, pntGnd2_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround6 As New CCouponPad_Ground(a_intGroundID + 5, pntGnd2_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround7 As New CCouponPad_Ground(a_intGroundID + 6, pntGnd2_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround8 As New CCouponPad_Ground(a_intGroundID + 7, pntGnd2_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround9 As New CCouponPad_Ground(a_intGroundID + 8, pntGnd3_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround10 As New CCouponPad_Ground(a_intGroundID + 9, pntGnd3_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround11 As New CCouponPad_Ground(a_intGroundID + 10, pntGnd3_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround12 As New CCouponPad_Ground(a_intGroundID + 11, pntGnd3_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround13 As New CCouponPad_Ground(a_intGroundID + 12, pntGnd4_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround14 As New CCouponPad_Ground(a_intGroundID + 13, pntGnd4_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround15 As New CCouponPad_Ground(a_intGroundID + 14, pntGnd4_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround16 As New CCouponPad_Ground(a_intGroundID + 15, pntGnd4_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(objGround1)
            CEngineRef.AddPad_Ground(objGround2)
            CEngineRef.AddPad_Ground(objGround3)
            CEngineRef.AddPad_Ground(objGround4)
            CEngineRef.AddPad_Ground(objGround5)
            CEngineRef.AddPad_Ground(objGround6)
            CEngineRef.AddPad_Ground(objGround7)
            CEngineRef.AddPad_Ground(objGround8)
            CEngineRef.AddPad_Ground(objGround9)
            CEngineRef.AddPad_Ground(objGround10)
            CEngineRef.AddPad_Ground(objGround11)
            CEngineRef.AddPad_Ground(objGround12)
            CEngineRef.AddPad_Ground(objGround13)
            CEngineRef.AddPad_Ground(objGround14)
            CEngineRef.AddPad_Ground(objGround15)
            CEngineRef.AddPad_Ground(objGround16)
            ' Advancing by the number of pads added keeps ground IDs contiguous across calls.
            a_intGroundID = a_intGroundID + 16
        ElseIf blnFirstStructure AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            Dim objGround1 As New CCouponPad_Ground(a_intGroundID, pntGnd1_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround2 As New CCouponPad_Ground(a_intGroundID + 1, pntGnd1_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround3 As New CCouponPad_Ground(a_intGroundID + 2, pntGnd1_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround4 As New CCouponPad_Ground(a_intGroundID + 3, pntGnd1_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround5 As New CCouponPad_Ground(a_intGroundID + 4, pntGnd2_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround6 As New CCouponPad_Ground(a_intGroundID + 5, pntGnd2_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround7 As New CCouponPad_Ground(a_intGroundID + 6, pntGnd2_3, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround8 As New CCouponPad_Ground(a_intGroundID + 7, pntGnd2_4, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround9 As New CCouponPad_Ground(a_intGroundID + 8, pntGnd3_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround10 As New CCouponPad_Ground(a_intGroundID + 9, pntGnd3_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            ' No ground pads are placed at entries 3 and 4 around pads 3 and 4 in this branch.
            Dim objGround11 As New CCouponPad_Ground(a_intGroundID + 10, pntGnd4_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround12 As New CCouponPad_Ground(a_intGroundID + 11, pntGnd4_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(objGround1)
            CEngineRef.AddPad_Ground(objGround2)
            CEngineRef.AddPad_Ground(objGround3)
            CEngineRef.AddPad_Ground(objGround4)
            CEngineRef.AddPad_Ground(objGround5)
            CEngineRef.AddPad_Ground(objGround6)
            CEngineRef.AddPad_Ground(objGround7)
            CEngineRef.AddPad_Ground(objGround8)
            CEngineRef.AddPad_Ground(objGround9)
            CEngineRef.AddPad_Ground(objGround10)
            CEngineRef.AddPad_Ground(objGround11)
            CEngineRef.AddPad_Ground(objGround12)
            ' Twelve pads were added, so the counter moves by twelve.
            a_intGroundID = a_intGroundID + 12
        ElseIf Not blnFirstStructure AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            Dim objGround1 As New CCouponPad_Ground(a_intGroundID, pntGnd1_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround2 As New CCouponPad_Ground(a_intGroundID + 1, pntGnd1_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround3 As New CCouponPad_Ground(a_intGroundID + 2, pntGnd2_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround4 As New CCouponPad_Ground(a_intGroundID + 3, pntGnd2_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround5 As New CCouponPad_Ground(a_intGroundID + 4, pntGnd3_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround6 As New CCouponPad_Ground(a_intGroundID + 5, pntGnd3_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround7 As New CCouponPad_Ground(a_intGroundID + 6, pntGnd4_1, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            Dim objGround8 As New CCouponPad_Ground(a_intGroundID + 7, pntGnd4_2, MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNumber)
            CEngineRef.AddPad_Ground(objGround1)
            CEngineRef.AddPad_Ground(objGround2)
            CEngineRef.AddPad_Ground(objGround3)
            CEngineRef.AddPad_Ground(objGround4)
            CEngineRef.AddPad_Ground(objGround5)
            CEngineRef.AddPad_Ground(objGround6)
            CEngineRef.AddPad_Ground(objGround7)
            CEngineRef.AddPad_Ground(objGround8)
            ' Eight pads were added, so the counter moves by eight.
            a_intGroundID = a_intGroundID + 8
        End If

        ' Holes are added only in the pass whose layer number equals that of the first entry in
        ' LayersList. Each structure is therefore drilled once, however many layer passes run.
        intFirstLayerNumber = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        If intLayerNumber = intFirstLayerNumber Then
            ' Every hole uses the via hole size and the start and end layers from
            ' Get_DrillHole_StartEnd_Layer. The four signal holes are centred on the signal pads.
            CEngineRef.AddHole(pntSignal1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignal2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignal3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pntSignal4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            ' This repeats the three-way choice made for the ground pads, with the same positions,
            ' so each ground pad added above gets a hole at its centre and no hole is added where
            ' no pad was placed.
            If (blnFirstStructure AndAlso Not CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads) OrElse (Not blnFirstStructure AndAlso Not CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads) Then
                CEngineRef.AddHole(pntGnd1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            ElseIf blnFirstStructure AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
                CEngineRef.AddHole(pntGnd1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            ElseIf Not blnFirstStructure AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
                CEngineRef.AddHole(pntGnd1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd2_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd3_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pntGnd4_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            End If
        End If

        ' Both traces are drawn in the pass for SignalLayer1, and only if that layer is a
        ' signal layer or a mixed layer treated as signal. The lower trace is placed
        ' on SignalLayer2 from here, so the pass for SignalLayer2 adds no traces.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNumber Then
            If CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) Then
                ' The trace ID is the plain Structure_ID. In this pass it matches intStructureID,
                ' because SignalLayer1 equals the current layer.
                Dim intTraceStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
                ' The two absolute values add up to the magnitude of O1: an offset of 0.04 gives
                ' 0.02 + 0.02 = 0.04. Centred on sngCenterY, this places the upper straight part
                ' half of that above the centre and the lower part half of it below.
                Dim sngPairSeparation As Single = Math.Abs(0.0F - sngTraceOffset / 2.0F) + Math.Abs(0.0F + sngTraceOffset / 2.0F)
                Dim sngUpperY As Single = sngCenterY - sngPairSeparation / 2.0F
                Dim sngLowerY As Single = sngCenterY + sngPairSeparation / 2.0F
                ' The vertical drop of each jog runs from the pad row to its straight line. With
                ' rows at 0 and 0.2 and an offset of 0.04, the upper line lies at 0.08, so the
                ' drop is 0.08. The lower trace rises by the same amount from 0.2 to 0.12.
                Dim sngJogLength As Single = sngUpperY - pntSignal1.Y
                Dim sngPadToGroundX As Single = pntGnd1_2.X - pntSignal1.X
                ' The jog ends its horizontal run at ground entry 2's X plus the drop. With entry
                ' 2 at X = 0.05 and a drop of 0.08, the sloped part ends at X = 0.13.
                Dim sngJogEndX As Single = pntGnd1_2.X + sngJogLength
                Dim pntUpper1 As New PointF(pntSignal1.X, pntSignal1.Y)
                ' The first flat run leaves the signal pad and stops at the right edge of ground
                ' pad 1_2. With a ground pad size of 0.06, that edge is at 0.05 + 0.03 = 0.08.
                Dim pntUpper2 As New PointF(pntGnd1_2.X + CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2.0F, pntSignal1.Y)
                ' The odd-numbered points repeat the end of the previous segment, so the five
                ' AddTrace calls form one connected path from pad 1 to pad 2.
                Dim pntUpper3 As New PointF(pntUpper2.X, pntUpper2.Y)
                Dim pntUpper4 As New PointF(sngJogEndX, sngUpperY)
                Dim pntUpper5 As New PointF(pntUpper4.X, pntUpper4.Y)
                ' The right-hand jog mirrors the left-hand one about the middle of the trace. With
                ' a trace length of 1.0, the example gives 1.0 - 0.08 - 0.05 = 0.87, which is 1.0
                ' minus the 0.13 found above.
                Dim pntUpper6 As New PointF(pntSignal1.X + CEngineRef.STYLE_SMA2_TraceLength - sngJogLength - sngPadToGroundX, sngUpperY)
                Dim pntUpper7 As New PointF(pntUpper6.X, pntUpper6.Y)
                ' The sloped part returns to the pad row at 0.87 + 0.08 - 0.03 = 0.92, mirroring
                ' the 0.08 on the left. The last flat run then reaches signal pad 2 at X = 1.0.
                Dim pntUpper8 As New PointF(pntUpper7.X + sngJogLength - CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2.0F, pntSignal1.Y)
                Dim pntUpper9 As New PointF(pntUpper8.X, pntUpper8.Y)
                Dim pntUpper10 As New PointF(pntSignal2.X, pntSignal2.Y)
                ' The lower trace uses the same X positions as the upper one, but starts on row Y
                ' of pad 3 and jogs up to sngLowerY, so the two straight middle parts face each
                ' other across the centre line.
                Dim pntLower1 As New PointF(pntSignal3.X, pntSignal3.Y)
                Dim pntLower2 As New PointF(pntGnd1_2.X + CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2.0F, pntSignal3.Y)
                Dim pntLower3 As New PointF(pntLower2.X, pntLower2.Y)
                Dim pntLower4 As New PointF(sngJogEndX, sngLowerY)
                Dim pntLower5 As New PointF(pntLower4.X, pntLower4.Y)
                Dim pntLower6 As New PointF(pntSignal3.X + CEngineRef.STYLE_SMA2_TraceLength - sngJogLength - sngPadToGroundX, sngLowerY)
                Dim pntLower7 As New PointF(pntLower6.X, pntLower6.Y)
                Dim pntLower8 As New PointF(pntLower7.X + sngJogLength - CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2.0F, pntSignal3.Y)
                Dim pntLower9 As New PointF(pntLower8.X, pntLower8.Y)
                Dim pntLower10 As New PointF(pntSignal4.X, pntSignal4.Y)
                ' The upper trace's five segments run pad 1, flat, slope down, straight, slope up,
                ' flat, pad 2, all on SignalLayer1.
                CEngineRef.AddTrace(intTraceStructureID, pntUpper1, pntUpper2, sngTraceWidth, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntUpper3, pntUpper4, sngTraceWidth, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntUpper5, pntUpper6, sngTraceWidth, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntUpper7, pntUpper8, sngTraceWidth, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntUpper9, pntUpper10, sngTraceWidth, intSignalLayer1, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                ' The lower trace's five segments are added on SignalLayer2 from this SignalLayer1
                ' pass, joining pad 3 to pad 4.
                CEngineRef.AddTrace(intTraceStructureID, pntLower1, pntLower2, sngTraceWidth, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntLower3, pntLower4, sngTraceWidth, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntLower5, pntLower6, sngTraceWidth, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntLower7, pntLower8, sngTraceWidth, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intTraceStructureID, pntLower9, pntLower10, sngTraceWidth, intSignalLayer2, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' The label is drawn in the pass for the stack's first layer when upper-surface text is
        ' on. The impedance string is always built for SignalLayer1, whatever the current layer
        ' is.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber() Then
            Dim strImpedance As String = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            ' CInt rounds the left extent to the nearest whole number with ties to even, so 0.35
            ' becomes 0 and 2.5 becomes 2. The arrow call receives the unrounded Single.
            Dim sngTextEndX As Single = GenerateGerberStringLines(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedance, intStructureID, CInt(sngStructureLeftExtent_X))
            ' The arrow starts at the X where the label text ended, on the row of the first signal
            ' pad. Unlike the text call, it receives the left extent without rounding.
            Dim strArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextEndX, a_pntFirstSignalPin.Y), strArrow, intStructureID, sngStructureLeftExtent_X, intLayerNumber)
        End If
        ' The lower surface gets the same label through the _Reversed text call. If the first and
        ' last layer numbers were the same and both flags were on, both labels would be added in
        ' one pass.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber() Then
            Dim strImpedance As String = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            Dim sngTextEndX As Single = GenerateGerberStringLines_Reversed(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedance, intStructureID, CInt(sngStructureLeftExtent_X))
            Dim strArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextEndX, a_pntFirstSignalPin.Y), strArrow, intStructureID, sngStructureLeftExtent_X, intLayerNumber)
        End If

        ' X stays at the pad position that was shifted by footprint entry 0 at the start of this
        ' call.
        a_pntFirstSignalPin.X = pntSignal1.X
        ' The next structure's first pad goes below pad 3 by two or four times footprint entry 1's
        ' Y offset. With an offset of 0.05, a factor of 1 and pad 3 at 0.2, that is 0.3 with
        ' intermediate pads or 0.4 without. The next call then adds entry 0's offset on top.
        If CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            Dim sngStep As Single = CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 2.0F * sngUnits
            a_pntFirstSignalPin.Y = pntSignal3.Y + sngStep
        Else
            Dim sngStep As Single = CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 4.0F * sngUnits
            a_pntFirstSignalPin.Y = pntSignal3.Y + sngStep
        End If
        ' _sngLastStructureYExtent only grows. Across calls it holds the largest Y of ground
        ' position 3_1, the entry 1 position around pad 3, whether or not a pad was placed there.
        If pntGnd3_1.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pntGnd3_1.Y
        End If
    End Sub

End Class
