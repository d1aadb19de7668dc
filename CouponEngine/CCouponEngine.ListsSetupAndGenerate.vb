' Holds the coupon geometry lists (signal, anti, ground, thieving and coplanar pads, traces,
' anti-traces, planes, holes, outlines, crosshairs, Gerber strings and thieving keep-outs), the
' display colours and the Gerber export naming settings, and drives coupon generation. Each
' Generate_ method first sorts the impedance structures in ImpStructuresRef.StructuresUsedList by
' their first signal layer, usually runs a coplanar mixed-layer check, and then calls Generate on
' one of the style engine objects built with a reference to this engine. Every property setter
' raises _blnDataHasChanged only when the new value differs from the stored one. InitialiseAll and
' ResetEngine empty the lists in place, so references obtained through the list properties stay
' tied to the live lists.
Imports ApplicationSettings.MConstants
Imports ControlledImpedanceStructures
Imports CouponEngine.MConstants_MISC


Imports System.Reflection


Partial Public Class CCouponEngine

    '*****************************************************************************************************
    'Local classes to hold style engine classes derived from CSuperClass_StyleEngine
    '*****************************************************************************************************
    Dim _groupedStructureTypesList As New List(Of Integer)


    Private _probe As New CProbe()

    Private _CouponFont As New CGerberCharFont()

    ''' <summary>
    ''' Each style engine is constructed with Me while the field initializers are still running, so
    ''' fields declared further down this file, such as the pad and trace lists, are still Nothing
    ''' at the moment each engine constructor runs.
    ''' </summary>
    Private _styleEngine_01 As New CStyleEngine_Style_01(Me)
    Private _styleEngine_01M As New CStyleEngine_Style_01M(Me)
    Private _styleEngine_02_03 As New CStyleEngine_Style_02_03(Me)
    Private _styleEngine_04 As New CStyleEngine_Style_04(Me)
    Private _styleEngine_SMA_01 As New CStyleEngine_Style_SMA_01(Me)    'CUSTOMER SPECIFIC
    Private _styleEngine_SMA_02 As New CStyleEngine_Style_SMA_02(Me)    'CUSTOMER SPECIFIC
    Private _styleEngine_RIE As New CStyleEngine_Style_RIE(Me)            'CUSTOMER SPECIFIC
    Private _styleEngine_Ingun As New CStyleEngine_Style_Ingun(Me)
    ''' <summary>
    ''' The normal and INLINE variants are both created up front;
    ''' Generate_STYLE_ATLAS_GGB_SET2DIL_REV3 picks between them at generation time from
    ''' STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline.
    ''' </summary>
    Private _StyleEngine_ATLAS_GGB_SET2DIL_REV3 As New CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3(Me)
    Private _StyleEngine_ATLAS_GGB_SET2DIL_REV3_INLINE As New CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE(Me)
    Private _StyleEngine_ATLAS_SPP As New CStyleEngine_Style_ATLAS_SPP(Me)
    Private _StyleEngine_ATLAS_DELTA_L3 As New CStyleEngine_Style_ATLAS_DELTA_L_3(Me)
    Private _StyleEngine_ATLAS_DELTA_L4_FINAL As New CStyleEngine_Style_ATLAS_DELTA_L4_FINAL(Me)
    '*****************************************************************************************************
    '*****************************************************************************************************
    Private _intTotalNumberOfLayers As Integer = 0
    '*****************************************************************************************************
    Private _SignalPadList As New List(Of CCouponPad_Signal)            '(pad design layer also used to plottrace)
    Private _AntiPadList As New List(Of CCouponPad_Antipad)
    Private _GroundContactPadList As New List(Of CCouponGroundContactPad)
    Private _GroundContactTraceList As New List(Of CCouponGroundContactTrace)
    '******************************************************************************************************
    Private _GroundPadList As New List(Of CCouponPad_Ground)
    Private _ThievingPadList As New List(Of CCouponPad_Thieving)
    Private _CoplanarGroundPadList As New List(Of CCouponPad_CoplanarGround)
    Private _AntiTraceList As New List(Of CCouponAnti_Trace)
    Private _TraceList As New List(Of CCouponTrace)
    Private _CrossHairLineList As New List(Of CCoupon_CrossHairLine)
    Private _PlaneList As New List(Of CCouponPlane)
    Private _CouponOutlineList As New List(Of CCouponOutline)
    Private _GerberStringsList As New List(Of CCouponGerberString)
    Private _HoleList As New List(Of CCouponHole)
    Private _CopperThievingKeepOut_RegionMasterList As New List(Of CCouponCopperThieving_Keepout)

    ''' <summary>
    ''' All colour and export properties below follow one pattern: the getter returns the stored
    ''' field, and the setter writes it and sets _blnDataHasChanged only when the value differs, so
    ''' assigning the current value again leaves the flag untouched.
    ''' </summary>
    Public Property Color_Coupon_Structure_Highlight() As System.Drawing.Color
        Get
            Return (_clrCouponStructureHightlight)
        End Get
        Set(ByVal value As System.Drawing.Color)
            ' Color equality compares more than the ARGB components: a named colour and
            ' Color.FromArgb with the same components count as different, so such an assignment
            ' still marks the data as changed.
            If _clrCouponStructureHightlight <> value Then
                _clrCouponStructureHightlight = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property Color_Coupon_Copper() As System.Drawing.Color
        Get
            Return (_clrCouponCopper)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponCopper <> value Then
                _clrCouponCopper = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property Color_Coupon_Ident() As System.Drawing.Color
        Get
            Return (_clrCouponIdent)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponIdent <> value Then
                _clrCouponIdent = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Private _strMessage_CoplanarWaveguide_MixedLayers_Style1 As String = ""
    Private _strMessage_CoplanarStrips_MixedLayers_OtherStyles As String = ""
    ''' <summary>
    ''' The list properties hand out the live list itself, not a copy. Adding or removing items
    ''' through them changes the engine's geometry directly and does not set _blnDataHasChanged.
    ''' </summary>
    Public ReadOnly Property CoplanarGroundPadList() As List(Of CCouponPad_CoplanarGround)
        Get
            Return (_CoplanarGroundPadList)
        End Get
    End Property
    ''' <summary>
    ''' Defaults to drawing planes as flash pads until something in the engine changes this field.
    ''' </summary>
    Private _ePlaneDrawMode As ePLANE_DRAW_MODE = ePLANE_DRAW_MODE.AS_FLASH_PAD
    Public ReadOnly Property AntiPadList() As List(Of CCouponPad_Antipad)
        Get
            Return (_AntiPadList)
        End Get
    End Property
    Public ReadOnly Property GroundContactPadList() As List(Of CCouponGroundContactPad)
        Get
            Return (_GroundContactPadList)
        End Get
    End Property
    ''' <summary>
    ''' Exposes _GroundContactTraceList under an SPP-prefixed name; Clear_All_Collections clears it
    ''' through this property.
    ''' </summary>
    Public ReadOnly Property SPP_GroundContactTraceList() As List(Of CCouponGroundContactTrace)
        Get
            Return (_GroundContactTraceList)
        End Get
    End Property
    Public ReadOnly Property GroundPadList() As List(Of CCouponPad_Ground)
        Get
            Return (_GroundPadList)
        End Get
    End Property

    Public ReadOnly Property SignalPadList() As List(Of CCouponPad_Signal)
        Get
            Return (_SignalPadList)
        End Get
    End Property

    Public ReadOnly Property ThievingPadList() As List(Of CCouponPad_Thieving)
        Get
            Return (_ThievingPadList)
        End Get
    End Property

    Public ReadOnly Property AntiTraceList() As List(Of CCouponAnti_Trace)
        Get
            Return (_AntiTraceList)
        End Get
    End Property
    Public ReadOnly Property TraceList() As List(Of CCouponTrace)
        Get
            Return (_TraceList)
        End Get
    End Property
    Public ReadOnly Property CrossHairLineList() As List(Of CCoupon_CrossHairLine)
        Get
            Return (_CrossHairLineList)
        End Get
    End Property
    Public ReadOnly Property CouponOutlineList() As List(Of CCouponOutline)
        Get
            Return (_CouponOutlineList)
        End Get
    End Property
    Public ReadOnly Property HoleList() As List(Of CCouponHole)
        Get
            Return (_HoleList)
        End Get
    End Property
    Public ReadOnly Property GerberStringList() As List(Of CCouponGerberString)
        Get
            Return (_GerberStringsList)
        End Get
    End Property
    Public ReadOnly Property PlaneList() As List(Of CCouponPlane)
        Get
            Return (_PlaneList)
        End Get
    End Property
    Public ReadOnly Property CopperThievingKeepOut_RegionMasterList() As List(Of CCouponCopperThieving_Keepout)
        Get
            Return (_CopperThievingKeepOut_RegionMasterList)
        End Get
    End Property

    ''' <summary>
    ''' For the current layer plot (design layer), the appropriate file extension
    ''' </summary>
    Public Property GerberExport_A_FileExtension() As String
        Get
            Return (_strGerberExport_A_FileExtension)
        End Get
        Set(ByVal strGerberExport_A_FileExtension As String)
            ' VB string inequality treats Nothing and "" as equal, so replacing a Nothing field
            ' with an empty string (or the reverse) neither stores the new value nor sets the
            ' change flag.
            If _strGerberExport_A_FileExtension <> strGerberExport_A_FileExtension Then
                _strGerberExport_A_FileExtension = strGerberExport_A_FileExtension
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property GerberExport_A_Layer_Suffix() As String
        Get
            Return (_strGerberExport_A_Layer_Suffix)
        End Get
        Set(ByVal strGerberExport_A_Layer_Suffix As String)
            If _strGerberExport_A_Layer_Suffix <> strGerberExport_A_Layer_Suffix Then
                _strGerberExport_A_Layer_Suffix = strGerberExport_A_Layer_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_SoldermaskUpper_Suffix() As String
        Get
            Return (_strGerberExport_A_SoldermaskUpper_Suffix)
        End Get
        Set(ByVal strGerberExport_A_SoldermaskLayer_Suffix As String)
            If _strGerberExport_A_SoldermaskUpper_Suffix <> strGerberExport_A_SoldermaskLayer_Suffix Then
                _strGerberExport_A_SoldermaskUpper_Suffix = strGerberExport_A_SoldermaskLayer_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_SoldermaskLower_Suffix() As String
        Get
            Return (_strGerberExport_A_SoldermaskLower_Suffix)
        End Get
        Set(ByVal strGerberExport_A_SoldermaskLayer_Suffix As String)
            If _strGerberExport_A_SoldermaskLower_Suffix <> strGerberExport_A_SoldermaskLayer_Suffix Then
                _strGerberExport_A_SoldermaskLower_Suffix = strGerberExport_A_SoldermaskLayer_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_CoverlayUpper_Suffix() As String
        Get
            Return (_strGerberExport_A_CoverlayUpper_Suffix)
        End Get
        Set(ByVal strGerberExport_A_CoverlayLayer_Suffix As String)
            If _strGerberExport_A_CoverlayUpper_Suffix <> strGerberExport_A_CoverlayLayer_Suffix Then
                _strGerberExport_A_CoverlayUpper_Suffix = strGerberExport_A_CoverlayLayer_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_CoverlayLower_Suffix() As String
        Get
            Return (_strGerberExport_A_CoverlayLower_Suffix)
        End Get
        Set(ByVal strGerberExport_A_CoverlayLayer_Suffix As String)
            If _strGerberExport_A_CoverlayLower_Suffix <> strGerberExport_A_CoverlayLayer_Suffix Then
                _strGerberExport_A_CoverlayLower_Suffix = strGerberExport_A_CoverlayLayer_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_Drills_Suffix() As String
        Get
            Return (_strGerberExport_A_Drills_Suffix)
        End Get
        Set(ByVal strGerberExport_A_Drills_Suffix As String)
            If _strGerberExport_A_Drills_Suffix <> strGerberExport_A_Drills_Suffix Then
                _strGerberExport_A_Drills_Suffix = strGerberExport_A_Drills_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_CouponOutline_Suffix() As String
        Get
            Return (_strGerberExport_A_CouponOutline_Suffix)
        End Get
        Set(ByVal strGerberExport_A_CouponOutline_Suffix As String)
            If _strGerberExport_A_CouponOutline_Suffix <> strGerberExport_A_CouponOutline_Suffix Then
                _strGerberExport_A_CouponOutline_Suffix = strGerberExport_A_CouponOutline_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_IdentUpper_Suffix() As String
        Get
            Return (_strGerberExport_A_IdentUpper_Suffix)
        End Get
        Set(ByVal strGerberExport_A_IdentUpper_Suffix As String)
            If _strGerberExport_A_IdentUpper_Suffix <> strGerberExport_A_IdentUpper_Suffix Then
                _strGerberExport_A_IdentUpper_Suffix = strGerberExport_A_IdentUpper_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_A_IdentLower_Suffix() As String
        Get
            Return (_strGerberExport_A_IdentLower_Suffix)
        End Get
        Set(ByVal strGerberExport_A_IdentLower_Suffix As String)
            If _strGerberExport_A_IdentLower_Suffix <> strGerberExport_A_IdentLower_Suffix Then
                _strGerberExport_A_IdentLower_Suffix = strGerberExport_A_IdentLower_Suffix
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Set or Get filenames to be used when the handling of soldermask and coverlayers are done
    ''' according to option B
    ''' </summary>
    Public Property GerberExport_B_UseFileExension() As Boolean
        Get
            ' Option B naming, configured by the properties that follow, gives each output type
            ' its own filename, while the A-set properties above hold an extension plus per-layer
            ' suffixes.
            Return (_blnGerberExport_B_UseFileExension)
        End Get
        Set(ByVal blnGerberExport_B_UseFileExension As Boolean)
            If _blnGerberExport_B_UseFileExension <> blnGerberExport_B_UseFileExension Then
                _blnGerberExport_B_UseFileExension = blnGerberExport_B_UseFileExension
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_TopLayer_Filename() As String
        Get
            Return (_strGerberExport_B_TopLayer_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_TopLayer_Filename <> value Then
                _strGerberExport_B_TopLayer_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_BottomLayer_Filename() As String
        Get
            Return (_strGerberExport_B_BottomLayer_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_BottomLayer_Filename <> value Then
                _strGerberExport_B_BottomLayer_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_CouponOutline_Filename() As String
        Get
            Return (_strGerberExport_B_CouponOutline_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_CouponOutline_Filename <> value Then
                _strGerberExport_B_CouponOutline_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_Drills_Filename() As String
        Get
            Return (_strGerberExport_B_Drills_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_Drills_Filename <> value Then
                _strGerberExport_B_Drills_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_FileExtension() As String
        Get
            Return (_strGerberExport_B_FileExtension)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_FileExtension <> value Then
                _strGerberExport_B_FileExtension = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_InnerPlaneLayer_Filename() As String
        Get
            Return (_strGerberExport_B_InnerPlaneLayer_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_InnerPlaneLayer_Filename <> value Then
                _strGerberExport_B_InnerPlaneLayer_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_InnerSignalLayer_Filename() As String
        Get
            Return (_strGerberExport_B_InnerSignalLayer_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_InnerSignalLayer_Filename <> value Then
                _strGerberExport_B_InnerSignalLayer_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_SoldermaskLower_Filename() As String
        Get
            Return (_strGerberExport_B_SoldermaskLower_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_SoldermaskLower_Filename <> value Then
                _strGerberExport_B_SoldermaskLower_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_SoldermaskUpper_Filename() As String
        Get
            Return (_strGerberExport_B_SoldermaskUpper_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_SoldermaskUpper_Filename <> value Then
                _strGerberExport_B_SoldermaskUpper_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_CoverlayLower_Filename() As String
        Get
            Return (_strGerberExport_B_CoverlayLower_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_CoverlayLower_Filename <> value Then
                _strGerberExport_B_CoverlayLower_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_CoverlayUpper_Filename() As String
        Get
            Return (_strGerberExport_B_CoverlayUpper_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_CoverlayUpper_Filename <> value Then
                _strGerberExport_B_CoverlayUpper_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_IdentLower_Filename() As String
        Get
            Return (_strGerberExport_B_IdentLower_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_IdentLower_Filename <> value Then
                _strGerberExport_B_IdentLower_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property GerberExport_B_IdentUpper_Filename() As String
        Get
            Return (_strGerberExport_B_IdentUpper_Filename)
        End Get
        Set(ByVal value As String)
            If _strGerberExport_B_IdentUpper_Filename <> value Then
                _strGerberExport_B_IdentUpper_Filename = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    ''' <summary>
    ''' Returns the array object itself. BuildPlaneLayerPolarityList and Clear_All_Collections
    ''' replace it through ReDim, so a reference taken earlier keeps pointing at the old array and
    ''' does not see later rebuilds.
    ''' </summary>
    Public ReadOnly Property PlaneLayerPolarityList() As PlaneLayerPolarity()
        Get
            Return (_GerberExport_Global_PlaneLayerPolarityList)
        End Get
    End Property

    Public Property Soldermask_Pad_Oversize() As Single
        Get
            Return (_sngGerberExport_Global_Soldermask_Pad_Oversize)
        End Get
        Set(ByVal value As Single)
            ' Single values are compared exactly, so any difference, however small, counts as a
            ' change.
            If _sngGerberExport_Global_Soldermask_Pad_Oversize <> value Then
                _sngGerberExport_Global_Soldermask_Pad_Oversize = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Color_Coupon_Copper_Ground1() As System.Drawing.Color
        Get
            Return (_clrCouponCopper_Ground1)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponCopper_Ground1 <> value Then
                _clrCouponCopper_Ground1 = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Color_Coupon_Copper_Ground2() As System.Drawing.Color
        Get
            Return (_clrCouponCopper_Ground2)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponCopper_Ground2 <> value Then
                _clrCouponCopper_Ground2 = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Color_Coupon_Copper_Ground3() As System.Drawing.Color
        Get
            Return (_clrCouponCopper_Ground3)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponCopper_Ground3 <> value Then
                _clrCouponCopper_Ground3 = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property Color_Coupon_Copper_Thieving() As System.Drawing.Color
        Get
            Return (_clrCouponCopper_Thieving)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponCopper_Thieving <> value Then
                _clrCouponCopper_Thieving = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property

    Public Property Color_DrawSurfaceBackground() As System.Drawing.Color
        Get
            Return (_clrDrawSurfaceBackground)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrDrawSurfaceBackground <> value Then
                _clrDrawSurfaceBackground = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property Color_Coupon_AntiPad_AntiTrace() As System.Drawing.Color
        Get
            Return (_clrAntiPad_AntiTrace)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrAntiPad_AntiTrace <> value Then
                _clrAntiPad_AntiTrace = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    Public Property Color_Coupon_Outline() As System.Drawing.Color
        Get
            Return (_clrCouponOutline)
        End Get
        Set(ByVal value As System.Drawing.Color)
            If _clrCouponOutline <> value Then
                _clrCouponOutline = value
                _blnDataHasChanged = True
            End If
        End Set
    End Property
    ''' <summary>
    ''' The resource assembly is loaded while the engine's fields are initialised; if it cannot be
    ''' found, Assembly.Load throws and construction of the engine fails.
    ''' </summary>
    Private _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Strings are looked up under the base name LocalizationResource.CouponEngineStrings inside
    ''' that assembly.
    ''' </summary>
    Private _locStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
    Private _blnTransparancyDrawMode As Boolean = False

    ''' <summary>
    ''' Set by every property setter in this file whenever a stored value actually changes.
    ''' </summary>
    Private _blnDataHasChanged As Boolean = False

    '******************************************************************************
    '******************************************************************************
    'This property hold a list off ALL incompatible structures.
    'THose structures are incompatible because no possible design was found
    Private _IncompatibleStructuresList As New List(Of CUnGeneratedStructure)
    ''' <summary>
    ''' Each entry's StructureIndex is a position in ImpStructuresRef.StructuresUsedList, and
    ''' DisableStructuresOnIncompatibleList relies on it. Clear_All_Collections empties this list
    ''' along with the geometry.
    ''' </summary>
    Public ReadOnly Property IncompatibleStructuresList() As List(Of CUnGeneratedStructure)
        Get
            Return (_IncompatibleStructuresList)
        End Get
    End Property
    '******************************************************************************
    '******************************************************************************

    Private _language As eLANGUAGE = eLANGUAGE.ENGLISH

    Private _units As Metrics.CUnits.eUNITS = Metrics.CUnits.eUNITS.MILS

    Private _blnStyle1_ShowImpedanceTextOnInnerLayers As Boolean = True

    Public _blnAutoSortStructures As Boolean = False

#Region "Public CONSTRUCTORS"
    ''' <summary>
    ''' Field initializers, including the style engines and the resource manager, have already run
    ''' when InitialiseAll is called here.
    ''' </summary>
    Public Sub New()
        InitialiseAll()
    End Sub
#Region "INITIALISEALL"
    Public Sub InitialiseAll()
        _intTotalNumberOfLayers = 0

        ' Runs before the defaults are applied, so the geometry lists, the incompatible list and
        ' the plane polarity array start empty.
        Clear_All_Collections()

        ' Coupon defaults and Gerber export defaults are applied first, so the config file read
        ' afterwards can override them. Any value the file leaves out keeps its default.
        SetDefaultCouponProperties(eCOUPON_PROPERTIES.ALL)

        'GERBER EXPORT
        SetDefaultGerberExportProperties()

        'Try to read DEFAULT CONFIG PROPERTIES file
        ReadConfigPropertiesFile(_strUSER_APPDATA_ROAMING_CGEN_PATH & "defaultconfig.ccg")

    End Sub
    ''' <summary>
    ''' Unlike InitialiseAll, this keeps every colour, export and coupon property and the config
    ''' file settings. It only clears the geometry, resets the layer count and sets the current
    ''' style to NONE.
    ''' </summary>
    Public Sub ResetEngine()
        _intTotalNumberOfLayers = 0
        Me.Current_Coupon_Style_Used = eCOUPONSTYLE.NONE
        Clear_All_Collections()
    End Sub

    ''' <summary>
    ''' Lists are cleared in place rather than replaced. Any reference already obtained through the
    ''' properties stays valid and sees the empty list. The traces' pens are released first.
    ''' </summary>
    Public Sub Clear_All_Collections()
        AntiPadList.Clear()
        SignalPadList.Clear()
        GroundContactPadList.Clear()
        SPP_GroundContactTraceList.Clear()
        GroundPadList.Clear()
        ThievingPadList.Clear()
        CoplanarGroundPadList.Clear()
        AntiTraceList.Clear()
        ' Traces are disposed before the list is cleared, because once the references are gone
        ' their pens could no longer be released here.
        For Each objTrace As CCouponTrace In TraceList
            objTrace.Dispose()
        Next
        TraceList.Clear()
        CrossHairLineList.Clear()
        CouponOutlineList.Clear()
        PlaneList.Clear()
        GerberStringList.Clear()
        HoleList.Clear()
        CopperThievingKeepOut_RegionMasterList.Clear()

        IncompatibleStructuresList.Clear()

        ' Leaves the polarity array with exactly one default entry (upper bound 0), which is the
        ' starting shape BuildPlaneLayerPolarityList expects.
        ReDim _GerberExport_Global_PlaneLayerPolarityList(0)
    End Sub
#End Region
#End Region


#Region "Private Routines"

    ''' <summary>
    ''' Registers one entry per plane in PlaneList order, always with POSITIVE polarity, so a layer
    ''' holding two planes gets two entries. The array is grown one slot after each fill, so it
    ''' always ends with one extra entry left at its default values. For example, three planes give
    ''' four entries with upper bound 3. With no planes, only that single default entry remains.
    ''' </summary>
    Public Sub BuildPlaneLayerPolarityList()

        Dim iIndex, iCount As Integer
        'LOOP THRU ALL PLANES AND REGISTER THE PLANE LAYERS
        ReDim _GerberExport_Global_PlaneLayerPolarityList(0)

        iCount = PlaneList.Count - 1
        For iIndex = 0 To iCount
            ' UBound always points at the slot added by the previous iteration, or at slot 0 on
            ' the first pass.
            PlaneLayerPolarityList(UBound(PlaneLayerPolarityList)).LayerNumber = PlaneList(iIndex).Layer
            PlaneLayerPolarityList(UBound(PlaneLayerPolarityList)).Polarity = ePOLARITY.POSITIVE
            ' ReDim Preserve allocates a new array and copies the filled entries into it, which is
            ' why the property is read again on every iteration instead of being cached.
            ReDim Preserve _GerberExport_Global_PlaneLayerPolarityList(UBound(PlaneLayerPolarityList) + 1)
        Next iIndex

    End Sub

#Region "SORTING IMPEDANCE STRUCTURES BY LAYER"
    ''' <summary>
    ''' Shell sort, in place, of SignalPadList by PadLayer. Each gap pass is an insertion sort over
    ''' elements inc apart, and the last pass always uses a gap of 1, so the list ends fully
    ''' ordered. Elements with equal layers are not shifted past each other within a pass, but equal
    ''' elements can still change their relative order across passes.
    ''' </summary>
    Public Sub Shell_Sort_SignalPads_By_Layer(eSortingOrder As eSORT_ORDER)
        Dim upper As Long
        Dim lower As Long
        Dim count As Long
        Dim a As Long
        Dim b As Long
        Dim inc As Long
        Dim temp As CCouponPad_Signal

        upper = SignalPadList.Count - 1
        lower = 0
        count = SignalPadList.Count
        inc = 1
        ' Below 14 items a plain insertion sort (gap 1) is used. Otherwise the gap grows as 1, 4,
        ' 13, 40 and so on until it reaches the count, and is then divided by 3 twice. For 20
        ' pads: 1→4→13→40, then 40\3=13 and 13\3=4, so the passes use gaps 4 and 1. An empty or
        ' single-item list runs no comparisons.
        If count < 14 Then
            inc = 1
        Else
            Do While inc < count
                inc = 3 * inc + 1
            Loop
            inc = inc \ 3
            inc = inc \ 3
        End If
        Do While inc > 0
            For a = lower + inc To upper
                temp = SignalPadList(a)
                If eSortingOrder = eSORT_ORDER.ASCENDING Then
                    ' If the inner loop ends without Exit For, b has stepped one gap below lower,
                    ' so b + inc is the first free slot in that chain. After Exit For, b is the
                    ' element that is not larger, and temp goes just after it.
                    For b = a - inc To lower Step -inc
                        If SignalPadList(b).PadLayer <= temp.PadLayer Then Exit For
                        SignalPadList(b + inc) = SignalPadList(b)
                    Next b
                    SignalPadList(b + inc) = temp

                ElseIf eSortingOrder = eSORT_ORDER.DESCENDING Then
                    For b = a - inc To lower Step -inc
                        If SignalPadList(b).PadLayer >= temp.PadLayer Then Exit For
                        SignalPadList(b + inc) = SignalPadList(b)
                    Next b
                    SignalPadList(b + inc) = temp
                End If

            Next a
            inc = inc \ 3
        Loop

    End Sub

    ''' <summary>
    ''' Same gap sequence and insertion logic as Shell_Sort_SignalPads_By_Layer, keyed on each
    ''' anti-trace's Layer.
    ''' </summary>
    Public Sub Shell_Sort_AntiTraces_By_Layer(eSortingOrder As eSORT_ORDER)
        Dim upper As Long
        Dim lower As Long
        Dim count As Long
        Dim a As Long
        Dim b As Long
        Dim inc As Long
        Dim temp As CCouponAnti_Trace

        upper = AntiTraceList.Count - 1
        lower = 0
        count = AntiTraceList.Count
        inc = 1
        If count < 14 Then
            inc = 1
        Else
            Do While inc < count
                inc = 3 * inc + 1
            Loop
            inc = inc \ 3
            inc = inc \ 3
        End If
        Do While inc > 0
            For a = lower + inc To upper
                temp = AntiTraceList(a)
                If eSortingOrder = eSORT_ORDER.ASCENDING Then
                    For b = a - inc To lower Step -inc
                        If AntiTraceList(b).Layer <= temp.Layer Then Exit For
                        AntiTraceList(b + inc) = AntiTraceList(b)
                    Next b
                    AntiTraceList(b + inc) = temp

                ElseIf eSortingOrder = eSORT_ORDER.DESCENDING Then
                    For b = a - inc To lower Step -inc
                        If AntiTraceList(b).Layer >= temp.Layer Then Exit For
                        AntiTraceList(b + inc) = AntiTraceList(b)
                    Next b
                    AntiTraceList(b + inc) = temp
                End If

            Next a
            inc = inc \ 3
        Loop

    End Sub
    ''' <summary>
    ''' SORTS THE IMPEDANCE STRUCTURES ACCORDING TO STARTING SIGNAL LAYER OF THEIR VTI INTERCONNECTS
    ''' USED BY MOST COUPON GEOMETRY ENGINES
    ''' FROM TOP TO BOTTOM
    ''' </summary>
    ''' <remarks></remarks>
    Public Sub Shell_Sort_Structures_By_Layer()
        Dim upper As Long
        Dim lower As Long
        Dim count As Long
        Dim a As Long
        Dim b As Long
        Dim inc As Long
        Dim temp As CStructure

        ' Fixed to ASCENDING, so only the ascending branch below ever runs and structures always
        ' end up ordered top to bottom by SignalLayer1.
        Dim eSortingOrder As Object
        eSortingOrder = eSORT_ORDER.ASCENDING

        ' Sorts ImpStructuresRef.StructuresUsedList in place, so positions stored earlier, such as
        ' StructureIndex values in _IncompatibleStructuresList, may refer to different structures
        ' after this runs.
        upper = ImpStructuresRef.StructuresUsedList.Count - 1
        lower = 0
        count = ImpStructuresRef.StructuresUsedList.Count
        inc = 1
        If count < 14 Then
            inc = 1
        Else
            Do While inc < count
                inc = 3 * inc + 1
            Loop
            inc = inc \ 3
            inc = inc \ 3
        End If
        Do While inc > 0
            For a = lower + inc To upper
                temp = ImpStructuresRef.StructuresUsedList(a)
                If eSortingOrder = eSORT_ORDER.ASCENDING Then
                    For b = a - inc To lower Step -inc
                        If ImpStructuresRef.StructuresUsedList(b).SignalLayer1 <= temp.SignalLayer1 Then Exit For
                        ImpStructuresRef.StructuresUsedList(b + inc) = ImpStructuresRef.StructuresUsedList(b)
                    Next b
                    ImpStructuresRef.StructuresUsedList(b + inc) = temp
                End If

            Next a
            inc = inc \ 3
        Loop
    End Sub

    ''' <summary>
    ''' Sets ToBeGenerated to the same value on every structure in StructuresUsedList, for example
    ''' before DisableStructuresOnIncompatibleList switches some of them off again.
    ''' </summary>
    Public Sub EnableAllStructures(ByVal blnEnable As Boolean)
        Dim iStructure As CStructure
        For Each iStructure In ImpStructuresRef.StructuresUsedList
            iStructure.ToBeGenerated = blnEnable
        Next
    End Sub

    ''' <summary>
    ''' Turns off generation for each structure recorded as incompatible. Structures not on the list
    ''' keep their current ToBeGenerated value.
    ''' </summary>
    Public Sub DisableStructuresOnIncompatibleList()

        Dim iIndex, iCount As Integer
        Dim iStructureindex As Integer

        iCount = _IncompatibleStructuresList.Count - 1
        For iIndex = 0 To iCount
            ' StructureIndex is used directly as a position in StructuresUsedList. It matches the
            ' intended structure only while that list keeps the order it had when the entry was
            ' recorded, and an index past the end makes List indexing throw
            ' ArgumentOutOfRangeException.
            iStructureindex = _IncompatibleStructuresList(iIndex).StructureIndex
            ImpStructuresRef.StructuresUsedList(iStructureindex).ToBeGenerated = False
        Next iIndex

    End Sub

#End Region
#End Region

#Region "Coupon geometry generation routines"

#Region "Main CLASS FOR COUPON STYLES DRAWING OPERATIONS BASED ON THIS ENGINE"

    ''' <summary>
    ''' Every Generate_ method sorts the structures before any check or engine call, so the style
    ''' engines and checks always see StructuresUsedList in ascending first-signal-layer order.
    ''' </summary>
    Public Sub Generate_STYLE1()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()

        'Coplanar wavegude structures cannot mixed on different layers
        'With style 1, a mix is allowed as long as the structures are vertically aligned
        CheckForCoplanarWaveGuides_And_MixedLayers_Style1()

        _styleEngine_01.Generate()
    End Sub
    ''' <summary>
    ''' Style 1M sorts but runs no coplanar mixed-layer check before generating.
    ''' </summary>
    Public Sub Generate_STYLE1M()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()

        _styleEngine_01M.Generate()
    End Sub
    Public Sub Generate_STYLE2()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()

        'Coplanar wavegude structures cannot mixed on different layers
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        ' Styles 2 and 3 share one engine instance; the style value passed in selects which layout
        ' it produces.
        _styleEngine_02_03.Generate(eCOUPONSTYLE.STYLE2)

    End Sub

    Public Sub Generate_STYLE3()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        _styleEngine_02_03.Generate(eCOUPONSTYLE.STYLE3)

    End Sub
    Public Sub Generate_STYLE4()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()
        _styleEngine_04.Generate()
    End Sub

#Region "CUSTOMER SPECIFIC (SMA) 1"

    Public Sub Generate_STYLE_SMA1()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        _styleEngine_SMA_01.Generate()

    End Sub
#End Region
#Region "CUSTOMER SPECIFIC (SMA) 2"
    Public Sub Generate_STYLE_SMA2()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        _styleEngine_SMA_02.Generate()

    End Sub


#End Region
#Region "CUSTOMER SPECIFIC (RIE)"
    Public Sub Generate_STYLE_RIE()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        _styleEngine_RIE.Generate()

    End Sub
#End Region

#Region "STANDARD INGUN"
    Public Sub Generate_STYLE_INGUN()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()
        CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

        _styleEngine_Ingun.Generate()
    End Sub

#End Region ' STANDARD

#Region "ATLAS GGB_SET2DIL_SET2SEIL_REV3"

    Public Sub Generate_STYLE_ATLAS_GGB_SET2DIL_REV3()
        'Struct Sort
        Shell_Sort_Structures_By_Layer()

        ' With loss coupons disabled, this method only sorts the structures: no check runs and
        ' neither ATLAS engine generates anything.
        If _blnLossCouponsEnabled = True Then
            CheckForCoplanarStrips_And_MixedLayers_OtherStyles()

            ' The Inline mode flag picks which of the two pre-built ATLAS REV3 engines produces
            ' the coupon.
            If STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = False Then
                _StyleEngine_ATLAS_GGB_SET2DIL_REV3.Generate()
            Else
                _StyleEngine_ATLAS_GGB_SET2DIL_REV3_INLINE.Generate()
            End If

        End If

    End Sub

#End Region

#End Region

#End Region
End Class
