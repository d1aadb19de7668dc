Option Strict On
Option Explicit On
Option Infer On


''' <summary>
''' Every value here is a Const, so the compiler copies it into each place that uses it. After
''' changing one, any other assembly that references this module must be rebuilt, or it keeps the
''' old value. Lengths ending in _INCH are in inches, and metric figures convert at 25.4 mm per
''' inch, e.g. 15 mm / 25.4 = 0.590551 in.
''' </summary>
Public Module MConstants_DEFAULTS

#Region "Constants"

#Region "_Common pad constants"

    ''' <summary>
    ''' The style regions below repeat these sizes as their own literals and do not refer to these
    ''' constants. Changing a value here leaves every style default as it was.
    ''' </summary>
    Public Const _sngDEFAULT_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_GROUND_PAD_SIZE_INCH As Single = 0.06F
    ''' <summary>
    ''' Taken as an increase on the pad size, the default anti-pad for a 0.06 in pad comes to 0.06 +
    ''' 0.04 = 0.10 in.
    ''' </summary>
    Public Const _sngDEFAULT_ANTI_PAD_ADDITION_INCH As Single = 0.04F
    ''' <summary>
    ''' With the 0.06 in pads above, a 0.03 in hole leaves (0.06 - 0.03) / 2 = 0.015 in of copper on
    ''' each side.
    ''' </summary>
    Public Const _sngDEFAULT_HOLE_SIZE_INCH As Single = 0.03F

#End Region '"_Common pad constants"

#Region "_Common constants"

    Public Const _strDEFAULT_USERCOUPONTEXT As String = "EXAMPLE LABS"
    Public Const _sngDEFAULT_USERTEXTSIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_USERTEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_USERTEXTADDITIONALCHARACTERSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_DISPLAY_IMPEDANCE_TOLERANCE As Boolean = False
    Public Const _blnDEFAULT_ALL_TEXT_ON_UPPER_SURFACELAYER_ON As Boolean = True
    Public Const _blnDEFAULT_ALL_TEXT_ON_LOWER_SURFACELAYER_ON As Boolean = False
    Public Const _sngDEFAULT_POWERPLANE_EDGE_CUTBACK_INCH As Single = 0.01F    '10mil cutback
    Public Const _eDEFAULT_TEXT_RENDER_MODE As MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE = _
                                                    MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.COPPER
    Public Const _blnDEFAULT_COPPER_THIEVING_APPLY_TO_ALL_LAYERS As Boolean = True
    Public Const _blnDEFAULT_COPPER_THIEVING_ON As Boolean = True
    Public Const _blnDEFAULT_COPPER_THIEVING_ALTERNATING_PATTERN As Boolean = False
    Public Const _eDEFAULT_COPPER_THIEVING_PAD_SHAPE As MConstants_MISC.eSHAPE = _
                                                    MConstants_MISC.eSHAPE.SQUARE
    Public Const _sngDEFAULT_COPPER_THIEVING_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_COPPER_THIEVING_SPACING_INCH As Single = 0.06F
    Public Const _sngDEFAULT_COPPER_THIEVING_MIN_CLEARANCE_INCH As Single = 0.06F   'If structure pads stop at least this much away then do wth thieving pads; distance includes 1/2 width of anti-pad/thieving pad to actual pad and true anti-pad

#End Region '"_Common constants"

#Region "_Style I Constants"
    Public Const _sngDEFAULT_STYLE1_COUPON_LENGTH_INCH As Single = 8.0F
    ''' <summary>
    ''' A 0.0 width goes with auto width switched on. Every style that has an auto-width flag pairs
    ''' it with a 0.0 width in the same way. Only INGUN, which has no such flag, sets a fixed width
    ''' (0.9 in).
    ''' </summary>
    Public Const _sngDEFAULT_STYLE1_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE1_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE1_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE1_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE1_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.1F
    Public Const _sngDEFAULT_STYLE1_COPLANAR_WAVEGUIDE_WIDTH_INCH As Single = 0.1F
    Public Const _sngDEFAULT_STYLE1_COPLANAR_GROUND_PAD_SIZE_INCH As Single = 0.05F
    Public Const _sngDEFAULT_STYLE1_COPLANAR_GROUND_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH _
                    As Single = 1.6F    'The first structure offset position of the coupon from Left
    Public Const _sngDEFAULT_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH _
                    As Single = 0.25F       'The first structure offset position of the coupon from Bottom
    ''' <summary>
    ''' 1.6 in first-structure offset + 6.0 in trace = 7.6 in, which stays within the 8.0 in coupon
    ''' length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE1_TRACELENGTH_INCH As Single = 6.0F
    Public Const _sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETX_INCH As Single = -1.5F       'Default X Offset of the text
    Public Const _sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETY_INCH As Single = 0.0F       'Default Y Offset of the text
    Public Const _sngDEFAULT_STYLE1_IMPEDANCETEXTSIZE_INCH As Single = 0.033F       'Default Size of the text
    Public Const _sngDEFAULT_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS As Boolean = False
    Public Const _blnDEFAULT_STYLE1_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY As Boolean = False
#End Region '"_Style I Constants"

#Region "_Style I_M Constants"
    Public Const _sngDEFAULT_STYLE1M_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE1M_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE1M_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE1M_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE1M_SPACEBETWEENCOUPONS_INCH As Single = 0.05F
    Public Const _sngDEFAULT_STYLE1M_COPLANAR_WAVEGUIDE_WIDTH_INCH As Single = 0.1F
    Public Const _sngDEFAULT_STYLE1M_COPLANAR_GROUND_PAD_SIZE_INCH As Single = 0.05F
    Public Const _sngDEFAULT_STYLE1M_COPLANAR_GROUND_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH _
                    As Single = 1.6F    'The first structure offset position of the coupon from Left
    Public Const _sngDEFAULT_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH _
                    As Single = 0.25F       'The first structure offset position of the coupon from Bottom
    ''' <summary>
    ''' As in Style I, 1.6 + 6.0 = 7.6 in, within the 8.0 in coupon length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE1M_TRACELENGTH_INCH As Single = 6.0F
    Public Const _sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETX_INCH As Single = -1.5F       'Default X Offset of the text
    Public Const _sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETY_INCH As Single = 0.0F       'Default Y Offset of the text
    Public Const _sngDEFAULT_STYLE1M_IMPEDANCETEXTSIZE_INCH As Single = 0.033F       'Default Size of the text
    Public Const _sngDEFAULT_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS As Boolean = False
    Public Const _blnDEFAULT_STYLE1M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY As Boolean = False
#End Region '"_Style I_M Constants"

#Region "_Style II and Style III Constants"
    Public Const _sngDEFAULT_STYLE2_3_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE2_3_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE2_3_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE2_3_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE2_3_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE2_3_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE2_3_IMPEDANCETEXTSIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE2_3_PADTOEDGEOFFSET_INCH As Single = 0.25F      'This is the virtual offset between the pad center and the coupon edge
    Public Const _sngDEFAULT_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.08F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.08F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE2_3_ANGLEDTRACEDISTANCE_INCH As Single = 0.06F   'Distance between Test trace and Reference trace -> this affects angle
    Public Const _blnDEFAULT_STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS As Boolean = False
    Public Const _blnDEFAULT_STYLE2_3_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY As Boolean = False
    Public Const _blnDEFAULT_STYLE2_3_STRUCTURE_PLACEMENT_PATTERN As Boolean = True   'True =even structs on left side - ie to avoid conflict with Style IV fixtures
    ''' <summary>
    ''' Only the Style II/III region has this flag; Style III_M has no counterpart.
    ''' </summary>
    Public Const _blnDEFAULT_STYLE2_3_IGNORE_DEFAULT_MINIMUM_LIMITS As Boolean = False   'True = Ignore min constraints for some items e.g. Dx
#End Region '"_Style II and Style III Constants"

#Region "_Style III_M Constants"
    ''' <summary>
    ''' Style III_M keeps its own copies of the Style II/III values. Editing the II/III region does
    ''' not change these, so where both should change, edit both.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE3M_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE3M_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE3M_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE3M_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE3M_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE3M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE3M_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE3M_IMPEDANCETEXTSIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE3M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE3M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE3M_PADTOEDGEOFFSET_INCH As Single = 0.25F      'This is the virtual offset between the pad center and the coupon edge
    Public Const _sngDEFAULT_STYLE3M_SPACEBETWEENSTRUCTURES_INCH As Single = 0.08F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE3M_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.08F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE3M_ANGLEDTRACEDISTANCE_INCH As Single = 0.06F   'Distance between Test trace and Reference trace -> this affects angle
    Public Const _blnDEFAULT_STYLE3M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS As Boolean = False
    Public Const _blnDEFAULT_STYLE3M_SHOW_IMPEDANCE_TEXT_ON_INNER_LAYERS_RELEVANT_STRUCTS_ONLY As Boolean = False
    Public Const _blnDEFAULT_STYLE3M_STRUCTURE_PLACEMENT_PATTERN As Boolean = True   'True =even structs on left side - ie to avoid conflict with Style IV fixtures

#End Region '"_Style III_M Constants"

#Region "_Style IV Constants"
    Public Const _sngDEFAULT_STYLE4_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE4_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE4_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE4_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE4_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE4_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE4_IMPEDANCETEXTSIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH As Single = 0.25F
    Public Const _sngDEFAULT_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE4_SPACEBETWEENSTRUCTURES_INCH As Single = 0.3F
    Public Const _blnDEFAULT_STYLE4_LAUNCHPADS_BOTH_ENDS As Boolean = True
    Public Const _blnDEFAULT_STYLE4_USE_GUARD_RAILS As Boolean = True
    Public Const _sngDEFAULT_STYLE4_GUARDRAIL_SEPARATION_INCH As Single = 0.02F
#End Region '"_Style IV Constants"

#Region "_Style SMA1 Constants"
    Public Const _sngDEFAULT_STYLE_SMA1_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE_SMA1_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_SMA1_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_SMA1_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE_SMA1_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE_SMA1_PADTOEDGEOFFSET_INCH As Single = 0.25F      'This is the virtual offset between the pad center and the coupon edge
    Public Const _sngDEFAULT_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.1F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.08F  'The distance between all structures
    Public Const _sngDEFAULT_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH As Single = 0.08F   'Distance between Test trace and Reference trace -> this affects angle
    Public Const _blnDEFAULT_STYLE_SMA1_INTERMEDIATE_SIGNAL_PADS As Boolean = True
#End Region '"_Style SMA1 Constants"

#Region "_Style SMA2 Constants"
    Public Const _sngDEFAULT_STYLE_SMA2_COUPON_LENGTH_INCH As Single = 8.0F
    Public Const _sngDEFAULT_STYLE_SMA2_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_SMA2_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_SMA2_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE_SMA2_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH As Single = -1.1F       'Default X Offset of the text
    Public Const _sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH As Single = 0.0F       'Default Y Offset of the text
    Public Const _sngDEFAULT_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH As Single = 1.3F     'Offset of the text
    Public Const _sngDEFAULT_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.25F     'Offset of the text
    Public Const _blnDEFAULT_STYLE_SMA2_INTERMEDIATE_SIGNAL_PADS As Boolean = True
    ''' <summary>
    ''' 1.3 in first-structure offset + 6.0 in trace = 7.3 in, within the 8.0 in coupon length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_SMA2_TRACELENGTH_INCH As Single = 6.0F     'Default Length of FS and SS traces
#End Region '"_Style SMA2 Constants"

#Region "_Style RIE Constants"
    Public Const _sngDEFAULT_STYLE_RIE_COUPON_LENGTH_INCH As Single = 15.0F
    Public Const _sngDEFAULT_STYLE_RIE_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_RIE_COUPON_AUTO_WIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE_RIE_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_RIE_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE_RIE_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH As Single = 0.15F
    Public Const _sngDEFAULT_STYLE_RIE_FIRSTSTRUCTUREOFFSETX_INCH As Single = 1.1F     'Offset of the text
    Public Const _sngDEFAULT_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.25F     'Offset of the text
    ''' <summary>
    ''' 1.1 in first-structure offset + 12.0 in test trace = 13.1 in, within the 15.0 in coupon
    ''' length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_RIE_TEST_TRACELENGTH_INCH As Single = 12.0F     'Default Length of SS traces
    Public Const _sngDEFAULT_STYLE_RIE_REFERENCE_TRACELENGTH_INCH As Single = 1.0F     'Default Length of angled traces
    Public Const _sngDEFAULT_STYLE_RIE_TRACEANGLE_DEGREES As Single = 10.0F     'Default Angle of angled traces
    Public Const _blnDEFAULT_RIE_ZIGZAG_ROUTING_ON As Boolean = True      'Default zig zag routing pattern
    ''' <summary>
    ''' A 1.0 in segment at 11 degrees spans 1.0 x cos 11° ≈ 0.982 in along its reference direction
    ''' and 1.0 x sin 11° ≈ 0.191 in across it.
    ''' </summary>
    Public Const _sngDEFAULT_RIE_ZIGZAG_ROUTING_TRACE_SEGMENT_ANGLE_DEGREES As Single = 11.0F     'Default angle (degrees) of segments
    Public Const _sngDEFAULT_RIE_ZIGZAG_ROUTING_TRACE_SEGMENT_LENGTH_INCH As Single = 1.0F     'Default Length of zig zag segments

#End Region '"_Style RIE Constants"

#Region "_Style INGUN Constants"
    ''' <summary>
    ''' Single keeps about seven significant digits, so 145 / 25.4 = 5.70866142 in is stored as
    ''' roughly 5.708661. The same rounding applies to the other long metric conversions in this
    ''' module.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_INGUN_COUPON_LENGTH_INCH As Single = 5.7086616F             'ie 145mm converted to inches
    ''' <summary>
    ''' A fixed width with no auto-width flag, unlike the other styles.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_INGUN_COUPON_WIDTH_INCH As Single = 0.9F
    Public Const _sngDEFAULT_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_INGUN_GROUND_PAD_SIZE_INCH As Single = 0.06F
    Public Const _sngDEFAULT_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.04F
    Public Const _sngDEFAULT_STYLE_INGUN_VIA_HOLE_SIZE_INCH As Single = 0.03F
    Public Const _sngDEFAULT_STYLE_INGUN_SPACEBETWEEN_PADS_INCH As Single = 0.1F
    Public Const _sngDEFAULT_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.6692913F           'ie 17mm converted to inches
    Public Const _sngDEFAULT_STYLE_INGUN_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1F     'Offset of the text
    ''' <summary>
    ''' 0.6693 in first-structure offset + 3.8583 in trace = 4.5276 in, within the 5.7087 in coupon
    ''' length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_INGUN_TEST_TRACELENGTH_INCH As Single = 3.8582678F                 'ie 98mm converted to inches - Default Length of SS traces
    Public Const _sngDEFAULT_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH As Single = 0.05905512F          'ie 1.5mm converted to inches
    Public Const _sngDEFAULT_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_INGUN_IMPEDANCETEXT_SHOW_IMPEDANCE As Boolean = True
    Public Const _blnDEFAULT_STYLE_INGUN_IMPEDANCETEXT_SHOW_TOLERANCE As Boolean = True
    Public Const _eDEFAULT_STYLE_INGUN_INSERTION_SEQUENCE_INDICATORS As MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS = _
                            MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS
#End Region '"_Style INGUN Constants"

#Region "_Style ATLAS_GGB_SET2DIL_REV2 Constants"

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_COUPON_LENGTH_INCH As Single = 6.0F      'ie152mm in - Rev2code defaults to 6.2in for DKBM
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_COUPON_AUTO_WIDTH As Boolean = True

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_ANTI_PAD_ADDITION_INCH As Single = 0.011F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.590551F      'ie 15mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.147638F 'ie 3.75mm in

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_REFERENCE_TO_TEST_PADS_SPACING_INCH As Single = 0.45F      'Centre of ref structure to Centre of First Signal Pad (= 11.43mm in) !! REV2 -> REF TO TEST SPACING
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FEED_IN_TRACE_LENGTH_INCH As Single = 0.025F           ' 0.635mm
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FEED_IN_ANGLED_TRACE_LENGTH_INCH As Single = 0.025F      ' 0.635mm
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FEED_IN_TRACE_LENGTH_INCH As Single = 0.025F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FEED_IN_ANGLED_TRACE_STEM_LENGTH_INCH As Single = 0.01F

    ''' <summary>
    ''' 0.5906 in first-structure offset + 4.0 in test trace = 4.5906 in, within the 6.0 in coupon
    ''' length.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_TEST_TRACELENGTH_INCH As Single = 4.0F        'ie 101.6mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0F 'let structures overlap in Y when arranged in Line mode
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTSIZE_INCH As Single = 0.0472F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_Mode_Inline As Boolean = False 'Default = False = 'Line' Mode; True = 'Inline' Mode

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_SIGNAL_PAD_WIDTH_INCH As Single = 0.012F          'ie 0.3mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_SIGNAL_PAD_HEIGHT_INCH As Single = 0.006F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_STITCHING_HOLE_SIZE_INCH As Single = 0.01F         'GGB 0.25mm = 0.0098in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_INDEX_HOLE_SIZE_INCH As Single = 0.05F             'GGB 1.1mm = 0.043in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_CENTRAL_STITCHING_PAD_TO_GROUND_CONTACT_EDGE_GAP_INCH As Single = 0.0075F         'GGB 0.1905mm ie 0.0075in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_SIGNAL_PAD_TO_GROUND_CONTACT_EDGE_HORIZONTAL_GAP_INCH As Single = 0.005F       'GGB 0.127mm ie 0.005in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_SIGNAL_PAD_TO_GROUND_CONTACT_EDGE_VERTICAL_GAP_INCH As Single = 0.00886F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_INTER_SIGNAL_PAD_GAP_INCH As Single = 0.01172F
    ''' <summary>
    ''' 220 lies between the 200 (square) and 300 (round) points named in the comment. REV3 uses the
    ''' same 220.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV2_ROUND_CONTACT_AREA_SIZE_PERCENTAGE As Single = 220.0F     'Round contact bounding box size e.g 200 = square, 300 = round

#End Region '"_Style ATLAS_GGB_SET2DIL_REV2 Constants"

#Region "_Style ATLAS_GGB_SET2DIL_REV3 Constants"

    ''' <summary>
    ''' REV3 repeats the REV2 values as separate literals, so editing one revision never changes the
    ''' other. The signal pad height differs here (0.008 in against 0.006 in).
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_LENGTH_INCH As Single = 6.0F      'ie152mm in - Rev3 code defaults to 6.2in for DKBM-2 REV3
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_COUPON_AUTO_WIDTH As Boolean = True

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH As Single = 0.011F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.590551F      'ie 15mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.147638F 'ie 3.75mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH As Single = 0.45F      'Centre of ref structure to Centre of First Signal Pad (= 11.43mm in) !! REV3 -> REF TO TEST SPACING

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_1ST_FEED_IN_ANGLED_TRACE_LENGTH_INCH As Single = 0.025F      ' 0.635mm
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_2ND_FEED_IN_TRACE_LENGTH_INCH As Single = 0.025F

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH As Single = 4.0F        'ie 101.6mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.0F 'let structures overlap in Y when arranged in Line mode
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH As Single = 0.0472F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_Mode_Inline As Boolean = False ' 'Default = False = 'Line' Mode; True = 'Inline' Mode
    ''' <summary>
    ''' Among the styles that set a via stub mode, only REV3 defaults to something other than OFF.
    ''' SPP and both DELTA styles default to OFF.
    ''' </summary>
    Public Const _eDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_VIA_STUB_MODE As MConstants_MISC.eLOSS_VIA_STUB_MODE = _
                            MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE As Single = 12.0
    Public Const _intDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_SEGMENTS As Integer = 18
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH As Single = 0.006F
    Public Const _blnDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_DUAL_LAUNCH_MODE As Boolean = False      'Rev2 structure expects dual launches but Rev3 structures don;t require dual launches

    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_SIGNAL_PAD_WIDTH_INCH As Single = 0.012F          'ie 0.3mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_SIGNAL_PAD_HEIGHT_INCH As Single = 0.008F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_STITCHING_HOLE_SIZE_INCH As Single = 0.01F         'GGB 0.25mm = 0.0098in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_INDEX_HOLE_SIZE_INCH As Single = 0.05F             'GGB 1.1mm = 0.043in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_1ST_PROBE_EXIT_TRACE_LENGTH_INCH As Single = 0.00886F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_SURFACE_STRUCT_LEAD_IN_TRACE_LENGTH_INCH As Single = 0.01F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_CENTER_TO_GROUND_CONTACT_LEFT_EDGE_LENGTH_INCH As Single = 0.031F 'ie 0.588mm in INTER_SIGNAL_PAD_GAP = 0.02972in ans 0.02972in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_GROUND_CONTACT_HORIZONTAL_SEGMENT_WIDTH_INCH As Single = 0.037F      'GGB 0.94in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_GROUND_CONTACT_HORIZONTAL_SEGMENT_HEIGHT_INCH As Single = 0.017F    'GGB 0.42in
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_GROUND_CONTACT_VERTICAL_SEGMENT_WIDTH_INCH As Single = 0.02F
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_GROUND_CONTACT_VERTICAL_SEGMENT_HEIGHT_INCH As Single = 0.07716F   'ie Lower HORIZONTAL_SEGMENT_HEIGHT + 1/2VERTICAL_SEGMENT_WIDTH + 1/2INTER_SIGNALPAD_GAP
    Public Const _sngDEFAULT_STYLE_ATLAS_GGB_SET2DIL_REV3_ROUND_CONTACT_AREA_SIZE_PERCENTAGE As Single = 220.0F     'Round contact bounding box size e.g 200 = square, 300 = round

#End Region '"_Style ATLAS_GGB_SET2DIL_REV3 Constants"

#Region "_Style ATLAS_SPP Constants"
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_COUPON_LENGTH_INCH As Single = 7.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_SPP_COUPON_AUTO_WIDTH As Boolean = True

    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.5970079F 'ie 15.1638mm ie 0.0252in
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.3F        '7.62mm in

    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH As Single = 0.2559055F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_SE_TEST_TRACE_LENGTH_INCH As Single = 3.937008F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_SE_REFERENCE_TRACE_LENGTH_INCH As Single = 1.1811024F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_DIFF_TEST_TRACE_LENGTH_INCH As Single = 4.3307085F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_DIFF_REFERENCE_TRACE_LENGTH_INCH As Single = 1.5748031F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH As Single = 0.114173226F   'ie 2.9mm in

    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH As Single = 0.049212597F '1.25mm ie 0.0492126in     ie 50mil
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.0011023622F '28um ie 1.1023622mils
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F

    Public Const _blnDEFAULT_STYLE_ATLAS_SPP_MODE_INLINE As Boolean = False  ' 'Default = False = 'Line' Mode; True = 'Inline' Mode
    Public Const _eDEFAULT_STYLE_ATLAS_SPP_VIA_STUB_MODE As MConstants_MISC.eLOSS_VIA_STUB_MODE = _
                            MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF

    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_GROUND_CONTACT_LENGTH_INCH As Single = 0.282F            ' 7.163mm
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_GROUND_CONTACT_WIDTH_INCH As Single = 0.15F             ' 3.81mm
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_GROUND_CONTACT_ROUND_PAD_SIZE_INCH As Single = 0.15F    '3.81mm
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_GROUND_CONTACT_ROUND_PAD_HOLE_SIZE_INCH As Single = 0.065F    '1.651mm

    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_SIGNALPADSIZE_LAUNCH_LAYER_INCH As Single = 0.026F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_SIGNALPADSIZE_STRUCTURE_LAYER_INCH As Single = 0.02F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_SIGNALHOLESIZE_INCH As Single = 0.01F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_SIGNALANTIPADSIZE_INCH As Single = 0.084F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_REF_PLANE_SIGNAL_ANTIPADSIZE_INCH As Single = 0.05F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_CENTER_NONREF_PLANE_SIGNAL_ANTIPADSIZE_INCH As Single = 0.07F
    ''' <summary>
    ''' Taking the sizes above as diameters, the stitching hole edge sits 0.0585 - 0.012 / 2 =
    ''' 0.0525 in from center. The 0.084 in signal anti-pad edge sits at 0.042 in, which leaves
    ''' 0.0105 in between the two.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_STITCHING_HOLE_DISTANCE_FROM_CENTER_INCH As Single = 0.0585F ' ie 1.943mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_STITCHING_HOLE_SIZE_INCH As Single = 0.012F
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_DIFF_LEAD_OUT_TRACE_SEGMENT1_INCH As Single = 0.24F ' 6.096mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_SPP_DIFF_LEAD_OUT_TRACE_SEGMENT2_INCH As Single = 0.016F ' 0.381mm in
#End Region '"_Style ATLAS_SPP Constants"

#Region "_Style ATLAS_DELTA_L3 Constants"
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_COUPON_LENGTH_INCH As Single = 10.7F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_DELTA_L3_COUPON_AUTOWIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.2F    'Offset of the text ie 5.08mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.2F    'Offset of the text ie 5.08mm in
    ''' <summary>
    ''' 2 x 0.1397 mm = 0.2794 mm, and 0.2794 / 25.4 = 0.011 in. The REV2 and REV3 anti-pad
    ''' additions use the same 0.011 in.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.011F  'ie 2x 0.1397mm
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_SPACINGBETWEENSTRUCTURES_INCH As Single = 0.0F
    Public Const _intDEFAULT_STYLE_ATLAS_DELTA_L3_2OR3_LINE As Integer = 2      'ie 2 line design
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_TESTTRACELENGTH_2_INCH As Single = 2.0F        'ie 50.8mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_TESTTRACELENGTH_5_INCH As Single = 5.0F        'ie 127mm in
    ''' <summary>
    ''' 0.2 in first-structure offset + 10.0 in longest test trace = 10.2 in, within the 10.7 in
    ''' coupon length. The same sums hold for DELTA_L4.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_TESTTRACELENGTH_10_INCH As Single = 10.0F       'ie 254mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH As Single = 0.0472F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_TRACEANGLE_LONG As Single = 8.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_TRACEANGLE_MEDIUM As Single = 8.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_TRACEANGLE_SHORT As Single = 8.0F
    ''' <summary>
    ''' Segment counts are Single here, while REV3 holds its count as an Integer, so a caller
    ''' reading these gets a floating value.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_LONG As Single = 24.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_MEDIUM As Single = 24.0F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_SHORT As Single = 24.0F
    Public Const _eDEFAULT_STYLE_ATLAS_DELTA_L3_VIASTUBMODE As MConstants_MISC.eLOSS_VIA_STUB_MODE = _
                                            MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF

    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_INDEX_HOLE_SIZE_INCH As Single = 0.041F          'ie 1.041mm
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_SIGNAL_PAD_SIZE_INCH As Single = 0.026F
    ''' <summary>
    ''' Declared As Double, not Single, as are the other index-hole and signal-pad distances in the
    ''' DELTA regions. Mixing it with the Single constants in arithmetic gives a Double result, so
    ''' under Option Strict On that result needs an explicit conversion before it goes into a
    ''' Single.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_DISTANCE_BETWEEN_SIGNAL_PADS_INCH As Double = 0.0394 '1.365mm in (inters left edge of each of 2 adjacent pads to provide enough clearance while reducing pad width t max 0.2in ie 5mm in)
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_DISTANCE_BETWEEN_INDEX_HOLES_INCH As Double = 0.1 '2.54mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_STITCHING_HOLE_SIZE_INCH As Single = 0.016F     'Adjusted to 0.016 to account for annular ring and GGB compression
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_SIGNAL_TO_TEST_TRACE_START_DELTA As Single = 0.058F  '1.47mm in (inflect 1.5mm in FS applied at each end of 8deg angle line ie 17.18mm long trace)
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_INDEX_HOLE_TO_OUTER_STITCHING_HOLE_X_DISTANCE As Single = 0.00898F 'ie 0.228mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_INDEX_HOLE_TO_OUTER_STITCHING_HOLE_Y_DISTANCE As Single = 0.0497F   '1.286mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_OUTER_STITCHING_HOLE_SPACING As Single = 0.0393F     '1mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_HORIZONTAL_SEGMENT_WIDTH_INCH As Single = 0.117F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_HORIZONTAL_SEGMENT_HEIGHT_INCH As Single = 0.04075F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_VERTICAL_SEGMENT_WIDTH_INCH As Single = 0.077F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_VERTICAL_SEGMENT_HEIGHT_INCH As Single = 0.167F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_1ST_INDEXHOLE_TO_NEAREST_GND_CONTACT_EDGE As Single = 0.05379F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_1ST_INDEXHOLE_TO_FURTHEST_GND_CONTACT_EDGE As Single = 0.170791F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_LOWER_HORIZONTAL_BOTTOM As Single = 0.03329F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L3_GROUND_CONTACT_UPPER_HORIZONTAL_BOTTOM As Single = 0.09296F

    '!!! SEE ALSO SHARED Index Hole Dia, Ground Contact Round Pad Sizes, Gaps etc (Used also by ATLAS_DELTA_L4)

#End Region '"_Style ATLAS_DELTA_L3 Constants"

#Region "_Style ATLAS_DELTA_L4 Constants"
    ''' <summary>
    ''' These are also separate literals from L3. Matching values, such as the 10.7 in coupon length
    ''' and the 2, 5 and 10 in trace lengths, have to be changed in both regions.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_COUPON_LENGTH_INCH As Single = 10.7F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_COUPON_WIDTH_INCH As Single = 0.0F
    Public Const _blnDEFAULT_STYLE_ATLAS_DELTA_L4_COUPON_AUTOWIDTH As Boolean = True
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.2F    'Offset of the text ie 5.08mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.2F    'Offset of the text ie 5.08mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SPACINGBETWEENSTRUCTURES_INCH As Single = 0.0F
    Public Const _intDEFAULT_STYLE_ATLAS_DELTA_L4_2OR3_LINE As Integer = 2      'ie 2 line design
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_TESTTRACELENGTH_2_INCH As Single = 2.0F        'ie 50.8mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_TESTTRACELENGTH_5_INCH As Single = 5.0F        'ie 127mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_TESTTRACELENGTH_10_INCH As Single = 10.0F       'ie 254mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH As Single = 0.0472F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.004F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.0F
    Public Const _eDEFAULT_STYLE_ATLAS_DELTA_L4_VIASTUBMODE As MConstants_MISC.eLOSS_VIA_STUB_MODE = _
                                        MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_INDEX_HOLE_SIZE_INCH As Single = 0.041F   'ie 1.041mm
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_INDEX_HOLE_ANNULAR_RING_SIZE_INCH As Single = 0.05F     ' 1.27mm
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SIGNAL_PAD_WIDTH_INCH As Single = 0.02F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SIGNAL_PAD_HEIGHT_INCH As Single = 0.012F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_V_DISTANCE_BETWEEN_INDEX_HOLES_INCH As Double = 0.1     '2.54mm in
    ''' <summary>
    ''' 0.25F is a Single literal widened to this Double constant; 0.25 is exact in both types, so
    ''' nothing is lost in the widening.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_H_DISTANCE_BETWEEN_INDEX_HOLES_INCH As Double = 0.25F '6.67mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_DISTANCE_BETWEEN_SIGNAL_PADS_INCH As Double = 0.01968  '0.5mm centre to centre
    ''' <summary>
    ''' The number in each stitching-hole name matches its value in thousandths of an inch: 10 is
    ''' 0.010, 12 is 0.012, 18 is 0.018 and 22 is 0.022. If a value changes, the name no longer
    ''' describes it.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_STITCHING_HOLE_10_SIZE_INCH As Single = 0.01F     'Adjusted to 0.01in to account for annular ring and GGB compression
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_STITCHING_HOLE_12_SIZE_INCH As Single = 0.012F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_TRACE_ANTITRACE_HEIGHT_INCH As Single = 0.175F    '4.953mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_LEAD_IN_VIA_ANTIPAD_DIA_INCH As Single = 0.05F    '1.270mm (ie not a 0.0197mm as previously quoted)
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_STITCHING_HOLE_12_ANNULAR_RING_SIZE_INCH As Single = 0.012F  '0.5mm dia pad for 0.25mm dia hole
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_STITCHING_HOLE_18_ANNULAR_RING_SIZE_INCH As Single = 0.018F  '0.5mm dia pad for 0.25mm dia hole
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_STITCHING_HOLE_22_ANNULAR_RING_SIZE_INCH As Single = 0.022F  '0.5mm dia pad for 0.25mm dia hole
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_INDEX_HOLE_TO_OUTER_STITCHING_HOLE_X_DISTANCE As Single = 0.131F 'ie 5.5G-3.33A+4.73B+0.41=3.32mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_INDEX_HOLE_TO_OUTER_STITCHING_HOLE_Y_DISTANCE As Single = 0.05F   '2mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_OUTER_STITCHING_HOLE_SPACING As Single = 0.0393F     '1mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SIGNAL_TO_LAUNCH_STUB_LENGTH_INCH As Single = 0.015F   '0.381mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SIGNAL_TO_TEST_TRACE_START_DELTA_SURFACE_STRUCT As Single = 0.02F  '0.508mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_SIGNAL_TO_TEST_TRACE_START_DELTA_INNER_STRUCT As Single = 0.0245F  '0.5mm in
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_HORIZONTAL_SEGMENT_WIDTH_INCH As Single = 0.085F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_HORIZONTAL_SEGMENT_HEIGHT_INCH As Single = 0.0544F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_VERTICAL_SEGMENT_WIDTH_INCH As Single = 0.057F    ' ie 0.00186in extension on each side 
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_VERTICAL_SEGMENT_HEIGHT_INCH As Single = 0.156F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_1ST_INDEXHOLE_TO_NEAREST_GND_CONTACT_EDGE As Single = 0.071F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_1ST_INDEXHOLE_TO_FURTHEST_GND_CONTACT_EDGE As Single = 0.156F
    ''' <summary>
    ''' Negative, where the L3 counterpart is positive, so these bottom positions are signed offsets
    ''' and not magnitudes. Dropping the sign would place this edge on the other side of its
    ''' reference.
    ''' </summary>
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_LOWER_HORIZONTAL_BOTTOM As Single = -0.028F
    Public Const _sngDEFAULT_STYLE_ATLAS_DELTA_L4_GROUND_CONTACT_UPPER_HORIZONTAL_BOTTOM As Single = 0.0736F

    '!!! SEE ALSO SHARED Index Hole Dia, Ground Contact Round Pad Sizes, Gaps etc (Used also by ATLAS_DELTA_L3)

#End Region '"_Style ATLAS_DELTA_L4 Constants"

#Region "_Gerber Defaults"

    Public Const _strDEFAULT_GERBERFILE_LAYER_SUFFIX As String = "_L_"
    Public Const _strDEFAULT_GERBERFILE_SOLDERMASK_SUFFIX_TOP As String = "_SMT"
    Public Const _strDEFAULT_GERBERFILE_SOLDERMASK_SUFFIX_BOTTOM As String = "_SMB"
    Public Const _strDEFAULT_GERBERFILE_COVERLAY_SUFFIX_TOP As String = "_CLT"
    Public Const _strDEFAULT_GERBERFILE_COVERLAY_SUFFIX_BOTTOM As String = "_CLB"
    Public Const _strDEFAULT_GERBERFILE_DRILL_SUFFIX As String = "_DRL"
    Public Const _strDEFAULT_GERBERFILE_COUPON_OUTLINE_SUFFIX As String = "_OL"
    Public Const _strDEFAULT_GERBERFILE_IDENT_SUFFIX_TOP As String = "_IDT"
    Public Const _strDEFAULT_GERBERFILE_IDENT_SUFFIX_BOTTOM As String = "_IDB"
    ''' <summary>
    ''' Holds the leading dot. The export extension _strDEFAULT_GERBEREXPORT_B_FILEEXTENSION is
    ''' "GER" without one, so the two are not interchangeable as written.
    ''' </summary>
    Public Const _strDEFAULT_GERBERFILE_EXTENSION As String = ".GER"
    ''' <summary>
    ''' 0.001 in is 1 mil, i.e. 0.0254 mm.
    ''' </summary>
    Public Const _sngDEFAULT_COUPON_OUTLINE_THICKNESS_INCH As Single = 0.001F      '1mill outline

#End Region '"_Gerber Defaults"

#Region "_Gerber Export"
    ' Debug/testing Constants (Gerber export)
    Public Const _strDEFAULT_GERBEREXPORT_B_TOPLAYER_FILENAME As String = "TOP"
    Public Const _strDEFAULT_GERBEREXPORT_B_BOTTOMLAYER_FILENAME As String = "SOLDER"
    Public Const _strDEFAULT_GERBEREXPORT_B_INNERPLANELAYER_FILENAME As String = "GND_"
    Public Const _strDEFAULT_GERBEREXPORT_B_INNERSIGNALLAYER_FILENAME As String = "SIG_"

    ' Suffix for Solder Mask Top and Bottom
    Public Const _strDEFAULT_GERBEREXPORT_B_SOLDERMASKUPPER_FILENAME As String = "SM_TOP"
    Public Const _strDEFAULT_GERBEREXPORT_B_SOLDERMASKLOWER_FILENAME As String = "SM_BOTTOM"
    Public Const _strDEFAULT_GERBEREXPORT_B_COVERLAYUPPER_FILENAME As String = "CL_TOP"
    Public Const _strDEFAULT_GERBEREXPORT_B_COVERLAYLOWER_FILENAME As String = "CL_BOTTOM"
    Public Const _strDEFAULT_GERBEREXPORT_B_COUPONOUTLINE_FILENAME As String = "OUTLINE"
    Public Const _strDEFAULT_GERBEREXPORT_B_IDENT_TOP_FILENAME As String = "IDENT_TOP"
    Public Const _strDEFAULT_GERBEREXPORT_B_IDENT_BOTTOM_FILENAME As String = "IDENT_BOTTOM"
    Public Const _strDEFAULT_GERBEREXPORT_B_DRILLS_FILENAME As String = "DRILLS"

    Public Const _blnDEFAULT_GERBEREXPORT_B_USEFILEEXENSION As Boolean = True
    Public Const _strDEFAULT_GERBEREXPORT_B_FILEEXTENSION As String = "GER"

#End Region '"Gerber Defaults"

#Region "_Solder Mask"
    ''' <summary>
    ''' At 0.0 this oversize adds nothing to the pad size.
    ''' </summary>
    Public Const _sngDEFAULT_SOLDERMASK_PADS_OVERSIZE_INCH As Single = 0.0F
#End Region '"_Solder Mask"

#End Region 'Constants

End Module
