Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports CouponEngine.MConstants_MISC

''' <summary>
''' A strip cleared out of a plane layer around a trace, from StartPoint to EndPoint, drawn with a
''' pen AntiTraceWidth wide whose caps follow AntiTracePenShape.
''' </summary>
Public NotInheritable Class CCouponAnti_Trace
    Private ReadOnly _intLayer As Integer
    Private ReadOnly _pntStartPoint As PointF
    Private ReadOnly _pntEndPoint As PointF
    Private ReadOnly _sngAntiTraceWidth As Single
    Private ReadOnly _antiTraceShape As eTRACE_PEN_SHAPE
    ''' <summary>
    ''' Starts as None; only the constructor can raise it to AntiAlias, and Draw applies it to the
    ''' Graphics.
    ''' </summary>
    Private ReadOnly _smoothingMode As SmoothingMode = SmoothingMode.None
    Private ReadOnly _clrThicknessPen As Pen

    Public ReadOnly Property Layer() As Integer
        Get
            Return _intLayer
        End Get
    End Property

    Public ReadOnly Property StartPoint() As PointF
        Get
            Return _pntStartPoint
        End Get
    End Property

    Public ReadOnly Property EndPoint() As PointF
        Get
            Return _pntEndPoint
        End Get
    End Property

    Public ReadOnly Property AntiTraceWidth() As Single
        Get
            Return _sngAntiTraceWidth
        End Get
    End Property

    Public ReadOnly Property AntiTracePenShape() As eTRACE_PEN_SHAPE
        Get
            Return _antiTraceShape
        End Get
    End Property

    ''' <summary>
    ''' Diagonal anti-traces are anti-aliased; a_blnForceAntiAlias smooths straight ones too.
    ''' </summary>
    Public Sub New(ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF, ByVal a_sngAntiTraceWidth As Single,
                   ByVal a_intLayer As Integer, ByVal a_eEndShape As eTRACE_PEN_SHAPE, ByVal a_blnForceAntiAlias As Boolean)
        _pntStartPoint = a_pntStartPoint
        _pntEndPoint = a_pntEndPoint
        _sngAntiTraceWidth = a_sngAntiTraceWidth
        _intLayer = a_intLayer
        _antiTraceShape = a_eEndShape

        ' White is only an initial colour, because Draw sets the pen colour on every call. ROUND
        ' gives round caps and any other shape gives square caps, which reach half the width past
        ' each end. For example, width 10 from (0,0) to (100,0) covers x from -5 to 105.
        _clrThicknessPen = New Pen(Color.White, _sngAntiTraceWidth)
        If _antiTraceShape = eTRACE_PEN_SHAPE.ROUND Then
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        Else
            _clrThicknessPen.StartCap = LineCap.Square
            _clrThicknessPen.EndCap = LineCap.Square
        End If

        ' Smoothing applies when forced or when both X and Y differ. (0,0) to (10,0) stays None,
        ' while (0,0) to (10,5) becomes AntiAlias. A zero-length strip has equal X and Y, so it
        ' stays None.
        If a_blnForceAntiAlias OrElse (_pntStartPoint.X <> _pntEndPoint.X AndAlso _pntStartPoint.Y <> _pntEndPoint.Y) Then
            _smoothingMode = SmoothingMode.AntiAlias
        End If
    End Sub

    Public Sub Draw(ByRef a_gfx As Graphics, ByRef antiTraceColor As Color)
        ' The Graphics keeps this smoothing mode after the call, so later drawing on it inherits
        ' it.
        a_gfx.SmoothingMode = _smoothingMode
        ' The shared pen keeps this colour until the next call sets another.
        _clrThicknessPen.Color = antiTraceColor
        a_gfx.DrawLine(_clrThicknessPen, _pntStartPoint, _pntEndPoint)
    End Sub

    ''' <summary>
    ''' Same as Draw; the transparency comes from the alpha of the colour passed in.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef antiTraceColor As Color)
        ' Any change to Draw changes this method too.
        Draw(a_gfx, antiTraceColor)
    End Sub
End Class
