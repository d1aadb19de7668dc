Partial Public Class CStructure

#Region "Constants"

    Private Const intSUBSTRATE_BROADSIDETRACK As Integer = -1
    Private Const intSUBSTRATE_ABOVETRACK As Integer = 0
    Private Const intSUBSTRATE_BELOWTRACK As Integer = 1

    ''' <summary>
    ''' Sets the share of the drawing surface given to the substrate stack: 80% of the width and 50%
    ''' of the height, split evenly among all substrates.
    ''' </summary>
    Private Const sngTOTALSUBSTRATE_WIDTH_FACTOR As Single = 0.8
    Private Const sngTOTALSUBSTRATE_HEIGHT_FACTOR As Single = 0.5

    ''' <summary>
    ''' Trace base width as a share of the total substrate width. Each trace's top edge is half of
    ''' that base, so traces are drawn as trapezoids.
    ''' </summary>
    Private Const sngTRACEBASE_WIDTH_FACTOR As Single = 0.15
    Private Const sngCOATINGHEIGHT_FACTOR As Single = 0.8

    Private Const intARROWCAP_OFFSET As Integer = 1

#End Region

#Region "Class Variables"

    Private _strStructureName As String
    Private _intStructureNumber As Integer
    Private _eStructureGroup As MConstants.eStructureGroup
    Private _eStructureType As MConstants.eStructureType
    Private _eCoplanarGroundStripsOrWaveguide As MConstants.eCoplanarType
    Private _intBroadsideSubstrates As Integer
    Private _intTotalSubstrates As Integer
    Private _intSubstratesAbove As Integer
    Private _intSubstratesBelow As Integer
    Private _intTotalTraces As Integer

    Private _coating1 As CCoating
    Private _coating2 As CCoating
    Private _resinPuddling As CResinPuddling

    ' Array of substrates
    Private _substrate() As CSubstrate

    ' Array of traces
    Private _trace() As CTrace

    ' Is the trace "normal" (on top of substrate) or inverted (underneath substrate).
    Private _blnTraceIsInverted As Boolean

    ' Array of ground strips
    Private _groundStripWaveguide() As CGroundStripWaveguide


#End Region

#Region "Properties"


    Private _parameter() As CParamLabel

    Private _lowerGroundPlane As CGroundPlane
    Private _upperGroundPlane As CGroundPlane

    Private _bln_LowerGNDHatching As Boolean
    Private _bln_UpperGNDHatching As Boolean

    Private _blnStructureIsInverted As Boolean
    Private _blnWireFrame As Boolean
    Private _blnShowParameters As Boolean

    Private _szeDrawSurface As Size
    Private _strPolarURL As String = "vendor.example"

    Private _fntLabelFont As Font
    Private _fntURLFont As Font
    Private _sngArrowHeadWidth As Single = 2.5
    Private _sngArrowHeadHeight As Single = 4
    Private intParameter_LineWidth As Single

#End Region

    ' * DESCRIPTION:    Single Ended Constructor
    ' ********************************************************************************************
    Public Sub New(ByVal pstr_SE_StructureName As String, _
                   ByVal pint_StructureGroup As Integer, _
                   ByVal pint_StructureType As Integer, _
                   ByVal pbln_TraceIsInverted As Boolean, _
                   ByVal pint_NumOfSubstratesBelowTrace As Integer, _
                   ByVal pint_NumOfSubstratesAboveTrace As Integer, _
                   ByVal pint_TotalNumOfTraces As Integer, _
                   ByVal pbln_StructureIsInverted As Boolean, _
                   ByVal pbln_LowerGNDHatching As Boolean, _
                   ByVal pbln_UpperGNDHatching As Boolean, _
                   ByVal pbln_DrawWireFrameOnly As Boolean, _
                   ByVal pbln_ShowParameters As Boolean, _
                   ByRef pgrfGraphics As Graphics, _
                   ByVal szeDrawSurface As Size)

        ' The surface size is stored first because every element size and the horizontal centre
        ' are derived from it.
        _szeDrawSurface.Width = szeDrawSurface.Width
        _szeDrawSurface.Height = szeDrawSurface.Height

        ' Set Class Properties with values passed in to Constructor -------------------------

        ' Is Structure Normal or Inverted?
        _blnTraceIsInverted = pbln_TraceIsInverted

        ' Structure Name
        _strStructureName = pstr_SE_StructureName

        ' Structure Group (Single Ended, Differential, etc)
        _eStructureGroup = pint_StructureGroup

        ' Number of substrates below trace
        _intSubstratesBelow = pint_NumOfSubstratesBelowTrace

        ' Number of substrates above trace
        _intSubstratesAbove = pint_NumOfSubstratesAboveTrace

        ' StructureType (Surface, Coated, Dual Coated, etc)
        _eStructureType = pint_StructureType

        ' Is structure normal or inverted?
        _blnStructureIsInverted = pbln_StructureIsInverted

        ' Does the Lower Ground Plane have hatching?
        _bln_LowerGNDHatching = pbln_LowerGNDHatching

        ' Does the Upper Ground Plane have hatching?
        _bln_UpperGNDHatching = pbln_UpperGNDHatching

        ' Draw as wireframe?
        WireFrame = pbln_DrawWireFrameOnly

        ' Show measurement parameters?
        ShowParameters = pbln_ShowParameters

        ' Set Total Number of Substrates
        TotalSubstrates = pint_NumOfSubstratesBelowTrace + pint_NumOfSubstratesAboveTrace

        ' Initialize Collections with at least 1 object in them so that we can reference the
        ' array later (because it have an "empty" object sitting in it.
        ReDim _substrate(0)
        ' Trace builders write into the last slot, so the single slot made here becomes trace 1.
        ' The differential and broadside builders grow the array by one for trace 2.
        ReDim _trace(0)
        ReDim _parameter(0)
        ReDim _groundStripWaveguide(0)

        ' *** Determine Substrate Element Sizes *************************************

        ' Calculate the substrate height based on the total number of substrates and the available drawing area of the screen
        Dim sngSubstrateHeight As Single
        ' Each substrate gets an equal share of half the surface height. For example, a 400 px
        ' surface with 4 substrates gives 200 / 4 = 50 px each. The division is floating point, so
        ' a total of zero yields infinity rather than an exception.
        sngSubstrateHeight = _
         (_szeDrawSurface.Height * sngTOTALSUBSTRATE_HEIGHT_FACTOR) / TotalSubstrates

        ' Width is always the same based on the size of the drawing area (doesn't change based on the structure type)
        Dim sngTotalSubstrateWidth As Single
        ' For example, a 500 px wide surface gives a 400 px wide substrate stack, and trace widths
        ' are scaled from this figure.
        sngTotalSubstrateWidth = _szeDrawSurface.Width * sngTOTALSUBSTRATE_WIDTH_FACTOR


        ' Create Substrate(s)
        CreateSubstrates(sngSubstrateHeight, sngTotalSubstrateWidth)


        ' Create G1/SUIS
        CreateLowerGround(_bln_LowerGNDHatching)


        ' Create S1/DUIS
        If StructureType = MConstants.eStructureType.OFFSET Then
            ' Only OFFSET structures get an upper ground plane. The single-ended lower ground
            ' plane is always built.
            CreateUpperGround(_bln_UpperGNDHatching)
        End If


        ' Create T1/W1/S1
        CreateTrace_SingleEnded(sngTotalSubstrateWidth)

        ' Create Coating1
        If StructureType = MConstants.eStructureType.COATED Then
            Create_Single_Coating_SingleEnded()
        ElseIf StructureType = MConstants.eStructureType.DUAL_COATED Then
            Create_Dual_Coating_SingleEnded()
        End If

        ' Runs even when parameters are hidden.
        ScaleParameterFontLineSize()

        ' CreateParameters reads _trace, _substrate and both coatings, so it must stay after every
        ' builder above.
        If ShowParameters = True Then
            ' Create Parameters
            CreateParameters(pgrfGraphics)
        End If


    End Sub

    ' * DESCRIPTION:    Differential Constructor
    ' ********************************************************************************************
    Public Sub New(ByVal pstr_Diff_StructureName As String, _
                   ByVal pint_StructureGroup As Integer, _
                   ByVal pint_StructureType As Integer, _
                   ByVal pbln_TraceIsInverted As Boolean, _
                   ByVal pint_NumOfSubstratesBelowTrace As Integer, _
                   ByVal pint_NumOfSubstratesAboveTrace As Integer, _
                   ByVal pint_TotalNumOfTraces As Integer, _
                   ByVal pbln_HasGround As Boolean, _
                   ByVal pbln_HasResinPuddling As Boolean, _
                   ByVal pbln_StructureIsInverted As Boolean, _
                   ByVal pbln_LowerGNDHatching As Boolean, _
                   ByVal pbln_UpperGNDHatching As Boolean, _
                   ByVal pbln_DrawWireFrameOnly As Boolean, _
                   ByVal pbln_ShowParameters As Boolean, _
                   ByRef pgrfGraphics As Graphics, _
                   ByVal szeDrawSurface As Size)

        _szeDrawSurface.Width = szeDrawSurface.Width
        _szeDrawSurface.Height = szeDrawSurface.Height

        ' Set Class Properties with values passed in to Constructor -------------------------

        ' Is Structure Normal or Inverted?
        _blnTraceIsInverted = pbln_TraceIsInverted

        ' Structure Name
        _strStructureName = pstr_Diff_StructureName

        ' Structure Group (Single Ended, Differential, etc)
        _eStructureGroup = pint_StructureGroup

        ' Number of substrates below trace
        _intSubstratesBelow = pint_NumOfSubstratesBelowTrace

        ' Number of substrates above trace
        _intSubstratesAbove = pint_NumOfSubstratesAboveTrace

        ' StructureType (Surface, Coated, Dual Coated, etc)
        _eStructureType = pint_StructureType

        ' Is structure normal or inverted?
        _blnStructureIsInverted = pbln_StructureIsInverted

        ' Draw as wireframe?
        WireFrame = pbln_DrawWireFrameOnly

        ' Show measurement parameters?
        ShowParameters = pbln_ShowParameters

        ' Does the lower ground plane have hatching?
        _bln_LowerGNDHatching = pbln_LowerGNDHatching

        ' Does the upper ground plane have hatching?
        _bln_UpperGNDHatching = pbln_UpperGNDHatching

        ' Set Total Number of Substrates
        TotalSubstrates = pint_NumOfSubstratesBelowTrace + pint_NumOfSubstratesAboveTrace

        ' Initialize Collections with at least 1 object in them so that we can reference the
        ' array later (because it have an "empty" object sitting in it.
        ReDim _substrate(0)
        ReDim _trace(0)
        ReDim _parameter(0)
        ReDim _groundStripWaveguide(0)

        ' *** Determine Substrate Element Sizes *************************************

        ' Calculate the substrate height based on the total number of substrates and the available drawing area of the screen
        Dim sngSubstrateHeight As Single
        sngSubstrateHeight = (_szeDrawSurface.Height * sngTOTALSUBSTRATE_HEIGHT_FACTOR) / TotalSubstrates

        ' Width is always the same based on the size of the drawing area (doesn't change based on the structure type)
        Dim sngTotalSubstrateWidth As Single
        sngTotalSubstrateWidth = _szeDrawSurface.Width * sngTOTALSUBSTRATE_WIDTH_FACTOR


        ' Create Substrate(s)
        CreateSubstrates(sngSubstrateHeight, sngTotalSubstrateWidth)

        ' Create G1/SUIS
        If pbln_HasGround Then
            ' Unlike the single-ended constructor, the lower ground plane here depends on
            ' pbln_HasGround.
            CreateLowerGround(_bln_LowerGNDHatching)
        End If


        ' Create S1/DUIS
        If StructureType = MConstants.eStructureType.OFFSET Then
            CreateUpperGround(_bln_UpperGNDHatching)
        End If


        ' Create T1/W1/S1
        CreateTraces_Differential(sngTotalSubstrateWidth)

        ' Create Resin Puddling
        If pbln_HasResinPuddling Then
            CreateResinPuddling()
        End If

        ' Create Coating
        If StructureType = MConstants.eStructureType.COATED Then
            ' Structure types other than COATED and DUAL_COATED get no coating.
            Create_Single_Coating_Differential()

        ElseIf StructureType = MConstants.eStructureType.DUAL_COATED Then
            Create_Dual_Coating_Differential()

        End If

        ScaleParameterFontLineSize()

        If ShowParameters Then
            ' Create Parameters
            CreateParameters(pgrfGraphics)
        End If

    End Sub

    ''' <summary>
    ''' Broadside constructor. SubstratesAbove and SubstratesBelow are never set here and stay zero,
    ''' so the substrate count comes only from pint_TotalNumOfBroadsideSubstrates.
    ''' </summary>
    Public Sub New(ByVal pstr_Broadside_StructureName As String, _
                   ByVal pint_StructureGroup As Integer, _
                   ByVal pint_StructureType As Integer, _
                   ByVal pbln_TraceIsInverted As Boolean, _
                   ByVal pint_TotalNumOfBroadsideSubstrates As Integer, _
                   ByVal pint_TotalNumOfTraces As Integer, _
                   ByVal pbln_HasGround As Boolean, _
                   ByVal pbln_StructureIsInverted As Boolean, _
                   ByVal pbln_LowerGNDHatching As Boolean, _
                   ByVal pbln_UpperGNDHatching As Boolean, _
                   ByVal pbln_DrawWireFrameOnly As Boolean, _
                   ByVal pbln_ShowParameters As Boolean, _
                   ByRef pgrfGraphics As Graphics, _
                   ByVal szeDrawSurface As Size)

        _szeDrawSurface.Width = szeDrawSurface.Width
        _szeDrawSurface.Height = szeDrawSurface.Height

        ' Set Class Properties with values passed in to Constructor -------------------------

        ' Is Structure Normal or Inverted?
        _blnTraceIsInverted = pbln_TraceIsInverted

        ' Structure Name
        _strStructureName = pstr_Broadside_StructureName

        ' Structure Group (Single Ended, Differential, etc)
        _eStructureGroup = pint_StructureGroup

        ' StructureType (Surface, Coated, Dual Coated, etc)
        _eStructureType = pint_StructureType

        ' Is structure normal or inverted?
        _blnStructureIsInverted = pbln_StructureIsInverted

        ' Draw as wireframe?
        WireFrame = pbln_DrawWireFrameOnly

        ' Show measurement parameters?
        ShowParameters = pbln_ShowParameters

        ' Does the either ground plane have hatching?
        _bln_LowerGNDHatching = pbln_LowerGNDHatching
        _bln_UpperGNDHatching = pbln_UpperGNDHatching

        ' Get Total Number of Broadside Substrates
        BroadsideSubstrates = pint_TotalNumOfBroadsideSubstrates

        ' Get Total Number of Substrates (there is always one less substrate 
        ' between the traces than there are broadside substrates (2-1=1,3-1=2)
        TotalSubstrates = BroadsideSubstrates + (BroadsideSubstrates - 1)

        ' Initialize Collections with at least 1 object in them so that we can reference the
        ' array later (because it have an "empty" object sitting in it.
        ReDim _substrate(0)
        ReDim _trace(0)
        ReDim _parameter(0)
        ReDim _groundStripWaveguide(0)


        ' Calculate the substrate height based on the total number of substrates and the available drawing area of the screen
        Dim sngSubstrateHeight As Single
        ' With n broadside substrates TotalSubstrates is 2n - 1. For example, 2 broadside
        ' substrates on a 400 px surface give 3 substrates of about 66.7 px each.
        sngSubstrateHeight = (_szeDrawSurface.Height * sngTOTALSUBSTRATE_HEIGHT_FACTOR) / TotalSubstrates

        ' Width is always the same based on the size of the drawing area (doesn't change based on the structure type)
        Dim sngTotalSubstrateWidth As Single
        sngTotalSubstrateWidth = _szeDrawSurface.Width * sngTOTALSUBSTRATE_WIDTH_FACTOR

        ' Create Substrate(s)
        CreateSubstrates(sngSubstrateHeight, sngTotalSubstrateWidth)

        ' Create G1/SUIS
        If pbln_HasGround Then
            ' Both planes are created together, or neither is when pbln_HasGround is False.
            CreateLowerGround(_bln_LowerGNDHatching)

            CreateUpperGround(_bln_UpperGNDHatching)

        End If


        ' Create W1/W2 (/S1/S2)
        If pbln_TraceIsInverted = True Then
            ' The trace-inverted flag selects the embedded layout rather than flipping the trace
            ' direction as the other builders do.
            CreateTraces_Broadside_Embedded(sngTotalSubstrateWidth)
        Else
            CreateTraces_Broadside(sngTotalSubstrateWidth)
        End If

        ScaleParameterFontLineSize()

        If ShowParameters Then
            ' Create Parameters
            CreateParameters(pgrfGraphics)
        End If

    End Sub

    ''' <summary>
    ''' Coplanar constructor. pint_GroundStripsOrWaveguide selects ground strips or waveguide strips
    ''' beside the traces.
    ''' </summary>
    Public Sub New(ByVal pstr_Coplanar_StructureName As String, _
               ByVal pint_StructureGroup As Integer, _
               ByVal pint_StructureType As Integer, _
               ByVal pbln_TraceIsInverted As Boolean, _
               ByVal pint_NumOfSubstratesBelowTrace As Integer, _
               ByVal pint_NumOfSubstratesAboveTrace As Integer, _
               ByVal pint_TotalNumOfTraces As Integer, _
               ByVal pbln_HasLowerGround As Boolean, _
               ByVal pint_GroundStripsOrWaveguide As Integer, _
               ByVal pbln_StructureIsInverted As Boolean, _
               ByVal pbln_LowerGNDHatching As Boolean, _
               ByVal pbln_UpperGNDHatching As Boolean, _
               ByVal pbln_DrawWireFrameOnly As Boolean, _
               ByVal pbln_ShowParameters As Boolean, _
               ByRef pgrfGraphics As Graphics, _
               ByVal szeDrawSurface As Size)


        _szeDrawSurface.Width = szeDrawSurface.Width
        _szeDrawSurface.Height = szeDrawSurface.Height

        ' Set Class Properties with values passed in to Constructor -------------------------

        ' Is Structure Normal or Inverted?
        _blnTraceIsInverted = pbln_TraceIsInverted

        ' Structure Name
        _strStructureName = pstr_Coplanar_StructureName

        ' Structure Group (Single Ended Coplanar, Differential Coplanar, etc)
        _eStructureGroup = pint_StructureGroup

        ' Number of substrates below trace
        _intSubstratesBelow = pint_NumOfSubstratesBelowTrace
        ' Number of substrates above trace
        _intSubstratesAbove = pint_NumOfSubstratesAboveTrace

        ' Select CoplanarType
        Me.CoplanarGroundStripsOrWaveguide() = pint_GroundStripsOrWaveguide

        ' StructureType (Surface, Coated, Dual Coated, etc)
        _eStructureType = pint_StructureType

        ' Is structure normal or inverted?
        _blnStructureIsInverted = pbln_StructureIsInverted

        ' Draw as wireframe?
        WireFrame = pbln_DrawWireFrameOnly

        ' Show measurement parameters?
        ShowParameters = pbln_ShowParameters

        ' Does the lower ground plane have hatching?
        _bln_LowerGNDHatching = pbln_LowerGNDHatching

        ' Does the upper ground plane have hatching?
        _bln_UpperGNDHatching = pbln_UpperGNDHatching

        ' Set Total Number of Substrates
        TotalSubstrates = pint_NumOfSubstratesBelowTrace + pint_NumOfSubstratesAboveTrace

        ' Initialize Collections with at least 1 object in them so that we can reference the
        ' array later (because it have an "empty" object sitting in it.
        ReDim _substrate(0)
        ReDim _trace(0)
        ReDim _parameter(0)
        ReDim _groundStripWaveguide(0)

        ' *** Determine Substrate Element Sizes *************************************

        ' Substrate Drawing Point
        Dim pptSubstrateDrawingPoint As New Point(_szeDrawSurface.Width / 2, _szeDrawSurface.Height / 2)


        ' Calculate the substrate height based on the total number of substrates and the available drawing area of the screen
        Dim sngSubstrateHeight As Single
        sngSubstrateHeight = (_szeDrawSurface.Height * sngTOTALSUBSTRATE_HEIGHT_FACTOR) / TotalSubstrates

        ' Width is always the same based on the size of the drawing area (doesn't change based on the structure type)
        Dim sngTotalSubstrateWidth As Single
        sngTotalSubstrateWidth = _szeDrawSurface.Width * sngTOTALSUBSTRATE_WIDTH_FACTOR

        ' Create Substrate(s)
        CreateSubstrates(sngSubstrateHeight, sngTotalSubstrateWidth)

        ' (Special for Coplanar structures)
        ' Create G1/SUIS
        If pbln_HasLowerGround Then
            CreateLowerGround(_bln_LowerGNDHatching)
        End If


        ' Create S1/DUIS
        If StructureType = MConstants.eStructureType.OFFSET Then
            CreateUpperGround(_bln_UpperGNDHatching)
        End If

        ' Create G1/G2 Ground Strip, if Coplanar and not Coplanar Waveguide
        If (CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
            ' The drawing point is the surface centre converted to integer Point coordinates, so
            ' an odd width such as 501 gives 250.5, which rounds to the even 250. Any coplanar
            ' type other than these two creates no strips and leaves _groundStripWaveguide(0)
            ' empty.
            CreateGroundStrips(pptSubstrateDrawingPoint, sngTotalSubstrateWidth)

        ElseIf CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
            CreateWaveguideStrips(pptSubstrateDrawingPoint, sngTotalSubstrateWidth)

        End If


        ' Create Traces
        If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then
            ' T1/W1
            CreateTrace_SingleEnded(sngTotalSubstrateWidth)

        ElseIf StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then
            ' T1/T2/W1
            CreateTraces_Differential(sngTotalSubstrateWidth)

        End If


        ' Create Coating1
        If StructureType = MConstants.eStructureType.COATED Then

            ' *** SINGLE ENDED SINGLE COATED STRUCTURES ********************************
            If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then

                ' Choose Ground Strips
                If (CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
                    ' Only the two coplanar groups get a trace in this constructor. The coating
                    ' builder is then chosen from the pair of coplanar group and strip type, and
                    ' any other pair gets no coating.
                    Create_Single_Coating_SingleEndedCoplanarStrips()

                End If


                ' Choose Waveguide
                If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                    Create_Single_Coating_SingleEndedCoplanarWaveguide()

                End If

                ' *** DIFFERENTIAL SINGLE COATED STRUCTURES *********************************
            ElseIf StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then

                ' Choose Ground Strips
                If (CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
                    Create_Single_Coating_DifferentialCoplanarStrips()

                End If

                ' Choose Waveguide
                If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                    Create_Single_Coating_DifferentialCoplanarWaveguide()

                End If

            End If

        ElseIf StructureType = MConstants.eStructureType.DUAL_COATED Then

            ' *** SINGLE ENDED DUAL COATED STRUCTURES ********************************
            If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Then

                ' Choose Ground Strips
                If (CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
                    Create_Dual_Coating_SingleEndedCoplanarStrips()

                End If

                ' Choose Waveguide
                If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                    Create_Dual_Coating_SingleEndedCoplanarWaveguide()

                End If

                ' *** DIFFERENTIAL DUAL COATED STRUCTURES *********************************
            ElseIf StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then

                ' Choose Ground Strips
                If (CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS) Then
                    Create_Dual_Coating_DifferentialCoplanarStrips()

                End If


                ' Choose Waveguide
                If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE Then
                    Create_Dual_Coating_DifferentialCoplanarWaveguide()

                End If

            End If

        End If

        ScaleParameterFontLineSize()

        If ShowParameters Then
            ' Create Parameters
            CreateParameters(pgrfGraphics)
        End If


    End Sub

    ''' <summary>
    ''' Builds one dimension label per drawing parameter, using the slots the builders filled. Trace
    ''' 1 is _trace(0), and trace 2 (differential and broadside) is _trace(1). Ground strip labels
    ''' use the last _groundStripWaveguide slot.
    ''' </summary>
    Private Sub CreateParameters(ByRef pgrfGraphics As Graphics)
        ' ************************************************************
        ' DESCRIPTION:     Create parameters.
        ' CREATION DATE:   March 1, 2011
        ' *************************************************************

        Dim pint_Trace As Integer
        Dim pstr_Parameter As String
        ' The substrate loop stops one short of UBound, so the highest substrate slot gets no H or
        ' Er label. When UBound is 0, no substrate is labelled.
        Dim pint_Ndx As Integer

        ' Substrate Height defined for all substrates
        For pint_Ndx = 0 To (UBound(_substrate, 1) - 1)
            ' Substrate height H defined for structures above and below trace
            pstr_Parameter = "H" & _substrate(pint_Ndx).Number
            ' Labels are named by each substrate's own Number, not by its array position.
            CreateLabel_SubstrateH(pstr_Parameter, _substrate(pint_Ndx), pgrfGraphics)

            ' Er defined for structures above and below trace
            pstr_Parameter = "Er" & _substrate(pint_Ndx).Number
            CreateLabel_SubstrateEr(pstr_Parameter, _substrate(pint_Ndx), pgrfGraphics)

        Next

        ' Parameter values for traces are for the same index
        If StructureType = MConstants.eStructureType.BROADSIDE Then
            ' Broadside structures label W1 and W2 on trace 1, the trace above the shared
            ' substrate. Every other type uses the last trace, which is trace 2 for differential
            ' structures and the only trace for single-ended ones.
            pint_Trace = LBound(_trace, 1)
        Else
            pint_Trace = UBound(_trace, 1)
        End If

        pstr_Parameter = "W1"
        ' Trace width W1 defined for structures above and below trace
        CreateLabel_TraceW1(pstr_Parameter, _trace(pint_Trace), _substrate, pgrfGraphics)


        ' Trace width W2 defined for coated structures
        pstr_Parameter = "W2"
        CreateLabel_TraceW2(pstr_Parameter, _trace(pint_Trace), _substrate, pgrfGraphics)

        ' Thickness is measured on the last trace against the first substrate slot, whatever the
        ' structure type.
        pstr_Parameter = "T1"
        ' Trace thickness is index 1 for U and less for O traces
        CreateLabel_TraceT1(pstr_Parameter, _trace(UBound(_trace, 1)), _substrate(LBound(_substrate, 1)), pgrfGraphics)

        ' If there are offset traces, trace index spacing is the same
        If StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL Or _
            StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then

            ' Opposite Trace value for broadside traces indexes for the same trace
            If StructureType = MConstants.eStructureType.BROADSIDE Then
                ' Only the DIFFERENTIAL and DIFFERENTIAL_COPLANAR groups reach this branch. A
                ' broadside structure in any other group gets neither O1 nor S1.
                pstr_Parameter = "O1"
                CreateLabel_TraceO1(pstr_Parameter, _trace(LBound(_trace, 1)), _trace(UBound(_trace, 1)), _substrate, pgrfGraphics)
            Else
                ' Space between traces is the same for all other trace structure types
                pstr_Parameter = "S1"
                ' S1 spans the first and last trace, which the differential builder places one
                ' trace base width apart.
                CreateLabel_TraceS1(pstr_Parameter, _trace(LBound(_trace, 1)), _trace(UBound(_trace, 1)), _substrate, pgrfGraphics)
            End If
        End If

        ' GroundStrip or Waveguide coplanar parameters for substrates, traces, and ground strips.
        If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR Or _
            StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR Then

            ' G1 and G2 exist only for ground strips, while waveguide structures still get D1.
            If CoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS Then
                pstr_Parameter = "G1"
                CreateLabel_TraceG1(pstr_Parameter, _groundStripWaveguide(UBound(_groundStripWaveguide, 1)), _substrate, pgrfGraphics)

                pstr_Parameter = "G2"
                CreateLabel_TraceG2(pstr_Parameter, _groundStripWaveguide(UBound(_groundStripWaveguide, 1)), _substrate, pgrfGraphics)

            End If

            ' D1 measures from the last trace to the last ground-strip slot.
            pstr_Parameter = "D1"
            CreateLabel_TraceD1(pstr_Parameter, _trace(UBound(_trace, 1)), _groundStripWaveguide(UBound(_groundStripWaveguide, 1)), _substrate, pgrfGraphics)
        End If

        ' Resin Puddling parameter (Differential Only)
        If Not _resinPuddling Is Nothing Then
            ' Among the constructors, only the differential one calls CreateResinPuddling, so REr
            ' appears only when that structure asked for resin puddling.
            pstr_Parameter = "REr"
            CreateLabel_CoatingREr(pstr_Parameter, _resinPuddling, _substrate, pgrfGraphics)
        End If


        ' Coating parameters for COATED   and DUAL COATED structures
        If StructureType = MConstants.eStructureType.COATED Then

            ' Coating 1 thickness parameter (Single and Differential Coated Only)
            pstr_Parameter = "C1"
            ' C1, C2 and CEr are measured on trace 1, and C2 also takes the first coating.
            CreateLabel_CoatingC1(pstr_Parameter, _trace(LBound(_trace, 1)), _substrate, pgrfGraphics)


            ' Coating 2 thickness parameter (Single and Differential Coated Only)

            pstr_Parameter = "C2"
            CreateLabel_CoatingC2(pstr_Parameter, _trace(LBound(_trace, 1)), _coating1, _substrate, pgrfGraphics)

            ' Coating 1 Er (Single and Differential Coated Only)
            pstr_Parameter = "CEr"
            CreateLabel_CoatingCEr(pstr_Parameter, _trace(LBound(_trace, 1)), _substrate, pgrfGraphics)

            ' AndAlso binds tighter than OrElse, so this test reads as four alternatives:
            ' single-ended coplanar with ground strips, differential coplanar with ground strips,
            ' differential coplanar waveguide, or plain differential. The COATED check is always
            ' true inside this branch. Single-ended microstrip and single-ended coplanar waveguide
            ' get no C3.
            If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR AndAlso _
                       _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS OrElse _
                       (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR AndAlso _
                            _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS OrElse _
                                (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR AndAlso _
                                    _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE OrElse _
                                        StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL AndAlso _
                                        _eStructureType = MConstants.eStructureType.COATED) _
                       ) Then

                pstr_Parameter = "C3"
                CreateLabel_CoatingC3(pstr_Parameter, _substrate, pgrfGraphics)
            End If

        ElseIf StructureType = MConstants.eStructureType.DUAL_COATED Then

            ' Coating 1 thickness parameter (Single and Differential Coated Only)
            pstr_Parameter = "C1"
            CreateLabel_CoatingC1(pstr_Parameter, _trace(LBound(_trace, 1)), _substrate, pgrfGraphics)

            ' Coating Superstrate 1 thickness parameter (Single and Differential Dual Coated Only)
            pstr_Parameter = "CS1"
            CreateLabel_CoatingCS1(pstr_Parameter, _trace(LBound(_trace, 1)), _substrate, pgrfGraphics)

            ' Coating 2 thickness parameter (Single and Differential Dual Coated Only)
            pstr_Parameter = "C2"
            CreateLabel_CoatingC2(pstr_Parameter, _trace(LBound(_trace, 1)), _coating1, _substrate, pgrfGraphics)

            ' Coating Superstrate 2 thickness parameter (Single and Differential Dual Coated Only)
            pstr_Parameter = "CS2"
            ' CS2 and CSEr use the last trace, while C1, CS1, C2 and CEr use the first. For
            ' single-ended structures these are the same trace.
            CreateLabel_CoatingCS2(pstr_Parameter, _trace(UBound(_trace, 1)), _coating2, _substrate, pgrfGraphics)

            ' Coating 1 Er (Single and Differential Coated Only)
            pstr_Parameter = "CEr"
            CreateLabel_CoatingCEr(pstr_Parameter, _trace(LBound(_trace, 1)), _substrate, pgrfGraphics)

            ' Coating Superstrate 1 Er (Single and Differential Dual Coated Only)
            pstr_Parameter = "CSEr"
            CreateLabel_CoatingCSEr(pstr_Parameter, _trace(UBound(_trace, 1)), _substrate, pgrfGraphics)


            ' The same four alternatives as the single-coated C3 test, without the structure-type
            ' check. C3 and CS3 are always added together.
            If StructureGroup = MConstants.eStructureGroup.SINGLE_ENDED_COPLANAR AndAlso _
                       _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS OrElse _
                       (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR AndAlso _
                            _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.GROUNDSTRIPS OrElse _
                                (StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL_COPLANAR AndAlso _
                                    _eCoplanarGroundStripsOrWaveguide = MConstants.eCoplanarType.WAVEGUIDE OrElse _
                                        StructureGroup = MConstants.eStructureGroup.DIFFERENTIAL) _
                       ) Then

                ' Substrate Superstrate height parameter (Single and Differential Dual Coated Only)
                pstr_Parameter = "C3"
                CreateLabel_CoatingC3(pstr_Parameter, _substrate, pgrfGraphics)

                ' Substrate Superstrate Er parameter (Differential Dual Coated Only)
                pstr_Parameter = "CS3"
                CreateLabel_CoatingCS3(pstr_Parameter, _substrate, pgrfGraphics)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Builds the single trace as a trapezoid centred on the surface. The base (vertices 0 and 1)
    ''' lies on a substrate face, and the narrower top (vertices 2 and 3) sits sngTraceHeight away.
    ''' For example, a 400 px substrate width and centre 250 give a base from 220 to 280 and a top
    ''' from 235 to 265.
    ''' </summary>
    Private Sub CreateTrace_SingleEnded(ByVal psngSubstrateWidth As Single)
        ' ************************************************************
        ' DESCRIPTION:     Create single ended trace object
        '                  base on substrate width.
        ' CREATION DATE:   March 1, 2011
        ' *************************************************************

        Dim ptVertex(3) As PointF

        Dim sngTraceWidth As Single
        Dim sngTraceBaseWidth As Single
        Dim sngTraceHeight As Single

        ' Substrate benath the trace to determine start of the trace and direction
        Dim intTraceBelowSubstrateIndex As Integer
        Dim sngSubstrateBelowTraceTopY As Single

        Dim sngXCenter As Single
        sngXCenter = _szeDrawSurface.Width / 2

        ' TraceBaseWidth is a factor of SubstrateWidth
        sngTraceBaseWidth = psngSubstrateWidth * sngTRACEBASE_WIDTH_FACTOR

        ' Half trace width is used to determine second top vertex 
        sngTraceWidth = sngTraceBaseWidth * 0.5


        ' Get trace ground strip or waveguide height if it's either one
        sngTraceHeight = _
                (GetTrace_Ground_Strip_or_WaveGuide_Height())

        ' Setup the substrate properties that will contain the trace
        '  default is on top of the substrate buried below the offset
        If StructureIsInverted Then
            ' Structure is inverted, the topmost substrate is the last one above the trace
            If ((StructureType = MConstants.eStructureType.SURFACE) Or _
                    (StructureType = MConstants.eStructureType.COATED) Or _
                    (StructureType = MConstants.eStructureType.DUAL_COATED)) Then
                ' SubstratesBelow must be at least 1 here. TotalSubstrates - (TotalSubstrates -
                ' SubstratesBelow) reduces to SubstratesBelow, and one less gives the substrate
                ' whose bottom face carries the trace. For example, 2 below and 1 above give index
                ' 1, and the base sits at its TopLeft.Y + SubstrateHeight.
                intTraceBelowSubstrateIndex = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                intTraceBelowSubstrateIndex = intTraceBelowSubstrateIndex - 1
                sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y + _
                    _substrate(intTraceBelowSubstrateIndex).SubstrateHeight
            Else
                ' Structure is offset
                intTraceBelowSubstrateIndex = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                ' Inverted offset structures use the top face of the substrate at index
                ' SubstratesBelow instead.
                sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y
            End If

            ' Y grows downward on screen, so a negative height draws the trace upward from the
            ' face and a positive height draws it downward. In an inverted structure a normal
            ' trace hangs down and an inverted trace points up. The normal branch below does the
            ' reverse.
            If _blnTraceIsInverted Then
                ' Trace Direction (Across from the top substrate)
                sngTraceHeight = -sngTraceHeight
            Else
                ' Trace Direction (Across from the top substrate)
                sngTraceHeight = sngTraceHeight
            End If

        Else

            ' Structure is normal, the topmost substrate is the substrate directly below the trace
            intTraceBelowSubstrateIndex = TotalSubstrates - SubstratesBelow
            ' TotalSubstrates - SubstratesBelow equals SubstratesAbove. With 1 substrate above and
            ' 2 below, the base rests on the top face of substrate 1.
            sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y
            If _blnTraceIsInverted Then
                ' Trace Direction (Across from the top substrate)
                sngTraceHeight = sngTraceHeight
            Else
                ' Trace Direction (Across from the top substrate)
                sngTraceHeight = -sngTraceHeight

            End If

        End If


        ' Set the total number of traces
        TotalTraces = 1

        ' Setup vertices
        ' Center X, Y (Top Left Pt)
        ptVertex(0).X = sngXCenter - (sngTraceBaseWidth / 2)
        ' Vertices 0 and 1 share the face Y, while 2 and 3 are offset by the signed height. CTrace
        ' receives that signed value.
        ptVertex(0).Y = sngSubstrateBelowTraceTopY

        ' Top Right Pt
        ptVertex(1).X = sngXCenter + (sngTraceBaseWidth / 2)
        ptVertex(1).Y = sngSubstrateBelowTraceTopY

        ' Bottom Right Pt
        ptVertex(2).X = sngXCenter + (sngTraceWidth / 2)
        ptVertex(2).Y = sngSubstrateBelowTraceTopY + sngTraceHeight

        ' Bottom Left Pt
        ptVertex(3).X = sngXCenter - (sngTraceWidth / 2)
        ptVertex(3).Y = sngSubstrateBelowTraceTopY + sngTraceHeight

        ' Create Trace
        _trace(UBound(_trace, 1)) = _
               New CTrace(1, _
                         ptVertex, _
                         sngTraceHeight, _
                         sngTraceBaseWidth, _
                         sngTraceWidth, _
                         WireFrame)
    End Sub


    ''' <summary>
    ''' Builds two equal trapezoids mirrored about the surface centre, with a gap at the base equal
    ''' to one base width. For example, base 60 and centre 250 give trace 1 a base of 160 to 220 and
    ''' a top of 175 to 205. Trace 2 gets a base of 280 to 340 and a top of 295 to 325, so each top
    ''' is centred over its base.
    ''' </summary>
    Private Sub CreateTraces_Differential(ByVal psngSubstrateWidth As Single)
        ' ************************************************************
        ' DESCRIPTION:     Create two traces 
        '                  base on substrate width.
        ' CREATION DATE:   March 1, 2011
        ' *************************************************************

        Dim ptVertex(0 To 3) As PointF
        Dim ptVertex2(0 To 3) As PointF

        Dim sngTrace1Width As Single
        Dim sngTrace1BaseWidth As Single
        Dim sngTrace1Height As Single


        ' Substrate benath the trace to determine start of the trace and direction
        Dim intTraceBelowSubstrateIndex As Integer
        Dim sngSubstrateBelowTraceTopY As Single


        Dim sngXCenter As Single
        sngXCenter = _szeDrawSurface.Width / 2

        ' TraceBaseWidth is a factor of SubstrateWidth
        sngTrace1BaseWidth = psngSubstrateWidth * sngTRACEBASE_WIDTH_FACTOR

        ' Half trace width is used to determine second top vertex 
        sngTrace1Width = sngTrace1BaseWidth * 0.5


        ' Set height of trace 1 (Same as tarce 2)
        sngTrace1Height = _
             (GetTrace_Ground_Strip_or_WaveGuide_Height())


        ' Setup the substrate properties that will contain the trace
        '  default is on top of the substrate buried below the offset
        If StructureIsInverted Then
            ' Structure is inverted, the topmost substrate is the last one above the trace
            If ((StructureType = MConstants.eStructureType.SURFACE) Or _
                    (StructureType = MConstants.eStructureType.COATED) Or _
                    (StructureType = MConstants.eStructureType.DUAL_COATED)) Then
                ' Uses the same substrate choice and sign rules as CreateTrace_SingleEnded. Both
                ' traces share the face and the signed height.
                intTraceBelowSubstrateIndex = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                intTraceBelowSubstrateIndex = intTraceBelowSubstrateIndex - 1
                sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y + _
                    _substrate(intTraceBelowSubstrateIndex).SubstrateHeight
            Else
                ' Structure is offset
                intTraceBelowSubstrateIndex = TotalSubstrates - (TotalSubstrates - SubstratesBelow)
                sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y
            End If

            If _blnTraceIsInverted Then
                ' Trace Direction (Across from the top substrate)
                sngTrace1Height = -sngTrace1Height
            Else
                ' Trace Direction (Across from the top substrate)
                sngTrace1Height = sngTrace1Height
            End If

        Else

            ' Structure is normal, the topmost substrate is the substrate directly below the trace
            intTraceBelowSubstrateIndex = TotalSubstrates - SubstratesBelow
            sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y

            If _blnTraceIsInverted Then
                ' Trace Direction (Across from the top substrate)
                sngTrace1Height = sngTrace1Height
            Else
                ' Trace Direction (Across from the top substrate)
                sngTrace1Height = -sngTrace1Height
            End If

        End If

        ' Set the sine bewteen the traces
        Dim sngSpaceBetweenTraces
        ' Every X below is measured from sngXCenter plus or minus half this gap, so changing the
        ' factor moves both traces symmetrically.
        sngSpaceBetweenTraces = sngTrace1BaseWidth * 1

        TotalTraces = 2

        ' Setup vertices for FIRST Trace
        ' Center X, Y (Top Left Pt)
        ptVertex(0).X = (sngXCenter - (sngSpaceBetweenTraces / 2)) - sngTrace1BaseWidth

        ptVertex(0).Y = sngSubstrateBelowTraceTopY

        ' Top Right Pt
        ptVertex(1).X = sngXCenter - (sngSpaceBetweenTraces / 2)
        ptVertex(1).Y = sngSubstrateBelowTraceTopY

        ' Bottom Right Pt
        ptVertex(2).X = (sngXCenter - (sngSpaceBetweenTraces / 2)) - (sngTrace1Width / 2)
        ptVertex(2).Y = sngSubstrateBelowTraceTopY + sngTrace1Height

        ' Bottom Left Pt
        ptVertex(3).X = ((sngXCenter - (sngSpaceBetweenTraces / 2)) - (sngTrace1Width / 2)) - sngTrace1Width
        ptVertex(3).Y = sngSubstrateBelowTraceTopY + sngTrace1Height


        ' Create Trace
        _trace(UBound(_trace, 1)) = _
            New CTrace(1, ptVertex, sngTrace1Height, sngTrace1BaseWidth, sngTrace1Width, WireFrame)

        ' Grows _trace from one slot to two and keeps trace 1, so trace 2 goes into the new last
        ' slot. This relies on the array holding a single slot on entry, as each constructor
        ' leaves it.
        ReDim Preserve _trace(UBound(_trace, 1) + 1)

        ' Setup vertices for SECOND Trace
        ' Center X, Y (Top Left Pt)
        ptVertex2(0).X = sngXCenter + (sngSpaceBetweenTraces / 2)
        ptVertex2(0).Y = sngSubstrateBelowTraceTopY

        ' Center Top Right Pt
        ptVertex2(1).X = sngXCenter + (sngSpaceBetweenTraces / 2) + sngTrace1BaseWidth

        ptVertex2(1).Y = sngSubstrateBelowTraceTopY

        ' Bottom Right Pt
        ptVertex2(2).X = (sngXCenter + (sngSpaceBetweenTraces / 2) + sngTrace1BaseWidth) - (sngTrace1Width / 2)
        ptVertex2(2).Y = sngSubstrateBelowTraceTopY + sngTrace1Height

        ' Bottom Left Pt
        ptVertex2(3).X = (sngXCenter + (sngSpaceBetweenTraces / 2)) + (sngTrace1Width / 2)
        ptVertex2(3).Y = sngSubstrateBelowTraceTopY + sngTrace1Height

        ' Create Trace
        _trace(UBound(_trace, 1)) = _
            New CTrace(2, ptVertex2, sngTrace1Height, sngTrace1BaseWidth, sngTrace1Width, WireFrame)


    End Sub

    ''' <summary>
    ''' Builds two trapezoids on opposite faces of one substrate. Trace 1 stands upward on the top
    ''' face and trace 2 hangs from the bottom face. The inversion flags are not consulted here, and
    ''' CTrace receives the unsigned height for both traces.
    ''' </summary>
    Private Sub CreateTraces_Broadside(ByVal psngIndividualSubstrateWidth As Single)
        ' ************************************************************
        ' DESCRIPTION:     Create trace objects
        '                  base on substrate width.
        ' CREATION DATE:   March 1, 2011
        ' *************************************************************

        Dim ptVertex(3) As PointF
        Dim ptVertex2(3) As PointF

        Dim sngXCenter As Single
        sngXCenter = _szeDrawSurface.Width / 2

        Dim sngTraceBaseWidth As Single
        Dim sngTraceWidth As Single
        Dim sngTraceHeight As Single

        ' Substrate benath the trace to determine start of the trace and direction
        Dim intTraceBelowSubstrateIndex As Integer
        Dim sngSubstrateBelowTraceTopY As Single


        ' Substrate above the trace to determine where the overlapping traces fall
        Dim sngSubstrateAboveTraceTopY As Single


        ' TraceBaseWidth is a factor of SubstrateWidth
        sngTraceBaseWidth = psngIndividualSubstrateWidth * sngTRACEBASE_WIDTH_FACTOR

        ' Half trace width is used to determine second top vertex 
        sngTraceWidth = sngTraceBaseWidth * 0.5


        ' Set TraceHeight
        ' Set height of trace 1 (Same as tarce 2)
        sngTraceHeight = _
                (GetTrace_Ground_Strip_or_WaveGuide_Height())


        ' TotalSubstrates is 2n - 1 for n broadside substrates, so this index is n - 1. For
        ' example, 2 broadside substrates give index 1 of 0..2, the middle one.
        intTraceBelowSubstrateIndex = TotalSubstrates - BroadsideSubstrates
        ' sngSubstrateAboveTraceTopY, set next, is this substrate's bottom face (its top Y plus
        ' its height), and trace 2 starts there.
        sngSubstrateBelowTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y

        ' Substrate above the trace to determine where the overlapping traces fall
        sngSubstrateAboveTraceTopY = _substrate(intTraceBelowSubstrateIndex).TopLeft.Y + _
                _substrate(intTraceBelowSubstrateIndex).SubstrateHeight


        ' Set the total number of traces
        TotalTraces = 2

        Dim sngPosAdjust As Single
        ' This is a fixed 5 px shift that does not scale with the surface. Trace 1 moves right and
        ' trace 2 moves left, so their bases overlap by 10 px. For example, a base of 60 at centre
        ' 250 gives 195 to 255 for trace 1 and 245 to 305 for trace 2.
        sngPosAdjust = 5

        ' Setup vertices for FIRST Trace
        ' Center X, Y (Top Left Pt)
        ptVertex(0).X = sngXCenter - sngTraceBaseWidth + sngPosAdjust
        ptVertex(0).Y = sngSubstrateBelowTraceTopY

        ' Top Right Pt
        ptVertex(1).X = sngXCenter + sngPosAdjust
        ptVertex(1).Y = sngSubstrateBelowTraceTopY

        ' Bottom Right Pt
        ptVertex(2).X = (sngXCenter - (sngTraceBaseWidth / 4)) + sngPosAdjust
        ' Trace 1 is drawn upward (Y minus height), while trace 2 further down is drawn downward
        ' (Y plus height).
        ptVertex(2).Y = sngSubstrateBelowTraceTopY - sngTraceHeight

        ' Bottom Left Pt
        ptVertex(3).X = (sngXCenter - (sngTraceBaseWidth / 4)) - sngTraceWidth + sngPosAdjust
        ptVertex(3).Y = sngSubstrateBelowTraceTopY - sngTraceHeight

        ' Create Trace
        _trace(UBound(_trace, 1)) = _
            New CTrace(1, ptVertex, sngTraceHeight, sngTraceBaseWidth, sngTraceWidth, WireFrame)

        ' Uses the same two-slot growth as the differential builder. Trace 2 lands in _trace(1),
        ' which CreateParameters treats as the last trace.
        ReDim Preserve _trace(UBound(_trace, 1) + 1)

        ' Setup vertices for SECOND Trace
        ' Center X, Y (Top Left Pt)
        ptVertex2(0).X = sngXCenter - sngPosAdjust
        ptVertex2(0).Y = sngSubstrateAboveTraceTopY


        ' Top Right Pt - Added sngPosAdjust for better offset from tarce bigibtn point
        ptVertex2(1).X = sngXCenter + sngTraceBaseWidth - sngPosAdjust
        ptVertex2(1).Y = sngSubstrateAboveTraceTopY

        ' Bottom Right Pt
        ptVertex2(2).X = (sngXCenter + (sngTraceBaseWidth / 4)) + sngTraceWidth - sngPosAdjust
        ptVertex2(2).Y = sngSubstrateAboveTraceTopY + sngTraceHeight

        ' Bottom Left Pt
        ptVertex2(3).X = (sngXCenter + (sngTraceBaseWidth / 4)) - sngPosAdjust
        ptVertex2(3).Y = sngSubstrateAboveTraceTopY + sngTraceHeight

        ' Create Trace
        _trace(UBound(_trace, 1)) = _
            New CTrace(2, ptVertex2, sngTraceHeight, sngTraceBaseWidth, sngTraceWidth, WireFrame)


    End Sub



End Class
