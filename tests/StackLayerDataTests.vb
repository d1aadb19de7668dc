Imports StackLayerData

''' <summary>
''' The stack-up (StackLayerData): built by the new-coupon wizard, edited by frmMain's layer insert, remove and
''' type switches, and looked up by layer number.
''' </summary>
Public Class StackLayerDataTests

    ''' <summary>
    ''' Signal, plane, signal builds layers numbered 1 to 3 in LayersList order, so the first and
    ''' last numbers are 1 and 3 and the lookups below key on those numbers, not on list positions.
    ''' </summary>
    <Fact>
    Public Sub Wizard_BuildsNumberedLayers_AndTypesAreLookedUpByNumber()
        Dim objStack As CStackup = NewStack(CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
        Assert.Equal(3, objStack.LayersList.Count)
        Assert.Equal(1, objStack.FirstLayerNumber)
        Assert.Equal(3, objStack.LastLayerNumber)
        Assert.Equal(CConstants.eLAYERTYPE.PLANE, objStack.GetLayerType_ByNumber(2))
        ' Layer 7 lies outside 1 to 3, so the lookup answers layerNotDefined rather than throwing.
        Assert.Equal(CConstants.eLAYERTYPE.layerNotDefined, objStack.GetLayerType_ByNumber(7))
        ' LayersCollection counts the same three layers as LayersList after the build.
        Assert.Equal(3, objStack.LayersCollection.Count)

        ' InitialiseAll empties LayersList, leaving no layers behind.
        objStack.InitialiseAll()
        Assert.Equal(0, objStack.LayersList.Count)
    End Sub

    <Fact>
    Public Sub InsertAndRemove_RenumberFromTheFirstLayer()
        Dim objStack As CStackup = NewStack(CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
        ' Insert above layer 2, as frmMain.InsertLayer_Into_Stack_Above does.
        objStack.LayersList.Insert(1, New CLayer(2, CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsPlane, False))
        ' UpdateLayerNumbers renumbers consecutively in list order from the number it is given,
        ' here 1; the inserted MIXED layer lands at 2 and the old layers 2 and 3 become 3 and 4.
        objStack.UpdateLayerNumbers(objStack.LayersList(0).LayerNumber)
        Assert.Equal({1, 2, 3, 4}, objStack.LayersList.Select(Function(l) l.LayerNumber).ToArray())
        Assert.Equal(CConstants.eLAYERTYPE.MIXED, objStack.GetLayerType_ByNumber(2))
        Assert.Equal(CConstants.eLAYERTYPE.PLANE, objStack.GetLayerType_ByNumber(3))
        Assert.Equal(4, objStack.LastLayerNumber)

        ' Remove the first layer, as frmMain.Remove_Selected_Layer does.
        Dim intLowest As Integer = objStack.LayersList(0).LayerNumber
        ' intLowest is read before this removal, because afterwards LayersList(0) is the MIXED
        ' layer still numbered 2, and renumbering from it would start the stack at 2 instead of 1.
        objStack.LayersList.RemoveAt(0)
        objStack.UpdateLayerNumbers(intLowest)
        Assert.Equal(CConstants.eLAYERTYPE.MIXED, objStack.GetLayerType_ByNumber(1))
        Assert.Equal(3, objStack.LastLayerNumber)
        ' The collection reflects the removal: its entry at index 2 is the bottom signal layer,
        ' the third of the three remaining.
        Assert.Equal(CConstants.eLAYERTYPE.SIGNAL, objStack.LayersCollection(2).LayerType)
    End Sub

    <Fact>
    Public Sub ChangeLayerType_SetsTypeAndProcessing_AndAllToMixedKeepsEachLayersRole()
        Dim objStack As CStackup = NewStack(CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
        ' One call sets both the type and the mixed processing mode of layer 3.
        objStack.ChangeLayerType(3, CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsPlane)
        Assert.Equal(CConstants.eLAYERTYPE.MIXED, objStack.GetLayerType_ByNumber(3))
        Assert.Equal(CConstants.eMixedLayerProcessing.ProcessAsPlane, objStack.GetLayer_MixedProcessingMode_ByNumber(3))

        objStack.ChangeAllLayersToMixed()
        Assert.All(objStack.LayersList, Sub(l) Assert.Equal(CConstants.eLAYERTYPE.MIXED, l.LayerType))
        ' Each layer keeps its role as its processing mode: signal layer 1 becomes
        ' ProcessAsSignal, plane layer 2 ProcessAsPlane, and layer 3, already MIXED as a plane,
        ' keeps ProcessAsPlane.
        Assert.Equal({CConstants.eMixedLayerProcessing.ProcessAsSignal, CConstants.eMixedLayerProcessing.ProcessAsPlane, CConstants.eMixedLayerProcessing.ProcessAsPlane},
                     objStack.LayersList.Select(Function(l) l.MixedLayerProcessing).ToArray())
    End Sub

End Class
