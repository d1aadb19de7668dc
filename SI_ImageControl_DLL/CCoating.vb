Option Strict On

''' <summary>
''' A solder-mask coating layer over the copper, drawn like the resin puddling as a polygon with
''' a vertical gradient or as an outline only. The second coating of a dual-coated structure
''' takes a lighter green so the two layers can be told apart.
''' </summary>
Public Class CCoating
    Inherits CResinPuddling

'------------------------------------------------------------------------------------------
'   Public New sub.
'------------------------------------------------------------------------------------------
Public Sub New(ByVal ppntVertices() As PointF, ByVal psngHeight As Single, _
               ByVal pblnWireFrame As Boolean, ByVal pblnIsSecondCoating As Boolean)

    ' The coating height is already built into the vertices by the caller.
    MyBase.New(ppntVertices, pblnWireFrame)

    If pblnIsSecondCoating = True Then
        FirstColor = Color.FromArgb(96, 200, 96)
        SecondColor = Color.FromArgb(48, 150, 48)
    Else
        FirstColor = Color.FromArgb(40, 150, 60)
        SecondColor = Color.FromArgb(20, 100, 40)
    End If

End Sub ' End of CCoating constructor.

End Class
