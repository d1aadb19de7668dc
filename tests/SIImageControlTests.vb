Imports System.Drawing
Imports System.Windows.Forms
Imports SI_ImageControl_DLL

''' <summary>
''' The cross-section control (SI_ImageControl_DLL): every listed structure is built and painted, and the drawing
''' objects leave their pixels where their coordinates say.
''' </summary>
Public Class SIImageControlTests

    ' Trace and ground-plane copper: red above 225 and little blue (substrate red stays below 220,
    ' dimension lines are white, the background is DarkSlateGray).
    Private Shared Function IsCopper(ByVal a_clrPixel As Color) As Boolean
        Return a_clrPixel.R > 225 AndAlso a_clrPixel.B < 110
    End Function

    <Fact>
    Public Sub Control_BuildsAndPaintsEveryListedStructure_ByNameAndByNumber()
        Using ctlImage As New SI_ImageControl(), bmpImage As New Bitmap(ctlImage.Width, ctlImage.Height)
            Dim rectImage As New Rectangle(0, 0, ctlImage.Width, ctlImage.Height)
            Assert.Equal(123, ctlImage.StructuresMasterArrayList.Count)
            For Each udtStructure As MConstants.StructureNameNumber In ctlImage.StructuresMasterArrayList
                For Each blnInverted As Boolean In {False, True}
                    ctlImage.CreateStructure_ByName(udtStructure.Name, blnInverted, True, False)
                    Assert.Equal(udtStructure.Name, ctlImage.CurrentDrawnStructure)
                    ctlImage.DrawToBitmap(bmpImage, rectImage)
                    Assert.NotEqual(Color.DarkSlateGray.ToArgb(), bmpImage.GetPixel(ctlImage.Width \ 2, ctlImage.Height \ 2).ToArgb())

                    ctlImage.CreateStructure_ByNumber(ctlImage.GetStructureNumber_From_Name(udtStructure.Name), udtStructure.Name, blnInverted, False, True)
                    Assert.Equal(udtStructure.Name, ctlImage.CurrentDrawnStructure)
                    ctlImage.DrawToBitmap(bmpImage, rectImage)
                Next
            Next
        End Using
    End Sub

    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Structure_DrawsTraceAndLowerPlaneAtTheirCoordinates(ByVal a_blnHatching As Boolean)
        Using bmpImage As New Bitmap(600, 400), grfImage As Graphics = Graphics.FromImage(bmpImage)
            Dim oStructure As New CStructure("Surface Microstrip 1B", 0, 0, False, 1, 0, 1, False, a_blnHatching, False, False, False, grfImage, New Size(600, 400))
            oStructure.Draw(grfImage)

            ' Inside the trace (centre of its four vertices) copper, just above its top face not
            Dim pntTrace() As PointF = oStructure.GetTrace(0).Vertices
            Dim intX As Integer = CInt(pntTrace.Average(Function(p) p.X))
            Assert.True(IsCopper(bmpImage.GetPixel(intX, CInt(pntTrace.Average(Function(p) p.Y)))))
            Assert.False(IsCopper(bmpImage.GetPixel(intX, CInt(pntTrace.Min(Function(p) p.Y)) - 3)))

            ' Along the middle row of the plane: all copper when solid, copper and gaps when hatched;
            ' below the plane none
            Dim oPlane As CGroundPlane = oStructure.LowerGround
            Dim intY As Integer = CInt(oPlane.TopLeft.Y + oPlane.SubstrateHeight / 2)
            Dim intCopper As Integer = Enumerable.Range(CInt(oPlane.TopLeft.X) + 2, CInt(oPlane.SubstrateWidth) - 4).Count(Function(x) IsCopper(bmpImage.GetPixel(x, intY)))
            If a_blnHatching Then
                Assert.InRange(intCopper, 10, CInt(oPlane.SubstrateWidth) - 20)
            Else
                Assert.Equal(CInt(oPlane.SubstrateWidth) - 4, intCopper)
            End If
            Assert.False(IsCopper(bmpImage.GetPixel(intX, CInt(oPlane.TopLeft.Y + oPlane.SubstrateHeight) + 3)))
        End Using
    End Sub

    <Fact>
    Public Sub Control_HighlightParameterUnderMouse_NamesTheLabelThere()
        Using ctlImage As New SI_ImageControl()
            ctlImage.CreateStructure_ByName("Surface Microstrip 1B", False, False, False)
            ' The same structure built for the same surface puts its W1 label at the same place
            Using grfImage As Graphics = ctlImage.CreateGraphics()
                Dim oStructure As New CStructure("Surface Microstrip 1B", 0, 0, False, 1, 0, 1, False, False, False, False, True, grfImage, ctlImage.Size)
                Dim rectW1 As RectangleF = oStructure.GetParameterByName("W1").ParameterRegion.GetBounds(grfImage)
                Dim pntW1 As New Point(CInt(rectW1.X + rectW1.Width / 2), CInt(rectW1.Y + rectW1.Height / 2))
                Assert.Equal("W1", ctlImage.HighlightParameterUnderMouse(pntW1))
            End Using
            Assert.Null(ctlImage.HighlightParameterUnderMouse(New Point(1, 1)))
        End Using
    End Sub

End Class
