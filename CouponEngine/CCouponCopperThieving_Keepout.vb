Option Strict On
Option Explicit On

Imports CouponEngine.MConstants_MISC

''' <summary>
''' An area of one layer where no copper-thieving pad may go (text, pads, holes, traces).
''' KeepOutRegion is tested against the thieving pads; KeepOutRegion_Drawing is the copy that is
''' shown on the coupon view.
''' </summary>
Public NotInheritable Class CCouponCopperThieving_Keepout
    Private ReadOnly _region As Region
    Private ReadOnly _regionDrawing As Region
    Private ReadOnly _eRegionType As eREGIONTYPE
    Private ReadOnly _intLayerNumber As Integer
    Private ReadOnly _eUnits As Metrics.CUnits.eUNITS      'units the engine was in when the regions were built

    Public ReadOnly Property KeepOutRegion() As Region
        Get
            Return _region
        End Get
    End Property

    Public ReadOnly Property KeepOutRegion_Drawing() As Region
        Get
            Return _regionDrawing
        End Get
    End Property

    Public ReadOnly Property RegionType() As eREGIONTYPE
        Get
            Return _eRegionType
        End Get
    End Property

    Public ReadOnly Property LayerNumber() As Integer
        Get
            Return _intLayerNumber
        End Get
    End Property

    Public Sub New(ByVal a_region As Region, ByVal a_regionDrawing As Region, ByVal a_eRegionType As eREGIONTYPE, ByVal a_intLayerNumber As Integer, ByVal a_eUnits As Metrics.CUnits.eUNITS)
        _region = a_region
        _regionDrawing = a_regionDrawing
        _eRegionType = a_eRegionType
        _intLayerNumber = a_intLayerNumber
        _eUnits = a_eUnits
    End Sub

    Public Overrides Function ToString() As String
        Dim strSeperatorToken As String = " | "
        Dim rctBounds As RectangleF
        Using bmp As New Bitmap(1, 1), gfx As Graphics = Graphics.FromImage(bmp)
            rctBounds = _region.GetBounds(gfx)
        End Using
        Return "RegionType=" & _eRegionType.ToString & strSeperatorToken &
            "Layer=" & _intLayerNumber & strSeperatorToken &
            "Bounds=" & rctBounds.ToString & strSeperatorToken &
            "Units=" & _eUnits.ToString
    End Function

    ''' <summary>
    ''' Fills the drawing region in red; a_sngOpacity runs from 0 (clear) to 1 (solid).
    ''' </summary>
    Public Sub Draw(ByRef a_gfx As Graphics, ByVal a_sngOpacity As Single)
        Using brsKeepOut As New SolidBrush(Color.FromArgb(CInt(255.0F * a_sngOpacity), 255, 0, 0))
            a_gfx.FillRegion(brsKeepOut, _regionDrawing)
        End Using
    End Sub
End Class
