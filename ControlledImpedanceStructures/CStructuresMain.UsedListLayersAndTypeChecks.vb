' Maps structure numbers to preview images, looks up and orders the structures held in the
' used-structure list by layer and ID, and classifies structure main types. The used list is
' treated as grouped by SignalLayer1 in ascending order. GetStructureInsertionIndex relies on
' LastStructureIndexOnLayer to find where a new structure belongs so that grouping is kept. The
' ReAssign_ routines renumber IDs and layer numbers in place after the list or the layer stack
' changes. Lookups that find nothing return -1, Nothing, an empty string or an empty ArrayList
' rather than throwing. The type predicates test an eSTRUCTURE_MAINTYPE against fixed sets of
' members, and the family checks return tuples that add ground and offset flags.
Option Strict Off
Option Explicit On

Imports System.Drawing

Partial Public Class CStructuresMain

#Region "Methods to Assign Properly to New Structures on Layer 1 to Final Layer"

    ''' <summary>
    ''' Returns the Structure_Image of the per-type field whose eSTRUCTURE member equals the number.
    ''' For example, passing eSTRUCTURE.SurfaceMicrostrip2B yields
    ''' _SurfaceMicrostrip2B.Structure_Image. The property is read on the field directly, so the
    ''' field for a matched case must already be set when this is called.
    ''' </summary>
    Public Function GetStructureImageByNumber(ByVal a_StructureNumber As Integer) As Bitmap

        Select Case a_StructureNumber
            Case eSTRUCTURE.BroadsideStripline2S : Return _BroadsideStripline2S.Structure_Image
            Case eSTRUCTURE.BroadsideStripline3S : Return _BroadsideStripline3S.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarStrips1B : Return _CoatedCoplanarStrips1B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarStrips2B : Return _CoatedCoplanarStrips2B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround2B : Return _CoatedCoplanarStripsWithGround2B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarStripsWithGround1B : Return _CoatedCoplanarStripsWithGround1B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarWaveguide1B : Return _CoatedCoplanarWaveguide1B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarWaveguide2B : Return _CoatedCoplanarWaveguide2B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround1B : Return _CoatedCoplanarWaveguideWithGround1B.Structure_Image
            Case eSTRUCTURE.CoatedCoplanarWaveguideWithGround2B : Return _CoatedCoplanarWaveguideWithGround2B.Structure_Image
            Case eSTRUCTURE.CoatedMicrostrip1B : Return _CoatedMicrostrip1B.Structure_Image
            Case eSTRUCTURE.CoatedMicrostrip2B : Return _CoatedMicrostrip2B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarStrips1B : Return _DiffCoatedCoplanarStrips1B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarStrips2B : Return _DiffCoatedCoplanarStrips2B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround1B : Return _DiffCoatedCoplanarStripsWithGround1B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarStripsWithGround2B : Return _DiffCoatedCoplanarStripsWithGround2B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide1B : Return _DiffCoatedCoplanarWaveguide1B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguide2B : Return _DiffCoatedCoplanarWaveguide2B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround1B : Return _DiffCoatedCoplanarWaveguideWithGround1B.Structure_Image
            Case eSTRUCTURE.DiffCoatedCoplanarWaveguideWithGround2B : Return _DiffCoatedCoplanarWaveguideWithGround2B.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips1B1A : Return _DiffEmbeddedCoplanarStrips1B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarStrips2B1A : Return _DiffEmbeddedCoplanarStrips2B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround1B1A : Return _DiffEmbeddedCoplanarStripsWithGround1B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarStripsWithGround2B1A : Return _DiffEmbeddedCoplanarStripsWithGround2B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide1B1A : Return _DiffEmbeddedCoplanarWaveguide1B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguide2B1A : Return _DiffEmbeddedCoplanarWaveguide2B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround1B1A : Return _DiffEmbeddedCoplanarWaveguideWithGround1B1A.Structure_Image
            Case eSTRUCTURE.DiffEmbeddedCoplanarWaveguideWithGround2B1A : Return _DiffEmbeddedCoplanarWaveguideWithGround2B1A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B1A : Return _DiffOffsetCoplanarStrips1B1A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B1A : Return _DiffOffsetCoplanarStrips2B1A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarStrips1B2A : Return _DiffOffsetCoplanarStrips1B2A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarStrips2B2A : Return _DiffOffsetCoplanarStrips2B2A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B1A : Return _DiffOffsetCoplanarWaveguide1B1A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B1A : Return _DiffOffsetCoplanarWaveguide2B1A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide1B2A : Return _DiffOffsetCoplanarWaveguide1B2A.Structure_Image
            Case eSTRUCTURE.DiffOffsetCoplanarWaveguide2B2A : Return _DiffOffsetCoplanarWaveguide2B2A.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips1B : Return _DiffSurfaceCoplanarStrips1B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarStrips2B : Return _DiffSurfaceCoplanarStrips2B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround1B : Return _DiffSurfaceCoplanarStripsWithGround1B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarStripsWithGround2B : Return _DiffSurfaceCoplanarStripsWithGround2B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide1B : Return _DiffSurfaceCoplanarWaveguide1B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguide2B : Return _DiffSurfaceCoplanarWaveguide2B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround1B : Return _DiffSurfaceCoplanarWaveguideWithGround1B.Structure_Image
            Case eSTRUCTURE.DiffSurfaceCoplanarWaveguideWithGround2B : Return _DiffSurfaceCoplanarWaveguideWithGround2B.Structure_Image
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip1B : Return _EdgeCoupledCoatedMicrostrip1B.Structure_Image
            Case eSTRUCTURE.EdgeCoupledCoatedMicrostrip2B : Return _EdgeCoupledCoatedMicrostrip2B.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A : Return _EdgeCoupledEmbeddedMicrostrip1B1A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B1A1R : Return _EdgeCoupledEmbeddedMicrostrip1B1A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A : Return _EdgeCoupledEmbeddedMicrostrip1B2A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B2A : Return _EdgeCoupledEmbeddedMicrostrip1E1B2A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A : Return _EdgeCoupledEmbeddedMicrostrip2B1A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B1A1R : Return _EdgeCoupledEmbeddedMicrostrip2B1A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A : Return _EdgeCoupledEmbeddedMicrostrip2B2A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip2B2A1R : Return _EdgeCoupledEmbeddedMicrostrip2B2A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A : Return _EdgeCoupledOffsetStripline1B1A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B1A1R : Return _EdgeCoupledOffsetStripline1B1A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A : Return _EdgeCoupledOffsetStripline1B2A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline1B2A1R : Return _EdgeCoupledOffsetStripline1B2A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A : Return _EdgeCoupledOffsetStripline2B1A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B1A1R : Return _EdgeCoupledOffsetStripline2B1A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledOffsetStripline2B2A : Return _EdgeCoupledOffsetStripline2B2A.Structure_Image
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B : Return _EdgeCoupledSurfaceMicrostrip1B.Structure_Image
            Case eSTRUCTURE.EdgeCoupledSurfaceMicrostrip2B : Return _EdgeCoupledSurfaceMicrostrip2B.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1B2A1R : Return _EdgeCoupledEmbeddedMicrostrip1B2A1R.Structure_Image
            Case eSTRUCTURE.EdgeCoupledEmbeddedMicrostrip1E1B1A : Return _EdgeCoupledEmbeddedMicrostrip1E1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarStrips1B1A : Return _EmbeddedCoplanarStrips1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarStrips2B1A : Return _EmbeddedCoplanarStrips2B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround1B1A : Return _EmbeddedCoplanarStripsWithGround1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarStripsWithGround2B1A : Return _EmbeddedCoplanarStripsWithGround2B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide1B1A : Return _EmbeddedCoplanarWaveguide1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarWaveguide2B1A : Return _EmbeddedCoplanarWaveguide2B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround1B1A : Return _EmbeddedCoplanarWaveguideWithGround1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedCoplanarWaveguideWithGround2B1A : Return _EmbeddedCoplanarWaveguideWithGround2B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip1B1A : Return _EmbeddedMicrostrip1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip1B2A : Return _EmbeddedMicrostrip1B2A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B1A : Return _EmbeddedMicrostrip1E1B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip1E1B2A : Return _EmbeddedMicrostrip1E1B2A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip2B1A : Return _EmbeddedMicrostrip2B1A.Structure_Image
            Case eSTRUCTURE.EmbeddedMicrostrip2B2A : Return _EmbeddedMicrostrip2B2A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarStrips1B1A : Return _OffsetCoplanarStrips1B1A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarStrips2B1A : Return _OffsetCoplanarStrips2B1A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarStrips1B2A : Return _OffsetCoplanarStrips1B2A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarStrips2B2A : Return _OffsetCoplanarStrips2B2A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B1A : Return _OffsetCoplanarWaveguide1B1A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B1A : Return _OffsetCoplanarWaveguide2B1A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarWaveguide1B2A : Return _OffsetCoplanarWaveguide1B2A.Structure_Image
            Case eSTRUCTURE.OffsetCoplanarWaveguide2B2A : Return _OffsetCoplanarWaveguide2B2A.Structure_Image
            Case eSTRUCTURE.OffsetStripline1B1A : Return _OffsetStripline1B1A.Structure_Image
            Case eSTRUCTURE.OffsetStripline1B2A : Return _OffsetStripline1B2A.Structure_Image
            Case eSTRUCTURE.OffsetStripline2B1A : Return _OffsetStripline2B1A.Structure_Image
            Case eSTRUCTURE.OffsetStripline2B2A : Return _OffsetStripline2B2A.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarStrips1B : Return _SurfaceCoplanarStrips1B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarStrips2B : Return _SurfaceCoplanarStrips2B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround1B : Return _SurfaceCoplanarStripsWithGround1B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarStripsWithGround2B : Return _SurfaceCoplanarStripsWithGround2B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarWaveguide1B : Return _SurfaceCoplanarWaveguide1B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarWaveguide2B : Return _SurfaceCoplanarWaveguide2B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround1B : Return _SurfaceCoplanarWaveguideWithGround1B.Structure_Image
            Case eSTRUCTURE.SurfaceCoplanarWaveguideWithGround2B : Return _SurfaceCoplanarWaveguideWithGround2B.Structure_Image
            Case eSTRUCTURE.SurfaceMicrostrip1B : Return _SurfaceMicrostrip1B.Structure_Image
            Case eSTRUCTURE.SurfaceMicrostrip2B : Return _SurfaceMicrostrip2B.Structure_Image
            Case Else
                ' A number that matches no case gets a new blank 10 by 10 bitmap, so callers
                ' receive a bitmap rather than Nothing on this path. A separate bitmap is created
                ' on each such call.
                Return New Bitmap(10, 10)

        End Select

    End Function

    ''' <summary>
    ''' Scans forward and returns the index of the first used structure whose SignalLayer1 equals
    ''' layer. With layers [1,1,2,2] and layer 2 the result is 2, which marks the start of that
    ''' layer's block when the list is grouped by layer.
    ''' </summary>
    Public Function GetFirstStructureIndexOnCurrentLayer(ByVal layer As Integer) As Integer

        ' -1 is the not-found result, returned when the list is empty or no structure sits on the
        ' layer.
        GetFirstStructureIndexOnCurrentLayer = -1

        For index As Integer = 0 To _structuresUsedList.Count - 1
            If layer = _structuresUsedList(index).SignalLayer1 Then
                GetFirstStructureIndexOnCurrentLayer = index
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Scans from the end, so the first hit is the last structure on the layer. With layers
    ''' [1,1,2,2] and layer 1 the result is 1. -1 means there is no structure on that layer.
    ''' </summary>
    Public Function GetLastStructureIndexOnCurrentLayer(ByVal layer As Integer) As Integer

        GetLastStructureIndexOnCurrentLayer = -1

        For index As Integer = _structuresUsedList.Count - 1 To 0 Step -1
            If layer = _structuresUsedList(index).SignalLayer1 Then
                GetLastStructureIndexOnCurrentLayer = index
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Linear search on Structure_ID that returns the position in the used list, or -1 when the ID
    ''' is absent. If IDs repeat, the lowest index wins. Immediately after
    ''' ReAssign_Structure_ID_Numbers, IDs are 1..N in list order, so the index found is the ID
    ''' minus 1.
    ''' </summary>
    Public Function GetUsedStructureIndex_By_StructureID(ByVal a_structureID As Integer) As Integer

        GetUsedStructureIndex_By_StructureID = -1

        For index As Integer = 0 To _structuresUsedList.Count - 1

            If _structuresUsedList(index).Structure_ID = a_structureID Then
                GetUsedStructureIndex_By_StructureID = index
                Exit For
            End If
        Next

    End Function

    ''' <summary>
    ''' Performs the same search as GetUsedStructureIndex_By_StructureID but yields the CStructure
    ''' itself, iterating StructuresUsedList. The first match is returned, and Nothing when no
    ''' structure carries the ID, so callers must check for Nothing before use.
    ''' </summary>
    Public Function GetUsedStructureObject_By_StructureID(ByVal pintStructureID As Integer) As CStructure

        Dim ReturnStructureObject As CStructure
        ReturnStructureObject = Nothing

        For Each oStruct As CStructure In StructuresUsedList
            If oStruct.Structure_ID = pintStructureID Then
                ReturnStructureObject = oStruct
                Exit For
            End If
        Next

        Return ReturnStructureObject

    End Function

    ''' <summary>
    ''' Finds the master-list display name whose in-stack form equals the given name. The in-stack
    ''' form is built by replacing each space with an underscore and then lowercasing, so a master
    ''' name such as "Surface Microstrip 1B" is compared as "surface_microstrip_1b". The comparison
    ''' is exact, so the argument must already be lowercase with underscores.
    ''' </summary>
    Public Function MatchStructure_To_Instack_Structure_Name(ByVal pstrInStack_Structure_Name As String) As String

        MatchStructure_To_Instack_Structure_Name = ""
        For strucIndex As Integer = 0 To _structuresMasterList.Count - 1
            Dim strStructure_Name As String = _structuresMasterList.Item(strucIndex).Structure_Name

            Dim strStructureInstackName As String = ""

            strStructureInstackName = Replace(strStructure_Name, " ", "_")
            strStructureInstackName = LCase(strStructureInstackName)

            ' The first match in master-list order is returned unchanged. If two master names map
            ' to the same in-stack form, the earlier one wins. When no name matches, the function
            ' result stays the empty string it was preset to.
            If pstrInStack_Structure_Name = strStructureInstackName Then
                Return strStructure_Name
            End If
        Next

    End Function
#End Region

#Region "Assign Structure to Layers on Board"

    ''' <summary>
    ''' Collects, in list order, every used structure whose SignalLayer1 equals the layer number
    ''' into a new ArrayList. The result is an empty list rather than Nothing when the layer has no
    ''' structures.
    ''' </summary>
    Public Function GetStructuresOnLayer(pintLayerNumber As Integer) As ArrayList

        GetStructuresOnLayer = New ArrayList

        For Each oStruct As CStructure In StructuresUsedList
            If oStruct.SignalLayer1 = pintLayerNumber Then
                GetStructuresOnLayer.Add(oStruct)
            End If
        Next

    End Function

    ''' <summary>
    ''' Computes where a new structure for pintCurrentLayer should be inserted, so the used list
    ''' stays grouped by layer in ascending order. If the layer already has structures, the new one
    ''' goes directly after the last of them. Otherwise the layers above are searched from the
    ''' nearest up to pintFirstLayerNumber, and the new structure goes after the last structure of
    ''' the first non-empty one. Example with layers [1,1,3,3,4]: layer 3 gives 4, layer 2 gives 2,
    ''' layer 1 gives 2.
    ''' </summary>
    Public Function GetStructureInsertionIndex(pintCurrentLayer As Integer, pintFirstLayerNumber As Integer, pintLastLayerNumber As Integer) As Integer

        ' 0 is the default, meaning the front of the list. It is returned when the current layer
        ' is the first layer and empty, or when no structure exists on this or any higher layer.
        GetStructureInsertionIndex = 0

        Dim intFirstLayerNumber As Integer = pintFirstLayerNumber

        'Get the last index of a structure for the current layer //
        Dim intLastIndexOnLayer As Integer = LastStructureIndexOnLayer(pintCurrentLayer)

        ' A value above -1 means LastStructureIndexOnLayer found a match on the current layer
        ' itself, so no search of other layers is needed.
        If intLastIndexOnLayer > -1 Then
            'Set this to the insert index of the next structure.//
            GetStructureInsertionIndex = intLastIndexOnLayer + 1
        ElseIf intLastIndexOnLayer = -1 AndAlso pintCurrentLayer > intFirstLayerNumber Then  'No structures on this current layer, and it is not the top layer.//
            'Search the layers above, nearest first, and insert after the last structure found//
            For intLayer As Integer = pintCurrentLayer - 1 To intFirstLayerNumber Step -1
                ' In the example, layer 2 is empty, so this loop checks layer 1, finds index 1 and
                ' returns 2. If layer 1 were also empty, the loop would end with the result still
                ' 0.
                Dim intLastStructureIndexForLayer As Integer = LastStructureIndexOnLayer(intLayer)
                If intLastStructureIndexForLayer > -1 Then
                    GetStructureInsertionIndex = intLastStructureIndexForLayer + 1
                    Exit For
                End If
            Next

        End If

    End Function

    ''' <summary>
    ''' Walks the whole list forward and overwrites the result with each match, so it ends holding
    ''' the index of the last structure on the layer, or -1 if there is none. Unlike
    ''' GetLastStructureIndexOnCurrentLayer, it does not stop early and visits every item.
    ''' </summary>
    Private Function LastStructureIndexOnLayer(ByVal pintLayerNum As Integer) As Integer

        LastStructureIndexOnLayer = -1
        For Index As Integer = 0 To StructuresUsedList.Count - 1
            If StructuresUsedList.Item(Index).SignalLayer1 = pintLayerNum Then
                LastStructureIndexOnLayer = Index
            End If
        Next

    End Function

    ''' <summary>
    ''' Renumbers Structure_ID for every used structure to its one-based position in the list, so
    ''' IDs become contiguous and unique after removals or insertions. A list of three structures
    ''' gets IDs 1, 2 and 3 in list order. An ID captured before the call can refer to a different
    ''' structure afterwards.
    ''' </summary>
    Public Sub ReAssign_Structure_ID_Numbers()

        Dim intID As Integer = 1

        For index = 0 To _structuresUsedList.Count - 1

            Dim ostructure As CStructure = StructuresUsedList(index)

            'If structure is a Parent structure, then ReAssign "Structure_ID" to Parent - otherwise the structure is a child//
            If ostructure.ToBeGenerated = True Then
                ' Structures with ToBeGenerated True and False are numbered alike from the same
                ' counter, so the flag does not change the sequence.
                ostructure.Structure_ID = intID
            Else
                ostructure.Structure_ID = intID
            End If

            'Increment to the next structure ID number//
            intID += 1

        Next

    End Sub

    ''' <summary>
    ''' Keeps layer numbers consistent after a layer is removed from the stack. Every structure on a
    ''' layer numbered above the deleted one moves up by one, so with layer 3 deleted a structure on
    ''' layer 5 becomes 4. Structures whose SignalLayer1 equals the deleted number are not changed
    ''' by this routine, and list order is untouched.
    ''' </summary>
    Public Sub ReAssign_Structure_Layer_Numbers_After_Layer_Delete(pintLayerNumberDeleted As Integer)

        For Each oStruct As CStructure In _structuresUsedList
            If oStruct.SignalLayer1 > pintLayerNumberDeleted Then
                oStruct.SignalLayer1 -= 1
            End If
        Next

    End Sub

    ''' <summary>
    ''' Shifts layer numbers when a layer is inserted. The test is greater-or-equal, so a structure
    ''' already on the insertion number is pushed down along with everything below it. Adding layer
    ''' 3 turns layers 2, 3 and 4 into 2, 4 and 5, leaving the new layer 3 empty.
    ''' </summary>
    Public Sub ReAssign_Structure_Layer_Numbers_After_Layer_Add(pintLayerNumberAdded As Integer)

        For Each oStruct As CStructure In _structuresUsedList
            If oStruct.SignalLayer1 >= pintLayerNumberAdded Then
                oStruct.SignalLayer1 += 1
            End If
        Next

    End Sub

#End Region

#Region "Identify Structure Types (Enumerations)"
    ''' <summary>
    ''' Checks for the four plain single-ended main types: surface, coated, embedded and offset.
    ''' isRegularSingleEnded is True for any of them, and isOffset is True only for
    ''' SingleEnded_Offset. Coplanar single-ended types and all other main types return (False,
    ''' False), so isOffset is never True without the first flag.
    ''' </summary>
    Public Shared Function IsTypeOnlyRegularSingleEnded(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isRegularSingleEnded As Boolean, isOffset As Boolean)

        Dim isRegularSingleEnded As Boolean = False
        Dim isOffset As Boolean = False
        If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Offset Then

            isRegularSingleEnded = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Offset Then
                isOffset = True
            End If

        End If

        Return (isRegularSingleEnded, isOffset)

    End Function

    ''' <summary>
    ''' Works like IsTypeOnlyRegularSingleEnded for differential types. Differential_Surf, _Coat,
    ''' _Embedded and _Offset set isRegularDifferential True, and Differential_Offset also sets
    ''' isOffset. Every other type, including the coplanar differential ones, returns (False,
    ''' False).
    ''' </summary>
    Public Shared Function IsTypeOnlyRegularDifferential(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isRegularDifferential As Boolean, isOffset As Boolean)

        Dim isRegularDifferential As Boolean = False
        Dim isOffset As Boolean = False
        If eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Offset Then

            isRegularDifferential = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Offset Then
                isOffset = True
            End If

        End If

        Return (isRegularDifferential, isOffset)

    End Function

    ''' <summary>
    ''' Recognises the seven single-ended coplanar-strips main types. isGround is set for the three
    ''' _wLGND variants and isOffset for the offset variant; no offset _wLGND member is listed, so
    ''' the two flags are never both True. For example, SingleEndedCoplanarStrips_Coat_wLGND returns
    ''' (True, True, False), while a type outside the family returns all False.
    ''' </summary>
    Public Shared Function IsTypeOnlySingleEndedCoplanarStrips(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isCoplanarStrips As Boolean, isGround As Boolean, isOffset As Boolean)

        Dim isCoplanarStrips As Boolean = False
        Dim isGround As Boolean = False
        Dim isOffset As Boolean = False

        If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset Then

            isCoplanarStrips = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND Then

                isGround = True
            End If

            If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset Then
                isOffset = True
            End If
        End If

        Return (isCoplanarStrips, isGround, isOffset)

    End Function

    ''' <summary>
    ''' Applies the same pattern to the differential coplanar-strips family.
    ''' DifferentialCoplanarStrips_Embedded_wLGND gives (True, True, False) and
    ''' DifferentialCoplanarStrips_Offset gives (True, False, True). Types outside the seven listed
    ''' give (False, False, False).
    ''' </summary>
    Public Shared Function IsTypeOnlyDifferentialCoplanarStrips(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isCoplanarStrips As Boolean, isGround As Boolean, isOffset As Boolean)

        Dim isCoplanarStrips As Boolean = False
        Dim isGround As Boolean = False
        Dim isOffset As Boolean = False

        If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset Then

            isCoplanarStrips = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND Then

                isGround = True
            End If

            If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset Then
                isOffset = True
            End If
        End If

        Return (isCoplanarStrips, isGround, isOffset)

    End Function

    ''' <summary>
    ''' Family check for single-ended coplanar waveguide, with the same flag rules. isGround is set
    ''' only for the surface, coated and embedded _wLGND variants, and isOffset only for
    ''' SingleEndedCoplanarWaveguide_Offset. All three flags are False for types outside the family.
    ''' </summary>
    Public Shared Function IsTypeOnlySingleEndedCoplanarWaveguide(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isCoplanarWaveguide As Boolean, isGround As Boolean, isOffset As Boolean)

        Dim isCoplanarWaveguide As Boolean = False
        Dim isGround As Boolean = False
        Dim isOffset As Boolean = False

        If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset Then

            isCoplanarWaveguide = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND Then

                isGround = True
            End If

            If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset Then
                isOffset = True
            End If
        End If

        Return (isCoplanarWaveguide, isGround, isOffset)

    End Function

    ''' <summary>
    ''' Family check for differential coplanar waveguide. For example,
    ''' DifferentialCoplanarWaveguide_Surf returns (True, False, False), because it is neither a
    ''' _wLGND variant nor the offset variant.
    ''' </summary>
    Public Shared Function IsTypeOnlyDifferentialCoplanarWaveguide(eType As MConstants.eSTRUCTURE_MAINTYPE) As (isCoplanarWaveguide As Boolean, isGround As Boolean, isOffset As Boolean)

        Dim isCoplanarWaveguide As Boolean = False
        Dim isGround As Boolean = False
        Dim isOffset As Boolean = False

        If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset Then

            isCoplanarWaveguide = True

            If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND OrElse _
                eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND Then

                isGround = True
            End If

            If eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset Then
                isOffset = True
            End If
        End If

        Return (isCoplanarWaveguide, isGround, isOffset)

    End Function

    ''' <summary>
    ''' Returns True only for BroadsideCoupled. That member appears in none of the single-ended or
    ''' differential sets below, so this is the only check here that identifies it.
    ''' </summary>
    Public Shared Function IsTypeOnlyBroadside(eType As MConstants.eSTRUCTURE_MAINTYPE) As Boolean

        If eType = MConstants.eSTRUCTURE_MAINTYPE.BroadsideCoupled Then
            IsTypeOnlyBroadside = True
        Else
            IsTypeOnlyBroadside = False
        End If

    End Function

    ''' <summary>
    ''' Returns True for the surface, coated and embedded variants of the four coplanar families,
    ''' twelve types in all. It returns False for their _wLGND and offset variants, for the plain
    ''' single-ended and differential types, and for BroadsideCoupled. Unlike the other checks it is
    ''' not Shared, so it must be called on a CStructuresMain instance.
    ''' </summary>
    Public Function IsTypeGroundless(eType As MConstants.eSTRUCTURE_MAINTYPE) As Boolean

        If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded Then

            IsTypeGroundless = True
        Else
            IsTypeGroundless = False
        End If

    End Function

    ''' <summary>
    ''' Lists the six offset members, one per family: plain single-ended, plain differential, and
    ''' the single-ended and differential coplanar strips and waveguide. Any other type falls to
    ''' Case Else and returns False. These six are exactly the members for which the family checks
    ''' above set isOffset.
    ''' </summary>
    Public Shared Function IsTypeAnyOffset(eType As MConstants.eSTRUCTURE_MAINTYPE) As Boolean

        'Check Is True only for offset structures => Offset flag needed to distinguish from regular Wcenter into plugins
        Select Case eType
            Case MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Offset
                IsTypeAnyOffset = True
            Case MConstants.eSTRUCTURE_MAINTYPE.Differential_Offset
                IsTypeAnyOffset = True
            Case MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset
                IsTypeAnyOffset = True
            Case MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset
                IsTypeAnyOffset = True
            Case MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset
                IsTypeAnyOffset = True
            Case MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset
                IsTypeAnyOffset = True
            Case Else
                IsTypeAnyOffset = False
        End Select

    End Function

    ''' <summary>
    ''' Returns True for every single-ended member across families: the four plain types plus the
    ''' seven coplanar-strips and seven coplanar-waveguide types, eighteen in all, including the
    ''' _wLGND and offset variants. Differential types and BroadsideCoupled return False.
    ''' </summary>
    Public Shared Function IsTypeAnySingleEnded(eType As MConstants.eSTRUCTURE_MAINTYPE) As Boolean

        If eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Coat OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEnded_Offset OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Embedded_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarStrips_Offset OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Embedded_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.SingleEndedCoplanarWaveguide_Offset Then

            IsTypeAnySingleEnded = True
        Else
            IsTypeAnySingleEnded = False
        End If

    End Function

    ''' <summary>
    ''' Covers the eighteen differential types the same way as IsTypeAnySingleEnded. No main type is
    ''' in both this set and the single-ended set, and BroadsideCoupled is in neither, so both
    ''' checks can return False for the same type.
    ''' </summary>
    Public Shared Function IsTypeAnyDifferential(eType As MConstants.eSTRUCTURE_MAINTYPE) As Boolean

        If eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Embedded OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.Differential_Offset OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Embedded_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Offset OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Surf_wLGND OrElse _
            eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Coat_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded_wLGND OrElse _
        eType = MConstants.eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Offset Then

            IsTypeAnyDifferential = True
        Else
            IsTypeAnyDifferential = False
        End If

    End Function
#End Region

End Class
