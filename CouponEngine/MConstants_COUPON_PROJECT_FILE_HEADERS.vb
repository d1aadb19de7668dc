''' <summary>
''' Holds the file extensions and the fixed tag strings used as keys for a coupon project file and
''' for an external stack XML file. Every member is a Public Const in a Module, so any code in the
''' project can use it without qualification, and each value is fixed when compiled. The keys are
''' grouped as header values, layer fields, structure fields and parameters, loss and CITS test
''' fields, probe selection, and section names.
''' </summary>
Public Module MConstants_COUPON_PROJECT_FILE_HEADERS


    ' NOTE: Do not change. Mirror what SpeedStack is currently using.

    Public Const _strSPEEDSTACK_XML_FILE_EXTENSION As String = ".stkx"
    ''' <summary>
    ''' Both stack values must equal the text that format uses exactly; changing a letter or its
    ''' case would make them stop matching that text, so only the constant names can be changed
    ''' freely.
    ''' </summary>
    Public Const _strSPEEDSTACK_XML_FILE_MAIN_HEADER As String = "Stack"

    ''' <summary>
    ''' The extension keeps its leading dot, as ".stkx" does, so it can be appended directly to a
    ''' base name without adding a separator.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_EXTENSION As String = ".cxf"
    Public Const _strCOUPON_PROJECT_FILE_MAIN_HEADER As String = "COUPON_GENERATOR_FILE"
    ''' <summary>
    ''' Format version and application version are separate keys, so a file can record both values
    ''' independently of each other.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_VERSION As String = "FILE_VERSION"
    Public Const _strCOUPON_PROJECT_APP_VERSION As String = "APP_VERSION"
    Public Const _strCOUPON_PROJECT_FILE_UNITS As String = "UNITS"
    ''' <summary>
    ''' The stored text is STYLE_GENERATED, without the LAST of the constant name.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_LAST_STYLE_GENERATED As String = "STYLE_GENERATED"

    ' Layer Information
    Public Const _strCOUPON_PROJECT_FILE_LAYER As String = "LAYER"
    ''' <summary>
    ''' Every layer key's text starts with LAYER except INVERT_TEXT, so a search of saved text for
    ''' that prefix would miss the invert setting.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_LAYER_NUMBER As String = "LAYER_NUMBER"
    Public Const _strCOUPON_PROJECT_FILE_LAYER_TYPE As String = "LAYER_TYPE"
    Public Const _strCOUPON_PROJECT_FILE_LAYER_MIXED_PROCESSING_MODE As String = "LAYER_MIXED_PROCESSING_MODE"
    Public Const _strCOUPON_PROJECT_FILE_LAYER_INVERT_TEXT As String = "INVERT_TEXT"

    ' Target Information
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE As String = "STRUCTURE"
    Public Const _strCOUPON_PORJECT_FILE_STRUCTURE_ID As String = "STRUCTURE_ID"
    ''' <summary>
    ''' A structure is tied to two layer keys and to an upper and a lower plane key, each stored
    ''' under its own name.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_01 As String = "STRUCTURE_LAYER_01"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_LAYER_02 As String = "STRUCTURE_LAYER_02"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_UPPER As String = "STRUCTURE_PLANE_UPPER"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PLANE_LOWER As String = "STRUCTURE_PLANE_LOWER"

    ' Structure Parameters
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_NAME As String = "STRUCTURE_NAME"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_NUMBER As String = "STRUCTURE_NUMBER"
    ''' <summary>
    ''' The eight letter-digit parameter keys all take the form PARAM_ plus a code and must stay
    ''' distinct from one another.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_S1 As String = "PARAM_S1"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W1 As String = "PARAM_W1"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_W2 As String = "PARAM_W2"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G1 As String = "PARAM_G1"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_G2 As String = "PARAM_G2"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_O1 As String = "PARAM_O1"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_D1 As String = "PARAM_D1"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_T1 As String = "PARAM_T1"

    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_ZO As String = "PARAM_TARGET_ZO"
    ''' <summary>
    ''' The stored text is PARAM_TARGET_TOL, shorter than the constant name, so a search of saved
    ''' data must use the value, not the name.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_TARGET_TOLERANCE As String = "PARAM_TARGET_TOL"


    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_TOBE_GENERATED As String = "STRUCTURE_TOBE_GENERATED"

    ' Loss Target Information
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT As String = "PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_TRACE_WIDTH_LEAD_IN As String = "PARAM_LOSS_TRACE_WIDTH_LEAD_IN"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SET2SEIL_TRACE_SEPARATION As String = "PARAM_LOSS_SET2SEIL_TRACE_SEPARATION"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_SIGNAL_PAD_SIZE As String = "PARAM_LOSS_SIGNAL_PAD_SIZE"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE As String = "PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_SIZE As String = "PARAM_LOSS_VIA_HOLE_SIZE"
    ''' <summary>
    ''' The start and end keys form a pair that gives the layer span of the via hole.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_START As String = "PARAM_LOSS_VIA_HOLE_LAYER_START"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_PARAM_LOSS_VIA_HOLE_LAYER_END As String = "PARAM_LOSS_VIA_HOLE_LAYER_END"

    ' CITS Target Information
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_STRUCTURE_DESCRIPTION As String = "CITS_TEST_STRUCTURE_DESCRIPTION"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_IMPEDANCE As String = "CITS_TEST_IMPEDANCE"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_SIGNAL_LAYER As String = "CITS_TEST_SIGNAL_LAYER"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_UNITS As String = "CITS_TEST_HORIZONTAL_UNITS"
    ''' <summary>
    ''' The three horizontal test keys store CITS_TEST_TEST_ text without the word HORIZONTAL, and
    ''' the ohms-per-division key below likewise drops VERTICAL.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_FROM As String = "CITS_TEST_TEST_FROM"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_TO As String = "CITS_TEST_TEST_TO"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_HORIZONTAL_TEST_METHOD As String = "CITS_TEST_TEST_METHOD"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_VERTICAL_OHMS_PER_DIVISION As String = "CITS_TEST_OHMS_PER_DIVISION"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_LOCKED As String = "CITS_TEST_TOLERANCE_LOCKED"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MODE As String = "CITS_TEST_TOLERANCE_MODE"
    ''' <summary>
    ''' Plus and minus tolerances have separate keys, so the two bounds can be stored with different
    ''' values.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_PLUS As String = "CITS_TEST_TOLERANCE_PLUS"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_TOLERANCE_MINUS As String = "CITS_TEST_TOLERANCE_MINUS"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_UNBALANCED_WARNING_LIMIT As String = "CITS_TEST_UNBALANCED_WARNING_LIMIT"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_TEST_TYPE As String = "CITS_TEST_PROBE_TEST_TYPE"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURE_CITS_TEST_PROBE_CHANNEL_SELECTION As String = "CITS_TEST_PROBE_CHANNEL_SELECTION"

    ' Probe Structure Collection
    Public Const _strCOUPON_PROJECT_FILE_PROBE_SELECTION As String = "PROBE_SELECTION"

    ''' <summary>
    ''' The three selected-probe keys share the PROBE_ prefix with the selection key above, but each
    ''' is a distinct string that needs its own match.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_PROBE_SELECTED_SE As String = "PROBE_SE"
    Public Const _strCOUPON_PROJECT_FILE_PROBE_SELECTED_DIFF As String = "PROBE_DIFF"
    Public Const _strCOUPON_PROJECT_FILE_PROBE_SELECTED_OTHER As String = "PROBE_OTHER"

    ' Libbrary files
    Public Const _strCOUPON_PROJECT_FILE_HEADER_SECTION As String = "HEADER_SECTION"
    ''' <summary>
    ''' Together with HEADER_SECTION above, these are six section names, each ending in _SECTION and
    ''' differing only in its first word.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_LAYERS_SECTION As String = "LAYERS_SECTION"
    Public Const _strCOUPON_PROJECT_FILE_STRUCTURES_SECTION As String = "STRUCTURES_SECTION"
    Public Const _strCOUPON_PROJECT_FILE_PROBES_SECTION As String = "PROBES_SECTION"
    ''' <summary>
    ''' STYLE_SECTION and the STYLE_GENERATED header key are different strings and cannot be used in
    ''' place of each other.
    ''' </summary>
    Public Const _strCOUPON_PROJECT_FILE_STYLE_SECTION As String = "STYLE_SECTION"
    Public Const _strCOUPON_PROJECT_FILE_CONFIG_SECTION As String = "CONFIG_SECTION"

End Module
