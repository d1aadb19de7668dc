' Models a ground pad with an ID, layer, shape, size and center, and paints it as a filled ellipse
' or rectangle. The constructors store half the width and half the height once. The parameterized
' constructor also builds a rectangular Region from those halves, and Draw and
' DrawTransparencyMode use the same halves as offsets from PadCenterPoint. Because the halves and
' the Region are fixed at construction, changing PadSize later alters the drawn size but not the
' offsets or the Region. Each draw call swaps in a new brush of the given color and leaves its
' SmoothingMode on the caller's Graphics.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports CouponEngine.MConstants_MISC

Public NotInheritable Class CCouponPad_Ground
    Private _intGroundID As Integer
    Private _intLayer As Integer
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _PadCenterPoint As PointF
    Private _szePadSize As SizeF
    Private _ePadShape As eSHAPE
    Private _ePadType As ePADTYPE
    Private _region As Region
    Private _clrBrush As SolidBrush
    ''' <summary>
    ''' Half of PadSize.Width at construction. ROUND uses it for both the X and the Y offset.
    ''' </summary>
    Private _sngHalfPadWidth As Single
    ''' <summary>
    ''' Half of PadSize.Height at construction. Only the RECTANGLE and SQUARE cases use it.
    ''' </summary>
    Private _sngHalfPadHeight As Single
    Private _blnDisplayOn As Boolean

    Public Property DisplayOn() As Boolean
        Get
            Return _blnDisplayOn
        End Get
        Set(ByVal value As Boolean)
            _blnDisplayOn = value
        End Set
    End Property

    ''' <summary>
    ''' This is Nothing after the parameterless constructor, or for a shape outside the three
    ''' handled ones.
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
        Set(ByVal Value As Integer)
            _intGroundID = Value
        End Set
    End Property

    Public Property PadType() As ePADTYPE
        Get
            Return _ePadType
        End Get
        Set(ByVal Value As ePADTYPE)
            _ePadType = Value
        End Set
    End Property

    Public Property PadLayer() As Integer
        Get
            Return _intLayer
        End Get
        Set(ByVal Value As Integer)
            _intLayer = Value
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

    Public Property PadShape() As eSHAPE
        Get
            Return _ePadShape
        End Get
        Set(ByVal Value As eSHAPE)
            _ePadShape = Value
        End Set
    End Property

    Public Property PadSize() As SizeF
        Get
            Return _szePadSize
        End Get
        Set(ByVal Value As SizeF)
            _szePadSize = Value
        End Set
    End Property

    Public Property PadCenterPoint() As PointF
        Get
            Return _PadCenterPoint
        End Get
        Set(ByVal Value As PointF)
            _PadCenterPoint = Value
        End Set
    End Property

    Public Sub New()
        GroundID = 0
        PadLayer = 0
        PadShape = eSHAPE.ROUND
        PadSize = New SizeF(0, 0)
        PadCenterPoint = New PointF(0, 0)
        _ePadType = ePADTYPE.NONE
        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
    End Sub

    Public Sub New(ByVal a_intGroundID As Integer, ByVal a_pntPadPosition As PointF, _
     ByVal a_ePadShape As eSHAPE, ByVal a_ePadType As ePADTYPE, ByVal a_szePadSize As SizeF, _
     ByVal a_lngLayer As Long)
        GroundID = a_intGroundID
        ' The Long argument is narrowed implicitly into the Integer PadLayer.
        PadLayer = a_lngLayer
        PadShape = a_ePadShape
        PadSize = a_szePadSize
        PadCenterPoint = a_pntPadPosition
        _ePadType = a_ePadType
        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE

        ' All three cases produce a rectangular region, so a ROUND pad's region is its bounding
        ' box, corners included.
        Select Case PadShape
            Case eSHAPE.ROUND
                ' ROUND offsets Y by the half width as well. Center (10,10) with size 4x4 gives a
                ' box at (8,8) of 4x4.
                _region = New Region(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, _
                 a_pntPadPosition.Y - _sngHalfPadWidth, PadSize.Width, PadSize.Height))
            Case eSHAPE.RECTANGLE
                ' Center (10,10) with size 6x4 gives halves of 3 and 2, and so a top-left corner
                ' of (7,8).
                _region = New Region(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, _
                 a_pntPadPosition.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height))
            Case eSHAPE.SQUARE
                _region = New Region(New RectangleF(a_pntPadPosition.X - _sngHalfPadWidth, _
                 a_pntPadPosition.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height))
        End Select
    End Sub

    ''' <summary>
    ''' Each field is followed by " | ", including the last one.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strReturn As String = ""
        Dim strSpacer As String = " | "

        strReturn = strReturn & _
         "Ground_ID=" & GroundID & strSpacer & _
         "PadLayer=" & PadLayer & strSpacer & _
         "PadType=" & PadType.ToString & strSpacer & _
         "Style=" & Style.ToString & strSpacer & _
         "Position=" & PadCenterPoint.ToString & strSpacer & _
         "Shape=" & PadShape.ToString & strSpacer & _
         "Size=" & PadSize.ToString & strSpacer & ""

        Return strReturn
    End Function


    Public Sub Draw(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)
        ' Reset to None first so rectangles are drawn unblended even if an earlier call left
        ' antialiasing on. Only ROUND switches it back on.
        a_gfx.SmoothingMode = SmoothingMode.None
        ' A shape outside these three cases draws nothing, although the brush has already been
        ' replaced.
        Select Case PadShape
            Case eSHAPE.ROUND
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadWidth, _
                 PadSize.Width, PadSize.Height)
            Case eSHAPE.RECTANGLE
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, _
                 PadSize.Width, PadSize.Height)
            Case eSHAPE.SQUARE
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, _
                 PadSize.Width, PadSize.Height)
        End Select
    End Sub

    ''' <summary>
    ''' Produces the same output as Draw. Any transparency comes from the alpha of padColor.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)
        ' Antialiasing is cleared here and turned on again only for ROUND, as in Draw.
        a_gfx.SmoothingMode = SmoothingMode.None
        Select Case PadShape
            Case eSHAPE.ROUND
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadWidth, _
                 PadSize.Width, PadSize.Height)
            Case eSHAPE.RECTANGLE
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, _
                 PadSize.Width, PadSize.Height)
            Case eSHAPE.SQUARE
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, _
                 PadSize.Width, PadSize.Height)
        End Select
    End Sub
End Class
