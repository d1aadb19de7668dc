Imports System.Drawing.Drawing2D

''' <summary>
'''     This class is to draw the upper or lower ground plane: a copper rectangle drawn like a
'''     substrate, or cross-hatched when the plane is a hatched plane.
''' </summary>
Public Class CGroundPlane
    Inherits CSubstrate

#Region "Constructor"
    ' Ground plane drawing object constructor. Hatching is chosen when the plane is drawn.
    Public Sub New(ByVal pintWidth As Single, ByVal pintHeight As Single, ByVal ppntTopLeft As PointF, _
                   ByVal pblnWireFrame As Boolean, ByVal pblnHatching As Boolean)
        MyBase.New(0, pintWidth, pintHeight, ppntTopLeft, 0, pblnWireFrame)
        ' Copper colors, as the traces
        Me.FirstColor = Color.FromArgb(253, 198, 70)
        Me.SecondColor = Color.FromArgb(246, 150, 100)
    End Sub
#End Region

#Region "Methods"

    ' Draw the ground plane using .NET Graphics drawing Object
    ' @INPUT: Drawing Surface, hatched plane or solid plane
    Public Overloads Sub Draw(ByVal pDrawSurface As Graphics, ByVal pblnHatching As Boolean)

        If pblnHatching = False Then
            MyBase.Draw(pDrawSurface)
            Exit Sub
        End If

        Dim rectLocation As New Rectangle(CType(Me.TopLeft.X, Integer), CType(Me.TopLeft.Y, Integer), _
                                          CType(Me.SubstrateWidth, Integer), CType(Me.SubstrateHeight, Integer))
        ' White in wireframe mode, copper otherwise; what lies behind shows between the hatch lines
        Dim clrHatch As Color = Color.White
        If Me.WireFrame = False Then clrHatch = Me.FirstColor

        pDrawSurface.SmoothingMode = Drawing.Drawing2D.SmoothingMode.AntiAlias
        Using brsHatch As New HatchBrush(HatchStyle.DiagonalCross, clrHatch, Color.Transparent), penHatch As New Pen(clrHatch)
            pDrawSurface.FillRectangle(brsHatch, rectLocation)
            pDrawSurface.DrawRectangle(penHatch, rectLocation)
        End Using
    End Sub

#End Region
End Class
