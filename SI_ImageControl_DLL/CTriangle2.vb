' Holds the values of one right triangle: the hypotenuse, two legs, the two acute angles in
' degrees, a fixed 90-degree third angle, and the area. Every setter stores its value as given,
' with no checks and no recomputation of the other values, so keeping them consistent is left to
' whatever fills them in. A new instance starts with every value at zero.
Option Explicit On
Option Strict On

Imports System.Text

Public Class CTriangle2
    Private _sngSide_C_Hypotenuse As Single
    Private _sngSide_A As Single
    Private _sngSide_B As Single

    Private _sngAngle_A As Single
    Private _sngAngle_B As Single

    ''' <summary>
    ''' The right angle in degrees; it is read-only, so the two acute angles are the only angles a
    ''' caller can set.
    ''' </summary>
    Private Const _sngAngle_C90 As Single = 90
    Private _SngArea As Single

    Public Sub New()
        _sngSide_C_Hypotenuse = 0
        _sngSide_A = 0
        _sngSide_B = 0
        _sngAngle_A = 0
        _sngAngle_B = 0
        _SngArea = 0
    End Sub

    Public Property Area() As Single
        Get
            Return _SngArea
        End Get
        Set(ByVal Value As Single)
            _SngArea = Value
        End Set
    End Property

    Public Property Side_C_Hypotenuse() As Single
        Get
            Return _sngSide_C_Hypotenuse
        End Get
        Set(ByVal Value As Single)
            _sngSide_C_Hypotenuse = Value
        End Set
    End Property

    Public Property Side_A() As Single
        Get
            Return _sngSide_A
        End Get
        Set(ByVal Value As Single)
            _sngSide_A = Value
        End Set
    End Property

    Public Property Side_B() As Single
        Get
            Return _sngSide_B
        End Get
        Set(ByVal Value As Single)
            _sngSide_B = Value
        End Set
    End Property

    Public Property Angle_A() As Single
        Get
            Return _sngAngle_A
        End Get
        Set(ByVal Value As Single)
            _sngAngle_A = Value
        End Set
    End Property

    Public Property Angle_B() As Single
        Get
            Return _sngAngle_B
        End Get
        Set(ByVal Value As Single)
            _sngAngle_B = Value
        End Set
    End Property

    Public ReadOnly Property Angle_C90() As Single
        Get
            Return _sngAngle_C90
        End Get
    End Property

    ''' <summary>
    ''' Builds a multi-line summary with one value per line, in the order angle A, angle B, angle C,
    ''' hypotenuse, side B, side A. Every line, the last one included, ends with " | " followed by a
    ''' carriage return and line feed.
    ''' </summary>
    Public Overrides Function ToString() As String
        Dim lSB As New StringBuilder(String.Empty)
        Dim lstrDeliminator As String = " | " & vbCrLf

        lSB.Append("Angle A = " & Angle_A & lstrDeliminator)
        lSB.Append("Angle B = " & Angle_B.ToString & lstrDeliminator)
        lSB.Append("Angle C = " & Angle_C90.ToString & lstrDeliminator)
        lSB.Append("SideC_Hypotenuse = " & Side_C_Hypotenuse.ToString & lstrDeliminator)
        lSB.Append("SideB_Adjacent = " & Side_B.ToString & lstrDeliminator)
        lSB.Append("SideA_Opposite = " & Side_A.ToString & lstrDeliminator)

        Return lSB.ToString
    End Function

End Class
