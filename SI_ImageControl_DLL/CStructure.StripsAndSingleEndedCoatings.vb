Option Strict Off
Option Explicit On

Imports System.Drawing

Partial Public Class CStructure



    Private Sub CreateTraces_Broadside_Embedded(ByVal psngIndividualSubstrateWidth As Single)
        Dim sngDrawSurface_CentreX As Single
        Dim sngTraceBaseWidth As Single
        Dim sngTraceUpperWidth As Single
        Dim sngTraceHeight As Single
        Dim i As Integer
        Dim sngY1 As Single
        Dim sngY2 As Single
        Dim pntTracePoints(3) As PointF
        Dim pntLowerTracePoints(3) As PointF


        ' Width is an Integer and / returns a Double, so an odd width gives a centre on a half
        ' unit.
        sngDrawSurface_CentreX = _szeDrawSurface.Width / 2
        ' A 200-wide substrate gives a base of 30, and the upper face below is half that.
        sngTraceBaseWidth = psngIndividualSubstrateWidth * sngTRACEBASE_WIDTH_FACTOR
        sngTraceUpperWidth = sngTraceBaseWidth * 0.5
        sngTraceHeight = GetTrace_Ground_Strip_or_WaveGuide_Height()


        ''Trace 1
        i = TotalSubstrates - BroadsideSubstrates
        ' sngY1 and sngY2 are the top and bottom faces of substrate i. Trace 1 extends from the
        ' top face by +height and trace 2 from the bottom face by -height, so both lie in this one
        ' substrate with their narrow faces toward each other. They stay apart only while twice
        ' the trace height is less than the substrate height.
        sngY1 = _substrate(i).TopLeft.Y
        sngY2 = _substrate(i).TopLeft.Y + _substrate(i).SubstrateHeight
        ' This sets the count to two whatever it was before, since this layout always has exactly
        ' one trace on each face.
        TotalTraces = 2


        ' sngTraceShiftX moves trace 1 right and trace 2 left by 5 units, so their bases overlap by 10
        ' units about the centre. Example: centre 100 and substrate width 200 give base 30 and
        ' upper width 15. Trace 1's base runs from 75 to 105 and its narrow face from 82.5 to
        ' 97.5. Trace 2's base runs from 95 to 125 and its narrow face from 102.5 to 117.5.
        Dim sngTraceShiftX As Single
        sngTraceShiftX = 5
        ' Vertices go base-left, base-right, narrow-right, narrow-left. The coating and resin
        ' builders pick corners by these indices, so the order must not change. The narrow face
        ' sits a quarter of the base in from each end, so it is centred on the base.
        pntTracePoints(0).X = sngDrawSurface_CentreX - sngTraceBaseWidth + sngTraceShiftX
        pntTracePoints(0).Y = sngY1
        pntTracePoints(1).X = sngDrawSurface_CentreX + sngTraceShiftX
        pntTracePoints(1).Y = sngY1
        pntTracePoints(2).X = sngDrawSurface_CentreX - sngTraceBaseWidth / 4 + sngTraceShiftX
        pntTracePoints(2).Y = sngY1 + sngTraceHeight
        pntTracePoints(3).X = sngDrawSurface_CentreX - sngTraceBaseWidth / 4 - sngTraceUpperWidth + sngTraceShiftX
        pntTracePoints(3).Y = sngY1 + sngTraceHeight


        _trace(UBound(Me._trace)) = New CTrace(1, pntTracePoints, sngTraceHeight, sngTraceBaseWidth, sngTraceUpperWidth, WireFrame)


        ''Trace 2
        pntLowerTracePoints(0).X = sngDrawSurface_CentreX - sngTraceShiftX
        pntLowerTracePoints(0).Y = sngY2
        pntLowerTracePoints(1).X = sngDrawSurface_CentreX + sngTraceBaseWidth - sngTraceShiftX
        pntLowerTracePoints(1).Y = sngY2
        pntLowerTracePoints(2).X = sngDrawSurface_CentreX + sngTraceBaseWidth / 4 + sngTraceUpperWidth - sngTraceShiftX
        pntLowerTracePoints(2).Y = sngY2 - sngTraceHeight
        pntLowerTracePoints(3).X = sngDrawSurface_CentreX + sngTraceBaseWidth / 4 - sngTraceShiftX
        pntLowerTracePoints(3).Y = sngY2 - sngTraceHeight


        ReDim Preserve Me._trace(UBound(_trace) + 1)
        _trace(UBound(Me._trace)) = New CTrace(2, pntLowerTracePoints, sngTraceHeight, sngTraceBaseWidth, sngTraceUpperWidth, WireFrame)
    End Sub


    Private Sub CreateGroundStrips(ByVal ppntDrawSurfaceCentre As PointF, ByVal psngIndividualSubstrateWidth As Single)
        'Get the dimensions of the ground strip to be created
        Dim sngGroundWaveguideBaseWidth As Single = psngIndividualSubstrateWidth * 0.14
        ' sngGroundWaveguideHeight is a width difference, not a height: base minus upper, a
        ' quarter of the base. The narrow corners are pulled in by half of it on each side, so the
        ' narrow face equals the upper width. Example: substrate width 200 gives base 28, upper
        ' 21, difference 7 and inset 5.25.
        Dim sngGroundWaveguideUpperWidth As Single = sngGroundWaveguideBaseWidth * 0.75
        Dim sngGroundWaveguideHeight As Single = sngGroundWaveguideBaseWidth - sngGroundWaveguideUpperWidth
        Dim sngGroundStripHeight As Single = GetTrace_Ground_Strip_or_WaveGuide_Height()
        Dim i As Integer
        ' i is still 0 here, so this reads the first substrate. Every branch below reassigns both
        ' i and sngY1 before they are used.
        Dim sngY1 As Single = _substrate(i).TopLeft.Y
        Dim sngXInset As Single = sngGroundWaveguideUpperWidth / 4


        'Get the index of the substrate onto which the ground strip is to be drawn
        'If the structure is normal (i.e. substrate(1) at the bottom) then the ground strip is located on top of the substrate
        'If the structure is inverted (i.e. substrate(1) at the top) then the ground strip is located under the substrate
        Dim pntGroundStripPoints(3) As PointF
        Dim pntLowerGroundStripPoints(3) As PointF


        'Add two waveguides to the array
        If StructureIsInverted Then
            ' TotalSubstrates - (TotalSubstrates - SubstratesBelow) reduces to SubstratesBelow.
            ' For surface and coated types the strips start on the bottom face of substrate
            ' SubstratesBelow - 1 with a positive height, so SubstratesBelow must be at least 1
            ' here. Other inverted types start on the top face of substrate SubstratesBelow. The
            ' non-inverted path uses the top face of substrate TotalSubstrates - SubstratesBelow
            ' with the height negated, and the signed height is stored with each strip.
            If StructureType = MConstants.eStructureType.SURFACE Or StructureType = MConstants.eStructureType.COATED Or StructureType = MConstants.eStructureType.DUAL_COATED Then
                i = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                i -= 1
                sngY1 = _substrate(i).TopLeft.Y + _substrate(i).SubstrateHeight
            Else
                i = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                sngY1 = _substrate(i).TopLeft.Y
            End If
        Else
            i = TotalSubstrates - SubstratesBelow
            sngY1 = _substrate(i).TopLeft.Y
            sngGroundStripHeight = -sngGroundStripHeight
        End If
        '---------------------------------------------------------------------------------------------------------------
        'New Ground Strip/WaveGuide points, inset into the substrate by 1/4 of the Upper (narrow) width of the trace
        'These ground strips are the back to back ones
        pntGroundStripPoints(0).X = _substrate(i).TopLeft.X + sngXInset
        pntGroundStripPoints(0).Y = sngY1
        pntGroundStripPoints(1).X = _substrate(i).TopLeft.X + sngGroundWaveguideBaseWidth + sngXInset
        pntGroundStripPoints(1).Y = sngY1
        pntGroundStripPoints(2).X = _substrate(i).TopLeft.X + sngGroundWaveguideBaseWidth - sngGroundWaveguideHeight / 2 + sngXInset
        pntGroundStripPoints(2).Y = sngY1 + sngGroundStripHeight
        pntGroundStripPoints(3).X = _substrate(i).TopLeft.X + sngGroundWaveguideHeight / 2 + sngXInset
        pntGroundStripPoints(3).Y = sngY1 + sngGroundStripHeight


        _groundStripWaveguide(UBound(_groundStripWaveguide)) = New CGroundStripWaveguide(0, pntGroundStripPoints, sngGroundStripHeight, sngGroundWaveguideBaseWidth, sngGroundWaveguideUpperWidth, WireFrame)


        ReDim Preserve Me._groundStripWaveguide(UBound(_groundStripWaveguide) + 1)


        'Lower waveguide (front to back.pntGroundStripPoints...)
        pntLowerGroundStripPoints(0).X = _substrate(i).TopLeft.X + psngIndividualSubstrateWidth - sngGroundWaveguideBaseWidth - sngXInset
        pntLowerGroundStripPoints(0).Y = sngY1
        pntLowerGroundStripPoints(1).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth - sngXInset
        pntLowerGroundStripPoints(1).Y = sngY1
        pntLowerGroundStripPoints(2).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth - sngGroundWaveguideHeight / 2 - sngXInset
        pntLowerGroundStripPoints(2).Y = sngY1 + sngGroundStripHeight
        pntLowerGroundStripPoints(3).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth - sngGroundWaveguideBaseWidth + sngGroundWaveguideHeight / 2 - sngXInset
        pntLowerGroundStripPoints(3).Y = sngY1 + sngGroundStripHeight

        _groundStripWaveguide(UBound(_groundStripWaveguide)) = New CGroundStripWaveguide(0, pntLowerGroundStripPoints, sngGroundStripHeight, sngGroundWaveguideBaseWidth, sngGroundWaveguideUpperWidth, WireFrame)
    End Sub


    Private Sub CreateWaveguideStrips(ByVal ppntDrawSurfaceCentre As PointF, ByVal psngIndividualSubstrateWidth As Single)
        Dim sngWaveguideBaseWidth As Single
        Dim sngWaveguideUpperWidth As Single
        Dim sngWaveguideHeight As Single

        Dim sngGroundStripHeight As Single = GetTrace_Ground_Strip_or_WaveGuide_Height()

        ' These starting values are replaced in every branch below.
        Dim i As Integer = TotalSubstrates - SubstratesBelow
        Dim sngY1 As Single = _substrate(i).TopLeft.Y

        Dim pntWaveguidePoints(3) As PointF
        Dim pntLowerWaveguidePoints(3) As PointF


        'Get the dimensions of the ground strip to be created
        sngWaveguideBaseWidth = psngIndividualSubstrateWidth / 4 * 0.55
        sngWaveguideUpperWidth = sngWaveguideBaseWidth * 0.75
        sngWaveguideHeight = sngWaveguideBaseWidth - sngWaveguideUpperWidth


        'Get the index of the substrate onto which the ground strip is to be drawn
        'If the structure is normal (i.e. substrate(1) at the bottom) then the ground strip is located on top of the substrate
        'If the structure is inverted (i.e. substrate(1) at the top) then the ground strip is located under the substrate
        If StructureIsInverted Then
            ' Same substrate and sign choice as in CreateGroundStrips, so waveguides and ground
            ' strips land on the same face.
            If StructureType = MConstants.eStructureType.SURFACE Or StructureType = MConstants.eStructureType.COATED Or StructureType = MConstants.eStructureType.DUAL_COATED Then
                i = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                i -= 1
                sngY1 = _substrate(i).TopLeft.Y + _substrate(i).SubstrateHeight
            Else
                i = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                sngY1 = _substrate(i).TopLeft.Y
            End If
        Else
            i = TotalSubstrates - SubstratesBelow
            sngY1 = _substrate(i).TopLeft.Y
            sngGroundStripHeight = -sngGroundStripHeight
        End If
        '---------------------------------------------------------------------------------------------------------------


        'New Waveguide Strip points (Base to top)
        pntWaveguidePoints(0).X = _substrate(i).TopLeft.X
        ' Points 0 and 3 share the substrate's left X, so this strip's outer side is vertical and
        ' flush with the edge, with no inset as the ground strips have. Only the inner side
        ' slopes, by half the width difference.
        pntWaveguidePoints(0).Y = sngY1
        pntWaveguidePoints(1).X = _substrate(i).TopLeft.X + sngWaveguideBaseWidth
        pntWaveguidePoints(1).Y = sngY1
        pntWaveguidePoints(2).X = _substrate(i).TopLeft.X + sngWaveguideBaseWidth - sngWaveguideHeight / 2
        pntWaveguidePoints(2).Y = sngY1 + sngGroundStripHeight
        pntWaveguidePoints(3).X = _substrate(i).TopLeft.X
        pntWaveguidePoints(3).Y = sngY1 + sngGroundStripHeight


        _groundStripWaveguide(UBound(_groundStripWaveguide)) = New CGroundStripWaveguide(1, pntWaveguidePoints, sngGroundStripHeight, sngWaveguideBaseWidth, sngWaveguideUpperWidth, WireFrame)


        ReDim Preserve Me._groundStripWaveguide(UBound(_groundStripWaveguide) + 1)
        'Lower waveguide
        pntLowerWaveguidePoints(0).X = _substrate(i).TopLeft.X + psngIndividualSubstrateWidth - sngWaveguideBaseWidth
        ' The right strip mirrors the left one: points 1 and 2 lie on the right edge and only
        ' point 3 slopes inward.
        pntLowerWaveguidePoints(0).Y = sngY1
        pntLowerWaveguidePoints(1).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth
        pntLowerWaveguidePoints(1).Y = sngY1
        pntLowerWaveguidePoints(2).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth
        pntLowerWaveguidePoints(2).Y = sngY1 + sngGroundStripHeight
        pntLowerWaveguidePoints(3).X = _substrate(LBound(_substrate)).TopLeft.X + psngIndividualSubstrateWidth - sngWaveguideBaseWidth + sngWaveguideHeight / 2
        pntLowerWaveguidePoints(3).Y = sngY1 + sngGroundStripHeight

        _groundStripWaveguide(UBound(_groundStripWaveguide)) = New CGroundStripWaveguide(1, pntLowerWaveguidePoints, sngGroundStripHeight, sngWaveguideBaseWidth, sngWaveguideUpperWidth, WireFrame)
    End Sub


    Private Function GetTrace_Ground_Strip_or_WaveGuide_Height() As Single
        ' The height depends only on the drawing surface width: Width × 0.8 / 4 × 0.6 × 0.2 =
        ' Width × 0.024, so a 500-unit surface gives 12. Traces, ground strips and waveguides all
        ' take their height from here. The Double product is narrowed to Single on return.
        Return _szeDrawSurface.Width * sngTOTALSUBSTRATE_WIDTH_FACTOR / 4 * 0.6 * 0.2
    End Function


    Private Sub CreateResinPuddling()
        Dim pntPoints(3) As PointF

        ' This is the quadrilateral between the first and last trace: base-right of the first,
        ' base-left of the last, then the last trace's narrow-left and the first trace's
        ' narrow-right. The traces must be built first. With a single trace, all four corners come
        ' from it.
        pntPoints(0) = _trace(LBound(_trace)).Vertices(1) ' Upper Upper left trace point
        pntPoints(1) = _trace(UBound(_trace)).Vertices(0) ' Lower Lower left trace point

        pntPoints(2) = _trace(UBound(_trace)).Vertices(3) ' lower Lower Right trace point
        pntPoints(3) = _trace(LBound(_trace)).Vertices(2)


        ResinPuddling = New CResinPuddling(pntPoints, WireFrame)
    End Sub


    Private Function CalculateTraceCoatingOffsets(ByVal psngCoatingHeight As Single) As PointF
        ' Side B is the horizontal run of one sloped side, (lower - upper) / 2. With base 30 and
        ' upper 15 that is 7.5, against a height of 12. Angles are handled in degrees, hence the
        ' 180s below.
        Dim sngTraceHeight As Single = Math.Abs(_trace(LBound(_trace)).TraceHeight)
        Dim sngTraceUpperWidth As Single = _trace(LBound(_trace)).UpperWidth
        Dim sngTraceLowerWidth As Single = (_trace(LBound(_trace)).LowerWidth - sngTraceUpperWidth) / 2


        Dim sngSideA As Single = sngTraceHeight
        Dim sngSideB As Single = sngTraceLowerWidth


        Dim oTrig As New CTrig2
        oTrig.Calc_Triangle_With_a_And_b_Sides(sngSideA, sngSideB)
        Dim sngAngleA As Single = oTrig.Get_Angle_A
        ' This is half the supplement of angle A: an angle A of 60 gives 60.
        Dim sngTrianglePHalfTriangleAngleA As Single = (180 - sngAngleA) / 2
        Dim sngTrianglePHalfSideA As Single = psngCoatingHeight


        'Trapezoid Upper angles...
        'Get the triangle dimensions for the coatings height based on
        '   Angle A of the triangle and a Side A length equal to the coating height
        Dim oTrigPHalf As New CTrig2
        oTrigPHalf.Calc_Triangle_With_AngleA_OppSideA(sngTrianglePHalfTriangleAngleA, sngTrianglePHalfSideA)
        Dim sngTrianglePHalfSideB As Single = oTrigPHalf.Get_SideB


        'LowerAngleB = 180 - AngleB (Trapezoid) - Angle Between the input Coating height between traces and the outer edge line of the substrate
        Dim sngAngleBetweenTraceSide_CoatingHeight_And_SubstrateOuterEdgeLine As Single
        sngAngleBetweenTraceSide_CoatingHeight_And_SubstrateOuterEdgeLine = (180 - sngTrianglePHalfTriangleAngleA)

        'Get the perpendicular coating length at the outer edge of the substrate based on
        'LowerAngleB of the triangle and a Side A length equal to the coating height
        Dim sngTrianglePHalf2TriangleAngleB As Single
        Dim sngTrianglePHalf2SideA As Single
        Dim oTrigPHalf2 As CTrig2
        sngTrianglePHalf2TriangleAngleB = 180 - oTrig.Get_Angle_B - sngAngleBetweenTraceSide_CoatingHeight_And_SubstrateOuterEdgeLine
        sngTrianglePHalf2SideA = psngCoatingHeight
        oTrigPHalf2 = New CTrig2
        oTrigPHalf2.Calc_Triangle_With_AngleB_AdjSideA(sngTrianglePHalf2TriangleAngleB, sngTrianglePHalf2SideA)
        Dim sngTrianglePHalf2SideB As Single = oTrigPHalf2.Get_SideB


        ' X is the sideways shift used where the coating meets the trace base corners, and Y the
        ' shift at the narrow corners. Both come from the first trace only, so every trace is
        ' assumed to share its shape.
        Return New PointF(sngTrianglePHalfSideB, sngTrianglePHalf2SideB)
    End Function


    ''' <summary>
    ''' Same construction as CalculateTraceCoatingOffsets, but with the first strip's widths. Strips
    ''' of one pair are built with equal widths, so one result serves both.
    ''' </summary>
    Private Function CalculateGroudStripCoatingOffsets(ByVal psngCoatingHeight As Single) As PointF
        ' Side A is the trace height rather than the strip's own. Both come from
        ' GetTrace_Ground_Strip_or_WaveGuide_Height, so they match for strips built by
        ' CreateGroundStrips or CreateWaveguideStrips. Math.Abs drops the sign given to heights on
        ' non-inverted structures.
        Dim sngTraceHeight As Single = Math.Abs(_trace(LBound(_trace)).TraceHeight)

        Dim sngGroundStripUpperWidth As Single = _groundStripWaveguide(LBound(_groundStripWaveguide)).UpperWidth
        Dim sngGroundStripLowerWidth As Single = (_groundStripWaveguide(LBound(_groundStripWaveguide)).LowerWidth - sngGroundStripUpperWidth) / 2


        'Get the trace height and lower width as this determines the perpendicular height at the coating front to back
        Dim sngSideA As Single = sngTraceHeight
        Dim sngSideB As Single = sngGroundStripLowerWidth


        'Get the triangle dimensions for the trace height and coating length
        '   Side A = Trace Height
        '   Side B = Passed in coating longitudinal length
        '   Angle A = ?, calculated below for coating
        '   Angle B = ?, calculated below for coating
        Dim oTrig As New CTrig2
        oTrig.Calc_Triangle_With_a_And_b_Sides(sngSideA, sngSideB)
        Dim sngAngleA As Single = oTrig.Get_Angle_A
        Dim sngTrianglePHalfTriangleAngleA As Single = (180 - sngAngleA) / 2


        'Get the triangle dimensions for the coatings height based on
        '   Angle A of the triangle and a Side A length equal to the coating height
        Dim sngTrianglePHalfSideA As Single = psngCoatingHeight
        Dim oTrigPHalf As New CTrig2
        oTrigPHalf.Calc_Triangle_With_AngleA_OppSideA(sngTrianglePHalfTriangleAngleA, sngTrianglePHalfSideA)
        Dim sngTrianglePHalfSideB As Single = oTrigPHalf.Get_SideB


        'LowerAngleB = 180 - AngleB (Trapezoid) - Angle Between the input Coating height between traces and the outer edge line of the substrate
        Dim sngAngleBetweenTraceSide_CoatingHeight_And_SubstrateOuterEdgeLine As Single = (180 - sngTrianglePHalfTriangleAngleA)


        'Get the Side A of the triangle based on the LowerAngleB of the triangle and a Side B length equal to the coating height
        Dim sngTrianglePHalf2TriangleAngleB As Single = 180 - oTrig.Get_Angle_B - sngAngleBetweenTraceSide_CoatingHeight_And_SubstrateOuterEdgeLine
        Dim sngTrianglePHalf2SideA As Single = psngCoatingHeight
        Dim oTrigPHalf2 As New CTrig2
        oTrigPHalf2.Calc_Triangle_With_AngleB_AdjSideA(sngTrianglePHalf2TriangleAngleB, sngTrianglePHalf2SideA)
        Dim sngTrianglePHalf2SideB As Single = oTrigPHalf2.Get_SideB


        'Return the Coating length and width to be used when drawing a coating
        Return New PointF(sngTrianglePHalfSideB, sngTrianglePHalf2SideB)
    End Function


    '------------------------------------------------------------------------------------------------------------------------------
    Private Sub Create_Single_Coating_SingleEnded()
        Dim sngCoatingHeight As Single
        Dim sngSubstrateWidth As Single
        Dim sngCoatingUpperWidth As Single
        Dim sngCoatingLowerWidth As Single
        Dim ppntSubstrateOffset As PointF
        Dim pntPointsForCoating(7) As PointF

        ''Add a coating To the first substrate
        sngSubstrateWidth = _substrate(LBound(_substrate)).SubstrateWidth
        ' The coating thickness is 0.8 of the first trace's height, so a trace height of 12 gives
        ' 9.6.
        sngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR

        Dim pntCoatingOffsets As PointF = CalculateTraceCoatingOffsets(sngCoatingHeight)
        sngCoatingUpperWidth = pntCoatingOffsets.X
        sngCoatingLowerWidth = pntCoatingOffsets.Y

        If StructureIsInverted Then
            ' The inverted start is the bottom face of the second-to-last substrate, so this path
            ' needs at least two substrates, and the coating grows in +Y from that face. The
            ' non-inverted start is the first substrate's top-left, with the height negated so the
            ' coating grows in -Y.
            ppntSubstrateOffset = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _
                                             _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            ppntSubstrateOffset = _substrate(LBound(_substrate)).TopLeft
            sngCoatingHeight = -sngCoatingHeight
        End If

        ' The eight points trace the outline in order. They run along the substrate face, out to
        ' the right end, back across at coating height to the trace's base-right corner, around
        ' its narrow face, out past base-left and back to the left end. Vertices 2 and 3 share a
        ' Y, so both narrow-face points use Vertices(2).Y. Reordering the points breaks the
        ' polygon.
        pntPointsForCoating(0) = ppntSubstrateOffset
        pntPointsForCoating(1).X = ppntSubstrateOffset.X + sngSubstrateWidth
        pntPointsForCoating(1).Y = ppntSubstrateOffset.Y
        pntPointsForCoating(2).X = ppntSubstrateOffset.X + sngSubstrateWidth
        pntPointsForCoating(2).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        pntPointsForCoating(3).X = _trace(LBound(_trace)).Vertices(1).X + sngCoatingUpperWidth
        pntPointsForCoating(3).Y = ppntSubstrateOffset.Y + sngCoatingHeight
        pntPointsForCoating(4).X = _trace(LBound(_trace)).Vertices(2).X + sngCoatingLowerWidth
        pntPointsForCoating(4).Y = _trace(LBound(_trace)).Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(5).X = _trace(LBound(_trace)).Vertices(3).X - sngCoatingLowerWidth
        pntPointsForCoating(5).Y = _trace(LBound(_trace)).Vertices(2).Y + sngCoatingHeight

        pntPointsForCoating(6).X = _trace(LBound(_trace)).Vertices(0).X - sngCoatingUpperWidth
        pntPointsForCoating(6).Y = ppntSubstrateOffset.Y + sngCoatingHeight
        pntPointsForCoating(7).X = ppntSubstrateOffset.X
        pntPointsForCoating(7).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        _coating1 = New CCoating(pntPointsForCoating, sngCoatingHeight, WireFrame, False)
    End Sub


    Private Sub Create_Dual_Coating_SingleEnded()
        Dim sngCoatingHeight As Single
        Dim sngBaseSubstrateWidth As Single
        Dim sngCoatingUpperWidth As Single
        Dim sngCoatingLowerWidth As Single
        Dim ppntSubstrateOffset As PointF
        Dim pntPointsForCoating(7) As PointF

        ''Add a coating To the first substrate
        sngBaseSubstrateWidth = _substrate(LBound(_substrate)).SubstrateWidth
        sngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR


        Dim pntCoatingOffsets As PointF = CalculateTraceCoatingOffsets(sngCoatingHeight)
        sngCoatingUpperWidth = pntCoatingOffsets.X
        sngCoatingLowerWidth = pntCoatingOffsets.Y


        'Set the coating for inverted structures
        If StructureIsInverted Then
            ppntSubstrateOffset = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _
                                             _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)

            'Set the coating for non-inverted structures
        Else
            ppntSubstrateOffset = _substrate(LBound(_substrate)).TopLeft
            sngCoatingHeight = -sngCoatingHeight
        End If


        'Add the coating points for the first coating (Top coating)
        pntPointsForCoating(0) = ppntSubstrateOffset
        pntPointsForCoating(1).X = ppntSubstrateOffset.X + sngBaseSubstrateWidth
        pntPointsForCoating(1).Y = ppntSubstrateOffset.Y
        pntPointsForCoating(2).X = ppntSubstrateOffset.X + sngBaseSubstrateWidth
        pntPointsForCoating(2).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        pntPointsForCoating(3).X = _trace(LBound(_trace)).Vertices(1).X + sngCoatingUpperWidth
        pntPointsForCoating(3).Y = ppntSubstrateOffset.Y + sngCoatingHeight
        pntPointsForCoating(4).X = _trace(LBound(_trace)).Vertices(2).X + sngCoatingLowerWidth
        pntPointsForCoating(4).Y = _trace(LBound(_trace)).Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(5).X = _trace(LBound(_trace)).Vertices(3).X - sngCoatingLowerWidth
        pntPointsForCoating(5).Y = _trace(LBound(_trace)).Vertices(2).Y + sngCoatingHeight

        pntPointsForCoating(6).X = _trace(LBound(_trace)).Vertices(0).X - sngCoatingUpperWidth
        pntPointsForCoating(6).Y = ppntSubstrateOffset.Y + sngCoatingHeight
        pntPointsForCoating(7).X = ppntSubstrateOffset.X
        pntPointsForCoating(7).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        'Create and add the first coating (Top coating)
        _coating1 = New CCoating(pntPointsForCoating, sngCoatingHeight, WireFrame, False)


        'Add the coating points for the second coating (Bottom coating)
        ppntSubstrateOffset = pntPointsForCoating(7)
        ' The second coating starts from the first coating's outer left corner. Every point moves
        ' one more thickness outward with the same X shifts, so the two layers are equally thick.
        ' The final True flag is the only other difference in how it is constructed.
        Dim pntPointsForCoating2(7) As PointF


        'Add the coating points for the second coating (Bottom coating)
        pntPointsForCoating2(0) = ppntSubstrateOffset
        pntPointsForCoating2(1).X = ppntSubstrateOffset.X + sngBaseSubstrateWidth
        pntPointsForCoating2(1).Y = ppntSubstrateOffset.Y
        pntPointsForCoating2(2).X = ppntSubstrateOffset.X + sngBaseSubstrateWidth
        pntPointsForCoating2(2).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        pntPointsForCoating2(3).X = pntPointsForCoating(3).X + sngCoatingUpperWidth
        pntPointsForCoating2(3).Y = pntPointsForCoating(3).Y + sngCoatingHeight
        pntPointsForCoating2(4).X = pntPointsForCoating(4).X + sngCoatingLowerWidth
        pntPointsForCoating2(4).Y = pntPointsForCoating(4).Y + sngCoatingHeight
        pntPointsForCoating2(5).X = pntPointsForCoating(5).X - sngCoatingLowerWidth
        pntPointsForCoating2(5).Y = pntPointsForCoating(5).Y + sngCoatingHeight

        pntPointsForCoating2(6).X = pntPointsForCoating(6).X - sngCoatingUpperWidth
        pntPointsForCoating2(6).Y = pntPointsForCoating(6).Y + sngCoatingHeight
        pntPointsForCoating2(7).X = ppntSubstrateOffset.X
        pntPointsForCoating2(7).Y = ppntSubstrateOffset.Y + sngCoatingHeight

        'Create and add the second coating (Bottom coating)
        _coating2 = New CCoating(pntPointsForCoating2, sngCoatingHeight, WireFrame, True)


    End Sub


    Private Sub Create_Single_Coating_SingleEndedCoplanarStrips()
        ' Here "Lower" and "Upper" mean the first and last array entries, not positions.
        ' CreateGroundStrips stores the left strip first, so ogwUpperWaveguide is the right strip,
        ' and it is outlined first because the points run right to left.
        Dim ogwLowerWaveguide As CGroundStripWaveguide = _groundStripWaveguide(LBound(_groundStripWaveguide))
        Dim ogwUpperWaveguide As CGroundStripWaveguide = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim otrTrace As CTrace = _trace(LBound(_trace))

        Dim sngCoatingHeight As Single
        Dim sngSubstrateWidth As Single
        Dim sngCoatingWidthOffset As Single

        'Get the base substrate Width/Height
        sngSubstrateWidth = _substrate(LBound(_substrate)).SubstrateWidth
        sngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR
        ' The coating overhangs the substrate's left edge by 10% of its width but ends exactly at
        ' the right edge, because point 1 adds the same 10% back. Example: left edge 50 and width
        ' 200 give X from 30 to 250.
        sngCoatingWidthOffset = 0.1


        'Get the Trace Triangle dimensions based on the Coating Height and add the Coating Height above each trace
        Dim pntCoatingOffsets As PointF = CalculateTraceCoatingOffsets(sngCoatingHeight)
        Dim sngCoatingUpperWidth As Single = pntCoatingOffsets.X
        Dim sngCoatingLowerWidth As Single = pntCoatingOffsets.Y


        'Get the Ground Strip Triangle dimensions based on the Coating Height and add the Coating Height above each ground strip
        Dim pntGroundWaveguideCoatingOffsets As PointF = CalculateGroudStripCoatingOffsets(sngCoatingHeight)
        Dim sngWaveguideCurrentCoatingUpperWidth As Single = pntGroundWaveguideCoatingOffsets.X
        Dim sngWaveguideCurrentCoatingLowerWidth As Single = pntGroundWaveguideCoatingOffsets.Y


        'Create the coating points
        Dim pntPointsForCoating(15) As PointF
        Dim pntCoatingBondPadOffset As PointF
        If StructureIsInverted Then
            pntCoatingBondPadOffset.X = _substrate(UBound(_substrate) - 1).TopLeft.X - sngSubstrateWidth * sngCoatingWidthOffset
            pntCoatingBondPadOffset.Y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
        Else
            pntCoatingBondPadOffset.X = _substrate(LBound(_substrate)).TopLeft.X - sngSubstrateWidth * sngCoatingWidthOffset
            pntCoatingBondPadOffset.Y = _substrate(LBound(_substrate)).TopLeft.Y
            sngCoatingHeight = -sngCoatingHeight
        End If


        ' The sixteen points run right to left: substrate face, right strip, centre trace, left
        ' strip, then back to the overhang. Each shape contributes base-right, narrow-right,
        ' narrow-left and base-left in that order.
        pntPointsForCoating(0) = pntCoatingBondPadOffset
        pntPointsForCoating(1).X = pntCoatingBondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntPointsForCoating(1).Y = pntCoatingBondPadOffset.Y
        pntPointsForCoating(2).X = pntCoatingBondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntPointsForCoating(2).Y = pntCoatingBondPadOffset.Y + sngCoatingHeight


        'Add the Bottom back-to-back lower ground strip coating points
        pntPointsForCoating(3).X = ogwUpperWaveguide.Vertices(1).X + sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(3).Y = ogwUpperWaveguide.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(4).X = ogwUpperWaveguide.Vertices(2).X + sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(4).Y = ogwUpperWaveguide.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(5).X = ogwUpperWaveguide.Vertices(3).X - sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(5).Y = ogwUpperWaveguide.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(6).X = ogwUpperWaveguide.Vertices(0).X - sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(6).Y = ogwUpperWaveguide.Vertices(0).Y + sngCoatingHeight


        'Add the Centre trace coating points
        pntPointsForCoating(7).X = otrTrace.Vertices(1).X + sngCoatingUpperWidth
        pntPointsForCoating(7).Y = otrTrace.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(8).X = otrTrace.Vertices(2).X + sngCoatingLowerWidth
        pntPointsForCoating(8).Y = otrTrace.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(9).X = otrTrace.Vertices(3).X - sngCoatingLowerWidth
        pntPointsForCoating(9).Y = otrTrace.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(10).X = otrTrace.Vertices(0).X - sngCoatingUpperWidth
        pntPointsForCoating(10).Y = otrTrace.Vertices(0).Y + sngCoatingHeight


        'Add the Top back-to-back upper ground strip  coating points
        pntPointsForCoating(11).X = ogwLowerWaveguide.Vertices(1).X + sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(11).Y = ogwLowerWaveguide.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(12).X = ogwLowerWaveguide.Vertices(2).X + sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(12).Y = ogwLowerWaveguide.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(13).X = ogwLowerWaveguide.Vertices(3).X - sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(13).Y = ogwLowerWaveguide.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(14).X = ogwLowerWaveguide.Vertices(0).X - sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(14).Y = ogwLowerWaveguide.Vertices(0).Y + sngCoatingHeight


        'Add the Final coating points
        pntPointsForCoating(15).X = pntCoatingBondPadOffset.X
        pntPointsForCoating(15).Y = pntCoatingBondPadOffset.Y + sngCoatingHeight

        'Create and add the new coating
        _coating1 = New CCoating(pntPointsForCoating, sngCoatingHeight, WireFrame, False)
    End Sub


    Private Sub Create_Dual_Coating_SingleEndedCoplanarStrips()
        Dim ogwLowerWaveguide As CGroundStripWaveguide = _groundStripWaveguide(LBound(_groundStripWaveguide))
        Dim ogwUpperWaveguide As CGroundStripWaveguide = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim otrTrace As CTrace = _trace(LBound(_trace))

        Dim sngCoatingHeight As Single
        Dim sngSubstrateWidth As Single
        Dim sngCoatingWidthOffset As Single

        'Get the base substrate Width/Height
        sngSubstrateWidth = _substrate(LBound(_substrate)).SubstrateWidth
        sngCoatingWidthOffset = 0.1
        sngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR


        'Get the Trace Triangle dimensions based on the Coating Height and add the Coating Height above each trace
        Dim pntCoatingOffsets As PointF = CalculateTraceCoatingOffsets(sngCoatingHeight)
        Dim sngCoatingUpperWidth As Single = pntCoatingOffsets.X
        Dim sngCoatingLowerWidth As Single = pntCoatingOffsets.Y


        'Get the Ground Strip Triangle dimensions based on the Coating Height and add the Coating Height above each ground strip
        Dim pntGroundWaveguideCoatingOffsets As PointF = CalculateGroudStripCoatingOffsets(sngCoatingHeight)
        Dim sngWaveguideCurrentCoatingUpperWidth As Single = pntGroundWaveguideCoatingOffsets.X
        Dim sngWaveguideCurrentCoatingLowerWidth As Single = pntGroundWaveguideCoatingOffsets.Y


        'Create the coating points
        Dim pntPointsForCoating(15) As PointF
        Dim pntCoatingBondPadOffset As PointF


        'Get the offset Xcoord and start height for either the Inverted or not
        If StructureIsInverted Then
            pntCoatingBondPadOffset.X = _substrate(UBound(_substrate) - 1).TopLeft.X - sngSubstrateWidth * sngCoatingWidthOffset
            pntCoatingBondPadOffset.Y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
        Else
            pntCoatingBondPadOffset.X = _substrate(LBound(_substrate)).TopLeft.X - sngSubstrateWidth * sngCoatingWidthOffset
            pntCoatingBondPadOffset.Y = _substrate(LBound(_substrate)).TopLeft.Y
            sngCoatingHeight = -sngCoatingHeight
        End If


        'Add the first coating bond pad offset points
        pntPointsForCoating(0) = pntCoatingBondPadOffset
        pntPointsForCoating(1).X = pntCoatingBondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntPointsForCoating(1).Y = pntCoatingBondPadOffset.Y
        pntPointsForCoating(2).X = pntCoatingBondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntPointsForCoating(2).Y = pntCoatingBondPadOffset.Y + sngCoatingHeight


        'Add the Bottom back-to-back lower ground strip coating points
        pntPointsForCoating(3).X = ogwUpperWaveguide.Vertices(1).X + sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(3).Y = ogwUpperWaveguide.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(4).X = ogwUpperWaveguide.Vertices(2).X + sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(4).Y = ogwUpperWaveguide.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(5).X = ogwUpperWaveguide.Vertices(3).X - sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(5).Y = ogwUpperWaveguide.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(6).X = ogwUpperWaveguide.Vertices(0).X - sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(6).Y = ogwUpperWaveguide.Vertices(0).Y + sngCoatingHeight


        'Add the Centre trace coating points
        pntPointsForCoating(7).X = otrTrace.Vertices(1).X + sngCoatingUpperWidth
        pntPointsForCoating(7).Y = otrTrace.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(8).X = otrTrace.Vertices(2).X + sngCoatingLowerWidth
        pntPointsForCoating(8).Y = otrTrace.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(9).X = otrTrace.Vertices(3).X - sngCoatingLowerWidth
        pntPointsForCoating(9).Y = otrTrace.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(10).X = otrTrace.Vertices(0).X - sngCoatingUpperWidth
        pntPointsForCoating(10).Y = otrTrace.Vertices(0).Y + sngCoatingHeight


        'Add the Top back-to-back upper ground strip  coating points
        pntPointsForCoating(11).X = ogwLowerWaveguide.Vertices(1).X + sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(11).Y = ogwLowerWaveguide.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(12).X = ogwLowerWaveguide.Vertices(2).X + sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(12).Y = ogwLowerWaveguide.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(13).X = ogwLowerWaveguide.Vertices(3).X - sngWaveguideCurrentCoatingLowerWidth
        pntPointsForCoating(13).Y = ogwLowerWaveguide.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(14).X = ogwLowerWaveguide.Vertices(0).X - sngWaveguideCurrentCoatingUpperWidth
        pntPointsForCoating(14).Y = ogwLowerWaveguide.Vertices(0).Y + sngCoatingHeight


        'Add the Final coating points
        pntPointsForCoating(15).X = pntCoatingBondPadOffset.X
        pntPointsForCoating(15).Y = pntCoatingBondPadOffset.Y + sngCoatingHeight


        'Create and add the new coating
        _coating1 = New CCoating(pntPointsForCoating, sngCoatingHeight, WireFrame, False)


        'Add the coating points for the second coating (Bottom coating)
        Dim pntCoatingPointsForCoating2(15) As PointF
        Dim pntCoating2BondPadOffset As PointF


        'Add the second coating bond pad offset points
        pntCoating2BondPadOffset = pntPointsForCoating(15)


        'Add the prepared second coating points
        pntCoatingPointsForCoating2(0) = pntCoating2BondPadOffset
        ' The second layer starts at the first layer's outer left corner, so it keeps the same 10%
        ' overhang. Each outline point moves one more thickness and one more X shift outward.
        pntCoatingPointsForCoating2(1).X = pntCoating2BondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntCoatingPointsForCoating2(1).Y = pntCoating2BondPadOffset.Y
        pntCoatingPointsForCoating2(2).X = pntCoating2BondPadOffset.X + sngSubstrateWidth + sngSubstrateWidth * sngCoatingWidthOffset
        pntCoatingPointsForCoating2(2).Y = pntCoating2BondPadOffset.Y + sngCoatingHeight

        'Add the Upper back-to-back upper ground strip coating points
        pntCoatingPointsForCoating2(3).X = pntPointsForCoating(3).X + sngWaveguideCurrentCoatingUpperWidth
        pntCoatingPointsForCoating2(3).Y = pntPointsForCoating(3).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(4).X = pntPointsForCoating(4).X + sngWaveguideCurrentCoatingLowerWidth
        pntCoatingPointsForCoating2(4).Y = pntPointsForCoating(4).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(5).X = pntPointsForCoating(5).X - sngWaveguideCurrentCoatingLowerWidth
        pntCoatingPointsForCoating2(5).Y = pntPointsForCoating(5).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(6).X = pntPointsForCoating(6).X - sngWaveguideCurrentCoatingUpperWidth
        pntCoatingPointsForCoating2(6).Y = pntPointsForCoating(6).Y + sngCoatingHeight


        'Add the Centre Trace coating points
        pntCoatingPointsForCoating2(7).X = pntPointsForCoating(7).X + sngCoatingUpperWidth
        pntCoatingPointsForCoating2(7).Y = pntPointsForCoating(7).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(8).X = pntPointsForCoating(8).X + sngCoatingLowerWidth
        pntCoatingPointsForCoating2(8).Y = pntPointsForCoating(8).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(9).X = pntPointsForCoating(9).X - sngCoatingLowerWidth
        pntCoatingPointsForCoating2(9).Y = pntPointsForCoating(9).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(10).X = pntPointsForCoating(10).X - sngCoatingUpperWidth
        pntCoatingPointsForCoating2(10).Y = pntPointsForCoating(10).Y + sngCoatingHeight


        'Add the Bottom back-to-back lower ground strip coating points
        pntCoatingPointsForCoating2(11).X = pntPointsForCoating(11).X + sngWaveguideCurrentCoatingUpperWidth
        pntCoatingPointsForCoating2(11).Y = pntPointsForCoating(11).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(12).X = pntPointsForCoating(12).X + sngWaveguideCurrentCoatingLowerWidth
        pntCoatingPointsForCoating2(12).Y = pntPointsForCoating(12).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(13).X = pntPointsForCoating(13).X - sngWaveguideCurrentCoatingLowerWidth
        pntCoatingPointsForCoating2(13).Y = pntPointsForCoating(13).Y + sngCoatingHeight
        pntCoatingPointsForCoating2(14).X = pntPointsForCoating(14).X - sngWaveguideCurrentCoatingUpperWidth
        pntCoatingPointsForCoating2(14).Y = pntPointsForCoating(14).Y + sngCoatingHeight

        'Add the final coating point
        pntCoatingPointsForCoating2(15).X = pntPointsForCoating(15).X
        pntCoatingPointsForCoating2(15).Y = pntPointsForCoating(15).Y + sngCoatingHeight

        'Create the second coating
        _coating2 = New CCoating(pntCoatingPointsForCoating2, sngCoatingHeight, WireFrame, True)
    End Sub


    Private Sub Create_Single_Coating_SingleEndedCoplanarWaveguide()
        Dim ogwLowerWaveguide As CGroundStripWaveguide = _groundStripWaveguide(LBound(_groundStripWaveguide))
        Dim ogwUpperWaveguide As CGroundStripWaveguide = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim otrTrace As CTrace = _trace(LBound(_trace))

        Dim sngCoatingHeight As Single
        Dim sngSubstrateWidth As Single


        'Get the base substrate Width/Height
        sngSubstrateWidth = _substrate(LBound(_substrate)).SubstrateWidth
        sngCoatingHeight = Math.Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR


        'Get the Trace Triangle dimensions based on the Coating Height and add the Coating Height above each trace
        Dim pntCoatingOffsets As PointF = CalculateTraceCoatingOffsets(sngCoatingHeight)
        Dim sngCoatingUpperWidth As Single = pntCoatingOffsets.X
        Dim sngCoatingLowerWidth As Single = pntCoatingOffsets.Y


        'Get the Ground Strip Triangle dimensions based on the Coating Height and add the Coating Height above each ground strip
        Dim pntGroundStripCoatingOffsets As PointF = CalculateGroudStripCoatingOffsets(sngCoatingHeight)
        Dim sngGroundStripCoatingUpperWidth As Single = pntGroundStripCoatingOffsets.X
        Dim sngGroundStripCoatingLowerWidth As Single = pntGroundStripCoatingOffsets.Y


        'Create the coating points
        Dim pntPointsForCoating(11) As PointF
        Dim pntCoatingBondPadOffset As PointF

        If StructureIsInverted Then
            ' The inverted start keeps its fractions, as the non-inverted start does.
            pntCoatingBondPadOffset = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _
                                                 _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            pntCoatingBondPadOffset = _substrate(LBound(_substrate)).TopLeft
            sngCoatingHeight = -sngCoatingHeight
        End If


        pntPointsForCoating(0) = pntCoatingBondPadOffset
        pntPointsForCoating(1).X = pntCoatingBondPadOffset.X + sngSubstrateWidth
        pntPointsForCoating(1).Y = pntCoatingBondPadOffset.Y
        pntPointsForCoating(2).X = pntCoatingBondPadOffset.X + sngSubstrateWidth
        ' The right waveguide is flush with the right edge, so the coating's right end is offset
        ' by the waveguide height plus one thickness. Only that waveguide's inner corners,
        ' vertices 3 and 0, get X shifts.
        pntPointsForCoating(2).Y = pntCoatingBondPadOffset.Y + ogwUpperWaveguide.GroundWaveguideHeight + sngCoatingHeight

        pntPointsForCoating(3).X = ogwUpperWaveguide.Vertices(3).X - sngGroundStripCoatingLowerWidth
        pntPointsForCoating(3).Y = ogwUpperWaveguide.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(4).X = ogwUpperWaveguide.Vertices(0).X - sngGroundStripCoatingUpperWidth
        pntPointsForCoating(4).Y = ogwUpperWaveguide.Vertices(0).Y + sngCoatingHeight

        pntPointsForCoating(5).X = otrTrace.Vertices(1).X + sngCoatingUpperWidth
        pntPointsForCoating(5).Y = otrTrace.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(6).X = otrTrace.Vertices(2).X + sngCoatingLowerWidth
        pntPointsForCoating(6).Y = otrTrace.Vertices(2).Y + sngCoatingHeight
        pntPointsForCoating(7).X = otrTrace.Vertices(3).X - sngCoatingLowerWidth
        pntPointsForCoating(7).Y = otrTrace.Vertices(3).Y + sngCoatingHeight
        pntPointsForCoating(8).X = otrTrace.Vertices(0).X - sngCoatingUpperWidth
        pntPointsForCoating(8).Y = otrTrace.Vertices(0).Y + sngCoatingHeight

        pntPointsForCoating(9).X = ogwLowerWaveguide.Vertices(1).X + sngGroundStripCoatingUpperWidth
        pntPointsForCoating(9).Y = ogwLowerWaveguide.Vertices(1).Y + sngCoatingHeight
        pntPointsForCoating(10).X = ogwLowerWaveguide.Vertices(2).X + sngGroundStripCoatingLowerWidth
        pntPointsForCoating(10).Y = ogwLowerWaveguide.Vertices(2).Y + sngCoatingHeight
        ' Vertex 3 of the left waveguide lies on the substrate's left edge, so its X is left
        ' unshifted. The polygon then closes straight back to point 0.
        pntPointsForCoating(11).X = ogwLowerWaveguide.Vertices(3).X
        pntPointsForCoating(11).Y = ogwLowerWaveguide.Vertices(3).Y + sngCoatingHeight

        _coating1 = New CCoating(pntPointsForCoating, sngCoatingHeight, WireFrame, False)
    End Sub


End Class
