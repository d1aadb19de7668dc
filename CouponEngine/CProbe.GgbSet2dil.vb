' Builds a probe footprint as a list of points, each with a position, a pad type and a shape, in
' one array shared by the class. The two methods describe two layouts and both write to that same
' array, so whichever ran last defines the footprint. Each method first resets the array to one
' element. It then grows the array by one slot before filling that slot, so the array's upper
' bound always equals the index just written.
Imports Microsoft.Win32
Imports Metrics

Partial Public NotInheritable Class CProbe

    ''' <summary>
    ''' Fills the array with nine points, indices 0 to 8: four rectangle corners, a column of three
    ''' pads and two SIGNAL pads. Every point is ROUND, and all but the last two are of type NONE.
    ''' </summary>
    Public Sub Generate_ATLAS_GGB_SET2DIL_REV2_ProbeFootprint()
        ' ReDim without Preserve drops whatever an earlier call of either method left behind, so
        ' repeated calls never pile up points; after this line UBound is 0.
        ReDim _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0)

        ' Indices 0 to 3 trace the corners of a 0.16 by 0.18 rectangle: from the origin up to (0,
        ' 0.18), across to (0.16, 0.18), then down to (0.16, 0).
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position = New PointF(0, 0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Shape = MConstants_MISC.eSHAPE.ROUND

        ' Each grow step adds exactly one slot, so the hard-coded index on the following lines
        ' must equal the new UBound. An index one past it would throw IndexOutOfRangeException,
        ' and a skipped index would leave a default-valued slot in the footprint.
        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)

        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position = New PointF(0, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)

        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position = New PointF(0.16, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position = New PointF(0.16, 0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        ' Pads 4 to 6 share x = 0.0565 and step up by 0.03 in y, from 0.06 to 0.12.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position = New PointF(0.0565, 0.06)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position = New PointF(0.0565, 0.09)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position = New PointF(0.0565, 0.12)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        ' Pads 7 and 8 are the only SIGNAL pads and sit at x = 0.08, half the rectangle's width.
        ' Their y values, 0.08114 and 0.09886, are 0.01772 apart and centred on 0.09, the y of the
        ' middle NONE pad at index 5.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position = New PointF(0.08, 0.08114)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        ' This is the last slot, so UBound ends at 8 and the footprint has nine elements.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position = New PointF(0.08, 0.09886)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Shape = MConstants_MISC.eSHAPE.ROUND

    End Sub

    ''' <summary>
    ''' Fills the same array with twelve points, indices 0 to 11. The first nine match the REV2
    ''' layout, except that the NONE column at indices 4 to 6 moves from x = 0.0565 to x = 0.055.
    ''' Three more NONE pads are then appended.
    ''' </summary>
    Public Sub Generate_ATLAS_GGB_SET2DIL_REV3_ProbeFootprint()
        ' This is the same reset as in the REV2 method, so calling one method after the other
        ' replaces the footprint rather than merging the two layouts.
        ReDim _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0)

        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position = New PointF(0, 0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)

        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position = New PointF(0, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)

        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position = New PointF(0.16, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position = New PointF(0.16, 0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position = New PointF(0.055, 0.06)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position = New PointF(0.055, 0.09)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position = New PointF(0.055, 0.12)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        ' The SIGNAL pair is the same as in REV2 and is still centred on y = 0.09.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position = New PointF(0.08, 0.08114)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position = New PointF(0.08, 0.09886)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Shape = MConstants_MISC.eSHAPE.ROUND

        ' Indices 9 to 11 form a second NONE column at x = 0.12. Its y values step by 0.04 instead
        ' of 0.03, running 0.05, 0.09, 0.13, with the middle pad again at 0.09.
        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position = New PointF(0.12, 0.05)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position = New PointF(0.12, 0.09)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL) + 1)
        ' This final append leaves UBound at 11, so any further pad needs another grow step and
        ' index 12.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position = New PointF(0.12, 0.13)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Shape = MConstants_MISC.eSHAPE.ROUND

    End Sub

End Class
