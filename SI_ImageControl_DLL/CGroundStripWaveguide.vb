''' <summary>
'''     This class is to draw coplanar ground strips (number 0) and waveguide strips (number 1)
'''     in the copper layer. A strip has the same trapezoid shape and copper look as a trace, so
'''     it is drawn by CTrace.
''' </summary>
Public Class CGroundStripWaveguide
    Inherits CTrace

#Region "Constructor"
    ' Ground strip/waveguide drawing object constructor
    Public Sub New(ByVal pintStripNumber As Short, ByVal ppntVertices() As PointF, _
                   ByVal pintHeight As Single, ByVal pintLowerWidth As Single, _
                   ByVal pintUpperWidth As Single, ByVal pblnWireFrame As Boolean)
        MyBase.New(pintStripNumber, ppntVertices, pintHeight, pintLowerWidth, pintUpperWidth, pblnWireFrame)
    End Sub
#End Region

    ' Get strip height, signed like the trace height (negative when the strip stands upward)
    Public ReadOnly Property GroundWaveguideHeight() As Single
        Get
            Return Me.TraceHeight
        End Get
    End Property

End Class
