' Rescales the coupon engine's stored geometry and text settings from one measurement unit to
' another, in place. ConvertPropertyUnits asks GetUnitsConversionFactor for a factor for each
' unit, divides the target factor by the source factor, and multiplies every listed length by that
' one ratio. Because one ratio is used, the shared coupon size, text, thieving, outline and
' soldermask settings and each style's own settings keep the same proportions to one another.
' Point and size values are rebuilt with both coordinates scaled. Nothing here records the new
' unit, so the caller must track which unit the values are in and pass it as the source on the
' next call.
Option Strict Off
Option Explicit On

Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Drawing.Text
Imports ApplicationSettings
Imports ControlledImpedanceStructures
Imports Microsoft.VisualBasic.ControlChars
Imports Metrics
Imports StringTools

Partial Public Class CCouponEngine
    ''' <summary>
    ''' Changes the object's state and returns nothing. Calling it twice with the same arguments
    ''' scales twice. A round trip from A to B and back to A restores the values only to within
    ''' Single rounding.
    ''' </summary>
    Public Sub ConvertPropertyUnits(UnitsFrom As Metrics.CUnits.eUNITS, UnitsTo As Metrics.CUnits.eUNITS)

        ' Equal units would give a ratio of one, so returning early skips the work and adds no
        ' Single rounding error to every value.
        If UnitsFrom = UnitsTo Then
            Return
        End If
        ' Only the ratio of the two factors is used, so any common scale shared by the values from
        ' GetUnitsConversionFactor cancels out.
        Dim InputUnitsFactor As Single = GetUnitsConversionFactor(UnitsFrom)
        Dim OuptutUnitsFactor As Single = GetUnitsConversionFactor(UnitsTo)
        ' Worked example: with a source factor of 2 and a target factor of 5, the ratio is 2.5 and
        ' a 40 by 10 coupon becomes 100 by 25. A zero source factor would make Single division
        ' yield Infinity or NaN rather than throw, and that value would then spread into every
        ' field below.
        Dim ConversionFactor As Single = OuptutUnitsFactor / InputUnitsFactor


        ' SizeF is a structure, so the property is replaced with a new value. Setting Width and
        ' Height on the copy a property returns would be rejected by Visual Basic.
        CouponSize = New SizeF(CouponSize.Width * ConversionFactor, CouponSize.Height * ConversionFactor)

        ' Text height, stroke and extra character spacing are scaled together, so rendered text
        ' keeps its shape and proportions after conversion.
        UserCouponTextSize *= ConversionFactor
        UserCouponTextStrokeSize *= ConversionFactor
        UserCouponTextAdditionalCharacterSpacing *= ConversionFactor

        ' Thieving pad size, spacing and minimum clearance are scaled by the same ratio, so the
        ' fill pattern keeps the same density relative to the coupon.
        CopperThievingPadSize *= ConversionFactor
        CopperThievingSpacing *= ConversionFactor
        CopperThievingMinClearance *= ConversionFactor


        CouponOutlineThickness *= ConversionFactor
        PowerPlane_Edge_Cutback *= ConversionFactor

        Soldermask_Pad_Oversize *= ConversionFactor

        ' From here on each style has its own block of settings. A length-valued style setting
        ' with no line here would keep its old-unit value while its neighbours change, so each new
        ' one needs its own multiplication in this method.
        STYLE1_Coupon_Length *= ConversionFactor
        STYLE1_Coupon_Width *= ConversionFactor
        STYLE1_Signal_Pad_Size *= ConversionFactor
        STYLE1_Ground_Pad_Size *= ConversionFactor
        STYLE1_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE1_Via_Hole_Size *= ConversionFactor
        STYLE1_SpaceBetweenStructures *= ConversionFactor
        ' Offsets are PointF structures and, like the coupon size, must be rebuilt whole with both
        ' X and Y multiplied.
        STYLE1_FirstStructureOffset = New PointF(STYLE1_FirstStructureOffset.X * ConversionFactor, STYLE1_FirstStructureOffset.Y * ConversionFactor)

        STYLE1_TraceLength *= ConversionFactor
        STYLE1_CoplanarWaveguideWidth *= ConversionFactor
        STYLE1_CoplanarGroundPadSize *= ConversionFactor
        STYLE1_CoplanarGroundHoleSize *= ConversionFactor
        STYLE1_ImpedanceTextOffset = New PointF(STYLE1_ImpedanceTextOffset.X * ConversionFactor, STYLE1_ImpedanceTextOffset.Y * ConversionFactor)
        STYLE1_ImpedanceTextSize *= ConversionFactor
        STYLE1_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE1_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        ' Stored extents are scaled like the input sizes, so they stay in the same unit as the
        ' geometry they sit beside.
        STYLE1_StructuresRight_Extent *= ConversionFactor

        ' STYLE1M has fields separate from STYLE1, so each block converts only its own style's
        ' values and never the other's.
        STYLE1M_Coupon_Length *= ConversionFactor
        STYLE1M_Signal_Pad_Size *= ConversionFactor
        STYLE1M_Ground_Pad_Size *= ConversionFactor
        STYLE1M_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE1M_Via_Hole_Size *= ConversionFactor
        STYLE1M_SpaceBetweenCoupons *= ConversionFactor

        STYLE1M_FirstStructureOffset = New PointF(STYLE1M_FirstStructureOffset.X * ConversionFactor, STYLE1M_FirstStructureOffset.Y * ConversionFactor)

        STYLE1M_TraceLength *= ConversionFactor
        STYLE1M_CoplanarWaveguideWidth *= ConversionFactor
        STYLE1M_CoplanarGroundPadSize *= ConversionFactor
        STYLE1M_CoplanarGroundHoleSize *= ConversionFactor

        STYLE1M_ImpedanceTextOffset = New PointF(STYLE1M_ImpedanceTextOffset.X * ConversionFactor, STYLE1M_ImpedanceTextOffset.Y * ConversionFactor)
        STYLE1M_ImpedanceTextSize *= ConversionFactor
        STYLE1M_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE1M_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        STYLE1M_StructuresRight_Extent *= ConversionFactor


        STYLE2_3_Coupon_Length *= ConversionFactor
        STYLE2_3_Coupon_Width *= ConversionFactor
        STYLE2_3_Signal_Pad_Size *= ConversionFactor
        STYLE2_3_Ground_Pad_Size *= ConversionFactor
        STYLE2_3_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE2_3_Via_Hole_Size *= ConversionFactor
        STYLE2_3_ImpedanceTextSize *= ConversionFactor
        STYLE2_3_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE2_3_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        STYLE2_3_PadToEdgeOffset *= ConversionFactor
        STYLE2_3_SpaceBetweenStructures *= ConversionFactor
        STYLE2_3_AdditionalStructureYOffset *= ConversionFactor
        STYLE2_3_AngledTraceDistance *= ConversionFactor
        ' MaxVerticalDistanceUsed is scaled along with the inputs, so a stored layout value stays
        ' in the same unit as the sizes that produced it.
        STYLE2_3_MaxVerticalDistanceUsed *= ConversionFactor


        STYLE4_Coupon_Length *= ConversionFactor
        STYLE4_Coupon_Width *= ConversionFactor
        STYLE4_Signal_Pad_Size *= ConversionFactor
        STYLE4_Ground_Pad_Size *= ConversionFactor
        STYLE4_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE4_Via_Hole_Size *= ConversionFactor
        STYLE4_ImpedanceTextSize *= ConversionFactor
        STYLE4_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE4_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        ' The launch pad offsets are held as separate X and Y scalars rather than a PointF, so
        ' each is multiplied on its own.
        STYLE4_LaunchPadOffset_X_FromEdge *= ConversionFactor
        STYLE4_LaunchPadOffset_Y_FromCenter *= ConversionFactor
        STYLE4_SpaceBetweenStructures *= ConversionFactor
        STYLE4_Guard_Trace_Separation *= ConversionFactor

        STYLE_SMA1_Coupon_Length *= ConversionFactor
        STYLE_SMA1_Coupon_Width *= ConversionFactor

        STYLE_SMA1_Signal_Pad_Size *= ConversionFactor
        STYLE_SMA1_Ground_Pad_Size *= ConversionFactor
        STYLE_SMA1_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE_SMA1_Via_Hole_Size *= ConversionFactor
        STYLE_SMA1_ImpedanceTextSize *= ConversionFactor
        STYLE_SMA1_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_SMA1_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        STYLE_SMA1_PadToEdgeOffset *= ConversionFactor

        STYLE_SMA1_SpaceBetweenStructures *= ConversionFactor
        STYLE_SMA1_AdditionalStructureYOffset *= ConversionFactor
        STYLE_SMA1_AngledTraceDistance *= ConversionFactor

        STYLE_SMA2_Coupon_Length *= ConversionFactor
        STYLE_SMA2_Coupon_Width *= ConversionFactor
        STYLE_SMA2_Signal_Pad_Size *= ConversionFactor
        STYLE_SMA2_Ground_Pad_Size *= ConversionFactor
        STYLE_SMA2_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE_SMA2_Via_Hole_Size *= ConversionFactor
        STYLE_SMA2_TraceLength *= ConversionFactor
        STYLE_SMA2_ImpedanceTextSize *= ConversionFactor
        STYLE_SMA2_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_SMA2_ImpedanceTextAdditionalCharSpacing *= ConversionFactor
        ' Both SMA2 offsets are PointF values, each rebuilt with X and Y scaled by the same ratio,
        ' so the text keeps its position relative to the structures.
        STYLE_SMA2_ImpedanceTextOffset = New PointF(STYLE_SMA2_ImpedanceTextOffset.X * ConversionFactor, STYLE_SMA2_ImpedanceTextOffset.Y * ConversionFactor)
        STYLE_SMA2_FirstStructureOffset = New PointF(STYLE_SMA2_FirstStructureOffset.X * ConversionFactor, STYLE_SMA2_FirstStructureOffset.Y * ConversionFactor)

        STYLE_RIE_Coupon_Length *= ConversionFactor
        STYLE_RIE_Coupon_Width *= ConversionFactor
        STYLE_RIE_Signal_Pad_Size *= ConversionFactor
        STYLE_RIE_Ground_Pad_Size *= ConversionFactor
        STYLE_RIE_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE_RIE_Via_Hole_Size *= ConversionFactor
        STYLE_RIE_FirstStructureOffset = New PointF(STYLE_RIE_FirstStructureOffset.X * ConversionFactor, STYLE_RIE_FirstStructureOffset.Y * ConversionFactor)
        STYLE_RIE_SpaceBetweenStructures *= ConversionFactor
        STYLE_RIE_TestTraceLength *= ConversionFactor
        STYLE_RIE_ReferenceTraceLength *= ConversionFactor
        ' The zigzag segment length is scaled with the test and reference trace lengths, so its
        ' ratio to them is unchanged.
        STYLE_RIE_ZigZag_Routing_Trace_Segment_Length *= ConversionFactor


        STYLE_INGUN_Coupon_Length *= ConversionFactor
        STYLE_INGUN_Coupon_Width *= ConversionFactor
        STYLE_INGUN_Signal_Pad_Size *= ConversionFactor
        STYLE_INGUN_Ground_Pad_Size *= ConversionFactor
        STYLE_INGUN_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE_INGUN_Via_Hole_Size *= ConversionFactor
        STYLE_INGUN_FirstStructureOffset = New PointF(STYLE_INGUN_FirstStructureOffset.X * ConversionFactor, STYLE_INGUN_FirstStructureOffset.Y * ConversionFactor)
        STYLE_INGUN_SpaceBetweenPads *= ConversionFactor
        STYLE_INGUN_TestTraceLength *= ConversionFactor
        STYLE_INGUN_ImpedanceTextSize *= ConversionFactor
        STYLE_INGUN_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_INGUN_ImpedanceTextAdditionalCharSpacing *= ConversionFactor

        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset = New PointF(STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X * ConversionFactor,
                                                                                 STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y * ConversionFactor)
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing *= ConversionFactor

        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength *= ConversionFactor
        ' Trace width is a length in the same unit as the spacings and trace lengths, so it is
        ' scaled by the same ratio.
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing *= ConversionFactor

        ' The single-ended and differential test and reference lengths all use one ratio, so each
        ' pair keeps its relative length.
        STYLE_ATLAS_SPP_Coupon_Length *= ConversionFactor
        STYLE_ATLAS_SPP_Coupon_Width *= ConversionFactor
        STYLE_ATLAS_SPP_FirstStructureOffset = New PointF(STYLE_ATLAS_SPP_FirstStructureOffset.X * ConversionFactor, STYLE_ATLAS_SPP_FirstStructureOffset.Y * ConversionFactor)
        STYLE_ATLAS_SPP_Reference_To_Test_Spacing *= ConversionFactor
        STYLE_ATLAS_SPP_SE_TestTraceLength *= ConversionFactor
        STYLE_ATLAS_SPP_SE_Reference_TraceLength *= ConversionFactor
        STYLE_ATLAS_SPP_DIFF_TestTraceLength *= ConversionFactor
        STYLE_ATLAS_SPP_DIFF_Reference_TraceLength *= ConversionFactor
        STYLE_ATLAS_SPP_SpaceBetweenStructures *= ConversionFactor
        STYLE_ATLAS_SPP_ImpedanceTextSize *= ConversionFactor
        STYLE_ATLAS_SPP_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing *= ConversionFactor


        ' The three test trace lengths in this block are scaled by the same ratio, so their
        ' proportions to one another are unchanged.
        STYLE_ATLAS_DELTA_L3_Coupon_Length *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_Coupon_Width *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_FirstStructureOffset = New PointF(STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X * ConversionFactor, STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y * ConversionFactor)
        STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextSize *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing *= ConversionFactor

        ' As in the previous block, the short, medium and long test lengths are scaled together
        ' with the offset, spacing and text settings, and they keep their relative order and
        ' proportions.
        STYLE_ATLAS_DELTA_L4_Coupon_Length *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_Coupon_Width *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_FirstStructureOffset = New PointF(STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X * ConversionFactor, STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y * ConversionFactor)
        STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Short *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_TestTraceLength_Long *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_ImpedanceTextSize *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize *= ConversionFactor
        STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing *= ConversionFactor



    End Sub

End Class
