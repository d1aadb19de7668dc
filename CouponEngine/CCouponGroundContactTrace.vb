' Holds one straight ground-contact trace segment of a coupon and paints it with GDI+. The
' constructor fixes the geometry and builds one round-capped pen at the trace width. It also
' decides once, through IsDiagonal, whether drawing needs anti-aliasing. Draw and
' DrawTransparencyMode then reuse that pen and smoothing choice, and only swap in the colour the
' caller passes.
Imports System.Drawing.Drawing2D

Public Class CCouponGroundContactTrace
    Private _strStructureID As String
    Private _intLayer As Integer
    Private _eStyle As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE
    Private _pntStartPoint As PointF
    Private _pntEndPoint As PointF
    Private _sngTraceWidth As Single
    Private _traceShape As MConstants_MISC.eTRACE_PEN_SHAPE
    Private _region As Region
    ''' <summary>
    ''' Assigned once in the constructor from IsDiagonal, so later changes to StartPoint or EndPoint
    ''' update neither it nor the smoothing mode.
    ''' </summary>
    Private ReadOnly _blnIsDiagonal As Boolean = False
    Private ReadOnly _smoothingMode As SmoothingMode = SmoothingMode.None
    ''' <summary>
    ''' One pen shared by every draw call of this trace. Its width is copied from TraceWidth at
    ''' construction, so setting TraceWidth afterwards does not change the drawn width.
    ''' </summary>
    Private ReadOnly _clrThicknessPen As Pen

    Public Property StructureID() As String
        Get
            Return _strStructureID
        End Get
        Set(ByVal value As String)
            _strStructureID = value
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

    Public Property Style() As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return _eStyle
        End Get
        Set(ByVal value As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = value
        End Set
    End Property

    Public Property StartPoint() As PointF
        Get
            Return _pntStartPoint
        End Get
        Set(ByVal value As PointF)
            _pntStartPoint = value
        End Set
    End Property

    Public Property EndPoint() As PointF
        Get
            Return _pntEndPoint
        End Get
        Set(ByVal value As PointF)
            _pntEndPoint = value
        End Set
    End Property

    Public Property TracePenShape() As MConstants_MISC.eTRACE_PEN_SHAPE
        Get
            Return _traceShape
        End Get
        Set(ByVal value As MConstants_MISC.eTRACE_PEN_SHAPE)
            _traceShape = value
        End Set
    End Property

    Public Property TraceWidth() As Single
        Get
            Return _sngTraceWidth
        End Get
        Set(ByVal value As Single)
            _sngTraceWidth = value
        End Set
    End Property

    Public Sub New(ByVal a_intStructureID As Integer, ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF, ByVal a_sngTraceWidth As Single, ByVal a_intLayer As Integer, ByVal a_TraceType As MConstants_MISC.eTRACETYPE)
        StructureID = CStr(a_intStructureID)
        Layer = a_intLayer
        Style = MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        StartPoint = a_pntStartPoint
        EndPoint = a_pntEndPoint
        TraceWidth = a_sngTraceWidth
        _clrThicknessPen = New Pen(Color.White, TraceWidth)
        TracePenShape = MConstants_MISC.eTRACE_PEN_SHAPE.ROUND
        ' Round caps add half the width past each end, so a 10-wide trace from (0,0) to (100,0)
        ' covers x from -5 to 105.
        _clrThicknessPen.StartCap = LineCap.Round
        _clrThicknessPen.EndCap = LineCap.Round
        ' Must follow the StartPoint and EndPoint assignments above, because IsDiagonal reads
        ' those properties.
        _blnIsDiagonal = IsDiagonal()
        If _blnIsDiagonal Then
            _smoothingMode = SmoothingMode.AntiAlias
        End If
    End Sub

    Public Overrides Function ToString() As String
        Dim strSeparator As String
        Dim strResult As String = ""
        ' Every field, including the last, is followed by this separator, so the result ends in "
        ' | " and two tabs after the Width value.
        strSeparator = " | " & vbTab & vbTab
        strResult = strResult & "Structure_ID=" & _strStructureID & strSeparator
        strResult = strResult & "Layer=" & CStr(Layer) & strSeparator
        strResult = strResult & "Style=" & Style.ToString() & strSeparator
        strResult = strResult & "Start=" & StartPoint.ToString() & strSeparator
        strResult = strResult & "End=" & EndPoint.ToString() & strSeparator
        strResult = strResult & "Width=" & TraceWidth.ToString() & strSeparator
        Return strResult
    End Function

    Public Sub Draw(ByRef a_gfx As Graphics, ByRef GNDContactTraceColor As Color)
        ' The mode is left set on the caller's Graphics, so later drawing on it inherits AntiAlias
        ' or None from this trace.
        a_gfx.SmoothingMode = _smoothingMode
        _clrThicknessPen.Color = GNDContactTraceColor
        a_gfx.DrawLine(_clrThicknessPen, StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
    End Sub

    ''' <summary>
    ''' Runs the same steps as Draw, so any transparency comes only from the alpha of the colour
    ''' passed in.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef GNDContactTraceColor As Color)
        a_gfx.SmoothingMode = _smoothingMode
        _clrThicknessPen.Color = GNDContactTraceColor
        a_gfx.DrawLine(_clrThicknessPen, StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
    End Sub

    ''' <summary>
    ''' Returns False when the ends share an X or a Y, so (0,0)-(5,0), (3,1)-(3,9) and a zero-length
    ''' segment are not diagonal, while (0,0)-(3,4) is. The test is exact float equality, so ends
    ''' 0.0001 apart in X and Y count as diagonal.
    ''' </summary>
    Private Function IsDiagonal() As Boolean
        Dim blnResult As Boolean = True
        If StartPoint.X = EndPoint.X OrElse StartPoint.Y = EndPoint.Y Then
            blnResult = False
        End If
        Return blnResult
    End Function
End Class
