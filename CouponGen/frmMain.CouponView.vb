Partial Public Class frmMain
    Inherits Form

#Region "COUPON VIEW"

    Private Sub ZoomIn()
        _graphicsSurface.ZoomIn()
    End Sub

    Private Sub ZoomOut()
        _graphicsSurface.ZoomOut()
    End Sub

    Private Sub ZoomExtents()
        _graphicsSurface.ZoomExtents()
    End Sub

    ''' <summary>
    ''' frmZoomTo applies the percentage typed to the surface itself.
    ''' </summary>
    Private Sub ZoomTo()
        Dim dlgZoomTo As New frmZoomTo(_graphicsSurface)
        dlgZoomTo.StartPosition = FormStartPosition.CenterParent
        dlgZoomTo.ShowInTaskbar = False
        dlgZoomTo.ShowDialog()
        _graphicsSurface.ResetCTRLState()
    End Sub

    Private Sub RotateView90CW()
        _graphicsSurface.RotateView90CW()
    End Sub

    Private Sub RotateView90CCW()
        _graphicsSurface.RotateView90CCW()
    End Sub

    ''' <summary>
    ''' Switching the ruler on or off clears both ruler points, so each use starts a new
    ''' measurement.
    ''' </summary>
    Private Sub Display_RulerTool(ByVal a_blnOn As Boolean)
        _graphicsSurface.RulerModeOn = a_blnOn
        _graphicsSurface.RulerPoint1Set = False
        _graphicsSurface.RulerPoint2Set = False
        If a_blnOn Then
            _graphicsSurface.Cursor = Cursors.Cross
        Else
            _graphicsSurface.Cursor = Cursors.Default
        End If
        _graphicsSurface.Invalidate()
    End Sub

    ''' <summary>
    ''' The toolbar button has already changed its state on the click; the menu item follows it.
    ''' </summary>
    Private Sub Toggle_Coupon_View_DataBox()
        MenuItem_CouponView_ToggleDataBox.Checked = ToolStripButton_ToggleCouponViewDataBox.Checked
        _graphicsSurface.CouponViewDataOn = ToolStripButton_ToggleCouponViewDataBox.Checked
        _graphicsSurface.Invalidate()
    End Sub

    Friend Sub InvalidateGraphics()
        _graphicsSurface.Invalidate()
    End Sub

    ''' <summary>
    ''' The first paint fits the view to whatever coupon the start-up left in the engine.
    ''' </summary>
    Private Sub _graphicsSurface_Paint(sender As Object, e As PaintEventArgs) Handles _graphicsSurface.Paint
        If _graphicsSurface.IsFirstTimePaint Then
            _graphicsSurface.IsFirstTimePaint = False
            _graphicsSurface.ZoomExtents()
        End If
    End Sub

#End Region

End Class
