Option Explicit On
Option Strict On

Imports System.Drawing
Imports System.Reflection
Imports System.Resources

Imports StackLayerData
Imports ControlledImpedanceStructures
Imports Metrics


Partial Public Class CCouponEngine

#Region "Private Variables"

    ''' <summary>
    ''' These references are not ReadOnly, so the stackup and structure objects can be swapped after
    ''' construction, unlike the style engines and primitive lists.
    ''' </summary>
    Private _stackupRef As CStackup
    Private _impStructuresRef As CStructuresMain

    'styles related stuff
    ''' <summary>
    ''' This plain Integer has no bounds of its own. Keeping it within the layer count is up to the
    ''' code that assigns it.
    ''' </summary>
    Private _intCurrentLayerOnView As Integer

    'counters
    Private _intTotalNumberOfSignalPads As Integer

    'associated primitice lists
    ' nice to have these at the point of use for relavive referenceing

    'layout crontrol parameters that need a boost every time something is added!
    'THIS IS WHY SBS ARE IN ENGINE AND NOT MAIN APP.
    'THINK TOO!
    Private _sngStyle2_3_MaxVerticalDistanceUsed As Single
    Private _sngStyle3M_MaxVerticalDistanceUsed As Single
    Private _sngStyle4_MaxVerticalDistanceUsed As Single

    'coupon out;ine, common to all
    Private _sngCouponOutlineThickness As Single

    'warning messages, not to self.
    'information messages for the user that might only be shown once per session

    'Currently impemented for Style2 and also used to adjust ground anti_pad sizes in all other styles
    Private _GerberExport_Global_PlaneLayerPolarityList() As MConstants_MISC.PlaneLayerPolarity

    Private _blnLossCouponsEnabled As Boolean   'Flag to skip some things if disabled.
    Private _blnIngunCouponEnabled As Boolean   'Flag to skip some things if disabled.

    Private _sngStyle1_StructuresRight_Extent As Single
    Private _sngStyle1M_StructuresRight_Extent As Single

    'Private variables to flag if a re-draw might be required

    ''' <summary>
    ''' The style in use is kept separately from the per-style settings below. Settings for styles
    ''' not currently in use stay stored and are not reset here.
    ''' </summary>
    Private _eCouponStyleUsed As MConstants_MISC.eCOUPONSTYLE

    ' represents PCB size user defined property, let it serve as source of have truth for overall size parameters
    Private _szeCouponSize As SizeF

    ''' <summary>
    ''' The legacy size fields sit alongside the per-style fields. The *_Legacy properties read and
    ''' write only these fields, never the style-specific ones.
    ''' </summary>
    Private _sngLEGACY_Coupon_Length As Single
    Private _sngLEGACY_Coupon_Width As Single
    ''' <summary>
    ''' Held as a Boolean; Coupon_AutoWidthLegacy converts it to and from Single.
    ''' </summary>
    Private _blnLEGACY_Coupon_AutoWidth As Boolean

    Private _sngLEGACY_Signal_Pad_Size As Single
    Private _sngLEGACY_Ground_Pad_Size As Single
    Private _sngLEGACY_Anti_Pad_Addition_Size As Single        'applies to all signal layers
    Private _sngLEGACY_Via_Hole_Size As Single

    ''' <summary>
    ''' This String may hold Nothing or be empty, since nothing here assigns a default.
    ''' </summary>
    Private _strUserCouponText As String
    Private _sngUserCouponTextSize As Single
    Private _sngUserCouponTextStrokeSize As Single
    Private _sngUserCouponTextAdditionalCharacterSpacing As Single


    Private _blnDisplayImpedanceTolerance As Boolean
    Private _blnAllText_On_UpperSurfaceLayer_On As Boolean
    Private _blnAllText_On_LowerSurfaceLayer_On As Boolean
    Private _eText_RenderMode As MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE
    'ground related parameters
    Private _blnCopperThievingOn As Boolean
    Private _blnCopperThieving_Apply_All_Layers As Boolean
    Private _blnCopperThieving_Alternating_Pattern As Boolean
    Private _blnCopperThieving_Display_Exclusion_Overlay As Boolean
    Private _sngCopperThieving_Exclusion_Overlay_Opacity As Single 'Catch all property for setting thieving excusion overlay opacity to maintain depricated user control properites
    ''' <summary>
    ''' Stored as a plain Integer rather than an enum, so the compiler does not limit it to the
    ''' listed modes and any integer can be assigned.
    ''' </summary>
    Private _intCopperThieving_Exclusion_Overlay_DrawMode As Integer    'New Draw mode property UseMaskUsingOpacity = 0, BlankGroundPlanes = 1, UseTransparency = 2
    Private _eCopperThievingPadShape As MConstants_MISC.eSHAPE
    Private _sngCopperThievingPadSize As Single
    Private _sngCopperThievingSpacing As Single
    Private _sngCopperThievingMinClearance As Single
    Private _sngPowerPlane_Edge_Cutback As Single

    'style1 related parameters
    Private _sngStyle1_Coupon_Length As Single
    Private _sngStyle1_Coupon_Width As Single
    Private _blnStyle1_CouponAutoWidth As Boolean
    Private _sngStyle1_Signal_Pad_Size As Single
    Private _sngStyle1_Ground_Pad_Size As Single
    Private _sngStyle1_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle1_Via_Hole_Size As Single
    Private _pntStyle1_FirstStructureOffset As PointF   'This x offset is calculated i.e. S1_PntFirstStructureOffset.X = (sngStyle1_Signal_Pad_Size / 2) + sngStyle1_Ground_Pad_Size + interPadPairSpacing
    Private _sngStyle1_SpaceBetweenStructures As Single ' - Could include growth factor for other structure types i.e. Ground Plane needs no via?  Not really important at this stage though!
    Private _sngStyle1_TraceLength As Single

    'applicable to style_01 Co-Planar and style_01M Co-Planar Waveguides
    Private _sngStyle1_CoplanarGroundPadSize As Single
    Private _sngStyle1_CoplanarGroundHoleSize As Single
    Private _sngStyle1_CoplanarWaveguideWidth As Single 'applicable to Co-Planar Waveguide structures, also used by SMA_01 Style

    ' ImpedanceText Related Stuff
    Private _sngStyle1_ImpedanceTextSize As Single
    Private _sngStyle1_ImpedanceTextStrokeSize As Single
    Private _sngStyle1_ImpedanceTextAdditionalCharSpacing As Single
    Private _pntStyle1_ImpedanceTextOffset As PointF     'ZERO(S) for Upper and Lower Surfaces - Calculated, default is Style1_Coupon_Length
    Private _blnStyle1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly As Boolean

    'Style1_mirror related parameters
    Private _sngStyle1M_Coupon_Length As Single
    Private _sngStyle1M_Signal_Pad_Size As Single
    Private _sngStyle1M_Ground_Pad_Size As Single
    Private _sngStyle1M_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle1M_Via_Hole_Size As Single
    Private _pntStyle1M_FirstStructureOffset As PointF   'This x offset is calculated i.e. S1_PntFirstStructureOffset.X = (sngStyle1_Signal_Pad_Size / 2) + sngStyle1_Ground_Pad_Size + interPadPairSpacing
    Private _sngStyle1M_SpaceBetweenCoupons As Single ' - Could include growth factor for other structure types i.e. Ground Plane needs no via?  Not really important at this stage though!
    Private _sngStyle1M_TraceLength As Single

    'applicable to style_01 Co-Planar and style_01M Co-Planar Waveguides
    Private _sngStyle1M_CoplanarGroundPadSize As Single
    Private _sngStyle1M_CoplanarGroundHoleSize As Single
    Private _sngStyle1M_CoplanarWaveguideWidth As Single 'applicable to Co-Planar Waveguide structures, also used by SMA_01 Style

    ' ImpedanceText Related Stuff
    Private _sngStyle1M_ImpedanceTextSize As Single
    Private _sngStyle1M_ImpedanceTextStrokeSize As Single
    Private _sngStyle1M_ImpedanceTextAdditionalCharSpacing As Single
    Private _pntStyle1M_ImpedanceTextOffset As PointF     'ZERO(S) for Upper and Lower Surfaces - Calculated, default is Style1_Coupon_Length
    Private _blnStyle1M_ShowImpedanceTextOnInnerLayers As Boolean
    Private _blnStyle1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly As Boolean

    'style2_3 related parameters
    Private _sngStyle2_3_Coupon_Length As Single
    Private _sngStyle2_3_Coupon_Width As Single
    Private _blnStyle2_3_CouponAutoWidth As Boolean
    Private _sngStyle2_3_Signal_Pad_Size As Single
    Private _sngStyle2_3_Ground_Pad_Size As Single
    Private _sngStyle2_3_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle2_3_Via_Hole_Size As Single
    ''' <summary>
    ''' Typed as Object rather than Single. With Option Strict On, every arithmetic use needs an
    ''' explicit conversion, and a value of the wrong type only fails when that conversion runs.
    ''' </summary>
    Private _sngStyle2_3_PadToEdgeOffset As Object
    Private _sngStyle2_3_ImpedanceTextSize As Single
    Private _sngStyle2_3_ImpedanceTextStrokeSize As Single
    Private _sngStyle2_3_ImpedanceTextAdditionalCharSpacing As Single
    Private _blnStyle2_3_ShowImpedanceTextOnInnerLayers As Boolean
    Private _blnStyle2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly As Boolean

    Private _sngStyle2_3_SpaceBetweenStructures As Single ' - Could include growth factor for other structure types i.e. Ground Plane needs no via?  Not really important at this stage though!
    Private _sngStyle2_3_AdditionalStructureYOffset As Single
    Private _sngStyle2_3_AngledTraceDistance As Single
    Private _blnStyle2_3_StructurePlacementPattern As Boolean ' This property is in the wrong place. It belongs with the defaults although it might be used as a runtime flag
    Private _blnStyle2_3_IgnoreMinimumLimits As Boolean     'Don't try to fit in that box that is too small

    'dim the style 4 vars
    Private _sngStyle4_Coupon_Length As Single
    Private _sngStyle4_Coupon_Width As Single
    Private _blnStyle4_CouponAutoWidth As Boolean
    Private _sngStyle4_Signal_Pad_Size As Single
    Private _sngStyle4_Ground_Pad_Size As Single
    Private _sngStyle4_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle4_Via_Hole_Size As Single
    Private _sngStyle4_LaunchPadOffset_X_FromEdge As Single
    Private _sngStyle4_LaunchPadOffset_Y_FromCenter As Single
    Private _sngStyle4_ImpedanceTextSize As Single
    Private _sngStyle4_ImpedanceTextStrokeSize As Single
    Private _sngStyle4_ImpedanceTextAdditionalCharSpacing As Single
    Private _sngStyle4_SpaceBetweenStructures As Single
    Private _blnStyle4_LaunchPadsBothEnds As Boolean    ' By default only pads on the left hand side are shown!
    Private _blnStyle4_Use_Guard_Rails As Boolean
    Private _sngStyle4_Guard_Rail_Separation As Single

    ' style_SMA_01 related parameters
    Private _sngStyle_SMA1_Coupon_Length As Single
    Private _sngStyle_SMA1_Coupon_Width As Single
    Private _blnStyle_SMA1_CouponAutoWidth As Boolean
    Private _sngStyle_SMA1_Signal_Pad_Size As Single
    Private _sngStyle_SMA1_Ground_Pad_Size As Single 'Used for N shapes but its value is denied
    Private _sngStyle_SMA1_Anti_Pad_Additional_Size As Single   'applies to all signal layers
    Private _sngStyle_SMA1_Via_Hole_Size As Single    'applies to all signal layers - this REALLY ought to follow SMA0805 footprint

    Private _sngStyle_SMA1_AdditionalStructureYOffset As Single

    Private _sngStyle_SMA1_AngledTraceDistance As Single

    ''' <summary>
    ''' Typed as Object for the same reason as the Style2_3 pad-to-edge offset. Reads need an
    ''' explicit conversion under Option Strict On.
    ''' </summary>
    Private _sngStyle_SMA1_PadToEdgeOffset As Object

    Private _sngStyle_SMA1_ImpedanceTextSize As Single
    Private _sngStyle_SMA1_ImpedanceTextStrokeSize As Single
    Private _sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing As Single
    Private _sngStyle_SMA1_SpaceBetweenStructures As Single
    Private _blnStyle_SMA1_Intermediate_Signal_Pads As Boolean

    ' style SMA_02 related parameters
    Private _sngStyle_SMA2_Coupon_Length As Single
    Private _sngStyle_SMA2_Coupon_Width As Single
    Private _blnStyle_SMA2_CouponAutoWidth As Boolean

    'Restore from depricated
    Private _sngStyle_SMA2_Signal_Pad_Size As Single
    Private _sngStyle_SMA2_Ground_Pad_Size As Single
    Private _sngStyle_SMA2_Anti_Pad_Additional_Size As Single   'applies to all signal layers
    Private _sngStyle_SMA2_Via_Hole_Size As Single    'applies to all signal layers - this REALLY ought to follow SMA0805 footprint

    ' ImpedanceText Related Stuff
    Private _sngStyle_SMA2_ImpedanceTextSize As Single
    Private _sngStyle_SMA2_ImpedanceTextStrokeSize As Single
    Private _sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing As Single
    Private _pntStyle_SMA2_ImpedanceTextOffset As PointF     'ZERO(S) for Upper and Lower Surfaces - Calculated, default is Style1_Coupon_Length

    ' Assigned from form input, 50 Ohm microstrip width, trace length, margins between multiple structures and offset to the left edge 
    Private _sngStyle_SMA2_TraceLength As Single
    Private _blnStyle_SMA2_Intermediate_Signal_Pads As Boolean
    Private _sngStyle_SMA2_SpaceBetweenStructures As Single
    Private _pntStyle_SMA2_FirstStructureOffset As PointF               ' Term may be PackageOffset

    ' RIE structure 1 related parameters
    Private _sngStyle_RIE_Coupon_Length As Single
    Private _sngStyle_RIE_Coupon_Width As Single
    Private _blnStyle_RIE_CouponAutoWidth As Boolean
    Private _sngStyle_RIE_Signal_Pad_Size As Single
    Private _sngStyle_RIE_Ground_Pad_Size As Single
    Private _sngStyle_RIE_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle_RIE_Via_Hole_Size As Single
    Private _sngStyle_RIE_SpaceBetweenStructures As Single ' - Could include growth factor for other structure types i.e. Ground Plane needs no via?  Not really important at this stage though!
    Private _pntStyle_RIE_FirstStructureOffset As PointF   'This x offset is calculated i.e. S1_PntFirstStructureOffset.X = (sngStyle1_Signal_Pad_Size / 2) + sngStyle1_Ground_Pad_Size + interPadPairSpacing
    Private _sngStyle_RIE_TestTraceLength As Single
    Private _sngStyle_RIE_ReferenceTraceLength As Single
    Private _sngStyle_RIE_TraceAngle_Degrees As Single
    Private _blnStyle_RIE_ZigZag_Routing_On As Boolean
    Private _sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length As Single

    ' Ingun Send and Receive RIE structures
    Private _sngStyle_INGUN_Coupon_Length As Single
    Private _sngStyle_INGUN_Coupon_Width As Single
    Private _sngStyle_INGUN_Signal_Pad_Size As Single
    Private _sngStyle_INGUN_Ground_Pad_Size As Single 'if zero then don't display
    Private _sngStyle_INGUN_Anti_Pad_Additional_Size As Single        'applies to all signal layers
    Private _sngStyle_INGUN_Via_Hole_Size As Single
    Private _sngStyle_INGUN_SpaceBetweenPads As Single
    Private _pntStyle_INGUN_FirstStructureOffset As PointF   'This x offset is calculated i.e. S1_PntFirstStructureOffset.X = (sngStyle1_Signal_Pad_Size / 2) + sngStyle1_Ground_Pad_Size + interPadPairSpacing
    Private _sngStyle_INGUN_TestTraceLength As Single
    Private _sngStyle_INGUN_ImpedanceTextSize As Single
    Private _sngStyle_INGUN_ImpedanceTextStrokeSize As Single
    Private _sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing As Single
    Private _blnStyle_INGUN_ImpedanceText_ShowImpedance As Boolean
    Private _blnStyle_INGUN_ImpedanceText_ShowTolerance As Boolean
    Private _eStyle_INGUN_Insertion_Sequence_Indicators As MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS
    'dim the style atlas_ggb_set2dil_rev3(inline) vars
    'Broadband RF Loss Coupon
    'Version FINAL REV2
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Width As Single
    Private _blnStyle_ATLAS_GGB_SET2DIL_REV2_CouponAutoWidth As Boolean
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_Anti_Pad_Addition_Size As Single
    Private _pntStyle_ATLAS_GGB_SET2DIL_REV2_FirstStructureOffset As PointF
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_Reference_To_Test_Pads_Spacing As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_SpaceBetweenStructures As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Trace_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Angled_Trace_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Trace_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Angled_Trace_Stem_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextSize As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextStrokeSize As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextAdditionalCharSpacing As Single
    Private _blnStyle_ATLAS_GGB_SET2DIL_REV2_Mode_Inline As Boolean
    'version SET2DIL_SET2SEIL_1 this combines reference loss via stubs module and lossy signal module
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width As Single
    Private _blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth As Boolean
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size As Single
    Private _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset As PointF
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing As Single
    Private _blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline As Boolean
    Private _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode As MConstants_MISC.eLOSS_VIA_STUB_MODE
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle As Single
    Private _intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments As Single
    Private _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth As Single
    Private _blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode As Boolean
    'end broadband RF loss coupon

    ' Stripline Phase Pair Coupon
    ' REV1
    Private _sngStyle_ATLAS_SPP_Coupon_Length As Single
    Private _sngStyle_ATLAS_SPP_Coupon_Width As Single
    Private _blnStyle_ATLAS_SPP_CouponAutoWidth As Boolean
    Private _pntStyle_ATLAS_SPP_FirstStructureOffset As PointF
    Private _sngStyle_ATLAS_SPP_Reference_To_Test_Spacing As Single
    Private _sngStyle_ATLAS_SPP_SpaceBetweenStructures As Single
    Private _sngStyle_ATLAS_SPP_SE_TestTraceLength As Single
    Private _sngStyle_ATLAS_SPP_SE_Reference_TraceLength As Single

    Private _sngStyle_ATLAS_SPP_DIFF_TestTraceLength As Single
    Private _sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength As Single
    Private _sngStyle_ATLAS_SPP_ImpedanceTextSize As Single
    Private _sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize As Single
    Private _sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing As Single
    Private _blnStyle_ATLAS_SPP_Mode_Inline As Boolean
    Private _eStyle_ATLAS_SPP_ViaStubMode As MConstants_MISC.eLOSS_VIA_STUB_MODE

    ' Atlas_Delta_L_test_coupon Version 3, 2, 1, 0
    Private _sngStyle_ATLAS_DELTA_L3_Coupon_Length As Single
    Private _sngStyle_ATLAS_DELTA_L3_Coupon_Width As Single
    Private _blnStyle_ATLAS_DELTA_L3_CouponAutoWidth As Boolean
    Private _sngStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size As Single
    Private _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset As PointF
    Private _sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures As Single
    Private _sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch As Single
    Private _sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch As Single
    Private _sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch As Single
    Private _intStyle_ATLAS_DELTA_L3__2OR3_LINE As Integer  ' - PLACEHOLDER VARIABLE, UNUSED. 2 = 2 Inch, REFERENCE (Loss via structures are not used so no distinction is required)
    Private _sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize As Single
    Private _sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize As Single
    Private _sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing As Single
    Private _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long As Single
    Private _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long As Integer
    Private _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium As Single
    Private _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium As Integer
    Private _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short As Single
    Private _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short As Integer
    Private _eStyle_ATLAS_DELTA_L3_ViaStubMode As MConstants_MISC.eLOSS_VIA_STUB_MODE

    ' Atlas_Delta_L_test_coupon Version 5 (previously 4)
    Private _sngStyle_ATLAS_DELTA_L4_Coupon_Length As Single
    Private _sngStyle_ATLAS_DELTA_L4_Coupon_Width As Single
    Private _blnStyle_ATLAS_DELTA_L4_CouponAutoWidth As Boolean
    Private _sngStyle_ATLAS_DELTA_L4_Anti_Pad_Additional_Size As Single
    Private _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset As PointF
    Private _sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures As Single
    Private _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short As Single
    Private _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium As Single
    Private _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long As Single
    Private _intStyle_ATLAS_DELTA_L4__2OR3_LINE As Integer  ' - PLACEHOLDER VARIABLE, UNUSED. 2 = 2 Inch, REFERENCE (Loss via structures are not used so no distinction is required)
    Private _sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize As Single
    Private _sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize As Single
    Private _sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing As Single
    Private _eStyle_ATLAS_DELTA_L4_ViaStubMode As MConstants_MISC.eLOSS_VIA_STUB_MODE

    ''' <summary>
    ''' Colours are stored as System.Drawing.Color values, alpha included.
    ''' </summary>
    Private _clrDrawSurfaceBackground As Color
    Private _clrCouponCopper As Color           ' Coupon Copper is for signals and in some cases 3M_Styles 1_and_2M inner and outer layers ground
    Private _clrCouponCopper_Ground1 As Color
    Private _clrCouponCopper_Ground2 As Color
    Private _clrCouponCopper_Ground3 As Color
    Private _clrCouponCopper_Thieving As Color
    Private _clrCouponIdent As Color
    Private _clrCouponStructureHightlight As Color
    Private _clrCouponHole As Color
    Private _clrAntiPad_AntiTrace As Color
    Private _clrCouponOutline As Color
    Private _clrRulerLine As Color
    Private _clrDataBoxBackground As Color
    Private _clrRulerPoint1 As Color
    Private _clrRulerPoint2 As Color
    Private _clrPositionCoordinateText As Color
    ''' <summary>
    ''' The opacity percentages are plain Integers with no clamping in this part of the class.
    ''' </summary>
    Private _intDataBoxOpacityPercent As Integer
    Private _intRulerViewOpacityPercent As Integer

    ' Gerber Export Related Stuff
    Private _strGerberExport_A_Layer_Suffix As String
    Private _strGerberExport_A_SoldermaskUpper_Suffix As String
    Private _strGerberExport_A_SoldermaskLower_Suffix As String
    Private _strGerberExport_A_CoverlayUpper_Suffix As String
    Private _strGerberExport_A_CoverlayLower_Suffix As String
    Private _strGerberExport_A_Drills_Suffix As String
    Private _strGerberExport_A_CouponOutline_Suffix As String
    Private _strGerberExport_A_FileExtension As String
    Private _strGerberExport_A_IdentUpper_Suffix As String
    Private _strGerberExport_A_IdentLower_Suffix As String
    Private _strGerberExport_B_TopLayer_Filename As String
    Private _strGerberExport_B_BottomLayer_Filename As String
    Private _strGerberExport_B_InnerPlaneLayer_Filename As String
    Private _strGerberExport_B_InnerSignalLayer_Filename As String
    Private _strGerberExport_B_SoldermaskUpper_Filename As String
    Private _strGerberExport_B_SoldermaskLower_Filename As String
    Private _strGerberExport_B_CoverlayUpper_Filename As String
    Private _strGerberExport_B_CoverlayLower_Filename As String
    Private _strGerberExport_B_IdentLower_Filename As String
    Private _strGerberExport_B_IdentUpper_Filename As String
    Private _strGerberExport_B_CouponOutline_Filename As String
    Private _strGerberExport_B_Drills_Filename As String
    Private _blnGerberExport_B_UseFileExension As Boolean   ' Otherwise it's assumed there are no full stops in file names
    Private _strGerberExport_B_FileExtension As String
    Private _sngGerberExport_Global_Soldermask_Pad_Oversize As Single  ' Pad Diameter + sngGerberExport_Global_Soldermask_Pad_Oversize (from form value)

#End Region

#Region "Properties"

    ''' <summary>
    ''' The getter returns the stored list itself, not a copy, and the setter keeps the caller's
    ''' reference. Later edits by either side are therefore seen by both. Nothing is accepted and
    ''' stored as is, and replacing the list does not raise the redraw flag.
    ''' </summary>
    Public Property Style2_3_GroupedStructureTypesList As List(Of Integer)
        Get
            Return _groupedStructureTypesList
        End Get
        Set(value As List(Of Integer))
            _groupedStructureTypesList = value
        End Set
    End Property

    ''' <summary>
    ''' Unlike the setters further down, this one never raises the redraw flag. Changing it alone
    ''' does not mark the layout as changed.
    ''' </summary>
    Public Property LossCouponsEnabled As Boolean
        Get
            Return _blnLossCouponsEnabled
        End Get
        Set(value As Boolean)
            _blnLossCouponsEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' Like LossCouponsEnabled, this setter stores the value without raising the redraw flag.
    ''' </summary>
    Public Property IngunCouponEnabled As Boolean
        Get
            Return _blnIngunCouponEnabled
        End Get
        Set(value As Boolean)
            _blnIngunCouponEnabled = value
        End Set
    End Property

    ''' <summary>
    ''' This is read-only from outside, so the draw mode can only be changed from inside the class.
    ''' </summary>
    Public ReadOnly Property PlaneDrawMode As MConstants_MISC.ePLANE_DRAW_MODE
        Get
            Return _ePlaneDrawMode
        End Get
    End Property

    ''' <summary>
    ''' This setter stores the value without raising the redraw flag.
    ''' </summary>
    Public Property TransparancyDrawMode As Boolean
        Get
            Return _blnTransparancyDrawMode
        End Get
        Set(value As Boolean)
            _blnTransparancyDrawMode = value
        End Set
    End Property

    ''' <summary>
    ''' Every style engine field is ReadOnly, so it can only be assigned in a declaration or
    ''' constructor. Each of these properties therefore returns the same instance for the life of
    ''' this engine, and callers share that instance with it.
    ''' </summary>
    Public ReadOnly Property StyleEngine_01 As CStyleEngine_Style_01
        Get
            Return _styleEngine_01
        End Get
    End Property

    Public ReadOnly Property StyleEngine_01M As CStyleEngine_Style_01M
        Get
            Return _styleEngine_01M
        End Get
    End Property

    Public ReadOnly Property StyleEngine_02_03 As CStyleEngine_Style_02_03
        Get
            Return _styleEngine_02_03
        End Get
    End Property

    Public ReadOnly Property StyleEngine_04 As CStyleEngine_Style_04
        Get
            Return _styleEngine_04
        End Get
    End Property

    Public ReadOnly Property StyleEngine_SMA_01 As CStyleEngine_Style_SMA_01
        Get
            Return _styleEngine_SMA_01
        End Get
    End Property

    Public ReadOnly Property StyleEngine_SMA_02 As CStyleEngine_Style_SMA_02
        Get
            Return _styleEngine_SMA_02
        End Get
    End Property

    Public ReadOnly Property StyleEngine_Ingun As CStyleEngine_Style_Ingun
        Get
            Return _styleEngine_Ingun
        End Get
    End Property

    Public ReadOnly Property StyleEngine_RIE As CStyleEngine_Style_RIE
        Get
            Return _styleEngine_RIE
        End Get
    End Property

    Public ReadOnly Property StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 As CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
        Get
            Return _StyleEngine_ATLAS_GGB_SET2DIL_REV3
        End Get
    End Property

    Public ReadOnly Property StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE As CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE
        Get
            Return _StyleEngine_ATLAS_GGB_SET2DIL_REV3_INLINE
        End Get
    End Property

    Public ReadOnly Property StyleEngine_ATLAS_SPP As CStyleEngine_Style_ATLAS_SPP
        Get
            Return _StyleEngine_ATLAS_SPP
        End Get
    End Property

    Public ReadOnly Property StyleEngine_ATLAS_DELTA_L3 As CStyleEngine_Style_ATLAS_DELTA_L_3
        Get
            Return _StyleEngine_ATLAS_DELTA_L3
        End Get
    End Property

    Public ReadOnly Property StyleEngine_ATLAS_DELTA_L4_FINAL As CStyleEngine_Style_ATLAS_DELTA_L4_FINAL
        Get
            Return _StyleEngine_ATLAS_DELTA_L4_FINAL
        End Get
    End Property

    Public Property Text_RenderMode As MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE
        Get
            Return _eText_RenderMode
        End Get
        Set(value As MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE)
            ' Redraw rule shared by every setter below. The flag is raised only when the new value
            ' differs from the stored one, so assigning the current value again leaves the flag
            ' exactly as it was. Setters only ever set the flag to True; nothing in these
            ' properties clears it.
            If _eText_RenderMode <> value Then
                _eText_RenderMode = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property DisplayImpedanceTolerance As Boolean
        Get
            Return _blnDisplayImpedanceTolerance
        End Get
        Set(value As Boolean)
            If _blnDisplayImpedanceTolerance <> value Then
                _blnDisplayImpedanceTolerance = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property AllText_On_UpperSurfaceLayer_On As Boolean
        Get
            Return _blnAllText_On_UpperSurfaceLayer_On
        End Get
        Set(value As Boolean)
            If _blnAllText_On_UpperSurfaceLayer_On <> value Then
                _blnAllText_On_UpperSurfaceLayer_On = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property AllText_On_LowerSurfaceLayer_On As Boolean
        Get
            Return _blnAllText_On_LowerSurfaceLayer_On
        End Get
        Set(value As Boolean)
            If _blnAllText_On_LowerSurfaceLayer_On <> value Then
                _blnAllText_On_LowerSurfaceLayer_On = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Coupon_Width_Legacy As Single
        Get
            Return _sngLEGACY_Coupon_Width
        End Get
        Set(value As Single)
            ' Singles are compared exactly, with no tolerance and no range check. Zero, negative
            ' and very large values are stored as given. Assigning NaN always raises the redraw
            ' flag, because NaN never equals itself.
            If _sngLEGACY_Coupon_Width <> value Then
                _sngLEGACY_Coupon_Width = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Coupon_Length_Legacy As Single
        Get
            Return _sngLEGACY_Coupon_Length
        End Get
        Set(value As Single)
            If _sngLEGACY_Coupon_Length <> value Then
                _sngLEGACY_Coupon_Length = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The flag is held as a Boolean but handed out as a Single. Reading converts it the usual
    ''' Visual Basic way: True becomes -1 and False becomes 0.
    ''' </summary>
    Public Property Coupon_AutoWidthLegacy As Single
        Get
            Return CSng(_blnLEGACY_Coupon_AutoWidth)
        End Get
        Set(value As Single)
            ' The comparison is made on the Single form, so only -1 and 0 can ever match the
            ' stored state, and any other number counts as a change. CBool then stores True for
            ' every non-zero value. For example, 1, -1 and 0.5 all end up as True and read back as
            ' -1, while only 0 gives False.
            If CSng(_blnLEGACY_Coupon_AutoWidth) <> value Then
                _blnLEGACY_Coupon_AutoWidth = CBool(value)
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Signal_Pad_Size_Legacy As Single
        Get
            Return _sngLEGACY_Signal_Pad_Size
        End Get
        Set(value As Single)
            If _sngLEGACY_Signal_Pad_Size <> value Then
                _sngLEGACY_Signal_Pad_Size = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Ground_Pad_Size_Legacy As Single
        Get
            Return _sngLEGACY_Ground_Pad_Size
        End Get
        Set(value As Single)
            If _sngLEGACY_Ground_Pad_Size <> value Then
                _sngLEGACY_Ground_Pad_Size = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

#End Region

End Class
