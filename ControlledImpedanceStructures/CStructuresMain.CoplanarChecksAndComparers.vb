' Classifies structure main types into the coplanar-strip and coplanar-waveguide families, counts
' the used structures flagged for generation, and supplies two comparers that order CStructure
' lists by first signal layer. The two predicates are shared and stateless, so callers can test a
' type without an instance. The count reads the instance's _structuresUsedList. The grouping
' comparer breaks ties on sort type, which keeps structures on one layer clustered by kind, while
' the other comparer reports equal layers as equal.
Option Explicit On
Option Infer Off
Option Strict On
Imports System.Runtime.InteropServices

Imports ControlledImpedanceStructures.MConstants


Partial Public Class CStructuresMain
    Inherits Object

    ''' <summary>
    ''' Returns True for exactly fourteen members: the seven single-ended and seven differential
    ''' coplanar-strip variants (surface, coated, each of those with wLGND, embedded, embedded with
    ''' wLGND, and offset). Any other value, including every waveguide type, gives False.
    ''' </summary>
    Public Shared Function IsTypeAnyCoplanarStrips(eType As eSTRUCTURE_MAINTYPE) As Boolean
        If (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Mirrors the strips check for the waveguide family, so no type satisfies both predicates. A
    ''' new variant must be added to the matching list, or it falls through to False.
    ''' </summary>
    Public Shared Function IsTypeAnyCoplanarWaveguide(eType As eSTRUCTURE_MAINTYPE) As Boolean
        If (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND) OrElse
          (eType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset) Then
            Return True
        Else
            Return False
        End If
    End Function

    ''' <summary>
    ''' Walks the whole used list on each call rather than caching, so the result follows the
    ''' current ToBeGenerated flags; an empty list gives 0.
    ''' </summary>
    Public Function ToBeGeneratedCount() As Integer
        Dim count As Integer = 0

        For Each oStruct As CStructure In _structuresUsedList
            If oStruct.ToBeGenerated Then
                count += 1
            End If
        Next

        Return count

    End Function

End Class

Public Class LayerNumberWithGroupingComparer
    Implements IComparer(Of CStructure)

    Public Function Compare(x As CStructure, y As CStructure) As Integer Implements IComparer(Of CStructure).Compare
        ' Layer order decides first, and only a tie falls through to the sort type. For example,
        ' two structures on layer 3 are ordered by Structure_SortType, while layer 2 comes before
        ' layer 5 whatever their types.
        Dim result As Integer = x.SignalLayer1.CompareTo(y.SignalLayer1)
        If Not ((result = -1) OrElse (result = 1)) Then
            If result = 0 Then
                result = x.Structure_SortType.CompareTo(y.Structure_SortType)
            End If
        End If

        Return result
    End Function
End Class

Public Class LayerNumberNoGroupComparer
    Implements IComparer(Of CStructure)

    Public Function Compare(x As CStructure, y As CStructure) As Integer Implements IComparer(Of CStructure).Compare
        ' Orders by first signal layer alone, so structures on the same layer compare as 0 and
        ' their order after sorting depends on the sort algorithm.
        Dim result As Integer = x.SignalLayer1.CompareTo(y.SignalLayer1)
        If Not ((result = -1) OrElse (result = 1)) Then
        End If

        Return result
    End Function
End Class
