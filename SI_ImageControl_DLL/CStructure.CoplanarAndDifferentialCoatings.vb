' Builds the outline polygons of one or two coating layers that lie over the substrate and
' conductors of several planar line layouts, storing them in _coating1 and, for the dual variants,
' also _coating2. Each routine takes the layer thickness from the first trace's height times
' sngCOATINGHEIGHT_FACTOR, gets the horizontal corner offsets from CalculateTraceCoatingOffsets
' and, where ground strips exist, CalculateGroudStripCoatingOffsets, then chooses the substrate
' edge to start from by StructureIsInverted. Each outline runs along the substrate edge, steps out
' by the thickness, then visits the conductors from the upper array bound down to the lower before
' closing. Dual routines build the second layer from the first layer's points, so the first
' polygon must be filled in before the second.
Imports System.Math

Partial Public Class CStructure
    ''' <summary>
    ''' Single-ended coplanar waveguide with two layers: a trace between two ground strips, giving a
    ''' 12-point first layer and a 12-point second layer stacked on it.
    ''' </summary>
    Private Sub Create_Dual_Coating_SingleEndedCoplanarWaveguide()
        'first create 1st Coating1 and get the offsets
        Dim gsg1, gsg2 As CGroundStripWaveguide
        ' gsg1 is the ground strip at the lowest index and gsg2 the one at the highest; the
        ' outline meets gsg2 first and gsg1 last.
        gsg1 = _groundStripWaveguide(LBound(_groundStripWaveguide))
        gsg2 = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim tr As CTrace = _trace(LBound(_trace))
        Dim tl As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        ' Abs makes the thickness independent of the sign of TraceHeight; the sign is set later by
        ' the inversion branch.
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR
        ' The offsets are computed from the positive thickness, before h may be negated below.
        Dim coating1Offsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim tOLeft As Single = coating1Offsets.X 'this is the topleft horizontal offset 
        Dim tORight As Single = coating1Offsets.Y 'this is the topright horizontal offset 
        Dim g3OLeft, g3ORight As Single
        Dim gndcoating1Offsets As PointF = CalculateGroudStripCoatingOffsets(h)
        g3OLeft = gndcoating1Offsets.X
        g3ORight = gndcoating1Offsets.Y
        ' Inverted layouts start from the bottom edge (TopLeft.Y + SubstrateHeight) of the
        ' second-to-last substrate, so the array needs at least two entries; h stays positive and
        ' the outline grows toward larger Y.
        If StructureIsInverted Then
            tl = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            tl = _substrate(LBound(_substrate)).TopLeft
            ' Non-inverted layouts start at the top edge of the first substrate, and h is negated
            ' so every later "+ h" moves toward smaller Y.
            h = -h
        End If
        ' Twelve points: substrate edge (0–1), right side step (2), gsg2 inner corners (3–4), the
        ' trace's four corners (5–8), gsg1 corners (9–11).
        Dim vCL1(11) As PointF
        vCL1(0) = tl
        vCL1(1).X = tl.X + w
        vCL1(1).Y = tl.Y
        vCL1(2).X = tl.X + w
        ' The right side point adds GroundWaveguideHeight as well as h, so it sits at ground strip
        ' height rather than at the substrate surface.
        vCL1(2).Y = tl.Y + gsg2.GroundWaveguideHeight + h 'ground waveguide(left pad) is higher than the trace pad(central)
        ' Only vertices 3 and 0 of gsg2 are used, so the outline follows just that side of the
        ' right-hand ground strip.
        vCL1(3).X = gsg2.Vertices(3).X - g3ORight
        vCL1(3).Y = gsg2.Vertices(3).Y + h
        vCL1(4).X = gsg2.Vertices(0).X - g3OLeft
        vCL1(4).Y = gsg2.Vertices(0).Y + h
        ' Trace corners are taken in the order 1, 2, 3, 0; the left offset is added on vertex 1
        ' and subtracted on vertex 0, and the right offset is added on vertex 2 and subtracted on
        ' vertex 3.
        vCL1(5).X = tr.Vertices(1).X + tOLeft
        vCL1(5).Y = tr.Vertices(1).Y + h
        vCL1(6).X = tr.Vertices(2).X + tORight
        vCL1(6).Y = tr.Vertices(2).Y + h
        vCL1(7).X = tr.Vertices(3).X - tORight
        vCL1(7).Y = tr.Vertices(3).Y + h
        vCL1(8).X = tr.Vertices(0).X - tOLeft
        vCL1(8).Y = tr.Vertices(0).Y + h
        ' gsg1 contributes vertices 1, 2 and 3; vertex 3 keeps its X unshifted and becomes the
        ' closing point of the polygon.
        vCL1(9).X = gsg1.Vertices(1).X + g3OLeft
        vCL1(9).Y = gsg1.Vertices(1).Y + h
        vCL1(10).X = gsg1.Vertices(2).X + g3ORight
        vCL1(10).Y = gsg1.Vertices(2).Y + h
        vCL1(11).X = gsg1.Vertices(3).X
        vCL1(11).Y = gsg1.Vertices(3).Y + h
        ' The first layer passes False as the last CCoating argument; the second layer passes
        ' True.
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
        'Now - Coating2 is a copy of coating1 but at a height equal to the thickness of the first coating
        Dim tlc2 As PointF = New PointF(tl.X, tl.Y + h)
        ' The second layer repeats the first layer's point pattern, one more thickness out from
        ' each first-layer point.
        Dim vCL2(11) As PointF
        vCL2(0) = tlc2
        vCL2(1).X = tlc2.X + w
        vCL2(1).Y = tlc2.Y
        ' The right side point keeps the first layer's X and moves only by h, so it stays in line
        ' with the first layer's right side.
        vCL2(2).X = vCL1(2).X
        vCL2(2).Y = vCL1(2).Y + h
        ' The offsets are applied again to points that already carry them, so each second-layer
        ' corner sits two offsets from the conductor; e.g. a trace vertex at X = 50 with tOLeft =
        ' 2 gives 52 in layer one and 54 in layer two.
        vCL2(3).X = vCL1(3).X - g3ORight
        vCL2(3).Y = vCL1(3).Y + h
        vCL2(4).X = vCL1(4).X - g3OLeft
        vCL2(4).Y = vCL1(4).Y + h
        vCL2(5).X = vCL1(5).X + tOLeft
        vCL2(5).Y = vCL1(5).Y + h
        vCL2(6).X = vCL1(6).X + tORight
        vCL2(6).Y = vCL1(6).Y + h
        vCL2(7).X = vCL1(7).X - tORight
        vCL2(7).Y = vCL1(7).Y + h
        vCL2(8).X = vCL1(8).X - tOLeft
        vCL2(8).Y = vCL1(8).Y + h
        vCL2(9).X = vCL1(9).X + g3OLeft
        vCL2(9).Y = vCL1(9).Y + h
        vCL2(10).X = vCL1(10).X + g3ORight
        vCL2(10).Y = vCL1(10).Y + h
        vCL2(11).X = vCL1(11).X
        vCL2(11).Y = vCL1(11).Y + h
        _coating2 = New CCoating(vCL2, h, WireFrame, True)
    End Sub

    ''' <summary>
    ''' Differential pair with one layer: two traces on a substrate with no ground strips, outlined
    ''' by 12 points.
    ''' </summary>
    Private Sub Create_Single_Coating_Differential()
        'first create the 1st Coating1 and get the offsets
        Dim substrateStart As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR
        Dim coatingOffsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim oLeft As Single = coatingOffsets.X 'this is the topleft horizontal offset 
        Dim oRight As Single = coatingOffsets.Y 'this is the topright horizontal offset 
        If StructureIsInverted Then
            substrateStart = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            substrateStart = _substrate(LBound(_substrate)).TopLeft
            h = -h
        End If
        Dim vCL1(11) As PointF
        vCL1(0) = substrateStart
        vCL1(1).X = substrateStart.X + w
        vCL1(1).Y = substrateStart.Y
        vCL1(2).X = substrateStart.X + w
        ' Example, non-inverted with TopLeft = (0, 100), w = 200 and thickness 8: h becomes −8, so
        ' points 0–2 are (0,100), (200,100), (200,92), and the closing point 11 is (0,92).
        vCL1(2).Y = substrateStart.Y + h
        ' Points 3 and 6 take their X from the upper trace's vertices 1 and 0 but their Y from the
        ' substrate level, so the layer meets the trace foot at one thickness from the substrate
        ' rather than at the trace corner heights.
        vCL1(3).X = _trace(UBound(_trace)).Vertices(1).X + oLeft
        vCL1(3).Y = substrateStart.Y + h
        vCL1(4).X = _trace(UBound(_trace)).Vertices(2).X + oRight
        ' Points 4 and 5 both take their Y from vertex 2, so the top of the covered trace is drawn
        ' at a single height.
        vCL1(4).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(5).X = _trace(UBound(_trace)).Vertices(3).X - oRight
        vCL1(5).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(6).X = _trace(UBound(_trace)).Vertices(0).X - oLeft
        vCL1(6).Y = substrateStart.Y + h
        ' The same four-point pattern repeated for the lower-index trace, giving points 7–10.
        vCL1(7).X = _trace(LBound(_trace)).Vertices(1).X + oLeft
        vCL1(7).Y = substrateStart.Y + h
        vCL1(8).X = _trace(LBound(_trace)).Vertices(2).X + oRight
        vCL1(8).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(9).X = _trace(LBound(_trace)).Vertices(3).X - oRight
        vCL1(9).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(10).X = _trace(LBound(_trace)).Vertices(0).X - oLeft
        vCL1(10).Y = substrateStart.Y + h
        ' The last point closes the outline at the left substrate edge, one thickness from the
        ' start point.
        vCL1(11).X = substrateStart.X
        vCL1(11).Y = substrateStart.Y + h
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
    End Sub
    ''' <summary>
    ''' Differential pair with two layers; the first layer is built exactly as in the single-layer
    ''' routine, then a second 12-point layer is stacked on it.
    ''' </summary>
    Private Sub Create_Dual_Coating_Differential()
        'first create 1st Coating1 and get the offsets
        Dim substrateStart, coating2Start As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR 'coating 1 is 0.8 x total trace height
        Dim coatingOffsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim oLeft As Single = coatingOffsets.X 'this is the topleft horizontal offset 
        Dim oRight As Single = coatingOffsets.Y 'this is the topright horizontal offset 
        If StructureIsInverted Then
            substrateStart = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            substrateStart = _substrate(LBound(_substrate)).TopLeft
            h = -h
        End If
        Dim vCL1(11) As PointF
        vCL1(0) = substrateStart
        vCL1(1).X = substrateStart.X + w 'First CL1 point along the top of the substrate
        vCL1(1).Y = substrateStart.Y
        vCL1(2).X = substrateStart.X + w
        vCL1(2).Y = substrateStart.Y + h
        vCL1(3).X = _trace(UBound(_trace)).Vertices(1).X + oLeft
        vCL1(3).Y = substrateStart.Y + h
        vCL1(4).X = _trace(UBound(_trace)).Vertices(2).X + oRight
        vCL1(4).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(5).X = _trace(UBound(_trace)).Vertices(3).X - oRight
        vCL1(5).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(6).X = _trace(UBound(_trace)).Vertices(0).X - oLeft
        vCL1(6).Y = substrateStart.Y + h

        vCL1(7).X = _trace(LBound(_trace)).Vertices(1).X + oLeft
        vCL1(7).Y = substrateStart.Y + h
        vCL1(8).X = _trace(LBound(_trace)).Vertices(2).X + oRight
        vCL1(8).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(9).X = _trace(LBound(_trace)).Vertices(3).X - oRight
        vCL1(9).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(10).X = _trace(LBound(_trace)).Vertices(0).X - oLeft
        vCL1(10).Y = substrateStart.Y + h

        vCL1(11).X = substrateStart.X
        vCL1(11).Y = substrateStart.Y + h
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
        'Now create 2nd Coating2 
        coating2Start = vCL1(11)
        Dim vCL2(11) As PointF
        vCL2(0) = coating2Start
        vCL2(1).X = coating2Start.X + w
        vCL2(1).Y = coating2Start.Y
        vCL2(2).X = coating2Start.X + w
        vCL2(2).Y = coating2Start.Y + h
        ' Each conductor point moves by one more thickness in Y and by the offsets again in X, so
        ' the second layer widens by the same offsets per layer.
        vCL2(3).X = vCL1(3).X + oLeft
        vCL2(3).Y = coating2Start.Y + h
        vCL2(4).X = vCL1(4).X + oRight
        vCL2(4).Y = vCL1(4).Y + h
        vCL2(5).X = vCL1(5).X - oRight
        vCL2(5).Y = vCL1(5).Y + h
        vCL2(6).X = vCL1(6).X - oLeft
        vCL2(6).Y = vCL1(6).Y + h

        vCL2(7).X = vCL1(7).X + oLeft
        vCL2(7).Y = vCL1(7).Y + h
        vCL2(8).X = vCL1(8).X + oRight
        vCL2(8).Y = vCL1(8).Y + h
        vCL2(9).X = vCL1(9).X - oRight
        vCL2(9).Y = vCL1(9).Y + h
        vCL2(10).X = vCL1(10).X - oLeft
        vCL2(10).Y = vCL1(10).Y + h

        vCL2(11).X = vCL1(11).X
        vCL2(11).Y = vCL1(11).Y + h
        _coating2 = New CCoating(vCL2, h, WireFrame, True)
    End Sub
    ''' <summary>
    ''' Differential coplanar strips with one layer: two traces between two ground strips, outlined
    ''' by 20 points with all four corners of every conductor.
    ''' </summary>
    Private Sub Create_Single_Coating_DifferentialCoplanarStrips()
        'first create 1st Coating1 and get the offsets
        Dim gsg1, gsg2 As CGroundStripWaveguide
        gsg1 = _groundStripWaveguide(LBound(_groundStripWaveguide))
        gsg2 = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim tr As CTrace = _trace(LBound(_trace))
        Dim substrateStart As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR
        ' Fixed extension ratio; the start point moves left by w * ohx, e.g. w = 200 and TopLeft.X
        ' = 0 give a start X of −20.
        Dim ohx As Single = 0.1 'ratio of substrate width by which to extend horizontally
        Dim coating1Offsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim tOLeft As Single = coating1Offsets.X 'this is the topleft horizontal offset 
        Dim tORight As Single = coating1Offsets.Y 'this is the topright horizontal offset 
        Dim g3OLeft, g3ORight As Single
        Dim gndcoating1Offsets As PointF = CalculateGroudStripCoatingOffsets(h)
        g3OLeft = gndcoating1Offsets.X
        g3ORight = gndcoating1Offsets.Y
        If StructureIsInverted Then
            substrateStart.X = _substrate(UBound(_substrate) - 1).TopLeft.X - (w * ohx)
            substrateStart.Y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
        Else
            substrateStart.X = _substrate(LBound(_substrate)).TopLeft.X - (w * ohx)
            substrateStart.Y = _substrate(LBound(_substrate)).TopLeft.Y
            h = -h
        End If
        Dim vCL1(19) As PointF
        vCL1(0) = substrateStart
        ' Adding both w and w * ohx cancels the left shift, so the right side lands at TopLeft.X +
        ' w; in the example it is 200, and only the left side of the layer extends beyond the
        ' substrate.
        vCL1(1).X = substrateStart.X + w + (w * ohx)
        vCL1(1).Y = substrateStart.Y
        vCL1(2).X = substrateStart.X + w + (w * ohx)
        vCL1(2).Y = substrateStart.Y + h
        ' Unlike the single-ended waveguide, every corner of gsg2 (1, 2, 3, 0) is followed here,
        ' using the ground strip offsets with the same add and subtract pattern as the traces.
        vCL1(3).X = gsg2.Vertices(1).X + g3OLeft
        vCL1(3).Y = gsg2.Vertices(1).Y + h
        vCL1(4).X = gsg2.Vertices(2).X + g3ORight
        vCL1(4).Y = gsg2.Vertices(2).Y + h
        vCL1(5).X = gsg2.Vertices(3).X - g3ORight
        vCL1(5).Y = gsg2.Vertices(3).Y + h
        vCL1(6).X = gsg2.Vertices(0).X - g3OLeft
        vCL1(6).Y = gsg2.Vertices(0).Y + h
        ' Points 7–10 follow the upper-index trace and points 11–14 the lower-index trace, each in
        ' the corner order 1, 2, 3, 0.
        vCL1(7).X = _trace(UBound(_trace)).Vertices(1).X + tOLeft
        vCL1(7).Y = _trace(UBound(_trace)).Vertices(1).Y + h
        vCL1(8).X = _trace(UBound(_trace)).Vertices(2).X + tORight
        vCL1(8).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(9).X = _trace(UBound(_trace)).Vertices(3).X - tORight
        vCL1(9).Y = _trace(UBound(_trace)).Vertices(3).Y + h
        vCL1(10).X = _trace(UBound(_trace)).Vertices(0).X - tOLeft
        vCL1(10).Y = _trace(UBound(_trace)).Vertices(0).Y + h
        vCL1(11).X = _trace(LBound(_trace)).Vertices(1).X + tOLeft
        vCL1(11).Y = _trace(LBound(_trace)).Vertices(1).Y + h
        vCL1(12).X = _trace(LBound(_trace)).Vertices(2).X + tORight
        vCL1(12).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(13).X = _trace(LBound(_trace)).Vertices(3).X - tORight
        vCL1(13).Y = _trace(LBound(_trace)).Vertices(3).Y + h
        vCL1(14).X = _trace(LBound(_trace)).Vertices(0).X - tOLeft
        vCL1(14).Y = _trace(LBound(_trace)).Vertices(0).Y + h
        ' gsg1's four corners give points 15–18 before the outline returns to the extended left
        ' edge.
        vCL1(15).X = gsg1.Vertices(1).X + g3OLeft
        vCL1(15).Y = gsg1.Vertices(1).Y + h
        vCL1(16).X = gsg1.Vertices(2).X + g3ORight
        vCL1(16).Y = gsg1.Vertices(2).Y + h
        vCL1(17).X = gsg1.Vertices(3).X - g3ORight
        vCL1(17).Y = gsg1.Vertices(3).Y + h
        vCL1(18).X = gsg1.Vertices(0).X - g3OLeft
        vCL1(18).Y = gsg1.Vertices(0).Y + h
        ' The closing X is the shifted start X (−20 in the example), one thickness from the start
        ' point.
        vCL1(19).X = substrateStart.X
        vCL1(19).Y = substrateStart.Y + h
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
    End Sub
    ''' <summary>
    ''' Differential coplanar strips with two layers; the first 20-point layer matches the
    ''' single-layer routine, and the second layer follows it.
    ''' </summary>
    Private Sub Create_Dual_Coating_DifferentialCoplanarStrips()
        'first create 1st Coating1 and get the offsets
        Dim gsg1, gsg2 As CGroundStripWaveguide
        gsg1 = _groundStripWaveguide(LBound(_groundStripWaveguide))
        gsg2 = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim tr As CTrace = _trace(LBound(_trace))
        Dim substrateStart, coating2Start As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR 'coating 1 is 0.8 x total trace height
        Dim ohx As Single = 0.1 'ratio of substrate width by which to extend horizontally
        Dim coating1Offsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim tOLeft As Single = coating1Offsets.X 'this is the topleft horizontal offset 
        Dim tORight As Single = coating1Offsets.Y 'this is the topright horizontal offset 
        Dim g3OLeft, g3ORight As Single
        Dim gndcoating1Offsets As PointF = CalculateGroudStripCoatingOffsets(h)
        g3OLeft = gndcoating1Offsets.X
        g3ORight = gndcoating1Offsets.Y
        If StructureIsInverted Then
            substrateStart.X = _substrate(UBound(_substrate) - 1).TopLeft.X - (w * ohx)
            substrateStart.Y = _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight
        Else
            substrateStart.X = _substrate(LBound(_substrate)).TopLeft.X - (w * ohx)
            substrateStart.Y = _substrate(LBound(_substrate)).TopLeft.Y
            h = -h
        End If
        Dim vCL1(19) As PointF
        vCL1(0) = substrateStart
        vCL1(1).X = substrateStart.X + w + (w * ohx)
        vCL1(1).Y = substrateStart.Y
        vCL1(2).X = substrateStart.X + w + (w * ohx)
        vCL1(2).Y = substrateStart.Y + h
        vCL1(3).X = gsg2.Vertices(1).X + g3OLeft
        vCL1(3).Y = gsg2.Vertices(1).Y + h
        vCL1(4).X = gsg2.Vertices(2).X + g3ORight
        vCL1(4).Y = gsg2.Vertices(2).Y + h
        vCL1(5).X = gsg2.Vertices(3).X - g3ORight
        vCL1(5).Y = gsg2.Vertices(3).Y + h
        vCL1(6).X = gsg2.Vertices(0).X - g3OLeft
        vCL1(6).Y = gsg2.Vertices(0).Y + h
        vCL1(7).X = _trace(UBound(_trace)).Vertices(1).X + tOLeft
        vCL1(7).Y = _trace(UBound(_trace)).Vertices(1).Y + h
        vCL1(8).X = _trace(UBound(_trace)).Vertices(2).X + tORight
        vCL1(8).Y = _trace(UBound(_trace)).Vertices(2).Y + h
        vCL1(9).X = _trace(UBound(_trace)).Vertices(3).X - tORight
        vCL1(9).Y = _trace(UBound(_trace)).Vertices(3).Y + h
        vCL1(10).X = _trace(UBound(_trace)).Vertices(0).X - tOLeft
        vCL1(10).Y = _trace(UBound(_trace)).Vertices(0).Y + h
        vCL1(11).X = _trace(LBound(_trace)).Vertices(1).X + tOLeft
        vCL1(11).Y = _trace(LBound(_trace)).Vertices(1).Y + h
        vCL1(12).X = _trace(LBound(_trace)).Vertices(2).X + tORight
        vCL1(12).Y = _trace(LBound(_trace)).Vertices(2).Y + h
        vCL1(13).X = _trace(LBound(_trace)).Vertices(3).X - tORight
        vCL1(13).Y = _trace(LBound(_trace)).Vertices(3).Y + h
        vCL1(14).X = _trace(LBound(_trace)).Vertices(0).X - tOLeft
        vCL1(14).Y = _trace(LBound(_trace)).Vertices(0).Y + h
        vCL1(15).X = gsg1.Vertices(1).X + g3OLeft
        vCL1(15).Y = gsg1.Vertices(1).Y + h
        vCL1(16).X = gsg1.Vertices(2).X + g3ORight
        vCL1(16).Y = gsg1.Vertices(2).Y + h
        vCL1(17).X = gsg1.Vertices(3).X - g3ORight
        vCL1(17).Y = gsg1.Vertices(3).Y + h
        vCL1(18).X = gsg1.Vertices(0).X - g3OLeft
        vCL1(18).Y = gsg1.Vertices(0).Y + h
        vCL1(19).X = substrateStart.X
        vCL1(19).Y = substrateStart.Y + h
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
        'Now create 2nd Coating2 
        coating2Start = vCL1(19)
        Dim vCL2(19) As PointF
        vCL2(0) = coating2Start
        ' Its point 1 reuses the first layer's right step point, so the second layer's base runs
        ' along the first layer's outer edge and its right side steps one more thickness from
        ' there.
        vCL2(1).X = vCL1(2).X
        vCL2(1).Y = vCL1(2).Y
        vCL2(2).X = vCL1(2).X
        vCL2(2).Y = vCL1(2).Y + h
        ' Ground strip points take the ground offsets a second time and trace points take the
        ' trace offsets a second time, while every Y moves by one further h.
        vCL2(3).X = vCL1(3).X + g3OLeft
        vCL2(3).Y = vCL1(3).Y + h
        vCL2(4).X = vCL1(4).X + g3ORight
        vCL2(4).Y = vCL1(4).Y + h
        vCL2(5).X = vCL1(5).X - g3ORight
        vCL2(5).Y = vCL1(5).Y + h
        vCL2(6).X = vCL1(6).X - g3OLeft
        vCL2(6).Y = vCL1(6).Y + h
        vCL2(7).X = vCL1(7).X + tOLeft
        vCL2(7).Y = vCL1(7).Y + h
        vCL2(8).X = vCL1(8).X + tORight
        vCL2(8).Y = vCL1(8).Y + h
        vCL2(9).X = vCL1(9).X - tORight
        vCL2(9).Y = vCL1(9).Y + h
        vCL2(10).X = vCL1(10).X - tOLeft
        vCL2(10).Y = vCL1(10).Y + h
        vCL2(11).X = vCL1(11).X + tOLeft
        vCL2(11).Y = vCL1(11).Y + h
        vCL2(12).X = vCL1(12).X + tORight
        vCL2(12).Y = vCL1(12).Y + h
        vCL2(13).X = vCL1(13).X - tORight
        vCL2(13).Y = vCL1(13).Y + h
        vCL2(14).X = vCL1(14).X - tOLeft
        vCL2(14).Y = vCL1(14).Y + h
        vCL2(15).X = vCL1(15).X + g3OLeft
        vCL2(15).Y = vCL1(15).Y + h
        vCL2(16).X = vCL1(16).X + g3ORight
        vCL2(16).Y = vCL1(16).Y + h
        vCL2(17).X = vCL1(17).X - g3ORight
        vCL2(17).Y = vCL1(17).Y + h
        vCL2(18).X = vCL1(18).X - g3OLeft
        vCL2(18).Y = vCL1(18).Y + h
        vCL2(19).X = vCL1(19).X
        vCL2(19).Y = vCL1(19).Y + h
        _coating2 = New CCoating(vCL2, h, WireFrame, True)
    End Sub
    ''' <summary>
    ''' Differential coplanar waveguide with one layer: two traces between two ground strips,
    ''' outlined by 16 points in the same pattern as the single-ended waveguide but with both traces
    ''' in place of one.
    ''' </summary>
    Private Sub Create_Single_Coating_DifferentialCoplanarWaveguide()
        'first create 1st Coating1 and get the offsets
        Dim gsg1, gsg2 As CGroundStripWaveguide
        gsg1 = _groundStripWaveguide(LBound(_groundStripWaveguide))
        gsg2 = _groundStripWaveguide(UBound(_groundStripWaveguide))
        Dim tr1 As CTrace = _trace(LBound(_trace))
        Dim tr2 As CTrace = _trace(UBound(_trace))
        Dim substrateStart As PointF
        Dim w As Single = _substrate(LBound(_substrate)).SubstrateWidth
        Dim h As Single = Abs(_trace(LBound(_trace)).TraceHeight) * sngCOATINGHEIGHT_FACTOR
        Dim coating1Offsets As PointF = CalculateTraceCoatingOffsets(h)
        Dim tOLeft As Single = coating1Offsets.X 'this is the topleft horizontal offset 
        Dim tORight As Single = coating1Offsets.Y 'this is the topright horizontal offset 
        Dim g3OLeft, g3ORight As Single
        Dim gndcoating1Offsets As PointF = CalculateGroudStripCoatingOffsets(h)
        g3OLeft = gndcoating1Offsets.X
        g3ORight = gndcoating1Offsets.Y
        If StructureIsInverted Then
            substrateStart = New PointF(_substrate(UBound(_substrate) - 1).TopLeft.X, _substrate(UBound(_substrate) - 1).TopLeft.Y + _substrate(UBound(_substrate) - 1).SubstrateHeight)
        Else
            substrateStart = _substrate(LBound(_substrate)).TopLeft
            h = -h
        End If
        Dim vCL1(15) As PointF
        vCL1(0) = substrateStart
        vCL1(1).X = substrateStart.X + w
        vCL1(1).Y = substrateStart.Y
        vCL1(2).X = substrateStart.X + w
        ' As in the single-ended waveguide, the right side point includes GroundWaveguideHeight
        ' along with h.
        vCL1(2).Y = substrateStart.Y + gsg2.GroundWaveguideHeight + h
        ' Only vertices 3 and 0 of gsg2 are followed, then tr2 (the highest-index trace) as points
        ' 5–8 and tr1 (the lowest-index trace) as points 9–12.
        vCL1(3).X = gsg2.Vertices(3).X - g3ORight
        vCL1(3).Y = gsg2.Vertices(3).Y + h
        vCL1(4).X = gsg2.Vertices(0).X - g3OLeft
        vCL1(4).Y = gsg2.Vertices(0).Y + h
        vCL1(5).X = tr2.Vertices(1).X + tOLeft
        vCL1(5).Y = tr2.Vertices(1).Y + h
        vCL1(6).X = tr2.Vertices(2).X + tORight
        vCL1(6).Y = tr2.Vertices(2).Y + h
        vCL1(7).X = tr2.Vertices(3).X - tORight
        vCL1(7).Y = tr2.Vertices(3).Y + h
        vCL1(8).X = tr2.Vertices(0).X - tOLeft
        vCL1(8).Y = tr2.Vertices(0).Y + h
        vCL1(9).X = tr1.Vertices(1).X + tOLeft
        vCL1(9).Y = tr1.Vertices(1).Y + h
        vCL1(10).X = tr1.Vertices(2).X + tORight
        vCL1(10).Y = tr1.Vertices(2).Y + h
        vCL1(11).X = tr1.Vertices(3).X - tORight
        vCL1(11).Y = tr1.Vertices(3).Y + h
        vCL1(12).X = tr1.Vertices(0).X - tOLeft
        vCL1(12).Y = tr1.Vertices(0).Y + h
        ' gsg1 contributes vertices 1, 2 and 3 as points 13–15, with vertex 3 left unshifted in X
        ' to close the outline.
        vCL1(13).X = gsg1.Vertices(1).X + g3OLeft
        vCL1(13).Y = gsg1.Vertices(1).Y + h
        vCL1(14).X = gsg1.Vertices(2).X + g3ORight
        vCL1(14).Y = gsg1.Vertices(2).Y + h
        vCL1(15).X = gsg1.Vertices(3).X
        vCL1(15).Y = gsg1.Vertices(3).Y + h
        ' Only _coating1 is set here; _coating2 is left as it was.
        _coating1 = New CCoating(vCL1, h, WireFrame, False)
    End Sub
End Class
