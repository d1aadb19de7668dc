' Lays out a test coupon on the shared CCouponEngine: Generate places a reference through-launch,
' divides the coupon into equal-width launch slots, then draws each generatable regular
' differential or single-ended structure at the first slot that earlier structures' traces leave
' free. Pads, holes, antipads, traces, ground contacts and text all go into the engine through its
' Add methods. The class itself keeps only the running right and Y extents, the slot list and the
' too-short flag. Those values later size the coupon, cut planes, draw the outline and place text,
' so Generate must run before CouponTooShort, CheckForErrors or the extent properties mean
' anything.
Option Explicit On
Imports Metrics
Imports ControlledImpedanceStructures
Imports System.Reflection
Imports System.Resources
Imports StackLayerData

''' <summary>
''' Holds no geometry of its own beyond extents and launch slots; every drawing call goes to the
''' engine passed to the constructor. Each Generate call resets the extents, clears the slot list
''' and rebuilds it, so one instance can be regenerated against the same engine.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE

    ''' <summary>
    ''' Engine that receives every drawing call; fixed at construction.
    ''' </summary>
    Private ReadOnly _cEngineRef As CCouponEngine
    ''' <summary>
    ''' Largest Y reached by a launch's footprint entry 1 point. After Generate, this value plus the
    ''' first-structure Y offset is the auto width used by Generate_CouponSize and
    ''' Get_AutoWidth_Size.
    ''' </summary>
    Private _sngLastStructureYExtent As Single = 0

    ''' <summary>
    ''' Right-most X reached so far. The launch generators raise it to their entry-2 X only when
    ''' that X is not smaller. The test-trace drawers overwrite it outright with their final trace
    ''' X, so the last structure drawn decides the value that Generate turns into coupon length.
    ''' </summary>
    Private _sngStructuresRight_Extent As Single
    ''' <summary>
    ''' Set only by Generate_CouponSize; CheckForErrors turns it into the single error this class
    ''' can report.
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False
    Private _blnAllStructuresOnInternalLayers As Boolean = False
    ''' <summary>
    ''' The same collection instance is cleared and refilled by each CheckForErrors call, so a
    ''' collection returned earlier changes on the next call.
    ''' </summary>
    Private ReadOnly _ErrorColl As New CCouponError_Collection
    Private _FirstStructsArrayList As New ArrayList
    Private _ReferenceStructuresColl As New List(Of CStructure)

    ''' <summary>
    ''' Horizontal pitch between launch slots, taken from the probe footprint in SetLauchArea_Width.
    ''' GetLaunchSlotTraceEndsOn also uses it as the width of a slot when mapping an X value back to
    ''' a slot index.
    ''' </summary>
    Private _sngLaunchAreaWidth As Single = 0.0
    ''' <summary>
    ''' Slots at fixed X positions. A slot counts as free while Occupied is -1; otherwise Occupied
    ''' holds the ID of the structure launched there, and StructureLayer and LaunchLayer record
    ''' where it was drawn.
    ''' </summary>
    Private _LaunchSlots As New CGGBLaunchSlotCollection_REV3

    Private ReadOnly _myResources As System.Reflection.Assembly
    Private ReadOnly _locStringResource As System.Resources.ResourceManager
    Private ReadOnly _locErrorStringResource As System.Resources.ResourceManager

    Public ReadOnly Property CouponTooShort() As Boolean
        Get
            Return _blnCouponTooShort
        End Get
    End Property

    Public ReadOnly Property StructuresRightExtent() As Single
        Get
            Return _sngStructuresRight_Extent
        End Get
    End Property

    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            Return _cEngineRef
        End Get
    End Property


    ''' <summary>
    ''' Returns the Y extent boxed as Object, so callers must convert it back to Single.
    ''' </summary>
    Public ReadOnly Property StructuresTopExtent() As Object
        Get
            Return _sngLastStructureYExtent
        End Get
    End Property

    ''' <summary>
    ''' Loads the resource assembly by name while constructing. If that assembly cannot be found,
    ''' Assembly.Load throws and no instance is created.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        _cEngineRef = a_CEngRef
        'Localization Resource
        _myResources = Reflection.Assembly.Load("LocalizationResource")
        _locStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
        ' Error texts come from this second manager. ResourceManager looks resources up on first
        ' use, so a missing resource set surfaces only when CheckForErrors calls GetString.
        _locErrorStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)
    End Sub


    ''' <summary>
    ''' True only for a structure strictly between the first and last stack layer whose type is any
    ''' single-ended or any differential kind. Surface layers give False whatever the type. Example:
    ''' with a stack of layers 1..8, a differential structure on layer 4 gives True, while layer 1
    ''' or layer 8 gives False.
    ''' </summary>
    Private Function IsTypeSET2SEIL_SupportedStructure(ByVal eType As MConstants.eSTRUCTURE_MAINTYPE, layer As Integer) As Boolean
        Dim blnCompatible As Boolean = True

        Dim FirstLayerNum As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim LastLayerNum As Integer = _cEngineRef.StackupRef.LastLayerNumber()

        If layer > FirstLayerNum AndAlso layer < LastLayerNum Then
            blnCompatible = True

            If CStructuresMain.IsTypeAnySingleEnded(eType) OrElse CStructuresMain.IsTypeAnyDifferential(eType) Then
                blnCompatible = True
            Else
                blnCompatible = False
            End If
        Else
            blnCompatible = False
        End If

        Return blnCompatible
    End Function

    'Instance Pair Structures
    Private Function GetFirstInstanceOfStructureIndex_ForLayer(pintLayer As Integer) As Integer
        ' Returns the index in StructuresUsedList of the first entry whose SignalLayer1 equals the
        ' given layer, whose type is regular differential or regular single-ended, and which is
        ' marked ToBeGenerated. Returns -1 when no entry qualifies. Only SignalLayer1 is compared,
        ' so a structure's other layers do not count.
        Dim intFirstStructIndex As Integer = -1

        For i = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If pintLayer = CEngineRef.ImpStructuresRef.StructuresUsedList(i).SignalLayer1 Then
                Dim StructType As MConstants.eSTRUCTURE_MAINTYPE
                StructType = CEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_MainType

                If CStructuresMain.IsTypeOnlyRegularDifferential(StructType).Item1 OrElse CStructuresMain.IsTypeOnlyRegularSingleEnded(StructType).Item1 Then
                    If CEngineRef.ImpStructuresRef.StructuresUsedList(i).ToBeGenerated = True Then
                        intFirstStructIndex = i
                        Exit For
                    End If
                End If
            End If
        Next

        Return intFirstStructIndex
    End Function


    ''' <summary>
    ''' Collects, in stack-list order, the first qualifying structure index of each layer and skips
    ''' layers with none. The helper also accepts regular single-ended types, so single-ended
    ''' structures appear here too. Example: layers 1..4 with hits on layers 2 and 4 only give a
    ''' two-entry list.
    ''' </summary>
    Private Function GetFirstDiffStructureIndex_AllLayers() As ArrayList
        Dim ReturnArrayList As New ArrayList

        For Each inputlayer As CLayer In _CEngineRef.StackupRef.LayersList
            Dim index As Integer = GetFirstInstanceOfStructureIndex_ForLayer(inputlayer.LayerNumber)

            If Not index = -1 Then
                ReturnArrayList.Add(index)
            End If
        Next

        Return ReturnArrayList
    End Function

    ''' <summary>
    ''' Builds the whole coupon in a fixed order that later steps depend on. Footprints must exist
    ''' before any point is read from them. The reference launch must set the right extent before
    ''' BuildLaunchSlots uses it as slot 0's X. All structures must be placed before length and size
    ''' are known, and size must exist before planes, outline and identifier text are drawn. Last,
    ''' antitraces are sorted and incompatible structures are disabled.
    ''' </summary>
    Public Sub Generate()
        Dim NextSignalID As Integer
        _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3

        ' Extents and lists are reset so a second Generate on the same instance does not inherit
        ' the previous layout's right or Y extent.
        _sngStructuresRight_Extent = 0.0
        _sngLastStructureYExtent = 0.0

        _FirstStructsArrayList.Clear()
        _ReferenceStructuresColl.Clear()

        ' Both footprint arrays are rebuilt on the probe. Every launch below reads positions from
        ' ProbeFootPrintArray_ATLAS_GGB_SET2DIL, scaled by the current conversion factor.
        _CEngineRef.Probe.Generate_ATLAS_GGB_SET2DIL_REV3_ProbeFootprint()
        _CEngineRef.Probe.Generate_ATLAS_GGB_SET2DIL_REV3_REVERSE_ProbeFootprint()

        Dim StructType As MConstants.eSTRUCTURE_MAINTYPE
        Dim pntFirstIndexHole As PointF
        ' The reference launch sits at the style's first-structure offset. Test launches later
        ' reuse only its Y and take their X from their slot.
        pntFirstIndexHole = New PointF(_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)

        Generate_Reference_Thru_Launch(pntFirstIndexHole)

        'Add Text Identifier....
        NextSignalID = 1
        ' The reference launch uses signal ID 0 on its pads and 0 and 1 on its antipads. Test
        ' structures therefore start at 3, and each one consumes two IDs.
        NextSignalID = NextSignalID + 2

        ' Slot pitch must be known before the slots are built. The slots are built after the
        ' reference launch, so slot 0 starts at the reference launch's entry-2 X.
        SetLauchArea_Width()
        BuildLaunchSlots()

        Dim intStructureIndex_Temp As Integer = -1

        ' Entries are visited in list order and only those marked ToBeGenerated are placed.
        ' Earlier entries take lower slots, and each choice depends on the traces that earlier
        ' entries have already drawn.
        For i = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim thisCStructure As CStructure = _cEngineRef.ImpStructuresRef.StructuresUsedList(i)

            If True = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).ToBeGenerated Then
                StructType = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_MainType
                Dim StructLayerNum As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).SignalLayer1

                Dim posLK As Object = GetStructure_LaunchLayer(StructLayerNum)

                ' For regular differential structures, surface ones are placed only when their
                ' layer is signal or mixed-as-signal; otherwise they are skipped without being
                ' recorded anywhere. Internal ones always get a slot here, but the drawing routine
                ' adds nothing unless the structure layer is signal-like.
                If CStructuresMain.IsTypeOnlyRegularDifferential(StructType).Item1 Then
                    'diff structures are contained to a launch subset

                    If _cEngineRef.IsSurfaceLayer(StructLayerNum) Then                 'surface
                        If (_cEngineRef.IsSignalLayer(StructLayerNum)) OrElse (_cEngineRef.IsMixedLayerProcessedAsSignal(StructLayerNum)) Then      'is signal layer

                            ' Picks a free slot that no earlier structure's traces reach, then
                            ' places the launch at that slot's X and the common first-structure Y.
                            intStructureIndex_Temp = GetFirstAvailableLaunchSlot(StructLayerNum)
                            pntFirstIndexHole = New PointF(_LaunchSlots.Item(intStructureIndex_Temp).PositionX, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)
                            ' The signal ID is passed by value, so the increment made inside the
                            ' drawer does not come back here. The +2 below keeps IDs in step with
                            ' the two IDs each structure uses.
                            Generate_Differential_SET2DIL_Structure(NextSignalID, i, pntFirstIndexHole, StructLayerNum)
                            NextSignalID = NextSignalID + 2

                            ' Writing the structure ID into the slot is what lets later collision
                            ' checks find this structure's traces. Only this slot is marked; the
                            ' further slots its traces cover are inferred from trace end X. The
                            ' collision check counts only IDs above 0, so an ID of 0 marks the
                            ' slot taken but blocks nothing beyond it.
                            _LaunchSlots.Item(intStructureIndex_Temp).Occupied = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_ID
                            _LaunchSlots.Item(intStructureIndex_Temp).LaunchLayer = GetStructure_LaunchLayer(StructLayerNum)
                            ' GetTotalStructureEndPoint later receives this StructureLayer when
                            ' the slot is checked for collisions.
                            _LaunchSlots.Item(intStructureIndex_Temp).StructureLayer = StructLayerNum
                        End If
                    Else                                                       'internal

                        ' Internal differential structure: the slot selection, placement and slot
                        ' bookkeeping are identical to the surface case, with no layer-type check
                        ' at this level.
                        intStructureIndex_Temp = GetFirstAvailableLaunchSlot(StructLayerNum)
                        pntFirstIndexHole = New PointF(_LaunchSlots.Item(intStructureIndex_Temp).PositionX, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)
                        Generate_Differential_SET2DIL_Structure(NextSignalID, i, pntFirstIndexHole, StructLayerNum)
                        NextSignalID = NextSignalID + 2

                        _LaunchSlots.Item(intStructureIndex_Temp).Occupied = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_ID
                        _LaunchSlots.Item(intStructureIndex_Temp).LaunchLayer = GetStructure_LaunchLayer(StructLayerNum)
                        _LaunchSlots.Item(intStructureIndex_Temp).StructureLayer = StructLayerNum

                    End If


                ElseIf CStructuresMain.IsTypeOnlyRegularSingleEnded(StructType).Item1 Then
                    'SESE structures can be assigned to a slot or just top layer stacked like....., like in big via original style.


                    If _cEngineRef.IsSurfaceLayer(StructLayerNum) Then                 'surface
                        If (_cEngineRef.IsSignalLayer(StructLayerNum)) OrElse (_cEngineRef.IsMixedLayerProcessedAsSignal(StructLayerNum)) Then      'is signal layer

                            intStructureIndex_Temp = GetFirstAvailableLaunchSlot(StructLayerNum)
                            pntFirstIndexHole = New PointF(_LaunchSlots.Item(intStructureIndex_Temp).PositionX, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)
                            Generate_SingleEnded_SET2SEIL_Structure(NextSignalID, i, pntFirstIndexHole, StructLayerNum)
                            NextSignalID = NextSignalID + 2

                            _LaunchSlots.Item(intStructureIndex_Temp).Occupied = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_ID
                            _LaunchSlots.Item(intStructureIndex_Temp).LaunchLayer = GetStructure_LaunchLayer(StructLayerNum)
                            _LaunchSlots.Item(intStructureIndex_Temp).StructureLayer = StructLayerNum

                        End If

                    Else                                                          'internal

                        ' Internal single-ended structure: placed unconditionally, exactly like
                        ' the internal differential case.
                        intStructureIndex_Temp = GetFirstAvailableLaunchSlot(StructLayerNum)

                        pntFirstIndexHole = New PointF(_LaunchSlots.Item(intStructureIndex_Temp).PositionX, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)

                        Generate_SingleEnded_SET2SEIL_Structure(NextSignalID, i, pntFirstIndexHole, StructLayerNum)
                        NextSignalID = NextSignalID + 2

                        _LaunchSlots.Item(intStructureIndex_Temp).Occupied = _cEngineRef.ImpStructuresRef.StructuresUsedList(i).Structure_ID
                        _LaunchSlots.Item(intStructureIndex_Temp).LaunchLayer = GetStructure_LaunchLayer(StructLayerNum)
                        _LaunchSlots.Item(intStructureIndex_Temp).StructureLayer = StructLayerNum

                    End If

                Else
                    ' Any other type is recorded on the engine's incompatible list with its index,
                    ' ID, name and layer. DisableStructuresOnIncompatibleList acts on that list at
                    ' the end of Generate.
                    _CEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(i, thisCStructure.Structure_ID, thisCStructure.Structure_Name, thisCStructure.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
                End If


            End If
        Next

        ' Coupon length is the right extent plus the first-structure X offset, so the same offset
        ' is added again after the last structure. Example: offset X 0.5 and extent 5.2 give
        ' length 5.7.
        _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = _sngStructuresRight_Extent + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.X

        ' Must follow the length assignment, because Generate_CouponSize reads the length back.
        ' Since length already equals extent plus offset, the too-short flag can be set only when
        ' the X offset is negative.
        Generate_CouponSize()

        ' Every plane layer, and every mixed layer processed as plane, gets one rectangle inset by
        ' the cutback; other layers are skipped.
        For i = 0 To _cEngineRef.StackupRef.LayersList.Count - 1

            'planes
            If (_cEngineRef.StackupRef.LayersList(i).LayerType <> CConstants.eLAYERTYPE.PLANE) AndAlso (_cEngineRef.IsMixedLayerProcessedAsPlane(_cEngineRef.StackupRef.LayersList(i).LayerNumber) = False) Then
                ' ignore
            Else
                ' Plane height leaves the cutback at top and bottom. Example: a coupon 6 wide and
                ' 1 high with cutback 0.02 gives height 0.96, UL at (0.02, 0.5) and UR X of 6 −
                ' 0.04 = 5.96.
                Dim sngPlaneHeight As Single = _cEngineRef.CouponSize.Height - (_CEngineRef.PowerPlane_Edge_Cutback * 2)
                Dim pntCutout_UL_Position As New PointF(0.0! + _CEngineRef.PowerPlane_Edge_Cutback, _cEngineRef.CouponSize.Height / 2.0)
                Dim pntCutout_UR_Position As New PointF(_CEngineRef.CouponSize.Width - (_CEngineRef.PowerPlane_Edge_Cutback * 2), _cEngineRef.CouponSize.Height / 2.0)

                ' This sum reduces to the right point's X, so in the example above the length
                ' passed on is 5.96.
                Dim sngPlaneLength As Single = pntCutout_UL_Position.X + (pntCutout_UR_Position.X - pntCutout_UL_Position.X)
                ' Both corner points sit at mid-height of the coupon; height and length are passed
                ' to the engine as separate values.
                _cEngineRef.AddPlane(pntCutout_UL_Position, pntCutout_UR_Position, sngPlaneHeight, sngPlaneLength, _cEngineRef.StackupRef.LayersList(i).LayerNumber)
            End If
        Next

        ' Outline and identifier text need CouponSize and the launch slots, and both are settled
        ' by this point.
        Generate_Coupon_Outline()
        GenerateText_Identifier_Text()

        ' Copper thieving runs after every pad, trace and plane is in place, and only when the
        ' engine's thieving switch is on.
        If CEngineRef.CopperThievingOn = True Then
            CEngineRef.Generate_Copper_Thieving_For_Layers()
        End If

        ' Antitraces are sorted by ascending layer only after all drawing is finished.
        _cEngineRef.Shell_Sort_AntiTraces_By_Layer(MConstants_MISC.eSORT_ORDER.ASCENDING)
        _cEngineRef.DisableStructuresOnIncompatibleList()
    End Sub

    ''' <summary>
    ''' Chooses the surface layer a structure is launched from. A structure on the first or last
    ''' layer launches from its own layer in both modes. Otherwise its layer is compared with half
    ''' the last layer number (floating division): MIN_LENGTH_STUB picks the opposite surface and
    ''' MAX_LENGTH_STUB the near one. Example with 8 layers: layer 3 (≤ 4) gives 8 in MIN and 1 in
    ''' MAX; layer 5 gives 1 in MIN and 8 in MAX. Any other mode leaves the result at Integer's
    ''' default 0.
    ''' </summary>
    Private Function GetStructure_LaunchLayer(pintStructureLayer As Integer) As Integer
        Dim intFirstLayerNumber As Integer = CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayerNumber As Integer = CEngineRef.StackupRef.LastLayerNumber
        Dim intReturnLayerNumber As Integer

        If (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB) Then
            If pintStructureLayer = intFirstLayerNumber Then
                intReturnLayerNumber = intFirstLayerNumber
            ElseIf pintStructureLayer = intLastLayerNumber Then
                intReturnLayerNumber = intLastLayerNumber
            ElseIf pintStructureLayer <= intLastLayerNumber / 2 Then
                intReturnLayerNumber = intLastLayerNumber
            ElseIf pintStructureLayer > intLastLayerNumber / 2 Then
                intReturnLayerNumber = intFirstLayerNumber
            End If
        End If

        If _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB Then
            If pintStructureLayer = intFirstLayerNumber Then
                intReturnLayerNumber = intFirstLayerNumber
            ElseIf pintStructureLayer = intLastLayerNumber Then
                intReturnLayerNumber = intLastLayerNumber
            ElseIf pintStructureLayer <= intLastLayerNumber / 2 Then
                intReturnLayerNumber = intFirstLayerNumber
            ElseIf pintStructureLayer > intLastLayerNumber / 2 Then
                intReturnLayerNumber = intLastLayerNumber
            End If
        End If
        Return intReturnLayerNumber
    End Function

    ''' <summary>
    ''' Takes the left-most slot marked free (-1), then steps right one slot at a time while any
    ''' placed structure's traces reach the candidate. Example: slot 0 holds a structure whose
    ''' traces end inside slot 2; the first free slot is 1, slots 1 and 2 collide, so 3 is returned.
    ''' </summary>
    Private Function GetFirstAvailableLaunchSlot(pintCurrentStructureLayer As Integer) As Integer
        Dim intCurrentStructure_LaunchLayer As Integer = GetStructure_LaunchLayer(pintCurrentStructureLayer)
        Dim intFirstAvailableSlot As Integer = -1
        Dim blnFinal_FreeSlotFound As Boolean

        ' Stops at the first slot whose Occupied is -1. Occupied slots further right are dealt
        ' with by the collision walk, since an occupied slot always lies inside its own
        ' structure's range.
        For slot = 0 To (_LaunchSlots.Count - 1)
            If _LaunchSlots(slot).Occupied = -1 Then
                intFirstAvailableSlot = slot
                Exit For
            End If
        Next

        blnFinal_FreeSlotFound = False
        ' Each step re-scans the whole slot list, so the loop ends at the first slot that lies
        ' outside every occupied range.
        Do While blnFinal_FreeSlotFound = False
            If CheckLaunchLayer_Collision_WithStructureTrace(intFirstAvailableSlot, intCurrentStructure_LaunchLayer) Then
                intFirstAvailableSlot = intFirstAvailableSlot + 1
            Else
                blnFinal_FreeSlotFound = True
                Exit Do
            End If
        Loop

        Return intFirstAvailableSlot
    End Function

    ''' <summary>
    ''' Walks from the given layer down to layer 1, collecting signal and mixed-as-signal layers. It
    ''' stops at the first plane or mixed-as-plane layer, which is not included. Layers of neither
    ''' kind are passed over without stopping. A layer of 1 or less gives an empty list. Example:
    ''' layer 4 signal, 3 signal, 2 plane gives [4, 3].
    ''' </summary>
    Private Function GetActiveLayers(pintCurrentStructureLayer As Integer) As ArrayList
        'active layer list for area we need to check....
        Dim arrActiveLayers As New ArrayList

        If pintCurrentStructureLayer > 1 Then
            For lyr As Integer = pintCurrentStructureLayer To 1 Step -1
                If (_CEngineRef.IsSignalLayer(lyr) OrElse _CEngineRef.IsMixedLayerProcessedAsSignal(lyr)) Then ''is a Signal or surface layer
                    arrActiveLayers.Add(lyr)
                ElseIf _CEngineRef.IsPlaneLayer(lyr) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(lyr) Then
                    Exit For
                End If
            Next

        End If

        Return arrActiveLayers
    End Function

    ''' <summary>
    ''' Linear membership test of a layer number in an ArrayList of boxed integers; CInt unboxes
    ''' each entry before comparing.
    ''' </summary>
    Private Function IsStructurePartOfRegion(ByRef arrActiveLayers As ArrayList, pSlotLayer As Integer) As Boolean
        Dim isIn As Boolean = False

        For ix As Integer = 0 To arrActiveLayers.Count - 1
            If pSlotLayer = CInt(arrActiveLayers(ix)) Then
                isIn = True
                Exit For
            End If
        Next

        Return isIn
    End Function

    ''' <summary>
    ''' For each occupied slot i (ID above 0), finds the farthest trace end X of the structure
    ''' launched there and maps it to a slot index. A collision is reported when the candidate lies
    ''' between i and that end slot, inclusive. Example: slot 2 holds a structure whose traces end
    ''' in slot 4, so candidates 2, 3 and 4 collide and 5 does not. An end X that maps to -1 blocks
    ''' nothing.
    ''' </summary>
    Private Function CheckLaunchLayer_Collision_WithStructureTrace(pintFreeSlot As Integer, pintCurrentStructure_LaunchLayer As Integer) As Boolean
        Dim blnCollisionDetected As Boolean = False

        For i = 0 To _LaunchSlots.Count - 1
            If _LaunchSlots.Item(i).Occupied > 0 Then
                Dim sngSurfaceTrace_EndPointsX As Single = GetTotalStructureEndPoint(_LaunchSlots.Item(i).Occupied, _LaunchSlots.Item(i).StructureLayer)
                Dim intTraceEndLaunchSlotNum As Integer = GetLaunchSlotTraceEndsOn(sngSurfaceTrace_EndPointsX)
                If pintFreeSlot <= intTraceEndLaunchSlotNum AndAlso pintFreeSlot >= i Then
                    blnCollisionDetected = True
                    Exit For
                End If
            End If
        Next

        Return blnCollisionDetected
    End Function

    Private Sub Generate_ATLAS_Deskew_Launch_AllLayers(ByVal pintSignalID As Integer, ByRef ppntFirstIndexHole As PointF)
    End Sub


    ''' <summary>
    ''' Turns the probe footprint into absolute positions for the reference launch and draws it
    ''' through Add_Reference_Thru_Launch. Afterwards it raises the Y extent to the entry-1 point
    ''' and the right extent to the entry-2 X. The origin is only read here.
    ''' </summary>
    Private Sub Generate_Reference_Thru_Launch(ByRef ppntFirstIndexHole As PointF)

        Dim sngConvert As Single = _CEngineRef.GetCurrentUnitsConversionFactor

        ' Each point is the origin plus the footprint entry times the conversion factor. Example:
        ' origin (0.5, 0.3), entry (0.1, 0.2) and factor 1 give (0.6, 0.5).
        Dim pntSig1_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngConvert))
        Dim pntSig2_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngConvert))
        Dim pntIndexHole1_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngConvert))
        Dim pntIndexHole2_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngConvert))
        Dim pntIndexHole3_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngConvert))
        Dim pntIndexHole4_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngConvert))
        Dim pntStitchingHole_1_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngConvert))
        Dim pntStitchingHole_2_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngConvert))
        Dim pntStitchingHole_3_Ref As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngConvert))


        Dim pntDeskewIC_Hole_Ref As New Point(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngConvert))
        Dim pntBSTV_High_Hole_Ref As New Point(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngConvert))
        Dim pntBSTV_Low_Hole_Ref As New Point(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngConvert))


        Dim intTopLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim intBottomLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber

        ' Arguments bind by position. The callee's pntSig1_Ref and pntSig2_Ref receive footprint
        ' entries 7 and 8, its four index-hole parameters receive entries 0 to 3, and its three
        ' stitching-hole parameters receive entries 4, 5 and 6.
        Add_Reference_Thru_Launch(pntStitchingHole_2_Ref, pntStitchingHole_3_Ref, pntSig1_Ref, pntSig2_Ref, pntIndexHole1_Ref, pntIndexHole2_Ref, pntIndexHole3_Ref, pntIndexHole4_Ref, pntStitchingHole_1_Ref)

        ' Extents only grow here; the comparisons keep any earlier, larger value.
        If pntSig2_Ref.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pntSig2_Ref.Y
        End If

        If pntIndexHole1_Ref.X >= _sngStructuresRight_Extent Then
            _sngStructuresRight_Extent = pntIndexHole1_Ref.X
        End If
    End Sub

    ''' <summary>
    ''' Places one differential launch at the given origin, using the same footprint entries as the
    ''' reference launch. It reads W1 and S1 from the structure list and hands everything to the
    ''' differential drawer. Extents are updated afterwards, so the entry-2 X comparison takes
    ''' effect only when the drawer left a smaller right extent.
    ''' </summary>
    Private Sub Generate_Differential_SET2DIL_Structure(ByVal pintSignalID As Integer, ByVal pintStructureIndex As Integer, ByVal ppntFirstIndexHole As PointF, pintStructureLayer As Integer)
        Dim sngConvert As Single = _cEngineRef.GetCurrentUnitsConversionFactor

        Dim pntSig1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngConvert))
        Dim pntSig2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngConvert))
        Dim pntIndexHole1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngConvert))
        Dim pntIndexHole2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngConvert))
        Dim pntIndexHole3_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngConvert))
        Dim pntIndexHole4_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngConvert))
        Dim pntStitchingHole_1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngConvert))
        Dim pntStitchingHole_2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngConvert))
        Dim pntStitchingHole_3_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngConvert))


        Dim pntDeskewIC_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngConvert))
        Dim pntBSTV_High_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngConvert))
        Dim pntBSTV_Low_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngConvert))


        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngS1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        Dim intStructureID As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

        ' By position, the drawer's two signal points get entries 7 and 8, its index holes entries
        ' 0 to 3, its stitching holes entries 4 to 6, its two lead-in vias entries 9 and 11, and
        ' its ground-return via entry 10. pintSignalID is a ByVal copy here, so the drawer's
        ' increment stays local.
        Add_Test_LaunchPads_Traces_Differential(intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, pntStitchingHole_2_Test, pntStitchingHole_3_Test, pntSig1_Test, pntSig2_Test, pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntDeskewIC_Hole_Test, pntBSTV_Low_Hole_Test, pntBSTV_High_Hole_Test, sngW1, sngS1)

        If pntSig2_Test.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pntSig2_Test.Y
        End If

        If pntIndexHole1_Test.X >= _sngStructuresRight_Extent Then
            _sngStructuresRight_Extent = pntIndexHole1_Test.X
        End If
    End Sub

    ''' <summary>
    ''' Same as the differential generator, except that it passes
    ''' Loss_Structure_SET2SEIL_Trace_Separation where the differential one passes S1. Footprint
    ''' entries reach the drawer in the same positional order.
    ''' </summary>
    Private Sub Generate_SingleEnded_SET2SEIL_Structure(ByVal pintSignalID As Integer, ByVal pintStructureIndex As Integer, ByVal ppntFirstIndexHole As PointF, pintStructureLayer As Integer)
        Dim sngConvert As Single = _cEngineRef.GetCurrentUnitsConversionFactor

        Dim pntSig1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngConvert))
        Dim pntSig2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngConvert))
        Dim pntIndexHole1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngConvert))
        Dim pntIndexHole2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngConvert))
        Dim pntIndexHole3_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(4).Position.Y * sngConvert))
        Dim pntIndexHole4_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(5).Position.Y * sngConvert))
        Dim pntStitchingHole_1_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(6).Position.Y * sngConvert))
        Dim pntStitchingHole_2_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(7).Position.Y * sngConvert))
        Dim pntStitchingHole_3_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(8).Position.Y * sngConvert))


        Dim pntDeskewIC_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(9).Position.Y * sngConvert))
        Dim pntBSTV_High_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(10).Position.Y * sngConvert))
        Dim pntBSTV_Low_Hole_Test As New PointF(ppntFirstIndexHole.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.X * sngConvert), ppntFirstIndexHole.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(11).Position.Y * sngConvert))


        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngSET2SEIL_Trace_Separation As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_SET2SEIL_Trace_Separation

        Dim intStructureID As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

        Add_Test_LaunchPads_Traces_SingleEnded(intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, pntStitchingHole_2_Test, pntStitchingHole_3_Test, pntSig1_Test, pntSig2_Test, pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntDeskewIC_Hole_Test, pntBSTV_Low_Hole_Test, pntBSTV_High_Hole_Test, sngW1, sngSET2SEIL_Trace_Separation)

        If pntSig2_Test.Y > _sngLastStructureYExtent Then
            _sngLastStructureYExtent = pntSig2_Test.Y
        End If

        If pntIndexHole1_Test.X >= _sngStructuresRight_Extent Then
            _sngStructuresRight_Extent = pntIndexHole1_Test.X
        End If
    End Sub

    'Loss Model Structures
    Private Sub Add_Reference_Thru_Launch(pntSig1_Ref As PointF, pntSig2_Ref As PointF, pntIndexHole1_Ref As PointF, pntIndexHole2_Ref As PointF, pntIndexHole3_Ref As PointF, pntIndexHole4_Ref As PointF,
                                          pntStitchingHole_1_Ref As PointF, pntStitchingHole_2_Ref As PointF, pntStitchingHole_3_Ref As PointF)
        ' Draws the reference through-launch across the whole stack with the structure layer fixed
        ' at 1. The first stack layer gets four index holes; plane layers get their antipads;
        ' every layer gets ground-contact and stitching pads; layer 1 gets two signal pads joined
        ' by one trace. Pads and traces here use structure ID -1, which no slot holds, so
        ' GetTotalStructureEndPoint never counts them.
        Dim intFirstStackLayer As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastStackLayer As Integer = _CEngineRef.StackupRef.LastLayerNumber

        Dim intStructureLayer As Integer = 1

        'Via Holes
        'SIg1
        'SIg2
        'IH1
        'IH2
        'IH3
        'IH4

        'Stitching Via Holes
        'SH1
        'SH2
        'SH3
        Dim holeStartEndLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        ' Index-hole diameter is a fixed 0.05 scaled by the conversion factor. Plane antipads use
        ' 110% of it plus the style's antipad addition. Example: factor 1 gives a hole of 0.05 and
        ' an antipad of 0.055 plus the addition.
        Dim sngViaHole_HoleSize As Single = 0.05F * _cEngineRef.GetCurrentUnitsConversionFactor

        For i = intFirstStackLayer To intLastStackLayer
            Dim lyrNum As Integer = i
            'Drill Holes
            If lyrNum = intFirstStackLayer Then
                _CEngineRef.AddHole(pntIndexHole1_Ref, sngViaHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _CEngineRef.AddHole(pntIndexHole2_Ref, sngViaHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _CEngineRef.AddHole(pntIndexHole3_Ref, sngViaHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                _CEngineRef.AddHole(pntIndexHole4_Ref, sngViaHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
            End If

            ' Plane and mixed-as-plane layers get round antipads at the four index holes on every
            ' pass; signal layers get none.
            If _CEngineRef.IsPlaneLayer(lyrNum) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(lyrNum) Then
                Dim sngPlane_HoleSize As Single = CSng(sngViaHole_HoleSize + (sngViaHole_HoleSize * 0.1))
                Dim sngPlane_AntiPadAddition As Single = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size

                _cEngineRef.Add_AntiPad(pntIndexHole1_Ref, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                _cEngineRef.Add_AntiPad(pntIndexHole2_Ref, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                _cEngineRef.Add_AntiPad(pntIndexHole3_Ref, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                _cEngineRef.Add_AntiPad(pntIndexHole4_Ref, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
            End If

            'ground contact area of index holes & stithcing holes
            GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Ref, pntIndexHole2_Ref, pntIndexHole3_Ref, pntIndexHole4_Ref, pntStitchingHole_1_Ref, pntStitchingHole_2_Ref, pntStitchingHole_3_Ref, lyrNum, intStructureLayer)

            ' Launch pads are a fixed 0.012 by 0.008, scaled. Their antipads are twice the width
            ' and three times the height.
            Dim pin1_pin2_pad_size As New Drawing.SizeF(0.012F * CEngineRef.GetCurrentUnitsConversionFactor, 0.008F * CEngineRef.GetCurrentUnitsConversionFactor)
            ' Only the fixed structure layer 1 gets the pads and the through trace. If that layer
            ' is plane-like, the pads also get rectangular antipads with signal IDs 0 and 1.
            If intStructureLayer = lyrNum Then
                Dim intRefSignalID As Integer = 0
                'add launcher signal pads
                _CEngineRef.AddPad_Signal_Rect(-1, pntSig1_Ref, MConstants_MISC.eSHAPE.RECTANGLE, intRefSignalID, pin1_pin2_pad_size, intStructureLayer)
                _CEngineRef.AddPad_Signal_Rect(-1, pntSig2_Ref, MConstants_MISC.eSHAPE.RECTANGLE, intRefSignalID, pin1_pin2_pad_size, intStructureLayer)

                If CEngineRef.StackupRef.GetLayerType_ByNumber(intStructureLayer) = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayer) Then
                    _CEngineRef.Add_AntiPad(pntSig1_Ref, MConstants_MISC.eSHAPE.RECTANGLE, intRefSignalID, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), intStructureLayer)
                    _CEngineRef.Add_AntiPad(pntSig2_Ref, MConstants_MISC.eSHAPE.RECTANGLE, intRefSignalID + 1, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), intStructureLayer)
                End If
            End If

            'add test traces

            'find out if pin 1 or pin 2 occurs on this layer
            If intStructureLayer = lyrNum Then
                'add 2 launcher traces

                'add thru launch traces for both pins
                Dim lyr As Integer = lyrNum
                Dim sngRef_Thru_TraceWidth As Single = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Ref_Thru_TraceWidth

                ' Each trace end is moved by half the trace width in Y, Sig1 by plus and Sig2 by
                ' minus, before the two points are joined. Example: width 0.01, Sig1 Y 0.2 and
                ' Sig2 Y 0.3 give a trace from Y 0.205 to 0.295, with each end keeping its own X.
                Dim lpSig1_MidPoint As New PointF(pntSig1_Ref.X, pntSig1_Ref.Y + sngRef_Thru_TraceWidth / 2)
                Dim lpSig2_MidPoint As New PointF(pntSig2_Ref.X, pntSig2_Ref.Y - sngRef_Thru_TraceWidth / 2)

                _CEngineRef.AddTrace(-1, lpSig1_MidPoint, lpSig2_MidPoint, sngRef_Thru_TraceWidth, lyr, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                ' When layer 1 is plane-like, one rectangular antipad is cut right of Sig2. In X
                ' it spans from one pad width to two pad widths past Sig2. In Y it runs from half
                ' the shorting width below stitching hole 1 to half above stitching hole 3. The
                ' position passed is the rectangle centre. Example: Sig2 X 1.0 and pad width 0.012
                ' give X 1.012 to 1.024, centre 1.018.
                If _CEngineRef.IsPlaneLayer(intStructureLayer) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayer) Then
                    Dim sngGroundReturn_AntiPad_Size As Single = 220
                    Dim sngTraceBusShortingWidth As Single = 0.01F * CEngineRef.GetCurrentUnitsConversionFactor
                    Dim sngAngle As Single = sngGroundReturn_AntiPad_Size / 100.0


                    Dim sngY1 As Single
                    Dim sngY2 As Single
                    Dim sngY3 As Single
                    Dim sngY4 As Single
                    Dim sngX1 As Single
                    Dim sngX2 As Single
                    Dim sngX3 As Single
                    Dim sngX4 As Single


                    sngY1 = pntStitchingHole_3_Ref.Y + sngTraceBusShortingWidth / 2
                    sngX1 = (pntSig2_Ref.X) + pin1_pin2_pad_size.Width

                    sngY2 = pntStitchingHole_1_Ref.Y - sngTraceBusShortingWidth / 2
                    sngX2 = (pntSig2_Ref.X) + pin1_pin2_pad_size.Width * 2


                    sngY3 = sngY1
                    sngX3 = sngX1

                    sngY4 = sngY2
                    sngX4 = sngX2


                    Dim padSizeBusShort As New SizeF(sngX2 - sngX1, sngY1 - sngY2)
                    Dim padPositionBusShort As New Drawing.PointF(sngX1 + padSizeBusShort.Width / 2, sngY2 + padSizeBusShort.Height / 2)


                    _cEngineRef.Add_AntiPad(padPositionBusShort, MConstants_MISC.eSHAPE.RECTANGLE, 0, New SizeF(padSizeBusShort.Width, padSizeBusShort.Height), lyr)
                End If
            End If
        Next
    End Sub


    'Test Structures
    Private Sub Add_Test_LaunchPads_Traces_Differential(ByVal pintStructureID As Integer, pintStructureIndex As Integer, ByRef pintSignalID As Integer, pintStructureLayer As Integer, pntSig1_Test As PointF, pntSig2_Test As PointF, pntIndexHole1_Test As PointF, pntIndexHole2_Test As PointF, pntIndexHole3_Test As PointF, pntIndexHole4_Test As PointF,
                                                        pntStitchingHole_1_Test As PointF, pntStitchingHole_2_Test As PointF, pntStitchingHole_3_Test As PointF, pntProbeExit_LeadIn_Via1 As PointF, pntProbeExit_LeadIn_Via2 As PointF, pntGroundReturnVia As PointF, sngW1 As Single, sngS1 As Single)

        ' Draws one differential test structure layer by layer, but only when its structure layer
        ' is signal or mixed-as-signal; otherwise nothing is added even though Generate has taken
        ' a slot. The first layer gets index holes and impedance text. Planes get antipads, every
        ' layer gets ground contacts, and the launch layer gets both pads. The structure layer
        ' gets via lead-ins (internal) or pad stubs (surface), then straight or fibre-weave
        ' traces.
        Dim intFirstStackLayer As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastStackLayer As Integer = _CEngineRef.StackupRef.LastLayerNumber

        ' Launch layer comes from the stub mode. For a structure on the first or last layer it
        ' equals the structure layer, and that equality is what selects the surface branch below.
        Dim pintCurrentLayerNumber As Integer = GetStructure_LaunchLayer(pintStructureLayer)


        Dim sngViaHole_HoleSize As Single
        Dim sngSignalPad_Size As Single
        Dim sngAntiPad_AdditionalSize As Single
        Dim sngTraceWidth_ProbeExit As Single
        Dim sngTraceWidth_LeadIn As Single

        ' Declared Single but converted with CInt when the hole range is built, so fractional
        ' values round to the nearest layer, with ties going to even.
        Dim Loss_Structure_Via_Hole_Layer_Start, Loss_Structure_Via_Hole_Layer_End As Single

        ' Index holes span from the first to the last entry of the stack list, independent of the
        ' structure's own via range.
        Dim holeStartEndLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        sngTraceWidth_ProbeExit = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        sngTraceWidth_LeadIn = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In

        sngSignalPad_Size = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        sngAntiPad_AdditionalSize = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        sngViaHole_HoleSize = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Loss_Structure_Via_Hole_Layer_Start = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Loss_Structure_Via_Hole_Layer_End = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End


        ' Index holes use the same fixed 0.05 (scaled) as the reference launch, separate from the
        ' structure's own via hole size read above.
        Dim sngIndexHole_HoleSize As Single = 0.05F * _cEngineRef.GetCurrentUnitsConversionFactor


        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            For i = intFirstStackLayer To intLastStackLayer

                Dim lyrNum As Integer = i

                'Drill Holes
                If lyrNum = intFirstStackLayer Then
                    _CEngineRef.AddHole(pntIndexHole1_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole2_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole3_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole4_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    ' Impedance text is added once per structure, during the first-layer pass,
                    ' next to index hole 4's position.
                    GenerateText_Impedance_Text(pintStructureIndex, pintStructureID, pntIndexHole4_Test)
                End If

                Dim sngPlane_HoleSize As Single = CSng(sngIndexHole_HoleSize + (sngIndexHole_HoleSize * 0.1))
                If _cEngineRef.IsPlaneLayer(lyrNum) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(lyrNum) Then
                    Dim sngPlane_AntiPadAddition As Single = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size

                    _cEngineRef.Add_AntiPad(pntIndexHole1_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole2_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole3_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole4_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                End If

                GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntStitchingHole_2_Test, pntStitchingHole_3_Test, lyrNum, pintStructureLayer)

                Dim pin1_pin2_pad_size As New Drawing.SizeF(0.012F * CEngineRef.GetCurrentUnitsConversionFactor, 0.008F * CEngineRef.GetCurrentUnitsConversionFactor)
                ' Launch pads take IDs n and n+1 through the ByRef increment. The antipads below
                ' are given the already advanced ID and that ID plus one, so they carry n+1 and
                ' n+2.
                If pintCurrentLayerNumber = lyrNum Then

                    'add launcher signal pads
                    _CEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig1_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, pin1_pin2_pad_size, pintCurrentLayerNumber)
                    pintSignalID = pintSignalID + 1
                    _CEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig2_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, pin1_pin2_pad_size, pintCurrentLayerNumber)

                    If CEngineRef.StackupRef.GetLayerType_ByNumber(pintCurrentLayerNumber) = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintCurrentLayerNumber) Then
                        _CEngineRef.Add_AntiPad(pntSig1_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), pintCurrentLayerNumber)
                        _CEngineRef.Add_AntiPad(pntSig2_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), pintCurrentLayerNumber)
                    End If
                End If

                If pintStructureLayer = lyrNum Then
                    ' A layer strictly between the first and last stack layer counts as internal.
                    ' Such structures are reached from the launch layer through vias.
                    If (lyrNum > intFirstStackLayer AndAlso lyrNum < intLastStackLayer) Then   'on an internal layer

                        ' The via stack runs between the structure's own loss via start and end
                        ' layers, not across the whole stack.
                        Dim HoleLayerData As New MConstants_MISC.structHOLELAYER_DATA()
                        HoleLayerData.StartLayer = CInt(Loss_Structure_Via_Hole_Layer_Start)
                        HoleLayerData.EndLayer = CInt(Loss_Structure_Via_Hole_Layer_End)

                        ' The two signal vias get antipads on plane layers. The third via is
                        ' flagged as ground return, so it gets pads but planes are not cleared
                        ' around it.
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via1, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via2, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntGroundReturnVia, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, True)

                        'add probe exit straight trace  from thru_sig to leadin_via 
                        Dim sngYOffset As Single = 0.00886F * _cEngineRef.GetCurrentUnitsConversionFactor
                        ' Probe-exit traces first run a fixed 0.00886 (scaled) in +X from each
                        ' launch pad, then bend to their lead-in via, all on the launch layer.
                        Dim pntSig1_Y_Offseted As New PointF(pntSig1_Test.X + sngYOffset, pntSig1_Test.Y)
                        Dim pntSig2_Y_Offseted As New PointF(pntSig2_Test.X + sngYOffset, pntSig2_Test.Y)

                        'from index hole 1 to leadin_via1
                        CEngineRef.AddTrace(pintStructureID, pntSig1_Test, pntSig1_Y_Offseted, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntSig2_Test, pntSig2_Y_Offseted, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'add via lead_in tack from leadin_via to leadin_via
                        Dim p1, p2 As PointF
                        p1 = pntProbeExit_LeadIn_Via1 : p2 = pntProbeExit_LeadIn_Via2
                        CEngineRef.AddTrace(pintStructureID, pntSig1_Y_Offseted, p1, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntSig2_Y_Offseted, p2, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                        ' Y midpoint of the two launch pads; the angled lead-ins converge on it.
                        ' Example: pads at Y 0.2 and 0.3 give a centre of 0.25.
                        Dim sngVerticalCentreOfPair As Single = pntSig1_Test.Y + ((pntSig2_Test.Y - pntSig1_Test.Y) / 2)
                        ' The offset is computed once from via 1 and applied to via 2 with its Y
                        ' sign flipped. The two lead-ins are therefore mirror images, and they end
                        ' W1+S1 apart only when via 2 mirrors via 1 about the pair centre.
                        Dim pntDiffPairLaunchOffset As PointF = Get_FeedIn_AngledTrace_EndPoint_OffsetPosition(pntProbeExit_LeadIn_Via1, sngS1, sngW1, sngVerticalCentreOfPair)
                        Dim pntLeadInVia1_LeadInTrace1_End As New PointF(pntProbeExit_LeadIn_Via1.X + pntDiffPairLaunchOffset.X, pntProbeExit_LeadIn_Via1.Y + pntDiffPairLaunchOffset.Y)
                        Dim pntLeadInVia2_LeadInTrace2_End As New PointF(pntProbeExit_LeadIn_Via2.X + pntDiffPairLaunchOffset.X, pntProbeExit_LeadIn_Via2.Y - pntDiffPairLaunchOffset.Y)

                        ' Lead-in traces are drawn on the structure layer (lyrNum), while the
                        ' probe-exit traces above are on the launch layer.
                        CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via1, pntLeadInVia1_LeadInTrace1_End, sngTraceWidth_LeadIn, lyrNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via2, pntLeadInVia2_LeadInTrace2_End, sngTraceWidth_LeadIn, lyrNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'Add PlaneCutout
                        If _cEngineRef.IsPlaneLayer(pintCurrentLayerNumber) OrElse _CEngineRef.IsMixedLayerProcessedAsPlane(pintCurrentLayerNumber) Then

                            'GROUND ANTIPAD OUTSIDE APERTURES
                            Dim sngGroundReturn_AntiPad_Size As Single = 220

                            Dim sngAngle As Single = sngGroundReturn_AntiPad_Size / 100.0
                            Dim sngTraceBusShortingWidth As Single = 0.01F * CEngineRef.GetCurrentUnitsConversionFactor

                            Dim sngY1 As Single
                            Dim sngY2 As Single
                            Dim sngY3 As Single
                            Dim sngY4 As Single
                            Dim sngX1 As Single
                            Dim sngX4 As Single

                            ' When the launch layer is plane-like, one rectangle is cleared from
                            ' one pad width right of Sig2 to half a signal pad right of via 1. Its
                            ' Y range is the wider of the Sig2 pad's extent and the span between
                            ' via 1's and via 2's pad edges. Example: pad edges at 0.196 and 0.204
                            ' with via pad edges at 0.15 and 0.35 give top 0.35 and bottom 0.15.
                            sngY1 = pntSig2_Test.Y + pin1_pin2_pad_size.Height / 2
                            sngX1 = (pntSig2_Test.X) + pin1_pin2_pad_size.Width

                            sngY2 = pntSig2_Test.Y - pin1_pin2_pad_size.Height / 2

                            'back bus short
                            sngY3 = pntProbeExit_LeadIn_Via2.Y + sngSignalPad_Size / 2

                            sngY4 = pntProbeExit_LeadIn_Via1.Y - sngSignalPad_Size / 2
                            sngX4 = pntProbeExit_LeadIn_Via1.X + sngSignalPad_Size / 2

                            Dim sngTopY As Single = 0.0
                            Dim sngBottomY As Single = 0.0

                            If sngY1 > sngY3 Then
                                sngTopY = sngY1
                            Else
                                sngTopY = sngY3
                            End If

                            If sngY2 < sngY4 Then
                                sngBottomY = sngY2
                            Else
                                sngBottomY = sngY4
                            End If


                            Dim padSizeBusShort As New SizeF(sngX4 - sngX1, sngTopY - sngBottomY)
                            Dim padPositionBusShort As New Drawing.PointF(sngX1 + padSizeBusShort.Width / 2, sngBottomY + padSizeBusShort.Height / 2)


                            _cEngineRef.Add_AntiPad(padPositionBusShort, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(padSizeBusShort.Width, padSizeBusShort.Height), pintCurrentLayerNumber)

                        End If

                        ' A positive weave angle selects fibre-weave traces and zero selects
                        ' straight test traces. A negative angle matches neither branch, so no
                        ' test trace is drawn and the right extent is left as it was.
                        Dim sngFeedInAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        Dim intStemCount_InOut As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        If sngFeedInAngle > 0.0 Then
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHole_HoleSize, pntLeadInVia1_LeadInTrace1_End, pntLeadInVia2_LeadInTrace2_End, pintStructureLayer, sngW1, sngS1, sngFeedInAngle, intStemCount_InOut)
                        ElseIf sngFeedInAngle = 0.0 Then


                            Dim pntLeadInVia1_LeadInTrace1_End_Structure, pntLeadInVia2_LeadInTrace2_End_Structure As PointF
                            pntLeadInVia1_LeadInTrace1_End_Structure = pntLeadInVia1_LeadInTrace1_End : pntLeadInVia2_LeadInTrace2_End_Structure = pntLeadInVia2_LeadInTrace2_End

                            Dim pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength As PointF

                            ' Straight mode: each lead-in end is extended in +X by TestTraceLength
                            ' on the structure layer, and a third trace joins the two far ends.
                            ' The right extent is then overwritten with the far X. Example:
                            ' lead-in end X 1.3 and length 2.0 give a far X of 3.3.
                            pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength = New PointF(pntLeadInVia1_LeadInTrace1_End_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntLeadInVia1_LeadInTrace1_End_Structure.Y)
                            pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength = New PointF(pntLeadInVia2_LeadInTrace2_End_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure.Y)
                            'add signal traces from lead_in via 1 to 2
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia1_LeadInTrace1_End_Structure, pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia2_LeadInTrace2_End_Structure, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            _sngStructuresRight_Extent = pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength.X
                        End If
                    ElseIf pintStructureLayer = pintCurrentLayerNumber Then
                        If lyrNum = pintCurrentLayerNumber Then
                            'pad2pad trace
                            Dim padToPadOffset As PointF
                            ' Each pad first gets a short straight stub of 0.01 (scaled) in +X,
                            ' then an angled lead-in to a feed-in point computed from Sig1 and
                            ' mirrored for Sig2.
                            padToPadOffset = New PointF(1 * 0.01F * _cEngineRef.GetCurrentUnitsConversionFactor, 0.0)
                            Dim pntSig1_Test_Structure, pntSig2_Test_Structure As PointF
                            pntSig1_Test_Structure = New PointF(pntSig1_Test.X + padToPadOffset.X, pntSig1_Test.Y)
                            pntSig2_Test_Structure = New PointF(pntSig2_Test.X + padToPadOffset.X, pntSig2_Test.Y)

                            'get FEED in angled traces
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test, pntSig1_Test_Structure, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test, pntSig2_Test_Structure, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                            Dim sngVerticalCentreOfPair As Single = pntSig1_Test.Y + ((pntSig2_Test.Y - pntSig1_Test.Y) / 2)

                            ' The offset is based on Sig1's Y but applied from the stub end, whose
                            ' Y is the same as Sig1's, so the result is unchanged.
                            Dim pntDiffPairLaunchOffset As PointF = Get_FeedIn_AngledTrace_EndPoint_OffsetPosition(pntSig1_Test, sngS1, sngW1, sngVerticalCentreOfPair)
                            Dim pntSig1_FeedInPosition As New PointF(pntSig1_Test_Structure.X + pntDiffPairLaunchOffset.X, pntSig1_Test_Structure.Y + pntDiffPairLaunchOffset.Y)
                            Dim pntSig2_FeedInPosition As New PointF(pntSig2_Test_Structure.X + pntDiffPairLaunchOffset.X, pntSig2_Test_Structure.Y - pntDiffPairLaunchOffset.Y)

                            'Add straight stem length traces
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Structure, pntSig1_FeedInPosition, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Structure, pntSig2_FeedInPosition, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                            Dim sngFeedInAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                            Dim intStemCount_InOut As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                            If sngFeedInAngle > 0.0 Then
                                Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHole_HoleSize, pntSig1_FeedInPosition, pntSig2_FeedInPosition, pintStructureLayer, sngW1, sngS1, sngFeedInAngle, intStemCount_InOut)
                            ElseIf sngFeedInAngle = 0.0 Then

                                Dim pntSig1_FeedInPosition_Structure, pntSig2_FeedInPosition_Structure As PointF
                                pntSig1_FeedInPosition_Structure = pntSig1_FeedInPosition : pntSig2_FeedInPosition_Structure = pntSig2_FeedInPosition

                                Dim pntSig1_FeedInPosition_Structure_TestTraceLength, pntSig2_FeedInPosition_Structure_TestTraceLength As PointF

                                ' As in the internal case, the two feed-in points are extended by
                                ' TestTraceLength, their far ends are joined, and the right extent
                                ' is overwritten with the far X.
                                pntSig1_FeedInPosition_Structure_TestTraceLength = New PointF(pntSig1_FeedInPosition_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntSig1_FeedInPosition_Structure.Y)
                                pntSig2_FeedInPosition_Structure_TestTraceLength = New PointF(pntSig2_FeedInPosition_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntSig2_FeedInPosition_Structure.Y)
                                'add signal traces from lead_in via 1 to 2
                                CEngineRef.AddTrace(pintStructureID, pntSig1_FeedInPosition_Structure, pntSig1_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                CEngineRef.AddTrace(pintStructureID, pntSig2_FeedInPosition_Structure, pntSig2_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                CEngineRef.AddTrace(pintStructureID, pntSig1_FeedInPosition_Structure_TestTraceLength, pntSig2_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                _sngStructuresRight_Extent = pntSig1_FeedInPosition_Structure_TestTraceLength.X
                            End If

                        End If
                    End If
                End If

            Next
        End If
    End Sub

    ''' <summary>
    ''' Mirror of the differential drawer, with the SET2SEIL trace separation taking S1's place in
    ''' the lead-in geometry and in the weave. It produces the same pads, vias, bus-short antipad
    ''' and trace sequence, so a change to one drawer usually needs the same change in the other.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_Traces_SingleEnded(ByVal pintStructureID As Integer, pintStructureIndex As Integer, ByRef pintSignalID As Integer, pintStructureLayer As Integer, pntSig1_Test As PointF, pntSig2_Test As PointF, pntIndexHole1_Test As PointF, pntIndexHole2_Test As PointF, pntIndexHole3_Test As PointF, pntIndexHole4_Test As PointF,
                                                           pntStitchingHole_1_Test As PointF, pntStitchingHole_2_Test As PointF, pntStitchingHole_3_Test As PointF, pntProbeExit_LeadIn_Via1 As PointF, pntProbeExit_LeadIn_Via2 As PointF, pntGroundReturnVia As PointF, sngW1 As Single, sngSET2SEILTraceSeparation As Single)


        Dim intFirstStackLayer As Integer = _CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastStackLayer As Integer = _CEngineRef.StackupRef.LastLayerNumber

        Dim pintCurrentLayerNumber As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        Dim sngViaHole_HoleSize As Single
        Dim sngSignalPad_Size As Single
        Dim sngAntiPad_AdditionalSize As Single
        Dim sngTraceWidth_ProbeExit As Single
        Dim sngTraceWidth_LeadIn As Single

        Dim Loss_Structure_Via_Hole_Layer_Start, Loss_Structure_Via_Hole_Layer_End As Single

        Dim holeStartEndLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        sngTraceWidth_ProbeExit = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        sngTraceWidth_LeadIn = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In

        sngSignalPad_Size = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        sngAntiPad_AdditionalSize = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        sngViaHole_HoleSize = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Loss_Structure_Via_Hole_Layer_Start = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Loss_Structure_Via_Hole_Layer_End = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        Dim sngIndexHole_HoleSize As Single = 0.05F * _cEngineRef.GetCurrentUnitsConversionFactor


        ' As in the differential drawer, nothing at all is drawn unless the structure layer is
        ' signal or mixed-as-signal.
        If _cEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = CConstants.eLAYERTYPE.SIGNAL OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            For i = intFirstStackLayer To intLastStackLayer

                Dim lyrNum As Integer = i

                'Drill Holes
                If lyrNum = intFirstStackLayer Then
                    _CEngineRef.AddHole(pntIndexHole1_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole2_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole3_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _CEngineRef.AddHole(pntIndexHole4_Test, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    GenerateText_Impedance_Text(pintStructureIndex, pintStructureID, pntIndexHole4_Test)
                End If

                Dim sngPlane_HoleSize As Single = CSng(sngIndexHole_HoleSize + (sngIndexHole_HoleSize * 0.1))
                If _cEngineRef.IsPlaneLayer(lyrNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(lyrNum) Then
                    Dim sngPlane_AntiPadAddition As Single = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Anti_Pad_Addition_Size

                    _cEngineRef.Add_AntiPad(pntIndexHole1_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole2_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole3_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                    _cEngineRef.Add_AntiPad(pntIndexHole4_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngPlane_HoleSize + sngPlane_AntiPadAddition, lyrNum)
                End If

                GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Test, pntIndexHole2_Test, pntIndexHole3_Test, pntIndexHole4_Test, pntStitchingHole_1_Test, pntStitchingHole_2_Test, pntStitchingHole_3_Test, lyrNum, pintStructureLayer)


                Dim pin1_pin2_pad_size As New Drawing.SizeF(0.012F * CEngineRef.GetCurrentUnitsConversionFactor, 0.008F * CEngineRef.GetCurrentUnitsConversionFactor)
                If pintCurrentLayerNumber = lyrNum Then

                    'add launcher signal pads
                    _CEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig1_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, pin1_pin2_pad_size, pintCurrentLayerNumber)
                    ' The ByRef signal ID advances by one between the two pads. The antipads that
                    ' follow are numbered from the advanced value.
                    pintSignalID = pintSignalID + 1
                    _CEngineRef.AddPad_Signal_Rect(pintStructureID, pntSig2_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, pin1_pin2_pad_size, pintCurrentLayerNumber)

                    If CEngineRef.StackupRef.GetLayerType_ByNumber(pintCurrentLayerNumber) = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(pintCurrentLayerNumber) Then
                        _CEngineRef.Add_AntiPad(pntSig1_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), pintCurrentLayerNumber)
                        _CEngineRef.Add_AntiPad(pntSig2_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, New Drawing.SizeF(pin1_pin2_pad_size.Width * 2, pin1_pin2_pad_size.Height * 3), pintCurrentLayerNumber)
                    End If
                End If

                If pintStructureLayer = lyrNum Then
                    If (lyrNum > intFirstStackLayer AndAlso lyrNum < intLastStackLayer) Then   'on an internal layer

                        'add via lead_in traces from 1 to 2
                        Dim HoleLayerData As New MConstants_MISC.structHOLELAYER_DATA()
                        HoleLayerData.StartLayer = CInt(Loss_Structure_Via_Hole_Layer_Start)
                        HoleLayerData.EndLayer = CInt(Loss_Structure_Via_Hole_Layer_End)

                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via1, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via2, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, False)
                        Add_Lead_In_Signal_And_Via_Holes(pntGroundReturnVia, pintStructureLayer, pintStructureID, HoleLayerData, sngSignalPad_Size, sngAntiPad_AdditionalSize, sngViaHole_HoleSize, True)

                        'add probe exit straight trace  from thru_sig to leadin_via 
                        Dim sngYOffset As Single = 0.00886F * _cEngineRef.GetCurrentUnitsConversionFactor
                        Dim pntSig1_Y_Offseted As New PointF(pntSig1_Test.X + sngYOffset, pntSig1_Test.Y)
                        Dim pntSig2_Y_Offseted As New PointF(pntSig2_Test.X + sngYOffset, pntSig2_Test.Y)

                        'from index hole 1 to leadin_via1
                        CEngineRef.AddTrace(pintStructureID, pntSig1_Test, pntSig1_Y_Offseted, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntSig2_Test, pntSig2_Y_Offseted, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'add via lead_in tack from leadin_via to leadin_via
                        Dim p1, p2 As PointF
                        p1 = pntProbeExit_LeadIn_Via1 : p2 = pntProbeExit_LeadIn_Via2

                        CEngineRef.AddTrace(pintStructureID, pntSig1_Y_Offseted, p1, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntSig2_Y_Offseted, p2, sngTraceWidth_ProbeExit, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                        Dim sngVerticalCentreOfPair As Single = pntSig1_Test.Y + ((pntSig2_Test.Y - pntSig1_Test.Y) / 2)

                        ' Here the separation value stands in for S1, so the two lead-in ends
                        ' finish W1 plus that separation apart, provided via 2 mirrors via 1 about
                        ' the pair centre.
                        Dim pntDiffPairLaunchOffset As PointF = Get_FeedIn_AngledTrace_EndPoint_OffsetPosition(pntProbeExit_LeadIn_Via1, sngSET2SEILTraceSeparation, sngW1, sngVerticalCentreOfPair)
                        Dim pntLeadInVia1_LeadInTrace1_End As New PointF(pntProbeExit_LeadIn_Via1.X + pntDiffPairLaunchOffset.X, pntProbeExit_LeadIn_Via1.Y + pntDiffPairLaunchOffset.Y)
                        Dim pntLeadInVia2_LeadInTrace2_End As New PointF(pntProbeExit_LeadIn_Via2.X + pntDiffPairLaunchOffset.X, pntProbeExit_LeadIn_Via2.Y - pntDiffPairLaunchOffset.Y)

                        CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via1, pntLeadInVia1_LeadInTrace1_End, sngTraceWidth_LeadIn, lyrNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via2, pntLeadInVia2_LeadInTrace2_End, sngTraceWidth_LeadIn, lyrNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'Add PlaneCutout
                        If _cEngineRef.IsPlaneLayer(pintCurrentLayerNumber) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(pintCurrentLayerNumber) Then

                            Dim sngGroundReturn_AntiPad_Size As Single = 220
                            Dim sngTraceBusShortingWidth As Single = 0.01F * CEngineRef.GetCurrentUnitsConversionFactor
                            Dim sngAngle As Single = sngGroundReturn_AntiPad_Size / 100.0

                            Dim sngY1 As Single
                            Dim sngY2 As Single
                            Dim sngY3 As Single
                            Dim sngY4 As Single
                            Dim sngX1 As Single
                            Dim sngX4 As Single

                            sngY1 = pntSig2_Test.Y + pin1_pin2_pad_size.Height / 2
                            sngX1 = (pntSig2_Test.X) + pin1_pin2_pad_size.Width

                            sngY2 = pntSig2_Test.Y - pin1_pin2_pad_size.Height / 2

                            'back bus short
                            sngY3 = pntProbeExit_LeadIn_Via2.Y + sngSignalPad_Size / 2

                            sngY4 = pntProbeExit_LeadIn_Via1.Y - sngSignalPad_Size / 2
                            sngX4 = pntProbeExit_LeadIn_Via1.X + sngSignalPad_Size / 2


                            Dim sngTopY As Single = 0.0
                            Dim sngBottomY As Single = 0.0

                            ' The bus-short rectangle takes the larger top and smaller bottom of
                            ' the Sig2 pad extent and the via pad span, exactly as in the
                            ' differential drawer.
                            If sngY1 > sngY3 Then
                                sngTopY = sngY1
                            Else
                                sngTopY = sngY3
                            End If

                            If sngY2 < sngY4 Then
                                sngBottomY = sngY2
                            Else
                                sngBottomY = sngY4
                            End If


                            Dim padSizeBusShort As New SizeF(sngX4 - sngX1, sngTopY - sngBottomY)
                            Dim padPositionBusShort As New Drawing.PointF(sngX1 + padSizeBusShort.Width / 2, sngBottomY + padSizeBusShort.Height / 2)


                            _cEngineRef.Add_AntiPad(padPositionBusShort, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(padSizeBusShort.Width, padSizeBusShort.Height), pintCurrentLayerNumber)


                        End If
                        Dim sngFeedInAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                        Dim intStemCount_InOut As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                        ' Positive angle gives the weave, zero gives straight traces, and a
                        ' negative angle draws no test trace.
                        If sngFeedInAngle > 0.0 Then
                            Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHole_HoleSize, pntLeadInVia1_LeadInTrace1_End, pntLeadInVia2_LeadInTrace2_End, pintStructureLayer, sngW1, sngSET2SEILTraceSeparation, sngFeedInAngle, intStemCount_InOut)
                        ElseIf sngFeedInAngle = 0.0 Then


                            Dim pntLeadInVia1_LeadInTrace1_End_Structure, pntLeadInVia2_LeadInTrace2_End_Structure As PointF
                            pntLeadInVia1_LeadInTrace1_End_Structure = pntLeadInVia1_LeadInTrace1_End : pntLeadInVia2_LeadInTrace2_End_Structure = pntLeadInVia2_LeadInTrace2_End

                            Dim pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength As PointF

                            pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength = New PointF(pntLeadInVia1_LeadInTrace1_End_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntLeadInVia1_LeadInTrace1_End_Structure.Y)
                            pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength = New PointF(pntLeadInVia2_LeadInTrace2_End_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure.Y)
                            'add signal traces from lead_in via 1 to 2
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia1_LeadInTrace1_End_Structure, pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia2_LeadInTrace2_End_Structure, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength, pntLeadInVia2_LeadInTrace2_End_Structure_TestTraceLength, sngW1, lyrNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                            _sngStructuresRight_Extent = pntLeadInVia1_LeadInTrace1_End_Structure_TestTraceLength.X
                        End If
                    ElseIf pintStructureLayer = pintCurrentLayerNumber Then
                        If lyrNum = pintCurrentLayerNumber Then
                            'pad2pad trace
                            Dim padToPadOffset As PointF
                            padToPadOffset = New PointF(1 * 0.01F * _cEngineRef.GetCurrentUnitsConversionFactor, 0.0)
                            Dim pntSig1_Test_Structure, pntSig2_Test_Structure As PointF
                            pntSig1_Test_Structure = New PointF(pntSig1_Test.X + padToPadOffset.X, pntSig1_Test.Y)
                            pntSig2_Test_Structure = New PointF(pntSig2_Test.X + padToPadOffset.X, pntSig2_Test.Y)

                            'get FEED in angled traces
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test, pntSig1_Test_Structure, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test, pntSig2_Test_Structure, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                            Dim sngVerticalCentreOfPair As Single = pntSig1_Test.Y + ((pntSig2_Test.Y - pntSig1_Test.Y) / 2)
                            Dim pntDiffPairLaunchOffset As PointF = Get_FeedIn_AngledTrace_EndPoint_OffsetPosition(pntSig1_Test, sngSET2SEILTraceSeparation, sngW1, sngVerticalCentreOfPair)
                            Dim pntSig1_FeedInPosition As New PointF(pntSig1_Test_Structure.X + pntDiffPairLaunchOffset.X, pntSig1_Test_Structure.Y + pntDiffPairLaunchOffset.Y)
                            Dim pntSig2_FeedInPosition As New PointF(pntSig2_Test_Structure.X + pntDiffPairLaunchOffset.X, pntSig2_Test_Structure.Y - pntDiffPairLaunchOffset.Y)

                            'Add straight stem length traces
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Structure, pntSig1_FeedInPosition, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Structure, pntSig2_FeedInPosition, sngTraceWidth_LeadIn, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)


                            Dim sngFeedInAngle As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Angle
                            Dim intStemCount_InOut As Integer = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FibreWeave_Segments

                            If sngFeedInAngle > 0.0 Then
                                Add_Test_Trace_FibreWeaveMode(pintStructureID, pntIndexHole3_Test, sngIndexHole_HoleSize, pntSig1_FeedInPosition, pntSig2_FeedInPosition, pintStructureLayer, sngW1, sngSET2SEILTraceSeparation, sngFeedInAngle, intStemCount_InOut)
                            ElseIf sngFeedInAngle = 0.0 Then

                                Dim pntSig1_FeedInPosition_Structure, pntSig2_FeedInPosition_Structure As PointF
                                pntSig1_FeedInPosition_Structure = pntSig1_FeedInPosition : pntSig2_FeedInPosition_Structure = pntSig2_FeedInPosition

                                Dim pntSig1_FeedInPosition_Structure_TestTraceLength, pntSig2_FeedInPosition_Structure_TestTraceLength As PointF

                                pntSig1_FeedInPosition_Structure_TestTraceLength = New PointF(pntSig1_FeedInPosition_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntSig1_FeedInPosition_Structure.Y)
                                pntSig2_FeedInPosition_Structure_TestTraceLength = New PointF(pntSig2_FeedInPosition_Structure.X + CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength, pntSig2_FeedInPosition_Structure.Y)
                                'add signal traces from lead_in via 1 to 2
                                CEngineRef.AddTrace(pintStructureID, pntSig1_FeedInPosition_Structure, pntSig1_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                CEngineRef.AddTrace(pintStructureID, pntSig2_FeedInPosition_Structure, pntSig2_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                CEngineRef.AddTrace(pintStructureID, pntSig1_FeedInPosition_Structure_TestTraceLength, pntSig2_FeedInPosition_Structure_TestTraceLength, sngW1, pintCurrentLayerNumber, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
                                _sngStructuresRight_Extent = pntSig1_FeedInPosition_Structure_TestTraceLength.X
                            End If

                        End If
                    End If
                End If

            Next
        End If


    End Sub



    ''' <summary>
    ''' Draws two weaved tracks from the lead-in ends. Track 1 runs horizontally to index hole 3's X
    ''' plus half the hole size, then draws N angled stems alternating −Y and +Y, then a closing run
    ''' as long as the first. Unless dual-launch mode is on, it ends with a W1/2+S1/2 stub in +Y.
    ''' Track 2 starts further right, adjusts its first and last stems, and ends with a −Y stub. The
    ''' right extent becomes track 1's closing-run end X.
    ''' </summary>
    Private Sub Add_Test_Trace_FibreWeaveMode(pintStructureID As Integer, pntIndexHole3_Test As PointF, psngIndexHoleSize As Single, pnt_LeadIn_AngledTrace1_End As PointF, pnt_LeadIn_AngledTrace2_End As PointF, pintCurrentLayerNum As Integer, psngW1 As Single, psngS1 As Single, psngTrackStemAngle As Single, pintNumberOfAngledStems As Integer)
        'Tack1
        Dim sngTotalTrack_Structure As Single = _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_TestTraceLength

        Dim sngTotalStemLength As Single = 0.0
        Dim sngTotalStemLength_Track2 As Single = 0.0

        ' Example: hole X 2.0 and hole size 0.05 end the first run at X 2.025, with Y kept at the
        ' lead-in end's Y.
        Dim sngIndexHole_CentreX As Single = pntIndexHole3_Test.X + psngIndexHoleSize / 2
        Dim pnt_Track1_FeedInStraight_End As New PointF(sngIndexHole_CentreX, pnt_LeadIn_AngledTrace1_End.Y)

        'draw first short horizontal trace before angle stems
        _CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End, pnt_Track1_FeedInStraight_End, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim sngFirstHorizontalTrackTotalLength As Single = pnt_Track1_FeedInStraight_End.X - pnt_LeadIn_AngledTrace1_End.X
        sngTotalStemLength = sngTotalStemLength + sngFirstHorizontalTrackTotalLength

        ' Stem span is what remains of TestTraceLength after both horizontal runs and half the
        ' pitch, divided over N stems. Example: length 2.0, first run 0.3, S1 0.2, W1 0.1 and N 4
        ' give (2.0 − 0.6 − 0.15) / 4 = 0.3125. N must be at least 1; with 0 the Single division
        ' yields infinity.
        Dim sngSingleStemHorizontalLength As Single = (sngTotalTrack_Structure - (sngFirstHorizontalTrackTotalLength * 2) - (psngS1 + psngW1) / 2) / pintNumberOfAngledStems
        ' This span goes to CTrig2 as the hypotenuse, together with the weave angle. Side B
        ' becomes the X step and side A the Y step.
        Dim anglestem_endoffsetRT2 As SizeF = Calculate_Angled_Stem_Offets(psngTrackStemAngle, sngSingleStemHorizontalLength)
        Dim sngAngledStemXOffset As Single = anglestem_endoffsetRT2.Width
        Dim sngAngledStemYOffset As Single = anglestem_endoffsetRT2.Height

        Dim pntStartOfAngledStem As PointF = pnt_Track1_FeedInStraight_End
        Dim pntEndOfAngledStem As PointF
        Dim nextAngeledSteminFibreWeaveMode As Integer = 0

        For i = 0 To pintNumberOfAngledStems - 1
            ' Flag 0 negates the current Y step and flag 1 takes its absolute value. With a
            ' non-negative step from CTrig2, stems therefore go −Y, +Y, −Y and so on.
            If nextAngeledSteminFibreWeaveMode = 0 Then
                sngAngledStemYOffset = -sngAngledStemYOffset
            Else
                sngAngledStemYOffset = Math.Abs(sngAngledStemYOffset)
            End If
            If i = pintNumberOfAngledStems - 1 Then
                pntEndOfAngledStem = New PointF(pntStartOfAngledStem.X + sngAngledStemXOffset, pntStartOfAngledStem.Y + sngAngledStemYOffset)
            Else
                pntEndOfAngledStem = New PointF(pntStartOfAngledStem.X + sngAngledStemXOffset, pntStartOfAngledStem.Y + sngAngledStemYOffset)

            End If

            'draw angled trace
            _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem, pntEndOfAngledStem, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalStemLength = sngTotalStemLength + GetLengthOfAngledTraceStem(pntStartOfAngledStem, pntEndOfAngledStem)

            'Set offset flags for complete angled trace stem          
            pntStartOfAngledStem = pntEndOfAngledStem
            If nextAngeledSteminFibreWeaveMode = 0 Then
                nextAngeledSteminFibreWeaveMode = 1
            Else
                nextAngeledSteminFibreWeaveMode = 0
            End If

        Next i
        ' The closing run has the same length as the opening run, so the horizontal parts at both
        ' ends of track 1 match.
        Dim pntStartOfAngledStem_TestStructure As PointF = New PointF(pntStartOfAngledStem.X + sngFirstHorizontalTrackTotalLength, pntStartOfAngledStem.Y)
        _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem, pntStartOfAngledStem_TestStructure, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        Dim sngFinalHorizontalTrackStub_TotalLength As Single = pntStartOfAngledStem_TestStructure.X - pntStartOfAngledStem.X
        sngTotalStemLength = sngTotalStemLength + pntStartOfAngledStem_TestStructure.X - pntStartOfAngledStem.X

        'dummy
        Dim pntEndOfAngledStem_TestStructure As PointF = pntStartOfAngledStem
        pntStartOfAngledStem = pntEndOfAngledStem

        'Add Trailing track from last angled stem to end of test track
        If _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode = False Then
            ' Without dual-launch mode, track 1 ends with a vertical stub of W1/2 + S1/2 toward
            ' +Y. Track 2's matching stub below goes toward −Y.
            Dim pntTrail_LastAngledStoTestTrack_StartPos As New PointF(pntStartOfAngledStem_TestStructure.X, pntStartOfAngledStem_TestStructure.Y + psngW1 / 2 + psngS1 / 2)
            _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem_TestStructure, pntTrail_LastAngledStoTestTrack_StartPos, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalStemLength = sngTotalStemLength + Math.Abs(pntTrail_LastAngledStoTestTrack_StartPos.Y - pntStartOfAngledStem_TestStructure.Y)
        End If

        'make Track2 start position
        Dim sizTrack2Offset As SizeF = Calculate_First_Horiz_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
        ' Track 2's opening run ends further right than track 1's by CTrig2 side A, solved with
        ' half the weave angle and adjacent side W1+S1. Its Y stays at lead-in end 2's Y.
        Dim pnt_Track2_FeedInStraight_End As New PointF(pnt_Track1_FeedInStraight_End.X + sizTrack2Offset.Width, pnt_LeadIn_AngledTrace2_End.Y)
        Dim sngFirstHorizontalTrackTotalLength_Track2 As Single = pnt_Track2_FeedInStraight_End.X - pnt_LeadIn_AngledTrace2_End.X
        _CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End, pnt_Track2_FeedInStraight_End, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        sngTotalStemLength_Track2 = sngTotalStemLength_Track2 + sngFirstHorizontalTrackTotalLength_Track2

        'draw angled trace stems in fibreweave style for track2....
        Dim pntStartOfAngledStem_Track2 As PointF = pnt_Track2_FeedInStraight_End
        Dim pntEndOfAngledStem_Track2 As PointF
        ' The Y step and flag are reset so that track 2 starts its alternation the same way track
        ' 1 did.
        sngAngledStemYOffset = Math.Abs(sngAngledStemYOffset)
        nextAngeledSteminFibreWeaveMode = 0

        For i = 0 To pintNumberOfAngledStems - 1
            If nextAngeledSteminFibreWeaveMode = 0 Then
                sngAngledStemYOffset = -sngAngledStemYOffset
            Else
                sngAngledStemYOffset = Math.Abs(sngAngledStemYOffset)
            End If
            ' The first track-2 stem is shortened in X by CTrig2 side B, solved with the full
            ' angle and track 2's start shift as adjacent side, and shifted in Y by side A. With a
            ' single stem only this rule applies.
            If i = 0 Then
                Dim anglestem_endoffset As SizeF = Calculate_First_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle, sizTrack2Offset.Width)
                Dim sngAngledStemXOffset_Track2_First As Single = anglestem_endoffset.Width
                Dim sngAngledStemYOffset_Track2_First As Single = anglestem_endoffset.Height

                pntEndOfAngledStem_Track2 = New PointF((pntStartOfAngledStem_Track2.X + sngAngledStemXOffset) - sngAngledStemXOffset_Track2_First, pntStartOfAngledStem_Track2.Y + sngAngledStemYOffset + sngAngledStemYOffset_Track2_First)

                GetAngledStemLength((pntStartOfAngledStem_Track2.X + sngAngledStemXOffset) - sngAngledStemXOffset_Track2_First - pntStartOfAngledStem_Track2.X,
                                    (pntStartOfAngledStem_Track2.Y + sngAngledStemYOffset + sngAngledStemYOffset_Track2_First) - pntStartOfAngledStem_Track2.Y)

            ElseIf i = pintNumberOfAngledStems - 1 Then

                ' The last track-2 stem is anchored to track 1's final stem end, not to track 2's
                ' own running point. It ends CTrig2 side A (half angle, adjacent W1+S1) to the
                ' left of that point and side B off in Y, negated when the flag is 0.
                Dim anglestem_endoffset As Object = Calculate_Last_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
                Dim sngAngledStemXOffset_Track2_Last As Single = anglestem_endoffset.Width
                Dim sngAngledStemYOffset_Track2_Last As Single = anglestem_endoffset.Height
                If nextAngeledSteminFibreWeaveMode = 0 Then
                    sngAngledStemYOffset_Track2_Last = -sngAngledStemYOffset_Track2_Last
                End If
                pntEndOfAngledStem_Track2 = New PointF(pntStartOfAngledStem.X - sngAngledStemXOffset_Track2_Last, pntStartOfAngledStem.Y + sngAngledStemYOffset_Track2_Last)
                GetAngledStemLength(pntEndOfAngledStem_Track2.X - pntStartOfAngledStem_Track2.X, pntEndOfAngledStem_Track2.Y - pntStartOfAngledStem_Track2.Y)
            Else
                ' Middle stems of track 2 use the same X and Y steps as track 1's stems.
                pntEndOfAngledStem_Track2 = New PointF((pntStartOfAngledStem_Track2.X + sngAngledStemXOffset), pntStartOfAngledStem_Track2.Y + sngAngledStemYOffset)
                GetAngledStemLength((pntStartOfAngledStem_Track2.X + sngAngledStemXOffset) - pntStartOfAngledStem_Track2.X, (pntStartOfAngledStem_Track2.Y + sngAngledStemYOffset) - pntStartOfAngledStem_Track2.Y)

            End If

            'draw angled trace
            _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem_Track2, pntEndOfAngledStem_Track2, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalStemLength_Track2 = sngTotalStemLength_Track2 + GetLengthOfAngledTraceStem(pntStartOfAngledStem_Track2, pntEndOfAngledStem_Track2)


            'Set offset flags for complete angled trace stem          
            pntStartOfAngledStem_Track2 = pntEndOfAngledStem_Track2
            If nextAngeledSteminFibreWeaveMode = 0 Then
                nextAngeledSteminFibreWeaveMode = 1
            Else
                nextAngeledSteminFibreWeaveMode = 0
            End If

        Next i


        'LAST horizontal straight trace egress to test load...
        Dim pntStartOfAngledStem_TestStructure_Track2 As PointF = New PointF(pntStartOfAngledStem_Track2.X + sngFirstHorizontalTrackTotalLength_Track2, pntStartOfAngledStem_Track2.Y)

        ' Track 2's closing run reuses track 2's own opening-run length.
        _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem_Track2, pntStartOfAngledStem_TestStructure_Track2, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        sngFinalHorizontalTrackStub_TotalLength = pntStartOfAngledStem_TestStructure_Track2.X - pntStartOfAngledStem_Track2.X
        sngTotalStemLength_Track2 = sngTotalStemLength_Track2 + sngFinalHorizontalTrackStub_TotalLength
        'add trailing track from stem length end to coupon test structure end
        pntStartOfAngledStem_Track2 = pntEndOfAngledStem_Track2
        ' Track 2's trailing stub mirrors track 1's but points toward −Y. After it, the right
        ' extent is overwritten with track 1's closing-run end X.
        If _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_DualLaunchMode = False Then
            Dim pntTrail_LastAngledStoTestTrack_Track2_StartPos As New PointF(pntStartOfAngledStem_TestStructure_Track2.X, pntStartOfAngledStem_TestStructure_Track2.Y - psngW1 / 2 - psngS1 / 2)
            _CEngineRef.AddTrace(pintStructureID, pntStartOfAngledStem_TestStructure_Track2, pntTrail_LastAngledStoTestTrack_Track2_StartPos, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalStemLength_Track2 = sngTotalStemLength_Track2 + Math.Abs(pntTrail_LastAngledStoTestTrack_Track2_StartPos.Y - pntStartOfAngledStem_TestStructure_Track2.Y)
        End If

        'set maximum X scale
        _sngStructuresRight_Extent = pntStartOfAngledStem_TestStructure.X
    End Sub

    'tools
    Private Function GetAngledStemLength(psngOpposite_X As Single, psngAdjacent_Y As Single) As Single
        ' Hypotenuse from two legs through CTrig2; the Y leg is made non-negative first.
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_a_And_b_Sides(psngOpposite_X, Math.Abs(psngAdjacent_Y))
        Return objTrig2.Get_SideC_Hypotenuse
    End Function

    ''' <summary>
    ''' Solves the triangle from angle A and adjacent side B, returning side A as width and side B
    ''' as height.
    ''' </summary>
    Private Function Calculate_First_Horiz_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim anglestem_endoffset As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        anglestem_endoffset.Width = objTrig2.Get_SideA
        anglestem_endoffset.Height = objTrig2.Get_SideB
        Return anglestem_endoffset
    End Function

    ''' <summary>
    ''' Same computation as the first-horizontal helper, kept separate for the last track-2 stem.
    ''' </summary>
    Private Function Calculate_Last_Angled_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim anglestem_endoffset As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        anglestem_endoffset.Width = objTrig2.Get_SideA
        anglestem_endoffset.Height = objTrig2.Get_SideB
        Return anglestem_endoffset
    End Function

    ''' <summary>
    ''' Same CTrig2 triangle as the helpers above, but with the sides swapped: width is side B and
    ''' height is side A.
    ''' </summary>
    Private Function Calculate_First_Angled_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim anglestem_endoffset As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        anglestem_endoffset.Width = objTrig2.Get_SideB
        anglestem_endoffset.Height = objTrig2.Get_SideA
        Return anglestem_endoffset
    End Function

    ''' <summary>
    ''' Solves the triangle from angle A and hypotenuse C. Width is side B and height is side A; the
    ''' fibre-weave drawer uses them as the X and Y steps of each stem.
    ''' </summary>
    Private Function Calculate_Angled_Stem_Offets(psngAngle As Single, psngAngledStemLength As Single) As SizeF
        Dim anglestem_endoffset As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_HypSideC(psngAngle, psngAngledStemLength)
        anglestem_endoffset.Width = objTrig2.Get_SideB
        anglestem_endoffset.Height = objTrig2.Get_SideA

        Return anglestem_endoffset
    End Function

    ''' <summary>
    ''' Stem length from its two end points. The Y leg is taken as absolute and the X leg as signed,
    ''' and they are handed to CTrig2 in Y, X order.
    ''' </summary>
    Private Function GetLengthOfAngledTraceStem(pntStart As PointF, pntEnd As PointF) As Single
        Dim sngSeg_Opposite = pntEnd.X - pntStart.X
        Dim sngSeg_DistFromCentreOfPairToProbeExitTracks = System.Math.Abs(pntEnd.Y - pntStart.Y)
        Dim objTrig2 As New CTrig2

        objTrig2.Calc_Triangle_With_a_And_b_Sides(sngSeg_DistFromCentreOfPairToProbeExitTracks, sngSeg_Opposite)
        Return objTrig2.Get_SideC_Hypotenuse
    End Function

    ''' <summary>
    ''' Builds the impedance label: "L", the layer number and ":". Then comes the target impedance,
    ''' padded with three, two or one spaces for values below 10, below 100, or 100 and above, so
    ''' labels line up. Then W1, plus S1 for regular differential or O1 for broadside, in the unit
    ''' format, and tolerance when enabled. Example: layer 3, 50 Ω single-ended, W1 0.1234 in MM
    ''' give "L3:  50Ω (W1=0.1)".
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, intStructLayerNum As Integer) As String
        Dim eStructMainType As MConstants.eSTRUCTURE_MAINTYPE = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType

        Dim sngTargetImpedance As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        Dim sngS1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        Dim sngO1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1

        Dim sngTargetTolerance As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance
        Dim sb As New System.Text.StringBuilder(String.Empty)

        Dim strFormatUnits As String = ""

        ' Format pattern chosen per unit. Any other unit leaves the pattern empty, and Format then
        ' falls back to the number's general form.
        Select Case CEngineRef.Units
            Case CUnits.eUNITS.MILS
                strFormatUnits = "##0.####"
            Case CUnits.eUNITS.MM
                strFormatUnits = "##0.#"
            Case CUnits.eUNITS.MICRONS
                strFormatUnits = "##0.##"
            Case CUnits.eUNITS.CENTIMETRES
                strFormatUnits = "##0.#"
        End Select

        sb.Append("L")
        If (intStructLayerNum < 10) Then
            sb.Append(intStructLayerNum & ":")
        ElseIf (intStructLayerNum >= 10) Then
            sb.Append(intStructLayerNum & ":")
        End If

        If sngTargetImpedance < 10 Then
            sb.Append("   " & sngTargetImpedance.ToString() & "Ω")
            sb.Append(" (")
            sb.Append("W1=" & (Format(sngW1, strFormatUnits)))

            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructMainType).Item1 Then
                sb.Append(" S1=" & Format(sngS1, strFormatUnits))
            End If

            If CStructuresMain.IsTypeOnlyBroadside(eStructMainType) Then
                sb.Append(" O1=" & Format(sngO1, strFormatUnits))
            End If


            sb.Append(")")
        ElseIf sngTargetImpedance >= 10 AndAlso sngTargetImpedance < 100 Then
            sb.Append("  " & sngTargetImpedance.ToString() & "Ω")
            sb.Append(" (")
            sb.Append("W1=" & (Format(sngW1, strFormatUnits)))


            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructMainType).Item1 Then
                sb.Append(" S1=" & Format(sngS1, strFormatUnits))
            End If

            If CStructuresMain.IsTypeOnlyBroadside(eStructMainType) Then
                sb.Append(" O1=" & Format(sngO1, strFormatUnits))
            End If


            sb.Append(")")
        ElseIf sngTargetImpedance >= 100 Then
            sb.Append(" " & sngTargetImpedance.ToString() & "Ω")
            sb.Append(" (")
            sb.Append("W1=" & (Format(sngW1, strFormatUnits)))


            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructMainType).Item1 Then
                sb.Append(" S1=" & Format(sngS1, strFormatUnits))
            End If

            If CStructuresMain.IsTypeOnlyBroadside(eStructMainType) Then
                sb.Append(" O1=" & Format(sngO1, strFormatUnits))
            End If


            sb.Append(")")
        End If

        ' The tolerance is appended in the Single's default string form, not through the unit
        ' pattern.
        If _cEngineRef.DisplayImpedanceTolerance = True Then
            sb.Append(" Tol:" & sngTargetTolerance & "%")
        End If

        Return sb.ToString()
    End Function

    Public Sub GenerateText_Identifier_Text()
        ' Anchored at launch slot 0, whose X was set to the reference launch's entry-2 X in
        ' BuildLaunchSlots; this sub therefore needs the slots to exist.
        Dim pntStruct1stOffset As New PointF(_LaunchSlots(0).PositionX, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y)

        'Scale - Text Identifier....
        Dim sngConvert As Single = _CEngineRef.GetCurrentUnitsConversionFactor
        Dim sngTraceWidth As Single = 0.05F * _CEngineRef.GetCurrentUnitsConversionFactor

        'Define Points & Dimensions
        Dim pntIndexHole1 As New PointF(pntStruct1stOffset.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngConvert), pntStruct1stOffset.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngConvert))
        Dim pntIndexHole2 As New PointF(pntStruct1stOffset.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngConvert), pntStruct1stOffset.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngConvert))
        Dim pntIndexHole3 As New PointF(pntStruct1stOffset.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngConvert), pntStruct1stOffset.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngConvert))
        Dim pntIndexHole4 As New PointF(pntStruct1stOffset.X + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngConvert), pntStruct1stOffset.Y + (_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngConvert))


        ' The text starts at footprint entry 2's point, moved 0.05 (scaled) in +X and 0.025 in +Y,
        ' and then by half the user text height in +Y.
        Dim pntTextIdentifier As New PointF(pntIndexHole3.X + (sngTraceWidth), pntIndexHole3.Y + (sngTraceWidth / 2))

        Dim sngheight As Single = _CEngineRef.GetGerberStringSize_UserDefinedText().Height

        pntTextIdentifier.Y = pntTextIdentifier.Y + sngheight / 2

        ' The user-defined text is drawn on the upper surface, the lower surface, both or neither,
        ' following the engine's two text switches.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
            _CEngineRef.Generate_User_Defined_Text_Top_Layer(pntTextIdentifier, -1)
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
            _CEngineRef.Generate_User_Defined_Text_Bottom_Layer(pntTextIdentifier, -1)
        End If

    End Sub

    Public Sub GenerateText_Impedance_Text(pintStructureIndex As Integer, pintStructureID As Integer, pntIndexHole4_Test As PointF)
        Dim sngTraceWidth As Single = 0.05F * _CEngineRef.GetCurrentUnitsConversionFactor
        ' The label origin is index hole 4's point, moved 0.05 (scaled) in +X and 0.025 in −Y. The
        ' layer shown in the text is SignalLayer1, not the launch layer.
        Dim pntDiffImpedanceOrigin As New PointF(pntIndexHole4_Test.X + (sngTraceWidth), pntIndexHole4_Test.Y - (sngTraceWidth / 2))


        Dim strImpedanceString As String = GenerateImpedanceString(pintStructureIndex, _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1)

        ' The upper-layer copy is drawn as is; the lower-layer copy goes through the reversed
        ' routine.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
            GenerateGerberStringLines(pntDiffImpedanceOrigin, strImpedanceString, pintStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
            GenerateGerberStringLines_Reversed(pntDiffImpedanceOrigin, strImpedanceString, pintStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

    End Sub

    ''' <summary>
    ''' Converts a string into stroke lines. Each character's font lines come from the engine's
    ''' coupon font, are scaled by text size / 25, shifted right by (size + extra spacing) ×
    ''' character index, and then moved to the origin. Example: size 25 and spacing 5 give scale 1,
    ''' and the third character (index 2) is shifted by 60.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF, ByVal pstrText As String, pintStructureID As Integer, peTextType As MConstants_MISC.eTEXTTYPE)

        Dim intFirstStackLayer As Integer = _cEngineRef.StackupRef.LayersList.Item(0).LayerNumber
        Dim arrCouponGerberCharFontLines As New ArrayList
        Dim pCouponGerberCharFontLines_Temp As New ArrayList

        Dim sngScale As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize / 25.0F


        Dim charsInString() As Char = pstrText.ToCharArray()
        Dim sngCharOffsetX As Single = 0.0
        ' One-based index of the new string in the engine's list, taken before the string is
        ' added.
        Dim intStringCharIndex As Integer = _CEngineRef.GerberStringList.Count + 1

        For i As Integer = 0 To charsInString.Length - 1
            Dim thisChar As String = charsInString(i)
            pCouponGerberCharFontLines_Temp.Clear()
            pCouponGerberCharFontLines_Temp = _cEngineRef.CouponFont.Generate_Lines_For_Character(thisChar)

            sngCharOffsetX = (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing) * i


            ' Each font line object is rewritten in place, first scaled and then translated,
            ' before being collected. The objects returned by Generate_Lines_For_Character
            ' therefore end up in absolute coordinates.
            For Each SingleCouponGerberChar As CGerberCharFontLine In pCouponGerberCharFontLines_Temp

                'primary com
                Dim sngCommandStart_Transformed_X As Single = SingleCouponGerberChar.StartPoint.X * sngScale
                Dim sngCommandStart_Transformed_Y As Single = SingleCouponGerberChar.StartPoint.Y * sngScale
                Dim sngCommandEnd_Transformed_X As Single = SingleCouponGerberChar.EndPoint.X * sngScale
                Dim sngCommandEnd_Transformed_Y As Single = SingleCouponGerberChar.EndPoint.Y * sngScale

                ''posistion Transform
                SingleCouponGerberChar.StartPoint = New PointF(sngCommandStart_Transformed_X, sngCommandStart_Transformed_Y)
                SingleCouponGerberChar.EndPoint = New PointF(sngCommandEnd_Transformed_X, sngCommandEnd_Transformed_Y)


                Dim NewStartX = SingleCouponGerberChar.StartPoint.X + ppntOrigin.X + sngCharOffsetX
                Dim NewStartY = SingleCouponGerberChar.StartPoint.Y + ppntOrigin.Y
                Dim NewEndX = SingleCouponGerberChar.EndPoint.X + ppntOrigin.X + sngCharOffsetX
                Dim NewEndY = SingleCouponGerberChar.EndPoint.Y + ppntOrigin.Y

                SingleCouponGerberChar.StartPoint = New PointF(NewStartX, NewStartY)
                SingleCouponGerberChar.EndPoint = New PointF(NewEndX, NewEndY)
                arrCouponGerberCharFontLines.Add(SingleCouponGerberChar)
            Next SingleCouponGerberChar
        Next


        Dim eTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE

        ' Draw mode follows the first stack layer's type: positive on signal-like layers, negative
        ' on plane-like ones, and positive when the layer is neither.
        If _cEngineRef.IsSignalLayer(intFirstStackLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intFirstStackLayer) Then      'is signal layer
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intFirstStackLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intFirstStackLayer) Then      'is plane layer
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If


        Dim objCouponGerberString As New CCouponGerberString(pstrText, intStringCharIndex, pintStructureID, peTextType, arrCouponGerberCharFontLines, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize, intFirstStackLayer, eTextDrawMode)

        _CEngineRef.AddGerberString_And_Lines(objCouponGerberString)
    End Sub

    ''' <summary>
    ''' Bottom-side version. It targets the last layer in the stack list, reverses the string, and
    ''' reflects each glyph line x → 24 − x before the same scaling and placement, so both the
    ''' character order and each character's shape are mirrored.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, pintStructureID As Integer, peTextType As MConstants_MISC.eTEXTTYPE)

        Dim intFirstStackLayer As Integer = _cEngineRef.StackupRef.LayersList.Item(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        pstrText = StringTools.CStringFunctions.Reverse(pstrText)


        Dim arrCouponGerberCharFontLines As New ArrayList
        Dim pCouponGerberCharFontLines_Temp As New ArrayList

        Dim sngScale As Single = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize / 25.0F


        Dim charsInString() As Char = pstrText.ToCharArray()
        Dim sngCharOffsetX As Single = 0.0
        Dim intStringCharIndex As Integer = _CEngineRef.GerberStringList.Count + 1

        For i As Integer = 0 To charsInString.Length - 1
            Dim thisChar As String = charsInString(i)
            pCouponGerberCharFontLines_Temp.Clear()
            pCouponGerberCharFontLines_Temp = _cEngineRef.CouponFont.Generate_Lines_For_Character(thisChar)

            sngCharOffsetX = (_cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextSize + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextAdditionalCharSpacing) * i

            For Each SingleCouponGerberChar As CGerberCharFontLine In pCouponGerberCharFontLines_Temp

                ''mirror on X
                SingleCouponGerberChar.StartPoint = New Point(-SingleCouponGerberChar.StartPoint.X + 24, SingleCouponGerberChar.StartPoint.Y)
                SingleCouponGerberChar.EndPoint = New Point(-SingleCouponGerberChar.EndPoint.X + 24, SingleCouponGerberChar.EndPoint.Y)


                'primary com
                Dim sngCommandStart_Transformed_X As Single = SingleCouponGerberChar.StartPoint.X * sngScale
                Dim sngCommandStart_Transformed_Y As Single = SingleCouponGerberChar.StartPoint.Y * sngScale
                Dim sngCommandEnd_Transformed_X As Single = SingleCouponGerberChar.EndPoint.X * sngScale
                Dim sngCommandEnd_Transformed_Y As Single = SingleCouponGerberChar.EndPoint.Y * sngScale

                ''posistion Transform
                SingleCouponGerberChar.StartPoint = New PointF(sngCommandStart_Transformed_X, sngCommandStart_Transformed_Y)
                SingleCouponGerberChar.EndPoint = New PointF(sngCommandEnd_Transformed_X, sngCommandEnd_Transformed_Y)


                Dim NewStartX = SingleCouponGerberChar.StartPoint.X + ppntOrigin.X + sngCharOffsetX
                Dim NewStartY = SingleCouponGerberChar.StartPoint.Y + ppntOrigin.Y
                Dim NewEndX = SingleCouponGerberChar.EndPoint.X + ppntOrigin.X + sngCharOffsetX
                Dim NewEndY = SingleCouponGerberChar.EndPoint.Y + ppntOrigin.Y

                SingleCouponGerberChar.StartPoint = New PointF(NewStartX, NewStartY)
                SingleCouponGerberChar.EndPoint = New PointF(NewEndX, NewEndY)
                arrCouponGerberCharFontLines.Add(SingleCouponGerberChar)
            Next SingleCouponGerberChar
        Next


        ' Same draw-mode rule as the top-side routine, applied here to the last layer in the stack
        ' list.
        Dim eTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE

        Dim intCurrentLayerNumber As Integer = intFirstStackLayer

        If _cEngineRef.IsSignalLayer(intCurrentLayerNumber) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intCurrentLayerNumber) Then      'is signal layer
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intCurrentLayerNumber) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayerNumber) Then      'is plane layer
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        Dim objCouponGerberString As New CCouponGerberString(pstrText, intStringCharIndex, pintStructureID, peTextType, arrCouponGerberCharFontLines, _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_ImpedanceTextStrokeSize, intCurrentLayerNumber, eTextDrawMode)


        _CEngineRef.AddGerberString_And_Lines(objCouponGerberString)
    End Sub


    'Add Pad Structures

    Private Sub Add_Lead_In_Signal_And_Via_Holes(ppntViaPosition As PointF, pintCurrentLayer As Integer, pintStructureID As Integer, ByVal pHole_Start_End_Layers As MConstants_MISC.structHOLELAYER_DATA, sngLoss_SignalPadSize As Single, sngLoss_AntiPadAdditionalSize As Single, sngLoss_ViaHoleSize As Single, blnIsGroundReturnVia As Boolean)
        'Used in VIA2VIA model when adding the via through-hole LEADIN stubs & VIA thur holes...

        Dim intStartLayer As Integer = pHole_Start_End_Layers.StartLayer
        ' Adds one via. Every layer from the start to the end layer, in either direction, gets a
        ' round signal pad with signal ID 0. Plane-like layers get an antipad unless this is the
        ' ground-return via. Last comes one NORMAL hole, listed from the lower to the higher layer
        ' number. Example: start 5 and end 2 give pads on 5, 4, 3 and 2 and a hole from 2 to 5.
        ' Equal start and end give one pad.
        Dim intEndLayer As Integer = pHole_Start_End_Layers.EndLayer
        Dim blnTopToBottom As Boolean = False

        If intStartLayer < intEndLayer Then
            blnTopToBottom = True
        ElseIf intStartLayer > intEndLayer Then
            blnTopToBottom = False
        End If

        Dim iterateValue As Integer
        If blnTopToBottom = True Then
            iterateValue = 1
        Else
            iterateValue = -1
        End If


        For lyr As Integer = intStartLayer To intEndLayer Step iterateValue

            'Add Signal | NSMD pad
            _cEngineRef.AddPad_Signal(pintStructureID, 0, ppntViaPosition, MConstants_MISC.eSHAPE.ROUND, sngLoss_SignalPadSize, lyr)

            If _cEngineRef.IsPlaneLayer(lyr) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(lyr) Then      'is plane layer

                If blnIsGroundReturnVia = False Then
                    'Antipad
                    _cEngineRef.Add_AntiPad(ppntViaPosition, MConstants_MISC.eSHAPE.ROUND, 0, sngLoss_SignalPadSize + sngLoss_AntiPadAdditionalSize, lyr)
                End If

            End If

        Next

        Dim intHoleStartLayer, intHoleEndLayer As Integer

        ' The hole always runs from the lower to the higher layer number, whatever order the pad
        ' loop used.
        If pHole_Start_End_Layers.StartLayer > pHole_Start_End_Layers.EndLayer Then
            intHoleStartLayer = pHole_Start_End_Layers.EndLayer
            intHoleEndLayer = pHole_Start_End_Layers.StartLayer
        Else
            intHoleStartLayer = pHole_Start_End_Layers.StartLayer
            intHoleEndLayer = pHole_Start_End_Layers.EndLayer
        End If

        'add normal structural hole
        _cEngineRef.AddHole(ppntViaPosition, sngLoss_ViaHoleSize, intHoleStartLayer, intHoleEndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)

    End Sub


    'Ground Contact Points
    Private Sub GenerateGroundContactArea_And_StitchingHoles(pntIndexHole1_Ref As PointF, pntIndexHole2_Ref As PointF, pntIndexHole3_Ref As PointF, pntIndexHole4_Ref As PointF, pntStitchingHole_1_Ref As PointF, pntStitchingHole_2_Ref As PointF, pntStitchingHole_3_Ref As PointF, pintCurrentLayer As Integer, pintStructureLayer As Integer)
        ' Adds ground contact pads for one layer pass. On the launch layer it places three
        ' rectangles to the left of the point midway between index holes 2 and 3 in X and between
        ' holes 1 and 2 in Y. Every layer gets three round stitching pads. The first stack layer
        ' also gets the three stitching holes that span the stack.
        Dim pintCurrentLayerNumber As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        'Custom Antipad Layer Shapes/Reference Plane Cutouts
        ' 1
        Dim pntPlaneCutout As New PointF(pntIndexHole3_Ref.X - ((pntIndexHole3_Ref.X - pntIndexHole2_Ref.X) / 2), pntIndexHole2_Ref.Y - ((pntIndexHole2_Ref.Y - pntIndexHole1_Ref.Y) / 2))


        Dim pin1_pin2_pad_size As New Drawing.SizeF(0.012F * CEngineRef.GetCurrentUnitsConversionFactor, 0.008F * CEngineRef.GetCurrentUnitsConversionFactor)
        ' Stitching holes use 0.01 (scaled), not the 0.05 of the index holes. Stitching pads are
        ' 220% of that size. Example: factor 1 gives a hole of 0.01 and a pad of 0.022.
        Dim sngIndexHole_HoleSize As Single = 0.01F * CEngineRef.GetCurrentUnitsConversionFactor


        'CENTER PLANE GROUND CONTACT AREA

        Dim holeStartEndLayers As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim StitchingPadSize As Single = 220

        If pintCurrentLayer = pintCurrentLayerNumber Then
            'Ground contact area
            Dim sngGNDPad_WidthLong As Single = (0.017F * _cEngineRef.GetCurrentUnitsConversionFactor)
            Dim sngGNDPad_WidthAngled As Single = (0.037F * _cEngineRef.GetCurrentUnitsConversionFactor)
            Dim sngGNDPadLenAngled As Single = sngGNDPad_WidthLong
            Dim sngGNDPadLenLong As Single = sngGNDPad_WidthAngled
            Dim sngTotalTopGND_Y As Single = 0.07716F * _cEngineRef.GetCurrentUnitsConversionFactor
            Dim sngVerticalGNDBusLen As Single = 0.02F * _cEngineRef.GetCurrentUnitsConversionFactor

            ' All three pads share the left edge sngCommonX, which is 0.031 left of the cutout
            ' point. The column is 0.07716 tall and centred on the cutout Y. GND1 sits at its
            ' lower-Y end, GND2 at its higher-Y end, and GND3 fills the full height at 0.02 wide.
            ' Both end pads measure 0.037 by 0.017. All values are scaled.
            Dim sngCommonX As Single = pntPlaneCutout.X - (0.031F * _cEngineRef.GetCurrentUnitsConversionFactor)
            Dim sngCommonY As Single = pntPlaneCutout.Y - sngTotalTopGND_Y / 2


            Dim pntGND1 As New PointF(sngCommonX + sngGNDPad_WidthAngled / 2, sngCommonY + sngGNDPad_WidthLong / 2)
            Dim sngGND2_Y As Single = pntPlaneCutout.Y + sngTotalTopGND_Y / 2 - sngGNDPadLenAngled
            Dim pntGND2 As New PointF(sngCommonX + sngGNDPadLenLong / 2, sngGND2_Y + sngGNDPadLenAngled / 2)
            Dim sngGND3_Y As Single = pntPlaneCutout.Y - sngTotalTopGND_Y / 2
            Dim pntGND3 As New PointF(sngCommonX + sngVerticalGNDBusLen / 2, sngGND3_Y + sngTotalTopGND_Y / 2)

            Dim sizGND1 As New SizeF(sngGNDPad_WidthAngled, sngGNDPad_WidthLong)
            Dim sizGND2 As New SizeF(sngGNDPadLenLong, sngGNDPadLenAngled)
            Dim sizGND3 As New SizeF(sngVerticalGNDBusLen, sngTotalTopGND_Y)

            'add ground contact pads for index holes  
            Dim GND1 As New CCouponGroundContactPad(0, pntGND1, MConstants_MISC.eSHAPE.RECTANGLE, sizGND1, pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            Dim GND2 As New CCouponGroundContactPad(0, pntGND2, MConstants_MISC.eSHAPE.RECTANGLE, sizGND2, pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            Dim GND3 As New CCouponGroundContactPad(0, pntGND3, MConstants_MISC.eSHAPE.RECTANGLE, sizGND3, pintCurrentLayer, MConstants_MISC.eORIENTATION.VERTICAL)
            _CEngineRef.AddGroundContactPad(GND1)
            _CEngineRef.AddGroundContactPad(GND2)
            _CEngineRef.AddGroundContactPad(GND3)

        End If

        'add ground contact pads for stitching_holes
        Dim StitchigPad_Width As Single = sngIndexHole_HoleSize * (StitchingPadSize / 100.0F)

        Dim sngStitchPadWidth As Single = StitchigPad_Width
        Dim pinStitch1 As New CCouponGroundContactPad(0, pntStitchingHole_1_Ref, MConstants_MISC.eSHAPE.ROUND, New SizeF(sngStitchPadWidth, sngStitchPadWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.NONE)
        Dim pinStitch2 As New CCouponGroundContactPad(0, pntStitchingHole_2_Ref, MConstants_MISC.eSHAPE.ROUND, New SizeF(sngStitchPadWidth, sngStitchPadWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.NONE)
        Dim pinStitch3 As New CCouponGroundContactPad(0, pntStitchingHole_3_Ref, MConstants_MISC.eSHAPE.ROUND, New SizeF(sngStitchPadWidth, sngStitchPadWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.NONE)
        _CEngineRef.AddGroundContactPad(pinStitch1)
        _CEngineRef.AddGroundContactPad(pinStitch2)
        _CEngineRef.AddGroundContactPad(pinStitch3)


        ' Stitching holes span the whole stack, so they are added once, during the first-layer
        ' pass.
        Dim intFirstStackLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        If pintCurrentLayer = intFirstStackLayer Then
            'stitching hole  
            _CEngineRef.AddHole(pntStitchingHole_1_Ref, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _CEngineRef.AddHole(pntStitchingHole_2_Ref, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _CEngineRef.AddHole(pntStitchingHole_3_Ref, sngIndexHole_HoleSize, holeStartEndLayers.StartLayer, holeStartEndLayers.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
        End If

    End Sub
    'Angled Trace
    Private Function Get_FeedIn_AngledTrace_EndPoint_OffsetPosition(ppntVia As PointF, pS1 As Single, pW1 As Single, psngCentreOfDiffPairY As Single) As PointF
        ' Returns the X and Y offset from a lead-in via to the start of the straight pair. Y is
        ' the distance from the via to where the trace centre must sit, half S1 plus half W1 short
        ' of the pair centre. X equals its absolute value because the angle is 45°. Example:
        ' centre 10, S1 0.2, W1 0.1 and via Y 9 give Y 0.85 and X 0.85; a mirrored via at Y 11
        ' ends at 10.15.
        Dim FeedInTrace_AngleRad As Single = _cEngineRef.ToRadian(45)
        Dim TotalHorizOffset_FromViaToAngleToStraightTransition As Single = psngCentreOfDiffPairY - (pS1 / 2) - (pW1 / 2) - ppntVia.Y
        Dim FeedInTrace_Length_HorizAdjSide As Single = Math.Abs(TotalHorizOffset_FromViaToAngleToStraightTransition / Math.Tan(FeedInTrace_AngleRad))
        Return New PointF(FeedInTrace_Length_HorizAdjSide, TotalHorizOffset_FromViaToAngleToStraightTransition)
    End Function


    ''' <summary>
    ''' Finds the slot occupied by the ID and, if there is one, returns the largest EndPoint.X among
    ''' that structure's lead-in and structure traces. It starts from 0, so a structure without
    ''' traces gives 0. Only end points are compared, so a trace drawn right to left contributes its
    ''' smaller X. When no slot holds the ID, the function ends without a Return and VB yields 0.
    ''' </summary>
    Public Function GetTotalStructureEndPoint(pintStructureID As Integer, pintStructureLayer As Integer) As Single

        Dim startLaunchLayer As Integer
        Dim startLaunchSlot As Single = -1

        'find start slot index position on surface layer
        For i = 0 To _LaunchSlots.Count - 1
            If _LaunchSlots(i).Occupied = pintStructureID Then
                startLaunchSlot = _LaunchSlots(i).PositionX
                Exit For
            End If
        Next

        If Not startLaunchSlot = -1 Then

            Dim sngMaxTraceEndPoint As Single = 0.0
            startLaunchLayer = GetStructure_LaunchLayer(pintStructureLayer)

            For Each trace As CCouponTrace In _cEngineRef.TraceList
                'find trace length from structure layer, min - start slot
                If trace.TraceType = MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK OrElse trace.TraceType = MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK Then
                    If trace.StructureID = pintStructureID Then
                        If trace.EndPoint.X >= sngMaxTraceEndPoint Then
                            sngMaxTraceEndPoint = trace.EndPoint.X
                        End If
                    End If
                End If
            Next
            Return sngMaxTraceEndPoint
        End If

    End Function

    ''' <summary>
    ''' Maps an X value to a slot using the slot pitch and a margin d of half of 0.05 (scaled). An X
    ''' within [slot X + d, slot X + pitch − d] gives that slot. An X within [slot X − d, slot X +
    ''' 2d] gives the slot before it. Example: pitch 1 and d 0.025 give 3 for X 3.5 and 2 for X
    ''' 3.01. No match gives -1.
    ''' </summary>
    Public Function GetLaunchSlotTraceEndsOn(psngTraceEndPoint As Single) As Integer
        'Find Launch slot that the last BGA structure trace occupies


        Dim _sngDifferentialSlotSepAssignment As Single
        _sngDifferentialSlotSepAssignment = 0.05F * _cEngineRef.GetCurrentUnitsConversionFactor / 2


        Dim intLaunchSlotTouched As Integer = -1 'dummy val

        For i = 0 To _LaunchSlots.Count - 1
            If psngTraceEndPoint >= _LaunchSlots.Item(i).PositionX + _sngDifferentialSlotSepAssignment AndAlso _
                psngTraceEndPoint <= _LaunchSlots.Item(i).PositionX + (_sngLaunchAreaWidth) - _sngDifferentialSlotSepAssignment Then
                intLaunchSlotTouched = i
                Exit For
            ElseIf psngTraceEndPoint >= _LaunchSlots.Item(i).PositionX - _sngDifferentialSlotSepAssignment AndAlso _
                psngTraceEndPoint <= _LaunchSlots.Item(i).PositionX + (_sngDifferentialSlotSepAssignment * 2) Then
                intLaunchSlotTouched = i - 1
                Exit For
            End If
        Next


        Return intLaunchSlotTouched
    End Function

    'Autosize

    Public Function Get_AutoWidth_Size() As Single
        ' Same width formula Generate_CouponSize uses in auto-width mode: Y extent plus the
        ' first-structure Y offset.
        Return _sngLastStructureYExtent + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y
    End Function

    ''' <summary>
    ''' Sets CouponSize from the style length and width and flags the coupon as too short when the
    ''' right extent exceeds the length. With AutoWidth on, the width is first replaced by the Y
    ''' extent plus the first-structure Y offset, while the length stays as Generate set it.
    ''' </summary>
    Private Sub Generate_CouponSize()

        Dim sngCalculated_Width_Size As Single = _sngLastStructureYExtent + _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_FirstStructureOffset.Y

        If _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth = False Then
            _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)

            If _sngStructuresRight_Extent > _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_AutoWidth = True Then
            _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length = _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length
            _cEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width = sngCalculated_Width_Size

            _CEngineRef.CouponSize = New SizeF(_CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)

            If _sngStructuresRight_Extent > _CEngineRef.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Offset for a 45° shorting trace. The Y length is a third of W1+S1, the hypotenuse is that
    ''' over cos 45°, and the horizontal values follow. Example: W1 0.1 and S1 0.2 give Y 0.1 and
    ''' hypotenuse 0.1414; (0.2828 + 0.1) / 3 × sin 45° ≈ 0.0902 for both returned components.
    ''' </summary>
    Private Function GetAngled_Shorting_Trace_Offset(sngW1 As Single, sngS1 As Single) As PointF
        Dim FeedInTrace_AngleRad As Single = _cEngineRef.ToRadian(45)
        Dim ShortingTrace_YLength As Single = (sngW1 + sngS1) / 3
        Dim ShortingTrace_TotalTraceLen_AngleHyp As Single = ShortingTrace_YLength / Math.Cos(FeedInTrace_AngleRad)
        Dim ShortingTrace_Height As Single = ShortingTrace_YLength
        Dim ShortingTrace_Length_HorizOpposite As Single = (ShortingTrace_TotalTraceLen_AngleHyp * 2 + ShortingTrace_Height) / 3 * Math.Sin(FeedInTrace_AngleRad)
        Dim ShortingTrace_Length_HorizAdjacent As Single = ShortingTrace_Length_HorizOpposite / Math.Tan(FeedInTrace_AngleRad)
        Return New PointF(ShortingTrace_Length_HorizAdjacent, ShortingTrace_Length_HorizOpposite)
    End Function


    ''' <summary>
    ''' Draws four edges in order (0,0) → (W,0) → (W,H) → (0,H) → (0,0), closing the rectangle of
    ''' the current CouponSize.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()
        'Perimeter
        ' 1
        _CEngineRef.AddCouponOutline(New PointF(0, 0), New PointF(_CEngineRef.CouponSize.Width, 0))
        ' 2
        _CEngineRef.AddCouponOutline(New PointF(_CEngineRef.CouponSize.Width, 0), New PointF(_CEngineRef.CouponSize.Width, _CEngineRef.CouponSize.Height))
        ' 3
        _CEngineRef.AddCouponOutline(New PointF(_CEngineRef.CouponSize.Width, _CEngineRef.CouponSize.Height), New PointF(0, _CEngineRef.CouponSize.Height))
        ' 4
        _CEngineRef.AddCouponOutline(New PointF(0, _CEngineRef.CouponSize.Height), New PointF(0, 0))
    End Sub

    ''' <summary>
    ''' Returns the first and last entries of the stack list as the hole's start and end layers.
    ''' With one layer, both ends are that layer.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA
        Dim returnValue As MConstants_MISC.structHOLELAYER_DATA

        Dim fLayer_Num = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        returnValue.StartLayer = fLayer_Num 'dummy value
        returnValue.EndLayer = fLayer_Num 'dummy value

        If _cEngineRef.StackupRef.LayersList.Count > 0 Then
            returnValue.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
            returnValue.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return returnValue

    End Function


    ''' <summary>
    ''' Selection sort on a one-based VB Collection, reading each item's property by name through
    ''' CallByName. The minimum (or maximum when descending) is removed and reinserted before
    ''' position i, with its key when a key property name is given. Example: values 3, 1, 2
    ''' ascending become 1, 3, 2 and then 1, 2, 3.
    ''' </summary>
    Public Sub SortCollection(ByVal col As Microsoft.VisualBasic.Collection, _
           ByVal psSortPropertyName As String, _
           ByVal pbAscending As Boolean, _
           Optional ByVal psKeyPropertyName As String = "")
        'use optional 4th parameter if sorting collection

        Dim bSortUsingKey As Boolean = psKeyPropertyName <> ""
        Dim i As Integer
        Dim j As Integer
        Dim iMinPosition As Integer
        Dim vItm As Object
        Dim vCurrentMinVal As Object
        Dim vLoopVal As Object
        Dim bNewMin As Boolean

        For i = 1 To col.Count - 1
            vItm = col.Item(i)
            vCurrentMinVal = CallByName(vItm, psSortPropertyName, vbGet)
            iMinPosition = i

            For j = i + 1 To col.Count
                vItm = col.Item(j)
                vLoopVal = CallByName(vItm, psSortPropertyName, vbGet)
                ' Values are compared as Object, so the comparison is late-bound and follows the
                ' runtime types of the property values.
                If pbAscending Then
                    bNewMin = vLoopVal < vCurrentMinVal
                Else
                    bNewMin = vLoopVal > vCurrentMinVal
                End If

                If bNewMin Then
                    vCurrentMinVal = vLoopVal
                    iMinPosition = j
                End If

                vItm = Nothing
            Next j

            If iMinPosition <> i Then
                vItm = col.Item(iMinPosition)
                col.Remove(iMinPosition)
                If bSortUsingKey Then
                    Dim strKey As String
                    strKey = CallByName(vItm, psKeyPropertyName, vbGet)
                    col.Add(vItm, strKey, i)
                Else
                    col.Add(vItm, , i)
                End If
                vItm = Nothing
            End If

            vItm = Nothing
        Next i
    End Sub

    'Error Detection
    Public Function CheckForErrors() As CCouponError_Collection
        ' Rebuilds the error list from the too-short flag. The message and its solution text come
        ' from the error resource strings.
        _ErrorColl.Clear()

        If _blnCouponTooShort Then
            Dim ErrRef As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(ErrRef)
        End If

        Return _ErrorColl
    End Function

    ''' <summary>
    ''' Slot pitch is the X distance between footprint entries 0 and 3, scaled; the Y values are
    ''' computed but only X is used. Example: entry 0 X 0.0, entry 3 X 0.6 and factor 1 give 0.6.
    ''' </summary>
    Private Sub SetLauchArea_Width()
        Dim sngConvert As Single = _cEngineRef.GetCurrentUnitsConversionFactor

        'Define Points & Dimensions
        Dim pntIndexHole1, pntIndexHole2 As PointF
        pntIndexHole1 = New PointF(_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.X * sngConvert, _CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(0).Position.Y * sngConvert)
        pntIndexHole2 = New PointF(_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.X * sngConvert, _CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(1).Position.Y * sngConvert)

        Dim pntStitchingHole1, pntStitchingHole2 As PointF
        pntStitchingHole1 = New PointF(_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.X * sngConvert, _CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(2).Position.Y * sngConvert)
        pntStitchingHole2 = New PointF(_CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.X * sngConvert, _CEngineRef.Probe.ProbeFootPrintArray_ATLAS_GGB_SET2DIL(3).Position.Y * sngConvert)

        _sngLaunchAreaWidth = pntStitchingHole2.X - pntIndexHole1.X
    End Sub

    ''' <summary>
    ''' Creates 2001 slots (indices 0 to 2000) at X = right extent + pitch × i, using the right
    ''' extent left by the reference launch. Example: extent 1.2 and pitch 0.6 give slots at 1.2,
    ''' 1.8, 2.4 and so on.
    ''' </summary>
    Private Sub BuildLaunchSlots()
        _LaunchSlots.Clear()

        Dim NewSlot As CGGBLaunchSlot_REV3


        'build available slot list - add 2000 for now. list designed to grow of course
        For i = 0 To 2000
            NewSlot = New CGGBLaunchSlot_REV3(_sngStructuresRight_Extent + (_sngLaunchAreaWidth * i))
            _LaunchSlots.Add(NewSlot)
        Next
    End Sub

    'Incompatible Structure Detection
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        ' Lists every entry, generatable or not, whose type is neither regular single-ended nor
        ' regular differential, using the same reason code that Generate records.
        Dim ListRef As New List(Of CUnGeneratedStructure)

        For i As Integer = 0 To _cEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim thisCStructure As CStructure = _cEngineRef.ImpStructuresRef.StructuresUsedList(i)
            Dim eType As MConstants.eSTRUCTURE_MAINTYPE = thisCStructure.Structure_MainType
            If Not CStructuresMain.IsTypeOnlyRegularSingleEnded(eType).Item1 AndAlso Not CStructuresMain.IsTypeOnlyRegularDifferential(eType).Item1 Then
                ListRef.Add(New CUnGeneratedStructure(i, thisCStructure.Structure_ID, thisCStructure.Structure_Name, thisCStructure.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
            End If
        Next

        Return ListRef
    End Function
End Class
