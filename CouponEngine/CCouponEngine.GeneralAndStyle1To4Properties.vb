' Holds the coupon engine's settings as properties: general coupon values (size, user text,
' outline, units, language, copper thieving), links to the stackup and impedance structures, and
' one group of parameters for each of Style 1, Style 1M, Style 2/3 and Style 4. Most setters
' compare the new value with the stored field. Only when they differ do they write the field and
' raise the shared _blnDataHasChanged flag. DataHasChanged reads that flag and is the way to clear
' it. Some setters store without touching the flag: the thieving on/off switch, the font,
' counters, view and overlay settings, and the two structure references.
Option Explicit On

Imports System.Windows.Forms
Imports System.Drawing
Imports CouponEngine.MConstants_MISC
Imports StackLayerData.CLayer
Imports StackLayerData
Imports System.ComponentModel
Imports ControlledImpedanceStructures
Imports Metrics

Partial Public Class CCouponEngine

    '
    '*****************************************************************************************
    '*****************************************************************************************
    'Declare the Properties
    '******************************************************************************************
    '******************************************************************************************
    '
    'Default values that represent the default value for the coupon parameters
    Public Property Anti_Pad_Addition_Size_Legacy() As Single
        Get
            ' The getter returns the field unchanged. Nothing here converts it to the current
            ' Units, so the value is in whatever unit the caller stored it.
            Return _sngLEGACY_Anti_Pad_Addition_Size
        End Get
        Set(ByVal Value As Single)
            ' This is an exact Single comparison. Storing 0.01 over 0.01 leaves DataHasChanged
            ' alone, while storing 0.0100001 over 0.01 raises it. Repeated writes of the same
            ' value, for example from a form refreshing its fields, therefore do not mark the
            ' coupon as edited.
            If _sngLEGACY_Anti_Pad_Addition_Size <> Value Then
                _sngLEGACY_Anti_Pad_Addition_Size = Value
                ' Setters only ever raise the flag and never lower it. One real edit keeps the
                ' coupon marked as changed until a caller resets DataHasChanged, typically after a
                ' save.
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    'Default values that represent the default value for the coupon parameters
    Public Property Via_Hole_Size_Legacy() As Single
        Get
            Return _sngLEGACY_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            ' This uses the same compare-then-flag pattern. The legacy hole size has its own
            ' field, separate from the per-style via hole sizes further down, so writing one never
            ' changes the others.
            If _sngLEGACY_Via_Hole_Size <> Value Then
                _sngLEGACY_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property UserCouponTextSize() As Single
        Get
            ' This is a plain read of the field; no scaling or unit handling is applied on the way
            ' out.
            Return _sngUserCouponTextSize
        End Get
        Set(ByVal Value As Single)
            ' If Value is NaN, the <> test is True under IEEE rules even when the field already
            ' holds NaN. Each such assignment therefore rewrites the field and raises the flag
            ' again.
            If _sngUserCouponTextSize <> Value Then
                _sngUserCouponTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property UserCouponTextStrokeSize() As Single
        Get
            ' This is returned exactly as stored; the setter below accepts any Single, including
            ' zero or negative values, without a range check.
            Return _sngUserCouponTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' An actual difference is required before the flag is raised, so the stroke size joins
            ' the other user-text values in the dirty tracking.
            If _sngUserCouponTextStrokeSize <> Value Then
                _sngUserCouponTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property UserCouponTextAdditionalCharacterSpacing() As Single
        Get
            Return _sngUserCouponTextAdditionalCharacterSpacing
        End Get
        Set(ByVal Value As Single)
            ' Extra spacing is also stored without limits; a negative value is accepted and
            ' recorded as a change like any other.
            If _sngUserCouponTextAdditionalCharacterSpacing <> Value Then
                _sngUserCouponTextAdditionalCharacterSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property UserCouponText() As String
        Get
            Return _strUserCouponText
        End Get
        Set(ByVal Value As String)
            ' VB's <> operator on strings treats Nothing and an empty string as equal. Replacing
            ' one with the other is therefore not a change: the field keeps its old value and the
            ' flag stays as it was.
            If _strUserCouponText <> Value Then
                _strUserCouponText = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    '
    Public Property CopperThievingOn() As Boolean
        Get
            Return _blnCopperThievingOn
        End Get
        Set(ByVal Value As Boolean)
            ' This setter stores unconditionally and never touches _blnDataHasChanged. Turning
            ' thieving on or off by itself does not make DataHasChanged report an edit, whereas
            ' the thieving pad, spacing and clearance setters below do.
            _blnCopperThievingOn = Value
        End Set
    End Property
    '
    'Default values that represent the default value for the coupon parameters
    Public Property CouponSize() As SizeF
        Get
            ' SizeF is a structure, so the getter hands back a copy. Changing one dimension means
            ' building a new SizeF and assigning it here, which is also what runs the change
            ' check.
            Return _szeCouponSize
        End Get
        Set(ByVal Value As SizeF)
            ' SizeF's <> compares Width and Height together. Going from 2.0 x 0.5 to 2.0 x 0.6
            ' counts as a change even though only the height moved.
            If _szeCouponSize <> Value Then
                _szeCouponSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This selects the active coupon style. The per-style groups below keep their own fields and
    ''' this setter does not reset them, so switching to another style and back returns the earlier
    ''' settings unchanged.
    ''' </summary>
    Public Property Current_Coupon_Style_Used() As eCOUPONSTYLE
        Get
            Return _eCouponStyleUsed
        End Get
        Set(ByVal Value As eCOUPONSTYLE)
            ' Enum values are compared by their underlying number; reassigning the style already
            ' in use neither writes nor flags anything.
            If _eCouponStyleUsed <> Value Then
                _eCouponStyleUsed = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property CouponOutlineThickness() As Single
        Get
            Return _sngCouponOutlineThickness
        End Get
        Set(ByVal Value As Single)
            ' The outline thickness uses the exact-equality change check like the other Single
            ' settings; no minimum or maximum is enforced here.
            If _sngCouponOutlineThickness <> Value Then
                _sngCouponOutlineThickness = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property PowerPlane_Edge_Cutback() As Single
        Get
            Return _sngPowerPlane_Edge_Cutback
        End Get
        Set(ByVal Value As Single)
            ' The power plane edge cutback is stored as given, with no check against the coupon
            ' size or other dimensions.
            If _sngPowerPlane_Edge_Cutback <> Value Then
                _sngPowerPlane_Edge_Cutback = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' The thieving pad shape is an enum, and a new shape counts as an edit even while
    ''' CopperThievingOn is False.
    ''' </summary>
    Public Property CopperThievingPadShape() As eSHAPE
        Get
            Return _eCopperThievingPadShape
        End Get
        Set(ByVal Value As eSHAPE)
            ' Only a different enum member raises the flag; reapplying the current shape is
            ' ignored.
            If _eCopperThievingPadShape <> Value Then
                _eCopperThievingPadShape = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property CopperThievingPadSize() As Single
        Get
            Return _sngCopperThievingPadSize
        End Get
        Set(ByVal Value As Single)
            ' The pad size is not checked against CopperThievingSpacing or
            ' CopperThievingMinClearance; each thieving dimension is stored and flagged
            ' independently.
            If _sngCopperThievingPadSize <> Value Then
                _sngCopperThievingPadSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property CopperThievingApply_On_All_Layers() As Boolean
        Get
            Return _blnCopperThieving_Apply_All_Layers
        End Get
        Set(ByVal Value As Boolean)
            ' For Booleans the test reduces to "did it flip". True over True, or False over False,
            ' leaves the field and the flag as they were.
            If _blnCopperThieving_Apply_All_Layers <> Value Then
                _blnCopperThieving_Apply_All_Layers = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property CopperThievingSpacing() As Single
        Get
            Return _sngCopperThievingSpacing
        End Get
        Set(ByVal Value As Single)
            ' The spacing is stored without validation; zero or negative values pass through
            ' unchanged.
            If _sngCopperThievingSpacing <> Value Then
                _sngCopperThievingSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property CopperThievingMinClearance() As Single
        Get
            Return _sngCopperThievingMinClearance
        End Get
        Set(ByVal Value As Single)
            ' The minimum clearance follows the same compare-then-flag rule and keeps no relation
            ' to the pad size or spacing.
            If _sngCopperThievingMinClearance <> Value Then
                _sngCopperThievingMinClearance = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property CopperThieving_Alternating_Pattern() As Boolean
        Get
            Return _blnCopperThieving_Alternating_Pattern
        End Get
        Set(ByVal Value As Boolean)
            ' Flipping the alternating-pattern switch is treated as a data edit, unlike the
            ' thieving on/off switch above.
            If _blnCopperThieving_Alternating_Pattern <> Value Then
                _blnCopperThieving_Alternating_Pattern = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    'Rather then point to a font in CSystem_Options, we are going to make the font a property.
    'This way we don't have to instantiate CSystem_Options which is a huge Class..
    Public Property CouponFont() As CGerberCharFont
        Get
            ' The getter returns the stored font reference. The setter stores whatever reference
            ' it receives, Nothing included, and raises no flag, so changing the font is not
            ' reported as a coupon edit.
            Return _CouponFont
        End Get
        Set(ByVal value As CGerberCharFont)
            _CouponFont = value
        End Set
    End Property

    Public Property Units() As CUnits.eUNITS
        Get
            Return _units
        End Get
        Set(ByVal Value As CUnits.eUNITS)
            ' Changing units raises the flag but converts nothing. Every dimension property in
            ' this class keeps its numeric value, so a length of 2.0 stays 2.0 after the unit
            ' changes.
            If _units <> Value Then
                _units = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property Language() As eLANGUAGE
        Get
            Return _language
        End Get
        Set(ByVal Value As eLANGUAGE)
            ' A different language is recorded as a change; setting the same language again is
            ' ignored.
            If _language <> Value Then
                _language = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public ReadOnly Property Probe() As CProbe
        Get
            ' There is no setter, so callers cannot replace the object in _probe through this
            ' property.
            Return _probe
        End Get
    End Property
    '
    Public Property DataHasChanged() As Boolean
        'Indicates whether or not the coupon data has changed.
        'This can be used to control weather to prompt the user to keep changes
        'on saves or on program exit..
        Get
            ' This reads the single flag that every compare-and-flag setter in this class raises.
            Return _blnDataHasChanged
        End Get
        Set(ByVal Value As Boolean)
            ' This assignment skips the comparison. Assigning False is how the flag gets cleared
            ' after a save. Assigning True marks the coupon as edited even if no property changed.
            _blnDataHasChanged = Value
        End Set
    End Property
    '
    Public Property TotalNumberOfSignalPads() As Integer
        Get
            Return _intTotalNumberOfSignalPads
        End Get
        Set(ByVal Value As Integer)
            ' The count is stored as given, with no range check and no dirty flag. Zero or a
            ' negative number is accepted.
            _intTotalNumberOfSignalPads = Value
        End Set
    End Property

    Public Property CurrentLayerOnView() As Integer
        Get
            Return _intCurrentLayerOnView
        End Get
        Set(ByVal Value As Integer)
            ' The layer index is not checked against NumberOfLayers and does not count as an edit,
            ' so moving between layers never prompts a save.
            _intCurrentLayerOnView = Value
        End Set
    End Property
    '
    Public Property CopperThievingDisplay_Exclusion_Overlay() As Boolean
        Get
            Return _blnCopperThieving_Display_Exclusion_Overlay
        End Get
        Set(ByVal Value As Boolean)
            ' This overlay display switch is stored unconditionally and never sets the dirty flag.
            _blnCopperThieving_Display_Exclusion_Overlay = Value
        End Set
    End Property
    '
    Public Property CopperThievingExclusion_Overlay_Opacity() As Single
        Get
            Return _sngCopperThieving_Exclusion_Overlay_Opacity
        End Get
        Set(ByVal Value As Single)
            ' The opacity is stored as given; the setter does not clamp it to any range, and
            ' changing it does not flag the coupon.
            _sngCopperThieving_Exclusion_Overlay_Opacity = Value
        End Set
    End Property
    ''' <summary>
    ''' This is a plain Integer. Any value is accepted here, and its meaning is decided by whatever
    ''' reads it.
    ''' </summary>
    Public Property CopperThieving_Exclusion_Overlay_DrawMode() As Integer
        Get
            Return _intCopperThieving_Exclusion_Overlay_DrawMode
        End Get
        Set(ByVal Value As Integer)
            ' The overlay draw mode follows the other overlay settings: stored unconditionally and
            ' never counted as a data change.
            _intCopperThieving_Exclusion_Overlay_DrawMode = Value
        End Set
    End Property
    '
    '
    Public Property StackupRef() As CStackup
        Get
            Return _stackupRef
        End Get
        Set(ByVal Value As CStackup)
            ' The setter stores the given reference without comparison or dirty flag. Pointing the
            ' engine at another stackup is not recorded as an edit.
            _stackupRef = Value
        End Set
    End Property
    '
    Public Property ImpStructuresRef() As CStructuresMain
        Get
            Return _impStructuresRef
        End Get
        Set(ByVal Value As CStructuresMain)
            ' The impedance structures reference is handled the same way as StackupRef: stored
            ' directly, with no change tracking.
            _impStructuresRef = Value
        End Set
    End Property
    '
    Public Property NumberOfLayers() As Integer
        Get
            Return _intTotalNumberOfLayers
        End Get
        Set(ByVal Value As Integer)
            ' The layer count is stored as given. Nothing in this setter ties it to StackupRef or
            ' checks CurrentLayerOnView against it.
            _intTotalNumberOfLayers = Value
        End Set
    End Property
    '
    Public ReadOnly Property CoplanarStrips_MixedLayers_OtherStyles_Message() As String
        Get
            ' This is read-only, so callers can only read the message text held in the field,
            ' never replace it.
            Return _strMessage_CoplanarStrips_MixedLayers_OtherStyles
        End Get
    End Property
    '
    Public ReadOnly Property CoplanarWaveguide_MixedLayers_Style1_Message() As String
        Get
            ' This is read-only like the coplanar strips message; there is no setter for this text
            ' either.
            Return _strMessage_CoplanarWaveguide_MixedLayers_Style1
        End Get
    End Property


    ''' <summary>
    ''' This is Style 1's first-structure offset. As a PointF it is compared as an X/Y pair, so
    ''' moving only X from (0.1, 0.2) to (0.15, 0.2) still raises the flag.
    ''' </summary>
    Public Property STYLE1_FirstStructureOffset() As PointF
        Get
            ' PointF is a structure and is returned as a copy. Adjusting one coordinate needs a
            ' new PointF assigned through the setter.
            Return _pntStyle1_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            If _pntStyle1_FirstStructureOffset <> Value Then
                _pntStyle1_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_ImpedanceTextOffset() As PointF
        Get
            Return _pntStyle1_ImpedanceTextOffset
        End Get
        Set(ByVal Value As PointF)
            ' The text offset uses the same pair comparison as the first-structure offset; either
            ' coordinate differing counts as an edit.
            If _pntStyle1_ImpedanceTextOffset <> Value Then
                _pntStyle1_ImpedanceTextOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_TraceLength() As Single
        Get
            Return _sngStyle1_TraceLength
        End Get
        Set(ByVal Value As Single)
            ' The trace length is not checked against STYLE1_Coupon_Length; each is stored and
            ' flagged on its own.
            If _sngStyle1_TraceLength <> Value Then
                _sngStyle1_TraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_ImpedanceTextSize() As Single
        Get
            Return _sngStyle1_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            ' This is one of three Style 1 text values (size, stroke, extra spacing). Each is
            ' stored and tracked separately, with no link to the user-text values above.
            If _sngStyle1_ImpedanceTextSize <> Value Then
                _sngStyle1_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle1_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' The stroke size is accepted without being compared to the text size it goes with.
            If _sngStyle1_ImpedanceTextStrokeSize <> Value Then
                _sngStyle1_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle1_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            ' The additional character spacing may be zero or negative; the setter only checks
            ' whether it differs.
            If _sngStyle1_ImpedanceTextAdditionalCharSpacing <> Value Then
                _sngStyle1_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_CoplanarWaveguideWidth() As Single
        Get
            Return _sngStyle1_CoplanarWaveguideWidth
        End Get
        Set(ByVal Value As Single)
            ' The waveguide width is stored as an independent Style 1 value; nothing here relates
            ' it to the ground pad or hole sizes.
            If _sngStyle1_CoplanarWaveguideWidth <> Value Then
                _sngStyle1_CoplanarWaveguideWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_SpaceBetweenStructures() As Single
        Get
            Return _sngStyle1_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            ' The spacing between structures is stored exactly; no minimum is enforced in this
            ' setter.
            If _sngStyle1_SpaceBetweenStructures <> Value Then
                _sngStyle1_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1_CoplanarGroundHoleSize() As Single
        Get
            Return _sngStyle1_CoplanarGroundHoleSize
        End Get
        Set(ByVal Value As Single)
            ' The ground hole size is not compared with STYLE1_CoplanarGroundPadSize, so a hole
            ' larger than its pad is accepted here.
            If _sngStyle1_CoplanarGroundHoleSize <> Value Then
                _sngStyle1_CoplanarGroundHoleSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1_CoplanarGroundPadSize() As Single
        Get
            Return _sngStyle1_CoplanarGroundPadSize
        End Get
        Set(ByVal Value As Single)
            ' The pad size is tracked separately from the Style 1 signal and ground pad sizes
            ' further down.
            If _sngStyle1_CoplanarGroundPadSize <> Value Then
                _sngStyle1_CoplanarGroundPadSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE1_Coupon_Length() As Single
        Get
            Return _sngStyle1_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            ' The coupon length is stored exactly; it is not derived from trace length or
            ' structure spacing in this file.
            If _sngStyle1_Coupon_Length <> Value Then
                _sngStyle1_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE1_Coupon_Width() As Single
        Get
            Return _sngStyle1_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            ' The width is kept even when STYLE1_Coupon_AutoWidth is True. This setter does not
            ' look at that switch, so both values coexist.
            If _sngStyle1_Coupon_Width <> Value Then
                _sngStyle1_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle1_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            ' The auto-width switch and the width value are separate fields; flipping this one
            ' does not change STYLE1_Coupon_Width.
            If _blnStyle1_CouponAutoWidth <> Value Then
                _blnStyle1_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_Signal_Pad_Size() As Single
        Get
            Return _sngStyle1_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The signal pad size is compared exactly and flagged on change, with no link to the
            ' anti-pad or via hole size.
            If _sngStyle1_Signal_Pad_Size <> Value Then
                _sngStyle1_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_Ground_Pad_Size() As Single
        Get
            Return _sngStyle1_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The ground pad size is independent of the signal pad size; equal or different values
            ' are both accepted.
            If _sngStyle1_Ground_Pad_Size <> Value Then
                _sngStyle1_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_Anti_Pad_Addition_Size() As Single
        Get
            Return _sngStyle1_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            ' The anti-pad addition is kept apart from Anti_Pad_Addition_Size_Legacy; writing one
            ' leaves the other untouched.
            If _sngStyle1_Anti_Pad_Additional_Size <> Value Then
                _sngStyle1_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_Via_Hole_Size() As Single
        Get
            Return _sngStyle1_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            ' The via hole size is not checked against the pad sizes, so a hole larger than a pad
            ' is stored without complaint.
            If _sngStyle1_Via_Hole_Size <> Value Then
                _sngStyle1_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1_StructuresRight_Extent() As Single
        Get
            Return _sngStyle1_StructuresRight_Extent
        End Get
        Set(ByVal Value As Single)
            ' The right extent can be written like any input and raises the flag when it changes,
            ' so assigning a new value here also marks the coupon edited.
            If _sngStyle1_StructuresRight_Extent <> Value Then
                _sngStyle1_StructuresRight_Extent = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1_ShowImpedanceTextOnInnerLayers() As Boolean
        Get
            Return _blnStyle1_ShowImpedanceTextOnInnerLayers
        End Get
        Set(ByVal Value As Boolean)
            ' This switch and the RelevantStructsOnly switch below are separate fields; turning
            ' one on does not set the other.
            If _blnStyle1_ShowImpedanceTextOnInnerLayers <> Value Then
                _blnStyle1_ShowImpedanceTextOnInnerLayers = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly() As Boolean
        Get
            Return _blnStyle1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
        End Get
        Set(ByVal Value As Boolean)
            ' RelevantStructsOnly is stored even while the inner-layer text switch is off; this
            ' setter does not check it.
            If _blnStyle1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly <> Value Then
                _blnStyle1_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '
    '****************************************************************************************************
    '************************  Start of STYLE1M Parameters **************************************
    '****************************************************************************************************
    Public Property STYLE1M_Coupon_Length() As Single
        Get
            Return _sngStyle1M_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M fields are separate from the Style 1 fields. Setting
            ' STYLE1M_Coupon_Length leaves STYLE1_Coupon_Length as it was.
            If _sngStyle1M_Coupon_Length <> Value Then
                _sngStyle1M_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_Signal_Pad_Size() As Single
        Get
            Return _sngStyle1M_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M signal pad size has its own field and dirty check, independent of the
            ' Style 1, 2/3 and 4 pad sizes.
            If _sngStyle1M_Signal_Pad_Size <> Value Then
                _sngStyle1M_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_Ground_Pad_Size() As Single
        Get
            Return _sngStyle1M_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M ground pad size is stored with the same exact-match test; no relation
            ' to the signal pad is enforced.
            If _sngStyle1M_Ground_Pad_Size <> Value Then
                _sngStyle1M_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_Anti_Pad_Addition_Size() As Single
        Get
            Return _sngStyle1M_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M anti-pad addition is tracked apart from the Style 1 and legacy values.
            If _sngStyle1M_Anti_Pad_Additional_Size <> Value Then
                _sngStyle1M_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_Via_Hole_Size() As Single
        Get
            Return _sngStyle1M_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M via hole size is not checked against the Style 1M pad sizes before
            ' storing.
            If _sngStyle1M_Via_Hole_Size <> Value Then
                _sngStyle1M_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    '****************************************************************************************************
    '************************  Start of STYLE1M Parameters **************************************
    '****************************************************************************************************
    Public Property STYLE1M_FirstStructureOffset() As PointF
        Get
            Return _pntStyle1M_FirstStructureOffset
        End Get
        Set(ByVal Value As PointF)
            ' The Style 1M first-structure offset is a PointF compared on both X and Y, like its
            ' Style 1 counterpart.
            If _pntStyle1M_FirstStructureOffset <> Value Then
                _pntStyle1M_FirstStructureOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' This value has no counterpart among the Style 1 properties in this file.
    ''' </summary>
    Public Property STYLE1M_SpaceBetweenCoupons() As Single
        Get
            Return _sngStyle1M_SpaceBetweenCoupons
        End Get
        Set(ByVal Value As Single)
            ' The spacing between coupons is stored exactly and may be any Single, including zero
            ' or negative.
            If _sngStyle1M_SpaceBetweenCoupons <> Value Then
                _sngStyle1M_SpaceBetweenCoupons = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_TraceLength() As Single
        Get
            Return _sngStyle1M_TraceLength
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M trace length is independent of STYLE1M_Coupon_Length; neither setter
            ' adjusts the other.
            If _sngStyle1M_TraceLength <> Value Then
                _sngStyle1M_TraceLength = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_CoplanarGroundPadSize() As Single
        Get
            Return _sngStyle1M_CoplanarGroundPadSize
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M coplanar ground pad size is accepted without comparison to the coplanar
            ' hole size below.
            If _sngStyle1M_CoplanarGroundPadSize <> Value Then
                _sngStyle1M_CoplanarGroundPadSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_CoplanarGroundHoleSize() As Single
        Get
            Return _sngStyle1M_CoplanarGroundHoleSize
        End Get
        Set(ByVal Value As Single)
            ' The hole size is stored even if it exceeds STYLE1M_CoplanarGroundPadSize; no check
            ' links the two.
            If _sngStyle1M_CoplanarGroundHoleSize <> Value Then
                _sngStyle1M_CoplanarGroundHoleSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_CoplanarWaveguideWidth() As Single
        Get
            Return _sngStyle1M_CoplanarWaveguideWidth
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M waveguide width is tracked separately from
            ' STYLE1_CoplanarWaveguideWidth.
            If _sngStyle1M_CoplanarWaveguideWidth <> Value Then
                _sngStyle1M_CoplanarWaveguideWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_ImpedanceTextSize() As Single
        Get
            Return _sngStyle1M_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            ' The Style 1M text size is independent of the Style 1 text size, so the two styles
            ' can label with different heights.
            If _sngStyle1M_ImpedanceTextSize <> Value Then
                _sngStyle1M_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle1M_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' The stroke size is stored without a check against the text size.
            If _sngStyle1M_ImpedanceTextStrokeSize <> Value Then
                _sngStyle1M_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle1M_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            ' The additional character spacing accepts any Single value and is flagged only when
            ' it actually differs.
            If _sngStyle1M_ImpedanceTextAdditionalCharSpacing <> Value Then
                _sngStyle1M_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE1M_ImpedanceTextOffset() As PointF
        Get
            Return _pntStyle1M_ImpedanceTextOffset
        End Get
        Set(ByVal Value As PointF)
            ' The impedance text offset is compared as an X/Y pair; a change in either coordinate
            ' raises the flag.
            If _pntStyle1M_ImpedanceTextOffset <> Value Then
                _pntStyle1M_ImpedanceTextOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    Public Property STYLE1M_StructuresRight_Extent() As Single
        Get
            Return _sngStyle1M_StructuresRight_Extent
        End Get
        Set(ByVal Value As Single)
            ' Assigning the right extent counts as an edit whenever the value differs, the same as
            ' the Style 1 extent.
            If _sngStyle1M_StructuresRight_Extent <> Value Then
                _sngStyle1M_StructuresRight_Extent = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_ShowImpedanceTextOnInnerLayers() As Boolean
        Get
            Return _blnStyle1M_ShowImpedanceTextOnInnerLayers
        End Get
        Set(ByVal Value As Boolean)
            ' This inner-layer text switch for Style 1M is separate from the Style 1 switch of the
            ' same name.
            If _blnStyle1M_ShowImpedanceTextOnInnerLayers <> Value Then
                _blnStyle1M_ShowImpedanceTextOnInnerLayers = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly() As Boolean
        Get
            Return _blnStyle1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
        End Get
        Set(ByVal Value As Boolean)
            ' The RelevantStructsOnly option is stored whatever the inner-layer switch holds; the
            ' two are not coupled here.
            If _blnStyle1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly <> Value Then
                _blnStyle1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '
    '****************************************************************************************************
    '************************  Start of STYLE2 and STYLE3 Parameters **************************************
    '****************************************************************************************************
    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE2_3_Coupon_Length() As Single
        Get
            Return _sngStyle2_3_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            ' The STYLE2_3 properties share one set of fields, so a length set in this group is
            ' the single value held for that group.
            If _sngStyle2_3_Coupon_Length <> Value Then
                _sngStyle2_3_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE2_3_Coupon_Width() As Single
        Get
            Return _sngStyle2_3_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            ' The width is stored independently of STYLE2_3_Coupon_AutoWidth; this setter does not
            ' read that switch.
            If _sngStyle2_3_Coupon_Width <> Value Then
                _sngStyle2_3_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle2_3_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            ' Flipping auto-width does not modify STYLE2_3_Coupon_Width; both fields keep their
            ' own values.
            If _blnStyle2_3_CouponAutoWidth <> Value Then
                _blnStyle2_3_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property


    ''' <summary>
    ''' The placement pattern is a Boolean, so it holds one of two layouts; the setter only records
    ''' a flip.
    ''' </summary>
    Public Property STYLE2_3_StructurePlacementPattern() As Boolean
        Get
            Return _blnStyle2_3_StructurePlacementPattern
        End Get
        Set(ByVal Value As Boolean)
            If _blnStyle2_3_StructurePlacementPattern <> Value Then
                _blnStyle2_3_StructurePlacementPattern = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_IgnoreMinimumLimits() As Boolean
        Get
            Return _blnStyle2_3_IgnoreMinimumLimits
        End Get
        Set(ByVal Value As Boolean)
            ' This switch only stores a Boolean; no minimum is applied or lifted inside these
            ' setters themselves.
            If _blnStyle2_3_IgnoreMinimumLimits <> Value Then
                _blnStyle2_3_IgnoreMinimumLimits = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_Signal_Pad_Size() As Single
        Get
            Return _sngStyle2_3_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The signal pad size is stored exactly and flagged on change, with no limit check
            ' here even while STYLE2_3_IgnoreMinimumLimits is False.
            If _sngStyle2_3_Signal_Pad_Size <> Value Then
                _sngStyle2_3_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_Ground_Pad_Size() As Single
        Get
            Return _sngStyle2_3_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The ground pad size is independent of the signal pad size and is stored without
            ' bounds.
            If _sngStyle2_3_Ground_Pad_Size <> Value Then
                _sngStyle2_3_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_Anti_Pad_Addition_Size() As Single
        Get
            Return _sngStyle2_3_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 2/3 anti-pad addition has its own field, separate from the other styles'
            ' and the legacy value.
            If _sngStyle2_3_Anti_Pad_Additional_Size <> Value Then
                _sngStyle2_3_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_Via_Hole_Size() As Single
        Get
            Return _sngStyle2_3_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            ' The via hole size is stored without a check against the Style 2/3 pad sizes.
            If _sngStyle2_3_Via_Hole_Size <> Value Then
                _sngStyle2_3_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_ImpedanceTextSize() As Single
        Get
            Return _sngStyle2_3_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            ' The text size is stored exactly; zero or negative values are not rejected.
            If _sngStyle2_3_ImpedanceTextSize <> Value Then
                _sngStyle2_3_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle2_3_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' The stroke size is tracked separately from the text size, with no ratio between them
            ' enforced.
            If _sngStyle2_3_ImpedanceTextStrokeSize <> Value Then
                _sngStyle2_3_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_AdditionalStructureYOffset() As Single
        Get
            Return _sngStyle2_3_AdditionalStructureYOffset
        End Get
        Set(ByVal Value As Single)
            ' The additional Y offset is a single vertical value rather than a PointF, so only one
            ' number is compared.
            If _sngStyle2_3_AdditionalStructureYOffset <> Value Then
                _sngStyle2_3_AdditionalStructureYOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle2_3_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            ' The extra character spacing accepts any Single and is flagged only on an actual
            ' difference.
            If _sngStyle2_3_ImpedanceTextAdditionalCharSpacing <> Value Then
                _sngStyle2_3_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_AngledTraceDistance() As Single
        Get
            Return _sngStyle2_3_AngledTraceDistance
        End Get
        Set(ByVal Value As Single)
            ' The angled trace distance is stored as given; it is not derived from the coupon
            ' length or structure spacing here.
            If _sngStyle2_3_AngledTraceDistance <> Value Then
                _sngStyle2_3_AngledTraceDistance = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_SpaceBetweenStructures() As Single
        Get
            Return _sngStyle2_3_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            ' The Style 2/3 spacing has its own field, so changing it leaves
            ' STYLE1_SpaceBetweenStructures and STYLE4_SpaceBetweenStructures untouched.
            If _sngStyle2_3_SpaceBetweenStructures <> Value Then
                _sngStyle2_3_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_PadToEdgeOffset() As Single
        Get
            ' CSng converts the field on the way out, so callers always receive a Single whatever
            ' numeric type the field holds.
            Return CSng(_sngStyle2_3_PadToEdgeOffset)
        End Get
        Set(ByVal Value As Single)
            ' The comparison and assignment use the field's own type, with the incoming Single
            ' converted as needed before the test.
            If _sngStyle2_3_PadToEdgeOffset <> Value Then
                _sngStyle2_3_PadToEdgeOffset = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_MaxVerticalDistanceUsed() As Single
        Get
            ' This value can be written like an input, and a different value raises the dirty
            ' flag, so updating it counts as a coupon edit.
            Return _sngStyle2_3_MaxVerticalDistanceUsed
        End Get
        Set(ByVal Value As Single)
            If _sngStyle2_3_MaxVerticalDistanceUsed <> Value Then
                _sngStyle2_3_MaxVerticalDistanceUsed = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE2_3_ShowImpedanceTextOnInnerLayers() As Boolean
        Get
            ' The Style 2/3 inner-layer text switch is separate from the same switch in the other
            ' styles.
            Return _blnStyle2_3_ShowImpedanceTextOnInnerLayers
        End Get
        Set(ByVal Value As Boolean)
            If _blnStyle2_3_ShowImpedanceTextOnInnerLayers <> Value Then
                _blnStyle2_3_ShowImpedanceTextOnInnerLayers = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property STYLE2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly() As Boolean
        Get
            Return _blnStyle2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly
        End Get
        Set(ByVal Value As Boolean)
            ' RelevantStructsOnly is stored regardless of the inner-layer text switch; neither
            ' setter changes the other.
            If _blnStyle2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly <> Value Then
                _blnStyle2_3_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    '
    '****************************************************************************************************
    '************************  Start of STYLE4 Design Tool Parameters **************************************
    '****************************************************************************************************
    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE4_Coupon_Length() As Single
        Get
            Return _sngStyle4_Coupon_Length
        End Get
        Set(ByVal Value As Single)
            ' The Style 4 length has its own field, independent of the lengths for the other
            ' styles.
            If _sngStyle4_Coupon_Length <> Value Then
                _sngStyle4_Coupon_Length = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    'Default values that represent the default value for the coupon parameters
    Public Property STYLE4_Coupon_Width() As Single
        Get
            Return _sngStyle4_Coupon_Width
        End Get
        Set(ByVal Value As Single)
            ' The width is kept even while STYLE4_Coupon_AutoWidth is True; this setter does not
            ' read the switch.
            If _sngStyle4_Coupon_Width <> Value Then
                _sngStyle4_Coupon_Width = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_Coupon_AutoWidth() As Boolean
        Get
            Return _blnStyle4_CouponAutoWidth
        End Get
        Set(ByVal Value As Boolean)
            ' Flipping auto-width leaves STYLE4_Coupon_Width unchanged; the two values are stored
            ' side by side.
            If _blnStyle4_CouponAutoWidth <> Value Then
                _blnStyle4_CouponAutoWidth = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_Signal_Pad_Size() As Single
        Get
            Return _sngStyle4_Signal_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 4 signal pad size is compared exactly and flagged on change, separate from
            ' the other styles' pad sizes.
            If _sngStyle4_Signal_Pad_Size <> Value Then
                _sngStyle4_Signal_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_Ground_Pad_Size() As Single
        Get
            Return _sngStyle4_Ground_Pad_Size
        End Get
        Set(ByVal Value As Single)
            ' The ground pad size is stored without comparison to the signal pad size.
            If _sngStyle4_Ground_Pad_Size <> Value Then
                _sngStyle4_Ground_Pad_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_Anti_Pad_Addition_Size() As Single
        Get
            Return _sngStyle4_Anti_Pad_Additional_Size
        End Get
        Set(ByVal Value As Single)
            ' The Style 4 anti-pad addition is tracked on its own, apart from the legacy and
            ' other-style values.
            If _sngStyle4_Anti_Pad_Additional_Size <> Value Then
                _sngStyle4_Anti_Pad_Additional_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_Via_Hole_Size() As Single
        Get
            Return _sngStyle4_Via_Hole_Size
        End Get
        Set(ByVal Value As Single)
            ' The via hole size is accepted without checking it against either pad size.
            If _sngStyle4_Via_Hole_Size <> Value Then
                _sngStyle4_Via_Hole_Size = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_LaunchPadsBothEnds() As Boolean
        Get
            Return _blnStyle4_LaunchPadsBothEnds
        End Get
        Set(ByVal Value As Boolean)
            ' This is a Boolean, so only a flip between one-end and both-ends pads counts as an
            ' edit.
            If _blnStyle4_LaunchPadsBothEnds <> Value Then
                _blnStyle4_LaunchPadsBothEnds = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_ImpedanceTextAdditionalCharSpacing() As Single
        Get
            Return _sngStyle4_ImpedanceTextAdditionalCharSpacing
        End Get
        Set(ByVal Value As Single)
            ' The additional character spacing for Style 4 accepts any Single, negative included.
            If _sngStyle4_ImpedanceTextAdditionalCharSpacing <> Value Then
                _sngStyle4_ImpedanceTextAdditionalCharSpacing = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_ImpedanceTextSize() As Single
        Get
            Return _sngStyle4_ImpedanceTextSize
        End Get
        Set(ByVal Value As Single)
            ' The Style 4 text size is independent of every other style's text size.
            If _sngStyle4_ImpedanceTextSize <> Value Then
                _sngStyle4_ImpedanceTextSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_ImpedanceTextStrokeSize() As Single
        Get
            Return _sngStyle4_ImpedanceTextStrokeSize
        End Get
        Set(ByVal Value As Single)
            ' The stroke size is stored without a check against STYLE4_ImpedanceTextSize.
            If _sngStyle4_ImpedanceTextStrokeSize <> Value Then
                _sngStyle4_ImpedanceTextStrokeSize = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_LaunchPadOffset_X_FromEdge() As Single
        Get
            Return _sngStyle4_LaunchPadOffset_X_FromEdge
        End Get
        Set(ByVal Value As Single)
            ' The launch pad offset is kept as two separate Singles rather than a PointF. Changing
            ' only the X distance from the edge, for example 0.1 to 0.12, raises the flag without
            ' touching the Y value.
            If _sngStyle4_LaunchPadOffset_X_FromEdge <> Value Then
                _sngStyle4_LaunchPadOffset_X_FromEdge = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_LaunchPadOffset_Y_FromCenter() As Single
        Get
            Return _sngStyle4_LaunchPadOffset_Y_FromCenter
        End Get
        Set(ByVal Value As Single)
            ' The Y distance from the center is compared and flagged independently of the X offset
            ' above.
            If _sngStyle4_LaunchPadOffset_Y_FromCenter <> Value Then
                _sngStyle4_LaunchPadOffset_Y_FromCenter = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    '
    Public Property STYLE4_SpaceBetweenStructures() As Single
        Get
            Return _sngStyle4_SpaceBetweenStructures
        End Get
        Set(ByVal Value As Single)
            ' The Style 4 spacing is stored exactly, and a different value marks the coupon as
            ' changed.
            If _sngStyle4_SpaceBetweenStructures <> Value Then
                _sngStyle4_SpaceBetweenStructures = Value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

End Class
