''' <summary>
''' One copper layer of the stack-up: its number, its type and, for a mixed layer, how it is
''' processed.
''' </summary>
Public Class CLayer

    Public Property LayerNumber As Integer
    Public Property LayerType As CConstants.eLAYERTYPE
    Public Property MixedLayerProcessing As CConstants.eMixedLayerProcessing
    ''' <summary>
    ''' Text on this layer is drawn mirrored.
    ''' </summary>
    Public Property InvertText As Boolean

    Public Sub New(ByVal a_intLayerNumber As Integer, ByVal a_eLayerType As CConstants.eLAYERTYPE, ByVal a_eMixedLayerProcessing As CConstants.eMixedLayerProcessing, ByVal a_blnInvertText As Boolean)
        LayerNumber = a_intLayerNumber
        LayerType = a_eLayerType
        MixedLayerProcessing = a_eMixedLayerProcessing
        InvertText = a_blnInvertText
    End Sub

    Public Overrides Function ToString() As String
        Dim strSeperatorToken As String = " | "
        Return "LayerNumber=" & LayerNumber & strSeperatorToken &
            "LayerType=" & LayerType.ToString & strSeperatorToken &
            "MixedLayerProcessing=" & MixedLayerProcessing.ToString & strSeperatorToken &
            "InvertText=" & InvertText.ToString
    End Function

End Class
