''' <summary>
''' Solves a right triangle from an angle plus one side, or from two sides, and measures distances
''' and midpoints between points. Each solver writes every field of the single shared triangle
''' object, replacing the previous result, so the Get_ properties must be read after a solver call
''' and before the next one. Angles go in and out in degrees; the private ToRadian and ToDegree
''' helpers convert around the Math calls, which work in radians.
''' </summary>
Public NotInheritable Class CTrig2

#Region "Member Variables"
    Private _triangle As New CTriangle2
    Private _pntHypotenuseMidPoint As New PointF 'New point to hold the location of the center of the hypotenuse
#End Region

#Region "Points"

    ''' <summary>
    ''' Euclidean distance from the coordinate differences; (0,0) and (3,4) give Sqrt(9+16) = 5.
    ''' Point order does not matter because each difference is squared.
    ''' </summary>
    Public Function Calc_Length_Between_Two_Points(ByVal ppnt_Start As PointF, ByVal ppnt_End As PointF) As Double

        Return Math.Sqrt(Math.Pow(ppnt_End.X - ppnt_Start.X, 2) + Math.Pow(ppnt_End.Y - ppnt_Start.Y, 2))

    End Function

    ''' <summary>
    ''' Averages the coordinates of the two points, e.g. (0,0) and (4,2) give (2,1); it works for
    ''' any two points, not only hypotenuse ends.
    ''' </summary>
    Public Function Calc_Hypotenuse_MidPoint(ByVal ppnt_A As PointF, ByVal ppnt_B As PointF) As PointF

        Return New PointF((ppnt_A.X + ppnt_B.X) / 2.0F, (ppnt_A.Y + ppnt_B.Y) / 2.0F)

    End Function
#End Region

#Region "Triangle Solvers"

    ''' <summary>
    ''' Example: angle A 30 and hypotenuse 10 give angle B 60, side A 10*sin30 = 5, side B 5/tan30 ≈
    ''' 8.66 and area ≈ 21.65. An angle A of 0 makes side A 0 and then 0/0, so side B and the area
    ''' become NaN instead of raising an error.
    ''' </summary>
    Public Sub Calc_Triangle_With_AngleA_HypSideC(ByVal psngAngleA As Single, ByVal psngHypotenuse As Single)

        _triangle.Angle_A = psngAngleA
        ' Angle B is the complement, since the three angles total 180 with C fixed at 90.
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)
        _triangle.Side_C_Hypotenuse = psngHypotenuse                                        'Assumes hypotenuse is already known.
        _triangle.Side_A = _triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A))
        _triangle.Side_B = _triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    ''' <summary>
    ''' Side B comes from the known opposite side and the hypotenuse then from side B, so these two
    ''' steps must stay in this order; angle 30 with side A 5 gives side B ≈ 8.66 and hypotenuse 10.
    ''' </summary>
    Public Sub Calc_Triangle_With_AngleA_OppSideA(ByVal psngAngleA As Single, ByVal psngOpposite As Single)

        _triangle.Angle_A = psngAngleA
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)                'Angle with perpendicular in degrees.
        _triangle.Side_A = psngOpposite                                                     'Assumes opposite is already known.
        _triangle.Side_B = _triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A))
        _triangle.Side_C_Hypotenuse = _triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    ''' <summary>
    ''' The hypotenuse is computed first because side A is derived from it; angle 60 with side B 5
    ''' gives hypotenuse 10 and side A ≈ 8.66.
    ''' </summary>
    Public Sub Calc_Triangle_With_AngleA_AdjSideB(ByVal psngAngleA As Single, ByVal psngAdjacent As Single)

        _triangle.Angle_A = psngAngleA
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)                'Angle with perpendicular in degrees.
        _triangle.Side_B = psngAdjacent                                                     'Assumes adjacent is already known.
        _triangle.Side_C_Hypotenuse = _triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A))
        _triangle.Side_A = _triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub


    ''' <summary>
    ''' Mirror of the angle A solvers with angle B as reference: side B is now the opposite leg and
    ''' side A the adjacent one, so angle B 60 and hypotenuse 10 give side B ≈ 8.66 and side A 5.
    ''' </summary>
    Public Sub Calc_Triangle_With_AngleB_HypSideC(ByVal psngAngleB As Single, ByVal psngHypotenuse As Single)

        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180.0F - (_triangle.Angle_B + _triangle.Angle_C90)
        _triangle.Side_C_Hypotenuse = psngHypotenuse                                        'Assumes hypotenuse is already known.
        _triangle.Side_B = _triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_B))
        _triangle.Side_A = _triangle.Side_B / Math.Tan(ToRadian(_triangle.Angle_B))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Public Sub Calc_Triangle_With_AngleB_OppSideB(ByVal psngAngleB As Single, ByVal psngOpposite As Single)

        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180.0F - (_triangle.Angle_B + _triangle.Angle_C90)                'Angle with perpendicular in degrees.
        _triangle.Side_B = psngOpposite                                                     'Assumes opposite is already known.
        _triangle.Side_A = _triangle.Side_B / Math.Tan(ToRadian(_triangle.Angle_B))
        ' Side A is the leg adjacent to angle B, hence the cosine of angle B here.
        _triangle.Side_C_Hypotenuse = _triangle.Side_A / Math.Cos(ToRadian(_triangle.Angle_B))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Public Sub Calc_Triangle_With_AngleB_AdjSideA(ByVal psngAngleB As Single, ByVal psngAdjacent As Single)

        _triangle.Angle_B = psngAngleB
        _triangle.Angle_A = 180.0F - (_triangle.Angle_B + _triangle.Angle_C90)                'Angle with perpendicular in degrees.
        _triangle.Side_A = psngAdjacent                                                     'Assumes adjacent is already known.
        _triangle.Side_C_Hypotenuse = _triangle.Side_A / Math.Cos(ToRadian(_triangle.Angle_B))
        _triangle.Side_B = _triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_B))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Public Sub Calc_Triangle_With_a_And_b_Sides(ByVal psngSideA As Single, ByVal psngSideB As Single)

        _triangle.Side_A = psngSideA
        _triangle.Side_B = psngSideB

        ' Arctangent of A over B; sides 3 and 4 give about 36.87 degrees, then hypotenuse
        ' 4/cos(36.87) = 5 and area 6.
        _triangle.Angle_A = ToDegree(Math.Atan(_triangle.Side_A / _triangle.Side_B))
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)                'Angle with perpendicular in degrees.

        _triangle.Side_C_Hypotenuse = _triangle.Side_B / Math.Cos(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Public Sub Calc_Triangle_With_b_And_c_Sides(ByVal psngSideB As Single, ByVal psngSideC As Single)

        _triangle.Side_B = psngSideB
        _triangle.Side_C_Hypotenuse = psngSideC

        ' The ratio B over hypotenuse must not exceed 1; with 4 and 5 angle A is about 36.87 and
        ' side A becomes 3, while a side B longer than side C makes Acos return NaN and every
        ' value derived from it NaN.
        _triangle.Angle_A = ToDegree(Math.Acos(_triangle.Side_B / _triangle.Side_C_Hypotenuse))
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)                'Angle with perpendicular in degrees.

        _triangle.Side_A = _triangle.Side_C_Hypotenuse * Math.Sin(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Public Sub Calc_Triangle_With_a_And_c_Sides(ByVal psngSideA As Single, ByVal psngSideC As Single)

        _triangle.Side_A = psngSideA
        _triangle.Side_C_Hypotenuse = psngSideC

        ' Arcsine of A over the hypotenuse, with the same limit that side A must not exceed side
        ' C; 3 and 5 give side B = 3/tan(36.87) = 4.
        _triangle.Angle_A = ToDegree(Math.Asin(_triangle.Side_A / _triangle.Side_C_Hypotenuse))
        _triangle.Angle_B = 180.0F - (_triangle.Angle_A + _triangle.Angle_C90)                'Angle with perpendicular in degrees.

        _triangle.Side_B = _triangle.Side_A / Math.Tan(ToRadian(_triangle.Angle_A))
        _triangle.Area = (_triangle.Side_A * _triangle.Side_B) / 2.0F

    End Sub

    Private Function ToRadian(ByVal a_sngAngle As Single) As Single
        ' Multiplies degrees by a fixed factor so the Math functions receive radians, e.g. 90
        ' gives about 1.5708; ToDegree divides by the same factor to undo it, and both narrow the
        ' result to Single.
        ToRadian = a_sngAngle * 0.017453292519943295
    End Function

    Private Function ToDegree(ByVal a_sngRadian As Single) As Single
        ToDegree = a_sngRadian / 0.017453292519943295
    End Function

#End Region

#Region "Results"

    ''' <summary>
    ''' Each Get_ property reports the last solver's result; before any solver runs they read zero,
    ''' except angle C, which is always 90.
    ''' </summary>
    Public ReadOnly Property Get_SideC_Hypotenuse As Single
        Get
            Return _triangle.Side_C_Hypotenuse
        End Get
    End Property

    Public ReadOnly Property Get_SideA As Single
        Get
            Return _triangle.Side_A
        End Get
    End Property

    Public ReadOnly Property Get_SideB As Single
        Get
            Return _triangle.Side_B
        End Get
    End Property

    Public ReadOnly Property Get_Angle_A As Single
        Get
            Return _triangle.Angle_A
        End Get
    End Property

    Public ReadOnly Property Get_Angle_B As Single
        Get
            Return _triangle.Angle_B
        End Get
    End Property

    Public ReadOnly Property Get_Angle_C90 As Single
        Get
            Return _triangle.Angle_C90
        End Get
    End Property

    Public ReadOnly Property Get_Area As Single
        Get
            Return _triangle.Area
        End Get
    End Property


#End Region

End Class
