' Turns a left-button horizontal mouse drag over a label into a new value for whichever numeric
' property text box is being scrubbed. On each mouse move, the pixel distance from the X where the
' scrub started is multiplied by a step size. That step depends on the engine's unit setting and
' the fine-increment flag. The result is added to or subtracted from the value captured at scrub
' start. The new value then goes to a property-specific processing routine together with minimum
' and maximum bounds. The handler relies on shared form fields: the scrub start X, the start
' value, the scrubbed text box, the angle flag, the fine flag and the last-seen X. All of these
' must already hold the current scrub's state before a drag reaches this code.
#Region "Imports"

Option Explicit On
Option Strict On

Imports CouponEngine
Imports StringTools
Imports ApplicationSettings

#End Region

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form


#Region "Form Control Related"
    ''' <summary>
    ''' Each new value is computed from the fixed start X and start value, not from the previous
    ''' event, so the result is absolute for the drag position rather than cumulative. Dragging
    ''' right 20 pixels and then back to the start X restores the original value. Repeated events at
    ''' the same position never compound a change.
    ''' </summary>
    Private Sub lblValueChange_MouseMove_Event(sender As Object, e As System.Windows.Forms.MouseEventArgs)


        ' Any exception raised while routing or processing, such as an unset engine reference or
        ' scrubbed text box, is caught below and shown to the user instead of propagating out of
        ' the mouse event.
        Try

            ' Mouse moves that change only Y, or that repeat the last recorded X, are ignored. The
            ' processing routines therefore run only when the horizontal position actually differs
            ' from the previous event.
            If e.X = _sngPrevious_MouseX_Value Then Exit Sub

            ' Moves with no button or with another button pressed do nothing at all, and they also
            ' leave the last-seen X untouched, because that assignment sits inside this block.
            If e.Button = MouseButtons.Left Then

                'Declarations
                Dim intDeltaMouse As Integer = 0
                ' Stays at zero for the whole call unless one of the branches below assigns it.
                Dim sngNewVal As Single = 0.0F
                ' Step size per pixel of drag. If the engine reports a unit not listed in the
                ' cases below, the scale remains 0. Every non-angle case then yields exactly the
                ' start value, and the processing routine is still called with it.
                Dim sngValueScale As Single = 0.0F


                'Code
                Select Case _CEngineRef.Units
                    ' In every unit case below, the fine step is exactly one tenth of the coarse
                    ' step: 10 vs 1, 254 vs 25.4, 0.254 vs 0.0254, and 0.01 vs 0.001. For example,
                    ' a 5-pixel coarse drag in this unit moves a width by 50, while a fine drag
                    ' moves it by 5.
                    Case Metrics.CUnits.eUNITS.MILS
                        If _blnFineIncrement = False Then
                            sngValueScale = 10 		'0.001"
                        Else
                            sngValueScale = 1       '0.0001"
                        End If

                    ' With coarse steps here, a 3-pixel drag changes a width by 3 × 254 = 762. The
                    ' fine step of 25.4 gives 76.2 for the same drag.
                    Case Metrics.CUnits.eUNITS.MM
                        If _blnFineIncrement = False Then
                            sngValueScale = 254     '0.01mm = 0.001"
                        Else
                            sngValueScale = 25.4F    '0.01mm = 0.001"
                        End If

                    ' These scales are one thousandth of the millimetre-case scales, so a 10-pixel
                    ' coarse drag changes a width by 2.54.
                    Case Metrics.CUnits.eUNITS.MICRONS
                        If _blnFineIncrement = False Then
                            sngValueScale = 0.254F     '0.01mm = 0.001"
                        Else
                            sngValueScale = 0.0254F     '0.01mm = 0.001"
                        End If


                    ' No comment is given here beyond the ratio: coarse 0.01 and fine 0.001 per
                    ' pixel. A 100-pixel coarse drag changes a width by 1.
                    Case Metrics.CUnits.eUNITS.NANOMETER
                        If _blnFineIncrement = False Then
                            sngValueScale = 0.01F
                        Else
                            sngValueScale = 0.001F
                        End If
                End Select

                ' Direction is decided against the scrub start X, not the previous X. When e.X
                ' equals the start X, neither branch runs and no value is processed, but the
                ' last-seen X is still updated at the label below.
                If e.X < _Mouse_Scrub_StartValX Then

                    'LEFT mouse scrubbing
                    intDeltaMouse = _Mouse_Scrub_StartValX - e.X

                    ' Angle properties ignore both the unit scale and the fine flag. Every pixel
                    ' of drag is one whole unit, so 15 pixels left of the start gives start value
                    ' minus 15, bounded by the degree limits rather than the inch limits.
                    If _blnIsAngle Then

                        'Note: Metric vs English
                        sngNewVal = _sngPropertyStartValue - intDeltaMouse
                        Call ProcessPropertyValueChange_Scrubber_Angle_(sngNewVal, _
                        _sngProperty_MIN_DEGREE, _sngProperty_MAX_DEGREE)

                    Else

                        ' Routing depends on the exact Name string of the text box being scrubbed.
                        ' A control whose name is not listed, including a renamed one, falls
                        ' through to Case Else and is handled as a generic property at the single
                        ' scale.
                        Select Case _CurrentTextBox_Scrubbed.Name
                            ' Each width case first checks its style's auto-width box. When that
                            ' box is checked, the jump to Exit_SUB skips the calculation and the
                            ' processing call, so the width cannot be dragged, while the last-seen
                            ' X is still recorded.
                            Case "txtStyle1_CouponWidth"
                                If chk_Style1_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style1_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            ' Styles 2 and 3 share one width text box, one auto-width check box
                            ' and one processing routine.
                            Case "txtStyle2_3_CouponWidth"
                                If chk_Style2_3_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style2_3_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_SMA1_CouponWidth"
                                If chk_Style_SMA1_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA1_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_SMA2_CouponWidth"
                                If chk_Style_SMA2_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA2_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_RIE_CouponWidth"
                                If chk_Style_RIE_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_RIE_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle4_CouponWidth"
                                If chk_Style4_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style4_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            ' The auto-width check box for this width has a longer name than its
                            ' text box. Both names must be kept as they stand for the guard to
                            ' work.
                            Case "txtStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width"
                                If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_GGB_SET2DIL_REV3(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_SPP_Coupon_Width"
                                If chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_SPP(sngNewVal, _
                              _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_DELTA_L3_Coupon_Width"
                                If chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L3(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_DELTA_L4_Coupon_Width"
                                If chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L4(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)


                            ' Every listed coupon length, across all styles, goes to one shared
                            ' length routine. Lengths move ten times faster than widths at the
                            ' same settings. For example, in millimetres with coarse steps, 3
                            ' pixels left subtracts 3 × (254 × 10) = 7620 from the start value.
                            Case "txtStyle1_CouponLength", "txtStyle1M_CouponLength", _
                            "txtStyle2_3_CouponLength", "txtStyle_SMA1_CouponLength", _
                            "txtStyle_SMA2_CouponLength", "txtStyle_RIE_CouponLength", _
                            "txtStyle4_CouponLength", "txtStyle_ATLAS_POLAR_SET2DIL_Coupon_Length", _
                             "txtStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length", "txtStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length", _
                             "txtStyle_ATLAS_POLAR_S21_Coupon_Length", "txtStyle_Ingun_CouponLength", _
                            "txtStyle_ATLAS_SPP_Coupon_Length", "txtStyle_ATLAS_DELTA_L3_Coupon_Length", "txtStyle_ATLAS_DELTA_L4_Coupon_Length"

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * (sngValueScale * 10.0F))
                                Call ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            ' Trace length boxes use the same tenfold step as coupon lengths but
                            ' are processed by the generic routine with the inch bounds. Adding a
                            ' new trace length box here, and in the matching list in the
                            ' right-drag branch, gives it the faster step.
                            Case "txtStyle1_TraceLength", "txtStyle1M_TraceLength", _
                            "txtStyle_SMA2_TraceLength", "txtStyle_ATLAS_POLAR_SET2DIL_TestTraceLength", _
                            "txtStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength", "txtStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength", _
                            "txtStyle_ATLAS_SPP_SE_TestTraceLength", "txtStyle_ATLAS_SPP_SE_Ref_TraceLength", _
                             "txtStyle_ATLAS_SPP_DIFF_TestTraceLength", "txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength", _
                            "txtStyle_ATLAS_POLAR_S21_TestTraceLength", "txtStyle_Ingun_TestTraceLength", _
                            "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short", "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med", "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long", _
                            "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short", "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med", "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long"

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue - (intDeltaMouse * (sngValueScale * 10.0F))
                                Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            ' DoEvents lets queued window messages run before the value is
                            ' computed. That can include further mouse moves dispatched to this
                            ' same handler before this call finishes.
                            Case Else
                                Application.DoEvents()
                                ' Only for coupon styles 2 and 3 can the minimum bound be relaxed.
                                ' When the ignore-minimum box is checked, the lower limit passed
                                ' is 0 instead of the usual minimum, so dragging left can go below
                                ' the normal floor down to zero.
                                If _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2 OrElse _
                                    _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE3 Then
                                    ''IgnoreMinimumLimit
                                    If Me.chk_Style2_3_IgnoreMinimumLimit.Checked = True Then
                                        'Note: Metric vs English
                                        sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                        ' The only call in this handler that passes 0 as the lower
                                        ' bound. The upper bound stays the usual maximum.
                                        Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                          0.0F, _
                                                                                          _sngProperty_MAX_INCH)
                                    Else
                                        'Note: Metric vs English
                                        sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                        ' Styles 2 and 3 without the ignore-minimum box behave
                                        ' exactly like every other style below.
                                        Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                          _sngProperty_MIN_INCH, _
                                                                                          _sngProperty_MAX_INCH)
                                    End If
                                Else
                                    'Note: Metric vs English
                                    sngNewVal = _sngPropertyStartValue - (intDeltaMouse * sngValueScale)
                                    ' For all other styles, generic properties are bounded by the
                                    ' usual minimum and maximum at the single, unmultiplied scale.
                                    Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                      _sngProperty_MIN_INCH, _
                                                                                      _sngProperty_MAX_INCH)
                                End If 'If COUPON STYLE 2 OR 3

                        End Select


                    End If

                ElseIf e.X > _Mouse_Scrub_StartValX Then

                    'RIGHT mouse scrubbing
                    intDeltaMouse = e.X - _Mouse_Scrub_StartValX

                    ' Rightward angle drag mirrors the leftward case with the delta added: 15
                    ' pixels right gives start value plus 15, within the degree bounds.
                    If _blnIsAngle Then

                        ' Adding the integer delta to the single start value widens it to Single,
                        ' so the angle result keeps any fractional part of the start value.
                        sngNewVal = _sngPropertyStartValue + intDeltaMouse
                        Call ProcessPropertyValueChange_Scrubber_Angle_(sngNewVal, _
                        _sngProperty_MIN_DEGREE, _sngProperty_MAX_DEGREE)

                    Else

                        ' This list must be kept identical to the leftward Select Case. A name
                        ' present in only one of them would scrub at a different scale, or through
                        ' a different routine, depending on drag direction.
                        Select Case _CurrentTextBox_Scrubbed.Name
                            ' Same auto-width guard as on the left side. A checked box freezes the
                            ' width in both directions.
                            Case "txtStyle1_CouponWidth"
                                If chk_Style1_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style1_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle2_3_CouponWidth"
                                If chk_Style2_3_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style2_3_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_SMA1_CouponWidth"
                                If chk_Style_SMA1_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA1_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_SMA2_CouponWidth"
                                If chk_Style_SMA2_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA2_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle_RIE_CouponWidth"
                                If chk_Style_RIE_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_RIE_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            Case "txtStyle4_CouponWidth"
                                If chk_Style4_CouponAutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style4_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            ' The same longer check-box name as in the leftward branch guards this
                            ' width.
                            Case "txtStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width"
                                If chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_GGB_SET2DIL_REV3(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_SPP_Coupon_Width"
                                If chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_SPP(sngNewVal, _
                              _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_DELTA_L3_Coupon_Width"
                                If chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L3(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)
                            Case "txtStyle_ATLAS_DELTA_L4_Coupon_Width"
                                If chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked = True Then GoTo Exit_SUB

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                Call ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_DELTA_L4(sngNewVal, _
                               _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)


                            ' Same tenfold length step as the leftward branch. For example, in
                            ' mils with coarse steps, 4 pixels right adds 4 × 100 = 400 to the
                            ' start value.
                            Case "txtStyle1_CouponLength", "txtStyle1M_CouponLength", _
                            "txtStyle2_3_CouponLength", "txtStyle_SMA1_CouponLength", _
                            "txtStyle_SMA2_CouponLength", "txtStyle_RIE_CouponLength", _
                            "txtStyle4_CouponLength", "txtStyle_ATLAS_POLAR_SET2DIL_Coupon_Length", _
                            "txtStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length", "txtStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length", _
                            "txtStyle_ATLAS_POLAR_S21_Coupon_Length", "txtStyle_Ingun_CouponLength", _
                             "txtStyle_ATLAS_SPP_Coupon_Length", "txtStyle_ATLAS_DELTA_L3_Coupon_Length", "txtStyle_ATLAS_DELTA_L4_Coupon_Length"

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * (sngValueScale * 10.0F))
                                Call ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            ' The names are listed in a different order from the leftward list,
                            ' but the set must stay the same. Order within a Case list does not
                            ' affect matching.
                            Case "txtStyle1_TraceLength", "txtStyle1M_TraceLength", _
                            "txtStyle_SMA2_TraceLength", "txtStyle_ATLAS_POLAR_SET2DIL_TestTraceLength", _
                              "txtStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength", "txtStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength", _
                              "txtStyle_ATLAS_POLAR_S21_TestTraceLength", "txtStyle_Ingun_TestTraceLength", _
                            "txtStyle_ATLAS_SPP_SE_TestTraceLength", "txtStyle_ATLAS_SPP_SE_Ref_TraceLength", _
                             "txtStyle_ATLAS_SPP_DIFF_TestTraceLength", "txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength", _
                              "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short", "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med", "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long", _
                              "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short", "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med", "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long"

                                'Note: Metric vs English
                                sngNewVal = _sngPropertyStartValue + (intDeltaMouse * (sngValueScale * 10.0F))
                                ' The generic routine gets the inch bounds for trace lengths in
                                ' both directions, never the zero floor used for styles 2 and 3
                                ' below.
                                Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                _sngProperty_MIN_INCH, _sngProperty_MAX_INCH)

                            ' DoEvents here has the same re-entry effect as in the leftward Case
                            ' Else.
                            Case Else
                                Application.DoEvents()
                                ' The zero floor is offered in the rightward branch as well.
                                ' Dragging right only increases the value, so there the lower
                                ' bound matters only if the start value was already below the
                                ' usual minimum.
                                If _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE2 OrElse _
                                    _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE3 Then
                                    ''IgnoreMinimumLimit
                                    If Me.chk_Style2_3_IgnoreMinimumLimit.Checked = True Then
                                        'Note: Metric vs English
                                        sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                        ' The lower bound is 0 rather than the usual minimum when
                                        ' styles 2 or 3 have the ignore-minimum box checked.
                                        Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                          0.0F, _
                                                                                          _sngProperty_MAX_INCH)
                                    Else
                                        'Note: Metric vs English
                                        sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                        ' Styles 2 and 3 without the box keep the normal bounds.
                                        Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                          _sngProperty_MIN_INCH, _
                                                                                          _sngProperty_MAX_INCH)
                                    End If
                                Else
                                    'Note: Metric vs English
                                    sngNewVal = _sngPropertyStartValue + (intDeltaMouse * sngValueScale)
                                    ' Default path for every other style's generic property, at
                                    ' the single scale.
                                    Call ProcessPropertyValueChange_Scrubber_Generic_(sngNewVal, _
                                                                                      _sngProperty_MIN_INCH, _
                                                                                      _sngProperty_MAX_INCH)
                                End If 'If COUPON STYLE 2 OR 3

                        End Select

                    End If

                End If

' Reached both after normal processing and by the auto-width jumps, so the last-seen X is recorded
' either way. This is what lets the check near the top suppress repeated events at the same X.
Exit_SUB:
                ' If an exception is thrown above, this assignment is skipped. The next move at
                ' the same X is then not filtered out and the processing is attempted again.
                _sngPrevious_MouseX_Value = e.X
            End If
        Catch ex As Exception

            ' Only the exception message is shown. The drag is not ended, so later mouse moves
            ' keep calling this handler and may show the same message again.
            MsgBox(ex.Message)

        End Try
    End Sub

#End Region '"Form Control Related"





End Class 'frmCouponProperties
