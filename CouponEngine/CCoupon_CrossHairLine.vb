Option Strict On
Option Explicit On

Imports System.Drawing.Drawing2D
Imports CouponEngine.MConstants_MISC

''' <summary>
''' One line of a cross-hair (registration mark) in the ident colour, from StartPoint to EndPoint,
''' LineWidth wide with round caps.
''' </summary>
Public NotInheritable Class CCoupon_CrossHairLine
    Private ReadOnly _intLayer As Integer
    Private ReadOnly _pntStartPoint As PointF
    Private ReadOnly _pntEndPoint As PointF
    Private ReadOnly _sngLineWidth As Single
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

    Public ReadOnly Property LineWidth() As Single
        Get
            Return _sngLineWidth
        End Get
    End Property

    Public ReadOnly Property TracePenShape() As eTRACE_PEN_SHAPE
        Get
            Return eTRACE_PEN_SHAPE.ROUND
        End Get
    End Property

    Public Sub New(ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF, ByVal a_sngLineWidth As Single, ByVal a_intLayer As Integer)
        _pntStartPoint = a_pntStartPoint
        _pntEndPoint = a_pntEndPoint
        _sngLineWidth = a_sngLineWidth
        _intLayer = a_intLayer
        _clrThicknessPen = New Pen(Color.White, _sngLineWidth) With {.StartCap = LineCap.Round, .EndCap = LineCap.Round}
    End Sub

    ''' <summary>
    ''' Takes the same colours as CCouponTrace.Draw. A cross-hair line is never highlighted, so it
    ''' is always drawn in identColor.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef identColor As Color, ByRef highlightColor As Color)
        _clrThicknessPen.Color = identColor
        a_gfx.DrawLine(_clrThicknessPen, _pntStartPoint, _pntEndPoint)
    End Sub
End Class
