' Switches the currently selected "other" probe to a requested probe name, and turns the current
' coupon style into a localized display name. Both methods work only through state held on the
' class. The probe method reads and writes Probe.CurrentSelected_OtherProbe. The style method
' reads Current_Coupon_Style_Used and looks names up through _locStringResource. The probe method
' accepts a change only when both the current name and the requested name are among eight
' recognized probe names. It reports success as a Boolean rather than throwing, so callers must
' check the result to learn whether the selection moved.
Option Strict Off
Option Explicit On
Imports ControlledImpedanceStructures
Imports Metrics
Imports System.Math
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Printing
Imports StackLayerData
Imports System.Resources

Partial Public Class CCouponEngine


    ''' <summary>
    ''' Checks TargetProbeType against the current selection using a two-level Select Case. Every
    ''' recognized current name accepts every recognized target, so in practice this works as a
    ''' whitelist of nine spellings. "ATLAS DELTA L" and "ATLAS DELTA-L 3" count as one probe, so
    ''' they give eight distinct probes. A recognized target other than the current one is written
    ''' to the selection and returns True. The same probe returns True without a write. Anything
    ''' else returns False and changes nothing. A Nothing target or selection matches no Case,
    ''' because VB compares Nothing like an empty string, so it also gives False.
    ''' </summary>
    Public Function Check_And_Accept_Other_ProbeSelection(ByVal TargetProbeType As String) As Boolean
        ' Starts False so that an unrecognized current selection or an unrecognized target falls
        ' through every Case. The method then returns False and leaves
        ' Probe.CurrentSelected_OtherProbe as it was.
        Dim bFound As Boolean = False

        ' The outer branch picks the row for the probe that is selected now. Each row below has
        ' the same shape: seven targets that cause a write, plus one self-match that only sets
        ' bFound.
        Select Case Probe.CurrentSelected_OtherProbe
            ' For example, with "SMA" selected and a target of "ATLAS DELTA L", the match on the
            ' combined case below stores "ATLAS DELTA-L 3" and the method returns True.
            Case "SMA"
                Select Case TargetProbeType
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    ' Both spellings store the hyphenated "ATLAS DELTA-L 3". A switch from another
                    ' probe therefore never writes the shorter "ATLAS DELTA L" form into the
                    ' selection.
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    ' Asking for the probe that is already selected counts as accepted. Nothing is
                    ' written, so callers can treat True as "the selection now equals the target"
                    ' for every name except the Delta-L spellings.
                    Case "SMA"
                        bFound = True
                End Select

            ' Same rule as the SMA row, seen from RIE ACC379. The seven other probes are written,
            ' and RIE ACC379 itself is accepted unchanged.
            Case "RIE ACC379"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    Case "RIE ACC379"
                        bFound = True
                End Select

            ' Same rule from ATLAS POLAR SET2DIL. Any change to the accepted set must be repeated
            ' in every row to keep the rows symmetric.
            Case "ATLAS POLAR SET2DIL"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        bFound = True
                End Select

            ' Same rule from ATLAS GGB SET2DIL, with its self-match as the accepted no-op.
            Case "ATLAS GGB SET2DIL"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        bFound = True
                End Select

            ' The cases here are listed in a different order, but the set of accepted targets
            ' matches the other rows. Order does not matter, because each Case label is distinct.
            Case "ATLAS POLAR S21"
                Select Case TargetProbeType
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        bFound = True
                End Select

            ' Same rule from ATLAS SPP, with its self-match as the accepted no-op.
            Case "ATLAS SPP"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    Case "ATLAS SPP"
                        bFound = True
                End Select

            ' The selection may hold either Delta-L spelling if it was set outside this method, so
            ' this row accepts both as the current probe.
            Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 4"
                        bFound = True
                    ' A target in either Delta-L spelling is treated as the same probe and causes
                    ' no write. For example, if the selection holds "ATLAS DELTA L" and the target
                    ' is "ATLAS DELTA-L 3", the method returns True but the stored value keeps the
                    ' shorter spelling.
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        bFound = True
                End Select

            ' From Delta-L 4, either Delta-L 3 spelling is rewritten to "ATLAS DELTA-L 3". Delta-L
            ' 4 itself is the accepted no-op.
            Case "ATLAS DELTA-L 4"
                Select Case TargetProbeType
                    Case "SMA"
                        Probe.CurrentSelected_OtherProbe = "SMA"
                        bFound = True
                    Case "RIE ACC379"
                        Probe.CurrentSelected_OtherProbe = "RIE ACC379"
                        bFound = True
                    Case "ATLAS POLAR SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR SET2DIL"
                        bFound = True
                    Case "ATLAS GGB SET2DIL"
                        Probe.CurrentSelected_OtherProbe = "ATLAS GGB SET2DIL"
                        bFound = True
                    Case "ATLAS POLAR S21"
                        Probe.CurrentSelected_OtherProbe = "ATLAS POLAR S21"
                        bFound = True
                    Case "ATLAS SPP"
                        Probe.CurrentSelected_OtherProbe = "ATLAS SPP"
                        bFound = True
                    Case "ATLAS DELTA L", "ATLAS DELTA-L 3"
                        Probe.CurrentSelected_OtherProbe = "ATLAS DELTA-L 3"
                        bFound = True
                    Case "ATLAS DELTA-L 4"
                        bFound = True
                End Select
        End Select

        ' True means the target was recognized, whether or not a write happened. False means the
        ' current selection or the target was outside the recognized set.
        Return bFound
    End Function

#Region "Get Style info"
    ''' <summary>
    ''' Turns Current_Coupon_Style_Used into a display name by looking up a fixed resource key for
    ''' each style value through _locStringResource. The result is assigned to the function name
    ''' instead of being returned early, so exactly one branch decides the value.
    ''' </summary>
    Private Function GetCurrentStyleName() As String
        Select Case Current_Coupon_Style_Used
            Case MConstants_MISC.eCOUPONSTYLE.STYLE1
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_1")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE1M
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_1M")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE2
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_2")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE3
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_3")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE4
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_4")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_1
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_SMA1")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_2
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_SMA2")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_RIE
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_RIE")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_INGUN
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_INGUN")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_GGB_SET2DlL_SET2SElL_REV3")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_SPP
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_SPP")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L
                ' STYLE_ATLAS_DELTA_L uses the Delta-L 3 key. This mirrors the probe method above,
                ' where the plain "ATLAS DELTA L" name is treated as Delta-L 3.
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_DELTA_L3")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4
                ' Two separate style values exist for Delta-L 4. This one reads the beta key and
                ' the next one reads the final key, so each shows its own name.
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_DELTA_L4_BETA")
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                GetCurrentStyleName = _locStringResource.GetString("STR_STYLE_DELTA_L4_FINAL")
            ' No value is assigned for any other style. The function then returns the default for
            ' String, which is Nothing, so callers must handle a missing name.
            Case Else

        End Select

    End Function

#End Region


End Class
