' Builds the pad layout of a differential probe footprint from the probe name currently selected,
' storing ground and signal pads with their position, type and shape in the shared array
' _ProbeFootPrintArray_DIFF. The single method resets that array to one element and then grows it
' by one with ReDim Preserve before each further pad, so a known probe ends with three or four
' pads. In every matched case pad 0 is a rectangular ground pad at the origin and the other pads
' are placed relative to it. An unknown selection shows a localized message instead of adding
' pads.
Imports System.Drawing
Imports System.Resources
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class CProbe


    ''' <summary>
    ''' CurrentSelected_DifferentialProbe must be set before calling; each call replaces the
    ''' previous footprint rather than adding to it.
    ''' </summary>
    Public Sub Generate_Differential_ProbeFootprint_Style2And3()
        ' ReDim without Preserve discards any earlier pads, giving indexes 0 to 0, so switching
        ' probes never leaves stale pads behind.
        ReDim _ProbeFootPrintArray_DIFF(0)
        ' Matching is on the exact label text, so any change to a probe name elsewhere must be
        ' made here too; a doubled quote inside a literal is one quote character in the string.
        Select Case CurrentSelected_DifferentialProbe
            Case "ACC272 (IPD-100 /0.1"" 3PIN)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ' UBound plus one grows the array by exactly one, so after this line the upper
                ' bound is 1 and index 1 is valid; the hard-coded index on the following lines
                ' must track these resizes or the assignment throws IndexOutOfRangeException.
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                ' The two signal pads sit one row above ground and symmetric about it, at x of
                ' -0.05 and 0.05, so their spacing is 0.1, matching the 0.1 in the label.
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(-0.05, 0.1)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0.05, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND


            Case "ACC273 (IPD-100 /0.2"" 3PIN)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                ' Same three-pad shape as ACC272 with the signal pads at -0.1 and 0.1, giving the
                ' 0.2 spacing of the label.
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(-0.1, 0.1)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0.1, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND


            ' Two ground pads at x 0 and 0.4 bracket the signal pads at 0.1 and 0.3, so each
            ' signal pad sits 0.1 inside a ground pad and the signals are 0.2 apart.
            Case "ACC270 (IPD-100 /Standard)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0.4, 0)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0.1, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(3).Position = New PointF(0.3, 0.1)
                _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

            ' A 2 by 2 grid with 0.1 pitch in both directions: grounds in row y 0, each signal
            ' directly above a ground at y 0.1.
            Case "ACC274 (IPD-100 /0.1"", 4 pin Square)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0.1, 0)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(3).Position = New PointF(0.1, 0.1)
                _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

            ' Same grid as ACC274 but the columns are 0.2 apart, at x 0 and 0.2.
            Case "ACC275 (IPD-100 /0.2"", 4 pin)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0.2, 0)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(3).Position = New PointF(0.2, 0.1)
                _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

            ' Columns 0.3 apart and rows 0.1 apart, matching the 0.3 by 0.1 in the label.
            Case "ACC364 (IPD-100 /0.3""X0.1"")"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0.3, 0)
                _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(3).Position = New PointF(0.3, 0.1)
                _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

            ' No pads are added here, so the array is left with a single element that received no
            ' assignments.
            Case Else
                ' The message text is looked up by key in the localized resources, so it follows
                ' the resource set in use.
                MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))

        End Select


    End Sub
End Class
