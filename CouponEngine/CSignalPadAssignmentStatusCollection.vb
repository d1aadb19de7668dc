''' <summary>
''' Duplicates are allowed. Items are matched with Equals, which this item class does not override,
''' so matching is by reference.
''' </summary>
Public NotInheritable Class CSignalPadAssignmentStatusCollection
    Inherits CollectionBase

    Public Sub New()
        ' We have nothing special to do in the constructor
    End Sub

    ' We want to use a strongly typed property so the user does
    ' not have to perform the CType in his code.
    Default Property Item(ByVal Index As Integer) As CSignalPadAssignmentStatus
        Get
            ' An out-of-range Index throws ArgumentOutOfRangeException.
            Return CType(List(Index), CSignalPadAssignmentStatus)
        End Get
        Set(ByVal value As CSignalPadAssignmentStatus)
            List(Index) = value
        End Set
    End Property

    Public Function Add(ByVal Item As CSignalPadAssignmentStatus) As Integer
        ' We pass the item to the List's Add method.
        Return List.Add(Item)
    End Function

    Public Sub Insert(ByVal Index As Integer, _
       ByVal Item As CSignalPadAssignmentStatus)
        ' We pass the item to the List's Insert method.
        List.Insert(Index, Item)
    End Sub

    ''' <summary>
    ''' Throws ArgumentException if this exact instance is not in the list. Only the first
    ''' occurrence is removed.
    ''' </summary>
    Public Sub Remove(ByVal Item As CSignalPadAssignmentStatus)
        ' We pass the item to the List's Remove method.
        List.Remove(Item)
    End Sub

End Class
