' Keeps a typed list of CLayer objects by passing each index, add, insert and remove call to the
' List that CollectionBase provides.
Option Explicit On
Option Strict On

Public Class CLayersCollection
    Inherits System.Collections.CollectionBase


#Region " Properties "

    Default Public Property Item(ByVal Index As Integer) As CLayer
        Get
            ' DirectCast throws if a stored item is not a CLayer.
            Return DirectCast(List.Item(Index), CLayer)
        End Get
        Set(ByVal Value As CLayer)
            List.Item(Index) = Value
        End Set
    End Property

#End Region
#Region " Models list manipulation "

    Public Function Add(ByVal Item As CLayer) As Integer
        ' Returns the new item's index, which is at the end of the list.
        Return List.Add(Item)
    End Function
    Public Sub Insert(ByVal Index As Integer, ByVal Item As CLayer)
        List.Insert(Index, Item)
    End Sub
    Public Sub Remove(ByVal Item As CLayer)
        List.Remove(Item)
    End Sub

#End Region

End Class
