Imports CouponEngine

Partial Public NotInheritable Class frmCouponProperties
    Inherits System.Windows.Forms.Form

#Region " COUPON ENGINE MEMBERS TO FORM "

    ' Each method here is the inverse of the Save_FormData_To_CouponEngine_Members_ method of the
    ' same tab. Engine lengths are held in the current units, so they are shown as they are, with
    ' ToString, as the scrubbers write them. A radio button group whose engine value matches none of
    ' its buttons is left with none checked, and the save then keeps the engine value.

    Private Sub Load_CouponEngine_Members_To_Form_All_Tabs()
        ' Calls the fourteen tab loaders in turn. Each one reads _CEngineRef and writes its own
        ' tab's controls. The one exception is the DELTA_L3 loader, which also reads which of its
        ' fibre weave radio buttons is checked. No loader here sets those buttons, so that tab
        ' follows whatever selection the form already holds. Setting Text, Checked or
        ' SelectedIndex can raise the controls' change events, so any handlers wired to them run
        ' during this call.
        Load_CouponEngine_Members_To_Form_Global_Properties()
        Load_CouponEngine_Members_To_Form_CopperThieving_Properties()
        Load_CouponEngine_Members_To_Form_Style1_Properties()
        Load_CouponEngine_Members_To_Form_Style1M_Properties()
        Load_CouponEngine_Members_To_Form_Style2_3_Properties()
        Load_CouponEngine_Members_To_Form_Style4_Properties()
        Load_CouponEngine_Members_To_Form_StyleSMA1_Properties()
        Load_CouponEngine_Members_To_Form_StyleSMA2_Properties()
        Load_CouponEngine_Members_To_Form_StyleRIE_Properties()
        Load_CouponEngine_Members_To_Form_Style_INGUN_Properties()
        Load_CouponEngine_Members_To_Form_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Properties()
        Load_CouponEngine_Members_To_Form_Style_ATLAS_SPP_Properties()
        Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L3_Properties()
        Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L4_Properties()
    End Sub

    ''' <summary>
    ''' Fills the global tab: five sizes as text, three flags, and the text render mode as a pair of
    ''' radio buttons. All reads go through the With block on _CEngineRef, so that reference must be
    ''' set before any loader runs. If it is Nothing, the first member access throws a
    ''' NullReferenceException and no control on the tab is filled.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Global_Properties()
        With _CEngineRef
            ' No format string is passed, so a fractional value uses the current culture's decimal
            ' separator; 0.25 appears as 0,25 under a comma culture. The text reads back correctly
            ' only when parsed under the same culture.
            txtCouponOutlineThickness.Text = .CouponOutlineThickness.ToString
            txtPowerPlaneEdgeCutback.Text = .PowerPlane_Edge_Cutback.ToString
            txtUserTextSize.Text = .UserCouponTextSize.ToString
            txtUserTextStrokeSize.Text = .UserCouponTextStrokeSize.ToString
            txtUserAdditionalCharSpacing.Text = .UserCouponTextAdditionalCharacterSpacing.ToString

            ' The check boxes take the engine flags directly. Nothing here makes the upper and
            ' lower surface text options exclusive, so both can show checked at once.
            chkDisplayImpedanceTolerance.Checked = .DisplayImpedanceTolerance
            chkGenerateAllTextOnUpperSurfaceLayer.Checked = .AllText_On_UpperSurfaceLayer_On
            chkGenerateAllTextOnLowerSurfaceLayer.Checked = .AllText_On_LowerSurfaceLayer_On
            ' Each button gets the result of its own comparison, so a render mode of IDENT sets
            ' Copper to False and Ident to True. Setting a radio button True clears the others in
            ' its container, but setting one False checks nothing. Making both assignments leaves
            ' the pair matching the engine.
            RadioButton_TextRenderMode_Copper.Checked = (.Text_RenderMode = MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.COPPER)
            RadioButton_TextRenderMode_Ident.Checked = (.Text_RenderMode = MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.IDENT)
        End With
    End Sub

    ''' <summary>
    ''' Fills the copper thieving tab: three sizes, the pad shape combo, two flags and the layer
    ''' scope pair of radio buttons.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_CopperThieving_Properties()
        With _CEngineRef
            txtCopperThievingPadSize.Text = .CopperThievingPadSize.ToString
            txtCopperThievingSpacing.Text = .CopperThievingSpacing.ToString
            txtCopperThievingMinClearance.Text = .CopperThievingMinClearance.ToString

            ' Item 0 is round, item 1 square, as the save reads them.
            Select Case .CopperThievingPadShape
                ' The Select Case has no Case Else, so a shape other than ROUND or SQUARE leaves
                ' SelectedIndex at whatever it held before this call rather than clearing it.
                Case MConstants_MISC.eSHAPE.ROUND : ComboBox_ThievingPadShape.SelectedIndex = 0
                Case MConstants_MISC.eSHAPE.SQUARE : ComboBox_ThievingPadShape.SelectedIndex = 1
            End Select

            ' The thieving sizes and options are loaded whether or not thieving is on; this method
            ' neither disables nor empties them when CopperThievingOn is False.
            chk_ApplyCopperThieving.Checked = .CopperThievingOn
            chk_CopperThievingAlternatingPattern.Checked = .CopperThieving_Alternating_Pattern
            ' Unlike the enum-driven groups, this pair comes from one Boolean and its negation, so
            ' exactly one button ends up checked. With CopperThievingApply_On_All_Layers False,
            ' All_Layers is set False and Surface_Layers_Only True.
            RadioButton_CopperThieving_Apply_All_Layers.Checked = .CopperThievingApply_On_All_Layers
            RadioButton_CopperThieving_Apply_Surface_Layers_Only.Checked = Not .CopperThievingApply_On_All_Layers
        End With
    End Sub

    ''' <summary>
    ''' Fills the Style1 tab. Point members such as the first structure offset and the text offset
    ''' are split into separate X and Y boxes, each component turned to text on its own. An offset
    ''' with X 5 and Y 12 shows as 5 in one box and 12 in the other.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style1_Properties()
        With _CEngineRef
            ' Length and width are both shown even when auto width is on; the flag further down
            ' does not change what the width box displays.
            txtStyle1_CouponLength.Text = .STYLE1_Coupon_Length.ToString
            txtStyle1_CouponWidth.Text = .STYLE1_Coupon_Width.ToString
            txtStyle1_Signal_Pad_Size.Text = .STYLE1_Signal_Pad_Size.ToString
            txtStyle1_Ground_Pad_Size.Text = .STYLE1_Ground_Pad_Size.ToString
            txtStyle1_Anti_Pad_Additional_Size.Text = .STYLE1_Anti_Pad_Addition_Size.ToString
            txtStyle1_Via_Hole_Size.Text = .STYLE1_Via_Hole_Size.ToString
            txtStyle1_FirstStructureOffsetX.Text = .STYLE1_FirstStructureOffset.X.ToString
            txtStyle1_FirstStructureOffsetY.Text = .STYLE1_FirstStructureOffset.Y.ToString
            txtStyle1_TraceLength.Text = .STYLE1_TraceLength.ToString
            txtStyle1_SpaceBetweenStructures.Text = .STYLE1_SpaceBetweenStructures.ToString
            txtStyle1_CoplanarWaveguideWidth.Text = .STYLE1_CoplanarWaveguideWidth.ToString
            txtStyle1_CoplanarGroundPadSize.Text = .STYLE1_CoplanarGroundPadSize.ToString
            txtStyle1_CoplanarGroundHoleSize.Text = .STYLE1_CoplanarGroundHoleSize.ToString
            txtStyle1_ImpedanceTextSize.Text = .STYLE1_ImpedanceTextSize.ToString
            txtStyle1_ImpedanceTextStrokeSize.Text = .STYLE1_ImpedanceTextStrokeSize.ToString
            txtStyle1_ImpedanceTextAdditionalCharSpacing.Text = .STYLE1_ImpedanceTextAdditionalCharSpacing.ToString
            txtStyle1_ImpedanceTextOffsetX.Text = .STYLE1_ImpedanceTextOffset.X.ToString
            txtStyle1_ImpedanceTextOffsetY.Text = .STYLE1_ImpedanceTextOffset.Y.ToString

            chk_Style1_CouponAutoWidth.Checked = .STYLE1_Coupon_AutoWidth
            chk_Style1_ShowTextOnInnerLayers.Checked = .STYLE1_ShowImpedanceTextOnInnerLayers
            ' The relevant-structures-only option is loaded from its own member and is not tied
            ' here to the inner-layers option above it, so it can show checked while inner-layer
            ' text is off.
            chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Checked = .STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
        End With
    End Sub

    ''' <summary>
    ''' Fills the Style1M tab with the same kinds of values as Style1, with two differences. No
    ''' coupon width or auto-width value is loaded here. The gap comes from the SpaceBetweenCoupons
    ''' member rather than a structure spacing.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style1M_Properties()
        With _CEngineRef
            txtStyle1M_CouponLength.Text = .STYLE1M_Coupon_Length.ToString
            txtStyle1M_Signal_Pad_Size.Text = .STYLE1M_Signal_Pad_Size.ToString
            txtStyle1M_Ground_Pad_Size.Text = .STYLE1M_Ground_Pad_Size.ToString
            txtStyle1M_Anti_Pad_Additional_Size.Text = .STYLE1M_Anti_Pad_Addition_Size.ToString
            txtStyle1M_Via_Hole_Size.Text = .STYLE1M_Via_Hole_Size.ToString
            txtStyle1M_FirstStructureOffsetX.Text = .STYLE1M_FirstStructureOffset.X.ToString
            txtStyle1M_FirstStructureOffsetY.Text = .STYLE1M_FirstStructureOffset.Y.ToString
            txtStyle1M_TraceLength.Text = .STYLE1M_TraceLength.ToString
            ' This box takes the engine's spacing between coupons, a separate member from Style1's
            ' spacing between structures even though the two tabs look alike.
            txtStyle1M_SpaceBetweenCoupons.Text = .STYLE1M_SpaceBetweenCoupons.ToString
            txtStyle1M_CoplanarWaveguideWidth.Text = .STYLE1M_CoplanarWaveguideWidth.ToString
            txtStyle1M_CoplanarGroundPadSize.Text = .STYLE1M_CoplanarGroundPadSize.ToString
            txtStyle1M_CoplanarGroundHoleSize.Text = .STYLE1M_CoplanarGroundHoleSize.ToString
            txtStyle1M_ImpedanceTextSize.Text = .STYLE1M_ImpedanceTextSize.ToString
            txtStyle1M_ImpedanceTextStrokeSize.Text = .STYLE1M_ImpedanceTextStrokeSize.ToString
            txtStyle1M_ImpedanceTextAdditionalCharSpacing.Text = .STYLE1M_ImpedanceTextAdditionalCharSpacing.ToString
            txtStyle1M_ImpedanceTextOffsetX.Text = .STYLE1M_ImpedanceTextOffset.X.ToString
            txtStyle1M_ImpedanceTextOffsetY.Text = .STYLE1M_ImpedanceTextOffset.Y.ToString

            ' As on Style1, the two inner-layer text options come from separate members and
            ' neither is gated on the other.
            chk_Style1M_ShowTextOnInnerLayers.Checked = .STYLE1M_ShowImpedanceTextOnInnerLayers
            chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Checked = .STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
        End With
    End Sub

    ''' <summary>
    ''' Fills the Style2_3 tab. Its geometry is set by a pad-to-edge offset, a structure spacing, an
    ''' additional structure Y offset and an angled trace distance, not by an X/Y first-structure
    ''' offset point.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style2_3_Properties()
        With _CEngineRef
            txtStyle2_3_CouponLength.Text = .STYLE2_3_Coupon_Length.ToString
            txtStyle2_3_CouponWidth.Text = .STYLE2_3_Coupon_Width.ToString
            txtStyle2_3_Signal_Pad_Size.Text = .STYLE2_3_Signal_Pad_Size.ToString
            txtStyle2_3_Ground_Pad_Size.Text = .STYLE2_3_Ground_Pad_Size.ToString
            txtStyle2_3_Anti_Pad_Additional_Size.Text = .STYLE2_3_Anti_Pad_Addition_Size.ToString
            txtStyle2_3_Via_Hole_Size.Text = .STYLE2_3_Via_Hole_Size.ToString
            ' Each of these is a single number rather than a point, so each maps to exactly one
            ' box.
            txtStyle2_3_PadToEdgeOffset.Text = .STYLE2_3_PadToEdgeOffset.ToString
            txtStyle2_3_SpaceBetweenStructures.Text = .STYLE2_3_SpaceBetweenStructures.ToString
            txtStyle2_3_AdditonalStructureYOffset.Text = .STYLE2_3_AdditionalStructureYOffset.ToString
            txtStyle2_3_AngledTraceDistance.Text = .STYLE2_3_AngledTraceDistance.ToString
            txtStyle2_3_ImpedanceTextSize.Text = .STYLE2_3_ImpedanceTextSize.ToString
            txtStyle2_3_ImpedanceTextStrokeSize.Text = .STYLE2_3_ImpedanceTextStrokeSize.ToString
            txtStyle2_3_ImpedanceTextAdditionalCharSpacing.Text = .STYLE2_3_ImpedanceTextAdditionalCharSpacing.ToString

            ' Five flags follow, one per check box. The minimum-limit flag is copied as stored,
            ' and this method applies no limit check to the numbers above.
            chk_Style2_3_StructPlacementPattern.Checked = .STYLE2_3_StructurePlacementPattern
            chk_Style2_3_CouponAutoWidth.Checked = .STYLE2_3_Coupon_AutoWidth
            chk_Style2_3_ShowTextOnInnerLayers.Checked = .STYLE2_3_ShowImpedanceTextOnInnerLayers
            chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Checked = .STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
            chk_Style2_3_IgnoreMinimumLimit.Checked = .STYLE2_3_IgnoreMinimumLimits
        End With
    End Sub

    ''' <summary>
    ''' Fills the Style4 tab. The launch pad position is held as two separate values, an X offset
    ''' from the edge and a Y offset from the center, each with its own box.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style4_Properties()
        With _CEngineRef
            txtStyle4_CouponLength.Text = .STYLE4_Coupon_Length.ToString
            txtStyle4_CouponWidth.Text = .STYLE4_Coupon_Width.ToString
            txtStyle4_Signal_Pad_Size.Text = .STYLE4_Signal_Pad_Size.ToString
            txtStyle4_Ground_Pad_Size.Text = .STYLE4_Ground_Pad_Size.ToString
            txtStyle4_Anti_Pad_Additional_Size.Text = .STYLE4_Anti_Pad_Addition_Size.ToString
            txtStyle4_Via_Hole_Size.Text = .STYLE4_Via_Hole_Size.ToString
            txtStyle4_LaunchPadOffsetX_FromEdge.Text = .STYLE4_LaunchPadOffset_X_FromEdge.ToString
            txtStyle4_LaunchPadOffsetY_FromCenter.Text = .STYLE4_LaunchPadOffset_Y_FromCenter.ToString
            txtStyle4_SpaceBetweenStructures.Text = .STYLE4_SpaceBetweenStructures.ToString
            txtStyle4_ImpedanceTextSize.Text = .STYLE4_ImpedanceTextSize.ToString
            txtStyle4_ImpedanceTextStrokeSize.Text = .STYLE4_ImpedanceTextStrokeSize.ToString
            txtStyle4_ImpedanceTextAdditionalCharSpacing.Text = .STYLE4_ImpedanceTextAdditionalCharSpacing.ToString
            ' The guard trace separation is shown even when the guard rail flag below is off; the
            ' two are loaded independently.
            txtStyle4_GuardTraceSeparation.Text = .STYLE4_Guard_Trace_Separation.ToString

            chk_Style4_CouponAutoWidth.Checked = .STYLE4_Coupon_AutoWidth
            ' The both-ends and guard rail flags are copied straight, and no control is enabled or
            ' disabled here as a result.
            chk_Style4_LaunchPadsAtBothEnds.Checked = .STYLE4_LaunchPadsBothEnds
            chk_Style4_UseGuardRails.Checked = .STYLE4_Use_Guard_Rails
        End With
    End Sub

    ''' <summary>
    ''' Fills the SMA1 tab with the same geometry fields as Style2_3: pad-to-edge offset, structure
    ''' spacing, additional Y offset and angled trace distance. It adds the auto-width and
    ''' intermediate signal pad flags.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_StyleSMA1_Properties()
        With _CEngineRef
            txtStyle_SMA1_CouponLength.Text = .STYLE_SMA1_Coupon_Length.ToString
            txtStyle_SMA1_CouponWidth.Text = .STYLE_SMA1_Coupon_Width.ToString
            txtStyle_SMA1_Signal_Pad_Size.Text = .STYLE_SMA1_Signal_Pad_Size.ToString
            txtStyle_SMA1_Ground_Pad_Size.Text = .STYLE_SMA1_Ground_Pad_Size.ToString
            txtStyle_SMA1_Anti_Pad_Additional_Size.Text = .STYLE_SMA1_Anti_Pad_Addition_Size.ToString
            txtStyle_SMA1_Via_Hole_Size.Text = .STYLE_SMA1_Via_Hole_Size.ToString
            txtStyle_SMA1_PadToEdgeOffset.Text = .STYLE_SMA1_PadToEdgeOffset.ToString
            txtStyle_SMA1_SpaceBetweenStructures.Text = .STYLE_SMA1_SpaceBetweenStructures.ToString
            txtStyle_SMA1_AdditonalStructureYOffset.Text = .STYLE_SMA1_AdditionalStructureYOffset.ToString
            txtStyle_SMA1_AngledTraceDistance.Text = .STYLE_SMA1_AngledTraceDistance.ToString
            txtStyle_SMA1_ImpedanceTextSize.Text = .STYLE_SMA1_ImpedanceTextSize.ToString
            txtStyle_SMA1_ImpedanceTextStrokeSize.Text = .STYLE_SMA1_ImpedanceTextStrokeSize.ToString
            txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_SMA1_ImpedanceTextAdditionalCharSpacing.ToString

            chk_Style_SMA1_CouponAutoWidth.Checked = .STYLE_SMA1_Coupon_AutoWidth
            ' This flag is copied as stored; nothing in this method shows or hides other controls
            ' depending on it.
            chk_Style_SMA1_Intermediate_SignalPads.Checked = .STYLE_SMA1_Intermediate_Signal_Pads
        End With
    End Sub

    ''' <summary>
    ''' Fills the SMA2 tab, which follows Style1's layout fields: a first-structure offset point, a
    ''' trace length and a text offset point. It has no structure spacing, coplanar waveguide values
    ''' or inner-layer text options.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_StyleSMA2_Properties()
        With _CEngineRef
            txtStyle_SMA2_CouponLength.Text = .STYLE_SMA2_Coupon_Length.ToString
            txtStyle_SMA2_CouponWidth.Text = .STYLE_SMA2_Coupon_Width.ToString
            txtStyle_SMA2_Signal_Pad_Size.Text = .STYLE_SMA2_Signal_Pad_Size.ToString
            txtStyle_SMA2_Ground_Pad_Size.Text = .STYLE_SMA2_Ground_Pad_Size.ToString
            txtStyle_SMA2_Anti_Pad_Additional_Size.Text = .STYLE_SMA2_Anti_Pad_Addition_Size.ToString
            txtStyle_SMA2_Via_Hole_Size.Text = .STYLE_SMA2_Via_Hole_Size.ToString
            ' The first-structure offset and, further down, the text offset are each split into X
            ' and Y boxes. Each pair of boxes holds the two components of one engine member.
            txtStyle_SMA2_FirstStructureOffsetX.Text = .STYLE_SMA2_FirstStructureOffset.X.ToString
            txtStyle_SMA2_FirstStructureOffsetY.Text = .STYLE_SMA2_FirstStructureOffset.Y.ToString
            txtStyle_SMA2_TraceLength.Text = .STYLE_SMA2_TraceLength.ToString
            txtStyle_SMA2_ImpedanceTextSize.Text = .STYLE_SMA2_ImpedanceTextSize.ToString
            txtStyle_SMA2_ImpedanceTextStrokeSize.Text = .STYLE_SMA2_ImpedanceTextStrokeSize.ToString
            txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_SMA2_ImpedanceTextAdditionalCharSpacing.ToString
            txtStyle_SMA2_ImpedanceTextOffsetX.Text = .STYLE_SMA2_ImpedanceTextOffset.X.ToString
            txtStyle_SMA2_ImpedanceTextOffsetY.Text = .STYLE_SMA2_ImpedanceTextOffset.Y.ToString

            chk_Style_SMA2_CouponAutoWidth.Checked = .STYLE_SMA2_Coupon_AutoWidth
            chk_Style_SMA2_Intermediate_SignalPads.Checked = .STYLE_SMA2_Intermediate_Signal_Pads
        End With
    End Sub

    ''' <summary>
    ''' Fills the RIE tab: sizes, a first-structure offset point, separate test and reference trace
    ''' lengths, a trace angle, a zigzag segment length and two flags.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_StyleRIE_Properties()
        With _CEngineRef
            txtStyle_RIE_CouponLength.Text = .STYLE_RIE_Coupon_Length.ToString
            txtStyle_RIE_CouponWidth.Text = .STYLE_RIE_Coupon_Width.ToString
            txtStyle_RIE_Signal_Pad_Size.Text = .STYLE_RIE_Signal_Pad_Size.ToString
            txtStyle_RIE_Ground_Pad_Size.Text = .STYLE_RIE_Ground_Pad_Size.ToString
            txtStyle_RIE_Anti_Pad_Additional_Size.Text = .STYLE_RIE_Anti_Pad_Addition_Size.ToString
            txtStyle_RIE_Via_Hole_Size.Text = .STYLE_RIE_Via_Hole_Size.ToString
            txtStyle_RIE_FirstStructureOffsetX.Text = .STYLE_RIE_FirstStructureOffset.X.ToString
            txtStyle_RIE_FirstStructureOffsetY.Text = .STYLE_RIE_FirstStructureOffset.Y.ToString
            txtStyle_RIE_SpacingBetweenStructures.Text = .STYLE_RIE_SpaceBetweenStructures.ToString
            txtStyle_RIE_TestTraceLength.Text = .STYLE_RIE_TestTraceLength.ToString
            txtStyle_RIE_ReferenceTraceLength.Text = .STYLE_RIE_ReferenceTraceLength.ToString
            ' The angle member is copied with no conversion, so the box shows the stored number; a
            ' stored 30 appears as 30.
            txtStyle_RIE_TraceAngle.Text = .STYLE_RIE_TraceAngle_Degrees.ToString
            ' The segment length is shown whether or not zigzag routing is on. The toggle below is
            ' read from its own member and affects no other control here.
            txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength.Text = .STYLE_RIE_ZigZag_Routing_Trace_Segment_Length.ToString

            chk_Style_RIE_CouponAutoWidth.Checked = .STYLE_RIE_Coupon_AutoWidth
            chk_Style_RIE_ZigZag_Routing_toggle.Checked = .STYLE_RIE_ZigZag_Routing_On
        End With
    End Sub

    ''' <summary>
    ''' Fills the INGUN tab: editable sizes and text settings first, then the width, Y offset and
    ''' pad spacing, then two display flags and a three-way insertion sequence indicator choice.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style_INGUN_Properties()
        With _CEngineRef
            txtStyle_Ingun_CouponLength.Text = .STYLE_INGUN_Coupon_Length.ToString
            txtStyle_Ingun_Signal_Pad_Size.Text = .STYLE_INGUN_Signal_Pad_Size.ToString
            txtStyle_Ingun_Ground_Pad_Size.Text = .STYLE_INGUN_Ground_Pad_Size.ToString
            txtStyle_Ingun_Anti_Pad_Additional_Size.Text = .STYLE_INGUN_Anti_Pad_Addition_Size.ToString
            txtStyle_Ingun_Via_Hole_Size.Text = .STYLE_INGUN_Via_Hole_Size.ToString
            ' Only X is loaded here. The Y component of the same point is written to its own box a
            ' few lines later, so the two halves of one engine member are filled in different
            ' places.
            txtStyle_Ingun_FirstStructureOffsetX.Text = .STYLE_INGUN_FirstStructureOffset.X.ToString
            txtStyle_Ingun_TestTraceLength.Text = .STYLE_INGUN_TestTraceLength.ToString
            txtStyle_Ingun_ImpedanceTextSize.Text = .STYLE_INGUN_ImpedanceTextSize.ToString
            txtStyle_Ingun_ImpedanceTextStrokeSize.Text = .STYLE_INGUN_ImpedanceTextStrokeSize.ToString
            txtStyle_Ingun_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_INGUN_ImpedanceTextAdditionalCharSpacing.ToString

            ' Shown only: the save leaves the width, the Y offset and the pad spacing to the engine.
            txtStyle_Ingun_CouponWidth.Text = .STYLE_INGUN_Coupon_Width.ToString
            txtStyle_Ingun_FirstStructureOffsetY.Text = .STYLE_INGUN_FirstStructureOffset.Y.ToString
            txtStyle_Ingun_SpacingBetweenPads.Text = .STYLE_INGUN_SpaceBetweenPads.ToString

            ' Impedance and tolerance display are independent flags; both can be checked together
            ' or both cleared.
            CheckBox_Style_Ingun_Show_Impedance.Checked = .STYLE_INGUN_ImpedanceText_ShowImpedance
            CheckBox_Style_Ingun_Show_Tolerance.Checked = .STYLE_INGUN_ImpedanceText_ShowTolerance

            ' The three buttons each compare the same enum member against one value, so at most
            ' one is True. A stored NUMBERS sets OFF and SYMBOLIC to False and NUMERIC to True.
            RadioButton_Style_Ingun_Insert_Sequence_Indicators_OFF.Checked = (.STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.OFF)
            RadioButton_Style_Ingun_Insert_Sequence_Indicators_SYMBOLIC.Checked = (.STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.SYMBOLS)
            RadioButton_Style_Ingun_Insert_Sequence_Indicators_NUMERIC.Checked = (.STYLE_INGUN_Insertion_Sequence_Indicators = MConstants_MISC.eINGUN_INSERTION_SEQ_INDICATORS.NUMBERS)
        End With
    End Sub

    ''' <summary>
    ''' Fills the tab whose controls and members carry the ATLAS_GGB_SET2DIL_SET2SEIL_REV3 prefix.
    ''' It loads sizes, an offset point, spacings, a test trace length, text settings, a fibre weave
    ''' angle and segment count, and a reference-through trace width. It ends with three flags and a
    ''' two-button via stub mode.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Properties()
        With _CEngineRef
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Additional_Size.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetX.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffsetY.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpacingBetweenStructures.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing.ToString
            ' The fibre weave angle goes into a text box as free text, while the segment count
            ' below goes into a combo and must match one of its existing items.
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_TraceAngle.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle.ToString
            ' The segment count is matched as text against the combo's items.
            cboStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.SelectedItem = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments.ToString
            txtStyle_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth.Text = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth.ToString

            ' Inline mode and dual launch mode come from separate members into separate check
            ' boxes, so this method does not stop both from showing checked.
            chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth.Checked = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth
            chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_InLine.Checked = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline
            chk_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_DualLaunch.Checked = .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode

            ' This group has only minimum and maximum buttons. An engine value of OFF, which the
            ' SPP and DELTA groups do offer, matches neither and leaves both unchecked.
            RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MinLength.Checked = (.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB)
            RadioButton_GGBSET2DIL_SET2SEIL_REV3_ViaStubMode_MaxLength.Checked = (.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB)
        End With
    End Sub

    ''' <summary>
    ''' Fills the ATLAS SPP tab. Single-ended and differential traces each have their own test and
    ''' reference lengths, four boxes in all, beside a reference-to-test spacing and a structure
    ''' spacing.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style_ATLAS_SPP_Properties()
        With _CEngineRef
            txtStyle_ATLAS_SPP_Coupon_Length.Text = .STYLE_ATLAS_SPP_Coupon_Length.ToString
            txtStyle_ATLAS_SPP_Coupon_Width.Text = .STYLE_ATLAS_SPP_Coupon_Width.ToString
            txtStyle_ATLAS_SPP_FirstStructureOffsetX.Text = .STYLE_ATLAS_SPP_FirstStructureOffset.X.ToString
            txtStyle_ATLAS_SPP_FirstStructureOffsetY.Text = .STYLE_ATLAS_SPP_FirstStructureOffset.Y.ToString
            txtStyle_ATLAS_SPP_Reference_To_Test_Spacing.Text = .STYLE_ATLAS_SPP_Reference_To_Test_Spacing.ToString
            txtStyle_ATLAS_SPP_SpacingBetweenStructures.Text = .STYLE_ATLAS_SPP_SpaceBetweenStructures.ToString
            txtStyle_ATLAS_SPP_SE_TestTraceLength.Text = .STYLE_ATLAS_SPP_SE_TestTraceLength.ToString
            ' The Ref boxes read members named Reference_TraceLength, so control and member names
            ' differ in form, but SE pairs only with SE and DIFF only with DIFF.
            txtStyle_ATLAS_SPP_SE_Ref_TraceLength.Text = .STYLE_ATLAS_SPP_SE_Reference_TraceLength.ToString
            txtStyle_ATLAS_SPP_DIFF_TestTraceLength.Text = .STYLE_ATLAS_SPP_DIFF_TestTraceLength.ToString
            txtStyle_ATLAS_SPP_DIFF_Ref_TraceLength.Text = .STYLE_ATLAS_SPP_DIFF_Reference_TraceLength.ToString
            txtStyle_ATLAS_SPP_ImpedanceTextSize.Text = .STYLE_ATLAS_SPP_ImpedanceTextSize.ToString
            txtStyle_ATLAS_SPP_ImpedanceTextStrokeSize.Text = .STYLE_ATLAS_SPP_ImpedanceTextStrokeSize.ToString
            txtStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing.ToString

            ' The auto-width and inline flags are copied straight; nothing is disabled here when
            ' auto width is on.
            chk_Style_ATLAS_SPP_Coupon_AutoWidth.Checked = .STYLE_ATLAS_SPP_Coupon_AutoWidth
            chk_Style_ATLAS_SPP_Mode_InLine.Checked = .STYLE_ATLAS_SPP_Mode_Inline

            ' Three buttons cover OFF, minimum and maximum stub length; a stored MIN_LENGTH_STUB
            ' sets only the middle button True.
            RadioButton_SPP_ViaStubMode_OFF.Checked = (.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF)
            RadioButton_SPP_ViaStubMode_MinLength.Checked = (.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB)
            RadioButton_SPP_ViaStubMode_MaxLength.Checked = (.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB)
        End With
    End Sub

    ''' <summary>
    ''' Fills the ATLAS DELTA_L3 tab. Three test trace lengths fill three boxes. The fibre weave
    ''' angle and segment count share one box and one combo among the three traces, picked by the
    ''' fibre weave radio button already checked on the form. The tab also carries a 2-or-3 line
    ''' choice and a three-button via stub mode.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L3_Properties()
        With _CEngineRef
            txtStyle_ATLAS_DELTA_L3_Coupon_Length.Text = .STYLE_ATLAS_DELTA_L3_Coupon_Length.ToString
            txtStyle_ATLAS_DELTA_L3_Coupon_Width.Text = .STYLE_ATLAS_DELTA_L3_Coupon_Width.ToString
            txtStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.Text = .STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size.ToString
            txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetX.Text = .STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X.ToString
            txtStyle_ATLAS_DELTA_L3_FirstStructureOffsetY.Text = .STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y.ToString
            ' The Short, Med and Long boxes take the members named 2Inch, 5Inch and 10Inch in that
            ' order; keep that pairing if either side is renamed.
            txtStyle_ATLAS_DELTA_L3_TestTraceLength_Short.Text = .STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch.ToString
            txtStyle_ATLAS_DELTA_L3_TestTraceLength_Med.Text = .STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch.ToString
            txtStyle_ATLAS_DELTA_L3_TestTraceLength_Long.Text = .STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch.ToString
            txtStyle_ATLAS_DELTA_L3_ImpedanceTextSize.Text = .STYLE_ATLAS_DELTA_L3_ImpedanceTextSize.ToString
            txtStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.Text = .STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize.ToString
            txtStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing.ToString

            ' The shared angle box and segments combo show the trace whose button is checked.
            If RadioButton_DELTA_L3_FibreWeave_Long.Checked Then
                ' With Long checked, the angle and segment count come from the _Long members. The
                ' tests run Long, Medium, Short, so Long wins if more than one is checked. With
                ' none checked, both controls keep what they held before this call.
                txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long.ToString
                cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long.ToString
            ElseIf RadioButton_DELTA_L3_FibreWeave_Medium.Checked Then
                ' The Medium branch reads the _Medium members and runs only when Long is not
                ' checked.
                txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium.ToString
                cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium.ToString
            ElseIf RadioButton_DELTA_L3_FibreWeave_Short.Checked Then
                ' The Short branch runs last, only when neither Long nor Medium is checked.
                txtStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle.Text = .STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short.ToString
                cboStyle_ATLAS_DELTA_L3_FibreWeave_Segments.SelectedItem = .STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short.ToString
            End If

            chk_Style_ATLAS_DELTA_L3_Coupon_AutoWidth.Checked = .STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth

            ' The line count is an integer compared with 2 and 3. A stored 3 checks 3_Line and
            ' clears 2_Line, and any other number leaves both unchecked.
            RadioButton_DELTA_L3_2_Line.Checked = (.STYLE_ATLAS_DELTA_L3__2OR3_Line = 2)
            RadioButton_DELTA_L3_3_Line.Checked = (.STYLE_ATLAS_DELTA_L3__2OR3_Line = 3)

            ' Min, Max and None each compare the same member, so the order of these three lines
            ' does not change which button ends up checked.
            RadioButton_DELTA_L3_ViaStubMode_MinLength.Checked = (.STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB)
            RadioButton_DELTA_L3_ViaStubMode_MaxLength.Checked = (.STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB)
            RadioButton_DELTA_L3_ViaStubMode_None.Checked = (.STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF)
        End With
    End Sub

    ''' <summary>
    ''' Fills the ATLAS DELTA_L4 tab, which has the same line count and via stub groups as DELTA_L3.
    ''' It has no anti-pad size or fibre weave controls, and its three trace lengths come from
    ''' members named Short, Medium and Long.
    ''' </summary>
    Private Sub Load_CouponEngine_Members_To_Form_Style_ATLAS_DELTA_L4_Properties()
        With _CEngineRef
            txtStyle_ATLAS_DELTA_L4_Coupon_Length.Text = .STYLE_ATLAS_DELTA_L4_Coupon_Length.ToString
            txtStyle_ATLAS_DELTA_L4_Coupon_Width.Text = .STYLE_ATLAS_DELTA_L4_Coupon_Width.ToString
            txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetX.Text = .STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X.ToString
            txtStyle_ATLAS_DELTA_L4_FirstStructureOffsetY.Text = .STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y.ToString
            ' Here the member suffixes follow the box names, Short to Short, Medium to Med and
            ' Long to Long, unlike DELTA_L3's inch-named members.
            txtStyle_ATLAS_DELTA_L4_TestTraceLength_Short.Text = .STYLE_ATLAS_DELTA_L4_TestTraceLength_Short.ToString
            txtStyle_ATLAS_DELTA_L4_TestTraceLength_Med.Text = .STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium.ToString
            txtStyle_ATLAS_DELTA_L4_TestTraceLength_Long.Text = .STYLE_ATLAS_DELTA_L4_TestTraceLength_Long.ToString
            txtStyle_ATLAS_DELTA_L4_ImpedanceTextSize.Text = .STYLE_ATLAS_DELTA_L4_ImpedanceTextSize.ToString
            txtStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.Text = .STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize.ToString
            txtStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.Text = .STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing.ToString

            chk_Style_ATLAS_DELTA_L4_Coupon_AutoWidth.Checked = .STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth

            ' Same rule as DELTA_L3: a stored 2 checks 2_Line, a stored 3 checks 3_Line, and any
            ' other value checks neither.
            RadioButton_DELTA_L4_2_Line.Checked = (.STYLE_ATLAS_DELTA_L4__2OR3_Line = 2)
            RadioButton_DELTA_L4_3_Line.Checked = (.STYLE_ATLAS_DELTA_L4__2OR3_Line = 3)

            ' A stored OFF sets only the None button True; the Min and Max buttons are both set
            ' False.
            RadioButton_DELTA_L4_ViaStubMode_MinLength.Checked = (.STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB)
            RadioButton_DELTA_L4_ViaStubMode_MaxLength.Checked = (.STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB)
            RadioButton_DELTA_L4_ViaStubMode_None.Checked = (.STYLE_ATLAS_DELTA_L4_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF)
        End With
    End Sub

#End Region

End Class
