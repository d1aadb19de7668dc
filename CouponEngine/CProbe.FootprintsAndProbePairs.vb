' Exposes the probe footprint tables and probe name lists the class stores, keeps the current
' single-ended, differential and other probe selections, and tests the single-ended and
' differential selections against fixed probe names to classify the pair by style. The selection
' properties must be set before a pair check is called, because each check reads only those stored
' strings. The footprint and name properties are pass-throughs with no loading or validation of
' their own.
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class CProbe

#Region "Variables"
#End Region

#Region "Footprint Structures"
    'Structures to hold the Probe footprint definitions.


#End Region

#Region "Properties"

    ''' <summary>
    ''' Like each array getter in this region, this returns the stored array itself rather than a
    ''' copy, so ReadOnly only stops the reference from being replaced; a caller that writes an
    ''' element changes the data every other caller sees.
    ''' </summary>
    Public ReadOnly Property ProbeFootPrintArray_SingleEnded() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_SE
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_Differential() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_DIFF
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_SMA() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_SMA
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_RIE() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_RIE
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_POLAR_SET2DIL() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_GGB_SET2DIL() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_GGB_SET2DIL
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_POLAR_S21() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_POLAR_S21
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_SPP() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_SPP
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_DELTA_L3() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_DELTA_L3
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_DELTA_L3_REVERSE() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_DELTA_L3_REVERSE
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_DELTA_L4() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_DELTA_L4
        End Get
    End Property

    Public ReadOnly Property ProbeFootPrintArray_ATLAS_DELTA_L4_REVERSE() As structPROBE_FOOTPRINT_DATA()
        Get
            Return _ProbeFootPrintArray_ATLAS_DELTA_L4_REVERSE
        End Get
    End Property

    ''' <summary>
    ''' Name lists are returned the same way, by reference, so entries edited through them are
    ''' shared by all callers.
    ''' </summary>
    Public ReadOnly Property SingleEnded2PinProbeNames() As String()
        Get
            Return _singleEnded2PinProbeNames
        End Get
    End Property

    Public ReadOnly Property SingleEnded3PinProbeNames() As String()
        Get
            Return _singleEnded3PinProbeNames
        End Get
    End Property

    Public ReadOnly Property Differential3PinProbeNames() As String()
        Get
            Return _differential3PinProbeNames
        End Get
    End Property

    Public ReadOnly Property Differential4PinProbeNames() As String()
        Get
            Return _differential4PinProbeNames
        End Get
    End Property

    Public ReadOnly Property OtherProbeNames() As String()
        Get
            Return _otherProbeNames
        End Get
    End Property

    ''' <summary>
    ''' The setters accept any string, including Nothing, with no check against the name lists; a
    ''' value only matters when a pair check compares it.
    ''' </summary>
    Public Property CurrentSelected_SingleEndedProbe() As String
        Get
            Return _strCurrentSelected_SingleEndedProbe
        End Get
        Set(ByVal pvalue As String)
            _strCurrentSelected_SingleEndedProbe = pvalue
        End Set
    End Property

    Public Property CurrentSelected_DifferentialProbe() As String
        Get
            Return _strCurrentSelected_DifferentialProbe
        End Get
        Set(ByVal pvalue As String)
            _strCurrentSelected_DifferentialProbe = pvalue
        End Set
    End Property

    ''' <summary>
    ''' Held separately from the other two selections; no pair check in this region reads it.
    ''' </summary>
    Public Property CurrentSelected_OtherProbe() As String
        Get
            Return _strCurrentSelected_OtherProbe
        End Get
        Set(ByVal pvalue As String)
            _strCurrentSelected_OtherProbe = pvalue
        End Set
    End Property

#End Region

#Region "Probe Pairs"

    Public Function IsStyle2_ProbePair() As Boolean
        ' The doubled quote inside each literal below is an escaped single inch mark, so a stored
        ' name must contain one double-quote character there; in VB a Nothing selection compares
        ' as an empty string, so an unset probe yields False.
        Dim bIsProbePair2 As Boolean = False

        '2) Single Ended Probe with standard 2 pin.
        '   Single Ended = IP-XX /0.1" with standard 2 pin spacing.
        '   Differential Probe = ACC274 (IPD-100 /0.1") with 4 round pins (2 normal, 2 Ground).
        If (CurrentSelected_SingleEndedProbe = "IP-XX /0.1""") AndAlso
            (CurrentSelected_DifferentialProbe = "ACC274 (IPD-100 /0.1"", 4 pin Square)") Then
            bIsProbePair2 = True
        End If


        Return bIsProbePair2
    End Function

    Public Function IsStyle3_ProbePair() As Boolean
        ' Same pattern as the other checks: one AndAlso test, so the differential string is
        ' compared only when the single-ended one matches.
        Dim bIsProbePair3 As Boolean = False

        '3) Single Ended Probe is IP-XX /0.14" with standard 2 pin spacing.
        '   Differential Probe = ACC270 (IPD-100 /Standard) probe, with a standard 4 round pins.
        If (CurrentSelected_SingleEndedProbe = "IP-XX /0.14""") AndAlso
            (CurrentSelected_DifferentialProbe = "ACC270 (IPD-100 /Standard)") Then
            bIsProbePair3 = True
        End If

        Return bIsProbePair3
    End Function

    Public Function IsStyle4_ProbePair() As Boolean
        ' True only under exactly the literal selections below; any change in spacing or
        ' punctuation of a stored probe name makes the comparison fail.
        Dim bIsProbePair4 As Boolean = False

        '   Single Ended = IP-XX /0.1" with standard 2 pin spacing.
        '   Differential Probe = ACC274 (IPD-100 /0.1") with 4 round pins (2 normal, 2 Ground).
        If (CurrentSelected_SingleEndedProbe = "IP-XX /0.1""") AndAlso
            (CurrentSelected_DifferentialProbe = "ACC274 (IPD-100 /0.1"", 4 pin Square)") Then
            bIsProbePair4 = True
        End If

        Return bIsProbePair4
    End Function

#End Region

End Class
