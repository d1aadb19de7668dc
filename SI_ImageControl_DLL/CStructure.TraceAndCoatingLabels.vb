' Builds dimension and callout labels for the drawn cross-section: trace thickness, trace-to-trace
' and trace-to-ground-strip gaps, the lower and upper widths of a ground strip, and resin and
' coating callouts. Each method measures its text with the given Graphics and the shared
' _fntLabelFont. It then places the text relative to substrate edges or to the vertices of the
' shape it describes, and builds extension lines plus arrow or leader segments as
' udtLineCoordinateType values. Most methods move the label between the top and bottom of the
' substrate stack according to StructureIsInverted. Every method writes a new CParamLabel into the
' last slot of _parameter and then grows the array by one, so _parameter keeps an empty trailing
' slot and holds labels in call order; the shapes' vertices must already be set before these run.
Partial Public Class CStructure
    'enumerations
    'substructures and components

#Region "Label Creation"
    ''' <summary>
    ''' Labels the thickness of one trace. The text sits to the right of the substrate, two text
    ''' widths beyond its right edge, and is vertically centred on the trace. Two horizontal
    ''' extension lines mark the trace's vertex 1 and vertex 2 heights, and an arrow comes from
    ''' outside toward each line. Only the substrate's TopLeft and SubstrateWidth are read.
    ''' </summary>
    Private Sub CreateLabel_TraceT1(ByVal pstrLabel As String, ByRef pCurrentTrace As CTrace, ByRef pCurrentSubstrate As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim udtVerticalTraceHeightDimension, udtHorizontalTraceLengthDimension2 As udtLineCoordinateType
        Dim arrudtTraceArrowsDimensions(0) As udtLineCoordinateType
        Dim intUpperVertexofTopTrace As Integer
        ' Picks vertex 2 when vertex 0 has the smaller Y, otherwise vertex 1. The label Y is that
        ' vertex's Y plus half the absolute trace height minus half the text height; e.g. vertex Y
        ' 200, TraceHeight -10 and text height 12 give 200 + 5 - 6 = 199.
        If pCurrentTrace.Vertices(0).Y < pCurrentTrace.Vertices(2).Y Then
            intUpperVertexofTopTrace = 2
        Else
            intUpperVertexofTopTrace = 1
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' Example: substrate left 50, width 200 and text width 30 give X = 50 + 200 + 60 = 310;
        ' the extension lines then stop at 280 and both arrows run at X = 274.
        pntLabelPosition.X = pCurrentSubstrate.TopLeft.X + pCurrentSubstrate.SubstrateWidth + grfLabelSize.Width * 2
        pntLabelPosition.Y = pCurrentTrace.Vertices(intUpperVertexofTopTrace).Y + System.Math.Abs(pCurrentTrace.TraceHeight) / 2 - grfLabelSize.Height / 2
        'vertical line from bottom vertex of the top trace
        udtVerticalTraceHeightDimension._pntStart = pCurrentTrace.Vertices(2) 'bottom trace vertex
        ' The line ends one text width left of the label X so it stops short of the text; its Y is
        ' taken from the trace's vertex 2.
        udtVerticalTraceHeightDimension._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width
        udtVerticalTraceHeightDimension._pntEnd.Y = pCurrentTrace.Vertices(2).Y
        udtVerticalTraceHeightDimension._intLineStyle = eLineType.PlainLine
        ' When the ground-strip array's upper bound is exactly 1, the line starts instead at
        ' vertex 2 of the element at index 1, while its end keeps the trace's vertex 2 height; for
        ' any other bound the trace's own vertex is the start.
        If UBound(_groundStripWaveguide) = 1 Then
            udtVerticalTraceHeightDimension._pntStart = _groundStripWaveguide(UBound(_groundStripWaveguide)).Vertices(2)
        End If
        'horizontal line from the upper vertex of the lower trace
        udtHorizontalTraceLengthDimension2._pntStart.X = pCurrentSubstrate.TopLeft.X + pCurrentSubstrate.SubstrateWidth 'top trace upper vertex
        ' The second extension line starts at the substrate's right edge rather than at a trace
        ' vertex, runs at vertex 1's height, and ends at the same X as the first.
        udtHorizontalTraceLengthDimension2._pntStart.Y = pCurrentTrace.Vertices(1).Y
        udtHorizontalTraceLengthDimension2._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width
        udtHorizontalTraceLengthDimension2._pntEnd.Y = pCurrentTrace.Vertices(1).Y
        udtHorizontalTraceLengthDimension2._intLineStyle = eLineType.PlainLine
        'vertical arrow is drawn upwards
        If udtVerticalTraceHeightDimension._pntStart.Y > udtHorizontalTraceLengthDimension2._pntStart.Y Then
            'bottom line
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            ' The branch is chosen by comparing the two lines' start Ys. Here the first line is
            ' lower on screen (larger Y), so its arrow begins two text heights below it, and the
            ' other line's arrow begins two text heights above. Both arrows share an X 1.2 text
            ' widths left of the label, slightly left of where the extension lines stop.
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = udtVerticalTraceHeightDimension._pntEnd.Y + grfLabelSize.Height * 2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            ' The arrow ends one pixel above the first line's Y.
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = udtVerticalTraceHeightDimension._pntEnd.Y - 1
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.ArrowOptions
            ' Grows the one-element array to hold the second arrow; from here on, UBound points at
            ' the new element.
            ReDim Preserve arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions) + 1)
            'top line
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = udtHorizontalTraceLengthDimension2._pntEnd.Y - grfLabelSize.Height * 2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            ' Ends one pixel below the other line's Y, so each arrow stops at its own line from
            ' the outside.
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = udtHorizontalTraceLengthDimension2._pntEnd.Y + 1
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.ArrowOptions
        Else
            'bottom line
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            ' Else branch: the first line is the upper one or level with the other. Its arrow
            ' begins two text heights above it and ends one pixel above its Y, while the other
            ' line's arrow begins two text heights below and ends one pixel below its Y.
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = udtVerticalTraceHeightDimension._pntEnd.Y - grfLabelSize.Height * 2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = udtVerticalTraceHeightDimension._pntEnd.Y - 1
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.ArrowOptions
            ReDim Preserve arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions) + 1)
            'top line
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = udtHorizontalTraceLengthDimension2._pntEnd.Y + grfLabelSize.Height * 2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width * 1.2
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = udtHorizontalTraceLengthDimension2._pntEnd.Y + 1
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.ArrowOptions
        End If
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, udtVerticalTraceHeightDimension, udtHorizontalTraceLengthDimension2, arrudtTraceArrowsDimensions, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ' Keeps the trailing empty slot in _parameter that the next label call writes into;
        ' without it, the next call would overwrite this label.
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_TraceT1
    ''' <summary>
    ''' Labels the horizontal gap between two traces, from the first trace's vertex 1 to the second
    ''' trace's vertex 0. Vertical extension lines run from both vertices to the label's height,
    ''' with one tail-style arrow between them.
    ''' </summary>
    Private Sub CreateLabel_TraceS1(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSecondTrace As CTrace, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim udtTraceToTraceDimension1, udtTraceToTraceDimension2 As udtLineCoordinateType
        Dim arrudtTraceToTraceArrow(0) As udtLineCoordinateType
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            ' Inverted: the dimension goes below the stack, starting at the bottom edge of the
            ' substrate at index UBound-1 and moving down by 0.3 × TotalSubstrates × that
            ' substrate's height. E.g. top 100, height 50 and two substrates give 150 + 30 = 180.
            ' The array needs at least two elements for UBound-1 to be a valid index.
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3)
        Else
            ' Not inverted: the dimension goes above the first substrate's top edge by 0.38 ×
            ' TotalSubstrates × the height of the substrate at UBound-1; e.g. top 100, height 50
            ' and two substrates give 100 - 38 = 62.
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' X is the midpoint of the gap shifted right by half the text width; e.g. vertices at 100
        ' and 160 with text width 20 give 130 + 10 = 140.
        pntLabelPosition.X = pFirstTrace.Vertices(1).X + (pSecondTrace.Vertices(0).X - pFirstTrace.Vertices(1).X) / 2 + grfLabelSize.Width / 2
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'vertical line from first upper trace to final point of horizontal line
        udtTraceToTraceDimension1._pntStart = pFirstTrace.Vertices(1)
        udtTraceToTraceDimension1._pntEnd.X = pFirstTrace.Vertices(1).X
        ' With the label above the stack, the extension lines end one text height below the label
        ' Y.
        udtTraceToTraceDimension1._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height * 1
        udtTraceToTraceDimension1._intLineStyle = eLineType.PlainLine
        'vertical line from back to SQRT substrate edge to final point of horizontal line
        udtTraceToTraceDimension2._pntStart = pSecondTrace.Vertices(0)
        udtTraceToTraceDimension2._pntEnd.X = pSecondTrace.Vertices(0).X
        udtTraceToTraceDimension2._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height * 1
        udtTraceToTraceDimension2._intLineStyle = eLineType.PlainLine
        ' When inverted the label is below the stack, so both lines are shortened to stop 0.3 text
        ' heights above the label Y.
        If StructureIsInverted Then
            udtTraceToTraceDimension1._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
            udtTraceToTraceDimension2._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
        End If
        'label line
        arrudtTraceToTraceArrow(UBound(arrudtTraceToTraceArrow))._pntStart.X = pFirstTrace.Vertices(1).X + 1
        ' The arrow runs along the lines' shared end height, inset one pixel from each extension
        ' line so its ends sit just inside the gap.
        arrudtTraceToTraceArrow(UBound(arrudtTraceToTraceArrow))._pntStart.Y = udtTraceToTraceDimension1._pntEnd.Y
        arrudtTraceToTraceArrow(UBound(arrudtTraceToTraceArrow))._pntEnd.X = pSecondTrace.Vertices(0).X - 1
        arrudtTraceToTraceArrow(UBound(arrudtTraceToTraceArrow))._pntEnd.Y = udtTraceToTraceDimension2._pntEnd.Y
        arrudtTraceToTraceArrow(UBound(arrudtTraceToTraceArrow))._intLineStyle = eLineType.TailArrowOption
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, udtTraceToTraceDimension1, udtTraceToTraceDimension2, arrudtTraceToTraceArrow, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_TraceS1
    ''' <summary>
    ''' Same layout as the trace-to-trace label, but measures from the trace's vertex 1 to the
    ''' ground strip's vertex 0.
    ''' </summary>
    Private Sub CreateLabel_TraceD1(ByVal pstrLabel As String, ByRef pSecondTrace As CTrace, ByRef pSecondGroundStrip As CGroundStripWaveguide, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim udtTraceToGroundStrip1, udtTraceToGroundStrip2 As udtLineCoordinateType
        Dim arrudtTraceToGroundStripArrow(0) As udtLineCoordinateType
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            ' The placement rules and factors match the trace-to-trace label: 0.3 below the stack
            ' when inverted, 0.38 above it otherwise.
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3)
        Else
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        pntLabelPosition.X = pSecondTrace.Vertices(1).X + (pSecondGroundStrip.Vertices(0).X - pSecondTrace.Vertices(1).X) / 2 + grfLabelSize.Width / 2
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'special case: "D" label for COPLANAR DUAL-COATED y-coordinate of label lies below the trace width lines, not to cause a protrusion of dimension lines
        If ((StructureGroup = eStructureGroup.SINGLE_ENDED_COPLANAR) Or (StructureGroup = eStructureGroup.DIFFERENTIAL_COPLANAR)) _
            AndAlso (StructureType = eStructureType.DUAL_COATED) Then
            ' For coplanar groups with dual coating, the offset is replaced by a quarter of the
            ' edge's own Y value. E.g. edge Y 200 gives 150 when inverted and 250 otherwise, so
            ' for a positive edge Y the label moves toward the stack instead of away from it. X is
            ' recomputed with the same formula as before.
            If StructureIsInverted Then
                pntLabelPosition.X = pSecondTrace.Vertices(1).X + (pSecondGroundStrip.Vertices(0).X - pSecondTrace.Vertices(1).X) / 2 + grfLabelSize.Width / 2
                pntLabelPosition.Y = sngHorizontalLineYCoordinate - sngHorizontalLineYCoordinate * 0.25
            Else
                pntLabelPosition.X = pSecondTrace.Vertices(1).X + (pSecondGroundStrip.Vertices(0).X - pSecondTrace.Vertices(1).X) / 2 + grfLabelSize.Width / 2
                pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngHorizontalLineYCoordinate * 0.25
            End If
        End If
        'vertical line from first upper trace to final point of horizontal line
        udtTraceToGroundStrip1._pntStart = pSecondTrace.Vertices(1)
        udtTraceToGroundStrip1._pntEnd.X = pSecondTrace.Vertices(1).X
        ' As in the trace-to-trace label, the lines end one text height past the label Y when not
        ' inverted, and 0.3 text heights short of it when inverted.
        udtTraceToGroundStrip1._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
        udtTraceToGroundStrip1._intLineStyle = eLineType.PlainLine
        'vertical line from back to SQRT substrate edge to final point of horizontal line
        udtTraceToGroundStrip2._pntStart = pSecondGroundStrip.Vertices(0)
        udtTraceToGroundStrip2._pntEnd.X = pSecondGroundStrip.Vertices(0).X
        udtTraceToGroundStrip2._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
        udtTraceToGroundStrip2._intLineStyle = eLineType.PlainLine
        If StructureIsInverted Then
            udtTraceToGroundStrip1._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
            udtTraceToGroundStrip2._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
        End If
        'label line
        arrudtTraceToGroundStripArrow(UBound(arrudtTraceToGroundStripArrow))._pntStart.X = pSecondTrace.Vertices(1).X + 1
        ' Both arrow ends take the first extension line's end Y, which always equals the second
        ' line's, so the arrow is horizontal.
        arrudtTraceToGroundStripArrow(UBound(arrudtTraceToGroundStripArrow))._pntStart.Y = udtTraceToGroundStrip1._pntEnd.Y
        arrudtTraceToGroundStripArrow(UBound(arrudtTraceToGroundStripArrow))._pntEnd.X = pSecondGroundStrip.Vertices(0).X - 1
        arrudtTraceToGroundStripArrow(UBound(arrudtTraceToGroundStripArrow))._pntEnd.Y = udtTraceToGroundStrip1._pntEnd.Y
        arrudtTraceToGroundStripArrow(UBound(arrudtTraceToGroundStripArrow))._intLineStyle = eLineType.TailArrowOption
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, udtTraceToGroundStrip1, udtTraceToGroundStrip2, arrudtTraceToGroundStripArrow, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_TraceD1
    ''' <summary>
    ''' Labels the ground strip's lower width: extension lines run from vertices 0 and 1, and a
    ''' tail-style arrow spans LowerWidth. Unlike the gap labels, the side is swapped: the label
    ''' goes above the stack when inverted and below it otherwise.
    ''' </summary>
    Private Sub CreateLabel_TraceG1(ByVal pstrLabel As String, ByRef pGroundStrip As CGroundStripWaveguide, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim udtGroundStripOffSet1, udtGroundStripOffSet2 As udtLineCoordinateType
        Dim arrudtGroundStripArrows(0) As udtLineCoordinateType
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            ' Inverted: above the first substrate's top by 0.25 × TotalSubstrates × the height of
            ' substrate UBound-1.
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.25)
        Else
            ' Not inverted: below the bottom of substrate UBound-1 by 0.2 × TotalSubstrates × its
            ' height; e.g. bottom 150, height 50 and two substrates give 170.
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.2)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' X is the strip's centre (vertex 0 plus half LowerWidth) shifted right by half the text
        ' width.
        pntLabelPosition.X = pGroundStrip.Vertices(0).X + pGroundStrip.LowerWidth / 2 + grfLabelSize.Width / 2
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'vertical line from first upper trace to final point of horizontal line
        udtGroundStripOffSet1._pntStart = pGroundStrip.Vertices(0)
        udtGroundStripOffSet1._pntEnd.X = pGroundStrip.Vertices(0).X
        ' These end Ys are always replaced by the branch below; only the start points and X values
        ' set here are kept.
        udtGroundStripOffSet1._pntEnd.Y = pntLabelPosition.Y
        udtGroundStripOffSet1._intLineStyle = eLineType.PlainLine
        'vertical line from back to SQRT substrate edge to final point of horizontal line
        udtGroundStripOffSet2._pntStart = pGroundStrip.Vertices(1)
        udtGroundStripOffSet2._pntEnd.X = pGroundStrip.Vertices(1).X
        udtGroundStripOffSet2._pntEnd.Y = pntLabelPosition.Y
        udtGroundStripOffSet2._intLineStyle = eLineType.PlainLine
        ' Inverted, with the label above, the lines end one text height below the label Y;
        ' otherwise, with the label below, they stop 0.3 text heights above it.
        If StructureIsInverted Then
            udtGroundStripOffSet1._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
            udtGroundStripOffSet2._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
        Else
            udtGroundStripOffSet1._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
            udtGroundStripOffSet2._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
        End If
        'label line
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntStart.X = pGroundStrip.Vertices(0).X + 1
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntStart.Y = udtGroundStripOffSet1._pntEnd.Y
        ' The right end is vertex 0's X plus LowerWidth minus one pixel rather than vertex 1's X;
        ' both ends use the extension lines' shared end Y.
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntEnd.X = pGroundStrip.Vertices(0).X + pGroundStrip.LowerWidth - 1
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntEnd.Y = udtGroundStripOffSet2._pntEnd.Y
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._intLineStyle = eLineType.TailArrowOption
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, udtGroundStripOffSet1, udtGroundStripOffSet2, arrudtGroundStripArrows, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_TraceG1
    ''' <summary>
    ''' Labels the ground strip's upper width, measured between vertices 3 and 2. It goes on the
    ''' same side as the gap labels: below the stack when inverted and above it otherwise, with the
    ''' same 0.3 and 0.38 factors.
    ''' </summary>
    Private Sub CreateLabel_TraceG2(ByVal pstrLabel As String, ByRef pGroundStrip As CGroundStripWaveguide, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim udtGroundStripOffSet1, udtGroundStripOffSet2 As udtLineCoordinateType
        Dim arrudtGroundStripArrows(0) As udtLineCoordinateType
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3)
        Else
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.38)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' Centres on vertex 3 plus half UpperWidth, then shifts right by half the text width; e.g.
        ' vertex 3 at 400, UpperWidth 60 and text width 20 give 440.
        pntLabelPosition.X = pGroundStrip.Vertices(3).X + pGroundStrip.UpperWidth / 2 + grfLabelSize.Width / 2
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'vertical line from first upper trace to final point of horizontal line
        udtGroundStripOffSet1._pntStart = pGroundStrip.Vertices(3)
        udtGroundStripOffSet1._pntEnd.X = pGroundStrip.Vertices(3).X
        ' The lines end one text height past the label Y, or 0.3 text heights short of it when
        ' inverted, as in the gap labels.
        udtGroundStripOffSet1._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
        udtGroundStripOffSet1._intLineStyle = eLineType.PlainLine
        'vertical line from back to SQRT substrate edge to final point of horizontal line
        udtGroundStripOffSet2._pntStart = pGroundStrip.Vertices(2)
        udtGroundStripOffSet2._pntEnd.X = pGroundStrip.Vertices(2).X
        udtGroundStripOffSet2._pntEnd.Y = pntLabelPosition.Y + grfLabelSize.Height
        udtGroundStripOffSet2._intLineStyle = eLineType.PlainLine
        If StructureIsInverted Then
            udtGroundStripOffSet1._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
            udtGroundStripOffSet2._pntEnd.Y = pntLabelPosition.Y - grfLabelSize.Height * 0.3
        End If
        'label line
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntStart.X = pGroundStrip.Vertices(3).X + 1
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntStart.Y = udtGroundStripOffSet1._pntEnd.Y
        ' The right end is vertex 3's X plus UpperWidth minus one pixel rather than vertex 2's X;
        ' both ends use the first line's end Y.
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntEnd.X = pGroundStrip.Vertices(3).X + pGroundStrip.UpperWidth - 1
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._pntEnd.Y = udtGroundStripOffSet1._pntEnd.Y
        arrudtGroundStripArrows(UBound(arrudtGroundStripArrows))._intLineStyle = eLineType.TailArrowOption
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, udtGroundStripOffSet1, udtGroundStripOffSet2, arrudtGroundStripArrows, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_TraceG2
    ''' <summary>
    ''' Callout for the resin puddle. The text is placed outside the stack, and one dashed leader
    ''' runs from the label to the puddle's vertical middle. There are no extension lines, so the
    ''' shorter CParamLabel overload is used.
    ''' </summary>
    Private Sub CreateLabel_CoatingREr(ByVal pstrLabel As String, ByRef pResinPuddle As CResinPuddling, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        Dim sngResinPuddlingHeight As Single = _trace(LBound(_trace)).TraceHeight
        Dim arrudtTraceArrowsDimensions(0) As udtLineCoordinateType
        'calc y-coordinate of trace to trace separation dimension
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            ' Inverted: above the first substrate's top by 0.35 × TotalSubstrates × the height of
            ' substrate UBound-1; otherwise below that substrate's bottom by 0.3 × the same
            ' product.
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.35)
        Else
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.3)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        ' X is the puddle's vertex 0 plus two thirds of ResinShorterWidth (dividing by 1.5); e.g.
        ' vertex 0 at 100 and width 30 give 120.
        pntLabelPosition.X = pResinPuddle.Vertices(0).X + pResinPuddle.ResinShorterWidth / 1.5
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'vertical line from API vertex back to substrate point of horizontal line
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width / 2
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = pntLabelPosition.Y
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width / 2
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = pResinPuddle.Vertices(0).Y + pResinPuddle.ResinHeight / 2
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.DashedLine
        ' When inverted the label is above the stack, so the leader starts one text height below
        ' the label Y instead of at it.
        If StructureIsInverted Then
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = pntLabelPosition.Y + grfLabelSize.Height
        End If
        'labels
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, arrudtTraceArrowsDimensions, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_CoatingREr
    ''' <summary>
    ''' Callout for the coating near the first trace. The label goes outside the stack near its left
    ''' edge, with one dashed leader running from the label to a height derived from the first
    ''' trace's height.
    ''' </summary>
    Private Sub CreateLabel_CoatingCEr(ByVal pstrLabel As String, ByRef pFirstTrace As CTrace, ByRef pSubstrateArray() As CSubstrate, ByRef pgrfGraphics As System.Drawing.Graphics)
        Dim pntLabelPosition As PointF
        Dim grfLabelSize As New SizeF
        ' The coating thickness is taken as 80% of the first trace's height; here it only sets the
        ' label's X offset and the leader's end Y.
        Dim sngCoatingThickness As Single = _trace(LBound(_trace)).TraceHeight * 0.8
        Dim arrudtTraceArrowsDimensions(0) As udtLineCoordinateType
        'calc y-coordinate of trace to trace separation dimension
        Dim sngHorizontalLineYCoordinate, sngLabelYOffSet As Single
        'calc y-coordinate of trace to trace separation dimension
        If StructureIsInverted Then
            ' Inverted: below the bottom of substrate UBound-1 by 0.22 × TotalSubstrates × its
            ' height; otherwise above the first substrate's top by 0.27 × the same product.
            sngHorizontalLineYCoordinate = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight 'bottom strata
            sngLabelYOffSet = (TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.22)
        Else
            sngHorizontalLineYCoordinate = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngLabelYOffSet = -(TotalSubstrates * pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight * 0.27)
        End If
        grfLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)
        'special case of coating C for coplanar without GND plane
        If ((_eStructureGroup = eStructureGroup.SINGLE_ENDED_COPLANAR) Or (_eStructureGroup = eStructureGroup.DIFFERENTIAL_COPLANAR)) _
            AndAlso (_eCoplanarGroundStripsOrWaveguide = eCoplanarType.GROUNDSTRIPS) Then
            ' X is the first substrate's left edge plus four coating thicknesses for coplanar
            ' ground-strip layouts, and two otherwise. The absolute value keeps the offset
            ' rightward even for a negative height. E.g. trace height 10 gives thickness 8 and an
            ' offset of 32 or 16.
            pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + System.Math.Abs(sngCoatingThickness) * 4
        Else
            pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + System.Math.Abs(sngCoatingThickness) * 2
        End If
        pntLabelPosition.Y = sngHorizontalLineYCoordinate + sngLabelYOffSet
        'vertical line from first upper trace to final point of horizontal line
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.X = pntLabelPosition.X - grfLabelSize.Width / 2
        ' The leader starts 1.2 text heights below the label Y, just past the text when the label
        ' is above the stack.
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = pntLabelPosition.Y + grfLabelSize.Height * 1.2
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.X = pntLabelPosition.X - grfLabelSize.Width / 2
        ' End Y is the edge Y plus the first trace's height plus half the coating thickness; e.g.
        ' edge 100, height 10 and thickness 8 give 114.
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y = sngHorizontalLineYCoordinate + pFirstTrace.TraceHeight + sngCoatingThickness / 2
        arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._intLineStyle = eLineType.DashedLine
        'special case for SINGLE and DIFFERENTIAL BALANCED
        If (StructureGroup = eStructureGroup.SINGLE_ENDED) Or (StructureGroup = eStructureGroup.DIFFERENTIAL) Then
            ' For the single-ended and differential groups the trace height is taken off again,
            ' leaving edge Y plus half the thickness (104 in the example above).
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntEnd.Y -= pFirstTrace.TraceHeight
        End If
        ' When inverted the label is below the stack, so the leader starts at the label Y itself.
        If StructureIsInverted Then
            arrudtTraceArrowsDimensions(UBound(arrudtTraceArrowsDimensions))._pntStart.Y = pntLabelPosition.Y
        End If
        'label
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, intParameter_LineWidth, pntLabelPosition, arrudtTraceArrowsDimensions, _sngArrowHeadWidth, _sngArrowHeadHeight, pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub 'CreateLabel_CoatingCEr
#End Region

End Class 'CStructure
