' Holds the per-style layout settings of the coupon engine as public properties. Each property
' reads and writes one private backing field. Each setter stores the incoming value only when it
' differs from the stored one, and then raises the shared _blnDataHasChanged flag. Every property
' in this file writes that same flag, so it only says that some setting changed, not which one.
' STYLE4_MaxVerticalDistanceUsed and STYLE_SMA1_MaxVerticalDistanceUsed both use
' _sngStyle4_MaxVerticalDistanceUsed, so a write through either one is seen through the other.
Imports System.Drawing
Imports System.Drawing.Drawing2D
Imports System.Windows.Forms
Imports StringTools
Imports Metrics
Imports ControlledImpedanceStructures
Imports System.Drawing.Imaging
Imports System.Runtime.InteropServices



Partial Public Class CCouponEngine

    ''' <summary>
    ''' Boolean switch kept in _blnStyle4_Use_Guard_Rails. Its setter only records the choice and
    ''' marks the data as changed; nothing in this file reads the value to draw or place guard
    ''' rails.
    ''' </summary>
    Public Property STYLE4_Use_Guard_Rails() As Boolean
        Get
            Return _blnStyle4_Use_Guard_Rails
        End Get
        Set(ByVal Value As Boolean)
            ' In Visual Basic, Not binds more loosely than =, so this reads as Not
            ' (_blnStyle4_Use_Guard_Rails = Value). The body runs only when the new value differs.
            ' Assigning True when the field already holds True leaves both the field and
            ' _blnDataHasChanged as they were.
            If Not _blnStyle4_Use_Guard_Rails = Value Then
                _blnStyle4_Use_Guard_Rails = Value
                ' The setters in this file only ever set the flag to True, never to False. Once
                ' any setting really changes, the flag stays raised until code outside this file
                ' clears it. Writing the same value back afterwards does not undo it.
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    '4/29/2022'Style_23_MaxVerticalDistanceUsed
    Public Property STYLE4_MaxVerticalDistanceUsed() As Single
        Get
            ' Reads the same field that STYLE_SMA1_MaxVerticalDistanceUsed reads. A value of 0.2
            ' written through either property is returned by both.
            Return _sngStyle4_MaxVerticalDistanceUsed
        End Get
        Set(ByVal Value As Single)
            ' The change test uses exact Single equality, so a tiny difference such as 0.1 against
            ' 0.1000001 counts as a change and raises the flag. For NaN, the equality test is
            ' always False, so each assignment of NaN stores it again and marks the data as
            ' changed again.
            If Not _sngStyle4_MaxVerticalDistanceUsed = Value Then
                _sngStyle4_MaxVerticalDistanceUsed = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    'Distance between traces and Guard Rails at ends of traces
    Public Property STYLE4_Guard_Trace_Separation() As Single
        Get
            ' The getter returns _sngStyle4_Guard_Rail_Separation, whose name differs from the
            ' property name. Code that reaches the field directly must use the field name, not the
            ' property's wording.
            Return _sngStyle4_Guard_Rail_Separation
        End Get
        Set(ByVal Value As Single)
            ' There is no range check. A zero or negative separation is stored exactly as given,
            ' and it raises the flag like any other changed value.
            If Not _sngStyle4_Guard_Rail_Separation = Value Then
                _sngStyle4_Guard_Rail_Separation = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Coupon length for the SMA1 style, kept in its own field. The SMA2, RIE and other style
    ''' groups below each have a separate length field, so changing one style's length leaves the
    ''' others untouched.
    ''' </summary>
    Public Property STYLE_SMA1_Coupon_Length() As Single
        Get
            Return _sngStyle_SMA1_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Coupon_Length = Value Then
                _sngStyle_SMA1_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Explicit coupon width for the SMA1 style. This setter does not look at
    ''' STYLE_SMA1_Coupon_AutoWidth. A width can be stored while auto width is on, and it stays
    ''' stored whatever the flag holds.
    ''' </summary>
    Public Property STYLE_SMA1_Coupon_Width() As Single
        Get
            Return _sngStyle_SMA1_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Coupon_Width = Value Then
                _sngStyle_SMA1_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' Boolean kept in _blnStyle_SMA1_CouponAutoWidth. Switching it only records the choice and
    ''' marks the data as changed; no width is worked out in this file.
    ''' </summary>
    Public Property STYLE_SMA1_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle_SMA1_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_SMA1_CouponAutoWidth = Value Then
                _blnStyle_SMA1_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_SMA1_Signal_Pad_Size() As Single
        Get
            ' Signal pad size and the ground pad size below are separate fields. Setting one to
            ' 0.06 leaves the other unchanged, and each write raises the flag only if its own
            ' value changed.
            Return _sngStyle_SMA1_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Signal_Pad_Size = Value Then
                _sngStyle_SMA1_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_SMA1_Ground_Pad_Size() As Single
        Get
            Return _sngStyle_SMA1_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Ground_Pad_Size = Value Then
                _sngStyle_SMA1_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size Of Copper Clearance Around Pads Below  Shapes.
    Public Property STYLE_SMA1_Anti_Pad_Addition_Size() As Single
        Get
            ' The backing field is named _Additional_Size while the property says Addition_Size.
            ' Keep that in mind when searching for uses of either name. The value is stored as
            ' given, with no check against the pad sizes.
            Return _sngStyle_SMA1_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Anti_Pad_Additional_Size = Value Then
                _sngStyle_SMA1_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_SMA1_Via_Hole_Size() As Single
        Get
            ' Via hole size for the SMA1 style. It is kept independently of the pad sizes above,
            ' so nothing here keeps a hole smaller than its pad.
            Return _sngStyle_SMA1_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_Via_Hole_Size = Value Then
                _sngStyle_SMA1_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA1_AdditionalStructureYOffset() As Single
        Get
            ' Vertical offset applied to added SMA1 structures. It accepts negative values as well
            ' as positive ones, since the setter performs no range test.
            Return _sngStyle_SMA1_AdditionalStructureYOffset
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_AdditionalStructureYOffset = Value Then
                _sngStyle_SMA1_AdditionalStructureYOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA1_AngledTraceDistance() As Single
        Get
            ' Distance value kept for the SMA1 angled traces. A change from 0.1 to 0.15 stores
            ' 0.15 and raises the flag. Writing 0.15 again changes nothing.
            Return _sngStyle_SMA1_AngledTraceDistance
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_AngledTraceDistance = Value Then
                _sngStyle_SMA1_AngledTraceDistance = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '11/29/2020BEg
    Public Property STYLE_SMA1_Intermediate_Signal_Pads() As Boolean
        Get
            ' Boolean choice for the SMA1 style, stored in its own field apart from the SMA2 field
            ' of the same name further down.
            Return _blnStyle_SMA1_Intermediate_Signal_Pads
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_SMA1_Intermediate_Signal_Pads = Value Then
                _blnStyle_SMA1_Intermediate_Signal_Pads = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '11/29/2020End

    Public Property STYLE_SMA1_ImpedanceTextSize() As Single
        Get
            ' Impedance text size, stroke size and extra character spacing for SMA1 are three
            ' independent fields. Changing the text size does not rescale the stroke or the
            ' spacing.
            Return _sngStyle_SMA1_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_ImpedanceTextSize = Value Then
                _sngStyle_SMA1_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA1_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_SMA1_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' Stroke size is compared and stored on its own. A stroke larger than the text size is
            ' accepted unchanged.
            If Not _sngStyle_SMA1_ImpedanceTextStrokeSize = Value Then
                _sngStyle_SMA1_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA1_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            ' Extra spacing between characters of the SMA1 impedance text. Zero or negative values
            ' are stored as given.
            If Not _sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing = Value Then
                _sngStyle_SMA1_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_SMA1_SpaceBetweenStructures() As Single
        Get
            ' Spacing between SMA1 structures. It follows the same compare, store and flag
            ' pattern, with no lower bound.
            Return _sngStyle_SMA1_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA1_SpaceBetweenStructures = Value Then
                _sngStyle_SMA1_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_SMA1_PadToEdgeOffset() As Single
        Get
            ' CSng makes the getter hand back a Single whatever numeric type the backing field is
            ' declared with. The setter assigns the incoming Single straight to the field.
            Return CSng(_sngStyle_SMA1_PadToEdgeOffset)
        End Get
        Set(ByVal value As Single)
            ' Uses <> instead of Not ... =. For ordinary numbers both forms give the same result:
            ' the body runs only when the stored and incoming values differ.
            If _sngStyle_SMA1_PadToEdgeOffset <> value Then
                _sngStyle_SMA1_PadToEdgeOffset = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    '4/29/2022
    'Style_23_MaxVerticalDistanceUsed 
    '   This property is used to adjust the distance between the ends of the traces and the guard rails
    Public Property STYLE_SMA1_MaxVerticalDistanceUsed() As Single
        Get
            ' Reads and writes _sngStyle4_MaxVerticalDistanceUsed, the field behind
            ' STYLE4_MaxVerticalDistanceUsed. Setting this property to 0.3 also makes
            ' STYLE4_MaxVerticalDistanceUsed return 0.3, and the reverse holds too. If the value
            ' is already 0.3 through the other property, this write does not raise the flag.
            Return _sngStyle4_MaxVerticalDistanceUsed
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle4_MaxVerticalDistanceUsed = Value Then
                _sngStyle4_MaxVerticalDistanceUsed = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_SMA2_Coupon_Length() As Single
        Get
            ' Coupon length for the SMA2 style, separate from the SMA1 length above.
            Return _sngStyle_SMA2_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Coupon_Length = Value Then
                _sngStyle_SMA2_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_Coupon_Width() As Single
        Get
            ' Explicit SMA2 coupon width, stored whatever STYLE_SMA2_Coupon_AutoWidth holds.
            Return _sngStyle_SMA2_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Coupon_Width = Value Then
                _sngStyle_SMA2_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_Coupon_AutoWidth() As Boolean
        Get
            ' Auto width choice for SMA2, kept apart from the SMA1 and RIE auto width fields.
            Return _blnStyle_SMA2_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_SMA2_CouponAutoWidth = Value Then
                _blnStyle_SMA2_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_SMA2_Signal_Pad_Size() As Single
        Get
            ' SMA2 signal pad size, independent of the SMA2 ground pad size that follows.
            Return _sngStyle_SMA2_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Signal_Pad_Size = Value Then
                _sngStyle_SMA2_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_SMA2_Ground_Pad_Size() As Single
        Get
            Return _sngStyle_SMA2_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Ground_Pad_Size = Value Then
                _sngStyle_SMA2_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size Of Copper Clearance Around Pads Below  Shapes.
    Public Property STYLE_SMA2_Anti_Pad_Addition_Size() As Single
        Get
            ' SMA2 clearance size, stored as given with the same compare and flag pattern.
            Return _sngStyle_SMA2_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Anti_Pad_Additional_Size = Value Then
                _sngStyle_SMA2_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_Via_Hole_Size() As Single
        Get
            Return _sngStyle_SMA2_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_Via_Hole_Size = Value Then
                _sngStyle_SMA2_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_TraceLength() As Single
        Get
            ' A single trace length for SMA2, kept in _sngStyle_SMA2_TraceLength. Zero or negative
            ' values are not rejected.
            Return _sngStyle_SMA2_TraceLength
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_TraceLength = Value Then
                _sngStyle_SMA2_TraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_ImpedanceTextSize() As Single
        Get
            ' SMA2 text size, stroke size and spacing are separate fields, each raising the flag
            ' only when its own value changes.
            Return _sngStyle_SMA2_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_ImpedanceTextSize = Value Then
                _sngStyle_SMA2_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle_SMA2_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_ImpedanceTextStrokeSize = Value Then
                _sngStyle_SMA2_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing = Value Then
                _sngStyle_SMA2_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Adjustment from default place of the elements of the impedance text as a group.
    Public Property STYLE_SMA2_ImpedanceTextOffset() As PointF
        Get
            ' PointF is a structure, so the getter returns a copy. Changing X or Y on the returned
            ' value does not alter the stored offset. To change it, assign a whole new PointF.
            Return _pntStyle_SMA2_ImpedanceTextOffset
        End Get
        Set(ByVal Value As PointF)
            ' PointF equality compares both X and Y. Replacing (0.1, 0.2) with (0.1, 0.25) counts
            ' as a change because Y differs. Replacing it with an equal point leaves the flag
            ' alone.
            If Not _pntStyle_SMA2_ImpedanceTextOffset = Value Then
                _pntStyle_SMA2_ImpedanceTextOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '11/29/2020BEg
    Public Property STYLE_SMA2_Intermediate_Signal_Pads() As Boolean
        Get
            ' SMA2 Boolean kept in its own field, apart from the SMA1 one.
            Return _blnStyle_SMA2_Intermediate_Signal_Pads
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_SMA2_Intermediate_Signal_Pads = Value Then
                _blnStyle_SMA2_Intermediate_Signal_Pads = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '11/29/2020End

    Public Property STYLE_SMA2_SpaceBetweenStructures() As Object
        Get
            ' The property is typed Object while its value is stored through the field named with
            ' sng. The getter hands back that stored value as an Object, so callers must convert
            ' it before using it as a number.
            Return _sngStyle_SMA2_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Object)
            ' The comparison with an Object operand is decided at run time. If Value cannot be
            ' converted to a number, for example a non-numeric string, an exception is raised here
            ' or at CSng below, and neither the field nor the flag changes.
            If _sngStyle_SMA2_SpaceBetweenStructures <> Value Then
                ' CSng converts the incoming Object before it is stored. Passing the Double 0.25
                ' stores the Single 0.25, so the getter returns a boxed Single and not the
                ' original boxed Double.
                _sngStyle_SMA2_SpaceBetweenStructures = CSng(Value)
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_SMA2_FirstStructureOffset() As PointF
        Get
            ' Offset of the first SMA2 structure as a PointF. Like the text offset above, it is
            ' returned as a copy and compared on both X and Y when set.
            Return _pntStyle_SMA2_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            If Not _pntStyle_SMA2_FirstStructureOffset = Value Then
                _pntStyle_SMA2_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_Coupon_Length() As Single
        Get
            ' Coupon length for the RIE style, separate from every other style's length field.
            Return _sngStyle_RIE_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Coupon_Length = Value Then
                _sngStyle_RIE_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_Coupon_Width() As Single
        Get
            Return _sngStyle_RIE_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Coupon_Width = Value Then
                _sngStyle_RIE_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_Coupon_AutoWidth() As Boolean
        Get
            ' RIE auto width choice; storing it does not change the RIE width value.
            Return _blnStyle_RIE_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_RIE_CouponAutoWidth = Value Then
                _blnStyle_RIE_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_RIE_Signal_Pad_Size() As Single
        Get
            ' RIE signal and ground pad sizes are two separate fields, and each is flagged only
            ' when its own value changes.
            Return _sngStyle_RIE_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Signal_Pad_Size = Value Then
                _sngStyle_RIE_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_RIE_Ground_Pad_Size() As Single
        Get
            Return _sngStyle_RIE_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Ground_Pad_Size = Value Then
                _sngStyle_RIE_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size Of Copper Clearance Around Pads Below  Shapes.
    Public Property STYLE_RIE_Anti_Pad_Addition_Size() As Single
        Get
            ' RIE clearance size, stored without any check against the RIE pad sizes.
            Return _sngStyle_RIE_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Anti_Pad_Additional_Size = Value Then
                _sngStyle_RIE_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_Via_Hole_Size() As Single
        Get
            ' RIE via hole size, stored as given.
            Return _sngStyle_RIE_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_Via_Hole_Size = Value Then
                _sngStyle_RIE_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_FirstStructureOffset() As PointF
        Get
            ' First-structure offset for RIE. A new PointF with both coordinates equal to the
            ' stored one leaves the flag unchanged.
            Return _pntStyle_RIE_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            If Not _pntStyle_RIE_FirstStructureOffset = Value Then
                _pntStyle_RIE_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_SpaceBetweenStructures() As Single
        Get
            ' Spacing between RIE structures, compared with exact Single equality like the other
            ' numeric settings.
            Return _sngStyle_RIE_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_SpaceBetweenStructures = Value Then
                _sngStyle_RIE_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_ReferenceTraceLength() As Single
        Get
            ' Reference trace length and test trace length below are independent fields. No
            ' relation between the two lengths is enforced in this file.
            Return _sngStyle_RIE_ReferenceTraceLength
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_ReferenceTraceLength = Value Then
                _sngStyle_RIE_ReferenceTraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_TestTraceLength() As Single
        Get
            Return _sngStyle_RIE_TestTraceLength
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_TestTraceLength = Value Then
                _sngStyle_RIE_TestTraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_TraceAngle_Degrees() As Single 'Trace Angle from Vertical.  Vertical = Zero Degrees
        Get
            ' The angle is kept exactly as entered, in degrees. It is not normalized or clamped,
            ' so 370 stays 370 and -10 stays -10.
            Return _sngStyle_RIE_TraceAngle_Degrees
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_TraceAngle_Degrees = Value Then
                _sngStyle_RIE_TraceAngle_Degrees = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_RIE_ZigZag_Routing_Trace_Segment_Length() As Single
        Get
            ' Segment length for RIE zig-zag routing. It is stored whatever
            ' STYLE_RIE_ZigZag_Routing_On holds, so it survives turning routing off and back on.
            Return _sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length = Value Then
                _sngStyle_RIE_ZigZag_Routing_Trace_Segment_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    '7/16/2020
    Public Property STYLE_RIE_ZigZag_Routing_On() As Boolean
        Get
            ' Boolean switch for RIE zig-zag routing. Setting it only records the choice and marks
            ' the data as changed.
            Return _blnStyle_RIE_ZigZag_Routing_On
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_RIE_ZigZag_Routing_On = Value Then
                _blnStyle_RIE_ZigZag_Routing_On = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_Coupon_Length() As Single
        Get
            ' Coupon length for the style group that starts here, with its own field.
            Return _sngStyle_INGUN_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Coupon_Length = Value Then
                _sngStyle_INGUN_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_Coupon_Width() As Single
        Get
            ' Coupon width for this group. Unlike the styles above, this group has no auto width
            ' property in this file.
            Return _sngStyle_INGUN_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Coupon_Width = Value Then
                _sngStyle_INGUN_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_INGUN_Signal_Pad_Size() As Single
        Get
            ' Signal pad size for this group, independent of its ground pad size.
            Return _sngStyle_INGUN_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Signal_Pad_Size = Value Then
                _sngStyle_INGUN_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size of the pad used for this board design
    Public Property STYLE_INGUN_Ground_Pad_Size() As Single
        Get
            Return _sngStyle_INGUN_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Ground_Pad_Size = Value Then
                _sngStyle_INGUN_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size Of Copper Clearance Around Pads Below  Shapes.
    Public Property STYLE_INGUN_Anti_Pad_Addition_Size() As Single
        Get
            ' Clearance size for this group, stored as given.
            Return _sngStyle_INGUN_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Anti_Pad_Additional_Size = Value Then
                _sngStyle_INGUN_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_Via_Hole_Size() As Single
        Get
            ' Via hole size for this group, kept apart from the via sizes of the other styles.
            Return _sngStyle_INGUN_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_Via_Hole_Size = Value Then
                _sngStyle_INGUN_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_FirstStructureOffset() As PointF
        Get
            ' First-structure offset for this group, returned as a PointF copy and compared on
            ' both coordinates.
            Return _pntStyle_INGUN_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            If Not _pntStyle_INGUN_FirstStructureOffset = Value Then
                _pntStyle_INGUN_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_SpaceBetweenPads() As Single
        Get
            ' Spacing between pads for this group. This group keeps pad spacing, where the other
            ' styles keep structure spacing.
            Return _sngStyle_INGUN_SpaceBetweenPads
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_SpaceBetweenPads = Value Then
                _sngStyle_INGUN_SpaceBetweenPads = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_TestTraceLength() As Single
        Get
            ' Test trace length for this group. Zero or negative values are stored unchanged.
            Return _sngStyle_INGUN_TestTraceLength
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_TestTraceLength = Value Then
                _sngStyle_INGUN_TestTraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    'Text Height In Points.
    Public Property STYLE_INGUN_ImpedanceTextSize() As Single
        Get
            ' Text size for this group's impedance text. Like the other numeric settings, it is
            ' not range-checked.
            Return _sngStyle_INGUN_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_ImpedanceTextSize = Value Then
                _sngStyle_INGUN_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_INGUN_ImpedanceTextStrokeSize() As Single 'Stroke Size For Impedance Text.
        Get
            ' Stroke size, kept independent of the text size above.
            Return _sngStyle_INGUN_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_ImpedanceTextStrokeSize = Value Then
                _sngStyle_INGUN_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Adjustment Of Text Placement By Adding Space Between Each Character.
    Public Property STYLE_INGUN_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            ' Extra per-character spacing. A change from 0 to 0.01 stores the new value and raises
            ' the flag.
            Return _sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing = Value Then
                _sngStyle_INGUN_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '10/26/2020BEG
    Public Property STYLE_INGUN_ImpedanceText_ShowImpedance() As Boolean
        Get
            ' Whether this group shows the impedance value; it is stored apart from the tolerance
            ' choice below.
            Return _blnStyle_INGUN_ImpedanceText_ShowImpedance
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_INGUN_ImpedanceText_ShowImpedance = Value Then
                _blnStyle_INGUN_ImpedanceText_ShowImpedance = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '10/26/2020End

    '10/26/2020BEG
    Public Property STYLE_INGUN_ImpedanceText_ShowTolerance() As Boolean
        Get
            ' Whether this group shows the tolerance. Both Booleans can be False at once; nothing
            ' here requires either one.
            Return _blnStyle_INGUN_ImpedanceText_ShowTolerance
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_INGUN_ImpedanceText_ShowTolerance = Value Then
                _blnStyle_INGUN_ImpedanceText_ShowTolerance = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '10/26/2020End

    '3/8/2021BEG
    Public Property STYLE_INGUN_Insertion_Sequence_Indicators() As eINGUN_INSERTION_SEQ_INDICATORS
        Get
            ' Returns the stored eINGUN_INSERTION_SEQ_INDICATORS value. The setter compares enum
            ' values and accepts any value of the type, including ones outside its named members,
            ' since no check is made.
            Return _eStyle_INGUN_Insertion_Sequence_Indicators
        End Get
        Set(ByVal Value As eINGUN_INSERTION_SEQ_INDICATORS)
            If Not _eStyle_INGUN_Insertion_Sequence_Indicators = Value Then
                _eStyle_INGUN_Insertion_Sequence_Indicators = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'STYLE_ATLAS_GGB_SET2DIL_REV2
    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Coupon_Length() As Single
        Get
            ' Coupon length for the SET2DIL REV2 group, kept in its own field.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Coupon_Width() As Single
        Get
            ' Explicit width for the REV2 group, stored whatever the REV2 auto width flag holds.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Width = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Coupon_AutoWidth() As Boolean
        Get
            ' Auto width choice for the REV2 group; storing it does not change the REV2 width.
            Return _blnStyle_ATLAS_GGB_SET2DIL_REV2_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            If Not _blnStyle_ATLAS_GGB_SET2DIL_REV2_CouponAutoWidth = Value Then
                _blnStyle_ATLAS_GGB_SET2DIL_REV2_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_FirstStructureOffset() As PointF
        Get
            ' First-structure offset for the REV2 group, returned as a copy and compared on both X
            ' and Y.
            Return _pntStyle_ATLAS_GGB_SET2DIL_REV2_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            If Not _pntStyle_ATLAS_GGB_SET2DIL_REV2_FirstStructureOffset = Value Then
                _pntStyle_ATLAS_GGB_SET2DIL_REV2_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Reference_To_TestPads_Spacing() As Single
        Get
            ' The field name says Test_Pads while the property says TestPads. The value is stored
            ' as given, without checking it against pad sizes.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_Reference_To_Test_Pads_Spacing
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_Reference_To_Test_Pads_Spacing = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_Reference_To_Test_Pads_Spacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Size Of Copper Clearance Around Pads Below  Shapes.
    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Anti_Pad_Addition_Size() As Single
        Get
            ' Clearance size for the REV2 group, following the same compare and flag pattern.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_Anti_Pad_Addition_Size
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_Anti_Pad_Addition_Size = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_Anti_Pad_Addition_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Trace_Length() As Single
        Get
            ' Length of the first feed-in trace. The first and second feed-in lengths and their
            ' angled parts are four separate fields. Changing one does not recompute the others.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Trace_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Trace_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Trace_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Angled_Trace_Length() As Single
        Get
            ' Angled length for the first feed-in, stored independently of the straight length
            ' above.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Angled_Trace_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Angled_Trace_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_1ST_FeedIn_Angled_Trace_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Trace_Length() As Single
        Get
            ' Length of the second feed-in trace, kept apart from the first feed-in values.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Trace_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Trace_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Trace_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Angled_Trace_Stem_Length() As Single
        Get
            ' Stem length of the second feed-in's angled part, stored without checking it against
            ' the second feed-in length.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Angled_Trace_Stem_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Angled_Trace_Stem_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_2ND_FeedIn_Angled_Trace_Stem_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_TestTraceLength() As Single
        Get
            ' Test trace length for the REV2 group; a value of 0 is stored as given.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_TestTraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_SpaceBetweenStructures() As Single
        Get
            ' Spacing between REV2 structures, compared with exact Single equality.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_SpaceBetweenStructures = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextSize() As Single
        Get
            ' REV2 text size, independent of the REV2 stroke size and character spacing.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextSize = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextStrokeSize() As Single
        Get
            ' REV2 stroke size, stored on its own.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextStrokeSize = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'Adjustment Of Text Placement By Adding Space Between Each Character.
    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            ' Extra spacing between REV2 text characters, stored as given.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextAdditionalCharSpacing = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV2_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE_ATLAS_GGB_SET2DIL_REV2_Mode_Inline() As Boolean
        Get
            ' Boolean choice for the REV2 group; the setter records it and marks the data as
            ' changed when it flips.
            Return _blnStyle_ATLAS_GGB_SET2DIL_REV2_Mode_Inline
        End Get
        Set(ByVal value As Boolean)
            If Not _blnStyle_ATLAS_GGB_SET2DIL_REV2_Mode_Inline = value Then
                _blnStyle_ATLAS_GGB_SET2DIL_REV2_Mode_Inline = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    'STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
    Public Property STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length() As Single
        Get
            ' The only REV3 property in this file. Its field is named _REV3_Coupon_Length, without
            ' the SET2SEIL part of the property name. It is separate from the REV2 length, so
            ' setting one leaves the other unchanged.
            Return _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            If Not _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length = Value Then
                _sngStyle_ATLAS_GGB_SET2DIL_REV3_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

End Class
