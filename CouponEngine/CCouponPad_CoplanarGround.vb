' Models a round coplanar-ground pad on one layer, keyed by a structure ID, and paints it as an
' antialiased filled ellipse. The parameterized constructor sets the shape to ROUND, the type to
' COPLANAR_GROUND and the style to POSITIVE, and derives the radius from the width. It then builds
' an elliptical Region from the same box that Draw and DrawTransparencyMode fill. Radius and
' Region are computed once, so later changes to PadSize or PadCenterPoint alter the drawing
' without updating either.
Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports CouponEngine.MConstants_MISC

Public NotInheritable Class CCouponPad_CoplanarGround
    Private _strStructureID As String
    Private _intLayer As Integer
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _PadCenterPoint As PointF
    Private _szePadSize As SizeF
    Private _ePadShape As eSHAPE
    Private _ePadType As ePADTYPE
    Private _region As Region
    ''' <summary>
    ''' Half of PadSize.Width at construction. It is exposed as PadRadius and used as the offset on
    ''' both axes.
    ''' </summary>
    Private _sngRadius As Single
    Private _clrBrush As SolidBrush

    Public ReadOnly Property Region() As Region
        Get
            Return _region
        End Get
    End Property

    Public ReadOnly Property PadRadius() As Single
        Get
            Return _sngRadius
        End Get
    End Property

    Public Property StructureID() As String
        Get
            Return _strStructureID
        End Get
        Set(ByVal Value As String)
            _strStructureID = Value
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
        ' StructureID is a String, so 0 is stored as the text "0".
        StructureID = 0
        PadLayer = 0
        PadShape = eSHAPE.ROUND
        PadSize = New SizeF(0, 0)
        PadCenterPoint = New PointF(0, 0)
        _ePadType = ePADTYPE.NONE
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        ' With the empty size above, this is zero.
        _sngRadius = PadSize.Width / 2
    End Sub

    Public Sub New(ByVal a_intStructureID As Integer, ByVal a_pntPadPosition As PointF, _
     ByVal a_szePadSize As SizeF, ByVal a_intLayer As Integer)
        StructureID = a_intStructureID
        PadLayer = a_intLayer
        PadShape = eSHAPE.ROUND
        PadSize = a_szePadSize
        PadCenterPoint = a_pntPadPosition
        _ePadType = ePADTYPE.COPLANAR_GROUND
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        _sngRadius = PadSize.Width / 2

        ' Center (5,5) with size 2x2 gives radius 1 and an ellipse in the box (4,4) of 2x2, so the
        ' Region matches the drawn disc.
        Dim path As GraphicsPath = New GraphicsPath
        path.AddEllipse(New RectangleF(a_pntPadPosition.X - PadRadius, a_pntPadPosition.Y - PadRadius, _
         a_szePadSize.Width, a_szePadSize.Height))
        _region = New Region(path)
        ' The Region holds its own copy of the path data, so the path can be released here.
        path.Dispose()
    End Sub

    Public Overrides Function ToString() As String
        Dim strReturn As String = ""
        Dim strSpacer As String = " | "

        strReturn = strReturn & _
         "PadType=" & PadType.ToString & strSpacer & _
         "PadLayer=" & PadLayer & strSpacer & _
         "Position=" & PadCenterPoint.ToString & strSpacer & _
         "Structure_ID=" & StructureID & strSpacer & _
         "Style=" & Style.ToString & strSpacer & _
         "Shape=" & PadShape.ToString & strSpacer & _
         "Size=" & PadSize.ToString & strSpacer & _
         "Radius=" & PadRadius

        Return strReturn
    End Function


    ''' <summary>
    ''' Replaces the cached brush on each call, and the antialiasing setting stays on a_gfx
    ''' afterwards.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)
        a_gfx.SmoothingMode = SmoothingMode.AntiAlias
        a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - PadRadius, PadCenterPoint.Y - PadRadius, _
         PadSize.Width, PadSize.Height)
    End Sub

    ''' <summary>
    ''' Identical to Draw. Transparency comes only from the alpha of padColor.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef padColor As Color)
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(padColor)
        a_gfx.SmoothingMode = SmoothingMode.AntiAlias
        a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - PadRadius, PadCenterPoint.Y - PadRadius, _
         PadSize.Width, PadSize.Height)
    End Sub
End Class
