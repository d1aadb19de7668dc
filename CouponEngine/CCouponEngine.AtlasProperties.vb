' Holds the adjustable layout settings for four coupon styles (the SET2DIL/SET2SEIL REV3 set,
' DELTA_L3, DELTA_L4 and SPP), plus the draft-view opacity and colour preferences, as public
' properties of CCouponEngine. Each getter returns a private backing value; one of them passes it
' through CInt first. Each setter compares the new value with the stored one and writes it only
' when they differ, then raises the shared _blnDataHasChanged flag. That flag is the one piece of
' state every setter here touches, and nothing in this file sets it back to False. No setter
' checks ranges or checks consistency with another property, so every value is kept exactly as
' given.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports ControlledImpedanceStructures
Imports System.Windows
Imports System.Drawing.Imaging
Imports StringTools
Imports System.Drawing.Text
Imports StackLayerData
Imports ApplicationSettings

Imports Microsoft.Win32
Imports CouponEngine.CCouponEngine

Partial Public Class CCouponEngine

#Region " CAD Dimensions and Figures"

#Region "STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3"

    ''' <summary>
    ''' Every REV3 property below carries the same category text. Only this one also has a
    ''' CGlobalize_DisplayName attribute. Its first argument spells out the class and property path,
    ''' and its second gives the short name Coupon_Width, so both strings have to be edited along
    ''' with any rename of this property.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Trace Width (mils)"),
CGlobalize_DisplayName("{CouponEngine.CCouponEngine.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width}", "Coupon_Width")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width() As Single
        Get
            ' The backing fields in this region leave SET2SEIL out of their names. When tracing
            ' where a stored REV3 value is read or written, search for the field name, not the
            ' public property name.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width
        End Get
        Set(ByVal sngNewVal As Single)
            ' The value is compared before it is written, so assigning the value already stored
            ' (40 over 40) leaves _blnDataHasChanged as it was, while 40 over 35 raises it.
            ' Single.NaN compares unequal even to itself, so assigning NaN raises the flag on
            ' every call.
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Width = sngNewVal
                ' The flag is only ever raised here, never lowered. Changing the width from 35 to
                ' 40 and back to 35 still leaves the data marked as changed, even though the final
                ' value matches the start.
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This setter stores only the Boolean choice and leaves the stored Coupon_Width value
    ''' untouched. The two properties are held independently and can be set in either order.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Auto Calculate the Coupon Width")>
Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth
        End Get
        Set(ByVal blnNewVal As Boolean)
            ' A Boolean setter raises the change flag only on a real flip. Assigning True to a
            ' value that is already True changes nothing, not even the flag.
            If _blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth <> blnNewVal Then
                _blnStyle_ATLAS_GGB_SET2DIL_REV3_CouponAutoWidth = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The offset is a PointF, so X and Y travel together as one value. Moving only X from 10 to 12
    ''' while Y stays put still counts as a change and raises the flag.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Offset to start the GSG")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset() As PointF
        Get
            ' PointF is a structure, so this getter hands out a copy. Editing X on the returned
            ' value does not touch the stored offset; a whole new point must be assigned through
            ' the setter for the change to stick and to be flagged.
            Return _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset
        End Get
        Set(ByVal pntNewVal As PointF)
            ' PointF inequality compares X and Y as Single values with no tolerance. (12.5, 0)
            ' against (12.5, 0.0001) is treated as different and marks the data changed.
            If _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset <> pntNewVal Then
                _pntStyle_ATLAS_GGB_SET2DIL_REV3_FirstStructureOffset = pntNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The spacing is stored exactly as entered. Zero or a negative number is accepted, and no pad
    ''' size or offset is recalculated when it changes.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Spacing between the GSG reference pads and test net pads")>
Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing
        End Get
        Set(ByVal sngNewVal As Single)
            ' Like every setter in this file, this one is a guarded write: the stored value, then
            ' the flag, and only when the new value differs.
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_Reference_To_Test_Pads_Spacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name says Addition_Size, while the DELTA_L3 region uses
    ''' Anti_Pad_Additional_Size. Each style has to be addressed by its own exact spelling. The
    ''' amount is stored by itself: a value of 5 is kept as 5 and is not added to any pad dimension
    ''' here.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Additional uniform clearance around all pads")>
Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_Anti_Pad_Addition_Size = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Unlike the DELTA_L3 lengths, which are described in inches, this description names no unit.
    ''' The value is stored as a plain Single with no conversion.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Length of final test trace")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_TestTraceLength = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The spacing between structures is kept apart from FirstStructureOffset. Changing one leaves
    ''' the other, and the auto-width flag, exactly as they were.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Space between GSG structures")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_SpaceBetweenStructures = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The text size, stroke size and extra character spacing are three separate stored values.
    ''' Setting the size to 50 leaves the stroke and spacing at whatever they held before.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Impedance Text Size")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize
        End Get
        Set(ByVal sngNewVal As Single)
            ' Text size is stored without a minimum, so zero or a negative size is kept as given.
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stroke size has no link to the text size in this file, so a stroke wider than the
    ''' characters is accepted unchanged.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Impedance Text Stroke Size")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextStrokeSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The extra character spacing is stored as an independent Single and may be zero or negative;
    ''' nothing here limits it.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Impedance Text Additional Character Spacing")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_ImpedanceTextAdditionalCharSpacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the Boolean is stored. Flipping inline mode rebuilds nothing here; the change flag is
    ''' the only other effect.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Is the GNDs and the SMT pads inline")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline() As Boolean
        Get
            Return _blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline
        End Get
        Set(ByVal blnNewVal As Boolean)
            If _blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline <> blnNewVal Then
                _blnStyle_ATLAS_GGB_SET2DIL_REV3_Mode_Inline = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The four description lines are joined with vbCrLf into one string with embedded line breaks.
    ''' The same text is repeated on the DELTA_L3, DELTA_L4 and SPP via-stub properties, so a
    ''' wording change has to be made in all four places to keep them alike.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Define how the GNDs are connect on the backside..." & vbCrLf &
   "Linear: All the GND backside connect between each other" & vbCrLf &
   "Full: Each pair of GND top and bottom are connected individually" & vbCrLf &
   "Whatever the most suitable for the PCB manufacturer for the removal of the plugging material.")>
Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode() As MConstants_MISC.eLOSS_VIA_STUB_MODE
        Get
            ' The getter returns the stored eLOSS_VIA_STUB_MODE enumeration value as is.
            Return _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode
        End Get
        Set(ByVal eNewVal As MConstants_MISC.eLOSS_VIA_STUB_MODE)
            ' Enumeration values are compared by their underlying integer. An integer cast to
            ' eLOSS_VIA_STUB_MODE that matches no named member is stored as given and still raises
            ' the change flag.
            If _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode <> eNewVal Then
                _eStyle_ATLAS_GGB_SET2DIL_REV3_ViaStubMode = eNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The angle is kept in degrees, as the description states. It is not normalised, so 450 stays
    ''' 450 rather than becoming 90.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Fibre Weave Angle for the test lines (degrees) (90 is normal)")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Angle = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Segment counts are not checked, so zero or a negative count is stored unchanged.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Fibre Weave Segments for the test lines")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments() As Integer
        Get
            ' CInt converts the stored value to Integer before returning it. An Integer passes
            ' through unchanged; a fractional value would be rounded to the nearest whole number
            ' with ties going to even, so 2.5 would return 2.
            Return CInt(_intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments)
        End Get
        Set(ByVal intNewVal As Integer)
            ' The comparison is made between the stored value and the incoming Integer. Only an
            ' actual difference writes the new count and marks the data changed.
            If _intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments <> intNewVal Then
                _intStyle_ATLAS_GGB_SET2DIL_REV3_FibreWeave_Segments = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This reference thru width is stored apart from the REV3 Coupon_Width property above, so each
    ''' has to be set on its own.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Reference Thru Trace Width (mils)")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth() As Single
        Get
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth <> sngNewVal Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_Ref_Thru_TraceWidth = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three-line description is joined with vbCrLf into one string. Switching dual launch here
    ''' changes only the stored Boolean and the change flag; no structures are added or removed by
    ''' this setter.
    ''' </summary>
    <CCategory("SET2DIL_SET2SEIL_REV3 (IP2)"), CDescription("Each test net have 2 separate structures" & vbCrLf &
    "at each end of the coupons. Optimum for FR4," & vbCrLf &
    "not necessary for low loss material.")>
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode() As Boolean
        Get
            ' The getter returns the stored dual-launch choice directly.
            Return _blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode
        End Get
        Set(ByVal blnNewVal As Boolean)
            If _blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode <> blnNewVal Then
                _blnStyle_ATLAS_GGB_SET2DIL_REV3_DualLaunchMode = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property
#End Region

#Region "STYLE_ATLAS_DELTA_L3"

    ''' <summary>
    ''' In this region lengths are described in inches and the width in mils, and both are stored
    ''' without conversion. A ten-inch coupon is entered as 10, but a 400-mil width is entered as
    ''' 400.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Total length of the Coupon (inches)")>
    Public Property STYLE_ATLAS_DELTA_L3_Coupon_Length() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_Coupon_Length
        End Get
        Set(ByVal sngNewVal As Single)
            ' No check ties the coupon length to the test trace lengths, so a coupon shorter than
            ' its 10 Inch test trace is accepted.
            If _sngStyle_ATLAS_DELTA_L3_Coupon_Length <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_Coupon_Length = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The width is held separately from STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth, and setting it does
    ''' not turn auto width off.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Total Width of the Coupon (mils)")>
    Public Property STYLE_ATLAS_DELTA_L3_Coupon_Width() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_Coupon_Width
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_Coupon_Width <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_Coupon_Width = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The property name is Anti_Pad_Additional_Size here but Anti_Pad_Addition_Size in the REV3
    ''' region, so each style has to be addressed by its own exact spelling.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Addition Isolation around the pads (mils)")>
Public Property STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_Anti_Pad_Additional_Size = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The offset is measured from the external layer edge, as the description says. X and Y are
    ''' stored together as a single PointF.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Offset to start the GSG from the External Layer Edge")>
    Public Property STYLE_ATLAS_DELTA_L3_FirstStructureOffset() As PointF
        Get
            Return _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset
        End Get
        Set(ByVal pntNewVal As PointF)
            If _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset <> pntNewVal Then
                _pntStyle_ATLAS_DELTA_L3_FirstStructureOffset = pntNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The spacing is in mils, while the test trace lengths below are in inches, so mixing the two
    ''' when adding them would be off by a factor of 1000.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Space between GSG structures (mils)")>
    Public Property STYLE_ATLAS_DELTA_L3_SpacingBetweenStructures() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_SpacingBetweenStructures = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The 2, 5 and 10 in these property names are only labels. The setter stores whatever length
    ''' it is given, so the 2 Inch block can hold 2.25 without complaint.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Length of test trace of the 2 Inch Test Block (inches)")>
    Public Property STYLE_ATLAS_DELTA_L3_TestTraceLength_2Inch() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_TestTraceLength_2Inch = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The three block lengths are stored independently, and no ordering between them is enforced.
    ''' A 5 Inch value larger than the 10 Inch value is accepted.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Length of test trace of the 5 Inch Test Block (inches)")>
    Public Property STYLE_ATLAS_DELTA_L3_TestTraceLength_5Inch() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_TestTraceLength_5Inch = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The description for this length contains a double space; that text is stored exactly as
    ''' written in the attribute.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Length of test trace of the  10 Inch Test Block (inches)")>
    Public Property STYLE_ATLAS_DELTA_L3_TestTraceLength_10Inch() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_TestTraceLength_10Inch = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Text size here is described in mils, unlike the REV3 and SPP text sizes, whose descriptions
    ''' give no unit.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Impedance Text Size (mils)")>
    Public Property STYLE_ATLAS_DELTA_L3_ImpedanceTextSize() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_ImpedanceTextSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stroke size is stored on its own and is not scaled when the text size changes.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Impedance Text Stroke Size (mils)")>
    Public Property STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_ImpedanceTextStrokeSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The extra character spacing is independent of the text size and accepts any Single,
    ''' including negative values.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Impedance Text Additional Character Spacing")>
    Public Property STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The Long, Medium and Short angle properties all share this same description, so the text
    ''' does not tell them apart. Going by the segment descriptions, Long, Medium and Short
    ''' correspond to the 10, 5 and 2 inch lines.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Angle for the test lines (degrees) (90 is normal)")>
Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Segments for the 10 inch test line")>
    Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long() As Integer
        Get
            ' The getter returns the stored segment count for the long line without conversion,
            ' unlike the REV3 getter, which applies CInt.
            Return _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long
        End Get
        Set(ByVal value As Integer)
            ' The parameter is named value instead of following the intNewVal pattern. The
            ' behaviour is the same guarded write-and-flag.
            If _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long <> value Then
                _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Long = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The angle for the 5 inch line is kept in degrees, with no range limit and no normalisation.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Angle for the test lines (degrees) (90 is normal)")>
Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The segment count for the 5 inch line is stored without a check, so zero or a negative count
    ''' is kept.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Segments for the 5 inch test line")>
    Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium() As Integer
        Get
            Return _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium
        End Get
        Set(ByVal intNewVal As Integer)
            If _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium <> intNewVal Then
                _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Medium = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The angle for the 2 inch line is stored independently of the Long and Medium angles; giving
    ''' all three different values is allowed.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Angle for the test lines (degrees) (90 is normal)")>
Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The segment count for the 2 inch line has no minimum and no relation to the trace length
    ''' enforced here.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Fibre Weave Segments for the 2 inch test line")>
    Public Property STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short() As Integer
        Get
            Return _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short
        End Get
        Set(ByVal intNewVal As Integer)
            If _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short <> intNewVal Then
                _intStyle_ATLAS_DELTA_L3_FibreWeave_Segments_Short = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Only the Boolean is stored; the Coupon_Width value stays as it was when auto width is
    ''' switched on or off.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Auto Calculate the Coupon Width")>
    Public Property STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle_ATLAS_DELTA_L3_CouponAutoWidth
        End Get
        Set(ByVal blnNewVal As Boolean)
            If _blnStyle_ATLAS_DELTA_L3_CouponAutoWidth <> blnNewVal Then
                _blnStyle_ATLAS_DELTA_L3_CouponAutoWidth = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This is the same four-line description as the REV3 and SPP via-stub properties, joined with
    ''' vbCrLf into one string.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Define how the GNDs are connect on the backside..." & vbCrLf &
"Linear: All the GND backside connect between each other" & vbCrLf &
"Full: Each pair of GND top and bottom are connected individually" & vbCrLf &
"Whatever the most suitable for the PCB manufacturer for the removal of the plugging material.")>
Public Property STYLE_ATLAS_DELTA_L3_ViaStubMode() As MConstants_MISC.eLOSS_VIA_STUB_MODE
        Get
            Return _eStyle_ATLAS_DELTA_L3_ViaStubMode
        End Get
        Set(ByVal eNewVal As MConstants_MISC.eLOSS_VIA_STUB_MODE)
            ' An undefined enumeration value cast from an integer is accepted and flagged just
            ' like a named mode.
            If _eStyle_ATLAS_DELTA_L3_ViaStubMode <> eNewVal Then
                _eStyle_ATLAS_DELTA_L3_ViaStubMode = eNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The description says 2 or 3, but the setter accepts any Integer. A value such as 5 or 0 is
    ''' stored as given, so callers have to keep it to 2 or 3 themselves.
    ''' </summary>
    <CCategory("DELTA_L3 (IP2)"), CDescription("Lane 2 or 3")>
    Public Property STYLE_ATLAS_DELTA_L3__2OR3_Line() As Integer
        Get
            Return _intStyle_ATLAS_DELTA_L3__2OR3_LINE
        End Get
        Set(ByVal intNewVal As Integer)
            ' Re-entering the current lane number is a no-op that leaves the change flag alone.
            If _intStyle_ATLAS_DELTA_L3__2OR3_LINE <> intNewVal Then
                _intStyle_ATLAS_DELTA_L3__2OR3_LINE = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property
#End Region

#Region "STYLE_ATLAS_DELTA_L4"

    ''' <summary>
    ''' Unlike DELTA_L3, this region has no anti-pad or fibre-weave properties, and it names its
    ''' three test traces Short, Medium and Long instead of by inch count.
    ''' </summary>
    <CCategory("DELTA_L4 (IP2)"), CDescription("Total length of the Coupon (inches)")>
    Public Property STYLE_ATLAS_DELTA_L4_Coupon_Length() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_Coupon_Length
        End Get
        Set(ByVal sngNewVal As Single)
            ' The coupon length is in inches and the width below is in mils, with no conversion
            ' between them.
            If _sngStyle_ATLAS_DELTA_L4_Coupon_Length <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_Coupon_Length = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Total Width of the Coupon (mils)")>
    Public Property STYLE_ATLAS_DELTA_L4_Coupon_Width() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_Coupon_Width
        End Get
        Set(ByVal sngNewVal As Single)
            ' The width is kept separately from STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth, and storing
            ' a width does not switch auto width off.
            If _sngStyle_ATLAS_DELTA_L4_Coupon_Width <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_Coupon_Width = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Offset to start the GSG from the External Layer Edge")>
    Public Property STYLE_ATLAS_DELTA_L4_FirstStructureOffset() As PointF
        Get
            Return _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset
        End Get
        Set(ByVal pntNewVal As PointF)
            ' The offset from the external layer edge is replaced as a whole point; a change in
            ' either coordinate raises the flag.
            If _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset <> pntNewVal Then
                _pntStyle_ATLAS_DELTA_L4_FirstStructureOffset = pntNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Space between GSG structures (mils)")>
    Public Property STYLE_ATLAS_DELTA_L4_SpacingBetweenStructures() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures
        End Get
        Set(ByVal sngNewVal As Single)
            ' The spacing between GSG structures is in mils and stored without a lower bound.
            If _sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Short, Medium and Long are stored independently, and no ordering is enforced: Short 6 with
    ''' Long 3 is accepted unchanged.
    ''' </summary>
    <CCategory("DELTA_L4 (IP2)"), CDescription("Short Test Trace Length (inches)")>
    Public Property STYLE_ATLAS_DELTA_L4_TestTraceLength_Short() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Medium Test Trace Length (inches)")>
    Public Property STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium
        End Get
        Set(ByVal sngNewVal As Single)
            ' The medium length has no link to the coupon length; a trace longer than the coupon
            ' is stored without error.
            If _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Long Test Trace Length (inches)")>
    Public Property STYLE_ATLAS_DELTA_L4_TestTraceLength_Long() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long
        End Get
        Set(ByVal sngNewVal As Single)
            ' The long trace length is stored as given, in inches.
            If _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Impedance Text Size (mils)")>
    Public Property STYLE_ATLAS_DELTA_L4_ImpedanceTextSize() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize
        End Get
        Set(ByVal sngNewVal As Single)
            ' The DELTA_L4 text size is separate from the DELTA_L3 one, even though the
            ' descriptions match, so changing one style's text leaves the other alone.
            If _sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Impedance Text Stroke Size (mils)")>
    Public Property STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize
        End Get
        Set(ByVal sngNewVal As Single)
            ' The stroke size is stored without reference to the text size.
            If _sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Impedance Text Additional Character Spacing")>
    Public Property STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal sngNewVal As Single)
            ' The extra character spacing accepts any Single, including zero and negative values.
            If _sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing <> sngNewVal Then
                _sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("DELTA_L4 (IP2)"), CDescription("Auto Calculate the Coupon Width")>
Public Property STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle_ATLAS_DELTA_L4_CouponAutoWidth
        End Get
        Set(ByVal blnNewVal As Boolean)
            ' Switching auto width changes only this Boolean and the change flag.
            If _blnStyle_ATLAS_DELTA_L4_CouponAutoWidth <> blnNewVal Then
                _blnStyle_ATLAS_DELTA_L4_CouponAutoWidth = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' This is the same via-stub description as the other three styles, repeated here, so any
    ''' wording change must be made in all four places.
    ''' </summary>
    <CCategory("DELTA_L4 (IP2)"), CDescription("Define how the GNDs are connect on the backside..." & vbCrLf &
      "Linear: All the GND backside connect between each other" & vbCrLf &
      "Full: Each pair of GND top and bottom are connected individually" & vbCrLf &
      "Whatever the most suitable for the PCB manufacturer for the removal of the plugging material.")>
    Public Property STYLE_ATLAS_DELTA_L4_ViaStubMode() As MConstants_MISC.eLOSS_VIA_STUB_MODE
        Get
            Return _eStyle_ATLAS_DELTA_L4_ViaStubMode
        End Get
        Set(ByVal eNewVal As MConstants_MISC.eLOSS_VIA_STUB_MODE)
            ' Modes are compared by underlying integer value, and any cast value is stored.
            If _eStyle_ATLAS_DELTA_L4_ViaStubMode <> eNewVal Then
                _eStyle_ATLAS_DELTA_L4_ViaStubMode = eNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' As with DELTA_L3, nothing here limits this value to 2 or 3.
    ''' </summary>
    <CCategory("DELTA_L4 (IP2)"), CDescription("Lane 2 or 3")>
    Public Property STYLE_ATLAS_DELTA_L4__2OR3_Line() As Integer
        Get
            Return _intStyle_ATLAS_DELTA_L4__2OR3_LINE
        End Get
        Set(ByVal intNewVal As Integer)
            If _intStyle_ATLAS_DELTA_L4__2OR3_LINE <> intNewVal Then
                _intStyle_ATLAS_DELTA_L4__2OR3_LINE = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property
#End Region

#Region "STYLE_ATLAS_SPP"

    ''' <summary>
    ''' The SPP coupon length is in inches and is stored unconverted.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Total length of the Coupon (inches)")>
    Public Property STYLE_ATLAS_SPP_Coupon_Length() As Single
        Get
            Return _sngStyle_ATLAS_SPP_Coupon_Length
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_Coupon_Length <> sngNewVal Then
                _sngStyle_ATLAS_SPP_Coupon_Length = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The width is in mils and is kept apart from STYLE_ATLAS_SPP_Coupon_AutoWidth.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Total Width of the Coupon (mils)")>
    Public Property STYLE_ATLAS_SPP_Coupon_Width() As Single
        Get
            Return _sngStyle_ATLAS_SPP_Coupon_Width
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_Coupon_Width <> sngNewVal Then
                _sngStyle_ATLAS_SPP_Coupon_Width = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the Boolean is stored here; the stored Coupon_Width value is not altered when this flag
    ''' changes.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Coupon Width will automatically fit the structure required length.")>
    Public Property STYLE_ATLAS_SPP_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle_ATLAS_SPP_CouponAutoWidth
        End Get
        Set(ByVal blnNewVal As Boolean)
            If _blnStyle_ATLAS_SPP_CouponAutoWidth <> blnNewVal Then
                _blnStyle_ATLAS_SPP_CouponAutoWidth = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SPP start offset is a whole PointF, replaced as one value and compared on both X and Y.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Offset to start the GSG from the External Layer Edge")>
    Public Property STYLE_ATLAS_SPP_FirstStructureOffset() As PointF
        Get
            Return _pntStyle_ATLAS_SPP_FirstStructureOffset
        End Get
        Set(ByVal pntNewVal As PointF)
            If _pntStyle_ATLAS_SPP_FirstStructureOffset <> pntNewVal Then
                _pntStyle_ATLAS_SPP_FirstStructureOffset = pntNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The extra character spacing is stored independently of the SPP text and stroke sizes.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Impedance Text Additional Character Spacing")>
    Public Property STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing <> sngNewVal Then
                _sngStyle_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SPP text size has no unit in its description and is kept as a raw Single.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Impedance Text Size")>
    Public Property STYLE_ATLAS_SPP_ImpedanceTextSize() As Single
        Get
            Return _sngStyle_ATLAS_SPP_ImpedanceTextSize
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_ImpedanceTextSize <> sngNewVal Then
                _sngStyle_ATLAS_SPP_ImpedanceTextSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The stroke size is stored without any relation to the text size being enforced.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Impedance Text Stroke Size")>
Public Property STYLE_ATLAS_SPP_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize <> sngNewVal Then
                _sngStyle_ATLAS_SPP_ImpedanceTextStrokeSize = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Only the inline Boolean changes; pad placement is not recomputed by this setter.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Is the GNDs and the SMT pads inline")>
    Public Property STYLE_ATLAS_SPP_Mode_Inline() As Boolean
        Get
            Return _blnStyle_ATLAS_SPP_Mode_Inline
        End Get
        Set(ByVal blnNewVal As Boolean)
            If _blnStyle_ATLAS_SPP_Mode_Inline <> blnNewVal Then
                _blnStyle_ATLAS_SPP_Mode_Inline = blnNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Named Reference_To_Test_Spacing here, but Reference_To_TestPads_Spacing in the REV3 region,
    ''' so each style's exact spelling has to be used.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Spacing between the GSG reference pads and test net pads")>
Public Property STYLE_ATLAS_SPP_Reference_To_Test_Spacing() As Single
        Get
            Return _sngStyle_ATLAS_SPP_Reference_To_Test_Spacing
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_Reference_To_Test_Spacing <> sngNewVal Then
                _sngStyle_ATLAS_SPP_Reference_To_Test_Spacing = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This spacing applies to the SE test lines, according to its description. The DIFF lines have
    ''' no separate spacing property in this region.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("SE Test Lines: Space between GSG structures")>
    Public Property STYLE_ATLAS_SPP_SpaceBetweenStructures() As Single
        Get
            Return _sngStyle_ATLAS_SPP_SpaceBetweenStructures
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_SpaceBetweenStructures <> sngNewVal Then
                _sngStyle_ATLAS_SPP_SpaceBetweenStructures = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SE reference length and the SE test length are stored separately, and no ordering
    ''' between them is enforced; a reference longer than the test line is accepted.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("SE Test Lines:  The length of the SE reference lines")>
Public Property STYLE_ATLAS_SPP_SE_Reference_TraceLength() As Single
        Get
            Return _sngStyle_ATLAS_SPP_SE_Reference_TraceLength
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_SE_Reference_TraceLength <> sngNewVal Then
                _sngStyle_ATLAS_SPP_SE_Reference_TraceLength = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SE test line length is stored as given, with no unit stated in its description.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("SE Test Lines: Test line length")>
    Public Property STYLE_ATLAS_SPP_SE_TestTraceLength() As Single
        Get
            Return _sngStyle_ATLAS_SPP_SE_TestTraceLength
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_SE_TestTraceLength <> sngNewVal Then
                _sngStyle_ATLAS_SPP_SE_TestTraceLength = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The DIFF reference length is independent of the SE reference length, so the two line types
    ''' can use different values.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Diff Test Lines:  The length of the DIFF reference lines")>
Public Property STYLE_ATLAS_SPP_DIFF_Reference_TraceLength() As Single
        Get
            Return _sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength <> sngNewVal Then
                _sngStyle_ATLAS_SPP_DIFF_Reference_TraceLength = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The DIFF test length is stored without comparison to its reference length or to the coupon
    ''' length.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Diff Test Lines: Test line length")>
    Public Property STYLE_ATLAS_SPP_DIFF_TestTraceLength() As Single
        Get
            Return _sngStyle_ATLAS_SPP_DIFF_TestTraceLength
        End Get
        Set(ByVal sngNewVal As Single)
            If _sngStyle_ATLAS_SPP_DIFF_TestTraceLength <> sngNewVal Then
                _sngStyle_ATLAS_SPP_DIFF_TestTraceLength = sngNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The SPP copy of the shared via-stub description, joined with vbCrLf into one string.
    ''' </summary>
    <CCategory("SPP (IP2)"), CDescription("Define how the GNDs are connect on the backside..." & vbCrLf &
        "Linear: All the GND backside connect between each other" & vbCrLf &
        "Full: Each pair of GND top and bottom are connected individually" & vbCrLf &
        "Whatever the most suitable for the PCB manufacturer for the removal of the plugging material.")>
    Public Property STYLE_ATLAS_SPP_Via_Stub_Mode() As MConstants_MISC.eLOSS_VIA_STUB_MODE
        Get
            Return _eStyle_ATLAS_SPP_ViaStubMode
        End Get
        Set(ByVal eNewVal As MConstants_MISC.eLOSS_VIA_STUB_MODE)
            ' Any eLOSS_VIA_STUB_MODE value, named or cast from an integer, is stored when it
            ' differs from the current one.
            If _eStyle_ATLAS_SPP_ViaStubMode <> eNewVal Then
                _eStyle_ATLAS_SPP_ViaStubMode = eNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property
#End Region


#End Region


#Region " Preferences "

#Region "Draft View Opacity"

    ''' <summary>
    ''' The percentage is stored as given, with no clamping: 150 or -20 is kept as is.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The opacity of the text data box.")>
Public Property Data_Box_Opacity_Percent() As Integer
        Get
            ' Assigning to the property's own name sets the value the getter returns when it
            ' reaches End Get, so this behaves like Return.
            Data_Box_Opacity_Percent = _intDataBoxOpacityPercent
        End Get
        Set(ByVal intNewVal As Integer)
            ' Because the value is not clamped, the unchanged-value check is the only guard here;
            ' storing 100 over 100 does nothing.
            If _intDataBoxOpacityPercent <> intNewVal Then
                _intDataBoxOpacityPercent = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("CAD Styles"),
    CDescription("The opacity of the ruler view.")>
    Public Property Ruler_View_Opacity_Percent() As Integer
        Get
            ' The same implicit-return pattern as the data box opacity getter: the assignment to
            ' the property name supplies the result.
            Ruler_View_Opacity_Percent = _intRulerViewOpacityPercent
        End Get
        Set(ByVal intNewVal As Integer)
            ' The ruler opacity is an Integer percentage with no range enforced, stored separately
            ' from the data box opacity.
            If _intRulerViewOpacityPercent <> intNewVal Then
                _intRulerViewOpacityPercent = intNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property


#End Region

#Region "Draft View Colour"

    ''' <summary>
    ''' Color is a structure, so the getter returns a copy, and a new colour takes effect only by
    ''' assigning it through the setter.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The colour of the text data in the corners of the coupon.")>
    Public Property Color_Position_Coordinate_Text() As Color
        Get
            Color_Position_Coordinate_Text = _clrPositionCoordinateText
        End Get
        Set(ByVal clrNewVal As Color)
            ' Color equality compares the ARGB value together with known-colour identity and name.
            ' Color.Red and Color.FromArgb(255, 0, 0) therefore compare as different, and swapping
            ' one for the other raises the change flag even though the pixels match.
            If _clrPositionCoordinateText <> clrNewVal Then
                _clrPositionCoordinateText = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    <CCategory("CAD Styles"),
    CDescription("The colour of the text data box.")>
    Public Property Color_DataBox_Background() As Color
        Get
            ' The getter returns the stored background colour through the implicit return
            ' variable.
            Color_DataBox_Background = _clrDataBoxBackground
        End Get
        Set(ByVal clrNewVal As Color)
            ' A fully transparent colour is stored like any other; the alpha channel is not
            ' checked against Data_Box_Opacity_Percent.
            If _clrDataBoxBackground <> clrNewVal Then
                _clrDataBoxBackground = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The two ruler point colours share the same description but are stored separately, so the
    ''' ends can be given different colours.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The colour of the circles of the ruler extremities.")>
    Public Property Color_Ruler_Point1() As Color
        Get
            Color_Ruler_Point1 = _clrRulerPoint1
        End Get
        Set(ByVal clrNewVal As Color)
            If _clrRulerPoint1 <> clrNewVal Then
                _clrRulerPoint1 = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This second end colour has to be set on its own; changing Color_Ruler_Point1 leaves it
    ''' unchanged.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The colour of the circles of the ruler extremities.")>
Public Property Color_Ruler_Point2() As Color
        Get
            Color_Ruler_Point2 = _clrRulerPoint2
        End Get
        Set(ByVal clrNewVal As Color)
            If _clrRulerPoint2 <> clrNewVal Then
                _clrRulerPoint2 = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The line colour is independent of both end-point colours.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The colour of the line joining the two centre of the ruler cicles.")>
Public Property Color_Ruler_Line() As Color
        Get
            Color_Ruler_Line = _clrRulerLine
        End Get
        Set(ByVal clrNewVal As Color)
            If _clrRulerLine <> clrNewVal Then
                _clrRulerLine = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The hole colour is stored as given, with the same Color equality rule deciding whether a
    ''' change is flagged.
    ''' </summary>
    <CCategory("CAD Styles"),
    CDescription("The colour of the coupon the cicle to simulate the via hole.")>
Public Property Color_Coupon_Hole() As Color
        Get
            Color_Coupon_Hole = _clrCouponHole
        End Get
        Set(ByVal clrNewVal As Color)
            ' Assigning a colour with the same ARGB value but a different name, for example a
            ' named colour over its FromArgb twin, counts as a change here.
            If _clrCouponHole <> clrNewVal Then
                _clrCouponHole = clrNewVal
                _blnDataHasChanged = True
            End If
        End Set
    End Property

#End Region

#End Region


End Class
