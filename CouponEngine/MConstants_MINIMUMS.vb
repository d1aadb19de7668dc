' Declares named numeric floors for coupon geometry and label text. A few global entries come
' first, followed by one block per style that repeats the same kinds of entries: pads, anti-pad
' addition, via hole, offsets, spacing, trace lengths and text. Every entry is a Public Const in a
' Module, so there is no state and no required call order, and nothing here checks or applies a
' value. Lengths are Single values in inches, the Integer entries are segment counts, and the
' angle entries are in degrees.
Option Strict On
Option Explicit On

''' <summary>
''' Being a Module, its members are shared and can be named without the module prefix wherever its
''' namespace is visible. Because each is a Const, the value is copied into calling code when that
''' code compiles, so another assembly only sees a changed value after it is rebuilt.
''' </summary>
Public Module MConstants_MINIMUMS
    ''' <summary>
    ''' The global length floor is 2.0 inches and the width floor is 0.0. The INGUN block further
    ''' down carries its own, higher length floor of about 5.71 inches.
    ''' </summary>
    Public Const _sngMIN_GLOBAL_COUPON_LENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_GLOBAL_COUPON_WIDTH_INCH As Single = 0.0!

    ''' <summary>
    ''' The generic pad and hole floors all share 0.001 inch, so these constants alone never force a
    ''' hole to be smaller than its pad. The anti-pad addition entry is zero.
    ''' </summary>
    Public Const _sngMIN_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_ANTI_PAD_ADDITION_INCH As Single = 0.0!
    Public Const _sngMIN_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_COPLANAR_WAVEGUIDE_WIDTH_INCH As Single = 0.1!
    ''' <summary>
    ''' The coplanar ground pad floor of 0.02 inch is twice the coplanar ground hole floor of 0.01
    ''' inch, unlike the equal generic pad and hole pair above.
    ''' </summary>
    Public Const _sngMIN_COPLANAR_GROUND_PAD_SIZE_INCH As Single = 0.02!
    Public Const _sngMIN_COPLANAR_GROUND_HOLE_SIZE_INCH As Single = 0.01!
    Public Const _sngMIN_COUPON_OUTLINE_THICKNESS_INCH As Single = 0.001!
    ''' <summary>
    ''' User text size floor 0.02 is twenty times the stroke floor 0.001, with zero extra spacing.
    ''' Every style block below except RIE repeats these same three text values.
    ''' </summary>
    Public Const _sngMIN_USERTEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_USER_TEXT_STROKE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH As Single = 0.0!
    ''' <summary>
    ''' Copper thieving pads and their clearance both start at 0.01 inch, while the spacing between
    ''' thieving pads has a zero floor.
    ''' </summary>
    Public Const _sngMIN_COPPER_THIEVING_PAD_SIZE_INCH As Single = 0.01!
    Public Const _sngMIN_COPPER_THIEVING_SPACING_INCH As Single = 0.0!
    Public Const _sngMIN_COPPER_THIEVING_MIN_CLEARANCE_INCH As Single = 0.01!
    ''' <summary>
    ''' A zero floor for the power plane edge cutback.
    ''' </summary>
    Public Const _sngMIN_POWERPLANE_EDGE_CUTBACK_INCH As Single = 0.0!

    ''' <summary>
    ''' STYLE1 and STYLE1M hold identical values entry for entry. Only the spacing entry differs in
    ''' name (SPACEBETWEENSTRUCTURES here, SPACEBETWEENCOUPONS there), so a change to one block is
    ''' not mirrored in the other.
    ''' </summary>
    Public Const _sngMIN_STYLE1_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE1_VIA_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1!
    ''' <summary>
    ''' Given to seven significant figures, about the precision a Single keeps; STYLE1M repeats the
    ''' same value.
    ''' </summary>
    Public Const _sngMIN_STYLE1_TRACELENGTH_INCH As Single = 2.362205!
    Public Const _sngMIN_STYLE1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.02!
    ''' <summary>
    ''' At -3.5 and -2.5 inches, these floors do not exclude negative text offsets. Together with
    ''' their STYLE1M twins and the SMA2 X offset, they are the only negative constants in the
    ''' module.
    ''' </summary>
    Public Const _sngMIN_STYLE1_IMPEDANCETEXTOFFSETX_INCH As Single = -3.5!
    Public Const _sngMIN_STYLE1_IMPEDANCETEXTOFFSETY_INCH As Single = -2.5!
    Public Const _sngMIN_STYLE1_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    Public Const _sngMIN_STYLE1M_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1M_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE1M_VIA_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE1M_TRACELENGTH_INCH As Single = 2.362205!
    ''' <summary>
    ''' Same 0.02 inch as the STYLE1 spacing entry, despite the different name.
    ''' </summary>
    Public Const _sngMIN_STYLE1M_SPACEBETWEENCOUPONS_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETX_INCH As Single = -3.5!
    Public Const _sngMIN_STYLE1M_IMPEDANCETEXTOFFSETY_INCH As Single = -2.5!
    Public Const _sngMIN_STYLE1M_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' STYLE2_3, STYLE3M and STYLE_SMA1 share one entry layout and the same values, except the
    ''' pad-to-edge offset: 0.08 here, 0.0 for STYLE3M and 0.1 for SMA1.
    ''' </summary>
    Public Const _sngMIN_STYLE2_3_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE2_3_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE2_3_VIA_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE2_3_PADTOEDGEOFFSET_INCH As Single = 0.08!
    Public Const _sngMIN_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.025!
    Public Const _sngMIN_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.01!
    Public Const _sngMIN_STYLE2_3_ANGLEDTRACEDISTANCE_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE2_3_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    Public Const _sngMIN_STYLE3M_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE3M_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE3M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE3M_VIA_HOLE_SIZE_INCH As Single = 0.001!
    ''' <summary>
    ''' A zero floor here, where STYLE2_3 uses 0.08 inch.
    ''' </summary>
    Public Const _sngMIN_STYLE3M_PADTOEDGEOFFSET_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE3M_SPACEBETWEENSTRUCTURES_INCH As Single = 0.025!
    Public Const _sngMIN_STYLE3M_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.01!
    Public Const _sngMIN_STYLE3M_ANGLEDTRACEDISTANCE_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE3M_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE3M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE3M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' STYLE4 swaps the edge-offset and angled-trace entries for launch pad offsets and a guardrail
    ''' separation, all with zero floors. Its 0.025 structure spacing matches the STYLE2_3 family.
    ''' </summary>
    Public Const _sngMIN_STYLE4_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE4_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE4_VIA_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE4_SPACEBETWEENSTRUCTURES_INCH As Single = 0.025!
    Public Const _sngMIN_STYLE4_GUARDRAIL_SEPARATION_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE4_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    Public Const _sngMIN_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA1_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_SMA1_VIA_HOLE_SIZE_INCH As Single = 0.001!
    ''' <summary>
    ''' At 0.1 inch, the largest pad-to-edge floor among the three blocks that share this layout.
    ''' </summary>
    Public Const _sngMIN_STYLE_SMA1_PADTOEDGEOFFSET_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.025!
    Public Const _sngMIN_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.01!
    Public Const _sngMIN_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    Public Const _sngMIN_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA2_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_SMA2_VIA_HOLE_SIZE_INCH As Single = 0.001!
    ''' <summary>
    ''' SMA2 and RIE use the same first-structure floors: 0.8 inch in X and 0.25 inch in Y.
    ''' </summary>
    Public Const _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.8!
    Public Const _sngMIN_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.25!
    Public Const _sngMIN_STYLE_SMA2_TRACELENGTH_INCH As Single = 0.25!
    Public Const _sngMIN_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!
    ''' <summary>
    ''' At -5.0 inches, the lowest value in the module; the matching Y entry is zero.
    ''' </summary>
    Public Const _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH As Single = -5.0!
    Public Const _sngMIN_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH As Single = 0.0!

    ''' <summary>
    ''' RIE has no text entries. Its structure spacing floor of 0.1 is four times the 0.025 used by
    ''' the STYLE2_3 family, and its test and reference trace lengths both start at 0.1 inch.
    ''' </summary>
    Public Const _sngMIN_STYLE_RIE_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_RIE_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_RIE_VIA_HOLE_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.8!
    Public Const _sngMIN_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.25!
    Public Const _sngMIN_STYLE_RIE_TEST_TRACELENGTH_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_RIE_REFERENCE_TRACELENGTH_INCH As Single = 0.1!
    ''' <summary>
    ''' The only angle floor outside the fibreweave entries, at 0.0 degrees.
    ''' </summary>
    Public Const _sngMIN_STYLE_RIE_TRACEANGLE_DEGREES As Single = 0.0!
    Public Const _sngMIN_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH As Single = 0.1!

    ''' <summary>
    ''' 5.7086616 has eight significant digits, more than a Single holds, so the stored value is the
    ''' nearest Single rather than this exact figure. The same applies to 0.19685039 and 3.8582678
    ''' below.
    ''' </summary>
    Public Const _sngMIN_STYLE_INGUN_COUPON_LENGTH_INCH As Single = 5.7086616!
    Public Const _sngMIN_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_INGUN_GROUND_PAD_SIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_INGUN_VIA_HOLE_SIZE_INCH As Single = 0.001!
    ''' <summary>
    ''' Pad spacing here starts at 0.1 inch, matching the RIE structure spacing.
    ''' </summary>
    Public Const _sngMIN_STYLE_INGUN_SPACEBETWEEN_PADS_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.19685039!
    Public Const _sngMIN_STYLE_INGUN_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_INGUN_TEST_TRACELENGTH_INCH As Single = 3.8582678!
    Public Const _sngMIN_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' This Atlas block has no generic pad entries. It has a probe exit signal pad, a separate
    ''' anti-pad entry for the absolute plane layer, and stitching pads and holes, whose floors of
    ''' 0.005 and 0.004 differ by 0.001 inch.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.15!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_PROBE_EXIT_SIGNAL_PAD_SIZE_INCH As Single = 0.001!
    ''' <summary>
    ''' 0! is the Single zero, the same value as the 0.0! literals elsewhere.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_ANTI_PAD_ADDITION_INCH As Single = 0!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_ANTI_PAD_ABS_PLANE_LAYER_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_STITCHING_PAD_SIZE_INCH As Single = 0.005!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_STITCHING_HOLE_SIZE_INCH As Single = 0.004!
    ''' <summary>
    ''' A 2.0 inch test trace floor, shared by both GGB revisions, SPP single-ended and
    ''' differential, DELTA_L3 and the DELTA_L4 short length.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_TEST_TRACELENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_POLAR_SET2DIL_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' REV2 and REV3 share their offset, anti-pad, pad spacing and structure spacing floors. REV2
    ''' adds four feed-in entries, of which only the first angled length (0.015 inch) is non-zero.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_ANTI_PAD_ADDITION_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_REFERENCE_TO_TEST_PADS_SPACING_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FEED_IN_TRACE_LENGTH_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FEED_IN_ANGLED_TRACE_LENGTH_INCH As Single = 0.015!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FEED_IN_TRACE_LENGTH_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FEED_IN_ANGLED_TRACE_STEM_LENGTH_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_TEST_TRACELENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' REV3 fibreweave floors are 0.0 degrees and an Integer count of 2 segments. The reference
    ''' through-trace width starts at 0.001 inch.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES As Single = 0.0!
    Public Const _intMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_SEGMENTS As Integer = 2
    Public Const _sngMIN_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH As Single = 0.001!

    ''' <summary>
    ''' SPP has the largest first-structure floors of the Atlas blocks, 0.3 inch in both X and Y. It
    ''' keeps single-ended and differential lengths apart, with each pair at 2.0 inches for test and
    ''' 0.5 for reference.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.3!
    Public Const _sngMIN_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.3!
    ''' <summary>
    ''' 0.1 inch, where both GGB revisions put a zero floor on the reference-to-test pad spacing.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH As Single = 0.5!
    Public Const _sngMIN_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH As Single = 0.5!
    Public Const _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' DELTA_L3 has three test trace floors of 2.0, 5.0 and 10.0 inches, each equal to the number
    ''' in its own name. DELTA_L4 repeats these values under SHORT, MEDIUM and LONG.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH As Single = 5.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH As Single = 10.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

    ''' <summary>
    ''' The three lengths all hold 0.0 degrees and 18 segments, but as six separate constants, so
    ''' one length's value can change without touching the others.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM As Single = 0.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT As Single = 0.0!
    Public Const _intMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_LONG As Integer = 18
    Public Const _intMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_MEDIUM As Integer = 18
    Public Const _intMIN_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_SHORT As Integer = 18

    ''' <summary>
    ''' Differs from DELTA_L3 in its Y offset floor (0.1 inch against 0.05) and has no anti-pad or
    ''' fibreweave entries.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.05!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0!
    ''' <summary>
    ''' SHORT, MEDIUM and LONG map to 2.0, 5.0 and 10.0 inches, matching the three DELTA_L3 trace
    ''' floors.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH As Single = 2.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH As Single = 5.0!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH As Single = 10.0!
    ''' <summary>
    ''' Text floors are again 0.02 size, 0.001 stroke and zero extra spacing, like every other block
    ''' that has text entries.
    ''' </summary>
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH As Single = 0.02!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.001!
    Public Const _sngMIN_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0!

End Module
