Option Strict On

Imports System.Drawing.Drawing2D


''' <summary>
''' A resin-filled region drawn either as a filled polygon with a vertical gradient from
''' FirstColor at the top to SecondColor at the bottom, or as an outline only.
''' </summary>
Public Class CResinPuddling

'------------------------------------------------------------------------------
'   Private members.
'------------------------------------------------------------------------------
Private _pntVertices() As PointF    ' Vertices of the resin puddling region.
''' <summary>
''' ResinHeight and the two widths are derived once in the constructor. Assigning Vertices later
''' leaves them unchanged, and Draw does not use them.
''' </summary>
Private _intHeight As Single        ' Height of the resin puddling region.
Private _intLongerWidth As Single   ' The longer width of the resin puddling region.
Private _intShorterWidth As Single  ' The shorter width of the resin puddling region.
Private _clrFirstColor As Color     ' Color of the top of the resin.
Private _clrSecondColor As Color    ' Color of the bottom of the resin.
Private _wireFrame As Boolean

'------------------------------------------------------------------------------------------
'   Public New sub.
'------------------------------------------------------------------------------------------
Public Sub New(ByVal ppntVertices() As PointF, ByVal pblnWireFrame As Boolean)

    ' Needs at least four vertices, since indices 0 to 3 are read. Height is vertex 3 Y minus
    ' vertex 0 Y, and is negative if vertex 3 lies above vertex 0. The widths come from the 0
    ' to 1 and 2 to 3 edges. With vertices (10,100), (50,100), (45,120) and (15,120), the
    ' height is 20 and the widths 40 and 30, so the shorter width is 30 and the longer 40.
    Vertices = ppntVertices
    ResinHeight = ppntVertices(3).Y - ppntVertices(0).Y

    Dim intWidth1 As Single
    Dim intWidth2 As Single

    intWidth1 = Math.Abs(ppntVertices(0).X - ppntVertices(1).X)
    intWidth2 = Math.Abs(ppntVertices(2).X - ppntVertices(3).X)

    ' Equal widths go to the Else branch, which gives the same value for both.
    If intWidth1 < intWidth2 Then

        ResinShorterWidth = intWidth1
        ResinLongerWidth = intWidth2

    Else

        ResinShorterWidth = intWidth2
        ResinLongerWidth = intWidth1

    End If

    WireFrame = pblnWireFrame

    ' Fixed defaults. The first is the lighter shade and is used for the top of the gradient
    ' and for the outline.
    FirstColor = Color.FromArgb(114, 190, 154)
    SecondColor = Color.FromArgb(68, 149, 112)

End Sub ' End of CResinPuddling constructor.


'------------------------------------------------------------------------------
'   Property:   Vertices
'   Purpose:    Vertices of the resin puddling region.
'------------------------------------------------------------------------------
Property Vertices() As PointF()
    Get
        Vertices = _pntVertices
    End Get
    Set(ByVal value As PointF())
        _pntVertices = value
    End Set
End Property ' End of Vertices property.


'------------------------------------------------------------------------------
'   Property:   ResinHeight
'   Purpose:    Resin puddling region height property.
'------------------------------------------------------------------------------
Property ResinHeight() As Single
    Get
        ResinHeight = _intHeight
    End Get
    Set(ByVal value As Single)
        _intHeight = value
    End Set
End Property ' End of ResinHeight property.


'------------------------------------------------------------------------------
'   Property:   ResinLongerWidth
'   Purpose:    Resin puddling region longer width property.
'------------------------------------------------------------------------------
Property ResinLongerWidth() As Single
    Get
        ResinLongerWidth = _intLongerWidth
    End Get
    Set(ByVal value As Single)
        _intLongerWidth = value
    End Set
End Property ' End of ResinLongerWidth property.


'------------------------------------------------------------------------------
'   Property:   ResinShorterWidth
'   Purpose:    Resin puddling region shorter width property.
'------------------------------------------------------------------------------
Property ResinShorterWidth() As Single
    Get
        ResinShorterWidth = _intShorterWidth
    End Get
    Set(ByVal value As Single)
        _intShorterWidth = value
    End Set
End Property ' End of ResinShorterWidth property.


'------------------------------------------------------------------------------
'   Property:   FirstColor
'   Purpose:    Resin first color (top) property.
'------------------------------------------------------------------------------
Property FirstColor() As Color
    Get
        FirstColor = _clrFirstColor
    End Get
    Set(ByVal value As Color)
        _clrFirstColor = value
    End Set
End Property ' End of FirstColor property.


'------------------------------------------------------------------------------
'   Property:   SecondColor
'   Purpose:    Resin second color (bottom) property.
'------------------------------------------------------------------------------
Property SecondColor() As Color
    Get
        SecondColor = _clrSecondColor
    End Get
    Set(ByVal value As Color)
        _clrSecondColor = value
    End Set
End Property ' End of SecondColor property.


'------------------------------------------------------------------------------
'   Property:   WireFrame
'   Purpose:    Wireframe for the component flag property.
'------------------------------------------------------------------------------
Property WireFrame() As Boolean
    Get
        WireFrame = _wireFrame
    End Get
    Set(ByVal Value As Boolean)
        _wireFrame = Value
    End Set
End Property ' End of WireFrame. 


'------------------------------------------------------------------------------
'   Public Sub Draw.
'------------------------------------------------------------------------------
Public Sub Draw(ByVal pDrawSurface As Graphics)

    Dim brshLinearGradientBrush As LinearGradientBrush
    ' Seeds for the smallest and largest vertex Y. Because they start at 1024 and 0, the
    ' gradient start Y never exceeds 1024 and the end Y is never less than 0, whatever the
    ' vertices hold.
    Dim intStartingGradientWidth As Integer = 1024
    Dim intEndingGradientWidth As Integer = 0
    Dim intLoopCnt As Integer

    ' Sets AntiAlias on the caller's surface and leaves it set. The outline is drawn in both
    ' modes, in FirstColor at the default pen width.
    pDrawSurface.SmoothingMode = Drawing2D.SmoothingMode.AntiAlias

    ' First, draw the gradient if necessary.
    If WireFrame = False Then

        For intLoopCnt = 0 To UBound(Vertices)

            If Vertices(intLoopCnt).Y < intStartingGradientWidth Then
                ' CInt rounds to the nearest integer, with halves going to even, so the
                ' gradient ends can sit up to half a unit off the vertices.
                intStartingGradientWidth = CInt(Vertices(intLoopCnt).Y)
            End If

            If Vertices(intLoopCnt).Y > intEndingGradientWidth Then
                intEndingGradientWidth = CInt(Vertices(intLoopCnt).Y)
            End If

        Next intLoopCnt

        ' Both points share X = 0, so the colour changes only with Y and is the same across
        ' the whole width.
        brshLinearGradientBrush = New LinearGradientBrush(New Point(0, intStartingGradientWidth), _
                                                          New Point(0, intEndingGradientWidth), _
                                                          FirstColor, _
                                                          SecondColor)

        ' The fill comes first, so the outline drawn next sits on top of its edge.
        pDrawSurface.FillPolygon(brshLinearGradientBrush, Vertices)
        brshLinearGradientBrush.Dispose()

    End If

    ' Draw pen outline.
    Using penOutline As New Pen(FirstColor)
        pDrawSurface.DrawPolygon(penOutline, Vertices)
    End Using

End Sub 'End of Draw.

End Class
