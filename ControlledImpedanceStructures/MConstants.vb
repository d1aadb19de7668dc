''' <summary>
''' Gathers the program's shared constants for controlled-impedance test structures. These are
''' enumerations that classify structures, number them and describe probe tests, plus the file names
''' and text keys of the structure parameter file, plus inch-based limits and defaults for structure
''' and loss geometry. Everything is a constant or an enum, so the module holds no state and needs
''' no call order. Being a Module, its members can be used anywhere in the project without
''' qualification. The enums follow different numbering rules: some are implicit and some are
''' explicit and grouped, so each rule is noted where it applies.
''' </summary>
Public Module MConstants

#Region "EnumS"
    ''' <summary>
    ''' No member has an explicit value, so members are numbered 0 through 21 in declaration order
    ''' (All = 0, Broadside = 21). Inserting or reordering a member renumbers every member after it.
    ''' </summary>
    Public Enum eSTRUCTURE_DISPLAY_TYPE
        All
        SingleEnded
        Differential
        Surface
        Surface_Coplanar_Strips
        Surface_Coplanar_Strips_With_Gnd
        Surface_Coplanar_WG
        Surface_Coplanar_WG_With_Gnd
        Coated
        Coated_Coplanar_Strips
        Coated_Coplanar_Strips_With_Gnd
        Coated_Coplanar_WG
        Coated_Coplanar_WG_With_Gnd
        Embedded_Microstrip
        Embedded_Coplanar_Strips
        Embedded_Coplanar_Strips_With_Gnd
        Embedded_Coplanar_WG
        Embedded_Coplanar_WG_With_Gnd
        Offset_Stripline
        Offset_Coplanar_Strips
        Offset_Coplanar_WG
        Broadside
    End Enum

    ''' <summary>
    ''' Values are grouped by magnitude: single-ended kinds in 10–13 and differential in 20–23, each
    ''' in the order Surf, Coat, Embedded, Offset. Coplanar strips use the 100s (single-ended) and
    ''' 200s (differential), coplanar waveguide the 300s and 400s, and broadside 500. Within each
    ''' coplanar hundred the last digit picks the variant in the same order, 0 Surf through 6
    ''' Offset, so DifferentialCoplanarWaveguide_Embedded is 400 + 4 = 404. None = 0 is also what an
    ''' unset variable of this type holds.
    ''' </summary>
    Public Enum eSTRUCTURE_MAINTYPE
        None = 0
        SingleEnded_Surf = 10
        SingleEnded_Coat = 11
        SingleEnded_Embedded = 12
        SingleEnded_Offset = 13
        Differential_Surf = 20
        Differential_Coat = 21
        Differential_Embedded = 22
        Differential_Offset = 23
        SingleEndedCoplanarStrips_Surf = 100
        SingleEndedCoplanarStrips_Coat = 101
        SingleEndedCoplanarStrips_Surf_wLGND = 102
        SingleEndedCoplanarStrips_Coat_wLGND = 103
        SingleEndedCoplanarStrips_Embedded = 104
        SingleEndedCoplanarStrips_Embedded_wLGND = 105
        SingleEndedCoplanarStrips_Offset = 106
        DifferentialCoplanarStrips_Surf = 200
        DifferentialCoplanarStrips_Coat = 201
        DifferentialCoplanarStrips_Surf_wLGND = 202
        DifferentialCoplanarStrips_Coat_wLGND = 203
        DifferentialCoplanarStrips_Embedded = 204
        DifferentialCoplanarStrips_Embedded_wLGND = 205
        DifferentialCoplanarStrips_Offset = 206
        SingleEndedCoplanarWaveguide_Surf = 300
        SingleEndedCoplanarWaveguide_Coat = 301
        SingleEndedCoplanarWaveguide_Surf_wLGND = 302
        SingleEndedCoplanarWaveguide_Coat_wLGND = 303
        SingleEndedCoplanarWaveguide_Embedded = 304
        SingleEndedCoplanarWaveguide_Embedded_wLGND = 305
        SingleEndedCoplanarWaveguide_Offset = 306
        DifferentialCoplanarWaveguide_Surf = 400
        DifferentialCoplanarWaveguide_Coat = 401
        DifferentialCoplanarWaveguide_Surf_wLGND = 402
        DifferentialCoplanarWaveguide_Coat_wLGND = 403
        DifferentialCoplanarWaveguide_Embedded = 404
        DifferentialCoplanarWaveguide_Embedded_wLGND = 405
        DifferentialCoplanarWaveguide_Offset = 406
        BroadsideCoupled = 500
    End Enum

    ''' <summary>
    ''' Numbering starts at 1, so a variable of this type left at its default of 0 matches neither
    ''' member, and equality or Select Case tests against both fall through.
    ''' </summary>
    Public Enum eSTRUCTURE_SORT_TYPE
        SingleEnded = 1
        Differential = 2
    End Enum

    ''' <summary>
    ''' The structure numbers. They are stored in structures.svf as STRUCTURE_NUMBER, so each value
    ''' is fixed and distinct.
    ''' </summary>
    Public Enum eSTRUCTURE
        ''' <summary>
        ''' Members are not declared in numeric order: 1132 comes first, and 127 and 164 appear
        ''' after the 111/112 entries. Visual Basic accepts two members with the same value without
        ''' error, so before giving a new structure a number, search the whole list for it. If two
        ''' names shared a value, turning that value back into a name could yield either one.
        ''' </summary>
        BroadsideStripline2S = 1132
        BroadsideStripline3S = 1133
        CoatedCoplanarStrips1B = 851
        CoatedCoplanarStrips2B = 852
        CoatedCoplanarStripsWithGround2B = 452
        CoatedCoplanarStripsWithGround1B = 451
        CoatedCoplanarWaveguide1B = 651
        CoatedCoplanarWaveguide2B = 652
        CoatedCoplanarWaveguideWithGround1B = 251
        CoatedCoplanarWaveguideWithGround2B = 252
        CoatedMicrostrip1B = 51
        CoatedMicrostrip2B = 52
        DiffCoatedCoplanarStrips1B = 951
        DiffCoatedCoplanarStrips2B = 952
        DiffCoatedCoplanarStripsWithGround1B = 551
        DiffCoatedCoplanarStripsWithGround2B = 552
        DiffCoatedCoplanarWaveguide1B = 751
        DiffCoatedCoplanarWaveguide2B = 752
        DiffCoatedCoplanarWaveguideWithGround1B = 351
        DiffCoatedCoplanarWaveguideWithGround2B = 352
        DiffEmbeddedCoplanarStrips1B1A = 922
        DiffEmbeddedCoplanarStrips2B1A = 923
        DiffEmbeddedCoplanarStripsWithGround1B1A = 522
        DiffEmbeddedCoplanarStripsWithGround2B1A = 523
        DiffEmbeddedCoplanarWaveguide1B1A = 722
        DiffEmbeddedCoplanarWaveguide2B1A = 723
        DiffEmbeddedCoplanarWaveguideWithGround1B1A = 322
        DiffEmbeddedCoplanarWaveguideWithGround2B1A = 323
        DiffOffsetCoplanarStrips1B1A = 532
        DiffOffsetCoplanarStrips2B1A = 533
        DiffOffsetCoplanarStrips1B2A = 534
        DiffOffsetCoplanarStrips2B2A = 535
        DiffOffsetCoplanarWaveguide1B1A = 332
        DiffOffsetCoplanarWaveguide2B1A = 333
        DiffOffsetCoplanarWaveguide1B2A = 334
        DiffOffsetCoplanarWaveguide2B2A = 335
        DiffSurfaceCoplanarStrips1B = 911
        DiffSurfaceCoplanarStrips2B = 912
        DiffSurfaceCoplanarStripsWithGround1B = 511
        DiffSurfaceCoplanarStripsWithGround2B = 512
        DiffSurfaceCoplanarWaveguide1B = 711
        DiffSurfaceCoplanarWaveguide2B = 712
        DiffSurfaceCoplanarWaveguideWithGround1B = 311
        DiffSurfaceCoplanarWaveguideWithGround2B = 312
        EdgeCoupledCoatedMicrostrip1B = 151
        EdgeCoupledCoatedMicrostrip2B = 152
        EdgeCoupledEmbeddedMicrostrip1B1A = 122
        EdgeCoupledEmbeddedMicrostrip1B1A1R = 128
        EdgeCoupledEmbeddedMicrostrip1B2A = 125
        EdgeCoupledEmbeddedMicrostrip1E1B2A = 165
        EdgeCoupledEmbeddedMicrostrip2B1A = 123
        EdgeCoupledEmbeddedMicrostrip2B1A1R = 129
        EdgeCoupledEmbeddedMicrostrip2B2A = 124
        EdgeCoupledEmbeddedMicrostrip2B2A1R = 194
        EdgeCoupledOffsetStripline1B1A = 132
        EdgeCoupledOffsetStripline1B1A1R = 137
        EdgeCoupledOffsetStripline1B2A = 135
        EdgeCoupledOffsetStripline1B2A1R = 139
        EdgeCoupledOffsetStripline2B1A = 133
        EdgeCoupledOffsetStripline2B1A1R = 138
        EdgeCoupledOffsetStripline2B2A = 134
        EdgeCoupledSurfaceMicrostrip1B = 111
        EdgeCoupledSurfaceMicrostrip2B = 112
        EdgeCoupledEmbeddedMicrostrip1B2A1R = 127
        EdgeCoupledEmbeddedMicrostrip1E1B1A = 164
        EmbeddedCoplanarStrips1B1A = 822
        EmbeddedCoplanarStrips2B1A = 823
        EmbeddedCoplanarStripsWithGround1B1A = 422
        EmbeddedCoplanarStripsWithGround2B1A = 423
        EmbeddedCoplanarWaveguide1B1A = 622
        EmbeddedCoplanarWaveguide2B1A = 623
        EmbeddedCoplanarWaveguideWithGround1B1A = 222
        EmbeddedCoplanarWaveguideWithGround2B1A = 223
        EmbeddedMicrostrip1B1A = 22
        EmbeddedMicrostrip1B2A = 25
        EmbeddedMicrostrip1E1B1A = 64
        EmbeddedMicrostrip1E1B2A = 65
        EmbeddedMicrostrip2B1A = 23
        EmbeddedMicrostrip2B2A = 24
        OffsetCoplanarStrips1B1A = 432
        OffsetCoplanarStrips2B1A = 433
        OffsetCoplanarStrips1B2A = 434
        OffsetCoplanarStrips2B2A = 435
        OffsetCoplanarWaveguide1B1A = 232
        OffsetCoplanarWaveguide2B1A = 233
        OffsetCoplanarWaveguide1B2A = 234
        OffsetCoplanarWaveguide2B2A = 235
        OffsetStripline1B1A = 32
        OffsetStripline1B2A = 35
        OffsetStripline2B1A = 33
        OffsetStripline2B2A = 34
        SurfaceCoplanarStrips1B = 811
        SurfaceCoplanarStrips2B = 812
        SurfaceCoplanarStripsWithGround1B = 411
        SurfaceCoplanarStripsWithGround2B = 412
        SurfaceCoplanarWaveguide1B = 611
        SurfaceCoplanarWaveguide2B = 612
        SurfaceCoplanarWaveguideWithGround1B = 211
        SurfaceCoplanarWaveguideWithGround2B = 212
        SurfaceMicrostrip1B = 11
        SurfaceMicrostrip2B = 12
    End Enum

    ''' <summary>
    ''' NONE = 100 sits well above the real values, as in the other probe enums below, so new real
    ''' members can take 2 onward without meeting it. SINGLE_ENDED = 0 is also the default, so an
    ''' unset variable reads as single-ended rather than NONE.
    ''' </summary>
    Public Enum eCITS_PROBE_TEST_TYPE
        SINGLE_ENDED = 0
        DIFFERENTIAL = 1
        NONE = 100
    End Enum

    ''' <summary>
    ''' Each single channel uses its own digit, and a pair is written as the two channel digits side
    ''' by side: CH1_AND_CH2 = 12, CH3_AND_CH4 = 34. Unlike the other probe enums, 0 is not a member
    ''' here, so an unset variable matches no member at all.
    ''' </summary>
    Public Enum eCITS_PROBE_CHANNEL_SELECTION
        CH1 = 1
        CH2 = 2
        CH3 = 3
        CH4 = 4
        CH1_AND_CH2 = 12
        CH3_AND_CH4 = 34
        NONE = 100
    End Enum

    ''' <summary>
    ''' PERCENTAGE = 0 doubles as the default, so an unset mode reads as percentage, not NONE.
    ''' </summary>
    Public Enum eCITS_TOLERANCE_MODE
        PERCENTAGE = 0
        OHMS = 1
        NONE = 100
    End Enum

    ''' <summary>
    ''' Distance units (0–3) and time units (4–5) share one enum, so code that handles a unit has to
    ''' tell the two kinds apart. FEET = 0 is what an unset variable holds.
    ''' </summary>
    Public Enum eCITS_HORIZONTAL_UNITS
        FEET = 0
        INCH = 1
        METRE = 2
        MILLIMETER = 3
        NANO_SECOND = 4
        PICO_SECOND = 5
        NONE = 100
    End Enum

    ''' <summary>
    ''' AVERAGE = 0 is also the default value of an unset variable.
    ''' </summary>
    Public Enum eCITS_HORIZONTAL_TEST_METHOD
        AVERAGE = 0
        ABSOLUTE = 1
        NONE = 100
    End Enum
#End Region

#Region "String Definitions"

#Region "File Name"
    ''' <summary>
    ''' Both are bare file names with no folder part, so the directory has to be supplied wherever
    ''' they are opened.
    ''' </summary>
    Public Const _strCITS_DEF_FILENAME As String = "citsdef.ctx"
    Public Const _strDEFAULTSTRUCTURE_PARAM_FILENAME As String = "structures.svf"
#End Region

#Region "Structure Param File Related"
    ''' <summary>
    ''' Each value is the literal key text, which here is the constant's name after the
    ''' _strSTRUCTURE_PARAM_FILE_ prefix, so changing a value changes the key itself. STRUCTURE is
    ''' the leading part of STRUCTURE_NAME and STRUCTURE_NUMBER, so these keys must be matched
    ''' whole: a starts-with test for STRUCTURE would also accept the other two.
    ''' </summary>
    Public Const _strSTRUCTURE_PARAM_FILE_MAIN_HEADER As String = "STRUCTURE_PARAM_FILE"
    Public Const _strSTRUCTURE_PARAM_FILE_VERSION As String = "FILE_VERSION"
    Public Const _strSTRUCTURE_PARAM_FILE_UNITS As String = "UNITS"
    Public Const _strSTRUCTURE_PARAM_FILE_STRUCTURE As String = "STRUCTURE"
    Public Const _strSTRUCTURE_PARAM_FILE_STRUCTURE_NAME As String = "STRUCTURE_NAME"
    Public Const _strSTRUCTURE_PARAM_FILE_STRUCTURE_NUMBER As String = "STRUCTURE_NUMBER"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_W1 As String = "PARAM_W1"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_W2 As String = "PARAM_W2"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_S1 As String = "PARAM_S1"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_G1 As String = "PARAM_G1"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_G2 As String = "PARAM_G2"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_D1 As String = "PARAM_D1"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_T1 As String = "PARAM_T1"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_O1 As String = "PARAM_O1"

    ''' <summary>
    ''' Loss-geometry keys follow the same rule; for example, the key text for via hole size is
    ''' PARAM_LOSS_VIA_HOLE_SIZE.
    ''' </summary>
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT As String = "PARAM_LOSS_TRACE_WIDTH_PROBE_EXIT"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_TRACE_WIDTH_LEAD_IN As String = "PARAM_LOSS_TRACE_WIDTH_LEAD_IN"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_SET2SEIL_TRACE_SEPARATION As String = "PARAM_LOSS_SET2SEIL_TRACE_SEPARATION"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_SIGNAL_PAD_SIZE As String = "PARAM_LOSS_SIGNAL_PAD_SIZE"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE As String = "PARAM_LOSS_ANTIPAD_ADDITIONAL_SIZE"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_VIA_HOLE_SIZE As String = "PARAM_LOSS_VIA_HOLE_SIZE"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_VIA_HOLE_LAYER_START As String = "PARAM_LOSS_VIA_HOLE_LAYER_START"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_LOSS_VIA_HOLE_LAYER_END As String = "PARAM_LOSS_VIA_HOLE_LAYER_END"

    ''' <summary>
    ''' These two break the pattern: the constant names contain PARAM_, but the key text is only
    ''' TARGET_IMP and TARGET_TOL.
    ''' </summary>
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_TARGET_IMP As String = "TARGET_IMP"
    Public Const _strSTRUCTURE_PARAM_FILE_PARAM_TARGET_TOL As String = "TARGET_TOL"
#End Region

#End Region

#Region "SD_VALUE"

    'Define static constants.

    'Minimum value for Structure Param related.
    Public Const _sngMIN_STRUCTURE_PARAM_W1_INCH As Single = 0.001
    ''' <summary>
    ''' All limits are in inches and typed Single: 0.001 in is 0.0254 mm and 0.1 in is 2.54 mm.
    ''' Single cannot hold 0.001 exactly, and widened to Double it becomes about 0.00100000005. A
    ''' Double input of exactly 0.001 therefore compares as below this minimum, so boundary checks
    ''' give the expected result only when made in Single.
    ''' </summary>
    Public Const _sngMIN_STRUCTURE_PARAM_S1_INCH As Single = 0.001
    Public Const _sngMIN_STRUCTURE_PARAM_G1_INCH As Single = 0.001
    Public Const _sngMIN_STRUCTURE_PARAM_D1_INCH As Single = 0.001
    Public Const _sngMIN_STRUCTURE_PARAM_O1_INCH As Single = 0.001

    Public Const _sngMIN_LOSS_TRACEWIDTH_PROBEEXIT_INCH As Single = 0.001
    Public Const _sngMIN_LOSS_TRACEWIDTH_LEADIN_INCH As Single = 0.001
    Public Const _sngMIN_LOSS_SET2SEIL_TRACESEPARATION_INCH As Single = 0.001
    Public Const _sngMIN_LOSS_SIGNALPAD_SIZE_INCH As Single = 0.001
    Public Const _sngMIN_LOSS_ANTIPAD_ADDITIONAL_INCH As Single = 0.001
    Public Const _sngMIN_LOSS_VIAHOLE_SIZE_INCH As Single = 0.001


    'Maximum value for Structure Param related.
    Public Const _sngMAX_STRUCTURE_PARAM_W1_INCH As Single = 0.1
    ''' <summary>
    ''' G1 alone allows up to 0.15 in, while every other upper bound is 0.1 in. A single shared
    ''' range check would therefore reject G1 values between 0.1 and 0.15, including G1's own
    ''' default of 0.101.
    ''' </summary>
    Public Const _sngMAX_STRUCTURE_PARAM_S1_INCH As Single = 0.1
    Public Const _sngMAX_STRUCTURE_PARAM_G1_INCH As Single = 0.15
    Public Const _sngMAX_STRUCTURE_PARAM_D1_INCH As Single = 0.1
    Public Const _sngMAX_STRUCTURE_PARAM_O1_INCH As Single = 0.1

    Public Const _sngMAX_LOSS_TRACEWIDTH_PROBEEXIT_INCH As Single = 0.1
    Public Const _sngMAX_LOSS_TRACEWIDTH_LEADIN_INCH As Single = 0.1
    Public Const _sngMAX_LOSS_SET2SEIL_TRACESEPARATION_INCH As Single = 0.1
    Public Const _sngMAX_LOSS_SIGNALPAD_SIZE_INCH As Single = 0.1
    Public Const _sngMAX_LOSS_ANTIPAD_ADDITIONAL_INCH As Single = 0.1
    Public Const _sngMAX_LOSS_VIAHOLE_SIZE_INCH As Single = 0.1


    'Default value for Structure Parameter
    Public Const _sngDEFAULT_STRUCTURE_PARAM_UNUSED As Single = 0
    ''' <summary>
    ''' Each default lies inside its own limits, e.g. W1 0.007 in within 0.001–0.1 and G1 0.101
    ''' within 0.001–0.15. The unused default of 0 above is below every minimum, so it would fail
    ''' any of these range checks.
    ''' </summary>
    Public Const _sngDEFAULT_STRUCTURE_PARAM_W1_INCH As Single = 0.007
    Public Const _sngDEFAULT_STRUCTURE_PARAM_S1_INCH As Single = 0.008
    Public Const _sngDEFAULT_STRUCTURE_PARAM_G1_INCH As Single = 0.101
    Public Const _sngDEFAULT_STRUCTURE_PARAM_D1_INCH As Single = 0.008
    Public Const _sngDEFAULT_STRUCTURE_PARAM_O1_INCH As Single = 0.006

    'Default value for loss related ...
    Public Const _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_PROBEEXIT_INCH As Single = 0.006
    ''' <summary>
    ''' There are two differing default sets for the same loss quantities, this one and the Delta-L
    ''' set below; for example, signal pad size is 0.02 in here and 0.018 in there. Picking the
    ''' wrong set changes the geometry without any range error, since both sets stay within
    ''' 0.001–0.1.
    ''' </summary>
    Public Const _sngDEFAULT_LOSS_SET2DIL_TRACEWIDTH_LEADIN_INCH As Single = 0.006
    Public Const _sngDEFAULT_LOSS_SET2DIL_SIGNALPAD_SIZE_INCH As Single = 0.02
    Public Const _sngDEFAULT_LOSS_SET2DIL_ANTIPAD_ADDITIONAL_INCH As Single = 0.01
    Public Const _sngDEFAULT_LOSS_SET2DIL_VIAHOLE_SIZE_INCH As Single = 0.01
    Public Const _sngDEFAULT_LOSS_SET2SEIL_TRACESEPARATION_INCH As Single = 0.02

    'Default value for Delta-L
    Public Const _sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_PROBEEXIT_INCH As Single = 0.0055
    ''' <summary>
    ''' All five Delta-L defaults stay within their 0.001–0.1 in limits. The probe-exit width of
    ''' 0.0055 in (0.1397 mm) is the only value here with four decimal places, so it is the one most
    ''' easily misread as 0.005.
    ''' </summary>
    Public Const _sngDEFAULT_LOSS_DELTAL_TRACEWIDTH_LEADIN_INCH As Single = 0.005
    Public Const _sngDEFAULT_LOSS_DELTAL_SIGNALPAD_SIZE_INCH As Single = 0.018
    Public Const _sngDEFAULT_LOSS_DELTAL_ANTIPAD_ADDITIONAL_INCH As Single = 0.032
    Public Const _sngDEFAULT_LOSS_DELTAL_VIAHOLE_SIZE_INCH As Single = 0.01


    'Minimum and maximum value for ZO
    Public Const _sngMIN_ZO As Single = 0.0
    ''' <summary>
    ''' Unlike the geometry limits, these ZO bounds carry no unit in their names. The lower bound of
    ''' 0 equals the Single default, so an unset value sits exactly on the minimum rather than below
    ''' it.
    ''' </summary>
    Public Const _sngMAX_ZO As Single = 300.0
#End Region

End Module
