' Models one pad on one layer, tied to a signal ID, with a shape, size, center and type, and
' paints it as a filled ellipse or rectangle. The parameterized constructor builds a Region from
' its arguments once, so later property changes move the drawn pad but not the Region. Draw and
' DrawTransparencyMode run the same shape switch. Each replaces the cached brush with one of the
' given color and sets SmoothingMode on the caller's Graphics, which stays set after return.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports CouponEngine.MConstants_MISC

Public NotInheritable Class CCouponPad_Antipad
    Private _intAssociatedSignalID As Integer
    Private _intLayer As Integer
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _PadCenterPoint As PointF
    Private _szePadSize As SizeF
    Private _ePadShape As eSHAPE
    Private _ePadType As ePADTYPE
    Private _region As Region
    ''' <summary>
    ''' Brush from the latest draw call. It is disposed when the next call replaces it.
    ''' </summary>
    Private _clrBrush As SolidBrush

    ''' <summary>
    ''' This is Nothing after the parameterless constructor, or when PadShape matches none of the
    ''' three handled shapes.
    ''' </summary>
    Public ReadOnly Property Region() As Region
        Get
            Return _region
        End Get
    End Property

    Public Property AssociatedSignalID() As Integer
        Get
            Return _intAssociatedSignalID
        End Get
        Set(ByVal Value As Integer)
            _intAssociatedSignalID = Value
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
        ' Overwritten below by NEGATIVE, so the final style is NEGATIVE.
        Style = 0
        PadLayer = 0
        PadShape = eSHAPE.ROUND
        PadSize = New SizeF(0, 0)
        PadCenterPoint = New PointF(0, 0)
        _ePadType = ePADTYPE.NONE
        Style = ePAD_AND_TRACE_RENDERING_STYLE.NEGATIVE
    End Sub

    ''' <summary>
    ''' a_lngLayer is a Long and is stored into the Integer PadLayer through an implicit narrowing
    ''' conversion.
    ''' </summary>
    Public Sub New(ByVal a_intAssociatedSignalID As Integer, ByVal a_pntPadPosition As PointF, _
     ByVal a_ePadShape As eSHAPE, ByVal a_ePadType As ePADTYPE, ByVal a_szePadSize As SizeF, _
     ByVal a_lngLayer As Long)
        AssociatedSignalID = a_intAssociatedSignalID
        PadLayer = a_lngLayer
        PadShape = a_ePadShape
        PadSize = a_szePadSize
        PadCenterPoint = a_pntPadPosition
        PadType = a_ePadType
        'Initialize the style to "NEGATIVE"
        Style = ePAD_AND_TRACE_RENDERING_STYLE.NEGATIVE

        Dim sngRadius As Single
        ' Every handled shape gets a rectangular region. For ROUND it is the circle's bounding
        ' box, so its corners count as inside even though the drawn pad is an ellipse.
        Select Case PadShape
            Case eSHAPE.ROUND
                ' Only the width sets the radius, and that radius offsets both X and Y. Center
                ' (10,10) with size 4x4 gives a box at (8,8) of 4x4.
                sngRadius = PadSize.Width / 2
                _region = New Region(New RectangleF(a_pntPadPosition.X - sngRadius, a_pntPadPosition.Y - sngRadius, _
                 a_szePadSize.Width, a_szePadSize.Height))
            Case eSHAPE.RECTANGLE
                ' Centers the box on the pad. Center (10,10) with size 6x4 gives a top-left corner
                ' of (7,8).
                _region = New Region(New RectangleF(a_pntPadPosition.X - a_szePadSize.Width / 2, _
                 a_pntPadPosition.Y - a_szePadSize.Height / 2, _
                 a_szePadSize.Width, a_szePadSize.Height))
            Case eSHAPE.SQUARE
                _region = New Region(New RectangleF(a_pntPadPosition.X - a_szePadSize.Width / 2, _
                 a_pntPadPosition.Y - a_szePadSize.Height / 2, _
                 a_szePadSize.Width, a_szePadSize.Height))
        End Select
    End Sub

    ''' <summary>
    ''' Concatenates each property followed by " | ", including the last one.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim strReturn As String = ""
        Dim strSpacer As String = " | "


        strReturn = strReturn & _
         "Associated_Signal_ID=" & AssociatedSignalID & strSpacer & _
         "PadLayer=" & PadLayer & strSpacer & _
         "PadType=" & PadType.ToString & strSpacer & _
         "Position=" & PadCenterPoint.ToString & strSpacer & _
         "Style=" & Style.ToString & strSpacer & _
         "Shape=" & PadShape.ToString & strSpacer & _
         "Size=" & PadSize.ToString & strSpacer & ""

        Return strReturn
    End Function


    ''' <summary>
    ''' Antialiasing is turned on only for the ellipse. Rectangles use SmoothingMode.None, so their
    ''' edges are not blended.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)

        ' A PadShape other than these three draws nothing, although the brush is still created.
        Select Case PadShape
            Case eSHAPE.ROUND
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                Dim sngRadius As Single
                sngRadius = PadSize.Width / 2
                a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - sngRadius, PadCenterPoint.Y - sngRadius, _
                 PadSize.Width, PadSize.Height)

            Case eSHAPE.RECTANGLE
                a_gfx.SmoothingMode = SmoothingMode.None
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - PadSize.Width / 2, _
                 PadCenterPoint.Y - PadSize.Height / 2, _
                 PadSize.Width, PadSize.Height)

            Case eSHAPE.SQUARE
                a_gfx.SmoothingMode = SmoothingMode.None
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - PadSize.Width / 2, _
                 PadCenterPoint.Y - PadSize.Height / 2, _
                 PadSize.Width, PadSize.Height)
        End Select
    End Sub

    ''' <summary>
    ''' Draws exactly as Draw does. Any see-through effect comes only from the alpha channel of
    ''' padColor.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)

        Select Case PadShape
            Case eSHAPE.ROUND
                a_gfx.SmoothingMode = SmoothingMode.AntiAlias
                Dim sngRadius As Single
                sngRadius = PadSize.Width / 2
                a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - sngRadius, PadCenterPoint.Y - sngRadius, _
                 PadSize.Width, PadSize.Height)

            Case eSHAPE.RECTANGLE
                a_gfx.SmoothingMode = SmoothingMode.None
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - PadSize.Width / 2, _
                 PadCenterPoint.Y - PadSize.Height / 2, _
                 PadSize.Width, PadSize.Height)

            Case eSHAPE.SQUARE
                a_gfx.SmoothingMode = SmoothingMode.None
                a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - PadSize.Width / 2, _
                 PadCenterPoint.Y - PadSize.Height / 2, _
                 PadSize.Width, PadSize.Height)
        End Select
    End Sub
End Class
