Imports System.Math

Imports StackLayerData
Imports ControlledImpedanceStructures


Partial Public NotInheritable Class CStyleEngine_Style_01M

    ' hold the CouponEngine reference

    ' use so traces can keep track of their longest extent for the next controlled environment

    ' hold the right extent of the structures for when the pin connectors are drawn after the structures


#Region "Helper Functions"
    '======================================================================================================
    '                                   GENERATE STRUCTURE 3 PIN SECTION
    '                              Helper Routines for the Differential Microstrip Trace Transitions
    '                               (Ground-Signal-Signal-Ground) Section
    '======================================================================================================

    ' --------------------------------------------------------------------------------------------
    '  This is a 3 pad signal section ( 1 Ground pad, 2 Signal pads ) drawn twice
    ' --------------------------------------------------------------------------------------------
    Private Sub Generate_DifferentialStructure_3_Pin(ByVal pintSignalID As Integer, _
                                                 ByVal pintGroundID As Integer, _
                                                 ByVal pintStructureIndex As Integer, _
                                                 ByVal pLayer As CLayer, _
                                                 ByVal ppntSignalPadPosition As PointF)

        ' Runs once per layer for one structure. It draws two pin sets, each with one square
        ' ground pad and two round signal pads, placed TraceLength apart. It adds plane
        ' antipads where the layer needs them, drill holes on the first listed layer only, and
        ' the paired traces on signal layers. It also updates the two extent fields.
        Dim intLayerNumber As Integer
        Dim intStructureID As Integer
        Dim sngSignalPadCenterLine As Single

        Dim sngTraceCentreSpacing As Single
        Dim sngTopTraceY1 As Single
        Dim sngTopTraceY2 As Single
        Dim sngJogLength As Single
        Dim sngJogEndX As Single
        Dim sngSignalPadPitch As Single

        ' Store the Pad objects
        Dim objGroundPad As CCouponPad_Ground
        Dim objGroundPad_2 As CCouponPad_Ground


        ' Hold the trace anchor points
        Dim pntTopTraceAnchor1 As PointF
        Dim pntTopTraceAnchor2 As PointF
        Dim pntTopTraceAnchor3 As PointF
        Dim pntTopTraceAnchor4 As PointF
        Dim pntTopTraceAnchor5 As PointF
        Dim pntTopTraceAnchor6 As PointF
        Dim pntTopTraceAnchor7 As PointF
        Dim pntTopTraceAnchor8 As PointF
        Dim pntTopTraceAnchor9 As PointF
        Dim pntTopTraceAnchor10 As PointF
        Dim pntTopTraceAnchor11 As PointF
        Dim pntTopTraceAnchor12 As PointF

        ' Holes are added only on the pass for the first listed stackup layer, so calling this
        ' once per layer yields one set of six holes. Their depth comes from the drill
        ' start/end layer data, not from this index.
        Dim intHoleStartLayer As Integer


        Dim sngStructureLeftExtent_X As Single = 0
        ' Track the left edge of the first ground pad, used to place the structure text

        Dim sngConvert As Single
        ' Use to hold the Current units conversion factor
        Dim objDHStartEndLayer As MConstants_MISC.structHOLELAYER_DATA

        ' Footprint entry 2 is the ground pin and entries 0 and 1 are the two signal pins. The
        ' offsets are scaled into current units and are added to the shifted pad position.
        Dim pnt_1_PadCenter_Rel As PointF
        Dim pnt_2_PadCenter_Rel As PointF
        Dim pnt_3_PadCenter_Rel As PointF

        Dim pnt_1_PadCenter As PointF
        Dim pnt_2_PadCenter As PointF
        Dim pnt_3_PadCenter As PointF


        ' get the conversion factor
        sngConvert = _CEngineRef.GetCurrentUnitsConversionFactor()

        ' Shifts the whole structure toward larger Y by the size of the ground pin's Y offset.
        ' PointF is a structure passed ByVal, so the shift stays local and the caller's point
        ' is unchanged. When the ground offset is negative, for example -0.05, the ground pad
        ' center lands back on the Y the caller passed.
        ppntSignalPadPosition.Y += Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConvert)

        ' Update for new pad type structure: Acquire the Drill hole starting end ending layer numbers
        objDHStartEndLayer = Get_DrillHole_StartEnd_Layer()

        ' hold some points
        pnt_1_PadCenter_Rel = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngConvert,
                                         CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngConvert)

        pnt_2_PadCenter_Rel = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngConvert,
                                         CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConvert)

        pnt_3_PadCenter_Rel = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngConvert,
                                         CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConvert)

        pnt_2_PadCenter = New PointF(ppntSignalPadPosition.X + pnt_2_PadCenter_Rel.X, ppntSignalPadPosition.Y + pnt_2_PadCenter_Rel.Y)
        pnt_3_PadCenter = New PointF(ppntSignalPadPosition.X + pnt_3_PadCenter_Rel.X, ppntSignalPadPosition.Y + pnt_3_PadCenter_Rel.Y)
        ' end of hold some points

        'get the layertype
        Dim LayerType As CConstants.eLAYERTYPE = pLayer.LayerType

        'get the LayerIndex
        intLayerNumber = pLayer.LayerNumber

        ' Signed pitch between the two signal pins, in current units. Pin 0 at Y 0 and pin 1
        ' at Y 0.1 give 0.1, so the signal pads sit at Y and Y + 0.1 and the pad center line
        ' at Y + 0.05. A negative value puts signal pad 2 at a smaller Y than signal pad 1.
        sngSignalPadPitch = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngConvert - CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngConvert


        ' just always set the drill hole layer as 1 to n without exception.
        ' The Drill Hole Start and End layer will handle any variation
        intHoleStartLayer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' STRUCTURE ID: Substract Structure ID for reference plane layers to differentiate them from the circuits stretching thru layers
        ' That will be used to reidentify the reference plane instance ID later
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            ' Layers other than SignalLayer1 tag their pads and labels with -1000 minus the
            ' ID, and the value maps back the same way. ID 7 becomes -1007, and -1000 -
            ' (-1007) gives 7 again.
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        ' Define signal pad Y center line y - center offset to align all pads in the 3 pads structure for all layer types
        sngSignalPadCenterLine = ppntSignalPadPosition.Y + sngSignalPadPitch / 2

        ' define the centre spacing of the two traces
        sngTraceCentreSpacing = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        ' -----------------------------------------------------------------------------------
        ' Generate the 3 pad structures for the signal layers, the reference plane, 
        '                                   (Diff Pad#1 :  Ground to Signal)

        ' ------------------------------------------------------------------------------------ 

        ' get the ground pad center
        pnt_1_PadCenter = New PointF(ppntSignalPadPosition.X + pnt_1_PadCenter_Rel.X, ppntSignalPadPosition.Y + pnt_1_PadCenter_Rel.Y)

        ' signal pad centers: aligned on the signal pad position, separated by the pad pitch
        pnt_2_PadCenter = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        pnt_3_PadCenter = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)

        ' IMPORTANT: Acording to the COUPON_DRAWING_STANDARD.doc document Rev 1.3
        ' Specification only draw plane anti pads of plane is referenced/adjacent
        ' to plane layer
        If LayerType = CConstants.eLAYERTYPE.PLANE OrElse (LayerType = CConstants.eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) Then

            ' Add Anti - Pads
            CEngineRef.Add_AntiPad(pnt_2_PadCenter, _
                                      MConstants_MISC.eSHAPE.ROUND, _
                                          pintSignalID, _
                CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, _
                                             intLayerNumber)

            ' Signal IDs are interleaved: the first pin set uses pintSignalID and +2, the
            ' second uses +1 and +3, so four consecutive signal IDs are consumed. The ground
            ' pads take pintGroundID and +1.
            CEngineRef.Add_AntiPad(pnt_3_PadCenter, _
                                      MConstants_MISC.eSHAPE.ROUND, _
                                          pintSignalID + 2, _
                CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, _
                                             intLayerNumber)

        End If

        ' Add the groung Pad Shape 1
        objGroundPad = New CCouponPad_Ground(pintGroundID, _
                                                   pnt_1_PadCenter, _
                                                       MConstants_MISC.eSHAPE.SQUARE, _
                                                            MConstants_MISC.ePADTYPE.GROUND, _
                                                                          New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, _
                                                                                                                CEngineRef.STYLE1M_Ground_Pad_Size), _
                                                                                                  intLayerNumber)

        ' The ground pad is added on every layer this routine runs for; only the antipads
        ' depend on layer type.
        CEngineRef.AddPad_Ground(objGroundPad)


        ' Add Signal Pad 1
        CEngineRef.AddPad_Signal(intStructureID, _
                                        pintSignalID, _
                                            pnt_2_PadCenter, _
                                                MConstants_MISC.eSHAPE.ROUND, _
                                                    CEngineRef.STYLE1M_Signal_Pad_Size, _
                                                        intLayerNumber)


        ' Add Signal Pad 2
        CEngineRef.AddPad_Signal(intStructureID, _
                                        pintSignalID + 2, _
                                            pnt_3_PadCenter, _
                                                MConstants_MISC.eSHAPE.ROUND, _
                                                    CEngineRef.STYLE1M_Signal_Pad_Size, _
                                                        intLayerNumber)

        ' Left edge of the first ground pad
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + pnt_1_PadCenter_Rel.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2

        ' Add Drill Holes on the hole start layer only
        ' REFPLANE: Draw Plane Drill hole "Add a Drill Hole to connect planes"
        If intLayerNumber = intHoleStartLayer Then


            ' Drill Hole 1
            CEngineRef.AddHole(pnt_1_PadCenter, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' Drill Hole 2
            CEngineRef.AddHole(pnt_2_PadCenter, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' Drill Hole 3
            CEngineRef.AddHole(pnt_3_PadCenter, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)


        End If


        ' ------------------------------------------------
        ' Track 1
        ' ------------------------------------------------
        '           Define the signal pad 1 + signal pad 2 trace anchor points

        ' Define the trace Y limits around the signal pad center line
        sngTopTraceY1 = sngSignalPadCenterLine - If(sngSignalPadPitch < 0, -1, 1) * sngTraceCentreSpacing / 2
        ' Y1 and Y2 are trace centerlines set (W1 + S1)/2 either side of the pad center line,
        ' so the edge-to-edge gap between the pair is exactly S1. For W1 = 0.005 and S1 =
        ' 0.007 the centerlines sit 0.012 apart and the gap is 0.007.
        sngTopTraceY2 = sngSignalPadCenterLine + If(sngSignalPadPitch < 0, -1, 1) * sngTraceCentreSpacing / 2

        ' Reused as both the X run and the Y drop of each fan-in jog, so the jogs run at 45
        ' degrees. It equals the pitch's magnitude/2 minus (W1 + S1)/2. With a pitch of 0.1 and W1
        ' + S1 of 0.012 it is 0.044, so trace 1 runs from the pad at (X, Y) to (X + 0.044, Y +
        ' 0.044).
        sngJogLength = If(sngSignalPadPitch < 0, ppntSignalPadPosition.Y - sngTopTraceY1, sngTopTraceY1 - ppntSignalPadPosition.Y)
        ' reuse the same value

        sngJogEndX = ppntSignalPadPosition.X + sngJogLength

        ' trace signal pad #1
        pntTopTraceAnchor1 = pnt_2_PadCenter

        ' Each segment is a separate AddTrace, and the copy in anchor 3 makes segment two
        ' start where segment one ends. Anchors 1 to 6 form trace 1 and anchors 7 to 12 form
        ' trace 2.
        pntTopTraceAnchor2 = New PointF(sngJogEndX, sngTopTraceY1)
        pntTopTraceAnchor3 = New PointF(pntTopTraceAnchor2.X, pntTopTraceAnchor2.Y)

        ' d) Second segment=Pads Separation - trace length , "TopTrace Length"
        pntTopTraceAnchor4 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngTopTraceY1)
        ' Anchor 4 stops one jog length short of X + TraceLength and anchor 6 adds the jog
        ' back, so the second pin set's signal pads land exactly TraceLength to the right of
        ' the first. The straight run is TraceLength minus twice the jog length: with
        ' TraceLength 1.0 and a jog of 0.044 it is 0.912.
        pntTopTraceAnchor5 = New PointF(pntTopTraceAnchor4.X, pntTopTraceAnchor4.Y)

        ' end of trace #1: first signal pad of the second pin set
        pntTopTraceAnchor6 = New PointF(pntTopTraceAnchor5.X + sngJogLength, ppntSignalPadPosition.Y)

        ' Trace#2
        ' trace signal pad #2
        pntTopTraceAnchor7 = pnt_3_PadCenter
        ' d) Second segment=Pads Separation - trace length , "TopTrace Length"

        pntTopTraceAnchor8 = New PointF(sngJogEndX, sngTopTraceY2)
        ' Mirror of trace 1 about the pad center line: the jog rises from signal pad 2 at Y +
        ' pitch to Y2, again at 45 degrees.
        pntTopTraceAnchor9 = New PointF(pntTopTraceAnchor8.X, pntTopTraceAnchor8.Y)
        pntTopTraceAnchor10 = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngTopTraceY2)
        pntTopTraceAnchor11 = New PointF(pntTopTraceAnchor10.X, pntTopTraceAnchor10.Y)

        ' end of trace #2: second signal pad of the second pin set
        pntTopTraceAnchor12 = New PointF(pntTopTraceAnchor11.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)


        ' ------------------------------
        ' Draw the traces:
        ' ------------------------------
        If CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) Then
            ' do not drawn circuit on reference plane
            Select Case LayerType

                ' Only these two layer types get traces, even when the layer is a structure
                ' signal layer. Traces always carry the unmodified Structure_ID, not the -1000
                ' form used for pads, and all six segments use width W1.
                Case CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.MIXED
                    ' Only draw traces for the signal Layers

                    Dim intTraceStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

                    ' trace # 1
                    CEngineRef.AddTrace(intTraceStructureID, _
                                            pntTopTraceAnchor1, _
                                                pntTopTraceAnchor2, _
                                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                        intLayerNumber, _
                                                            MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                    CEngineRef.AddTrace(intTraceStructureID, _
                                           pntTopTraceAnchor3, _
                                               pntTopTraceAnchor4, _
                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                       intLayerNumber, _
                                                           MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                    CEngineRef.AddTrace(intTraceStructureID, _
                                            pntTopTraceAnchor5, _
                                                pntTopTraceAnchor6, _
                                                    CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                        intLayerNumber, _
                                                            MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                    ' trace # 2
                    CEngineRef.AddTrace(intTraceStructureID, _
                                           pntTopTraceAnchor7, _
                                               pntTopTraceAnchor8, _
                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                       intLayerNumber, _
                                                           MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                    CEngineRef.AddTrace(intTraceStructureID, _
                                           pntTopTraceAnchor9, _
                                               pntTopTraceAnchor10, _
                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                       intLayerNumber, _
                                                           MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

                    CEngineRef.AddTrace(intTraceStructureID, _
                                           pntTopTraceAnchor11, _
                                               pntTopTraceAnchor12, _
                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, _
                                                       intLayerNumber, _
                                                           MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

            End Select

        End If


        ' -----------------------------------------------------------------------------------
        ' Generate the 3 pad structures for the signal layers, the reference plane, 
        '                                   (Diff Pad#2 :  Ground to Signal)

        ' ------------------------------------------------------------------------------------ 


        ' Pads Positions for Diff Pad#2
        Dim ptnPin2_Pad1_Center As PointF     ' Ground Pad Center
        Dim ptnPin2_Pad2_Center As PointF     ' Signal Pad Center
        Dim ptnPin2_Pad3_Center As PointF     ' Signal Pad Center

        ' Abs puts the second ground pad to the right of the second signal pads whatever the
        ' sign of the footprint's ground X offset. Its Y matches the first ground pad.
        ptnPin2_Pad1_Center = New PointF(pntTopTraceAnchor6.X + Abs(pnt_1_PadCenter_Rel.X), ppntSignalPadPosition.Y + pnt_1_PadCenter_Rel.Y)
        ' The second pin set's signal pads take the exact trace end points, so pads and trace
        ' ends coincide.
        ptnPin2_Pad2_Center = New PointF(pntTopTraceAnchor6.X, pntTopTraceAnchor6.Y)
        ptnPin2_Pad3_Center = New PointF(pntTopTraceAnchor12.X, pntTopTraceAnchor12.Y)

        ' Same antipad rule as the first pin set: plane layers always get them, and mixed
        ' signal/plane layers get them only when they are this structure's reference plane.
        If LayerType = CConstants.eLAYERTYPE.PLANE OrElse (LayerType = CConstants.eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) Then

            ' Antipads for the signal pads
            CEngineRef.Add_AntiPad(ptnPin2_Pad2_Center, _
                                      MConstants_MISC.eSHAPE.ROUND, _
                                          pintSignalID + 1, _
                                              CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, _
                                                  intLayerNumber)

            ' Each antipad uses the same signal ID as the signal pad it surrounds.
            CEngineRef.Add_AntiPad(ptnPin2_Pad3_Center, _
                                  MConstants_MISC.eSHAPE.ROUND, _
                                      pintSignalID + 3, _
                                          CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, _
                                              intLayerNumber)

        End If


        ' Add the groung Pad Shape 1
        objGroundPad_2 = New CCouponPad_Ground(pintGroundID + 1, _
                                                   ptnPin2_Pad1_Center, _
                                                       MConstants_MISC.eSHAPE.SQUARE, _
                                                            MConstants_MISC.ePADTYPE.GROUND, _
                                                                          New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, _
                                                                                                                CEngineRef.STYLE1M_Ground_Pad_Size), _
                                                                                                  intLayerNumber)

        CEngineRef.AddPad_Ground(objGroundPad_2)


        ' Add Signal Pad 1
        CEngineRef.AddPad_Signal(intStructureID, _
                                        pintSignalID + 1, _
                                            ptnPin2_Pad2_Center, _
                                                MConstants_MISC.eSHAPE.ROUND, _
                                                    CEngineRef.STYLE1M_Signal_Pad_Size, _
                                                        intLayerNumber)


        ' Add Signal Pad 2
        CEngineRef.AddPad_Signal(intStructureID, _
                                        pintSignalID + 3, _
                                            ptnPin2_Pad3_Center, _
                                                MConstants_MISC.eSHAPE.ROUND, _
                                                    CEngineRef.STYLE1M_Signal_Pad_Size, _
                                                        intLayerNumber)


        ' Add Drill Holes on the hole start layer only
        ' REFPLANE: Draw Plane Drill hole "Add a Drill Hole to connect planes"
        If intLayerNumber = intHoleStartLayer Then


            ' Drill Hole 1
            CEngineRef.AddHole(ptnPin2_Pad1_Center, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' Drill Hole 2
            CEngineRef.AddHole(ptnPin2_Pad2_Center, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)

            ' Drill Hole 3
            CEngineRef.AddHole(ptnPin2_Pad3_Center, _
                                  CEngineRef.STYLE1M_Via_Hole_Size, _
                                      objDHStartEndLayer.StartLayer, _
                                          objDHStartEndLayer.EndLayer, _
                                              MConstants_MISC.eHOLE_TYPE.NORMAL)


        End If


        ' The extent is tracked at ground pad centers, not pad edges, and this routine only
        ' ever raises it.
        If pnt_1_PadCenter.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = pnt_1_PadCenter.X
        End If
        If ptnPin2_Pad1_Center.X >= _sngStructuresRightExtent Then
            _sngStructuresRightExtent = ptnPin2_Pad1_Center.X
        End If

        ' ------------------------------
        ' Add TraceLabels:  Upper Layer
        ' ------------------------------
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.FirstLayerNumber() Then

            ' Write the Impedance value on the structure on the first layer
            Dim strText As String
            ' The label always describes SignalLayer1, even when it is written on the last
            ' layer.
            strText = GenerateImpedanceString(pintStructureIndex, _
                                                  CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                                      0)
            Dim sngTextRightExtent As Single

            ' Upper Surface Structure Top Label
            sngTextRightExtent = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                               strText, _
                                                                   intStructureID, _
                                                                       sngStructureLeftExtent_X, _
                                                                           intLayerNumber)
            ' Create and add the arrow string

            Dim strArrowString As String
            strArrowString = "->"
            ' The returned text end X is used directly as the arrow's X position.
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), _
                                                      strArrowString, _
                                                          intStructureID, _
                                                              sngStructureLeftExtent_X, _
                                                                  intLayerNumber)

        End If

        ' ------------------------------
        ' Add TraceLabels:  Bottom Layer
        ' ------------------------------
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNumber = CEngineRef.StackupRef.LastLayerNumber() Then

            ' Write the Impedance value on the structure on the last layer
            Dim strText As String
            ' Checked independently of the upper label, so when the first and last layer
            ' numbers match, both labels are written on that layer.
            strText = GenerateImpedanceString(pintStructureIndex, _
                                                  CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, _
                                                      0)
            Dim sngTextRightExtent As Single

            ' The bottom label uses the reversed text writer, which, unlike the upper call,
            ' takes no layer number.
            sngTextRightExtent = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), _
                                                                        strText, _
                                                                            intStructureID, _
                                                                                sngStructureLeftExtent_X)

            ' Create and add the arrow string
            Dim strArrowString As String
            strArrowString = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), _
                                                      strArrowString, _
                                                          intStructureID, _
                                                              sngStructureLeftExtent_X, _
                                                                  intLayerNumber)

        End If


        ' generate the text on the inner layers
        If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
            ' Text
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, _
                                                           intStructureID, _
                                                               sngStructureLeftExtent_X)

        End If

        ' Save the last structure extent for next Trace from Structure to Connector
        _sngLastStructureYExtent = pnt_1_PadCenter.Y

    End Sub
#End Region


End Class
