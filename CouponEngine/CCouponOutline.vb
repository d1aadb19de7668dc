' Describes one straight outline segment between two points with a stroke width, reports it as
' text, and strokes it on a caller's Graphics with a square-capped pen. The constructor fixes the
' pen shape to SQUARE and the style to POSITIVE. Draw builds a fresh pen from OutlineWidth on
' every call and keeps it in a field until the next call replaces it.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports CouponEngine.MConstants_MISC
Imports System.Text

Public NotInheritable Class CCouponOutline
    Private _pntStartPoint As PointF
    Private _pntEndPoint As PointF
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _sngOutlineWidth As Single
    Private ReadOnly _outlinePenShape As eLINE_PEN_SHAPE
    ''' <summary>
    ''' Pen from the most recent Draw call. It is disposed only when Draw runs again.
    ''' </summary>
    Private _clrThicknessPen_Square As Pen
    Private _region As Region

    Public Property StartPoint() As PointF
        Get
            Return _pntStartPoint
        End Get

        Set(ByVal Value As PointF)
            _pntStartPoint = Value
        End Set
    End Property

    Public Property EndPoint() As PointF
        Get
            Return _pntEndPoint
        End Get

        Set(ByVal Value As PointF)
            _pntEndPoint = Value
        End Set
    End Property

    Public Property Style() As ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return _eStyle
        End Get
        Set(ByVal Value As ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = Value
        End Set
    End Property

    Public Property OutlineWidth() As Single
        Get
            Return _sngOutlineWidth
        End Get
        Set(ByVal Value As Single)
            _sngOutlineWidth = Value
        End Set
    End Property

    Public ReadOnly Property OutlinePenShape() As eLINE_PEN_SHAPE
        Get
            Return _outlinePenShape
        End Get
    End Property

    ''' <summary>
    ''' Produces text such as "Style=POSITIVE | Start={X=0, Y=0} | End={X=10, Y=0} | Width=2 | ",
    ''' with a trailing spacer.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strReturn As StringBuilder = New StringBuilder("")
        Dim strSpacer As String = " | "

        strReturn.Append("Style=" & Style.ToString & strSpacer)
        strReturn.Append("Start=" & Me.StartPoint.ToString & strSpacer)
        strReturn.Append("End=" & Me.EndPoint.ToString & strSpacer)
        strReturn.Append("Width=" & Me._sngOutlineWidth.ToString & strSpacer)
        Return strReturn.ToString
    End Function

    Public Sub New(ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF, _
     ByVal a_sngOutlineWidth As Single)
        StartPoint = a_pntStartPoint
        EndPoint = a_pntEndPoint
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        _outlinePenShape = eLINE_PEN_SHAPE.SQUARE
        OutlineWidth = a_sngOutlineWidth
    End Sub


    ''' <summary>
    ''' Square caps extend the stroke by half the width past each end. A width of 2 from (0,0) to
    ''' (10,0) covers x from -1 to 11 and y from -1 to 1.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef traceColor As Color)
        ' Releases the previous call's pen before creating a new one, so each outline holds at
        ' most one pen.
        If _clrThicknessPen_Square IsNot Nothing Then _clrThicknessPen_Square.Dispose()
        _clrThicknessPen_Square = New Pen(traceColor, OutlineWidth) With _
         {
          .StartCap = LineCap.Square,
          .EndCap = LineCap.Square
         }
        a_gfx.DrawLine(_clrThicknessPen_Square, StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
    End Sub
End Class
