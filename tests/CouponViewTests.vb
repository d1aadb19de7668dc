Imports System.Drawing
Imports CouponGen
Imports CouponEngine
Imports Metrics

''' <summary>
''' The coupon view (CMainGraphicsSurface): zoom steps and limits, rotation, the view mapping, the
''' ruler in the current units and the drawing of the engine's coupon. A 400 x 200 view at 96 dpi
''' (the surface's value before its first paint), coupon 1000 x 100 mils.
''' </summary>
Public Class CouponViewTests

    ''' <summary>
    ''' Builds a fresh engine and hands it back through the ByRef parameter, so a test can set
    ''' colours and outlines on the same engine the surface draws. The engine is in mils with a 1000
    ''' x 100 coupon, and the surface is 400 x 200.
    ''' </summary>
    Private Shared Function NewSurface(ByRef a_CEngine As CCouponEngine) As CMainGraphicsSurface
        a_CEngine = New CCouponEngine()
        a_CEngine.Units = CUnits.eUNITS.MILS
        a_CEngine.CouponSize = New SizeF(1000, 100)
        Dim gfxSurface As New CMainGraphicsSurface() With {.Size = New Size(400, 200)}
        gfxSurface.SetCouponEngineReference(a_CEngine)
        Return gfxSurface
    End Function

    <Fact>
    Public Sub Zoom_Steps_By_A_Quarter_Within_1_To_10000_Percent()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)

        ' Each step multiplies or divides by 1.25. So 1.0 becomes 1.25, then 1.0, then 1 / 1.25 =
        ' 0.8.
        gfxSurface.ZoomIn()
        Assert.Equal(1.25F, gfxSurface.CurrentZoomValue, 4)
        gfxSurface.ZoomOut()
        gfxSurface.ZoomOut()
        Assert.Equal(0.8F, gfxSurface.CurrentZoomValue, 4)

        ' Whatever ZoomTo(500) leaves, one step in ends at the ceiling of 100 (10000 %). ZoomTo(0)
        ' and one step out likewise end at the floor of 0.01 (1 %).
        gfxSurface.ZoomTo(500)
        gfxSurface.ZoomIn()
        Assert.Equal(100.0F, gfxSurface.CurrentZoomValue, 4)
        gfxSurface.ZoomTo(0)
        gfxSurface.ZoomOut()
        Assert.Equal(0.01F, gfxSurface.CurrentZoomValue, 4)
    End Sub

    ''' <summary>
    ''' View > Zoom to: a lone separator keeps the dialog open and the zoom as it was; a percentage
    ''' closes it and zooms.
    ''' </summary>
    <Fact>
    Public Sub ZoomTo_Dialog_Refuses_A_Lone_Separator_And_Takes_A_Percentage()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)
        Using frm As New frmZoomTo(gfxSurface)
            ' The dialog is shown so that Visible tells whether OK closed it.
            frm.Show()
            frm.txtPercent.Text = "."
            frm.OK_Button.PerformClick()
            Assert.True(frm.Visible)
            Assert.Equal(1.0F, gfxSurface.CurrentZoomValue, 4)
            ' The box takes a percentage, so 150 becomes a zoom factor of 1.5.
            frm.txtPercent.Text = "150"
            frm.OK_Button.PerformClick()
            Assert.False(frm.Visible)
        End Using
        Assert.Equal(1.5F, gfxSurface.CurrentZoomValue, 4)
    End Sub

    <Fact>
    Public Sub ZoomExtents_Fits_The_Coupon_As_Rotated()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)

        ' 1000 mils are 96 px at real size: 0.9 * 400 / 96 = 3.75.
        gfxSurface.ZoomExtents()
        ' Fit along the coupon's 1000 mils: 0.9 * 400 / (1000 * 0.096) = 3.75.
        Assert.Equal(3.75F, gfxSurface.CurrentZoomValue, 3)

        ' Turned upright, the 1000 mils must fit in 200 px: 0.9 * 200 / 96.
        gfxSurface.RotateView90CW()
        gfxSurface.ZoomExtents()
        Assert.Equal(90, gfxSurface.RotationAngle)
        Assert.Equal(1.875F, gfxSurface.CurrentZoomValue, 3)

        ' Angles wrap within 0 to 360 in steps of 90. Turning counter-clockwise from 90 gives 0
        ' and then 270, and turning clockwise from 270 gives 0 again.
        gfxSurface.RotateView90CCW()
        gfxSurface.RotateView90CCW()
        Assert.Equal(270, gfxSurface.RotationAngle)
        gfxSurface.RotateView90CW()
        Assert.Equal(0, gfxSurface.RotationAngle)
    End Sub

    <Fact>
    Public Sub View_Centres_The_Coupon_With_Y_Up_And_Rotates_Clockwise()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)
        gfxSurface.ZoomExtents()

        ' After ZoomExtents the view centre (200, 100) maps to the coupon's centre (500, 50).
        Dim pntCentre As PointF = gfxSurface.ViewToCoupon(New Point(200, 100))
        Assert.Equal(500.0F, pntCentre.X, 2)
        Assert.Equal(50.0F, pntCentre.Y, 2)
        ' Ten pixels up on screen gives a larger coupon y, so y grows upwards.
        Assert.True(gfxSurface.ViewToCoupon(New Point(200, 90)).Y > 50)

        ' Turned clockwise, coupon y points right and coupon x points down.
        gfxSurface.RotateView90CW()
        Assert.True(gfxSurface.ViewToCoupon(New Point(210, 100)).Y > 50)
        Assert.True(gfxSurface.ViewToCoupon(New Point(200, 110)).X > 500)
    End Sub

    <Fact>
    Public Sub Ruler_Measures_In_The_Current_Units()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)
        ' A 3-4-5 triangle, so the ruler reads 500 mils.
        gfxSurface.RulerPoint1 = New PointF(0, 0)
        gfxSurface.RulerPoint2 = New PointF(300, 400)
        Assert.Equal(500.0F, gfxSurface.GetRulerDistance(), 3)

        ' Mils to inches divides by 1000: (300, 400) becomes (0.3, 0.4), and the length becomes
        ' 0.5 inch.
        gfxSurface.ConvertRulerUnitValues(CUnits.eUNITS.MILS, CUnits.eUNITS.INCH)
        Assert.Equal(0.4F, gfxSurface.RulerPoint2.Y, 5)
        Assert.Equal(0.5F, gfxSurface.GetRulerDistance(), 5)

        ' Inches to millimetres multiplies by 25.4: 0.5 * 25.4 = 12.7.
        gfxSurface.ConvertRulerUnitValues(CUnits.eUNITS.INCH, CUnits.eUNITS.MM)
        Assert.Equal(12.7F, gfxSurface.GetRulerDistance(), 3)
    End Sub

    <Fact>
    Public Sub Paint_Draws_The_Engines_Coupon_And_The_Data_Box()
        Dim CEngine As CCouponEngine = Nothing
        Dim gfxSurface As CMainGraphicsSurface = NewSurface(CEngine)
        CEngine.StackupRef = New StackLayerData.CStackup()
        ' A white outline on a black background lets a single pixel tell the outline from empty
        ' view.
        CEngine.Color_DrawSurfaceBackground = Color.Black
        CEngine.Color_Coupon_Outline = Color.White
        CEngine.Color_DataBox_Background = Color.LightYellow
        CEngine.Data_Box_Opacity_Percent = 100
        ' At zoom 3.75 a 20 mil outline is 20 * 3.75 * 0.096 = 7.2 px wide, so pixel row 118 falls
        ' inside it.
        CEngine.CouponOutlineThickness = 20
        ' The two segments are the coupon's bottom and top edges. The sides are left out, so pixel
        ' (200, 60) at the centre is background.
        CEngine.AddCouponOutline(New PointF(0, 0), New PointF(1000, 0))
        CEngine.AddCouponOutline(New PointF(1000, 100), New PointF(0, 100))
        gfxSurface.ZoomExtents()

        ' The bottom edge of the coupon lies at y = 100 + 0.5 * 100 mils * 3.75 * 0.096 = 118 px.
        Using bmpView As New Bitmap(400, 200)
            ' DrawToBitmap runs the surface's paint into the bitmap without the control being
            ' shown.
            gfxSurface.DrawToBitmap(bmpView, New Rectangle(0, 0, 400, 200))
            Assert.Equal(CEngine.Color_Coupon_Outline.ToArgb(), bmpView.GetPixel(200, 118).ToArgb())
            Assert.Equal(CEngine.Color_DrawSurfaceBackground.ToArgb(), bmpView.GetPixel(200, 60).ToArgb())
            ' With coupon data on, the data box is drawn opaque (100 %) over the top-left corner,
            ' so pixel (7, 7) is not background.
            Assert.NotEqual(CEngine.Color_DrawSurfaceBackground.ToArgb(), bmpView.GetPixel(7, 7).ToArgb())

            gfxSurface.CouponViewDataOn = False
            gfxSurface.DrawToBitmap(bmpView, New Rectangle(0, 0, 400, 200))
            ' With the data box off, the same corner pixel shows plain background.
            Assert.Equal(CEngine.Color_DrawSurfaceBackground.ToArgb(), bmpView.GetPixel(7, 7).ToArgb())
        End Using
    End Sub

End Class
