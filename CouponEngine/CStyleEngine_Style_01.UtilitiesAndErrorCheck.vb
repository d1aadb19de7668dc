' Provides drawing helpers and error reporting for one coupon style engine. All of them read the
' shared engine reference _CEngineRef for units, probe footprints, stackup, the structure list and
' coupon size. The label builder turns one entry of the used-structures list into a line of text,
' and the outline routine emits the four edges of the coupon rectangle. Small queries report probe
' pin count, pin alignment and the drill span across the stackup. Error checking tests no geometry
' itself; it turns boolean flags held in the class into error and solution pairs.
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics
Imports Metrics.CUnits

Partial Public NotInheritable Class CStyleEngine_Style_01

#Region "3. Drawing Utilities"

    ''' <summary>
    ''' Builds a label of the form ID:L&lt;n&gt;: &lt;target&gt;Ω(W1=... [S1=...] [O1=...]) with an
    ''' optional tolerance suffix. For example, differential structure "D1" on layer 3 with target
    ''' 100, W1 5.25 and S1 6 in mils gives "D1:L3: 100Ω(W1=5.25 S1=6)". S1 is shown only for
    ''' differential types and O1 only for broadside types.
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal pintSignal1 As Integer, Optional ByVal pintSignal2_Broadside As Integer = 0) As String
        Dim locStrucName As String = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_ID
        Dim locStructMainType As eSTRUCTURE_MAINTYPE = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType
        Dim locTarget As Single = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        Dim locW As Single = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        Dim locS As Single = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        Dim locB As Single = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
        Dim locTolerance As Single = _CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance

        Dim strImpedanceString As New System.Text.StringBuilder(String.Empty)

        ' The number of optional decimal places depends on the units. With "#" digits, trailing
        ' zeros and an unused decimal point are dropped, so 6.0 prints as "6". If the units match
        ' no case, the format stays empty and Format uses general formatting.
        Dim strFormat As String = ""
        Select Case _CEngineRef.Units
            Case eUNITS.MILS
                strFormat = "###0.#####"
            Case eUNITS.INCH
                strFormat = "##0.##"
            Case eUNITS.MM
                strFormat = "##0.###"
            Case eUNITS.MICRONS
                strFormat = "##0.##"
        End Select

        strImpedanceString.Append(locStrucName & ":")

        ' A second layer greater than zero marks a broadside pair and prints both layers, e.g.
        ' "L2/L3:". Zero, the default, or a negative value prints only the first layer.
        If pintSignal2_Broadside > 0 Then
            strImpedanceString.Append("L" & pintSignal1 & "/L" & pintSignal2_Broadside & ":")
        Else
            strImpedanceString.Append("L" & pintSignal1 & ":")
        End If

        ' All three ranges append identical text, so the output does not change with the target's
        ' size. A NaN target matches no branch and gets no impedance part.
        If locTarget < 10 Then
            strImpedanceString.Append(" " & locTarget.ToString & "Ω")
            strImpedanceString.Append("(")
            strImpedanceString.Append("W1=" & Format(locW, strFormat))
            If CStructuresMain.IsTypeAnyDifferential(locStructMainType) Then
                strImpedanceString.Append(" S1=" & Format(locS, strFormat))
            End If
            If CStructuresMain.IsTypeOnlyBroadside(locStructMainType) Then
                strImpedanceString.Append(" O1=" & Format(locB, strFormat))
            End If
            strImpedanceString.Append(")")
        ElseIf locTarget >= 10 AndAlso locTarget < 100 Then
            strImpedanceString.Append(" " & locTarget.ToString & "Ω")
            strImpedanceString.Append("(")
            strImpedanceString.Append("W1=" & Format(locW, strFormat))
            If CStructuresMain.IsTypeAnyDifferential(locStructMainType) Then
                strImpedanceString.Append(" S1=" & Format(locS, strFormat))
            End If
            If CStructuresMain.IsTypeOnlyBroadside(locStructMainType) Then
                strImpedanceString.Append(" O1=" & Format(locB, strFormat))
            End If
            strImpedanceString.Append(")")
        ElseIf locTarget >= 100 Then
            strImpedanceString.Append(" " & locTarget.ToString & "Ω")
            strImpedanceString.Append("(")
            strImpedanceString.Append("W1=" & Format(locW, strFormat))
            If CStructuresMain.IsTypeAnyDifferential(locStructMainType) Then
                strImpedanceString.Append(" S1=" & Format(locS, strFormat))
            End If
            If CStructuresMain.IsTypeOnlyBroadside(locStructMainType) Then
                strImpedanceString.Append(" O1=" & Format(locB, strFormat))
            End If
            strImpedanceString.Append(")")
        End If

        If Me._CEngineRef.DisplayImpedanceTolerance Then
            ' The tolerance uses default Single formatting, not the unit format.
            strImpedanceString.Append(" Tol:" & locTolerance & "%")
        End If

        Return strImpedanceString.ToString
    End Function

    ''' <summary>
    ''' Adds four segments, each starting where the previous one ends, closing the rectangle from
    ''' the origin to CouponSize.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()
        With _CEngineRef
            .AddCouponOutline(New PointF(0, 0), New PointF(_CEngineRef.CouponSize.Width, 0))
            .AddCouponOutline(New PointF(_CEngineRef.CouponSize.Width, 0), New PointF(_CEngineRef.CouponSize.Width, _CEngineRef.CouponSize.Height))
            .AddCouponOutline(New PointF(_CEngineRef.CouponSize.Width, _CEngineRef.CouponSize.Height), New PointF(0, _CEngineRef.CouponSize.Height))
            .AddCouponOutline(New PointF(0, _CEngineRef.CouponSize.Height), New PointF(0, 0))
        End With
    End Sub

    ''' <summary>
    ''' Only footprint arrays of length 3 or 4 are mapped. Any other length falls through and
    ''' returns the enum's default value.
    ''' </summary>
    Private Function Is3Or4Pin_Diff_Probe() As MConstants_MISC.ePROBE_DIFF_PINS
        If _CEngineRef.Probe.ProbeFootPrintArray_Differential.Length = 3 Then Return MConstants_MISC.ePROBE_DIFF_PINS.TRIPLE_PIN
        If _CEngineRef.Probe.ProbeFootPrintArray_Differential.Length = 4 Then Return MConstants_MISC.ePROBE_DIFF_PINS.QUAD_PIN
    End Function

    ''' <summary>
    ''' Both ends default to layer 1 when the stackup has no layers. Otherwise the hole runs from
    ''' the first to the last entry in list order.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA
        Dim locHoleLayer As MConstants_MISC.structHOLELAYER_DATA

        locHoleLayer.StartLayer = 1
        locHoleLayer.EndLayer = 1

        If _CEngineRef.StackupRef.LayersList.Count > 0 Then
            locHoleLayer.StartLayer = _CEngineRef.StackupRef.LayersList(0).LayerNumber
            locHoleLayer.EndLayer = _CEngineRef.StackupRef.LayersList(_CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return locHoleLayer
    End Function

    Private Function ProbePinsAligned_SingleEnded() As Boolean
        ' Pins count as aligned only when the first two single-ended pins have exactly equal Y, so
        ' at least two entries are needed.
        If _CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(0).Position.Y = _CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y Then
            Return True
        Else
            Return False
        End If
    End Function

    Private Function ProbePinsAligned_Differential() As Boolean
        ' Compares the third differential pin with the first by exact Y equality, so the array
        ' needs at least three entries.
        If _CEngineRef.Probe.ProbeFootPrintArray_Differential(2).Position.Y = _CEngineRef.Probe.ProbeFootPrintArray_Differential(0).Position.Y Then
            Return True
        Else
            Return False
        End If
    End Function

#End Region

#Region "5. Error Checking"

    Public Function CheckForErrors() As CCouponError_Collection

        ' Clearing first means repeated calls report each raised flag once instead of piling up
        ' entries. Each set flag then adds one error, in fixed order from 001 to 006, and the
        ' collection field itself is returned.
        _ErrorColl.Clear()

        If _blnCouponTooShort = True Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(LocError)
        End If

        If _blnImpTextOutOfCouponBoundary Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"), _locErrorStringResource.GetString("STR_SOL_002_IMP_TEXT_OUT_OF_COUPON_BOUNDARY"))
            _ErrorColl.Add(LocError)
        End If

        If _blnImpText_PadCollision Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_003_IMP_TEXT_PAD_COLLISION"), _locErrorStringResource.GetString("STR_SOL_003_IMP_TEXT_PAD_COLLISION"))
            _ErrorColl.Add(LocError)
        End If

        If _blnCopWaveguideSmallerThanHole Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE"), _locErrorStringResource.GetString("STR_SOL_004_WAVEGUIDE_WIDTH_MUST_BE_LARGER_COPLANAR_HOLE"))
            _ErrorColl.Add(LocError)
        End If

        If _blnViaHolesLargerThanSignalPads Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"), _locErrorStringResource.GetString("STR_SOL_005_VIA_HOLES_LARGER_THAN_SIGNAL_PADS"))
            _ErrorColl.Add(LocError)
        End If

        If _blnViaHolesLargerThanGroundPads Then
            Dim LocError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"), _locErrorStringResource.GetString("STR_SOL_006_VIA_HOLES_LARGER_THAN_GROUND_PADS"))
            _ErrorColl.Add(LocError)
        End If

        CheckForErrors = _ErrorColl

    End Function

#End Region

End Class
