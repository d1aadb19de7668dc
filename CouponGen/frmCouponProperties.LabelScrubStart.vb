Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

    ''' <summary>
    ''' Starts drag-adjusting the value behind the pressed label. It records where the press landed,
    ''' the paired textbox's starting value and the range that value may take. sender must be a
    ''' Label, because CType throws InvalidCastException for any other control.
    ''' </summary>
    Private Sub LabelScrub_MouseDown(ByVal sender As Object, ByVal e As System.Windows.Forms.MouseEventArgs)

        ' Set focus to the clicked label to avoid being left with the keyboard focused on a
        ' working textbox.
        CType(sender, Label).Focus()

        ' The flag is raised on every press, even when the cursor is not the scrubbing hand and
        ' none of the values below are recorded.
        _blnIsScrubbing = True

        'When the mouse is pressed down with the scrubbing cursor, we need to:
        '   Store the X coordinate of the mouse pointer.
        '   Store the textbox's starting value so we can compare how far the mouse moves.
        '   Set the minimum and maximum values allowed for the property.
        If Me.Cursor = Cursor_ScrubberHand Then
            ' e.X is in pixels from the pressed label's left edge, not from the form.
            _Mouse_Scrub_StartValX = e.X

            ' The match is on the designer Name string. Renaming a label without renaming its Case
            ' here sends the press to Case Else, and no start value or limits are recorded for it.
            Select Case CType(sender, Label).Name
                ' Case strings are matched against the label's Name with the file's Option Compare
                ' setting. Under the default Binary comparison, letter case must agree exactly, so
                ' a designer Name differing only in capitals falls through to Case Else.
                Case "lblCouponOutlineThickness"
                    ' Each filled case takes its start value from the textbox paired with the
                    ' label, then sets a minimum and maximum. Both limits are in inches, however
                    ' the figure is written.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtCouponOutlineThickness)
                    ' Every case in this method writes only Single fields. _intPropertyStartValue
                    ' and the unitless limits, which MouseUp and MouseLeave clear, are never given
                    ' a value by any press handled here, so they stay at 0 from the last reset.
                    _sngProperty_MIN_INCH = _sngMIN_COUPON_OUTLINE_THICKNESS_INCH                  'min 1 mil
                    ' Most size limits in this method top out at 0.15 inch, which is 150 mils.
                    _sngProperty_MAX_INCH = _sngMAX_COUPON_OUTLINE_THICKNESS_INCH                   'max 0.15"

                ' A case overwrites only the fields it names. _blnIsAngle and _blnFineIncrement
                ' keep whatever the previous drag left. MouseUp restores them to False and True,
                ' but MouseLeave touches neither, so a drag cancelled by leaving the label carries
                ' those two flags into the next press.
                Case "lblPowerPlaneEdgeCutback"
                    ' The start value is read from the textbox named after the label, dropping the
                    ' lbl prefix for txt. Almost every case pairs its controls that way, and the
                    ' exceptions carry their own notes further down.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtPowerPlaneEdgeCutback)
                    ' A minimum of 0 lets this value be dragged all the way to zero.
                    _sngProperty_MIN_INCH = _sngMIN_POWERPLANE_EDGE_CUTBACK_INCH
                    ' Limits are always written as a pair inside a case. A case that set only one
                    ' would leave the other at 0 after a MouseUp, or at the previous press's value
                    ' after a MouseLeave.
                    _sngProperty_MAX_INCH = _sngMAX_POWERPLANE_EDGE_CUTBACK_INCH                   'max 0.15"

                ' User text has its own three cases for size, stroke and spacing, each backed by a
                ' separate pair of constants. They are not the impedance text constants that each
                ' coupon style uses further down.
                Case "lblUserTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtUserTextSize)
                    ' Text size cannot go below 0.02 inch, twenty times the 0.001 inch floor of
                    ' the stroke size below.
                    _sngProperty_MIN_INCH = _sngMIN_USERTEXTSIZE_INCH
                    ' Nothing here compares the text size limits with the stroke size limits of
                    ' the next case. Each label is bounded independently of the others.
                    _sngProperty_MAX_INCH = _sngMAX_USERTEXTSIZE_INCH                   'max 0.15"

                ' Stroke size reads txtUserTextStrokeSize and has its own constants. A stroke
                ' dragged here is not held below or tied to the current text size.
                Case "lblUserTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtUserTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_USER_TEXT_STROKE_SIZE_INCH
                    ' Only the constant pair decides this range. Changing
                    ' _sngMAX_USER_TEXT_STROKE_SIZE_INCH changes this drag and no other case in
                    ' the method.
                    _sngProperty_MAX_INCH = _sngMAX_USER_TEXT_STROKE_SIZE_INCH                   'max 0.15"

                ' Additional character spacing closes the user text group. The matching label and
                ' textbox names both use the shortened form Char, so the pairing rule holds.
                Case "lblUserAdditionalCharSpacing"
                    ' The value read here becomes _sngPropertyStartValue. That field is also
                    ' cleared to 0 by MouseLeave, so a drag resumed after leaving must press again
                    ' to record it.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtUserAdditionalCharSpacing)
                    ' This minimum and the maximum below are the only spacing limits for user
                    ' text. The impedance text spacing in each style uses different constants.
                    _sngProperty_MIN_INCH = _sngMIN_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH
                    ' As with the other user text cases, _blnFineIncrement is not set here. The
                    ' drag runs with whatever fine setting the previous drag ended on.
                    _sngProperty_MAX_INCH = _sngMAX_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH                   'max 0.15"

                ' Copper thieving has three cases, pad size, spacing and minimum clearance, each
                ' with its own constant pair. No style prefix is involved, so these limits apply
                ' whichever coupon style is shown.
                Case "lblCopperThievingPadSize"
                    ' txtCopperThievingPadSize supplies the start value for pad size drags.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtCopperThievingPadSize)
                    ' The pad size floor comes from its own constant, independent of the spacing
                    ' and clearance floors that follow.
                    _sngProperty_MIN_INCH = _sngMIN_COPPER_THIEVING_PAD_SIZE_INCH                   'min 10 mil
                    ' Pad size has its own upper constant. It is not derived from the spacing or
                    ' clearance limits.
                    _sngProperty_MAX_INCH = _sngMAX_COPPER_THIEVING_PAD_SIZE_INCH                   'max 150mil

                ' Spacing reads txtCopperThievingSpacing. Its limits come from a separate constant
                ' pair, so it can be bounded differently from pad size and clearance.
                Case "lblCopperThievingSpacing"
                    ' As in each thieving case, reading the start value comes before the limits
                    ' are stored, within the same press.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtCopperThievingSpacing)
                    ' Thieving spacing is the only thieving limit that reaches 0.3 inch. Pad size
                    ' and clearance stop at 0.15.
                    _sngProperty_MIN_INCH = _sngMIN_COPPER_THIEVING_SPACING_INCH                      '0"
                    ' Spacing's maximum is a separate constant from the pad size and clearance
                    ' maxima, so raising one leaves the other two unchanged.
                    _sngProperty_MAX_INCH = _sngMAX_COPPER_THIEVING_SPACING_INCH                    'max 0.3"

                ' Minimum clearance is the last thieving case. Like the other two it sets inch
                ' limits only and leaves both flags untouched.
                Case "lblCopperThievingMinClearance"
                    ' The start value comes from txtCopperThievingMinClearance.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtCopperThievingMinClearance)
                    ' The clearance floor is its own constant, not shared with pad size even where
                    ' the trailing comments read alike.
                    _sngProperty_MIN_INCH = _sngMIN_COPPER_THIEVING_MIN_CLEARANCE_INCH                   'min 10 mil
                    ' The clearance top is likewise a separate constant.
                    _sngProperty_MAX_INCH = _sngMAX_COPPER_THIEVING_MIN_CLEARANCE_INCH                   'max 150mil

                ' Style1 opens the per-style cases. Its coupon length uses the GLOBAL length
                ' constants, which every style's coupon length case shares except Ingun, so
                ' editing those two constants moves all of them together.
                Case "lblStyle1_CouponLength"
                    ' txtStyle1_CouponLength supplies the start value.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_CouponLength)
                    ' This is the shared global minimum. Eleven coupon length cases in this method
                    ' reference the same field.
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2"
                    ' This is the shared global maximum. It is used by the same eleven length
                    ' cases as the minimum above.
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' In this method _blnFineIncrement is only ever set to False, and only for
                    ' coupon length and width. No case here sets it to True.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' Coupon width cases use the GLOBAL width constants. Style1, Style2_3, SMA1, SMA2,
                ' RIE, Style4, ATLAS_GGB, ATLAS_SPP, DELTA_L3 and DELTA_L4 all read them, so one
                ' edit changes every width range.
                Case "lblStyle1_CouponWidth"
                    ' The start value for Style1 width comes from txtStyle1_CouponWidth.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_CouponWidth)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    ' A coupon width of 0 is allowed, while the coupon length above must be at
                    ' least 2 inches.
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    ' Only a MouseUp turns fine incrementing back on. If a width drag is cancelled
                    ' by MouseLeave, the next press on a small-value label such as a pad size
                    ' still drags with coarse steps, unless that case sets the flag itself, which
                    ' none here do.
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' From here the Style1 pad, anti-pad and via cases each use STYLE1-prefixed
                ' constants. Editing them does not affect the Style1M, Style2_3 or other styles'
                ' cases of the same name.
                Case "lblStyle1_Signal_Pad_Size"
                    ' The start value is read from txtStyle1_Signal_Pad_Size.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_Signal_Pad_Size)
                    ' 0.001 inch is 25.4 microns, which the trailing comment rounds to 25.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    ' The maximum is a Style1-only constant, even though other styles' signal pad
                    ' cases carry the same trailing comment.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for Style1 reads txtStyle1_Ground_Pad_Size and uses STYLE1
                ' ground pad constants.
                Case "lblStyle1_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    ' There is no check here that the ground pad range agrees with the signal pad
                    ' or via hole range. Each label is bounded on its own.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for Style1 has its own constant pair.
                Case "lblStyle1_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    ' The anti-pad top is a separate constant from the pad maxima, though the
                    ' trailing comments match.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for Style1 reads txtStyle1_Via_Hole_Size.
                Case "lblStyle1_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    ' The via hole limits are independent of the pad sizes, so the drag alone does
                    ' not keep a hole smaller than its pad.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' The first structure offset X and Y cases for Style1 each use their own STYLE1
                ' constants.
                Case "lblStyle1_FirstStructureOffsetX"
                    ' The start value comes from txtStyle1_FirstStructureOffsetX.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_FirstStructureOffsetX)
                    ' In Visual Basic, / always divides in floating point, so 1 / 10 gives 0.1.
                    ' The integer operator \ would give 0 here.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH              '.1"
                    ' The X maximum is a named constant here. The RIE X offset case further down
                    ' writes its maximum as the literal 5 instead.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH                      'max 5"

                ' The Y offset reads txtStyle1_FirstStructureOffsetY and has a constant pair
                ' separate from X.
                Case "lblStyle1_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH              '.1"
                    ' The X and Y maxima come from different constants, so the two offsets can top
                    ' out at different values.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH                   '0.5"

                ' Style1 trace length reads txtStyle1_TraceLength.
                Case "lblStyle1_TraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_TraceLength)
                    ' 6 / 2.54 turns 6 cm into about 2.362 inches. Metric figures in this method
                    ' are converted by dividing by 2.54 for centimetres or 25.4 for millimetres.
                    _sngProperty_MIN_INCH = 6 / 2.54           '6cm
                    ' Only the maximum is a named constant. The minimum above is computed in
                    ' place, so it cannot be changed by editing a constant, and Style1M repeats
                    ' the same expression.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_TRACELENGTH_INCH                     '30"

                ' Space between structures for Style1 has its own constant pair. Style1M names its
                ' matching label SpaceBetweenCoupons instead.
                Case "lblStyle1_SpaceBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_SpaceBetweenStructures)
                    ' 0.02 inch is 0.508 mm, shown rounded as 0.5mm.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_SPACEBETWEENSTRUCTURES_INCH                   'min 0.5mm
                    ' The maximum is the Style1 constant, distinct from the Style1M one used
                    ' further down.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_SPACEBETWEENSTRUCTURES_INCH                   'max 0.35"

                ' The three coplanar cases use constants with no style prefix. The Style1M
                ' coplanar cases further down use the very same fields, so these ranges are shared
                ' by both styles.
                Case "lblStyle1_CoplanarWaveguideWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_CoplanarWaveguideWidth)
                    ' 1 / 10 inch is 2.54 mm, shown rounded as 2.5mm. The 10 inch maximum is a
                    ' hundred times the minimum.
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_WAVEGUIDE_WIDTH_INCH              '2.5mm
                    ' Editing _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH changes this case and
                    ' lblStyle1M_CoplanarWaveguideWidth together.
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH                     '10"

                ' The coplanar ground pad reads txtStyle1_CoplanarGroundPadSize. Its constants are
                ' also shared with the Style1M case.
                Case "lblStyle1_CoplanarGroundPadSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_CoplanarGroundPadSize)
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_GROUND_PAD_SIZE_INCH                   'min 0.02
                    ' This shared maximum is referenced by both the Style1 and Style1M ground pad
                    ' cases.
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' The coplanar ground hole follows the same sharing as the two cases above.
                Case "lblStyle1_CoplanarGroundHoleSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_CoplanarGroundHoleSize)
                    ' 0.01 inch is 0.254 mm, shown rounded as 0.25mm.
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_GROUND_HOLE_SIZE_INCH                   'min 0.25mm
                    ' The maximum is again the unprefixed constant shared with Style1M.
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_GROUND_HOLE_SIZE_INCH                   'max 0.15"

                ' Each style has its own impedance text trio for size, stroke and additional
                ' spacing, each using constants with that style's prefix.
                Case "lblStyle1_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_IMPEDANCETEXTSIZE_INCH                   'min
                    ' The size maximum for Style1 is independent of the stroke size maximum in the
                    ' next case.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size reads txtStyle1_ImpedanceTextStrokeSize. Its range is not linked to
                ' the size just dragged.
                Case "lblStyle1_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_ImpedanceTextStrokeSize)
                    ' Stroke size is held to 0.001 to 0.01 inch, a far lower top than the 0.15
                    ' inch allowed for text size.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH
                    ' Only this Style1 stroke constant bounds the value. The other styles' stroke
                    ' cases have their own.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for Style1 impedance text reads the matching txt
                ' control.
                Case "lblStyle1_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    ' This spacing maximum belongs only to Style1.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' The impedance text offsets are the only Style1 values whose limits, as described
                ' above, allow negative numbers.
                Case "lblStyle1_ImpedanceTextOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_ImpedanceTextOffsetX)
                    ' Offsets may be negative. This range runs from 3.5 inches one way to 2.5
                    ' inches the other, 6 inches in all, while the Y offset below is symmetric at
                    ' plus or minus 2.5.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_IMPEDANCETEXTOFFSETX_INCH
                    ' The X offset maximum is a separate constant from the Y offset in the next
                    ' case.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_IMPEDANCETEXTOFFSETX_INCH

                ' The Y offset reads txtStyle1_ImpedanceTextOffsetY and uses its own STYLE1
                ' constant pair.
                Case "lblStyle1_ImpedanceTextOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1_ImpedanceTextOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1_IMPEDANCETEXTOFFSETY_INCH
                    ' This is the last Style1 case. The Style1M cases that follow mirror these
                    ' labels with a 1M prefix.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1_IMPEDANCETEXTOFFSETY_INCH

                ' Style1M repeats the Style1 limits case by case. A change to one style's range is
                ' not picked up by the other.
                Case "lblStyle1M_CouponLength"
                    ' Style1M coupon length still uses the GLOBAL length constants, so its range
                    ' moves with every other style's length.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' This is the only Style1M case that sets _blnFineIncrement.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' From here most Style1M cases use STYLE1M-prefixed constants, apart from the
                ' trace length minimum and the coplanar cases.
                Case "lblStyle1M_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    ' The maximum is the Style1M constant, separate from the Style1 field of the
                    ' same suffix.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for Style1M reads txtStyle1M_Ground_Pad_Size.
                Case "lblStyle1M_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for Style1M has its own STYLE1M constants.
                Case "lblStyle1M_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for Style1M has its own STYLE1M constants.
                Case "lblStyle1M_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' First structure offset X for Style1M uses STYLE1M constants.
                Case "lblStyle1M_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_FirstStructureOffsetX)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH              '.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH                      'max 5"

                ' First structure offset Y for Style1M uses STYLE1M constants.
                Case "lblStyle1M_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH              '.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH                   '0.5"

                ' Style1M trace length reads txtStyle1M_TraceLength.
                Case "lblStyle1M_TraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_TraceLength)
                    ' 6 / 2.54 is evaluated in Double, giving about 2.3622, and then stored into
                    ' _sngProperty_MIN_INCH. Editing the Style1 minimum does not change this copy.
                    _sngProperty_MIN_INCH = 6 / 2.54           '6cm
                    ' The maximum is the STYLE1M constant, while the minimum above is the same
                    ' literal that Style1 uses.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_TRACELENGTH_INCH                     '30"

                ' The label and textbox both say SpaceBetweenCoupons, where Style1 says
                ' SpaceBetweenStructures. The Case string has to follow the Style1M spelling.
                Case "lblStyle1M_SpaceBetweenCoupons"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_SpaceBetweenCoupons)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_SPACEBETWEENCOUPONS_INCH                   'min 0.5mm
                    ' Visual Basic identifiers ignore letter case, so the upper-case _SNGMAX
                    ' prefix names the same field that an _sngMAX spelling would.
                    _sngProperty_MAX_INCH = _SNGMAX_STYLE1M_SPACEBETWEENCOUPONS_INCH                   'max 0.35"

                ' The Style1M coplanar cases use the unprefixed constants shared with Style1,
                ' unlike the rest of the Style1M cases.
                Case "lblStyle1M_CoplanarWaveguideWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_CoplanarWaveguideWidth)
                    ' This is the same minimum field as lblStyle1_CoplanarWaveguideWidth, so the
                    ' two ranges cannot differ.
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_WAVEGUIDE_WIDTH_INCH              '2.5mm
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH                     '10"

                ' The coplanar ground pad shares its constants with Style1.
                Case "lblStyle1M_CoplanarGroundPadSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_CoplanarGroundPadSize)
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_GROUND_PAD_SIZE_INCH                   'min 0.02
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' The coplanar ground hole shares its constants with Style1.
                Case "lblStyle1M_CoplanarGroundHoleSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_CoplanarGroundHoleSize)
                    _sngProperty_MIN_INCH = _sngMIN_COPLANAR_GROUND_HOLE_SIZE_INCH                   'min 0.25mm
                    _sngProperty_MAX_INCH = _sngMAX_COPLANAR_GROUND_HOLE_SIZE_INCH                   'max 0.15"

                ' The Style1M impedance text trio switches back to STYLE1M-prefixed constants.
                Case "lblStyle1M_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for Style1M reads txtStyle1M_ImpedanceTextStrokeSize.
                Case "lblStyle1M_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for Style1M uses STYLE1M constants.
                Case "lblStyle1M_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' The Style1M X offset has its own constant pair, separate from the Style1 X
                ' offset.
                Case "lblStyle1M_ImpedanceTextOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_ImpedanceTextOffsetX)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETX_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETX_INCH

                ' The Style1M Y offset closes the Style1M group.
                Case "lblStyle1M_ImpedanceTextOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle1M_ImpedanceTextOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETY_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETY_INCH

                ' Style2_3 coupon length uses the GLOBAL constants and switches off fine
                ' incrementing like the other early styles.
                Case "lblStyle2_3_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' Fine incrementing stays off until a MouseUp resets it.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' Style2_3 coupon width uses the GLOBAL width constants.
                Case "lblStyle2_3_CouponWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_CouponWidth)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' Style2_3 pad, anti-pad and via cases use STYLE2_3-prefixed constants.
                Case "lblStyle2_3_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for Style2_3 reads txtStyle2_3_Ground_Pad_Size.
                Case "lblStyle2_3_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for Style2_3 reads its matching txt control.
                Case "lblStyle2_3_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for Style2_3 reads its matching txt control.
                Case "lblStyle2_3_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' Pad to edge offset appears only for Style2_3 and SMA1, each with its own
                ' constant pair.
                Case "lblStyle2_3_PadToEdgeOffset"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_PadToEdgeOffset)
                    ' 8 / 100 gives 0.08 inch, which is 80 mils.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_PADTOEDGEOFFSET_INCH             '.08"
                    ' This maximum is independent of the SMA1 pad to edge maximum.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_PADTOEDGEOFFSET_INCH                    'max 1.5"

                ' Space between structures for Style2_3 reads txtStyle2_3_SpaceBetweenStructures.
                Case "lblStyle2_3_SpaceBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_SpaceBetweenStructures)
                    ' Space between structures runs from 0.025 to 0.25 inch, a top ten times the
                    ' floor.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH           '25 mils
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH          '250mils

                ' The label and textbox both spell Additonal this way. The Case string must keep
                ' that spelling to match the Name.
                Case "lblStyle2_3_AdditonalStructureYOffset"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_AdditonalStructureYOffset)
                    ' 10 / 1000 gives 0.01 inch, the same floor SMA1 uses for this offset.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH           '10 mils
                    ' The maximum is a Style2_3 constant, not shared with SMA1's case of the same
                    ' name.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH                   'max .25"

                ' Angled trace distance appears for Style2_3 and SMA1, each with its own constant
                ' pair.
                Case "lblStyle2_3_AngledTraceDistance"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_AngledTraceDistance)
                    ' 50 / 1000 gives 0.05 inch, and the 250 / 1000 maximum gives 0.25 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_ANGLEDTRACEDISTANCE_INCH           '50 mils
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_ANGLEDTRACEDISTANCE_INCH          '250mils

                ' The Style2_3 impedance text trio has no offset cases, unlike Style1.
                Case "lblStyle2_3_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for Style2_3 uses STYLE2_3 constants.
                Case "lblStyle2_3_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for Style2_3 uses STYLE2_3 constants.
                Case "lblStyle2_3_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle2_3_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' SMA1 coupon length uses the GLOBAL constants.
                Case "lblStyle_SMA1_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2" 'changed to 2 from 1.5"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' Fine incrementing is switched off for this drag.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' SMA1 coupon width reads txtStyle_SMA1_CouponWidth.
                Case "lblStyle_SMA1_CouponWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_CouponWidth)
                    ' This is the only case in the method that also sets _CurrentTextBox_Scrubbed
                    ' directly. MouseUp restores that textbox's BackColor whenever the field is
                    ' not Nothing.
                    _CurrentTextBox_Scrubbed = txtStyle_SMA1_CouponWidth
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    ' The width drag runs coarse, as in the other early styles.
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' SMA1 pad, anti-pad and via cases use STYLE_SMA1-prefixed constants.
                Case "lblStyle_SMA1_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for SMA1 reads its matching txt control.
                Case "lblStyle_SMA1_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for SMA1 reads its matching txt control.
                Case "lblStyle_SMA1_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for SMA1 reads its matching txt control.
                Case "lblStyle_SMA1_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' Pad to edge offset for SMA1 reads txtStyle_SMA1_PadToEdgeOffset.
                Case "lblStyle_SMA1_PadToEdgeOffset"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_PadToEdgeOffset)
                    ' SMA1 pad-to-edge offset is held to 0.1 to 0.3 inch, much tighter than the
                    ' 0.08 to 1.5 inch allowed for Style2_3.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_PADTOEDGEOFFSET_INCH              '.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_PADTOEDGEOFFSET_INCH                   'max 0.3"

                ' This label carries the same Additonal spelling as Style2_3, and its textbox
                ' matches it.
                Case "lblStyle_SMA1_AdditonalStructureYOffset"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_AdditonalStructureYOffset)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH           '10mils
                    ' This is an SMA1 constant, separate from the Style2_3 maximum of the same
                    ' suffix.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH                   'max .25"

                ' Angled trace distance for SMA1 has its own constant pair.
                Case "lblStyle_SMA1_AngledTraceDistance"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_AngledTraceDistance)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH           '50 mils
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH          '250mils

                ' Space between structures for SMA1 has its own constant pair.
                Case "lblStyle_SMA1_SpaceBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_SpaceBetweenStructures)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH           '25 mils
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH          '250mils

                ' The SMA1 impedance text trio has no offset cases.
                Case "lblStyle_SMA1_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for SMA1 uses STYLE_SMA1 constants.
                Case "lblStyle_SMA1_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for SMA1 uses STYLE_SMA1 constants.
                Case "lblStyle_SMA1_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' SMA2 coupon length uses the GLOBAL constants.
                Case "lblStyle_SMA2_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2" 'changed from 1.5" to 2"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' Fine incrementing is switched off for this drag.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' SMA2 coupon width uses the GLOBAL width constants.
                Case "lblStyle_SMA2_CouponWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_CouponWidth)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' SMA2 pad, anti-pad and via cases use STYLE_SMA2-prefixed constants.
                Case "lblStyle_SMA2_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for SMA2 reads its matching txt control.
                Case "lblStyle_SMA2_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for SMA2 reads its matching txt control.
                Case "lblStyle_SMA2_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for SMA2 reads its matching txt control.
                Case "lblStyle_SMA2_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' First structure offset X for SMA2 reads txtStyle_SMA2_FirstStructureOffsetX.
                Case "lblStyle_SMA2_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_FirstStructureOffsetX)
                    ' The SMA2 first structure X offset starts at 0.8 inch, eight times the 0.1
                    ' inch floor used by Style1 and Style1M.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH              '0.8"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH                      'max 5"

                ' First structure offset Y for SMA2 has its own constant pair.
                Case "lblStyle_SMA2_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_FirstStructureOffsetY)
                    ' 25 / 100 gives 0.25 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH            'min 0.25"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH                    'max 0.5"

                ' SMA2 trace length uses a named minimum constant. Style1 and Style1M compute
                ' their minimum inline instead.
                Case "lblStyle_SMA2_TraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_TraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_TRACELENGTH_INCH            '0.25"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_TRACELENGTH_INCH                     '30"

                ' The SMA2 impedance text group includes X and Y offsets, as Style1 does.
                Case "lblStyle_SMA2_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for SMA2 uses STYLE_SMA2 constants.
                Case "lblStyle_SMA2_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for SMA2 uses STYLE_SMA2 constants.
                Case "lblStyle_SMA2_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                Case "lblStyle_SMA2_ImpedanceTextOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_ImpedanceTextOffsetX)
                    ' For SMA2 the X offset runs from -5 to 0.3 inch and the Y offset below from 0
                    ' to 0.3. That is much narrower on the positive side than the Style1 ranges.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH

                ' The SMA2 Y offset has its own constant pair.
                Case "lblStyle_SMA2_ImpedanceTextOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_SMA2_ImpedanceTextOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH

                ' RIE coupon length uses the GLOBAL constants.
                Case "lblStyle_RIE_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    ' Fine incrementing is switched off for this drag.
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' RIE coupon width uses the GLOBAL width constants.
                Case "lblStyle_RIE_CouponWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_CouponWidth)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' RIE pad, anti-pad and via cases use STYLE_RIE-prefixed constants.
                Case "lblStyle_RIE_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for RIE reads its matching txt control.
                Case "lblStyle_RIE_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for RIE reads its matching txt control.
                Case "lblStyle_RIE_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for RIE reads its matching txt control.
                Case "lblStyle_RIE_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' First structure offset X for RIE reads txtStyle_RIE_FirstStructureOffsetX.
                Case "lblStyle_RIE_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_FirstStructureOffsetX)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETX_INCH              '0.8"
                    ' This is the only maximum in the method written as a bare literal rather than
                    ' a constant or expression. The Integer 5 is widened into the field, and no
                    ' constant edit changes it.
                    _sngProperty_MAX_INCH = 5                      'max 5"

                ' First structure offset Y for RIE uses STYLE_RIE constants.
                Case "lblStyle_RIE_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH            'min 0.25"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH                 'max 0.3"

                ' The RIE test and reference trace lengths have separate constant pairs.
                Case "lblStyle_RIE_TestTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_TestTraceLength)
                    ' The RIE test trace may run from 0.1 to 15 inches, while the reference trace
                    ' below is held to 0.1 to 1 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_TEST_TRACELENGTH_INCH                 'min 0.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_TEST_TRACELENGTH_INCH                     '15"

                ' The reference trace length reads txtStyle_RIE_ReferenceTraceLength.
                Case "lblStyle_RIE_ReferenceTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_ReferenceTraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_REFERENCE_TRACELENGTH_INCH                 'min 0.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_REFERENCE_TRACELENGTH_INCH                      'max 1"

                ' This is the first of three angle cases, with the two fibre-weave cases further
                ' down.
                Case "lblStyle_RIE_TraceAngle"
                    ' The start value is read the same way as for the inch cases. Only the limits
                    ' and the flag differ.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_TraceAngle)
                    ' Angle cases fill the degree limits instead of the inch limits and raise
                    ' _blnIsAngle. The inch limits keep whatever an earlier press stored.
                    _sngProperty_MIN_DEGREE = _sngMIN_STYLE_RIE_TRACEANGLE_DEGREES                    '0
                    ' The RIE trace angle may run from 0 to 80 degrees.
                    _sngProperty_MAX_DEGREE = _sngMAX_STYLE_RIE_TRACEANGLE_DEGREES                   'max 80
                    ' MouseUp clears _blnIsAngle, but MouseLeave does not. If an angle drag is
                    ' cancelled by leaving the label, the next press on an inch label still has
                    ' _blnIsAngle raised, because no inch case sets it to False.
                    _blnIsAngle = True

                ' Spacing between structures for RIE reads txtStyle_RIE_SpacingBetweenStructures.
                Case "lblStyle_RIE_SpacingBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_SpacingBetweenStructures)
                    ' 10 / 100 gives 0.1 inch. This case and the zig-zag segment length below
                    ' share the range of 0.1 to 0.3 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH 'changed from 30 to 10 Oct 17, 2023
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH

                ' The zig-zag segment length has its own constant pair and reads its matching txt
                ' control.
                Case "lblStyle_RIE_ZigZag_Routing_TestTraceSegmentLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH 'changed from 30 to 10 Oct 17, 2023
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH

                ' Style4 coupon length uses the GLOBAL constants. This is the last style that
                ' switches off fine incrementing for length.
                Case "lblStyle4_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_CouponLength)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min 2"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max 40"
                    _blnFineIncrement = False                      'Since coupon length is large, do not use fine incrementing.

                ' Style4 coupon width uses the GLOBAL width constants and also switches off fine
                ' incrementing.
                Case "lblStyle4_CouponWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_CouponWidth)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"
                    _blnFineIncrement = False                      'Since coupon width is large, do not use fine incrementing.

                ' Style4 pad, anti-pad and via cases use STYLE4-prefixed constants.
                Case "lblStyle4_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for Style4 reads its matching txt control.
                Case "lblStyle4_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for Style4 reads its matching txt control.
                Case "lblStyle4_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for Style4 reads its matching txt control.
                Case "lblStyle4_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' The launch pad offsets appear only for Style4. X is measured from the edge and Y
                ' from the center, each with its own constant pair.
                Case "lblStyle4_LaunchPadOffsetX_FromEdge"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_LaunchPadOffsetX_FromEdge)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH                   'min 0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH                 'max 0.3"

                ' The Y launch pad offset reads txtStyle4_LaunchPadOffsetY_FromCenter.
                Case "lblStyle4_LaunchPadOffsetY_FromCenter"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_LaunchPadOffsetY_FromCenter)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH                   'changed to allow Zero on Oct 31, 2023
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH                 'max 0.3"

                ' Space between structures for Style4 reads its matching txt control.
                Case "lblStyle4_SpaceBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_SpaceBetweenStructures)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_SPACEBETWEENSTRUCTURES_INCH           'min 25mils
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_SPACEBETWEENSTRUCTURES_INCH          '0.25"
                ' The label says GuardTraceSeparation while its constants say
                ' GUARDRAIL_SEPARATION, so a search by one term does not find the other.
                Case "lblStyle4_GuardTraceSeparation"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_GuardTraceSeparation)
                    ' Guard trace separation may be 0, unlike the space between structures above,
                    ' which keeps at least 25 mils.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_GUARDRAIL_SEPARATION_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_GUARDRAIL_SEPARATION_INCH          '0.25"
                ' The Style4 impedance text trio has no offset cases.
                Case "lblStyle4_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for Style4 uses STYLE4 constants.
                Case "lblStyle4_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for Style4 uses STYLE4 constants.
                Case "lblStyle4_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle4_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length"
                    ' These labels carry SET2DIL_REV3 in their names while the textboxes carry
                    ' SET2DIL_SET2SEIL_REV3, so searching by one name does not find the other.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length)
                    ' Unlike the coupon length cases of the earlier styles, the ATLAS and Ingun
                    ' cases leave _blnFineIncrement as it is.
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max

                ' ATLAS_GGB coupon width uses the GLOBAL width constants and, like its length
                ' case, leaves _blnFineIncrement alone.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width"
                    ' The textbox again carries the longer SET2DIL_SET2SEIL_REV3 name.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"

                ' The ATLAS_GGB first structure offsets use constants named with SET2DIL_REV3
                ' only, matching the label names rather than the textbox.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX)
                    ' 5 / 100 gives 0.05 inch, the smallest first structure offset in this method.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH             '.05"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH                      'max 5"

                ' The Y offset reads the SET2SEIL-named textbox.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH             '.05"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH                 '.5"

                ' Reference to test pads spacing appears only for ATLAS_GGB. ATLAS_SPP has a
                ' similarly named case with its own constants.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_TestPads_Spacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing)
                    ' This spacing may go from 0 up to 1 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH                      'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH

                ' The anti-pad constants here end in ADDITION rather than ADDITIONAL_SIZE.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH                   'max 0.15"

                ' The ATLAS_GGB test trace length has a single constant pair, unlike the short,
                ' medium and long cases of DELTA_L3 and DELTA_L4.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH                    'min (fixed to change per trace spacing)'changed from 2.25 to 2 sept 27, 2021
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH                     'fixed, based on different edgemounted connector placement

                ' Spacing between structures for ATLAS_GGB reads its SET2SEIL-named textbox.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_SpacingBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures)
                    ' Spacing between structures may go down to 0, with a top of 0.2 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH                 'max 0.2"

                ' The ATLAS_GGB impedance text trio uses SET2DIL_REV3 constants.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for ATLAS_GGB reads its SET2SEIL-named textbox.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for ATLAS_GGB reads its SET2SEIL-named textbox.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' This is the second angle case. It fills the degree limits and leaves the inch
                ' limits as described at the RIE angle case.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_TraceAngle"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle)
                    ' This angle case follows the same rule as the RIE trace angle, but its range
                    ' is only 0 to 20 degrees.
                    _sngProperty_MIN_DEGREE = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES                    '0
                    _sngProperty_MAX_DEGREE = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES                   'max
                    ' This is set unconditionally in this case, so this label's drag always treats
                    ' its value as an angle.
                    _blnIsAngle = True

                ' The reference thru trace width appears only for ATLAS_GGB.
                Case "lblStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth)
                    ' 0.001 inch is 25.4 microns and 0.03 inch is exactly 0.762 mm.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH                    '25um
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH                   '.762mm

                ' Ingun coupon length is the only length case that uses its own constants instead
                ' of the GLOBAL pair, so editing the global length limits does not reach it.
                Case "lblStyle_Ingun_CouponLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_CouponLength)
                    ' The Ingun coupon length runs from about 5.709 to exactly 8 inches, far
                    ' narrower than the 2 to 40 inches used by the other styles.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_COUPON_LENGTH_INCH         'min ~5.71" 145mm
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_COUPON_LENGTH_INCH         'max 8"

                ' Ingun pad, anti-pad and via cases use STYLE_INGUN-prefixed constants.
                Case "lblStyle_Ingun_Signal_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_Signal_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH                  'min 25 micron
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH                   'max 0.15"

                ' Ground pad size for Ingun reads its matching txt control.
                Case "lblStyle_Ingun_Ground_Pad_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_Ground_Pad_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_GROUND_PAD_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_GROUND_PAD_SIZE_INCH                   'max 0.15"

                ' Anti-pad additional size for Ingun reads its matching txt control.
                Case "lblStyle_Ingun_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH                   'max 0.15"

                ' Via hole size for Ingun reads its matching txt control.
                Case "lblStyle_Ingun_Via_Hole_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_Via_Hole_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_VIA_HOLE_SIZE_INCH                  'min 1 mil
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_VIA_HOLE_SIZE_INCH                   'max 0.15"

                ' Ingun has an X first structure offset case but no Y case in this method.
                Case "lblStyle_Ingun_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_FirstStructureOffsetX)
                    'to allow for gnd pad to prevent solder legs to overhang the via hole
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH           'min ~0.197" 5mm
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH          'max 0.866" 22mm

                ' The Ingun test trace length has a single constant pair.
                Case "lblStyle_Ingun_TestTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_TestTraceLength)
                    ' 98 / 25.4 is about 3.858 inches.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_TEST_TRACELENGTH_INCH         'changed according to FirstStructureOffset
                    ' 120 / 25.4 is about 4.724 inches, so the allowed range is only about 0.866
                    ' inch wide.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_TEST_TRACELENGTH_INCH

                ' The Ingun impedance text trio uses STYLE_INGUN constants.
                Case "lblStyle_Ingun_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for Ingun uses STYLE_INGUN constants.
                Case "lblStyle_Ingun_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for Ingun uses STYLE_INGUN constants.
                Case "lblStyle_Ingun_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' ATLAS_SPP coupon length uses the GLOBAL constants and leaves _blnFineIncrement
                ' unchanged.
                Case "lblStyle_ATLAS_SPP_Coupon_Length"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_Coupon_Length)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max

                ' ATLAS_SPP coupon width uses the GLOBAL width constants.
                Case "lblStyle_ATLAS_SPP_Coupon_Width"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_Coupon_Width)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"

                ' First structure offset X for ATLAS_SPP reads
                ' txtStyle_ATLAS_SPP_FirstStructureOffsetX.
                Case "lblStyle_ATLAS_SPP_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_FirstStructureOffsetX)
                    ' The SPP first structure offsets in X and Y both run from 0.3 to 1 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH              '.3"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH

                ' First structure offset Y for ATLAS_SPP has its own constant pair.
                Case "lblStyle_ATLAS_SPP_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH              '.3"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH                      '1"

                ' Reference to test spacing for ATLAS_SPP has its own constants, separate from the
                ' ATLAS_GGB pads spacing.
                Case "lblStyle_ATLAS_SPP_Reference_To_Test_Spacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_Reference_To_Test_Spacing)
                    ' 1 / 10 gives 0.1 inch.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH              'min depends on the pad to pad spacing
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH

                ' Spacing between structures for ATLAS_SPP reads its matching txt control.
                Case "lblStyle_ATLAS_SPP_SpacingBetweenStructures"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_SpacingBetweenStructures)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH                 'max

                ' ATLAS_SPP splits trace lengths into single-ended and differential test and
                ' reference cases, each with its own constant pair.
                Case "lblStyle_ATLAS_SPP_SE_TestTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_SE_TestTraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH                    'min (fixed to change per trace spacing)'changed from 2.25 to 2 sept 27, 2021
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH                     'fixed, based on different edgemounted connector placement

                ' The single-ended reference trace reads txtStyle_ATLAS_SPP_SE_Ref_TraceLength.
                Case "lblStyle_ATLAS_SPP_SE_Ref_TraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_SE_Ref_TraceLength)
                    ' 5 / 10 gives 0.5 inch. The single-ended and differential reference traces
                    ' share the range of 0.5 to 5 inches.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH               '1/2"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH               '5"

                ' The differential test trace reads txtStyle_ATLAS_SPP_DIFF_TestTraceLength.
                Case "lblStyle_ATLAS_SPP_DIFF_TestTraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_DIFF_TestTraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH                    'min
                    ' The differential test trace uses the same 2 to 10 inch range as the
                    ' single-ended test trace above.
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH                     'max up to 10" for acceptable filter performance.

                ' The differential reference trace has constants separate from the single-ended
                ' one, even though their ranges match.
                Case "lblStyle_ATLAS_SPP_DIFF_Ref_TraceLength"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH               '1/2"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH               '5"

                ' The ATLAS_SPP impedance text trio uses STYLE_ATLAS_SPP constants.
                Case "lblStyle_ATLAS_SPP_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for ATLAS_SPP uses STYLE_ATLAS_SPP constants.
                Case "lblStyle_ATLAS_SPP_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for ATLAS_SPP uses STYLE_ATLAS_SPP constants.
                Case "lblStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' DELTA_L3 coupon length uses the GLOBAL constants and leaves fine incrementing as
                ' it was.
                Case "lblStyle_ATLAS_DELTA_L3_Coupon_Length"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_Coupon_Length)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max

                ' DELTA_L3 coupon width uses the GLOBAL width constants.
                Case "lblStyle_ATLAS_DELTA_L3_Coupon_Width"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_Coupon_Width)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"

                ' First structure offset X for DELTA_L3 uses STYLE_ATLAS_DELTA_L3 constants.
                Case "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX)
                    ' DELTA_L3 first structure offsets are held to 0.05 to 0.1 inch. L4 below
                    ' widens X to 0.2 and raises the Y floor to 0.1.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH             '.05"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH              '.1"

                ' First structure offset Y for DELTA_L3 has its own constant pair.
                Case "lblStyle_ATLAS_DELTA_L3_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH             '.05"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH              '.1"

                ' The anti-pad constants for DELTA_L3 also end in ADDITION.
                Case "lblStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH                   'max 0.15"

                Case "lblStyle_ATLAS_DELTA_L3_SpacingBetweenStructures"

                Case "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Short"
                    ' The short trace reads txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short, and the
                    ' medium case uses the shorter _Med name for both its label and textbox.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short)
                    ' Minimum and maximum are both 2, so the allowed range is the single value of
                    ' 2 inches. The medium and long cases below pin 5 and 10 inches the same way.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH                      'fixed 2"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH

                ' The medium trace case uses the _5_INCH constant pair.
                Case "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Med"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH                      'fixed 5"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH

                ' The long trace case uses the _10_INCH constant pair.
                Case "lblStyle_ATLAS_DELTA_L3_TestTraceLength_Long"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH                     'fixed 10"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH

                ' This is the third angle case. Its degree limits come from the fibre-weave radio
                ' buttons rather than from a single constant pair.
                Case "lblStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle"
                    ' The start value is read before any radio button is checked, so it is
                    ' recorded even when no branch below sets limits.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle)
                    ' The allowed angle depends on which fibre-weave length is chosen: up to 8 for
                    ' long, 12 for medium and 14 for short. If none of the three is checked, the
                    ' degree limits keep the values from an earlier press.
                    If RadioButton_DELTA_L3_FibreWeave_Long.Checked Then
                        _sngProperty_MIN_DEGREE = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG
                        _sngProperty_MAX_DEGREE = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG                   'max electrical degrees
                    ElseIf RadioButton_DELTA_L3_FibreWeave_Medium.Checked Then
                        _sngProperty_MIN_DEGREE = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM
                        _sngProperty_MAX_DEGREE = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM                  'max electrical degrees
                    ElseIf RadioButton_DELTA_L3_FibreWeave_Short.Checked Then
                        _sngProperty_MIN_DEGREE = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT
                        _sngProperty_MAX_DEGREE = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT                  'max electrical degrees
                    End If

                    ' This sits after the If block, so it is raised whichever radio button is
                    ' checked, or if none is.
                    _blnIsAngle = True

                ' The DELTA_L3 impedance text trio uses STYLE_ATLAS_DELTA_L3 constants.
                Case "lblStyle_ATLAS_DELTA_L3_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for DELTA_L3 uses STYLE_ATLAS_DELTA_L3 constants.
                Case "lblStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for DELTA_L3 uses STYLE_ATLAS_DELTA_L3 constants.
                Case "lblStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' DELTA_L4 coupon length uses the GLOBAL constants and leaves fine incrementing as
                ' it was.
                Case "lblStyle_ATLAS_DELTA_L4_Coupon_Length"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_Coupon_Length)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_LENGTH_INCH                    'min
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_LENGTH_INCH                     'max

                ' DELTA_L4 coupon width uses the GLOBAL width constants.
                Case "lblStyle_ATLAS_DELTA_L4_Coupon_Width"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_Coupon_Width)
                    _sngProperty_MIN_INCH = _sngMIN_GLOBAL_COUPON_WIDTH_INCH                      '0"
                    _sngProperty_MAX_INCH = _sngMAX_GLOBAL_COUPON_WIDTH_INCH                      'max 5"

                ' First structure offset X for DELTA_L4 uses STYLE_ATLAS_DELTA_L4 constants.
                Case "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetX"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH             '.05"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH              '.2"

                ' First structure offset Y for DELTA_L4 has its own constant pair.
                Case "lblStyle_ATLAS_DELTA_L4_FirstStructureOffsetY"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH             '.1"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH              '.2"

                Case "lblStyle_ATLAS_DELTA_L4_SpacingBetweenStructures"

                ' DELTA_L4 names its trace length constants SHORT, MEDIUM and LONG rather than by
                ' inch count as DELTA_L3 does.
                Case "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Short"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short)
                    ' Unlike DELTA_L3, the L4 trace lengths are true ranges: short 2 to 5, medium
                    ' 5 to 9.4 and long 10 to 20 inches. None of the three allows a length between
                    ' 9.4 and 10.
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH                      'min 2"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH                      'max 5"

                Case "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Medium"
                    ' The label is named _Medium but its textbox is _Med, so searching by one name
                    ' does not find the other.
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH                      'min 5"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH                    'max 9.4"

                ' The long trace reads txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long, where label
                ' and textbox names agree.
                Case "lblStyle_ATLAS_DELTA_L4_TestTraceLength_Long"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH                     'min 10"
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH                     'max 20"

                ' The DELTA_L4 impedance text trio is the last group before Case Else.
                Case "lblStyle_ATLAS_DELTA_L4_ImpedanceTextSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH                   'min
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH                   'max

                ' Stroke size for DELTA_L4 uses STYLE_ATLAS_DELTA_L4 constants.
                Case "lblStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH

                ' Additional character spacing for DELTA_L4 uses STYLE_ATLAS_DELTA_L4 constants.
                Case "lblStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing"
                    _sngPropertyStartValue = SetScrubbed_TextBox_And_Get_Starting_Value_Floating(txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing)
                    _sngProperty_MIN_INCH = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                    _sngProperty_MAX_INCH = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                ' _blnIsScrubbing was already raised before the Select, so it stays True here even
                ' though this press recorded nothing but e.X.
                Case Else
                    ' Every label wired to this handler needs a Case with its exact Name. An
                    ' unlisted name only shows this message, and the start value and limits from
                    ' the previous press stay in place.
                    MsgBox("control name not found ")
            End Select
        End If

    End Sub

End Class
