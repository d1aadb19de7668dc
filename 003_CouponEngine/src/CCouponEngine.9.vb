Option Explicit On
Option Strict On

Imports ControlledImpedanceStructures
Imports Metrics
Imports StackLayerData

Partial Public Class CCouponEngine

#Region " Units "

    ''' <summary>
    ''' Every coupon and style dimension is rescaled in two passes: first divided back to inches,
    ''' then multiplied into the target units. For example, 10 mils becomes 10 / 1000 = 0.01 in,
    ''' then 0.01 * 25.4 = 0.254 mm. Any new dimension property has to be added to both passes. If
    ''' it is added to only one, it ends up scaled only one way.
    ''' </summary>
    Public Sub ConvertPropertyUnits(ByVal UnitsFrom As CUnits.eUNITS, ByVal UnitsTo As CUnits.eUNITS)
        'This sub will convert all of the property values in the caller units to the new units
        If UnitsFrom = UnitsTo Then Exit Sub

        ' Single precision is used throughout, so repeated conversions back and forth can drift
        ' slightly. For example, inches to microns and back may not return the exact starting
        ' value.
        Dim UnitsScaleFactor As Single

        'Scale so that the values are rebased to inches
        UnitsScaleFactor = GetUnitsConversionFactor(UnitsFrom)
        ' The second pass uses the same per-inch factors as the Select Case below. The two passes
        ' only cancel correctly if GetUnitsConversionFactor returns the same factor for a unit as
        ' that Select Case does.
        CouponSize = New System.Drawing.SizeF(CouponSize.Width / UnitsScaleFactor, CouponSize.Height / UnitsScaleFactor)
        ' SizeF is a structure, so Width and Height cannot be assigned through the property. A new
        ' SizeF is built from the scaled values instead.
        UserCouponTextSize /= UnitsScaleFactor
        UserCouponTextStrokeSize /= UnitsScaleFactor
        UserCouponTextAdditionalCharacterSpacing /= UnitsScaleFactor
        CopperThievingPadSize /= UnitsScaleFactor
        CopperThievingSpacing /= UnitsScaleFactor
        CopperThievingMinClearance /= UnitsScaleFactor
        CouponOutlineThickness /= UnitsScaleFactor 'Added 1.1.1.5
        PowerPlane_Edge_Cutback /= UnitsScaleFactor 'Added 1.1.2.1

        Soldermask_Pad_Oversize /= UnitsScaleFactor 'Added 1.2.3.8

        'Style 1 Values
        STYLE1_Coupon_Length /= UnitsScaleFactor
        STYLE1_Coupon_Width /= UnitsScaleFactor
        STYLE1_Signal_Pad_Size /= UnitsScaleFactor
        STYLE1_Ground_Pad_Size /= UnitsScaleFactor
        STYLE1_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE1_Via_Hole_Size /= UnitsScaleFactor
        STYLE1_SpaceBetweenStructures /= UnitsScaleFactor
        ' PointF is a structure, so X and Y cannot be set through the property. A new PointF is
        ' built from the scaled values instead. The same pattern applies to every offset below.
        STYLE1_FirstStructureOffset = New System.Drawing.PointF(STYLE1_FirstStructureOffset.X / UnitsScaleFactor, STYLE1_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE1_TraceLength /= UnitsScaleFactor
        STYLE1_CoplanarWaveguideWidth /= UnitsScaleFactor
        STYLE1_CoplanarGroundPadSize /= UnitsScaleFactor
        STYLE1_CoplanarGroundHoleSize /= UnitsScaleFactor
        STYLE1_ImpedanceTextOffset = New System.Drawing.PointF(STYLE1_ImpedanceTextOffset.X / UnitsScaleFactor, STYLE1_ImpedanceTextOffset.Y / UnitsScaleFactor)
        STYLE1_ImpedanceTextSize /= UnitsScaleFactor
        STYLE1_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE1_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE1_StructuresRight_Extent /= UnitsScaleFactor

        'Style 1 Multistrip Values added 1.1.1.9
        STYLE1M_Coupon_Length /= UnitsScaleFactor
        STYLE1M_Signal_Pad_Size /= UnitsScaleFactor
        STYLE1M_Ground_Pad_Size /= UnitsScaleFactor
        STYLE1M_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE1M_Via_Hole_Size /= UnitsScaleFactor
        STYLE1M_SpaceBetweenCoupons /= UnitsScaleFactor
        STYLE1M_FirstStructureOffset = New System.Drawing.PointF(STYLE1M_FirstStructureOffset.X / UnitsScaleFactor, STYLE1M_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE1M_TraceLength /= UnitsScaleFactor
        STYLE1M_CoplanarWaveguideWidth /= UnitsScaleFactor
        STYLE1M_CoplanarGroundPadSize /= UnitsScaleFactor
        STYLE1M_CoplanarGroundHoleSize /= UnitsScaleFactor
        STYLE1M_ImpedanceTextOffset = New System.Drawing.PointF(STYLE1M_ImpedanceTextOffset.X / UnitsScaleFactor, STYLE1M_ImpedanceTextOffset.Y / UnitsScaleFactor)
        STYLE1M_ImpedanceTextSize /= UnitsScaleFactor
        STYLE1M_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE1M_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE1M_StructuresRight_Extent /= UnitsScaleFactor

        'Style 2 Values 1.3.1.0
        STYLE2_3_Coupon_Length /= UnitsScaleFactor
        STYLE2_3_Coupon_Width /= UnitsScaleFactor
        STYLE2_3_Signal_Pad_Size /= UnitsScaleFactor
        STYLE2_3_Ground_Pad_Size /= UnitsScaleFactor
        STYLE2_3_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE2_3_Via_Hole_Size /= UnitsScaleFactor
        STYLE2_3_ImpedanceTextSize /= UnitsScaleFactor
        STYLE2_3_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE2_3_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE2_3_PadToEdgeOffset /= UnitsScaleFactor
        STYLE2_3_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE2_3_AdditionalStructureYOffset /= UnitsScaleFactor
        STYLE2_3_AngledTraceDistance /= UnitsScaleFactor
        STYLE2_3_MaxVerticalDistanceUsed /= UnitsScaleFactor

        'Style 4 Values 1.3.9.2
        STYLE4_Coupon_Length /= UnitsScaleFactor
        STYLE4_Coupon_Width /= UnitsScaleFactor
        STYLE4_Signal_Pad_Size /= UnitsScaleFactor
        STYLE4_Ground_Pad_Size /= UnitsScaleFactor
        STYLE4_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE4_Via_Hole_Size /= UnitsScaleFactor
        STYLE4_ImpedanceTextSize /= UnitsScaleFactor
        STYLE4_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE4_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE4_LaunchPadOffset_X_FromEdge /= UnitsScaleFactor
        STYLE4_LaunchPadOffset_Y_FromCenter /= UnitsScaleFactor
        STYLE4_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE4_Guard_Trace_Separation /= UnitsScaleFactor

        'SMA Style 1 Values 1.3.9.2
        STYLE_SMA1_Coupon_Length /= UnitsScaleFactor
        STYLE_SMA1_Coupon_Width /= UnitsScaleFactor
        STYLE_SMA1_Signal_Pad_Size /= UnitsScaleFactor
        STYLE_SMA1_Ground_Pad_Size /= UnitsScaleFactor
        STYLE_SMA1_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE_SMA1_Via_Hole_Size /= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextSize /= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE_SMA1_PadToEdgeOffset /= UnitsScaleFactor
        STYLE_SMA1_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE_SMA1_AdditionalStructureYOffset /= UnitsScaleFactor
        STYLE_SMA1_AngledTraceDistance /= UnitsScaleFactor

        'SMA Style 2 Values 1.3.9.5
        STYLE_SMA2_Coupon_Length /= UnitsScaleFactor
        STYLE_SMA2_Coupon_Width /= UnitsScaleFactor
        STYLE_SMA2_Signal_Pad_Size /= UnitsScaleFactor
        STYLE_SMA2_Ground_Pad_Size /= UnitsScaleFactor
        STYLE_SMA2_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE_SMA2_Via_Hole_Size /= UnitsScaleFactor
        STYLE_SMA2_TraceLength /= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextSize /= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextOffset = New System.Drawing.PointF(STYLE_SMA2_ImpedanceTextOffset.X / UnitsScaleFactor, STYLE_SMA2_ImpedanceTextOffset.Y / UnitsScaleFactor)
        STYLE_SMA2_FirstStructureOffset = New System.Drawing.PointF(STYLE_SMA2_FirstStructureOffset.X / UnitsScaleFactor, STYLE_SMA2_FirstStructureOffset.Y / UnitsScaleFactor)

        'REI Style Values 1.4.2.1
        STYLE_RIE_Coupon_Length /= UnitsScaleFactor
        STYLE_RIE_Coupon_Width /= UnitsScaleFactor
        STYLE_RIE_Signal_Pad_Size /= UnitsScaleFactor
        STYLE_RIE_Ground_Pad_Size /= UnitsScaleFactor
        STYLE_RIE_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE_RIE_Via_Hole_Size /= UnitsScaleFactor
        STYLE_RIE_FirstStructureOffset = New System.Drawing.PointF(STYLE_RIE_FirstStructureOffset.X / UnitsScaleFactor, STYLE_RIE_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_RIE_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE_RIE_TestTraceLength /= UnitsScaleFactor 'Added 1.5.0.10
        STYLE_RIE_ReferenceTraceLength /= UnitsScaleFactor
        STYLE_RIE_ZigZag_Routing_Trace_Segment_Length /= UnitsScaleFactor '1.5.9.0

        'INGUN Style Values 1.7.1.6
        STYLE_INGUN_Coupon_Length /= UnitsScaleFactor
        STYLE_INGUN_Coupon_Width /= UnitsScaleFactor
        STYLE_INGUN_Signal_Pad_Size /= UnitsScaleFactor
        STYLE_INGUN_Ground_Pad_Size /= UnitsScaleFactor
        STYLE_INGUN_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE_INGUN_Via_Hole_Size /= UnitsScaleFactor
        STYLE_INGUN_FirstStructureOffset = New System.Drawing.PointF(STYLE_INGUN_FirstStructureOffset.X / UnitsScaleFactor, STYLE_INGUN_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_INGUN_SpaceBetweenPads /= UnitsScaleFactor
        STYLE_INGUN_TestTraceLength /= UnitsScaleFactor
        STYLE_INGUN_ImpedanceTextSize /= UnitsScaleFactor 'Added 1.7.2.3
        STYLE_INGUN_ImpedanceTextStrokeSize /= UnitsScaleFactor 'Added 1.7.2.3
        STYLE_INGUN_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor 'Added 1.8.0.4

        'Atlas GGB Style Values 1.9.2.1
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X / UnitsScaleFactor, STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth /= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize /= UnitsScaleFactor 'Added 1.11.0.7
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize /= UnitsScaleFactor 'Added 1.11.0.7
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor 'Added 1.11.3.2

        'Atlas SPP Style Values 1.9.2.2
        STYLE_ATLAS_SPP_Coupon_Length /= UnitsScaleFactor
        STYLE_ATLAS_SPP_Coupon_Width /= UnitsScaleFactor
        STYLE_ATLAS_SPP_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_SPP_FirstStructureOffset.X / UnitsScaleFactor, STYLE_ATLAS_SPP_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_ATLAS_SPP_Reference_To_Test_Spacing /= UnitsScaleFactor
        STYLE_ATLAS_SPP_SE_TestTraceLength /= UnitsScaleFactor
        STYLE_ATLAS_SPP_SE_Reference_TraceLength /= UnitsScaleFactor
        STYLE_ATLAS_SPP_DIFF_TestTraceLength /= UnitsScaleFactor
        STYLE_ATLAS_SPP_DIFF_Reference_TraceLength /= UnitsScaleFactor
        STYLE_ATLAS_SPP_SpaceBetweenStructures /= UnitsScaleFactor
        STYLE_ATLAS_SPP_ImpedanceTextSize /= UnitsScaleFactor 'Added 1.11.2.4
        STYLE_ATLAS_SPP_ImpedanceTextStrokeSize /= UnitsScaleFactor 'Added 1.11.2.4
        STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor 'Added 1.11.3.2

        'Atlas Delta L3 Style Values 2.0.0.0
        STYLE_ATLAS_DELTA_L3_Coupon_Length /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_Coupon_Width /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X / UnitsScaleFactor, STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextSize /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor

        'Atlas Delta L4 Style Values 2.0.3.0
        STYLE_ATLAS_DELTA_L4_Coupon_Length /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_Coupon_Width /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X / UnitsScaleFactor, STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y / UnitsScaleFactor)
        STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Short /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Long /= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_ImpedanceTextSize /= UnitsScaleFactor 'Added 1.11.2.6
        STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize /= UnitsScaleFactor 'Added 1.11.2.6
        STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing /= UnitsScaleFactor 'Added 1.11.3.2

        'Now multiply by the scale factor based on the units specified for the target
        Select Case UnitsTo
            ' NONE and INCHES both use a factor of 1, so after the first pass those values stay in
            ' inches. If UnitsTo matches none of these cases, UnitsScaleFactor keeps the factor
            ' from the first pass. The values then go back to their starting units.
            Case CUnits.eUNITS.NONE
                UnitsScaleFactor = 1
            Case CUnits.eUNITS.MICRONS
                UnitsScaleFactor = 25400
            Case CUnits.eUNITS.MM
                UnitsScaleFactor = 25.4
            Case CUnits.eUNITS.MILS
                UnitsScaleFactor = 1000
            Case CUnits.eUNITS.INCHES
                UnitsScaleFactor = 1
        End Select
        ' From here the list mirrors the divide pass above. The order within a style group does
        ' not matter, because each property is scaled independently. What matters is that the same
        ' set of properties appears in both passes.
        CouponSize = New System.Drawing.SizeF(CouponSize.Width * UnitsScaleFactor, CouponSize.Height * UnitsScaleFactor)
        CouponOutlineThickness *= UnitsScaleFactor 'Added 1.1.1.5
        PowerPlane_Edge_Cutback *= UnitsScaleFactor 'Added 1.1.2.1
        UserCouponTextSize *= UnitsScaleFactor
        UserCouponTextStrokeSize *= UnitsScaleFactor
        UserCouponTextAdditionalCharacterSpacing *= UnitsScaleFactor
        CopperThievingPadSize *= UnitsScaleFactor
        CopperThievingSpacing *= UnitsScaleFactor
        CopperThievingMinClearance *= UnitsScaleFactor
        Soldermask_Pad_Oversize *= UnitsScaleFactor 'Added 1.2.3.8

        'Style 1 Values
        STYLE1_Coupon_Length *= UnitsScaleFactor
        STYLE1_Coupon_Width *= UnitsScaleFactor
        STYLE1_Signal_Pad_Size *= UnitsScaleFactor
        STYLE1_Ground_Pad_Size *= UnitsScaleFactor
        STYLE1_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE1_Via_Hole_Size *= UnitsScaleFactor
        STYLE1_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE1_FirstStructureOffset = New System.Drawing.PointF(STYLE1_FirstStructureOffset.X * UnitsScaleFactor, STYLE1_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE1_TraceLength *= UnitsScaleFactor
        STYLE1_CoplanarWaveguideWidth *= UnitsScaleFactor
        STYLE1_CoplanarGroundPadSize *= UnitsScaleFactor
        STYLE1_CoplanarGroundHoleSize *= UnitsScaleFactor
        STYLE1_ImpedanceTextOffset = New System.Drawing.PointF(STYLE1_ImpedanceTextOffset.X * UnitsScaleFactor, STYLE1_ImpedanceTextOffset.Y * UnitsScaleFactor)
        STYLE1_ImpedanceTextSize *= UnitsScaleFactor
        STYLE1_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE1_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE1_StructuresRight_Extent *= UnitsScaleFactor

        'Style 1 Multistrip Values added 1.1.1.9
        STYLE1M_Coupon_Length *= UnitsScaleFactor
        STYLE1M_Signal_Pad_Size *= UnitsScaleFactor
        STYLE1M_Ground_Pad_Size *= UnitsScaleFactor
        STYLE1M_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE1M_Via_Hole_Size *= UnitsScaleFactor
        STYLE1M_SpaceBetweenCoupons *= UnitsScaleFactor
        STYLE1M_FirstStructureOffset = New System.Drawing.PointF(STYLE1M_FirstStructureOffset.X * UnitsScaleFactor, STYLE1M_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE1M_TraceLength *= UnitsScaleFactor
        STYLE1M_CoplanarWaveguideWidth *= UnitsScaleFactor
        STYLE1M_CoplanarGroundPadSize *= UnitsScaleFactor
        STYLE1M_CoplanarGroundHoleSize *= UnitsScaleFactor
        STYLE1M_ImpedanceTextOffset = New System.Drawing.PointF(STYLE1M_ImpedanceTextOffset.X * UnitsScaleFactor, STYLE1M_ImpedanceTextOffset.Y * UnitsScaleFactor)
        STYLE1M_ImpedanceTextSize *= UnitsScaleFactor
        STYLE1M_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE1M_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE1M_StructuresRight_Extent *= UnitsScaleFactor

        'Style 2 Values 1.3.1.0
        STYLE2_3_Coupon_Length *= UnitsScaleFactor
        STYLE2_3_Coupon_Width *= UnitsScaleFactor
        STYLE2_3_Signal_Pad_Size *= UnitsScaleFactor
        STYLE2_3_Ground_Pad_Size *= UnitsScaleFactor
        STYLE2_3_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE2_3_Via_Hole_Size *= UnitsScaleFactor
        STYLE2_3_ImpedanceTextSize *= UnitsScaleFactor
        STYLE2_3_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE2_3_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE2_3_PadToEdgeOffset *= UnitsScaleFactor
        STYLE2_3_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE2_3_AdditionalStructureYOffset *= UnitsScaleFactor
        STYLE2_3_AngledTraceDistance *= UnitsScaleFactor
        STYLE2_3_MaxVerticalDistanceUsed *= UnitsScaleFactor

        'Style 4 Values 1.3.9.2
        STYLE4_Coupon_Length *= UnitsScaleFactor
        STYLE4_Coupon_Width *= UnitsScaleFactor
        STYLE4_Signal_Pad_Size *= UnitsScaleFactor
        STYLE4_Ground_Pad_Size *= UnitsScaleFactor
        STYLE4_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE4_Via_Hole_Size *= UnitsScaleFactor
        STYLE4_ImpedanceTextSize *= UnitsScaleFactor
        STYLE4_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE4_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE4_LaunchPadOffset_X_FromEdge *= UnitsScaleFactor
        STYLE4_LaunchPadOffset_Y_FromCenter *= UnitsScaleFactor
        STYLE4_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE4_Guard_Trace_Separation *= UnitsScaleFactor

        'SMA Style 1 Values 1.3.9.2
        STYLE_SMA1_Coupon_Length *= UnitsScaleFactor
        STYLE_SMA1_Coupon_Width *= UnitsScaleFactor
        STYLE_SMA1_Signal_Pad_Size *= UnitsScaleFactor
        STYLE_SMA1_Ground_Pad_Size *= UnitsScaleFactor
        STYLE_SMA1_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE_SMA1_Via_Hole_Size *= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextSize *= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE_SMA1_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE_SMA1_PadToEdgeOffset *= UnitsScaleFactor
        STYLE_SMA1_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE_SMA1_AdditionalStructureYOffset *= UnitsScaleFactor
        STYLE_SMA1_AngledTraceDistance *= UnitsScaleFactor

        'SMA Style 2 Values 1.3.9.5
        STYLE_SMA2_Coupon_Length *= UnitsScaleFactor
        STYLE_SMA2_Coupon_Width *= UnitsScaleFactor
        STYLE_SMA2_Signal_Pad_Size *= UnitsScaleFactor
        STYLE_SMA2_Ground_Pad_Size *= UnitsScaleFactor
        STYLE_SMA2_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE_SMA2_Via_Hole_Size *= UnitsScaleFactor
        STYLE_SMA2_TraceLength *= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextSize *= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor
        STYLE_SMA2_ImpedanceTextOffset = New System.Drawing.PointF(STYLE_SMA2_ImpedanceTextOffset.X * UnitsScaleFactor, STYLE_SMA2_ImpedanceTextOffset.Y * UnitsScaleFactor)
        STYLE_SMA2_FirstStructureOffset = New System.Drawing.PointF(STYLE_SMA2_FirstStructureOffset.X * UnitsScaleFactor, STYLE_SMA2_FirstStructureOffset.Y * UnitsScaleFactor)

        'REI Style Values 1.4.2.1
        STYLE_RIE_Coupon_Length *= UnitsScaleFactor
        STYLE_RIE_Coupon_Width *= UnitsScaleFactor
        STYLE_RIE_Signal_Pad_Size *= UnitsScaleFactor
        STYLE_RIE_Ground_Pad_Size *= UnitsScaleFactor
        STYLE_RIE_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE_RIE_Via_Hole_Size *= UnitsScaleFactor
        STYLE_RIE_FirstStructureOffset = New System.Drawing.PointF(STYLE_RIE_FirstStructureOffset.X * UnitsScaleFactor, STYLE_RIE_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_RIE_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE_RIE_TestTraceLength *= UnitsScaleFactor 'Added 1.5.0.10
        STYLE_RIE_ReferenceTraceLength *= UnitsScaleFactor
        STYLE_RIE_ZigZag_Routing_Trace_Segment_Length *= UnitsScaleFactor '1.5.9.0

        'INGUN Style Values 1.7.1.6
        STYLE_INGUN_Coupon_Length *= UnitsScaleFactor
        STYLE_INGUN_Coupon_Width *= UnitsScaleFactor
        STYLE_INGUN_Signal_Pad_Size *= UnitsScaleFactor
        STYLE_INGUN_Ground_Pad_Size *= UnitsScaleFactor
        STYLE_INGUN_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE_INGUN_Via_Hole_Size *= UnitsScaleFactor
        STYLE_INGUN_FirstStructureOffset = New System.Drawing.PointF(STYLE_INGUN_FirstStructureOffset.X * UnitsScaleFactor, STYLE_INGUN_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_INGUN_SpaceBetweenPads *= UnitsScaleFactor
        STYLE_INGUN_TestTraceLength *= UnitsScaleFactor
        STYLE_INGUN_ImpedanceTextSize *= UnitsScaleFactor 'Added 1.7.2.3
        STYLE_INGUN_ImpedanceTextStrokeSize *= UnitsScaleFactor 'Added 1.7.2.3
        STYLE_INGUN_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor 'Added 1.8.0.4

        'Atlas GGB Style Values 1.9.2.1
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X * UnitsScaleFactor, STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth *= UnitsScaleFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize *= UnitsScaleFactor 'Added 1.11.0.7
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize *= UnitsScaleFactor 'Added 1.11.0.7
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor 'Added 1.11.3.2

        'Atlas SPP Style Values 1.9.2.2
        STYLE_ATLAS_SPP_Coupon_Length *= UnitsScaleFactor
        STYLE_ATLAS_SPP_Coupon_Width *= UnitsScaleFactor
        STYLE_ATLAS_SPP_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_SPP_FirstStructureOffset.X * UnitsScaleFactor, STYLE_ATLAS_SPP_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_ATLAS_SPP_Reference_To_Test_Spacing *= UnitsScaleFactor
        STYLE_ATLAS_SPP_SE_TestTraceLength *= UnitsScaleFactor
        STYLE_ATLAS_SPP_SE_Reference_TraceLength *= UnitsScaleFactor
        STYLE_ATLAS_SPP_DIFF_TestTraceLength *= UnitsScaleFactor
        STYLE_ATLAS_SPP_DIFF_Reference_TraceLength *= UnitsScaleFactor
        STYLE_ATLAS_SPP_SpaceBetweenStructures *= UnitsScaleFactor
        STYLE_ATLAS_SPP_ImpedanceTextSize *= UnitsScaleFactor 'Added 1.11.2.4
        STYLE_ATLAS_SPP_ImpedanceTextStrokeSize *= UnitsScaleFactor 'Added 1.11.2.4
        STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor 'Added 1.11.3.2

        'Atlas Delta L3 Style Values 2.0.0.0
        STYLE_ATLAS_DELTA_L3_Coupon_Length *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_Coupon_Width *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X * UnitsScaleFactor, STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextSize *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor

        'Atlas Delta L4 Style Values 2.0.3.0
        STYLE_ATLAS_DELTA_L4_Coupon_Length *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_Coupon_Width *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New System.Drawing.PointF(STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X * UnitsScaleFactor, STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y * UnitsScaleFactor)
        STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Short *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Long *= UnitsScaleFactor
        STYLE_ATLAS_DELTA_L4_ImpedanceTextSize *= UnitsScaleFactor 'Added 1.11.2.6
        STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize *= UnitsScaleFactor 'Added 1.11.2.6
        STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing *= UnitsScaleFactor 'Added 1.11.3.2

    End Sub

    ''' <summary>
    ''' Converts a default value that is defined in inches into the engine's current Units. For
    ''' example, 0.05 in becomes 50 in MILS, 1.27 in MM, and 1270 in MICRONS.
    ''' </summary>
    Public Function Convert_Default_Inch_To_CurrentUnits(ByVal InchVal As Single) As Single
        'The default control values are defined in inches.  This function converts the default control values
        'that are defined in Inches to the current units scale for proper drawing and exporting.
        Dim sngFactor As Single

        ' This factor table must stay in step with the one in ConvertPropertyUnits. Otherwise a
        ' default placed with this function would not line up with properties converted by that
        ' sub.
        Select Case Units
            Case CUnits.eUNITS.NONE
                sngFactor = 1
            Case CUnits.eUNITS.MICRONS
                sngFactor = 25400
            Case CUnits.eUNITS.MM
                sngFactor = 25.4
            Case CUnits.eUNITS.MILS
                sngFactor = 1000
            Case CUnits.eUNITS.INCHES
                sngFactor = 1
        End Select

        ' sngFactor starts at 0. If Units matches none of the cases above, the result is 0 for any
        ' input.
        Convert_Default_Inch_To_CurrentUnits = InchVal * sngFactor
    End Function

#End Region


    ''' <summary>
    ''' The engine keeps the caller's CStackup object, not a copy of its values. Changes made to
    ''' that stackup later are seen by the engine. ByRef only affects the caller's variable during
    ''' this call. If the caller later points its variable at a different stackup, StackupRef still
    ''' refers to the one passed here.
    ''' </summary>
    Public Sub SetStackupObjRef(ByRef a_stk As CStackup)
        'This sub will allow the object that created the instance of the Coupon Engine
        'object to pass the Stack Up object reference to the Coupon Engine.  This allows
        'the Coupon Engine to reference other properties in the stack up without having
        'to store a local value.
        'Added 10/10/2012   1.1.4.3
        StackupRef = a_stk
    End Sub

    ''' <summary>
    ''' The engine keeps the caller's CStructuresMain object, not a copy. StructureToBeGenerated
    ''' reads and writes through this reference, so this sub must be called before that one.
    ''' </summary>
    Public Sub SetStructuresObjRef(ByRef a_imp As CStructuresMain)
        'This sub will allow the object that created the instance of the Coupon Engine
        'object to pass the Impedance Structures object reference to the Coupon Engine.
        'This allows the Coupon Engine to reference other properties in the Impedance
        'Structures Object without having to store a local value.
        'Added 10/14/2013       1.3.0.1
        ImpStructuresRef = a_imp
    End Sub

#Region " Export Handling "
    ''' <summary>
    ''' A new exporter is created for each call and given this engine. It therefore works from the
    ''' engine's current state, including its current units.
    ''' </summary>
    Public Sub Export_To_Gerber_A(ByVal strBaseFilename As String, ByVal eCoating As MConstants_MISC.eCOATING_TYPE, ByVal blnIncludeDrillFile As Boolean, ByVal blnSuppressRedundantInnerLayerPads As Boolean)
        'This sub will export gerber files in the RS-274X format for the
        'generated coupon.  This uses the pass 'A' sub directory naming convention.
        'Added 1.3.2.4
        Dim pGerberA As New CExportEngine_Gerber_A(Me)
        ' The layer suffixes, extension and flags are all passed by position. Many of them are
        ' Strings, so swapping two suffixes still compiles but writes files under the wrong names.
        ' Keep this order matched to the parameter order of Export_RS274X.
        pGerberA.Export_RS274X(strBaseFilename, GerberExport_A_Layer_Suffix, GerberExport_A_SoldermaskUpper_Suffix, GerberExport_A_SoldermaskLower_Suffix, GerberExport_A_CoverlayUpper_Suffix, GerberExport_A_CoverlayLower_Suffix, GerberExport_A_Drills_Suffix, GerberExport_A_CouponOutline_Suffix, GerberExport_A_IdentUpper_Suffix, GerberExport_A_IdentLower_Suffix, GerberExport_A_FileExtension, blnIncludeDrillFile, blnSuppressRedundantInnerLayerPads, eCoating)
    End Sub

    ''' <summary>
    ''' A new pass 'B' exporter is created for each call and given this engine, so it reads the
    ''' engine's current state. Pass 'B' takes a directory plus full per-layer file names, unlike
    ''' pass 'A', which takes a base file name plus suffixes.
    ''' </summary>
    Public Sub Export_To_Gerber_B(ByVal a_strDirectory As String, ByVal blnSuppressRedundantInnerLayerPads As Boolean, ByVal CoatingTypeFile As MConstants_MISC.eCOATING_TYPE)
        'This sub will export gerber files in the RS-274X format for the
        'generated coupon.  This uses the pass 'B' sub directory naming convention.
        Dim pGerberB As New CExportEngine_Gerber_B(Me)
        ' As with pass 'A', the many String file names are passed by position. They must stay in
        ' the same order as the parameters of this Export_RS274X.
        pGerberB.Export_RS274X(a_strDirectory, GerberExport_B_TopLayer_Filename, GerberExport_B_BottomLayer_Filename, GerberExport_B_InnerPlaneLayer_Filename, GerberExport_B_InnerSignalLayer_Filename, GerberExport_B_SoldermaskUpper_Filename, GerberExport_B_SoldermaskLower_Filename, GerberExport_B_CoverlayUpper_Filename, GerberExport_B_CoverlayLower_Filename, GerberExport_B_CouponOutline_Filename, GerberExport_B_IdentUpper_Filename, GerberExport_B_IdentLower_Filename, GerberExport_B_Drills_Filename, GerberExport_B_UseFileExension, GerberExport_B_FileExtension, blnSuppressRedundantInnerLayerPads, CoatingTypeFile)
    End Sub

    ''' <summary>
    ''' Writes only the NC Drill file, to the exact file name given. A new drill exporter is created
    ''' for each call and given this engine.
    ''' </summary>
    Public Sub Export_To_NCDrill(ByVal strFilename As String)
        'This sub will export the NC Drill file associated with this generated coupon.
        Dim pDrill As New CExportEngine_NCDrill(Me)
        ' The drill data comes from the engine's current state, so it reflects whatever units the
        ' engine is in when this is called.
        pDrill.Export_NCDrill(strFilename)
    End Sub
#End Region

#Region " Utilities "
    ''' <summary>
    ''' The StructureID is not a list position. It is translated to the index in StructuresUsedList
    ''' before the flag is set.
    ''' </summary>
    Public Sub StructureToBeGenerated(ByVal a_intStructureID As Integer, ByVal a_blnGenerate As Boolean)
        'This sub will take in the StructureID of a specific instance of a structure
        'based on the Impedance Structure Object.  It will set the ToBeGenerated flag
        'to the value passed int he a_blnGenerate.  This is used to trim off
        'strucutres from the stack up when it is distributed to other
        'pages so that the source impedance structure does not appear.

        'Get the Index based on the StructureID
        Dim intStructureIndex As Integer
        ' The returned index is used directly on the next line. The ID must therefore belong to a
        ' structure in StructuresUsedList, and ImpStructuresRef must already be set through
        ' SetStructuresObjRef.
        intStructureIndex = ImpStructuresRef.GetUsedStructureIndex_By_StructureID(a_intStructureID)

        ' Only the ToBeGenerated flag changes here. Nothing is regenerated by this sub, so the
        ' flag takes effect the next time the coupon is generated.
        ImpStructuresRef.StructuresUsedList(intStructureIndex).ToBeGenerated = a_blnGenerate
    End Sub

    ''' <summary>
    ''' Clears highlighting on every signal pad, trace and Gerber string in one pass. This is done
    ''' here rather than by each object, so the objects do not need their own recalc calls just to
    ''' get a highlight color.
    ''' </summary>
    Public Sub UnHighlightAllStructures()
        'This sub will loop through all of the objects and tell them
        'to unhighlight.  This is significantly easier than each
        'object trying to handle itself.  This would require individual
        'recalc calls to get the highlight color as well (something it
        'just doesn't need to do in its own object.  This is used when
        'the user clicks off of objects on the form and the screen needs
        'to be completely refreshed.
        Dim i As Integer

        'Loop through the list of signal pads
        For i = 0 To _SignalPadList.Count - 1
            ' The For upper bound is evaluated once, when the loop starts. The list must not have
            ' items added or removed while this loop runs. When a list is empty, the bound is -1
            ' and the body is skipped.
            _SignalPadList(i).Highlight_Pad(False)
        Next i

        'Loop through the list of traces
        For i = 0 To _TraceList.Count - 1
            ' Same rule as the pad loop: the trace list must not change size during the loop, and
            ' an empty list is skipped.
            _TraceList(i).Highlight_Trace(False)
        Next i

        'Loop through the list of gerber strings
        For i = 0 To _GerberStringsList.Count - 1
            ' Same rule as the pad loop: the Gerber strings list must not change size during the
            ' loop, and an empty list is skipped.
            _GerberStringsList(i).Highlight_Text(False)
        Next i

    End Sub
#End Region

End Class
