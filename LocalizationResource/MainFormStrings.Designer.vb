Namespace My.Resources

    '''<summary>
    '''  A strongly-typed resource class, for looking up localized strings, etc.
    '''</summary>
    <Global.System.CodeDom.Compiler.GeneratedCodeAttribute("System.Resources.Tools.StronglyTypedResourceBuilder", "16.0.0.0"), _
     Global.System.Diagnostics.DebuggerNonUserCodeAttribute()> _
    Friend Class MainFormStrings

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
                    Dim temp As Global.System.Resources.ResourceManager = New Global.System.Resources.ResourceManager("LocalizationResource.MainFormStrings", GetType(MainFormStrings).Assembly)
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
            Set(value As Global.System.Globalization.CultureInfo)
                resourceCulture = value
            End Set
        End Property

        Friend Shared ReadOnly Property STR_ADD_STRUCT_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_ADD_STRUCT_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_ALTERING_STACK_INVALIDATE_STRUCTURES() As String
            Get
                Return ResourceManager.GetString("STR_ALTERING_STACK_INVALIDATE_STRUCTURES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_ATLAS_EXPORT_DISABLED() As String
            Get
                Return ResourceManager.GetString("STR_ATLAS_EXPORT_DISABLED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_CHANGE_UNITS_ON_MAIN_FORM_INFO() As String
            Get
                Return ResourceManager.GetString("STR_CHANGE_UNITS_ON_MAIN_FORM_INFO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_CHANGES_MADE_AFTER_RESTART() As String
            Get
                Return ResourceManager.GetString("STR_CHANGES_MADE_AFTER_RESTART", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_ANTIPAD() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_ANTIPAD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COPPER() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COPPER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COPPER_GROUND1() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COPPER_GROUND1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COPPER_GROUND2() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COPPER_GROUND2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COPPER_GROUND3() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COPPER_GROUND3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COPPER_THIEVING() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COPPER_THIEVING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COUPON_OUTLINE() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COUPON_OUTLINE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_COUPON_VIEW_BACKGOUND() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_COUPON_VIEW_BACKGOUND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_DATA_BOX_BACKGROUND() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_DATA_BOX_BACKGROUND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_HOLE() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_HOLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_IDENT() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_IDENT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_POSITION_COORD_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_POSITION_COORD_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_RULER_LINE() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_RULER_LINE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_RULER_POINT_1() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_RULER_POINT_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_RULER_POINT_2() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_RULER_POINT_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COLOR_OPTION_STRUCTURE_HIGHLIGHT() As String
            Get
                Return ResourceManager.GetString("STR_COLOR_OPTION_STRUCTURE_HIGHLIGHT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COPYRIGHT() As String
            Get
                Return ResourceManager.GetString("STR_COPYRIGHT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPON_FILE_NOT_READ() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_FILE_NOT_READ", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPON_FILE_NOT_SAVED() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_FILE_NOT_SAVED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_COUPON_FILE_TOO_NEW() As String
            Get
                Return ResourceManager.GetString("STR_COUPON_FILE_TOO_NEW", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_CREATE_CITS_IS_MISSING() As String
            Get
                Return ResourceManager.GetString("STR_CREATE_CITS_IS_MISSING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_D1() As String
            Get
                Return ResourceManager.GetString("STR_D1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT() As String
            Get
                Return ResourceManager.GetString("STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT_CLOSING() As String
            Get
                Return ResourceManager.GetString("STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT_CLOSING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_DELTAL4_MIXED_LAYERS_DIFF_STRUCTURES() As String
            Get
                Return ResourceManager.GetString("STR_DELTAL4_MIXED_LAYERS_DIFF_STRUCTURES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_DO_YOU_WISH_TO_CONTINUE() As String
            Get
                Return ResourceManager.GetString("STR_DO_YOU_WISH_TO_CONTINUE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_EXECUTABLE() As String
            Get
                Return ResourceManager.GetString("STR_EXECUTABLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_EXPORT_BAD_COUPON() As String
            Get
                Return ResourceManager.GetString("STR_EXPORT_BAD_COUPON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_FILE_DOES_NOT_EXIST() As String
            Get
                Return ResourceManager.GetString("STR_FILE_DOES_NOT_EXIST", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_FILE_OPENING_IS_READ_ONLY() As String
            Get
                Return ResourceManager.GetString("STR_FILE_OPENING_IS_READ_ONLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_FILE_SAVED() As String
            Get
                Return ResourceManager.GetString("STR_FILE_SAVED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_FILE_TRYING_TO_SAVE_IS_READONLY() As String
            Get
                Return ResourceManager.GetString("STR_FILE_TRYING_TO_SAVE_IS_READONLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_G1() As String
            Get
                Return ResourceManager.GetString("STR_G1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_G2() As String
            Get
                Return ResourceManager.GetString("STR_G2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_GENERATE_CHECK_TOOLTIP() As String
            Get
                Return ResourceManager.GetString("STR_GENERATE_CHECK_TOOLTIP", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_ID() As String
            Get
                Return ResourceManager.GetString("STR_ID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_IMPEDANCE() As String
            Get
                Return ResourceManager.GetString("STR_IMPEDANCE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_IMPORT_FROM_SI9000() As String
            Get
                Return ResourceManager.GetString("STR_IMPORT_FROM_SI9000", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_INVALID_NUMERIC_FIELDS() As String
            Get
                Return ResourceManager.GetString("STR_INVALID_NUMERIC_FIELDS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_CHINESE_SIMPLIFIED() As String
            Get
                Return ResourceManager.GetString("STR_LANG_CHINESE_SIMPLIFIED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_CHINESE_TRADITIONAL() As String
            Get
                Return ResourceManager.GetString("STR_LANG_CHINESE_TRADITIONAL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_ENGLISH() As String
            Get
                Return ResourceManager.GetString("STR_LANG_ENGLISH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_GERMAN() As String
            Get
                Return ResourceManager.GetString("STR_LANG_GERMAN", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_JAPANESE() As String
            Get
                Return ResourceManager.GetString("STR_LANG_JAPANESE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_KOREAN() As String
            Get
                Return ResourceManager.GetString("STR_LANG_KOREAN", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANG_TEST_STRING() As String
            Get
                Return ResourceManager.GetString("STR_LANG_TEST_STRING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LANGUAGE_PACK_VERSION_MISMATCH() As String
            Get
                Return ResourceManager.GetString("STR_LANGUAGE_PACK_VERSION_MISMATCH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LAYER_POLARITY() As String
            Get
                Return ResourceManager.GetString("STR_LAYER_POLARITY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LICENSE_EXPIRES() As String
            Get
                Return ResourceManager.GetString("STR_LICENSE_EXPIRES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LICENSEDAYSREMAINING() As String
            Get
                Return ResourceManager.GetString("STR_LICENSEDAYSREMAINING", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_COUPONS_WARNING_PART1() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_COUPONS_WARNING_PART1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_COUPONS_WARNING_PART2() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_COUPONS_WARNING_PART2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_COUPONS_WARNING_PART3() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_COUPONS_WARNING_PART3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_COUPONS_WARNING_PART4() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_COUPONS_WARNING_PART4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_LEADIN_TRACE_WIDTH() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_LEADIN_TRACE_WIDTH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_PROBE_EXIT_TRACE_WIDTH() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_PROBE_EXIT_TRACE_WIDTH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_SET2SEIL_TRACE_SEPARATION() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_SET2SEIL_TRACE_SEPARATION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_START_END_LAYERS() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_START_END_LAYERS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_VIA_HOLE_SIZE() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_VIA_HOLE_SIZE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_VIA_SIGNAL_ANTIPAD_SIZE() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_VIA_SIGNAL_ANTIPAD_SIZE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOSS_PARAM_VIA_SIGNAL_PAD_SIZE() As String
            Get
                Return ResourceManager.GetString("STR_LOSS_PARAM_VIA_SIGNAL_PAD_SIZE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_LOWER_REF_PLANE_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_LOWER_REF_PLANE_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_MATERIALS() As String
            Get
                Return ResourceManager.GetString("STR_MATERIALS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_MEMORY_RAM() As String
            Get
                Return ResourceManager.GetString("STR_MEMORY_RAM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_MIXED() As String
            Get
                Return ResourceManager.GetString("STR_MIXED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_MIXED_LAYERS_INFO() As String
            Get
                Return ResourceManager.GetString("STR_MIXED_LAYERS_INFO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_MIXED_LAYERS_ONLY_DELTAL4() As String
            Get
                Return ResourceManager.GetString("STR_MIXED_LAYERS_ONLY_DELTAL4", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NAME() As String
            Get
                Return ResourceManager.GetString("STR_NAME", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NEW_STRUCTURE_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("STR_NEW_STRUCTURE_DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NO_LICENSE_FOR_INGUN_COUPON() As String
            Get
                Return ResourceManager.GetString("STR_NO_LICENSE_FOR_INGUN_COUPON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NO_LICENSE_FOR_LOSS_COUPON() As String
            Get
                Return ResourceManager.GetString("STR_NO_LICENSE_FOR_LOSS_COUPON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NOTHING_TO_EXPORT() As String
            Get
                Return ResourceManager.GetString("STR_NOTHING_TO_EXPORT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NOTHINGTOGENERATE_NO_DATA() As String
            Get
                Return ResourceManager.GetString("STR_NOTHINGTOGENERATE_NO_DATA", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_NOTHINGTOGENERATE_NO_STRUCTURES() As String
            Get
                Return ResourceManager.GetString("STR_NOTHINGTOGENERATE_NO_STRUCTURES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_O1() As String
            Get
                Return ResourceManager.GetString("STR_O1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_OLD_LANG_DLL() As String
            Get
                Return ResourceManager.GetString("STR_OLD_LANG_DLL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_OLDER_CGEN_FILE() As String
            Get
                Return ResourceManager.GetString("STR_OLDER_CGEN_FILE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_OPERATING_SYSTEM() As String
            Get
                Return ResourceManager.GetString("STR_OPERATING_SYSTEM", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_OPERATING_SYSTEM_VERSION() As String
            Get
                Return ResourceManager.GetString("STR_OPERATING_SYSTEM_VERSION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_PROCESSOR() As String
            Get
                Return ResourceManager.GetString("STR_PROCESSOR", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REF_PLANE_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_REF_PLANE_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REF1() As String
            Get
                Return ResourceManager.GetString("STR_REF1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REF2() As String
            Get
                Return ResourceManager.GetString("STR_REF2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_1() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_2() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_2", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_3() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_4A() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_4A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_4B() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_4B", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_4C() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_4C", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_5A() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_5A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_5B() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_5B", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_5C() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_5C", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_6A() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_6A", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_6B() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_6B", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REFERENCE_PLANES_INFO_PART_6C() As String
            Get
                Return ResourceManager.GetString("STR_REFERENCE_PLANES_INFO_PART_6C", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REGISTERED_TO() As String
            Get
                Return ResourceManager.GetString("STR_REGISTERED_TO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_REMIND_USER_CHECK_LICENSE_OPTIONS() As String
            Get
                Return ResourceManager.GetString("STR_REMIND_USER_CHECK_LICENSE_OPTIONS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_RESET_LICENSE_SETTINGS() As String
            Get
                Return ResourceManager.GetString("STR_RESET_LICENSE_SETTINGS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_RESET_LICENSE_SETTINGS_SUCCESS() As String
            Get
                Return ResourceManager.GetString("STR_RESET_LICENSE_SETTINGS_SUCCESS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_S1() As String
            Get
                Return ResourceManager.GetString("STR_S1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SCREEN_RESOLUTION() As String
            Get
                Return ResourceManager.GetString("STR_SCREEN_RESOLUTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SE_PROBE_NOTE() As String
            Get
                Return ResourceManager.GetString("STR_SE_PROBE_NOTE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SELECTED_LAYER_INFO() As String
            Get
                Return ResourceManager.GetString("STR_SELECTED_LAYER_INFO", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SET2DIL_CAUTION_RECHECK_VALUES() As String
            Get
                Return ResourceManager.GetString("STR_SET2DIL_CAUTION_RECHECK_VALUES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SET2DIL_REV2_NO_LONGER_SUPPORTED() As String
            Get
                Return ResourceManager.GetString("STR_SET2DIL_REV2_NO_LONGER_SUPPORTED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SETTING_REQUIRES_RESTART() As String
            Get
                Return ResourceManager.GetString("STR_SETTING_REQUIRES_RESTART", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SIGNAL() As String
            Get
                Return ResourceManager.GetString("STR_SIGNAL", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SPEEDSTACK_DATA_NOT_TEXT() As String
            Get
                Return ResourceManager.GetString("STR_SPEEDSTACK_DATA_NOT_TEXT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SPEEDSTACK_DATA_STREAM_OLD() As String
            Get
                Return ResourceManager.GetString("STR_SPEEDSTACK_DATA_STREAM_OLD", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SPEEDSTACK_DATA_UNRECOGNISED_FORMAT() As String
            Get
                Return ResourceManager.GetString("STR_SPEEDSTACK_DATA_UNRECOGNISED_FORMAT", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STACK_DELETING_LAYER_WILL_DELETE_STRUCTURES() As String
            Get
                Return ResourceManager.GetString("STR_STACK_DELETING_LAYER_WILL_DELETE_STRUCTURES", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_1ST_REF_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_1ST_REF_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_1ST_SIG_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_1ST_SIG_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_2ND_REF_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_2ND_REF_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_2ND_SIG_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_2ND_SIG_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_DESCRIPTION() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_DESCRIPTION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_HAS_HATCHED_PLANES_NO_IMPORT_ALLOWED() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_HAS_HATCHED_PLANES_NO_IMPORT_ALLOWED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_ID() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_ID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_IMPORTED_NOT_APPLICABLE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_IMPORTED_NOT_APPLICABLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_LOWER_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_LOWER_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NAME_UNRECOGNISED() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NAME_UNRECOGNISED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NO_PLANES_GROUNDLESS() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NO_PLANES_GROUNDLESS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_BROADSIDE_LOWER_REF_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_BROADSIDE_LOWER_REF_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_GENERATED_ID() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_GENERATED_ID", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_GENERATED_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_GENERATED_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_GENERATED_REASON() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_GENERATED_REASON", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_SUPPORTED_FOR_THIS_STYLE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_SUPPORTED_FOR_THIS_STYLE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE_DELTAL4_ONLY() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE_DELTAL4_ONLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER_STYLE1M_ONLY() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER_STYLE1M_ONLY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_REF_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_REF_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_SIG_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_SIG_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_UPPER_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_UPPER_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_VALID_OK() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_VALID_OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_WAVEGUIDES_ON_STYLE1() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE1", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_WAVEGUIDES_ON_STYLE1M() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE1M", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURE_WAVEGUIDES_ON_STYLE2_3() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE2_3", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURES_EXIST_ON_LAYER_WARNING_MIXED_TO_ANY() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURES_EXIST_ON_LAYER_WARNING_MIXED_TO_ANY", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURES_EXIST_ON_LAYER_WARNING_SIG_TO_PLANE() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURES_EXIST_ON_LAYER_WARNING_SIG_TO_PLANE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_STRUCTURES_NOT_RENDERED() As String
            Get
                Return ResourceManager.GetString("STR_STRUCTURES_NOT_RENDERED", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_SWITCH_STYLE_ENABLE_ALL_STRUCTS() As String
            Get
                Return ResourceManager.GetString("STR_SWITCH_STYLE_ENABLE_ALL_STRUCTS", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_TARGETIMPEDANCE() As String
            Get
                Return ResourceManager.GetString("STR_TARGETIMPEDANCE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_TARGETTOLERANCE() As String
            Get
                Return ResourceManager.GetString("STR_TARGETTOLERANCE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_TYPE() As String
            Get
                Return ResourceManager.GetString("STR_TYPE", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UNIT_FEET() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_FEET", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UNIT_INCH() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_INCH", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UNIT_METRE() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_METRE", resourceCulture)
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

        Friend Shared ReadOnly Property STR_UNIT_NANO_SECOND() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_NANO_SECOND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UNIT_PICO_SECOND() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_PICO_SECOND", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UNIT_THOU() As String
            Get
                Return ResourceManager.GetString("STR_UNIT_THOU", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_UPPER_REF_PLANE_LAYER() As String
            Get
                Return ResourceManager.GetString("STR_UPPER_REF_PLANE_LAYER", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_VALIDATION_ALL_STRUCTURES_NOT_OK() As String
            Get
                Return ResourceManager.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_VALIDATION_ALL_STRUCTURES_NOT_OK_STYLE_1M() As String
            Get
                Return ResourceManager.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK_STYLE_1M", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_VALIDATION_ALL_STRUCTURES_OK() As String
            Get
                Return ResourceManager.GetString("STR_VALIDATION_ALL_STRUCTURES_OK", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_VERSION() As String
            Get
                Return ResourceManager.GetString("STR_VERSION", resourceCulture)
            End Get
        End Property

        Friend Shared ReadOnly Property STR_W1() As String
            Get
                Return ResourceManager.GetString("STR_W1", resourceCulture)
            End Get
        End Property
    End Class
End Namespace
