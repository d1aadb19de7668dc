Option Strict Off
Imports System.Linq.Expressions
Imports System.Drawing
Imports Metrics
Imports System.Math

Partial Public Class CCouponEngine


    ''' <summary>
    ''' Resets defaults for one group of coupon settings, or for every group when the argument is ALL.
    ''' Groups not selected keep their current values. Lengths are written in inches and multiplied
    ''' by the unit factor.
    ''' </summary>
    Public Sub SetDefaultCouponProperties(ByVal ePropertiesToSet As MConstants_MISC.eCOUPON_PROPERTIES)
        '------------------------------------------------------------------------------
        ' Purpose: Set up the default properties of the coupon
        '------------------------------------------------------------
        'default size constant
        Dim f_DefaultSizeConst As Single
        ' Converts the inch-based defaults below into the current unit. For example, 0.06 in
        ' becomes 1.524 in MM, 1524 in UM and 60 in MILS. If Units matches none of these cases,
        ' the factor stays at its default of 0, so every scaled length below is set to zero.
        Select Case Units
            Case CUnits.eUNITS.INCH : f_DefaultSizeConst = 1.0F
            ' 25.4 × 1000 gives 25400 micrometres per inch.
            Case CUnits.eUNITS.MICRONS : f_DefaultSizeConst = 25.4F * 1000.0F
            Case CUnits.eUNITS.MM : f_DefaultSizeConst = 25.4F
            Case CUnits.eUNITS.MILS : f_DefaultSizeConst = 1000.0F
            ' PIXEL uses the same factor as INCH, so pixel defaults are the same numbers as the
            ' inch defaults.
            Case CUnits.eUNITS.PIXEL : f_DefaultSizeConst = 1.0F
        End Select

        ' Each block runs when the argument is ALL or exactly equals that block's member. Any other
        ' value that matches no member sets nothing.
        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.GLOBAL_ONLY Then

            ' Default value for the box text
            UserCouponText = "NORTHWIND LABS"

            UserCouponTextSize = 0.06F * f_DefaultSizeConst

            UserCouponTextStrokeSize = 0.004F * f_DefaultSizeConst

            ' Zero in every unit. The multiply only keeps the pattern uniform.
            UserCouponTextAdditionalCharacterSpacing = 0.0F * f_DefaultSizeConst

            DisplayImpedanceTolerance = False

            ' Set the text rendering style
            AllText_On_UpperSurfaceLayer_On = True
            AllText_On_LowerSurfaceLayer_On = False
            ' Text defaults to the copper render mode on the upper surface layer only.
            Text_RenderMode = MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.COPPER

            ' Set the power plane edge cutback
            PowerPlane_Edge_Cutback = 0.01F * f_DefaultSizeConst

            ' SetDefaultGerberExportProperties sets this to the same 0.001 in, so whichever runs
            ' last wins. Keep the two values in step.
            CouponOutlineThickness = 0.001F * f_DefaultSizeConst

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.COPPER_THIEVING_ONLY Then

            ' Default value for Copper Thieving
            CopperThievingOn = True

            ' Apply Alternating Pattern?
            CopperThieving_Alternating_Pattern = False

            ' Applied to all signal layers
            CopperThievingApply_On_All_Layers = True

            ' Set the copper theiving properties
            CopperThievingPadShape = MConstants_MISC.eSHAPE.SQUARE

            CopperThievingPadSize = 0.06F * f_DefaultSizeConst

            CopperThievingSpacing = 0.06F * f_DefaultSizeConst

            ' Pad size, spacing and minimum clearance all share the same 0.06 in default.
            CopperThievingMinClearance = 0.06F * f_DefaultSizeConst


        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_1_ONLY Then

            ' Setup the default coupon length
            STYLE1_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE1_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE1_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE1_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE1_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE1_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE1_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Set up the distance between structures
            STYLE1_SpaceBetweenStructures = 0.1F * f_DefaultSizeConst

            ' Set the first structure offset
            STYLE1_FirstStructureOffset = New PointF(1.6F * f_DefaultSizeConst, 0.25F * f_DefaultSizeConst)

            ' Set the default trace length
            STYLE1_TraceLength = 6.0F * f_DefaultSizeConst

            ' Setup the default coplanar waveguide width
            STYLE1_CoplanarWaveguideWidth = 0.1F * f_DefaultSizeConst

            ' Setup the default ground pad WIDTH
            STYLE1_CoplanarGroundPadSize = 0.05F * f_DefaultSizeConst

            ' Setup the default ground via hole size
            STYLE1_CoplanarGroundHoleSize = 0.03F * f_DefaultSizeConst

            ' Set up the default  impedance text offset
            STYLE1_ImpedanceTextOffset = New PointF(-1.5F * f_DefaultSizeConst, 0.0F * f_DefaultSizeConst)

            ' Impedance write up text size
            STYLE1_ImpedanceTextSize = 0.033F * f_DefaultSizeConst

            ' Impedance writeup text stroke size
            STYLE1_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst

            STYLE1_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' Set inner layer impedance text to off by default
            STYLE1_ShowImpedanceTextOnInnerLayers = False
            STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = False

        End If

        ' This group has no width or AutoWidth default, unlike the other styles.
        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_1M_ONLY Then
            'In EMC mode, there is a gnd partner choice. For Edge mode, always Ground-Signal-Ground

            ' Setup the default coupon length
            STYLE1M_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default Signal via pad size
            STYLE1M_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE1M_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE1M_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE1M_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Set up the distance between coupons
            STYLE1M_SpaceBetweenCoupons = 0.05F * f_DefaultSizeConst

            ' Set the first structure offset
            STYLE1M_FirstStructureOffset = New PointF(1.6F * f_DefaultSizeConst, 0.25F * f_DefaultSizeConst)

            ' Set the default trace length
            STYLE1M_TraceLength = 6.0F * f_DefaultSizeConst

            ' Setup the default coplanar waveguide width
            STYLE1M_CoplanarWaveguideWidth = 0.1F * f_DefaultSizeConst

            ' Setup the default ground pad WIDTH
            STYLE1M_CoplanarGroundPadSize = 0.05F * f_DefaultSizeConst

            ' Setup the default ground via hole size
            STYLE1M_CoplanarGroundHoleSize = 0.03F * f_DefaultSizeConst

            ' Set up the default  impedance text offset
            STYLE1M_ImpedanceTextOffset = New PointF(-1.5F * f_DefaultSizeConst, 0.0F * f_DefaultSizeConst)

            ' Impedance write up text size
            STYLE1M_ImpedanceTextSize = 0.033F * f_DefaultSizeConst

            ' Impedance writeup text stroke size
            STYLE1M_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst

            STYLE1M_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' Set inner layer impedance text to off by default
            STYLE1M_ShowImpedanceTextOnInnerLayers = False
            STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = False
        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_2_3_ONLY Then

            ' Setup the default coupon length
            STYLE2_3_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE2_3_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE2_3_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE2_3_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE2_3_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE2_3_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE2_3_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Impedance write up text size
            STYLE2_3_ImpedanceTextSize = 0.03F * f_DefaultSizeConst

            ' Impedance writeup text stroke size
            STYLE2_3_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst

            STYLE2_3_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' In MM units this becomes 6.35.
            STYLE2_3_PadToEdgeOffset = 0.25F * f_DefaultSizeConst

            STYLE2_3_SpaceBetweenStructures = 0.08F * f_DefaultSizeConst

            STYLE2_3_AdditionalStructureYOffset = 0.08F * f_DefaultSizeConst

            STYLE2_3_AngledTraceDistance = 0.06F * f_DefaultSizeConst

            STYLE2_3_ShowImpedanceTextOnInnerLayers = False
            STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = False

            ' A plain flag, not scaled by the unit factor.
            STYLE2_3_StructurePlacementPattern = True

            STYLE2_3_IgnoreMinimumLimits = False

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_4_ONLY Then

            ' Setup the default coupon length
            STYLE4_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE4_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE4_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE4_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE4_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE4_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE4_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Impedance write up text size
            STYLE4_ImpedanceTextSize = 0.03F * f_DefaultSizeConst
            STYLE4_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE4_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' Launch pad defaults
            STYLE4_LaunchPadOffset_X_FromEdge = 0.25F * f_DefaultSizeConst
            STYLE4_LaunchPadOffset_Y_FromCenter = 0.0F * f_DefaultSizeConst
            ' Style 4 spacing is 0.3 in, wider than the 0.08 to 0.15 in used by the other styles.
            STYLE4_SpaceBetweenStructures = 0.3F * f_DefaultSizeConst

            STYLE4_LaunchPadsBothEnds = True

            ' 0.02 in becomes 0.508 in MM units.
            STYLE4_Guard_Trace_Separation = 0.02F * f_DefaultSizeConst
            STYLE4_Use_Guard_Rails = True

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SMA1_ONLY Then

            ' Setup the default coupon length
            STYLE_SMA1_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE_SMA1_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE_SMA1_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE_SMA1_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE_SMA1_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE_SMA1_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE_SMA1_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Impedance write up text size
            STYLE_SMA1_ImpedanceTextSize = 0.03F * f_DefaultSizeConst
            STYLE_SMA1_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_SMA1_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            STYLE_SMA1_PadToEdgeOffset = 0.25F * f_DefaultSizeConst
            STYLE_SMA1_SpaceBetweenStructures = 0.1F * f_DefaultSizeConst

            STYLE_SMA1_AdditionalStructureYOffset = 0.08F * f_DefaultSizeConst

            ' SMA1 uses 0.08 in here, while styles 2/3 use 0.06 in for the same setting.
            STYLE_SMA1_AngledTraceDistance = 0.08F * f_DefaultSizeConst

            STYLE_SMA1_Intermediate_Signal_Pads = True

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SMA2_ONLY Then

            ' Setup the default coupon length
            STYLE_SMA2_Coupon_Length = 8.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE_SMA2_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE_SMA2_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE_SMA2_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE_SMA2_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE_SMA2_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE_SMA2_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Set up the default trace length
            STYLE_SMA2_TraceLength = 6.0F * f_DefaultSizeConst

            ' Impedance write up text size
            STYLE_SMA2_ImpedanceTextSize = 0.03F * f_DefaultSizeConst
            STYLE_SMA2_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_SMA2_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' Set up the default  impedance text offset
            STYLE_SMA2_ImpedanceTextOffset = New PointF(-1.1F * f_DefaultSizeConst, 0.0F * f_DefaultSizeConst)

            ' Set the first structure offset
            STYLE_SMA2_FirstStructureOffset = New PointF(1.3F * f_DefaultSizeConst, 0.25F * f_DefaultSizeConst)

            ' Set intermediate signal pads to "on" as default
            STYLE_SMA2_Intermediate_Signal_Pads = True

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_RIE_ONLY Then

            ' Setup the default coupon length
            STYLE_RIE_Coupon_Length = 15.0F * f_DefaultSizeConst

            ' Setup the default coupon width
            STYLE_RIE_Coupon_Width = 0.0F * f_DefaultSizeConst

            STYLE_RIE_Coupon_AutoWidth = True

            ' Setup the default Signal via pad size
            STYLE_RIE_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE_RIE_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE_RIE_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE_RIE_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            ' Set the first structure offset
            STYLE_RIE_FirstStructureOffset = New PointF(1.1F * f_DefaultSizeConst, 0.25F * f_DefaultSizeConst)

            STYLE_RIE_SpaceBetweenStructures = 0.15F * f_DefaultSizeConst

            STYLE_RIE_TestTraceLength = 12.0F * f_DefaultSizeConst
            STYLE_RIE_ReferenceTraceLength = 1.0F * f_DefaultSizeConst

            ' An angle in degrees, so it is deliberately not multiplied by the unit factor.
            STYLE_RIE_TraceAngle_Degrees = 10.0F

            ' Turn on zig-zag structures by default
            STYLE_RIE_ZigZag_Routing_On = True
            ' Zig-zag segments are 1 in, which is 25.4 in MM units.
            STYLE_RIE_ZigZag_Routing_Trace_Segment_Length = 1.0F * f_DefaultSizeConst

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_INGUN_ONLY Then

            ' These odd inch values give whole numbers once converted to MM units: 5.7086616 →
            ' 145.0, 0.6692913 → 17.0 and 3.8582678 → 98.0.
            STYLE_INGUN_Coupon_Length = 5.7086616F * f_DefaultSizeConst
            ' INGUN has a fixed width and sets no AutoWidth default.
            STYLE_INGUN_Coupon_Width = 0.9F * f_DefaultSizeConst

            ' Setup the default Signal via pad size
            STYLE_INGUN_Signal_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the default Ground pad size
            STYLE_INGUN_Ground_Pad_Size = 0.06F * f_DefaultSizeConst

            ' Setup the additional anti-pad size
            STYLE_INGUN_Anti_Pad_Addition_Size = 0.04F * f_DefaultSizeConst

            ' Set up the via hole size
            STYLE_INGUN_Via_Hole_Size = 0.03F * f_DefaultSizeConst

            STYLE_INGUN_FirstStructureOffset = New PointF(0.6692913F * f_DefaultSizeConst, 0.1F * f_DefaultSizeConst)
            STYLE_INGUN_SpaceBetweenPads = 0.1F * f_DefaultSizeConst
            STYLE_INGUN_TestTraceLength = 3.8582678F * f_DefaultSizeConst

            ' 0.05905512 in becomes 1.5 in MM units.
            STYLE_INGUN_ImpedanceTextSize = 0.05905512F * f_DefaultSizeConst
            STYLE_INGUN_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_INGUN_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            STYLE_INGUN_ImpedanceText_ShowImpedance = True
            STYLE_INGUN_ImpedanceText_ShowTolerance = True

            ' An enum choice, not a length.
            STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS

        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_GGB_SET2DIL_REV3_ONLY Then

            ' SetDefault_GGB_SET2DIL_REV3_CouponLength_Non_InLineMode writes the same 6.0 in. Keep
            ' the two in step.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = 6.0F * f_DefaultSizeConst
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width = 0.0F * f_DefaultSizeConst
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth = True


            ' This anti-pad addition is 0.011 in, smaller than the 0.04 in used by the earlier
            ' styles.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size = 0.011F * f_DefaultSizeConst
            ' In MM units this is (15.0, 3.75).
            ' SetDefault_GGB_SET2DIL_REV3_FirstStructureOffset_InLineMode writes the same pair, so
            ' change both together.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New PointF(0.590551F * f_DefaultSizeConst, 0.147638F * f_DefaultSizeConst)
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing = 0.45F * f_DefaultSizeConst
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength = 4.0F * f_DefaultSizeConst
            ' Zero spacing in every unit.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures = 0.0F * f_DefaultSizeConst

            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize = 0.0472F * f_DefaultSizeConst
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = False
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB

            ' An angle in degrees, so it is not scaled.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle = 12.0F
            ' A segment count, not a length, so it is not scaled.
            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments = 18

            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth = 0.006F * f_DefaultSizeConst

            STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode = False
        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_SPP_ONLY Then
            STYLE_ATLAS_SPP_Coupon_Length = 7.0F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_Coupon_Width = 0.0F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_Coupon_AutoWidth = True

            STYLE_ATLAS_SPP_FirstStructureOffset = New PointF(0.5970079F * f_DefaultSizeConst, 0.3F * f_DefaultSizeConst)
            ' These values convert to round MM numbers: 0.2559055 → 6.5, 3.937008 → 100, 1.1811024
            ' → 30, 4.3307085 → 110, 1.5748031 → 40, 0.114173226 → 2.9.
            STYLE_ATLAS_SPP_Reference_To_Test_Spacing = 0.2559055F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_SE_TestTraceLength = 3.937008F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_SE_Reference_TraceLength = 1.1811024F * f_DefaultSizeConst

            STYLE_ATLAS_SPP_DIFF_TestTraceLength = 4.3307085F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_DIFF_Reference_TraceLength = 1.5748031F * f_DefaultSizeConst

            STYLE_ATLAS_SPP_SpaceBetweenStructures = 0.114173226F * f_DefaultSizeConst

            STYLE_ATLAS_SPP_ImpedanceTextSize = 0.049212597F * f_DefaultSizeConst
            ' This stroke is 0.028 in MM units, much thinner than the 0.004 in (0.1016 mm) stroke
            ' used by the other styles.
            STYLE_ATLAS_SPP_ImpedanceTextStrokeSize = 0.0011023622F * f_DefaultSizeConst
            STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            STYLE_ATLAS_SPP_Mode_Inline = False
            STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF


        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_DELTA_L3_ONLY Then
            STYLE_ATLAS_DELTA_L3_Coupon_Length = 10.7F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_Coupon_Width = 0.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth = True

            STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size = 0.011F * f_DefaultSizeConst

            STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New PointF(0.2F * f_DefaultSizeConst, 0.2F * f_DefaultSizeConst)
            STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures = 0.0F * f_DefaultSizeConst

            ' The numbers in these names are inch lengths. In other units the values convert while
            ' the names stay, so the 2Inch length is 50.8 in MM units.
            STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch = 2.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch = 5.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch = 10.0F * f_DefaultSizeConst

            STYLE_ATLAS_DELTA_L3_ImpedanceTextSize = 0.0472F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            ' Angles in degrees and segment counts are independent of units, so none of these six
            ' values is scaled.
            STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long = 8.0F
            STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long = 24
            STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium = 8.0F
            STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium = 24
            STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short = 8.0F
            STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short = 24

            STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF
            ' A plain integer setting, not scaled.
            STYLE_ATLAS_DELTA_L3__2OR3_Line = 2
        End If

        If ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.ALL OrElse ePropertiesToSet = MConstants_MISC.eCOUPON_PROPERTIES.STYLE_DELTA_L4_ONLY Then
            STYLE_ATLAS_DELTA_L4_Coupon_Length = 10.7F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_Coupon_Width = 0.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth = True


            STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New PointF(0.2F * f_DefaultSizeConst, 0.2F * f_DefaultSizeConst)
            STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures = 0.0F * f_DefaultSizeConst

            ' The same 2, 5 and 10 in lengths as the L3 group, named Short, Medium and Long.
            STYLE_ATLAS_DELTA_L4_TestTraceLength_Short = 2.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium = 5.0F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_TestTraceLength_Long = 10.0F * f_DefaultSizeConst

            STYLE_ATLAS_DELTA_L4_ImpedanceTextSize = 0.0472F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize = 0.004F * f_DefaultSizeConst
            STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing = 0.0F * f_DefaultSizeConst

            STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF

            ' A plain integer setting, not scaled.
            STYLE_ATLAS_DELTA_L4__2OR3_Line = 2
        End If


    End Sub

    ''' <summary>
    ''' Restores only the coupon length. The 6.0 in matches the default set by
    ''' SetDefaultCouponProperties.
    ''' </summary>
    Public Sub SetDefault_GGB_SET2DIL_REV3_CouponLength_Non_InLineMode()


        Dim f_DefaultSizeConst As Single

        ' This method gets its factor from GetCurrentUnitsConversionFactor rather than from the
        ' Select Case table used in the other two methods.
        f_DefaultSizeConst = GetCurrentUnitsConversionFactor()

        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = 6.0F * f_DefaultSizeConst
    End Sub

    ''' <summary>
    ''' Restores the first structure offset only. The pair matches the default set by
    ''' SetDefaultCouponProperties.
    ''' </summary>
    Public Sub SetDefault_GGB_SET2DIL_REV3_FirstStructureOffset_InLineMode()
        Dim f_DefaultSizeConst As Single
        Dim f_Val_X As Single
        Dim f_Val_Y As Single

        f_DefaultSizeConst = GetCurrentUnitsConversionFactor()


        'For the in-line mode, set the defaults to keep the structure x-offset within the via window
        f_Val_X = 0.590551F * f_DefaultSizeConst
        ' 0.147638 in becomes 3.75 in MM units.
        f_Val_Y = 0.147638F * f_DefaultSizeConst

        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New PointF(f_Val_X, f_Val_Y)
    End Sub

    ''' <summary>
    ''' Sets the suffixes and names used when exporting Gerber files, plus the extra artwork sizes
    ''' scaled to the current unit.
    ''' </summary>
    Public Sub SetDefaultGerberExportProperties()
        '------------------------------------------------------------------------------
        ' Purpose: Set up the default properties of the Gerber Export Properties
        '------------------------------------------------------------------------------
        Dim f_DefaultSizeConst As Single

        ' This is the same unit table as in SetDefaultCouponProperties. Keep the two tables
        ' matching, or the two methods will scale lengths differently. An unmatched unit leaves
        ' the factor at 0.
        Select Case Units
            Case CUnits.eUNITS.INCH : f_DefaultSizeConst = 1.0F
            Case CUnits.eUNITS.MICRONS : f_DefaultSizeConst = 25.4F * 1000.0F
            Case CUnits.eUNITS.MM : f_DefaultSizeConst = 25.4F
            Case CUnits.eUNITS.MILS : f_DefaultSizeConst = 1000.0F
            Case CUnits.eUNITS.PIXEL : f_DefaultSizeConst = 1.0F
        End Select

        ' The A group builds names from suffixes. The B group below uses fixed file names.
        GerberExport_A_Layer_Suffix = "_L_"

        ' The following are appended to the front panel names
        GerberExport_A_SoldermaskUpper_Suffix = "_SMT"
        ' The upper and lower suffixes differ only in their last letter, T or B, and the same
        ' holds for the coverlay and ident pairs.
        GerberExport_A_SoldermaskLower_Suffix = "_SMB"
        GerberExport_A_CoverlayUpper_Suffix = "_CLT"
        GerberExport_A_CoverlayLower_Suffix = "_CLB"

        ' The following are appended to the front panel names with a preceeding "_"
        GerberExport_A_Drills_Suffix = "_DRL"
        GerberExport_A_CouponOutline_Suffix = "_OL"
        GerberExport_A_IdentUpper_Suffix = "_IDT"
        GerberExport_A_IdentLower_Suffix = "_IDB"

        ' The file extension to use for all Gerber file exports
        GerberExport_A_FileExtension = ".GER"


        ' The following are STICKY filenames
        GerberExport_B_TopLayer_Filename = "TOP"
        ' The bottom copper layer default name is "SOLDER", not "BOTTOM".
        GerberExport_B_BottomLayer_Filename = "SOLDER"
        ' Inner layer names end in an underscore, unlike the top and bottom names.
        GerberExport_B_InnerPlaneLayer_Filename = "GND_"
        GerberExport_B_InnerSignalLayer_Filename = "SIG_"

        GerberExport_B_SoldermaskUpper_Filename = "SM_TOP"
        GerberExport_B_SoldermaskLower_Filename = "SM_BOTTOM"
        GerberExport_B_CoverlayUpper_Filename = "CL_TOP"
        GerberExport_B_CoverlayLower_Filename = "CL_BOTTOM"

        GerberExport_B_CouponOutline_Filename = "OUTLINE"
        GerberExport_B_IdentUpper_Filename = "IDENT_TOP"
        GerberExport_B_IdentLower_Filename = "IDENT_BOTTOM"
        ' Drills is a special case, if you have multiple drills applied to multiple layers
        GerberExport_B_Drills_Filename = "DRILLS"

        ' Common to all filenames, the following filename extension can be set to true to use the same 3 character
        ' file extension for all files, applied AFTER the fileextension
        GerberExport_B_UseFileExension = True
        ' Stored without a leading dot, unlike the A group extension ".GER".
        GerberExport_B_FileExtension = "GER"

        ' Set the output extra artwork properties
        CouponOutlineThickness = 0.001F * f_DefaultSizeConst

        ' Zero oversize in every unit, so soldermask pads keep their copper pad size.
        Soldermask_Pad_Oversize = 0.0F * f_DefaultSizeConst
    End Sub


End Class
