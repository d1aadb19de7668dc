Option Strict On
Option Explicit On
Imports System.Runtime.InteropServices
Imports VB = Microsoft.VisualBasic

Partial Public NotInheritable Class CStyleEngine_Style_01

    '==================================================================================
    '   CLASS:      CStyleEngine_Style_01
    '
    '   PURPOSE:    Produce the PCB description to build test coupons which can be
    '               probed in order to determine the impedance of the PCB. The
    '               test coupon produced is based upon 10 existing coupons. These
    '               10 coupons provide the basic structures in the test coupon.
    '               Each basic structure has an ID number and has a specific
    '               config or layout. It is basic structures which have already
    '               been tested on PCBs from many vendors. This class addes every
    '               structure used to the PCB as specifed in the PCB file. No
    '               check is made to assure that the proper layers are used and
    '               no other structures (such as digital or power traces) are
    '               already in the pad or trace location.
    '
    '               Also, this method "Style01" provides two different coupon
    '               layouts. One is used to probe the model or Production description
    '               for impedance and the other is a PCB to be manufactured. This
    '               method includes 18 structures with each structure broken out
    '               in to many specific sub-structures.
    '==================================================================================

    '************************************************************************************
    '   SUBROUTINE:     Generate_SingleEndedCoplanarStripsStructure
    '
    '   PURPOSE:        This subroutine generates the coupon code for a single-ended coplanar strip structure.
    '   PARAMETERS:     pintSignalID            [IN] - Signal Net ID number
    '                   pintGroundID            [IN] - Ground Net ID number
    '                   pintStructureIndex      [IN] - The index for this structure in structure list.
    '                   ppntSignalPadPosition   [IN] - XY of the center the 1st signal pad
    '                   pLayer                  [IN] - Stackup layer data for the layer the code is being produced on
    '                   pblnIsFirstStructure    [IN] - Flag indicating whether structure is first
    '                                                  structure in the coupon or NOT
    '   RETURNED:
    '   MODIFIED:       _CEngineRef
    '   CALLED BY:      Generate_Coupon
    '   CALLS:          CCouponEngine.AddTrace
    '                   CCouponEngine.AddPad_Ground
    '                   CCouponEngine.AddHole
    '                   CCouponEngine.AddPad_Signal
    '                   CCouponEngine.AddPad_CoplanarGroundPad
    ' 
    '   ASSUMPTIONS:    
    '   NOTES:          A signal net with two layers (Layer1 & Layer2) between
    '                   2 adjacent layers could check that no traces on layers 1 and
    '                   layer 2 overlap or get too close to each other in order to improve
    '                   diagnostics. This dignostics check could be implemented, if
    '                   required.    
    '   REVISIONS:      
    '************************************************************************************
    Private Sub Generate_SingleEndedCoplanarStripsStructure(ByVal pintSignalID As Integer,
                                                            ByVal pintGroundID As Integer,
                                                            ByVal pintStructureIndex As Integer,
                                                            ByVal ppntSignalPadPosition As PointF,
                                                            ByVal pLayer As StackLayerData.CLayer,
                                                            ByVal pblnIsFirstStructure As Boolean)

        ' This gets the left edge of ground pad 1 below and is passed to every label routine as
        ' the row start.
        Dim sngRow1Adjustment As Single = 0.0#

        ' Only the probe footprint positions are scaled by this factor. The STYLE1 sizes, spacings
        ' and structure dimensions are used as they are.
        Dim sngXY_Units_Conversion_Factor As Single     'Scale all dimensions to inches (if required)
        sngXY_Units_Conversion_Factor = _CEngineRef.GetCurrentUnitsConversionFactor()

        'This part gets a reference point to start this structure and sets heights within the same coupon to specific layers
        If pblnIsFirstStructure = True Then
            '---------------------------------------------------------------------------------------------------------------------
            'We are generating the first strucure.  (Adjust this 1st structure location to account for extra space needed between the board edge and the 1st structure)
            ppntSignalPadPosition.Y += Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * sngXY_Units_Conversion_Factor)
        Else
            ' ppntSignalPadPosition is a PointF passed ByVal, so this shift and the
            ' first-structure shift above only change the local copy. The caller's point is not
            ' moved. The first-structure offset uses Math.Abs so it always adds positive Y,
            ' whatever the sign of the probe footprint Y.
            ppntSignalPadPosition.Y += CEngineRef.STYLE1_SpaceBetweenStructures
        End If
        'This has Y and X converted to inches (If required)
        '---------------------------------------------------------------------------------------------------------------------

        'Get Hole Top data
        Dim udtHoleStartEndLayer As MConstants_MISC.structHOLELAYER_DATA    'Holds information on Start and End layer for this structure.  Used for holes.
        ' One start/end layer pair is fetched per call and used for every hole in this structure:
        ' signal, ground and coplanar vias.
        udtHoleStartEndLayer = Get_DrillHole_StartEnd_Layer()           'The structure udtHoleStartEndLayer stores start and end layers for all holes for a specific information used in generator - top layer 1 to bottom layer 10

        'Set local variable for Layer Num
        Dim pintThisLayerNum As Integer = pLayer.LayerNumber            'Current layer number

        'First, do trace on first layer going into second coplanar strip structure and drill a via hole intot plane on the bottom layer
        Dim ppntProbe_Node1_XY_Adjusted As New PointF(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * sngXY_Units_Conversion_Factor,
                                                      CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * sngXY_Units_Conversion_Factor)

        ' Probe pin 1 is the signal pad centre plus the converted probe node offset. Example: pad
        ' (1.0, 2.0) and offset (-0.1, 0.05) give (0.9, 2.05). Ground pad 1 is placed here.
        Dim ppntLayer1_Probe_Pin1_XY As New PointF(ppntSignalPadPosition.X + ppntProbe_Node1_XY_Adjusted.X,
                                                   ppntSignalPadPosition.Y + ppntProbe_Node1_XY_Adjusted.Y)

        'Get the gap between the inner strip and the coplanar ground strips
        Dim sngSingle_GroundStripGap As Single
        ' Each coplanar strip centre sits W1/2 + D1 + G1/2 from the signal centre line, so D1 is
        ' the spacing between the inner strip edge and the near edge of a coplanar strip.
        sngSingle_GroundStripGap = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_D1

        'Calculate internal strip width
        Dim sngSingle_InnerStripWidth As Single
        sngSingle_InnerStripWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        'Get the width of the coplanar ground strips
        Dim sngSingle_GroundStripWidth As Single
        ' G1 is used as the width of both coplanar ground strips. It is also the value compared
        ' against the coplanar hole size to choose the via layout.
        sngSingle_GroundStripWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_G1

        'Get top/first layer number
        Dim pintFirstLayerNumber As Integer
        ' This first layer comes from LayersList(0), while the label test below uses
        ' StackupRef.FirstLayerNumber(). Vias follow this one and the upper labels follow the
        ' other.
        pintFirstLayerNumber = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        'Declare single structure net ID
        Dim pintSingle_Structure_Net_ID As Integer
        ' The trace, coplanar strips and their vias are produced only on the structure's own
        ' signal layer. Every other layer gets only pads, anti-pads and labels.
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = pintThisLayerNum) Then
            pintSingle_Structure_Net_ID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            ' On layers other than the structure's signal layer, the pads and strips get a
            ' separate negative net ID for each structure. Example: Structure_ID 7 gives -1007.
            pintSingle_Structure_Net_ID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        'Calculate signal pad 1 position at center
        Dim ppntSignal_Pad1_Pos As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)

        'Calculate ground pad 1 position at center (the same as probe pin 1 position)
        Dim ppntGround_Pad1_Pos As New PointF(ppntLayer1_Probe_Pin1_XY.X, ppntLayer1_Probe_Pin1_XY.Y)

        'Calculate signal pad 2 position at center
        Dim ppntSignal_Pad2_Pos As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength, ppntSignalPadPosition.Y)

        'Calculate ground pad 2 position at center (the same as probe pin 1 but moved diagonally to signal pad 2)
        Dim ppntGround_Pad2_Pos As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength + Math.Abs(ppntProbe_Node1_XY_Adjusted.X), ppntLayer1_Probe_Pin1_XY.Y)

        'Calculate X extent of the structures enclosed in the strucutures
        If ppntGround_Pad1_Pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = ppntGround_Pad1_Pos.X
        ' The right extent only grows, and only the ground pad centres feed it. Ground pad 2 lies
        ' STYLE1_TraceLength + |probe X| to the right of signal pad 1, so it normally sets the
        ' value.
        If ppntGround_Pad2_Pos.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = ppntGround_Pad2_Pos.X

        '---------------------------------------------------------------------------------------------------------------------
        'Now add ANTI_PAD signal pads to the plane layers
        If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse
            (PREF_OPTION_BALANCED_CROSSOVER_MIXED_SINGLEENDED = True AndAlso
             CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber))) Then

            '****************
            '   Now generate the Anti_Pad which is a hole in the plane layers (Layer 3 and 7) for via signal pads
            '   that are probing on the surface layers (Layer 1 and 9)
            CEngineRef.Add_AntiPad(ppntSignal_Pad1_Pos, MConstants_MISC.eSHAPE.ROUND, pintSignalID, _
                                   (CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size), _
                                   pintThisLayerNum)

            ' The anti-pad IDs match signal pad IDs pintSignalID and pintSignalID + 1. Each
            ' anti-pad is the signal pad size plus STYLE1_Anti_Pad_Addition_Size across.
            CEngineRef.Add_AntiPad(ppntSignal_Pad2_Pos, MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, _
                                   (CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size), _
                                   pintThisLayerNum)

        End If
        'End of detecting plane layers to place an antipad
        '---------------------------------------------------------------------------------------------------------------------

        'First, place both signal pads
        CEngineRef.AddPad_Signal(pintSingle_Structure_Net_ID, pintSignalID, ppntSignal_Pad1_Pos, _
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, pintThisLayerNum)

        'Second, place both ground pads; then trace between them, then place ground vias
        Dim objGroundPad1 As New CCouponPad_Ground(pintGroundID, ppntGround_Pad1_Pos, _
                                                   MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, _
                                                   New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), pintThisLayerNum)
        ' Ground pads are square, STYLE1_Ground_Pad_Size on each side, and are added on every
        ' layer pass.
        CEngineRef.AddPad_Ground(objGroundPad1)

        'Traces and via locations based off Ground Pad 1 are placed at 0 degree starting point
        sngRow1Adjustment = ppntGround_Pad1_Pos.X - CEngineRef.STYLE1_Ground_Pad_Size / 2.0F

        ' The drill holes span the start to end layers, so they are added only on the pass for the
        ' first layer in LayersList. Adding them on every layer pass would put duplicate holes in
        ' the same spot.
        If (pintThisLayerNum = pintFirstLayerNumber) Then
            'Print via hole on top only
            CEngineRef.AddHole(ppntSignal_Pad1_Pos, CEngineRef.STYLE1_Via_Hole_Size, _
                              udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(ppntGround_Pad1_Pos, CEngineRef.STYLE1_Via_Hole_Size, _
                              udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

        End If

        'Third, place the trace between both signal pads but only if at right pad/layer for structure
        '   Traces for Ground Pad 1 and Ground Pad 2 needed below to complete the structure
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = pintThisLayerNum) Then
            'Add trace between pad 1 and pad 2
            If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse
                (PREF_OPTION_BALANCED_CROSSOVER_MIXED_SINGLEENDED = True AndAlso
                 CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber))) Then

                'Test if current layer is layer SIGNAL, MIXED or SIPADPLANE and NOT EMBEDDED
                'Traces are NOT generated for plane/pad layers
                'If Current layer is SIGPADPLANE, create traces based on whether Style1 is imaging a layer or modeling.
                '   If modeling a trace, then SIGPADPLANES are treated as metallized features and traces are generated
                '   If NOT modeling a trace, then SIGPADPLANES are treated as plane feature on a non-plane layer and
                '      covered by a solder mask and are not used in generating traces
                CEngineRef.AddTrace(CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID, _
                                    ppntSignal_Pad1_Pos, ppntSignal_Pad2_Pos, sngSingle_InnerStripWidth, _
                                    pintThisLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        'Fourth, place the Sig. pad 2
        CEngineRef.AddPad_Signal(pintSingle_Structure_Net_ID, pintSignalID + 1, ppntSignal_Pad2_Pos, _
                                 MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, pintThisLayerNum)

        'Fifth, place the Ground pad 2 
        Dim objGroundPad2 As New CCouponPad_Ground(pintGroundID + 1, ppntGround_Pad2_Pos, _
                                                   MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, _
                                                   New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), pintThisLayerNum)
        ' Ground pad 2 uses pintGroundID + 1, just as signal pad 2 uses pintSignalID + 1. Callers
        ' must leave both ID pairs free.
        CEngineRef.AddPad_Ground(objGroundPad2)

        ' Same rule as for pad 1: the pad 2 vias are drilled only on the first-layer pass.
        If (pintThisLayerNum = pintFirstLayerNumber) Then
            'Print via hole on top only
            CEngineRef.AddHole(ppntSignal_Pad2_Pos, CEngineRef.STYLE1_Via_Hole_Size,
                              udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(ppntGround_Pad2_Pos, CEngineRef.STYLE1_Via_Hole_Size,
                udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        '---------------------------------------------------------------------------------------------------------------------
        'Prints traces in sections
        ' Padding at the ground is set to 2 x Coplanar Gnd Pad Size
        Dim ppntCoplanarGroundPad_Trace1_Pos_PadHOne As PointF
        Dim ppntCoplanarGroundPad_Trace1_Pos_PadHTwo As PointF

        Dim ppntCoplanarGroundPad_Trace2_Pos_PadHOne As PointF
        Dim ppntCoplanarGroundPad_Trace2_Pos_PadHTwo As PointF

        Dim ppntCoplanarGroundPad_Trace3_Pos_PadHOne As PointF
        Dim ppntCoplanarGroundPad_Trace3_Pos_PadHTwo As PointF

        Dim ppntCoplanarGroundPad_Trace4_Pos_PadHOne As PointF
        Dim ppntCoplanarGroundPad_Trace4_Pos_PadHTwo As PointF

        ' This threshold picks one of two layouts. When G1 is under 1.5 times the coplanar via
        ' hole size, the vias are moved diagonally off the strip ends by one coplanar pad size and
        ' joined back with stubs and landing pads. Otherwise the vias sit directly on the strip
        ' ends. Example: a hole size of 0.012 gives a threshold of 0.018, so a G1 of 0.015 takes
        ' the offset layout. The same test is repeated below, and both places must stay in step.
        If (sngSingle_GroundStripWidth < (CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5)) Then
            'Print Left Stip GND Pad Trace section
            'Add coplanar ground pads to the layer
            If _blnCoplanarGroundPadPosition_Alternator = False Then
                'This time set the Coplanar pad position to default (left side)
                ppntCoplanarGroundPad_Trace1_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

                ' The strip ends are inset from each signal pad edge by twice the coplanar pad
                ' size. Example: pad 1 X = 1.0, signal pad size = 0.06, coplanar pad size = 0.02
                ' gives 1.0 + 0.03 + 0.04 = 1.07. PadHTwo mirrors this from pad 2. If
                ' STYLE1_TraceLength is under the signal pad size plus four coplanar pad sizes,
                ' PadHOne ends up to the right of PadHTwo.
                ppntCoplanarGroundPad_Trace1_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

                ppntCoplanarGroundPad_Trace2_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)

                ppntCoplanarGroundPad_Trace2_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)
            Else
                'This time set the Coplanar pad position to alternate side from default (right side)
                ppntCoplanarGroundPad_Trace1_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 4))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

                ' With the alternator set, the inset grows to four coplanar pad sizes, so the
                ' strips are shorter by four pad sizes in total. The alternator is only consulted
                ' in the narrow-gap layout.
                ppntCoplanarGroundPad_Trace1_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 4))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

                ppntCoplanarGroundPad_Trace2_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 4))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)

                ppntCoplanarGroundPad_Trace2_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 4))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)
            End If

            'Setup trace 1 and 2 final location set by through location + Padsize 
            ppntCoplanarGroundPad_Trace3_Pos_PadHOne = New PointF((ppntCoplanarGroundPad_Trace1_Pos_PadHOne.X - CEngineRef.STYLE1_CoplanarGroundPadSize), _
                                                       (ppntCoplanarGroundPad_Trace1_Pos_PadHOne.Y + CEngineRef.STYLE1_CoplanarGroundPadSize))

            ' The via point moves one coplanar pad size outward in X (left for PadHOne, right for
            ' PadHTwo) and away from the centre line in Y. Example: a strip end at (1.07, 2.02)
            ' with pad size 0.02 gives a PadHOne via at (1.05, 2.04).
            ppntCoplanarGroundPad_Trace3_Pos_PadHTwo = New PointF((ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.X + CEngineRef.STYLE1_CoplanarGroundPadSize), _
                                                       (ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.Y + CEngineRef.STYLE1_CoplanarGroundPadSize))

            'Setup trace 1 and 2 final location set by through location + Padsize
            ppntCoplanarGroundPad_Trace4_Pos_PadHOne = New PointF((ppntCoplanarGroundPad_Trace2_Pos_PadHOne.X - CEngineRef.STYLE1_CoplanarGroundPadSize), _
                                                       (ppntCoplanarGroundPad_Trace2_Pos_PadHOne.Y - CEngineRef.STYLE1_CoplanarGroundPadSize))

            ' The strip 2 via points mirror strip 1 and move one pad size toward -Y.
            ppntCoplanarGroundPad_Trace4_Pos_PadHTwo = New PointF((ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.X + CEngineRef.STYLE1_CoplanarGroundPadSize), _
                                                       (ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.Y - CEngineRef.STYLE1_CoplanarGroundPadSize))

        Else
            'Print Left Stip GND Pad Trace section
            'Add coplanar ground pads to the layer
            ppntCoplanarGroundPad_Trace1_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

            ppntCoplanarGroundPad_Trace1_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y + sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth / 2.0F)

            ppntCoplanarGroundPad_Trace2_Pos_PadHOne = New PointF((ppntSignal_Pad1_Pos.X + (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)

            ppntCoplanarGroundPad_Trace2_Pos_PadHTwo = New PointF((ppntSignal_Pad2_Pos.X - (CEngineRef.STYLE1_Signal_Pad_Size / 2.0F + (CEngineRef.STYLE1_CoplanarGroundPadSize * 2))), _
                                                           ppntSignal_Pad1_Pos.Y - sngSingle_InnerStripWidth / 2.0F - sngSingle_GroundStripGap - sngSingle_GroundStripWidth / 2.0F)

            'Setup trace 1 and 2 final location set by through location + Padsize 
            ppntCoplanarGroundPad_Trace3_Pos_PadHOne = New PointF((ppntCoplanarGroundPad_Trace1_Pos_PadHOne.X), _
                                                       (ppntCoplanarGroundPad_Trace1_Pos_PadHOne.Y))

            ' In the wide-gap layout, the via points are exactly the strip end points, so the
            ' holes are drilled inside the strip ends and no landing pads or stubs are needed.
            ppntCoplanarGroundPad_Trace3_Pos_PadHTwo = New PointF((ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.X), _
                                                       (ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.Y))

            'Setup trace 1 and 2 final location set by through location + Padsize
            ppntCoplanarGroundPad_Trace4_Pos_PadHOne = New PointF((ppntCoplanarGroundPad_Trace2_Pos_PadHOne.X), _
                                                       (ppntCoplanarGroundPad_Trace2_Pos_PadHOne.Y))

            ppntCoplanarGroundPad_Trace4_Pos_PadHTwo = New PointF((ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.X), _
                                                       (ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.Y))
        End If


        'Next, place traces between the two VIA pads on signal layer
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = pintThisLayerNum) Then
            ' This is the same signal-layer test used for the main trace, so the coplanar strips
            ' appear only where the trace does.
            If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse
                (PREF_OPTION_BALANCED_CROSSOVER_MIXED_SINGLEENDED = True AndAlso
                 CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber))) Then

                'Test if current layer is layer SIGNAL, MIXED or SIPADPLANE and NOT EMBEDDED
                'Traces are NOT generated for plane/pad layers
                'If Current layer is SIGPADPLANE, create traces based on whether Style1 is imaging a layer or modeling.
                '   If modeling a trace, then SIGPADPLANES are treated as metallized features and traces are generated
                '   If NOT modeling a trace, then SIGPADPLANES are treated as plane feature on a non-plane layer and
                '      covered by a solder mask and are not used in generating traces
                CEngineRef.AddTrace(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace1_Pos_PadHOne, ppntCoplanarGroundPad_Trace1_Pos_PadHTwo, _
                                    sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)
                ' Strip width is G1. With the squared trace type, the strip runs from PadHOne to
                ' PadHTwo at the mirrored Y.
                CEngineRef.AddTrace(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace2_Pos_PadHOne, ppntCoplanarGroundPad_Trace2_Pos_PadHTwo, _
                                    sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_SQUARED)

                'Then, drill a thru plane and form a via
                CEngineRef.AddHole(ppntCoplanarGroundPad_Trace3_Pos_PadHOne, CEngineRef.STYLE1_CoplanarGroundHoleSize,
                                    udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                ' The coplanar vias are added only on the structure's signal layer pass, not on
                ' the first-layer pass, so each one is still emitted once per structure.
                CEngineRef.AddHole(ppntCoplanarGroundPad_Trace3_Pos_PadHTwo, CEngineRef.STYLE1_CoplanarGroundHoleSize,
                                    udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                'Then, drill a thru plane and form a via
                CEngineRef.AddHole(ppntCoplanarGroundPad_Trace4_Pos_PadHOne, CEngineRef.STYLE1_CoplanarGroundHoleSize,
                                    udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
                CEngineRef.AddHole(ppntCoplanarGroundPad_Trace4_Pos_PadHTwo, CEngineRef.STYLE1_CoplanarGroundHoleSize,
                                    udtHoleStartEndLayer.StartLayer, udtHoleStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

                'Check if trace wgs width is smaller than gap in the strips or ground pads
                If (sngSingle_GroundStripWidth < (CEngineRef.STYLE1_CoplanarGroundHoleSize * 1.5)) Then
                    'add ground pads to the bottom of the strips
                    CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace3_Pos_PadHOne,
                                                        CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
                    ' Landing pads sit centred on the offset via holes so the stubs have copper to
                    ' join.
                    CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace3_Pos_PadHTwo,
                                                        CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)

                    'add ground pads to the top of the strips
                    CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace4_Pos_PadHOne,
                                                        CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
                    CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace4_Pos_PadHTwo,
                                                        CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)

                    'add ground traces between the coplanar ground pads en the strips
                    Dim pLine5P1 As New PointF(ppntCoplanarGroundPad_Trace1_Pos_PadHOne.X - (sngSingle_GroundStripWidth / 2.0F), ppntCoplanarGroundPad_Trace1_Pos_PadHOne.Y)
                    Dim pLine5P2 As PointF = ppntCoplanarGroundPad_Trace3_Pos_PadHOne
                    Dim pLine6P1 As New PointF(ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.X + (sngSingle_GroundStripWidth / 2.0F), ppntCoplanarGroundPad_Trace1_Pos_PadHTwo.Y)
                    Dim pLine6P2 As PointF = ppntCoplanarGroundPad_Trace3_Pos_PadHTwo

                    Dim pLine7P1 As New PointF(ppntCoplanarGroundPad_Trace2_Pos_PadHOne.X - (sngSingle_GroundStripWidth / 2.0F), ppntCoplanarGroundPad_Trace2_Pos_PadHOne.Y)
                    Dim pLine7P2 As PointF = ppntCoplanarGroundPad_Trace4_Pos_PadHOne
                    Dim pLine8P1 As New PointF(ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.X + (sngSingle_GroundStripWidth / 2.0F), ppntCoplanarGroundPad_Trace2_Pos_PadHTwo.Y)
                    Dim pLine8P2 As PointF = ppntCoplanarGroundPad_Trace4_Pos_PadHTwo

                    'Parameters Adjusted
                    CEngineRef.AddTrace(pintSingle_Structure_Net_ID, pLine5P1, pLine5P2, sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    ' The stubs use the rounded type and the same G1 width as the strips.
                    CEngineRef.AddTrace(pintSingle_Structure_Net_ID, pLine6P1, pLine6P2, sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)

                    'Parameters Adjusted
                    CEngineRef.AddTrace(pintSingle_Structure_Net_ID, pLine7P1, pLine7P2, sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)
                    CEngineRef.AddTrace(pintSingle_Structure_Net_ID, pLine8P1, pLine8P2, sngSingle_GroundStripWidth, pintThisLayerNum, MConstants_MISC.eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED)

                End If
            End If
        End If
        '---------------------------------------------------------------------------------------------------------------------

        'Next, place the for stripline strucutres (or any one sided surface microstrip coupon structures) 
        '   only the SIGNAL layer will have coplanar pads and traces; on

        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 <> pintThisLayerNum) Then
            ' On other signal or mixed-as-signal layers, only landing pads are placed at the via
            ' points, in both layouts. This is so the through holes drilled on the signal layer
            ' pass land on copper. Unlike the signal-layer test, this condition does not check
            ' PREF_OPTION_BALANCED_CROSSOVER_MIXED_SINGLEENDED.
            If (_CEngineRef.IsSignalLayer(pintThisLayerNum) OrElse
                CEngineRef.IsMixedLayerProcessedAsSignal(pintThisLayerNum) = True) Then
                'Add coplanar ground pads to the layer
                CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace3_Pos_PadHOne, _
                                                    CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
                CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace3_Pos_PadHTwo, _
                                                    CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
                'Add coplanar ground pads to the layer
                CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace4_Pos_PadHOne, _
                                                    CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
                CEngineRef.AddPad_CoplanarGroundPad(pintSingle_Structure_Net_ID, ppntCoplanarGroundPad_Trace4_Pos_PadHTwo, _
                                                    CEngineRef.STYLE1_CoplanarGroundPadSize, pintThisLayerNum)
            End If
        End If

        ' The upper surface label is the impedance string for the structure's signal layer. It
        ' starts at the signal pad position, and the returned end X places the arrow right after
        ' it.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso pintThisLayerNum = CEngineRef.StackupRef.FirstLayerNumber() Then
            ' The 0 is always replaced by the returned end X.
            Dim sngX_EndPosition As Single = 0.0#

            Dim pstrImpedanceValue As String = GenerateImpedanceString(pintStructureIndex, _
                                                                       CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                                                       0)


            sngX_EndPosition = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                         pstrImpedanceValue, _
                                                         pintSingle_Structure_Net_ID, _
                                                         sngRow1Adjustment, _
                                                         pintThisLayerNum)

            ' The arrow is drawn at the label's end X on the same Y.
            Dim pstrArrow As String = "->"

            GenerateGerberStringLines_ArrowSymbol(New PointF(sngX_EndPosition, ppntSignalPadPosition.Y), _
                                                  pstrArrow, _
                                                  pintSingle_Structure_Net_ID, _
                                                  sngRow1Adjustment, _
                                                  pintThisLayerNum)
        End If

        ' The bottom surface label uses the reversed text routine, which is given no layer number.
        ' The arrow call below still receives the layer number.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso pintThisLayerNum = CEngineRef.StackupRef.LastLayerNumber() Then
            Dim pstrImpedanceValue As String = GenerateImpedanceString(pintStructureIndex, _
                                                                       CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                                                       0)
            Dim sngX_EndPosition As Single = 0.0#

            sngX_EndPosition = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                                  pstrImpedanceValue, _
                                                                  pintSingle_Structure_Net_ID, _
                                                                  sngRow1Adjustment)

            Dim pstrArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngX_EndPosition, ppntSignalPadPosition.Y), _
                                                  pstrArrow, _
                                                  pintSingle_Structure_Net_ID, _
                                                  sngRow1Adjustment, _
                                                  pintThisLayerNum)
        End If

        ' When this flag is set, the inner-layer text routine is called on every layer pass. The
        ' layer number is handed to it so it can choose what to draw.
        If (CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = True) Then
            GenerateText_ImpedanceStrings_InnerLayer(pintThisLayerNum, _
                                                     pintStructureIndex, _
                                                     ppntSignalPadPosition, _
                                                     pintSingle_Structure_Net_ID, _
                                                     sngRow1Adjustment)
        End If

        'Save the y coordinate of the last pad for the next structure
        Dim sngCurrentStructureYExtent As Single
        ' This is the distance from the signal centre line to the outer edge of the +Y coplanar
        ' strip (W1/2 + D1 + G1). Example: W1 = 0.01, D1 = 0.005, G1 = 0.02 gives 0.005 + 0.005 +
        ' 0.02 = 0.03. The diagonally offset vias and pads of the narrow-gap layout reach one
        ' coplanar pad size beyond this.
        sngCurrentStructureYExtent = (sngSingle_InnerStripWidth / 2.0F + sngSingle_GroundStripGap + sngSingle_GroundStripWidth)

        ' This is a plain assignment, not a maximum, so the last call wins. It is based on the
        ' local shifted pad Y, which already includes the first-structure or between-structure
        ' spacing.
        _sngLastStructureYExtent = ppntSignalPadPosition.Y + sngCurrentStructureYExtent
    End Sub

End Class
