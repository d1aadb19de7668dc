' Builds three fixed probe footprints, each stored in its own class-level array of pad records
' that carry a position, a pad type and a shape. Each method first resets its array to a single
' element and then grows it one slot at a time with ReDim Preserve, filling each new slot by a
' hard-coded index. Calling a method again rebuilds its footprint rather than appending to it. The
' three methods touch separate arrays, so they can run in any order.
Option Strict Off
Option Explicit On

Imports System.Math


Partial Public NotInheritable Class CProbe

    Public Sub Generate_ATLAS_GGB_SET2DIL_REV3_REVERSE_ProbeFootprint()

        ' ReDim without Preserve throws away whatever the array held before, so the footprint
        ' always starts from one empty element; index 0 becomes the origin pad.
        ReDim _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(0).Position = New PointF(0.0, 0.0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(0).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(0).Shape = MConstants_MISC.eSHAPE.ROUND

        ' Each ReDim Preserve raises the upper bound by exactly one, so the literal index on the
        ' next lines must match the new bound: here UBound goes from 0 to 1 and element 1 is
        ' filled. Inserting or removing a pad means renumbering every later index.
        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        ' Pads 0 to 3 sit on the corners of a 0.16 by 0.18 rectangle, at (0,0), (0,0.18),
        ' (0.16,0.18) and (0.16,0), and all four are typed NONE.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(1).Position = New PointF(0.0, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(1).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(1).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(2).Position = New PointF(0.16, 0.18)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(2).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(2).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(3).Position = New PointF(0.16, 0.0)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(3).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(3).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        ' Pads 4 to 6 form a column at x = 0.105, with y at 0.06, 0.09 and 0.12, so they are 0.03
        ' apart.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(4).Position = New PointF(0.105, 0.06)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(4).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(4).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(5).Position = New PointF(0.105, 0.09)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(5).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(5).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(6).Position = New PointF(0.105, 0.12)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(6).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(6).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        ' Pads 7 and 8 are the only SIGNAL pads in this footprint. They share x = 0.08 and sit
        ' 0.01772 apart in y (0.09886 − 0.08114), centred on y = 0.09, the same height as pads 5
        ' and 10.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(7).Position = New PointF(0.0800, 0.08114)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(7).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(7).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(8).Position = New PointF(0.0800, 0.09886)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(8).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(8).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        ' Pads 9 to 11 form a second column at x = 0.04, with y at 0.05, 0.09 and 0.13, so they
        ' are 0.04 apart. When the method finishes, the array holds twelve elements, indices 0 to
        ' 11.
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(9).Position = New PointF(0.04, 0.05)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(9).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(9).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(10).Position = New PointF(0.04, 0.09)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(10).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(10).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(UBound(_ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE) + 1)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(11).Position = New PointF(0.04, 0.13)
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(11).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(11).Shape = MConstants_MISC.eSHAPE.ROUND


    End Sub


    Public Sub Generate_ATLAS_POLAR_S21_ProbeFootprint()

        ' Two pads: a round SIGNAL pad at the origin and a GROUND pad 0.1 away along y. The GROUND
        ' pad is the only RECTANGLE shape built in this file.
        ReDim _ProbeFootPrintArray_ATLAS_POLAR_S21(0)
        _ProbeFootPrintArray_ATLAS_POLAR_S21(0).Position = New PointF(0.0, 0.0)
        _ProbeFootPrintArray_ATLAS_POLAR_S21(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_POLAR_S21(0).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_POLAR_S21(UBound(_ProbeFootPrintArray_ATLAS_POLAR_S21) + 1)
        _ProbeFootPrintArray_ATLAS_POLAR_S21(1).Position = New PointF(0.0, 0.1)
        _ProbeFootPrintArray_ATLAS_POLAR_S21(1).Type = MConstants_MISC.ePADTYPE.GROUND
        _ProbeFootPrintArray_ATLAS_POLAR_S21(1).Shape = MConstants_MISC.eSHAPE.RECTANGLE

    End Sub

    Public Sub Generate_ATLAS_SPP_ProbeFootprint()

        ' The SIGNAL pad sits at the origin, and two NONE pads follow at x = −0.141 and x =
        ' +0.141. That places the signal pad midway between them, with the outer pads 0.282 apart.
        ReDim _ProbeFootPrintArray_ATLAS_SPP(0)
        _ProbeFootPrintArray_ATLAS_SPP(0).Position = New PointF(0.0, 0.0)
        _ProbeFootPrintArray_ATLAS_SPP(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_SPP(0).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_SPP(UBound(_ProbeFootPrintArray_ATLAS_SPP) + 1)
        _ProbeFootPrintArray_ATLAS_SPP(1).Position = New PointF(-0.141, 0.0)
        _ProbeFootPrintArray_ATLAS_SPP(1).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_SPP(1).Shape = MConstants_MISC.eSHAPE.ROUND

        ReDim Preserve _ProbeFootPrintArray_ATLAS_SPP(UBound(_ProbeFootPrintArray_ATLAS_SPP) + 1)
        _ProbeFootPrintArray_ATLAS_SPP(2).Position = New PointF(0.141, 0.0)
        _ProbeFootPrintArray_ATLAS_SPP(2).Type = MConstants_MISC.ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_SPP(2).Shape = MConstants_MISC.eSHAPE.ROUND

    End Sub

End Class
