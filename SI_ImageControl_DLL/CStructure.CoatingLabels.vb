' Builds the dimension labels for the coating-related parameters of a cross-section drawing. Each
' method follows the same steps. It measures the label text with the Graphics object and
' _fntLabelFont. It then picks an arrow-head point from the substrate geometry, the structure
' group, the coplanar type and StructureIsInverted, and lays out arrow-capped extension line
' segments around a reference edge. Finally it wraps the result in a CParamLabel. The label is
' stored in the top slot of _parameter, and the array is then grown by one. Callers must have
' _trace populated, since the line gap comes from its first element, and _parameter must already
' hold at least one slot before any of these methods runs.
Option Strict Off
Option Explicit On

Imports System.Math

Partial Public Class CStructure

#Region "Private Variables"

    'Storage variables for the property known as Base_Font

    'The width of the arrow head in px
    'The height of the arrow head in px

#End Region

#Region "Private Methods"
    '"CreateLabel" Paths
    Private Sub CreateLabel_CoatingCSEr(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)

        '*************************************************************************
        'This sub will create the paths encountered on a coplanar structure that
        'uses the Er1, Er2, Er3, Er4 and Er5 data.
        '*************************************************************************

        Dim pntArrowHead As System.Drawing.PointF

        ' Builds one label with a single extension line that uses style SOLID_SINGLEBALLCAP. In a coplanar group
        ' whose coplanar type is neither GROUNDSTRIPS nor WAVEGUIDE, the arrow head keeps its
        ' default of (0, 0).
        Dim sngTextWidth, sngTextHeight As Single
        Dim sngSpacingVertical As Single
        Dim sngSpacingHorizontal As Single
        Dim sngTraceY As Single

        Dim objSizeFTextSize As System.Drawing.SizeF

        Dim udtLineHolderArray() As udtLineCoordinateType

        ' The gap comes from the first _trace element, not from pFirstTrace. A trace height of 10
        ' gives a gap of 8. Here the value keeps its sign, and only the arrow-head X below wraps
        ' it in Abs.
        objSizeFTextSize = New System.Drawing.SizeF

        'This is used for the gap between lines
        sngSpacingVertical = _trace(LBound(_trace)).TraceHeight * 0.8F

        'Redim the line holder array
        ReDim udtLineHolderArray(0)

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If StructureIsInverted = True Then
            ' When inverted, the reference Y is the bottom edge of the substrate at UBound - 1, so
            ' pSubstrateArray needs at least two slots. For example, TopLeft.Y 200 plus height 50
            ' gives 250.
            sngTraceY = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            ' The offset is positive, so the arrow goes below that edge because GDI+ Y grows
            ' downward. With TotalSubstrates 2 and height 50 it is 2*50*0.3 = 30.
            sngSpacingHorizontal = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3
        Else
            ' When upright, the reference Y is the top of the first substrate. The height used for
            ' the offset still comes from the substrate at UBound - 1.
            sngTraceY = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            ' The negative offset lifts the arrow above the top edge. Two substrates of height 50
            ' give -(2*50*0.38) = -38, so a top at Y 100 puts the arrow at Y 62.
            sngSpacingHorizontal = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
        End If

        'Find the length of the text
        objSizeFTextSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' The measured text size sets two things: the horizontal offset of the extension line and
        ' the gap between the arrow head and the line start.
        sngTextWidth = objSizeFTextSize.Width
        sngTextHeight = objSizeFTextSize.Height

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If (StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR) Or (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR) Then
            ' The GROUNDSTRIPS arrow sits farther right than the WAVEGUIDE one. With a gap of 8, X
            ' is the left edge + 52 against the left edge + 40.
            If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + Abs(sngSpacingVertical) * 6.5
                pntArrowHead.Y = sngTraceY + sngSpacingHorizontal
            ElseIf CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + Abs(sngSpacingVertical) * 5
                pntArrowHead.Y = sngTraceY + sngSpacingHorizontal
            End If
        Else
            ' Groups that are not coplanar use the same factor of 5 as WAVEGUIDE.
            pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + Abs(sngSpacingVertical) * 5
            pntArrowHead.Y = sngTraceY + sngSpacingHorizontal
        End If

        ' The extension line is vertical, at half a text width left of the arrow-head X, and it
        ' starts 1.2 text heights below the arrow head. For example, arrow X 140 and text width 60
        ' give line X 110; arrow Y 62 and text height 15 give a start Y of 80.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y + (sngTextHeight * 1.2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The end lies past the first trace by one and a half gaps. A trace Y of 100, trace height
        ' 10 and gap 8 give 100 + 10 + 12 = 122.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngTraceY + pFirstTrace.TraceHeight + (sngSpacingVertical * 1.5)
        'Set the line style
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEBALLCAP

        ' For plain SINGLE_ENDED and DIFFERENTIAL groups the end is pulled back by one trace
        ' height, so 122 becomes 112.
        If (StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED) Or (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL) Then
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y -= pFirstTrace.TraceHeight
        End If

        'Take care of inversion
        If StructureIsInverted = True Then
            ' When inverted, the line starts at the arrow head itself instead of below the text.
            ' The end Y is left as computed above.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y
        End If

        ' The label is written into the current top slot of _parameter, which must already exist.
        ' The array is then grown by one, so an empty slot is always left for the next label. For
        ' example, slots 0..2 with slot 2 empty become slot 2 filled and bounds 0..3.
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntArrowHead, udtLineHolderArray, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub

    ''' <summary>
    ''' Builds a label with two opposing arrow-capped lines around the top substrate edge, or the
    ''' bottom edge when inverted. With an edge at Y 100 and a gap of 8, one line comes down from
    ''' below the text to Y 91 and the other comes up from Y 116 to Y 101.
    ''' </summary>
    Private Sub CreateLabel_CoatingC1(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)

        '*************************************************************************
        'This sub will create the paths encountered on a coplanar structure that
        'uses the C1 data.
        '*************************************************************************

        Dim pntArrowHead As System.Drawing.PointF

        Dim sngTextWidth, sngTextHeight As Single
        Dim sngSpacingVertical As Single
        Dim sngSpacingHorizontal As Single
        Dim sngSubstrateY As Single

        Dim objSizeFTextSize As System.Drawing.SizeF

        Dim udtLineHolderArray() As udtLineCoordinateType

        ' Here the gap is made positive with Abs, so the mirrored inverted offsets below add and
        ' subtract it as a plain distance.
        objSizeFTextSize = New System.Drawing.SizeF

        'This is used for the gap between lines
        sngSpacingVertical = Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F

        'Redim the line holder array
        ReDim udtLineHolderArray(0)

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If StructureIsInverted = True Then
            sngSubstrateY = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            ' The offset factors are smaller than for CSEr. Two substrates of height 50 give +22
            ' when inverted and -27 when upright.
            sngSpacingHorizontal = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.22
        Else
            sngSubstrateY = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngSpacingHorizontal = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.27)
        End If

        'Find the length of the text
        objSizeFTextSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        sngTextWidth = objSizeFTextSize.Width
        sngTextHeight = objSizeFTextSize.Height

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 6)
        ' The default X, one sixth of the first substrate width from its left edge, holds for
        ' groups that are not coplanar. It also holds for a coplanar group whose type is neither
        ' GROUNDSTRIPS nor WAVEGUIDE. The branches below overwrite both coordinates.
        pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal

        ' For GROUNDSTRIPS the arrow goes left of the substrate's left edge by 2.5 gaps, which is
        ' 20 px with a gap of 8. For WAVEGUIDE the width divisor is 4.5 for single-ended and 4.75
        ' for differential, so the differential arrow sits slightly farther left.
        If _eStructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X - (sngSpacingVertical * 2.5)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            ElseIf _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 4.5)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        ElseIf _eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X - (sngSpacingVertical * 2.5)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            ElseIf _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 4.75)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        End If

        ' The first line shares the CSEr X rule and start rule. It ends one gap plus 1 px above
        ' the edge, so with Y 100 and gap 8 it ends at 91.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y + (sngTextHeight * 1.2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - sngSpacingVertical - 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            ' Inversion mirrors this line. It starts at the arrow head and ends one gap plus 1 px
            ' below the bottom edge, for example at 259 for an edge at 250.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY + sngSpacingVertical + 1
        End If

        ' ReDim Preserve keeps the first segment, and UBound now addresses the new second slot.
        ReDim Preserve udtLineHolderArray(UBound(udtLineHolderArray) + 1)

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The second line starts two gaps beyond the edge and points back to 1 px past it. It
        ' therefore opposes the first line's arrow across the edge.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY + (sngSpacingVertical * 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY + 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            ' When inverted, the second line comes from two gaps above the bottom edge down to 1
            ' px above it, for example from 234 to 249 for an edge at 250.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY - (sngSpacingVertical * 2)
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - 1
        End If

        'Add a new entry
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntArrowHead, udtLineHolderArray, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ' Grows _parameter so a free top slot remains, matching the pattern in CSEr.
        ReDim Preserve _parameter(UBound(_parameter) + 1)

    End Sub

    ''' <summary>
    ''' Dimensions between the first trace's vertex 3 and a coating surface vertex. Two dashed
    ''' horizontal reference lines run out to the extension-line X, and two arrow lines point at
    ''' them. pFirstTrace.Vertices must reach index 3, and pCoating.Vertices must reach the index
    ''' chosen below, which is up to 11.
    ''' </summary>
    Private Sub CreateLabel_CoatingC2(ByVal pstrLabel As String, ByVal pFirstTrace As CTrace, ByVal pCoating As CCoating, ByVal pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)

        '*************************************************************************
        'This sub will create the paths encountered on a coplanar structure that
        'uses the C2 data.
        '*************************************************************************

        Dim pntArrowHead As System.Drawing.PointF

        Dim sngTextWidth, sngTextHeight As Single
        Dim sngSpacingVertical As Single
        Dim sngSpacingHorizontal As Single
        Dim sngCoatingY As Single

        Dim objSizeFTextSize As System.Drawing.SizeF

        Dim udtLineHolderArray() As udtLineCoordinateType
        Dim udtReferenceHeightHolder As udtLineCoordinateType
        Dim udtReferenceLineHolder As udtLineCoordinateType

        objSizeFTextSize = New System.Drawing.SizeF

        'This is used for the gap between lines
        sngSpacingVertical = Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F

        'Redim the line holder array
        ReDim udtLineHolderArray(0)

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If StructureIsInverted = True Then
            sngCoatingY = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            sngSpacingHorizontal = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.22
        Else
            sngCoatingY = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngSpacingHorizontal = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.27)
            ' Only the upright case flips the gap to negative. Upright code below reads it through
            ' Abs, while the inverted-only step keeps the positive value.
            sngSpacingVertical = -sngSpacingVertical
        End If

        'Find the length of the text
        objSizeFTextSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        sngTextWidth = objSizeFTextSize.Width
        sngTextHeight = objSizeFTextSize.Height

        ' The arrow head sits half the trace's upper width left of vertex 3. A vertex X of 300 and
        ' an upper width of 40 give 280.
        pntArrowHead.X = pFirstTrace.Vertices(3).X - (pFirstTrace.UpperWidth / 2)
        pntArrowHead.Y = sngCoatingY + sngSpacingHorizontal

        'Create reference extention lines

        'Height
        udtReferenceHeightHolder._pntStart = pFirstTrace.Vertices(3)
        ' The dashed height reference runs horizontally from vertex 3 out to the extension-line X,
        ' at vertex 3's Y.
        udtReferenceHeightHolder._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtReferenceHeightHolder._pntEnd.Y = pFirstTrace.Vertices(3).Y
        udtReferenceHeightHolder._intLineStyle = eLineStyles.DASHLINE

        'Line
        udtReferenceLineHolder._pntStart.X = pFirstTrace.Vertices(3).X
        ' The dashed coating reference starts at vertex 3's X but takes its Y from a coating
        ' vertex. Index 5 is the default.
        udtReferenceLineHolder._pntStart.Y = pCoating.Vertices(5).Y
        udtReferenceLineHolder._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtReferenceLineHolder._pntEnd.Y = pCoating.Vertices(5).Y

        udtReferenceLineHolder._intLineStyle = eLineStyles.DASHLINE

        ' SINGLE_ENDED keeps coating vertex 5, while DIFFERENTIAL switches to vertex 9.
        If _eStructureGroup = MConstants.eStructureGroup.SINGLE_ENDED Then
            udtReferenceLineHolder._pntStart.Y = pCoating.Vertices(5).Y
            udtReferenceLineHolder._pntEnd.Y = pCoating.Vertices(5).Y
        ElseIf (_eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL) Then
            udtReferenceLineHolder._pntStart.Y = pCoating.Vertices(9).Y
            udtReferenceLineHolder._pntEnd.Y = pCoating.Vertices(9).Y
        End If

        ' Coplanar WAVEGUIDE groups use vertex 7 when single-ended and 11 when differential.
        ' Coplanar GROUNDSTRIPS groups fall through and keep vertex 5.
        If _eStructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR AndAlso _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
            udtReferenceLineHolder._pntStart.Y = pCoating.Vertices(7).Y
            udtReferenceLineHolder._pntEnd.Y = pCoating.Vertices(7).Y
        ElseIf _eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR AndAlso _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
            udtReferenceLineHolder._pntStart.Y = pCoating.Vertices(11).Y
            udtReferenceLineHolder._pntEnd.Y = pCoating.Vertices(11).Y
        End If

        ' The first arrow line drops from below the text to 1 px above the coating reference Y.
        ' For example, a reference at 80 gives an end at 79.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y + (sngTextHeight * 1.2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = udtReferenceLineHolder._pntEnd.Y - 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            ' When inverted, the line starts at the arrow head and ends 1 px below the coating
            ' reference.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = udtReferenceLineHolder._pntEnd.Y + 1
        End If

        ReDim Preserve udtLineHolderArray(UBound(udtLineHolderArray) + 1)

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        ' Abs undoes the upright sign flip. With a gap of 8 and a coating Y of 100, the line
        ' starts at 108 and points up to 1 px below the vertex 3 height reference, for example 91
        ' for a vertex at 90.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngCoatingY + (Abs(sngSpacingVertical) * 1)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = udtReferenceHeightHolder._pntEnd.Y + 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            ' Here the gap is still positive. The line starts two gaps above the coating Y and
            ' ends 1 px above the height reference.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngCoatingY - (sngSpacingVertical * 2)
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = udtReferenceHeightHolder._pntEnd.Y - 1
        End If

        ' This CParamLabel call passes both dashed reference holders ahead of the segment array,
        ' which the other methods do not supply.
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntArrowHead, udtReferenceHeightHolder, udtReferenceLineHolder, udtLineHolderArray, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub

    ''' <summary>
    ''' Places the arrow head only for the group and type pairs tested below. Any other combination
    ''' leaves pntArrowHead at (0, 0), including its Y. The two opposing lines then follow the same
    ''' layout as in CreateLabel_CoatingC1.
    ''' </summary>
    Private Sub CreateLabel_CoatingC3(ByVal pstrLabel As String, ByVal pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)

        '*************************************************************************
        'This sub will create the paths encountered on a coplanar structure that
        'uses the C3 data.
        '*************************************************************************

        Dim pntArrowHead As System.Drawing.PointF

        Dim sngTextWidth, sngTextHeight As Single
        Dim sngSpacingVertical As Single
        Dim sngSpacingHorizontal As Single
        Dim sngSubstrateY As Single

        Dim objSizeFTextSize As System.Drawing.SizeF

        Dim udtLineHolderArray() As udtLineCoordinateType

        objSizeFTextSize = New System.Drawing.SizeF

        'This is used for the gap between lines
        sngSpacingVertical = Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F

        'Redim the line holder array
        ReDim udtLineHolderArray(0)

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If StructureIsInverted = True Then
            sngSubstrateY = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            sngSpacingHorizontal = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.22
        Else
            sngSubstrateY = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngSpacingHorizontal = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.27)
        End If

        'Find the length of the text
        objSizeFTextSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        sngTextWidth = objSizeFTextSize.Width
        sngTextHeight = objSizeFTextSize.Height

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If _eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL Then
            If _eStructureType = MConstants.eStructureType.COATED Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2) + (sngTextWidth / 2)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            ElseIf _eStructureType = MConstants.eStructureType.DUAL_COATED Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2) - (sngTextWidth / 2)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        End If

        ' These If blocks test _eStructureGroup against different values, so at most one of them
        ' sets the arrow head. Differential coplanar labels are centred on the substrate.
        If (_eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR) AndAlso (_eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Or _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
            pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2)
            pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
        End If
        ' Only GROUNDSTRIPS is handled for single-ended coplanar. A single-ended coplanar
        ' WAVEGUIDE keeps the (0, 0) arrow head.
        If _eStructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 4) + (sngTextWidth / 2)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        End If

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The gap between the arrow head and the line start is one text height here, not the 1.2
        ' used elsewhere.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y + sngTextHeight
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The lines share CreateLabel_CoatingC1's geometry. They end one gap plus 1 px above the
        ' edge and 1 px below it, and the inverted case mirrors them.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - sngSpacingVertical - 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY + sngSpacingVertical + 1
        End If

        ReDim Preserve udtLineHolderArray(UBound(udtLineHolderArray) + 1)

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY + (sngSpacingVertical * 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY + 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY - (sngSpacingVertical * 2)
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - 1
        End If

        'Add a new entry
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntArrowHead, udtLineHolderArray, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)


    End Sub

    ''' <summary>
    ''' Uses the CSEr offsets of 0.3 and 0.38 with the C1 style of two opposing lines. The default
    ''' arrow X is a quarter of the first substrate width from its left edge.
    ''' </summary>
    Private Sub CreateLabel_CoatingCS1(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)

        '*************************************************************************
        'This sub will create the paths encountered on a coplanar structure that
        'uses the CS1 data.
        '*************************************************************************

        Dim pntArrowHead As System.Drawing.PointF

        Dim sngTextWidth, sngTextHeight As Single
        Dim sngSpacingVertical As Single
        Dim sngSpacingHorizontal As Single
        Dim sngSubstrateY As Single

        Dim objSizeFTextSize As System.Drawing.SizeF

        Dim udtLineHolderArray() As udtLineCoordinateType

        objSizeFTextSize = New System.Drawing.SizeF

        'This is used for the gap between lines
        sngSpacingVertical = Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F

        'Redim the line holder array
        ReDim udtLineHolderArray(0)

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        If StructureIsInverted = True Then
            sngSubstrateY = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            sngSpacingHorizontal = TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3
        Else
            sngSubstrateY = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngSpacingHorizontal = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
        End If

        'Find the length of the text
        objSizeFTextSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        sngTextWidth = objSizeFTextSize.Width
        sngTextHeight = objSizeFTextSize.Height

        'Find the coordinate of the arrow head
        'Position the extensions lines for easy measurement
        pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 4)
        pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal

        ' For GROUNDSTRIPS the arrow sits half a gap left of the substrate's left edge, which is 4
        ' px with a gap of 8. For WAVEGUIDE the width is divided by 3.5 for single-ended and 3.75
        ' for differential.
        If _eStructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X - (sngSpacingVertical / 2)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            ElseIf _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 3.5)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        ElseIf _eStructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X - (sngSpacingVertical / 2)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            ElseIf _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                pntArrowHead.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 3.75)
                pntArrowHead.Y = sngSubstrateY + sngSpacingHorizontal
            End If
        End If

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y + (sngTextHeight * 1.2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The first line stops two gaps plus 1 px above the edge, so with Y 100 and gap 8 it ends
        ' at 83.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - (sngSpacingVertical * 2) - 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = pntArrowHead.Y
            ' When inverted, this line instead ends one gap plus 1 px below the bottom edge, for
            ' example at 259 for an edge at 250.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY + sngSpacingVertical + 1
        End If

        ReDim Preserve udtLineHolderArray(UBound(udtLineHolderArray) + 1)

        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.X = pntArrowHead.X - (sngTextWidth / 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY + (sngSpacingVertical * 2)
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.X = pntArrowHead.X - (sngTextWidth / 2)
        ' The upright second line runs from 116 up to 93, past the edge by one gap less 1 px. Its
        ' tip and the first line's tip at 83 both lie above the edge.
        udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - sngSpacingVertical + 1
        'Set the line style to dashed
        udtLineHolderArray(UBound(udtLineHolderArray))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        'Take care of inversion
        If StructureIsInverted = True Then
            ' When inverted, the second line comes from two gaps above the bottom edge to 1 px
            ' above it, for example from 234 to 249.
            udtLineHolderArray(UBound(udtLineHolderArray))._pntStart.Y = sngSubstrateY - (sngSpacingVertical * 2)
            udtLineHolderArray(UBound(udtLineHolderArray))._pntEnd.Y = sngSubstrateY - 1
        End If

        'Add a new entry
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntArrowHead, udtLineHolderArray, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ' Grows _parameter so a free top slot remains for the next label.
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub

#End Region


End Class
