Imports System.Drawing.Drawing2D
Imports Metrics

''' <summary>
''' The coupon view on frmMain. Paints the engine's current coupon through CCouponEngine.Draw for
''' the layer on view, then the ruler and the data box on top. Coupon coordinates are in the
''' engine's units with y pointing up; a zoom of 1 shows the coupon at its real size on screen.
''' frmMain hands over the engine with SetCouponEngineReference.
''' </summary>
Public Class CMainGraphicsSurface
    Inherits System.Windows.Forms.Control

#Region "Member Data"

    Private _CEngineRef As CouponEngine.CCouponEngine

    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private ReadOnly _locStringResource As New System.Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

    ''' <summary>
    ''' Each zoom step multiplies or divides the zoom by 1.25; every zoom is held between 1 % and
    ''' 10000 %. Zoom extents leaves a 10 % margin around the coupon.
    ''' </summary>
    Private Const _sngZOOM_STEP As Single = 1.25F
    Private Const _sngZOOM_MIN As Single = 0.01F
    Private Const _sngZOOM_MAX As Single = 100.0F
    Private Const _sngZOOM_EXTENTS_MARGIN As Single = 0.9F
    Private Const _intZOOM_ANIMATION_STEPS As Integer = 5
    Private Const _intRULER_POINT_RADIUS As Integer = 5

    Private _sngZoom As Single = 1.0F
    Private _intRotationAngle As Integer
    ''' <summary>
    ''' Offset of the coupon centre from the view centre, in pixels.
    ''' </summary>
    Private _pntPanOffset As PointF
    Private _pntDragStart As Point
    Private _blnDragging As Boolean

    ''' <summary>
    ''' Set by SetPageUnitFromCurrentUnit: one coupon unit is _sngPageScale page units of
    ''' _ePageUnit (a mil is 0.001 inch). The screen DPI is read at each paint.
    ''' </summary>
    Private _ePageUnit As GraphicsUnit = GraphicsUnit.Inch
    Private _sngPageScale As Single = 0.001F
    Private _sngDpiX As Single = 96.0F

    Private _intCurrentLayerOnView As Integer
    Private _blnAnimationOn As Boolean
    Private _blnCouponViewDataOn As Boolean = True
    Private _eInterpolationMode As Drawing2D.InterpolationMode = Drawing2D.InterpolationMode.Default
    Private _blnIsFirstTimePaint As Boolean = True

    Private _blnRulerModeOn As Boolean
    Private _pntRulerPoint1 As PointF
    Private _pntRulerPoint2 As PointF
    Private _blnRulerPoint1Set As Boolean
    Private _blnRulerPoint2Set As Boolean

    Private _blnCTRLIsDown As Boolean
    Private _blnUserIsEditingCouponText As Boolean

#End Region

#Region "Constructor"
    Public Sub New()
        SetStyle(ControlStyles.UserPaint Or ControlStyles.AllPaintingInWmPaint Or ControlStyles.OptimizedDoubleBuffer Or
                 ControlStyles.ResizeRedraw Or ControlStyles.Selectable, True)
    End Sub

    Public Sub SetCouponEngineReference(ByRef a_CEngineRef As CouponEngine.CCouponEngine)
        _CEngineRef = a_CEngineRef
        SetPageUnitFromCurrentUnit()
    End Sub
#End Region

#Region "Properties"

    Public Property CurrentLayerOnView() As Integer
        Get
            Return _intCurrentLayerOnView
        End Get
        Set(ByVal Value As Integer)
            _intCurrentLayerOnView = Value
        End Set
    End Property

    ''' <summary>
    ''' When on, ZoomTo passes through intermediate zooms before the one asked for.
    ''' </summary>
    Public Property AnimationOn() As Boolean
        Get
            Return _blnAnimationOn
        End Get
        Set(ByVal Value As Boolean)
            _blnAnimationOn = Value
        End Set
    End Property

    Public Property CouponViewDataOn() As Boolean
        Get
            Return _blnCouponViewDataOn
        End Get
        Set(ByVal Value As Boolean)
            _blnCouponViewDataOn = Value
        End Set
    End Property

    Public Property InterpolationMode() As Drawing2D.InterpolationMode
        Get
            Return _eInterpolationMode
        End Get
        Set(ByVal Value As Drawing2D.InterpolationMode)
            _eInterpolationMode = Value
        End Set
    End Property

    ''' <summary>
    ''' True until frmMain has handled the first paint (it zooms to the coupon then).
    ''' </summary>
    Public Property IsFirstTimePaint() As Boolean
        Get
            Return _blnIsFirstTimePaint
        End Get
        Set(ByVal Value As Boolean)
            _blnIsFirstTimePaint = Value
        End Set
    End Property

    ''' <summary>
    ''' 1 is real size, so 1.5 shows as 150 %.
    ''' </summary>
    Public ReadOnly Property CurrentZoomValue() As Single
        Get
            Return _sngZoom
        End Get
    End Property

    ''' <summary>
    ''' Clockwise view rotation in degrees: 0, 90, 180 or 270.
    ''' </summary>
    Public ReadOnly Property RotationAngle() As Integer
        Get
            Return _intRotationAngle
        End Get
    End Property

    Public Property RulerModeOn() As Boolean
        Get
            Return _blnRulerModeOn
        End Get
        Set(ByVal Value As Boolean)
            _blnRulerModeOn = Value
        End Set
    End Property

    ''' <summary>
    ''' The ruler points are in coupon coordinates, in the engine's current units.
    ''' </summary>
    Public Property RulerPoint1() As PointF
        Get
            Return _pntRulerPoint1
        End Get
        Set(ByVal Value As PointF)
            _pntRulerPoint1 = Value
        End Set
    End Property

    Public Property RulerPoint2() As PointF
        Get
            Return _pntRulerPoint2
        End Get
        Set(ByVal Value As PointF)
            _pntRulerPoint2 = Value
        End Set
    End Property

    Public Property RulerPoint1Set() As Boolean
        Get
            Return _blnRulerPoint1Set
        End Get
        Set(ByVal Value As Boolean)
            _blnRulerPoint1Set = Value
        End Set
    End Property

    Public Property RulerPoint2Set() As Boolean
        Get
            Return _blnRulerPoint2Set
        End Get
        Set(ByVal Value As Boolean)
            _blnRulerPoint2Set = Value
        End Set
    End Property

#End Region

#Region "Zoom, Rotate and Pan"

    Public Sub ZoomIn()
        ZoomTo(_sngZoom * _sngZOOM_STEP)
    End Sub

    Public Sub ZoomOut()
        ZoomTo(_sngZoom / _sngZOOM_STEP)
    End Sub

    ''' <summary>
    ''' Zooms about the centre of the view; the pan offset scales with the zoom so the point in the
    ''' middle of the view stays there.
    ''' </summary>
    Public Sub ZoomTo(ByVal a_sngZoomFactor As Single)

        Dim sngTarget As Single = Math.Min(Math.Max(a_sngZoomFactor, _sngZOOM_MIN), _sngZOOM_MAX)
        Dim sngStart As Single = _sngZoom

        If _blnAnimationOn Then
            For intStep As Integer = 1 To _intZOOM_ANIMATION_STEPS - 1
                SetZoom(sngStart + (sngTarget - sngStart) * intStep / _intZOOM_ANIMATION_STEPS)
                Refresh()
            Next
        End If

        SetZoom(sngTarget)
        Invalidate()

    End Sub

    Private Sub SetZoom(ByVal a_sngZoom As Single)
        Dim sngRatio As Single = a_sngZoom / _sngZoom
        _pntPanOffset = New PointF(_pntPanOffset.X * sngRatio, _pntPanOffset.Y * sngRatio)
        _sngZoom = a_sngZoom
    End Sub

    ''' <summary>
    ''' Centres the coupon and zooms so that it fills the view, as rotated. Without a coupon the
    ''' view is left as it is.
    ''' </summary>
    Public Sub ZoomExtents()

        Dim rctCoupon As RectangleF = GetCouponBounds()
        If rctCoupon.Width <= 0 OrElse rctCoupon.Height <= 0 OrElse ClientSize.Width <= 0 OrElse ClientSize.Height <= 0 Then Exit Sub

        Dim sngWidth As Single = rctCoupon.Width
        Dim sngHeight As Single = rctCoupon.Height
        If _intRotationAngle = 90 OrElse _intRotationAngle = 270 Then
            sngWidth = rctCoupon.Height
            sngHeight = rctCoupon.Width
        End If

        Dim sngPixelsPerUnit As Single = GetPixelsPerUnit_At_RealSize()
        _pntPanOffset = PointF.Empty
        ZoomTo(_sngZOOM_EXTENTS_MARGIN * Math.Min(ClientSize.Width / (sngWidth * sngPixelsPerUnit), ClientSize.Height / (sngHeight * sngPixelsPerUnit)))

    End Sub

    Public Sub CenterCouponInView()
        _pntPanOffset = PointF.Empty
        Invalidate()
    End Sub

    Public Sub RotateView90CW()
        _intRotationAngle = (_intRotationAngle + 90) Mod 360
        Invalidate()
    End Sub

    Public Sub RotateView90CCW()
        _intRotationAngle = (_intRotationAngle + 270) Mod 360
        Invalidate()
    End Sub

    ''' <summary>
    ''' Picks the page unit that the engine's units are a fixed part of, so the zoom keeps its
    ''' meaning (1 = real size) in every unit.
    ''' </summary>
    Public Sub SetPageUnitFromCurrentUnit()

        Select Case _CEngineRef.Units
            Case CUnits.eUNITS.INCH
                _ePageUnit = GraphicsUnit.Inch : _sngPageScale = 1.0F
            Case CUnits.eUNITS.MM
                _ePageUnit = GraphicsUnit.Millimeter : _sngPageScale = 1.0F
            Case CUnits.eUNITS.MICRONS
                _ePageUnit = GraphicsUnit.Millimeter : _sngPageScale = 0.001F
            Case CUnits.eUNITS.CENTIMETRES
                _ePageUnit = GraphicsUnit.Millimeter : _sngPageScale = 10.0F
            Case Else
                _ePageUnit = GraphicsUnit.Inch : _sngPageScale = 0.001F
        End Select

        Invalidate()

    End Sub

    Private Function GetPixelsPerUnit_At_RealSize() As Single
        If _ePageUnit = GraphicsUnit.Millimeter Then
            Return _sngDpiX / 25.4F * _sngPageScale
        End If
        Return _sngDpiX * _sngPageScale
    End Function

    ''' <summary>
    ''' The outline's end points when the coupon has an outline, else the engine's CouponSize from
    ''' the origin.
    ''' </summary>
    Private Function GetCouponBounds() As RectangleF

        If _CEngineRef Is Nothing Then Return RectangleF.Empty
        If _CEngineRef.CouponOutlineList.Count = 0 Then Return New RectangleF(PointF.Empty, _CEngineRef.CouponSize)

        Dim sngLeft As Single = Single.MaxValue, sngBottom As Single = Single.MaxValue
        Dim sngRight As Single = Single.MinValue, sngTop As Single = Single.MinValue
        For Each objOutline As CouponEngine.CCouponOutline In _CEngineRef.CouponOutlineList
            For Each pnt As PointF In {objOutline.StartPoint, objOutline.EndPoint}
                sngLeft = Math.Min(sngLeft, pnt.X) : sngRight = Math.Max(sngRight, pnt.X)
                sngBottom = Math.Min(sngBottom, pnt.Y) : sngTop = Math.Max(sngTop, pnt.Y)
            Next
        Next

        Return RectangleF.FromLTRB(sngLeft, sngBottom, sngRight, sngTop)

    End Function

    ''' <summary>
    ''' Coupon coordinates to pixels: the coupon centre goes to the view centre plus the pan
    ''' offset, y is turned to point up, then the view is rotated clockwise.
    ''' </summary>
    Friend Function GetViewMatrix() As Matrix

        Dim rctCoupon As RectangleF = GetCouponBounds()
        Dim sngPixelsPerUnit As Single = GetPixelsPerUnit_At_RealSize() * _sngZoom
        Dim mtxView As New Matrix()

        mtxView.Translate(ClientSize.Width / 2.0F + _pntPanOffset.X, ClientSize.Height / 2.0F + _pntPanOffset.Y)
        mtxView.Rotate(_intRotationAngle)
        mtxView.Scale(sngPixelsPerUnit, -sngPixelsPerUnit)
        mtxView.Translate(-(rctCoupon.Left + rctCoupon.Width / 2.0F), -(rctCoupon.Top + rctCoupon.Height / 2.0F))

        Return mtxView

    End Function

    Friend Function ViewToCoupon(ByVal a_pntView As Point) As PointF
        Dim mtxView As Matrix = GetViewMatrix()
        Dim pnts() As PointF = {New PointF(a_pntView.X, a_pntView.Y)}
        mtxView.Invert()
        mtxView.TransformPoints(pnts)
        Return pnts(0)
    End Function

#End Region

#Region "Ruler"

    ''' <summary>
    ''' Re-expresses both ruler points in the new units with the engine's conversion factors, the
    ''' same ratio as CCouponEngine.ConvertPropertyUnits.
    ''' </summary>
    Public Sub ConvertRulerUnitValues(ByVal a_eUnitsFrom As CUnits.eUNITS, ByVal a_eUnitsTo As CUnits.eUNITS)
        Dim sngFactor As Single = _CEngineRef.GetUnitsConversionFactor(a_eUnitsTo) / _CEngineRef.GetUnitsConversionFactor(a_eUnitsFrom)
        _pntRulerPoint1 = New PointF(_pntRulerPoint1.X * sngFactor, _pntRulerPoint1.Y * sngFactor)
        _pntRulerPoint2 = New PointF(_pntRulerPoint2.X * sngFactor, _pntRulerPoint2.Y * sngFactor)
        Invalidate()
    End Sub

    ''' <summary>
    ''' Length between the two ruler points in the engine's current units.
    ''' </summary>
    Friend Function GetRulerDistance() As Single
        Return CSng(Math.Sqrt((_pntRulerPoint2.X - _pntRulerPoint1.X) ^ 2 + (_pntRulerPoint2.Y - _pntRulerPoint1.Y) ^ 2))
    End Function

    ''' <summary>
    ''' The first click sets point 1, the second point 2; a click after both are set starts a new
    ''' measurement.
    ''' </summary>
    Private Sub SetRulerPoint(ByVal a_pntView As Point)
        If Not _blnRulerPoint1Set OrElse _blnRulerPoint2Set Then
            _pntRulerPoint1 = ViewToCoupon(a_pntView)
            _blnRulerPoint1Set = True
            _blnRulerPoint2Set = False
        Else
            _pntRulerPoint2 = ViewToCoupon(a_pntView)
            _blnRulerPoint2Set = True
        End If
        Invalidate()
    End Sub

#End Region

#Region "Keyboard and Mouse"

    Public Sub ResetCTRLState()
        _blnCTRLIsDown = False
    End Sub

    ''' <summary>
    ''' While the user types the coupon text on the toolbar, the view does not take the focus when
    ''' the mouse passes over it.
    ''' </summary>
    Public Sub UserIsEditingCouponText(ByVal a_blnEditing As Boolean)
        _blnUserIsEditingCouponText = a_blnEditing
    End Sub

    Protected Overrides Sub OnMouseEnter(ByVal e As EventArgs)
        If Not _blnUserIsEditingCouponText Then Focus()
        MyBase.OnMouseEnter(e)
    End Sub

    Protected Overrides Sub OnKeyDown(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.ControlKey Then _blnCTRLIsDown = True
        MyBase.OnKeyDown(e)
    End Sub

    Protected Overrides Sub OnKeyUp(ByVal e As KeyEventArgs)
        If e.KeyCode = Keys.ControlKey Then _blnCTRLIsDown = False
        MyBase.OnKeyUp(e)
    End Sub

    ''' <summary>
    ''' CTRL + wheel zooms; the wheel alone moves the view up and down.
    ''' </summary>
    Protected Overrides Sub OnMouseWheel(ByVal e As MouseEventArgs)
        If _blnCTRLIsDown Then
            If e.Delta > 0 Then ZoomIn() Else ZoomOut()
        Else
            _pntPanOffset = New PointF(_pntPanOffset.X, _pntPanOffset.Y + e.Delta / 4.0F)
            Invalidate()
        End If
        MyBase.OnMouseWheel(e)
    End Sub

    ''' <summary>
    ''' In ruler mode a left click places a ruler point; otherwise dragging with the left button
    ''' moves the coupon.
    ''' </summary>
    Protected Overrides Sub OnMouseDown(ByVal e As MouseEventArgs)
        If e.Button = MouseButtons.Left Then
            If _blnRulerModeOn Then
                SetRulerPoint(e.Location)
            Else
                _blnDragging = True
                _pntDragStart = e.Location
            End If
        End If
        MyBase.OnMouseDown(e)
    End Sub

    Protected Overrides Sub OnMouseMove(ByVal e As MouseEventArgs)
        If _blnDragging Then
            _pntPanOffset = New PointF(_pntPanOffset.X + e.X - _pntDragStart.X, _pntPanOffset.Y + e.Y - _pntDragStart.Y)
            _pntDragStart = e.Location
            Invalidate()
        End If
        MyBase.OnMouseMove(e)
    End Sub

    Protected Overrides Sub OnMouseUp(ByVal e As MouseEventArgs)
        _blnDragging = False
        MyBase.OnMouseUp(e)
    End Sub

#End Region

#Region "Paint"

    ''' <summary>
    ''' The coupon is drawn by the engine under the view matrix; the ruler and the data box are
    ''' drawn in pixels on top. Paint is raised last.
    ''' </summary>
    Protected Overrides Sub OnPaint(ByVal e As PaintEventArgs)

        If _CEngineRef IsNot Nothing Then
            Dim gfx As Graphics = e.Graphics
            _sngDpiX = gfx.DpiX
            Dim mtxView As Matrix = GetViewMatrix()

            gfx.Clear(_CEngineRef.Color_DrawSurfaceBackground)
            gfx.InterpolationMode = _eInterpolationMode
            gfx.Transform = mtxView
            _CEngineRef.Draw(_intCurrentLayerOnView, gfx)
            gfx.ResetTransform()
            gfx.SmoothingMode = SmoothingMode.AntiAlias

            If _blnRulerModeOn Then Draw_Ruler(gfx, mtxView)
            If _blnCouponViewDataOn Then Draw_CouponViewData(gfx, mtxView)
        End If

        MyBase.OnPaint(e)

    End Sub

    ''' <summary>
    ''' Line and end circles in the engine's ruler colours at the ruler opacity, with the length
    ''' and its x and y parts beside point 2.
    ''' </summary>
    Private Sub Draw_Ruler(ByVal a_gfx As Graphics, ByVal a_mtxView As Matrix)

        If Not _blnRulerPoint1Set Then Exit Sub

        Dim intAlpha As Integer = CInt(255 * _CEngineRef.Ruler_View_Opacity_Percent / 100)
        Dim pnts() As PointF = {_pntRulerPoint1, _pntRulerPoint2}
        a_mtxView.TransformPoints(pnts)

        Using brsPoint1 As New SolidBrush(Color.FromArgb(intAlpha, _CEngineRef.Color_Ruler_Point1))
            a_gfx.FillEllipse(brsPoint1, pnts(0).X - _intRULER_POINT_RADIUS, pnts(0).Y - _intRULER_POINT_RADIUS, 2 * _intRULER_POINT_RADIUS, 2 * _intRULER_POINT_RADIUS)
        End Using

        If Not _blnRulerPoint2Set Then Exit Sub

        Using penLine As New Pen(Color.FromArgb(intAlpha, _CEngineRef.Color_Ruler_Line), 2),
              brsPoint2 As New SolidBrush(Color.FromArgb(intAlpha, _CEngineRef.Color_Ruler_Point2)),
              brsText As New SolidBrush(_CEngineRef.Color_Ruler_Line)
            a_gfx.DrawLine(penLine, pnts(0), pnts(1))
            a_gfx.FillEllipse(brsPoint2, pnts(1).X - _intRULER_POINT_RADIUS, pnts(1).Y - _intRULER_POINT_RADIUS, 2 * _intRULER_POINT_RADIUS, 2 * _intRULER_POINT_RADIUS)
            a_gfx.DrawString(GetRulerDistance().ToString("0.####") & " " & _CEngineRef.Units.ToString() &
                             "  (dx " & (_pntRulerPoint2.X - _pntRulerPoint1.X).ToString("0.####") &
                             ", dy " & (_pntRulerPoint2.Y - _pntRulerPoint1.Y).ToString("0.####") & ")",
                             Font, brsText, pnts(1).X + 2 * _intRULER_POINT_RADIUS, pnts(1).Y)
        End Using

    End Sub

    ''' <summary>
    ''' The data box (layer, coupon size, zoom and rotation) in the top left corner, in the data box
    ''' colour at the data box opacity, and the coordinates of two opposite coupon corners beside
    ''' them.
    ''' </summary>
    Private Sub Draw_CouponViewData(ByVal a_gfx As Graphics, ByVal a_mtxView As Matrix)

        Dim rctCoupon As RectangleF = GetCouponBounds()
        Dim strUnits As String = _CEngineRef.Units.ToString()
        Dim strData As String = _locStringResource.GetString("STR_LAYER") & " " & _intCurrentLayerOnView & vbCrLf &
                                rctCoupon.Width.ToString("0.###") & " x " & rctCoupon.Height.ToString("0.###") & " " & strUnits & vbCrLf &
                                (_sngZoom * 100).ToString("0.#") & " %" & vbCrLf &
                                _intRotationAngle & ChrW(&HB0)
        Dim szeData As SizeF = a_gfx.MeasureString(strData, Font)
        Dim intAlpha As Integer = CInt(255 * _CEngineRef.Data_Box_Opacity_Percent / 100)

        Using brsBox As New SolidBrush(Color.FromArgb(intAlpha, _CEngineRef.Color_DataBox_Background))
            a_gfx.FillRectangle(brsBox, 5, 5, szeData.Width + 10, szeData.Height + 10)
        End Using
        a_gfx.DrawString(strData, Font, Brushes.Black, 10, 10)

        If rctCoupon.Width <= 0 OrElse rctCoupon.Height <= 0 Then Exit Sub

        Dim pnts() As PointF = {New PointF(rctCoupon.Left, rctCoupon.Top), New PointF(rctCoupon.Right, rctCoupon.Bottom)}
        Dim pntsView() As PointF = CType(pnts.Clone(), PointF())
        a_mtxView.TransformPoints(pntsView)

        ' Each text stands on the side of its corner away from the view centre, so it stays on
        ' screen when the coupon fills the view.
        Using brsText As New SolidBrush(_CEngineRef.Color_Position_Coordinate_Text)
            For intCorner As Integer = 0 To 1
                Dim strCorner As String = "(" & pnts(intCorner).X.ToString("0.###") & ", " & pnts(intCorner).Y.ToString("0.###") & ")"
                Dim szeCorner As SizeF = a_gfx.MeasureString(strCorner, Font)
                Dim sngX As Single = If(pntsView(intCorner).X > ClientSize.Width / 2.0F, pntsView(intCorner).X - szeCorner.Width, pntsView(intCorner).X)
                Dim sngY As Single = If(pntsView(intCorner).Y < ClientSize.Height / 2.0F, pntsView(intCorner).Y - szeCorner.Height, pntsView(intCorner).Y)
                a_gfx.DrawString(strCorner, Font, brsText, sngX, sngY)
            Next
        End Using

    End Sub

#End Region

End Class
