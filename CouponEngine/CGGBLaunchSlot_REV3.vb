' Slots are tracked by X position, each with an occupancy value and two layer numbers that all
' start at -1. A typed collection holds the slots and reports a slot's occupancy either by
' scanning for an exact X match or by index. A slot counts as held by a surface structure when its
' structure and launch layers are equal. Only PositionX is fixed at construction.
Option Strict On

Public Class CGGBLaunchSlot_REV3

    Private _sngPositionX As Single
    Private _intOccupied As Integer
    Private _intLaunchLayer As Integer
    Private _structureLayer As Integer

    Public ReadOnly Property PositionX() As Single
        Get
            Return _sngPositionX
        End Get
    End Property

    Public Property Occupied() As Integer
        Get
            Return _intOccupied
        End Get
        Set(ByVal Value As Integer)
            _intOccupied = Value
        End Set
    End Property

    Public Property LaunchLayer() As Integer
        Get
            Return _intLaunchLayer
        End Get
        Set(ByVal Value As Integer)
            _intLaunchLayer = Value
        End Set
    End Property

    Public Property StructureLayer() As Integer
        Get
            Return _structureLayer
        End Get
        Set(ByVal Value As Integer)
            _structureLayer = Value
        End Set
    End Property


    Public Sub New(ByVal psngPositionX As Single)
        _sngPositionX = psngPositionX
        ' -1 marks occupancy and both layers as not yet set.
        _intOccupied = -1
        _intLaunchLayer = -1
        _structureLayer = -1
    End Sub

    Public Function IsSlotOccupied_By_SurfaceStructure() As Boolean
        Dim blnResults As Boolean

        ' Two unset layers are equal, so a new slot with both at -1 returns True.
        If StructureLayer = LaunchLayer Then
            blnResults = True
        Else
            blnResults = False
        End If

        Return blnResults

    End Function

End Class

Public NotInheritable Class CGGBLaunchSlotCollection_REV3
    Inherits CollectionBase


    Default Public Property Item(ByVal Index As Integer) As CGGBLaunchSlot_REV3
        Get
            Return CType(List.Item(Index), CGGBLaunchSlot_REV3)
        End Get
        Set(ByVal Value As CGGBLaunchSlot_REV3)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CGGBLaunchSlot_REV3) As Integer
        ' Returns the zero-based index where the slot was stored.
        Return List.Add(Item)
    End Function

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CGGBLaunchSlot_REV3)
        List.Insert(Index, Item)
    End Sub

    Public Sub Remove(ByVal Item As CGGBLaunchSlot_REV3)
        List.Remove(Item)
    End Sub

    Public Function IsSlotOccupied_ByPositionX(ByVal psngIndexHolePosX As Single) As Integer
        Dim intSlotStatus As Integer = -1
        ' Stops at the first slot, in list order, whose PositionX equals the argument exactly, so
        ' 2.5 matches 2.5 but not 2.5000001.
        For Each objGGBSlot As CGGBLaunchSlot_REV3 In Me
            If objGGBSlot.PositionX = psngIndexHolePosX Then
                intSlotStatus = objGGBSlot.Occupied
                Exit For
            End If
        Next
        ' -1 comes back both when no slot matches and when the matching slot's Occupied is still
        ' unset.
        Return intSlotStatus
    End Function

    Public Function IsSlotOccupied_BySlotNumber(ByVal pintSlotIndex As Integer) As Integer
        ' An index outside 0 to Count-1 throws ArgumentOutOfRangeException from the underlying
        ' list.
        Return Me.Item(pintSlotIndex).Occupied
    End Function

End Class
