' Holds one hole's placement, size, layer span, type and rendering style, and paints it as a
' filled ellipse on a caller's Graphics. Both constructors store their values through the
' properties and then derive a radius from HoleSize.Width. Draw combines that stored radius with
' HoleCenterPoint to place the ellipse, so the radius always reflects the size given at
' construction.
Imports System.Drawing.Drawing2D

Imports CouponEngine.MConstants_MISC

Public NotInheritable Class CCouponHole
    Private _strStructureID As String
    Private _intStartLayer As Integer
    Private _intEndLayer As Integer
    Private _eHoleShape As eSHAPE
    Private _pntHoleCenterPoint As PointF
    Private _szeHoleSize As SizeF
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    ''' <summary>
    ''' Half of HoleSize.Width, set only by the constructors. Assigning HoleSize afterwards leaves
    ''' it unchanged, and Draw then offsets by the old radius.
    ''' </summary>
    Private _sngRadius As Single
    Private _eHoleType As eHOLE_TYPE
    Private _blnDisplayOn As Boolean

    Public Property DisplayOn() As Boolean
        Get
            Return _blnDisplayOn
        End Get
        Set(ByVal value As Boolean)
            _blnDisplayOn = value
        End Set
    End Property

    Public Property StructureID() As String
        Get
            Return _strStructureID
        End Get
        Set(ByVal Value As String)
            _strStructureID = Value
        End Set
    End Property

    Public Property HoleShape() As eSHAPE
        Get
            Return _eHoleShape
        End Get
        Set(ByVal value As eSHAPE)
            _eHoleShape = value
        End Set
    End Property


    Public Property EndLayer() As Integer
        Get
            Return _intEndLayer
        End Get
        Set(ByVal Value As Integer)
            _intEndLayer = Value
        End Set
    End Property

    Public Property StartLayer() As Integer
        Get
            Return _intStartLayer
        End Get
        Set(ByVal Value As Integer)
            _intStartLayer = Value
        End Set
    End Property

    Public Property HoleCenterPoint() As PointF
        Get
            Return _pntHoleCenterPoint
        End Get
        Set(ByVal Value As PointF)
            _pntHoleCenterPoint = Value
        End Set
    End Property

    Public Property HoleSize() As SizeF
        Get
            Return _szeHoleSize
        End Get
        Set(ByVal Value As SizeF)
            _szeHoleSize = Value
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

    Public Property HoleType() As eHOLE_TYPE
        Get
            Return _eHoleType
        End Get
        Set(ByVal Value As eHOLE_TYPE)
            _eHoleType = Value
        End Set
    End Property

    Public Sub New()
        ' StructureID is a String, so this stores the text "0". The parameterized constructor
        ' likewise converts its Integer argument to text.
        StructureID = 0
        StartLayer = 0
        EndLayer = 0
        HoleSize = New SizeF(0, 0)
        HoleCenterPoint = New PointF(0, 0)
        Style = ePAD_AND_TRACE_RENDERING_STYLE.NEGATIVE
        ' With the zero size above, this radius is 0.
        _sngRadius = HoleSize.Width / 2
        HoleType = eHOLE_TYPE.NORMAL
    End Sub

    Public Sub New(ByVal a_intStructureID As Integer, ByVal a_pntHolePosition As PointF, _
     ByVal a_pntHoleSize As SizeF, ByVal a_lngStartLayer As Integer, ByVal a_lngEndLayer As Integer, _
     ByVal a_eHoleType As eHOLE_TYPE)
        StructureID = a_intStructureID
        StartLayer = a_lngStartLayer
        EndLayer = a_lngEndLayer
        HoleSize = a_pntHoleSize
        HoleCenterPoint = a_pntHolePosition
        HoleShape = eSHAPE.ROUND
        Style = ePAD_AND_TRACE_RENDERING_STYLE.NEGATIVE
        _sngRadius = HoleSize.Width / 2
        HoleType = a_eHoleType
    End Sub


    ''' <summary>
    ''' Fills the hole in holeColor with antialiasing, and the SmoothingMode change stays on a_gfx
    ''' after the call. For example, center (10, 20) with size 4x4 gives radius 2 and a bounding box
    ''' at (8, 18) of 4x4.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef holeColor As Color)
        Dim sngOnePixelWidth As Single
        sngOnePixelWidth = 1 / (a_gfx.DpiX)

        Dim clrOutline As Pen = New Pen(holeColor, sngOnePixelWidth)
        Dim clrBrush As SolidBrush = New SolidBrush(holeColor)
        a_gfx.SmoothingMode = SmoothingMode.AntiAlias
        ' The top-left corner is the center minus the stored radius on both axes, and HoleSize
        ' supplies the box's width and height.
        a_gfx.FillEllipse(clrBrush, HoleCenterPoint.X - _sngRadius, HoleCenterPoint.Y - _sngRadius, _
         HoleSize.Width, HoleSize.Height)
        ' Both GDI+ objects are created on each call and released here before returning.
        clrBrush.Dispose()
        clrOutline.Dispose()
    End Sub
End Class
