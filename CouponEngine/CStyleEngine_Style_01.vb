' Lays out a style-1 impedance test coupon through the shared coupon engine. Each structure marked
' for generation is stacked vertically, and its pads, holes, anti-pads, trace and impedance text
' are emitted on every stack-up layer. The pass then sizes the coupon, fills the plane layers,
' centers the user text and draws the outline. Generate drives the whole pass and must be the
' entry point, because it resets the per-run flags and extents that the per-structure generators
' then update. Each generator records the Y of its signal pads in _sngLastStructureYExtent, which
' Generate reads back to offset the next structure, and widens _sngStructuresRightExtent, which is
' handed to the engine at the end. Signal and ground pad IDs come from two counters that Generate
' advances after every layer call.
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics.CUnits

Partial Public NotInheritable Class CStyleEngine_Style_01

    ''' <summary>
    ''' Engine that owns all geometry lists and settings; every pad, hole, trace and plane is added
    ''' through it rather than kept in this class.
    ''' </summary>
    Private ReadOnly _CEngineRef As CCouponEngine
    ''' <summary>
    ''' Y of the signal pads of the most recently generated structure; Generate copies it into the
    ''' next structure's offset, and StructuresTopExtent exposes it.
    ''' </summary>
    Private _sngLastStructureYExtent As Single = 0.0F
    ''' <summary>
    ''' Largest ground-pad X reached so far in the run; it only grows, and it is written to
    ''' STYLE1_StructuresRight_Extent at the end of Generate.
    ''' </summary>
    Private _sngStructuresRightExtent As Single = 0.0F
    ''' <summary>
    ''' These warning flags are cleared at the start of every Generate call; the two via-hole flags
    ''' are recomputed at its end from the style-1 sizes.
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False
    Private _blnImpTextOutOfCouponBoundary As Boolean = False
    Private _blnImpText_PadCollision As Boolean = False
    Private _blnCopWaveguideSmallerThanHole As Boolean = False
    Private _blnViaHolesLargerThanSignalPads As Boolean = False
    Private _blnViaHolesLargerThanGroundPads As Boolean = False
    Private ReadOnly _ErrorColl As New CCouponError_Collection


    Private _blnCoplanarGroundPadPosition_Alternator As Boolean = False

    ''' <summary>
    ''' Loaded while the instance is being constructed, so a localization assembly that cannot be
    ''' loaded makes the constructor throw rather than a later call.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Reads strings from the CouponErrorStrings resource set inside that assembly.
    ''' </summary>
    Private ReadOnly _locErrorStringResource As Resources.ResourceManager = New Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            Return _CEngineRef
        End Get
    End Property

    Public ReadOnly Property StructuresTopExtent() As Single
        Get
            Return _sngLastStructureYExtent
        End Get
    End Property

    ''' <summary>
    ''' Only the reference is stored; ByRef has no further effect because the parameter is never
    ''' reassigned.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        _CEngineRef = a_CEngRef
    End Sub


    ''' <summary>
    ''' Runs one complete style-1 layout in a fixed order. Structures come first, then
    ''' Generate_CouponSize, because the plane fill and the text centering both read CouponSize. The
    ''' outline, copper thieving and anti-trace sort follow once all structure geometry exists.
    ''' </summary>
    Public Sub Generate()
        Try
            Dim i As Integer

            Dim Conversion_Factor As Single = _CEngineRef.GetCurrentUnitsConversionFactor()
            Dim Signal_ID_Counter As Integer
            Dim Ground_ID_Counter As Integer
            Dim sID_First_To_Be_Generated As Integer = -1
            Dim bln_Is_First_Structure As Boolean = False
            Dim ppntCurrentStructureOffset As PointF
            Dim pEnum_PrevStructTypeA, pEnum_PrevStructTypeB As eSTRUCTURE_MAINTYPE

            CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1

            ' Clearing here keeps results of an earlier run from leaking into this one, since the
            ' same instance can be generated repeatedly.
            _blnImpTextOutOfCouponBoundary = False
            _blnImpText_PadCollision = False
            _blnCouponTooShort = False
            _blnCopWaveguideSmallerThanHole = False
            _blnViaHolesLargerThanSignalPads = False
            _blnViaHolesLargerThanGroundPads = False
            _sngStructuresRightExtent = 0.0F

            _sngLastStructureYExtent = 0.0F

            _sngLastStructureYExtent = 0.0F

            ' Footprints are built before any structure because the generators read pin offsets
            ' from them; comparing with vbNullString through = treats Nothing and an empty string
            ' alike, so either one skips that footprint.
            If (Not CEngineRef.Probe.CurrentSelected_SingleEndedProbe = vbNullString) Then
                CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
            End If

            If (Not CEngineRef.Probe.CurrentSelected_DifferentialProbe = vbNullString) Then
                CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style1()
            End If

            Signal_ID_Counter = 1
            Ground_ID_Counter = 1

            sID_First_To_Be_Generated = -1
            bln_Is_First_Structure = False

            ' Working copy of the first structure's position; X stays fixed for the whole run
            ' while Y advances after each structure.
            ppntCurrentStructureOffset = New PointF(CEngineRef.STYLE1_FirstStructureOffset.X, CEngineRef.STYLE1_FirstStructureOffset.Y)

            ' The first generated structure is compared against None.
            pEnum_PrevStructTypeB = eSTRUCTURE_MAINTYPE.None

            '================================ FIRST ROUND OF TRANSITION STRUCTURES ===================================


            Signal_ID_Counter = 1
            Ground_ID_Counter = 1

            ' Entries are visited in list order; an entry not marked for generation consumes no
            ' IDs and no vertical space.
            For i = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

                If (CEngineRef.ImpStructuresRef.StructuresUsedList(i).ToBeGenerated = True) Then

                    Dim pEnum_CurrentStructMainType As eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_MainType

                    'OFFSET FLIPPING FOR COPLANARSTRIP PROBES
                    If CStructuresMain.IsTypeAnyCoplanarStrips(pEnum_PrevStructTypeB) AndAlso CStructuresMain.IsTypeAnyCoplanarStrips(pEnum_CurrentStructMainType) Then

                        'Flip the left / right offset for coplanar strip probes
                        Flip_CoplanarGroundPadPosition_Alternator_Flag(False)

                    Else
                        ' Two coplanar-strip structures in a row pass False; every other pairing,
                        ' the first structure included, passes True.
                        Flip_CoplanarGroundPadPosition_Alternator_Flag(True)
                    End If

                    ' -1 is a sentinel meaning no structure has been generated yet, so only the
                    ' first marked entry sets the flag; the generators then place that structure
                    ' from the probe footprint instead of adding the inter-structure spacing.
                    If (sID_First_To_Be_Generated = -1) Then
                        sID_First_To_Be_Generated = i
                        bln_Is_First_Structure = True
                    Else
                        bln_Is_First_Structure = False
                    End If

                    ''''''''''''''''''''''''''' STRUCTURES ROUND I '''''''''''''''''''''''''''''''''

                    For Each myLayer As StackLayerData.CLayer In CEngineRef.StackupRef.LayersList

                        ' Every layer of the stack-up is passed to the chosen generator with the
                        ' same offset, and the generator decides per layer which pads, anti-pads,
                        ' trace, holes and text to add. Example: with a four-layer stack-up, a
                        ' first single-ended structure takes signal IDs 1 to 8 and the next one
                        ' starts at 9.
                        If (CStructuresMain.IsTypeOnlyRegularSingleEnded(pEnum_CurrentStructMainType).Item1 = True) Then

                            Generate_SingleEndedStructure(Signal_ID_Counter, Ground_ID_Counter, i, ppntCurrentStructureOffset, myLayer, bln_Is_First_Structure)

                            ' Counters advance once per layer, so every layer gets its own signal and
                            ' ground pad IDs. Single-ended structures use ID and ID+1 for the near and
                            ' far ends.
                            Signal_ID_Counter = Signal_ID_Counter + 2
                            Ground_ID_Counter = Ground_ID_Counter + 2

                        ElseIf (CStructuresMain.IsTypeOnlySingleEndedCoplanarStrips(pEnum_CurrentStructMainType).Item1 = True) Then

                            Generate_SingleEndedCoplanarStripsStructure(Signal_ID_Counter, Ground_ID_Counter, i, ppntCurrentStructureOffset, myLayer, bln_Is_First_Structure)

                            Signal_ID_Counter = Signal_ID_Counter + 2
                            Ground_ID_Counter = Ground_ID_Counter + 2

                        ElseIf (CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(pEnum_CurrentStructMainType).Item1 = True) Then

                            Generate_SingleEndedCoplanarWaveguideStructure(Signal_ID_Counter, Ground_ID_Counter, i, ppntCurrentStructureOffset, myLayer, bln_Is_First_Structure)


                            Signal_ID_Counter = Signal_ID_Counter + 2
                            Ground_ID_Counter = Ground_ID_Counter + 2

                        ElseIf (CStructuresMain.IsTypeOnlyRegularDifferential(pEnum_CurrentStructMainType).Item1 = True) Then
                            ' Is3Or4Pin_Diff_Probe is queried in each branch; if it reports
                            ' neither four nor three pins, nothing is generated for this layer and
                            ' both counters stay unchanged.
                            If (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN) Then

                                Generate_DifferentialStructure_4_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 4

                            ElseIf (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN) Then

                                Generate_DifferentialStructure_3_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                ' Three-pin structures still advance the signal ID counter by 4 but
                                ' the ground ID counter only by 2.
                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 2

                            End If

                        ElseIf (CStructuresMain.IsTypeOnlyDifferentialCoplanarStrips(pEnum_CurrentStructMainType).Item1 = True) Then

                            If (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN) Then

                                Generate_DifferentialCoplanarStripsStructure_4_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 4

                            ElseIf (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN) Then

                                Generate_DifferentialCoplanarStripsStructure_3_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 2

                            End If

                        ElseIf (CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(pEnum_CurrentStructMainType).Item1 = True) Then

                            If (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN) Then

                                Generate_DifferentialCoplanarWaveguideStructure_4_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 4

                            ElseIf (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN) Then

                                Generate_DifferentialCoplanarWaveguideStructure_3_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 2

                            End If

                        ElseIf (CStructuresMain.IsTypeOnlyBroadside(pEnum_CurrentStructMainType) = True) Then

                            If (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN) Then

                                Generate_BroadsideStructure_4_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 4

                            ElseIf (Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN) Then

                                Generate_BroadsideStructure_3_Pin(Signal_ID_Counter, Ground_ID_Counter, i, myLayer, ppntCurrentStructureOffset, bln_Is_First_Structure)

                                Signal_ID_Counter = Signal_ID_Counter + 4
                                Ground_ID_Counter = Ground_ID_Counter + 2

                            End If

                        End If

                    Next

                    ''''''''''''''''''''''''''' STRUCTURES ROUND I '''''''''''''''''''''''''''''''''

                    pEnum_PrevStructTypeB = pEnum_CurrentStructMainType

                    'Offset the next structure so that it doesn't overlay on its predecessor
                    ppntCurrentStructureOffset.Y = _sngLastStructureYExtent

                End If

            Next i

            ' Called before the plane fill and the text placement, which both read CouponSize.
            Generate_CouponSize()

            Generate_Solid_Plane_Layers()

            '==========================================================================================================================
            'TEXT GENERATION
            '============================================================================================================================
            Dim pszText_Generated As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()

            'Center the text at the bottom
            Dim ppntTextOffset As PointF = New PointF((CEngineRef.CouponSize.Width / 2), CEngineRef.CouponSize.Height)
            ' Shifting left by half the text width centers the text horizontally; e.g. a coupon
            ' width of 2000 and a text width of 600 give X = 1000 − 300 = 700, with Y at the
            ' coupon's full height.
            ppntTextOffset.X = ppntTextOffset.X - (pszText_Generated.Width / 2)

            If (CEngineRef.AllText_On_UpperSurfaceLayer_On = True) Then
                ' Top and bottom text share the same offset.
                CEngineRef.Generate_User_Defined_Text_Top_Layer(ppntTextOffset, -1)
            End If

            If (CEngineRef.AllText_On_LowerSurfaceLayer_On = True) Then
                CEngineRef.Generate_User_Defined_Text_Bottom_Layer(ppntTextOffset, -1)
            End If

            '==========================================================================================================================
            'END OF TEXT GENERATION
            '==========================================================================================================================

            Generate_Coupon_Outline()

            If CEngineRef.CopperThievingOn = True Then CEngineRef.Generate_Copper_Thieving_For_Layers()

            ' Sorted only after every anti-pad and anti-trace of the run has been added, so the
            ' layer order holds across all structures.
            _CEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)

            If (_blnImpTextOutOfCouponBoundary = True) Then

                _blnImpTextOutOfCouponBoundary = True

                Select Case _CEngineRef.Units

                    Case eUNITS.MILS

                    Case eUNITS.MILS

                    Case eUNITS.MM

                    Case eUNITS.MM

                End Select

            End If

            ' The comparison is strict: a hole equal in size to the pad leaves the flag False.
            If (CEngineRef.STYLE1_Via_Hole_Size > CEngineRef.STYLE1_Signal_Pad_Size) Then
                _blnViaHolesLargerThanSignalPads = True

            Else
                _blnViaHolesLargerThanSignalPads = False

            End If

            If (CEngineRef.STYLE1_Via_Hole_Size > CEngineRef.STYLE1_Ground_Pad_Size) Then
                _blnViaHolesLargerThanGroundPads = True

            Else
                _blnViaHolesLargerThanGroundPads = False

            End If

            ' Publishes the widest ground-pad X of the run to the engine for use outside this
            ' class.
            CEngineRef.STYLE1_StructuresRight_Extent = _sngStructuresRightExtent

        Catch ex As Exception
            ' Throw without an argument rethrows the caught exception with its original stack
            ' trace.
            Throw
        End Try
    End Sub

    ''' <summary>
    ''' Adds one coupon-wide copper plane on each plane layer and on each mixed layer the engine
    ''' treats as a plane; all other layers are skipped.
    ''' </summary>
    Private Sub Generate_Solid_Plane_Layers()
        For Each lay As StackLayerData.CLayer In CEngineRef.StackupRef.LayersList

            Dim intLayerNumber As Integer = lay.LayerNumber

            If ((lay.LayerType <> StackLayerData.CConstants.eLAYERTYPE.PLANE) AndAlso
                (CEngineRef.IsMixedLayerProcessedAsPlane(lay.LayerNumber) = False)) Then
                Continue For
            End If

            ' The plane is a horizontal strip along the coupon's vertical center whose width
            ' leaves the cutback at top and bottom. Example: height 400, width 1000 and cutback 10
            ' give size 380, start (10, 200) and end (980, 200).
            Dim szPlaneSize As Single = CEngineRef.CouponSize.Height - (CEngineRef.PowerPlane_Edge_Cutback * 2.0F)
            Dim ppntStartPos As PointF = New PointF(0.0F + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
            Dim ppntEndPos As PointF = New PointF(CEngineRef.CouponSize.Width - (CEngineRef.PowerPlane_Edge_Cutback * 2.0F), CEngineRef.CouponSize.Height / 2)
            ' Algebraically this reduces to ppntEndPos.X, which is 980 in the example above.
            Dim szExpansionSideLength As Single = (ppntStartPos.X + (ppntEndPos.X - ppntStartPos.X))

            CEngineRef.AddPlane(ppntStartPos, ppntEndPos, szPlaneSize, szExpansionSideLength, lay.LayerNumber)

        Next

    End Sub

    Private Function IsFirstStructureToBeGenerated(ByVal a_intStructureIndex As Integer) As Boolean

        IsFirstStructureToBeGenerated = Nothing

        Dim intTempStructureID As Integer

        For j As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If (CEngineRef.ImpStructuresRef.StructuresUsedList(j).ToBeGenerated = True) Then

                intTempStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(j).Structure_ID

            End If

        Next

    End Function

    ''' <summary>
    ''' Builds one single-ended structure on one layer. The near signal pad sits at the given
    ''' position, and the near ground pad is offset from it by the probe footprint. A far signal and
    ''' ground pair sits one trace length to the right. Anti-pads are added on plane layers, holes
    ''' on the first layer, the trace on the structure's signal layer, and impedance text on surface
    ''' or inner layers. Generate calls this once per layer with the same position, so every layer
    ''' computes identical coordinates. The near and far ends use IDs pintSignalID and pintSignalID
    ''' + 1, and pintGroundID and pintGroundID + 1.
    ''' </summary>
    Private Sub Generate_SingleEndedStructure(ByVal pintSignalID As Integer,
                                              ByVal pintGroundID As Integer,
                                              ByVal pintStructureIndex As Integer,
                                              ByVal ppntSignalPadPosition As Drawing.PointF,
                                              ByVal pLayer As StackLayerData.CLayer,
                                              ByVal pblnIsFirstStructure As Boolean)


        Dim Conversion_Factor As Single
        Dim sngStructureLeftExtent_X As Single = 0.0F

        Dim pintLayerID As Integer
        Dim LoopCounter As Integer

        Dim pFIRST_Layer As StackLayerData.CLayer
        Dim FREQ As Single
        Dim PRB_SIG_LAYER_ID As Integer

        Dim pEnum_ProbeType As ePROBE_TYPE
        Dim pintProbeGroundCount As Integer
        Dim pintProbeSignalCount As Integer

        Dim pprobeFootprint_GroundPad_Pos As PointF
        Dim pprobeFootprint_GroundPad_Offset As PointF

        Dim pszSignalPad As SizeF

        Dim pSignalTraceWidth As Single

        Dim pGroundPad As CCouponPad_Ground
        Dim pGroundPad_2 As CCouponPad_Ground

        Dim pstructHoleLayers As MConstants_MISC.structHOLELAYER_DATA

        Dim pHolePosition, pHolePosition_2 As PointF

        Dim pintParentStructureID As Integer

        ' Holes are keyed to the first entry of LayersList below.
        pFIRST_Layer = _CEngineRef.StackupRef.LayersList(0)
        Conversion_Factor = _CEngineRef.GetCurrentUnitsConversionFactor()

        'Get the pad data for the signal and ground pad
        pintLayerID = pLayer.LayerNumber

        If (pblnIsFirstStructure = True) Then
            ' The first structure is shifted by the absolute ground-pin Y offset, so a negative
            ' pin offset brings the ground pad back to the starting Y instead of past it. Example:
            ' start Y 50, pin Y −20 and factor 1 give signal Y 70 and ground Y 70 + (−20) = 50.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Math.Abs(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * Conversion_Factor)
        Else
            ' Later structures sit one spacing beyond the previous structure's signal pads,
            ' because Generate set the incoming Y to those pads.
            ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + CEngineRef.STYLE1_SpaceBetweenStructures
        End If

        ' The footprint entry at index 1 supplies the ground pin's offset from the signal pin,
        ' scaled into the current units.
        pprobeFootprint_GroundPad_Offset = New PointF(CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * Conversion_Factor,
                                                   CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * Conversion_Factor)

        pprobeFootprint_GroundPad_Pos = New PointF(ppntSignalPadPosition.X + pprobeFootprint_GroundPad_Offset.X,
                                                   ppntSignalPadPosition.Y + pprobeFootprint_GroundPad_Offset.Y)

        ''''''''' GENERATE PADS ''''''''''

        pSignalTraceWidth = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        ' Start and end layers shared by every via this structure adds.
        pstructHoleLayers = Get_DrillHole_StartEnd_Layer()


        ' Pads on the structure's own signal layer carry its Structure_ID, while pads on every
        ' other layer get -1000 minus that ID; e.g. ID 3 becomes -1003, so both stay tied to the
        ' structure yet remain distinguishable.
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = pintLayerID) Then

            pintParentStructureID = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

        Else

            pintParentStructureID = -1000 - CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

        End If

        'Generate Hole location
        Dim phole_loc As PointF = New PointF(ppntSignalPadPosition.X,
                                             ppntSignalPadPosition.Y)

        Dim phole_loc_2 As PointF = New PointF(pprobeFootprint_GroundPad_Pos.X,
                                               pprobeFootprint_GroundPad_Pos.Y)

        ' The far signal pad lies one trace length to the right of the near one, at the same Y.
        Dim ppntFarSignalPadPosition As PointF = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength,
                                                                     ppntSignalPadPosition.Y)

        ' The far ground pad mirrors the near one, because its X offset is always taken as
        ' positive. With a negative footprint X, the near ground sits left of the near signal pad
        ' and the far ground sits right of the far one. Example: signal X 100, footprint X −30 and
        ' trace length 500 give near ground 70, far signal 600 and far ground 630.
        Dim ppntFarGroundPadPosition As PointF = New PointF(ppntSignalPadPosition.X + CEngineRef.STYLE1_TraceLength + Math.Abs(pprobeFootprint_GroundPad_Offset.X),
                                                                     ppntSignalPadPosition.Y + pprobeFootprint_GroundPad_Offset.Y)


        'save the extents of the structures placed on the coupon
        If (phole_loc_2.X >= _sngStructuresRightExtent) Then
            ' Only ground-pad X values feed the right extent, and the >= test keeps the maximum
            ' over all structures and layers.
            _sngStructuresRightExtent = phole_loc_2.X
        End If

        If (ppntFarGroundPadPosition.X >= _sngStructuresRightExtent) Then
            _sngStructuresRightExtent = ppntFarGroundPadPosition.X
        End If

        ' Left edge of the near ground pad, passed to the text routines below.
        sngStructureLeftExtent_X = phole_loc_2.X - (CEngineRef.STYLE1_Ground_Pad_Size / 2)

        '================================================================================================================
        'ADD SIGNAL ANTI TRACES / ANTI PADS (REFERENCE PLANES)
        '================================================================================================================
        If (pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE) OrElse (CEngineRef.IsMixedLayerProcessedAsPlane(pLayer.LayerNumber) = True) Then

            'Black circles for Transmission structures
            CEngineRef.Add_AntiPad(phole_loc,
                                   MConstants_MISC.eSHAPE.ROUND,
                                   pintSignalID,
                                   CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size,
                                   pintLayerID)

            'Opposite end of trace, add a black circle too
            CEngineRef.Add_AntiPad(ppntFarSignalPadPosition,
                                   MConstants_MISC.eSHAPE.ROUND,
                                   pintSignalID + 1,
                                   CEngineRef.STYLE1_Signal_Pad_Size + CEngineRef.STYLE1_Anti_Pad_Addition_Size,
                                   pintLayerID)

        End If
        '================================================================================================================
        'END ANTI TRACE / ANTI PAD GENERATION
        '================================================================================================================

        pszSignalPad = New SizeF(CEngineRef.STYLE1_Signal_Pad_Size, CEngineRef.STYLE1_Signal_Pad_Size)

        Dim pSignalPad As CCouponPad_Signal

        pSignalPad = New CCouponPad_Signal(pintParentStructureID,
                                           pintSignalID,
                                           phole_loc,
                                           MConstants_MISC.eSHAPE.ROUND,
                                           MConstants_MISC.ePADTYPE.SIGNAL,
                                           pszSignalPad,
                                           pintLayerID)

        ' Each layer call adds its own signal pad at this position, so every layer gets a pad
        ' here.
        CEngineRef.AddPad_Signal(pintParentStructureID,
                               pintSignalID,
                               phole_loc,
                               MConstants_MISC.eSHAPE.ROUND,
                               CEngineRef.STYLE1_Signal_Pad_Size,
                               pintLayerID)

        ' Ground pads are square and signal pads are round; both take their size from the style-1
        ' settings.
        pGroundPad = New CCouponPad_Ground(pintGroundID,
                                           pprobeFootprint_GroundPad_Pos,
                                           MConstants_MISC.eSHAPE.SQUARE,
                                           MConstants_MISC.ePADTYPE.GROUND,
                                           New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size),
                                           pintLayerID)


        CEngineRef.AddPad_Ground(pGroundPad)


        ' Holes are added only while processing the first entry of LayersList, so each via is
        ' added once even though this method runs for every layer.
        If (pintLayerID = pFIRST_Layer.LayerNumber) Then

            CEngineRef.AddHole(phole_loc,
                               CEngineRef.STYLE1_Via_Hole_Size,
                               pstructHoleLayers.StartLayer,
                               pstructHoleLayers.EndLayer,
                               eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(pprobeFootprint_GroundPad_Pos,
                               CEngineRef.STYLE1_Via_Hole_Size,
                               pstructHoleLayers.StartLayer,
                               pstructHoleLayers.EndLayer,
                               eHOLE_TYPE.NORMAL)
        End If

        ' The trace is drawn only on the structure's signal layer, and only when that layer is a
        ' signal layer or a mixed layer the engine treats as signal; pads and holes are still
        ' produced on every layer.
        If (CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1 = pintLayerID) Then

            If ((pLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL) OrElse (CEngineRef.IsMixedLayerProcessedAsSignal(pLayer.LayerNumber) = True)) Then
                CEngineRef.AddTrace(CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID,
                                    phole_loc,
                                    ppntFarSignalPadPosition,
                                    pSignalTraceWidth,
                                    pintLayerID,
                                    MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            End If

        End If


        ' The far signal pad shares the parent ID of the near pad and takes the next signal ID.
        CEngineRef.AddPad_Signal(pintParentStructureID,
                               pintSignalID + 1,
                               ppntFarSignalPadPosition,
                               MConstants_MISC.eSHAPE.ROUND,
                               CEngineRef.STYLE1_Signal_Pad_Size,
                               pintLayerID)

        pGroundPad_2 = New CCouponPad_Ground(pintGroundID + 1,
                                           ppntFarGroundPadPosition,
                                           MConstants_MISC.eSHAPE.SQUARE,
                                           MConstants_MISC.ePADTYPE.GROUND,
                                           New SizeF(CEngineRef.STYLE1_Ground_Pad_Size, CEngineRef.STYLE1_Ground_Pad_Size),
                                           pintLayerID)

        CEngineRef.AddPad_Ground(pGroundPad_2)

        If (pintLayerID = pFIRST_Layer.LayerNumber) Then

            CEngineRef.AddHole(ppntFarSignalPadPosition,
                               CEngineRef.STYLE1_Via_Hole_Size,
                               pstructHoleLayers.StartLayer,
                               pstructHoleLayers.EndLayer,
                               eHOLE_TYPE.NORMAL)

            CEngineRef.AddHole(ppntFarGroundPadPosition,
                               CEngineRef.STYLE1_Via_Hole_Size,
                               pstructHoleLayers.StartLayer,
                               pstructHoleLayers.EndLayer,
                               eHOLE_TYPE.NORMAL)
        End If

        'add impedance text
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso pintLayerID = CEngineRef.StackupRef.FirstLayerNumber Then
            ' Top-surface text is produced only during the call for the stack-up's first layer, so
            ' it is added once per structure.
            Dim strImpedanceString As String = GenerateImpedanceString(pintStructureIndex,
                                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)
            Dim sngTextRightExtent As Single

            ' Returns the X where the text ends, and the arrow is drawn starting from there.
            sngTextRightExtent = GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceString, pintParentStructureID, sngStructureLeftExtent_X, pintLayerID)

            'add in an arrow - add the total string width to the x point
            Dim arrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), arrow, pintParentStructureID, sngStructureLeftExtent_X, pintLayerID)
        End If

        ' Bottom-surface text is produced only during the call for the stack-up's last layer,
        ' using the reversed string routine.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso pintLayerID = CEngineRef.StackupRef.LastLayerNumber Then


            Dim strImpedanceString As String = GenerateImpedanceString(pintStructureIndex,
                                                                   CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0)

            ' The reversed variant takes no layer number, unlike the top-surface call.
            Dim sngTextRightExtent As Single = GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceString, pintParentStructureID, sngStructureLeftExtent_X)

            'add in an arrow - add the total string width to the x point
            Dim arrow As String = "->"
            GenerateGerberStringLines_ArrowSymbol(New PointF(sngTextRightExtent, ppntSignalPadPosition.Y), arrow, pintParentStructureID, sngStructureLeftExtent_X, pintLayerID)
        End If

        ' The setting is checked on every layer call, and the current layer number is passed on to
        ' the inner-layer routine.
        If (CEngineRef.STYLE1_ShowImpedanceTextOnInnerLayers = True) Then
            GenerateText_ImpedanceStrings_InnerLayer(pintLayerID, pintStructureIndex, ppntSignalPadPosition, pintParentStructureID, sngStructureLeftExtent_X)
        End If

        ' The position was passed ByVal, so this field is the only way the shifted Y reaches
        ' Generate, which copies it into the next structure's offset; every layer call writes the
        ' same value.
        _sngLastStructureYExtent = ppntSignalPadPosition.Y

    End Sub

End Class
