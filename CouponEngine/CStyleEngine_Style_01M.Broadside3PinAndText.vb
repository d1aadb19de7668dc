' Builds, one layer per call, a coupled test pair whose two traces run on the structure's two
' signal layers, then writes Gerber text to label it. Generate_BroadsideStructure_3_Pin places
' pads and antipads on every layer it is called for. It adds drill holes only on the top layer,
' routes traces only on the two signal layers, and stores the structure's Y extent in
' _sngLastStructureYExtent. Get_AutoWidth_Size and Generate_CouponSize read that field, so they
' give the right width only after the last structure is built. The two text routines turn font
' strokes into scaled, positioned Gerber lines and pick positive or negative drawing from the
' layer. They also raise the shared out-of-boundary and pad-collision flags, using the left extent
' that the structure code passes in.
Imports StackLayerData
Imports StackLayerData.CConstants
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Partial Public NotInheritable Class CStyleEngine_Style_01M
    ' Coupon/CCouponEngine class

#Region " One Singal Pad "
    ''' <summary>
    ''' Lays out one coupled pair on pLayer: near signal pads at pad Y and Y + pitch, far pads
    ''' TraceLength to the right, a square ground pad beside each end, and the route for whichever
    ''' signal layer this is. Signal IDs intSignalID to intSignalID + 3 and ground IDs intGroundID
    ''' and intGroundID + 1 are used. The last step stores the shifted pad Y plus the pitch as the
    ''' structure's Y extent.
    ''' </summary>
    Private Sub Generate_BroadsideStructure_3_Pin(ByVal intSignalID As Int32, ByVal intGroundID As Int32, ByVal pintStructureIndex As Int32, ByVal pLayer As CLayer, ByVal ppntSignalPadPosition As PointF)
        Dim sngStructureLeftExtent_X As Single = 0
        ' Every probe footprint coordinate is multiplied by this factor, so all geometry below is
        ' in the current units.
        Dim sngUnitsConversionFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor
        Dim intStructureID As Integer

        ' PointF is a structure passed ByVal, so this shift by the magnitude of the ground
        ' footprint Y changes only this call's copy. Every later position and the saved Y extent
        ' use the shifted value. Example: footprint(2).Y = -0.5 with factor 1 moves the near pad
        ' from Y 10 to 10.5.
        ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversionFactor)

        'Add Drill Holes to connect pads into one Net.
        Dim structDrillHoleExtent As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        ' The first entry in the stackup list counts as the top layer. Holes are added only when
        ' the current layer matches it, so each hole is created once across the per-layer calls.
        Dim intTopLayer As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Offset of the ground pad from the near signal pad, taken from footprint entry 2. It is
        ' added to the pad position, so a negative X places the first ground pad to the left of
        ' the signal pads.
        Dim ppntGNDPadPosition = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsConversionFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsConversionFactor)

        ' Positions of the two probe signal contacts, footprint entries 0 and 1, scaled into
        ' current units.
        Dim ppntSignalPosition_Min = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.X * sngUnitsConversionFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsConversionFactor)
        Dim ppntSignalPosition_Max = New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsConversionFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversionFactor)

        Dim ppntSignal_Min_Disp_Coupon = New PointF(ppntSignalPadPosition.X + ppntSignalPosition_Min.X, ppntSignalPadPosition.Y + ppntSignalPosition_Min.Y)
        Dim ppntSignal_Max_Disp_Coupon = New PointF(ppntSignalPadPosition.X + ppntSignalPosition_Max.X, ppntSignalPadPosition.Y + ppntSignalPosition_Max.Y)
        ' Spacing between the two probe signal pads. The near pads sit at Y and Y + pitch, so the
        ' structure ends at Y + pitch.
        Dim sngSignalPadPitch As Single = (CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsConversionFactor) - (CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsConversionFactor)

        Dim enumNewLayerType As eLAYERTYPE = pLayer.LayerType
        Dim intLayerNumber = pLayer.LayerNumber

        'Use local layerID variable to get correct Structure type.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            ' On SignalLayer1, pads and traces are tagged with the real Structure_ID.
            intStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            ' On any other layer the tag is -1000 - ID. For example, ID 5 becomes -1005, and the
            ' text routines decode it back with Abs(ID + 1000) before looking the structure up.
            intStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If


        'Left and right side pads for coupling
        Dim sngStructureCenterY As Single = ppntSignalPadPosition.Y + (sngSignalPadPitch / 2)

        'Calculate size of holes and get top layer with pad.

        Dim sngTraceSeparation As Single = Math.Abs(0 - (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2)) + Math.Abs(0 + (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2))

        'Antipads for the probe signal pads
        If enumNewLayerType = eLAYERTYPE.PLANE OrElse (enumNewLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True) Then
            ' Only on a plane layer, or on a mixed layer that is this structure's reference plane,
            ' each near signal pad gets a round clearance. Its diameter is the signal pad size
            ' plus the antipad addition, and it uses the same signal ID as the pad it clears.
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, intSignalID, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), eSHAPE.ROUND, intSignalID + 2, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
        End If
        ' The first ground pad is a square of STYLE1M_Ground_Pad_Size, centred at the near signal
        ' pad plus the footprint ground offset.
        Dim objGNDPad1 = New CCouponPad_Ground(intGroundID, New PointF(ppntSignalPadPosition.X + ppntGNDPadPosition.X, ppntSignalPadPosition.Y + ppntGNDPadPosition.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGNDPad1)
        ' The pad at Y takes intSignalID and the pad at Y + pitch takes intSignalID + 2. The far
        ' ends later use the odd IDs + 1 and + 3 in the same order.
        CEngineRef.AddPad_Signal(intStructureID, intSignalID, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, intSignalID + 2, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        ' This is the left edge of the first ground pad: its centre X minus half its size. The
        ' text routines raise the pad-collision flag when a stroke reaches this X. Example: pad X
        ' 20, ground offset -1 and pad size 1.5 give 20 - 1 - 0.75 = 18.25.
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + ppntGNDPadPosition.X - (CEngineRef.STYLE1M_Ground_Pad_Size / 2)

        'Drill holes for the probe pads
        If intLayerNumber = intTopLayer Then
            ' Each hole spans the start and end layers returned by Get_DrillHole_StartEnd_Layer,
            ' so one drilled hole joins the pad copies on all the layers between them.
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + ppntGNDPadPosition.X, ppntSignalPadPosition.Y + ppntGNDPadPosition.Y), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
        End If

        'Calc traces        
        Dim sngTrace_Min_Y As Single = sngStructureCenterY - (sngTraceSeparation / 2)
        ' sngTraceSeparation equals |Structure_O1|, so the two horizontal runs are exactly O1 apart,
        ' centred on the midpoint between the near pads.
        Dim sngTrace_Max_Y As Single = sngStructureCenterY + (sngTraceSeparation / 2)
        Dim sngJogLength As Single
        ' The X step equals the Y step from pad to run, which makes each bend 45 degrees. Example:
        ' pitch = 2 and O1 = 0.2 give midpoint Y + 1, Min_Y = Y + 0.9 and a jog of 0.9.
        sngJogLength = sngTrace_Min_Y - ppntSignalPadPosition.Y
        ' The jog is positive only while O1 is less than the pitch. Otherwise Min_Y falls below
        ' the pad Y and the bend points move to the left of the pads.
        Dim sngJogEndX As Single = ppntSignalPadPosition.X + sngJogLength

        'Left Vertical Trace
        Dim ppntTrace_Left_Min_Disp_Coupon As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        ' First bend of the route from the pad at Y, at (pad X + jog, Min_Y). ppntTrace_1_Min is a
        ' copy of it that starts the horizontal run.
        Dim ppntTrace_Left_Min_Bend_Disp_Coupon As New PointF(sngJogEndX, sngTrace_Min_Y)
        Dim ppntTrace_1_Min As New PointF(ppntTrace_Left_Min_Bend_Disp_Coupon.X, ppntTrace_Left_Min_Bend_Disp_Coupon.Y)
        'Left Horizontal Trace       
        Dim ppntTrace_Left_Min_Bend_Right_Disp_Coupon As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngTrace_Min_Y)
        ' The run stops one jog short so the closing bend ends at pad X + TraceLength. The far pads
        ' therefore sit exactly TraceLength to the right of the near pads.
        Dim ppntTrace_2 As New PointF(ppntTrace_Left_Min_Bend_Right_Disp_Coupon.X, ppntTrace_Left_Min_Bend_Right_Disp_Coupon.Y)
        'Right Vertical Trace
        Dim ppntTrace_Left_Min_End_Disp_Coupon As New PointF(ppntTrace_2.X + sngJogLength, ppntSignalPadPosition.Y)

        ' The route from the pad at Y + pitch mirrors the one above. Y + pitch - Max_Y equals
        ' Min_Y - Y (both are pitch/2 - O1/2), so reusing the same jog X also gives 45-degree
        ' bends. This route ends at (pad X + TraceLength, Y + pitch).
        Dim ppntTrace_3_Min As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        Dim ppntTrace_Right_Min_Bend_Disp_Coupon As New PointF(sngJogEndX, sngTrace_Max_Y)
        Dim ppntTrace_4_Min As New PointF(ppntTrace_Right_Min_Bend_Disp_Coupon.X, ppntTrace_Right_Min_Bend_Disp_Coupon.Y)
        'Left Horizontal Trace       
        Dim ppntTrace_Right_Min_Bend_Right_Disp_Coupon_Min As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1M_TraceLength - sngJogLength, sngTrace_Max_Y)
        Dim ppntTrace_5_Min As New PointF(ppntTrace_Right_Min_Bend_Right_Disp_Coupon_Min.X, ppntTrace_Right_Min_Bend_Right_Disp_Coupon_Min.Y)
        'Right Vertical Trace
        Dim ppntTrace_Right_Min_End_Disp_Coupon As New PointF(ppntTrace_5_Min.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

        ' SignalLayer1 carries the pair leaving the pad at Y + pitch and running at Max_Y.
        ' SignalLayer2 carries the pair leaving the pad at Y and running at Min_Y. Both use width
        ' W1.
        If intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 Then 'Top Layer
            ' Routes are drawn only on signal or mixed layers. A plane layer that is a signal
            ' layer gets pads and antipads but no copper route, and a layer that is neither signal
            ' layer gets no traces at all.
            If enumNewLayerType = eLAYERTYPE.SIGNAL OrElse enumNewLayerType = eLAYERTYPE.MIXED Then
                ' These three segments run pad to bend, along Max_Y, then back up to the far pad.
                ' Each segment starts where the previous one ends, so the route is continuous at
                ' width W1.
                CEngineRef.AddTrace(intStructureID, ppntTrace_3_Min, ppntTrace_Right_Min_Bend_Disp_Coupon, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Right Vertical Trace
                CEngineRef.AddTrace(intStructureID, ppntTrace_4_Min, ppntTrace_Right_Min_Bend_Right_Disp_Coupon_Min, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Trace Bend + gap right
                CEngineRef.AddTrace(intStructureID, ppntTrace_5_Min, ppntTrace_Right_Min_End_Disp_Coupon, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Left Vertical Trace
            End If
        ElseIf intLayerNumber = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2 Then 'Bottom Layer
            If enumNewLayerType = eLAYERTYPE.SIGNAL OrElse enumNewLayerType = eLAYERTYPE.MIXED Then
                ' Same three segments for the pad at Y along Min_Y, ending at (pad X +
                ' TraceLength, Y).
                CEngineRef.AddTrace(intStructureID, ppntTrace_Left_Min_Disp_Coupon, ppntTrace_Left_Min_Bend_Disp_Coupon, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Right Vertical Trace
                CEngineRef.AddTrace(intStructureID, ppntTrace_1_Min, ppntTrace_Left_Min_Bend_Right_Disp_Coupon, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Trace Bend + gap right
                CEngineRef.AddTrace(intStructureID, ppntTrace_2, ppntTrace_Left_Min_End_Disp_Coupon, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK) 'Left Vertical Trace
            End If
        End If

        'Antipad for Left Trace end
        If enumNewLayerType = eLAYERTYPE.PLANE OrElse (enumNewLayerType = eLAYERTYPE.MIXED AndAlso CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex) = True) Then
            ' Far-end clearances sit at the two route ends. They use the same size rule and
            ' plane/mixed condition as the near antipads, with IDs intSignalID + 1 and + 3.
            CEngineRef.Add_AntiPad(New PointF(ppntTrace_Left_Min_End_Disp_Coupon.X, ppntTrace_Left_Min_End_Disp_Coupon.Y), eSHAPE.ROUND, intSignalID + 1, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
            'Antipad for Right Trace
            CEngineRef.Add_AntiPad(New PointF(ppntTrace_Right_Min_End_Disp_Coupon.X, ppntTrace_Right_Min_End_Disp_Coupon.Y), eSHAPE.ROUND, intSignalID + 3, CEngineRef.STYLE1M_Signal_Pad_Size + CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
        End If
        ' The second ground pad sits to the right of the far end of the Y route by the magnitude
        ' of the footprint ground X offset, at the same Y as the first ground pad. Example: far
        ' pad X 45 and offset -1 give X 46.
        Dim objGNDPad2 = New CCouponPad_Ground(intGroundID + 1, New PointF(ppntTrace_Left_Min_End_Disp_Coupon.X + Math.Abs(ppntGNDPadPosition.X), ppntSignalPadPosition.Y + ppntGNDPadPosition.Y), eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1M_Ground_Pad_Size, CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        CEngineRef.AddPad_Ground(objGNDPad2)
        ' Far signal pads are added on every layer at the route end points, whether or not this
        ' layer carries a route.
        CEngineRef.AddPad_Signal(intStructureID, intSignalID + 1, New PointF(ppntTrace_Left_Min_End_Disp_Coupon.X, ppntTrace_Left_Min_End_Disp_Coupon.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)
        CEngineRef.AddPad_Signal(intStructureID, intSignalID + 3, New PointF(ppntTrace_Right_Min_End_Disp_Coupon.X, ppntTrace_Right_Min_End_Disp_Coupon.Y), eSHAPE.ROUND, CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        'add drill holes last
        If intLayerNumber = intTopLayer Then
            ' The far ground pad and both far signal pads get holes on the top layer only,
            ' matching the near end.
            CEngineRef.AddHole(New PointF(ppntTrace_Left_Min_End_Disp_Coupon.X + Math.Abs(ppntGNDPadPosition.X), ppntSignalPadPosition.Y + ppntGNDPadPosition.Y), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntTrace_Left_Min_End_Disp_Coupon.X, ppntTrace_Left_Min_End_Disp_Coupon.Y), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntTrace_Right_Min_End_Disp_Coupon.X, ppntTrace_Right_Min_End_Disp_Coupon.Y), CEngineRef.STYLE1M_Via_Hole_Size, structDrillHoleExtent.StartLayer, structDrillHoleExtent.EndLayer, eHOLE_TYPE.NORMAL)
        End If
        ' Both signal layers of the structure go into the impedance string built for the labels.
        Dim intStructureLayer1 As Int32 = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intStructureLayer2 As Int32 = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2


        'Impedance text only on top layer 
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
            ' The upper-surface label is drawn only when this call is for the stackup's first
            ' layer, and only if text on that surface is turned on.
            If pLayer.LayerNumber = CEngineRef.StackupRef.FirstLayerNumber Then
                Dim sImpedance As String = Me.GenerateImpedanceString(pintStructureIndex, intStructureLayer1, intStructureLayer2)
                ' The label starts at the shifted near-pad position. The left extent is passed so
                ' that any stroke reaching the first ground pad raises the collision flag, and the
                ' returned right-most stroke X is kept.
                Dim sngTextRightExtent As Single = Me.GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), sImpedance, intStructureID, sngStructureLeftExtent_X, intLayerNumber)

                Dim sArrow As String = "->"
                ' The arrow starts at the label's right-most X. The arrow routine then adds one
                ' text size as a gap before its first character.
                Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), sArrow, intStructureID, sngStructureLeftExtent_X, pLayer.LayerNumber)
            End If
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
            ' The lower-surface label is drawn only on the stackup's last layer, and only if text
            ' on that surface is turned on.
            If pLayer.LayerNumber = CEngineRef.StackupRef.LastLayerNumber Then
                Dim sImpedance As String = Me.GenerateImpedanceString(pintStructureIndex, intStructureLayer1, intStructureLayer2)
                ' The reversed generator takes no layer argument. Its returned extent still
                ' positions the arrow, which is drawn with the ordinary arrow routine on this
                ' layer.
                Dim sngTextRightExtent As Single = Me.GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), sImpedance, intStructureID, sngStructureLeftExtent_X)

                Dim sArrow As String = "->"
                Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), sArrow, intStructureID, sngStructureLeftExtent_X, pLayer.LayerNumber)
            End If
        End If

        ' Inner-layer labels come from a separate routine that gets the shifted pad position, the
        ' encoded structure ID and the same left extent.
        If CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
            'Impedance Text for structure
            Me.GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructureID, sngStructureLeftExtent_X)
        End If

        'Save last structure Y extent for full board generation
        _sngLastStructureYExtent = ppntSignalPadPosition.Y + sngSignalPadPitch
    End Sub
#End Region

#Region " Coupon Size Calculations "

    ''' <summary>
    ''' Returns the Y extent of the most recently built structure plus the first-structure Y offset.
    ''' It reflects only the last call to Generate_BroadsideStructure_3_Pin. Example: extent 40 and
    ''' offset 5 give 45.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single
        Return _sngLastStructureYExtent + CEngineRef.STYLE1M_FirstStructureOffset.Y
    End Function

    ''' <summary>
    ''' Sets CouponSize and then records whether the structures run past the configured length. Call
    ''' it only after every structure is built, because the width comes from the last structure's Y
    ''' extent.
    ''' </summary>
    Private Sub Generate_CouponSize()
        Dim sngAutoWidth As Single

        sngAutoWidth = Get_AutoWidth_Size()

        'now set size using offsets and current increasing values
        CEngineRef.STYLE1M_Coupon_Length = CEngineRef.STYLE1M_Coupon_Length
        ' Width is Coupon_Length and height is the auto width, which grows with the structures
        ' stacked in Y.
        CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE1M_Coupon_Length, sngAutoWidth)

        'Flag if length is too short
        If _sngStructuresRightExtent > CEngineRef.STYLE1M_Coupon_Length Then
            ' _blnCouponTooShort is set here when the structures' right extent exceeds the coupon
            ' length. It is reset to False otherwise, so each call reflects the current extents.
            _blnCouponTooShort = True
        Else
            _blnCouponTooShort = False
        End If
    End Sub

    'Generate Gerber String 
    Public Sub GenerateGerberStringLines_ArrowSymbol(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal psngStructureLeftExtent_X As Single, ByVal pintLayerNum As Integer)

        ' The running extents start at 0 and 100000. With an empty string neither value changes,
        ' so neither flag is raised. Because the maximum starts at 0, text lying wholly left of X
        ' = 0 still reports 0.
        Dim sngMaxX As Single = 0
        Dim sngMinX As Single = 100000

        Dim colCouponFontLine As New System.Collections.ArrayList
        Dim colCouponFontLine_BeforeOffset As New System.Collections.ArrayList
        ' Font stroke coordinates are multiplied by text size / 25. For example, a text size of
        ' 1.5 gives a factor of 0.06.
        Dim sngScaleFactor As Single = CEngineRef.STYLE1M_ImpedanceTextSize / 25

        Dim chrCharacters() As Char = pstrText.ToCharArray
        Dim sizStringSize As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1M_ImpedanceTextSize, CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing)


        Dim sngCharStartX As Single = 0

        ' The new string's ID is one more than the engine's current Gerber string count. It is
        ' read before AddGerberString_And_Lines adds this string.
        Dim intStringID As Int32 = _CEngineRef.GerberStringList.Count + 1

        ' The arrow begins one text size to the right of the given origin, leaving a gap after the
        ' label. Unlike the label routine, only the Y text offset is applied later, not the X
        ' offset.
        ppntOriginPoint.X = ppntOriginPoint.X + CEngineRef.STYLE1M_ImpedanceTextSize

        For intCurrentStringChar = 0 To chrCharacters.Length - 1
            Dim sCharacter As String = chrCharacters(intCurrentStringChar)
            ' colCouponFontLine keeps its own references to the line objects, so clearing the
            ' previous character's collection does not remove lines already collected.
            colCouponFontLine_BeforeOffset.Clear()
            colCouponFontLine_BeforeOffset = CEngineRef.CouponFont.Generate_Lines_For_Character(sCharacter)

            ' Every character gets a fixed advance of text size plus the extra spacing, times its
            ' index. Example: size 1 and spacing 0.2 place index 2 at X 2.4.
            sngCharStartX = (CEngineRef.STYLE1M_ImpedanceTextSize + CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing) * intCurrentStringChar

            'get start point and end point and then set offset
            For Each objGerberCharFontLine As CGerberCharFontLine In colCouponFontLine_BeforeOffset

                ' Each stroke is first scaled about the font origin. It is then shifted by the
                ' origin, the character start and the Y text offset, and the line objects are
                ' updated in place.
                Dim sngStartX As Single = (objGerberCharFontLine.StartPoint.X * sngScaleFactor)
                Dim sngStartY As Single = (objGerberCharFontLine.StartPoint.Y * sngScaleFactor)

                Dim sngEndX As Single = (objGerberCharFontLine.EndPoint.X * sngScaleFactor)
                Dim sngEndY As Single = (objGerberCharFontLine.EndPoint.Y * sngScaleFactor)

                objGerberCharFontLine.StartPoint = New PointF(sngStartX, sngStartY)
                objGerberCharFontLine.EndPoint = New PointF(sngEndX, sngEndY)

                Dim sngFinalStartX As Single = objGerberCharFontLine.StartPoint.X + ppntOriginPoint.X + sngCharStartX
                Dim sngFinalStartY As Single = objGerberCharFontLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)

                Dim sngFinalEndX As Single = objGerberCharFontLine.EndPoint.X + ppntOriginPoint.X + sngCharStartX
                Dim sngFinalEndY As Single = objGerberCharFontLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)

                objGerberCharFontLine.StartPoint = New PointF(sngFinalStartX, sngFinalStartY)
                objGerberCharFontLine.EndPoint = New PointF(sngFinalEndX, sngFinalEndY)

                'get min and max x positions of string
                If objGerberCharFontLine.StartPoint.X >= sngMaxX Then
                    sngMaxX = objGerberCharFontLine.StartPoint.X
                End If

                If objGerberCharFontLine.EndPoint.X >= sngMaxX Then
                    sngMaxX = objGerberCharFontLine.EndPoint.X
                End If

                If objGerberCharFontLine.StartPoint.X <= sngMinX Then
                    sngMinX = objGerberCharFontLine.StartPoint.X
                End If

                If objGerberCharFontLine.EndPoint.X <= sngMinX Then
                    sngMinX = objGerberCharFontLine.EndPoint.X
                End If

                ' The positioned lines of all characters go into one collection, which forms the
                ' single string object added below.
                colCouponFontLine.Add(objGerberCharFontLine)

            Next
        Next

        'check if 'Structurelayer_Text' impedance id >  0 is
        If pintStructID < -1000 Then
            ' IDs below -1000 come from layers other than SignalLayer1 and are decoded back to the
            ' real ID, e.g. -1005 gives 5. The decoded ID is used for the lookup and is stored on
            ' the string.
            pintStructID = Math.Abs(pintStructID + 1000)
        End If

        'Get some structure data
        Dim intStructureIndex As Int32 = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructID)
        ' The structure's main type is needed only to choose the text polarity below.
        Dim structureMainType As eSTRUCTURE_MAINTYPE = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType

        Dim enumDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
        ' Text is drawn negative on a plane layer, or on a mixed layer that is this structure's
        ' reference plane. On a mixed layer that is one of its signal layers, negative is used
        ' only for coplanar waveguide types. Every other case stays positive.
        If CEngineRef.IsPlaneLayer(pintLayerNum) Then
            enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
        ElseIf CEngineRef.IsMixedlayer(pintLayerNum) Then
            If CEngineRef.LayerIsStructureRefPlane(pintLayerNum, intStructureIndex) = True Then
                enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            ElseIf CEngineRef.LayerIsStructureSignalLayer(pintLayerNum, intStructureIndex) = True Then
                If CStructuresMain.IsTypeAnyCoplanarWaveguide(structureMainType) = True Then
                    enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
                Else
                    enumDrawMode = eTEXT_DRAW_MODE.POSITIVE
                End If
            End If
        End If

        ' The string is tagged as arrow text, with the configured stroke width, the layer and the
        ' chosen polarity.
        Dim gString As New CCouponGerberString(pstrText, intStringID, pintStructID, eTEXTTYPE.IMPEDANCE_TEXT_ARROW, colCouponFontLine, CEngineRef.STYLE1M_ImpedanceTextStrokeSize, pintLayerNum, enumDrawMode)
        CEngineRef.AddGerberString_And_Lines(gString)

        If sngMinX <= 0 Then
            ' Any stroke at or left of X = 0 marks the text as outside the coupon. A right-most
            ' stroke at or past the ground pad's left edge marks a pad collision. These flags are
            ' only ever set to True here, so they build up over all strings.
            _blnImpTextOutOfCouponBoundary = True
        End If
        If sngMaxX >= psngStructureLeftExtent_X Then
            _blnImpText_PadCollision = True
        End If

    End Sub

    'Generate Gerber String 
    Public Function GenerateGerberStringLines(ByVal ppntOriginPoint As PointF, ByVal pstrText As String, ByVal pintStructID As Integer, ByVal psngStructureLeftExtent_X As Single, ByVal pintLayerNum As Integer) As Single

        ' Works like the arrow routine, with two differences: it also applies the X text offset,
        ' and it returns the right-most stroke X so the caller can place the arrow.
        Dim sngMaxX As Single = 0
        Dim sngMinX As Single = 100000

        Dim colCouponFontLine As New System.Collections.ArrayList
        Dim colCouponFontLine_BeforeOffset As New System.Collections.ArrayList
        Dim sngScaleFactor As Single = CEngineRef.STYLE1M_ImpedanceTextSize / 25

        Dim chrCharacters() As Char = pstrText.ToCharArray
        Dim sizStringSize As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1M_ImpedanceTextSize, CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing)


        Dim sngCharStartX As Single = 0

        Dim intStringID As Int32 = _CEngineRef.GerberStringList.Count + 1

        For intCurrentStringChar = 0 To chrCharacters.Length - 1
            Dim sCharacter As String = chrCharacters(intCurrentStringChar)
            colCouponFontLine_BeforeOffset.Clear()
            ' Each character's font lines replace the previous collection, while the lines already
            ' added remain in colCouponFontLine.
            colCouponFontLine_BeforeOffset = CEngineRef.CouponFont.Generate_Lines_For_Character(sCharacter)

            ' Character advance is the same as in the arrow routine, so both runs of text share
            ' one pitch when their sizes match.
            sngCharStartX = (CEngineRef.STYLE1M_ImpedanceTextSize + CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing) * intCurrentStringChar

            'get start point and end point and then set offset
            For Each objGerberCharFontLine As CGerberCharFontLine In colCouponFontLine_BeforeOffset

                Dim sngStartX As Single = (objGerberCharFontLine.StartPoint.X * sngScaleFactor)
                Dim sngStartY As Single = (objGerberCharFontLine.StartPoint.Y * sngScaleFactor)

                Dim sngEndX As Single = (objGerberCharFontLine.EndPoint.X * sngScaleFactor)
                Dim sngEndY As Single = (objGerberCharFontLine.EndPoint.Y * sngScaleFactor)

                objGerberCharFontLine.StartPoint = New PointF(sngStartX, sngStartY)
                objGerberCharFontLine.EndPoint = New PointF(sngEndX, sngEndY)

                ' Final X adds the origin, the configured X text offset and the character start to
                ' the scaled stroke X.
                Dim sngFinalStartX As Single = objGerberCharFontLine.StartPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1M_ImpedanceTextOffset.X) + sngCharStartX
                Dim sngFinalStartY As Single = objGerberCharFontLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)

                Dim sngFinalEndX As Single = objGerberCharFontLine.EndPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1M_ImpedanceTextOffset.X) + sngCharStartX
                Dim sngFinalEndY As Single = objGerberCharFontLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1M_ImpedanceTextOffset.Y)

                objGerberCharFontLine.StartPoint = New PointF(sngFinalStartX, sngFinalStartY)
                objGerberCharFontLine.EndPoint = New PointF(sngFinalEndX, sngFinalEndY)

                'get min and max x positions of string
                If objGerberCharFontLine.StartPoint.X >= sngMaxX Then
                    sngMaxX = objGerberCharFontLine.StartPoint.X
                End If

                If objGerberCharFontLine.EndPoint.X >= sngMaxX Then
                    sngMaxX = objGerberCharFontLine.EndPoint.X
                End If

                If objGerberCharFontLine.StartPoint.X <= sngMinX Then
                    sngMinX = objGerberCharFontLine.StartPoint.X
                End If

                If objGerberCharFontLine.EndPoint.X <= sngMinX Then
                    sngMinX = objGerberCharFontLine.EndPoint.X
                End If

                colCouponFontLine.Add(objGerberCharFontLine)

            Next
        Next

        'check if 'Structurelayer_Text' impedance id >  0 is
        If pintStructID < -1000 Then
            ' Decodes IDs encoded for non-SignalLayer1 layers back to the real structure ID, as in
            ' the arrow routine.
            pintStructID = Math.Abs(pintStructID + 1000)
        End If

        'Get some structure data
        Dim intStructureIndex As Int32 = _CEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructID)
        Dim structureMainType As eSTRUCTURE_MAINTYPE = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType

        ' Uses the same polarity rule as the arrow routine, based on the layer type and the
        ' structure's relation to that layer.
        Dim enumDrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
        If CEngineRef.IsPlaneLayer(pintLayerNum) Then
            enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
        ElseIf CEngineRef.IsMixedlayer(pintLayerNum) Then
            If CEngineRef.LayerIsStructureRefPlane(pintLayerNum, intStructureIndex) = True Then
                enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
            ElseIf CEngineRef.LayerIsStructureSignalLayer(pintLayerNum, intStructureIndex) = True Then
                If CStructuresMain.IsTypeAnyCoplanarWaveguide(structureMainType) = True Then
                    enumDrawMode = eTEXT_DRAW_MODE.NEGATIVE
                Else
                    enumDrawMode = eTEXT_DRAW_MODE.POSITIVE
                End If
            End If
        End If

        ' The string is tagged as impedance text rather than arrow text and is added to the engine
        ' with its lines.
        Dim gString As New CCouponGerberString(pstrText, intStringID, pintStructID, eTEXTTYPE.IMPEDANCE_TEXT, colCouponFontLine, CEngineRef.STYLE1M_ImpedanceTextStrokeSize, pintLayerNum, enumDrawMode)
        CEngineRef.AddGerberString_And_Lines(gString)

        If sngMinX <= 0 Then
            _blnImpTextOutOfCouponBoundary = True
        End If
        ' Reaching the first ground pad's left edge sets the shared collision flag, which is never
        ' cleared here.
        If sngMaxX >= psngStructureLeftExtent_X Then
            _blnImpText_PadCollision = True
        End If

        ' The right-most stroke X is returned for placing the arrow. It is 0 for an empty string
        ' or when no stroke lies right of 0.
        Return sngMaxX

    End Function

#End Region


End Class
