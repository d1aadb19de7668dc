''' <summary>
''' Constants of the stack-up.
''' </summary>
Public Class CConstants

    ''' <summary>
    ''' The kind of a copper layer.
    ''' </summary>
    Public Enum eLAYERTYPE
        layerNotDefined = 0
        SIGNAL = 1
        PLANE = 2
        MIXED = 3
    End Enum

    ''' <summary>
    ''' How a mixed (signal and plane) layer is handled; layers that are not mixed have
    ''' NotMixedLayer.
    ''' </summary>
    Public Enum eMixedLayerProcessing
        NotMixedLayer = 0
        ProcessAsSignal = 1
        ProcessAsPlane = 2
    End Enum

End Class
