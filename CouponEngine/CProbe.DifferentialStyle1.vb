' Builds the pad layout of a Style 1 differential probe into the shared _ProbeFootPrintArray_DIFF,
' choosing the layout by the exact text of CurrentSelected_DifferentialProbe. Every layout places
' the two signal pads on the Y axis, with pad 1 one pitch above the origin pad, and places the
' rectangular ground pads at X = -0.1. The array is cleared first and then grown one element at a
' time as each pad is written. An unmatched name shows a localized message and leaves the array
' with only its first element.
Option Strict Off
Option Explicit On


Imports System.Runtime.InteropServices
Imports System.Runtime.InteropServices.Marshal
Imports System.Runtime.CompilerServices.RuntimeHelpers
Imports Microsoft.VisualBasic
Imports Metrics
Imports System.Reflection.MethodBase
Imports StringTools

Partial Public NotInheritable Class CProbe

    '************************************************************************************
    'OPERATION:  Generate_Differential_ProbeFootprint_Style1()
    '
    'FUNCTION:
    'This function builds-up differential pad locations for various probe types.
    'These padLocations are in local coordinates of the probe origin.
    'Note that these footprints are for Style 1 differential probing.
    '
    '*************************************************************************************
    ''' <summary>
    ''' Rebuilds _ProbeFootPrintArray_DIFF for the selected differential probe. The two signal pads
    ''' always take indices 0 and 1, with ground pads after them. Pad 0 is the probe origin, and
    ''' every other position is relative to it.
    ''' </summary>
    Public Sub Generate_Differential_ProbeFootprint_Style1()


        ' ReDim without Preserve discards any pads from an earlier call, so a 4-pad layout cannot
        ' leave stale ground pads behind when a 3-pad probe is chosen next. It leaves exactly one
        ' element, index 0, ready for the first signal pad.
        ReDim _ProbeFootPrintArray_DIFF(0)
        ' Each Case must match the selected name character for character; a doubled quote inside a
        ' literal stands for one quote character in the compared value.
        Select Case CurrentSelected_DifferentialProbe

            Case "ACC272 (IPD-100 /0.1"" 3PIN)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ' Each ReDim Preserve grows the array by one while keeping the pads already
                ' written; it must come before the new index is assigned, or the write would fall
                ' outside the array.
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                ' The Y value of pad 1 is the signal pitch, so it differs by probe: 0.1 here, 0.2
                ' for the next two cases, and 0.3 for ACC364.
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' The single ground pad sits midway between the signals: the signals are at Y 0
                ' and 0.1, so the ground is at Y 0.05, offset 0.1 to the left.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, 0.05)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE


            Case "ACC273 (IPD-100 /0.2"" 3PIN)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.2)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' This uses the same midway rule with a pitch of 0.2: halfway between Y 0 and 0.2
                ' gives Y 0.1.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, 0.1)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE

            Case "ACC270 (IPD-100 /Standard)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.2)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' Here the two grounds lie outside the signal pair rather than between the
                ' signals: this one is 0.1 below pad 0, at Y -0.1.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, -0.1)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                _ProbeFootPrintArray_DIFF(3).Position = New PointF(-0.1, 0.3)
                _ProbeFootPrintArray_DIFF(3).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(3).Shape = MConstants_MISC.eSHAPE.RECTANGLE


            Case "ACC274 (IPD-100 /0.1"", 4 pin Square)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' In the 4-pin layouts, each ground pad sits 0.1 to the left of a signal pad at
                ' the same Y. With a pitch of 0.1, the four pads form a square with sides of 0.1.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, 0)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                _ProbeFootPrintArray_DIFF(3).Position = New PointF(-0.1, 0.1)
                _ProbeFootPrintArray_DIFF(3).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(3).Shape = MConstants_MISC.eSHAPE.RECTANGLE

            Case "ACC275 (IPD-100 /0.2"", 4 pin)"
                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.2)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' With a pitch of 0.2, the grounds again sit 0.1 to the left of each signal, so
                ' the four pads form a 0.1 by 0.2 rectangle rather than a square.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, 0)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                _ProbeFootPrintArray_DIFF(3).Position = New PointF(-0.1, 0.2)
                _ProbeFootPrintArray_DIFF(3).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(3).Shape = MConstants_MISC.eSHAPE.RECTANGLE

            Case "ACC364 (IPD-100 /0.3""X0.1"")"  '3pin Fanuc/tyco connector

                _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_DIFF(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                ' This probe has the widest pitch: pad 1 is at Y 0.3, three times the 0.1 ground
                ' offset in X.
                _ProbeFootPrintArray_DIFF(1).Position = New PointF(0, 0.3)
                _ProbeFootPrintArray_DIFF(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_DIFF(1).Shape = MConstants_MISC.eSHAPE.ROUND
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)

                ' Each ground pad sits directly left of a signal pad, at Y 0 and at Y 0.3,
                ' matching the ground rows of the other 4-pin layouts.
                _ProbeFootPrintArray_DIFF(2).Position = New PointF(-0.1, 0)
                _ProbeFootPrintArray_DIFF(2).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(2).Shape = MConstants_MISC.eSHAPE.RECTANGLE
                ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
                _ProbeFootPrintArray_DIFF(3).Position = New PointF(-0.1, 0.3)
                _ProbeFootPrintArray_DIFF(3).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_DIFF(3).Shape = MConstants_MISC.eSHAPE.RECTANGLE


            ' With no match, no pad is written. The array keeps the single element left by the
            ' ReDim at the top, so callers get a one-element array that this method did not fill.
            Case Else
                ' The message text is looked up by key from _locStringResource, so the shown
                ' wording depends on that resource set and not on this code.
                MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))
        End Select
    End Sub

End Class
