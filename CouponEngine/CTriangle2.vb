''' <summary>
''' Holds one right triangle's two acute angles in degrees, its two legs, hypotenuse and area as
''' plain stored values with no computation of its own; a solver fills the fields and ToString
''' formats them for display. Angle C is a constant 90, and every other value starts at zero.
''' </summary>
Public Class CTriangle2

#Region "Member Variables"
    Private _sngSide_C_Hypotenuse As Single = 0
    Private _sngSide_A As Single = 0        'Side opposite Angle A.
    Private _sngSide_B As Single = 0        'Side opposite Angle B.
    Private _sngAngle_A As Single = 0
    Private _sngAngle_B As Single = 0
    Private Const _sngAngle_C90 As Single = 90.0F
    Private _sngArea As Single = 0
#End Region

#Region "Properties"

    ''' <summary>
    ''' Area is stored, not derived from the sides, so it stays consistent only if whoever sets the
    ''' sides also sets it.
    ''' </summary>
    Public Property Area() As Single
        Get
            Return _sngArea
        End Get
        Set(ByVal pvalue As Single)
            _sngArea = pvalue
        End Set
    End Property

    Public Property Side_C_Hypotenuse() As Single
        Get
            Return _sngSide_C_Hypotenuse
        End Get
        Set(ByVal pvalue As Single)
            _sngSide_C_Hypotenuse = pvalue
        End Set
    End Property

    Public Property Side_A() As Single
        Get
            Return _sngSide_A
        End Get
        Set(ByVal pvalue As Single)
            _sngSide_A = pvalue
        End Set
    End Property

    Public Property Side_B() As Single
        Get
            Return _sngSide_B
        End Get
        Set(ByVal pvalue As Single)
            _sngSide_B = pvalue
        End Set
    End Property

    Public Property Angle_A() As Single
        Get
            Return _sngAngle_A
        End Get
        Set(ByVal pvalue As Single)
            _sngAngle_A = pvalue
        End Set
    End Property

    Public Property Angle_B() As Single
        Get
            Return _sngAngle_B
        End Get
        Set(ByVal pvalue As Single)
            _sngAngle_B = pvalue
        End Set
    End Property

    Public ReadOnly Property Angle_C90() As Single
        Get
            Return _sngAngle_C90
        End Get
    End Property

    Public Overrides Function ToString() As String
        Dim sbBuf As New System.Text.StringBuilder(String.Empty)
        ' Each value ends in " | " followed by CR LF, so the text reads one value per line, e.g.
        ' "Angle A = 30 | ".
        Dim line As String = " | " & vbCrLf

        sbBuf.Append("Angle A = " & Angle_A & line)
        sbBuf.Append("Angle B = " & Angle_B.ToString & line)
        sbBuf.Append("Angle C = " & Angle_C90.ToString & line)
        sbBuf.Append("SideC_Hypotenuse = " & Side_C_Hypotenuse.ToString & line)
        ' Side B is labelled adjacent and side A opposite, both relative to angle A, matching the
        ' field comments above.
        sbBuf.Append("SideB_Adjacent = " & Side_B.ToString & line)
        sbBuf.Append("SideA_Opposite = " & Side_A.ToString & line)

        Return sbBuf.ToString()

    End Function
#End Region

End Class
