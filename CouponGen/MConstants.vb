''' <summary>
''' Shared licence feature names, coupon file format versions and enumerations used across the
''' program.
''' </summary>
Public Module MConstants

    ''' <summary>
    ''' Each licensed feature is given as a name string with a matching version string after it.
    ''' </summary>
    Public Const FLX_CG_UI_FEATURE As String = "CGEN"
    Public Const FLX_CG_UI_VERSION As String = "00000"

    'Classes that generate simulation atlases
    Public Const FLX_CG_SI_ATLAS_FEATURE As String = "CGEN_SI"
    Public Const FLX_CG_SI_ATLAS_VERSION As String = "00000"

    Public Const FLX_CG_ITF_ATLAS_FEATURE As String = "CGEN_ITF"

    Public Const FLX_CG_ITF_ATLAS_VERSION As String = "00000"

    Public Const _strCXF_FILE_FORMAT_EXTENSION As String = "CXF"

    ''' <summary>
    ''' These are Version objects, so they are shared fields rather than Const and can be reassigned
    ''' at run time. Versions compare field by field, so 5.10 is newer than 5.9, not older as a
    ''' decimal reading would suggest.
    ''' </summary>
    Public _COUPON_FILE_VERSION_V1_0 As New Version(1, 0)

    '12/21/2018 - added "Language Pack" tag for custom UI text
    Public _COUPON_FILE_VERSION_V2_0 As New Version(2, 0)

    '9/20/2019 - Added saving and loading of Lightspeed transform objects
    Public _COUPON_FILE_VERSION_V3_0 As New Version(3, 0)

    '1/15/2020 - Added RIE style launch pads
    Public _COUPON_FILE_VERSION_V3_1 As New Version(3, 1)

    '3/11/2021 - Added Outline width for RIE launch pads
    Public _COUPON_FILE_VERSION_V3_5 As New Version(3, 5)

    '4/27/2021 - Coupon version control
    Public _COUPON_FILE_VERSION_V4_0 As New Version(4, 0)

    '6/28/2022 - Coupon name saved in file (leave version used to seek to coupon name to avoid LS coupon problems)
    Public _COUPON_FILE_VERSION_V4_5 As New Version(4, 5)

    '9/10/2022 - Added copper thieving and trace angles to coplanar waveguide launch parameters
    Public _COUPON_FILE_VERSION_V5_0 As New Version(5, 0)

    '2/10/2023 - Added SMA launch type 1
    Public _COUPON_FILE_VERSION_V5_5 As New Version(5, 5)

    '2/26/2024 - Added vias for style 4
    Public _COUPON_FILE_VERSION_V5_6 As New Version(5, 6)

    '4/2/2024 - Added G-S-S-G orientation for style 4 coupons
    Public _COUPON_FILE_VERSION_V5_7 As New Version(5, 7)

    '7/12/2024 - Added Coupon Properties object
    Public _COUPON_FILE_VERSION_V5_8 As New Version(5, 8)

    '10/2/2024 - Added orientation to text elements
    Public _COUPON_FILE_VERSION_V5_9 As New Version(5, 9)

    '6/5/2025 - Added TEST_COUPON_SI/PI powerpl
    Public _COUPON_FILE_VERSION_V5_10 As New Version(5, 10)

    ''' <summary>
    ''' Points at the newest format in the list above; when the format changes, add a new version
    ''' field and point this at it.
    ''' </summary>
    Public _CURRENT_COUPON_FILE_VERSION As Version = _COUPON_FILE_VERSION_V5_10

    ''' <summary>
    ''' Topics are grouped by hundreds per structure style (100 general, 200 style 1, 300 styles 2
    ''' and 3, 400 SMA 1, 500 SMA 2, 600 RIE, 700 style 4). Values are explicit, so adding a member
    ''' never shifts existing ones.
    ''' </summary>
    Public Enum eHELP_TOPIC

        '2/26/2013 - User shear tool
        '---------------------------
        COUPONLENGTH_HELP = 100
        COUPONWIDTH_HELP = 101

        '----------
        'Structures
        '----------
        SIGNALPADSIZE_HELP = 102
        GROUNDPADSIZE_HELP = 103
        ANTIPADADDITIONALSIZE_HELP = 104
        HOLESIZE_HELP = 105
        COPLANARWAVEGUIDEWIDTH_HELP = 106

        USERTEXTSIZE_HELP = 107
        USERTEXTSTROKESIZE_HELP = 108
        USERTEXTADDITIONALCHARSPACING_HELP = 109
        USERTEXT_HELP = 110

        COUPON_OUTLINE_THICKNESS = 111

        COPPER_THIEVING_PADSIZE_HELP = 112
        COPPER_THIEVING_SPACING_HELP = 113
        COPPER_THIEVING_MIN_CLEARANCE_HELP = 114

        COPLANAR_GROUND_PAD_SIZE_HELP = 115
        COPLANAR_GROUND_HOLE_SIZE_HELP = 116

        POWERPLANE_EDGE_CUTBACK_HELP = 117

        'Structure style 1
        '-----------------
        STYLE1_FIRSTSTRUCTUREOFFSET_HELP = 200
        STYLE1_TRACELENGTH_HELP = 201
        STYLE1_SPACEBETWEENSTRUCTURES_HELP = 202
        STYLE1_IMPEDANCETEXTSIZE_HELP = 203
        STYLE1_IMPEDANCETEXTSTROKESIZE_HELP = 204
        STYLE1_IMPEDANCETEXTADDITIONALCHARSPACING_HELP = 205
        STYLE1_IMPEDANCETEXTOFFSET_HELP = 206

        'Structure style 2 and 3
        '-----------------------
        STYLE2_3_PADTOEDGEOFFSET_HELP = 300
        STYLE2_3_SPACINGBETWEENSTRUCTURES_HELP = 301
        STYLE2_3_ADDITIONALSTRUCTUREOFFSETY_HELP = 302
        STYLE2_3_IMPEDANCETEXTSIZE_HELP = 303
        STYLE2_3_IMPEDANCETEXTSTROKESIZE_HELP = 304
        STYLE2_3_IMPEDANCETEXTADDITIONALCHARSPACING_HELP = 305
        STYLE2_3_ANGLEDTRACEDISTANCE_HELP = 306

        STYLE_SMA1_PADTOEDGEOFFSET_HELP = 400
        STYLE_SMA1_SPACINGBETWEENSTRUCTURES_HELP = 401
        STYLE_SMA1_ADDITIONALSTRUCTUREOFFSETY_HELP = 402
        STYLE_SMA1_IMPEDANCETEXTSIZE_HELP = 403
        STYLE_SMA1_IMPEDANCETEXTSTROKESIZE_HELP = 404
        STYLE_SMA1_IMPEDANCETEXTADDITIONALCHARSPACING_HELP = 405
        STYLE_SMA1_ANGLEDTRACEDISTANCE_HELP = 406
        STYLE_SMA1_INTERMEDIATE_SIGNALPADS_HELP = 407

        STYLE_SMA2_FIRSTSTRUCTUREOFFSET_HELP = 500
        'Note: the end of the trace is the edge of the board.
        STYLE_SMA2_TRACELENGTH_HELP = 501
        STYLE_SMA2_INTERMEDIATE_SIGNALPADS_HELP = 502
        STYLE_SMA2_IMPEDANCETEXTSIZE_HELP = 503
        STYLE_SMA2_IMPEDANCETEXTSTROKESIZE_HELP = 504
        STYLE_SMA2_IMPEDANCETEXTADDITIONALCHARSPACING_HELP = 505
        STYLE_SMA2_IMPEDANCETEXTOFFSET_HELP = 506

        STYLE_RIE_FIRSTSTRUCTUREOFFSET_HELP = 600
        STYLE_RIE_TESTTRACELENGTH_HELP = 601
        STYLE_RIE_REFERENCETRACELENGTH_HELP = 602
        STYLE_RIE_SPACEBETWEENSTRUCTURES_HELP = 603
        STYLE_RIE_TRACEANGLE_HELP = 604
        STYLE_RIE_ZIGZAG_ROUTING_HELP = 605
        STYLE_RIE_ZIGZAG_TEST_TRACE_SEGMENT_LENGTH_HELP = 606


        STYLE4_LAUNCHPADOFFSETX_HELP = 700
        STYLE4_LAUNCHPADOFFSETY_HELP = 701
        STYLE4_SPACINGBETWEENSTRUCTURES_HELP = 702
        STYLE4_GUARDTRACESEPARATION_HELP = 703
        STYLE4_IMPEDANCETEXTSIZE_HELP = 704
        STYLE4_IMPEDANCETEXTSTROKESIZE_HELP = 705
        STYLE4_IMPEDANCETEXTADDITIONALCHARSPACING_HELP = 706

    End Enum

    Public Enum eREGEN_MODE
        LITE = 0
        FULL = 1
    End Enum

    ''' <summary>
    ''' Values follow the CompareTo sign convention: negative for older, zero for same, positive for
    ''' newer.
    ''' </summary>
    Public Enum eFILE_VERSION_COMPARE_STATUS
        OLDER = -1
        SAME = 0
        NEWER = 1
    End Enum

    Public Enum eLANGUAGE_PACK_STATUS

        DOES_NOT_EXIST = -1
        EXISTS_AND_CURRENT = 0
        EXISTS_BUT_OLD = 1

    End Enum

    ''' <summary>
    ''' A Structure, so assigning it copies the name and number rather than sharing them.
    ''' </summary>
    Public Structure struct_InStack_LayerName
        Public LayerName As String
        Public LayerNumber As Integer
    End Structure


End Module
