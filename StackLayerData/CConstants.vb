''' <summary>
''' Constants of the stack-up.
''' </summary>
Public Class CConstants

    ''' <summary>
    ''' The kind of a copper layer. Every name on a line is a spelling of the same kind and compares
    ''' equal. The values rise line by line, so ToString (a binary search over the names in declared
    ''' order) picks the name at a fixed place on each line; layerNotDefined, SIGNAL, PLANE and MIXED
    ''' stand there. Adding or moving a name must keep that.
    ''' </summary>
    Public Enum eLAYERTYPE
        layerNotDefined = 0
        SIGNAL_LAYER = 1 : LAYER_SIGNAL = 1 : layerSignal = 1 : eSIGNAL = 1 : eCondLayer = 1 : METAL_SIGNAL_LAYER = 1 : TRACK = 1 : TRACE = 1 : SMT_TOP = 1 : SIGNAL = 1 : BOUNDARY = 1 : STRIPLINE_REFONLYBELOW = 1 : STRIPLINE_REFABOVEBELOW = 1
        ePLANE = 2 : LAYER_PLANE = 2 : layerPlane = 2 : REFERENCE_PLANE = 2 : REFERENCE = 2 : REFERENCEONLY = 2 : REFPLANE_LAYER = 2 : PLANE = 2 : GND_REF_LAYER = 2 : GROUND = 2 : eGNDPlane = 2 : POWER_GROUND = 2 : ePOWERGROUND = 2 : ePwrPlane = 2 : METAL_POWER_PLANE_LAYER = 2 : CORE_PLANE = 2 : MICROSTRIP = 2 : DIELECTRIC_LAYER = 2 : STRIPLINE_PLANE_BELOWONLY = 2 : STRIPLINE_PLANE_ABOVEBELOW = 2
        eMIXED = 3 : layerMixed = 3 : MIX_SIGNAL = 3 : MIXED = 3 : MIXED_SIGNAL_PLANE = 3 : PLANE_LAYER_MIXED = 3 : METAL_MIXED_LAYER = 3 : CORE_SIGPLANE = 3 : SHIELDED = 3
    End Enum

    ''' <summary>
    ''' How a mixed (signal and plane) layer is handled; layers that are not mixed have
    ''' NotMixedLayer. The same naming rule as eLAYERTYPE applies.
    ''' </summary>
    Public Enum eMixedLayerProcessing
        None = 0 : ProcessingNone = 0 : Keep_Single_Layer = 0 : NotMixedLayer = 0 : eNone = 0 : eNOTAPPLICABLE = 0
        SIGNAL = 1 : ProcessAsSignal = 1 : Split = 1 : eSPLITMIXED = 1 : Normal = 1 : Calculate_all_Mixed_Layers_Process_As_Single = 1
        PLANE = 2 : ProcessAsPlane = 2 : BreakOut = 2 : eIs_Power_Plane = 2
    End Enum

End Class
