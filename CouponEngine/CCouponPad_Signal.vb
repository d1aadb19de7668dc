' Holds one signal pad of a coupon: its identifiers, layer, shape, size, center and rendering
' style, plus a GDI+ region that the coupon canvas can use for hit tests. The parameterized
' constructor builds that region from the shape, center and size. After that, the PadSize and
' PadCenterPoint setters scale or move the region about the center so it stays over the drawn pad.
' The default constructor leaves the region Nothing. Draw and DrawTransparencyMode choose a fill
' color from the two highlight flags and fill an ellipse or rectangle centered on PadCenterPoint,
' using half sizes that are cached whenever the size is set.
Option Strict Off
Option Explicit On

Imports Metrics
Imports System.Drawing.Drawing2D

Public NotInheritable Class CCouponPad_Signal
    Private _intStructureID As Integer
    Private _intSignalID As Integer
    Private _intLabelingID As Integer

    Private _intLayer As Integer
    ''' <summary>
    ''' Stored and reported by ToString only; neither draw routine reads it.
    ''' </summary>
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    ''' <summary>
    ''' The center of the pad, not a corner; the drawn shape and the region both extend half the
    ''' size to each side of it.
    ''' </summary>
    Private _PadCenterPoint As PointF
    Private _szePadSize As SizeF
    Private _ePadShape As eSHAPE
    Private _ePadType As ePADTYPE

    ''' <summary>
    ''' Only the parameterized constructor builds this region. Setting PadSize or PadCenterPoint
    ''' afterwards resizes or moves it about the pad center.
    ''' </summary>
    Private _region As Region

    'the following two private global variables are used to draw the pad
    '   this is to prevent the .draw subroutine from calculating the 
    '   half width and height every time the .draw subroutine is called.
    Private _sngHalfPadWidth As Single
    Private _sngHalfPadHeight As Single
    ''' <summary>
    ''' One brush shared by every draw call; its color is overwritten at the start of each call, so
    ''' a pad never keeps the previous call's color.
    ''' </summary>
    Private ReadOnly _clrBrush As SolidBrush

    ''' <summary>
    ''' When true, the draw routines use the caller's highlight color, ahead of the query highlight.
    ''' </summary>
    Private _blnIsHighlighted As Boolean
    ''' <summary>
    ''' Gives a violet fill, but only while the plain highlight flag is off.
    ''' </summary>
    Private _blnQueryHighlightOn As Boolean

    ''' <summary>
    ''' Only stored and returned here; neither draw routine checks it.
    ''' </summary>
    Private _blnDisplayOn As Boolean

    Private _traceRoutingDirection As eTRACE_ROUTING_DIRECTION

    Public Property DisplayOn() As Boolean
        Get
            Return _blnDisplayOn
        End Get
        Set(ByVal Value As Boolean)
            _blnDisplayOn = Value
        End Set
    End Property
    Public Property TraceRoutingDirection() As eTRACE_ROUTING_DIRECTION
        Get
            Return _traceRoutingDirection
        End Get
        Set(ByVal Value As eTRACE_ROUTING_DIRECTION)
            _traceRoutingDirection = Value
        End Set
    End Property
    Public ReadOnly Property Region() As Region 'this region property is provided to support 'hittest' operation within the coupon canvas
        Get
            Return _region
        End Get
    End Property
    Public Sub Highlight_Pad(ByVal blnHighlight As Boolean)
        _blnIsHighlighted = blnHighlight
    End Sub
    Public Sub Query_Highlight_Pad(ByVal blnHighlight As Boolean)
        _blnQueryHighlightOn = blnHighlight
    End Sub
    Property SignalID() As Integer
        Get
            Return _intSignalID
        End Get
        Set(ByVal Value As Integer)
            _intSignalID = Value
        End Set
    End Property
    Property LabelingID() As Integer
        Get
            Return _intLabelingID
        End Get
        Set(ByVal Value As Integer)
            _intLabelingID = Value
        End Set
    End Property
    Property StructureID() As Integer
        Get
            Return _intStructureID
        End Get
        Set(ByVal Value As Integer)
            _intStructureID = Value
        End Set
    End Property
    Property PadType() As ePADTYPE
        Get
            Return _ePadType
        End Get
        Set(ByVal Value As ePADTYPE)
            _ePadType = Value
        End Set
    End Property
    Property PadLayer() As Integer
        Get
            Return _intLayer
        End Get
        Set(ByVal Value As Integer)
            _intLayer = Value
        End Set
    End Property
    Property Style() As ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return _eStyle
        End Get
        Set(ByVal Value As ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = Value
        End Set
    End Property
    Property PadShape() As eSHAPE
        Get
            Return _ePadShape
        End Get
        Set(ByVal Value As eSHAPE)
            _ePadShape = Value
        End Set
    End Property
    Property PadSize() As SizeF
        Get
            Return _szePadSize
        End Get
        Set(ByVal Value As SizeF)
            ' The old width and height must both be above zero because they are divisors;
            ' otherwise the region keeps its current geometry and only the stored size and halves
            ' change.
            If _region IsNot Nothing AndAlso _szePadSize.Width > 0 AndAlso _szePadSize.Height > 0 Then
                ' Matrix methods prepend by default, so each point is first shifted by minus the
                ' center, then scaled by new size over old size, then shifted back, which resizes
                ' the region about the pad center. Example: center (10,5), 4 x 2 resized to 8 x 2
                ' moves the left edge at x 8 to 10 + 2 x (8 - 10) = 6.
                Using mScale As New Matrix()
                    mScale.Translate(_PadCenterPoint.X, _PadCenterPoint.Y)
                    mScale.Scale(Value.Width / _szePadSize.Width, Value.Height / _szePadSize.Height)
                    mScale.Translate(-_PadCenterPoint.X, -_PadCenterPoint.Y)
                    _region.Transform(mScale)
                End Using
            End If
            _szePadSize = Value
            ' The halves are recomputed here so the next draw uses the new size without dividing
            ' again.
            _sngHalfPadWidth = Value.Width / 2
            _sngHalfPadHeight = Value.Height / 2
        End Set
    End Property
    Property PadCenterPoint() As PointF
        Get
            Return _PadCenterPoint
        End Get
        Set(ByVal Value As PointF)
            ' The region moves by the difference between the new and old centers. Example: (10,5)
            ' to (12,8) shifts it by (2,3).
            If _region IsNot Nothing Then _region.Translate(Value.X - _PadCenterPoint.X, Value.Y - _PadCenterPoint.Y)
            _PadCenterPoint = Value
        End Set
    End Property

    ''' <summary>
    ''' Creates no hit-test region. Only the parameterized constructor sets up that region.
    ''' </summary>
    Public Sub New()
        'on new instantiation, place default values into all the object's attribute private global variables
        StructureID = 0
        SignalID = 0
        LabelingID = 0

        ' _region is still Nothing here, so the size and center setters only store their values.
        PadLayer = 0
        PadShape = eSHAPE.ROUND
        PadSize = New SizeF(0, 0)
        PadCenterPoint = New PointF(0, 0)
        _ePadType = ePADTYPE.NONE
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE

        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2

        _clrBrush = New SolidBrush(Color.White)

        _traceRoutingDirection = eTRACE_ROUTING_DIRECTION.NONE
    End Sub

    ''' <summary>
    ''' PadPosition is the pad center, not its top-left corner. Size, shape and position are
    ''' put into the cached halves and the region here.
    ''' </summary>
    Public Sub New(ByVal a_intStructureID As Integer, ByVal a_intSignalID As Integer, ByVal a_pntPadPosition As PointF, ByVal a_ePadShape As eSHAPE, ByVal a_ePadType As ePADTYPE, ByVal a_szePadSize As SizeF, ByVal a_intLayer As Integer)
        'on new instantiation, place default values into all the object's attribute private global variables
        StructureID = a_intStructureID
        SignalID = a_intSignalID
        LabelingID = 0

        PadLayer = a_intLayer
        PadShape = a_ePadShape
        ' PadSize is set before PadCenterPoint, and _region is still Nothing for both, so neither
        ' setter moves anything yet; the region below is built directly from the arguments.
        PadSize = a_szePadSize
        PadCenterPoint = a_pntPadPosition
        _ePadType = a_ePadType
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE

        ' These halves are cached, and PadSize recomputes them when it changes. Example: a 4 x
        ' 2 pad gives halves of 2 and 1.
        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2

        _clrBrush = New SolidBrush(Color.White)

        'set the bounding region for hit test operation (does the click occur within the confines of this pad?)
        Select Case PadShape
            Case eSHAPE.SQUARE
                _region = New Region(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, a_pntPadPosition.Y - _sngHalfPadHeight, a_szePadSize.Width, a_szePadSize.Height))
            Case eSHAPE.ROUND
                Using pPath As New GraphicsPath()
                    pPath.AddEllipse(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, a_pntPadPosition.Y - _sngHalfPadHeight, a_szePadSize.Width, a_szePadSize.Height))
                    _region = New Region(pPath)
                End Using
            Case eSHAPE.RECTANGLE
                _region = New Region(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, a_pntPadPosition.Y - _sngHalfPadHeight, a_szePadSize.Width, a_szePadSize.Height))
        End Select

        _traceRoutingDirection = eTRACE_ROUTING_DIRECTION.NONE
    End Sub 'constructor
    Public Overrides Function ToString() As String
        Dim strPadInfo As String = ""
        Dim strSeperatorToken As String = " | "
        ' Builds one line of name=value pairs, each followed by " | ", so the text ends with the
        ' separator, e.g. "Signal_ID=3 | PadLayer=1 | ... | Size=... | ".
        Return _
            strPadInfo & _
            "Signal_ID=" & SignalID & strSeperatorToken & _
            "PadLayer=" & PadLayer & strSeperatorToken & _
            "PadType=" & PadType.ToString & strSeperatorToken & _
            "Position=" & PadCenterPoint.ToString & strSeperatorToken & _
            "Structure_ID=" & StructureID & strSeperatorToken & _
            "LabelID=" & LabelingID & strSeperatorToken & _
            "Style=" & Style.ToString & strSeperatorToken & _
            "Shape=" & PadShape.ToString & strSeperatorToken & _
            "Size=" & PadSize.ToString & strSeperatorToken & _
            ""
    End Function
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef padColor As Color, ByRef PadHighlightColor As Color)
        ' Color precedence: the highlight color first, then violet for a query highlight,
        ' otherwise the normal pad color.
        If _blnIsHighlighted Then
            Me._clrBrush.Color = PadHighlightColor
        ElseIf _blnQueryHighlightOn Then
            _clrBrush.Color = Color.Violet
        Else
            _clrBrush.Color = padColor
        End If

        Select Case PadShape
            Case eSHAPE.ROUND
                ' The antialias mode is set on the caller's Graphics and stays set after this call
                ' returns, which affects any later drawing with that object.
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                a_gfx.FillEllipse(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
            ' Rectangle and square are filled identically, so the shape only decides between an
            ' ellipse and a box; any other shape value draws nothing.
            Case eSHAPE.RECTANGLE
                a_gfx.FillRectangle(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
            Case eSHAPE.SQUARE
                a_gfx.FillRectangle(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
        End Select
    End Sub 'draw
    ''' <summary>
    ''' Fills exactly as Draw does, with the same color precedence and shapes, and uses the passed
    ''' colors as given, alpha included.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef padColor As Color, ByRef PadHighlightColor As Color)
        If _blnIsHighlighted Then
            Me._clrBrush.Color = PadHighlightColor
        ElseIf _blnQueryHighlightOn Then
            _clrBrush.Color = Color.Violet
        Else
            _clrBrush.Color = padColor
        End If

        Select Case PadShape
            Case eSHAPE.ROUND
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                a_gfx.FillEllipse(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
            Case eSHAPE.RECTANGLE
                a_gfx.FillRectangle(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
            Case eSHAPE.SQUARE
                a_gfx.FillRectangle(Me._clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
        End Select
    End Sub 'draw
End Class
