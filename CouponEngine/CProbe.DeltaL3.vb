Partial Public NotInheritable Class CProbe

#Region "Atlas Delta L3"

    ''' <summary>
    ''' A plain ReDim throws away any earlier array, so every call rebuilds the footprint from
    ''' scratch. Indexes are written as literals, so each ReDim Preserve must come before the entry
    ''' it makes room for. Inserting a pad means renumbering every entry after it.
    ''' </summary>
    Public Sub Generate_ATLAS_DELTA_L3_ProbeFootprint()
        ' After this ReDim the array has exactly one slot, so UBound is 0 and index 0 can be
        ' written without growing it first. The method ends with 17 entries, indexes 0 to 16.
        ReDim _ProbeFootPrintArray_ATLAS_DELTA_L3(0)
        ' Entries 0 to 3 mark the corners of a 0.25 by 0.1 rectangle, starting at the origin.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(0).Position = New PointF(0, 0)
        ' Only entries 9 and 10 are SIGNAL. Every other entry in this footprint is NONE.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(0).Type = ePADTYPE.NONE
        ' All 17 entries in this footprint are ROUND, so no entry here differs in shape.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(0).Shape = eSHAPE.ROUND

        ' UBound is 0 at this point, so the array grows to UBound 1. That matches the literal
        ' index 1 on the next lines.
        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(1).Position = New PointF(0, 0.1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(1).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(1).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Together with entry 3, this marks the far edge of the rectangle at x 0.25. Every other
        ' entry lies between x 0 and x 0.25.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(2).Position = New PointF(0.25, 0.1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(2).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(2).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(3).Position = New PointF(0.25, 0)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(3).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(3).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Entries 4 to 6 form a column at x 0.06836, at y 0, 0.05 and 0.1. That puts pads on the
        ' bottom edge, the centre line and the top edge.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(4).Position = New PointF(0.06836, 0)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(4).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(4).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(5).Position = New PointF(0.06836, 0.05)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(5).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(5).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(6).Position = New PointF(0.06836, 0.1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(6).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(6).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Entries 7 and 8 form a second column at x 0.11636, which is 0.11636 - 0.06836 = 0.048 to
        ' the right. This column has no centre pad, and it is written top first.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(7).Position = New PointF(0.11636, 0.1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(7).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(7).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(8).Position = New PointF(0.11636, 0)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(8).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(8).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' The two signal pads mirror each other about y = 0.05 (0.05 - 0.0197 and 0.05 + 0.0197),
        ' which gives a 0.0394 pitch.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position = New PointF(0.1496, 0.0303)
        ' Entries 9 and 10 are the only SIGNAL entries here. Code that looks for signal pads by
        ' Type will find only this pair.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(9).Type = ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_DELTA_L3(9).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Keep this x equal to entry 9's x of 0.1496, or the pair stops lining up vertically.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(10).Position = New PointF(0.1496, 0.0697)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(10).Type = ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_DELTA_L3(10).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' These two entries are also mirrored about y = 0.05, at 0.05 - 0.01475 and 0.05 +
        ' 0.01475.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(11).Position = New PointF(0.1894, 0.03525)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(11).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(11).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Entry 12's x must stay equal to entry 11's x of 0.1894, or the pair stops lining up
        ' vertically.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(12).Position = New PointF(0.1894, 0.06475)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(12).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(12).Shape = eSHAPE.ROUND


        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Entries 13 and 14 mirror entries 15 and 16 about y = 0.05 (0.05 - 0.0997 and 0.05 +
        ' 0.0997). Both pairs use the same x values, which are 0.0393 apart.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(13).Position = New PointF(0.00898, -0.0497)
        ' A y of -0.0497 lies below the rectangle's bottom edge at y 0. With entries 15 and 16 at
        ' 0.1497, the footprint spans y -0.0497 to 0.1497, which is wider than the 0 to 0.1 band.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(13).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(13).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(14).Position = New PointF(0.04828, -0.0497)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(14).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(14).Shape = eSHAPE.ROUND


        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' Entry 15 reuses entry 13's x of 0.00898, and only the sign of its offset from y 0.05
        ' changes.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(15).Position = New PointF(0.00898, 0.1497)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(15).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(15).Shape = eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_DELTA_L3(UBound(_ProbeFootPrintArray_ATLAS_DELTA_L3) + 1)
        ' This is the last entry, so the final UBound is 16. Adding a pad after it needs another
        ' ReDim Preserve followed by writes to index 17.
        _ProbeFootPrintArray_ATLAS_DELTA_L3(16).Position = New PointF(0.04828, 0.1497)
        _ProbeFootPrintArray_ATLAS_DELTA_L3(16).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_DELTA_L3(16).Shape = eSHAPE.ROUND

    End Sub

#End Region

End Class
