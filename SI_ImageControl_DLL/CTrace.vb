''' <summary>
'''     This class is to draw traces in copper layer using drawing object
''' </summary>
Public Class CTrace
#Region "Constructor"
    ' Trace drawing object constructor
    Public Sub New(ByVal pintTraceNumber As Short, ByVal ppntVertices() As PointF, _
                   ByVal pintHeight As Single, ByVal pintLowerWidth As Single, _
                   ByVal pintUpperWidth As Single, ByVal pblnWireFrame As Boolean)
        Me.TraceNumber = pintTraceNumber
        ' The array is stored by reference. Later changes the caller makes to its elements show up
        ' in the next Draw.
        Me.Vertices = ppntVertices
        Me.TraceHeight = pintHeight
        Me.LowerWidth = pintLowerWidth
        Me.UpperWidth = pintUpperWidth
        Me.WireFrame = pblnWireFrame
        Me.FirstColor = Color.FromArgb(253, 198, 70)
        Me.SecondColor = Color.FromArgb(246, 150, 100)
    End Sub
#End Region

    Private _intTraceNumber As Short        ' Trace ID number
    Private _pntVertices() As PointF        ' Points of the array 
    Private _intHeight As Single            ' Trace height
    Private _intLowerWidth As Single        ' Trace width at bottom - Visible on surface on screen
    Private _intUpperWidth As Single        ' Trace width at top - Hidden below substrate in real
    Private _clrFirstColor As Color         ' Gradient First color of Trace
    Private _clrSecondColor As Color        ' Gradient End color of Trace
    Private _wireFrame As Boolean

    ' Get/Set trace number
    Public Property TraceNumber() As Short
        Get
            Return _intTraceNumber
        End Get
        Set(ByVal Value As Short)
            _intTraceNumber = Value
        End Set
    End Property

    ' Get/Set trace vertices
    Public Property Vertices() As PointF()
        Get
            Return _pntVertices
        End Get
        Set(ByVal Value As PointF())
            _pntVertices = Value
        End Set
    End Property

    ' Get/Set trace height
    Public Property TraceHeight() As Single
        Get
            Return _intHeight
        End Get
        Set(ByVal Value As Single)
            _intHeight = Value
        End Set
    End Property

    ' Get/Set trace lower width
    Public Property LowerWidth() As Single
        Get
            Return _intLowerWidth
        End Get
        Set(ByVal Value As Single)
            _intLowerWidth = Value
        End Set
    End Property

    ' Get/Set trace upper width
    Public Property UpperWidth() As Single
        Get
            Return _intUpperWidth
        End Get
        Set(ByVal Value As Single)
            _intUpperWidth = Value
        End Set
    End Property

    ' Get/Set trace first gradient color
    Public Property FirstColor() As Color
        Get
            Return _clrFirstColor
        End Get
        Set(ByVal Value As Color)
            _clrFirstColor = Value
        End Set
    End Property

    ' Get/Set trace second gradient color
    Public Property SecondColor() As Color
        Get
            Return _clrSecondColor
        End Get
        Set(ByVal Value As Color)
            _clrSecondColor = Value
        End Set
    End Property

    ' Get/Set wireframe
    Public Property WireFrame() As Boolean
        Get
            Return _wireFrame
        End Get
        Set(ByVal Value As Boolean)
            _wireFrame = Value
        End Set
    End Property

#Region "Methods"

    ' Draw the trace using .NET Graphics drawing Object
    ' @INPUT: Drawing Surface
    Public Sub Draw(ByVal pDrawSurface As Graphics)

        ' Default bounds for the gradient
        Dim intFirstColor As Integer = Integer.MaxValue
        ' The minimum starts at Integer.MaxValue and the maximum at 0. So the gradient starts at
        ' the topmost vertex and ends at or below y=0. For vertex Y values 200, 230, 230 and 200, it
        ' runs from 200 to 230.
        Dim intSecondColor As Integer = 0
        Dim penTrace As New Pen(Color.White)

        ' Enable smooth drawing. While not strictly needed for 
        ' drawing polygons it is useful to see how to use AntiAlias
        pDrawSurface.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        If Me.WireFrame = False Then

            ' Loop through the array to get the dimensions
            For i As Integer = 0 To UBound(Me.Vertices)
                If (Me.Vertices(i).Y < intFirstColor) Then
                    ' Get the minimum Y position
                    intFirstColor = CType(Me.Vertices(i).Y, Integer)
                End If
                If (Me.Vertices(i).Y > intSecondColor) Then
                    ' Get the maximum Y position
                    intSecondColor = CType(Me.Vertices(i).Y, Integer)
                End If
            Next

            ' Both points lie at x=0, so only Y sets the gradient. FirstColor falls on the topmost
            ' vertex and SecondColor on the lowest, whatever the trace's horizontal position.
            Dim bounds As System.Drawing.Drawing2D.LinearGradientBrush = _
                New System.Drawing.Drawing2D.LinearGradientBrush(New Point(0, intFirstColor), _
                                                           New Point(0, intSecondColor), _
                                                            Me.FirstColor, Me.SecondColor)
            ' The filled shape comes from Vertices alone. The vertex order decides the outline.
            pDrawSurface.FillPolygon(bounds, Me.Vertices)
            bounds.Dispose()
            ' In filled mode the trace is outlined in its top color. The substrate, by contrast,
            ' uses its bottom color.
            penTrace.Dispose()
            penTrace = New Pen(Me.FirstColor)
        End If
        ' DrawPolygon joins the last vertex back to the first, so the vertex list does not need to
        ' repeat its start point.
        pDrawSurface.DrawPolygon(penTrace, Me.Vertices)
        penTrace.Dispose()
    End Sub
#End Region
End Class
