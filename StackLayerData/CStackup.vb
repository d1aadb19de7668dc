''' <summary>
''' The board stack-up: the copper layers in order from the top, numbered upward from the first.
''' </summary>
Public Class CStackup

    ''' <summary>
    ''' One layer as the new-coupon wizard sets it up.
    ''' </summary>
    Public Structure structLayerType
        Public LayerNumber As Integer
        Public LayerType As CConstants.eLAYERTYPE
        Public MixedMode As CConstants.eMixedLayerProcessing
    End Structure

#Region " Properties "

    Public Property LayersList As New List(Of CLayer)

    ''' <summary>
    ''' The layers of LayersList, in the same order, as a CLayersCollection.
    ''' </summary>
    Public ReadOnly Property LayersCollection As CLayersCollection
        Get
            Dim colLayers As New CLayersCollection
            For Each objLayer As CLayer In LayersList
                colLayers.Add(objLayer)
            Next
            Return colLayers
        End Get
    End Property

    ''' <summary>
    ''' The number of the top layer, or 0 when the stack is empty.
    ''' </summary>
    Public ReadOnly Property FirstLayerNumber As Integer
        Get
            If LayersList.Count = 0 Then Return 0
            Return LayersList(0).LayerNumber
        End Get
    End Property

    ''' <summary>
    ''' The number of the bottom layer, or 0 when the stack is empty.
    ''' </summary>
    Public ReadOnly Property LastLayerNumber As Integer
        Get
            If LayersList.Count = 0 Then Return 0
            Return LayersList(LayersList.Count - 1).LayerNumber
        End Get
    End Property

#End Region

#Region " Methods "

    ''' <summary>
    ''' Empties the stack.
    ''' </summary>
    Public Sub InitialiseAll()
        LayersList.Clear()
    End Sub

    ''' <summary>
    ''' Rebuilds the stack from the first a_intLayerCount entries of the wizard's layer array.
    ''' </summary>
    Public Sub ProduceLayerData(ByVal a_intLayerCount As Integer, ByVal a_arrLayerType() As structLayerType)
        LayersList.Clear()
        For i As Integer = 0 To a_intLayerCount - 1
            LayersList.Add(New CLayer(a_arrLayerType(i).LayerNumber, a_arrLayerType(i).LayerType, a_arrLayerType(i).MixedMode, False))
        Next
    End Sub

    ''' <summary>
    ''' Numbers the layers in list order, the first one a_intFirstLayerNumber.
    ''' </summary>
    Public Sub UpdateLayerNumbers(ByVal a_intFirstLayerNumber As Integer)
        For i As Integer = 0 To LayersList.Count - 1
            LayersList(i).LayerNumber = a_intFirstLayerNumber + i
        Next
    End Sub

    ''' <summary>
    ''' The type of the layer with this number, or layerNotDefined when there is none.
    ''' </summary>
    Public Function GetLayerType_ByNumber(ByVal a_intLayerNumber As Integer) As CConstants.eLAYERTYPE
        Dim objLayer As CLayer = GetLayer_ByNumber(a_intLayerNumber)
        If objLayer Is Nothing Then Return CConstants.eLAYERTYPE.layerNotDefined
        Return objLayer.LayerType
    End Function

    ''' <summary>
    ''' The mixed processing of the layer with this number, or NotMixedLayer when there is none.
    ''' </summary>
    Public Function GetLayer_MixedProcessingMode_ByNumber(ByVal a_intLayerNumber As Integer) As CConstants.eMixedLayerProcessing
        Dim objLayer As CLayer = GetLayer_ByNumber(a_intLayerNumber)
        If objLayer Is Nothing Then Return CConstants.eMixedLayerProcessing.NotMixedLayer
        Return objLayer.MixedLayerProcessing
    End Function

    ''' <summary>
    ''' Sets the type and mixed processing of the layer with this number.
    ''' </summary>
    Public Sub ChangeLayerType(ByVal a_intLayerNumber As Integer, ByVal a_eLayerType As CConstants.eLAYERTYPE, ByVal a_eMixedLayerProcessing As CConstants.eMixedLayerProcessing)
        Dim objLayer As CLayer = GetLayer_ByNumber(a_intLayerNumber)
        If objLayer Is Nothing Then Exit Sub
        objLayer.LayerType = a_eLayerType
        objLayer.MixedLayerProcessing = a_eMixedLayerProcessing
    End Sub

    ''' <summary>
    ''' Makes every layer mixed: a signal layer is processed as signal, a plane as plane, and a
    ''' layer that is mixed already keeps its processing.
    ''' </summary>
    Public Sub ChangeAllLayersToMixed()
        For Each objLayer As CLayer In LayersList
            Select Case objLayer.LayerType
                Case CConstants.eLAYERTYPE.SIGNAL
                    objLayer.MixedLayerProcessing = CConstants.eMixedLayerProcessing.ProcessAsSignal
                Case CConstants.eLAYERTYPE.PLANE
                    objLayer.MixedLayerProcessing = CConstants.eMixedLayerProcessing.ProcessAsPlane
            End Select
            objLayer.LayerType = CConstants.eLAYERTYPE.MIXED
        Next
    End Sub

    Private Function GetLayer_ByNumber(ByVal a_intLayerNumber As Integer) As CLayer
        For Each objLayer As CLayer In LayersList
            If objLayer.LayerNumber = a_intLayerNumber Then Return objLayer
        Next
        Return Nothing
    End Function

#End Region

End Class
