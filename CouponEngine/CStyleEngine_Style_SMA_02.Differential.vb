' Builds one differential test structure for an SMA2-style coupon on a single stackup layer,
' turning probe footprint offsets into two parallel signal legs with four signal pads and ground
' pads around each of them. The one method reads all geometry from CEngineRef (the probe footprint
' array, the STYLE_SMA2 sizes, and the structure and stackup lists). It hands the pads, antipads,
' holes, traces and text to CEngineRef and to sibling methods of this partial class. Signal and
' ground IDs, the placement point and the class field _sngLastStructureYExtent are passed back or
' updated, so consecutive calls lay structures out one after another without reusing IDs. All
' positions are computed first, and then each element is emitted according to the layer's role:
' antipads on plane layers, holes on the first layer, traces on the structure's own signal layer
' and labels on the surface layers.
Imports StackLayerData
Imports Metrics
Imports StringTools
Imports ControlledImpedanceStructures
Imports ApplicationSettings

Partial Public NotInheritable Class CStyleEngine_Style_SMA_02

    ''' <summary>
    ''' Emits one structure for the layer at a_intLayerIndex. a_intSignalID always advances by 4,
    ''' and a_intGroundID advances by 16, 12 or 8 depending on which ground-pad branch runs, so the
    ''' caller's counters stay contiguous. a_pntFirstSignalPin comes back as the start point for the
    ''' next structure. a_intStructureIndex and a_intLayerIndex are ByRef but are only read here.
    ''' Both indexes are used unchecked against StructuresUsedList and LayersList, so they must be
    ''' in range.
    ''' </summary>
    Private Sub Generate_SMA2_DifferentialStructure(ByRef a_intSignalID As Integer,
                                                       ByRef a_intGroundID As Integer,
                                                       ByRef a_intStructureIndex As Integer,
                                                       ByRef a_pntFirstSignalPin As PointF,
                                                       ByRef a_intLayerIndex As Integer)
        ' Holds the left edge of the leftmost ground pad, which is later handed to the text
        ' routines. It stays zero only until it is assigned, after the pad positions exist.
        Dim sngStructureLeftExtent_X As Single = 0.0#
        Dim blnIsFirstStructure As Boolean = False
        Dim intFirstStructure_Match As Integer
        ' The first renderable structure on this layer is treated differently only when
        ' intermediate signal pads are enabled: it then gets 12 ground pads and holes instead of
        ' 8. With intermediate pads off the flag changes nothing, because first and later
        ' structures fall into the same 16-pad branch.
        intFirstStructure_Match = FindFirstAllowableStructureToBeRendered(a_intLayerIndex)
        If a_intStructureIndex = intFirstStructure_Match Then
            blnIsFirstStructure = True
        Else
            blnIsFirstStructure = False
        End If

        ' This factor scales every probe footprint position below. The STYLE_SMA2 pad sizes, hole
        ' size and trace length are used as stored, without this factor.
        Dim _sngUnitsConversion As Single = GetUnitsConversionFactor()

        ' Vertical step from leg two to the next structure's start; it is computed only at the end
        ' of the method.
        Dim sngDistanceY As Single
        ' Vertical distance between the two legs, from pnt_A down to pnt_A1.
        Dim sngLegSpacing As Single

        ' Both branches add the absolute X offsets of footprint slots 1 and 3; without
        ' intermediate pads the sum is doubled. For example, with converted slot X values of -100
        ' and 100, the spacing is 200 with intermediate pads and 400 without.
        If CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            sngLegSpacing = (Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion) +
                                Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion))
        Else
            sngLegSpacing = (Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion) +
                                Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion))
            sngLegSpacing = sngLegSpacing * 2
        End If

        'From the PCB start point, move each reference to the start of the probe footprint array
        'DO NOT add sngProbeFromLeftEdgeDistance here since it has already been added at another part of structure generation.
        a_pntFirstSignalPin.X = a_pntFirstSignalPin.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.X * _sngUnitsConversion)
        ' Y receives the slot 0 offset here, and X received it on the line above, both in the
        ' caller's point. The X offset survives the update at the end of the method, because X is
        ' set back to pnt_A.X, which already includes it. Y is overwritten there instead.
        a_pntFirstSignalPin.Y = a_pntFirstSignalPin.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(0).Position.Y * _sngUnitsConversion)

        ' pnt_A and pnt_B are the two ends of leg one, STYLE_SMA2_TraceLength apart horizontally.
        ' pnt_A1 and pnt_B1 are the ends of leg two. These four points serve as the signal pad,
        ' antipad, hole and trace end positions.
        Dim pnt_A As New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y)
        Dim pnt_B As New PointF(pnt_A.X + CEngineRef.STYLE_SMA2_TraceLength, pnt_A.Y)

        ' Leg two sits directly below leg one, shifted down by sngLegSpacing with the same X
        ' and length.
        Dim pnt_A1 As New PointF(pnt_A.X, a_pntFirstSignalPin.Y + sngLegSpacing)
        Dim pnt_B1 As New PointF(pnt_A1.X + CEngineRef.STYLE_SMA2_TraceLength, pnt_A1.Y)

        'Construct Ground pad points
        'Padstack 1 of the 5 padstacks from one probe for signal, for differential pair A
        'NOTE: For starters, draw this imagining the connector is facing the left of the coupon
        Dim pnt_PadstackA_1 As New PointF
        ' Sixteen ground pad centres, one for each of footprint slots 1 to 4 around each of the
        ' four signal pads. The suffix A, B, A1 or B1 names the signal pad, and the trailing digit
        ' names the footprint slot.
        Dim pnt_PadstackA_2 As New PointF
        Dim pnt_PadstackA_3 As New PointF
        Dim pnt_PadstackA_4 As New PointF
        Dim pnt_PadstackB_1 As New PointF
        Dim pnt_PadstackB_2 As New PointF
        Dim pnt_PadstackB_3 As New PointF
        Dim pnt_PadstackB_4 As New PointF
        Dim pnt_PadstackA1_1 As New PointF
        Dim pnt_PadstackA1_2 As New PointF
        Dim pnt_PadstackA1_3 As New PointF
        Dim pnt_PadstackA1_4 As New PointF
        Dim pnt_PadstackB1_1 As New PointF
        Dim pnt_PadstackB1_2 As New PointF
        Dim pnt_PadstackB1_3 As New PointF
        Dim pnt_PadstackB1_4 As New PointF

        'Draw the padstacks at first cross section, point A
        'First padstack of each probe at pnt_A
        pnt_PadstackA_1.X = pnt_A.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion)
        ' Each ground pad centre is its signal pad plus the converted slot offset, so all four
        ' signal pads get the same surrounding pattern. For example, a slot 2 offset of (40, -60)
        ' around pnt_A at (100, 500) gives (140, 440); that X value is reused in the escape
        ' examples below.
        pnt_PadstackA_1.Y = pnt_A.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * _sngUnitsConversion)
        pnt_PadstackA_2.X = pnt_A.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * _sngUnitsConversion)
        pnt_PadstackA_2.Y = pnt_A.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * _sngUnitsConversion)
        pnt_PadstackA_3.X = pnt_A.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion)
        pnt_PadstackA_3.Y = pnt_A.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * _sngUnitsConversion)
        pnt_PadstackA_4.X = pnt_A.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * _sngUnitsConversion)
        pnt_PadstackA_4.Y = pnt_A.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * _sngUnitsConversion)

        'Second padstack of each probe at pnt_B
        pnt_PadstackB_1.X = pnt_B.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion)
        ' The same slot offsets, applied around pnt_B at the far end of leg one.
        pnt_PadstackB_1.Y = pnt_B.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * _sngUnitsConversion)
        pnt_PadstackB_2.X = pnt_B.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * _sngUnitsConversion)
        pnt_PadstackB_2.Y = pnt_B.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * _sngUnitsConversion)
        pnt_PadstackB_3.X = pnt_B.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion)
        pnt_PadstackB_3.Y = pnt_B.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * _sngUnitsConversion)
        pnt_PadstackB_4.X = pnt_B.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * _sngUnitsConversion)
        pnt_PadstackB_4.Y = pnt_B.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * _sngUnitsConversion)

        'Draw the padstacks at first cross section, point A1
        'First padstack of each probe at pnt_A1
        pnt_PadstackA1_1.X = pnt_A1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion)
        ' The same slot offsets, applied around pnt_A1 at the start of leg two.
        pnt_PadstackA1_1.Y = pnt_A1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * _sngUnitsConversion)
        pnt_PadstackA1_2.X = pnt_A1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * _sngUnitsConversion)
        pnt_PadstackA1_2.Y = pnt_A1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * _sngUnitsConversion)
        pnt_PadstackA1_3.X = pnt_A1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion)
        pnt_PadstackA1_3.Y = pnt_A1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * _sngUnitsConversion)
        pnt_PadstackA1_4.X = pnt_A1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * _sngUnitsConversion)
        pnt_PadstackA1_4.Y = pnt_A1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * _sngUnitsConversion)

        'Second padstack of each probe at pnt_B1
        pnt_PadstackB1_1.X = pnt_B1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.X * _sngUnitsConversion)
        ' The same slot offsets, applied around pnt_B1 at the far end of leg two.
        pnt_PadstackB1_1.Y = pnt_B1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * _sngUnitsConversion)
        pnt_PadstackB1_2.X = pnt_B1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.X * _sngUnitsConversion)
        pnt_PadstackB1_2.Y = pnt_B1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(2).Position.Y * _sngUnitsConversion)
        pnt_PadstackB1_3.X = pnt_B1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.X * _sngUnitsConversion)
        pnt_PadstackB1_3.Y = pnt_B1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(3).Position.Y * _sngUnitsConversion)
        pnt_PadstackB1_4.X = pnt_B1.X + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.X * _sngUnitsConversion)
        pnt_PadstackB1_4.Y = pnt_B1.Y + (CEngineRef.Probe.ProbeFootPrintArray_SMA(4).Position.Y * _sngUnitsConversion)

        ' This is the X of the left edge of ground pad A_1, for example 120 - 30 / 2 = 105. It is
        ' later passed to the text routines as the structure's left extent.
        sngStructureLeftExtent_X = pnt_PadstackA_1.X - (CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2)

        'Need to calculate DetermineExtentOfStructure_OutsideCoupon before calling AddAntipad
        'Determine the location of last structure in the X direction so Y dimension offset may be calculated
        DetermineExtentOfStructure_OutsideCoupon(pnt_PadstackA_1,
                                                 pnt_PadstackA_2,
                                                 pnt_PadstackA_3,
                                                 pnt_PadstackA_4,
                                                 pnt_PadstackB_1,
                                                 pnt_PadstackB_2,
                                                 pnt_PadstackB_3,
                                                 pnt_PadstackB_4)

        ' Layer number of the layer being drawn; every pad, antipad, trace and text call below is
        ' tagged with it.
        Dim intLayerNum_Passed As Integer = CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber
        ' W1 sets the drawn width of every trace segment. S1 only shifts the escape lines apart
        ' and is never drawn as a width.
        Dim sngStructureTrace_Width As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_W1
        Dim sngStructureTrace_Space As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_S1
        ' Y midway between the two legs, which is the centre line for the escape segments. With
        ' pnt_A.Y = 500 and a spacing of 200, it is 600.
        Dim sngStructureTrace_YPosition_Centered As Single = pnt_A.Y + (sngLegSpacing / 2)

        'get hole start/end layer data
        Dim hdata As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        ' ID that tags the signal pads and the text: the plain structure ID on the structure's own
        ' signal layer, and otherwise an offset value below -1000. For example, structure ID 7
        ' drawn on another layer becomes -1000 - 7 = -1007, which cannot collide with a
        ' non-negative plain ID.
        Dim intStructureID_Negative As Integer

        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNum_Passed Then
            intStructureID_Negative = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        Else
            intStructureID_Negative = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID
        End If

        '7/25/07 - For certain conditions, crushing the Anti-pad layers when running StarNet with mixed layers turned ON.
        'Therefore, see if mixed layers is possible here.
        If CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = CConstants.eLAYERTYPE.PLANE OrElse
            CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) Then

            ' Adds round antipads at all four signal pads, each one signal pad size plus the
            ' addition size wide. They use the same signal IDs that the pads receive below, so
            ' they must be added before a_intSignalID is advanced.
            CEngineRef.Add_AntiPad(pnt_A, MConstants_MISC.eSHAPE.ROUND, a_intSignalID,
                                   CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size,
                                   intLayerNum_Passed)
            CEngineRef.Add_AntiPad(pnt_B, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 1,
                                   CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size,
                                   intLayerNum_Passed)
            CEngineRef.Add_AntiPad(pnt_A1, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 2,
                                   CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size,
                                   intLayerNum_Passed)
            CEngineRef.Add_AntiPad(pnt_B1, MConstants_MISC.eSHAPE.ROUND, a_intSignalID + 3,
                                   CEngineRef.STYLE_SMA2_Signal_Pad_Size + CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size,
                                   intLayerNum_Passed)
        End If

        ' Signal pads are placed on every layer regardless of its type. Their IDs run from
        ' a_intSignalID to a_intSignalID + 3, in the order A, B, A1, B1.
        CEngineRef.AddPad_Signal(intStructureID_Negative, a_intSignalID, pnt_A,
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNum_Passed)
        CEngineRef.AddPad_Signal(intStructureID_Negative, a_intSignalID + 1, pnt_B,
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNum_Passed)
        CEngineRef.AddPad_Signal(intStructureID_Negative, a_intSignalID + 2, pnt_A1,
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNum_Passed)
        CEngineRef.AddPad_Signal(intStructureID_Negative, a_intSignalID + 3, pnt_B1,
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE_SMA2_Signal_Pad_Size, intLayerNum_Passed)

        ' Reserves the four IDs just used, so the next structure's signal pads start after them.
        a_intSignalID += 4

        'Place the second set of pads for the first structure as well
        If blnIsFirstStructure = True AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False OrElse
            blnIsFirstStructure = False AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then

            ' With intermediate pads off, all sixteen ground pads are placed as squares of
            ' STYLE_SMA2_Ground_Pad_Size with consecutive IDs. The combined condition reduces to
            ' "intermediate pads off", because AndAlso binds tighter than OrElse and the two
            ' halves differ only in blnIsFirstStructure.
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID, pnt_PadstackA_1,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 1, pnt_PadstackA_2,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 2, pnt_PadstackA_3,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 3, pnt_PadstackA_4,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 4, pnt_PadstackB_1,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 5, pnt_PadstackB_2,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 6, pnt_PadstackB_3,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 7, pnt_PadstackB_4,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 8, pnt_PadstackA1_1,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 9, pnt_PadstackA1_2,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 10, pnt_PadstackA1_3,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 11, pnt_PadstackA1_4,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 12, pnt_PadstackB1_1,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 13, pnt_PadstackB1_2,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 14, pnt_PadstackB1_3,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 15, pnt_PadstackB1_4,
                                                            MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            ' Sixteen ground IDs were used in this branch.
            a_intGroundID = a_intGroundID + 16

        ElseIf blnIsFirstStructure = True AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = True Then

            ' First structure with intermediate pads: all four slots around pnt_A and pnt_B, but
            ' only slots 1 and 2 around pnt_A1 and pnt_B1, for twelve pads in total with IDs in
            ' that order.
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID, pnt_PadstackA_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 1, pnt_PadstackA_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 2, pnt_PadstackA_3,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 3, pnt_PadstackA_4,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 4, pnt_PadstackB_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 5, pnt_PadstackB_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 6, pnt_PadstackB_3,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 7, pnt_PadstackB_4,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 8, pnt_PadstackA1_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 9, pnt_PadstackA1_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 10, pnt_PadstackB1_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 11, pnt_PadstackB1_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            ' Twelve ground IDs were used in this branch.
            a_intGroundID = a_intGroundID + 12

        ElseIf blnIsFirstStructure = False AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = True Then

            ' Later structures with intermediate pads: only slots 1 and 2 around each of the four
            ' signal pads, for eight pads in total.
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID, pnt_PadstackA_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 1, pnt_PadstackA_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 2, pnt_PadstackB_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 3, pnt_PadstackB_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 4, pnt_PadstackA1_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 5, pnt_PadstackA1_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 6, pnt_PadstackB1_1,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))
            CEngineRef.AddPad_Ground(New CCouponPad_Ground(a_intGroundID + 7, pnt_PadstackB1_2,
                                                           MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE_SMA2_Ground_Pad_Size, CEngineRef.STYLE_SMA2_Ground_Pad_Size), intLayerNum_Passed))

            ' Eight ground IDs were used here. Together the three branches cover every combination
            ' of the two flags, so a_intGroundID always advances by one of 16, 12 or 8.
            a_intGroundID = a_intGroundID + 8

        End If

        ' Holes are added only when the layer being drawn is the one listed first in the stackup,
        ' so they come from the call for that layer alone. Each hole spans from hdata.StartLayer
        ' to hdata.EndLayer.
        Dim intFirstLayerNum As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Signal holes go at all four signal pads. They use the same STYLE_SMA2_Via_Hole_Size as
        ' the ground holes.
        If intLayerNum_Passed = intFirstLayerNum Then
            'ADD Holes
            CEngineRef.AddHole(pnt_A, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pnt_B, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pnt_A1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(pnt_B1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' Ground holes follow the same three-way split as the ground pads above, so each
            ' ground pad placed on the first layer has a hole at its centre.
            If blnIsFirstStructure = True AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False OrElse
                blnIsFirstStructure = False AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = False Then
                CEngineRef.AddHole(pnt_PadstackA_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackA1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA1_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA1_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB1_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB1_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

            ElseIf blnIsFirstStructure = True AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = True Then
                ' Twelve holes, matching the twelve ground pads of the first structure when
                ' intermediate pads are on.
                CEngineRef.AddHole(pnt_PadstackA_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_3, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_4, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackA1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

            ElseIf blnIsFirstStructure = False AndAlso CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = True Then
                ' Eight holes, matching the eight ground pads of later structures when
                ' intermediate pads are on.
                CEngineRef.AddHole(pnt_PadstackA_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackA1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackA1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                CEngineRef.AddHole(pnt_PadstackB1_1, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(pnt_PadstackB1_2, CEngineRef.STYLE_SMA2_Via_Hole_Size, hdata.StartLayer, hdata.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

            End If

        End If

        ' Traces are drawn only on the structure's own signal layer, and only if that layer is a
        ' signal layer or a mixed layer processed as signal. On any other layer, this structure
        ' contributes only pads, antipads, holes or text.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1 = intLayerNum_Passed Then
            If CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerType = CConstants.eLAYERTYPE.SIGNAL OrElse
                CEngineRef.IsMixedLayerProcessedAsSignal(CEngineRef.StackupRef.LayersList(a_intLayerIndex).LayerNumber) Then
                ' Traces are tagged with the plain structure ID. Inside this block it always
                ' equals intStructureID_Negative, because SignalLayer1 matches this layer.
                Dim intCurrentStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).Structure_ID

                'new routine to accomodate the signal traces to fan into trapezoid
                'Add tapered extension here
                Dim sngTotalTraceWidth As Single = sngStructureTrace_Width + sngStructureTrace_Space
                ' The escape lines are W1 + S1 apart, centre to centre, and symmetric about the
                ' centre line. With W1 = 8 and S1 = 4 around a centre of 600, they lie at 600 - 6
                ' and 600 + 6.
                Dim sngEscapeY_TopOfEscape As Single = sngStructureTrace_YPosition_Centered -
                                                            (sngTotalTraceWidth / 2)
                ' The lower escape line is the one used by leg two.
                Dim sngEscapeY_BottomOfEscape As Single = sngStructureTrace_YPosition_Centered +
                                                            (sngTotalTraceWidth / 2)
                ' This is the vertical drop from leg one to its escape line, for example 594 - 500
                ' = 94. Leg two rises by the same amount (700 - 606 = 94), because both legs sit
                ' sngLegSpacing / 2 from the centre. If W + S exceeds sngLegSpacing, the
                ' stub turns negative and the escape lines lie outside the legs.
                Dim sngEscapeY_Stub As Single = sngEscapeY_TopOfEscape - pnt_A.Y
                ' Horizontal distance from a signal pad to its slot 2 ground pad; the escape run
                ' is held this far in from both ends of the leg. With pnt_A.X = 100 and the slot 2
                ' pad at 140, it is 40.
                Dim X_Traverse_Escape_Adder As Single = pnt_PadstackA_2.X - pnt_A.X
                ' The rising diagonal ends one stub length past the slot 2 pad's X. With a stub of
                ' 94, this is 140 + 94 = 234.
                Dim sngEscapeX_Start As Single = pnt_PadstackA_2.X + sngEscapeY_Stub

                ' Leg one is routed in this order: from pnt_A along the leg to just past the slot
                ' 2 pad (point 1A, at 140 + 30 / 2 = 155 for a pad size of 30), diagonally to
                ' point 3 on the escape line (234, 594), along that line to point 4, diagonally
                ' back to point 5 on the leg, and on to pnt_B. Points with an A or B suffix copy
                ' the previous end point, so consecutive segments join exactly.
                Dim pnt_X_Position_1 As New PointF(pnt_A.X, pnt_A.Y)
                Dim pnt_X_Position_1A As New PointF(pnt_PadstackA_2.X + (CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2), pnt_A.Y)
                Dim pnt_X_Position_1B As New PointF(pnt_X_Position_1A.X, pnt_X_Position_1A.Y)
                Dim pnt_X_Position_3 As New PointF(sngEscapeX_Start, sngEscapeY_TopOfEscape)
                Dim pnt_X_Position_3A As New PointF(pnt_X_Position_3.X, pnt_X_Position_3.Y)
                ' Point 4 is point 3 mirrored about the middle of the leg, placed at pnt_B.X minus
                ' the adder and the stub. With a trace length of 1000 this gives 100 + 1000 - 94 -
                ' 40 = 966.
                Dim pnt_X_Position_4 As New PointF(pnt_A.X + CEngineRef.STYLE_SMA2_TraceLength - sngEscapeY_Stub - X_Traverse_Escape_Adder, sngEscapeY_TopOfEscape)
                Dim pnt_X_Position_4A As New PointF(pnt_X_Position_4.X, pnt_X_Position_4.Y)
                ' Point 5 is point 1A mirrored: pnt_B.X minus the adder and half a ground pad.
                ' Here 966 + 94 - 15 = 1045, which is 55 in from pnt_B at 1100, just as 1A is 55
                ' in from pnt_A.
                Dim pnt_X_Position_5 As New PointF(pnt_X_Position_4A.X + sngEscapeY_Stub -
                                                    (CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2), pnt_A.Y)
                Dim pnt_X_Position_5A As New PointF(pnt_X_Position_5.X, pnt_X_Position_5.Y)
                Dim pnt_Mirror_1_2 As New PointF(pnt_B.X, pnt_B.Y)

                ' Leg two reuses the same X positions with Y taken from pnt_A1 and the lower
                ' escape line. Its 1A uses pnt_PadstackA_2.X, which equals pnt_PadstackA1_2.X
                ' because both legs share one X.
                Dim pnt_X_2_Position_1 As New PointF(pnt_A1.X, pnt_A1.Y)
                Dim pnt_X_2_Position_1A As New PointF(pnt_PadstackA_2.X + (CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2), pnt_A1.Y)
                Dim pnt_X_2_Position_1B As New PointF(pnt_X_2_Position_1A.X, pnt_X_2_Position_1A.Y)
                Dim pnt_X_2_Position_3 As New PointF(sngEscapeX_Start, sngEscapeY_BottomOfEscape)
                Dim pnt_X_2_Position_3A As New PointF(pnt_X_2_Position_3.X, pnt_X_2_Position_3.Y)
                Dim pnt_X_2_Position_4 As New PointF(pnt_A1.X + CEngineRef.STYLE_SMA2_TraceLength - sngEscapeY_Stub - X_Traverse_Escape_Adder, sngEscapeY_BottomOfEscape)
                Dim pnt_X_2_Position_4A As New PointF(pnt_X_2_Position_4.X, pnt_X_2_Position_4.Y)
                Dim pnt_X_2_Position_5 As New PointF(pnt_X_2_Position_4A.X + sngEscapeY_Stub -
                                                    (CEngineRef.STYLE_SMA2_Ground_Pad_Size / 2), pnt_A1.Y)
                Dim pnt_X_2_Position_5A As New PointF(pnt_X_2_Position_5.X, pnt_X_2_Position_5.Y)
                Dim pnt_X_2_Mirror_1_2 As New PointF(pnt_B1.X, pnt_B1.Y)

                ' Five segments are drawn per leg, each W1 wide on this layer. The segments 1B to
                ' 3 and 4A to 5 are the diagonals, and 3A to 4 is the run along the escape line.
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_Position_1, pnt_X_Position_1A, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_Position_1B, pnt_X_Position_3, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_Position_3A, pnt_X_Position_4, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_Position_4A, pnt_X_Position_5, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_Position_5A, pnt_Mirror_1_2, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                ' The same five segments are drawn for leg two, tagged with the same structure ID
                ' so that both legs belong to one structure.
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_2_Position_1, pnt_X_2_Position_1A, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_2_Position_1B, pnt_X_2_Position_3, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_2_Position_3A, pnt_X_2_Position_4, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_2_Position_4A, pnt_X_2_Position_5, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intCurrentStructureID, pnt_X_2_Position_5A, pnt_X_2_Mirror_1_2, sngStructureTrace_Width, intLayerNum_Passed, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' Top-surface label: drawn only when upper-surface text is enabled and this call draws the
        ' stackup's first layer number. The impedance string always describes SignalLayer1,
        ' whichever surface it is printed on.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNum_Passed = CEngineRef.StackupRef.FirstLayerNumber() Then
            Dim strImpedanceText As String
            Dim sngTextRightExtent As Single

            strImpedanceText = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            ' The text and arrow are placed at a_pntFirstSignalPin, which still equals pnt_A here.
            ' They must stay ahead of the point update below. CInt rounds the left extent to the
            ' nearest integer, with halves going to even.
            sngTextRightExtent = GenerateGerberStringLines(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y), strImpedanceText,
                                                                    intStructureID_Negative, CInt(sngStructureLeftExtent_X))
            ' The arrow is drawn on the same Y, starting at the right extent returned by the text
            ' routine, so it follows the label directly.
            Dim strArrowSymbol As String = "->"

            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, a_pntFirstSignalPin.Y), strArrowSymbol, intStructureID_Negative,
                                                    sngStructureLeftExtent_X, intLayerNum_Passed)
        End If

        ' Bottom-surface label, drawn with the reversed text routine, only when lower-surface text
        ' is enabled and this call draws the last layer number. Both labels appear for one call
        ' only if the first and last layer numbers are equal.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNum_Passed = CEngineRef.StackupRef.LastLayerNumber() Then
            Dim strImpedanceText As String
            Dim sngTextRightExtent As Single

            strImpedanceText = GenerateImpedanceString(a_intStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(a_intStructureIndex).SignalLayer1)
            sngTextRightExtent = GenerateGerberStringLines_Reversed(New PointF(a_pntFirstSignalPin.X, a_pntFirstSignalPin.Y),
                                                                            strImpedanceText, intStructureID_Negative, CInt(sngStructureLeftExtent_X))

            ' The arrow follows the reversed text, starting at the right extent returned by that
            ' routine.
            Dim strArrowSymbol As String = "->"

            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, a_pntFirstSignalPin.Y), strArrowSymbol, intStructureID_Negative,
                                                            sngStructureLeftExtent_X, intLayerNum_Passed)
        End If

        'Calculate the ending location to increment the drawing for the next structure
        a_pntFirstSignalPin.X = pnt_A.X

        'Added this path for SMA3, 8-15-07
        If CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads Then
            ' The next structure starts below leg two, by twice the slot 1 Y offset with
            ' intermediate pads and four times it without. For example, with a slot 1 Y of 50 and
            ' pnt_A1.Y = 700, the next start Y is 800 or 900, and the next call adds the slot 0 Y
            ' on top of that.
            sngDistanceY = (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 2 * _sngUnitsConversion)
            a_pntFirstSignalPin.Y = pnt_A1.Y + sngDistanceY
        Else
            sngDistanceY = (CEngineRef.Probe.ProbeFootPrintArray_SMA(1).Position.Y * 4 * _sngUnitsConversion)
            a_pntFirstSignalPin.Y = pnt_A1.Y + sngDistanceY
        End If

        ' Keeps the largest Y of the A1 slot 1 ground pad centre seen so far. It records the pad
        ' centre, not the pad's outer edge, and this method only ever raises it.
        If pnt_PadstackA1_1.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pnt_PadstackA1_1.Y
        End If

    End Sub

End Class
