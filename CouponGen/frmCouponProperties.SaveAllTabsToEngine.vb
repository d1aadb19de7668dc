' Copies the values on every tab of the coupon properties dialog into the coupon engine instance
' held in _CEngineRef, taking one coupon style at a time in a fixed order. Each style's textbox
' values are written every time the method runs. Most checkbox, radio button and combo choices are
' written only when _blnIsScrubbing is False, but the DELTA L3 and DELTA L4 choices at the end are
' written in every case. For Style 1, Style 1M and SMA2, an impedance text offset that is not
' numeric is first replaced in the form with a default, and that default is then written. Most
' radio groups leave the engine value unchanged when no button in the group is checked. If a
' conversion throws partway through, the groups before it have already been written and the groups
' after it have not.
Option Explicit On

Imports System.CodeDom
Imports System.Data.Common
Imports CouponEngine
Imports CouponGen.frmCouponProperties
Imports StackLayerData
Imports StringTools

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region " FORM PROPERTIES CLASS DEFINITION - COUPON PROPERTIES DIALOG TO / FROM COUPON ENGINE MEMBERS "
#Region " FORM PROPERTIES CLASS - INITIALISE COUPON ENGINE INSTANCE "

    ''' <summary>
    ''' SAVE DATA FROM FORM TO COUPON ENGINE MEMBERS
    ''' </summary>
    ''' <remarks></remarks>
    Private Sub Save_FormData_To_CouponEngine_Members_All_Tabs()
        '----------------------------------------------------------------------------------------------------------------
        '           SAVE COUPON PROPERTIES FROM FORM TO MEMBERS IN COUPON ENGINE CLASS
        '----------------------------------------------------------------------------------------------------------------
        _CEngineRef.CouponOutlineThickness = txtCouponOutlineThickness.Text

        '***MISC PROPERTIES MENU*****

        _CEngineRef.PowerPlane_Edge_Cutback = txtPowerPlaneEdgeCutback.Text

        '***COPPER THIEVING PROPERTIES MENU*****

        _CEngineRef.UserCouponTextSize = txtUserTextSize.Text
        ' Stroke size and extra character spacing go with the user text size on the line above.
        ' Each is passed as the raw textbox string, so any conversion happens when the engine
        ' property is assigned.
        _CEngineRef.UserCouponTextStrokeSize = txtUserTextStrokeSize.Text
        _CEngineRef.UserCouponTextAdditionalCharacterSpacing = txtUserAdditionalCharSpacing.Text

        ' The three copper thieving sizes are written on every call. The thieving on/off switch,
        ' alternating pattern, pad shape and layer choice are written lower down only when
        ' _blnIsScrubbing is False, so during scrubbing the engine can hold new sizes alongside
        ' its earlier switches.
        _CEngineRef.CopperThievingPadSize = txtCopperThievingPadSize.Text
        _CEngineRef.CopperThievingSpacing = txtCopperThievingSpacing.Text
        _CEngineRef.CopperThievingMinClearance = txtCopperThievingMinClearance.Text


        '--------------------------------------------------------------------------
        '***STYLE 1 - Static Stubs, One Coupon Per Panel
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE1_Coupon_Length = txtStyle1_CouponLength.Text
        ' Style 1 length and width are written whatever the state of chk_Style1_CouponAutoWidth.
        ' That checkbox reaches the engine only inside the _blnIsScrubbing block.
        _CEngineRef.STYLE1_Coupon_Width = txtStyle1_CouponWidth.Text

        ' The same four lines for signal pad, ground pad, anti-pad addition and via hole repeat
        ' for Styles 1, 1M, 2_3, 4, SMA1, SMA2, RIE and INGUN. Each group writes only the
        ' properties with its own style prefix, so one tab's values never reach another style.
        _CEngineRef.STYLE1_Signal_Pad_Size = txtStyle1_Signal_Pad_Size.Text
        _CEngineRef.STYLE1_Ground_Pad_Size = txtStyle1_Ground_Pad_Size.Text
        _CEngineRef.STYLE1_Anti_Pad_Addition_Size = txtStyle1_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE1_Via_Hole_Size = txtStyle1_Via_Hole_Size.Text

        ' PointF takes two Single arguments, so both textbox strings are converted from text to
        ' Single here, using the current culture's number format. If either box is empty or not
        ' numeric, the conversion throws InvalidCastException and the method stops before any
        ' later group is written. For example, "0.5" and "0.25" give (0.5, 0.25).
        _CEngineRef.STYLE1_FirstStructureOffset = New PointF(txtStyle1_FirstStructureOffsetX.Text, txtStyle1_FirstStructureOffsetY.Text)
        _CEngineRef.STYLE1_TraceLength = txtStyle1_TraceLength.Text
        _CEngineRef.STYLE1_SpaceBetweenStructures = txtStyle1_SpaceBetweenStructures.Text
        ' The three coplanar values come from the Style 1 tab. Style 1M has a separate set of
        ' coplanar textboxes and writes its own copies further down.
        _CEngineRef.STYLE1_CoplanarWaveguideWidth = txtStyle1_CoplanarWaveguideWidth.Text
        _CEngineRef.STYLE1_CoplanarGroundPadSize = txtStyle1_CoplanarGroundPadSize.Text
        _CEngineRef.STYLE1_CoplanarGroundHoleSize = txtStyle1_CoplanarGroundHoleSize.Text

        ' Impedance text size, stroke size and extra character spacing are written for every style
        ' group that has impedance text, and each group uses its own textboxes.
        _CEngineRef.STYLE1_ImpedanceTextSize = txtStyle1_ImpedanceTextSize.Text
        _CEngineRef.STYLE1_ImpedanceTextStrokeSize = txtStyle1_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing = txtStyle1_ImpedanceTextAdditionalCharSpacing.Text

        ' If the X box fails IsNumeric, an empty box for example, it is overwritten with
        ' _sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETX_INCH passed through
        ' Convert_Default_Inch_To_CurrentUnits and turned back into text. The user then sees the
        ' value that was actually saved. Text such as "0.1" passes the check and is left as typed.
        If IsNumeric(txtStyle1_ImpedanceTextOffsetX.Text) = False Then txtStyle1_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETX_INCH).ToString
        ' The Y box gets the same check on its own with its own default, so one bad box does not
        ' reset the other.
        If IsNumeric(txtStyle1_ImpedanceTextOffsetY.Text) = False Then txtStyle1_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETY_INCH).ToString

        ' This line has to come after both checks, because by then both boxes hold numeric text
        ' and the Single conversions inside PointF cannot fail on them.
        _CEngineRef.STYLE1_ImpedanceTextOffset = New PointF(txtStyle1_ImpedanceTextOffsetX.Text, txtStyle1_ImpedanceTextOffsetY.Text)


        '--------------------------------------------------------------------------
        '***STYLE 1M - Static Stubs, MULTI Coupon Per Panel
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE1M_Coupon_Length = txtStyle1M_CouponLength.Text

        ' The Style 1M pad and hole sizes come from the 1M tab's own textboxes, separate from the
        ' Style 1 values written above.
        _CEngineRef.STYLE1M_Signal_Pad_Size = txtStyle1M_Signal_Pad_Size.Text
        _CEngineRef.STYLE1M_Ground_Pad_Size = txtStyle1M_Ground_Pad_Size.Text
        _CEngineRef.STYLE1M_Anti_Pad_Addition_Size = txtStyle1M_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE1M_Via_Hole_Size = txtStyle1M_Via_Hole_Size.Text

        ' The 1M first structure offset is built straight from the text with no IsNumeric check,
        ' so the exception described for Style 1 applies here too.
        _CEngineRef.STYLE1M_FirstStructureOffset = New PointF(txtStyle1M_FirstStructureOffsetX.Text, txtStyle1M_FirstStructureOffsetY.Text)

        _CEngineRef.STYLE1M_TraceLength = txtStyle1M_TraceLength.Text
        ' Style 1M stores spacing between coupons, whereas Style 1 stores spacing between
        ' structures.
        _CEngineRef.STYLE1M_SpaceBetweenCoupons = txtStyle1M_SpaceBetweenCoupons.Text
        _CEngineRef.STYLE1M_CoplanarWaveguideWidth = txtStyle1M_CoplanarWaveguideWidth.Text
        _CEngineRef.STYLE1M_CoplanarGroundPadSize = txtStyle1M_CoplanarGroundPadSize.Text
        _CEngineRef.STYLE1M_CoplanarGroundHoleSize = txtStyle1M_CoplanarGroundHoleSize.Text

        _CEngineRef.STYLE1M_ImpedanceTextSize = txtStyle1M_ImpedanceTextSize.Text
        _CEngineRef.STYLE1M_ImpedanceTextStrokeSize = txtStyle1M_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing = txtStyle1M_ImpedanceTextAdditionalCharSpacing.Text

        ' This is the same default-restore pattern as Style 1, but it uses the 1M default
        ' constants. The corrected text stays in the form after the method returns.
        If IsNumeric(txtStyle1M_ImpedanceTextOffsetX.Text) = False Then txtStyle1M_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETX_INCH).ToString
        If IsNumeric(txtStyle1M_ImpedanceTextOffsetY.Text) = False Then txtStyle1M_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETY_INCH).ToString

        ' Both offset boxes have been made numeric by the checks above, so this PointF conversion
        ' gets numeric text.
        _CEngineRef.STYLE1M_ImpedanceTextOffset = New PointF(txtStyle1M_ImpedanceTextOffsetX.Text, txtStyle1M_ImpedanceTextOffsetY.Text)


        '--------------------------------------------------------------------------
        '***STYLE 2 - Coaxial Launch, Combined Coupon Panel
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE2_3_Coupon_Length = txtStyle2_3_CouponLength.Text
        ' The group headed Style 2 writes the STYLE2_3 properties from the Style2_3 textboxes.
        _CEngineRef.STYLE2_3_Coupon_Width = txtStyle2_3_CouponWidth.Text

        _CEngineRef.STYLE2_3_Signal_Pad_Size = txtStyle2_3_Signal_Pad_Size.Text
        _CEngineRef.STYLE2_3_Ground_Pad_Size = txtStyle2_3_Ground_Pad_Size.Text
        _CEngineRef.STYLE2_3_Anti_Pad_Addition_Size = txtStyle2_3_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE2_3_Via_Hole_Size = txtStyle2_3_Via_Hole_Size.Text

        ' In this group placement is given by separate scalar values, pad-to-edge offset,
        ' structure spacing, extra Y offset and angled trace distance, and not by a PointF. So
        ' none of them goes through the two-argument conversion.
        _CEngineRef.STYLE2_3_PadToEdgeOffset = txtStyle2_3_PadToEdgeOffset.Text
        _CEngineRef.STYLE2_3_SpaceBetweenStructures = txtStyle2_3_SpaceBetweenStructures.Text
        _CEngineRef.STYLE2_3_AdditionalStructureYOffset = txtStyle2_3_AdditonalStructureYOffset.Text
        _CEngineRef.STYLE2_3_AngledTraceDistance = txtStyle2_3_AngledTraceDistance.Text

        ' Style 2_3 writes its impedance text size, stroke and spacing but no impedance text
        ' offset. That is why this group has no IsNumeric default-restore step.
        _CEngineRef.STYLE2_3_ImpedanceTextSize = txtStyle2_3_ImpedanceTextSize.Text
        _CEngineRef.STYLE2_3_ImpedanceTextStrokeSize = txtStyle2_3_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing = txtStyle2_3_ImpedanceTextAdditionalCharSpacing.Text

        '--------------------------------------------------------------------------
        '***STYLE 4 - Differential Structures
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE4_Coupon_Length = txtStyle4_CouponLength.Text
        ' The Style 4 length and width are written every time. The Style 4 auto-width, launch pads
        ' and guard rail flags are written only outside scrubbing.
        _CEngineRef.STYLE4_Coupon_Width = txtStyle4_CouponWidth.Text

        _CEngineRef.STYLE4_Signal_Pad_Size = txtStyle4_Signal_Pad_Size.Text
        _CEngineRef.STYLE4_Ground_Pad_Size = txtStyle4_Ground_Pad_Size.Text
        _CEngineRef.STYLE4_Anti_Pad_Addition_Size = txtStyle4_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE4_Via_Hole_Size = txtStyle4_Via_Hole_Size.Text

        ' Style 4 stores its launch pad position as two scalars, X measured from the edge and Y
        ' measured from the center, and not as a PointF.
        _CEngineRef.STYLE4_LaunchPadOffset_X_FromEdge = txtStyle4_LaunchPadOffsetX_FromEdge.Text
        _CEngineRef.STYLE4_LaunchPadOffset_Y_FromCenter = txtStyle4_LaunchPadOffsetY_FromCenter.Text

        _CEngineRef.STYLE4_SpaceBetweenStructures = txtStyle4_SpaceBetweenStructures.Text

        _CEngineRef.STYLE4_ImpedanceTextSize = txtStyle4_ImpedanceTextSize.Text
        _CEngineRef.STYLE4_ImpedanceTextStrokeSize = txtStyle4_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE4_ImpedanceTextAdditionalCharSpacing = txtStyle4_ImpedanceTextAdditionalCharSpacing.Text

        ' The guard trace separation is written on every call. The STYLE4_Use_Guard_Rails flag is
        ' set only when _blnIsScrubbing is False, so during scrubbing the separation can change
        ' while the flag stays as it was.
        _CEngineRef.STYLE4_Guard_Trace_Separation = txtStyle4_GuardTraceSeparation.Text


        '--------------------------------------------------------------------------
        '***STYLE SMA1 - SMA Launch, Horizontal Orientation, Pads On Left Side SMA Launch On Right Side
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_SMA1_Coupon_Length = txtStyle_SMA1_CouponLength.Text
        ' SMA1 writes the same set of properties as Style 2_3: length, width, the four pad and
        ' hole sizes, the four placement scalars and the three impedance text values.
        _CEngineRef.STYLE_SMA1_Coupon_Width = txtStyle_SMA1_CouponWidth.Text

        _CEngineRef.STYLE_SMA1_Signal_Pad_Size = txtStyle_SMA1_Signal_Pad_Size.Text
        _CEngineRef.STYLE_SMA1_Ground_Pad_Size = txtStyle_SMA1_Ground_Pad_Size.Text
        _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size = txtStyle_SMA1_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE_SMA1_Via_Hole_Size = txtStyle_SMA1_Via_Hole_Size.Text

        _CEngineRef.STYLE_SMA1_PadToEdgeOffset = txtStyle_SMA1_PadToEdgeOffset.Text
        _CEngineRef.STYLE_SMA1_SpaceBetweenStructures = txtStyle_SMA1_SpaceBetweenStructures.Text
        ' The textbox name spells Additonal, and it feeds the AdditionalStructureYOffset property.
        ' The same pairing is used in the Style 2_3 group.
        _CEngineRef.STYLE_SMA1_AdditionalStructureYOffset = txtStyle_SMA1_AdditonalStructureYOffset.Text
        _CEngineRef.STYLE_SMA1_AngledTraceDistance = txtStyle_SMA1_AngledTraceDistance.Text

        _CEngineRef.STYLE_SMA1_ImpedanceTextSize = txtStyle_SMA1_ImpedanceTextSize.Text
        _CEngineRef.STYLE_SMA1_ImpedanceTextStrokeSize = txtStyle_SMA1_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_SMA1_ImpedanceTextAdditionalCharSpacing = txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing.Text


        '--------------------------------------------------------------------------
        '***STYLE SMA2 - SMA Launch
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_SMA2_Coupon_Length = txtStyle_SMA2_CouponLength.Text
        ' SMA2 sets placement through a first structure offset and a trace length, as Style 1
        ' does, and not through the scalar offsets used by SMA1.
        _CEngineRef.STYLE_SMA2_Coupon_Width = txtStyle_SMA2_CouponWidth.Text

        _CEngineRef.STYLE_SMA2_Signal_Pad_Size = txtStyle_SMA2_Signal_Pad_Size.Text
        _CEngineRef.STYLE_SMA2_Ground_Pad_Size = txtStyle_SMA2_Ground_Pad_Size.Text
        _CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size = txtStyle_SMA2_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE_SMA2_Via_Hole_Size = txtStyle_SMA2_Via_Hole_Size.Text

        ' There is no numeric check before this PointF, so empty or non-numeric text in either
        ' SMA2 offset box throws here.
        _CEngineRef.STYLE_SMA2_FirstStructureOffset = New PointF(txtStyle_SMA2_FirstStructureOffsetX.Text, txtStyle_SMA2_FirstStructureOffsetY.Text)

        _CEngineRef.STYLE_SMA2_TraceLength = txtStyle_SMA2_TraceLength.Text

        _CEngineRef.STYLE_SMA2_ImpedanceTextSize = txtStyle_SMA2_ImpedanceTextSize.Text
        _CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize = txtStyle_SMA2_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing = txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing.Text

        ' If the text is not numeric, it is replaced with the SMA2 default through
        ' Convert_Default_Inch_To_CurrentUnits, as in Styles 1 and 1M.
        If IsNumeric(txtStyle_SMA2_ImpedanceTextOffsetX.Text) = False Then txtStyle_SMA2_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH).ToString
        If IsNumeric(txtStyle_SMA2_ImpedanceTextOffsetY.Text) = False Then txtStyle_SMA2_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH).ToString

        ' Both SMA2 impedance text offset boxes have passed the numeric check above, so this
        ' conversion gets numeric text.
        _CEngineRef.STYLE_SMA2_ImpedanceTextOffset = New PointF(txtStyle_SMA2_ImpedanceTextOffsetX.Text, txtStyle_SMA2_ImpedanceTextOffsetY.Text)


        '--------------------------------------------------------------------------
        '***STYLE RIE - LOSS STUB STRUCTURES, RIE TESTING
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_RIE_Coupon_Length = txtStyle_RIE_CouponLength.Text
        ' The RIE group writes no impedance text values. It writes only dimensions, placement,
        ' trace lengths, the trace angle and the zig-zag segment length.
        _CEngineRef.STYLE_RIE_Coupon_Width = txtStyle_RIE_CouponWidth.Text

        _CEngineRef.STYLE_RIE_Signal_Pad_Size = txtStyle_RIE_Signal_Pad_Size.Text
        _CEngineRef.STYLE_RIE_Ground_Pad_Size = txtStyle_RIE_Ground_Pad_Size.Text
        _CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size = txtStyle_RIE_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE_RIE_Via_Hole_Size = txtStyle_RIE_Via_Hole_Size.Text

        ' The RIE first offset PointF is built from text with no numeric check. The textbox named
        ' SpacingBetweenStructures feeds the engine's SpaceBetweenStructures.
        _CEngineRef.STYLE_RIE_FirstStructureOffset = New PointF(txtStyle_RIE_FirstStructureOffsetX.Text, txtStyle_RIE_FirstStructureOffsetY.Text)
        _CEngineRef.STYLE_RIE_SpaceBetweenStructures = txtStyle_RIE_SpacingBetweenStructures.Text
        ' The test and reference trace lengths are separate properties, each set from its own
        ' textbox.
        _CEngineRef.STYLE_RIE_TestTraceLength = txtStyle_RIE_TestTraceLength.Text
        _CEngineRef.STYLE_RIE_ReferenceTraceLength = txtStyle_RIE_ReferenceTraceLength.Text
        ' The engine property takes the angle in degrees, and the text from
        ' txtStyle_RIE_TraceAngle is passed across with no scaling.
        _CEngineRef.STYLE_RIE_TraceAngle_Degrees = txtStyle_RIE_TraceAngle.Text

        ' The zig-zag segment length is written on every call. STYLE_RIE_ZigZag_Routing_On is set
        ' only outside scrubbing, so this length is stored whether the routing flag is on or off.
        _CEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length = txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength.Text


        '--------------------------------------------------------------------------
        '***STYLE INGUN - LOSS STUB STRUCTURES, INGUN TESTING
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_INGUN_Coupon_Length = txtStyle_Ingun_CouponLength.Text

        ' The INGUN group has no coupon width assignment. It starts with length and then the four
        ' pad and hole sizes.
        _CEngineRef.STYLE_INGUN_Signal_Pad_Size = txtStyle_Ingun_Signal_Pad_Size.Text
        _CEngineRef.STYLE_INGUN_Ground_Pad_Size = txtStyle_Ingun_Ground_Pad_Size.Text
        _CEngineRef.STYLE_INGUN_Anti_Pad_Addition_Size = txtStyle_Ingun_Anti_Pad_Additional_Size.Text
        _CEngineRef.STYLE_INGUN_Via_Hole_Size = txtStyle_Ingun_Via_Hole_Size.Text

        ' Only X comes from the form. Y is read back from the engine's current
        ' STYLE_INGUN_FirstStructureOffset before the new PointF is stored, so Y keeps whatever
        ' value the engine already had. For example, if the engine holds (0.3, 0.7) and the box
        ' holds "0.5", the result is (0.5, 0.7).
        _CEngineRef.STYLE_INGUN_FirstStructureOffset = New PointF(txtStyle_Ingun_FirstStructureOffsetX.Text, _CEngineRef.STYLE_INGUN_FirstStructureOffset.Y)
        _CEngineRef.STYLE_INGUN_TestTraceLength = txtStyle_Ingun_TestTraceLength.Text

        ' The INGUN impedance text size values are always written. Whether impedance and tolerance
        ' are shown is set only outside scrubbing.
        _CEngineRef.STYLE_INGUN_ImpedanceTextSize = txtStyle_Ingun_ImpedanceTextSize.Text
        _CEngineRef.STYLE_INGUN_ImpedanceTextStrokeSize = txtStyle_Ingun_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_INGUN_ImpedanceTextAdditionalCharSpacing = txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing.Text

        '--------------------------------------------------------------------------
        'ATLAS GGB-TSET2SEIL-REV3
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.Text
        ' GGB coupon length and width. Like the other ATLAS groups, the textbox names here match
        ' the engine property names.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.Text

        ' From this tab the GGB group writes only the anti-pad addition among the pad-related
        ' sizes. It writes no signal pad, ground pad or via hole value.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size.Text

        ' The GGB first offset PointF converts both textboxes to Single with no numeric check.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New PointF(txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX.Text, txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY.Text)
        ' The spacing from reference to test pads is written separately from the spacing between
        ' structures on the next line.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing.Text
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures.Text
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength.Text

        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize.Text
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing.Text

        ' The fibre weave angle comes from a textbox, and the segment count on the next line comes
        ' from a combo box.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle.Text
        ' The segment count is taken from the selected item's text through CInt. This needs an
        ' item to be selected, because SelectedItem.ToString is called directly, and the text must
        ' convert to Integer. An item "4" gives 4.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments = CInt(cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.SelectedItem.ToString)
        ' The reference through trace width is a GGB-only value, written on every call.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth = txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth.Text
        '--------------------------------------------------------------------------
        'ATLAS SPP CONTROLLED IMPEDANCE LOSS STUB
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_SPP_Coupon_Length = txtStyle_ATLAS_SPP_Coupon_Length.Text
        ' The SPP length and width are written here. SPP auto-width, inline mode and via stub mode
        ' are set only outside scrubbing.
        _CEngineRef.STYLE_ATLAS_SPP_Coupon_Width = txtStyle_ATLAS_SPP_Coupon_Width.Text

        ' The SPP first offset PointF converts both textboxes to Single with no numeric check.
        _CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset = New PointF(txtStyle_ATLAS_SPP_FirstStructureOffsetX.Text, txtStyle_ATLAS_SPP_FirstStructureOffsetY.Text)
        _CEngineRef.STYLE_ATLAS_SPP_Reference_To_Test_Spacing = txtStyle_ATLAS_SPP_Reference_To_Test_Spacing.Text
        _CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures = txtStyle_ATLAS_SPP_SpacingBetweenStructures.Text


        ' The single-ended pair, test and reference trace length, is stored separately from the
        ' differential pair below, each from its own textbox.
        _CEngineRef.STYLE_ATLAS_SPP_SE_TestTraceLength = txtStyle_ATLAS_SPP_SE_TestTraceLength.Text
        _CEngineRef.STYLE_ATLAS_SPP_SE_Reference_TraceLength = txtStyle_ATLAS_SPP_SE_Ref_TraceLength.Text

        ' The differential test and reference lengths use the DIFF textboxes. The textbox named
        ' Ref_TraceLength feeds Reference_TraceLength.
        _CEngineRef.STYLE_ATLAS_SPP_DIFF_TestTraceLength = txtStyle_ATLAS_SPP_DIFF_TestTraceLength.Text
        _CEngineRef.STYLE_ATLAS_SPP_DIFF_Reference_TraceLength = txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength.Text

        ' The SPP impedance text size, stroke and spacing come from the SPP tab's own textboxes.
        _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize = txtStyle_ATLAS_SPP_ImpedanceTextSize.Text
        _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextStrokeSize = txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing = txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.Text

        '--------------------------------------------------------------------------
        'ATLAS DELTA L3
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length = txtStyle_ATLAS_DELTA_L3_Coupon_Length.Text
        ' The DELTA L3 length and width are written every call, and so are its auto-width, line
        ' count and via stub choices at the end of the method.
        _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width = txtStyle_ATLAS_DELTA_L3_Coupon_Width.Text


        _CEngineRef.STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size = txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.Text

        ' The DELTA L3 first offset PointF converts both textboxes to Single with no numeric
        ' check.
        _CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New PointF(txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX.Text, txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY.Text)
        _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch = txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Text ' (2") inches, also default to Agilent E5071B VNA's lowest sweep frequency of 100KHz.
        ' The Med and Long boxes feed the 5Inch and 10Inch properties, so the pairing is Short to
        ' 2Inch, Med to 5Inch and Long to 10Inch. Rewiring the boxes would move the lengths
        ' between these properties.
        _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch = txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch = txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long.Text

        ' The DELTA L3 impedance text size, stroke and spacing are always written.
        _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize = txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize = txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing = txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.Text

        ' A single angle textbox and a single segment combo serve all three fibre weave lengths.
        ' The checked radio button decides which of the three engine slots, Long, Medium or Short,
        ' receives them on this call. The other two slots keep their earlier values, and if no
        ' button is checked none is written.
        If RadioButton_DELTA_L3_FibreWeave_Long.Checked = True Then
            ' Default to "Long" sweep frequency of 1MHz (0.001MHz) on Agilent E5071B VNA.
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long = txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text
            ' As in the GGB group, CInt is applied to the selected item's text, so an item must be
            ' selected when the Long button is checked.
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)

        ElseIf RadioButton_DELTA_L3_FibreWeave_Medium.Checked = True Then
            ' The Medium slot takes the same shared textbox and combo values, and they reach only
            ' the Medium properties.
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium = txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)

        ElseIf RadioButton_DELTA_L3_FibreWeave_Short.Checked = True Then
            ' Short (2") inches, also default to E5071B VNA's lowest sweep frequency of 100KHz.
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short = txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text
            ' The Short slot takes the same shared textbox and combo values, and the Long and
            ' Medium slots are left unchanged.
            _CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short = CInt(cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem.ToString)
        End If

        '--------------------------------------------------------------------------
        'ATLAS DELTA L4
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length = txtStyle_ATLAS_DELTA_L4_Coupon_Length.Text
        ' DELTA L4 writes its length and width every call. Its auto-width, line count and via stub
        ' choices are also written after the scrubbing block.
        _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Width = txtStyle_ATLAS_DELTA_L4_Coupon_Width.Text

        ' The DELTA L4 first offset PointF converts both textboxes to Single with no numeric
        ' check.
        _CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New PointF(txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX.Text, txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY.Text)
        ' The DELTA L4 lengths are named Short, Medium and Long in the engine. They are fed from
        ' the Short, Med and Long textboxes, and this group has no fibre weave fields.
        _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Short = txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium = txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Long = txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long.Text

        ' The DELTA L4 impedance text values come from its own tab, and they are the last textbox
        ' values written before the scrubbing check.
        _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize = txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize = txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.Text
        _CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing = txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.Text


        ' While _blnIsScrubbing is True, everything down to the matching End If is skipped. This
        ' covers general text options, thieving switches and shape, and each style's checkboxes
        ' and radio groups. The engine then keeps those settings from an earlier call, and only
        ' the textbox values above and the DELTA L3 and L4 choices below are updated.
        If _blnIsScrubbing = False Then

            '*****GENERAL COUPON FORMAT PROPERTIES******
            '--------------------------------------------------------------------------
            _CEngineRef.DisplayImpedanceTolerance = chkDisplayImpedanceTolerance.Checked
            ' The upper and lower surface text flags come from separate checkboxes, so both, one
            ' or neither may be True.
            _CEngineRef.AllText_On_UpperSurfaceLayer_On = chkGenerateAllTextOnUpperSurfaceLayer.Checked
            _CEngineRef.AllText_On_LowerSurfaceLayer_On = chkGenerateAllTextOnLowerSurfaceLayer.Checked

            ' Copper maps to COPPER and Ident to IDENT. If neither button is checked,
            ' Text_RenderMode is left unchanged.
            If RadioButton_TextRenderMode_Copper.Checked = True Then
                _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER
            ElseIf RadioButton_TextRenderMode_Ident.Checked = True Then
                _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT
            End If

            '***MISC PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            Select Case ComboBox_ThievingPadShape.SelectedIndex
                ' Index 0 maps to ROUND and 1 to SQUARE, so the combo's item order must match.
                ' Any other index, including -1 for no selection, leaves the shape as it was.
                Case 0 : _CEngineRef.CopperThievingPadShape = eSHAPE.ROUND
                Case 1 : _CEngineRef.CopperThievingPadShape = eSHAPE.SQUARE
            End Select

            ' The thieving on/off switch and the alternating pattern flag are copied from their
            ' checkboxes independently of each other.
            _CEngineRef.CopperThievingOn = chk_ApplyCopperThieving.Checked
            _CEngineRef.CopperThieving_Alternating_Pattern = chk_CopperThievingAlternatingPattern.Checked

            ' Unlike the other radio groups, this If/Else always writes a value. Any state other
            ' than the All Layers button being checked, including no button checked, stores False.
            If RadioButton_CopperThieving_Apply_All_Layers.Checked = True Then
                _CEngineRef.CopperThievingApply_On_All_Layers = True
            Else
                _CEngineRef.CopperThievingApply_On_All_Layers = False
            End If

            '--------------------------------------------------------------------------
            '***STYLE 1 - Static Stubs, One Coupon Per Panel
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE1_Coupon_AutoWidth = chk_Style1_CouponAutoWidth.Checked
            ' The inner layer text flag and its relevant-structures-only flag are stored
            ' independently. The code here does not clear the second when the first is off.
            _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = chk_Style1_ShowTextOnInnerLayers.Checked
            _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Checked

            '--------------------------------------------------------------------------
            '***STYLE 1M - Static Stubs, MULTI Coupon Per Panel
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = chk_Style1M_ShowTextOnInnerLayers.Checked
            ' Style 1M copies the same pair of inner layer text flags from its own tab.
            _CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Checked

            '--------------------------------------------------------------------------
            '***STYLE 2 - Coaxial Launch, Combined Coupon Panel
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE2_3_StructurePlacementPattern = chk_Style2_3_StructPlacementPattern.Checked
            ' The five Style 2_3 checkboxes, including the placement pattern and the
            ' ignore-minimum-limits flag, are each copied directly into their engine properties.
            _CEngineRef.STYLE2_3_Coupon_AutoWidth = chk_Style2_3_CouponAutoWidth.Checked
            _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers = chk_Style2_3_ShowTextOnInnerLayers.Checked
            _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Checked
            _CEngineRef.STYLE2_3_IgnoreMinimumLimits = chk_Style2_3_IgnoreMinimumLimit.Checked

            '--------------------------------------------------------------------------
            '***STYLE 4 - Differential Structures
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE4_Coupon_AutoWidth = chk_Style4_CouponAutoWidth.Checked
            ' Launch pads at both ends and guard rails are separate flags, each copied from its
            ' own checkbox.
            _CEngineRef.STYLE4_LaunchPadsBothEnds = chk_Style4_LaunchPadsAtBothEnds.Checked
            _CEngineRef.STYLE4_Use_Guard_Rails = chk_Style4_UseGuardRails.Checked

            '--------------------------------------------------------------------------
            '***STYLE SMA1 - SMA Launch, Horizontal Orientation, Pads On Left Side SMA Launch On Right Side
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_SMA1_Coupon_AutoWidth = chk_Style_SMA1_CouponAutoWidth.Checked
            ' The SMA1 auto-width and intermediate signal pad flags come from the SMA1 tab's
            ' checkboxes.
            _CEngineRef.STYLE_SMA1_Intermediate_Signal_Pads = chk_Style_SMA1_Intermediate_SignalPads.Checked


            '--------------------------------------------------------------------------
            '***STYLE SMA2 - SMA Launch
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_SMA2_Coupon_AutoWidth = chk_Style_SMA2_CouponAutoWidth.Checked
            ' SMA2 copies the same two flags from its own tab into its own properties.
            _CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = chk_Style_SMA2_Intermediate_SignalPads.Checked


            '--------------------------------------------------------------------------
            '***STYLE RIE - LOSS STUB STRUCTURES, RIE TESTING
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_RIE_Coupon_AutoWidth = chk_Style_RIE_CouponAutoWidth.Checked
            ' This flag governs the RIE zig-zag routing, whose segment length was already written
            ' outside the scrubbing block.
            _CEngineRef.STYLE_RIE_ZigZag_Routing_On = chk_Style_RIE_ZigZag_Routing_toggle.Checked


            '--------------------------------------------------------------------------
            '***STYLE INGUN - LOSS STUB STRUCTURES, INGUN TESTING
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_INGUN_ImpedanceText_ShowImpedance = CheckBox_Style_Ingun_Show_Impedance.Checked
            ' Showing impedance and showing tolerance are separate flags, so INGUN text can show
            ' either one, both or neither.
            _CEngineRef.STYLE_INGUN_ImpedanceText_ShowTolerance = CheckBox_Style_Ingun_Show_Tolerance.Checked

            ' OFF, SYMBOLIC and NUMERIC map to OFF, SYMBOLS and NUMBERS in that order. If no
            ' button is checked, the indicator setting stays as it was.
            If RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.Checked = True Then
                _CEngineRef.STYLE_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.OFF
            ElseIf RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.Checked = True Then
                _CEngineRef.STYLE_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS
            ElseIf RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.Checked = True Then
                _CEngineRef.STYLE_INGUN_Insertion_Sequence_Indicators = eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS
            End If


            '--------------------------------------------------------------------------
            'ATLAS GGB-TSET2SEIL-REV3
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked
            ' The inline and dual launch modes are two independent checkboxes. Nothing here keeps
            ' both from being True together.
            _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.Checked
            _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode = chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked

            ' This style offers only two choices and none maps to OFF. Min length maps to
            ' MIN_LENGTH_STUB and Max length to MAX_LENGTH_STUB,
            ' the same pairing used for SPP and DELTA L3/L4. With neither checked, the mode is
            ' unchanged.
            If RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.Checked = True Then
                _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
            ElseIf RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.Checked = True Then
                _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
            End If

            '--------------------------------------------------------------------------
            'ATLAS SPP CONTROLLED IMPEDANCE LOSS STUB
            '***PROPERTIES MENU*****
            '--------------------------------------------------------------------------
            _CEngineRef.STYLE_ATLAS_SPP_Coupon_AutoWidth = chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked
            ' SPP has only an inline checkbox and no dual launch option here.
            _CEngineRef.STYLE_ATLAS_SPP_Mode_Inline = chk_Style_ATLAS_SPP_Mode_InLine.Checked

            ' SPP adds an OFF button that maps to OFF, and its Min and Max buttons use the
            ' same pairing as the other styles.
            If RadioButton_SPP_ViaStubMode_OFF.Checked = True Then
                _CEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.OFF
            ElseIf RadioButton_SPP_ViaStubMode_MinLength.Checked = True Then
                _CEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
            ElseIf RadioButton_SPP_ViaStubMode_MaxLength.Checked = True Then
                _CEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
            End If


        End If

        '--------------------------------------------------------------------------
        'ATLAS DELTA L3
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth = chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked

        ' The DELTA L3 line count is stored as the integer 2 or 3, taken from whichever button is
        ' checked. With neither checked, the engine keeps its previous count. Unlike the groups
        ' above, this runs even while scrubbing.
        If RadioButton_DELTA_L3_2_Line.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L3__2OR3_Line = 2
        ElseIf RadioButton_DELTA_L3_3_Line.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L3__2OR3_Line = 3
        End If

        ' Three-way choice. None maps to OFF, and Min and Max use the same pairing as SPP and
        ' GGB. If no button is checked, the mode is unchanged.
        If RadioButton_DELTA_L3_ViaStubMode_MinLength.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
        ElseIf RadioButton_DELTA_L3_ViaStubMode_MaxLength.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
        ElseIf RadioButton_DELTA_L3_ViaStubMode_None.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF
        End If


        '--------------------------------------------------------------------------
        'ATLAS DELTA L4
        '***PROPERTIES MENU*****
        '--------------------------------------------------------------------------
        _CEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth = chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked

        ' DELTA L4 follows the same rule: 2 or 3 from the checked button, no change if neither is
        ' checked, and it runs whether or not scrubbing is active.
        If RadioButton_DELTA_L4_2_Line.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L4__2OR3_Line = 2
        ElseIf RadioButton_DELTA_L4_3_Line.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L4__2OR3_Line = 3
        End If

        ' Same mapping as DELTA L3, including None to OFF.
        If RadioButton_DELTA_L4_ViaStubMode_MinLength.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
        ElseIf RadioButton_DELTA_L4_ViaStubMode_MaxLength.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
        ElseIf RadioButton_DELTA_L4_ViaStubMode_None.Checked = True Then
            _CEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF
        End If

    End Sub

#End Region

#End Region


End Class
