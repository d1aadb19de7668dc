Option Strict On
Option Explicit On


Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class CouponPropertiesHelpMessageStrings

        Private Shared resourceMan As Global.System.Resources.ResourceManager

        Private Shared resourceCulture As Global.System.Globalization.CultureInfo

        Friend Sub New()
            MyBase.New()
        End Sub

        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LocalizationResource.CouponPropertiesHelpMessageStrings", GetType(CouponPropertiesHelpMessageStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property

        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)> _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set(ByVal value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property STR_ANTIPADADDITIONALSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_ANTIPADADDITIONALSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPLANARGROUNDHOLESIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPLANARGROUNDHOLESIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPLANARGROUNDPADSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPLANARGROUNDPADSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPLANARWAVEGUIDEWIDTH_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPLANARWAVEGUIDEWIDTH_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPPER_THIEVING_MIN_CLEARANCE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPPER_THIEVING_MIN_CLEARANCE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPPER_THIEVING_PADSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPPER_THIEVING_PADSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPPER_THIEVING_SPACING_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COPPER_THIEVING_SPACING_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPON_OUTLINE_THICKNESS_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_OUTLINE_THICKNESS_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPONLENGTH_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COUPONLENGTH_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPONWIDTH_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COUPONWIDTH_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_GROUNDPADSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_GROUNDPADSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_GUARD_TRACE_SEPARATION_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_GUARD_TRACE_SEPARATION_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_HOLESIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_HOLESIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LAUNCHPAD_OFFSET_X_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_LAUNCHPAD_OFFSET_X_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LAUNCHPAD_OFFSET_Y_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_LAUNCHPAD_OFFSET_Y_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_POWERPLANE_EDGE_CUTBACK_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_POWERPLANE_EDGE_CUTBACK_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SIGNALPADSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_SIGNALPADSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SPACING_BETWEEN_STRUCTURES_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_SPACING_BETWEEN_STRUCTURES_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_NO_LONGER_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_NO_LONGER_AVAILABLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_FIRST_STRUCTURE_OFFSET() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_FIRST_STRUCTURE_OFFSET", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_REFERENCE_TRACE_LENGTH() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_REFERENCE_TRACE_LENGTH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_SPACING_BETWEEN_STRUCTURES() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_SPACING_BETWEEN_STRUCTURES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_TEST_TRACE_LENGTH() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_TEST_TRACE_LENGTH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_TRACE_ANGLE() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_TRACE_ANGLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_ZIGZAG_ROUTING() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_ZIGZAG_ROUTING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_RIE_ZIGZAG_TEST_TRACE_SEGMENT_LENGTH() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE_ZIGZAG_TEST_TRACE_SEGMENT_LENGTH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_ANGLED_TRACE_DISTANCE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_ANGLED_TRACE_DISTANCE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_IMPEDANCE_TEXT_SIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_IMPEDANCE_TEXT_SIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_IMPEDANCE_TEXT_STROKE_SIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_IMPEDANCE_TEXT_STROKE_SIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_INTERMEDIATE_PADS_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_INTERMEDIATE_PADS_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_PAD_TO_EDGE_OFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_PAD_TO_EDGE_OFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_SPACING_BETWEEN_STRUCTURES_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_SPACING_BETWEEN_STRUCTURES_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA1_STRUCTURE_OFFSETY_FROM_PAD_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1_STRUCTURE_OFFSETY_FROM_PAD_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_FIRST_STRUCTURE_OFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_FIRST_STRUCTURE_OFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_IMPEDANCE_TEXT_ADDITIONAL_CHAR_SPACE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_IMPEDANCE_TEXT_OFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_IMPEDANCE_TEXT_SIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_IMPEDANCE_TEXT_SIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_IMPEDANCE_TEXT_STROKE_SIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_IMPEDANCE_TEXT_STROKE_SIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_INTERMEDIATE_PADS_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_INTERMEDIATE_PADS_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE_SMA2_TRACE_LENGTH_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2_TRACE_LENGTH_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_FIRSTSTRUCTUREOFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_FIRSTSTRUCTUREOFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_IMPEDANCETEXTOFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_IMPEDANCETEXTOFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_IMPEDANCETEXTSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_IMPEDANCETEXTSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_IMPEDANCETEXTSTROKESIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_IMPEDANCETEXTSTROKESIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_SPACEBETWEENSTRUCTURES_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_SPACEBETWEENSTRUCTURES_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE1_TRACELENGTH_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE1_TRACELENGTH_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_ADDITIONALSTRUCTUREOFFSETY_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_ADDITIONALSTRUCTUREOFFSETY_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_ANGLEDTRACEDISTANCE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_ANGLEDTRACEDISTANCE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_IMPEDANCETEXTSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_IMPEDANCETEXTSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_IMPEDANCETEXTSTROKESIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_IMPEDANCETEXTSTROKESIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_PADTOEDGEOFFSET_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_PADTOEDGEOFFSET_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STYLE2_3_SPACINGBETWEENSTRUCTURES_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_STYLE2_3_SPACINGBETWEENSTRUCTURES_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_USERTEXT_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_USERTEXT_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_USERTEXTADDITIONALCHARSPACING_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_USERTEXTADDITIONALCHARSPACING_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_USERTEXTSIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_USERTEXTSIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_USERTEXTSTROKESIZE_HELP_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_USERTEXTSTROKESIZE_HELP_TEXT", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
