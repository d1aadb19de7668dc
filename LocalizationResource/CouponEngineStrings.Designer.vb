Option Strict On
Option Explicit On

Imports System

Namespace My.Resources
    
    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"),  _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()>  _
    Friend Class CouponEngineStrings
        
        Private Shared resourceMan As Global.System.Resources.ResourceManager
        
        Private Shared resourceCulture As Global.System.Globalization.CultureInfo
        
        Friend Sub New()
            MyBase.New
        End Sub
        
        '''<summary>
        '''  Returns the cached ResourceManager instance used by this class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared ReadOnly Property ResourceManager() As Global.System.Resources.ResourceManager
            Get
                If Object.ReferenceEquals(resourceMan, Nothing) Then
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", GetType(CouponEngineStrings).Assembly)
                    resourceMan = temp
                End If
                Return resourceMan
            End Get
        End Property
        
        '''<summary>
        '''  Overrides the current thread's CurrentUICulture property for all
        '''  resource lookups using this strongly typed resource class.
        '''</summary>
        <Global.System.ComponentModel.EditorBrowsableAttribute(Global.System.ComponentModel.EditorBrowsableState.Advanced)>  _
        Friend Shared Property Culture() As Global.System.Globalization.CultureInfo
            Get
                Return resourceCulture
            End Get
            Set
                resourceCulture = value
            End Set
        End Property
        
        Friend Shared ReadOnly Property _REDUCE_NUMBER_OF_STRUCTURES_INCREASE_COUPON_LENGTH() As String
            Get
                Return ResourceManager.GetString("_REDUCE_NUMBER_OF_STRUCTURES_INCREASE_COUPON_LENGTH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ADJUST_COUPON_LENGTH_OR_STRUCTURE_TRACE_LENGTH() As String
            Get
                Return ResourceManager.GetString("STR_ADJUST_COUPON_LENGTH_OR_STRUCTURE_TRACE_LENGTH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ADJUST_PADS_HOLE_SIZES_IN_GLOBAL_PROPERTIES_TAB() As String
            Get
                Return ResourceManager.GetString("STR_ADJUST_PADS_HOLE_SIZES_IN_GLOBAL_PROPERTIES_TAB", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_AUTO_COUPON_WIDTH_GREATER_THAN_USER_COUPON_WIDTH() As String
            Get
                Return ResourceManager.GetString("STR_AUTO_COUPON_WIDTH_GREATER_THAN_USER_COUPON_WIDTH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CHECK_PAD_SIZES_IN_PROPERTIES() As String
            Get
                Return ResourceManager.GetString("STR_CHECK_PAD_SIZES_IN_PROPERTIES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CITS_SETTINGS_NOT_SAVED() As String
            Get
                Return ResourceManager.GetString("STR_CITS_SETTINGS_NOT_SAVED", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CONFIG_FILE_NOT_READ() As String
            Get
                Return ResourceManager.GetString("STR_CONFIG_FILE_NOT_READ", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CONFIG_FILE_NOT_SAVED() As String
            Get
                Return ResourceManager.GetString("STR_CONFIG_FILE_NOT_SAVED", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CONFIG_IMPORT_WARNING() As String
            Get
                Return ResourceManager.GetString("STR_CONFIG_IMPORT_WARNING", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_CONFIG_RESET_WARNING() As String
            Get
                Return ResourceManager.GetString("STR_CONFIG_RESET_WARNING", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COPLANAR_STRIPS_MESSAGE() As String
            Get
                Return ResourceManager.GetString("STR_COPLANAR_STRIPS_MESSAGE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COPLANARS_MIXED_LAYERS_WARNING() As String
            Get
                Return ResourceManager.GetString("STR_COPLANARS_MIXED_LAYERS_WARNING", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COUPON_CURRENT_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_CURRENT_STYLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COUPON_HEIGHT() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_HEIGHT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COUPON_SURFACE_AREA() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_SURFACE_AREA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_COUPON_WIDTH() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_WIDTH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_DELTAL4_FIBERWEAVE_MITIGATION() As String
            Get
                Return ResourceManager.GetString("STR_DELTAL4_FIBERWEAVE_MITIGATION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERROR() As String
            Get
                Return ResourceManager.GetString("STR_ERROR", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERROR_READING_CONFIG_FILE() As String
            Get
                Return ResourceManager.GetString("STR_ERROR_READING_CONFIG_FILE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ERRORS() As String
            Get
                Return ResourceManager.GetString("STR_ERRORS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_FILE_DOES_NOT_EXIST() As String
            Get
                Return ResourceManager.GetString("STR_FILE_DOES_NOT_EXIST", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_IMPEDANCE_TEXT_FALLOFF_COLLIDE_SOLUTION_STYLE_SMA2() As String
            Get
                Return ResourceManager.GetString("STR_IMPEDANCE_TEXT_FALLOFF_COLLIDE_SOLUTION_STYLE_SMA2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_DELTA_L() As String
            Get
                Return ResourceManager.GetString("STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_DELTA_L", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_GGB_SET2DIL() As String
            Get
                Return ResourceManager.GetString("STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_GGB_SET2DIL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_POLAR_SET2DIL_SDD21() As String
            Get
                Return ResourceManager.GetString("STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_POLAR_SET2DIL_SDD21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_RIE_S21() As String
            Get
                Return ResourceManager.GetString("STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_RIE_S21", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_LAYER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_MIXED_LAYERS_SOME_STRUCTURES_NOT_RENDERED() As String
            Get
                Return ResourceManager.GetString("STR_MIXED_LAYERS_SOME_STRUCTURES_NOT_RENDERED", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_MIXED_LAYERS_STYLE1_MESSAGE_PART1() As String
            Get
                Return ResourceManager.GetString("STR_MIXED_LAYERS_STYLE1_MESSAGE_PART1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_MIXED_LAYERS_STYLE1_MESSAGE_PART2() As String
            Get
                Return ResourceManager.GetString("STR_MIXED_LAYERS_STYLE1_MESSAGE_PART2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_MIXEDLAYERMODE() As String
            Get
                Return ResourceManager.GetString("STR_MIXEDLAYERMODE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_MOUSE() As String
            Get
                Return ResourceManager.GetString("STR_MOUSE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_PIXEL() As String
            Get
                Return ResourceManager.GetString("STR_PIXEL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_PLANE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_PROPERTY_TAB_SWITCHED_STYLE2_3() As String
            Get
                Return ResourceManager.GetString("STR_PROPERTY_TAB_SWITCHED_STYLE2_3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ROTATION() As String
            Get
                Return ResourceManager.GetString("STR_ROTATION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_RULER_ANGLE() As String
            Get
                Return ResourceManager.GetString("STR_RULER_ANGLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_RULER_DISTANCE() As String
            Get
                Return ResourceManager.GetString("STR_RULER_DISTANCE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_RULER_INFO() As String
            Get
                Return ResourceManager.GetString("STR_RULER_INFO", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_RULER_POINT_1() As String
            Get
                Return ResourceManager.GetString("STR_RULER_POINT_1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_RULER_POINT_2() As String
            Get
                Return ResourceManager.GetString("STR_RULER_POINT_2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SIGNAL() As String
            Get
                Return ResourceManager.GetString("STR_SIGNAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SOLUTION() As String
            Get
                Return ResourceManager.GetString("STR_SOLUTION", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STRUCTURE_FALLEN_OFF_COUPON_EDGE_PART1() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_FALLEN_OFF_COUPON_EDGE_PART1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STRUCTURE_FALLEN_OFF_COUPON_EDGE_PART2() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_FALLEN_OFF_COUPON_EDGE_PART2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_1() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_1M() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_1M", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_2() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_3() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_4() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_4", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_DELTA_L3() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_DELTA_L3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_DELTA_L4_BETA() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_DELTA_L4_BETA", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_DELTA_L4_FINAL() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_DELTA_L4_FINAL", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_GGB_SET2DlL_SET2SElL_REV3() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_GGB_SET2DlL_SET2SElL_REV3", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_INGUN() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_INGUN", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_NO_LONGER_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_NO_LONGER_AVAILABLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_RIE() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_RIE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_SMA1() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA1", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_SMA2() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SMA2", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_STYLE_SPP() As String
            Get
                Return ResourceManager.GetString("STR_STYLE_SPP", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_SWITCH_APPROPRIATE_PROBES() As String
            Get
                Return ResourceManager.GetString("STR_SWITCH_APPROPRIATE_PROBES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_LAYER_TYPE_INCORRECT() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_LAYER_TYPE_INCORRECT", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_NO_PAD_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_NO_PAD_AVAILABLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_NO_SPACE_AVAILABLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_NO_SPACE_AVAILABLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYLE" & _ 
                        "", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_OR_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_OR_DIFF_STRUCTURES_ALLOWED_FOR_THIS_STYL" & _ 
                        "E", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_STRUCTURES_ALLOWED_FOR_THIS_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_ONLY_STANDARD_SE_STRUCTURES_ALLOWED_FOR_THIS_STYLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_SURFACE_STRUCTURES_NOT_ALLOWED_FOR_THIS_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_SURFACE_STRUCTURES_NOT_ALLOWED_FOR_THIS_STYLE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNGENERATED_STRUCTURE_CODE_UNSUPPORTED_STRUCTURE() As String
            Get
                Return ResourceManager.GetString("STR_UNGENERATED_STRUCTURE_CODE_UNSUPPORTED_STRUCTURE", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNIT_INCH() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_INCH", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNIT_MICRON() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_MICRON", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNIT_MILLIMETER() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_MILLIMETER", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNIT_MILS() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_MILS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNIT_THOU() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_THOU", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNITS() As String
            Get
                Return ResourceManager.GetString("STR_UNITS", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_UNKNOWN_STRUCTURE_FOUND() As String
            Get
                Return ResourceManager.GetString("STR_UNKNOWN_STRUCTURE_FOUND", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_WARNING() As String
            Get
                Return ResourceManager.GetString("STR_WARNING", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_WRONG_PROBES() As String
            Get
                Return ResourceManager.GetString("STR_WRONG_PROBES", resourceCulture)
            End Get
        End Property
        
        Friend Shared ReadOnly Property STR_ZOOM() As String
            Get
                Return ResourceManager.GetString("STR_ZOOM", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
