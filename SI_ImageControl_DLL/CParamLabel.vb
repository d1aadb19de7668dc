' Holds one named dimension label for a drawing: its text, font and position, optional dashed
' guide lines, optional arrow segments, and a rectangular hit region for mouse selection. Each
' constructor sets this shared state, looks up a description for the name, and measures the name
' on the given Graphics to build the hit region. Draw paints the guide lines first, then the arrow
' segments, then the label text on top, and the highlight flag turns the arrows and text red.
' IsPointInParameterRegion tests a mouse point against the region built at construction. Later
' changes to Name or LabelPosition do not rebuild that region.
Option Strict On

Imports System.Drawing.Drawing2D

Public Class CParamLabel

'------------------------------------------------------------------------------
'   Private member variables.
'------------------------------------------------------------------------------
Private Enum eLineStyles As Integer

    ''' <summary>
    ''' Members count up from zero, so SOLIDLINE is 0, DASHLINE 1, SOLID_SINGLEARROWCAP 2,
    ''' SOLID_DOUBLEARROWCAP 3 and SOLID_SINGLEBALLCAP 4. Draw compares each arrow entry's
    ''' _intLineStyle against these values, so reordering the members changes which cap an entry
    ''' gets.
    ''' </summary>
    SOLIDLINE
    ''' <summary>
    ''' No branch in Draw tests SOLIDLINE or DASHLINE, so entries with these styles are drawn with
    ''' flat caps and the pen's default dash style.
    ''' </summary>
    DASHLINE

    SOLID_SINGLEARROWCAP
    SOLID_DOUBLEARROWCAP

    SOLID_SINGLEBALLCAP

End Enum

Private _strName As String                  '   The name of this parameter.
Private _fntLabelFont As Font               '   Label font.
Private _pntLabelPosition As PointF         '   Label position.

Private _blnLinesUsed As Boolean            '   Flag for if guide lines are present.
Private _blnArrowLinesUsed As Boolean       '   Flag for if the arrow lines are present.

Private _strParameterDescription As String  '   Parameter description.

''' <summary>
''' Read only by Draw, and only while LinesUsed is True; the constructors that set LinesUsed to
''' False leave both guide lines at their default values.
''' </summary>
Private _lctGuideLine1 As udtLineCoordinateType     '   The 1st guide line coordinates.
Private _lctGuideLine2 As udtLineCoordinateType     '   The 2nd guide line coordinates.
''' <summary>
''' Draw loops from 0 to UBound of this array whenever ArrowLinesUsed is True, so it must hold at
''' least one entry whenever that flag is set.
''' </summary>
Private _lctArrowLine() As udtLineCoordinateType    '   The arrow line coordinates.

''' <summary>
''' Passed to AdjustableArrowCap in Draw; these stay 0 when the text-only constructor is used,
''' because that constructor never turns on arrow drawing.
''' </summary>
Private _sngArrowHeadWidth As Single = 0            '   The arrow head width for this parameter.
Private _sngArrowHeadHeight As Single = 0           '   The arrow head height for this parameter.

Private _blnIsHighlighted As Boolean        '   Is it highlighted?

''' <summary>
''' Pen width for both the guide lines and the arrow segments, even though the prefix suggests an
''' integer.
''' </summary>
Private _intParamLineWidth As Single

''' <summary>
''' Built once in each constructor from the measured name; IsPointInParameterRegion reads it
''' directly.
''' </summary>
Private _region As Region                   '   The region of this parameter for mouse selection.

' End of variable declarations.    ------------------------------------------


'------------------------------------------------------------------------------
'   Label parameter constructor w/out guide lines.
'------------------------------------------------------------------------------
Public Sub New(ByVal pstrName As String, _
               ByVal pfntLabelFont As Font, _
               ByVal pintParamLineWidth As Single, _
               ByVal ppntLabelPosition As PointF, _
               ByRef grfDrawSurface As Graphics)

    ' Text-only label: both line flags are False, so Draw renders just the name.
    Name = pstrName
    LabelFont = pfntLabelFont
    _intParamLineWidth = pintParamLineWidth
    LabelPosition = ppntLabelPosition

    LinesUsed = False
    ArrowLinesUsed = False

    ' The description is derived once, here; assigning a new Name later leaves it unchanged.
    ParameterDescription = GetParameterDescription(Name)

    ' The Graphics is used only to measure the name in LabelFont, so the hit region matches the
    ' size of the rendered text.
    Dim sizfParamStringSize As SizeF = New SizeF(grfDrawSurface.MeasureString(pstrName, _
                                                                          LabelFont))

    ' The rectangle ends at LabelPosition.X and extends the text width to the left, matching the
    ' right-to-left string format used in Draw. For example, position (200, 50) and a 30 x 14
    ' measurement give a region spanning X 170 to 200 and Y 50 to 64.
    Dim rectParamStringSize As RectangleF = New RectangleF(LabelPosition.X - sizfParamStringSize.Width, _
                                                           LabelPosition.Y, _
                                                           sizfParamStringSize.Width, _
                                                           sizfParamStringSize.Height)

    ParameterRegion = New Region(rectParamStringSize)

End Sub ' End of label parameter constructor w/out guide lines.


'------------------------------------------------------------------------------
'   Label parameter constructor w/ guide lines.
'------------------------------------------------------------------------------
Public Sub New(ByVal pstrName As String, _
               ByVal pfntLabelFont As Font, _
               ByVal pintParamLineWidth As Single, _
               ByVal ppntLabelPosition As PointF, _
               ByVal plctGuideLine1 As udtLineCoordinateType, _
               ByVal plctGuideLine2 As udtLineCoordinateType, _
               ByVal plctArrowLine() As udtLineCoordinateType, _
               ByVal psngArrowHeadWidth As Single, _
               ByVal psngArrowHeadHeight As Single, _
               ByRef grfDrawSurface As Graphics)

    ' Label with dashed guide lines and arrow segments; both flags are set to True below, so every
    ' line argument must be usable by Draw.
    Name = pstrName
    LabelFont = pfntLabelFont
    _intParamLineWidth = pintParamLineWidth
    LabelPosition = ppntLabelPosition

    GuideLine1 = plctGuideLine1
    GuideLine2 = plctGuideLine2
    ' Arrays are reference types, so this stores the caller's array itself, and any later edits to
    ' it show up in Draw.
    ArrowLine = plctArrowLine

    ' With ArrowLinesUsed True, Draw calls UBound on ArrowLine, which fails if plctArrowLine is
    ' Nothing.
    LinesUsed = True
    ArrowLinesUsed = True

    ParameterDescription = GetParameterDescription(Name)

    _sngArrowHeadWidth = psngArrowHeadWidth
    _sngArrowHeadHeight = psngArrowHeadHeight

    Dim sizfParamStringSize As SizeF = New SizeF(grfDrawSurface.MeasureString(pstrName, _
                                                                              LabelFont))

    Dim rectParamStringSize As RectangleF = New RectangleF(LabelPosition.X - sizfParamStringSize.Width, _
                                                           LabelPosition.Y, _
                                                           sizfParamStringSize.Width, _
                                                           sizfParamStringSize.Height)

    ParameterRegion = New Region(rectParamStringSize)

End Sub ' End of label parameter constructor w/ guide lines.


'------------------------------------------------------------------------------
'   Label parameter constructor w/ arrow lines but w/out guide lines.
'------------------------------------------------------------------------------
Public Sub New(ByVal pstrName As String, _
               ByVal pfntLabelFont As Font, _
               ByVal pintParamLineWidth As Single, _
               ByVal ppntLabelPosition As PointF, _
               ByVal plctArrowLine() As udtLineCoordinateType, _
               ByVal psngArrowHeadWidth As Single, _
               ByVal psngArrowHeadHeight As Single, _
               ByRef grfDrawSurface As Graphics)

    ' Label with arrow segments only; the guide lines keep their default values and are never
    ' drawn, because LinesUsed is False.
    Name = pstrName
    LabelFont = pfntLabelFont
    _intParamLineWidth = pintParamLineWidth
    LabelPosition = ppntLabelPosition

    ArrowLine = plctArrowLine

    LinesUsed = False
    ArrowLinesUsed = True

    ParameterDescription = GetParameterDescription(Name)

    _sngArrowHeadWidth = psngArrowHeadWidth
    _sngArrowHeadHeight = psngArrowHeadHeight

    Dim sizfParamStringSize As SizeF = New SizeF(grfDrawSurface.MeasureString(pstrName, _
                                                                          LabelFont))

    Dim rectParamStringSize As RectangleF = New RectangleF(LabelPosition.X - sizfParamStringSize.Width, _
                                                           LabelPosition.Y, _
                                                           sizfParamStringSize.Width, _
                                                           sizfParamStringSize.Height)

    ParameterRegion = New Region(rectParamStringSize)

End Sub ' End of label parameter constructor w/out guide lines.


'------------------------------------------------------------------------------
'   Property:   ParameterRegion
'   Purpose:    Parameter region property.
'------------------------------------------------------------------------------
Property ParameterRegion() As Region
    Get
        ' The setter lets callers swap in a different hit shape; IsPointInParameterRegion uses
        ' whatever region is stored here.
        ParameterRegion = _region
    End Get
    Set(ByVal Value As Region)
        _region = Value
    End Set
End Property ' End of ParameterRegion property.


'------------------------------------------------------------------------------
'   Property:   Name
'   Purpose:    Parameter string name property.
'------------------------------------------------------------------------------
Property Name() As String
    Get
        ' Renaming changes only the drawn text; the description and the hit region still reflect
        ' the name given to the constructor.
        Name = _strName
    End Get
    Set(ByVal strParameterString As String)
        _strName = strParameterString
    End Set
End Property ' End of Name property.


'------------------------------------------------------------------------------
'   Property:   ParameterIsHighlighted
'   Purpose:    Highlight parameter flag property. 
'------------------------------------------------------------------------------
Property ParameterIsHighlighted() As Boolean
    Get
        ' Read twice by Draw: once to choose the red arrow pen and once to choose the red text
        ' brush.
        ParameterIsHighlighted = _blnIsHighlighted
    End Get
    Set(ByVal Value As Boolean)
        _blnIsHighlighted = Value
    End Set
End Property ' End of ParameterIsHighlighted property.


'------------------------------------------------------------------------------
'   Property:   LabelFont
'   Purpose:    Label font.
'------------------------------------------------------------------------------
Property LabelFont() As Font
    Get
        LabelFont = _fntLabelFont
    End Get
    Set(ByVal fntLabelFont As Font)
        _fntLabelFont = fntLabelFont
    End Set
End Property ' End of LabelFont property.


'------------------------------------------------------------------------------
'   Property:   LabelPosition
'   Purpose:    Label position.
'------------------------------------------------------------------------------
Property LabelPosition() As PointF
    Get
        ' Moving the label moves only the drawn text; the hit region stays at the position
        ' measured in the constructor.
        LabelPosition = _pntLabelPosition
    End Get
    Set(ByVal pntLabelPosition As PointF)
        _pntLabelPosition = pntLabelPosition
    End Set
End Property ' End of LabelPosition property.


'------------------------------------------------------------------------------
'   Property:   GuideLine1
'   Purpose:    Guide line 1 coordinates.
'------------------------------------------------------------------------------
Property GuideLine1() As udtLineCoordinateType
    Get
        GuideLine1 = _lctGuideLine1
    End Get
    Set(ByVal lctTmp_GuideLine1 As udtLineCoordinateType)
        _lctGuideLine1 = lctTmp_GuideLine1
    End Set
End Property ' End of GuideLine1 property.


'------------------------------------------------------------------------------
'   Property:   GuideLine2
'   Purpose:    Guide line 2 coordinates.
'------------------------------------------------------------------------------
Property GuideLine2() As udtLineCoordinateType
    Get
        GuideLine2 = _lctGuideLine2
    End Get
    Set(ByVal lctTmp_GuideLine2 As udtLineCoordinateType)
        _lctGuideLine2 = lctTmp_GuideLine2
    End Set
End Property ' End of GuideLine2 property.


'------------------------------------------------------------------------------
'   Property:   ArrowLine
'   Purpose:    Line coordinate(s) for the arrow line.
'------------------------------------------------------------------------------
Property ArrowLine() As udtLineCoordinateType()
    Get
        ' Returns the stored array itself, not a copy, so edits made through it affect the next
        ' Draw.
        ArrowLine = _lctArrowLine
    End Get
    Set(ByVal lctTmp_ArrowLine() As udtLineCoordinateType)
        _lctArrowLine = lctTmp_ArrowLine
    End Set
End Property ' End of ArrowLine property.


'------------------------------------------------------------------------------
'   Property:   LinesUsed
'   Purpose:    Are the lines used flag.
'------------------------------------------------------------------------------
Property LinesUsed() As Boolean
    Get
        ' Gates the dashed guide-line pass in Draw.
        LinesUsed = _blnLinesUsed
    End Get
    Set(ByVal Value As Boolean)
        _blnLinesUsed = Value
    End Set
End Property ' End of LinesUsed property.


'------------------------------------------------------------------------------
'   Property:   ArrowLinesUsed
'   Purpose:    Are the arrow lines used flag.
'------------------------------------------------------------------------------
Property ArrowLinesUsed() As Boolean
    Get
        ' Gates the arrow-segment pass in Draw.
        ArrowLinesUsed = _blnArrowLinesUsed
    End Get
    Set(ByVal Value As Boolean)
        _blnArrowLinesUsed = Value
    End Set
End Property ' End of ArrowLinesUsed property.


'------------------------------------------------------------------------------
'   Property:   ParameterDescription
'   Purpose:    Parameter description.
'------------------------------------------------------------------------------
Property ParameterDescription() As String
    Get
        ParameterDescription = _strParameterDescription
    End Get
    Set(ByVal Value As String)
        _strParameterDescription = Value
    End Set
End Property ' End of ParameterDescription property.


'------------------------------------------------------------------------------
'   Sub:        Draw
'   Purpose:    Draws the dimension name labels on an object.
'------------------------------------------------------------------------------
Public Sub Draw(ByVal pDrawSurface As Graphics)

    ' Every pen, brush, cap and format is created and disposed within each call. SmoothingMode is
    ' changed on the caller's Graphics and left as AntiAlias afterwards.
    Dim sbrFontColor As SolidBrush
    Dim penParamDimensionLine As Pen
    Dim captmParamCap As AdjustableArrowCap
    Dim blnFilled As Boolean
    Dim lcStyle As Drawing2D.LineCap
    Dim penDefaultLine As Pen
    Dim PenArrowLineToUse As Pen
    Dim penSelected As Pen
    Dim intLoopCnt As Integer

    sbrFontColor = New SolidBrush(Color.White)

    If LinesUsed = True Then

        ' Guide lines are drawn without antialiasing; the arrows and text that follow switch it
        ' back on.
        pDrawSurface.SmoothingMode = Drawing2D.SmoothingMode.None

        penParamDimensionLine = New Pen(Color.White, _intParamLineWidth)
        ' One dashed white pen is shared by both guide lines and disposed once they are drawn.
        penParamDimensionLine.DashStyle = Drawing2D.DashStyle.Dash

        pDrawSurface.DrawLine(penParamDimensionLine, _
                              GuideLine1._pntStart.X, _
                              GuideLine1._pntStart.Y, _
                              GuideLine1._pntEnd.X, _
                              GuideLine1._pntEnd.Y)
        pDrawSurface.DrawLine(penParamDimensionLine, _
                              GuideLine2._pntStart.X, _
                              GuideLine2._pntStart.Y, _
                              GuideLine2._pntEnd.X, _
                              GuideLine2._pntEnd.Y)

        penParamDimensionLine.Dispose()

    End If

    If ArrowLinesUsed = True Then

        pDrawSurface.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        blnFilled = True
        ' A single filled cap object serves both ends of a double arrow and every entry in the
        ' loop, so all arrows of this label share the same head size.
        captmParamCap = New AdjustableArrowCap(_sngArrowHeadWidth, _
                                               _sngArrowHeadHeight, _
                                               blnFilled)

        ' Used only for the ball style, which sets only the end cap.
        lcStyle = Drawing2D.LineCap.RoundAnchor

        penDefaultLine = New Pen(Color.White, _intParamLineWidth)
        ' Both pens are created on every call, whichever one is chosen, and both are disposed
        ' after the loop.
        penSelected = New Pen(Color.Red, _intParamLineWidth)

        If ParameterIsHighlighted = True Then
            PenArrowLineToUse = penSelected
        Else
            PenArrowLineToUse = penDefaultLine
        End If

        ' The same pen draws every entry, so its caps are reset to flat before each entry
        ' sets its own, and an entry whose style sets no cap is drawn without caps.
        For intLoopCnt = 0 To UBound(ArrowLine)

            PenArrowLineToUse.StartCap = Drawing2D.LineCap.Flat
            PenArrowLineToUse.EndCap = Drawing2D.LineCap.Flat

            ' Double arrow: the same custom cap is placed at both the start point and the end
            ' point.
            If ArrowLine(intLoopCnt)._intLineStyle = eLineStyles.SOLID_DOUBLEARROWCAP Then

                PenArrowLineToUse.CustomStartCap = captmParamCap
                PenArrowLineToUse.CustomEndCap = captmParamCap

            Else

                ' Single arrow: the head is drawn only at _pntEnd; the start stays flat from the
                ' reset above.
                If ArrowLine(intLoopCnt)._intLineStyle = eLineStyles.SOLID_SINGLEARROWCAP Then

                    PenArrowLineToUse.CustomEndCap = captmParamCap

                Else

                    If ArrowLine(intLoopCnt)._intLineStyle = eLineStyles.SOLID_SINGLEBALLCAP Then
                        ' Ball style: a round anchor is drawn at _pntEnd only.
                        PenArrowLineToUse.EndCap = lcStyle
                    End If

                End If

            End If

            pDrawSurface.DrawLine(PenArrowLineToUse, _
                                  ArrowLine(intLoopCnt)._pntStart.X, _
                                  ArrowLine(intLoopCnt)._pntStart.Y, _
                                  ArrowLine(intLoopCnt)._pntEnd.X, _
                                  ArrowLine(intLoopCnt)._pntEnd.Y)

        Next intLoopCnt

        ' Disposed only after the last DrawLine, because the pen keeps using the cap up to that
        ' point.
        captmParamCap.Dispose()
        penDefaultLine.Dispose()
        penSelected.Dispose()


    End If

    ' Both branches draw the same text at the same point; only the brush colour differs.
    If ParameterIsHighlighted = True Then

        sbrFontColor.Dispose()
        ' The white brush created at the top is disposed before it is replaced, so only the red
        ' brush remains for the dispose at the end.
        sbrFontColor = New SolidBrush(Color.FromArgb(255, 0, 0))

        Dim strfFormat As StringFormat = New StringFormat()
        ' Right-to-left layout places the text so that it ends at LabelPosition.X, which is why
        ' the constructors put the hit rectangle to the left of that point.
        strfFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        pDrawSurface.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        pDrawSurface.DrawString(Name, _
                                LabelFont, _
                                sbrFontColor, _
                                LabelPosition.X, _
                                LabelPosition.Y, _
                                strfFormat)

        strfFormat.Dispose()

    Else

        Dim StringFormat As StringFormat = New StringFormat()
        StringFormat.FormatFlags = StringFormatFlags.DirectionRightToLeft

        pDrawSurface.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

        pDrawSurface.DrawString(Name, _
                                LabelFont, _
                                sbrFontColor, _
                                LabelPosition.X, _
                                LabelPosition.Y, _
                                StringFormat)

        StringFormat.Dispose()

    End If ' Not drawing param as highlighted.

    ' Disposes whichever brush is current: the original white one, or the red one that replaced
    ' it.
    sbrFontColor.Dispose()


End Sub ' End of the Draw subroutine.


'------------------------------------------------------------------------------
'   Function:   IsPointInParameterRegion
'   Purpose:    Determines if the given mouse point lies within parameter's
'               region (hot spot).
'------------------------------------------------------------------------------
Public Function IsPointInParameterRegion(ByVal ppntMousePosition As Point) As Boolean

    ' Containment is tested against the region fixed at construction. With the example region
    ' spanning X 170 to 200 and Y 50 to 64, the point (180, 55) returns True and (205, 55) returns
    ' False.
    If _region.IsVisible(ppntMousePosition) Then
        IsPointInParameterRegion = True
    Else
        IsPointInParameterRegion = False
    End If ' Region contains the point.

End Function ' End of IsPointInParameterRegion function.


'------------------------------------------------------------------------------
'   Function:   GetParameterDescription
'   Purpose:    Takes the parameter name and returns the parameter's description.
'------------------------------------------------------------------------------
Private Function GetParameterDescription(ByVal pstrParameter As String) As String

    ' Exact-match lookup on the name. A name not listed assigns nothing, so the function returns
    ' Nothing and ParameterDescription stays Nothing.
    Select Case pstrParameter

        Case "W1" : GetParameterDescription = "W1 - Lower trace width (or Upper if structure is reversed)"

        Case "W2" : GetParameterDescription = "W2 - Upper trace width (or Lower if structure is reversed)"

        Case "C1" : GetParameterDescription = "C1 - Coating height above substrate (or below if structure is reversed)"

        Case "C2" : GetParameterDescription = "C2 - Coating height above the trace (or below if structure is reversed)"

        Case "C3" : GetParameterDescription = "C3 - Coating height between traces"


        ' Each dielectric and height name below maps to its own fixed text; adding a new name
        ' needs a new Case here, or its description stays Nothing.
        Case "CEr" : GetParameterDescription = "CEr - Coating dielectric"

        Case "Er1" : GetParameterDescription = "Er1 - Substrate dielectric"

        Case "Er2" : GetParameterDescription = "Er2 - Substrate dielectric"

        Case "Er3" : GetParameterDescription = "Er3 - Substrate dielectric"

        Case "Er4" : GetParameterDescription = "Er4 - Substrate dielectric"


        Case "H1" : GetParameterDescription = "H1 - Substrate height"

        Case "H2" : GetParameterDescription = "H2 - Substrate height"

        Case "H3" : GetParameterDescription = "H3 - Substrate height"

        Case "H4" : GetParameterDescription = "H4 - Substrate height"


        Case "D1" : GetParameterDescription = "D1 - Ground strip separation"

        Case "O1" : GetParameterDescription = "O1 - Trace offset"

        Case "G1" : GetParameterDescription = "G1 - Lower ground strip width (or Upper if structure is reversed)"

        Case "G2" : GetParameterDescription = "G2 - Upper ground strip width (or Lower if structure is reversed)"

        Case "S1" : GetParameterDescription = "S1 - Trace separation width"

        Case "T1" : GetParameterDescription = "T1 - Trace thickness or height"

        Case "REr" : GetParameterDescription = "REr - Separation region dielectric"


    End Select

End Function


End Class
