' Computes where coating-parameter labels and their leader lines go, finds labels and substrates
' by name or by point, exposes the structure's settings as properties, and paints the whole
' structure onto a Graphics. Each label builder works out a label position and a set of dashed and
' arrowed lines from substrate, coating and trace vertices. It then stores a new CParamLabel in
' the slot at UBound(_parameter) and grows the array by one, so the last slot is always left
' empty. For that reason the loops over Parameters and _substrate stop at UBound - 1. Draw paints
' the background, title band, substrates, coatings, resin, traces, ground planes, labels, ground
' strips and URL text in that order, so later items cover earlier ones. The label builders and
' Draw read the fonts, line width and arrow width that ScaleParameterFontLineSize sets from the
' drawing surface's area.
Option Explicit On 
Option Infer Off

Imports SI_ImageControl_DLL.MConstants

Partial Public Class CStructure
    ''' <summary>
    ''' Integer codes written into _intLineStyle of each leader line; the two label builders here
    ''' use only DASHLINE and SOLID_SINGLEARROWCAP.
    ''' </summary>
    Private Enum eLineStyles As Integer
        SOLIDLINE = 0
        DASHLINE = 1
        SOLID_SINGLEARROWCAP = 2
        SOLID_DOUBLEARROWCAP = 3
        SOLID_SINGLEBALLCAP = 4
    End Enum

    ''' <summary>
    ''' Builds a label with two dashed horizontal lines and two arrowed vertical lines. The label's
    ''' X follows a coating vertex chosen by structure group and coplanar type, and its Y is offset
    ''' from an edge of the substrate stack; the result is appended to _parameter.
    ''' </summary>
    Private Sub CreateLabel_CoatingCS2(ByVal pstrLabel As String, ByVal pFirstTrace As CTrace, _
                                           ByVal pCoating As CCoating, ByVal pSubstrateArray() As CSubstrate, _
                                           ByRef pgrfGraphics As Graphics)
        Dim FirstLineCoord, BorderCoord As udtLineCoordinateType
        Dim LineCoord() As udtLineCoordinateType
        Dim pntLabelPosition As PointF = Nothing
        Dim ParamLabelSize As SizeF = Nothing
        ' The spacer is 80% of the first trace's absolute height, e.g. a trace height of 10 gives
        ' 8; it sets the gap between the two dashed lines and the arrow offsets.
        Dim sngYSpacer As Single = Math.Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F
        Dim IntStartPt As Integer = 0
        Dim sngReferenceLineDistance As Single
        Dim intReferenceYTopCoord As Single

        ReDim LineCoord(0)

        ' Inverted: the reference is the bottom edge of the substrate at UBound - 1 and the offset
        ' is positive, e.g. 3 substrates of height 40 give 3 * 40 * 0.3 = 36 below that edge.
        ' Otherwise the reference is the first substrate's top and the offset is -(3 * 40 * 0.38)
        ' = -45.6, still sized by the substrate at UBound - 1.
        If StructureIsInverted = True Then
            intReferenceYTopCoord = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + _
                                        pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            sngReferenceLineDistance = CSng((TotalSubstrates) * (pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight) * 0.3)
        Else
            intReferenceYTopCoord = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngReferenceLineDistance = CSng(-((TotalSubstrates) * (pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight) * (0.38)))
            ' Flipping the sign makes every "- sngYSpacer" below move the other way when not
            ' inverted, so the border line sits on the opposite side of the first dashed line.
            sngYSpacer = -sngYSpacer
        End If

        ' The leader lines all sit at label X minus half this width.
        ParamLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)

        'Default label position
        pntLabelPosition.X = pCoating.Vertices(4).X + Math.Abs(sngYSpacer * 5)
        ' Default used when no group branch below matches. It also stays in force for a coplanar
        ' group whose coplanar type is neither GROUNDSTRIPS nor WAVEGUIDE: X = vertex 4 plus five
        ' spacers and start vertex 4.
        pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
        IntStartPt = 4

        ' The coating vertex that anchors the label is 4 for plain groups, 8 for ground strips and
        ' 6 for waveguide; the label X is four spacers to the right of it.
        If StructureGroup = eStructureGroup.SINGLE_ENDED Or StructureGroup = eStructureGroup.DIFFERENTIAL Then
            pntLabelPosition.X = pCoating.Vertices(4).X + Math.Abs(sngYSpacer * 4)
            pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance

            IntStartPt = 4
        ElseIf StructureGroup = eStructureGroup.SINGLE_ENDED_COPLANAR Then
            If CoplanarGroundStripsOrWaveguide = eCoplanarType.GROUNDSTRIPS Then
                pntLabelPosition.X = pCoating.Vertices(8).X + Math.Abs(sngYSpacer * 4)
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
                IntStartPt = 8
            ElseIf CoplanarGroundStripsOrWaveguide = eCoplanarType.WAVEGUIDE Then
                pntLabelPosition.X = pCoating.Vertices(6).X + Math.Abs(sngYSpacer * 4)
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance

                IntStartPt = 6
            End If
        ElseIf StructureGroup = eStructureGroup.DIFFERENTIAL_COPLANAR Then
            If CoplanarGroundStripsOrWaveguide = eCoplanarType.GROUNDSTRIPS Then
                pntLabelPosition.X = pCoating.Vertices(8).X + Math.Abs(sngYSpacer * 4)
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
                IntStartPt = 8
            ElseIf CoplanarGroundStripsOrWaveguide = eCoplanarType.WAVEGUIDE Then
                pntLabelPosition.X = pCoating.Vertices(6).X + Math.Abs(sngYSpacer * 4)
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance

                IntStartPt = 6
            End If
        End If

        'Draw first LINE  : Set start coordinate of pole of attachement line to trace
        FirstLineCoord._pntStart.X = pFirstTrace.Vertices(2).X
        ' The first dashed line runs horizontally at the anchor vertex's Y, from the X of trace
        ' vertex 2 to the label line's X.
        FirstLineCoord._pntStart.Y = pCoating.Vertices(IntStartPt).Y
        'Draw first LINE  : Set End coordinate of pole of attachement line to trace
        FirstLineCoord._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        FirstLineCoord._pntEnd.Y = pCoating.Vertices(IntStartPt).Y
        FirstLineCoord._intLineStyle = eLineStyles.DASHLINE

        'Draw BORDER LINE 
        'Set LabelBoundary Start Point (Top-LEFT)
        BorderCoord._pntStart.X = pFirstTrace.Vertices(2).X
        ' The border line is parallel to the first, shifted by the signed spacer.
        BorderCoord._pntStart.Y = pCoating.Vertices(IntStartPt).Y - sngYSpacer
        'Draw LINE from LabelBoundary Start Point to Label Position
        'Set LabelBoundary ENd Point(Top-Right)
        BorderCoord._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        BorderCoord._pntEnd.Y = pCoating.Vertices(IntStartPt).Y - sngYSpacer
        BorderCoord._intLineStyle = eLineStyles.DASHLINE

        'Draw 2 LINES: from Label position to Attachment lines
        ' DRAW THE 2nd LINE
        'SET START COORDINATE OF POLE OF ATTACHEMENT LINE TO TRACE
        LineCoord(UBound(LineCoord))._pntStart.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        ' The first arrow is vertical at the label line's X. It starts 1.2 label heights below the
        ' label Y and stops one unit short of the first dashed line.
        LineCoord(UBound(LineCoord))._pntStart.Y = pntLabelPosition.Y + (ParamLabelSize.Height * 1.2)
        'SET END COORDINATE OF POLE OF ATTACHEMENT LINE TO TRACE
        LineCoord(UBound(LineCoord))._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        LineCoord(UBound(LineCoord))._pntEnd.Y = pCoating.Vertices(IntStartPt).Y - 1
        LineCoord(UBound(LineCoord))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        ' Inverted: the arrow starts at the label Y itself and stops one unit past the first
        ' dashed line's Y.
        If StructureIsInverted = True Then
            LineCoord(UBound(LineCoord))._pntStart.Y = pntLabelPosition.Y
            LineCoord(UBound(LineCoord))._pntEnd.Y = FirstLineCoord._pntEnd.Y + 1
        End If

        ' Preserve keeps the first arrow while adding a slot for the second.
        ReDim Preserve LineCoord(UBound(LineCoord) + 1)
        LineCoord(UBound(LineCoord))._pntStart.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        ' The second arrow runs from one spacer past the reference edge to one unit beyond the
        ' border line.
        LineCoord(UBound(LineCoord))._pntStart.Y = (intReferenceYTopCoord + (Math.Abs(sngYSpacer) * 1))
        LineCoord(UBound(LineCoord))._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        LineCoord(UBound(LineCoord))._pntEnd.Y = (pCoating.Vertices(IntStartPt).Y - sngYSpacer) + 1
        LineCoord(UBound(LineCoord))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP

        ' Inverted: it starts two spacers before the reference edge and stops one unit short of
        ' the border line's Y.
        If StructureIsInverted = True Then
            LineCoord(UBound(LineCoord))._pntStart.Y = intReferenceYTopCoord - (sngYSpacer * 2)
            LineCoord(UBound(LineCoord))._pntEnd.Y = BorderCoord._pntEnd.Y - 1
        End If

        ' Overwrites the empty slot at UBound(_parameter), so _parameter must already be
        ' allocated; the grow that follows restores the empty trailing slot.
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, _
                                                    intParameter_LineWidth, pntLabelPosition, _
                                                    FirstLineCoord, BorderCoord, LineCoord, _
                                                    _sngArrowHeadWidth, _sngArrowHeadHeight, _
                                                    pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub

    ''' <summary>
    ''' Builds a label with two vertical arrows and no dashed lines. Its X is measured from the
    ''' first substrate's left edge and its Y from an edge of the substrate stack.
    ''' </summary>
    Private Sub CreateLabel_CoatingCS3(ByVal pstrLabel As String, ByVal pSubstrateArray() As CSubstrate, _
                                            ByRef pgrfGraphics As Graphics)
        Dim LineCoord() As udtLineCoordinateType
        Dim pntLabelPosition As PointF = Nothing
        Dim ParamLabelSize As SizeF = Nothing
        Dim sngYSpacer As Single = Math.Abs(_trace(LBound(_trace)).TraceHeight) * 0.8F
        Dim sngReferenceLineDistance As Single
        Dim intReferenceYTopCoord As Single

        ReDim LineCoord(0)

        ' Same reference edges as the builder above, with smaller factors: 0.22 when inverted and
        ' -0.27 otherwise. The spacer keeps its positive sign in both cases.
        If StructureIsInverted = True Then
            intReferenceYTopCoord = pSubstrateArray(UBound(pSubstrateArray) - 1).TopLeft.Y + _
                                        pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight
            sngReferenceLineDistance = CSng((TotalSubstrates) * (pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight) * 0.22)
        Else
            intReferenceYTopCoord = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.Y
            sngReferenceLineDistance = CSng(-((TotalSubstrates) * (pSubstrateArray(UBound(pSubstrateArray) - 1).SubstrateHeight) * (0.27)))
        End If

        ParamLabelSize = pgrfGraphics.MeasureString(pstrLabel, _fntLabelFont)

        ' Only DIFFERENTIAL, DIFFERENTIAL_COPLANAR (either type) and SINGLE_ENDED_COPLANAR with
        ' GROUNDSTRIPS set a position. Any other combination leaves the label at its default of
        ' (0, 0).
        If _eStructureGroup = eStructureGroup.DIFFERENTIAL Then
            ' Example: left 100, width 200, label width 50 gives X = 100 + 100 + 50 = 250, so the
            ' arrows sit at 225, right of the substrate's centre.
            pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + _
                                 (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2) + _
                                 ParamLabelSize.Width
            pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
        End If

        If _eStructureGroup = eStructureGroup.DIFFERENTIAL_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = eCoplanarType.WAVEGUIDE Then
                pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + _
                                     (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2) + _
                                     ParamLabelSize.Width
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
            ElseIf _eCoplanarGroundStripsOrWaveguide = eCoplanarType.GROUNDSTRIPS Then
                pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + _
                                     (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 2) + _
                                     ParamLabelSize.Width
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
            End If
        End If
        If _eStructureGroup = eStructureGroup.SINGLE_ENDED_COPLANAR Then
            If _eCoplanarGroundStripsOrWaveguide = eCoplanarType.GROUNDSTRIPS Then
                ' A third of the width plus half the label width puts the arrows exactly one third
                ' across. Example: left 100, width 200, label width 50 gives X of about 191.7 and
                ' arrows at about 166.7.
                pntLabelPosition.X = pSubstrateArray(LBound(pSubstrateArray)).TopLeft.X + _
                                     (pSubstrateArray(LBound(pSubstrateArray)).SubstrateWidth / 3) + _
                                     (ParamLabelSize.Width / 2)
                pntLabelPosition.Y = intReferenceYTopCoord + sngReferenceLineDistance
            End If
        End If

        ' The first arrow starts at the label's bottom (Y + height) and stops one unit short of
        ' two spacers before the reference edge.
        LineCoord(UBound(LineCoord))._pntStart.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        LineCoord(UBound(LineCoord))._pntStart.Y = (pntLabelPosition.Y + ParamLabelSize.Height)
        LineCoord(UBound(LineCoord))._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        LineCoord(UBound(LineCoord))._pntEnd.Y = (intReferenceYTopCoord - (sngYSpacer * 2)) - 1
        LineCoord(UBound(LineCoord))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP
        ' Inverted: it starts at the label Y and stops one unit beyond one spacer past the
        ' reference edge.
        If StructureIsInverted = True Then
            LineCoord(UBound(LineCoord))._pntStart.Y = pntLabelPosition.Y
            LineCoord(UBound(LineCoord))._pntEnd.Y = (intReferenceYTopCoord + sngYSpacer) + 1
        End If

        ReDim Preserve LineCoord(UBound(LineCoord) + 1)
        LineCoord(UBound(LineCoord))._pntStart.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        ' The second arrow runs from three spacers past the reference edge to one unit inside one
        ' spacer before it.
        LineCoord(UBound(LineCoord))._pntStart.Y = (intReferenceYTopCoord + (sngYSpacer * 3))
        LineCoord(UBound(LineCoord))._pntEnd.X = pntLabelPosition.X - (ParamLabelSize.Width / 2)
        LineCoord(UBound(LineCoord))._pntEnd.Y = (intReferenceYTopCoord - (sngYSpacer * 1)) + 1
        LineCoord(UBound(LineCoord))._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP
        ' Inverted: it starts two spacers before the reference edge and stops one unit short of
        ' it.
        If StructureIsInverted = True Then
            LineCoord(UBound(LineCoord))._pntStart.Y = intReferenceYTopCoord - (sngYSpacer * 2)
            LineCoord(UBound(LineCoord))._pntEnd.Y = intReferenceYTopCoord - 1
        End If
        ' Uses the CParamLabel overload that takes no dashed lines, then grows _parameter to keep
        ' the trailing empty slot.
        _parameter(UBound(_parameter)) = New CParamLabel(pstrLabel, _fntLabelFont, _
                                                        intParameter_LineWidth, pntLabelPosition, _
                                                        LineCoord, _sngArrowHeadWidth, _sngArrowHeadHeight, _
                                                        pgrfGraphics)
        ReDim Preserve _parameter(UBound(_parameter) + 1)
    End Sub
    Public Function GetParameterByName(ByVal strParameterName As String) As CParamLabel
        Dim intLoop As Integer
        '------------------------------------------------------------------
        'PURPOSE:       Find the parameter with the given name (case-insensitive)
        'PARAMETERS:    Name of parameter to find
        'RETURNS:       Parameter with that name, if found
        'EXCEPTIONS:    none
        '------------------------------------------------------------------
        For intLoop = 0 To UBound(Parameters) - 1
            ' String.Compare with ignoreCase True makes the match case-insensitive. The first
            ' match in array order wins, and Nothing comes back when none matches or only the
            ' empty slot exists.
            If String.Compare(Parameters(intLoop).Name, strParameterName, True) = 0 Then
                Return Parameters(intLoop)
            End If
        Next
    End Function
    Public Function GetParameterInRegion(ByVal pntCoordinate As Point) As CParamLabel
        Dim intLoop As Integer
        '------------------------------------------------------------------
        'PURPOSE:       Determine which parameter region point intersects
        'PARAMETERS:    X,Y coordinate of point to test
        'RETURNS:       Parameter under test, if found
        'EXCEPTIONS:    none
        '------------------------------------------------------------------
        For intLoop = 0 To UBound(Parameters) - 1
            ' Returns the first label in array order whose region holds the point, or Nothing.
            ' Draw paints labels in the same order, so where labels overlap this returns the one
            ' underneath.
            If Parameters(intLoop).IsPointInParameterRegion(New Point(pntCoordinate.X, pntCoordinate.Y)) Then
                Return Parameters(intLoop)
            End If
        Next
    End Function
    Public Function GetSubstrateInRegion(ByVal pntCoordinate As Point) As CSubstrate
        Dim intLoop As Integer
        '------------------------------------------------------------------
        'PURPOSE:       Determine which substrate region point intersects
        'PARAMETERS:    X,Y coordinate of point to test
        'RETURNS:       substrate object to which point belongs
        'EXCEPTIONS:    none
        '------------------------------------------------------------------
        For intLoop = 0 To UBound(_substrate) - 1
            ' First substrate in array order containing the point, or Nothing; the element at
            ' UBound is never tested.
            If (_substrate(intLoop).IsPointInRegion(New Point(pntCoordinate.X, pntCoordinate.Y))) Then
                Return _substrate(intLoop)
            End If
        Next
    End Function
    Public Sub UnHighlightAllParameters()
        Dim intLoop As Integer
        '------------------------------------------------------------------
        'PURPOSE:       Un-Highlights all parameters
        'PARAMETERS:    none
        'RETURNS:       none
        'EXCEPTIONS:    none
        '------------------------------------------------------------------
        For intLoop = 0 To UBound(Parameters) - 1
            ' Only the flag is cleared; nothing here repaints.
            Parameters(intLoop).ParameterIsHighlighted = False
        Next
    End Sub

    Public Property StructureName() As String
        Get
            Return _strStructureName
        End Get
        Set(ByVal value As String)
            _strStructureName = value
        End Set
    End Property

    Public Property StructureGroup() As eStructureGroup
        Get
            Return _eStructureGroup
        End Get
        Set(ByVal value As eStructureGroup)
            _eStructureGroup = value
        End Set
    End Property

    Public Property CoplanarGroundStripsOrWaveguide() As eCoplanarType
        Get
            Return _eCoplanarGroundStripsOrWaveguide
        End Get
        Set(ByVal value As eCoplanarType)
            _eCoplanarGroundStripsOrWaveguide = value
        End Set
    End Property

    Public Property StructureType() As eStructureType
        Get
            Return _eStructureType
        End Get
        Set(ByVal value As eStructureType)
            _eStructureType = value
        End Set
    End Property

    Public Property BroadsideSubstrates() As Integer
        Get
            Return _intBroadsideSubstrates
        End Get
        Set(ByVal value As Integer)
            _intBroadsideSubstrates = value
        End Set
    End Property

    ''' <summary>
    ''' Also multiplies the label distance in both label builders, so more substrates push labels
    ''' further from the stack.
    ''' </summary>
    Public Property TotalSubstrates() As Integer
        Get
            Return _intTotalSubstrates
        End Get
        Set(ByVal value As Integer)
            _intTotalSubstrates = value
        End Set
    End Property

    Public Property SubstratesAbove() As Integer
        Get
            Return _intSubstratesAbove
        End Get
        Set(ByVal value As Integer)
            _intSubstratesAbove = value
        End Set
    End Property

    Public Property SubstratesBelow() As Integer
        Get
            Return _intSubstratesBelow
        End Get
        Set(ByVal value As Integer)
            _intSubstratesBelow = value
        End Set
    End Property

    Public Property TotalTraces() As Integer
        Get
            Return _intTotalTraces
        End Get
        Set(ByVal value As Integer)
            _intTotalTraces = value
        End Set
    End Property

    Public Property Coating() As CCoating
        Get
            Return _coating1
        End Get
        Set(ByVal value As CCoating)
            _coating1 = value
        End Set
    End Property

    Public Property ResinPuddling() As CResinPuddling
        Get
            Return _resinPuddling
        End Get
        Set(ByVal value As CResinPuddling)
            _resinPuddling = value
        End Set
    End Property

    Public Property LowerGround() As CGroundPlane
        Get
            Return _lowerGroundPlane
        End Get
        Set(ByVal value As CGroundPlane)
            _lowerGroundPlane = value
        End Set
    End Property

    Public Property UpperGround() As CGroundPlane
        Get
            Return _upperGroundPlane
        End Get
        Set(ByVal value As CGroundPlane)
            _upperGroundPlane = value
        End Set
    End Property

    Public ReadOnly Property Parameters() As CParamLabel()
        Get
            ' Returns the backing array itself, including the empty trailing slot; callers should
            ' stop at UBound - 1 as the loops here do.
            Return _parameter
        End Get
    End Property

    'Default property to get substrate information by index
    Default Public ReadOnly Property GetSubstrate(ByVal Index As Integer) As CSubstrate
        Get
            ' The index is passed straight to the array; the element at UBound lies outside the
            ' range this class's loops treat as substrates.
            Return _substrate(Index)
        End Get
    End Property

    Public ReadOnly Property GetTrace(ByVal Index As Integer) As CTrace
        Get
            Return _trace(Index)
        End Get
    End Property

    Public ReadOnly Property GetGroundStrip(ByVal Index As Integer) As CGroundStripWaveguide
        Get
            Return _groundStripWaveguide(Index)
        End Get
    End Property

    ''' <summary>
    ''' Chooses the reference edge, offset sign and arrow directions in both label builders.
    ''' </summary>
    Private Property StructureIsInverted() As Boolean
        Get
            Return _blnStructureIsInverted
        End Get
        Set(ByVal value As Boolean)
            _blnStructureIsInverted = value
        End Set
    End Property

    Private ReadOnly Property TraceIsInverted() As Boolean
        Get
            Return _blnTraceIsInverted
        End Get
    End Property

    Private Property WireFrame() As Boolean
        Get
            Return _blnWireFrame
        End Get
        Set(ByVal value As Boolean)
            _blnWireFrame = value
        End Set
    End Property

    Private Property ShowParameters() As Boolean
        Get
            Return _blnShowParameters
        End Get
        Set(ByVal value As Boolean)
            _blnShowParameters = value
        End Set
    End Property

    ''' <summary>
    ''' Paints back to front, so each later step covers the earlier ones, and finishes with labels,
    ''' ground strips and URL text on top.
    ''' </summary>
    Public Overloads Sub Draw(ByRef grfGraphics As Graphics)
        Dim intLoop, k, intParamLoop, m As Integer

        'Set the background  dimension of structure
        Dim rectFill As New Rectangle(0, 0, _szeDrawSurface.Width, _szeDrawSurface.Height)
        ' Fills the whole surface with the background colour first.
        Using brsFill As New SolidBrush(Color.DarkSlateGray)
            grfGraphics.FillRectangle(brsFill, rectFill)
        End Using

        'Build background rectangle for logo
        Dim rectLogo As New Rectangle(0, 0, _szeDrawSurface.Width, _
                                      CInt(_szeDrawSurface.Height * 0.06))
        'Set shades for logo dimension
        Dim firstColor As Color = Color.DarkBlue
        ' The gradient runs vertically from dark blue at Y = 0 to black at the bottom of the title
        ' band, which is 6% of the surface height (e.g. 30 for a height of 500).
        Dim secondColor As Color = Color.Black
        'Define background brush
        Dim lgrBackgroundFill = New System.Drawing.Drawing2D.LinearGradientBrush( _
                                    New PointF(0.0F, 0.0F), _
                                    New PointF(0.0F, rectLogo.Height), _
                                    firstColor, secondColor)

        'Fill the background of logo rectangle
        grfGraphics.FillRectangle(lgrBackgroundFill, rectLogo)
        lgrBackgroundFill.Dispose()

        'Draw rectangle around logo
        Using penLogo As New Pen(Color.Black)
            grfGraphics.DrawRectangle(penLogo, rectLogo)
        End Using

        'place text of structure name in body of logo
        '------------------------------------------------------------------
        Dim strslf As New StringFormat
        Dim pntText As Point = Nothing
        Dim logoBrush As New SolidBrush(Color.Gold)
        Dim fontHeight As Single = _fntLabelFont.GetHeight()
        ' The title font is 90% of the label font's pixel height, so it scales with the sizes
        ' chosen by ScaleParameterFontLineSize.
        Dim logoFont As New Font("Arial", CSng(fontHeight * 0.9), FontStyle.Bold, GraphicsUnit.Pixel)
        Dim szParameterName As SizeF = grfGraphics.MeasureString(StructureName, logoFont)
        strslf.FormatFlags = StringFormatFlags.DirectionRightToLeft
        ' With right-to-left direction the X given to DrawString is the text's right end, so
        ' centre plus half the width centres it. Example: surface width 800 and text width 120
        ' give X = 460, with the text spanning 340 to 460.
        pntText.X = CInt(_szeDrawSurface.Width / 2 + szParameterName.Width / 2)
        ' Puts the text's bottom on the title band's bottom edge.
        pntText.Y = CInt(rectLogo.Height - szParameterName.Height)
        ' Antialiasing is left switched on for the caller's Graphics and for everything drawn
        ' after this.
        grfGraphics.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias
        grfGraphics.DrawString(StructureName, logoFont, logoBrush, pntText.X, pntText.Y, strslf)
        strslf.Dispose()
        logoBrush.Dispose()
        logoFont.Dispose()
        '------------------------------------------------------------------

        'Draw each substrate at user selected zoom percent
        'Drawing order is important, substrates are processed first e.g. substrate 1 is drawn first.  
        For intLoop = 0 To UBound(_substrate) - 1
            ' Substrates are drawn in index order up to UBound - 1, so a later substrate overlaps
            ' an earlier one.
            _substrate(intLoop).Draw(grfGraphics)
        Next intLoop

        'Draw each coating at user selected zoom perccent               
        'Drawing order is important, substrates are processed first. The method causes the coating layer order 
        'of drawing to be coating 1 on first then coating 2 on top of first.
        If StructureType = eStructureType.COATED Then
            ' COATED draws coating 1 only. DUAL_COATED draws coating 2 first, so coating 1 ends up
            ' over it. Other structure types draw no coating.
            _coating1.Draw(grfGraphics)
        ElseIf StructureType = eStructureType.DUAL_COATED Then
            _coating2.Draw(grfGraphics)
            _coating1.Draw(grfGraphics)
        End If

        'Draw Each Resin Puddling
        If ResinPuddling IsNot Nothing Then ResinPuddling.Draw(grfGraphics)


        For k = 0 To TotalTraces - 1
            ' TotalTraces, not the array size, sets how many traces are drawn, so it must not
            ' exceed the number of entries in _trace.
            _trace(k).Draw(grfGraphics)
        Next k

        'Draw Lower Ground Layer
        If LowerGround IsNot Nothing Then
            'Draw ground on lower plane
            LowerGround.Draw(grfGraphics, Me._bln_LowerGNDHatching)
        End If

        'Draw Upper Ground Layer
        If UpperGround IsNot Nothing Then
            ' Ground planes are drawn after the traces, each with its own hatching flag.
            UpperGround.Draw(grfGraphics, Me._bln_UpperGNDHatching)
        End If

        'Draw each parameter label .
        For intParamLoop = 0 To UBound(_parameter) - 1
            ' Labels come after all the geometry so their lines and text sit on top.
            _parameter(intParamLoop).Draw(grfGraphics)
        Next intParamLoop

        'Draw each ground strip/waveguide label.
        For m = 0 To UBound(_groundStripWaveguide)
            ' Unlike the other loops this one includes UBound, and empty entries are skipped.
            If _groundStripWaveguide(m) IsNot Nothing Then
                _groundStripWaveguide(m).Draw(grfGraphics)
            End If
        Next

        'Draw URL at bottom of last substrate
        Dim brshPolarURL As New SolidBrush(Color.FromArgb(156, 33, 47, 100))
        Dim szURL As SizeF = New SizeF(grfGraphics.MeasureString(_strPolarURL, _fntURLFont))
        Dim pntURLText As Point = Nothing
        Dim strslfURL As StringFormat

        ' Right-to-left format again makes X the right end, so the URL is centred on the substrate
        ' at UBound - 1 and its bottom sits on that substrate's bottom edge. Example: left 50,
        ' width 400, text 160 wide gives X = 50 + 200 + 80 = 330.
        pntURLText.X = CInt(((_substrate(UBound(_substrate) - 1).TopLeft.X + _
                          (_substrate(UBound(_substrate) - 1).SubstrateWidth / 2)) + _
                          (szURL.Width / 2)))
        pntURLText.Y = CInt(_substrate(UBound(_substrate) - 1).TopLeft.Y + _
                                    _substrate(UBound(_substrate) - 1).SubstrateHeight - _
                                    szURL.Height)
        strslfURL = New StringFormat
        strslfURL.FormatFlags = StringFormatFlags.DirectionRightToLeft
        grfGraphics.DrawString(_strPolarURL, _fntURLFont, brshPolarURL, pntURLText.X, pntURLText.Y, strslfURL)
        strslfURL.Dispose()
        brshPolarURL.Dispose()

    End Sub
    ''' <summary>
    ''' Picks label and URL fonts, leader line width and arrow head width from the surface's area
    ''' (width times height). Exactly one band applies, e.g. 800 x 600 = 480000 falls in the 426400
    ''' band: 18 px fonts, line width 2, arrow width 8. Each call builds new Font objects.
    ''' </summary>
    Private Sub ScaleParameterFontLineSize()
        'Next statements scale line width and font size to accommodate zooming
        'Statments were deduced empirically,
        Dim intDrawingAreaDiag As Integer = _szeDrawSurface.Width * _szeDrawSurface.Height
        If intDrawingAreaDiag >= 540000 Then
            _fntLabelFont = New Font("Arial", 20, FontStyle.Bold, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 20, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = 2
            _sngArrowHeadWidth = 8

        ElseIf (intDrawingAreaDiag >= 426400 And intDrawingAreaDiag < 540000) Then
            _fntLabelFont = New Font("Arial", 18, FontStyle.Bold, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 18, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = 2
            _sngArrowHeadWidth = 8
        ElseIf (intDrawingAreaDiag >= 326200 And intDrawingAreaDiag < 426400) Then
            _fntLabelFont = New Font("Arial", 17, FontStyle.Bold, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 17, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = 2
            _sngArrowHeadWidth = 7
        ElseIf (intDrawingAreaDiag >= 240000 And intDrawingAreaDiag < 326200) Then
            _fntLabelFont = New Font("Arial", 16, FontStyle.Bold, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 16, FontStyle.Regular, GraphicsUnit.Pixel)
            ' From this band down the line width is 1, and from 166500 down the label font is no
            ' longer bold.
            intParameter_LineWidth = 1
            _sngArrowHeadWidth = 7
        ElseIf (intDrawingAreaDiag >= 166500 And intDrawingAreaDiag < 240000) Then
            _fntLabelFont = New Font("Arial", 15, FontStyle.Regular, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 15, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = 1
            _sngArrowHeadWidth = 4
        ElseIf (intDrawingAreaDiag >= 106800 And intDrawingAreaDiag < 166500) Then
            _fntLabelFont = New Font("Arial", 11.0!, FontStyle.Regular, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 11.0!, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = 1
            _sngArrowHeadWidth = 4
        ElseIf (intDrawingAreaDiag >= 60000 And intDrawingAreaDiag < 106800) Then
            _fntLabelFont = New Font("Arial", 8.2!, FontStyle.Regular, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 12, FontStyle.Bold, GraphicsUnit.Pixel)
            intParameter_LineWidth = -1
            _sngArrowHeadWidth = 2.5
        ElseIf (intDrawingAreaDiag >= 38400 And intDrawingAreaDiag < 60000) Then
            _fntLabelFont = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 7, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = -1
            _sngArrowHeadWidth = 2.5
        ElseIf (intDrawingAreaDiag < 38400) Then
            _fntLabelFont = New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Pixel)
            _fntURLFont = New Font("Arial", 6, FontStyle.Regular, GraphicsUnit.Pixel)
            intParameter_LineWidth = -1
            _sngArrowHeadWidth = 2.5
        End If
    End Sub

End Class
