' Models one ground contact pad on a coupon: its ID, layer, rendering style and its geometry
' (center, size, shape, orientation). The six-argument constructor stores the geometry and derives
' a rectangular Region from it once. The parameterless constructor sets only ID, layer and style,
' so Region stays Nothing there. Changing geometry properties later does not recompute Region.
' Draw and DrawTransparencyMode fill the same shape at the same place, using a brush field that is
' rebuilt on every call.
Imports CouponEngine.MConstants_MISC
Imports System.Drawing.Drawing2D

Public NotInheritable Class CCouponGroundContactPad
#Region "Class member variable definitions..."
Private _intGroundID As Integer
Private _intLayer As Integer
Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
Private _CenterPoint As PointF
Private _szePadSize As SizeF
Private _ePadShape As eSHAPE
Private _ePadOrientation As eORIENTATION
Private _pntStartPoint As PointF
Private _pntEndPoint As PointF
''' <summary>
''' Set only by the six-argument constructor; none of the property setters refresh it.
''' </summary>
Private _region As Region
''' <summary>
''' Brush from the most recent draw call. Each call disposes the previous one before replacing it,
''' and the last one stays alive with the pad.
''' </summary>
Private _clrBrush As SolidBrush
#End Region
#Region "Class property definitions..."
''' <summary>
''' Returns the stored Region object itself, so a caller that transforms or disposes it changes this
''' pad's area too.
''' </summary>
Public ReadOnly Property Region() As Region
    Get
        Return _region
    End Get
End Property
Public Property GroundID() As Integer
    Get
        Return _intGroundID
    End Get
    Set(ByVal value As Integer)
        _intGroundID = value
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
Public Property Style() As ePAD_AND_TRACE_RENDERING_STYLE
    Get
        Return _eStyle
    End Get
    Set(ByVal value As ePAD_AND_TRACE_RENDERING_STYLE)
        _eStyle = value
    End Set
End Property
Public Property PadShape() As eSHAPE
    Get
        Return _ePadShape
    End Get
    Set(ByVal value As eSHAPE)
        _ePadShape = value
    End Set
End Property
Public Property PadSize() As SizeF
    Get
        Return _szePadSize
    End Get
    Set(ByVal value As SizeF)
        _szePadSize = value
    End Set
End Property
Public Property CenterPoint() As PointF
    Get
        Return _CenterPoint
    End Get
    Set(ByVal value As PointF)
        _CenterPoint = value
    End Set
End Property
Public Property PadOrientation() As eORIENTATION
    Get
        Return _ePadOrientation
    End Get
    Set(ByVal value As eORIENTATION)
        _ePadOrientation = value
    End Set
End Property
#End Region
''' <summary>
''' Center and size stay at their zero defaults and Region stays Nothing.
''' </summary>
Public Sub New()
    GroundID = 0&
    Layer = 0&
    Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
End Sub
Public Sub New(ByVal pintGroundID As Integer, _
                ByVal ppntCenterPosition As PointF, _
                ByVal pePadShape As eSHAPE, _
                ByVal pszePadSize As SizeF, _
                ByVal pintLayer As Integer, _
                ByVal peOrientation As eORIENTATION)
    Me.GroundID = pintGroundID
    Me.CenterPoint = ppntCenterPosition
    Me.Layer = pintLayer
    Me.PadShape = pePadShape
    Me.PadSize = pszePadSize
    Me.Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
    Me.PadOrientation = peOrientation
    ' For every handled shape, including ROUND, Region is a bounding rectangle around the given
    ' point. For example, center (10,10) with size 4x6 as RECTANGLE gives left 8, top 7, width 4,
    ' height 6. A shape not listed here leaves Region as Nothing.
    Select Case Me.PadShape
        Case eSHAPE.ROUND
            ' For ROUND, both the left and top offsets use half the width, while the box height is
            ' taken from PadSize.Height.
            Dim sngRadius As Single = Me.PadSize.Width / 2.0!
            _region = New Region(New RectangleF(ppntCenterPosition.X - sngRadius, ppntCenterPosition.Y - sngRadius, Me.PadSize.Width, Me.PadSize.Height))
        Case eSHAPE.RECTANGLE
            _region = New Region(New RectangleF(ppntCenterPosition.X - Me.PadSize.Width / 2.0!, ppntCenterPosition.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height))
        Case eSHAPE.SQUARE
            _region = New Region(New RectangleF(ppntCenterPosition.X - Me.PadSize.Width / 2.0!, ppntCenterPosition.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height))
    End Select
End Sub
    ''' <summary>
    ''' Builds one line with every field followed by " | ", including after the last, e.g.
    ''' "Ground_ID=3 | PadLayer=1 | Style=POSITIVE | ...".
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strString As String = ""
        Dim delim = " | "
        strString += "Ground_ID=" & CStr(Me.GroundID) & delim
        strString += "PadLayer=" & CStr(Layer) & delim
        strString += "Style=" & Style.ToString & delim
        strString += "Position=" & CenterPoint.ToString & delim
        strString += "Shape=" & PadShape.ToString & delim
        strString += "Size=" & PadSize.ToString & delim
        strString += "Orientation=" & PadOrientation.ToString & delim
        Return strString
    End Function
    ''' <summary>
    ''' Graphics and color are passed ByRef but never reassigned. ROUND turns anti-aliasing on and
    ''' the rectangular shapes turn it off, and that setting stays on the caller's Graphics after
    ''' return.
    ''' </summary>
    Public Sub Draw(ByRef pgfx As Graphics, ByRef padColor As Color)

        ' Disposing before replacing keeps repeated redraws from leaving undisposed brushes
        ' behind.
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)
    Select Case Me.PadShape
        Case eSHAPE.ROUND
            pgfx.SmoothingMode = SmoothingMode.AntiAlias
            Dim sngRadius As Single = Me.PadSize.Width / 2.0!
            ' Fills the same box that the constructor used for a ROUND Region, so the disc sits
            ' inside that rectangle.
            pgfx.FillEllipse(_clrBrush, Me.CenterPoint.X - sngRadius, Me.CenterPoint.Y - sngRadius, Me.PadSize.Width, Me.PadSize.Height)
        Case eSHAPE.RECTANGLE
            pgfx.SmoothingMode = SmoothingMode.None
            pgfx.FillRectangle(_clrBrush, Me.CenterPoint.X - Me.PadSize.Width / 2.0!, Me.CenterPoint.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height)
        Case eSHAPE.SQUARE
            pgfx.SmoothingMode = SmoothingMode.None
            pgfx.FillRectangle(_clrBrush, Me.CenterPoint.X - Me.PadSize.Width / 2.0!, Me.CenterPoint.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height)
    End Select
End Sub
''' <summary>
''' Performs the same fills as Draw; any transparency can come only from the alpha channel of the
''' color passed in.
''' </summary>
Public Sub DrawTransparencyMode(ByRef pgfx As Graphics, ByRef padColor As Color)
    If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
    _clrBrush = New SolidBrush(padColor)
    Select Case Me.PadShape
        Case eSHAPE.ROUND
            pgfx.SmoothingMode = SmoothingMode.AntiAlias
            Dim sngRadius As Single = Me.PadSize.Width / 2.0!
            pgfx.FillEllipse(_clrBrush, Me.CenterPoint.X - sngRadius, Me.CenterPoint.Y - sngRadius, Me.PadSize.Width, Me.PadSize.Height)
        Case eSHAPE.RECTANGLE
            pgfx.SmoothingMode = SmoothingMode.None
            pgfx.FillRectangle(_clrBrush, Me.CenterPoint.X - Me.PadSize.Width / 2.0!, Me.CenterPoint.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height)
        Case eSHAPE.SQUARE
            pgfx.SmoothingMode = SmoothingMode.None
            pgfx.FillRectangle(_clrBrush, Me.CenterPoint.X - Me.PadSize.Width / 2.0!, Me.CenterPoint.Y - Me.PadSize.Height / 2.0!, Me.PadSize.Width, Me.PadSize.Height)
    End Select
End Sub
End Class
