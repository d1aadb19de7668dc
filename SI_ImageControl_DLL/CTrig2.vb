' Solves a right triangle from two known values and keeps the result in a private CTriangle2,
' which the read-only Get_ properties expose. Each of the nine Calc_ methods takes either one
' acute angle in degrees plus one side, or two sides. It derives the other acute angle as 90 minus
' the known one, then fills in the remaining sides and sets the area to half the product of the
' two legs. Every Calc_ call overwrites all sides, angles and the area, so the getters reflect
' only the latest call. Before any call they return zero, except for the constant right angle.
Option Explicit On
Option Strict On

Public NotInheritable Class CTrig2
    Private _triangle As New CTriangle2
    Private _pntHypotenuseMidPoint As PointF

    ''' <summary>
    ''' Averages the two points one coordinate at a time; for example, (0,0) and (4,2) give (2,1).
    ''' It works only from its arguments and neither reads nor changes the stored triangle.
    ''' </summary>
    Public Function Calc_Hypotenuse_MidPoint(ByVal ppnt_A As PointF, ByVal ppnt_B As PointF) As PointF
        Return New PointF((ppnt_A.X + ppnt_B.X) / 2, (ppnt_A.Y + ppnt_B.Y) / 2)
    End Function

    Public Sub New()
        _pntHypotenuseMidPoint = New PointF
    End Sub

    Public Sub Calc_Triangle_With_AngleA_HypSideC(ByVal psngAngleA As Single, ByVal psngHypotenuse As Single)
        _triangle.Angle_A = psngAngleA
        ' With the right angle fixed, the other acute angle is 180 - (A + 90), which is 90 - A; A
        ' = 30 gives B = 60.
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_C_Hypotenuse = psngHypotenuse

        ' Finds the opposite leg from the hypotenuse, then the adjacent leg from it. A = 30 and c
        ' = 10 give a = 5 and b = 5 / tan 30 ≈ 8.66, so the area is about 21.65. An angle of 0
        ' makes the tangent 0, and the floating-point division then yields an infinite or NaN side
        ' rather than an error.
        _triangle.Side_A = CSng(_triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A)))
        _triangle.Side_B = CSng(_triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_AngleA_OppSideA(ByVal psngAngleA As Single, ByVal psngOpposite As Single)
        _triangle.Angle_A = psngAngleA
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_A = psngOpposite

        ' A = 30 and a = 5 give b ≈ 8.66, then c = 8.66 / cos 30 = 10.
        _triangle.Side_B = CSng(_triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A)))
        _triangle.Side_C_Hypotenuse = CSng(_triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_AngleA_AdjSideB(ByVal psngAngleA As Single, ByVal psngAdjacent As Single)
        _triangle.Angle_A = psngAngleA
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_B = psngAdjacent

        ' Finds the hypotenuse first, from the given leg: A = 60 and b = 5 give c = 5 / cos 60 =
        ' 10, then a = 10 × sin 60 ≈ 8.66.
        _triangle.Side_C_Hypotenuse = CSng(_triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A)))
        _triangle.Side_A = CSng(_triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_AngleB_HypSideC(ByVal psngAngleB As Single, ByVal psngHypotenuse As Single)
        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180 - (_triangle.Angle_B + _triangle.Angle_C90)
        _triangle.Side_C_Hypotenuse = psngHypotenuse

        ' Mirrors the angle-A methods: side B is opposite angle B and side A is adjacent to it, so
        ' the same formulas run with the roles of a and b swapped.
        _triangle.Side_B = CSng(_triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_B)))
        _triangle.Side_A = CSng(_triangle.Side_B / Math.Tan(ToRadian(_triangle.Angle_B)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_AngleB_OppSideB(ByVal psngAngleB As Single, ByVal psngOpposite As Single)
        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180 - (_triangle.Angle_B + _triangle.Angle_C90)
        _triangle.Side_B = psngOpposite

        _triangle.Side_A = CSng(_triangle.Side_B / Math.Tan(ToRadian(_triangle.Angle_B)))
        _triangle.Side_C_Hypotenuse = CSng(_triangle.Side_A / Math.Cos(ToRadian(_triangle.Angle_B)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_AngleB_AdjSideA(ByVal psngAngleB As Single, ByVal psngAdjacent As Single)
        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180 - (_triangle.Angle_B + _triangle.Angle_C90)
        _triangle.Side_A = psngAdjacent

        _triangle.Side_C_Hypotenuse = CSng(_triangle.Side_A / Math.Cos(ToRadian(_triangle.Angle_B)))
        _triangle.Side_B = CSng(_triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_B)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_a_And_b_Sides(ByVal psngSideA As Single, ByVal psngSideB As Single)
        _triangle.Side_A = psngSideA
        _triangle.Side_B = psngSideB

        ' Atan(a/b) in radians, converted to degrees. Example: a = 5 and b = 8.66 give A about 30.
        _triangle.Angle_A = ToDegree(CSng(Math.Atan(_triangle.Side_A / _triangle.Side_B)))
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        ' Takes the hypotenuse from leg b and the angle just found: b = 8.66 with A = 30 gives c =
        ' 10.
        _triangle.Side_C_Hypotenuse = CSng(_triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_b_And_c_Sides(ByVal psngSideB As Single, ByVal psngSideC As Single)
        _triangle.Side_B = psngSideB
        _triangle.Side_C_Hypotenuse = psngSideC

        ' Acos(b / c) gives angle A. For example, b = 8 and c = 10 give A ≈ 36.87, then a = 10 ×
        ' sin A ≈ 6 and the area is 24. If b is longer than c, the ratio exceeds 1 and Acos
        ' returns NaN, which then carries into every derived value.
        _triangle.Angle_A = ToDegree(CSng(Math.Acos(_triangle.Side_B / _triangle.Side_C_Hypotenuse)))
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_A = CSng(_triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    Public Sub Calc_Triangle_With_a_And_c_Sides(ByVal psngSideA As Single, ByVal psngSideC As Single)
        _triangle.Side_A = psngSideA
        _triangle.Side_C_Hypotenuse = psngSideC

        ' Asin(a / c) gives angle A. For example, a = 6 and c = 10 give A ≈ 36.87, B ≈ 53.13 and b
        ' = 6 / tan A ≈ 8. A ratio above 1 makes Asin return NaN.
        _triangle.Angle_A = ToDegree(CSng(Math.Asin(_triangle.Side_A / _triangle.Side_C_Hypotenuse)))
        _triangle.Angle_B = 180 - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_B = CSng(_triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A)))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2
    End Sub

    ''' <summary>
    ''' Converts degrees to radians, rounded to Single precision; 180 gives about 3.1415927.
    ''' ToDegree divides by the same factor to convert back.
    ''' </summary>
    Private Function ToRadian(ByVal a_sngAngle As Single) As Single
        Return CSng(a_sngAngle * (Math.PI / 180))
    End Function

    Private Function ToDegree(ByVal a_sngRadian As Single) As Single
        Return CSng(a_sngRadian / (Math.PI / 180))
    End Function

    ''' <summary>
    ''' These properties are read-only views of the stored triangle, so callers can change it only
    ''' through the Calc_ methods.
    ''' </summary>
    Public ReadOnly Property Get_SideC_Hypotenuse() As Single
        Get
            Return _triangle.Side_C_Hypotenuse
        End Get
    End Property

    Public ReadOnly Property Get_SideA() As Single
        Get
            Return _triangle.Side_A
        End Get
    End Property

    Public ReadOnly Property Get_SideB() As Single
        Get
            Return _triangle.Side_B
        End Get
    End Property

    Public ReadOnly Property Get_Angle_A() As Single
        Get
            Return _triangle.Angle_A
        End Get
    End Property

    Public ReadOnly Property Get_Angle_B() As Single
        Get
            Return _triangle.Angle_B
        End Get
    End Property

    Public ReadOnly Property Get_Angle_C90() As Single
        Get
            Return _triangle.Angle_C90
        End Get
    End Property

    Public ReadOnly Property Get_Area() As Single
        Get
            Return _triangle.Area
        End Get
    End Property

End Class
