''' <summary>
''' Groups the shared enums and a record type used across the control. eStructureType picks the
''' branches of the structure integrity checks, and eCoplanarType supplies the only two ground
''' settings the coplanar checks accept. StructureNameNumber pairs a name with an integer and a
''' long.
''' </summary>
Public Module MConstants

    Public Structure StructureNameNumber
        Public Name As String
        Public Number As Integer
        Public phoneExtension As Long
    End Structure

    Public Enum eCoplanarType As Integer
        GROUNDSTRIPS = 0
        WAVEGUIDE = 1
    End Enum

    ''' <summary>
    ''' Values for _intLineStyle of udtLineCoordinateType; they match CParamLabel's line styles
    ''' (SOLIDLINE, DASHLINE, SOLID_SINGLEARROWCAP, SOLID_DOUBLEARROWCAP).
    ''' </summary>
    Public Enum eLineType As Integer
        PlainLine = 0
        DashedLine = 1
        ArrowOptions = 2
        TailArrowOption = 3
    End Enum

    Public Enum eStructureGroup As Integer
        SINGLE_ENDED = 0
        DIFFERENTIAL = 1
        SINGLE_ENDED_COPLANAR = 2
        DIFFERENTIAL_COPLANAR = 3
    End Enum

    Public Enum eStructureType As Integer
        SURFACE = 0
        COATED = 1
        DUAL_COATED = 2
        EMBEDDED = 3
        OFFSET = 4
        BROADSIDE = 5
    End Enum

End Module
