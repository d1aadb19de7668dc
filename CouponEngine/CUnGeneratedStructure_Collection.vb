''' <summary>
''' Keeps CUnGeneratedStructure items in the List that CollectionBase provides, so only that type
''' goes in through these members, and the indexer casts each stored entry back to it.
''' </summary>
Public NotInheritable Class CUnGeneratedStructure_Collection
    Inherits CollectionBase

    Default Public Property Item(ByVal Index As Integer) _
        As CUnGeneratedStructure
        Get
            Return CType(List(Index), CUnGeneratedStructure)
        End Get
        Set(ByVal Value As CUnGeneratedStructure)
            List(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CUnGeneratedStructure) As Integer
        ' Returns the zero-based position where the item was appended.
        Return List.Add(Item)
    End Function

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CUnGeneratedStructure)
        List.Insert(Index, Item)
    End Sub

    Public Sub Remove(ByVal Item As CUnGeneratedStructure)
        ' Removes only the first entry equal to the item.
        List.Remove(Item)
    End Sub

End Class
