Option Strict On
Option Explicit On
Option Infer Off


Imports System.Collections
Imports System.ComponentModel
Imports System.Drawing.Drawing2D
Imports System.Drawing.Imaging
Imports System.Math


'11-1-2021:  Class redesigned to draw filled pattern of strings with ASYMMETRICAL
'				thin line fonts. Previous fonts were symmetrical with just 45 degree offsets between lines.
Public NotInheritable Class CCouponGerberString

    ''' <summary>
    ''' Holds one text label as a list of CGerberCharFontLine strokes, with its layer, polarity and
    ''' owning structure. The pen and the extents are fixed when the instance is built.
    ''' </summary>
    Private _strText As String = ""
    Private _intStringID As Integer = 0
    Private _intAssociated_StructureID As Integer
    Private _StringCharLines_ArrayList As New ArrayList
    Private _eTextType As eTEXTTYPE
    Private _intLayer As Integer
    '2-22-11.  This variable holds the string's polarity.  When the class is drawing the pattern or tracking the shapes in
    '_StringCharLines_ArrayList it tests to see if the Polarity is NEGATIVE so it knows to draw or track the shapes in
    'the opposite direction.  The idea is that the string's shape format is stored as the POSITIVE mode so that the
    'procedure calling this class does not have to test for polarity and do anything to the coordinate data
    Private _eTextDrawMode As eTEXT_DRAW_MODE
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE '9/30/2008:  Added rendering of pattern in GERBER or HATCH modes.
    Private _sngLineStrokeWidth As Single
    Private _eLinePenShape As eLINE_PEN_SHAPE = eLINE_PEN_SHAPE.ROUND 'DO NOT CONFIGURE AS SQUARE ENDCAP.  And round option is   CORRECT.
    Private _region As Region
    Private ReadOnly _clrThicknessPen As Pen
    Private _blnIsHighlighted As Boolean
    ''' <summary>
    ''' The extents start inverted (left and bottom high, right and top low) so the first point
    ''' examined replaces all four. With an empty line list they stay this way, leaving left greater
    ''' than right.
    ''' </summary>
    Private _sngLeftExtent As Single = 1000000
    Private _sngTopExtent As Single = -1000000
    Private _sngRightExtent As Single = -1000000
    Private _sngBottomExtent As Single = 1000000

    Public ReadOnly Property String_LeftExtent As Single
        Get
            Return _sngLeftExtent
        End Get
    End Property

    Public ReadOnly Property String_TopExtent As Single
        Get
            Return _sngTopExtent
        End Get
    End Property

    Public ReadOnly Property String_RightExtent As Single
        Get
            Return _sngRightExtent
        End Get
    End Property

    Public ReadOnly Property String_BottomExtent As Single
        Get
            Return _sngBottomExtent
        End Get
    End Property

    Public Property Text() As String
        Get
            Return _strText
        End Get
        Set(ByVal Value As String)
            _strText = Value
        End Set
    End Property

    Public Property StringID() As Integer
        Get
            Return _intStringID
        End Get
        Set(ByVal Value As Integer)
            _intStringID = Value
        End Set
    End Property

    Public ReadOnly Property StringCharLines_ArrayList() As ArrayList
        Get
            Return _StringCharLines_ArrayList
        End Get
    End Property

    Public Property TextType() As eTEXTTYPE
        Get
            Return _eTextType
        End Get
        Set(ByVal Value As eTEXTTYPE)
            _eTextType = Value
        End Set
    End Property

    Public Property StructureID() As Integer
        Get
            Return _intAssociated_StructureID
        End Get
        Set(ByVal value As Integer)
            _intAssociated_StructureID = value
        End Set
    End Property

    Public Property Layer() As Integer
        Get
            Return _intLayer
        End Get
        Set(ByVal value As Integer)
            _intLayer = value
        End Set
    End Property

    Public Property TextDrawMode As eTEXT_DRAW_MODE
        Get
            Return _eTextDrawMode
        End Get
        Set(ByVal value As eTEXT_DRAW_MODE)
            _eTextDrawMode = value
        End Set
    End Property

    Public Property Style As ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return _eStyle
        End Get
        Set(ByVal value As ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = value
        End Set
    End Property

    Public Property LinePenShape() As eLINE_PEN_SHAPE
        Get
            Return _eLinePenShape
        End Get
        Set(value As eLINE_PEN_SHAPE)
            _eLinePenShape = value
        End Set
    End Property

    Public Property LineStrokeWidth() As Single
        Get
            Return _sngLineStrokeWidth
        End Get
        Set(value As Single)
            _sngLineStrokeWidth = value
        End Set
    End Property

    Public Sub New(ByVal pstrText As String, ByVal pStringID As Integer, ByVal pintStructID As Integer, _
                   ByVal peTextType As eTEXTTYPE, ByVal pStringCharLine_ArrayList As ArrayList, _
                   ByVal psngLineWidth As Single, ByVal pintLayer As Integer, ByVal peTextDrawMode As eTEXT_DRAW_MODE)
        'Create a new instance of this class by specifying the coupon text to be rendered and the structure ID
        'which this text is using for its data.
        Text = pstrText
        StringID = pStringID
        StructureID = pintStructID
        TextType = peTextType
        ' AddRange copies the element references into this instance's own list, so later changes
        ' to the caller's ArrayList do not alter it. A null list throws here.
        StringCharLines_ArrayList.Clear()
        StringCharLines_ArrayList.AddRange(pStringCharLine_ArrayList)
        Layer = pintLayer
        TextDrawMode = peTextDrawMode
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        LineStrokeWidth = psngLineWidth
        LinePenShape = eLINE_PEN_SHAPE.ROUND
        ' Pen width and end caps are fixed here. Setting LineStrokeWidth or LinePenShape later
        ' does not change the pen that Draw uses.
        _clrThicknessPen = New Pen(Color.White, LineStrokeWidth)
        ' LinePenShape was just set to ROUND, so the SQUARE branch is not reached from this
        ' constructor.
        If LinePenShape = eLINE_PEN_SHAPE.ROUND Then
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        ElseIf LinePenShape = eLINE_PEN_SHAPE.SQUARE Then
            _clrThicknessPen.StartCap = LineCap.Square
            _clrThicknessPen.EndCap = LineCap.Square
        End If
        'Determine the left, right, top and bottom extents of the string
        DetermineExtentsOfString()
    End Sub

    ''' <summary>
    ''' With this overload Text keeps its initial empty value.
    ''' </summary>
    Public Sub New(ByVal pStringID As Integer, ByVal pintStructID As Integer, ByVal peTextType As eTEXTTYPE, _
                   ByVal pStringCharLine_ArrayList As ArrayList, _
                   ByVal psngLineWidth As Single, ByVal pintLayer As Integer, ByVal peTextDrawMode As eTEXT_DRAW_MODE)
        'Create a new instance of this class by specifying the coupon text to be rendered and the structure ID
        'which this text is using for its data.
        StringID = pStringID
        StructureID = pintStructID
        TextType = peTextType
        StringCharLines_ArrayList.Clear()
        StringCharLines_ArrayList.AddRange(pStringCharLine_ArrayList)
        Layer = pintLayer
        TextDrawMode = peTextDrawMode
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        LineStrokeWidth = psngLineWidth
        LinePenShape = eLINE_PEN_SHAPE.ROUND
        _clrThicknessPen = New Pen(Color.White, LineStrokeWidth)
        If LinePenShape = eLINE_PEN_SHAPE.ROUND Then
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        ElseIf LinePenShape = eLINE_PEN_SHAPE.SQUARE Then
            _clrThicknessPen.StartCap = LineCap.Square
            _clrThicknessPen.EndCap = LineCap.Square
        End If
        'Determine the left, right, top and bottom extents of the string
        DetermineExtentsOfString()
    End Sub

    ''' <summary>
    ''' Runs once from the constructor and never resets the extents. Lines added later through
    ''' StringCharLines_ArrayList are not reflected. Y grows upward here: top keeps the largest Y
    ''' and bottom the smallest. Example: a line from (2,3) to (5,1) gives left 2, right 5, top 3,
    ''' bottom 1.
    ''' </summary>
    Private Sub DetermineExtentsOfString()
        For Each line As CGerberCharFontLine In StringCharLines_ArrayList
            '----- Left and right extents -----
            If line.StartPoint.X <= _sngLeftExtent Then _sngLeftExtent = line.StartPoint.X
            If line.StartPoint.X >= _sngRightExtent Then _sngRightExtent = line.StartPoint.X
            '----- Top and bottom extents -----
            If line.StartPoint.Y >= _sngTopExtent Then _sngTopExtent = line.StartPoint.Y
            If line.StartPoint.Y <= _sngBottomExtent Then _sngBottomExtent = line.StartPoint.Y
            '----- Left and right extents -----
            If line.EndPoint.X <= _sngLeftExtent Then _sngLeftExtent = line.EndPoint.X
            If line.EndPoint.X >= _sngRightExtent Then _sngRightExtent = line.EndPoint.X
            '----- Top and bottom extents -----
            If line.EndPoint.Y >= _sngTopExtent Then _sngTopExtent = line.EndPoint.Y
            If line.EndPoint.Y <= _sngBottomExtent Then _sngBottomExtent = line.EndPoint.Y
        Next

    End Sub

    ''' <summary>
    ''' Draws every stroke with the shared pen. Its colour is changed on each call and is not
    ''' restored afterwards.
    ''' </summary>
    Public Sub Draw(ByRef pgfx As Graphics, ByRef pCouponEngine As CCouponEngine, ByVal pintTextRenderMode As Integer)

        ' Highlight takes precedence over the render mode. For a render mode other than COPPER or IDENT,
        ' the pen keeps the colour it last had, which is white before the first draw.
        If _blnIsHighlighted = True Then
            _clrThicknessPen.Color = pCouponEngine.Color_Coupon_Structure_Highlight
        ElseIf pintTextRenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then
            If _eTextDrawMode = eTEXT_DRAW_MODE.POSITIVE Then
                _clrThicknessPen.Color = pCouponEngine.Color_Coupon_Copper
            Else
                _clrThicknessPen.Color = pCouponEngine.Color_Coupon_AntiPad_AntiTrace
            End If
        ElseIf pintTextRenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
            _clrThicknessPen.Color = pCouponEngine.Color_Coupon_Ident
        End If

        For Each line As CGerberCharFontLine In _StringCharLines_ArrayList
            ' Smoothing is only ever switched on, never back off. After the first diagonal line,
            ' the later lines and the caller's Graphics stay in AntiAlias.
            If line.IsDiagonal = True Then
                pgfx.SmoothingMode = SmoothingMode.AntiAlias
            End If
            pgfx.DrawLine(_clrThicknessPen, line.StartPoint, line.EndPoint)

        Next
    End Sub

    ''' <summary>
    ''' Polarity is not consulted here: render mode COPPER always uses traceColor, whatever TextDrawMode
    ''' is.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef pgfx As Graphics, ByRef traceColor As Color, ByRef identColor As Color,
                                            ByRef traceHighlightColor As Color, ByVal pintTextRenderMode As Integer)

        If _blnIsHighlighted = True Then
            ' An alpha of 128 out of 255 gives about 50% opacity and replaces the alpha of the
            ' colour passed in.
            _clrThicknessPen.Color = Color.FromArgb(128, traceHighlightColor)
        ElseIf pintTextRenderMode = eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then
            _clrThicknessPen.Color = Color.FromArgb(128, traceColor)
        ElseIf pintTextRenderMode = eIMPEDANCE_TEXT_RENDER_MODE.IDENT Then
            _clrThicknessPen.Color = Color.FromArgb(128, identColor)
        End If

        For Each line As CGerberCharFontLine In _StringCharLines_ArrayList
            If line.IsDiagonal = True Then
                pgfx.SmoothingMode = SmoothingMode.AntiAlias
            End If
            pgfx.DrawLine(_clrThicknessPen, line.StartPoint, line.EndPoint)

        Next
    End Sub

    Public Sub Highlight_Text(ByVal blnHighlight As Boolean)
        _blnIsHighlighted = blnHighlight
    End Sub

    Public Overrides Function ToString() As String
        Dim s As String = ""
        Const delimiter As String = ", " & vbTab
        s += "String = " & _strText & delimiter
        s += "String ID =" & _intStringID & delimiter
        s += "Structure ID =" & _intAssociated_StructureID & delimiter
        s += "Text Type =" & _eTextType.ToString & delimiter
        s += "Layer =" & _intLayer.ToString & delimiter
        s += "Polarity =" & _eTextDrawMode.ToString & delimiter
        s += "Line Array Size =" & _StringCharLines_ArrayList.Count.ToString & delimiter
        ' The extents are listed in the order left, bottom, right, top.
        s += String.Format("Extents = {0}, {1}, {2}, {3}, ", _sngLeftExtent, _sngBottomExtent, _sngRightExtent, _sngTopExtent)
        'Show results in string format.
        Return s
    End Function

End Class
