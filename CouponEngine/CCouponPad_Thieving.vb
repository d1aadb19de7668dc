Imports System.Drawing
Imports System.Drawing.SolidBrush
Imports System.Drawing.Drawing2D
Imports System.Drawing.Drawing2D.SmoothingMode
Imports System.Math

''' <summary>
''' A thieving pad is placed by its centre point and drawn as a filled ellipse or rectangle in the
''' colour the caller gives.
''' </summary>
Public NotInheritable Class CCouponPad_Thieving
    '*CCouponPad is a generic thieving pad
    Private Shadows _intLayer As Integer
    Private Shadows _PadCenterPoint As PointF
    Private Shadows _szePadSize As SizeF
    Private Shadows _ePadShape As MConstants_MISC.eSHAPE
    Private Shadows _ePadType As MConstants_MISC.ePADTYPE
    ''' <summary>
    ''' These halves are computed in the constructors and refreshed by the PadSize setter, so Draw
    ''' offsets by the current size.
    ''' </summary>
    Private Shadows _sngHalfPadWidth As Single
    Private Shadows _sngHalfPadHeight As Single
    Private _clrBrush As SolidBrush
    Private Shadows _eStyle As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE
#Region "Properties"
    Public Shadows Property PadType() As MConstants_MISC.ePADTYPE

        Get
            Return _ePadType
        End Get
        Set(ByVal value As MConstants_MISC.ePADTYPE)
            _ePadType = value
        End Set
    End Property
    Public Shadows Property PadLayer() As Integer
        Get
            Return _intLayer
        End Get
        Set(ByVal Value As Integer)
            _intLayer = Value

        End Set
    End Property
    Public Shadows Property PadShape() As MConstants_MISC.eSHAPE

        Get
            Return _ePadShape
        End Get
        Set(ByVal value As MConstants_MISC.eSHAPE)
            _ePadShape = value

        End Set
    End Property
    Public Shadows Property PadSize() As SizeF

        Get
            Return _szePadSize
        End Get
        Set(ByVal value As SizeF)
            _szePadSize = value
            _sngHalfPadWidth = value.Width / 2
            _sngHalfPadHeight = value.Height / 2
        End Set
    End Property
    Public Shadows Property Style() As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return _eStyle
        End Get
        Set(value As MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = value
        End Set
    End Property
    Public Shadows Property PadCenterPoint() As PointF

        Get
            Return _PadCenterPoint
        End Get
        Set(ByVal value As PointF)
            _PadCenterPoint = value
        End Set
    End Property
#End Region
#Region "Class Methods"
    ''' <summary>
    ''' Parameterless constructor
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub New()
        PadLayer = 0
        PadType = MConstants_MISC.ePADTYPE.THIEVING
        PadShape = MConstants_MISC.eSHAPE.ROUND
        PadSize = New SizeF(0, 0)
        PadCenterPoint = New PointF(0, 0)
        ' With the zero default size, both halves are 0 and the pad draws with no area.
        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2
        Style = MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
    End Sub
    ''' <summary>
    ''' Parameterized constructor
    ''' </summary>
    ''' <param name="ppntPadPosition">Pad position is defined as the center of the pad.</param>
    ''' <param name="pePadShape">Shape of the pad to be created</param>
    ''' <remarks></remarks>
    Public Sub New(ByVal ppntPadPosition As PointF, ByVal pePadShape As MConstants_MISC.eSHAPE, ByVal pePadType As MConstants_MISC.ePADTYPE, ByVal pszePadSize As SizeF, ByVal pintLayer As Integer)
        PadLayer = pintLayer
        PadShape = pePadShape
        PadType = pePadType
        PadSize = pszePadSize
        ' PadSize must be assigned before this, because the halves are derived from it.
        _sngHalfPadWidth = PadSize.Width / 2
        _sngHalfPadHeight = PadSize.Height / 2
        PadCenterPoint = ppntPadPosition
        Style = MConstants_MISC.ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
    End Sub
    ''' <summary>
    ''' Only ROUND and SQUARE are drawn; any other shape draws nothing. The SmoothingMode set here
    ''' stays on the caller's Graphics afterwards.
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByRef PadColor As Color)
        'Store the color in a brush
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(PadColor)
        'Draw the Pad
        If PadShape = MConstants_MISC.eSHAPE.ROUND Then
            'set the smoothing mode of me.gfx to high
            a_gfx.SmoothingMode = SmoothingMode.AntiAlias
            ' The pad is stored by its centre, and GDI+ wants the top-left corner. For example,
            ' centre (10,10) and size 4x6 give a box at (8,7) sized 4x6.
            a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
        ElseIf PadShape = MConstants_MISC.eSHAPE.SQUARE Then
            'sharpen the Pads corners
            a_gfx.SmoothingMode = SmoothingMode.None
            a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
        End If
    End Sub
    ''' <summary>
    ''' This draws exactly as Draw does, and Style is not read here.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef PadColor As Color)

        'Store the color in a brush
        If _clrBrush IsNot Nothing Then _clrBrush.Dispose()
        _clrBrush = New SolidBrush(PadColor)
        'Draw the Pad
        If PadShape = MConstants_MISC.eSHAPE.ROUND Then
            'set the smoothing mode of me.gfx to high
            a_gfx.SmoothingMode = SmoothingMode.AntiAlias
            a_gfx.FillEllipse(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)
        ElseIf PadShape = MConstants_MISC.eSHAPE.SQUARE Then
            'sharpen the Pads corners
            a_gfx.SmoothingMode = SmoothingMode.None
            a_gfx.FillRectangle(_clrBrush, PadCenterPoint.X - _sngHalfPadWidth, PadCenterPoint.Y - _sngHalfPadHeight, PadSize.Width, PadSize.Height)

        End If
    End Sub
    ''' <summary>
    ''' Size and shape are left out. Every field, the last included, is followed by the " | " plus
    ''' tab spacer.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim ls_FriendlyOutput As String = ""  'the string variable accumulates all of the property values
        Dim ls_spacer As String = " | " & vbTab 'keep this just in case we want to create a '*.csv' output file someday
        ls_FriendlyOutput = ls_FriendlyOutput & "Layer=" & PadLayer & ls_spacer
        ls_FriendlyOutput = ls_FriendlyOutput & "PadType=" & PadType.ToString & ls_spacer
        ls_FriendlyOutput = ls_FriendlyOutput & "Position=" & PadCenterPoint.ToString & ls_spacer
        Return ls_FriendlyOutput
    End Function

#End Region

End Class
