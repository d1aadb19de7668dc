' Lays out one style of signal-loss test coupon by adding holes, pads, antipads, traces, planes,
' text and an outline to the shared CCouponEngine, which holds all of the geometry. Generate
' drives the build. It places a reference thru launch, then stacks one probe launch for each
' single-ended or differential structure it accepts. Each launch gets lead-in vias and a test
' trace, drawn either as a fibre-weave zig-zag or as a straight run, and differential structures
' in dual-launch mode also get a mirrored reverse launch. The helpers share state through the
' class fields: the top and right extents collected while drawing set the coupon size, and the
' test-trace end points stored by the trace routines are what the reverse launch connects to, so a
' test trace must be drawn before its reverse launch. Generate has to run before CheckForErrors,
' CouponTooShort or Get_AutoWidth_Size are read, because those only report values it leaves
' behind.
Imports System.Text
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics

''' <summary>
''' Every position in this class is a probe footprint offset multiplied by
''' GetCurrentUnitsConversionFactor and added to a launch origin. The fixed sizes written as
''' decimals (0.05 index holes, 0.01 stitching holes, 0.012 by 0.008 signal pads) are scaled by the
''' same factor, so all geometry follows the engine's current units. Every layer walk runs from
''' StackupRef.FirstLayerNumber to LastLayerNumber inclusive.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3

#Region "CLASS ENUMS"
#End Region

#Region "CLASS MEMBERS"
    ''' <summary>
    ''' engine that owns every generated object and every style setting; all holes, pads, traces and
    ''' text are added straight into its lists, and this class only keeps the few values it needs to
    ''' link structures together and size the coupon
    ''' </summary>
    Private ReadOnly _cEngineRef As CCouponEngine
    ''' <summary>
    ''' largest Y of index hole 2 over all test launches placed in this Generate run; it is reset to
    ''' 0 at the start of Generate, and with the first structure offset's Y added it becomes the
    ''' coupon width in auto-width mode
    ''' </summary>
    Private _sngStructuresTop_Extent As Single = 0
    ''' <summary>
    ''' X of the right-hand end of the most recently drawn structure. The test-trace routines set it
    ''' to the end of trace 1, and a reverse launch then moves it to the right edge of its index
    ''' hole 4. Each structure overwrites the value rather than taking a maximum, and
    ''' Generate_CouponSize compares it with the coupon length
    ''' </summary>
    Private _sngStructuresRight_Extent As Single
    ''' <summary>
    ''' end points of test traces 1 and 2, written by whichever test-trace routine ran last and read
    ''' by Add_Reverse_LaunchPads, which joins them to the reverse vias and derives the reverse
    ''' origin from the trace 1 end
    ''' </summary>
    Private _pntTestTrace1End_ForDualLaunch, _pntTestTrace2End_ForDualLaunch As PointF
    ''' <summary>
    ''' set by Generate_CouponSize when the right extent passes the coupon length; CheckForErrors
    ''' turns it into a localized error
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False

    ''' <summary>
    ''' cleared and refilled by every CheckForErrors call, which returns this same instance, so a
    ''' caller still holding an earlier result sees it change
    ''' </summary>
    Private ReadOnly _ErrorColl As CCouponError_Collection 'this contains a collection of CESError_RunTime objects

    'for localized strings, use these members
    Private ReadOnly _myResources As System.Reflection.Assembly
    Private ReadOnly _locStringResource As System.Resources.ResourceManager
    ''' <summary>
    ''' supplies the message and solution text for the coupon-too-short error, looked up by key in
    ''' CheckForErrors
    ''' </summary>
    Private ReadOnly _locErrorStringResource As System.Resources.ResourceManager

#End Region

#Region "CLASS PROPERTIES"
    ''' <summary>
    ''' only meaningful after Generate has run Generate_CouponSize; before that it is False
    ''' </summary>
    Public ReadOnly Property CouponTooShort As Boolean
        Get
            Return _blnCouponTooShort
        End Get
    End Property
    ''' <summary>
    ''' value left by the last Generate; see the field for how the last structure drawn sets it
    ''' </summary>
    Public ReadOnly Property StructuresRightExtent As Single
        Get
            Return _sngStructuresRight_Extent
        End Get
    End Property
    Public ReadOnly Property CEngineRef As CCouponEngine
        Get
            Return _cEngineRef
        End Get
    End Property


    ''' <summary>
    ''' declared without an As clause, so it returns the Single extent boxed as Object; it is the
    ''' same value Generate_CouponSize adds to the first-structure Y offset
    ''' </summary>
    Public ReadOnly Property StructuresTopExtent
        Get
            Return _sngStructuresTop_Extent
        End Get
    End Property

#End Region

#Region "CONSTRUCTOR"
    ''' <summary>
    ''' keeps the engine reference and loads the localization assembly by name; Assembly.Load throws
    ''' if that assembly cannot be found, so a missing resource assembly makes construction fail
    ''' rather than surfacing later in CheckForErrors
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)

        'initialise classes
        _cEngineRef = a_CEngRef

        'create error class
        _ErrorColl = New CCouponError_Collection

        'create localized string resources
        _myResources = Reflection.Assembly.Load("LocalizationResource")
        _locStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
        _locErrorStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

    End Sub
#End Region

#Region "CLASS FUNCTIONS & SUBROUTINES"

    ''' <summary>
    ''' returns True only for a layer strictly between the first and last stack layers whose
    ''' structure type is any single-ended or any differential type; surface layers give False
    ''' whatever the type. Example: with layers 1 to 8, layers 1 and 8 are rejected, while layer 4
    ''' with a differential type is accepted
    ''' </summary>
    Private Function IsTypeSET2SEIL_SupportedStructure(ByVal eType As MConstants.eSTRUCTURE_MAINTYPE, ByVal layer As Integer) As Boolean
        Dim blnSupported As Boolean = True
        Dim FirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber 'check for first layer number
        Dim LastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber 'check for last layer number
        If layer > FirstLayer AndAlso layer < LastLayer Then
            blnSupported = True
            If CStructuresMain.IsTypeAnySingleEnded(eType) OrElse CStructuresMain.IsTypeAnyDifferential(eType) Then
                blnSupported = True
            Else
                blnSupported = False
            End If
        Else
            blnSupported = False
        End If
        Return blnSupported
    End Function

    ''' <summary>
    ''' builds the whole coupon in a fixed order. The probe footprints come first because every
    ''' position below is read from them. Then come the reference launch and the structures, which
    ''' fill the extents, and then the coupon size, which needs those extents. Planes, outline and
    ''' text follow, since they need the coupon size, and copper thieving, the antitrace sort and
    ''' the disabling of incompatible structures come last
    ''' </summary>
    Public Sub Generate()

        _cEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3

        ' extents are reset so a second Generate on the same instance does not inherit the sizes
        ' of the previous coupon
        _sngStructuresTop_Extent = 0
        _sngStructuresRight_Extent = 0

        'generate reference structure footprint
        _cEngineRef.Probe.Generate_ATLAS_GGB_SET2DIL_REV3_ProbeFootprint()
        ' both footprint arrays must exist before any launch is placed: forward launches read
        ' ProbeFootPrintArray_ATLAS_GGB_SET2DIL, and the reverse launch reads its X offsets from
        ' the REVERSE array and its Y offsets from the forward one
        _cEngineRef.Probe.Generate_ATLAS_GGB_SET2DIL_REV3_REVERSE_ProbeFootprint()

        Dim CurrentStructureType As eSTRUCTURE_MAINTYPE
        Dim pntFirstHole As PointF 'position at which structures will be generated

        ' signal ID handed ByRef down to the launch routines, which increment it between the two
        ' pads of each launch, so the numbering carries on from one structure to the next
        Dim iSignalID As Integer = 1


        ' the reference launch origin is the style's first-structure offset; this same point is
        ' then shifted right for the test launches and moved in Y after each one
        pntFirstHole = New PointF(_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y) 'starting position of first structure: top left corner
        iSignalID = 1 'start with signal ID 1
        ' the reference launch uses footprint entries 0 to 8 and does not touch the extents or the
        ' signal ID
        Generate_Reference_Thru_Launch(pntFirstHole)

        ' only X is shifted, so the first test launch sits level with the reference launch in Y,
        ' one configured spacing to its right
        pntFirstHole.X += _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Reference_To_TestPads_Spacing


        Dim iStructIndex As Integer
        ' walks every used structure by index, because the helpers look up W1, S1 and the loss
        ' settings by that index; structures whose ToBeGenerated is False are skipped and are not
        ' listed as incompatible
        For iStructIndex = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim CurrentStruct As CStructure = _cEngineRef.ImpStructuresRef.StructuresUsedList(iStructIndex)
            If _cEngineRef.ImpStructuresRef.StructuresUsedList(iStructIndex).ToBeGenerated Then 'get the structure type
                CurrentStructureType = _cEngineRef.ImpStructuresRef.StructuresUsedList(iStructIndex).Structure_MainType
                Dim structureCurrentLayer As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(iStructIndex).SignalLayer1
                Dim lngLaunchLayer = GetStructure_LaunchLayer(structureCurrentLayer) 'in this style, we break out to the outer surface layer for all structures
                ' differential is tested first, so a type accepted by both checks is built as
                ' differential. On a surface layer a structure is built only when that layer is
                ' signal or mixed-processed-as-signal; otherwise it is skipped without being added
                ' to the incompatible list. A structure on any internal layer goes straight to the
                ' builder
                If CStructuresMain.IsTypeOnlyRegularDifferential(CurrentStructureType).Item1 Then 'is this a Differential structure ?
                    'create the serpentine trace structure
                    If _cEngineRef.IsSurfaceLayer(structureCurrentLayer) Then
                        'we treat planes differently for surface signals layers !
                        If _cEngineRef.IsSignalLayer(structureCurrentLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(structureCurrentLayer) Then
                            'it is a signal layer
                            'for the case where this structure layer is a surface layer and the launch layer is the layer below, the launch ends with a short length solder mask opening over 2 traces with don't connect and no plane.
                            Generate_Differential_SET2DIL_Structure(iSignalID, iStructIndex, pntFirstHole, structureCurrentLayer)
                        End If
                    Else
                        Generate_Differential_SET2DIL_Structure(iSignalID, iStructIndex, pntFirstHole, structureCurrentLayer)   'for signalID=1,enum ID for structure index,position of first structure, structure current layer
                    End If
                ElseIf CStructuresMain.IsTypeOnlyRegularSingleEnded(CurrentStructureType).Item1 Then 'is this a single ended structure ?
                    'create the serpentine trace structure
                    If (_cEngineRef.IsSurfaceLayer(structureCurrentLayer)) Then
                        'we treat planes differently for surface signals layers !
                        If (_cEngineRef.IsSignalLayer(structureCurrentLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(structureCurrentLayer)) Then
                            'it is a signal layer
                            Generate_SingleEnded_SET2SEIL_Structure(iSignalID, iStructIndex, pntFirstHole, structureCurrentLayer)
                        End If
                    Else
                        'it is an internal layer
                        Generate_SingleEnded_SET2SEIL_Structure(iSignalID, iStructIndex, pntFirstHole, structureCurrentLayer)
                    End If
                Else
                    'add to the incompatibility list
                    _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(iStructIndex, CurrentStruct.Structure_ID, CurrentStruct.Structure_Name, CurrentStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
                End If

            End If
        Next iStructIndex

        ' must follow the structure loop, because it reads both extents, and must come before the
        ' plane loop and the outline, which use CouponSize
        Generate_CouponSize()

        'Draw a Plane layer
        Dim i As Integer
        ' each plane layer, and each mixed layer processed as plane, gets one rectangular plane
        ' inset from the coupon edges; all other layers are passed over by the Continue For
        For i = 0 To _cEngineRef.StackupRef.LayersList.Count - 1

            If _cEngineRef.StackupRef.LayersList(i).LayerType <> StackLayerData.CConstants.eLAYERTYPE.PLANE AndAlso Not _cEngineRef.IsMixedLayerProcessedAsPlane(_cEngineRef.StackupRef.LayersList(i).LayerNumber) Then
                Continue For
            End If

            ' worked example: a 200 by 50 coupon with a cutback of 2 gives a plane height of 46, a
            ' start point of (2, 25) and an end point of (196, 25), and 196 is passed as the
            ' length
            Dim sngPlaneHeight As Single = _cEngineRef.CouponSize.Height - 2 * _cEngineRef.PowerPlane_Edge_Cutback
            Dim pntStart As New PointF(0 + _cEngineRef.PowerPlane_Edge_Cutback, _cEngineRef.CouponSize.Height / 2)
            Dim pntEnd As New PointF(_cEngineRef.CouponSize.Width - 2 * _cEngineRef.PowerPlane_Edge_Cutback, _cEngineRef.CouponSize.Height / 2)
            ' This is the plane length AddPlane takes (end X), so the plane is centred with one cutback at each end.
            Dim sngPlaneLength As Single = pntStart.X + (pntEnd.X - pntStart.X)
            _cEngineRef.AddPlane(pntStart, pntEnd, sngPlaneHeight, sngPlaneLength, _cEngineRef.StackupRef.LayersList(i).LayerNumber)
        Next

        ' the outline is drawn from CouponSize, so it has to come after Generate_CouponSize
        Generate_Coupon_Outline()


        'Add the User defined Text
        Dim sizTextBoxSize As SizeF = _cEngineRef.GetGerberStringSize_UserDefinedText() 'get the text box size for generating text underneath the bottom left stitching hole
        ' the text anchor starts at the middle of the coupon's bottom edge, where Y equals the
        ' coupon height
        Dim BottomRightPos As New PointF(_cEngineRef.CouponSize.Width / 2, _cEngineRef.CouponSize.Height)
        ' example: on a 200-wide coupon with a 60-wide text box the anchor X becomes 100 - 30 =
        ' 70, so the box spans X 70 to 130
        BottomRightPos.X = BottomRightPos.X - sizTextBoxSize.Width / 2           'make adjustment for text box size so it is centred with middle of coupon

        Dim lngFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim blnLayerIsSignalOrPlaneLayer As Boolean = _cEngineRef.IsSignalLayer(lngFirstLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(lngFirstLayer) OrElse _cEngineRef.IsPlaneLayer(lngFirstLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(lngFirstLayer)

        'draw lower left hand corner text
        'add top layer text
        If _cEngineRef.AllText_On_UpperSurfaceLayer_On Then
            ' the same anchor is used for both the top-layer and the bottom-layer text, and each
            ' call is gated by its own surface-layer text switch
            _cEngineRef.Generate_User_Defined_Text_Top_Layer(BottomRightPos, -1)
        End If

        'add bottom layer text
        If _cEngineRef.AllText_On_LowerSurfaceLayer_On Then
            _cEngineRef.Generate_User_Defined_Text_Bottom_Layer(BottomRightPos, -1)
        End If

        ' thieving and the antitrace sort run only after every pad, trace, plane and text item
        ' from this style has been added
        If _cEngineRef.CopperThievingOn Then _cEngineRef.Generate_Copper_Thieving_For_Layers()

        ' antitraces, including the plane clearances added by the launches, are ordered by
        ' ascending layer once all of them exist
        _cEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)

        'if structures are of any incompatible types, mark them as such (Differential & single ended structures only)
        _cEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Chooses the surface layer a structure's probe pads sit on. A structure on the first or last
    ''' layer launches from that same layer. For an inner layer the answer depends on the via stub
    ''' mode and on whether the layer number is at most half of the last layer number. Example with
    ''' layers 1 to 8: layer 3 launches from layer 8 in MIN_LENGTH_STUB mode and from layer 1 in
    ''' MAX_LENGTH_STUB mode, while layer 6 launches from layer 1 in MIN mode and from layer 8 in
    ''' MAX mode
    ''' </summary>
    Private Function GetStructure_LaunchLayer(ByVal pintStructureLayer As Integer) As Integer

        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber

        If _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB Then
            'For the case where this structure layer is a surface layer and the launch layer is the layer below, the launch ends with a short length solder mask opening over 2 traces with don't connect and no plane
            If pintStructureLayer = intFirstLayer Then
                Return intFirstLayer
            ElseIf pintStructureLayer = intLastLayer Then
                Return intLastLayer
            ElseIf pintStructureLayer <= intLastLayer / 2 Then
                Return intLastLayer
            ElseIf pintStructureLayer > intLastLayer / 2 Then
                Return intFirstLayer
            End If
        ElseIf _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB Then
            'For the case where this structure layer is a surface layer and the launch layer is the layer below, the launch ends with a short length solder mask opening over 2 traces with don't connect and no plane
            If pintStructureLayer = intFirstLayer Then
                ' same surface-layer rule as in MIN mode
                Return intFirstLayer
            ElseIf pintStructureLayer = intLastLayer Then
                Return intLastLayer
            ElseIf pintStructureLayer <= intLastLayer / 2 Then
                ' same midpoint test as the MIN branch with the result swapped: here layers at or
                ' below half the last layer number launch from the first layer
                Return intFirstLayer
            ElseIf pintStructureLayer > intLastLayer / 2 Then
                Return intLastLayer
            End If
        End If


    End Function

    ''' <summary>
    ''' Converts footprint entries 0 to 8 into coupon positions relative to the given origin and
    ''' draws the reference launch from them. The parameter has no declared type, so it is
    ''' late-bound, and only its X and Y are read.
    ''' </summary>
    Private Sub Generate_Reference_Thru_Launch(ByRef ppntFirstIndexHole)

        'this small structure represents resistance and impedance test probes and contains 16 grounded probe pads (impedance test probes alternate between Ground and Signal pads, DCR probes are all in contact with Ground pads)
        Dim sngUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        ' entries 0 to 3 are the index holes, 4 to 6 the stitching holes and 7 to 8 the two signal
        ' pads. Each position is the origin plus the entry offset times the units factor. Example:
        ' origin (100, 40), entry offset (0.1, -0.05) and a factor of 1000 give (200, -10)
        Dim IndexHole1_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole2_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole3_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole4_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngUnitsConversionFactor)
        Dim Stitching1_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngUnitsConversionFactor)
        Dim Stitching2_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngUnitsConversionFactor)
        Dim Stitching3_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad1_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad2_Ref As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngUnitsConversionFactor)

        Add_Reference_Thru_Launch(SignalPad1_Ref, SignalPad2_Ref, IndexHole1_Ref, IndexHole2_Ref, IndexHole3_Ref, IndexHole4_Ref, Stitching1_Ref, Stitching2_Ref, Stitching3_Ref)

    End Sub

    ''' <summary>
    ''' Places one differential test launch with its origin at ppntFirstIndexHole. It draws the
    ''' pads, vias and test trace, adds the reverse launch when asked to, then moves the shared
    ''' origin on for the next structure. Because the parameters are ByRef, the new signal ID and
    ''' the moved origin flow back into Generate's loop.
    ''' </summary>
    Private Sub Generate_Differential_SET2DIL_Structure(ByRef pintSignalID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstIndexHole As PointF, ByRef pintStructureLayer As Integer)

        Dim sngUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        ' same footprint mapping as the reference launch, extended with entries 9 to 11 for the
        ' two signal via positions and the ground return via
        Dim IndexHole1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole3_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole4_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngUnitsConversionFactor)
        Dim Stitching1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngUnitsConversionFactor)
        Dim Stitching2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngUnitsConversionFactor)
        Dim Stitching3_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via1 As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngUnitsConversionFactor)
        Dim GroundReturnVia As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via2 As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngUnitsConversionFactor)

        ' W1 and S1 come from the structure being built; they set the test trace width, how far
        ' the angled lead-ins converge and, in fibre-weave mode, the stem geometry
        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 'get the structure W1 value
        Dim sngS1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1 'get the structure S1 value

        Dim pintStructureID As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        ' starts as an empty size; the launch routine fills it ByRef with the offset from index
        ' hole 4 to the end of angled lead-in trace 1, and only the reverse launch reads it
        Dim szeTestTrace_To_OuterExitHole_Delta As SizeF = New SizeF
        Add_Test_LaunchPads_And_Traces_Differential(pintStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, SignalPad1_Test, SignalPad2_Test, IndexHole1_Test, IndexHole2_Test, IndexHole3_Test, IndexHole4_Test, Stitching1_Test, Stitching2_Test, Stitching3_Test, ProbeExit_LeadIn_Via1, ProbeExit_LeadIn_Via2, GroundReturnVia, sngW1, sngS1, szeTestTrace_To_OuterExitHole_Delta)

        ' the reverse launch is added only for differential structures in dual-launch mode, and
        ' only after the forward routine, because it reads the test-trace end points that routine
        ' stored in the class fields
        If _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode Then
            'if we are doing a dual launch coupon, do the reverse launch now
            Add_Reverse_LaunchPads(pintStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, SignalPad1_Test, SignalPad2_Test, sngW1, sngS1, szeTestTrace_To_OuterExitHole_Delta)
        End If

        ' the next structure's origin is this launch's index hole 2, moved by the configured
        ' spacing in Y; any X offset of footprint entry 1 is therefore carried into every later
        ' origin
        ppntFirstIndexHole.X = IndexHole2_Test.X                      'signal pad posn
        ppntFirstIndexHole.Y = IndexHole2_Test.Y + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures

        'get the structure top extent, so we know how to size the coupon later
        If IndexHole2_Test.Y > _sngStructuresTop_Extent Then _sngStructuresTop_Extent = IndexHole2_Test.Y

    End Sub

    ''' <summary>
    ''' Single-ended version of the differential builder. It uses the same footprint mapping and
    ''' origin advance, but it passes the structure's SET2SEIL trace separation on in place of S1,
    ''' and it never draws a reverse launch, even in dual-launch mode.
    ''' </summary>
    Private Sub Generate_SingleEnded_SET2SEIL_Structure(ByRef pintSignalID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstIndexHole As PointF, ByRef pintStructureLayer As Integer)

        Dim sngUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim IndexHole1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole3_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole4_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngUnitsConversionFactor)
        Dim Stitching1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngUnitsConversionFactor)
        Dim Stitching2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngUnitsConversionFactor)
        Dim Stitching3_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad1_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad2_Test As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via1 As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngUnitsConversionFactor)
        Dim GroundReturnVia As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via2 As New PointF(ppntFirstIndexHole.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.X * sngUnitsConversionFactor, ppntFirstIndexHole.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngUnitsConversionFactor)

        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1 'get the structure W1 value
        ' the separation plays the part S1 plays for differential pairs: it sets how far apart the
        ' two lead-in ends land and the loop-back gap of the straight test trace
        Dim sngSET2SEIL_TraceSeparation As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_SET2SEIL_Trace_Separation 'get the structure trace separation value

        Dim pintStructureID As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim szeTestTrace_To_OuterExitHole_Delta As SizeF = New SizeF
        ' same launch routine contract as the differential case, with the delta filled ByRef but
        ' never used afterwards for single-ended launches
        Add_Test_LaunchPads_And_Traces_SingleEnded(pintStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, SignalPad1_Test, SignalPad2_Test, IndexHole1_Test, IndexHole2_Test, IndexHole3_Test, IndexHole4_Test, Stitching1_Test, Stitching2_Test, Stitching3_Test, ProbeExit_LeadIn_Via1, ProbeExit_LeadIn_Via2, GroundReturnVia, sngW1, sngSET2SEIL_TraceSeparation, szeTestTrace_To_OuterExitHole_Delta)


        ' advances the origin exactly as the differential builder does, so single-ended and
        ' differential launches stack on the same pitch
        ppntFirstIndexHole.X = IndexHole2_Test.X
        ppntFirstIndexHole.Y = IndexHole2_Test.Y + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_SpaceBetweenStructures

        'get the structure top extent, so we know how to size the coupon later
        If IndexHole2_Test.Y > _sngStructuresTop_Extent Then _sngStructuresTop_Extent = IndexHole2_Test.Y

    End Sub

    ''' <summary>
    ''' Draws the reference launch on every stack layer. It adds the index holes (drilled once,
    ''' through the whole stack), plane clearances, ground contact pads and stitching lands, and on
    ''' the pad layer two signal pads joined by a straight reference trace. The pad layer is the
    ''' fixed layer number 1 and is not taken from the stackup.
    ''' </summary>
    Private Sub Add_Reference_Thru_Launch(ByVal pntSig1_Ref As PointF, ByVal pntSig2_Ref As PointF, ByVal pntIndexHole1_Ref As PointF, ByVal pntIndexHole2_Ref As PointF, ByVal pntIndexHole3_Ref As PointF, ByVal pntIndexHole4_Ref As PointF,
                                    ByVal pntStitchingHole_1_Ref As PointF, ByVal pntStitchingHole_2_Ref As PointF, ByVal pntStitchingHole_3_Ref As PointF)

        Dim iFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim iLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber
        ' when the stack's first layer is numbered 1, GetStructure_LaunchLayer maps this layer to
        ' itself, so the reference's ground contact pads land on the same layer as its signal pads
        Dim lngReferencePadLayer As Integer = 1
        ' full-stack drill span, taken from the first and last entries of LayersList
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        Dim sngIndexHoleSize As Single = 0.05 * _cEngineRef.GetCurrentUnitsConversionFactor()
        ' one pass per layer; anything inside the loop without a layer test is repeated on every
        ' layer
        For i As Integer = iFirstLayer To iLastLayer
            Dim CurrentLayer As Integer = i
            ' index holes are added only in the first-layer pass, since each one is already given
            ' the full start-to-end layer span
            If CurrentLayer = iFirstLayer Then
                'only place index holes on the first layer
                _cEngineRef.AddHole(pntIndexHole1_Ref, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _cEngineRef.AddHole(pntIndexHole2_Ref, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _cEngineRef.AddHole(pntIndexHole3_Ref, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _cEngineRef.AddHole(pntIndexHole4_Ref, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
            End If

            ' plane layers, and mixed layers treated as planes, get a round clearance around each
            ' index hole so the plane copper is kept away from the drill
            If _cEngineRef.IsPlaneLayer(CurrentLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(CurrentLayer) Then
                'add an air-gap above
                Dim sngAirgapWidth As Single = sngIndexHoleSize + sngIndexHoleSize * 0.1
                ' the clearance diameter is 110% of the index hole plus the style's antipad
                ' addition. Example: a factor of 1000 gives a 50 hole and a 55 air gap, and with
                ' an addition of 10 the clearance is 65
                Dim sngAntiPadAddition As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size

                _cEngineRef.Add_AntiPad(pntIndexHole1_Ref, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                _cEngineRef.Add_AntiPad(pntIndexHole2_Ref, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                _cEngineRef.Add_AntiPad(pntIndexHole3_Ref, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                _cEngineRef.Add_AntiPad(pntIndexHole4_Ref, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
            End If

            ' called on every layer: contact pads appear only on the launch layer, stitching lands
            ' on every layer, and stitching holes only in the first-layer pass
            GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Ref, pntIndexHole2_Ref, pntIndexHole3_Ref, pntIndexHole4_Ref, pntStitchingHole_1_Ref, pntStitchingHole_2_Ref, pntStitchingHole_3_Ref, CurrentLayer, lngReferencePadLayer)

            ' the signal pad is 0.012 by 0.008 in scaled units, for example 12 by 8 with a factor
            ' of 1000
            Dim SignalPadSize As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor(), 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor())
            If lngReferencePadLayer = CurrentLayer Then
                'add 2 signal pads here and no traces
                _cEngineRef.AddPad_Signal_Rect(-1, pntSig1_Ref, eSHAPE.RECTANGLE, Nothing, SignalPadSize, lngReferencePadLayer)
                _cEngineRef.AddPad_Signal_Rect(-1, pntSig2_Ref, eSHAPE.RECTANGLE, Nothing, SignalPadSize, lngReferencePadLayer)

                ' if layer 1 is a plane, each pad gets a rectangular clearance twice the pad width
                ' and three times its height, for example 24 by 24 around a 12 by 8 pad
                If _cEngineRef.StackupRef.GetLayerType_ByNumber(lngReferencePadLayer) = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(lngReferencePadLayer) Then
                    'add a rectangular antipad
                    _cEngineRef.Add_AntiPad(pntSig1_Ref, eSHAPE.RECTANGLE, Nothing, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), lngReferencePadLayer)
                    _cEngineRef.Add_AntiPad(pntSig2_Ref, eSHAPE.RECTANGLE, Nothing, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), lngReferencePadLayer)
                End If
            End If

            If CurrentLayer = lngReferencePadLayer Then
                'add the reference trace
                Dim sngRefTraceWidth As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth
                ' the start is pad 1 shifted by +w/2 in Y and the end is pad 2 shifted by -w/2, so
                ' when pad 2 lies at the larger Y each end is pulled half a trace width toward the
                ' other
                Dim RefTraceStart As New PointF(pntSig1_Ref.X, pntSig1_Ref.Y + sngRefTraceWidth / 2)
                Dim RefTraceEnd As New PointF(pntSig2_Ref.X, pntSig2_Ref.Y - sngRefTraceWidth / 2)
                _cEngineRef.AddTrace(-1, RefTraceStart, RefTraceEnd, sngRefTraceWidth, CurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                ' on a plane pad layer a rectangular void is cut beside pad 2, running in X from
                ' pad 2's centre plus one pad width to plus two pad widths, and in Y from
                ' stitching hole 1 to stitching hole 3, widened by half of a 0.01 track at each
                ' end
                If _cEngineRef.IsPlaneLayer(lngReferencePadLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(lngReferencePadLayer) Then

                    Dim sngPlaneVoidSize As Single = 220
                    Dim sngTrackWidth As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor()
                    Dim sngTrackSeparation As Single = sngPlaneVoidSize / 100

                    'draw a large square plane void between both stitching holes
                    Dim sngStartVoid_Y As Single = pntStitchingHole_3_Ref.Y + sngTrackWidth / 2
                    Dim sngStartVoid_X As Single = pntSig2_Ref.X + SignalPadSize.Width
                    Dim sngEndVoid_Y As Single = pntStitchingHole_1_Ref.Y - sngTrackWidth / 2
                    Dim sngEndVoid_X As Single = pntSig2_Ref.X + SignalPadSize.Width * 2
                    ' the height is (stitch 3 Y + t/2) - (stitch 1 Y - t/2), which is the
                    ' stitching-hole spacing plus one track width t, and the centre sits half of
                    ' that beyond the lower bound. Example: stitch 1 at Y 0, stitch 3 at Y 60 and
                    ' t = 10 give a height of 70 centred at Y 30
                    Dim PlaneVoidWidthHeight As New SizeF(sngEndVoid_X - sngStartVoid_X, sngStartVoid_Y - sngEndVoid_Y)
                    Dim pntPlaneVoidCentre As New PointF(sngStartVoid_X + PlaneVoidWidthHeight.Width / 2, sngEndVoid_Y + PlaneVoidWidthHeight.Height / 2)
                    _cEngineRef.Add_AntiPad(pntPlaneVoidCentre, eSHAPE.RECTANGLE, Nothing, New SizeF(PlaneVoidWidthHeight.Width, PlaneVoidWidthHeight.Height), lngReferencePadLayer)

                End If

            End If

        Next i

    End Sub

    ''' <summary>
    ''' Draws one forward differential launch layer by layer, and on the structure's own layer its
    ''' lead-in and test trace. Nothing is drawn unless the structure layer is a signal layer or a
    ''' mixed layer processed as signal. Inner-layer structures get two signal vias, a ground return
    ''' via, straight lead-ins on the launch layer and 45-degree converging traces on the structure
    ''' layer. Structures on the first or last layer skip the vias and run a straight stub and then
    ''' an angled trace on the surface itself. The delta is returned ByRef for the reverse launch.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_And_Traces_Differential(ByVal pintStructureID As Integer, ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByVal pintStructureLayer As Integer, ByVal pntSig1_Test As PointF, ByVal pntSig2_Test As PointF, ByVal pntIndexHole1_Test As PointF, ByVal pntIndexHole2_Test As PointF, ByVal pntIndexHole3_Test As PointF, ByVal pntIndexHole4_Test As PointF,
                                    ByVal pntStitchingHole_1_Test As PointF, ByVal pntStitchingHole_2_Test As PointF, ByVal pntStitchingHole_3_Test As PointF, ByVal pntProbeExit_LeadIn_Via1 As PointF, ByVal pntProbeExit_LeadIn_Via2 As PointF, ByVal pntGroundReturnVia As PointF,
                                    ByVal sngW1 As Single, ByVal sngS1 As Single, ByRef pszeTestTrace_To_OuterExitHole_Delta As SizeF)

        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber
        ' the probe pads go on the launch layer; for inner structures this is a surface layer
        ' chosen by the via stub mode, and for surface structures it is the structure layer itself
        Dim iLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        ' these two values go into the width argument of AddTrace: the probe-exit value for the
        ' straight traces on the launch layer, and the lead-in value for the angled traces on the
        ' structure layer
        Dim sngTrack1_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit 'get the structure track 1 length
        Dim sngTrack2_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In 'get the structure track 2 length

        Dim sngSignalPadSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngAntiPadAdditionalSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        ' via drill size and start/end layers come from the structure rather than from the
        ' full-stack span, so the signal vias cover only the range configured for that structure
        Dim sngViaHoleSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngViaHoleStartLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngViaHoleEndLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        ' index hole diameter, 0.05 scaled; it also places the impedance text and, in fibre-weave
        ' mode, the X where the zig-zag starts
        Dim sngIndexHoleSize As Single = 0.05 * _cEngineRef.GetCurrentUnitsConversionFactor()

        ' this gate wraps the whole layer walk, so a plane or other non-signal structure layer
        ' produces no launch at all and leaves the delta and the signal ID unchanged
        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            'normal handling of serpentine coupon creation
            For iCurrentLayer As Integer = intFirstLayer To intLastLayer
                Dim CurrentLayer As Integer = iCurrentLayer
                ' the first-layer pass adds the impedance label once per launch, offset from index
                ' hole 3 by +d in X and -d/2 in Y, where d is the index hole diameter; for example
                ' d = 50 shifts it by (50, -25)
                If CurrentLayer = intFirstLayer Then
                    'add the Impedance text
                    Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1)
                    Dim pntOrigin As New PointF(pntIndexHole3_Test.X + sngIndexHoleSize, pntIndexHole3_Test.Y - sngIndexHoleSize / 2)

                    'for signal layers add the impedance text
                    If _cEngineRef.AllText_On_UpperSurfaceLayer_On Then GenerateGerberStringLines(pntOrigin, strImpedanceText, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT)
                    ' top text goes to the first layer and bottom text to the last; the bottom
                    ' call reverses and mirrors the label, so the same origin gives its mirror
                    ' image on the far side
                    If _cEngineRef.AllText_On_LowerSurfaceLayer_On Then GenerateGerberStringLines_Reversed(pntOrigin, strImpedanceText, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT)

                End If


                ' holes are added only in the first-layer pass because each one already spans the
                ' full stack
                If CurrentLayer = intFirstLayer Then
                    'only place index holes on the first layer
                    _cEngineRef.AddHole(pntIndexHole1_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole2_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole3_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole4_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                End If

                'add an air-gap above
                Dim sngAirgapWidth As Single = sngIndexHoleSize + sngIndexHoleSize * 0.1
                ' same clearance rule as the reference launch: 110% of the index hole plus the
                ' style addition, on plane layers only
                If _cEngineRef.IsPlaneLayer(CurrentLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(CurrentLayer) Then

                    Dim sngAntiPadAddition As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size
                    _cEngineRef.Add_AntiPad(pntIndexHole1_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole2_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole3_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole4_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                End If

                ' the structure layer is passed so the contact bracket lands on this structure's
                ' launch layer, next to its signal pads
                GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntStitchingHole_2_Test, pntStitchingHole_3_Test, CurrentLayer, pintStructureLayer)
                Dim SignalPadSize As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor(), 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor())

                ' signal pads are placed only in the launch-layer pass; pintSignalID is
                ' incremented between them, so pad 1 carries the incoming ID and pad 2 the next
                ' one, and the increment reaches the caller through ByRef
                If iLaunchLayer = CurrentLayer Then
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig1_Test, eSHAPE.RECTANGLE, pintSignalID, SignalPadSize, iLaunchLayer)
                    pintSignalID += 1
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig2_Test, eSHAPE.RECTANGLE, pintSignalID, SignalPadSize, iLaunchLayer)
                    ' on a plane launch layer each pad gets a clearance twice the pad width and
                    ' three times its height
                    If _cEngineRef.StackupRef.GetLayerType_ByNumber(iLaunchLayer) = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then
                        'add a rectangular antipad
                        _cEngineRef.Add_AntiPad(pntSig1_Test, eSHAPE.RECTANGLE, pintSignalID, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), iLaunchLayer)
                        _cEngineRef.Add_AntiPad(pntSig2_Test, eSHAPE.RECTANGLE, pintSignalID + 1, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), iLaunchLayer)
                    End If
                End If

                If pintStructureLayer = CurrentLayer Then
                    ' inner structure layers take the via route, and the ElseIf branch below
                    ' handles structures on the first or last layer; either way the routing is
                    ' drawn only in the pass that reaches the structure layer
                    If CurrentLayer > intFirstLayer AndAlso CurrentLayer < intLastLayer Then
                        'the normal case for internal surface layers

                        Dim hole_layer_data As New structHOLELAYER_DATA
                        ' the structure's via span may run in either direction;
                        ' Add_Lead_In_Signal_And_Via_Holes puts the two ends in order for the
                        ' drill
                        hole_layer_data.StartLayer = sngViaHoleStartLayer
                        hole_layer_data.EndLayer = sngViaHoleEndLayer
                        'add the signal via holes
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via1, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via2, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        ' the ground return via gets a pad on every layer of its span but, unlike
                        ' the two signal vias, no plane clearance
                        Add_Lead_In_Signal_And_Via_Holes(pntGroundReturnVia, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, True)

                        'add the lead-in from the test probe exit point to the vias
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(pntSig1_Test.X + 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig1_Test.Y)
                        ' each lead-in first leaves its pad horizontally for 0.00886 scaled units
                        ' (8.86 with a factor of 1000), then runs to the via centre, with both
                        ' pieces on the launch layer
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(pntSig2_Test.X + 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig2_Test.Y)

                        _cEngineRef.AddTrace(pintStructureID, pntSig1_Test, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSig2_Test, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                        Dim pnt_ProbeExit_LeadIn_Via1_End, pnt_ProbeExit_LeadIn_Via2_End As PointF

                        ' the straight lead-in ends exactly at the via centres, which are also
                        ' where the angled traces on the structure layer start
                        pnt_ProbeExit_LeadIn_Via1_End = pntProbeExit_LeadIn_Via1
                        pnt_ProbeExit_LeadIn_Via2_End = pntProbeExit_LeadIn_Via2

                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_ProbeExit_LeadIn_Via1_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_ProbeExit_LeadIn_Via2_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'add the 2 angled stub tracks here
                        'calculate the desired angle of the track
                        Dim sngDiffPair_CentreLine_Y As Single = pntSig1_Test.Y + (pntSig2_Test.Y - pntSig1_Test.Y) / 2
                        ' computes the offset that takes trace 1 from via 1 to the line (S1 +
                        ' W1)/2 short of the pair centreline; trace 2 uses the same X and the
                        ' negated Y. Example: pads at Y 0 and 40 (centre 20), S1 = 8, W1 = 6 and
                        ' via 1 at Y 5 give an offset of (8, 8), so trace 1 ends at Y 13; with via
                        ' 2 at Y 35, trace 2 ends at Y 27, and the two centres are 14 = S1 + W1
                        ' apart
                        Dim pntAngledTrace_EndPointOffset As PointF =
                            Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(pntProbeExit_LeadIn_Via1, sngS1, sngW1, sngDiffPair_CentreLine_Y)

                        'determine the angled trace adjacent distance (distance to via edge)
                        'determine the angle of the angled trace
                        Dim pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End As New PointF

                        pntLeadIn_AngledTrace1_End = New PointF(pntProbeExit_LeadIn_Via1.X + pntAngledTrace_EndPointOffset.X, pntProbeExit_LeadIn_Via1.Y + pntAngledTrace_EndPointOffset.Y)
                        ' trace 2 subtracts the Y offset, which mirrors it about the centreline;
                        ' the two traces meet the pair spacing only if the footprint places the
                        ' two vias symmetrically about that line
                        pntLeadIn_AngledTrace2_End = New PointF(pntProbeExit_LeadIn_Via2.X + pntAngledTrace_EndPointOffset.X, pntProbeExit_LeadIn_Via2.Y - pntAngledTrace_EndPointOffset.Y)

                        ' the angled traces are drawn on the structure layer with the lead-in
                        ' width, while the probe-exit traces stay on the launch layer
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via1, pntLeadIn_AngledTrace1_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via2, pntLeadIn_AngledTrace2_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' delta from index hole 4 to the end of angled trace 1; the reverse launch
                        ' adds it to the test trace end to position its own footprint
                        pszeTestTrace_To_OuterExitHole_Delta = New SizeF(pntLeadIn_AngledTrace1_End.X - pntIndexHole4_Test.X, pntLeadIn_AngledTrace1_End.Y - pntIndexHole4_Test.Y)

                        'If this is a Plane later type, then invoke the void handling routine.
                        If _cEngineRef.IsPlaneLayer(iLaunchLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then

                            Dim sngPlaneVoidSize As Single = 220
                            Dim sngTrackWidth As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngTrackSeparation As Single = sngPlaneVoidSize / 100

                            'draw a large square plane void between both stitching holes
                            Dim sngStartVoid_Y As Single = pntSig2_Test.Y + SignalPadSize.Height / 2
                            Dim sngStartVoid_X As Single = pntSig2_Test.X + SignalPadSize.Width
                            Dim sngEndVoid_Y As Single = pntSig2_Test.Y - SignalPadSize.Height / 2
                            Dim sngEndVoid_X As Single = pntProbeExit_LeadIn_Via1.X + sngSignalPadSize / 2
                            Dim sngStartY, sngEndY As Single
                            sngStartY = 0
                            sngEndY = 0
                            ' each Y limit takes whichever reaches further, the pad edge or the
                            ' via pad edge. Example: pad 2 at Y 40 with height 8 gives 44 and 36;
                            ' via 2 at Y 35 and via 1 at Y 5 with an 18 pad give 44 and -4; the
                            ' void then runs from Y -4 to 44, a height of 48 centred at 20
                            If sngStartVoid_Y > pntProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2 Then
                                sngStartY = sngStartVoid_Y
                            Else
                                sngStartY = pntProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2
                            End If
                            If sngEndVoid_Y < pntProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2 Then
                                sngEndY = sngEndVoid_Y
                            Else
                                sngEndY = pntProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2
                            End If


                            Dim PlaneVoidWidthHeight As New SizeF(sngEndVoid_X - sngStartVoid_X, sngStartY - sngEndY)
                            Dim pntPlaneVoidCentre As New PointF(sngStartVoid_X + PlaneVoidWidthHeight.Width / 2, sngEndY + PlaneVoidWidthHeight.Height / 2)
                            _cEngineRef.Add_AntiPad(pntPlaneVoidCentre, eSHAPE.RECTANGLE, pintSignalID, New SizeF(PlaneVoidWidthHeight.Width, PlaneVoidWidthHeight.Height), iLaunchLayer)
                        End If

                        'only add the test traces if this is the test layer
                        'put the test trace here
                        Dim sngFibreAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        ' an angle greater than 0 selects the zig-zag fibre-weave trace and
                        ' exactly 0 the straight traces; a negative angle draws no test trace at
                        ' all and leaves the stored trace end points and right extent as the
                        ' previous structure set them
                        Dim intNumberOfAngledStems As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        If sngFibreAngle > 0 Then
                            ' in fibre-weave mode index hole 3 fixes the X at which the zig-zag
                            ' begins
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHoleSize, pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End, pintStructureLayer, sngW1, sngS1, sngFibreAngle, intNumberOfAngledStems)
                        ElseIf sngFibreAngle = 0 Then
                            ' the straight differential mode needs only the width and the two
                            ' lead-in ends, since the ends already sit at the pair spacing
                            Add_Test_Trace_NonFibreWeaveMode_Differential(pintStructureID, pintStructureLayer, sngW1, pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End)
                        End If

                    ElseIf pintStructureLayer = intFirstLayer OrElse pintStructureLayer = intLastLayer Then
                        'special handling for access to the top and bottom surface layers (we use atlas exit trace here starting at the launch pad edges)
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(pntSig1_Test.X + 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig1_Test.Y)
                        ' surface structures have no vias: each trace leaves its pad horizontally
                        ' for 0.01 scaled units on the structure layer, which is also the launch
                        ' layer here, using the lead-in width
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(pntSig2_Test.X + 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig2_Test.Y)

                        _cEngineRef.AddTrace(pintStructureID, pntSig1_Test, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSig2_Test, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        Dim sngDiffPair_CentreLine_Y As Single = pntSig1_Test.Y + (pntSig2_Test.Y - pntSig1_Test.Y) / 2
                        ' with no via, pad 1 stands in for the via position, so the convergence
                        ' offset is measured from the pad centre Y and applied from the end of the
                        ' short straight stub
                        Dim pntLeadIn_AngledTrace_EndPointOffset As PointF =
                            Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(pntSig1_Test, sngS1, sngW1, sngDiffPair_CentreLine_Y)
                        Dim pnt_LeadIn_AngledTrace1_End As New PointF(pnt_ProbeExit_LeadIn_Via1_Start.X + pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via1_Start.Y + pntLeadIn_AngledTrace_EndPointOffset.Y)
                        Dim pnt_LeadIn_AngledTrace2_End As New PointF(pnt_ProbeExit_LeadIn_Via2_Start.X + pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via2_Start.Y - pntLeadIn_AngledTrace_EndPointOffset.Y)

                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_LeadIn_AngledTrace1_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_LeadIn_AngledTrace2_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                        ' same delta as in the inner-layer branch, measured from index hole 4 to
                        ' the end of angled trace 1
                        pszeTestTrace_To_OuterExitHole_Delta = New SizeF(pnt_LeadIn_AngledTrace1_End.X - pntIndexHole4_Test.X, pnt_LeadIn_AngledTrace1_End.Y - pntIndexHole4_Test.Y)

                        'add the test traces
                        'put the test trace here
                        Dim sngFibreAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        Dim intNumberOfAngledStems As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        If sngFibreAngle > 0 Then
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHoleSize, pnt_LeadIn_AngledTrace1_End, pnt_LeadIn_AngledTrace2_End, pintStructureLayer, sngW1, sngS1, sngFibreAngle, intNumberOfAngledStems)
                        ElseIf sngFibreAngle = 0 Then
                            Add_Test_Trace_NonFibreWeaveMode_Differential(pintStructureID, pintStructureLayer, sngW1, pnt_LeadIn_AngledTrace1_End, pnt_LeadIn_AngledTrace2_End)
                        End If
                    End If
                End If

            Next iCurrentLayer

        End If

    End Sub

    ''' <summary>
    ''' Single-ended counterpart of the differential launch routine. It walks the layers the same
    ''' way and adds the same pads, vias, lead-ins and plane void, but the SET2SEIL trace separation
    ''' takes the place of S1 in the convergence offset and in the test trace. In its straight mode
    ''' the two traces are always joined into a loop.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_And_Traces_SingleEnded(ByVal pintStructureID As Integer, ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByVal pintStructureLayer As Integer, ByVal pntSig1_Test As PointF, ByVal pntSig2_Test As PointF, ByVal pntIndexHole1_Test As PointF, ByVal pntIndexHole2_Test As PointF, ByVal pntIndexHole3_Test As PointF, ByVal pntIndexHole4_Test As PointF,
                                    ByVal pntStitchingHole_1_Test As PointF, ByVal pntStitchingHole_2_Test As PointF, ByVal pntStitchingHole_3_Test As PointF, ByVal pntProbeExit_LeadIn_Via1 As PointF, ByVal pntProbeExit_LeadIn_Via2 As PointF, ByVal pntGroundReturnVia As PointF,
                                    ByVal psngW1 As Single, ByVal psngSET2SEILTraceSeparation As Single, ByRef pszeTestTrace_To_OuterExitHole_Delta As SizeF)

        'add test probe pads to main footprint
        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber
        ' launch layer chosen by the same via stub rules as for differential structures
        Dim iLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim sngTrack1_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit 'get the structure track 1 length
        Dim sngTrack2_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In 'get the structure track 2 length

        Dim sngSignalPadSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngAntiPadAdditionalSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        Dim sngViaHoleSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngViaHoleStartLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngViaHoleEndLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        Dim sngIndexHoleSize As Single = 0.05 * _cEngineRef.GetCurrentUnitsConversionFactor()

        ' same gate as the differential routine: only signal or mixed-as-signal structure layers
        ' produce anything
        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            'normal handling of serpentine coupon creation
            For iCurrentLayer As Integer = intFirstLayer To intLastLayer
                Dim CurrentLayer As Integer = iCurrentLayer
                If CurrentLayer = intFirstLayer Then
                    'add the Impedance text
                    Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1)
                    Dim pntOrigin As New PointF(pntIndexHole3_Test.X + sngIndexHoleSize, pntIndexHole3_Test.Y - sngIndexHoleSize / 2)

                    'for signal layers add the impedance text
                    If _cEngineRef.AllText_On_UpperSurfaceLayer_On Then GenerateGerberStringLines(pntOrigin, strImpedanceText, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT)
                    If _cEngineRef.AllText_On_LowerSurfaceLayer_On Then GenerateGerberStringLines_Reversed(pntOrigin, strImpedanceText, pintStructureID, eTEXTTYPE.IMPEDANCE_TEXT)

                End If


                If CurrentLayer = intFirstLayer Then
                    'only place index holes on the first layer
                    _cEngineRef.AddHole(pntIndexHole1_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole2_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole3_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole4_Test, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                End If

                'add an air-gap above
                Dim sngAirgapWidth As Single = sngIndexHoleSize + sngIndexHoleSize * 0.1
                If _cEngineRef.IsPlaneLayer(CurrentLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(CurrentLayer) Then

                    Dim sngAntiPadAddition As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size
                    _cEngineRef.Add_AntiPad(pntIndexHole1_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole2_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole3_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)
                    _cEngineRef.Add_AntiPad(pntIndexHole4_Test, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, CurrentLayer)

                End If

                ' the structure layer is passed so the contact bracket is drawn on this launch's
                ' own launch layer
                GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntStitchingHole_2_Test, pntStitchingHole_3_Test, CurrentLayer, pintStructureLayer)
                Dim SignalPadSize As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor(), 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor())

                If iLaunchLayer = CurrentLayer Then
                    ' pad signal IDs follow the same scheme as the differential routine: the
                    ' incoming ID, then an increment, then the next ID, passed back through ByRef
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig1_Test, eSHAPE.RECTANGLE, pintSignalID, SignalPadSize, iLaunchLayer)
                    pintSignalID += 1
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig2_Test, eSHAPE.RECTANGLE, pintSignalID, SignalPadSize, iLaunchLayer)

                    If _cEngineRef.StackupRef.GetLayerType_ByNumber(iLaunchLayer) = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then
                        'add a rectangular antipad
                        _cEngineRef.Add_AntiPad(pntSig1_Test, eSHAPE.RECTANGLE, pintSignalID, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), iLaunchLayer)
                        _cEngineRef.Add_AntiPad(pntSig2_Test, eSHAPE.RECTANGLE, pintSignalID + 1, New SizeF(SignalPadSize.Width * 2, SignalPadSize.Height * 3), iLaunchLayer)
                    End If

                End If

                If pintStructureLayer = CurrentLayer Then
                    If CurrentLayer > intFirstLayer AndAlso CurrentLayer < intLastLayer Then
                        'the normal case for internal surface layers

                        Dim hole_layer_data As New structHOLELAYER_DATA
                        hole_layer_data.StartLayer = sngViaHoleStartLayer
                        hole_layer_data.EndLayer = sngViaHoleEndLayer
                        'add the signal via holes
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via1, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via2, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        ' as in the differential case, only the ground return via is left without
                        ' plane clearances
                        Add_Lead_In_Signal_And_Via_Holes(pntGroundReturnVia, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, True)

                        'add the lead-in from the test probe exit point to the vias
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(pntSig1_Test.X + 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig1_Test.Y)
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(pntSig2_Test.X + 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig2_Test.Y)

                        _cEngineRef.AddTrace(pintStructureID, pntSig1_Test, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSig2_Test, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        Dim pnt_ProbeExit_LeadIn_Via1_End, pnt_ProbeExit_LeadIn_Via2_End As PointF

                        pnt_ProbeExit_LeadIn_Via1_End = pntProbeExit_LeadIn_Via1
                        pnt_ProbeExit_LeadIn_Via2_End = pntProbeExit_LeadIn_Via2

                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_ProbeExit_LeadIn_Via1_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_ProbeExit_LeadIn_Via2_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'add the 2 angled stub tracks here
                        'calculate the desired angle of the track
                        Dim sngDiffPair_CentreLine_Y As Single = pntSig1_Test.Y + (pntSig2_Test.Y - pntSig1_Test.Y) / 2
                        ' the trace separation replaces S1, so the two single-ended lead-ins
                        ' converge to a centre spacing of separation + W1, the same spacing the
                        ' loop-back join spans in straight mode
                        Dim pntAngledTrace_EndPointOffset As PointF =
                            Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(pntProbeExit_LeadIn_Via1, psngSET2SEILTraceSeparation, psngW1, sngDiffPair_CentreLine_Y)

                        'determine the angled trace adjacent distance (distance to via edge)
                        'determine the angle of the angled trace
                        Dim pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End As New PointF

                        pntLeadIn_AngledTrace1_End = New PointF(pntProbeExit_LeadIn_Via1.X + pntAngledTrace_EndPointOffset.X, pntProbeExit_LeadIn_Via1.Y + pntAngledTrace_EndPointOffset.Y)
                        pntLeadIn_AngledTrace2_End = New PointF(pntProbeExit_LeadIn_Via2.X + pntAngledTrace_EndPointOffset.X, pntProbeExit_LeadIn_Via2.Y - pntAngledTrace_EndPointOffset.Y)

                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via1, pntLeadIn_AngledTrace1_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via2, pntLeadIn_AngledTrace2_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' delta kept for the same contract as the differential routine, although
                        ' no reverse launch follows a single-ended structure
                        pszeTestTrace_To_OuterExitHole_Delta = New SizeF(pntLeadIn_AngledTrace1_End.X - pntIndexHole4_Test.X, pntLeadIn_AngledTrace1_End.Y - pntIndexHole4_Test.Y)

                        'If this is a Plane later type, then invoke the void handling routine.
                        If _cEngineRef.IsPlaneLayer(iLaunchLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then

                            Dim sngPlaneVoidSize As Single = 220
                            Dim sngTrackWidth As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngTrackSeparation As Single = sngPlaneVoidSize / 100

                            'draw a large square plane void between both stitching holes
                            Dim sngStartVoid_Y As Single = pntSig2_Test.Y + SignalPadSize.Height / 2
                            Dim sngStartVoid_X As Single = pntSig2_Test.X + SignalPadSize.Width
                            Dim sngEndVoid_Y As Single = pntSig2_Test.Y - SignalPadSize.Height / 2
                            Dim sngEndVoid_X As Single = pntProbeExit_LeadIn_Via1.X + sngSignalPadSize / 2
                            Dim sngStartY, sngEndY As Single
                            sngStartY = 0
                            sngEndY = 0
                            If sngStartVoid_Y > pntProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2 Then
                                sngStartY = sngStartVoid_Y
                            Else
                                sngStartY = pntProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2
                            End If
                            If sngEndVoid_Y < pntProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2 Then
                                sngEndY = sngEndVoid_Y
                            Else
                                sngEndY = pntProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2
                            End If


                            Dim PlaneVoidWidthHeight As New SizeF(sngEndVoid_X - sngStartVoid_X, sngStartY - sngEndY)
                            Dim pntPlaneVoidCentre As New PointF(sngStartVoid_X + PlaneVoidWidthHeight.Width / 2, sngEndY + PlaneVoidWidthHeight.Height / 2)
                            _cEngineRef.Add_AntiPad(pntPlaneVoidCentre, eSHAPE.RECTANGLE, pintSignalID, New SizeF(PlaneVoidWidthHeight.Width, PlaneVoidWidthHeight.Height), iLaunchLayer)
                        End If

                        'only add the test traces if this is the test layer
                        'put the test trace here
                        Dim sngFibreAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        Dim intNumberOfAngledStems As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        If sngFibreAngle > 0 Then
                            ' the fibre-weave route receives the separation as its S1, so the
                            ' closing stems in single-launch mode each move half of separation +
                            ' W1
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHoleSize, pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End, pintStructureLayer, psngW1, psngSET2SEILTraceSeparation, sngFibreAngle, intNumberOfAngledStems)
                        ElseIf sngFibreAngle = 0 Then
                            ' the straight single-ended route receives the separation so it can
                            ' shorten each leg and keep the loop's total at twice the test trace
                            ' length
                            Add_Test_Trace_NonFibreWeaveMode_SingleEnded(pintStructureID, pintStructureLayer, psngW1, psngSET2SEILTraceSeparation, pntLeadIn_AngledTrace1_End, pntLeadIn_AngledTrace2_End)
                        End If

                    ElseIf pintStructureLayer = intFirstLayer OrElse pintStructureLayer = intLastLayer Then
                        'special handling for access to the top and bottom surface layers (we use atlas exit trace here starting at the launch pad edges)
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(pntSig1_Test.X + 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig1_Test.Y)
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(pntSig2_Test.X + 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, pntSig2_Test.Y)

                        _cEngineRef.AddTrace(pintStructureID, pntSig1_Test, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSig2_Test, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        Dim sngDiffPair_CentreLine_Y As Single = pntSig1_Test.Y + (pntSig2_Test.Y - pntSig1_Test.Y) / 2
                        ' as in the inner branch, the separation stands in for S1 when the
                        ' convergence is measured from pad 1
                        Dim pntLeadIn_AngledTrace_EndPointOffset As PointF =
                            Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(pntSig1_Test, psngSET2SEILTraceSeparation, psngW1, sngDiffPair_CentreLine_Y)
                        Dim pnt_LeadIn_AngledTrace1_End As New PointF(pnt_ProbeExit_LeadIn_Via1_Start.X + pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via1_Start.Y + pntLeadIn_AngledTrace_EndPointOffset.Y)
                        Dim pnt_LeadIn_AngledTrace2_End As New PointF(pnt_ProbeExit_LeadIn_Via2_Start.X + pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via2_Start.Y - pntLeadIn_AngledTrace_EndPointOffset.Y)

                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_LeadIn_AngledTrace1_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_LeadIn_AngledTrace2_End, sngTrack2_Length, pintStructureLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        pszeTestTrace_To_OuterExitHole_Delta = New SizeF(pnt_LeadIn_AngledTrace1_End.X - pntIndexHole4_Test.X, pnt_LeadIn_AngledTrace1_End.Y - pntIndexHole4_Test.Y)

                        'add the test traces
                        'put the test trace here
                        Dim sngFibreAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        Dim intNumberOfAngledStems As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        If sngFibreAngle > 0 Then
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHoleSize, pnt_LeadIn_AngledTrace1_End, pnt_LeadIn_AngledTrace2_End, pintStructureLayer, psngW1, psngSET2SEILTraceSeparation, sngFibreAngle, intNumberOfAngledStems)
                        ElseIf sngFibreAngle = 0 Then
                            Add_Test_Trace_NonFibreWeaveMode_SingleEnded(pintStructureID, pintStructureLayer, psngW1, psngSET2SEILTraceSeparation, pnt_LeadIn_AngledTrace1_End, pnt_LeadIn_AngledTrace2_End)
                        End If
                    End If
                End If

            Next iCurrentLayer
        End If

    End Sub

    ''' <summary>
    ''' Adds the second launch at the far end of a differential test trace in dual-launch mode. Its
    ''' origin comes from the trace 1 end point stored by the test-trace routine plus the delta from
    ''' the forward launch. Its footprint takes X offsets from the REVERSE probe footprint and Y
    ''' offsets from the forward one, so it is flipped in X only. A first layer walk places holes,
    ''' clearances, ground contact and pads; a second walk adds vias and lead-ins heading toward -X
    ''' and joins the stored test trace ends to them.
    ''' </summary>
    Private Sub Add_Reverse_LaunchPads(ByVal pintStructureID As Integer, ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByVal pintStructureLayer As Integer, ByVal pntSig1_Test As PointF, ByVal pntSig2_Test As PointF, ByVal sngW1 As Single, ByVal sngS1 As Single, ByVal pszeTestTrace_To_OuterExitHole_Delta As SizeF)

        'add a reverse launch structure to the coupon
        Dim sngUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber
        ' the same launch layer as the forward launch of this structure, so both sets of pads
        ' share a surface
        Dim iLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim sngTrack1_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit 'get the structure track 1 length
        Dim sngTrack2_Length As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In 'get the structure track 2 length

        Dim sngSignalPadSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngAntiPadAdditionalSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        Dim sngViaHoleSize As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngViaHoleStartLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngViaHoleEndLayer As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        'we have found the co-ordinates of the reverse launch start point...
        Dim pntReverse_PadOrigin As New PointF(_pntTestTrace1End_ForDualLaunch.X + pszeTestTrace_To_OuterExitHole_Delta.Width,
                                           _pntTestTrace1End_ForDualLaunch.Y - pszeTestTrace_To_OuterExitHole_Delta.Height)


        'define the locations of each second launch structures 12 probe pads, 3 dummy via holes, 2 signal vias & 2 signal pads.
        Dim IndexHole1_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(0).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngUnitsConversionFactor)
        ' each reverse position is the origin plus a REVERSE entry X and a forward entry Y, both
        ' scaled. Example: a stored trace end of (1000, 20) and a delta of (30, -15) give the
        ' origin (1030, 35); a REVERSE X of -0.1 and a forward Y of 0.02 at factor 1000 then place
        ' the point at (930, 55)
        Dim IndexHole2_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(1).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole3_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(2).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngUnitsConversionFactor)
        Dim IndexHole4_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(3).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngUnitsConversionFactor)
        Dim Stitching1_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(4).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngUnitsConversionFactor)
        Dim Stitching2_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(5).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngUnitsConversionFactor)
        Dim Stitching3_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(6).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad1_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(7).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngUnitsConversionFactor)
        Dim SignalPad2_Reverse As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(8).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via1 As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(9).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngUnitsConversionFactor)
        Dim GroundReturnVia As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(10).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngUnitsConversionFactor)
        Dim ProbeExit_LeadIn_Via2 As New PointF(pntReverse_PadOrigin.X + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL_REVERSE(11).Position.X * sngUnitsConversionFactor, pntReverse_PadOrigin.Y + _cEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngUnitsConversionFactor)

        'add the footprint for the second launch
        Dim reverse_hole_layer_data As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        ' pad and index hole sizes are the same scaled values as in the forward launch
        Dim sizSignalPadSize_Reverse As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor, 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor)
        Dim sngIndexHoleSize As Single = 0.05 * _cEngineRef.GetCurrentUnitsConversionFactor

        'add the launch pads, holes and stitching holes
        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            ' this walk runs only when the structure layer is signal or mixed-as-signal, matching
            ' the forward routine's gate
            For lngReverse_Structure_Layer As Integer = intFirstLayer To intLastLayer
                Dim current_Layer As Integer = lngReverse_Structure_Layer
                'only place index holes on the first layer
                If current_Layer = intFirstLayer Then
                    _cEngineRef.AddHole(IndexHole1_Reverse, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(IndexHole2_Reverse, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(IndexHole3_Reverse, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(IndexHole4_Reverse, sngIndexHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                End If

                'add an air-gap above
                Dim sngAirgapWidth As Single = sngIndexHoleSize + sngIndexHoleSize * 0.1
                ' same index-hole clearance rule as the forward launch
                If _cEngineRef.IsPlaneLayer(current_Layer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(current_Layer) Then

                    Dim sngAntiPadAddition As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size
                    _cEngineRef.Add_AntiPad(IndexHole1_Reverse, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, current_Layer)
                    _cEngineRef.Add_AntiPad(IndexHole2_Reverse, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, current_Layer)
                    _cEngineRef.Add_AntiPad(IndexHole3_Reverse, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, current_Layer)
                    _cEngineRef.Add_AntiPad(IndexHole4_Reverse, eSHAPE.ROUND, Nothing, sngAirgapWidth + sngAntiPadAddition, current_Layer)
                End If

                ' uses the reverse ground contact builder, whose contact bracket opens in the
                ' opposite X direction
                GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(IndexHole1_Reverse, IndexHole2_Reverse, IndexHole3_Reverse, IndexHole4_Reverse, Stitching1_Reverse, Stitching2_Reverse, Stitching3_Reverse, current_Layer, pintStructureLayer)

                ' reverse pads continue the ID sequence: the incoming, already incremented, ID
                ' goes to pad 1, and one more increment gives pad 2
                If iLaunchLayer = current_Layer Then
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, SignalPad1_Reverse, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize_Reverse, iLaunchLayer)
                    pintSignalID += 1
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, SignalPad2_Reverse, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize_Reverse, iLaunchLayer)
                    ' clearances on a plane launch layer are twice the pad width and three times
                    ' its height, as in the forward launch
                    If _cEngineRef.StackupRef.GetLayerType_ByNumber(iLaunchLayer) = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then
                        'add a rectangular antipad
                        _cEngineRef.Add_AntiPad(SignalPad1_Reverse, eSHAPE.RECTANGLE, pintSignalID, New SizeF(sizSignalPadSize_Reverse.Width * 2, sizSignalPadSize_Reverse.Height * 3), iLaunchLayer)
                        _cEngineRef.Add_AntiPad(SignalPad2_Reverse, eSHAPE.RECTANGLE, pintSignalID + 1, New SizeF(sizSignalPadSize_Reverse.Width * 2, sizSignalPadSize_Reverse.Height * 3), iLaunchLayer)
                    End If

                End If

            Next

        End If

        'add the lead-in signal and via holes
        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then

            ' a second layer walk draws the routing only in the pass that matches the structure
            ' layer, after every layer's pads and holes are in place
            For iLayer As Integer = intFirstLayer To intLastLayer

                Dim iCurrentLayer As Integer = iLayer
                If pintStructureLayer = iCurrentLayer Then
                    ' inner layers get vias and a join to the test traces; the ElseIf branch
                    ' handles structures on the first or last layer
                    If iCurrentLayer > intFirstLayer AndAlso iCurrentLayer < intLastLayer Then
                        'the normal case for internal surface layers
                        Dim hole_layer_data As New structHOLELAYER_DATA
                        hole_layer_data.StartLayer = sngViaHoleStartLayer
                        hole_layer_data.EndLayer = sngViaHoleEndLayer

                        'add the signal via holes
                        Add_Lead_In_Signal_And_Via_Holes(ProbeExit_LeadIn_Via1, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(ProbeExit_LeadIn_Via2, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, False)
                        ' the ground return via again has pads but no plane clearance
                        Add_Lead_In_Signal_And_Via_Holes(GroundReturnVia, pintStructureLayer, pintStructureID, hole_layer_data, sngSignalPadSize, sngAntiPadAdditionalSize, sngViaHoleSize, True)

                        'add the lead-in from the test probe exit point to the vias
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(SignalPad1_Reverse.X - 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, SignalPad1_Reverse.Y)
                        ' reverse lead-ins leave the pads toward -X by 0.00886 scaled units,
                        ' mirroring the forward launch
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(SignalPad2_Reverse.X - 0.00886 * _cEngineRef.GetCurrentUnitsConversionFactor, SignalPad2_Reverse.Y)

                        _cEngineRef.AddTrace(pintStructureID, SignalPad1_Reverse, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, SignalPad2_Reverse, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        Dim pnt_ProbeExit_LeadIn_Via1_End, pnt_ProbeExit_LeadIn_Via2_End As PointF
                        pnt_ProbeExit_LeadIn_Via1_End = ProbeExit_LeadIn_Via1
                        pnt_ProbeExit_LeadIn_Via2_End = ProbeExit_LeadIn_Via2
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_ProbeExit_LeadIn_Via1_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_ProbeExit_LeadIn_Via2_End, sngTrack1_Length, iLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'connect the test trace ends to the reverse launch vias
                        Dim pnt_TestTrace1_Via1_End As PointF = ProbeExit_LeadIn_Via1
                        Dim pnt_TestTrace2_Via2_End As PointF = ProbeExit_LeadIn_Via2
                        ' joins the stored ends of test traces 1 and 2 to reverse vias 1 and 2 on
                        ' the structure layer with the lead-in width; those fields must have been
                        ' set by the test-trace call for this same structure
                        _cEngineRef.AddTrace(pintStructureID, _pntTestTrace1End_ForDualLaunch, pnt_TestTrace1_Via1_End, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, _pntTestTrace2End_ForDualLaunch, pnt_TestTrace2_Via2_End, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' void on a plane launch layer with the same limits as the forward
                        ' routine, measured from reverse pad 2 and the reverse vias
                        If _cEngineRef.IsPlaneLayer(iLaunchLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLaunchLayer) Then

                            Dim sngPlaneVoidSize As Single = 220
                            Dim sngTrackWidth As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngTrackSeparation As Single = sngPlaneVoidSize / 100

                            'draw a large square plane void between both stitching holes
                            Dim sngStartVoid_Y As Single = SignalPad2_Reverse.Y + sizSignalPadSize_Reverse.Height / 2
                            Dim sngStartVoid_X As Single = SignalPad2_Reverse.X + sizSignalPadSize_Reverse.Width
                            Dim sngEndVoid_Y As Single = SignalPad2_Reverse.Y - sizSignalPadSize_Reverse.Height / 2
                            Dim sngEndVoid_X As Single = ProbeExit_LeadIn_Via1.X + sngSignalPadSize / 2
                            Dim sngStartY, sngEndY As Single
                            sngStartY = 0
                            sngEndY = 0
                            If sngStartVoid_Y > ProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2 Then
                                sngStartY = sngStartVoid_Y
                            Else
                                sngStartY = ProbeExit_LeadIn_Via2.Y + sngSignalPadSize / 2
                            End If
                            If sngEndVoid_Y < ProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2 Then
                                sngEndY = sngEndVoid_Y
                            Else
                                sngEndY = ProbeExit_LeadIn_Via1.Y - sngSignalPadSize / 2
                            End If

                            Dim PlaneVoidWidthHeight As New SizeF(sngEndVoid_X - sngStartVoid_X, sngStartY - sngEndY)
                            Dim pntPlaneVoidCentre As New PointF(sngStartVoid_X + PlaneVoidWidthHeight.Width / 2, sngEndY + PlaneVoidWidthHeight.Height / 2)
                            _cEngineRef.Add_AntiPad(pntPlaneVoidCentre, eSHAPE.RECTANGLE, pintSignalID, New SizeF(PlaneVoidWidthHeight.Width, PlaneVoidWidthHeight.Height), iLaunchLayer)

                        End If


                    ElseIf pintStructureLayer = intFirstLayer OrElse pintStructureLayer = intLastLayer Then
                        'special handling for access to the top and bottom surface layers (we use atlas exit trace here starting at the launch pad edges)
                        Dim pnt_ProbeExit_LeadIn_Via1_Start As New PointF(SignalPad1_Reverse.X - 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, SignalPad1_Reverse.Y)
                        ' surface structures get straight stubs of 0.01 toward -X and then angled
                        ' traces whose X offset is subtracted, so they converge toward -X; the
                        ' offset is computed from the forward pads' centreline and pad 1, not from
                        ' the reverse pads
                        Dim pnt_ProbeExit_LeadIn_Via2_Start As New PointF(SignalPad2_Reverse.X - 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor, SignalPad2_Reverse.Y)

                        _cEngineRef.AddTrace(pintStructureID, SignalPad1_Reverse, pnt_ProbeExit_LeadIn_Via1_Start, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, SignalPad2_Reverse, pnt_ProbeExit_LeadIn_Via2_Start, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        Dim sngDiffPair_CentreLine_Y As Single = pntSig1_Test.Y + (pntSig2_Test.Y - pntSig1_Test.Y) / 2
                        Dim pntLeadIn_AngledTrace_EndPointOffset As PointF =
                            Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(pntSig1_Test, sngS1, sngW1, sngDiffPair_CentreLine_Y)
                        Dim pnt_LeadIn_AngledTrace1_End As New PointF(pnt_ProbeExit_LeadIn_Via1_Start.X - pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via1_Start.Y + pntLeadIn_AngledTrace_EndPointOffset.Y)
                        Dim pnt_LeadIn_AngledTrace2_End As New PointF(pnt_ProbeExit_LeadIn_Via2_Start.X - pntLeadIn_AngledTrace_EndPointOffset.X, pnt_ProbeExit_LeadIn_Via2_Start.Y - pntLeadIn_AngledTrace_EndPointOffset.Y)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via1_Start, pnt_LeadIn_AngledTrace1_End, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pnt_ProbeExit_LeadIn_Via2_Start, pnt_LeadIn_AngledTrace2_End, sngTrack2_Length, iCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                    End If
                End If
            Next iLayer

        End If

        ' finally the right extent becomes the right edge of reverse index hole 4 (centre X +
        ' d/2), replacing the test-trace end set earlier, so the coupon length check covers the
        ' reverse footprint
        _sngStructuresRight_Extent = IndexHole4_Reverse.X + sngIndexHoleSize / 2

    End Sub

    ''' <summary>
    ''' Draws the two test traces as parallel zig-zags at the fibre-weave angle. Trace A is a
    ''' horizontal stem to the start X, then N angled stems alternating in Y sign, then a horizontal
    ''' stem as long as the first, plus, outside dual-launch mode, a vertical stem of (W1 + S1)/2.
    ''' Trace B uses corrections on its first horizontal, first angled and last angled stems so that
    ''' it stays offset from A. The stem length is chosen so that trace A totals exactly the
    ''' configured test trace length in single-launch mode.
    ''' </summary>
    Private Sub Add_Test_Trace_FibreWeaveMode(ByVal pintStructureID As Integer, ByVal pntIndexHole3_Test As PointF, ByVal psngIndexHoleSize As Single, ByVal pnt_LeadIn_AngledTrace1_End As PointF, ByVal pnt_LeadIn_AngledTrace2_End As PointF, ByVal pintCurrentLayerNum As Integer, ByVal psngW1 As Single, ByVal psngS1 As Single, ByVal psngTrackStemAngle As Single, ByVal pintNumberOfAngledStems As Integer)

        'Add the test trace for proposed SET2SEIL structure
        'we draw 2 traces, both use a FW Angle of psngTrackStemAngle
        'TRACE A consists of N number of angled segments which are placed in the centre of the coupon to ensure maximum distance from surface roughness and GGB traces.
        'TRACE B generally defines the separation distance defined in lead in segment
        'A fifth segment returns Trace A back into line with the Trace B.
        'A sixth segment terminates traceB by joining up over traceA

        'define the user test trace length from the lead-in angled exit point
        Dim sngTestTrace_Length As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength

        Dim sngTrack1_Length, sngTrack2_Length As Single
        sngTrack1_Length = 0
        sngTrack2_Length = 0


        '######################### TRACE A ###########################################

        'Add the first horizontal segment
        Dim sngCentreOfDiffPairX As Single = pntIndexHole3_Test.X + psngIndexHoleSize / 2
        'Trace A default mode is that will place the angled stem to line up with the centre line of the diff pair
        Dim pnt_FirstHoriz_Stem_End As New PointF(sngCentreOfDiffPairX, pnt_LeadIn_AngledTrace1_End.Y)
        ' trace A's first stem runs horizontally from the lead-in end to index hole 3's X plus
        ' half a hole diameter; its length h is reused for A's final horizontal stem and enters
        ' the stem length below
        _cEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End, pnt_FirstHoriz_Stem_End, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        Dim sngTrack1_First_Hor_Stem_Length As Single = pnt_FirstHoriz_Stem_End.X - pnt_LeadIn_AngledTrace1_End.X
        sngTrack1_Length += sngTrack1_First_Hor_Stem_Length

        'Add the angled stem segments
        Dim sngAngledStem_Length As Single = (sngTestTrace_Length - sngTrack1_First_Hor_Stem_Length * 2 - (psngS1 + psngW1) / 2) / pintNumberOfAngledStems 'this will define the hypotenuse value
        ' worked example for the stem length: L = 1000, h = 50, W1 + S1 = 14 and N = 4 give (1000
        ' - 100 - 7) / 4 = 223.25 per stem, and 50 + 4 × 223.25 + 50 + 7 = 1000. The X offset
        ' comes from CTrig2 side B and the Y offset from side A for that angle and hypotenuse
        Dim sizAngledStemOffsets As SizeF = Calculate_Angled_Stem_Offets(psngTrackStemAngle, sngAngledStem_Length) 'determines the x & y offset values for angled stem given the stem angle and the hypotenuse length.
        Dim sngAngled_Offset_X, sngAngled_Offset_Y As Single
        sngAngled_Offset_X = sizAngledStemOffsets.Width
        sngAngled_Offset_Y = sizAngledStemOffsets.Height

        Dim pntPrev_Stemend, pnt_StemEnd, pnt_LastHoriz_Stem_End As PointF
        pntPrev_Stemend = pnt_FirstHoriz_Stem_End
        Dim int_Up_Down As Integer = 0
        ' the Y sign flips on every stem: the first pass negates the offset, the next forces it
        ' positive with Abs, and so on; with a positive side A the stems go -Y, +Y, -Y, and so on,
        ' and an even N brings trace A back to its starting Y
        For iAngledTrace_Index As Integer = 0 To pintNumberOfAngledStems - 1
            If int_Up_Down = 0 Then
                sngAngled_Offset_Y = -sngAngled_Offset_Y
            Else
                sngAngled_Offset_Y = Math.Abs(sngAngled_Offset_Y)
            End If
            If iAngledTrace_Index = pintNumberOfAngledStems - 1 Then
                pnt_StemEnd = New PointF(pntPrev_Stemend.X + sngAngled_Offset_X, pntPrev_Stemend.Y + sngAngled_Offset_Y)
            Else
                pnt_StemEnd = New PointF(pntPrev_Stemend.X + sngAngled_Offset_X, pntPrev_Stemend.Y + sngAngled_Offset_Y)
            End If
            ' every stem of A is a W1-wide structure track on the structure layer, each starting
            ' where the previous one ended
            _cEngineRef.AddTrace(pintStructureID, pntPrev_Stemend, pnt_StemEnd, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

            sngTrack1_Length += GetLengthOfAngledTraceStem(pntPrev_Stemend, pnt_StemEnd)
            pntPrev_Stemend = pnt_StemEnd
            If int_Up_Down = 0 Then
                int_Up_Down = 1
            Else
                int_Up_Down = 0
            End If
        Next

        'Add the last horizontal segment
        pnt_LastHoriz_Stem_End = New PointF(pntPrev_Stemend.X + sngTrack1_First_Hor_Stem_Length, pntPrev_Stemend.Y)
        ' A's final horizontal stem has the same length h as its first one
        _cEngineRef.AddTrace(pintStructureID, pntPrev_Stemend, pnt_LastHoriz_Stem_End, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        Dim sngTrack1_Last_Hor_Stem_Length As Single = pnt_LastHoriz_Stem_End.X - pntPrev_Stemend.X
        sngTrack1_Length += pnt_LastHoriz_Stem_End.X - pntPrev_Stemend.X
        ' keeps the end of A's last angled stem; trace B's last angled stem is placed relative to
        ' this point so that the two traces finish aligned
        Dim pnt_Last_Angled_Stem_End As PointF = pntPrev_Stemend
        pntPrev_Stemend = pnt_StemEnd

        'Add the final vertical stem connecting Trace A back into line with Trace B
        If Not (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode) Then
            ' single-launch only: a vertical stem of W1/2 + S1/2 which, together with B's matching
            ' stem in the opposite direction, spans the W1 + S1 centre spacing between the two
            ' ends; in dual-launch mode both ends stay open for the reverse launch
            Dim pnt_V_Stem1 As New PointF(pnt_LastHoriz_Stem_End.X, pnt_LastHoriz_Stem_End.Y + psngW1 / 2 + psngS1 / 2)
            _cEngineRef.AddTrace(pintStructureID, pnt_LastHoriz_Stem_End, pnt_V_Stem1, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
            sngTrack1_Length += Math.Abs(pnt_V_Stem1.Y - pnt_LastHoriz_Stem_End.Y)
        End If


        '######################### TRACE B ###########################################
        'Add the first horizontal stem
        Dim sizFirstHorizStem As SizeF = Calculate_First_Horiz_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
        ' trace B's first horizontal stem ends beyond A's by side A of a triangle with half the
        ' stem angle and adjacent side W1 + S1, keeping B's own lead-in Y; its length is reused
        ' for B's last horizontal stem
        Dim pntSecondHoriz_Stem_End As New PointF(pnt_FirstHoriz_Stem_End.X + sizFirstHorizStem.Width, pnt_LeadIn_AngledTrace2_End.Y)
        Dim sngTrack2_First_Hor_Stem_Length As Single = pntSecondHoriz_Stem_End.X - pnt_LeadIn_AngledTrace2_End.X
        _cEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End, pntSecondHoriz_Stem_End, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        sngTrack2_Length += sngTrack2_First_Hor_Stem_Length


        'Add the angled vertical lines
        Dim pntPrev_StemEnd2 As PointF = pntSecondHoriz_Stem_End
        ' resets the Y offset to positive so that B's sign pattern restarts exactly like A's, with
        ' the first stem going -Y
        sngAngled_Offset_Y = Math.Abs(sngAngled_Offset_Y) 'first make sure offset is positive
        int_Up_Down = 0 'if int_Up_Down is 0 then down, else up. Begin going down. Applies again for trace B
        Dim pnt_StemEnd2 As PointF
        For iAngledTrace_Index As Integer = 0 To pintNumberOfAngledStems - 1
            If int_Up_Down = 0 Then
                sngAngled_Offset_Y = -sngAngled_Offset_Y
            Else
                sngAngled_Offset_Y = Math.Abs(sngAngled_Offset_Y)
            End If
            ' with N = 1 this first-stem branch is taken, so the last-stem alignment to trace A is
            ' not applied
            If iAngledTrace_Index = 0 Then
                ' B's first stem takes A's stem offsets, minus an X correction and plus a Y
                ' correction, from a triangle with the full stem angle and an adjacent side equal
                ' to B's extra horizontal run; this helper returns X from side B and Y from side A
                Dim sizFirstAngledStem As SizeF = Calculate_First_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle, sizFirstHorizStem.Width)
                Dim sngAngled_Offset_X1, sngAngled_Offset_Y1 As Single
                sngAngled_Offset_X1 = sizFirstAngledStem.Width
                sngAngled_Offset_Y1 = sizFirstAngledStem.Height
                pnt_StemEnd2 = New PointF(pntPrev_StemEnd2.X + sngAngled_Offset_X - sngAngled_Offset_X1, pntPrev_StemEnd2.Y + sngAngled_Offset_Y + sngAngled_Offset_Y1)

                Dim sngTrack2_Angled_Stem_Length As Single = GetAngledStemLength(pnt_StemEnd2.X - pntPrev_StemEnd2.X, pnt_StemEnd2.Y - pntPrev_StemEnd2.Y)

            ElseIf iAngledTrace_Index = pintNumberOfAngledStems - 1 Then
                'last angled stem
                Dim sizLastStemEndPoint = Calculate_Last_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
                Dim sngAngled_Offset_X1, sngAngled_Offset_Y1 As Single
                sngAngled_Offset_X1 = sizLastStemEndPoint.Width
                sngAngled_Offset_Y1 = sizLastStemEndPoint.Height
                ' B's last stem ends relative to A's last angled stem end rather than to B's
                ' previous point: it is shifted -X by the half-angle side A and in Y by side B,
                ' negated when this stem goes -Y
                If int_Up_Down = 0 Then
                    sngAngled_Offset_Y1 = -sngAngled_Offset_Y1
                End If
                pnt_StemEnd2 = New PointF(pnt_Last_Angled_Stem_End.X - sngAngled_Offset_X1, pnt_Last_Angled_Stem_End.Y + sngAngled_Offset_Y1)

                Dim sngTrack2_Angled_Stem_Length As Single = GetAngledStemLength(pnt_StemEnd2.X - pntPrev_StemEnd2.X, pnt_StemEnd2.Y - pntPrev_StemEnd2.Y)
            Else
                ' B's middle stems copy A's offsets unchanged, so the two zig-zags run parallel
                pnt_StemEnd2 = New PointF(pntPrev_StemEnd2.X + sngAngled_Offset_X, pntPrev_StemEnd2.Y + sngAngled_Offset_Y)

                Dim sngTrack2_Angled_Stem_Length As Single = GetAngledStemLength(pntPrev_StemEnd2.X + sngAngled_Offset_X - pntPrev_StemEnd2.X, pntPrev_StemEnd2.Y + sngAngled_Offset_Y - pntPrev_StemEnd2.Y)

            End If
            _cEngineRef.AddTrace(pintStructureID, pntPrev_StemEnd2, pnt_StemEnd2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

            sngTrack2_Length += GetLengthOfAngledTraceStem(pntPrev_StemEnd2, pnt_StemEnd2)

            pntPrev_StemEnd2 = pnt_StemEnd2
            If int_Up_Down = 0 Then
                int_Up_Down = 1
            Else
                int_Up_Down = 0
            End If
        Next

        'Add the last horizontal step
        Dim pntLast_Horz_StemEnd_Trace2 As New PointF(pntPrev_StemEnd2.X + sngTrack2_First_Hor_Stem_Length, pntPrev_StemEnd2.Y)
        ' B's last horizontal stem repeats the length of B's first horizontal stem
        _cEngineRef.AddTrace(pintStructureID, pntPrev_StemEnd2, pntLast_Horz_StemEnd_Trace2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        sngTrack1_Last_Hor_Stem_Length = pntLast_Horz_StemEnd_Trace2.X - pntPrev_StemEnd2.X
        sngTrack2_Length += sngTrack1_Last_Hor_Stem_Length


        pntPrev_StemEnd2 = pnt_StemEnd2

        'Add the final vertical stem connecting Trace B back into line with Trace A
        If Not (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode) Then

            ' mirror of A's closing stem, moving -(W1/2 + S1/2) in Y
            Dim pnt_V_Stem2 As New PointF(pntLast_Horz_StemEnd_Trace2.X, pntLast_Horz_StemEnd_Trace2.Y - psngW1 / 2 - psngS1 / 2)
            _cEngineRef.AddTrace(pintStructureID, pntLast_Horz_StemEnd_Trace2, pnt_V_Stem2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
            sngTrack2_Length += Math.Abs(pnt_V_Stem2.Y - pntLast_Horz_StemEnd_Trace2.Y)

        End If

        ' stored for Add_Reverse_LaunchPads, which starts the reverse launch from trace A's end
        ' and connects both ends to its vias
        _pntTestTrace1End_ForDualLaunch = pnt_LastHoriz_Stem_End
        _pntTestTrace2End_ForDualLaunch = pntLast_Horz_StemEnd_Trace2

        ' the right extent is trace A's end X; for a differential structure in dual-launch mode
        ' the reverse launch later replaces it with its own right edge
        _sngStructuresRight_Extent = pnt_LastHoriz_Stem_End.X

    End Sub

    ''' <summary>
    ''' Straight mode for an angle of 0. Both traces run +X for the full test trace length from
    ''' their lead-in ends and keep the converged spacing. Outside dual-launch mode their far ends
    ''' are shorted by a W1-wide trace; in dual-launch mode they stay open for the reverse launch.
    ''' </summary>
    Private Sub Add_Test_Trace_NonFibreWeaveMode_Differential(ByVal pintStructureID As Integer, ByVal pintCurrentLayerNum As Integer, ByVal sngW1 As Single, ByVal pnt_LeadIn_AngledTrace1_End As PointF, ByVal pnt_LeadIn_AngledTrace2_End As PointF)

        'Add the test trace for the proposed SET2SEIL non-FW structure
        'No fibre weave angle is used here, we break out vertically and run straight  / parallel to the lead-in angled traces
        'for the odd case where FW angle = 0 is chosen
        'Add the first horizontal segment
        Dim pntT1_End_StartPoint As PointF = pnt_LeadIn_AngledTrace1_End
        Dim pntT2_End_StartPoint As PointF = pnt_LeadIn_AngledTrace2_End
        Dim pntT1_End As New PointF(pntT1_End_StartPoint.X + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntT1_End_StartPoint.Y)
        Dim pntT2_End As New PointF(pntT2_End_StartPoint.X + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntT2_End_StartPoint.Y)
        _cEngineRef.AddTrace(pintStructureID, pntT1_End_StartPoint, pntT1_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        _cEngineRef.AddTrace(pintStructureID, pntT2_End_StartPoint, pntT2_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        If Not (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode) Then
            _cEngineRef.AddTrace(pintStructureID, pntT1_End, pntT2_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        End If

        ' the saved ends and the right extent follow the same contract as in the fibre-weave
        ' routine
        _pntTestTrace1End_ForDualLaunch = pntT1_End
        _pntTestTrace2End_ForDualLaunch = pntT2_End

        _sngStructuresRight_Extent = pntT1_End.X

    End Sub

    ''' <summary>
    ''' Single-ended straight mode: two legs joined at the far end, shortened so that the whole
    ''' loop, join included, equals twice the test trace length. Example: L = 1000, a separation of
    ''' 20 and W1 = 6 give a loop-over distance of 2000 - 26 = 1974, so each leg is 987. With the
    ''' lead-in ends 26 apart the join adds 26, and 987 + 987 + 26 = 2000.
    ''' </summary>
    Private Sub Add_Test_Trace_NonFibreWeaveMode_SingleEnded(ByVal pintStructureID As Integer, ByVal pintCurrentLayerNum As Integer, ByVal sngW1 As Single, ByVal sngLoopBackSeparation As Single,
                                                   ByVal pnt_LeadIn_AngledTrace1_End As PointF, ByVal pnt_LeadIn_AngledTrace2_End As PointF)

        'Add the test trace for the proposed SET2SEIL non-FW structure
        'No fibre weave angle is used here, we break out vertically and run straight in line
        'Add the first horizontal segment
        Dim pntT1_End_StartPoint As PointF = pnt_LeadIn_AngledTrace1_End
        Dim pntT2_End_StartPoint As PointF = pnt_LeadIn_AngledTrace2_End
        Dim T1_T2_LoopOverDistance As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength * 2 - (sngLoopBackSeparation + sngW1)
        Dim pntT1_End As New PointF(pntT1_End_StartPoint.X + T1_T2_LoopOverDistance / 2, pntT1_End_StartPoint.Y)
        Dim pntT2_End As New PointF(pntT2_End_StartPoint.X + T1_T2_LoopOverDistance / 2, pntT2_End_StartPoint.Y)
        _cEngineRef.AddTrace(pintStructureID, pntT1_End_StartPoint, pntT1_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        _cEngineRef.AddTrace(pintStructureID, pntT2_End_StartPoint, pntT2_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        ' the join is made regardless of dual-launch mode; single-ended launches never get a
        ' reverse launch
        _cEngineRef.AddTrace(pintStructureID, pntT1_End, pntT2_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        _pntTestTrace1End_ForDualLaunch = pntT1_End
        _pntTestTrace2End_ForDualLaunch = pntT2_End

        _sngStructuresRight_Extent = pntT1_End.X

    End Sub


    ''' <summary>
    ''' hypotenuse from an X run and the absolute Y rise, computed by CTrig2
    ''' </summary>
    Private Function GetAngledStemLength(ByVal psngOpposite_X As Single, ByVal psngAdjacent_Y As Single) As Single

        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_a_And_b_Sides(psngOpposite_X, Math.Abs(psngAdjacent_Y))

        Return MyTrig.Get_SideC_Hypotenuse

    End Function

    ''' <summary>
    ''' returns CTrig2 sides A and B, as Width and Height, for a triangle given angle A and adjacent
    ''' side B; trace B calls it with half the stem angle and W1 + S1 to find how far its first
    ''' horizontal runs past A's
    ''' </summary>
    Private Function Calculate_First_Horiz_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF

        'calculate hypotenuses & offsets for first horizontal stem required to make FW angle
        Calculate_First_Horiz_Stem_End_Offsets_Track2 = New SizeF
        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        Calculate_First_Horiz_Stem_End_Offsets_Track2.Width = MyTrig.Get_SideA
        Calculate_First_Horiz_Stem_End_Offsets_Track2.Height = MyTrig.Get_SideB

    End Function

    ''' <summary>
    ''' same calculation as the first-horizontal helper, used for B's last angled stem: Width is
    ''' side A and Height is side B
    ''' </summary>
    Private Function Calculate_Last_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF

        'calculate hypotenuses & offsets for the last angled stem required to make FW angle
        Calculate_Last_Angled_Stem_End_Offsets_Track2 = New SizeF
        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        Calculate_Last_Angled_Stem_End_Offsets_Track2.Width = MyTrig.Get_SideA
        Calculate_Last_Angled_Stem_End_Offsets_Track2.Height = MyTrig.Get_SideB

    End Function

    ''' <summary>
    ''' same triangle call as the two helpers above but with the sides swapped in the result: Width
    ''' is side B (the X offset) and Height is side A (the Y offset)
    ''' </summary>
    Private Function Calculate_First_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF

        'calculate hypotenuses & offsets for the first angled stem required to make FW angle
        Calculate_First_Angled_Stem_End_Offsets_Track2 = New SizeF
        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        Calculate_First_Angled_Stem_End_Offsets_Track2.Width = MyTrig.Get_SideB 'X offset
        Calculate_First_Angled_Stem_End_Offsets_Track2.Height = MyTrig.Get_SideA 'Y offset

    End Function

    ''' <summary>
    ''' with the stem angle and the stem length as hypotenuse, returns side B as the X offset and
    ''' side A as the Y offset shared by every angled stem of trace A
    ''' </summary>
    Private Function Calculate_Angled_Stem_Offets(ByVal psngAngle As Single, ByVal psngAngledStemLength As Single) As SizeF

        'calculate X offsets & Y offsets for angled stems required to make FW angle, given the track stem angle and length
        Calculate_Angled_Stem_Offets = New SizeF
        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_AngleA_HypSideC(psngAngle, psngAngledStemLength)
        Calculate_Angled_Stem_Offets.Width = MyTrig.Get_SideB
        Calculate_Angled_Stem_Offets.Height = MyTrig.Get_SideA

    End Function

    ''' <summary>
    ''' straight-line length between two points: the absolute Y difference and the signed X
    ''' difference go to CTrig2 as the two legs, and its hypotenuse is returned
    ''' </summary>
    Private Function GetLengthOfAngledTraceStem(ByVal pntStart As PointF, ByVal pntEnd As PointF) As Single

        'Calculate X distance
        Dim diffX = pntEnd.X - pntStart.X
        Dim diffY = Math.Abs(pntEnd.Y - pntStart.Y)


        Dim MyTrig As New CTrig2
        MyTrig.Calc_Triangle_With_a_And_b_Sides(diffY, diffX)

        Return MyTrig.Get_SideC_Hypotenuse

    End Function

    ''' <summary>
    ''' Builds the label "L&lt;layer&gt;:" followed by a padded impedance with Ω, then W1 in
    ''' brackets (plus S1 for regular differential types and O1 for offset coplanar single-ended
    ''' types) formatted for the current unit, then an optional tolerance. Example in mils: layer 3,
    ''' 50 Ω, W1 5.125 and S1 8 with the tolerance of 10 shown give "L3:  50Ω (W1=5.125 S1=8)
    ''' Tol:10%".
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal intStructLayerNum As Integer) As String

        'returns the string containing the impedance and tolerance text for the current layer
        Dim enmStructMainType As eSTRUCTURE_MAINTYPE
        Dim sngTargetImpedance As New Single
        Dim sngW1, sngS1, sngO1 As New Single
        Dim sngTolerance As Single

        enmStructMainType = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType
        sngTargetImpedance = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        sngW1 = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        sngS1 = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        sngO1 = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
        sngTolerance = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance
        Dim strImpedanceText As New StringBuilder(String.Empty)

        Dim strFormat As String = ""

        ' the number of decimals depends on the unit: up to four for mils, two for mm, and one for
        ' inch and centimetres; any other unit leaves the format string empty
        Select Case _cEngineRef.Units

            Case CUnits.eUNITS.MILS
                strFormat = "##0.####"

            Case CUnits.eUNITS.INCH
                strFormat = "##0.#"

            Case CUnits.eUNITS.MM
                strFormat = "##0.##"

            Case CUnits.eUNITS.CENTIMETRES
                strFormat = "##0.#"

        End Select

        strImpedanceText.Append("L")
        If intStructLayerNum < 10 Then
            strImpedanceText.Append(intStructLayerNum & ":")
        ElseIf intStructLayerNum >= 10 Then
            strImpedanceText.Append(intStructLayerNum & ":")
        End If

        ' leading spaces shrink as the impedance grows (three below 10, two below 100, one from
        ' 100 up), so with the fixed glyph pitch used by GenerateGerberStringLines the Ω of "
        ' 5", "  50" and " 100" lines up; values below 10 include negative ones
        If sngTargetImpedance < 10 Then
            strImpedanceText.Append("   " & sngTargetImpedance.ToString & "Ω")
            strImpedanceText.Append(" (")
            strImpedanceText.Append("W1=" & Format(sngW1, strFormat))
            If CStructuresMain.IsTypeOnlyRegularDifferential(enmStructMainType).Item1 Then
                strImpedanceText.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(enmStructMainType).isOffset Then
                strImpedanceText.Append(" O1=" & Format(sngO1, strFormat))
            End If
            strImpedanceText.Append(")")

        ElseIf sngTargetImpedance >= 10 AndAlso sngTargetImpedance < 100 Then
            strImpedanceText.Append("  " & sngTargetImpedance.ToString & "Ω")
            strImpedanceText.Append(" (")
            strImpedanceText.Append("W1=" & Format(sngW1, strFormat))
            If CStructuresMain.IsTypeOnlyRegularDifferential(enmStructMainType).Item1 Then
                strImpedanceText.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(enmStructMainType).isOffset Then
                strImpedanceText.Append(" O1=" & Format(sngO1, strFormat))
            End If
            strImpedanceText.Append(")")
        ElseIf sngTargetImpedance >= 100 Then
            strImpedanceText.Append(" " & sngTargetImpedance.ToString & "Ω")
            strImpedanceText.Append(" (")
            strImpedanceText.Append("W1=" & Format(sngW1, strFormat))
            If CStructuresMain.IsTypeOnlyRegularDifferential(enmStructMainType).Item1 Then
                strImpedanceText.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(enmStructMainType).isOffset Then
                strImpedanceText.Append(" O1=" & Format(sngO1, strFormat))
            End If
            strImpedanceText.Append(")")

        End If

        ' the tolerance is converted with CStr, so the unit format does not limit its decimals
        If _cEngineRef.DisplayImpedanceTolerance = True Then
            strImpedanceText.Append(" Tol:" & CStr(sngTolerance) & "%")
        End If

        Return strImpedanceText.ToString

    End Function

    ''' <summary>
    ''' Turns a string into Gerber stroke lines on the first stack layer. Each character's font
    ''' lines are scaled by text size / 25 and shifted to the origin plus a fixed pitch of (text
    ''' size + extra spacing) × character index. Example: size 25 and spacing 5 give a scale of 1
    ''' and put the fourth character (index 3) 90 units to the right of the origin. The result is
    ''' stored with ID GerberStringList.Count + 1, drawn positive on signal layers and negative on
    ''' plane layers.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)

        'the point of call uses a point to position the string data from and the structure ID from which the string is being generated for
        Dim outerlayer As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        'create a string variable which will hold the data to add to array of Gerber strings at the very end of the subroutine
        Dim arrAllLines As New ArrayList
        'create character
        Dim arrCharLines As New ArrayList
        ' font coordinates are multiplied by this scale before the origin is added, so the glyph
        ' size follows the style's text size setting
        Dim sngRefSize As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray 'get the string as a array of characters
        Dim sngCharCentreOffset As Single = 0 'value for offsetting where character appears in string

        Dim GerberStringID As Integer = _cEngineRef.GerberStringList.Count + 1
        For i As Integer = 0 To chrText.Length - 1

            Dim strChar As String = CStr(chrText(i))
            arrCharLines.Clear()
            'get the character line data
            arrCharLines = _cEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            Dim objCharLine As CGerberCharFontLine

            'create the character font line data from the standard font file line data
            sngCharCentreOffset = (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing) * i 'set the character's x offset. This adds spacing between characters to make the text look good !
            Dim sngStart_X, sngStart_Y, sngEnd_X, sngEnd_Y As Single
            Dim sngStart_X_Offset, sngStart_Y_Offset, sngEnd_X_Offset, sngEnd_Y_Offset As Single

            For Each objCharLine In arrCharLines

                'add the origin offset to the reference line data to get its location in terms of the current launch
                sngStart_X = objCharLine.StartPoint.X * sngRefSize
                sngStart_Y = objCharLine.StartPoint.Y * sngRefSize
                sngEnd_X = objCharLine.EndPoint.X * sngRefSize                    'work with the start and end point of the line in units of mil to prevent rounding errors
                sngEnd_Y = objCharLine.EndPoint.Y * sngRefSize

                objCharLine.StartPoint = New PointF(sngStart_X, sngStart_Y)
                objCharLine.EndPoint = New PointF(sngEnd_X, sngEnd_Y)

                ' each line is placed at origin + scaled font point, and X also gets the
                ' character's pitch offset
                sngStart_X_Offset = objCharLine.StartPoint.X + ppntOrigin.X + sngCharCentreOffset
                sngStart_Y_Offset = objCharLine.StartPoint.Y + ppntOrigin.Y
                sngEnd_X_Offset = objCharLine.EndPoint.X + ppntOrigin.X + sngCharCentreOffset
                sngEnd_Y_Offset = objCharLine.EndPoint.Y + ppntOrigin.Y

                objCharLine.StartPoint = New PointF(sngStart_X_Offset, sngStart_Y_Offset)
                objCharLine.EndPoint = New PointF(sngEnd_X_Offset, sngEnd_Y_Offset)

                arrAllLines.Add(objCharLine) 'add to the overall character line collection

            Next

        Next i

        ' starts positive; an outer layer that is neither signal-like nor plane-like keeps this
        ' default
        Dim DrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE

        If _cEngineRef.IsSignalLayer(outerlayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(outerlayer) Then
            DrawMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(outerlayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(outerlayer) Then
            DrawMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'once the collection of lines have been created, create an object containing the string and the line collection data
        Dim CGS As New CCouponGerberString(pstrText, GerberStringID, pintStructureID, peTextType, arrAllLines, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize, outerlayer, DrawMode)
        ' the text object gets the style's stroke size and the first-layer number, so it is drawn
        ' only there
        _cEngineRef.AddGerberString_And_Lines(CGS)

    End Sub

    ''' <summary>
    ''' Bottom-side version on the last stack layer. The string is reversed and every font X is
    ''' mirrored as 24 - x before scaling, so the label comes out as a mirror image of the top-side
    ''' one drawn from the same origin. Example: font points at x 4 and x 24 become 20 and 0.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)

        'the point of call uses a point to position the string data from and the structure ID from which the string is being generated for
        Dim outerlayer As Integer = _cEngineRef.StackupRef.LayersList(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        ' reversing the character order, together with mirroring each glyph below, mirrors the
        ' whole label rather than each letter on its own
        pstrText = StringTools.CStringFunctions.Reverse(pstrText)
        'create a string variable which will hold the data to add to array of Gerber strings at the very end of the subroutine
        Dim arrAllLines As New ArrayList
        'create character
        Dim arrCharLines As New ArrayList
        Dim sngRefSize As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray 'get the string as a array of characters
        Dim sngCharCentreOffset As Single = 0 'value for offsetting where character appears in string

        Dim GerberStringID As Integer = _cEngineRef.GerberStringList.Count + 1
        For i As Integer = 0 To chrText.Length - 1

            Dim strChar As String = CStr(chrText(i))
            arrCharLines.Clear()
            'get the character line data
            arrCharLines = _cEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            Dim objCharLine As CGerberCharFontLine

            'create the character font line data from the standard font file line data
            sngCharCentreOffset = (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing) * i 'set the character's x offset. This adds spacing between characters to make the text look good !
            Dim sngStart_X, sngStart_Y, sngEnd_X, sngEnd_Y As Single
            Dim sngStart_X_Offset, sngStart_Y_Offset, sngEnd_X_Offset, sngEnd_Y_Offset As Single

            For Each objCharLine In arrCharLines

                ' mirrors within the character cell as x → 24 - x, applied to the unscaled font
                ' coordinates before the scale and origin are added
                objCharLine.StartPoint = New Point(-objCharLine.StartPoint.X + 24, objCharLine.StartPoint.Y)
                objCharLine.EndPoint = New Point(-objCharLine.EndPoint.X + 24, objCharLine.EndPoint.Y)

                'add the origin offset to the reference line data to get its location in terms of the current launch
                sngStart_X = objCharLine.StartPoint.X * sngRefSize
                sngStart_Y = objCharLine.StartPoint.Y * sngRefSize
                sngEnd_X = objCharLine.EndPoint.X * sngRefSize                    'work with the start and end point of the line in units of mil to prevent rounding errors
                sngEnd_Y = objCharLine.EndPoint.Y * sngRefSize

                objCharLine.StartPoint = New PointF(sngStart_X, sngStart_Y)
                objCharLine.EndPoint = New PointF(sngEnd_X, sngEnd_Y)

                sngStart_X_Offset = objCharLine.StartPoint.X + ppntOrigin.X + sngCharCentreOffset
                sngStart_Y_Offset = objCharLine.StartPoint.Y + ppntOrigin.Y
                sngEnd_X_Offset = objCharLine.EndPoint.X + ppntOrigin.X + sngCharCentreOffset
                sngEnd_Y_Offset = objCharLine.EndPoint.Y + ppntOrigin.Y

                objCharLine.StartPoint = New PointF(sngStart_X_Offset, sngStart_Y_Offset)
                objCharLine.EndPoint = New PointF(sngEnd_X_Offset, sngEnd_Y_Offset)

                arrAllLines.Add(objCharLine) 'add to the overall character line collection

            Next

        Next i


        Dim DrawMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE

        ' the draw mode is chosen from the last layer's type, the layer this text is drawn on
        If _cEngineRef.IsSignalLayer(outerlayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(outerlayer) Then
            DrawMode = eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(outerlayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(outerlayer) Then
            DrawMode = eTEXT_DRAW_MODE.NEGATIVE
        End If

        'once the collection of lines have been created, create an object containing the string and the line collection data
        Dim CGS As New CCouponGerberString(pstrText, GerberStringID, pintStructureID, peTextType, arrAllLines, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize, outerlayer, DrawMode)
        _cEngineRef.AddGerberString_And_Lines(CGS)

    End Sub


    ''' <summary>
    ''' Puts a round signal pad on every layer the via spans. On plane layers it adds a clearance of
    ''' pad size plus the addition, but only for signal vias, not for the ground return via. It then
    ''' adds one hole from the lower to the higher layer number. Example: a start of 4 and an end of
    ''' 2 walk layers 4, 3 and 2 with step -1, and the hole is added as 2 to 4.
    ''' </summary>
    Private Sub Add_Lead_In_Signal_And_Via_Holes(ByVal ppntPosition As PointF, ByVal pintCurrentLayer As Integer, ByVal pintStructureID As Integer, ByVal pHole_Start_End_Layers As structHOLELAYER_DATA, ByVal sngLoss_SignalPadSize As Single, ByVal sngLoss_AntiPadAdditionalSize As Single, ByVal sngLoss_ViaHoleSize As Single, ByVal blnIsGroundReturnVia As Boolean)
        'add the signal via holes
        Dim startLayer As Integer = pHole_Start_End_Layers.StartLayer
        Dim endLayer As Integer = pHole_Start_End_Layers.EndLayer
        Dim IsGoingDown As Boolean = False

        'This logic allows for the case in lead in mode where a specific via start and end is used for pad placement, there may be no overlap as in the case where pHole_Start_End_Layers = 2,4 and 4,5 used for UBM & NTV structures
        If startLayer < endLayer Then IsGoingDown = True
        If startLayer > endLayer Then IsGoingDown = False
        Dim iStep As Integer
        ' equal start and end leave IsGoingDown False and the step at -1; the loop still runs
        ' once, so a single-layer span gets one pad
        If IsGoingDown Then iStep = 1 Else iStep = -1

        For iLay As Integer = startLayer To endLayer Step iStep
            'add a signal pad at the via position
            _cEngineRef.AddPad_Signal(pintStructureID, 0, ppntPosition, eSHAPE.ROUND, sngLoss_SignalPadSize, iLay)
            If _cEngineRef.IsPlaneLayer(iLay) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(iLay) Then
                'add an air-gap above if not a ground return via
                If Not (blnIsGroundReturnVia) Then
                    ' clearance diameter is the via pad plus the structure's antipad addition, for
                    ' example 18 + 6 = 24
                    _cEngineRef.Add_AntiPad(ppntPosition, eSHAPE.ROUND, Nothing, sngLoss_SignalPadSize + sngLoss_AntiPadAdditionalSize, iLay)
                End If
            End If
        Next iLay

        'for the case where startlayer > endlayer
        Dim intLayer_Start, intLayer_End As Integer
        ' the hole is always added with its layers in ascending order, whichever way the pads were
        ' walked
        If pHole_Start_End_Layers.StartLayer > pHole_Start_End_Layers.EndLayer Then
            intLayer_Start = pHole_Start_End_Layers.EndLayer
            intLayer_End = pHole_Start_End_Layers.StartLayer
        Else
            intLayer_Start = pHole_Start_End_Layers.StartLayer
            intLayer_End = pHole_Start_End_Layers.EndLayer
        End If

        _cEngineRef.AddHole(ppntPosition, sngLoss_ViaHoleSize, intLayer_Start, intLayer_End, eHOLE_TYPE.NORMAL)

    End Sub


    ''' <summary>
    ''' Per-layer ground footprint of a forward launch. On the launch layer it adds three
    ''' rectangular contact pads forming a bracket: a vertical bar whose left edge sits at the
    ''' contact centre X minus 0.031, plus top and bottom arms that start at that same X, extend +X
    ''' and have outer edges flush with the ends of the bar. Every layer gets round lands at the
    ''' three stitching holes, and the first-layer pass drills those holes through the whole stack.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles(ByVal pntIndexHole1_Ref As PointF, ByVal pntIndexHole2_Ref As PointF, ByVal pntIndexHole3_Ref As PointF, ByVal pntIndexHole4_Ref As PointF, ByVal pntStitchingHole_1_Ref As PointF, ByVal pntStitchingHole_2_Ref As PointF, ByVal pntStitchingHole_3_Ref As PointF, ByVal pintCurrentLayer As Integer, ByVal pintStructureLayer As Integer)

        ' the contact centre below is the midpoint of index holes 2 and 3 in X and of holes 1 and
        ' 2 in Y; for example holes at X 0 and 80 and at Y 0 and 60 give (40, 30)
        Dim iLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        'generate a rectangular contact pad ground footprint and 3 stitching holes
        Dim ContactAreaCentre As New PointF(pntIndexHole3_Ref.X - (pntIndexHole3_Ref.X - pntIndexHole2_Ref.X) / 2, pntIndexHole2_Ref.Y - (pntIndexHole2_Ref.Y - pntIndexHole1_Ref.Y) / 2)
        Dim sizSignalPadSize_Reverse As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor(), 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor())

        Dim sngStitchingHoleSize As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        ' the stitching land is 220% of the stitching hole: 0.01 × 2.2 = 0.022 scaled, for example
        ' a 10 hole with a 22 land at factor 1000
        Dim sngNTV_LandPercent As Single = 220

        ' the contact bracket is drawn only on the launch layer of the structure passed in
        If pintCurrentLayer = iLaunchLayer Then

            'compose the contact pad
            Dim sngGroundContactVertWidth, sngGroundContactVertLength, sngVertical_Center As Single
            Dim sngGroundContactTopBottomHeight_MIN, sngGroundContactTopBottomHeight_MAX As Single
            Dim sngGroundContactTopBottomWidth As Single
            Dim sngSM_StartPosition_X As Single
            Dim pntTop_GroundContactPad, pntBottom_GroundContactPad, pntVertical_GroundContactPad, pntTopBottom_SM_GroundContactPad, pntVertical_SM_GroundContactPad As New PointF

            sngGroundContactTopBottomWidth = 0.017 * _cEngineRef.GetCurrentUnitsConversionFactor         'height of the top and bottom ground pads
            sngGroundContactTopBottomHeight_MAX = 0.037 * _cEngineRef.GetCurrentUnitsConversionFactor
            sngGroundContactTopBottomHeight_MIN = sngGroundContactTopBottomWidth         'height of the bottom ground pad
            sngGroundContactVertLength = 0.07716 * _cEngineRef.GetCurrentUnitsConversionFactor                  'length of the big vertical ground plane
            sngGroundContactVertWidth = 0.02 * _cEngineRef.GetCurrentUnitsConversionFactor                       'width of the big vertical ground plane
            ' example at factor 1000: the bar is 20 wide and 77.16 long and the arms are 37 by 17;
            ' with the centre at X 40 the bar spans X 9 to 29 and the arms X 9 to 46
            sngVertical_Center = ContactAreaCentre.X - 0.031 * _cEngineRef.GetCurrentUnitsConversionFactor          'the distance between both test traces

            pntTop_GroundContactPad = New PointF(sngVertical_Center + sngGroundContactTopBottomHeight_MAX / 2, ContactAreaCentre.Y - sngGroundContactVertLength / 2 + sngGroundContactTopBottomWidth / 2)
            pntBottom_GroundContactPad = New PointF(sngVertical_Center + sngGroundContactTopBottomHeight_MAX / 2, ContactAreaCentre.Y + sngGroundContactVertLength / 2 - sngGroundContactTopBottomHeight_MIN + sngGroundContactTopBottomHeight_MIN / 2)
            pntVertical_GroundContactPad = New PointF(sngVertical_Center + sngGroundContactVertWidth / 2, ContactAreaCentre.Y - sngGroundContactVertLength / 2 + sngGroundContactVertLength / 2)

            Dim objNTV_Top_GroundContactPad As New CCouponGroundContactPad(0, pntTop_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactTopBottomHeight_MAX, sngGroundContactTopBottomWidth), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim objNTV_Bottom_GroundContactPad As New CCouponGroundContactPad(0, pntBottom_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactTopBottomHeight_MAX, sngGroundContactTopBottomHeight_MIN), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim objNTV_Vertical_GroundContactPad As New CCouponGroundContactPad(0, pntVertical_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactVertWidth, sngGroundContactVertLength), pintCurrentLayer, eORIENTATION.VERTICAL)

            _cEngineRef.AddGroundContactPad(objNTV_Top_GroundContactPad)
            _cEngineRef.AddGroundContactPad(objNTV_Bottom_GroundContactPad)
            _cEngineRef.AddGroundContactPad(objNTV_Vertical_GroundContactPad)

        End If

        'add stitching hole contact pads
        Dim sngNTV_LandSize As Single = sngStitchingHoleSize * (sngNTV_LandPercent / 100)

        ' lands are added on every layer, unlike the contact pads and the holes
        Dim objNTV_Stitch_Left As New CCouponGroundContactPad(0, pntStitchingHole_1_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)
        Dim objNTV_Stitch_middle As New CCouponGroundContactPad(0, pntStitchingHole_2_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)
        Dim objNTV_Stitch_Right As New CCouponGroundContactPad(0, pntStitchingHole_3_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)

        _cEngineRef.AddGroundContactPad(objNTV_Stitch_Left)
        _cEngineRef.AddGroundContactPad(objNTV_Stitch_middle)
        _cEngineRef.AddGroundContactPad(objNTV_Stitch_Right)

        'add a stitching hole
        Dim firstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        ' stitching holes are drilled once, in the first-layer pass, over the full stack span
        If pintCurrentLayer = firstLayer Then
            _cEngineRef.AddHole(pntStitchingHole_1_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_2_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_3_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
        End If


    End Sub

    ''' <summary>
    ''' Reverse-launch version of the ground contact builder, with the same lands and holes but a
    ''' mirrored bracket: the bar's right edge lines up with the right edges of the arms, so the
    ''' arms extend -X from the bar. The reference X is the contact centre minus half a signal pad
    ''' width (0.006 scaled) instead of minus 0.031.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(ByVal pntIndexHole1_Ref As PointF, ByVal pntIndexHole2_Ref As PointF, ByVal pntIndexHole3_Ref As PointF, ByVal pntIndexHole4_Ref As PointF, ByVal pntStitchingHole_1_Ref As PointF, ByVal pntStitchingHole_2_Ref As PointF, ByVal pntStitchingHole_3_Ref As PointF, ByVal pintCurrentLayer As Integer, ByVal pintStructureLayer As Integer)

        Dim iLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        'generate a rectangular contact pad ground footprint and 3 stitching holes
        Dim ContactAreaCentre As New PointF(pntIndexHole3_Ref.X - (pntIndexHole3_Ref.X - pntIndexHole2_Ref.X) / 2, pntIndexHole2_Ref.Y - (pntIndexHole2_Ref.Y - pntIndexHole1_Ref.Y) / 2)
        Dim sizSignalPadSize_Reverse As New SizeF(0.012 * _cEngineRef.GetCurrentUnitsConversionFactor(), 0.008 * _cEngineRef.GetCurrentUnitsConversionFactor())

        Dim sngStitchingHoleSize As Single = 0.01 * _cEngineRef.GetCurrentUnitsConversionFactor
        Dim hole_start_end_Layer As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        Dim sngNTV_LandPercent As Single = 220

        If pintCurrentLayer = iLaunchLayer Then

            'compose the contact pad
            Dim sngGroundContactVertWidth, sngGroundContactVertLength, sngVertical_Center As Single
            Dim sngGroundContactTopBottomHeight_MIN, sngGroundContactTopBottomHeight_MAX As Single
            Dim sngGroundContactTopBottomWidth As Single
            Dim sngSM_StartPosition_X As Single
            Dim pntTop_GroundContactPad, pntBottom_GroundContactPad, pntVertical_GroundContactPad, pntTopBottom_SM_GroundContactPad, pntVertical_SM_GroundContactPad As New PointF

            sngGroundContactTopBottomWidth = 0.017 * _cEngineRef.GetCurrentUnitsConversionFactor         'height of the top and bottom ground pads
            sngGroundContactTopBottomHeight_MAX = 0.037 * _cEngineRef.GetCurrentUnitsConversionFactor
            sngGroundContactTopBottomHeight_MIN = sngGroundContactTopBottomWidth         'height of the bottom ground pad
            sngGroundContactVertLength = 0.07716 * _cEngineRef.GetCurrentUnitsConversionFactor                  'length of the big vertical ground plane
            sngGroundContactVertWidth = 0.02 * _cEngineRef.GetCurrentUnitsConversionFactor                       'width of the big vertical ground plane
            sngVertical_Center = ContactAreaCentre.X - sizSignalPadSize_Reverse.Width / 2                                                'the distance between both test traces

            pntTop_GroundContactPad = New PointF(sngVertical_Center + sngGroundContactTopBottomHeight_MAX / 2, ContactAreaCentre.Y - sngGroundContactVertLength / 2 + sngGroundContactTopBottomWidth / 2)
            pntBottom_GroundContactPad = New PointF(sngVertical_Center + sngGroundContactTopBottomHeight_MAX / 2, ContactAreaCentre.Y + sngGroundContactVertLength / 2 - sngGroundContactTopBottomHeight_MIN + sngGroundContactTopBottomHeight_MIN / 2)
            ' example at factor 1000 with the centre at X 40: the reference X is 34, the arms span
            ' X 34 to 71, and the bar centre at 61 makes the bar span X 51 to 71
            pntVertical_GroundContactPad = New PointF(sngVertical_Center + (sngGroundContactTopBottomHeight_MAX - sngGroundContactVertWidth) + sngGroundContactVertWidth / 2, ContactAreaCentre.Y - sngGroundContactVertLength / 2 + sngGroundContactVertLength / 2)

            Dim objNTV_Top_GroundContactPad As New CCouponGroundContactPad(0, pntTop_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactTopBottomHeight_MAX, sngGroundContactTopBottomWidth), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim objNTV_Bottom_GroundContactPad As New CCouponGroundContactPad(0, pntBottom_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactTopBottomHeight_MAX, sngGroundContactTopBottomHeight_MIN), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim objNTV_Vertical_GroundContactPad As New CCouponGroundContactPad(0, pntVertical_GroundContactPad, eSHAPE.RECTANGLE, New SizeF(sngGroundContactVertWidth, sngGroundContactVertLength), pintCurrentLayer, eORIENTATION.VERTICAL)

            _cEngineRef.AddGroundContactPad(objNTV_Top_GroundContactPad)
            _cEngineRef.AddGroundContactPad(objNTV_Bottom_GroundContactPad)
            _cEngineRef.AddGroundContactPad(objNTV_Vertical_GroundContactPad)

        End If

        'add stitching hole contact pads
        Dim sngNTV_LandSize As Single = sngStitchingHoleSize * (sngNTV_LandPercent / 100)

        Dim objNTV_Stitch_Left As New CCouponGroundContactPad(0, pntStitchingHole_1_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)
        Dim objNTV_Stitch_middle As New CCouponGroundContactPad(0, pntStitchingHole_2_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)
        Dim objNTV_Stitch_Right As New CCouponGroundContactPad(0, pntStitchingHole_3_Ref, eSHAPE.ROUND, New SizeF(sngNTV_LandSize, sngNTV_LandSize), pintCurrentLayer, eORIENTATION.NONE)

        _cEngineRef.AddGroundContactPad(objNTV_Stitch_Left)
        _cEngineRef.AddGroundContactPad(objNTV_Stitch_middle)
        _cEngineRef.AddGroundContactPad(objNTV_Stitch_Right)

        'add a stitching hole
        Dim firstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber

        ' as in the forward builder, the holes are added only in the first-layer pass
        If pintCurrentLayer = firstLayer Then
            _cEngineRef.AddHole(pntStitchingHole_1_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_2_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_3_Ref, sngStitchingHoleSize, hole_start_end_Layer.StartLayer, hole_start_end_Layer.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
        End If


    End Sub

    ''' <summary>
    ''' Returns the X and Y run of a 45° lead-in from ppntVia to the line lying (S1 + W1)/2 short of
    ''' the pair centreline. Y is signed (target Y minus via Y), while X is its absolute value
    ''' divided by tan 45°, so X equals |Y| and is never negative; callers add it to head +X, and
    ''' the reverse launch subtracts it to head -X.
    ''' </summary>
    Private Function Get_LeadIn_AngledTrace_EndPoint_OffsetPosition(ByVal ppntVia As PointF, ByVal pS1 As Single, ByVal pW1 As Single, ByVal psngCentreOfDiffPairY As Single) As PointF

        'calculate the distance needed X and Y, from the end of the VIA centre, for angled trace
        'the angle of the angled trace is defined by the separation between the the current trace and its opposite
        Dim sngAngledTrace_Angle As Single = _cEngineRef.ToRadian(45)
        Dim sngAdjacent_Y As Single = psngCentreOfDiffPairY - pS1 / 2 - pW1 / 2 - ppntVia.Y
        Dim sngAdjacent_X As Single = Math.Abs(sngAdjacent_Y / Math.Tan(sngAngledTrace_Angle))

        Return New PointF(sngAdjacent_X, sngAdjacent_Y)

    End Function

    ''' <summary>
    ''' Reports the coupon width that auto-width mode would use: the top extent from the last
    ''' Generate plus the first structure's Y offset. Example: a top extent of 420 and an offset Y
    ''' of 30 give 450. Before any Generate the extent is 0, so only the offset is returned.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single

        'return the width of the coupon (m) if it were generated with autowidth set to true
        Dim sngClosestDualLaunchS1 As Single
        sngClosestDualLaunchS1 = _sngStructuresTop_Extent + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y

        Return sngClosestDualLaunchS1

    End Function

    ''' <summary>
    ''' Fixed mode takes the configured length and width. Auto-width mode keeps the configured
    ''' length but writes the derived width (top extent plus the first offset Y) back to the
    ''' engine's width setting, where it stays after this call. In both modes the coupon is flagged
    ''' too short when the right extent is greater than the length, and the flag is cleared
    ''' otherwise.
    ''' </summary>
    Private Sub Generate_CouponSize()

        Dim sngClosestDualLaunchS1 As Single
        sngClosestDualLaunchS1 = _sngStructuresTop_Extent + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y
        If Not _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth Then
            _cEngineRef.CouponSize = New SizeF(_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)
            'test to see if the structures fit on the test coupon (all the others)
            If _sngStructuresRight_Extent > _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length Then _blnCouponTooShort = True Else _blnCouponTooShort = False

        ElseIf _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth Then
            _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length
            _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width = sngClosestDualLaunchS1
            _cEngineRef.CouponSize = New SizeF(_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)
            'test to see if the structures fit on the test coupon (all the others)
            If _sngStructuresRight_Extent > _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length Then _blnCouponTooShort = True Else _blnCouponTooShort = False

        End If

    End Sub

    ''' <summary>
    ''' Splits W1 + S1 into thirds and returns equal X and Y runs at 45°, with opposite = (2 × third
    ''' / cos 45° + third) / 3 × sin 45° and adjacent = opposite / tan 45°. Example: W1 + S1 = 15
    ''' gives a third of 5, a near hypotenuse of 7.071 and an opposite of (14.142 + 5) / 3 × 0.7071
    ''' ≈ 4.512, returned as (4.512, 4.512).
    ''' </summary>
    Private Function GetAngled_Shorting_Trace_Offset(ByVal sngW1 As Single, ByVal sngS1 As Single) As PointF

        Dim sngAngledTrace_Angle As Single = _cEngineRef.ToRadian(45)

        'divide the distance into 3 equal parts
        Dim sngThirdWidth As Single = (sngW1 + sngS1) / 3
        Dim sngNearHypotenuse As Single = sngThirdWidth / Math.Cos(sngAngledTrace_Angle)
        Dim sngDoubleHypotenuse As Single = sngThirdWidth
        Dim sngOpposite As Single = (sngNearHypotenuse * 2 + sngDoubleHypotenuse) / 3 * Math.Sin(sngAngledTrace_Angle)

        Dim sngAdjacent As Single = sngOpposite / Math.Tan(sngAngledTrace_Angle)

        Return New PointF(sngAdjacent, sngOpposite)

    End Function

    ''' <summary>
    ''' Draws the outline as four segments around the rectangle (0, 0) to (Width, Height) from
    ''' CouponSize, so every position placed earlier is measured from that corner.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        'draw a coupon outline around the coupon with coordinates (0,0) (w, 0), (w, h) and (0, h)
        'top line
        _cEngineRef.AddCouponOutline(New PointF(0, 0), New PointF(_cEngineRef.CouponSize.Width, 0))
        'right line
        _cEngineRef.AddCouponOutline(New PointF(_cEngineRef.CouponSize.Width, 0), New PointF(_cEngineRef.CouponSize.Width, _cEngineRef.CouponSize.Height))
        'bottom line
        _cEngineRef.AddCouponOutline(New PointF(_cEngineRef.CouponSize.Width, _cEngineRef.CouponSize.Height), New PointF(0, _cEngineRef.CouponSize.Height))
        'left line
        _cEngineRef.AddCouponOutline(New PointF(0, _cEngineRef.CouponSize.Height), New PointF(0, 0))

    End Sub

    ''' <summary>
    ''' Full-stack drill span: the layer numbers of the first and last LayersList entries, used for
    ''' index and stitching holes.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As structHOLELAYER_DATA

        'get the start and end layer for any Drill Hole application
        Dim start_end_Layers As New structHOLELAYER_DATA
        'set the hole start and end layer as the first and last layer
        Dim OuterSurfaceLayer As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        start_end_Layers.StartLayer = OuterSurfaceLayer
        start_end_Layers.EndLayer = OuterSurfaceLayer
        If _cEngineRef.StackupRef.LayersList.Count > 0 Then
            start_end_Layers.StartLayer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
            start_end_Layers.EndLayer = _cEngineRef.StackupRef.LayersList(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return start_end_Layers

    End Function

    ''' <summary>
    ''' Selection sort over a 1-based VB Collection. It reads each item's sort value by name with
    ''' CallByName and compares with late-bound &lt; or &gt;. Instead of swapping, it removes the
    ''' selected item and reinserts it before position i, which shifts the items in between along by
    ''' one. Because the comparison is strict, the first of several equal values is chosen, so items
    ''' with equal values keep their order. Collections with 0 or 1 items are left as they are.
    ''' </summary>
    Public Sub SortCollection(ByVal col As Collection, ByVal psSortPropertyName As String, ByVal pbAscending As Boolean, Optional ByVal psKeyPropertyName As String = "")

        ' Sorts the specified collection by the specified element property
        ' using a simple selection sort.

        ' The collection to sort.
        ' The name of element property to sort by.
        ' True to sort in ascending order, False to sort in descending order.
        ' (Optional) The name of element property to use as a key for
        ' the collection.

        Dim vCurrent As Object
        Dim i As Integer
        Dim j As Integer
        Dim iSelectedIndex As Integer
        Dim vSelectedValue As Object
        Dim vValue As Object
        Dim bIsLess As Boolean

        Dim sKey As String

        Dim bUseKey As Boolean

        ' in keyed mode the key is read again from the item and re-added with it, which works
        ' because the item and its key were removed first
        bUseKey = (psKeyPropertyName <> "")

        ' Run through the collection, just like you're going to do
        ' a Move First.
        For i = 1 To col.Count - 1

            ' Assign the current item to the vCurrent variable.
            vCurrent = col.Item(i)

            ' Copy the selected property value to a variable. This
            ' is more efficient than evaluating this property
            ' returating an object reference every time.
            vSelectedValue = CallByName(vCurrent, psSortPropertyName, CallType.Get)

            ' Save this variable in case you need to swap.
            iSelectedIndex = i

            ' This code has the effect of Running through the collection
            ' for each item.
            For j = i + 1 To col.Count

                ' Assign the current item in the sort to the vCurrent
                ' variable.
                vCurrent = col.Item(j)

                ' Get the selected property value as above.
                vValue = CallByName(vCurrent, psSortPropertyName, CallType.Get)

                ' This line sets the comparison depending on whether
                ' you're sorting in ascending or descending order.
                If pbAscending Then
                    ' the comparison is late-bound on Object values, so the sort property has to
                    ' return values that support < and >
                    bIsLess = (vValue < vSelectedValue)
                Else
                    bIsLess = (vValue > vSelectedValue)
                End If

                ' If you have found a sort candidate, this assumes the
                ' vCurrent object is less than whatever has been previously
                ' found (or the original current item if this is the first
                ' time through
                '. In a Bubble sort, it would swap here, but in a Selection
                ' sort, it simply flags that it has found something less.
                If bIsLess Then
                    vSelectedValue = vValue
                    iSelectedIndex = j
                End If

                vCurrent = Nothing

            Next j

            ' If indeed you have found another item that would be a better
            ' fit in this slot, get vCurrent to refer to this item so it
            ' can be appropriately swapped.
            If iSelectedIndex <> i Then

                vCurrent = col.Item(iSelectedIndex)
                ' Remove followed by Add before i: with values 3, 1, 2 and i = 1, item 2 (value 1)
                ' is removed and reinserted first, giving 1, 3, 2; the next pass moves 2 in front
                ' of 3
                col.Remove(iSelectedIndex)

                If bUseKey Then
                    ' If the collection has a key, be sure to get it before
                    ' you remove the current object from the collection.
                    sKey = CallByName(vCurrent, psKeyPropertyName, CallType.Get)
                    col.Add(vCurrent, sKey, i)
                Else
                    col.Add(vCurrent, , i)
                End If

                vCurrent = Nothing

            End If

            vCurrent = Nothing

        Next i

    End Sub

    ''' <summary>
    ''' Rebuilds this style's error list from the current too-short flag and returns the same
    ''' collection instance each time, so earlier results are overwritten; only meaningful after
    ''' Generate.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection
        'check specific error conditions associated with this particular style and add them to the error collection reference returned from the class
        _ErrorColl.Clear()

        'check to see if structures are too wide and generate error if they are.
        If _blnCouponTooShort = True Then
            ' both the message and the suggested solution are looked up by key in the error
            ' resource; GetString gives Nothing for a key that is not there
            Dim ErrorRef As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(ErrorRef)
        End If

        Return _ErrorColl

    End Function

    ''' <summary>
    ''' Lists every used structure that is neither a regular single-ended nor a regular differential
    ''' type, with its list index and the same reason code Generate uses. Unlike Generate it ignores
    ''' ToBeGenerated, and it reads only the structure list, so it can be called without running
    ''' Generate.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)

        Dim IncompatibleStructsList As New List(Of CUnGeneratedStructure)

        'only structures with a Structure Main Type = any Differential or GSG or GS structure are allowed for this particular style
        For i As Integer = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim struct As CStructure = _cEngineRef.ImpStructuresRef.StructuresUsedList(i)
            Dim structMainType As eSTRUCTURE_MAINTYPE = struct.Structure_MainType
            ' a structure passes if either of the two regular-type checks accepts it, the same
            ' pair Generate uses to pick a builder
            If Not (CStructuresMain.IsTypeOnlyRegularSingleEnded(structMainType).Item1) AndAlso Not (CStructuresMain.IsTypeOnlyRegularDifferential(structMainType).Item1) Then
                IncompatibleStructsList.Add(New CUnGeneratedStructure(i, struct.Structure_ID, struct.Structure_Name, struct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
            End If
        Next

        Return IncompatibleStructsList

    End Function

#End Region

End Class
