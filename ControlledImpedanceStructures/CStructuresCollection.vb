' Holds an ordered list of CStructure items by passing adding, inserting, removing and indexed
' access through to the List that CollectionBase supplies.
Imports System.Collections

Public Class CStructuresCollection : Inherits CollectionBase

    Public Sub Remove(Item As CStructure)
        List.Remove(Item)
    End Sub
    Public Default Property Item(Index As Integer) As CStructure
        Get
            Return List(Index)
        End Get
        Set(value As CStructure)
            List(Index) = value
        End Set
    End Property
    ''' <summary>
    ''' Returns the zero-based position at which the item was appended.
    ''' </summary>
    Public Function Add(Item As CStructure) As Integer
        Return List.Add(Item)
    End Function
    Public Sub Insert(Index As Integer, Item As CStructure)
        List.Insert(Index, Item)
    End Sub

End Class
