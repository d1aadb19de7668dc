' Builds probe pad footprints as arrays of pad records, each with a position, a pad type and a
' shape. The probe kinds are a differential probe chosen by its selected name, an SMA probe, an
' RIE probe and a four-pad two-column layout. Each Generate method writes only its own class-level
' array: it resets it to one element, then grows it one slot at a time with ReDim Preserve and
' fills each new slot right after growing it. Every layout puts pad 0 at (0,0) and places the
' other pads as offsets from it. The methods share no state, so they can be called in any order.
#Region "Imports"

Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports CouponEngine.MConstants_MISC

#End Region ' Imports

Partial Public NotInheritable Class CProbe

#Region "Methods - Public"

#Region "Methods - Public - Get"

    ''' <summary>
    ''' Fills _ProbeFootPrintArray_DIFF by testing the selected probe name for exact equality
    ''' against six fixed names. The three-pin names give 3 pads: one rectangular ground and two
    ''' round signals. The four-pin names give 4 pads: two grounds on row y=0 and two signals on row
    ''' y=+0.1.
    ''' </summary>
    Public Sub Generate_Differential_ProbeFootprint_Style3M()

        ' ReDim without Preserve drops any earlier footprint, so a repeat call never appends to
        ' old pads; afterwards only index 0 exists.
        ReDim _ProbeFootPrintArray_DIFF(0)

        '19.7.2017
        Dim SelectDifferential As String
        ' The property is read once into a local, so every branch below tests the same value.
        SelectDifferential = CurrentSelected_DifferentialProbe
        ' In a VB string literal a doubled quote is a single quote character, so the name compared
        ' here holds one inch mark after 0.1.
        If SelectDifferential = "ACC272 (IPD-100 /0.1"" 3PIN)" Then
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ' UBound is 0 after the reset, so this grows the array to indices 0..1. Each later
            ' grow adds exactly one slot, so index n is written only after the nth grow; writing
            ' it earlier would throw IndexOutOfRangeException.
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            ' The signals at x=-0.05 and x=+0.05 are 0.1 apart and centred over the ground at x=0,
            ' one row up at y=+0.1.
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(-0.05, +0.1) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(+0.05, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

        ElseIf SelectDifferential = "ACC273 (IPD-100 /0.2"" 3PIN)" Then
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            ' This is the same shape as ACC272, but the signals sit at x=-0.1 and x=+0.1, so they
            ' are 0.2 apart.
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(-0.1, +0.1) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(+0.1, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND

        ElseIf SelectDifferential = "ACC270 (IPD-100 /Standard)" Then
            ' The two grounds sit at x=0 and x=+0.4 on row 0. The signals at x=+0.1 and x=+0.3 on
            ' row +0.1 are 0.2 apart and both lie between the grounds.
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(+0.4, 0) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(+0.1, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(3).Position = New PointF(+0.3, +0.1) : _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

        ElseIf SelectDifferential = "ACC274 (IPD-100 /0.1"", 4 pin Square)" Then
            ' This makes a 2x2 square with pitch 0.1: grounds at (0,0) and (0.1,0), signals at
            ' (0,0.1) and (0.1,0.1).
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(+0.1, 0) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(3).Position = New PointF(+0.1, +0.1) : _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

        ElseIf SelectDifferential = "ACC275 (IPD-100 /0.2"", 4 pin)" Then
            ' This is the ACC274 pattern with the columns 0.2 apart instead of 0.1.
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(+0.2, 0) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(3).Position = New PointF(+0.2, +0.1) : _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

        ElseIf SelectDifferential = "ACC364 (IPD-100 /0.3""X0.1"")" Then
            ' This is the ACC274 pattern with the columns 0.3 apart and rows 0.1 apart, matching
            ' the 0.3 by 0.1 in the name.
            _ProbeFootPrintArray_DIFF(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_DIFF(0).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(0).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(1).Position = New PointF(+0.3, 0) : _ProbeFootPrintArray_DIFF(1).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_DIFF(1).Shape = eSHAPE.RECTANGLE
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(2).Position = New PointF(0, +0.1) : _ProbeFootPrintArray_DIFF(2).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(2).Shape = eSHAPE.ROUND
            ReDim Preserve _ProbeFootPrintArray_DIFF(UBound(_ProbeFootPrintArray_DIFF) + 1)
            _ProbeFootPrintArray_DIFF(3).Position = New PointF(+0.3, +0.1) : _ProbeFootPrintArray_DIFF(3).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_DIFF(3).Shape = eSHAPE.ROUND

        Else
            ' Any other name, including an empty one, shows a localized message and returns
            ' without an exception. The array then holds only the single element from the reset,
            ' and none of its fields were set here.
            MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))
        End If

    End Sub


    ''' <summary>
    ''' Fills _ProbeFootPrintArray_SMA with five pads. Unlike the differential layouts, pad 0 is the
    ''' round signal. The four rectangular grounds sit at (±0.1, ±0.1), so the signal is centred in
    ''' a square of grounds.
    ''' </summary>
    Public Sub Generate_SMA_ProbeFootprint()

        ' The reset discards earlier pads so that the final length is always 5.
        ReDim _ProbeFootPrintArray_SMA(0)

        _ProbeFootPrintArray_SMA(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_SMA(0).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_SMA(0).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_SMA(UBound(_ProbeFootPrintArray_SMA) + 1)
        _ProbeFootPrintArray_SMA(1).Position = New PointF(-0.1, +0.1) : _ProbeFootPrintArray_SMA(1).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_SMA(1).Shape = eSHAPE.RECTANGLE
        ReDim Preserve _ProbeFootPrintArray_SMA(UBound(_ProbeFootPrintArray_SMA) + 1)
        _ProbeFootPrintArray_SMA(2).Position = New PointF(+0.1, +0.1) : _ProbeFootPrintArray_SMA(2).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_SMA(2).Shape = eSHAPE.RECTANGLE
        ReDim Preserve _ProbeFootPrintArray_SMA(UBound(_ProbeFootPrintArray_SMA) + 1)
        _ProbeFootPrintArray_SMA(3).Position = New PointF(-0.1, -0.1) : _ProbeFootPrintArray_SMA(3).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_SMA(3).Shape = eSHAPE.RECTANGLE
        ReDim Preserve _ProbeFootPrintArray_SMA(UBound(_ProbeFootPrintArray_SMA) + 1)
        _ProbeFootPrintArray_SMA(4).Position = New PointF(+0.1, -0.1) : _ProbeFootPrintArray_SMA(4).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_SMA(4).Shape = eSHAPE.RECTANGLE

    End Sub

    ''' <summary>
    ''' Fills _ProbeFootPrintArray_RIE with two round signals on row 0 at x=0 and x=+0.4. Two
    ''' rectangular grounds sit directly above them at y=+0.1. This is the reverse of ACC270, where
    ''' grounds are on row 0 and signals on the row above.
    ''' </summary>
    Public Sub Generate_RIE_ProbeFootprint()
        ' Reset to one element so the final array has exactly 4 pads.
        ReDim _ProbeFootPrintArray_RIE(0)

        _ProbeFootPrintArray_RIE(0).Position = New PointF(0, 0) : _ProbeFootPrintArray_RIE(0).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_RIE(0).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_RIE(UBound(_ProbeFootPrintArray_RIE) + 1)
        _ProbeFootPrintArray_RIE(1).Position = New PointF(+0.4, 0) : _ProbeFootPrintArray_RIE(1).Type = ePADTYPE.SIGNAL : _ProbeFootPrintArray_RIE(1).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_RIE(UBound(_ProbeFootPrintArray_RIE) + 1)
        _ProbeFootPrintArray_RIE(2).Position = New PointF(0, +0.1) : _ProbeFootPrintArray_RIE(2).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_RIE(2).Shape = eSHAPE.RECTANGLE
        ReDim Preserve _ProbeFootPrintArray_RIE(UBound(_ProbeFootPrintArray_RIE) + 1)
        _ProbeFootPrintArray_RIE(3).Position = New PointF(+0.4, +0.1) : _ProbeFootPrintArray_RIE(3).Type = ePADTYPE.GROUND : _ProbeFootPrintArray_RIE(3).Shape = eSHAPE.RECTANGLE

    End Sub

    ''' <summary>
    ''' Fills _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL with four round pads in a 2x2 grid. The
    ''' columns are at x=0 and x=+0.2, and the rows at y=0 and y=+0.4. No pad in this layout is
    ''' typed GROUND.
    ''' </summary>
    Public Sub Generate_ATLAS_POLAR_SET2DIL_ProbeFootprint()
        ReDim _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(0)

        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(0).Position = New PointF(0.0, 0.0)
        ' Pads 0 and 1 in the x=0 column are placed but tagged NONE, so code that branches on Type
        ' sees them as neither ground nor signal.
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(0).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(0).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_POLAR_SET2DIL) + 1)

        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(1).Position = New PointF(0.0, +0.4)
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(1).Type = ePADTYPE.NONE
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(1).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_POLAR_SET2DIL) + 1)
        '----------------------------------------------------------------------------------'
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(2).Position = New PointF(+0.2, 0.0)
        ' Pads 2 and 3 form the signal column, offset 0.2 in x from pads 0 and 1 and matching
        ' their rows.
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(2).Type = ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(2).Shape = eSHAPE.ROUND
        ReDim Preserve _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(UBound(_ProbeFootPrintArray_ATLAS_POLAR_SET2DIL) + 1)
        '----------------------------------------------------------------------------------'
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(3).Position = New PointF(+0.2, +0.4)
        ' Pad 3 is the last slot, so no grow follows it and the array ends with indices 0..3.
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(3).Type = ePADTYPE.SIGNAL
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL(3).Shape = eSHAPE.ROUND

    End Sub

#End Region ' Methods - Public - Get

#Region "Methods - Public - Set"

#End Region ' Methods - Public - Set

#End Region ' Methods - Public

End Class
