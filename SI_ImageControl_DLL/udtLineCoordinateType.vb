' Holds one line segment's start point, end point and style code.
Imports System.Windows.Forms.Control
Imports SI_ImageControl_DLL.SI_ImageControl

Public Structure udtLineCoordinateType
    Public _pntStart As PointF
    Public _pntEnd As PointF
    Public _intLineStyle As Integer
End Structure
