' Typed collections for the coupon's drawing elements and errors, each built on CollectionBase.
' The base class supplies storage, Count, Clear and RemoveAt, while the typed members here only
' cast to and from Object. CollectionBase rejects a Nothing item with ArgumentNullException and a
' bad index with ArgumentOutOfRangeException. The keep-out collection also offers an in-place
' Shell sort by layer number.
Option Strict On
Option Explicit On

''' <summary>
''' Items sit as Object in the base list. The typed members accept only CCouponPad_Thieving, but if
''' another type were added through the IList interface, the indexer's CType would throw
''' InvalidCastException on read.
''' </summary>
Public NotInheritable Class CCouponPad_Thieving_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponPad_Thieving
        Get
            Return CType(List.Item(Index), CCouponPad_Thieving)
        End Get
        Set(ByVal Value As CCouponPad_Thieving)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponPad_Thieving) As Integer
        ' The result is the new item's zero-based index, equal to Count before the call, so adding
        ' to a collection of 3 returns 3.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPad_Thieving)
        ' Index may equal Count, which appends; later items move up by one.
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPad_Thieving)
        ' Matching is by Equals, and only the first matching item is removed. An item that is not
        ' present makes CollectionBase throw ArgumentException.
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponPad_Thieving_Collection



Public NotInheritable Class CCouponPad_Ground_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponPad_Ground
        Get
            ' Valid indexes run from 0 to Count - 1; reading Item(Count) throws rather than
            ' returning Nothing.
            Return CType(List.Item(Index), CCouponPad_Ground)
        End Get
        Set(ByVal Value As CCouponPad_Ground)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponPad_Ground) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPad_Ground)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPad_Ground)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponPad_Ground_Collection

Public NotInheritable Class CCouponPad_Antipad_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponPad_Antipad
        Get
            Return CType(List.Item(Index), CCouponPad_Antipad)
        End Get
        Set(ByVal Value As CCouponPad_Antipad)
            ' Replacing by index keeps Count unchanged; the previous occupant is just dropped from
            ' the list.
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponPad_Antipad) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPad_Antipad)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPad_Antipad)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponPad_Antipad_Collection

Public NotInheritable Class CCoupon_CrossHairLine_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCoupon_CrossHairLine
        Get
            Return CType(List.Item(Index), CCoupon_CrossHairLine)
        End Get
        Set(ByVal Value As CCoupon_CrossHairLine)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCoupon_CrossHairLine) As Integer
        ' Adding the same line object twice stores two references to it, and both are drawn from
        ' one instance.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCoupon_CrossHairLine)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCoupon_CrossHairLine)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCoupon_CrossHairLine_Collection

Public NotInheritable Class CCouponHoleCollection
    Inherits CollectionBase
#Region "Class Properties"

    Default Public Property Item(ByVal Index As Integer) As CCouponHole
        Get
            Return CType(List.Item(Index), CCouponHole)
        End Get
        Set(ByVal Value As CCouponHole)
            ' Assigning Nothing here throws from CollectionBase's validation, the same as
            ' Add(Nothing).
            List.Item(Index) = Value
        End Set
    End Property
#End Region
#Region "Class Methods"

    Public Function Add(ByVal Item As CCouponHole) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponHole)
        ' Inserting at 0 into a list of 3 moves the old items to indexes 1 to 3.
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponHole)
        List.Remove(Item)
    End Sub 'Remove

#End Region

End Class 'CCouponHoleCollection

Public NotInheritable Class CCouponCrosshatchTrace_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponCrossHatchTrace
        Get
            Return CType(List.Item(Index), CCouponCrossHatchTrace)
        End Get
        Set(ByVal Value As CCouponCrossHatchTrace)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponCrossHatchTrace) As Integer
        ' Items keep the order they were added in; nothing here sorts or removes duplicates.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponCrossHatchTrace)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponCrossHatchTrace)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponCrosshatchTrace_Collection

''' <summary>
''' Unlike its neighbours this class is not NotInheritable, so other classes can derive from it.
''' </summary>
Public Class CCouponGerberString_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponGerberString
        Get
            Return CType(List.Item(Index), CCouponGerberString)
        End Get
        Set(ByVal Value As CCouponGerberString)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponGerberString) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponGerberString)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponGerberString)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponGerberString_Collection

Public NotInheritable Class CCouponPad_Signal_Collection
    Inherits CollectionBase
#Region "Class Properties"
    Default Public Property Item(ByVal Index As Integer) As CCouponPad_Signal
        Get
            Return CType(List.Item(Index), CCouponPad_Signal)
        End Get
        Set(ByVal Value As CCouponPad_Signal)
            List.Item(Index) = Value
        End Set
    End Property
#End Region
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponPad_Signal) As Integer
        ' Returns the index at which the pad now sits, so callers can keep it to address the pad
        ' later until an Insert or Remove shifts positions.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPad_Signal)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPad_Signal)
        List.Remove(Item)
    End Sub 'Remove
#End Region

End Class 'CCouponPad_Signal_Collection

Public NotInheritable Class CCouponPad_CoplanarGround_Collection
    Inherits CollectionBase
#Region "Class Properties"

    Default Public Property Item(ByVal Index As Integer) As CCouponPad_CoplanarGround
        Get
            Return CType(List.Item(Index), CCouponPad_CoplanarGround)
        End Get
        Set(ByVal Value As CCouponPad_CoplanarGround)
            List.Item(Index) = Value
        End Set
    End Property
#End Region
#Region "Class Methods"

    Public Function Add(ByVal Item As CCouponPad_CoplanarGround) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPad_CoplanarGround)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPad_CoplanarGround)
        ' Removing shifts every later item down by one, so indexes saved from earlier Add calls no
        ' longer match.
        List.Remove(Item)
    End Sub 'Remove

#End Region

End Class 'CCouponPad_CoplanarGround_Collection


Public NotInheritable Class CCouponGroundContactPad_Collection
    Inherits CollectionBase
#Region "Class Properties"
    Default Public Property Item(ByVal Index As Integer) As CCouponGroundContactPad
        Get
            Return CType(List.Item(Index), CCouponGroundContactPad)
        End Get
        Set(ByVal Value As CCouponGroundContactPad)
            List.Item(Index) = Value
        End Set
    End Property

#End Region
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponGroundContactPad) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponGroundContactPad)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponGroundContactPad)
        List.Remove(Item)
    End Sub 'Remove
#End Region

End Class 'CCouponGroundContactPad_Collection
Public NotInheritable Class CCouponGroundContactTrace_Collection
    Inherits CollectionBase
#Region "Class Properties"
    Default Public Property Item(ByVal Index As Integer) As CCouponGroundContactTrace
        Get
            Return CType(List.Item(Index), CCouponGroundContactTrace)
        End Get
        Set(ByVal Value As CCouponGroundContactTrace)
            List.Item(Index) = Value
        End Set
    End Property

#End Region
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponGroundContactTrace) As Integer
        ' The same trace instance can be added twice; Remove then takes out only the first
        ' occurrence.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponGroundContactTrace)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponGroundContactTrace)
        List.Remove(Item)
    End Sub 'Remove
#End Region

End Class 'CCouponGroundContactTrace_Collection
Public NotInheritable Class CCouponPlane_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponPlane
        ' Items can be referenced either by using indexing on the array,
        ' i.e. myList.Item(5), or by using the VB array index notation
        ' directly on an instance of List.  For example
        ' myList(5).
        Get
            Return CType(List.Item(Index), CCouponPlane)
        End Get
        Set(ByVal Value As CCouponPlane)
            List.Item(Index) = Value
        End Set
    End Property

    Public Function Add(ByVal Item As CCouponPlane) As Integer
        ' The returned index stays valid only while nothing is inserted or removed before it.
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponPlane)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponPlane)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponPlane_Collection
Public NotInheritable Class CCouponOutline_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponOutline
        ' Items can be referenced either by using indexing on the array,
        ' i.e. myList.Item(5), or by using the VB array index notation
        ' directly on an instance of List.  For example
        ' myList(5).
        Get
            Return CType(List.Item(Index), CCouponOutline)
        End Get

        Set(ByVal Value As CCouponOutline)
            ' A setter call with an index of Count or more throws; use Add to grow the list.
            List.Item(Index) = Value
        End Set
    End Property
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponOutline) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponOutline)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponOutline)
        List.Remove(Item)
    End Sub 'Remove
#End Region
End Class


Public NotInheritable Class CCouponTrace_Collection
    Inherits CollectionBase
    Default Public Property Item(ByVal Index As Integer) As CCouponTrace
        Get
            Return CType(List.Item(Index), CCouponTrace)
        End Get
        Set(ByVal Value As CCouponTrace)
            List.Item(Index) = Value
        End Set
    End Property
    Public Function Add(ByVal Item As CCouponTrace) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponTrace)
        ' Index below zero or above Count throws ArgumentOutOfRangeException and leaves the list
        ' unchanged.
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponTrace)
        List.Remove(Item)
    End Sub 'Remove
End Class 'CCouponTrace_Collection
Public NotInheritable Class CCouponAnti_Trace_Collection
    Inherits CollectionBase
#Region "class properties"

    Default Public Property Item(ByVal Index As Integer) As CCouponAnti_Trace
        Get
            Return CType(List.Item(Index), CCouponAnti_Trace)
        End Get
        Set(ByVal Value As CCouponAnti_Trace)
            List.Item(Index) = Value
        End Set
    End Property
#End Region
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponAnti_Trace) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponAnti_Trace)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponAnti_Trace)
        ' Comparison uses Equals on the items, so the argument must be the stored item or one
        ' equal to it.
        List.Remove(Item)
    End Sub 'Remove

#End Region
End Class 'CCouponAnti_Trace_Collection

Public NotInheritable Class CCouponCopperThieving_KeepOut_Collection
    Inherits CollectionBase
    ''' <summary>
    ''' Besides the typed members, this collection can reorder itself ascending by each item's
    ''' LayerNumber.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As CCouponCopperThieving_Keepout
        Get
            Return CType(List.Item(Index), CCouponCopperThieving_Keepout)
        End Get
        Set(ByVal Value As CCouponCopperThieving_Keepout)
            List.Item(Index) = Value
        End Set
    End Property
#Region "Class Methods"
    Public Function Add(ByVal Item As CCouponCopperThieving_Keepout) As Integer
        Return List.Add(Item)
    End Function 'Add

    Public Sub Insert(ByVal Index As Integer, ByVal Item As CCouponCopperThieving_Keepout)
        List.Insert(Index, Item)
    End Sub 'Insert

    Public Sub Remove(ByVal Item As CCouponCopperThieving_Keepout)
        List.Remove(Item)
    End Sub 'Remove
#End Region

    ' begin shell sort by layer number
    Public Sub Shell_Sort_By_LayerNumber()
        ' Sorts in place, ascending by LayerNumber, with Shell sort gaps from the 3h+1 series 1,
        ' 4, 13, 40. Option Strict On forbids implicit narrowing, so every Long counter goes
        ' through CInt to reach the Integer indexer.
        Dim lngVarPtr, lngInsertVarPtr, lngLowBound, _
        lngUpBound, lngIncrement, lngCount As Long
        Dim oTemp As CCouponCopperThieving_Keepout

        lngUpBound = Me.Count - 1
        lngLowBound = 0
        lngCount = Me.Count
        lngIncrement = 1

        ' With fewer than 14 items the sort is a single insertion-sort pass with gap 1.
        If lngCount < 14 Then
            lngIncrement = 1
        Else
            ' The gap grows past Count, then two divisions by 3 step back. For 20 items the gap
            ' grows 1, 4, 13, 40 and falls back to 13, then 4, so the passes use gaps 4 and 1.
            Do While lngIncrement < lngCount
                lngIncrement = 3 * lngIncrement + 1
            Loop
            lngIncrement = lngIncrement \ 3
            lngIncrement = lngIncrement \ 3
        End If

        ' Each pass is an insertion sort over items one gap apart. Integer division walks the
        ' series back 13, 4, 1, 0, so the last pass always has gap 1. An empty or one-item list
        ' runs no inner iterations.
        Do While lngIncrement > 0
            For lngVarPtr = lngLowBound + lngIncrement To lngUpBound
                oTemp = Me(CInt(lngVarPtr))

                ' Shifts items with a larger LayerNumber up one gap. Stopping on <= keeps equal
                ' layers in order within a pass, though the gapped passes can still swap
                ' equal-layer items.
                For lngInsertVarPtr = lngVarPtr - lngIncrement To lngLowBound Step -lngIncrement
                    If (Me(CInt(lngInsertVarPtr)).LayerNumber <= oTemp.LayerNumber) Then Exit For
                    Me(CInt(lngInsertVarPtr + lngIncrement)) = Me(CInt(lngInsertVarPtr))
                Next

                ' If the loop finished without Exit For, its counter is one step below
                ' lngLowBound, so adding the gap hits the chain's lowest slot. For example, with
                ' gap 4 and lngVarPtr 4 the counter ends at -4 and oTemp goes to index 0.
                Me(CInt(lngInsertVarPtr + lngIncrement)) = oTemp
            Next
            lngIncrement = lngIncrement \ 3
        Loop
    End Sub
End Class

''' <summary>
''' The errors a style engine's CheckForErrors returns, in the order they were found.
''' </summary>
Public NotInheritable Class CCouponError_Collection
    Inherits CollectionBase
    ''' <summary>
    ''' Reading past the last error throws; check Count before indexing.
    ''' </summary>
    Default Public Property Item(ByVal Index As Integer) As CCouponError
        Get
            Return CType(List.Item(Index), CCouponError)
        End Get
        Set(ByVal Value As CCouponError)
            List.Item(Index) = Value
        End Set
    End Property

    ''' <summary>
    ''' Only Add is typed here, but entries can still be removed through the inherited Clear and
    ''' RemoveAt.
    ''' </summary>
    Public Function Add(ByVal Item As CCouponError) As Integer
        Return List.Add(Item)
    End Function 'Add
End Class 'CCouponError_Collection
