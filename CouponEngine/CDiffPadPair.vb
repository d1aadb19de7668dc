''' <summary>
''' Holds two pad IDs as a pair with read/write properties. Either constructor fills both, and
''' nothing checks or relates the two values.
''' </summary>
Public Class CDiffPadPair

    Private _intPadID_1 As Int32
    Private _intPadID_2 As Int32

    Public Property PadID_1() As Int32
        Get
            Return _intPadID_1
        End Get
        Set(ByVal Value As Int32)
            _intPadID_1 = value
        End Set
    End Property

    Public Property PadID_2() As Int32
        Get
            Return _intPadID_2
        End Get
        Set(ByVal Value As Int32)
            _intPadID_2 = value
        End Set
    End Property

    Public Sub New(ByVal pintPadID_1 As Int32, ByVal pintPadID_2 As Int32)
        _intPadID_1 = pintPadID_1
        _intPadID_2 = pintPadID_2
    End Sub

    ''' <summary>
    ''' Both IDs start at -1 here, not Int32's default of 0.
    ''' </summary>
    Public Sub New()
        _intPadID_1 = -1
        _intPadID_2 = -1
    End Sub

End Class
