''' <summary>
''' Holds fixed upper limits for coupon geometry, mostly in inches, plus a few angles in degrees and
''' segment counts. Nothing here is computed, so there is no shared state and no call order to
''' respect. The constants are split into regions: common limits first, then one block per coupon
''' style. Styles repeat many of the same values under their own names, so each style can be changed
''' without touching the others. VB embeds Const values into the code that uses them at compile
''' time, so any assembly that references these values must be rebuilt after an edit.
''' </summary>
Public Module MConstants_MAXIMUMS

#Region "Common"


    ' max sizes
    Public Const _sngMAX_GLOBAL_COUPON_LENGTH_INCH As Single = 40
    ''' <summary>
    ''' The width maximum is 5, and several X offsets below (Style 1, Style 1M, SMA2, Atlas
    ''' SET2DIL_REV3) are also 5. They are separate constants, so changing one leaves the others
    ''' where they are.
    ''' </summary>
    Public Const _sngMAX_GLOBAL_COUPON_WIDTH_INCH As Single = 5

    ' max pad and via size
    Public Const _sngMAX_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    ''' <summary>
    ''' Values such as 0.15 have no exact binary form. As a Single, 0.15 widens to Double as about
    ''' 0.15000000596, so a Double holding 0.15 compares as less than this limit rather than equal
    ''' to it.
    ''' </summary>
    Public Const _sngMAX_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_ANTI_PAD_ADDITION_INCH As Single = 0.15
    Public Const _sngMAX_HOLE_SIZE_INCH As Single = 0.15

    ' max gap from trace to coplanar ground structure, applicable only to coplanar waveguides
    Public Const _sngMAX_COPLANAR_WAVEGUIDE_WIDTH_INCH As Single = 10

    ' max size of coplanar ground return pad
    Public Const _sngMAX_COPLANAR_GROUND_PAD_SIZE_INCH As Single = 0.15
    ' max size of coplanar ground stitching via to ground
    Public Const _sngMAX_COPLANAR_GROUND_HOLE_SIZE_INCH As Single = 0.15

    ' max coupon outline thickness
    Public Const _sngMAX_COUPON_OUTLINE_THICKNESS_INCH As Single = 0.15

    ' max text size of user definable texts
    Public Const _sngMAX_USERTEXTSIZE_INCH As Single = 0.15
    ''' <summary>
    ''' The common stroke maximum is 0.15, while every style's impedance text stroke maximum below
    ''' is 0.01, fifteen times smaller. The two groups are independent, and raising one does not
    ''' lift the other.
    ''' </summary>
    Public Const _sngMAX_USER_TEXT_STROKE_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_USER_TEXT_ADDITIONAL_CHARACTER_SPACING_INCH As Single = 0.15

    ' max copper thieving pad size and spacing
    Public Const _sngMAX_COPPER_THIEVING_PAD_SIZE_INCH As Single = 0.15
    ''' <summary>
    ''' The thieving spacing maximum of 0.3 is twice the 0.15 thieving pad maximum. The other limits
    ''' in this group stay at 0.15.
    ''' </summary>
    Public Const _sngMAX_COPPER_THIEVING_SPACING_INCH As Single = 0.3
    Public Const _sngMAX_COPPER_THIEVING_MIN_CLEARANCE_INCH As Single = 0.15

    ' max power plane edge cutback
    Public Const _sngMAX_POWERPLANE_EDGE_CUTBACK_INCH As Single = 0.15

#End Region ' Common

#Region "Style 1"


    ' Max pad and via size
    Public Const _sngMAX_STYLE1_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1_VIA_HOLE_SIZE_INCH As Single = 0.15

    ''' <summary>
    ''' For this style, an X offset of 5 on each end plus the 30 inch trace gives 5 + 30 + 5 = 40,
    ''' which equals the global coupon length maximum. Raising either value here lets that sum pass
    ''' it.
    ''' </summary>
    Public Const _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETX_INCH As Single = 5 ' PAD TO EDGE  
    Public Const _sngMAX_STYLE1_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.5 ' Distance from edge of coupon on the Y-axis
    Public Const _sngMAX_STYLE1_TRACELENGTH_INCH As Single = 30

    ''' <summary>
    ''' This 0.35 spacing maximum is higher than the 0.25 used by Styles 2_3, 3M, 4 and SMA1.
    ''' </summary>
    Public Const _sngMAX_STYLE1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.35
    Public Const _sngMAX_STYLE1_IMPEDANCETEXTOFFSETX_INCH As Single = 2.5
    Public Const _sngMAX_STYLE1_IMPEDANCETEXTOFFSETY_INCH As Single = 2.5
    Public Const _sngMAX_STYLE1_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    ''' <summary>
    ''' The stroke maximum of 0.01 is the same across every style in this module that defines one.
    ''' </summary>
    Public Const _sngMAX_STYLE1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style 1

#Region "Style 1M"

    ''' <summary>
    ''' Style 1M copies the Style 1 values one for one but keeps them as its own constants.
    ''' </summary>
    Public Const _sngMAX_STYLE1M_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1M_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1M_VIA_HOLE_SIZE_INCH As Single = 0.15

    Public Const _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETX_INCH As Single = 5 ' PAD TO EDGE    OFFSET FIRST STRUCTURE IN FROM THE EDGE IN SOME POSSIBLE WAY
    Public Const _sngMAX_STYLE1M_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.5 ' Distance from edge of coupon on the Y-axis
    Public Const _sngMAX_STYLE1M_TRACELENGTH_INCH As Single = 30
    ''' <summary>
    ''' The spacing limit here says COUPONS where Style 1 says STRUCTURES, and it is written with an
    ''' upper-case prefix. VB identifiers are case-insensitive, so any casing of this name binds to
    ''' the same constant.
    ''' </summary>
    Public Const _SNGMAX_STYLE1M_SPACEBETWEENCOUPONS_INCH As Single = 0.35
    Public Const _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETX_INCH As Single = 2.5
    Public Const _sngMAX_STYLE1M_IMPEDANCETEXTOFFSETY_INCH As Single = 2.5
    Public Const _sngMAX_STYLE1M_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE1M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE1M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style 1M

#Region "Style 2_3"

    ''' <summary>
    ''' Styles 2_3 and 3M carry identical values in identical order. A change meant for both must be
    ''' made in both regions.
    ''' </summary>
    Public Const _sngMAX_STYLE2_3_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE2_3_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE2_3_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE2_3_VIA_HOLE_SIZE_INCH As Single = 0.15
    ''' <summary>
    ''' The pad-to-edge maximum of 1.5 here is five times the 0.3 used for SMA1.
    ''' </summary>
    Public Const _sngMAX_STYLE2_3_PADTOEDGEOFFSET_INCH As Single = 1.5
    Public Const _sngMAX_STYLE2_3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.25
    Public Const _sngMAX_STYLE2_3_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.25
    Public Const _sngMAX_STYLE2_3_ANGLEDTRACEDISTANCE_INCH As Single = 0.25
    Public Const _sngMAX_STYLE2_3_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE2_3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style 2_3

#Region "Style 3M"

    Public Const _sngMAX_STYLE3M_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE3M_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE3M_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE3M_VIA_HOLE_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE3M_PADTOEDGEOFFSET_INCH As Single = 1.5
    Public Const _sngMAX_STYLE3M_SPACEBETWEENSTRUCTURES_INCH As Single = 0.25
    Public Const _sngMAX_STYLE3M_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.25
    Public Const _sngMAX_STYLE3M_ANGLEDTRACEDISTANCE_INCH As Single = 0.25
    Public Const _sngMAX_STYLE3M_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE3M_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE3M_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style 3M

#Region "Style 4"
    ''' <summary>
    ''' Style 4 has launch pad offsets and a guardrail separation, and it has no trace length
    ''' maximum in this block.
    ''' </summary>
    Public Const _sngMAX_STYLE4_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE4_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE4_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE4_VIA_HOLE_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE4_LAUNCHPADOFFSET_X_FROM_EDGE_INCH As Single = 0.3
    Public Const _sngMAX_STYLE4_LAUNCHPADOFFSET_Y_FROM_CENTER_INCH As Single = 0.3
    Public Const _sngMAX_STYLE4_SPACEBETWEENSTRUCTURES_INCH As Single = 0.25
    Public Const _sngMAX_STYLE4_GUARDRAIL_SEPARATION_INCH As Single = 0.25
    Public Const _sngMAX_STYLE4_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style 4

#Region "Style SMA1"
    Public Const _sngMAX_STYLE_SMA1_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA1_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA1_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA1_VIA_HOLE_SIZE_INCH As Single = 0.15
    ''' <summary>
    ''' SMA1 follows the 2_3 layout of names, but this pad-to-edge maximum is 0.3 instead of 1.5.
    ''' </summary>
    Public Const _sngMAX_STYLE_SMA1_PADTOEDGEOFFSET_INCH As Single = 0.3
    Public Const _sngMAX_STYLE_SMA1_SPACEBETWEENSTRUCTURES_INCH As Single = 0.25
    Public Const _sngMAX_STYLE_SMA1_ADDITIONALSTRUCTUREYOFFSET_INCH As Single = 0.25
    Public Const _sngMAX_STYLE_SMA1_ANGLEDTRACEDISTANCE_INCH As Single = 0.25
    Public Const _sngMAX_STYLE_SMA1_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style SMA1

#Region "Style SMA2"
    Public Const _sngMAX_STYLE_SMA2_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA2_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA2_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA2_VIA_HOLE_SIZE_INCH As Single = 0.15

    ''' <summary>
    ''' SMA2 reuses the Style 1 offset and trace length maximums (5, 0.5 and 30), so the 5 + 30 + 5
    ''' = 40 sum holds here too.
    ''' </summary>
    Public Const _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETX_INCH As Single = 5 ' PAD TO EDGE  
    Public Const _sngMAX_STYLE_SMA2_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.5 ' Distance from edge of coupon on the Y-axis
    Public Const _sngMAX_STYLE_SMA2_TRACELENGTH_INCH As Single = 30

    Public Const _sngMAX_STYLE_SMA2_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

    ''' <summary>
    ''' The text offsets here are limited to 0.3, against 2.5 for Styles 1 and 1M.
    ''' </summary>
    Public Const _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH As Single = 0.3
    Public Const _sngMAX_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH As Single = 0.3

#End Region ' Style SMA2

#Region "Style RIE"
    Public Const _sngMAX_STYLE_RIE_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_RIE_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_RIE_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_RIE_VIA_HOLE_SIZE_INCH As Single = 0.15

    ''' <summary>
    ''' RIE sets the structure spacing and both first-structure offsets to the same 0.3 maximum.
    ''' </summary>
    Public Const _sngMAX_STYLE_RIE_SPACEBETWEENSTRUCTURES_INCH As Single = 0.3 ' Space between test structures
    Public Const _sngMAX_STYLE_RIE_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.3
    Public Const _sngMAX_STYLE_RIE_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.3
    ''' <summary>
    ''' The test trace maximum of 15 is fifteen times the 1 inch reference trace maximum below.
    ''' </summary>
    Public Const _sngMAX_STYLE_RIE_TEST_TRACELENGTH_INCH As Single = 15
    Public Const _sngMAX_STYLE_RIE_REFERENCE_TRACELENGTH_INCH As Single = 1
    ''' <summary>
    ''' This value is in degrees. Any System.Math trigonometric call expects radians, so it must be
    ''' converted (80 × π / 180 ≈ 1.396) before use.
    ''' </summary>
    Public Const _sngMAX_STYLE_RIE_TRACEANGLE_DEGREES As Single = 80 ' Angle used in creating the dogear pattern
    Public Const _sngMAX_STYLE_RIE_ZIGZAG_TRACE_SEGMENT_LENGTH_INCH As Single = 0.3

#End Region ' Style RIE

#Region "Style INGUN"
    ''' <summary>
    ''' This 8 inch limit is specific to INGUN and sits well under the 40 inch global maximum. Both
    ''' are declared, and one does not replace the other.
    ''' </summary>
    Public Const _sngMAX_STYLE_INGUN_COUPON_LENGTH_INCH As Single = 8 ' Inches
    Public Const _sngMAX_STYLE_INGUN_SIGNAL_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_INGUN_GROUND_PAD_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_INGUN_ANTI_PAD_ADDITIONAL_SIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_INGUN_VIA_HOLE_SIZE_INCH As Single = 0.15

    Public Const _sngMAX_STYLE_INGUN_SPACEBETWEEN_PADS_INCH As Single = 0.1
    ''' <summary>
    ''' A Single keeps only about seven significant digits, so the nine-digit literal is stored
    ''' rounded. Comparisons against it should not rely on the trailing digits.
    ''' </summary>
    Public Const _sngMAX_STYLE_INGUN_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.866141732 ' PAD TO EDGE   
    Public Const _sngMAX_STYLE_INGUN_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1
    ''' <summary>
    ''' The same Single rounding applies, so the stored value differs slightly from the literal
    ''' written here.
    ''' </summary>
    Public Const _sngMAX_STYLE_INGUN_TEST_TRACELENGTH_INCH As Single = 4.724409615
    Public Const _sngMAX_STYLE_INGUN_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_INGUN_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_INGUN_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style INGUN

#Region "Style Atlas and variants"

    ' SET2DIL_REV3
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 5 ' PAD TO EDGE  
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.5 ' Distance from edge of coupon on the Y-axis
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_ANTI_PAD_ADDITION_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_SPACEBETWEENSTRUCTURES_INCH As Single = 0.2 ' Space between test structures
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REFERENCE_TO_TEST_PADS_SPACING_INCH As Single = 1
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_TEST_TRACELENGTH_INCH As Single = 10
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15
    ''' <summary>
    ''' Like the RIE trace angle, this maximum is in degrees and needs conversion before any
    ''' trigonometric call.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_ANGLE_DEGREES As Single = 20
    ''' <summary>
    ''' This is an Integer, unlike its neighbours. In VB arithmetic with a Single, it widens to
    ''' Single, so integer math only applies when both operands are integral.
    ''' </summary>
    Public Const _intMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_FIBREWEAVE_SEGMENTS As Integer = 24
    ''' <summary>
    ''' This is the only width-type limit in the SET2DIL_REV3 block. Its 0.03 maximum is a fifth of
    ''' the 0.15 used for most pad and text limits.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_GGB_SET2DIL_REV3_REF_THRU_TRACE_WIDTH_INCH As Single = 0.03

    ' SPP
    Public Const _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETX_INCH As Single = 1     ' PAD TO EDGE   
    ''' <summary>
    ''' SPP allows first-structure offsets up to 1 on both axes, against the 5 and 0.5 used for the
    ''' other Atlas SET2DIL_REV3 block.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_SPP_FIRSTSTRUCTUREOFFSETY_INCH As Single = 1     ' Distance from edge of coupon on the Y-axis
    Public Const _sngMAX_STYLE_ATLAS_SPP_REFERENCE_TO_TEST_SPACING_INCH As Single = 1
    Public Const _sngMAX_STYLE_ATLAS_SPP_SPACEBETWEENSTRUCTURES_INCH As Single = 0.5 ' Space between test structures

    ''' <summary>
    ''' SPP keeps single-ended and differential trace limits as separate pairs. Both are 10 for test
    ''' and 5 for reference, so each can be tuned alone.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_SPP_SE_TEST_TRACELENGTH_INCH As Single = 10
    Public Const _sngMAX_STYLE_ATLAS_SPP_SE_REF_TRACE_LENGTH_INCH As Single = 5

    Public Const _sngMAX_STYLE_ATLAS_SPP_DIFF_TEST_TRACELENGTH_INCH As Single = 10
    Public Const _sngMAX_STYLE_ATLAS_SPP_DIFF_REF_TRACE_LENGTH_INCH As Single = 5

    Public Const _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_ATLAS_SPP_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

    ' DELTA_L3
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.1 ' PAD TO EDGE   
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.1 ' Distance from edge of coupon on the Y-axis

    ' Related to "through" via
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_ANTI_PAD_ADDITION_INCH As Single = 0.15

    ''' <summary>
    ''' A maximum of 0 leaves no room above zero for structure spacing in this variant.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_SPACEBETWEENSTRUCTURES_INCH As Single = 0 ' Space between test structures

    ''' <summary>
    ''' Delta L3 gives three fixed test trace maximums of 2, 5 and 10 instead of one.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_2_INCH As Single = 2.0
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_5_INCH As Single = 5.0
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_TEST_TRACELENGTH_10_INCH As Single = 10.0

    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

    ''' <summary>
    ''' The three angle maximums are 8, 12 and 14 degrees, for the LONG, MEDIUM and SHORT suffixes
    ''' in that order.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_LONG As Single = 8
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_MEDIUM As Single = 12
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_ANGLE_DEGREES_SHORT As Single = 14
    Public Const _intMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_LONG As Integer = 24
    Public Const _intMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_MEDIUM As Integer = 24
    ''' <summary>
    ''' All three Delta L3 segment maximums are 24, equal to the SET2DIL_REV3 segment maximum.
    ''' </summary>
    Public Const _intMAX_STYLE_ATLAS_DELTA_L3_FIBREWEAVE_SEGMENTS_SHORT As Integer = 24

    ' DELTA_L4 
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX_INCH As Single = 0.2   ' PAD TO EDGE   
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY_INCH As Single = 0.2     ' Distance from edge of coupon on the Y-axis
    ''' <summary>
    ''' As in Delta L3, the spacing maximum is 0, so no positive spacing fits under it.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES_INCH As Single = 0 ' Space between test structures
    ''' <summary>
    ''' The Delta L4 test trace maximums are 5, 9.4 and 20. The longest is half the 40 inch global
    ''' coupon length.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_SHORT_INCH As Single = 5.0
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_MEDIUM_INCH As Single = 9.4
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_TEST_TRACELENGTH_LONG_INCH As Single = 20.0
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE_INCH As Single = 0.15
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE_INCH As Single = 0.01
    ''' <summary>
    ''' The Delta L4 text limits repeat the 0.15, 0.01 and 0.15 pattern used by every style in this
    ''' module that defines impedance text limits.
    ''' </summary>
    Public Const _sngMAX_STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING_INCH As Single = 0.15

#End Region ' Style Atlas and variants

End Module
