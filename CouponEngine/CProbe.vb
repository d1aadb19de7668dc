' Builds probe pad footprints for the single-ended, differential and other probes currently
' selected, storing each probe family's pads in its own array of footprint structures. The
' constructor loads the localized string resources first, gives every footprint array one default
' element, and then calls SetDefaultProbes, which picks default probe names and rebuilds
' footprints from them. Each single-ended generator empties the single-ended array and then fills
' it by matching the selected name against exact string cases. An unmatched name shows a localized
' message, which is why the resource manager must exist before any generator runs.
Option Strict Off
Option Explicit On

Imports Metrics
Imports ControlledImpedanceStructures
Imports System.Reflection
Imports System.Resources


Partial Public NotInheritable Class CProbe
    ''' <summary>
    ''' The doubled quote is VB's escape for a quote character, so this entry holds IP-XX /0.1"
    ''' followed by a literal inch mark. Select Case compares whole strings exactly, so a selection
    ''' must match this text character for character, including the trailing quote.
    ''' </summary>
    Private _singleEnded2PinProbeNames() As String = {"IP-XX /0.05""", "IP-XX /0.1""", "IP-XX /0.14"""}
    ''' <summary>
    ''' Empty, so no single-ended 3-pin probe names are offered.
    ''' </summary>
    Private _singleEnded3PinProbeNames() As String = {}
    Private _differential3PinProbeNames() As String = {"ACC272 (IPD-100 /0.1"" 3PIN)", "ACC273 (IPD-100 /0.2"" 3PIN)"}
    Private _differential4PinProbeNames() As String = {
        "ACC270 (IPD-100 /Standard)",
        "ACC274 (IPD-100 /0.1"", 4 pin Square)",
        "ACC275 (IPD-100 /0.2"", 4 pin)",
        "ACC364 (IPD-100 /0.3""X0.1"")"
    }

    ''' <summary>
    ''' SetDefaultProbes sets the other-probe selection to "RIE ACC379", which is one of these
    ''' entries.
    ''' </summary>
    Private _otherProbeNames() As String = {"RIE ACC379", "SMA"}

    ''' <summary>
    ''' An empty string matches no Select Case branch, so a generator run with an empty selection
    ''' falls through to the not-found message.
    ''' </summary>
    Private _strCurrentSelected_SingleEndedProbe As String = ""
    Private _strCurrentSelected_DifferentialProbe As String = ""
    Private _strCurrentSelected_OtherProbe As String = ""
    ''' <summary>
    ''' Each element is one pad, with Position, Type and Shape set by the generators.
    ''' </summary>
    Private _ProbeFootPrintArray_SE() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_DIFF() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_SMA() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_RIE() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_GGB_SET2DIL() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_SPP() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_DELTA_L3() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_DELTA_L3_REVERSE() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_DELTA_L4() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_DELTA_L4_REVERSE() As MConstants_MISC.structPROBE_FOOTPRINT_DATA
    Private _ProbeFootPrintArray_ATLAS_POLAR_S21() As MConstants_MISC.structPROBE_FOOTPRINT_DATA

    Private _myResources As Reflection.Assembly
    Private _locStringResource As ResourceManager
    Public Sub New()
        ' Assembly.Load throws if the named assembly can't be resolved, so construction fails
        ' before any footprint is built.
        _myResources = Assembly.Load("LocalizationResource")
        ' ResourceManager.GetString returns Nothing for a key it can't find, which would leave the
        ' not-found message box empty.
        _locStringResource = New ResourceManager("LocalizationResource.ProbeStrings", _myResources)

        _strCurrentSelected_SingleEndedProbe = ""
        _strCurrentSelected_DifferentialProbe = ""
        _strCurrentSelected_OtherProbe = ""

        ' New T(0) {} creates a one-element array whose upper bound is 0, so index 0 is valid
        ' before any generator has run.
        _ProbeFootPrintArray_SE = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_DIFF = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_SMA = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_RIE = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_POLAR_SET2DIL = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_SPP = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_DELTA_L3 = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_DELTA_L3_REVERSE = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_DELTA_L4 = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_DELTA_L4_REVERSE = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}
        _ProbeFootPrintArray_ATLAS_POLAR_S21 = New MConstants_MISC.structPROBE_FOOTPRINT_DATA(0) {}

        ' This call has to come after the resource manager is created, because the generators'
        ' Case Else branches read from it.
        SetDefaultProbes()
    End Sub
    ''' <summary>
    ''' Overwrites any earlier probe choices with fixed defaults and then regenerates the footprints
    ''' in a fixed sequence. Any pads a caller built before this call are replaced.
    ''' </summary>
    Public Sub SetDefaultProbes()
        ' This must equal the second single-ended name entry character for character for the
        ' generator to find its branch.
        _strCurrentSelected_SingleEndedProbe = "IP-XX /0.1"""
        _strCurrentSelected_DifferentialProbe = "ACC274 (IPD-100 /0.1"", 4 pin Square)"
        _strCurrentSelected_OtherProbe = "RIE ACC379"

        ' For the default single-ended footprint this call uses the Style2And3 layout rather than
        ' Style1.
        Generate_SingleEnded_ProbeFootPrint_Style2And3()
        Generate_Differential_ProbeFootprint_Style2And3()
        Generate_SMA_ProbeFootprint()
        Generate_RIE_ProbeFootprint()
        Generate_ATLAS_POLAR_SET2DIL_ProbeFootprint()
        Generate_ATLAS_GGB_SET2DIL_REV2_ProbeFootprint()
        Generate_ATLAS_GGB_SET2DIL_REV3_ProbeFootprint()
        Generate_ATLAS_GGB_SET2DIL_REV3_REVERSE_ProbeFootprint()
        Generate_ATLAS_SPP_ProbeFootprint()

    End Sub

    ''' <summary>
    ''' Style1 layout puts a round signal pad at the origin and a rectangular ground pad to its
    ''' left, offset by the probe pitch. ReDim without Preserve discards all earlier pads, so each
    ''' call starts again from a single default element.
    ''' </summary>
    Public Sub Generate_SingleEnded_ProbeFootPrint_Style1()
        Dim LMax As Integer

        ReDim _ProbeFootPrintArray_SE(0)

        Select Case _strCurrentSelected_SingleEndedProbe
            Case "IP-XX /0.05"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.ROUND

                ' Right after ReDim (0), LMax is 0, so ReDim Preserve grows the array to two
                ' elements and keeps pad 0 as just set.
                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                ' The ground pad sits 0.05 along negative X, one pitch from the signal pad at the
                ' origin.
                _ProbeFootPrintArray_SE(1).Position = New PointF(-0.05, 0)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.RECTANGLE


            Case "IP-XX /0.1"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.ROUND

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(-0.1, 0)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.RECTANGLE
            Case "IP-XX /0.14"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.ROUND

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                ' Unlike the other two cases, the ground pad here is offset diagonally. Its
                ' distance from the signal pad is sqrt(0.1² + 0.1²) ≈ 0.1414, which is close to
                ' the 0.14 pitch.
                _ProbeFootPrintArray_SE(1).Position = New PointF(-0.1, -0.1)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.RECTANGLE


            ' When no name matches, the array keeps its one default-valued element from the ReDim
            ' and the user sees the localized not-found message.
            Case Else
                MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))
        End Select
    End Sub

    ''' <summary>
    ''' Style2And3 layout reverses the roles: a rectangular ground pad sits at the origin and a
    ''' round signal pad sits above it along positive Y, offset by the pitch (0.05, 0.1 or 0.14).
    ''' </summary>
    Public Sub Generate_SingleEnded_ProbeFootPrint_Style2And3()
        Dim LMax As Integer

        ReDim _ProbeFootPrintArray_SE(0)

        Select Case _strCurrentSelected_SingleEndedProbe
            Case "IP-XX /0.05"""
                ' Pad order differs from Style1: index 0 is ground here, while in Style1 index 0
                ' is signal.
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.05)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND

            Case "IP-XX /0.1"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND

            Case "IP-XX /0.14"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                ' Here the 0.14 offset lies straight along Y, not diagonally as in the Style1
                ' case.
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.14)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND

            ' An unmatched or empty selection leaves a single default pad and shows the same
            ' localized message as Style1.
            Case Else
                MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))
        End Select
    End Sub


    ''' <summary>
    ''' For every listed name this produces the same pads as Style2And3: ground rectangle at the
    ''' origin and round signal pad offset along positive Y.
    ''' </summary>
    Public Sub Generate_SingleEnded_ProbeFootPrint_Style3M()
        Dim LMax As Integer

        ' As in the other generators, this resets the array to one element before the two pads are
        ' written.
        ReDim _ProbeFootPrintArray_SE(0)

        Select Case _strCurrentSelected_SingleEndedProbe
            Case "IP-XX /0.05"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.05)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND

            Case "IP-XX /0.1"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.1)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND

            Case "IP-XX /0.14"""
                _ProbeFootPrintArray_SE(0).Position = New PointF(0, 0)
                _ProbeFootPrintArray_SE(0).Type = MConstants_MISC.ePADTYPE.GROUND
                _ProbeFootPrintArray_SE(0).Shape = MConstants_MISC.eSHAPE.RECTANGLE

                LMax = UBound(_ProbeFootPrintArray_SE)
                ReDim Preserve _ProbeFootPrintArray_SE(LMax + 1)
                _ProbeFootPrintArray_SE(1).Position = New PointF(0, 0.14)
                _ProbeFootPrintArray_SE(1).Type = MConstants_MISC.ePADTYPE.SIGNAL
                _ProbeFootPrintArray_SE(1).Shape = MConstants_MISC.eSHAPE.ROUND
            ' An unmatched or empty selection again leaves one default pad and shows the not-found
            ' message.
            Case Else
                MsgBox(_locStringResource.GetString("STR_PROBE_PROFILE_NOT_FOUND_OR_SELECTED"))
        End Select
    End Sub

End Class
