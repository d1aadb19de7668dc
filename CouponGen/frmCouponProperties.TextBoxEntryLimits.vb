Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form


    ''' <summary>
    ''' Handles an edit in any coupon property text box. The box's Name selects the engine value it
    ''' edits and the lower and upper limits for that value. The matching scrubber gets the parsed
    ''' entry and the limits and reports whether the value changed. Only a reported change leads to
    ''' a save, so an unchanged entry writes nothing.
    ''' </summary>
    Private Sub Get_Current_Min_Max_Values_Set_CurrentTextBox(ByRef sender As Object)

        ' All three are Single, so each Double limit assigned below is narrowed to the nearest
        ' Single. For example, 0.001 becomes about 0.0010000000475.
        Dim CurrentValue As Single = 0
        ' MinValue and MaxValue are locals, so both start at 0 on each event. No limit set for an
        ' earlier box can leak into the check for this one, and a case that sets only one of the
        ' pair would leave the other at 0.
        Dim MinValue As Single = 0
        ' Each case that passes MinValue and MaxValue to a scrubber assigns both just before the
        ' call. The one exception is the DELTA L3 fibre weave angle case when none of its three
        ' radio buttons is checked.
        Dim MaxValue As Single = 0

        ' Only the trace angle case sets these, and it hands them to the angle scrubber. In every
        ' other case they stay at 0 and are never passed on.
        Dim MinAngle As Single = 0
        Dim MaxAngle As Single = 0

        ' Starts False so that a name with no matching case, or a case that calls no scrubber,
        ' ends the handler without a save.
        Dim Is_Changed As Boolean = False
        ' Read only as the Select key below. Nothing after the Select uses this string, so
        ' renaming it affects nothing outside this method.
        Dim ChangedProperty As String
        ' CType throws InvalidCastException if the sender is not a TextBox, and this happens
        ' before any field is touched. The case labels must match the control Name exactly. A box
        ' renamed in the designer falls through every case and is never checked or saved.
        ChangedProperty = CType(sender, TextBox).Name


        ' Assigned before the Select, so anything that reads this field while a scrubber runs
        ' already sees the box that raised this event.
        _CurrentTextBox_Scrubbed = CType(sender, TextBox)  'Capture current textbox for use by other parts of system

        ' Length limits are in inches. The 60.0 / 25.4 minimum and the 0.08 entry noted as 2.0mm
        ' both show this. 0.15 is the common cap for pad, hole, text and spacing sizes.
        Select Case ChangedProperty

            ' The eight cases from here to the copper thieving clearance edit engine properties
            ' that carry no style prefix. Each reads its property, takes its own MIN and MAX
            ' constant pair and hands the parsed entry to the generic scrubber.
            Case "txtCouponOutlineThickness"
                ' The minimum is 0.001, so the outline cannot be entered as zero. Compare the
                ' cutback below, which allows 0.
                CurrentValue = _CEngineRef.CouponOutlineThickness
                MinValue = _sngMIN_COUPON_OUTLINE_THICKNESS_INCH
                MaxValue = _sngMAX_COUPON_OUTLINE_THICKNESS_INCH
                ' The parse helper runs inside the argument list, after CurrentValue has been read
                ' from the engine, so it gets the stored value from before this edit. Its result
                ' is the scrubber's first argument, followed by the lower and upper limit, in the
                ' same order in every call here.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Reads PowerPlane_Edge_Cutback and checks the entry against the cutback constant
            ' pair. The outline case above uses a separate pair, so tightening one range leaves
            ' the other alone.
            Case "txtPowerPlaneEdgeCutback"
                CurrentValue = _CEngineRef.PowerPlane_Edge_Cutback
                ' A lower limit of 0 lets the cutback be set to nothing, unlike pad and hole
                ' sizes, whose minimum is 0.001.
                MinValue = _sngMIN_POWERPLANE_EDGE_CUTBACK_INCH
                MaxValue = _sngMAX_POWERPLANE_EDGE_CUTBACK_INCH
                ' Is_Changed takes the scrubber's Boolean. If the scrubber or the parse helper
                ' throws, the assignment is skipped, the exception leaves this handler, and the
                ' save at the end does not run.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The user text boxes come as a group of three, for size, stroke size and extra
            ' character spacing. Each has its own engine property and its own constant pair.
            Case "txtUserTextSize"
                CurrentValue = _CEngineRef.UserCouponTextSize
                ' Text size has a floor of 0.02, twenty times the 0.001 floor used for stroke
                ' widths.
                MinValue = _sngMIN_USERTEXTSIZE_INCH
                MaxValue = _sngMAX_USERTEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Stroke size is checked on its own. Nothing here compares it with the text size
            ' entered above, so each value is held only to its own two limits.
            Case "txtUserTextStrokeSize"
                CurrentValue = _CEngineRef.UserCouponTextStrokeSize
                MinValue = _sngMIN_USER_TEXT_STROKE_SIZE_INCH
                MaxValue = _sngMAX_USER_TEXT_STROKE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The box name and the engine property name differ here, UserAdditionalCharSpacing
            ' against UserCouponTextAdditionalCharacterSpacing. A rename of either side must keep
            ' this pairing by hand.
            Case "txtUserAdditionalCharSpacing"
                CurrentValue = _CEngineRef.UserCouponTextAdditionalCharacterSpacing
                ' Extra character spacing may be 0, which adds no space between characters.
                MinValue = _sngMIN_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH
                MaxValue = _sngMAX_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The three copper thieving boxes follow. Each has its own constant pair, and none of
            ' the three ranges depends on another box's current value.
            Case "txtCopperThievingPadSize"
                CurrentValue = _CEngineRef.CopperThievingPadSize
                ' Thieving pad size and minimum clearance both have a floor of 0.01. Thieving
                ' spacing below may be 0 and runs up to 0.3, double the usual cap.
                MinValue = _sngMIN_COPPER_THIEVING_PAD_SIZE_INCH
                MaxValue = _sngMAX_COPPER_THIEVING_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Spacing is checked without reference to the pad size entered above. Any rule tying
            ' the two together is not applied in this handler.
            Case "txtCopperThievingSpacing"
                CurrentValue = _CEngineRef.CopperThievingSpacing
                MinValue = _sngMIN_COPPER_THIEVING_SPACING_INCH
                MaxValue = _sngMAX_COPPER_THIEVING_SPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' This is the last case with no style prefix. The cases after it each belong to one
            ' coupon style, named in the box prefix and in the engine property prefix.
            Case "txtCopperThievingMinClearance"
                CurrentValue = _CEngineRef.CopperThievingMinClearance
                MinValue = _sngMIN_COPPER_THIEVING_MIN_CLEARANCE_INCH
                MaxValue = _sngMAX_COPPER_THIEVING_MIN_CLEARANCE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' The Style1 group starts here. Its length and width boxes call their own scrubbers,
            ' while its pad, hole, offset, trace, spacing, coplanar and text boxes all use the
            ' generic one.
            Case "txtStyle1_CouponLength"
                CurrentValue = _CEngineRef.STYLE1_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                ' Coupon length goes through the length scrubber shared by the styles, not the
                ' generic one. The same 2 to 40 range is repeated in each style's length case.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The width limits come from the global width constants. Each width box in this
            ' handler uses that same pair, so changing those constants moves the width range of
            ' every style at once.
            Case "txtStyle1_CouponWidth"
                CurrentValue = _CEngineRef.STYLE1_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                ' Width has its own scrubber for this style. Other styles' width boxes call their
                ' own width scrubbers with the same 0 to 5 range.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style1_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Signal and ground pads have separate constant pairs, so each pad size can be tuned
            ' without touching the other's range.
            Case "txtStyle1_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE1_Signal_Pad_Size
                MinValue = _sngMIN_STYLE1_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE1_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE1_Ground_Pad_Size
                MinValue = _sngMIN_STYLE1_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE1_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The box says Additional while the engine property says Addition. The same pairing
            ' recurs in Style1M, Style2_3, SMA1, SMA2, RIE, Style4, Ingun and the GGB group. The
            ' case label follows the box and the read follows the property.
            Case "txtStyle1_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE1_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The hole range does not depend on the pad boxes above. This handler compares each
            ' entry only with its own two limits.
            Case "txtStyle1_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE1_Via_Hole_Size
                MinValue = _sngMIN_STYLE1_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE1_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1_FirstStructureOffsetX"
                ' The X and Y parts of one offset point are separate boxes with different ranges.
                ' Here X runs 0.1 to 5 and Y runs 0.1 to 0.5.
                CurrentValue = _CEngineRef.STYLE1_FirstStructureOffset.X
                MinValue = _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Y part is read from the same stored offset as the X box above. The two boxes
            ' edit separate parts of one engine value, each against its own range.
            Case "txtStyle1_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE1_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1_TraceLength"
                CurrentValue = _CEngineRef.STYLE1_TraceLength
                ' The minimum is 60 mm in inches: 60.0 / 25.4 ≈ 2.3622. The division is done in
                ' Double and then stored as a Single.
                MinValue = 60.0 / 25.4
                ' Only the lower trace length limit is computed in this case. The upper one still
                ' comes from a constant, so the two ends of this range are changed in different
                ' places.
                MaxValue = _sngMAX_STYLE1_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Reads STYLE1_SpaceBetweenStructures and checks it through the generic scrubber with
            ' a STYLE1 constant pair.
            Case "txtStyle1_SpaceBetweenStructures"
                CurrentValue = _CEngineRef.STYLE1_SpaceBetweenStructures
                ' Structures must sit at least 0.02 apart and at most 0.35.
                MinValue = _sngMIN_STYLE1_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE1_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The three coplanar boxes of Style1 use constants with no style prefix. The Style1M
            ' coplanar boxes use the same three pairs, so changing one of these constants moves
            ' the range in both styles.
            Case "txtStyle1_CoplanarWaveguideWidth"
                CurrentValue = _CEngineRef.STYLE1_CoplanarWaveguideWidth
                ' Waveguide width allows up to 10, well beyond the 0.15 cap on the pad sizes that
                ' sit with it.
                MinValue = _sngMIN_COPLANAR_WAVEGUIDE_WIDTH_INCH
                MaxValue = _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The coplanar ground pad and ground hole have separate pairs, like the main signal
            ' and ground pads above.
            Case "txtStyle1_CoplanarGroundPadSize"
                CurrentValue = _CEngineRef.STYLE1_CoplanarGroundPadSize
                MinValue = _sngMIN_COPLANAR_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_COPLANAR_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The coplanar ground hole is checked only against its shared pair. It is not compared
            ' with the coplanar ground pad size entered in the box above.
            Case "txtStyle1_CoplanarGroundHoleSize"
                CurrentValue = _CEngineRef.STYLE1_CoplanarGroundHoleSize
                MinValue = _sngMIN_COPLANAR_GROUND_HOLE_SIZE_INCH
                MaxValue = _sngMAX_COPLANAR_GROUND_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The impedance text boxes repeat in each style group as size, stroke size and extra
            ' spacing. Each style has its own constant pairs, so the same kind of field may allow
            ' different ranges in different styles.
            Case "txtStyle1_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE1_ImpedanceTextSize
                MinValue = _sngMIN_STYLE1_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE1_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE1_ImpedanceTextStrokeSize
                ' The stroke size cap is 0.01, a fifteenth of the 0.15 text size cap. This keeps
                ' the stroke thin relative to the largest allowed text.
                MinValue = _sngMIN_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Extra spacing for the impedance text is checked against its own STYLE1 pair. It is
            ' separate from the user text spacing near the top.
            Case "txtStyle1_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1_ImpedanceTextOffsetX"
                CurrentValue = _CEngineRef.STYLE1_ImpedanceTextOffset.X
                ' Text offsets may be negative. The X range is uneven, from -3.5 to 2.5, while Y
                ' below is even at ±2.5.
                MinValue = _sngMIN_STYLE1_IMPEDANCETEXTOFFSETX_INCH
                MaxValue = _sngMAX_STYLE1_IMPEDANCETEXTOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Y is read from the same stored text offset whose X part the box above edits.
            Case "txtStyle1_ImpedanceTextOffsetY"
                CurrentValue = _CEngineRef.STYLE1_ImpedanceTextOffset.Y
                MinValue = _sngMIN_STYLE1_IMPEDANCETEXTOFFSETY_INCH
                MaxValue = _sngMAX_STYLE1_IMPEDANCETEXTOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Style1M group starts here. Its layout follows Style1, except that a
            ' space-between-coupons box takes the place of the space-between-structures box.
            Case "txtStyle1M_CouponLength"
                ' The Style1M boxes use the same limits as the matching Style1 boxes. A change to
                ' one style's range does not carry over to the other.
                CurrentValue = _CEngineRef.STYLE1M_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                ' The length goes through the same shared length scrubber as Style1, with the same
                ' global constant pair. The width boxes and their own scrubbers are not involved.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Style1M pad and hole limits come from constants with a STYLE1M prefix. They can be
            ' tuned apart from the Style1 ranges.
            Case "txtStyle1M_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE1M_Signal_Pad_Size
                MinValue = _sngMIN_STYLE1M_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE1M_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE1M_Ground_Pad_Size
                MinValue = _sngMIN_STYLE1M_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE1M_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE1M_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE1M_Via_Hole_Size
                MinValue = _sngMIN_STYLE1M_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE1M_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Style1M offset is read by part, X here and Y in the next case, from
            ' STYLE1M_FirstStructureOffset. Each part has its own STYLE1M constant pair.
            Case "txtStyle1M_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE1M_FirstStructureOffset.X
                MinValue = _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE1M_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_TraceLength"
                CurrentValue = _CEngineRef.STYLE1M_TraceLength
                ' Same 60 mm floor as the Style1 trace length: 60.0 / 25.4 ≈ 2.3622.
                MinValue = 60.0 / 25.4
                ' As in Style1, only the upper trace length limit is a constant. The lower one is
                ' the 60 mm value computed in the line above.
                MaxValue = _sngMAX_STYLE1M_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' This box sets the spacing between coupons, a field with no counterpart box in the
            ' Style1 group. Its MIN and MAX constants carry the STYLE1M prefix.
            Case "txtStyle1M_SpaceBetweenCoupons"
                CurrentValue = _CEngineRef.STYLE1M_SpaceBetweenCoupons
                MinValue = _sngMIN_STYLE1M_SPACEBETWEENCOUPONS_INCH
                MaxValue = _SNGMAX_STYLE1M_SPACEBETWEENCOUPONS_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Uses the same unprefixed coplanar waveguide pair as the Style1 box. One constant
            ' change reaches both cases.
            Case "txtStyle1M_CoplanarWaveguideWidth"
                CurrentValue = _CEngineRef.STYLE1M_CoplanarWaveguideWidth
                MinValue = _sngMIN_COPLANAR_WAVEGUIDE_WIDTH_INCH
                MaxValue = _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The coplanar ground pad and hole limits in Style1M are also the shared, unprefixed
            ' pairs used by Style1.
            Case "txtStyle1M_CoplanarGroundPadSize"
                CurrentValue = _CEngineRef.STYLE1M_CoplanarGroundPadSize
                MinValue = _sngMIN_COPLANAR_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_COPLANAR_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_CoplanarGroundHoleSize"
                CurrentValue = _CEngineRef.STYLE1M_CoplanarGroundHoleSize
                MinValue = _sngMIN_COPLANAR_GROUND_HOLE_SIZE_INCH
                MaxValue = _sngMAX_COPLANAR_GROUND_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Impedance text limits for Style1M come from STYLE1M constants, unlike its coplanar
            ' limits, which are shared with Style1.
            Case "txtStyle1M_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE1M_ImpedanceTextSize
                MinValue = _sngMIN_STYLE1M_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE1M_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE1M_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Text offsets are split into X and Y boxes as in Style1. Each box reads one part of
            ' STYLE1M_ImpedanceTextOffset.
            Case "txtStyle1M_ImpedanceTextOffsetX"
                CurrentValue = _CEngineRef.STYLE1M_ImpedanceTextOffset.X
                MinValue = _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETX_INCH
                MaxValue = _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle1M_ImpedanceTextOffsetY"
                CurrentValue = _CEngineRef.STYLE1M_ImpedanceTextOffset.Y
                MinValue = _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETY_INCH
                MaxValue = _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


                'Style 2 and 3

            Case "txtStyle2_3_CouponLength"
                ' The Style2_3 group serves both styles that share its tab. This handler does not
                ' read the style stored on the engine, so the same limits apply whichever of the
                ' two is active.
                CurrentValue = _CEngineRef.STYLE2_3_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                ' The length goes through the shared length scrubber with the global pair, as in
                ' the groups above.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_CouponWidth"
                ' Style2_3 width uses its own width scrubber. The range is the same 0 to 5 as the
                ' other styles.
                CurrentValue = _CEngineRef.STYLE2_3_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style2_3_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Style2_3 pad and hole limits come from STYLE2_3 constants with the generic scrubber.
            Case "txtStyle2_3_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE2_3_Signal_Pad_Size
                MinValue = _sngMIN_STYLE2_3_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE2_3_Ground_Pad_Size
                MinValue = _sngMIN_STYLE2_3_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE2_3_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE2_3_Via_Hole_Size
                MinValue = _sngMIN_STYLE2_3_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The three boxes from here on read chk_Style2_3_IgnoreMinimumLimit at the moment of
            ' the edit. The lower limit follows whatever the checkbox shows at that time, not its
            ' state when the value was first entered.
            Case "txtStyle2_3_PadToEdgeOffset"
                CurrentValue = _CEngineRef.STYLE2_3_PadToEdgeOffset

                ' This checkbox lowers the minimum to 0 for this box and for the next two Style2_3
                ' boxes. The maximum of each box is never changed by it.
                If (chk_Style2_3_IgnoreMinimumLimit.Checked = True) Then
                    ' With the override set, the lower limit is the literal 0, not a constant. For
                    ' example, an entry of 0 then lies inside the range passed to the scrubber,
                    ' and with the checkbox cleared the same entry is checked against the constant
                    ' floor instead.
                    MinValue = 0
                Else
                    ' 0.08 × 25.4 = 2.032 mm, which is the 2.0mm the note refers to, rounded.
                    MinValue = _sngMIN_STYLE2_3_PADTOEDGEOFFSET_INCH   '2.0mm - Please also change in chk_Style2_3_IgnoreMinimumLimit_CheckedChanged()
                End If

                ' The maximum of 1.5 applies whether or not the minimum is overridden.
                MaxValue = _sngMAX_STYLE2_3_PADTOEDGEOFFSET_INCH
                ' MaxValue is assigned after the If, so both paths set the upper limit the same
                ' way.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The second of the three boxes the override checkbox affects. Its lower limit is
            ' chosen by the same test as the pad-to-edge box above.
            Case "txtStyle2_3_SpaceBetweenStructures"
                CurrentValue = _CEngineRef.STYLE2_3_SpaceBetweenStructures

                ' The checkbox is read again for each box. A later edit in another of the three
                ' boxes uses the state shown at that time.
                If (chk_Style2_3_IgnoreMinimumLimit.Checked = True) Then
                    MinValue = 0
                Else
                    ' With the checkbox clear, spacing may not go below 0.025.
                    MinValue = _sngMIN_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH
                End If

                MaxValue = _sngMAX_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The third box under the override. The box name spells Additonal while the property
            ' spells AdditionalStructureYOffset, so the Case label must keep the box's spelling to
            ' match.
            Case "txtStyle2_3_AdditonalStructureYOffset"
                CurrentValue = _CEngineRef.STYLE2_3_AdditionalStructureYOffset

                If (chk_Style2_3_IgnoreMinimumLimit.Checked = True) Then
                    MinValue = 0
                Else
                    ' With the checkbox clear, the extra Y offset may not go below 0.01.
                    MinValue = _sngMIN_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH
                End If

                MaxValue = _sngMAX_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_AngledTraceDistance"
                CurrentValue = _CEngineRef.STYLE2_3_AngledTraceDistance
                ' The angled trace distance has no override checkbox, so its 0.05 floor always
                ' applies.
                MinValue = _sngMIN_STYLE2_3_ANGLEDTRACEDISTANCE_INCH
                MaxValue = _sngMAX_STYLE2_3_ANGLEDTRACEDISTANCE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Style2_3 text size, stroke size and extra spacing each use STYLE2_3 constant pairs
            ' with the generic scrubber.
            Case "txtStyle2_3_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE2_3_ImpedanceTextSize
                MinValue = _sngMIN_STYLE2_3_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE2_3_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle2_3_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'SMA 1

            Case "txtStyle_SMA1_CouponLength"
                ' The SMA1 group starts here. Its length uses the shared length scrubber and its
                ' width uses a width scrubber of its own, as Style1 and Style2_3 do.
                CurrentValue = _CEngineRef.STYLE_SMA1_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_CouponWidth"
                CurrentValue = _CEngineRef.STYLE_SMA1_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                ' The SMA1 width scrubber gets the same global width pair as every other width box
                ' here. Only the scrubber called differs.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA1_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' SMA1 pad and hole limits come from STYLE_SMA1 constants.
            Case "txtStyle_SMA1_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_SMA1_Signal_Pad_Size
                MinValue = _sngMIN_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_SMA1_Ground_Pad_Size
                MinValue = _sngMIN_STYLE_SMA1_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE_SMA1_Via_Hole_Size
                MinValue = _sngMIN_STYLE_SMA1_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_PadToEdgeOffset"
                CurrentValue = _CEngineRef.STYLE_SMA1_PadToEdgeOffset
                ' SMA1 has no override checkbox. Its pad-to-edge minimum of 0.1 always applies,
                ' and its maximum is 0.3 rather than Style2_3's 1.5.
                MinValue = _sngMIN_STYLE_SMA1_PADTOEDGEOFFSET_INCH
                MaxValue = _sngMAX_STYLE_SMA1_PADTOEDGEOFFSET_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The box name keeps the Additonal spelling, as in Style2_3, while the property is
            ' spelled AdditionalStructureYOffset.
            Case "txtStyle_SMA1_AdditonalStructureYOffset"
                CurrentValue = _CEngineRef.STYLE_SMA1_AdditionalStructureYOffset
                ' Same 0.01 floor as the Style2_3 offset when not overridden, but fixed here.
                MinValue = _sngMIN_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH
                MaxValue = _sngMAX_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The angled trace distance has no override in this group either. Its pair comes from
            ' STYLE_SMA1 constants.
            Case "txtStyle_SMA1_AngledTraceDistance"
                CurrentValue = _CEngineRef.STYLE_SMA1_AngledTraceDistance
                MinValue = _sngMIN_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_SpaceBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_SMA1_SpaceBetweenStructures
                ' Same 0.025 floor as the Style2_3 spacing when not overridden, but fixed here.
                MinValue = _sngMIN_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Text limits for SMA1 come from STYLE_SMA1 constants. The three text cases differ
            ' only in the property and pair they read.
            Case "txtStyle_SMA1_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_SMA1_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_SMA1_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_SMA1_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'SMA 2

            Case "txtStyle_SMA2_CouponLength"
                ' The SMA2 group starts here. Like SMA1 it has its own width scrubber, and it has
                ' first-structure offset, trace length and text offset boxes that the SMA1 group
                ' does not.
                CurrentValue = _CEngineRef.STYLE_SMA2_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_CouponWidth"
                CurrentValue = _CEngineRef.STYLE_SMA2_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style_SMA2_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' SMA2 pad and hole limits come from STYLE_SMA2 constants.
            Case "txtStyle_SMA2_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_SMA2_Signal_Pad_Size
                MinValue = _sngMIN_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_SMA2_Ground_Pad_Size
                MinValue = _sngMIN_STYLE_SMA2_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE_SMA2_Via_Hole_Size
                MinValue = _sngMIN_STYLE_SMA2_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_SMA2_FirstStructureOffset.X
                ' SMA2 requires an X offset of at least 0.8 and a Y offset of at least 0.25. Both
                ' floors are higher than in Style1.
                MinValue = _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Y part of the SMA2 offset, read from the same stored value as the X box above.
            Case "txtStyle_SMA2_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_SMA2_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_TraceLength"
                CurrentValue = _CEngineRef.STYLE_SMA2_TraceLength
                ' SMA2 trace length has a floor of 0.25, far lower than the 60 mm floor used by
                ' Style1 and Style1M.
                MinValue = _sngMIN_STYLE_SMA2_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_SMA2_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' SMA2 text size, stroke size and spacing use STYLE_SMA2 pairs with the generic
            ' scrubber.
            Case "txtStyle_SMA2_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_SMA2_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_SMA2_ImpedanceTextOffsetX"
                CurrentValue = _CEngineRef.STYLE_SMA2_ImpedanceTextOffset.X
                ' SMA2 text X offset runs from -5 to 0.3, so nearly the whole range is negative.
                MinValue = _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_SMA2_ImpedanceTextOffsetY"
                CurrentValue = _CEngineRef.STYLE_SMA2_ImpedanceTextOffset.Y
                ' SMA2 text Y offset cannot go negative, unlike Style1's Y offset.
                MinValue = _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'Style_RIE

            Case "txtStyle_RIE_CouponLength"
                ' The RIE group covers length and width, pads and hole, offsets, test and
                ' reference trace lengths, a trace angle in degrees, structure spacing and a
                ' zigzag segment length.
                CurrentValue = _CEngineRef.STYLE_RIE_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_CouponWidth"
                CurrentValue = _CEngineRef.STYLE_RIE_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                ' RIE width has its own scrubber, with the global width pair like the other
                ' styles.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style_RIE_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' RIE pad and hole limits come from STYLE_RIE constants.
            Case "txtStyle_RIE_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_RIE_Signal_Pad_Size
                MinValue = _sngMIN_STYLE_RIE_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_RIE_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_RIE_Ground_Pad_Size
                MinValue = _sngMIN_STYLE_RIE_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_RIE_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE_RIE_Via_Hole_Size
                MinValue = _sngMIN_STYLE_RIE_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE_RIE_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The X lower limit comes from a constant, but the upper limit is the literal set in
            ' the next line.
            Case "txtStyle_RIE_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_RIE_FirstStructureOffset.X
                MinValue = _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETX_INCH
                ' Because this is the literal 5, no constant change moves the upper X limit. The Y
                ' box below takes both of its limits from constants.
                MaxValue = 5
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_RIE_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_TestTraceLength"
                ' RIE test traces may run to 15, while reference traces below are capped at 1.
                CurrentValue = _CEngineRef.STYLE_RIE_TestTraceLength
                MinValue = _sngMIN_STYLE_RIE_TEST_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_RIE_TEST_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Reference trace length has its own pair, separate from the test trace pair above,
            ' and is not compared with it.
            Case "txtStyle_RIE_ReferenceTraceLength"
                CurrentValue = _CEngineRef.STYLE_RIE_ReferenceTraceLength
                MinValue = _sngMIN_STYLE_RIE_REFERENCE_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_RIE_REFERENCE_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_RIE_TraceAngle"
                ' Stored in degrees, as the property name says. This is the only case that routes
                ' through the angle scrubber.
                CurrentValue = _CEngineRef.STYLE_RIE_TraceAngle_Degrees
                ' The limits go into the angle locals here. Had they gone into MinValue and
                ' MaxValue, the angle scrubber would receive the 0 to 0 range that MinAngle and
                ' MaxAngle start with.
                MinAngle = _sngMIN_STYLE_RIE_TRACEANGLE_DEGREES
                MaxAngle = _sngMAX_STYLE_RIE_TRACEANGLE_DEGREES
                ' The angle scrubber receives MinAngle and MaxAngle, which are 0 and 80. MinValue
                ' and MaxValue are left at 0 in this case.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Angle_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinAngle, MaxAngle)


            Case "txtStyle_RIE_SpacingBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_RIE_SpaceBetweenStructures
                ' Both the structure spacing and the zigzag segment length run 0.1 to 0.3.
                MinValue = _sngMIN_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' The box says TestTraceSegmentLength while the property is
            ' ZigZag_Routing_Trace_Segment_Length. The case label follows the box name.
            Case "txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength"
                CurrentValue = _CEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length
                MinValue = _sngMIN_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH
                MaxValue = _sngMAX_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'Style4 - GGB USB 1.1

            Case "txtStyle4_CouponLength"
                ' The Style4 group covers length, a width with its own scrubber, pads and hole,
                ' two launch pad offsets, spacing, guard trace separation and text.
                CurrentValue = _CEngineRef.STYLE4_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_CouponWidth"
                CurrentValue = _CEngineRef.STYLE4_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style4_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Style4 pad and hole limits come from STYLE4 constants.
            Case "txtStyle4_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE4_Signal_Pad_Size
                MinValue = _sngMIN_STYLE4_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE4_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE4_Ground_Pad_Size
                MinValue = _sngMIN_STYLE4_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE4_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE4_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE4_Via_Hole_Size
                MinValue = _sngMIN_STYLE4_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE4_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


                'New Atlas GEN3 M GGB Style - START
            Case "txtStyle4_LaunchPadOffsetX_FromEdge"
                ' Both launch pad offsets may be 0, which places the pad at the edge or at the
                ' center the names refer to.
                CurrentValue = _CEngineRef.STYLE4_LaunchPadOffset_X_FromEdge
                MinValue = _sngMIN_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH
                MaxValue = _sngMAX_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The second launch pad offset has its own constant pair and is checked apart from the
            ' X offset above.
            Case "txtStyle4_LaunchPadOffsetY_FromCenter"
                CurrentValue = _CEngineRef.STYLE4_LaunchPadOffset_Y_FromCenter
                MinValue = _sngMIN_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH
                MaxValue = _sngMAX_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' Structure spacing for Style4 uses its STYLE4 pair with the generic scrubber.
            Case "txtStyle4_SpaceBetweenStructures"
                CurrentValue = _CEngineRef.STYLE4_SpaceBetweenStructures
                MinValue = _sngMIN_STYLE4_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE4_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_GuardTraceSeparation"
                ' Guard trace separation may be 0 and runs up to 0.25.
                CurrentValue = _CEngineRef.STYLE4_Guard_Trace_Separation
                MinValue = _sngMIN_STYLE4_GUARDRAIL_SEPARATION_INCH
                MaxValue = _sngMAX_STYLE4_GUARDRAIL_SEPARATION_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'New Atlas GEN3 M GGB Style - STOP

            Case "txtStyle4_ImpedanceTextSize"
                ' Style4 text limits use STYLE4 pairs.
                CurrentValue = _CEngineRef.STYLE4_ImpedanceTextSize
                MinValue = _sngMIN_STYLE4_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE4_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE4_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle4_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE4_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'Style ATLAS GEN3 L GGB

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize"
                ' This group lists its text boxes before its length and width. The order of cases
                ' has no effect on which one matches, since each label is a distinct box name.
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The length goes through the shared length scrubber with the global pair, like the
            ' groups before it.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length

                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width

                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH

                ' This width box calls a width scrubber for this style. The range is the usual 0
                ' to 5.
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_GGB_SET2DIL_REV3(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X
                ' X and Y floors of 0.05 are lower than the 0.1 used by Style1. X allows up to 5
                ' and Y only up to 0.5.
                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Y part of this style's offset, read from the same stored value as the X box
            ' above.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH
                ' The spacing from the reference traces to the test pads may be 0 and runs up to
                ' 1.
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' This style's anti-pad limits come from constants named ANTI_PAD_ADDITION, with the
            ' generic scrubber.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength

                ' Test trace length runs 2 to 10 here, the same range as the separate SE and DIFF
                ' test traces further down.
                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The box says SpacingBetweenStructures while the property is SpaceBetweenStructures.
            ' The label must follow the box.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                ' These limits are plain numbers, not lengths, because the case goes through the
                ' unitless scrubber.
                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES
                ' This case passes MinValue and MaxValue, not the angle locals, so the RIE angle
                ' scrubber is not used for this angle.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_Float_Unitless(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' This case has no body. An edit in a box with this name matches it, leaves Is_Changed
            ' False and saves nothing. The combo box with the matching name runs its own LITE
            ' update from its SelectedIndexChanged handler.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments"

            ' The through trace width uses its own pair with the generic scrubber.
            Case "txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth"
                CurrentValue = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth

                MinValue = _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH
                ' Through trace width is capped at 0.03, a fifth of the 0.15 cap for pads.
                MaxValue = _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)
                'Style INGUN

            Case "txtStyle_Ingun_CouponLength"
                ' The Ingun length uses the shared length scrubber like the other styles, but it
                ' gets its range from literals in the next two lines.
                CurrentValue = _CEngineRef.STYLE_INGUN_Coupon_Length
                ' The literals 2.0 and 40.0 are written here in place of the global length
                ' constants that the other length boxes use, so a change to those constants leaves
                ' this range as it is.
                MinValue = 2.0
                MaxValue = 40.0
                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' Ingun pad and hole limits come from STYLE_INGUN constants.
            Case "txtStyle_Ingun_Signal_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_INGUN_Signal_Pad_Size
                MinValue = _sngMIN_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_Ground_Pad_Size"
                CurrentValue = _CEngineRef.STYLE_INGUN_Ground_Pad_Size
                MinValue = _sngMIN_STYLE_INGUN_GROUND_PAD_SIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_GROUND_PAD_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_INGUN_Anti_Pad_Addition_Size
                MinValue = _sngMIN_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_Via_Hole_Size"
                CurrentValue = _CEngineRef.STYLE_INGUN_Via_Hole_Size
                MinValue = _sngMIN_STYLE_INGUN_VIA_HOLE_SIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_VIA_HOLE_SIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' Only the X part of the Ingun offset is read in this handler. Its limits come from a
            ' STYLE_INGUN pair.
            Case "txtStyle_Ingun_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_INGUN_FirstStructureOffset.X
                ' Stored as a Single, these limits keep only about seven significant digits. For
                ' example, 0.866141732 becomes about 0.8661417.
                MinValue = _sngMIN_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_TestTraceLength"
                CurrentValue = _CEngineRef.STYLE_INGUN_TestTraceLength
                ' The test trace length window is narrow, from about 3.858 to 4.724, roughly 0.87
                ' wide.
                MinValue = _sngMIN_STYLE_INGUN_TEST_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_INGUN_TEST_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' Ingun text size, stroke and spacing use STYLE_INGUN pairs.
            Case "txtStyle_Ingun_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_INGUN_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' The ATLAS SPP group covers length and width, both offset parts, two spacings, SE and
            ' DIFF trace lengths, and text.
            Case "txtStyle_ATLAS_SPP_Coupon_Length"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_Coupon_Length

                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponLength_AllStyles_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' SPP width has its own scrubber, with the global width pair.
            Case "txtStyle_ATLAS_SPP_Coupon_Width"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_Coupon_Width

                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_CouponWidth_Style_ATLAS_SPP(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X
                ' Both offset parts run 0.3 to 1.0 for this style.
                MinValue = _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Y part of the SPP offset, with its own pair.
            Case "txtStyle_ATLAS_SPP_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_Reference_To_Test_Spacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_Reference_To_Test_Spacing
                ' The reference-to-test spacing has a floor of 0.1. Structure spacing below may be
                ' 0.
                MinValue = _sngMIN_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_SpacingBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures
                MinValue = _sngMIN_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The SE and DIFF test and reference trace lengths each have their own constant pair,
            ' four in all, even where their ranges match.
            Case "txtStyle_ATLAS_SPP_SE_TestTraceLength"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_SE_TestTraceLength

                MinValue = _sngMIN_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH

                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_SE_Ref_TraceLength"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_SE_Reference_TraceLength
                ' Reference traces run 0.5 to 5, and test traces run 2 to 10. The SE and DIFF
                ' boxes share these ranges.
                MinValue = _sngMIN_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_DIFF_TestTraceLength"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_DIFF_TestTraceLength
                MinValue = _sngMIN_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_DIFF_Reference_TraceLength
                MinValue = _sngMIN_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' SPP text limits use STYLE_ATLAS_SPP pairs.
            Case "txtStyle_ATLAS_SPP_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


                'GEN3 DELTA L3
            Case "txtStyle_ATLAS_DELTA_L3_Coupon_Length"
                ' The DELTA L3 group starts here. Its length goes to the generic scrubber, not to
                ' the length scrubber used by the other styles' length boxes, though the global
                ' length pair is the same.
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_DELTA_L3_Coupon_Width"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width
                ' The width range is the usual 0 to 5, but this case goes through the generic
                ' scrubber.
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' This property is spelled Anti_Pad_Additional_Size, unlike the Anti_Pad_Addition_Size
            ' read by the other styles' anti-pad boxes.
            Case "txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X
                ' Both offset parts are held to the narrow band 0.05 to 0.1.
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' The Y part of the L3 offset, read from the same stored value as the X box above.
            Case "txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_DELTA_L3_SpacingBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_SPACEBETWEENSTRUCTURES_INCH
                ' Min and max are both 0, so the range holds only zero.
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The box names Short, Med and Long map in that order to the engine's 2Inch, 5Inch and
            ' 10Inch trace length properties.
            Case "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH
                ' Min equals max for each of the three test trace boxes, so each range holds a
                ' single value: 2, 5 or 10.
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' L3 text size, stroke and spacing use STYLE_ATLAS_DELTA_L3 pairs with the generic
            ' scrubber.
            Case "txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The limits here are picked from radio buttons on the form, not from any engine
            ' value, so the check follows what the form shows at the moment of the edit.
            Case "txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle" 'Same name also used for others
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long
                ' The checked radio button picks the angle cap: 8 for long, 12 for medium and 14
                ' for short. The branches are tested in that order, so long wins if more than one
                ' is checked. If none is checked, both limits keep their initial 0.
                If RadioButton_DELTA_L3_FibreWeave_Long.Checked = True Then 'Changed to look at Radio buttons instad of Trace Length Setting
                    MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG
                    MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG
                ElseIf RadioButton_DELTA_L3_FibreWeave_Medium.Checked = True Then
                    MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM
                    MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM
                ElseIf RadioButton_DELTA_L3_FibreWeave_Short.Checked = True Then
                    MinValue = _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT
                    MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT
                End If
                ' Goes through the unitless scrubber, like the other fibre weave angle, so the
                ' limits are plain numbers.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_Float_Unitless(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

                'GEN3 DELTA L4

            Case "txtStyle_ATLAS_DELTA_L4_Coupon_Length"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length
                ' The L4 length and width ranges match L3, and both go through the generic
                ' scrubber.
                MinValue = _sngMIN_GLOBAL_COUPON_LENGTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_LENGTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' L4 width goes to the generic scrubber with the global width pair, as L3 does.
            Case "txtStyle_ATLAS_DELTA_L4_Coupon_Width"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Width
                MinValue = _sngMIN_GLOBAL_COUPON_WIDTH_INCH
                MaxValue = _sngMAX_GLOBAL_COUPON_WIDTH_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X
                ' The X offset runs 0.05 to 0.2 and the Y offset 0.1 to 0.2. Both ranges are wider
                ' than L3's 0.05 to 0.1.
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            ' The Y part of the L4 offset, read from the same stored value as the X box above.
            Case "txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)

            Case "txtStyle_ATLAS_DELTA_L4_SpacingBetweenStructures"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES_INCH
                ' As in L3, min and max are both 0, so only zero is in range.
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Short
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH
                ' Short runs 2 to 5 and medium 5 to 9.4, so 5 lies in both ranges. Long starts at
                ' 10 and runs to 20.
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' The Med box maps to TestTraceLength_Medium and has its own pair, apart from the
            ' short and long boxes around it.
            Case "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Long
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            ' L4 text size, stroke and spacing use STYLE_ATLAS_DELTA_L4 pairs.
            Case "txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


            Case "txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing"
                CurrentValue = _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing
                MinValue = _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                MaxValue = _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH
                ' This is the last case. After End Select, the single save check runs for
                ' whichever case matched, or finds Is_Changed False when none did.
                Is_Changed = ProcessPropertyValueChange_Scrubber_Generic_(Get_CurrentScrubbed_TextBox_NewProperty_Value_Floating(CurrentValue), MinValue, MaxValue)


        End Select


        ' Runs once per event after the Select. The scrubber's result is the only thing that
        ' decides whether the form data is written.
        If Is_Changed = True Then
            ' LITE is the update mode passed for every property edit in this handler.
            Me.Save_FormData_And_Update(eUPDATE_MODE.LITE)
        End If
    End Sub


End Class
