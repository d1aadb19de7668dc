''' <summary>
'''     This class is to draw substrate using drawing objects
''' </summary>
Public Class CSubstrate

#Region "Properties"
    Private _shtNumber As Short             ' Substrate id number
    Private _intWidth As Single             ' Width of Substrate
    Private _intHeight As Single            ' Height of Substrate
    Private _pntTopLeft As PointF           ' Top left co-ordinate of Substrate
    Private _intAboveOrBelowTrack As Integer
    ' This used to denote whether a component is above or below the track
    Private _clrFirstColor As Color         ' Gradient First color of Substrate
    Private _clrSecondColor As Color        ' Gradient End color of Substrate
#End Region

#Region "Constructor"

    ' Substrate drawing object constructor
    Public Sub New(ByVal pintNumber As Short, ByVal pintWidth As Single, ByVal pintHeight As Single, _
                   ByVal ppntTopLeft As PointF, ByVal pintAboveBelowTrack As Integer, _
                   ByVal pblnWireFrame As Boolean)
        Me.Number = pintNumber
        Me.SubstrateWidth = pintWidth
        Me.SubstrateHeight = pintHeight
        Me.TopLeft = ppntTopLeft
        Me.IsAboveOrBelowTrack = pintAboveBelowTrack
        Me.WireFrame = pblnWireFrame
        ' An alpha of 250 leaves the fill almost opaque. Whatever is drawn beneath shows through
        ' only faintly.
        Me.FirstColor = Color.FromArgb(250, 215, 205, 64)
        Me.SecondColor = Color.FromArgb(250, 171, 160, 0)
        ' The hit-test region is built only here, from the constructor values. Changing TopLeft or
        ' the size later moves the drawing but not this region. CType rounds each Single to the
        ' nearest Integer, so an X of 12.6 becomes 13.
        Dim rectLocation As New Rectangle(CType(ppntTopLeft.X, Integer), _
                                          CType(ppntTopLeft.Y, Integer), CType(Me.SubstrateWidth, Integer), _
                                          CType(Me.SubstrateHeight, Integer))
        Me.Region = New Region(rectLocation)
    End Sub
#End Region

#Region "Disposing"
    ' Dispose drawing object
    Public Overridable Sub Dispose()

    End Sub
#End Region

#Region " Declarations "
    Private _region As Region
    Private _wireFrame As Boolean

#End Region

    ' Get / Set substrate ID number
    Public Property Number() As Short
        Get
            Return _shtNumber
        End Get
        Set(ByVal Value As Short)
            _shtNumber = Value
        End Set
    End Property

    ' Get / Set substrate width
    Public Property SubstrateWidth() As Single
        Get
            Return _intWidth
        End Get
        Set(ByVal Value As Single)
            _intWidth = Value
        End Set
    End Property

    ' Get / Set substrate height
    Public Property SubstrateHeight() As Single
        Get
            Return _intHeight
        End Get
        Set(ByVal Value As Single)
            _intHeight = Value
        End Set
    End Property

    ' Get / Set substrate Top Left Location
    Public Property TopLeft() As PointF
        Get
            Return _pntTopLeft
        End Get
        Set(ByVal Value As PointF)
            _pntTopLeft = Value
        End Set
    End Property

    ' Get / Set whether component is above or below track
    Public Property IsAboveOrBelowTrack() As Integer
        Get
            Return _intAboveOrBelowTrack
        End Get
        Set(ByVal Value As Integer)
            _intAboveOrBelowTrack = Value
        End Set
    End Property

    ' Get / Set substrate first color for Gradient effect
    Public Property FirstColor() As Color
        Get
            Return _clrFirstColor
        End Get
        Set(ByVal Value As Color)
            _clrFirstColor = Value
        End Set
    End Property

    ' Get / Set substrate end color for Gradient effect
    Public Property SecondColor() As Color
        Get
            Return _clrSecondColor
        End Get
        Set(ByVal Value As Color)
            _clrSecondColor = Value
        End Set
    End Property

    ' Get / Set whether substrate is drawn as outline only
    Public Property WireFrame() As Boolean
        Get
            Return _wireFrame
        End Get
        Set(ByVal Value As Boolean)
            _wireFrame = Value
        End Set
    End Property

    ' Substrate region to check whether mouse is within substrate drawing boundary
    Public Property Region() As Region
        Get
            Return _region
        End Get
        Set(ByVal Value As Region)
            _region = Value
        End Set
    End Property

#Region "Methods"

    ' Checks whether the mouse position is within the substrate
    ' @INPUT: Mouse position
    ' @OUTPUT: True if the position is within the substrate
    Public Function IsPointInRegion(ByVal ppntMousePosition As Point) As Boolean
        ' The point must be in the same coordinates as TopLeft. If Region has been set to Nothing,
        ' this line throws a NullReferenceException.
        If Me._region.IsVisible(ppntMousePosition) = True Then
            Return True
        Else
            Return False
        End If
    End Function

    ' Draw the substrate using .NET Graphics drawing Object
    ' @INPUT: Drawing Surface
    Public Sub Draw(ByVal pDrawSurface As Graphics)

        ' The rectangle is rebuilt from the current properties on every call. This is why drawing
        ' follows later changes while Region does not.
        Dim rectLocation As New Rectangle(CType(Me.TopLeft.X, Integer), CType(Me.TopLeft.Y, Integer), _
                                          CType(Me.SubstrateWidth, Integer), CType(Me.SubstrateHeight, Integer))
        ' White is kept only in wireframe mode. In filled mode it is replaced so the outline
        ' matches the gradient's end color.
        Dim redPen As New Pen(Color.White)

        ' Enable smooth drawing. While not strictly needed for 
        ' drawing rectangles it is useful to see how to use AntiAlias
        pDrawSurface.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        If (Me.WireFrame = False) Then
            ' With a vertical gradient, FirstColor is at the top edge and SecondColor at the
            ' bottom. A rectangle with zero width or height makes this constructor throw an
            ' ArgumentException.
            Dim bounds As New Drawing.Drawing2D.LinearGradientBrush _
                (rectLocation, Me.FirstColor, Me.SecondColor, _
                 Drawing.Drawing2D.LinearGradientMode.Vertical)
            pDrawSurface.FillRectangle(bounds, rectLocation)
            bounds.Dispose()
            redPen.Dispose()
            redPen = New Pen(Me.SecondColor)
        End If
        ' The outline is drawn after the fill so it lies over the fill's edge.
        pDrawSurface.DrawRectangle(redPen, rectLocation)
        redPen.Dispose()
    End Sub

#End Region
End Class
