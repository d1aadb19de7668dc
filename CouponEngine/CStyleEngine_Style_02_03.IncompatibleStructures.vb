' Reports which used impedance structures this coupon style cannot generate, returning each
' coplanar-strip structure with its list index, ID, name, first signal layer and an
' unsupported-for-style reason.
Partial Public NotInheritable Class CStyleEngine_Style_02_03

    Public Function GetListOfIncompatibleStructures() As Generic.List(Of CUnGeneratedStructure)
        Dim ReturnList As New Generic.List(Of CUnGeneratedStructure)
        ' Walk through all structures
        For i As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim CStructureRef As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(i)
            ' Any coplanar-strip main type is rejected, and all other types are left out of the
            ' list.
            If (ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarStrips(CStructureRef.Structure_MainType) = True) Then
                Dim UnGeneratedStructure As New CUnGeneratedStructure(i, CStructureRef.Structure_ID, CStructureRef.Structure_Name, CStructureRef.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle)
                ReturnList.Add(UnGeneratedStructure)
            End If
        Next
        ' An empty list means no used structure is coplanar.
        Return ReturnList
    End Function

End Class
