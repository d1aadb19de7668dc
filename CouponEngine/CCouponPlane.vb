' Describes a rectangular plane fill on one layer and draws it as either a solid or a
' half-transparent rectangle. The constructor derives the center from the start point and the
' width. Draw places the rectangle about that center, so on a newly built plane StartPoint is the
' middle of the left edge, not a corner.
Option Strict On
Option Explicit On

Imports Metrics

Public NotInheritable Class CCouponPlane
    Private _intLayer As Integer

    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _pntStartPoint As PointF 'TOP LEFT
    Private _pntEndPoint As PointF  'TOP RIGHT
    Private _pntCenterPoint As PointF

    Private _sngPlaneWidth As Single
    Private _sngPlaneLength As Single
    Private _planePenShape As eLINE_PEN_SHAPE

    Private _region As Region

    ''' <summary>
    ''' psngHeight becomes PlaneWidth, the Y extent, and psngWidth becomes PlaneLength, the X
    ''' extent. Example: start (0,0), height 2 and width 10 give center (5,0), and Draw fills x 0 to
    ''' 10 and y -1 to 1.
    ''' </summary>
    Public Sub New(ByVal ppntStartPoint As PointF, ByVal ppntEndPoint As PointF, ByVal psngHeight As Single, ByVal psngWidth As Single, ByVal pintLayer As Integer)
        Layer = pintLayer
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE 'set default pad style to positive image
        StartPoint = ppntStartPoint
        ' Stored for callers; neither draw routine reads EndPoint.
        EndPoint = ppntEndPoint
        CenterPoint = New PointF(StartPoint.X + (psngWidth / 2), StartPoint.Y)
        PlaneWidth = psngHeight
        PlaneLength = psngWidth
        _planePenShape = eLINE_PEN_SHAPE.SQUARE
    End Sub 'constructor

    Property Layer() As Integer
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
    Property StartPoint() As PointF
        Get
            Return _pntStartPoint
        End Get
        Set(ByVal Value As PointF)
            _pntStartPoint = Value
        End Set
    End Property
    Property EndPoint() As PointF
        Get
            Return _pntEndPoint
        End Get
        Set(ByVal Value As PointF)
            _pntEndPoint = Value
        End Set
    End Property
    Property CenterPoint() As PointF
        Get
            Return _pntCenterPoint
        End Get
        Set(ByVal Value As PointF)
            _pntCenterPoint = Value
        End Set
    End Property
    Property PlaneLength() As Single
        Get
            Return _sngPlaneLength
        End Get
        Set(ByVal Value As Single)
            _sngPlaneLength = Value
        End Set
    End Property
    Property PlaneWidth() As Single
        Get
            Return _sngPlaneWidth
        End Get
        Set(ByVal value As Single)
            _sngPlaneWidth = value
        End Set
    End Property
    ReadOnly Property PlanePenShape() As eLINE_PEN_SHAPE
        Get
            Return _planePenShape
        End Get
    End Property

    Public Sub Draw(ByRef a_gfx As Graphics, ByRef traceColor As Color)
        ' Each call creates a brush and disposes it after the fill. The rectangle is recomputed
        ' from CenterPoint, PlaneLength and PlaneWidth every time, so property changes appear on
        ' the next draw.
        Dim fillBrush As New SolidBrush(traceColor)

        'display the plane fill
        a_gfx.FillRectangle(fillBrush, CenterPoint.X - CSng(PlaneLength / 2.0), CenterPoint.Y - CSng(PlaneWidth / 2.0), PlaneLength, PlaneWidth)
        fillBrush.Dispose()
    End Sub
    Public Sub Draw_TransparentMode(ByRef a_gfx As Graphics, ByRef traceColor As Color)
        ' Alpha 128 of 255 draws the fill at about half opacity over what is already drawn; any
        ' alpha already in traceColor is replaced.
        Dim fillBrush As New SolidBrush(Color.FromArgb(128, traceColor))

        'display the plane fill
        a_gfx.FillRectangle(fillBrush, CenterPoint.X - CSng(PlaneLength / 2.0), CenterPoint.Y - CSng(PlaneWidth / 2.0), PlaneLength, PlaneWidth)
        fillBrush.Dispose()
    End Sub
End Class 'cplane
