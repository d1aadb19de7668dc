' Draws one three-pin broadside differential test structure on a single stackup layer, along with
' its stroke-font impedance labels. Generate_BroadsideStructure_3_Pin places the pads, anti-pads,
' drill holes and two jogged traces for one layer. It then passes the label text to
' GenerateGerberStringLines or its mirrored variant, and the right edge that call returns
' positions the arrow drawn by GenerateGerberStringLines_ArrowSymbol. The text routines share
' _blnImpTextOutOfCouponBoundary and _blnImpText_PadCollision, which they only ever set to True.
' _sngLastStructureYExtent is written at the end of each structure and feeds Get_AutoWidth_Size,
' so Generate_CouponSize gives a meaningful width only after the last structure has been
' generated.
Imports System.Drawing
Imports System.Math
Imports System.Collections
Imports Microsoft.VisualBasic

Partial Public NotInheritable Class CStyleEngine_Style_01

    ''' <summary>
    ''' Called once per layer for a given structure, and everything it adds is tagged with
    ''' intLayerNum. Signal IDs pintSignalID to pintSignalID + 3 name the near upper, far upper,
    ''' near lower and far lower pads. Ground IDs pintGroundID and pintGroundID + 1 name the near
    ''' and far ground pads.
    ''' </summary>
    Private Sub Generate_BroadsideStructure_3_Pin(pintSignalID As Integer, pintGroundID As Integer, pintStructureIndex As Integer, pLayer As StackLayerData.CLayer, ppntSignalPadPosition As PointF, pblnIsFirstStructure As Boolean)
        Dim sngStructureLeftExtent_X As Single
        Dim sngUnitsFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        ' ppntSignalPadPosition is a PointF passed ByVal, so the Y shift below changes only this
        ' method's copy. The first structure drops by the magnitude of footprint element 2's Y,
        ' which is the ground pad offset. For example, a start Y of 5 and an offset of -1.0 put
        ' the signal pad at 6 and the ground pad back at 5. Later structures move down by
        ' STYLE1_SpaceBetweenStructures instead.
        If pblnIsFirstStructure Then
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Abs(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)
        Else
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        ' Drill holes are emitted only while the layer with this number is processed.
        Dim intFirstLayerNum As Integer = _CEngineRef.StackupRef.LayersList(0).LayerNumber

        ' Footprint offsets are multiplied by the units factor here. Element 2 locates the ground
        ' pad, and elements 0 and 1 locate the two signal pads.
        Dim pntGroundPadOffset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.X * sngUnitsFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y * sngUnitsFactor)
        Dim pntSignalPad2Offset As New PointF(CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.X * sngUnitsFactor, CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor)
        ' Used only to record _sngLastStructureYExtent at the end.
        Dim pntSignalPad2Position As New PointF(ppntSignalPadPosition.X + pntSignalPad2Offset.X, ppntSignalPadPosition.Y + pntSignalPad2Offset.Y)
        ' Vertical distance between the two signal pads at each end. For example, element Y values
        ' of 0 and 1.0 with a factor of 1 give a pitch of 1.0, and the second pad of each end is
        ' placed this far below the first.
        Dim sngSignalPadPitch As Single = CEngineRef.Probe.ProbeFootPrintArray_Differential(1).Position.Y * sngUnitsFactor - CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y * sngUnitsFactor

        Dim intLayerNum As Integer = pLayer.LayerNumber
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType
        Dim intStructID As Integer

        ' The structure's real ID is used only on SignalLayer1. On every other layer the pads and
        ' traces are tagged -1000 - Structure_ID, so ID 5 becomes -1005 and, for non-negative IDs,
        ' the two values cannot coincide.
        If CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = intLayerNum Then
            intStructID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Else
            intStructID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        End If

        ' Midpoint between the two signal pads; the traces are spaced symmetrically about it.
        Dim sngStructureCenterY As Single = ppntSignalPadPosition.Y + sngSignalPadPitch / 2.0F
        ' Both terms equal half of O1 in magnitude, so this is Abs(O1); an O1 of 0.2 gives a
        ' separation of 0.2.
        Dim sngTraceSeparation As Single = Abs(0.0F - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2.0F) + Abs(0.0F + CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_O1 / 2.0F)

        ' Anti-pads for the two signal pads at the start of the structure
        If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            ' Anti-pads are cut only on plane layers or on mixed layers treated as planes. Each
            ' is sized as the signal pad plus STYLE1_Anti_Pad_Addition_Size.
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
            ' The second near-end pad lies one pitch below the first and carries ID pintSignalID +
            ' 2.
            CEngineRef.Add_AntiPad(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 2, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
        End If

        Dim objGroundPad1 As CCouponPad_Ground
        ' Square ground pad placed at the probe's ground offset from the first signal pad.
        objGroundPad1 = New CCouponPad_Ground(pintGroundID, New PointF(ppntSignalPadPosition.X + pntGroundPadOffset.X, ppntSignalPadPosition.Y + pntGroundPadOffset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)
        CEngineRef.AddPad_Ground(objGroundPad1)

        ' Signal pads go onto every layer, unlike traces, and share intStructID, so the per-layer
        ' ID encoding applies to them too.
        CEngineRef.AddPad_Signal(intStructID, pintSignalID, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)
        CEngineRef.AddPad_Signal(intStructID, pintSignalID + 2, New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)

        ' Left edge of the near ground pad. The text routines flag a pad collision when a label's
        ' right edge reaches this X.
        sngStructureLeftExtent_X = ppntSignalPadPosition.X + pntGroundPadOffset.X - CEngineRef.STYLE1_Ground_Pad_Size / 2.0F

        ' Holes span structHoleLayers.StartLayer to EndLayer, so they are added once, on the first
        ' layer, rather than on every per-layer call.
        If intLayerNum = intFirstLayerNum Then
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X + pntGroundPadOffset.X, ppntSignalPadPosition.Y + pntGroundPadOffset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        ' Worked example: pad Y 0, pitch 1.0 and O1 0.2 give a centre of 0.5, an upper trace Y of
        ' 0.4 and a lower trace Y of 0.6.
        Dim sngUpperTraceY As Single = sngStructureCenterY - sngTraceSeparation / 2.0F
        Dim sngLowerTraceY As Single = sngStructureCenterY + sngTraceSeparation / 2.0F
        ' The jog runs as far in X as in Y, giving 45-degree entry segments; with the numbers
        ' above it is 0.4 in each axis. By symmetry the lower pad's jog rises by the same 0.4. If
        ' O1 exceeds the pitch the value turns negative and the jogs head toward smaller X.
        Dim sngJogLength As Single = sngUpperTraceY - ppntSignalPadPosition.Y
        Dim sngJogEndX As Single = ppntSignalPadPosition.X + sngJogLength

        Dim pntUpperSeg1Start As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y)
        Dim pntUpperSeg1End As New PointF(sngJogEndX, sngUpperTraceY)
        Dim pntUpperSeg2Start As New PointF(pntUpperSeg1End.X, pntUpperSeg1End.Y)
        ' The middle segment stops one jog short, so the closing 45-degree jog ends exactly
        ' STYLE1_TraceLength to the right of the near pad, back at the pad's Y.
        Dim pntUpperSeg2End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngUpperTraceY)
        Dim pntUpperSeg3Start As New PointF(pntUpperSeg2End.X, pntUpperSeg2End.Y)
        ' This end point becomes the far upper pad position, reused below for the anti-pad, signal
        ' pad, ground pad and hole placement.
        Dim pntUpperSeg3End As New PointF(pntUpperSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y)

        Dim pntLowerSeg1Start As New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y + sngSignalPadPitch)
        Dim pntLowerSeg1End As New PointF(sngJogEndX, sngLowerTraceY)
        Dim pntLowerSeg2Start As New PointF(pntLowerSeg1End.X, pntLowerSeg1End.Y)
        Dim pntLowerSeg2End As New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength - sngJogLength, sngLowerTraceY)
        Dim pntLowerSeg3Start As New PointF(pntLowerSeg2End.X, pntLowerSeg2End.Y)
        ' Far lower pad position: TraceLength to the right of the near lower pad, at that pad's Y.
        Dim pntLowerSeg3End As New PointF(pntLowerSeg3Start.X + sngJogLength, ppntSignalPadPosition.Y + sngSignalPadPitch)

        ' This is a broadside pair. SignalLayer1 carries the lower trace and SignalLayer2 the
        ' upper one, so the two traces sit on different layers, O1 apart in plan view. Only layer
        ' types SIGNAL and MIXED get traces.
        If intLayerNum = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 Then
            ' Both traces use width W1. A PLANE layer that is SignalLayer1 gets pads but no trace.
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                CEngineRef.AddTrace(intStructID, pntLowerSeg1Start, pntLowerSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intStructID, pntLowerSeg2Start, pntLowerSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intStructID, pntLowerSeg3Start, pntLowerSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        ElseIf intLayerNum = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2 Then
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                CEngineRef.AddTrace(intStructID, pntUpperSeg1Start, pntUpperSeg1End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intStructID, pntUpperSeg2Start, pntUpperSeg2End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                CEngineRef.AddTrace(intStructID, pntUpperSeg3Start, pntUpperSeg3End, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1, intLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        ' Anti-pads for the two signal pads at the end of the structure
        If pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) Then
            ' Far-end anti-pads use the far pad IDs + 1 and + 3 and the same enlarged diameter as
            ' the near-end ones.
            CEngineRef.Add_AntiPad(New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 1, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
            CEngineRef.Add_AntiPad(New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, pintSignalID + 3, CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size, intLayerNum)
        End If

        Dim objGroundPad2 As CCouponPad_Ground
        ' Abs puts the far ground pad to the right of the far signal pads, at the same X distance
        ' the near ground pad has from the near pads, whatever the sign of the offset. It keeps
        ' the same Y as the near ground pad.
        objGroundPad2 = New CCouponPad_Ground(pintGroundID + 1, New PointF(pntUpperSeg3End.X + Abs(pntGroundPadOffset.X), ppntSignalPadPosition.Y + pntGroundPadOffset.Y), MConstants_MISC.eSHAPE.SQUARE, MConstants_MISC.ePADTYPE.GROUND, New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size), intLayerNum)
        CEngineRef.AddPad_Ground(objGroundPad2)

        CEngineRef.AddPad_Signal(intStructID, pintSignalID + 1, New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)
        CEngineRef.AddPad_Signal(intStructID, pintSignalID + 3, New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), MConstants_MISC.eSHAPE.ROUND, CEngineRef.STYLE1_Signal_Pad_Size, intLayerNum)

        If intLayerNum = intFirstLayerNum Then
            ' Same once-only rule as the near-end holes.
            CEngineRef.AddHole(New PointF(pntUpperSeg3End.X + Abs(pntGroundPadOffset.X), ppntSignalPadPosition.Y + pntGroundPadOffset.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(pntUpperSeg3End.X, pntUpperSeg3End.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            CEngineRef.AddHole(New PointF(pntLowerSeg3End.X, pntLowerSeg3End.Y), CEngineRef.STYLE1_Via_Hole_Size, structHoleLayers.StartLayer, structHoleLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
        End If

        Dim intSignalLayer1 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intSignalLayer2 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer2

        ' Top-layer label: the impedance text starts at the near signal pad plus the text offsets,
        ' and its returned right edge anchors the arrow, so the arrow follows the text.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On AndAlso pLayer.LayerNumber = CEngineRef.StackupRef.FirstLayerNumber() Then
            Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, intSignalLayer1, intSignalLayer2)
            Dim sngTextRightExtent As Single = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceText, intStructID, sngStructureLeftExtent_X, intLayerNum)
            Dim strArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), strArrow, intStructID, sngStructureLeftExtent_X, pLayer.LayerNumber)
        End If

        ' The bottom-layer label uses the mirrored routine, which writes to the last layer as
        ' positive text. The arrow is still drawn with the unmirrored glyph routine, starting from
        ' the returned right edge.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On AndAlso pLayer.LayerNumber = CEngineRef.StackupRef.LastLayerNumber() Then
            Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, intSignalLayer1, intSignalLayer2)
            Dim sngTextRightExtent As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceText, intStructID, sngStructureLeftExtent_X)
            Dim strArrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), strArrow, intStructID, sngStructureLeftExtent_X, pLayer.LayerNumber)
        End If

        ' Inner-layer labels do not depend on the surface-layer flags and may be added on the same
        ' call.
        If CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers Then
            GenerateText_ImpedanceStrings_InnerLayer(intLayerNum, pintStructureIndex, ppntSignalPadPosition, intStructID, sngStructureLeftExtent_X)
        End If

        ' Records the Y of the second signal pad of the structure just built. Each call overwrites
        ' it, so Get_AutoWidth_Size reflects only the last structure generated.
        _sngLastStructureYExtent = pntSignalPad2Position.Y
    End Sub

    ''' <summary>
    ''' Auto-mode coupon width: the last structure's lower pad Y plus STYLE1_FirstStructureOffset.Y,
    ''' e.g. 10.0 + 2.0 = 12.0.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single
        Return _sngLastStructureYExtent + CEngineRef.STYLE1_FirstStructureOffset.Y
    End Function

    ''' <summary>
    ''' Commits CouponSize from the style settings. The result is meaningful only once
    ''' _sngStructuresRightExtent and _sngLastStructureYExtent hold their final values.
    ''' </summary>
    Private Sub Generate_CouponSize()
        Dim sngAutoWidth As Single = Get_AutoWidth_Size()
        Dim sngUnitsFactor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()

        ' Fixed-width mode lets only the length grow. If the structures reach past
        ' STYLE1_Coupon_Length, the length is raised to their right extent plus 0.1 times the
        ' units factor; with a factor of 1, an extent of 30.2 against a length of 30 gives 30.3.
        ' The width is kept as set.
        If Not CEngineRef.STYLE1_Coupon_AutoWidth Then
            If _sngStructuresRightExtent > CEngineRef.STYLE1_Coupon_Length Then
                CEngineRef.STYLE1_Coupon_Length = CSng(_sngStructuresRightExtent + 0.1 * sngUnitsFactor)
            End If
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE1_Coupon_Length, CEngineRef.STYLE1_Coupon_Width)
            Return
        End If

        ' Reached only with auto width on. The length rule is the same, and the width is
        ' overwritten with Get_AutoWidth_Size, which writes the derived value back into the STYLE1
        ' setting.
        If CEngineRef.STYLE1_Coupon_AutoWidth Then
            If _sngStructuresRightExtent > CEngineRef.STYLE1_Coupon_Length Then
                CEngineRef.STYLE1_Coupon_Length = CSng(_sngStructuresRightExtent + 0.1 * sngUnitsFactor)
            End If
            CEngineRef.STYLE1_Coupon_Width = sngAutoWidth
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE1_Coupon_Length, CEngineRef.STYLE1_Coupon_Width)
        End If
    End Sub

    ''' <summary>
    ''' Draws the arrow glyphs as stroke lines just after an impedance label and registers them as
    ''' one IMPEDANCE_TEXT_ARROW string. It shares the layout and collision checks of
    ''' GenerateGerberStringLines but returns nothing.
    ''' </summary>
    Public Sub GenerateGerberStringLines_ArrowSymbol(ppntOriginPoint As PointF, pstrText As String, pintStructID As Integer, psngStructureLeftExtent_X As Single, pintLayerNum As Integer)
        ' Max starts at 0 and min at 100000. With empty text no line updates them, so neither flag
        ' below is set unless psngStructureLeftExtent_X is at most 0.
        Dim sngMaxX As Single = 0.0F
        Dim sngMinX As Single = 100000.0F
        Dim arrStringLines As New ArrayList
        Dim arrCharLines As New ArrayList
        ' Font coordinates are divided by 25 and multiplied by the text size. With a text size of
        ' 1.0 the scale is 0.04, so a font X of 24 maps to 0.96.
        Dim sngScale As Single = CEngineRef.STYLE1_ImpedanceTextSize / 25.0F
        Dim chrText() As Char = pstrText.ToCharArray()

        CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1_ImpedanceTextSize, CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0F
        ' Computed before the string is added, so it is one past the current list count.
        Dim intStringID As Integer = CEngineRef.GerberStringList.Count + 1

        ' Leaves a gap of one text size between the label's right edge and the arrow.
        ppntOriginPoint.X = ppntOriginPoint.X + CEngineRef.STYLE1_ImpedanceTextSize

        Dim sngStartX, sngStartY, sngEndX, sngEndY, sngPosStartX, sngPosStartY, sngPosEndX, sngPosEndY As Single
        Dim eDrawMode As MConstants_MISC.eTEXT_DRAW_MODE
        Dim objGerberString As CCouponGerberString
        Dim strChar As String

        For intCharIndex As Integer = 0 To chrText.Length - 1
            strChar = CStr(chrText(intCharIndex))
            arrCharLines.Clear()
            arrCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            ' Fixed-pitch advance: character i starts i times (size + extra spacing) to the right,
            ' so size 1.0 and spacing 0.2 put index 2 at 2.4.
            sngCharOffsetX = (CEngineRef.STYLE1_ImpedanceTextSize + CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing) * intCharIndex

            For Each objLine As CGerberCharFontLine In arrCharLines
                sngStartX = objLine.StartPoint.X * sngScale
                sngStartY = objLine.StartPoint.Y * sngScale
                sngEndX = objLine.EndPoint.X * sngScale
                sngEndY = objLine.EndPoint.Y * sngScale
                ' The font line objects are rewritten in place, first scaled and then translated,
                ' and those same objects are stored in arrStringLines.
                objLine.StartPoint = New PointF(sngStartX, sngStartY)
                objLine.EndPoint = New PointF(sngEndX, sngEndY)

                ' X gets no STYLE1_ImpedanceTextOffset.X here because the origin passed in is the
                ' right edge of text that already includes it. Y still gets the offset so the
                ' arrow lines up vertically with the label.
                sngPosStartX = objLine.StartPoint.X + ppntOriginPoint.X + sngCharOffsetX
                sngPosStartY = objLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                sngPosEndX = objLine.EndPoint.X + ppntOriginPoint.X + sngCharOffsetX
                sngPosEndY = objLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                objLine.StartPoint = New PointF(sngPosStartX, sngPosStartY)
                objLine.EndPoint = New PointF(sngPosEndX, sngPosEndY)

                ' Extents are taken after translation, in coupon coordinates.
                If objLine.StartPoint.X >= sngMaxX Then
                    sngMaxX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X >= sngMaxX Then
                    sngMaxX = objLine.EndPoint.X
                End If
                If objLine.StartPoint.X <= sngMinX Then
                    sngMinX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X <= sngMinX Then
                    sngMinX = objLine.EndPoint.X
                End If

                arrStringLines.Add(objLine)
            Next
        Next

        ' Signal-type layers get positive (drawn) text and plane-type layers get negative text. A
        ' layer matching neither leaves eDrawMode at its zero default.
        If _CEngineRef.IsSignalLayer(pintLayerNum) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNum) Then
            eDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _CEngineRef.IsPlaneLayer(pintLayerNum) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNum) Then
            eDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        objGerberString = New CCouponGerberString(pstrText, intStringID, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT_ARROW, arrStringLines, CEngineRef.STYLE1_ImpedanceTextStrokeSize, pintLayerNum, eDrawMode)
        CEngineRef.AddGerberString_And_Lines(objGerberString)

        ' An X at or left of 0 means the text crosses the coupon's left edge, and reaching the
        ' near ground pad's left edge counts as a pad collision. Both flags are only set, never
        ' cleared, so they accumulate over all labels.
        If sngMinX <= 0.0F Then
            _blnImpTextOutOfCouponBoundary = True
        End If
        If sngMaxX >= psngStructureLeftExtent_X Then
            _blnImpText_PadCollision = True
        End If
    End Sub

    ''' <summary>
    ''' Lays out an impedance label left to right from ppntOriginPoint plus
    ''' STYLE1_ImpedanceTextOffset and stores it as one IMPEDANCE_TEXT string on pintLayerNum. It
    ''' returns the largest X reached, which callers use as the arrow's origin.
    ''' </summary>
    Public Function GenerateGerberStringLines(ppntOriginPoint As PointF, pstrText As String, pintStructID As Integer, psngStructureLeftExtent_X As Single, pintLayerNum As Integer) As Single
        Dim sngMaxX As Single = 0.0F
        Dim sngMinX As Single = 100000.0F
        Dim arrStringLines As New ArrayList
        Dim arrCharLines As New ArrayList
        Dim sngScale As Single = CEngineRef.STYLE1_ImpedanceTextSize / 25.0F
        Dim chrText() As Char = pstrText.ToCharArray()

        CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1_ImpedanceTextSize, CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0F
        Dim intStringID As Integer = CEngineRef.GerberStringList.Count + 1

        Dim sngStartX, sngStartY, sngEndX, sngEndY, sngPosStartX, sngPosStartY, sngPosEndX, sngPosEndY As Single
        Dim eDrawMode As MConstants_MISC.eTEXT_DRAW_MODE
        Dim objGerberString As CCouponGerberString
        Dim strChar As String

        For intCharIndex As Integer = 0 To chrText.Length - 1
            strChar = CStr(chrText(intCharIndex))
            arrCharLines.Clear()
            arrCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            sngCharOffsetX = (CEngineRef.STYLE1_ImpedanceTextSize + CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing) * intCharIndex

            For Each objLine As CGerberCharFontLine In arrCharLines
                sngStartX = objLine.StartPoint.X * sngScale
                sngStartY = objLine.StartPoint.Y * sngScale
                sngEndX = objLine.EndPoint.X * sngScale
                sngEndY = objLine.EndPoint.Y * sngScale
                objLine.StartPoint = New PointF(sngStartX, sngStartY)
                objLine.EndPoint = New PointF(sngEndX, sngEndY)

                ' Here the full text offset applies in both axes, unlike in the arrow routine.
                sngPosStartX = objLine.StartPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1_ImpedanceTextOffset.X) + sngCharOffsetX
                sngPosStartY = objLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                sngPosEndX = objLine.EndPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1_ImpedanceTextOffset.X) + sngCharOffsetX
                sngPosEndY = objLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                objLine.StartPoint = New PointF(sngPosStartX, sngPosStartY)
                objLine.EndPoint = New PointF(sngPosEndX, sngPosEndY)

                If objLine.StartPoint.X >= sngMaxX Then
                    sngMaxX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X >= sngMaxX Then
                    sngMaxX = objLine.EndPoint.X
                End If
                If objLine.StartPoint.X <= sngMinX Then
                    sngMinX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X <= sngMinX Then
                    sngMinX = objLine.EndPoint.X
                End If

                arrStringLines.Add(objLine)
            Next
        Next

        If _CEngineRef.IsSignalLayer(pintLayerNum) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(pintLayerNum) Then
            eDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _CEngineRef.IsPlaneLayer(pintLayerNum) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(pintLayerNum) Then
            eDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        objGerberString = New CCouponGerberString(pstrText, intStringID, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, arrStringLines, CEngineRef.STYLE1_ImpedanceTextStrokeSize, pintLayerNum, eDrawMode)
        CEngineRef.AddGerberString_And_Lines(objGerberString)

        ' These are the same accumulating flags the arrow routine sets.
        If sngMinX <= 0.0F Then
            _blnImpTextOutOfCouponBoundary = True
        End If
        If sngMaxX >= psngStructureLeftExtent_X Then
            _blnImpText_PadCollision = True
        End If

        ' Right edge of the drawn text; 0 when the text is empty.
        Return sngMaxX
    End Function

    ''' <summary>
    ''' Mirrored counterpart for the bottom layer. It takes no layer parameter, always writes
    ''' positive text to the last entry of LayersList, and returns the largest X reached.
    ''' </summary>
    Public Function GenerateGerberStringLines_Reversed(ppntOriginPoint As PointF, pstrText As String, pintStructID As Integer, psngStructureLeftExtent_X As Single) As Single
        Dim sngMaxX As Single = 0.0F
        Dim sngMinX As Single = 100000.0F
        Dim intLastLayerNum As Integer = _CEngineRef.StackupRef.LayersList(_CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        ' Text on the bottom layer is mirrored
        pstrText = StringTools.CStringFunctions.Reverse(pstrText)

        Dim arrStringLines As New ArrayList
        Dim arrCharLines As New ArrayList
        Dim sngScale As Single = CEngineRef.STYLE1_ImpedanceTextSize / 25.0F
        Dim chrText() As Char = pstrText.ToCharArray()

        CEngineRef.CouponFont.Get_Gerber_String_Size(pstrText, CEngineRef.STYLE1_ImpedanceTextSize, CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing)

        Dim sngCharOffsetX As Single = 0.0F
        Dim intStringID As Integer = CEngineRef.GerberStringList.Count + 1

        Dim sngStartX, sngStartY, sngEndX, sngEndY, sngPosStartX, sngPosStartY, sngPosEndX, sngPosEndY As Single
        Dim objGerberString As CCouponGerberString
        Dim strChar As String

        For intCharIndex As Integer = 0 To chrText.Length - 1
            strChar = CStr(chrText(intCharIndex))
            arrCharLines.Clear()
            arrCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            sngCharOffsetX = (CEngineRef.STYLE1_ImpedanceTextSize + CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing) * intCharIndex

            For Each objLine As CGerberCharFontLine In arrCharLines
                ' Each glyph is flipped about font X = 12 by mapping x to 24 - x before scaling,
                ' so 4 becomes 20. Reversing the character order and flipping every glyph together
                ' give the mirror image of the whole string. CInt rounds the coordinates to whole
                ' font units, and the Point widens back to PointF on assignment.
                objLine.StartPoint = New Point(CInt(-objLine.StartPoint.X + 24.0F), CInt(objLine.StartPoint.Y))
                objLine.EndPoint = New Point(CInt(-objLine.EndPoint.X + 24.0F), CInt(objLine.EndPoint.Y))

                sngStartX = objLine.StartPoint.X * sngScale
                sngStartY = objLine.StartPoint.Y * sngScale
                sngEndX = objLine.EndPoint.X * sngScale
                sngEndY = objLine.EndPoint.Y * sngScale
                objLine.StartPoint = New PointF(sngStartX, sngStartY)
                objLine.EndPoint = New PointF(sngEndX, sngEndY)

                ' Translation and the fixed-pitch advance match the unmirrored routine, so the
                ' reversed string reads left to right in its flipped form.
                sngPosStartX = objLine.StartPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1_ImpedanceTextOffset.X) + sngCharOffsetX
                sngPosStartY = objLine.StartPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                sngPosEndX = objLine.EndPoint.X + (ppntOriginPoint.X + CEngineRef.STYLE1_ImpedanceTextOffset.X) + sngCharOffsetX
                sngPosEndY = objLine.EndPoint.Y + (ppntOriginPoint.Y + CEngineRef.STYLE1_ImpedanceTextOffset.Y)
                objLine.StartPoint = New PointF(sngPosStartX, sngPosStartY)
                objLine.EndPoint = New PointF(sngPosEndX, sngPosEndY)

                If objLine.StartPoint.X >= sngMaxX Then
                    sngMaxX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X >= sngMaxX Then
                    sngMaxX = objLine.EndPoint.X
                End If
                If objLine.StartPoint.X <= sngMinX Then
                    sngMinX = objLine.StartPoint.X
                End If
                If objLine.EndPoint.X <= sngMinX Then
                    sngMinX = objLine.EndPoint.X
                End If

                arrStringLines.Add(objLine)
            Next
        Next

        ' Stored on intLastLayerNum in POSITIVE mode regardless of that layer's type, and the
        ' stored text is the reversed string.
        objGerberString = New CCouponGerberString(pstrText, intStringID, pintStructID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT, arrStringLines, CEngineRef.STYLE1_ImpedanceTextStrokeSize, intLastLayerNum, MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE)
        CEngineRef.AddGerberString_And_Lines(objGerberString)

        If sngMinX <= 0.0F Then
            _blnImpTextOutOfCouponBoundary = True
        End If
        If sngMaxX >= psngStructureLeftExtent_X Then
            _blnImpText_PadCollision = True
        End If

        Return sngMaxX
    End Function

End Class
