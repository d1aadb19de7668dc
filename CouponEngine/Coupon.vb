' Holds the drawable pieces of a coupon: straight traces that each own a GDI+ pen, and named,
' numbered, colored layers kept in a typed list. A trace fixes its pen width, end caps and
' smoothing mode once, in its constructor, from the width, trace type and end points it is given.
' Draw or DrawTransparencyMode later only recolors that pen and draws one line, choosing the
' highlight color when Highlight_Trace has set the flag. Disposing a trace releases its pen, so
' disposal must come after the last draw.
Option Explicit On
Option Strict On

Imports System.Drawing.Drawing2D

Public NotInheritable Class CCouponTrace
    Implements IDisposable
    Private _strStructureID As String
    Private _intLayer As Integer
    Private _eStyle As ePAD_AND_TRACE_RENDERING_STYLE
    Private _pntStartPoint As PointF
    Private _pntEndPoint As PointF
    Private _sngTraceWidth As Single
    Private _traceShape As eTRACE_PEN_SHAPE
    Private _etraceType As eTRACETYPE
    Private _region As Region
    Private _blnIsHighlighted As Boolean = False

    ' Smoothing mode for diagonal lines
    Private ReadOnly _blnIsDiagonal As Boolean = False
    ''' <summary>
    ''' Fixed in the constructor: AntiAlias only for diagonal lines, None otherwise.
    ''' </summary>
    Private ReadOnly _smoothingMode As Drawing2D.SmoothingMode = Drawing2D.SmoothingMode.None

    ''' <summary>
    ''' Owned by this trace and reused by every draw. Its width is read from TraceWidth once, so
    ''' setting TraceWidth later does not change the drawn thickness.
    ''' </summary>
    Private ReadOnly _clrThicknessPen As Pen

    Property StructureID() As String
        Get
            Return (_strStructureID)
        End Get
        Set(ByVal newvalue As String)
            _strStructureID = newvalue
        End Set
    End Property

    Property Layer() As Integer
        Get
            Return (_intLayer)
        End Get
        Set(ByVal newvalue As Integer)
            _intLayer = newvalue
        End Set
    End Property

    Property Style() As ePAD_AND_TRACE_RENDERING_STYLE
        Get
            Return (_eStyle)
        End Get
        Set(ByVal newvalue As ePAD_AND_TRACE_RENDERING_STYLE)
            _eStyle = newvalue
        End Set
    End Property

    ''' <summary>
    ''' Changing StartPoint or EndPoint after construction moves the drawn line but does not
    ''' recompute the diagonal check or the smoothing mode.
    ''' </summary>
    Property StartPoint() As PointF
        Get
            Return (_pntStartPoint)
        End Get
        Set(ByVal newvalue As PointF)
            _pntStartPoint = newvalue
        End Set
    End Property

    Property EndPoint() As PointF
        Get
            Return (_pntEndPoint)
        End Get
        Set(ByVal newvalue As PointF)
            _pntEndPoint = newvalue
        End Set
    End Property

    Property TracePenShape() As eTRACE_PEN_SHAPE
        Get
            Return (_traceShape)
        End Get
        Set(ByVal newvalue As eTRACE_PEN_SHAPE)
            _traceShape = newvalue
        End Set
    End Property

    Property TraceWidth() As Single
        Get
            Return (_sngTraceWidth)
        End Get
        Set(ByVal newvalue As Single)
            _sngTraceWidth = newvalue
        End Set
    End Property

    Property TraceType() As eTRACETYPE
        Get
            Return (_etraceType)
        End Get
        Set(ByVal newvalue As eTRACETYPE)
            _etraceType = newvalue
        End Set
    End Property

    Public Sub New(ByVal a_intStructureID As Integer, ByVal a_pntStartPoint As PointF, ByVal a_pntEndPoint As PointF,
     ByVal a_sngTraceWidth As Single, ByVal a_intLayer As Integer, ByVal a_TraceType As eTRACETYPE)

        ' The integer ID is kept in its string form, so 42 becomes "42".
        StructureID = CStr(a_intStructureID)
        Layer = a_intLayer
        Style = ePAD_AND_TRACE_RENDERING_STYLE.POSITIVE
        StartPoint = a_pntStartPoint
        EndPoint = a_pntEndPoint
        TraceWidth = a_sngTraceWidth
        TraceType = a_TraceType
        _blnIsHighlighted = False

        ' Create the thickness pen and set its attributes
        _clrThicknessPen = New Pen(Color.White, TraceWidth)

        ' Round types get round caps and square types get square caps, each reaching half the
        ' width past each end point. A type not listed here keeps the pen's default flat caps and
        ' leaves TracePenShape at its default value.
        If TraceType = eTRACETYPE.STRUCTURE_TRACK Then
            TracePenShape = eTRACE_PEN_SHAPE.ROUND
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        ElseIf TraceType = eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK Then
            TracePenShape = eTRACE_PEN_SHAPE.ROUND
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        ElseIf TraceType = eTRACETYPE.COPLANAR_STRIP_WG_ROUNDED Then
            TracePenShape = eTRACE_PEN_SHAPE.ROUND
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        ElseIf TraceType = eTRACETYPE.COPLANAR_STRIP_WG_SQUARED Then
            TracePenShape = eTRACE_PEN_SHAPE.SQUARE
            _clrThicknessPen.StartCap = LineCap.Square
            _clrThicknessPen.EndCap = LineCap.Square
        ElseIf TraceType = eTRACETYPE.GUARD_RAIL Then
            TracePenShape = eTRACE_PEN_SHAPE.SQUARE
            _clrThicknessPen.StartCap = LineCap.Square
            _clrThicknessPen.EndCap = LineCap.Square
        ElseIf TraceType = eTRACETYPE.ATLAS_SPP_GND_CONTACT_BODY Then
            TracePenShape = eTRACE_PEN_SHAPE.ROUND
            _clrThicknessPen.StartCap = LineCap.Round
            _clrThicknessPen.EndCap = LineCap.Round
        End If

        ' Determine if the line is diagonal
        _blnIsDiagonal = IsDiagonal()

        ' Set the smoothing mode for diagonal lines
        If _blnIsDiagonal = True Then
            ' For example, (0,0) to (3,4) is diagonal and gets AntiAlias, while (0,0) to (10,0)
            ' keeps None.
            _smoothingMode = Drawing2D.SmoothingMode.AntiAlias
        End If

    End Sub

    ''' <summary>
    ''' Only sets the flag; the color changes on the next Draw or DrawTransparencyMode call.
    ''' </summary>
    Public Sub Highlight_Trace(ByVal blnHighlight As Boolean)
        _blnIsHighlighted = blnHighlight

    End Sub

    Public Overrides Function ToString() As String
        ' Every field is followed by the separator, including the last. For example, the result
        ' reads "Structure_ID=7 | " and two tabs, then "Layer=1 | " and two tabs, and so on
        ' through Width.
        Dim _szResult As String = ""
        Dim szBreak As String = " | " & vbTab & vbTab
        ' can add to this for additional properties if needed

        _szResult = _szResult & "Structure_ID=" & _strStructureID & szBreak
        _szResult = _szResult & "Layer=" & CStr(Layer) & szBreak
        _szResult = _szResult & "TraceType=" & TraceType.ToString & szBreak
        _szResult = _szResult & "Style=" & Style.ToString & szBreak
        _szResult = _szResult & "Start=" & StartPoint.ToString & szBreak
        _szResult = _szResult & "End=" & EndPoint.ToString & szBreak
        _szResult = _szResult & "Width=" & TraceWidth.ToString & szBreak

        Return (_szResult)
    End Function


    Public Sub Draw(ByRef a_gfx As Graphics, ByRef traceColor As Color, ByRef traceHighlightColor As Color)
        ' The Graphics keeps this mode after the call, so each trace sets its own mode before
        ' drawing.
        a_gfx.SmoothingMode = _smoothingMode ' set the smoothing mode

        ' set color based on if it is selected
        If _blnIsHighlighted = True Then
            _clrThicknessPen.Color = traceHighlightColor
        Else
            _clrThicknessPen.Color = traceColor ' need to set color of pen here as it may have changed from the last time it was drawn, in which several copies of the pen exist in the collection
        End If

        ' Draw the line
        a_gfx.DrawLine(_clrThicknessPen, StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
    End Sub


    ''' <summary>
    ''' Runs the same steps as Draw: set the smoothing mode, pick the highlight or normal color, and
    ''' draw one line with the shared pen.
    ''' </summary>
    Public Sub DrawTransparencyMode(ByRef a_gfx As Graphics, ByRef traceColor As Color, ByRef traceHighlightColor As Color)
        a_gfx.SmoothingMode = _smoothingMode ' set the smoothing mode

        ' set color based on if it is selected
        If _blnIsHighlighted = True Then
            _clrThicknessPen.Color = traceHighlightColor
        Else
            _clrThicknessPen.Color = traceColor ' need to set color of pen here as it may have changed from the last time it was drawn, in which several copies of the pen exist in the collection
        End If

        ' Draw the line
        a_gfx.DrawLine(_clrThicknessPen, StartPoint.X, StartPoint.Y, EndPoint.X, EndPoint.Y)
    End Sub

    ''' <summary>
    ''' Releases the thickness pen. The trace must not be drawn after this call.
    ''' </summary>
    Public Sub Dispose() Implements IDisposable.Dispose
        _clrThicknessPen.Dispose()
    End Sub

    ' Function for determining if the line is diagonal
    Private Function IsDiagonal() As Boolean
        ' Exact Single equality is used, so x values of 5.0 and 5.0001 count as diagonal. A
        ' zero-length line such as (2,2) to (2,2) matches both tests and counts as not diagonal.
        Dim bolIsDiagonal As Boolean = True
        ' Is the line horizontal or vertical? If so, it is not diagonal.
        If StartPoint.X = EndPoint.X OrElse StartPoint.Y = EndPoint.Y Then bolIsDiagonal = False
        Return bolIsDiagonal
    End Function

End Class

''' <summary>
''' Plain holder of a layer's name, number and display color.
''' </summary>
Public NotInheritable Class CCouponLayer

    Private _strName As String
    Private _intNumber As Integer
    Private _clrColor As Color

    Public Property LayerName() As String
        Get
            Return (_strName)
        End Get
        Set(ByVal newvalue As String)
            _strName = newvalue
        End Set
    End Property

    Public Property LayerNumber() As Integer
        Get
            Return (_intNumber)
        End Get
        Set(ByVal newvalue As Integer)
            _intNumber = newvalue
        End Set
    End Property


    Public Property LayerColor() As Color
        Get
            Return (_clrColor)
        End Get
        Set(ByVal newvalue As Color)
            _clrColor = newvalue
        End Set
    End Property


    ''' <summary>
    ''' Defaults are an empty name, number 0 and white.
    ''' </summary>
    Public Sub New()
        LayerName = ""
        LayerNumber = 0
        LayerColor = Color.White
    End Sub


    Public Sub New(ByVal a_LayerName As String, ByVal a_LayerNumber As Integer, ByVal a_clr As Color)
        LayerName = a_LayerName
        LayerNumber = a_LayerNumber
        LayerColor = a_clr
    End Sub


End Class

''' <summary>
''' Typed wrapper over CollectionBase's inner list that stores CCouponLayer entries by position.
''' </summary>
Public NotInheritable Class CCouponLayerCollection
    Inherits CollectionBase

    Public Sub New()
    End Sub

    Public Default Property Item(ByVal Index As Integer) As CCouponLayer
        Get
            ' Casts the stored object back. An index outside 0 to Count-1 throws
            ' ArgumentOutOfRangeException from the underlying list.
            Item = CType(List(Index), CCouponLayer)
        End Get
        Set(ByVal Value As CCouponLayer)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponLayer) As Integer
        ' Returns the zero-based position of the new entry, for example 3 when three layers
        ' already exist. CollectionBase rejects Nothing.
        Add = List.Add(Item)
    End Function

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponLayer)
        ' An Index equal to Count appends; entries at or after Index shift up by one.
        List.Insert(Index, Item)
    End Sub

    Public Sub Remove(ByVal Item As CCouponLayer)
        ' Removes the first entry that is the same instance, since CCouponLayer does not override
        ' Equals. CollectionBase throws ArgumentException if no entry matches.
        List.Remove(Item)
    End Sub

End Class
