' Copies the values entered on the coupon properties form into the coupon engine object held in
' _CEngineRef. There is one private method for each group of settings: global, copper thieving,
' and each coupon style. Each method first parses its numeric text boxes with CSng and assigns
' them to the engine. Then, only when _blnIsScrubbing is False, it copies check boxes, radio
' buttons and combo selections. During scrubbing the engine therefore receives new dimensions
' while its toggles keep their earlier values. Assignments run in order, so a text box that CSng
' rejects throws InvalidCastException and leaves the earlier engine properties changed and the
' later ones untouched.
Imports CouponEngine
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class frmCouponProperties
    Inherits Form


    ''' <summary>
    ''' Writes the coupon-wide outline thickness, power plane cutback and user text metrics. CSng
    ''' parses with the current culture, so the decimal separator typed must match the regional
    ''' settings. Empty text throws instead of giving zero.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Global_Properties()
        _CEngineRef.CouponOutlineThickness = CSng(Me.txtCouponOutlineThickness.Text)
        _CEngineRef.PowerPlane_Edge_Cutback = CSng(Me.txtPowerPlaneEdgeCutback.Text)
        _CEngineRef.UserCouponTextSize = CSng(Me.txtUserTextSize.Text)
        _CEngineRef.UserCouponTextStrokeSize = CSng(Me.txtUserTextStrokeSize.Text)
        _CEngineRef.UserCouponTextAdditionalCharacterSpacing = CSng(Me.txtUserAdditionalCharSpacing.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            ' Toggles are read here and nowhere else in this method, so a scrubbing call never
            ' changes tolerance display or surface-layer text placement.
            _CEngineRef.DisplayImpedanceTolerance = Me.chkDisplayImpedanceTolerance.Checked
            _CEngineRef.AllText_On_UpperSurfaceLayer_On = Me.chkGenerateAllTextOnUpperSurfaceLayer.Checked
            _CEngineRef.AllText_On_LowerSurfaceLayer_On = Me.chkGenerateAllTextOnLowerSurfaceLayer.Checked

            ' If neither render mode radio is checked, no branch runs and the engine keeps its
            ' previous Text_RenderMode. Copper is tested first, so it takes precedence over Ident.
            If Me.RadioButton_TextRenderMode_Copper.Checked = True Then
                _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER
            ElseIf Me.RadioButton_TextRenderMode_Ident.Checked = True Then
                _CEngineRef.Text_RenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT
            End If
        End If

    End Sub

    ''' <summary>
    ''' Copper thieving: the pad size, spacing and minimum clearance are pushed on every call.
    ''' Shape, on/off, alternating pattern and layer scope are pushed only outside scrubbing.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_CopperThieving_Properties()


        _CEngineRef.CopperThievingPadSize = CSng(txtCopperThievingPadSize.Text)
        _CEngineRef.CopperThievingSpacing = CSng(txtCopperThievingSpacing.Text)
        _CEngineRef.CopperThievingMinClearance = CSng(Me.txtCopperThievingMinClearance.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            Dim intIndex As Integer
            ' SelectedIndex is -1 when the combo has no selection; the Select Case below treats
            ' that as "leave unchanged".
            intIndex = Me.ComboBox_ThievingPadShape.SelectedIndex
            ' The case numbers follow the order of the combo items: 0 gives ROUND and 1 gives
            ' SQUARE. No selection (-1) or any other index leaves the engine's shape unchanged.
            ' Reordering the list changes which shape is stored.
            Select Case intIndex
                Case 0 'Round
                    _CEngineRef.CopperThievingPadShape = eSHAPE.ROUND
                Case 1 'Square
                    _CEngineRef.CopperThievingPadShape = eSHAPE.SQUARE
            End Select

            ' Both flags are copied straight from their check boxes, so unchecking either one
            ' turns the feature off in the engine on the next non-scrubbing save.
            _CEngineRef.CopperThievingOn = chk_ApplyCopperThieving.Checked
            _CEngineRef.CopperThieving_Alternating_Pattern = chk_CopperThievingAlternatingPattern.Checked

            ' Two-state mapping: every case other than the all-layers radio being checked stores
            ' False, including the case where neither radio is checked.
            If Me.RadioButton_CopperThieving_Apply_All_Layers.Checked = True Then
                _CEngineRef.CopperThievingApply_On_All_Layers = True
            Else 'outer layers only
                _CEngineRef.CopperThievingApply_On_All_Layers = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Style 1 settings: sizes, offsets, trace and waveguide dimensions, and impedance text metrics
    ''' are parsed unconditionally. The impedance text offset gets a default if its boxes are not
    ''' numeric.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style1_Properties()
        _CEngineRef.STYLE1_Coupon_Length = CSng(Me.txtStyle1_CouponLength.Text)
        _CEngineRef.STYLE1_Coupon_Width = CSng(Me.txtStyle1_CouponWidth.Text)
        _CEngineRef.STYLE1_Signal_Pad_Size = CSng(Me.txtStyle1_Signal_Pad_Size.Text)
        _CEngineRef.STYLE1_Ground_Pad_Size = CSng(Me.txtStyle1_Ground_Pad_Size.Text)
        _CEngineRef.STYLE1_Anti_Pad_Addition_Size = CSng(Me.txtStyle1_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE1_Via_Hole_Size = CSng(Me.txtStyle1_Via_Hole_Size.Text)

        ' Both boxes are parsed before the PointF is built. If the Y text fails, the X value is
        ' not stored either, because the property is assigned only after the whole point exists.
        _CEngineRef.STYLE1_FirstStructureOffset = New PointF(CSng(Me.txtStyle1_FirstStructureOffsetX.Text), CSng(Me.txtStyle1_FirstStructureOffsetY.Text))
        _CEngineRef.STYLE1_TraceLength = CSng(Me.txtStyle1_TraceLength.Text)
        _CEngineRef.STYLE1_SpaceBetweenStructures = CSng(Me.txtStyle1_SpaceBetweenStructures.Text)
        _CEngineRef.STYLE1_CoplanarWaveguideWidth = CSng(Me.txtStyle1_CoplanarWaveguideWidth.Text)
        _CEngineRef.STYLE1_CoplanarGroundPadSize = CSng(Me.txtStyle1_CoplanarGroundPadSize.Text)
        _CEngineRef.STYLE1_CoplanarGroundHoleSize = CSng(Me.txtStyle1_CoplanarGroundHoleSize.Text)
        _CEngineRef.STYLE1_ImpedanceTextSize = CSng(Me.txtStyle1_ImpedanceTextSize.Text)
        _CEngineRef.STYLE1_ImpedanceTextStrokeSize = CSng(Me.txtStyle1_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE1_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle1_ImpedanceTextAdditionalCharSpacing.Text)

        ' Only the impedance text offsets are repaired. A non-numeric X box is overwritten with
        ' the engine's converted inch default, so the form shows the exact value that is then
        ' parsed. ToString and CSng both use the current culture, so this round trip reads back
        ' the same number.
        If Not IsNumeric(txtStyle1_ImpedanceTextOffsetX.Text) Then txtStyle1_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETX_INCH).ToString
        If Not IsNumeric(txtStyle1_ImpedanceTextOffsetY.Text) Then txtStyle1_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1_IMPEDANCETEXTOFFSETY_INCH).ToString
        ' Reads the offset boxes after the repair above, so at this point a blank or non-numeric
        ' offset can no longer throw.
        _CEngineRef.STYLE1_ImpedanceTextOffset = New PointF(CSng(Me.txtStyle1_ImpedanceTextOffsetX.Text), CSng(Me.txtStyle1_ImpedanceTextOffsetY.Text))

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            ' Auto-width and the two inner-layer text options are toggles, so they follow the
            ' scrubbing rule. The RelevantStructsOnly flag is stored even when inner-layer text is
            ' off.
            _CEngineRef.STYLE1_Coupon_AutoWidth = chk_Style1_CouponAutoWidth.Checked
            _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = chk_Style1_ShowTextOnInnerLayers.Checked
            _CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style1_ShowTextOnInnerLayers_RelevantStructsOnly.Checked
        End If


    End Sub

    ''' <summary>
    ''' Style 1M mirrors Style 1 but has no coupon width or auto-width setting. It stores spacing
    ''' between coupons rather than between structures, with its own inch defaults for the offset
    ''' repair.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style1M_Properties()
        _CEngineRef.STYLE1M_Coupon_Length = CSng(Me.txtStyle1M_CouponLength.Text)
        _CEngineRef.STYLE1M_Signal_Pad_Size = CSng(Me.txtStyle1M_Signal_Pad_Size.Text)
        _CEngineRef.STYLE1M_Ground_Pad_Size = CSng(Me.txtStyle1M_Ground_Pad_Size.Text)
        _CEngineRef.STYLE1M_Anti_Pad_Addition_Size = CSng(Me.txtStyle1M_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE1M_Via_Hole_Size = CSng(Me.txtStyle1M_Via_Hole_Size.Text)

        _CEngineRef.STYLE1M_FirstStructureOffset = New PointF(CSng(Me.txtStyle1M_FirstStructureOffsetX.Text), CSng(Me.txtStyle1M_FirstStructureOffsetY.Text))
        _CEngineRef.STYLE1M_TraceLength = CSng(Me.txtStyle1M_TraceLength.Text)
        _CEngineRef.STYLE1M_SpaceBetweenCoupons = CSng(Me.txtStyle1M_SpaceBetweenCoupons.Text)
        _CEngineRef.STYLE1M_CoplanarWaveguideWidth = CSng(Me.txtStyle1M_CoplanarWaveguideWidth.Text)
        _CEngineRef.STYLE1M_CoplanarGroundPadSize = CSng(Me.txtStyle1M_CoplanarGroundPadSize.Text)
        _CEngineRef.STYLE1M_CoplanarGroundHoleSize = CSng(Me.txtStyle1M_CoplanarGroundHoleSize.Text)
        _CEngineRef.STYLE1M_ImpedanceTextSize = CSng(Me.txtStyle1M_ImpedanceTextSize.Text)
        _CEngineRef.STYLE1M_ImpedanceTextStrokeSize = CSng(Me.txtStyle1M_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE1M_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle1M_ImpedanceTextAdditionalCharSpacing.Text)

        ' Same repair as in Style 1, using the Style 1M default constants, so the two styles can
        ' carry different fallback offsets.
        If Not IsNumeric(txtStyle1M_ImpedanceTextOffsetX.Text) Then txtStyle1M_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETX_INCH).ToString
        If Not IsNumeric(txtStyle1M_ImpedanceTextOffsetY.Text) Then txtStyle1M_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE1M_IMPEDANCETEXTOFFSETY_INCH).ToString
        _CEngineRef.STYLE1M_ImpedanceTextOffset = New PointF(CSng(Me.txtStyle1M_ImpedanceTextOffsetX.Text), CSng(Me.txtStyle1M_ImpedanceTextOffsetY.Text))

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            _CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = chk_Style1M_ShowTextOnInnerLayers.Checked
            _CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style1M_ShowTextOnInnerLayers_RelevantStructsOnly.Checked
        End If

    End Sub

    ''' <summary>
    ''' Style 2/3 has no offset repair, so each of its thirteen text boxes must hold text CSng
    ''' accepts, or the method stops partway.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style2_3_Properties()
        _CEngineRef.STYLE2_3_Coupon_Length = CSng(Me.txtStyle2_3_CouponLength.Text)
        _CEngineRef.STYLE2_3_Coupon_Width = CSng(Me.txtStyle2_3_CouponWidth.Text)
        _CEngineRef.STYLE2_3_Signal_Pad_Size = CSng(Me.txtStyle2_3_Signal_Pad_Size.Text)
        _CEngineRef.STYLE2_3_Ground_Pad_Size = CSng(Me.txtStyle2_3_Ground_Pad_Size.Text)
        _CEngineRef.STYLE2_3_Anti_Pad_Addition_Size = CSng(Me.txtStyle2_3_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE2_3_Via_Hole_Size = CSng(Me.txtStyle2_3_Via_Hole_Size.Text)
        _CEngineRef.STYLE2_3_PadToEdgeOffset = CSng(txtStyle2_3_PadToEdgeOffset.Text)
        _CEngineRef.STYLE2_3_SpaceBetweenStructures = CSng(txtStyle2_3_SpaceBetweenStructures.Text)
        ' The additional structure Y offset is a single value here, not a PointF, unlike the
        ' first-structure offsets of the other styles.
        _CEngineRef.STYLE2_3_AdditionalStructureYOffset = CSng(Me.txtStyle2_3_AdditonalStructureYOffset.Text)
        _CEngineRef.STYLE2_3_AngledTraceDistance = CSng(Me.txtStyle2_3_AngledTraceDistance.Text)
        _CEngineRef.STYLE2_3_ImpedanceTextSize = CSng(Me.txtStyle2_3_ImpedanceTextSize.Text)
        _CEngineRef.STYLE2_3_ImpedanceTextStrokeSize = CSng(Me.txtStyle2_3_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE2_3_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle2_3_ImpedanceTextAdditionalCharSpacing.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            ' Five toggles are guarded here, including IgnoreMinimumLimits. While scrubbing, the
            ' engine keeps applying whatever minimum-limit choice was last saved.
            _CEngineRef.STYLE2_3_StructurePlacementPattern = chk_Style2_3_StructPlacementPattern.Checked
            _CEngineRef.STYLE2_3_Coupon_AutoWidth = chk_Style2_3_CouponAutoWidth.Checked
            _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers = chk_Style2_3_ShowTextOnInnerLayers.Checked
            _CEngineRef.STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = chk_Style2_3_ShowTextOnInnerLayers_RelevantStructsOnly.Checked
            _CEngineRef.STYLE2_3_IgnoreMinimumLimits = chk_Style2_3_IgnoreMinimumLimit.Checked

        End If
    End Sub

    ''' <summary>
    ''' Style 4 settings: launch pad offsets are stored separately, X measured from the edge and Y
    ''' from the center, rather than as one point.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_Style4_Properties()

        _CEngineRef.STYLE4_Coupon_Length = CSng(Me.txtStyle4_CouponLength.Text)
        _CEngineRef.STYLE4_Coupon_Width = CSng(Me.txtStyle4_CouponWidth.Text)
        _CEngineRef.STYLE4_Signal_Pad_Size = CSng(Me.txtStyle4_Signal_Pad_Size.Text)
        _CEngineRef.STYLE4_Ground_Pad_Size = CSng(Me.txtStyle4_Ground_Pad_Size.Text)
        _CEngineRef.STYLE4_Anti_Pad_Addition_Size = CSng(Me.txtStyle4_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE4_Via_Hole_Size = CSng(Me.txtStyle4_Via_Hole_Size.Text)
        _CEngineRef.STYLE4_LaunchPadOffset_X_FromEdge = CSng(Me.txtStyle4_LaunchPadOffsetX_FromEdge.Text)
        _CEngineRef.STYLE4_LaunchPadOffset_Y_FromCenter = CSng(Me.txtStyle4_LaunchPadOffsetY_FromCenter.Text)
        _CEngineRef.STYLE4_SpaceBetweenStructures = CSng(txtStyle4_SpaceBetweenStructures.Text)
        _CEngineRef.STYLE4_ImpedanceTextSize = CSng(Me.txtStyle4_ImpedanceTextSize.Text)
        _CEngineRef.STYLE4_ImpedanceTextStrokeSize = CSng(Me.txtStyle4_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE4_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle4_ImpedanceTextAdditionalCharSpacing.Text)
        ' Guard trace separation is written on every call, whether or not the guard rail check box
        ' below is on, so the value is kept for when rails are enabled.
        _CEngineRef.STYLE4_Guard_Trace_Separation = CSng(Me.txtStyle4_GuardTraceSeparation.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            _CEngineRef.STYLE4_Coupon_AutoWidth = chk_Style4_CouponAutoWidth.Checked
            ' Launch pads at both ends and guard rails are toggles, copied only outside scrubbing
            ' like the auto-width flag.
            _CEngineRef.STYLE4_LaunchPadsBothEnds = chk_Style4_LaunchPadsAtBothEnds.Checked
            _CEngineRef.STYLE4_Use_Guard_Rails = chk_Style4_UseGuardRails.Checked
        End If
    End Sub

    ''' <summary>
    ''' SMA1 settings follow the Style 2/3 layout of pad-to-edge offset, structure spacing, extra Y
    ''' offset and angled trace distance, with no offset repair.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_StyleSMA1_Properties()

        _CEngineRef.STYLE_SMA1_Coupon_Length = CSng(Me.txtStyle_SMA1_CouponLength.Text)
        _CEngineRef.STYLE_SMA1_Coupon_Width = CSng(Me.txtStyle_SMA1_CouponWidth.Text)
        _CEngineRef.STYLE_SMA1_Signal_Pad_Size = CSng(Me.txtStyle_SMA1_Signal_Pad_Size.Text)
        _CEngineRef.STYLE_SMA1_Ground_Pad_Size = CSng(Me.txtStyle_SMA1_Ground_Pad_Size.Text)
        _CEngineRef.STYLE_SMA1_Anti_Pad_Addition_Size = CSng(Me.txtStyle_SMA1_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE_SMA1_Via_Hole_Size = CSng(Me.txtStyle_SMA1_Via_Hole_Size.Text)
        _CEngineRef.STYLE_SMA1_PadToEdgeOffset = CSng(Me.txtStyle_SMA1_PadToEdgeOffset.Text)
        _CEngineRef.STYLE_SMA1_SpaceBetweenStructures = CSng(Me.txtStyle_SMA1_SpaceBetweenStructures.Text)
        _CEngineRef.STYLE_SMA1_AdditionalStructureYOffset = CSng(Me.txtStyle_SMA1_AdditonalStructureYOffset.Text)
        _CEngineRef.STYLE_SMA1_AngledTraceDistance = CSng(Me.txtStyle_SMA1_AngledTraceDistance.Text)
        _CEngineRef.STYLE_SMA1_ImpedanceTextSize = CSng(Me.txtStyle_SMA1_ImpedanceTextSize.Text)
        _CEngineRef.STYLE_SMA1_ImpedanceTextStrokeSize = CSng(Me.txtStyle_SMA1_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE_SMA1_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle_SMA1_ImpedanceTextAdditionalCharSpacing.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            _CEngineRef.STYLE_SMA1_Coupon_AutoWidth = chk_Style_SMA1_CouponAutoWidth.Checked
            ' The intermediate signal pads flag is a toggle and so keeps its last saved engine
            ' value while scrubbing.
            _CEngineRef.STYLE_SMA1_Intermediate_Signal_Pads = chk_Style_SMA1_Intermediate_SignalPads.Checked
        End If
    End Sub

    ''' <summary>
    ''' SMA2 settings use a first-structure offset point and a trace length. It is the third method
    ''' with an impedance text offset repair, using its own inch defaults.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_StyleSMA2_Properties()

        _CEngineRef.STYLE_SMA2_Coupon_Length = CSng(Me.txtStyle_SMA2_CouponLength.Text)
        _CEngineRef.STYLE_SMA2_Coupon_Width = CSng(Me.txtStyle_SMA2_CouponWidth.Text)
        _CEngineRef.STYLE_SMA2_Signal_Pad_Size = CSng(Me.txtStyle_SMA2_Signal_Pad_Size.Text)
        _CEngineRef.STYLE_SMA2_Ground_Pad_Size = CSng(Me.txtStyle_SMA2_Ground_Pad_Size.Text)
        _CEngineRef.STYLE_SMA2_Anti_Pad_Addition_Size = CSng(Me.txtStyle_SMA2_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE_SMA2_Via_Hole_Size = CSng(Me.txtStyle_SMA2_Via_Hole_Size.Text)
        _CEngineRef.STYLE_SMA2_FirstStructureOffset = New PointF(CSng(Me.txtStyle_SMA2_FirstStructureOffsetX.Text), CSng(Me.txtStyle_SMA2_FirstStructureOffsetY.Text))
        _CEngineRef.STYLE_SMA2_TraceLength = CSng(Me.txtStyle_SMA2_TraceLength.Text)
        _CEngineRef.STYLE_SMA2_ImpedanceTextSize = CSng(Me.txtStyle_SMA2_ImpedanceTextSize.Text)
        _CEngineRef.STYLE_SMA2_ImpedanceTextStrokeSize = CSng(Me.txtStyle_SMA2_ImpedanceTextStrokeSize.Text)
        _CEngineRef.STYLE_SMA2_ImpedanceTextAdditionalCharSpacing = CSng(Me.txtStyle_SMA2_ImpedanceTextAdditionalCharSpacing.Text)

        ' A non-numeric X or Y box is each replaced independently, so a valid X is kept while only
        ' an invalid Y is reset.
        If Not IsNumeric(txtStyle_SMA2_ImpedanceTextOffsetX.Text) Then txtStyle_SMA2_ImpedanceTextOffsetX.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETX_INCH).ToString
        If Not IsNumeric(txtStyle_SMA2_ImpedanceTextOffsetY.Text) Then txtStyle_SMA2_ImpedanceTextOffsetY.Text = _CEngineRef.Convert_Default_Inch_To_CurrentUnits(_sngDEFAULT_STYLE_SMA2_IMPEDANCETEXTOFFSETY_INCH).ToString
        _CEngineRef.STYLE_SMA2_ImpedanceTextOffset = New PointF(CSng(Me.txtStyle_SMA2_ImpedanceTextOffsetX.Text), CSng(Me.txtStyle_SMA2_ImpedanceTextOffsetY.Text))
        ' Applies the same scrubbing rule as the other methods: auto-width and intermediate signal
        ' pads are copied only when not scrubbing.
        If _blnIsScrubbing = False Then
            _CEngineRef.STYLE_SMA2_Coupon_AutoWidth = chk_Style_SMA2_CouponAutoWidth.Checked
            _CEngineRef.STYLE_SMA2_Intermediate_Signal_Pads = chk_Style_SMA2_Intermediate_SignalPads.Checked
        End If
    End Sub

    ''' <summary>
    ''' RIE settings carry test and reference trace lengths, a trace angle and a zig-zag segment
    ''' length, and have no impedance text fields.
    ''' </summary>
    Private Sub Save_FormData_To_CouponEngine_Members_StyleRIE_Properties()

        _CEngineRef.STYLE_RIE_Coupon_Length = CSng(Me.txtStyle_RIE_CouponLength.Text)
        _CEngineRef.STYLE_RIE_Coupon_Width = CSng(Me.txtStyle_RIE_CouponWidth.Text)
        _CEngineRef.STYLE_RIE_Signal_Pad_Size = CSng(Me.txtStyle_RIE_Signal_Pad_Size.Text)
        _CEngineRef.STYLE_RIE_Ground_Pad_Size = CSng(Me.txtStyle_RIE_Ground_Pad_Size.Text)
        _CEngineRef.STYLE_RIE_Anti_Pad_Addition_Size = CSng(Me.txtStyle_RIE_Anti_Pad_Additional_Size.Text)
        _CEngineRef.STYLE_RIE_Via_Hole_Size = CSng(Me.txtStyle_RIE_Via_Hole_Size.Text)
        _CEngineRef.STYLE_RIE_FirstStructureOffset = New PointF(CSng(Me.txtStyle_RIE_FirstStructureOffsetX.Text), CSng(Me.txtStyle_RIE_FirstStructureOffsetY.Text))
        _CEngineRef.STYLE_RIE_SpaceBetweenStructures = CSng(Me.txtStyle_RIE_SpacingBetweenStructures.Text)
        _CEngineRef.STYLE_RIE_TestTraceLength = CSng(Me.txtStyle_RIE_TestTraceLength.Text)
        _CEngineRef.STYLE_RIE_ReferenceTraceLength = CSng(Me.txtStyle_RIE_ReferenceTraceLength.Text)
        ' The angle text is stored unchanged as a degree value. No range is checked here, so any
        ' number CSng accepts, negative or above 360, reaches the engine.
        _CEngineRef.STYLE_RIE_TraceAngle_Degrees = CSng(Me.txtStyle_RIE_TraceAngle.Text)
        ' The zig-zag segment length is written on every call, even when the zig-zag toggle is
        ' off, so it stays ready when routing is turned on.
        _CEngineRef.STYLE_RIE_ZigZag_Routing_Trace_Segment_Length = CSng(Me.txtStyle_RIE_ZigZag_Routing_TestTraceSegmentLength.Text)

        'do not assign form properties to the system if this is a "live" callback event (e.g user not yet finished data entry or if we are scrubbing through properties.
        If _blnIsScrubbing = False Then
            ' Auto-width and zig-zag routing on/off follow the scrubbing rule. Turning zig-zag off
            ' here does not clear the stored segment length.
            _CEngineRef.STYLE_RIE_Coupon_AutoWidth = chk_Style_RIE_CouponAutoWidth.Checked
            _CEngineRef.STYLE_RIE_ZigZag_Routing_On = chk_Style_RIE_ZigZag_Routing_toggle.Checked
        End If
    End Sub

End Class
