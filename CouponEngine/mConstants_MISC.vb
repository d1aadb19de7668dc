Public Module MConstants_MISC
    '********************************************
    Public Const _intCHARACTER_RESOLUTION As Integer = 25
    '********************************************
    Public Const _strSE2PIN_IP_XX_0_05 As String = "IP-XX /0.05"""
    Public Const _strSE2PIN_IP_XX_0_1 As String = "IP-XX /0.1"""
    Public Const _strSE2PIN_IP_XX_0_14 As String = "IP-XX /0.14"""
    Public Const _strDIFF3PIN_ACC272_IPD_100_0_1_3PIN As String = "ACC272 (IPD-100 /0.1"" 3PIN)"
    Public Const _strDIFF3PIN_ACC273_IPD_100_0_2_3PIN As String = "ACC273 (IPD-100 /0.2"" 3PIN)"
    Public Const _strDIFF4PIN_ACC270_IPD_100_STANDARD As String = "ACC270 (IPD-100 /Standard)"
    Public Const _strDIFF4PIN_ACC274_IPD_100_0_1_4_PIN_SQUARE As String = "ACC274 (IPD-100 /0.1"", 4 pin Square)"
    Public Const _strDIFF4PIN_ACC275_IPD_100_0_2_4_PIN As String = "ACC275 (IPD-100 /0.2"", 4 pin)"
    Public Const _strDIFF4PIN_ACC364_IPD_100_0_3_x_0_1 As String = "ACC364 (IPD-100 /0.3""X0.1"")"
    Public Const _strRIE_ACC379 As String = "RIE ACC379"
    Public Const _strSMA As String = "SMA"
    Public Const _strATLAS_POLAR_SET2DIL As String = "ATLAS POLAR SET2DIL"
    Public Const _strATLAS_GGB_SET2DIL As String = "ATLAS GGB SET2DIL"
    Public Const _strATLAS_SPP As String = "ATLAS SPP"
    Public Const _strATLAS_DELTA_L As String = "ATLAS DELTA L"
    Public Const _strATLAS_DELTA_L3 As String = "ATLAS DELTA-L 3"
    Public Const _strATLAS_DELTA_L4 As String = "ATLAS DELTA-L 4"
    Public Const _strATLAS_POLAR_S21 As String = "ATLAS POLAR S21"
    Public Const _strDEFAULT_CONFIG_FILENAME As String = "defaultconfig.ccg"
    Public Const PREF_OPTION_BALANCED_CROSSOVER_MIXED_SINGLEENDED As Boolean = True   'style 1 treats a mixed layer as the type it is processed as, like the other style 1 steps do
    ''' <summary>
    ''' The literal """" holds a single double-quote character.
    ''' </summary>
    Private Const _strQUOTECHAR As String = """"
    '********************************************
    Public Enum eHOLE_TYPE                                  'Holes with these designations will also be tagged as type "via"
        NORMAL = 0
        ATLAS_INDEX_HOLE = 100
        ATLAS_LAUNCH_STITCHING_HOLE = 101
        ATLAS_DELTA_L_OUTER_STITCHING_HOLE = 102   'used when generating Delta L structure and at least one row of launches is disabled
    End Enum
    ''' <summary>
    ''' NO_ERROR is -1, so a result variable that is never set reads as 0, which is NOT_TEXT_DATA,
    ''' not NO_ERROR.
    ''' </summary>
    Public Enum eSPEEDSTACK_IMPORT_ERROR
        NO_ERROR = -1
        NOT_TEXT_DATA = 0
        UNRECOGNISED_FORMAT = 1
        OLDER_FORMAT = 2
    End Enum
    ''' <summary>
    ''' eSHAPE, eLINE_PEN_SHAPE and eTRACE_PEN_SHAPE use the same numbers, 1, 2 and 6. A cast
    ''' between any two of these enumerations maps each shape to the shape of the same name, but
    ''' only while all four lists keep matching values.
    ''' </summary>
    Public Enum eGERBER_APERTURE_SHAPE                      'These are the Quadrant aperture ID numbers  1-4 are used for anular ring group ID's 0 = no anular ring
        ROUND = 1
        SQUARE = 2
        RECTANGLE = 6
    End Enum
    Public Enum eGERBER_RETURN_CODES                'returned by the aperture look-ups when no aperture of that size and shape exists yet
        NO_APERTURE_FOUND = -1
    End Enum
    Public Enum eCOATING_TYPE
        NONE                        'comes out dark grey in microzed
        SOLDERMASK                  'comes out light grey in microzed
        COVERLAY                    'comes out brown
    End Enum
    Public Enum ePARITY
        ODD = 0
        EVEN = 1
    End Enum
    Public Enum eMIXED_LAYER
        PROCESS_AS_SIGNAL = 0
        PROCESS_AS_PLANE = 1
    End Enum
    Public Enum eCOPLANAR
        STRIPS = 0
        WAVEGUIDE = 1
    End Enum
    Public Enum eCOPLANAR_PROCESSING
        COPLANARS_OFF
        COPLANARS_ON
    End Enum
    ''' <summary>
    ''' STYLE_ATLAS_DELTA_L and STYLE_ATLAS_DELTA_L3 both equal 230, and STYLE_ATLAS_DELTA_L4 and
    ''' STYLE_ATLAS_DELTA_L4_BETA both equal 231. Each pair cannot be told apart in comparisons or
    ''' Select Case, and ToString returns only one of the names. The numbers are not contiguous,
    ''' with STYLE1M = 11 sitting between STYLE1 and STYLE2, so styles cannot be walked by adding 1.
    ''' </summary>
    Public Enum eCOUPONSTYLE             'Options for creating coupons. This is set to a different number than, and is independent from, the index of the _enumCOUPON_STAGE enumeration.
        NONE = 0
        STYLE1 = 1
        STYLE1M = 11
        STYLE2 = 2
        STYLE3 = 3
        STYLE4 = 4
        '
        STYLE_SMA_1 = 50
        STYLE_SMA_2 = 51
        STYLE_RIE = 100
        STYLE_INGUN = 101
        STYLE_ATLAS_VNA_SET2DIL = 210
        STYLE_ATLAS_GGB_SET2DIL = 211
        STYLE_ATLAS_GGB_SET2DIL_REV2 = 212
        STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3 = 213
        STYLE_ATLAS_SPP = 220
        STYLE_ATLAS_DELTA_L = 230
        STYLE_ATLAS_DELTA_L3 = 230
        STYLE_ATLAS_DELTA_L4 = 231 'alpha V1.5 - added top reference pad
        STYLE_ATLAS_DELTA_L4_BETA = 231 'beta V2
        STYLE_ATLAS_DELTA_L4_FINAL = 232 'beta V2
    End Enum
    Public Enum eCOUPLING
        DIFF
        SE
    End Enum
    Public Enum eCOUPON_PROPERTIES      'Coupon objects create a set of properties from a template (for style 1, 1M, 2 and 3M); and then uses these for data settings
        ALL = 0
        GLOBAL_ONLY = 1
        COPPER_THIEVING_ONLY = 10
        STYLE_1_ONLY = 20
        STYLE_1M_ONLY = 21
        STYLE_2_3_ONLY = 30
        STYLE_4_ONLY = 40
        '                       'and special coupons
        STYLE_RIE_ONLY = 50
        STYLE_INGUN_ONLY = 60
        STYLE_SMA1_ONLY = 70
        STYLE_SMA2_ONLY = 80
        STYLE_POLAR_SET2DIL_ONLY = 90
        STYLE_VNA_SET2DIL_ONLY = 100
        STYLE_GGB_SET2DIL_ONLY = 110
        STYLE_GGB_SET2DIL_REV2_ONLY = 120
        STYLE_GGB_SET2DIL_REV3_ONLY = 130
        STYLE_SPP_ONLY = 140
        STYLE_DELTA_L3_ONLY = 150
        STYLE_DELTA_L4_ONLY = 160
    End Enum
    ''' <summary>
    ''' No member is 0, so a field left at its default holds neither NEGATIVE nor POSITIVE.
    ''' </summary>
    Public Enum eTEXT_DRAW_MODE
        NEGATIVE = -1
        POSITIVE = 1
    End Enum

    Public Enum eDRAW_MODE
        NORMAL
        WIREFRAME
    End Enum
    Public Enum eINGUN_INSERTION_SEQ_INDICATORS           'Symbols used to denote the sequence via punch of the Standoff drill work around
        OFF
        SYMBOLS
        NUMBERS
    End Enum
    Public Enum eIMPEDANCE_TEXT_RENDER_MODE
        COPPER = 0
        IDENT = 1
    End Enum
    Public Enum eLANGUAGE
        ENGLISH
        GERMAN                          'not yet supported
        JAPANESE
        CHINESE_SIMPLIFIED                          'not yet supported
        CHINESE_TRADITIONAL                          'not yet supported
        KOREAN                          'not yet supported
    End Enum
    ''' <summary>
    ''' A default eLAYER value is 0, which is TOP, not UNKNOWN.
    ''' </summary>
    Public Enum eLAYER
        UNKNOWN = -1
        TOP = 0
        BOTTOM = 1
        INNER = 2
    End Enum
    Public Enum ePADTYPE
        NONE = 0
        SIGNAL = 1
        GROUND = 2
        ANTIPAD = 3
        THIEVING = 4
        ''' <summary>
        ''' This member takes the next value after THIEVING, which is 5.
        ''' </summary>
        COPLANAR_GROUND
    End Enum
    Public Enum ePADSTATUS
        UNASSIGNED = 0
        ASSIGNED_ON_DIFFERENT_LAYER = -1000
    End Enum

    ''' <summary>
    ''' No member is 0, so a default value matches neither style.
    ''' </summary>
    Public Enum ePAD_AND_TRACE_RENDERING_STYLE
        POSITIVE = 1
        NEGATIVE = 2
    End Enum

    Public Enum ePLANE_DRAW_MODE
        AS_TRACE = 0
        AS_FLASH_PAD = 1
    End Enum
    Public Enum eLAYER_WHICH_HALF
        TOP_HALF
        BOTTOM_HALF
    End Enum
    ''' <summary>
    ''' A default value is 0, which is MIN_LENGTH_STUB, not OFF.
    ''' </summary>
    Public Enum eLOSS_VIA_STUB_MODE
        OFF = -1
        MIN_LENGTH_STUB = 0
        MAX_LENGTH_STUB = 1
    End Enum
    ''' <summary>
    ''' A default value is 0, which is NEGATIVE.
    ''' </summary>
    Public Enum ePOLARITY
        NEGATIVE = 0
        POSITIVE = 1
    End Enum

    Public Enum eORIENTATION
        NONE = 0
        HORIZONTAL = 1
        VERTICAL = 2
        ARBITRARY = 3
    End Enum

    Public Enum eSHAPE                              'Apertures
        ROUND = 1
        SQUARE = 2
        RECTANGLE = 6
    End Enum
    Public Enum eLINE_PEN_SHAPE
        ROUND = 1
        SQUARE = 2
        RECTANGLE = 6
    End Enum
    Public Enum eTRACE_PEN_SHAPE
        ROUND = 1
        SQUARE = 2
        RECTANGLE = 6
    End Enum
    Public Enum eSORT_ORDER
        ASCENDING = 1
        DESCENDING = 2
    End Enum
    Public Enum eTEXTTYPE
        IMPEDANCE_TEXT
        USER_TEXT
        IMPEDANCE_INDEX_TEXT
        RIE_LABEL_TEXT
        IMPEDANCE_TEXT_ARROW
    End Enum
    Public Enum eREGIONTYPE

        NONE = 0
        FEEDTRACE = 100
        STRUCTURETRACE = 110
        '
        INDEXHOLE = 200
        VIAHOLE = 210
        STITCHINGHOLE = 220

        SIGNALPAD = 300
        '
        GROUNDPAD = 400
        '
        GROUNDCONTACT = 500
        SPP_GROUND_CONTACT_TRACE = 510
        '
        USERTEXTAREA = 600   'all impedance values
        IMPEDANCETEXTAREA = 610 'the impedance attached to (either beside or next to) each structure
        IMPEDANCE_ID = 620

        COPLANARGROUND = 700

    End Enum
    ''' <summary>
    ''' How DrawCopperThieving_KeepOut_Regions draws the copper thieving exclusion overlay (the
    ''' engine's CopperThieving_Exclusion_Overlay_DrawMode): each region on its own, or all merged.
    ''' </summary>
    Public Enum eCu_Thieving_Exclusion_Zone_Draw_Modes
        Individual_Bitmaps = 1
        Combined_Bitmap = 2
    End Enum
    Public Enum eTRACETYPE              'Traces have input as these types, which indicate which algorithm to apply to modify the input points plus how to irender at the Jpeg/Gerber step
        ATLAS_PROBE_EXIT_OR_LEADIN_TRACK = 10
        STRUCTURE_TRACK = 20
        COPLANAR_STRIP_WG_SQUARED = 30 'a trace with squared off corners
        COPLANAR_STRIP_WG_ROUNDED = 31 'a trace with round corners
        ANTI_TRACE = 40
        '
        GUARD_RAIL = 50
        ATLAS_SPP_GND_CONTACT_BODY = 60
    End Enum

    Public Enum ePROBE_TYPE
        SINGLEENDED
        DIFFERENTIAL
        SMA
    End Enum
    Public Enum ePROBE_DIFF_PINS
        TRIPLE_PIN = 3
        QUAD_PIN = 4
    End Enum
    ''' <summary>
    ''' _GLOBAL_ANGLE and DIFF_LEFT share the value 5, so a comparison with either matches the
    ''' other. DIFF_RIGHT is its mirror at -5. The single-ended values are 90 - 5 = 85, with the
    ''' opposite sign to the matching DIFF side.
    ''' </summary>
    Public Enum eSPP_LAUNCH_ANGLE_ORIENTATION
        _GLOBAL_ANGLE = 5
        _ANGLED_TRACE = 50
        '
        DIFF_LEFT = 5
        DIFF_RIGHT = -5
        'side ground single ended - angled at global angle
        SINGLE_ENDED_LEFT = -85
        SINGLE_ENDED_RIGHT = 85
    End Enum
    Public Enum eREF_PLANES_CONFIG
        NONE
        SINGLE_REF_PLANE_ONLY
        TWO_REF_PLANES
    End Enum
    Public Enum eCOUPLING_OFFSET
        Symmetric
        Asymmetric
        Unknown
    End Enum
    Public Enum eSPP_TYPE
        Balanced
        Flipped
        Unknown
    End Enum
    ''' <summary>
    ''' No member is 0, so a default value matches neither placement.
    ''' </summary>
    Public Enum eSTYLE2_3_SIGNALPLACEMENT
        ABOVEGND = 1
        BELOWGND = 2
    End Enum
    Public Enum eSTYLE3M_SIGNALPLACEMENT
        ABOVEGND = 1
        BELOWGND = 2
    End Enum
    Public Enum eTRACE_ROUTING_DIRECTION
        NONE
        UP      'from left to right
        DOWN
    End Enum

    'Structure definitions for the coupon file
    Public Structure structCOUPONFILE_HEADER_DATA
        Public File_Version As System.Version
        Public CGen_Version As System.Version
        Public File_Units As String
        Public Style_Used As eCOUPONSTYLE
    End Structure

    Public Structure structFIRST_LAST_PAD_ID_IN_ROW_DATA
        Public FirstPadID As Integer
        Public LastPadID As Integer
    End Structure
    Public Structure structLAYERCHANGE_STARTINDEX
        Public LayerNumber As Integer
        Public StartingIndex As Integer
    End Structure
    Public Structure structHOLELAYER_DATA
        Public StartLayer As Integer
        Public EndLayer As Integer
    End Structure
    Public Structure structPROBE_FOOTPRINT_DATA
        Public Position As PointF
        Public Type As ePADTYPE
        Public Shape As eSHAPE
        Public Size As Single
    End Structure

    Public Structure structGERBER_CHARACTER_DATA
        Public Symbol As String
        Public CoordinateStreamString As String
    End Structure

    Public Structure PlaneLayerPolarity
        Public LayerNumber As Integer
        Public Polarity As MConstants_MISC.ePOLARITY
    End Structure

    Public Structure structDIFF_PAD_PAIR_DATA
        Public Pad1Index As Integer
        Public Pad2Index As Integer
    End Structure

    Public Structure structKEEPOUT_STRUCTURE_FOOTPRINT      'simple data structure to capture the footprint of each structure. Then, we buffer it by 10mm, and we can check if keepout requests overlap with the structure.
        Public Left As Single
        Public Top As Single
        Public Right As Single
        Public Bottom As Single
        Public Layer As Integer
        Public StructID As Integer
        Public SignalPadID As Integer
    End Structure

    ''' <summary>
    ''' Region is a reference type, so copying this structure shares one Region between the copies.
    ''' Disposing it through one copy also affects the other.
    ''' </summary>
    Public Structure structDEBUG_RECT_KEEPOUT_DATA
        Public reg As System.Drawing.Region
        Public Layer As Integer
    End Structure
    Public Structure structLABEL_STRUCTURE_LAYER_DATA
        Public Label_ID As Integer
        Public StructureIndex As Integer
        Public LayerNumber_First As Integer
        Public LayerNumber_Second As Integer
    End Structure
End Module
