''' <summary>
''' Records one signal pad's ID, an assignment ID, an assignment layer and a PointF position. The
''' constructor sets all four, and the properties read or replace each one without checks.
''' </summary>
Public Class CSignalPadAssignmentStatus
    Private _intSignalPadID As Int32
    Private _intAssignmentID As Int32
    Private _intAssignmentLayer As Int32
    Private _pntSignalPadPosition As PointF

    Public Property SignalPadID() As Int32
        Get
            Return _intSignalPadID
        End Get
        Set(ByVal Value As Int32)
            _intSignalPadID = value
        End Set
    End Property

    Public Property AssignmentID() As Int32
        Get
            Return _intAssignmentID
        End Get
        Set(ByVal Value As Int32)
            _intAssignmentID = value
        End Set
    End Property

    Public Property AssignmentLayer() As Int32
        Get
            Return _intAssignmentLayer
        End Get
        Set(ByVal Value As Int32)
            _intAssignmentLayer = value
        End Set
    End Property

    Public Property SignalPadPosition() As PointF
        Get
            Return _pntSignalPadPosition
        End Get
        Set(ByVal Value As PointF)
            _pntSignalPadPosition = value
        End Set
    End Property

    ''' <summary>
    ''' Arguments map by position, not by name: pintAssignmentStatus becomes AssignmentID, and the
    ''' layer is the third argument even though it is stored after the position, so callers must
    ''' pass the layer before the point.
    ''' </summary>
    Public Sub New(ByVal pintSigID As Int32, ByVal pintAssignmentStatus As Int32, ByVal pintAssignmentLayer As Int32, ByVal ppntSignalPadPosition As PointF)
        _intSignalPadID = pintSigID
        _intAssignmentID = pintAssignmentStatus
        _pntSignalPadPosition = ppntSignalPadPosition
        _intAssignmentLayer = pintAssignmentLayer
    End Sub

End Class
