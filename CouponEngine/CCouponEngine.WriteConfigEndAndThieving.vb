' Writes the ATLAS_DELTA_L4 style settings and the Gerber export settings as XML elements, and
' places copper thieving pads on stackup layers. Both writers put one child element per setting at
' the writer's current position, so the caller must already have the parent element open. Both
' thieving entry points first call Generate_CopperThievingKeepOut_Regions_MasterCollection, which
' walks the stackup and adds text, launch and structure-trace keep-out regions through
' AddCopperThievingKeepOut_Region_MasterList. They then choose layers, compute each layer's layers
' of influence and call a default-grid or alternating-grid pad routine. A start-mode value of 0 or
' 1 is flipped after each alternating call, so successive padded layers start their staggered
' grids differently.
Imports System.Xml
Imports ControlledImpedanceStructures

Partial Public Class CCouponEngine
    ''' <summary>
    ''' Emits the style settings in a fixed order, each as its own element whose tag name is the
    ''' key. WriteValue formats Single and Boolean values through XmlConvert, so numbers are
    ''' culture-invariant and booleans come out as "true" or "false".
    ''' </summary>
    Private Sub WriteConfigContent_STYLE_ATLAS_DELTA_L4(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_COUPON_LENGTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_Coupon_Length)
        ' WriteFullEndElement always writes a separate closing tag, so a setting with empty text
        ' still appears as an open and close pair rather than a self-closed element.
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_COUPON_WIDTH")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_Coupon_Width)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_AUTO_WIDTH")
        a_xmlwriter.WriteValue(_blnStyle_ATLAS_DELTA_L4_CouponAutoWidth)
        a_xmlwriter.WriteFullEndElement()

        ' The first-structure offset point is split into two elements, X here and Y next, and a
        ' reader has to rebuild the point from both.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETX")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_DELTA_L4_FirstStructureOffset.X)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_FIRSTSTRUCTUREOFFSETY")
        a_xmlwriter.WriteValue(_pntStyle_ATLAS_DELTA_L4_FirstStructureOffset.Y)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_SPACEBETWEENSTRUCTURES")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_SpacingBetweenStructures)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_SHORT")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_TestTraceLength_Short)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_MED")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_TestTraceLength_Medium)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_TEST_TRACE_LENGTH_LONG")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_TestTraceLength_Long)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_ImpedanceTextSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTSTROKESIZE")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_ImpedanceTextStrokeSize)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_IMPEDANCETEXTADDITIONALCHARSPACING")
        a_xmlwriter.WriteValue(_sngStyle_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing)
        a_xmlwriter.WriteFullEndElement()

        ' The enum is saved by member name, not by numeric value, so renaming an enum member
        ' changes the saved text and what a reader must parse back.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_VIA_STUB_MODE")
        a_xmlwriter.WriteValue(_eStyle_ATLAS_DELTA_L4_ViaStubMode.ToString)
        a_xmlwriter.WriteFullEndElement()

        ' The integer is converted to its decimal text before writing, so it is stored as a string
        ' element.
        a_xmlwriter.WriteStartElement("STYLE_ATLAS_DELTA_L4_2_OR_3_LINE")
        a_xmlwriter.WriteValue(_intStyle_ATLAS_DELTA_L4__2OR3_LINE.ToString)
        a_xmlwriter.WriteFullEndElement()

    End Sub
    ''' <summary>
    ''' Writes two groups of export naming settings. The A group holds layer suffixes plus one file
    ''' extension. The B group holds full per-layer filenames plus a flag and an extension. The
    ''' soldermask pad oversize comes last. Tag names are the keys a reader looks up.
    ''' </summary>
    Private Sub WriteConfigContent_GerberExport(ByRef a_xmlwriter As XmlTextWriter)
        a_xmlwriter.WriteStartElement("GERBER_FILE_LAYER_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_Layer_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_SOLDERMASK_TOP_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_SoldermaskUpper_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_SOLDERMASK_BOTTOM_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_SoldermaskLower_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_COVERLAY_TOP_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_CoverlayUpper_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_COVERLAY_BOTTOM_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_CoverlayLower_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_IDENT_TOP_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_IdentUpper_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_IDENT_BOTTOM_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_IdentLower_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_DRILL_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_Drills_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_OUTLINE_SUFFIX")
        a_xmlwriter.WriteValue(GerberExport_A_CouponOutline_Suffix)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_FILE_EXTENSION")
        a_xmlwriter.WriteValue(GerberExport_A_FileExtension)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_TOP_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_TopLayer_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_BOTTOM_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_BottomLayer_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_INNERPLANE_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_InnerPlaneLayer_Filename)
        a_xmlwriter.WriteFullEndElement()

        ' XML names are case-sensitive, so any reader must match this tag exactly as spelled,
        ' including the lower-case l.
        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_INNERSIGNAL_lAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_InnerSignalLayer_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_SOLDERMASK_UPPER_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_SoldermaskUpper_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_SOLDERMASK_LOWER_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_SoldermaskLower_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_COVERLAY_UPPER_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_CoverlayUpper_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_COVERLAY_LOWER_LAYER_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_CoverlayLower_Filename)
        a_xmlwriter.WriteFullEndElement()

        ' These two tags drop the GERBER_EXPORT_B_ prefix that the neighbouring B entries use, so
        ' a reader must look for IDENT_TOP and IDENT_BOTTOM as written.
        a_xmlwriter.WriteStartElement("IDENT_TOP")
        a_xmlwriter.WriteValue(GerberExport_B_IdentUpper_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("IDENT_BOTTOM")
        a_xmlwriter.WriteValue(GerberExport_B_IdentLower_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_COUPON_OUTLINE_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_CouponOutline_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_DRILLS_FILENAME")
        a_xmlwriter.WriteValue(GerberExport_B_Drills_Filename)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_USE_FILE_EXTENSION")
        a_xmlwriter.WriteValue(GerberExport_B_UseFileExension)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("GERBER_EXPORT_B_FILE_EXTENSION")
        a_xmlwriter.WriteValue(GerberExport_B_FileExtension)
        a_xmlwriter.WriteFullEndElement()

        a_xmlwriter.WriteStartElement("SOLDERMASK_PADS_OVERSIZE")
        a_xmlwriter.WriteValue(Soldermask_Pad_Oversize)
        a_xmlwriter.WriteFullEndElement()

    End Sub
    ''' <summary>
    ''' Builds the keep-out master collection, then pads either every qualifying layer or only the
    ''' first and last stackup layers, depending on CopperThievingApply_On_All_Layers. The coupon
    ''' style sets a pattern border point whose X is always 0 and whose Y is either the full or half
    ''' coupon height. The unit setting sets a factor to thou. Both values are passed unchanged to
    ''' the pad routines.
    ''' </summary>
    Public Sub Generate_Copper_Thieving_For_Layers()

        Dim ptgPatternBorder As PointF
        ' STYLE2, STYLE3, STYLE4 and STYLE_SMA_1 use half the height and the other listed styles
        ' use the full height. For example, with CouponSize.Height 2000, STYLE2 gives (0, 1000)
        ' and STYLE1 gives (0, 2000).
        Select Case Current_Coupon_Style_Used
            Case MConstants_MISC.eCOUPONSTYLE.STYLE1
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE2
                ptgPatternBorder = New PointF(0, CouponSize.Height / 2)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE3
                ptgPatternBorder = New PointF(0, CouponSize.Height / 2)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE4
                ptgPatternBorder = New PointF(0, CouponSize.Height / 2)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_1
                ptgPatternBorder = New PointF(0, CouponSize.Height / 2)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_SMA_2
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_RIE
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_INGUN
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_VNA_SET2DIL
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_REV2
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_SPP
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            Case MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
                ptgPatternBorder = New PointF(0, CouponSize.Height)
            ' For a style not listed, ptgPatternBorder keeps its default PointF value (0, 0), and
            ' the method carries on with that border.
            Case Else
                Dim strClassName As String = Me.GetType.Name
                Dim strMethodName As String = System.Reflection.MethodInfo.GetCurrentMethod.Name
        End Select
        ' The pad rectangles are tested in thou scale, as Transform_Region_Thou_Scale puts the keep-out
        ' regions. Units not listed keep the factor of 1, the same as mils.
        Dim sngScaleFactor As Single = 1
        ' The factors convert one unit to thou: 1 inch is 1000, 1 mm is 39.3701 and 1 micron is
        ' 0.0393701. For example, 2.5 mm times 39.3701 gives about 98.43.
        Select Case Units
            Case Metrics.CUnits.eUNITS.MILS
                sngScaleFactor = 1
            Case Metrics.CUnits.eUNITS.INCH
                sngScaleFactor = 1000
            Case Metrics.CUnits.eUNITS.MM
                sngScaleFactor = 39.3701
            Case Metrics.CUnits.eUNITS.MICRONS
                sngScaleFactor = 0.0393701
        End Select
        Dim intAlt_Layer_Pattern_Start_Mode As Integer
        Dim lst_pintLayers_of_influence As List(Of Integer)
        ' The keep-out regions are generated before any pad routine is called for a layer.
        Generate_CopperThieving_KeepOut_Regions_MasterCollection()
        ' Starts at 0 and is flipped only after a call to the alternating routine. Skipped layers
        ' and default-pattern layers leave it unchanged, so padded layers get 0, 1, 0, and so on.
        intAlt_Layer_Pattern_Start_Mode = 0
        lst_pintLayers_of_influence = New List(Of Integer)
        ' The flag is Boolean, so exactly one of the two branches runs.
        If CopperThievingApply_On_All_Layers = True Then
            For Each layer As StackLayerData.CLayer In StackupRef.LayersList
                ' SIGNAL layers are always padded. Any other layer is padded only when it is a
                ' mixed layer processed as a signal layer.
                If Not layer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                    If Not IsMixedLayerProcessedAsSignal(layer.LayerNumber) Then
                        Continue For
                    End If
                End If
                ' Layers of influence are recomputed for each padded layer, with False passed as
                ' the second argument every time.
                lst_pintLayers_of_influence = Get_Layers_Of_Influence_All_Other_Styles(layer.LayerNumber, False)
                If CopperThieving_Alternating_Pattern = False Then
                    'Default copper thieving pad pattern layout
                    Add_Copper_Thieving_Pads_To_Layer_Default_Pattern(lst_pintLayers_of_influence, layer.LayerNumber, ptgPatternBorder, sngScaleFactor)
                Else
                    'Alternating copper thieving pad pattern layout
                    Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern(lst_pintLayers_of_influence, layer.LayerNumber, ptgPatternBorder, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                    ' Flipping after the call means the next layer handed to the alternating
                    ' routine starts in the other mode.
                    If intAlt_Layer_Pattern_Start_Mode = 0 Then
                        intAlt_Layer_Pattern_Start_Mode = 1
                    Else
                        intAlt_Layer_Pattern_Start_Mode = 0
                    End If

                End If
            Next

        ElseIf CopperThievingApply_On_All_Layers = False Then
            ' Only the first and last entries of LayersList are considered in this branch, and the
            ' list must hold at least one layer for these index reads. With a single layer, both
            ' variables refer to the same layer, so it can be processed twice.
            Dim firstlayer As StackLayerData.CLayer = StackupRef.LayersList(0)
            Dim lastlayer As StackLayerData.CLayer = StackupRef.LayersList(StackupRef.LayersList.Count - 1)

            If Not firstlayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                If Not IsMixedLayerProcessedAsSignal(firstlayer.LayerNumber) Then
                    ' The GoTo skips only the first-layer work. It does not leave the method, so
                    ' the last layer is still checked.
                    GoTo CHECK_LAST_LAYER
                End If
            End If

            lst_pintLayers_of_influence = Get_Layers_Of_Influence_All_Other_Styles(firstlayer.LayerNumber, False)

            If CopperThieving_Alternating_Pattern = False Then
                'Default copper thieving pad pattern layout
                Add_Copper_Thieving_Pads_To_Layer_Default_Pattern(lst_pintLayers_of_influence, firstlayer.LayerNumber, ptgPatternBorder, sngScaleFactor)
            Else
                'Alternating copper thieving pad pattern layout
                Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern(lst_pintLayers_of_influence, firstlayer.LayerNumber, ptgPatternBorder, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                ' The mode is flipped after the first layer, so when both surface layers use the
                ' alternating pattern the last layer starts in mode 1.
                If intAlt_Layer_Pattern_Start_Mode = 0 Then
                    intAlt_Layer_Pattern_Start_Mode = 1
                Else
                    intAlt_Layer_Pattern_Start_Mode = 0
                End If

            End If
' The last layer uses the same SIGNAL or mixed-as-signal rule as the first layer.
CHECK_LAST_LAYER:
            If Not lastlayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                If Not IsMixedLayerProcessedAsSignal(lastlayer.LayerNumber) Then
                    ' A last layer that is neither SIGNAL nor mixed-as-signal ends the method
                    ' here, and no pads are added to it.
                    Exit Sub
                End If
            End If

            lst_pintLayers_of_influence = Get_Layers_Of_Influence_All_Other_Styles(lastlayer.LayerNumber, False)

            If CopperThieving_Alternating_Pattern = False Then
                'Default copper thieving pad pattern layout
                Add_Copper_Thieving_Pads_To_Layer_Default_Pattern(lst_pintLayers_of_influence, lastlayer.LayerNumber, ptgPatternBorder, sngScaleFactor)
            Else
                'Alternating copper thieving pad pattern layout
                Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern(lst_pintLayers_of_influence, lastlayer.LayerNumber, ptgPatternBorder, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                If intAlt_Layer_Pattern_Start_Mode = 0 Then
                    intAlt_Layer_Pattern_Start_Mode = 1
                Else
                    intAlt_Layer_Pattern_Start_Mode = 0
                End If

            End If

        End If

    End Sub
    ''' <summary>
    ''' Pads the layers of one STYLE1M structure inside the given coupon bounds and returns at once
    ''' for any other style. Unlike the general method, it computes the layers of influence once
    ''' from pintStructureIndex rather than per layer. The coupon edges go unchanged to every pad
    ''' call. Layer choice depends on whether a layer is inner, its type, and whether it is the
    ''' structure's signal layer or reference plane.
    ''' </summary>
    Public Sub Generate_Copper_Thieving_For_Layers_Style1M_Only(ByVal psngCoupon_left As Single, ByVal psngCoupon_bottom As Single, ByVal psngCoupon_right As Single, ByVal psngCoupon_top As Single, ByVal pintStructureIndex As Integer)
        '--------------Copper thieving on ALL Inner Layers ------------------------
        If Current_Coupon_Style_Used <> MConstants_MISC.eCOUPONSTYLE.STYLE1M Then
            Dim strClassName As String = Me.GetType.Name
            Dim strMethodName As String = System.Reflection.MethodInfo.GetCurrentMethod.Name
            Exit Sub
        End If
        ' The same unit-to-thou factors as the general method: inch 1000, mm 39.3701, microns
        ' 0.0393701, and 1 for mils or any unit not listed.
        Dim sngScaleFactor As Single = 1
        Select Case Units
            Case Metrics.CUnits.eUNITS.MILS
                sngScaleFactor = 1
            Case Metrics.CUnits.eUNITS.INCH
                sngScaleFactor = 1000
            Case Metrics.CUnits.eUNITS.MM
                sngScaleFactor = 39.3701
            Case Metrics.CUnits.eUNITS.MICRONS
                sngScaleFactor = 0.0393701
        End Select

        ' As in the general method, keep-outs are generated before the layer loop adds any pads.
        Generate_CopperThieving_KeepOut_Regions_MasterCollection()
        Dim intAlt_Layer_Pattern_Start_Mode As Integer = 0
        Dim lst_pintLayers_of_influence As New List(Of Integer)        'Style1m Layout 1 - only sized for single structure.

        Dim enumStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE
        ' The structure's main type is read here and checked later to skip plane layers that carry
        ' a coplanar-waveguide structure's signal.
        enumStructureType = ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_MainType
        Dim pintLayerNumber As Integer = ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        lst_pintLayers_of_influence = Get_Layers_Of_Influence_Style1M_Only(pintStructureIndex, False)

        For Each layer As StackLayerData.CLayer In StackupRef.LayersList
            ' When CopperThievingApply_On_All_Layers is False, only layers that IsInnerLayer
            ' rejects go on. When it is True, every layer goes on to the type checks.
            If IsInnerLayer(layer.LayerNumber) = True And CopperThievingApply_On_All_Layers = False Then Continue For
            ' SIGNAL layers are always padded once they pass the check above.
            If layer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL Then
                If CopperThieving_Alternating_Pattern = False Then
                    'Generate the Pads Grid
                    'Add style1m copper thieving pads in a NON staggared grid pattern.
                    Add_Copper_Thieving_Pads_To_Layer_Default_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, sngScaleFactor)
                Else
                    'Generate the Pads Grid
                    'Add style1m copper thieving pads in a staggared grid pattern.
                    Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                    ' The helper gives the same 0/1 flip as the inline code in the general method,
                    ' and it runs only after alternating-pattern calls.
                    intAlt_Layer_Pattern_Start_Mode = ToggleAltThievingPatternStartMode(intAlt_Layer_Pattern_Start_Mode)
                End If
            ElseIf layer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                ' For plane layers, the structure's signal layer gets pads unless the structure is
                ' any coplanar-waveguide type. The structure's reference plane gets none, and any
                ' other plane gets pads. Layers that are neither SIGNAL nor PLANE get no pads
                ' here.
                If LayerIsStructureSignalLayer(layer.LayerNumber, pintStructureIndex) Then
                    ' For a coplanar-waveguide structure, its signal layer is skipped when that
                    ' layer is a PLANE, and this does not flip the start mode.
                    If ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarWaveguide(enumStructureType) = True Then
                        Continue For
                    Else
                        If CopperThieving_Alternating_Pattern = False Then
                            'Add style1m copper thieving pads in a NON staggared grid pattern.
                            Add_Copper_Thieving_Pads_To_Layer_Default_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, sngScaleFactor)
                        Else
                            'Generate the Pads Grid
                            'Add style1m copper thieving pads in a staggared grid pattern.
                            Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                            intAlt_Layer_Pattern_Start_Mode = ToggleAltThievingPatternStartMode(intAlt_Layer_Pattern_Start_Mode)
                        End If
                    End If
                ElseIf LayerIsStructureRefPlane(layer.LayerNumber, pintStructureIndex) = False Then
                    If CopperThieving_Alternating_Pattern = False Then
                        'Generate the Pads Grid
                        'Add style1m copper thieving pads in a NON staggared grid pattern.
                        Add_Copper_Thieving_Pads_To_Layer_Default_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, sngScaleFactor)
                    Else
                        'Generate the Pads Grid
                        'Add style1m copper thieving pads in a staggared grid pattern.
                        Add_Copper_Thieving_Pads_To_Layer_Alternating_Pattern_STYLE1M(lst_pintLayers_of_influence, layer.LayerNumber, psngCoupon_left, psngCoupon_bottom, psngCoupon_right, psngCoupon_top, intAlt_Layer_Pattern_Start_Mode, sngScaleFactor)
                        intAlt_Layer_Pattern_Start_Mode = ToggleAltThievingPatternStartMode(intAlt_Layer_Pattern_Start_Mode)
                    End If
                End If
            End If
        Next
    End Sub

    ''' <summary>
    ''' Maps 0 to 1 and any other value to 0, so an unexpected 2 also becomes 0 and the result is
    ''' always 0 or 1.
    ''' </summary>
    Private Function ToggleAltThievingPatternStartMode(ByVal intAlt_Layer_Pattern_Start_Mode As Integer) As Integer
        If intAlt_Layer_Pattern_Start_Mode = 0 Then
            intAlt_Layer_Pattern_Start_Mode = 1
        Else
            intAlt_Layer_Pattern_Start_Mode = 0
        End If
        Return intAlt_Layer_Pattern_Start_Mode
    End Function
    ''' <summary>
    ''' Adds keep-out regions for every layer that is SIGNAL or mixed, whether the mixed layer is
    ''' processed as signal or as plane. This is wider than the general pad loop, which pads mixed
    ''' layers only when processed as signal. Text keep-outs depend on surface and inner-layer
    ''' flags. Launch and structure-trace keep-outs are added for each such layer whatever the
    ''' flags.
    ''' </summary>
    Private Sub Generate_CopperThieving_KeepOut_Regions_MasterCollection()
        '----------------------------------------------------------------------------------
        '-----Generates the following keep out region types: -------------
        '1. STYLE ALL: Launch footprints - through hole pads for all styles
        '2. STYLE 1  : Structure Trace for all styles
        Dim intFirstLayer As Integer = StackupRef.FirstLayerNumber
        Dim intLastLayer As Integer = StackupRef.LastLayerNumber

        ' First and last are stackup layer numbers compared with each layer's number. An inner
        ' layer here means a number strictly between them.
        For Each layer As StackLayerData.CLayer In StackupRef.LayersList
            Dim intLayer As Integer = layer.LayerNumber
            If IsSignalLayer(intLayer) OrElse _
               IsMixedLayerProcessedAsSignal(intLayer) OrElse _
               IsMixedLayerProcessedAsPlane(intLayer) Then
                ' If the first and last layer numbers are equal, both the upper and lower surface
                ' blocks run for that one layer.
                If AllText_On_UpperSurfaceLayer_On Then
                    If intLayer = intFirstLayer Then
                        Generate_CopperThievingKeepOut_Regions_UserText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_ImpedanceText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(intLayer)
                        If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_RIE Then
                            Generate_CopperThievingKeepOut_Regions_RIE_Text(intLayer)
                        End If
                    End If
                End If
                If AllText_On_LowerSurfaceLayer_On Then
                    If intLayer = intLastLayer Then
                        Generate_CopperThievingKeepOut_Regions_UserText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_ImpedanceText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(intLayer)
                        If Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_RIE Then
                            Generate_CopperThievingKeepOut_Regions_RIE_Text(intLayer)
                        End If
                    End If
                End If

                ' The three inner-layer flags are checked independently. Each flag that is True
                ' adds the same impedance and ID text regions again, so two True flags give
                ' duplicate entries for an inner layer.
                If STYLE1_ShowImpedanceTextOnInnerLayers = True Then
                    If intLayer > intFirstLayer AndAlso intLayer < intLastLayer Then
                        Generate_CopperThievingKeepOut_Regions_ImpedanceText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(intLayer)
                    End If
                End If

                If STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
                    If intLayer > intFirstLayer AndAlso intLayer < intLastLayer Then
                        Generate_CopperThievingKeepOut_Regions_ImpedanceText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(intLayer)
                    End If
                End If

                If STYLE2_3_ShowImpedanceTextOnInnerLayers = True Then
                    If intLayer > intFirstLayer AndAlso intLayer < intLastLayer Then
                        Generate_CopperThievingKeepOut_Regions_ImpedanceText(intLayer)
                        Generate_CopperThievingKeepOut_Regions_Impedance_ID_Text(intLayer)
                    End If
                End If

                ' Runs for each signal or mixed layer whatever the text flags are set to.
                Generate_CopperThievingKeepOut_Regions_Launch(intLayer)    'Launch.  Includes 2W and 3W Launch.

                Generate_CopperThievingKeepOut_Regions_StructureTrace(intLayer)   'Loads all keep out regions into the MasterList. Structure Trace.  Includes 2W and 3W Trace footprints.
            End If


        Next
    End Sub
    ''' <summary>
    ''' Builds one keep-out rectangle per USER_TEXT string and adds it under the USERTEXTAREA type
    ''' for the given layer. The initial sentinel limits are always overwritten before use. Each
    ''' extent is widened by half of UserCouponTextStrokeSize, and then the minimum clearance is
    ''' applied.
    ''' </summary>
    Private Sub Generate_CopperThievingKeepOut_Regions_UserText(ByVal pintLayerNumber As Integer)
        Dim sngUserText_LeftLimit As Single = 1000000
        Dim sngUserText_TopLimit As Single = -1000000
        Dim sngUserText_RightLimit As Single = -1000000
        Dim sngUserText_BottomLimit As Single = 1000000

        ' Each USER_TEXT string in GerberStringList gets its own keep-out rectangle, so every
        ' USER_TEXT string is covered. Strings on any layer are considered.
        For Each gerberstring As CCouponGerberString In GerberStringList
            If gerberstring.TextType = MConstants_MISC.eTEXTTYPE.USER_TEXT Then
                sngUserText_LeftLimit = gerberstring.String_LeftExtent - (UserCouponTextStrokeSize / 2)
                sngUserText_BottomLimit = gerberstring.String_BottomExtent - (UserCouponTextStrokeSize / 2)
                sngUserText_RightLimit = gerberstring.String_RightExtent + (UserCouponTextStrokeSize / 2)
                sngUserText_TopLimit = gerberstring.String_TopExtent + (UserCouponTextStrokeSize / 2)
                ' The rectangle starts at left minus clearance and bottom minus clearance, and its
                ' width is right minus left plus twice the clearance. Its height is the absolute
                ' value of (bottom minus clearance minus top), so no clearance is added above the
                ' top. Example: extents 10 to 60 across and 5 to 25 up, stroke 2 and clearance 4
                ' give limits 9, 61, 4 and 26, which yield x 5, y 0, width 60 and height 26.
                Dim rectfUserText As New RectangleF(sngUserText_LeftLimit - CopperThievingMinClearance, sngUserText_BottomLimit - CopperThievingMinClearance, sngUserText_RightLimit + CopperThievingMinClearance - (sngUserText_LeftLimit - CopperThievingMinClearance), Math.Abs(sngUserText_BottomLimit - CopperThievingMinClearance - sngUserText_TopLimit))
                Dim regUserText As New Region(rectfUserText)
                ' The clone must be taken before Transform_Region_Thou_Scale changes
                ' regUserText in place. The _InThouScale copy therefore keeps the
                ' untransformed coordinates, and the other region carries the transformed ones.
                Dim regUserText_InThouScale As Region = regUserText.Clone
                Transform_Region_Thou_Scale(regUserText)
                AddCopperThievingKeepOut_Region_MasterList(regUserText, regUserText_InThouScale, MConstants_MISC.eREGIONTYPE.USERTEXTAREA, pintLayerNumber)
            End If
        Next
    End Sub

    ''' <summary>
    ''' Unions every RIE_LABEL_TEXT rectangle from GerberStringList, on any layer, into one region
    ''' pair and adds it once under USERTEXTAREA. The entry is added even when no label is found, in
    ''' which case both regions are empty.
    ''' </summary>
    Private Sub Generate_CopperThievingKeepOut_Regions_RIE_Text(ByVal pintLayerNumber As Integer)
        '-----Note the rectF region is ALREADY in THOU unless converted below using the Scale_To_Thou function----
        '---------------Calculate the SIGNAL layer One Trace RectF--------------
        Dim sngUserText_LeftLimit As Single = 1000000
        Dim sngUserText_TopLimit As Single = -1000000
        Dim sngUserText_RightLimit As Single = -1000000
        Dim sngUserText_BottomLimit As Single = 1000000
        Dim regRIE_Label As Region
        Dim regRIE_Label_InThouScale As Region
        Dim regRIE_Text As Region = New Region
        Dim regRIE_Text_InThouScale As Region = New Region
        ' New Region() starts as an infinite region in GDI+, so it is emptied first. A union with
        ' an infinite region would otherwise stay infinite.
        regRIE_Text.MakeEmpty()
        regRIE_Text_InThouScale.MakeEmpty()
        For Each gerberstring As CCouponGerberString In GerberStringList
            If gerberstring.TextType = MConstants_MISC.eTEXTTYPE.RIE_LABEL_TEXT Then
                sngUserText_LeftLimit = gerberstring.String_LeftExtent - (UserCouponTextStrokeSize / 2)
                sngUserText_TopLimit = gerberstring.String_TopExtent + (UserCouponTextStrokeSize / 2)
                sngUserText_RightLimit = gerberstring.String_RightExtent + (UserCouponTextStrokeSize / 2)
                sngUserText_BottomLimit = gerberstring.String_BottomExtent - (UserCouponTextStrokeSize / 2)
                ' Unlike the user-text rectangle, the height here adds the clearance both below
                ' and above. Example: widened bottom 4, widened top 26 and clearance 4 give y 0
                ' and height |0 minus 30| = 30.
                Dim rectfUserText As New RectangleF(sngUserText_LeftLimit - CopperThievingMinClearance, sngUserText_BottomLimit - CopperThievingMinClearance, sngUserText_RightLimit + CopperThievingMinClearance - (sngUserText_LeftLimit - CopperThievingMinClearance), Math.Abs(sngUserText_BottomLimit - CopperThievingMinClearance - (sngUserText_TopLimit + CopperThievingMinClearance)))
                regRIE_Label = New Region(rectfUserText)
                regRIE_Label_InThouScale = regRIE_Label.Clone
                Transform_Region_Thou_Scale(regRIE_Label)
                ' Union changes the accumulating region in place. The transformed label joins one
                ' accumulator and the untransformed clone joins the other, which keeps the two in
                ' step.
                regRIE_Text.Union(regRIE_Label)
                regRIE_Text_InThouScale.Union(regRIE_Label_InThouScale)
            End If
        Next
        ' Called once after the loop, so all RIE labels for this layer form a single master-list
        ' entry.
        AddCopperThievingKeepOut_Region_MasterList(regRIE_Text, regRIE_Text_InThouScale, MConstants_MISC.eREGIONTYPE.USERTEXTAREA, pintLayerNumber)
    End Sub
    ''' <summary>
    ''' Only in COPPER render mode, this unions a rectangle for each IMPEDANCE_TEXT or
    ''' IMPEDANCE_TEXT_ARROW string on the given layer and adds the result as one IMPEDANCETEXTAREA
    ''' entry. Widening uses each string's own LineStrokeWidth rather than the user-text stroke
    ''' size. In any other mode nothing is added for the layer.
    ''' </summary>
    Private Sub Generate_CopperThievingKeepOut_Regions_ImpedanceText(ByVal pintLayerNumber As Integer)
        '-----Note the rectF region is ALREADY in THOU unless converted below using the Scale_To_Thou function----
        '---------------Calculate the SIGNAL layer One Trace RectF--------------
        Dim sngUserText_LeftLimit As Single = 1000000
        Dim sngUserText_TopLimit As Single = -1000000
        Dim sngUserText_RightLimit As Single = -1000000
        Dim sngUserText_BottomLimit As Single = 1000000
        Dim sngLineStrokeWidth As Single = 0
        Dim regText As Region
        Dim regText_InThouScale As Region
        Dim rectfcurrText As RectangleF = New RectangleF
        Dim regAccumuText As Region = New Region
        Dim regAccumuText_InThouScale As Region = New Region
        ' Both accumulators are emptied because a new Region is infinite, and every union must
        ' start from nothing.
        regAccumuText.MakeEmpty()
        regAccumuText_InThouScale.MakeEmpty()
        If Text_RenderMode = MConstants_MISC.eIMPEDANCE_TEXT_RENDER_MODE.COPPER Then
            For Each gerberstring As CCouponGerberString In GerberStringList
                ' Strings on other layers are skipped, unlike the user-text and RIE keep-outs,
                ' which take strings from every layer.
                If Not gerberstring.Layer = pintLayerNumber Then Continue For
                If gerberstring.TextType = MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT OrElse
                   gerberstring.TextType = MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT_ARROW Then
                    sngLineStrokeWidth = gerberstring.LineStrokeWidth
                    sngUserText_LeftLimit = gerberstring.String_LeftExtent - sngLineStrokeWidth / 2
                    sngUserText_TopLimit = gerberstring.String_TopExtent + sngLineStrokeWidth / 2
                    sngUserText_RightLimit = gerberstring.String_RightExtent + sngLineStrokeWidth / 2
                    sngUserText_BottomLimit = gerberstring.String_BottomExtent - sngLineStrokeWidth / 2
                    ' Above the text the height adds only a quarter of the clearance, while below
                    ' it adds the full clearance. Example: widened bottom 4, widened top 26 and
                    ' clearance 4 give y 0 and height |0 minus 27| = 27.
                    rectfcurrText = New RectangleF(sngUserText_LeftLimit - CopperThievingMinClearance, sngUserText_BottomLimit - CopperThievingMinClearance, sngUserText_RightLimit + CopperThievingMinClearance - (sngUserText_LeftLimit - CopperThievingMinClearance), Math.Abs(sngUserText_BottomLimit - CopperThievingMinClearance - (sngUserText_TopLimit + CopperThievingMinClearance / 4)))
                    regText = New Region(rectfcurrText)
                    regText_InThouScale = regText.Clone
                    Transform_Region_Thou_Scale(regText)
                    regAccumuText.Union(regText)
                    regAccumuText_InThouScale.Union(regText_InThouScale)
                    sngUserText_LeftLimit = 1000000
                    sngUserText_TopLimit = -1000000
                    sngUserText_RightLimit = -1000000
                    sngUserText_BottomLimit = 1000000
                End If
            Next
            ' Added once per call inside the COPPER branch, even when no matching string was found
            ' and both accumulated regions are empty.
            AddCopperThievingKeepOut_Region_MasterList(regAccumuText, regAccumuText_InThouScale, MConstants_MISC.eREGIONTYPE.IMPEDANCETEXTAREA, pintLayerNumber)
        End If
    End Sub

End Class
