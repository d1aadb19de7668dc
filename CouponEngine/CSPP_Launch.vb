' Builds the footprint coordinates of one probe launch: a ground-contact body, two index holes,
' the signal and anti-pad centers and eight stitching holes. The constructor stores the engine,
' placement offset and rotation angle, then computes every point at once. After that the
' properties only return the finished points, so later unit changes in the engine are not
' reflected. The computation runs in a fixed order: base positions scaled from inches to current
' units, stitching holes placed around the launch center, every point rotated about the coordinate
' origin by RotationAngle, and finally every point shifted by the offset.
Option Strict On
Option Explicit On 


Public Class CSPP_Launch
    Private ReadOnly _cEngineRef As CCouponEngine

    Private _pntLaunchCenter As PointF = New PointF(0, 0)
    Private _pntOffset As PointF = New PointF(0, 0)

    Private _pntGroundContactBodyStart As PointF
    Private _pntGroundContactBodyEnd As PointF
    Private _pntGroundContactIndexHole_Left As PointF = New PointF
    Private _pntGroundContactIndexHole_Right As PointF = New PointF
    Private _pntCenter_AntiPad As PointF = New PointF
    Private _pntCenter_SignalPad As PointF = New PointF
    Private _pntCenter_SignalHole As PointF = New PointF
    Private _pntStitchingHoleArrayList As ArrayList = New ArrayList
    Private _sngRotationAngleDegrees As Single = 0

    '---------------------------------------------------------------------------------------------------------------------------------------------
    ' Properties
    '---------------------------------------------------------------------------------------------------------------------------------------------
    Public Property GroundContactBodyCenter() As PointF
        Get
            Return _pntLaunchCenter
        End Get
        Set(ByVal Value As PointF)
            _pntLaunchCenter = Value
        End Set
    End Property
    Public Property GroundContactBodyEnd() As PointF
        Get
            Return _pntGroundContactBodyEnd
        End Get
        Set(ByVal Value As PointF)
            _pntGroundContactBodyEnd = Value
        End Set
    End Property
    Public Property GroundContactBodyStart() As PointF
        Get
            Return _pntGroundContactBodyStart
        End Get
        Set(ByVal Value As PointF)
            _pntGroundContactBodyStart = Value
        End Set
    End Property
    Public Property GroundContactIndexHole_Left() As PointF
        Get
            Return _pntGroundContactIndexHole_Left
        End Get
        Set(ByVal Value As PointF)
            _pntGroundContactIndexHole_Left = Value
        End Set
    End Property
    Public Property GroundContactIndexHole_Right() As PointF
        Get
            Return _pntGroundContactIndexHole_Right
        End Get
        Set(ByVal Value As PointF)
            _pntGroundContactIndexHole_Right = Value
        End Set
    End Property
    Public Property Center_AntiPad() As PointF
        Get
            Return _pntCenter_AntiPad
        End Get
        Set(ByVal Value As PointF)
            _pntCenter_AntiPad = Value
        End Set
    End Property
    Public Property Center_SignalHole() As PointF
        Get
            Return _pntCenter_SignalHole
        End Get
        Set(ByVal Value As PointF)
            _pntCenter_SignalHole = Value
        End Set
    End Property
    Public Property Center_SignalPad() As PointF
        Get
            Return _pntCenter_SignalPad
        End Get
        Set(ByVal Value As PointF)
            _pntCenter_SignalPad = Value
        End Set
    End Property
    ''' <summary>
    ''' Returns the live list, so changes made through it alter the stored points; each entry is a
    ''' boxed PointF.
    ''' </summary>
    ReadOnly Property StitchingHoleArrayList() As ArrayList
        Get
            Return _pntStitchingHoleArrayList
        End Get
    End Property
    ReadOnly Property RotationAngle() As Single
        Get
            Return _sngRotationAngleDegrees
        End Get
    End Property

    Public Sub New(ByRef pCERef As CCouponEngine, ByVal ppntOffset As PointF, ByVal psngRotationAngle As Single)
        _cEngineRef = pCERef
        _pntOffset = ppntOffset
        _sngRotationAngleDegrees = psngRotationAngle
        Generate_LaunchFootprintCoords()
    End Sub

    Private Sub Generate_LaunchFootprintCoords()
        ' Read once and applied to every inch dimension below, so all stored points end up in
        ' current units.
        Dim sngFromInchesToCurrentUnits As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        'convert the standard-provided inch dimensions to the current units.
        _pntLaunchCenter = New PointF(_cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(0).Position.X * sngFromInchesToCurrentUnits, _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(0).Position.Y * sngFromInchesToCurrentUnits)
        _pntGroundContactIndexHole_Left = New PointF(_cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(1).Position.X * sngFromInchesToCurrentUnits, _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(1).Position.Y * sngFromInchesToCurrentUnits)
        _pntGroundContactIndexHole_Right = New PointF(_cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(2).Position.X * sngFromInchesToCurrentUnits, _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_SPP(2).Position.Y * sngFromInchesToCurrentUnits)
        ' The anti-pad, signal pad and signal hole start at the launch center and go through the
        ' same rotation and offset, so all three stay equal to it.
        _pntCenter_AntiPad = _pntLaunchCenter 'pivot center of launch: sets the reference coordinate; used as the center of rotation.
        _pntCenter_SignalPad = _pntLaunchCenter 'pivot center of launch: sets the reference coordinate; used as the center of rotation.
        _pntCenter_SignalHole = _pntLaunchCenter 'pivot center of launch: sets the reference coordinate; used as the center of rotation.

        ' The body ends sit 0.141 inch on each side of the center along X. Example with a factor
        ' of 1 and center X 0.5: start X 0.359, end X 0.641.
        _pntGroundContactBodyStart = New PointF(CSng(_pntLaunchCenter.X - (0.141F * sngFromInchesToCurrentUnits)), _pntLaunchCenter.Y)
        _pntGroundContactBodyEnd = New PointF(CSng(_pntLaunchCenter.X + (0.141F * sngFromInchesToCurrentUnits)), _pntLaunchCenter.Y)

        '**********************************************************************************************************************************************
        '                                                                     STITCHING HOLES
        '**********************************************************************************************************************************************

        Dim pPntCoord As PointF
        Dim pPntCoord_RotatedSet As PointF
        ' Cleared so the list holds only the eight holes built below.
        _pntStitchingHoleArrayList.Clear()
        pPntCoord = New PointF

        Dim sngStitchLocationAngle As Single = -22.5

        'compose the stitching set.
        For j As Integer = 0 To 7
            pPntCoord = New PointF(_pntLaunchCenter.X, CSng(_pntLaunchCenter.Y + (0.0585F * sngFromInchesToCurrentUnits))) 'D sets @ 12 o'clock, relative to reference vector v.  
            pPntCoord_RotatedSet = RotatePointAboutAbitraryOrigin_ArbitraryAngle(pPntCoord, _pntLaunchCenter, sngStitchLocationAngle)
            pPntCoord = pPntCoord_RotatedSet
            _pntStitchingHoleArrayList.Add(pPntCoord)
            sngStitchLocationAngle -= 45
        Next

        ' The pivot here is (0,0), not the launch center, so a nonzero angle swings the whole
        ' footprint around the origin, including the center itself. This happens before the
        ' offset, so the offset is never rotated.
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntGroundContactBodyStart)
        _pntGroundContactBodyStart = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntLaunchCenter)
        _pntLaunchCenter = pPntCoord_RotatedSet

        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntGroundContactBodyEnd)
        _pntGroundContactBodyEnd = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntGroundContactIndexHole_Left)
        _pntGroundContactIndexHole_Left = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntGroundContactIndexHole_Right)
        _pntGroundContactIndexHole_Right = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntCenter_AntiPad)
        _pntCenter_AntiPad = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntCenter_SignalPad)
        _pntCenter_SignalPad = pPntCoord_RotatedSet
        pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(_pntCenter_SignalHole)
        _pntCenter_SignalHole = pPntCoord_RotatedSet
        ' The list holds boxed copies, so each rotated point has to be written back to its slot.
        For k As Integer = 0 To _pntStitchingHoleArrayList.Count - 1
            pPntCoord_RotatedSet = RotatePointAboutZeroOrigin(CType(_pntStitchingHoleArrayList.Item(k), PointF))
            _pntStitchingHoleArrayList.Item(k) = pPntCoord_RotatedSet
        Next

        'Offset the point array by ORIGIN link point
        _pntGroundContactBodyStart.X += _pntOffset.X
        _pntGroundContactBodyStart.Y += _pntOffset.Y
        _pntGroundContactBodyEnd.X += _pntOffset.X
        _pntGroundContactBodyEnd.Y += _pntOffset.Y
        _pntGroundContactIndexHole_Left.X += _pntOffset.X
        _pntGroundContactIndexHole_Left.Y += _pntOffset.Y
        _pntGroundContactIndexHole_Right.X += _pntOffset.X
        _pntGroundContactIndexHole_Right.Y += _pntOffset.Y
        _pntLaunchCenter.X += _pntOffset.X
        _pntLaunchCenter.Y += _pntOffset.Y
        _pntCenter_AntiPad.X += _pntOffset.X
        _pntCenter_AntiPad.Y += _pntOffset.Y
        _pntCenter_SignalPad.X += _pntOffset.X
        _pntCenter_SignalPad.Y += _pntOffset.Y
        _pntCenter_SignalHole.X += _pntOffset.X
        _pntCenter_SignalHole.Y += _pntOffset.Y
        For m As Integer = 0 To _pntStitchingHoleArrayList.Count - 1
            ' Changing item alters only the unboxed copy; assigning it back is what updates the
            ' list.
            Dim item As PointF = CType(_pntStitchingHoleArrayList.Item(m), PointF)
            item.X += _pntOffset.X
            item.Y += _pntOffset.Y
            _pntStitchingHoleArrayList.Item(m) = item
        Next
    End Sub

    ''' <summary>
    ''' Applies the rotation matrix with the instance angle: x' = x cos a - y sin a and y' = x sin a
    ''' + y cos a. Example: 90 degrees maps (1,0) to about (0,1), with the result narrowed to
    ''' Single.
    ''' </summary>
    Private Function RotatePointAboutZeroOrigin(ByVal ppntCoord As PointF) As PointF 'rotates a given point about the origin given a defined angle
        Dim _pntRotatedPoint As New PointF
        Dim _sngAngleRadians As Single = ToRadian(_sngRotationAngleDegrees)

        _pntRotatedPoint.X = CSng(ppntCoord.X * Math.Cos(_sngAngleRadians) + ppntCoord.Y * -Math.Sin(_sngAngleRadians))
        _pntRotatedPoint.Y = CSng(ppntCoord.X * Math.Sin(_sngAngleRadians) + ppntCoord.Y * Math.Cos(_sngAngleRadians))

        Return _pntRotatedPoint
    End Function
    ''' <summary>
    ''' Uses the same matrix as RotatePointAboutZeroOrigin, but with the passed angle instead of
    ''' RotationAngle.
    ''' </summary>
    Private Function RotatePointAboutZeroOriginBy_ArbitraryAngle(ByVal ppntCoord As PointF, ByVal psngAngleDegrees As Single) As PointF 'rotates a given point about the origin given a defined angle
        Dim _pntRotatedPoint As New PointF
        Dim _sngAngleRadians As Single = ToRadian(psngAngleDegrees)

        _pntRotatedPoint.X = CSng(ppntCoord.X * Math.Cos(_sngAngleRadians) + ppntCoord.Y * -Math.Sin(_sngAngleRadians))
        _pntRotatedPoint.Y = CSng(ppntCoord.X * Math.Sin(_sngAngleRadians) + ppntCoord.Y * Math.Cos(_sngAngleRadians))

        Return _pntRotatedPoint
    End Function
    ''' <summary>
    ''' Shifts the point so the given origin becomes (0,0), applies the same rotation matrix, then
    ''' shifts back; the ByRef arguments are not modified. Example: point (1,0) about (1,1) by 90
    ''' degrees gives about (2,1).
    ''' </summary>
    Public Function RotatePointAboutAbitraryOrigin_ArbitraryAngle(ByRef ppntCoord As PointF, ByRef ppntOrigin As PointF, ByVal psngAngleDegrees As Single) As PointF 'rotates a given point about the origin given a defined angle
        Dim _pntRotatedPoint As New PointF
        Dim _sngAngleRadians As Single = ToRadian(psngAngleDegrees)

        _pntRotatedPoint.X = CSng(ppntOrigin.X + ((Math.Cos(_sngAngleRadians) * (ppntCoord.X - ppntOrigin.X)) - (Math.Sin(_sngAngleRadians) * (ppntCoord.Y - ppntOrigin.Y))))
        _pntRotatedPoint.Y = CSng(ppntOrigin.Y + ((Math.Sin(_sngAngleRadians) * (ppntCoord.X - ppntOrigin.X)) + (Math.Cos(_sngAngleRadians) * (ppntCoord.Y - ppntOrigin.Y))))

        Return _pntRotatedPoint
    End Function
    ''' <summary>
    ''' Multiplies degrees by pi/180 in Double, then narrows to Single; for example, 180 gives about
    ''' 3.1416.
    ''' </summary>
    Private Function ToRadian(ByVal psngAngle As Single) As Single
        Return CSng(psngAngle * (Math.PI / 180))
    End Function
    ''' <summary>
    ''' The inverse of ToRadian; pi radians gives about 180.
    ''' </summary>
    Private Function ToDegree(ByVal psngRadian As Single) As Single
        Return CSng(psngRadian / (Math.PI / 180))
    End Function
End Class
