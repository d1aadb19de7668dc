' Builds the Style 1M coupon set by stacking one coupon vertically per enabled impedance
' structure. Each coupon gets pads, antipads, holes, traces and impedance text on every stackup
' layer, then an outline, plane fills, user text and optional copper thieving. Generate drives the
' layout: it resets the run state, builds the probe footprints first because the structure
' generators read them, then calls a structure generator once per layer. Each generator records
' the Y extent it reached in a shared field, and Generate uses that value to close the coupon's
' top edge and start the next one. Signal and ground pad IDs run on across all structures and
' layers, so the order of the loops determines every ID.
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class CStyleEngine_Style_01M
    ''' <summary>
    ''' Every pad, hole, trace, plane and text item produced in this class is handed to this engine
    ''' through its Add and Generate methods; this class keeps only layout bookkeeping.
    ''' </summary>
    Private ReadOnly _CEngineRef As CCouponEngine
    Public ReadOnly Property CEngineRef As CCouponEngine
        Get
            Return _CEngineRef
        End Get
    End Property

    ''' <summary>
    ''' Each structure generator overwrites this at its end with the Y it reached. Generate reads it
    ''' after a structure's layer loop to place that coupon's top boundary.
    ''' </summary>
    Private _sngLastStructureYExtent As Single = 0 'Used to keep track of the Y-extent of this structure
    ''' <summary>
    ''' Only ever raised, to the largest ground pad centre X seen in the run. Generate copies it to
    ''' the engine's STYLE1M_StructuresRight_Extent when it finishes.
    ''' </summary>
    Private _sngStructuresRightExtent As Single = 0 'Used to keep track of the right most extent of the structure layout.
    ''' <summary>
    ''' After Generate this returns the extent left by the last enabled structure, not a maximum
    ''' over all coupons.
    ''' </summary>
    Public ReadOnly Property StructuresTopExtent() As Single
        Get
            Return _sngLastStructureYExtent
        End Get
    End Property

    ''' <summary>
    ''' One entry per coupon laid out: bottom-left origin, width and height, appended by Generate in
    ''' the same order the structures are processed.
    ''' </summary>
    Private _tCoupon_boundary_list As New List(Of (Coupon_boundary As PointF, Coupon_BoundaryWidth As Single, Coupon_BoundaryHeight As Single))

    Private _blnCouponTooShort As Boolean = False
    Private _blnImpTextOutOfCouponBoundary As Boolean = False 'Track situations where the impedance text string comes too close to the right edge of the coupon.
    Private _blnImpText_PadCollision As Boolean = False
    ''' <summary>
    ''' Both via-hole flags are recomputed at the end of Generate with a strict greater-than test,
    ''' so equal hole and pad sizes leave them False.
    ''' </summary>
    Private _blnViaHolesLargerThanSignalPads As Boolean = False 'When the via hole size is larger than the signal pad size.
    Private _blnViaHolesLargerThanGroundPads As Boolean = False 'When the via hole size is larger than the ground pad size.

    Private ReadOnly _ErrorColl As New CCouponError_Collection
    Private _blnCoplanarGroundPadPosition_Alternator As Boolean = False

    ''' <summary>
    ''' Assembly.Load resolves the assembly by name and throws if it cannot be found, so a missing
    ''' localisation assembly makes construction fail before the engine reference is stored.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly
    Private ReadOnly _locErrorStringResource As System.Resources.ResourceManager

    ''' <summary>
    ''' ByRef on a reference type only lets this method reassign the caller's variable; here the
    ''' reference is just stored.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        Me._myResources = System.Reflection.Assembly.Load("LocalizationResource")
        Me._locErrorStringResource = New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", Me._myResources)

        Me._CEngineRef = a_CEngRef
    End Sub

    Public Sub Generate()
        Try
            Me._CEngineRef.GetCurrentUnitsConversionFactor()

            'I need to generate one structure at a time, based on their type.
            Me.CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE1M

            'Reset
            Me._blnImpTextOutOfCouponBoundary = False
            ' Clearing the flags and extents lets Generate run repeatedly. The right extent only
            ' ever grows within a run, so without this a wider earlier layout would carry over.
            Me._blnImpText_PadCollision = False
            Me._blnCouponTooShort = False
            Me._blnViaHolesLargerThanSignalPads = False
            Me._blnViaHolesLargerThanGroundPads = False
            Me._sngStructuresRightExtent = 0 'Reset
            Me._sngLastStructureYExtent = 0 'Reset.    

            Me._sngLastStructureYExtent = 0

            ' A footprint is built only when a probe name is selected. This has to happen before
            ' the structure loop, because the single-ended generator reads pin 1 of
            ' ProbeFootPrintArray_SingleEnded to space its pads.
            If Me.CEngineRef.Probe.CurrentSelected_SingleEndedProbe <> "" Then
                Me.CEngineRef.Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
            End If
            If Me.CEngineRef.Probe.CurrentSelected_DifferentialProbe <> "" Then
                Me.CEngineRef.Probe.Generate_Differential_ProbeFootprint_Style1()
            End If

            ' IDs continue across structures and layers. A single-ended structure on a 4-layer
            ' stackup uses signal IDs 1–8 in pairs (1,2 / 3,4 / 5,6 / 7,8), and the next structure
            ' starts at 9.
            Dim intSignalID As Integer = 1
            Dim intGroundID As Integer = 1
            ' Bottom edge of the coupon being built. It is 0 for the first coupon, then the
            ' previous top plus the spacing between coupons.
            Dim sngLastCoupon_YExtent As Single = 0 'Reset for each coupon.
            ' Every layer of a structure receives this same start point, so that structure's pads
            ' line up through the whole stackup.
            Dim pntStructures_StartPosition As PointF = New PointF(Me.CEngineRef.STYLE1M_FirstStructureOffset.X, Me.CEngineRef.STYLE1M_FirstStructureOffset.Y)

            intSignalID = 1
            intGroundID = 1

            'Start at the first enabled structure and then iterate through all the enabled structures.
            For intStructureIndex As Integer = 0 To Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
                If Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).ToBeGenerated = True Then
                    Dim eMainStructType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = Me.CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType

                    ' A structure is drawn on every stackup layer, not only its signal layers. The
                    ' generators decide per layer whether to add a trace, antipads or holes.
                    For Each oLayer As StackLayerData.CLayer In Me.CEngineRef.StackupRef.LayersList

                        ' Type tests are tried in order and the first match wins. Most return a
                        ' tuple whose Item1 is the answer, while the broadside test returns a
                        ' Boolean directly. A type that matches none of them draws nothing and
                        ' leaves the IDs unchanged.
                        If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularSingleEnded(eMainStructType).Item1 = True Then
                            Generate_SingleEndedStructure(intSignalID, intGroundID, intStructureIndex, pntStructures_StartPosition, oLayer)
                            intSignalID += 2
                            intGroundID += 2

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlySingleEndedCoplanarStrips(eMainStructType).Item1 = True Then
                            Generate_SingleEndedCoplanarStripsStructure(intSignalID, intGroundID, intStructureIndex, pntStructures_StartPosition, oLayer)
                            intSignalID += 2
                            intGroundID += 2

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlySingleEndedCoplanarWaveguide(eMainStructType).Item1 = True Then
                            Generate_SingleEndedCoplanarWaveguideStructure(intSignalID, intGroundID, intStructureIndex, pntStructures_StartPosition, oLayer)
                            intSignalID += 2
                            intGroundID += 2

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eMainStructType).Item1 = True Then
                            ' The pin count is queried for each branch. If it is neither QUAD_PIN
                            ' nor TRIPLE_PIN, nothing is drawn for that layer and neither ID
                            ' advances. The triple-pin case advances the ground ID by only 2.
                            If Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN Then 'A given differential probe footprint could be either 4-pin or 3-pin.
                                Generate_DifferentialStructure_4_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 4
                            ElseIf Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN Then
                                Generate_DifferentialStructure_3_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 2
                            End If

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyDifferentialCoplanarStrips(eMainStructType).Item1 = True Then
                            If Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN Then
                                Generate_DifferentialCoplanarStripsStructure_4_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 4
                            ElseIf Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN Then
                                Generate_DifferentialCoplanarStripsStructure_3_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 2
                            End If

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyDifferentialCoplanarWaveguide(eMainStructType).Item1 = True Then
                            If Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN Then
                                Generate_DifferentialCoplanarWaveguideStructure_4_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 4
                            ElseIf Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN Then
                                Generate_DifferentialCoplanarWaveguideStructure_3_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4 'Increment by 4 because of the returned ID's from the 3rd party component.
                                intGroundID += 2
                            End If

                        ElseIf ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyBroadside(eMainStructType) = True Then
                            If Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.QUAD_PIN Then
                                Generate_BroadsideStructure_4_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4
                                intGroundID += 4
                            ElseIf Is3Or4Pin_Diff_Probe() = ePROBE_DIFF_PINS.TRIPLE_PIN Then
                                Generate_BroadsideStructure_3_Pin(intSignalID, intGroundID, intStructureIndex, oLayer, pntStructures_StartPosition)
                                intSignalID += 4
                                intGroundID += 2
                            End If
                        End If
                    Next

                    'Add the ground layer and dielectric layer across the entire coupon area.
                    Dim sngLeftBoundary As Single = 0
                    ' Example for the first coupon: with a last structure Y extent of 300 and a
                    ' first-structure offset Y of 50, the top is 350; with bottom 0 the height is
                    ' 350.
                    Dim sngBottomBoundary As Single = sngLastCoupon_YExtent
                    Dim sngRightBoundary As Single = sngLeftBoundary + Me.CEngineRef.CouponSize.Width
                    Dim sngTopBoundary As Single = Me._sngLastStructureYExtent + Me.CEngineRef.STYLE1M_FirstStructureOffset.Y
                    'I wanted to use tuples for some compactness.
                    Dim tLeftEdge As (PointF, PointF) = (New PointF(0, sngTopBoundary), New PointF(0, sngBottomBoundary))
                    Dim tBottomEdge As (PointF, PointF) = (New PointF(0, sngBottomBoundary), New PointF(sngRightBoundary, sngBottomBoundary))
                    Dim tRightEdge As (PointF, PointF) = (New PointF(sngRightBoundary, sngBottomBoundary), New PointF(sngRightBoundary, sngTopBoundary))
                    Dim tTopEdge As (PointF, PointF) = (New PointF(sngRightBoundary, sngTopBoundary), New PointF(0, sngTopBoundary))
                    Generate_Coupon_Outline_alt(tLeftEdge, tBottomEdge, tRightEdge, tTopEdge)

                    Dim sngCouponWidth As Single = sngRightBoundary - sngLeftBoundary
                    Dim sngCouponHeight As Single = sngTopBoundary - sngBottomBoundary
                    Dim pntCoupon_start As New PointF(sngLeftBoundary, sngBottomBoundary)
                    ' The bottom-left origin with width and height is both recorded in the
                    ' boundary list and used to size the plane fills for this structure.
                    Dim tCouponBoundary As (pntCouponBoundaryOrigin As PointF, sngCouponWidth As Single, sngCouponHeight As Single) = (pntCoupon_start, sngCouponWidth, sngCouponHeight)
                    Me._tCoupon_boundary_list.Add(tCouponBoundary)
                    Generate_Solid_Plane_Layers(tCouponBoundary, intStructureIndex)

                    'Add user defined text for all the layers; must come before the next layer because the white background is offset for inverted text.
                    Dim szText As SizeF = Me.CEngineRef.GetGerberStringSize_UserDefinedText()
                    ' The text's bottom-left sits on the coupon's top boundary, and X starts at
                    ' the coupon's centre. For example, a coupon width of 1000 and a text width of
                    ' 200 give X = 500 − 100 = 400.
                    Dim pntTextBottomLeft As PointF = New PointF(Me.CEngineRef.CouponSize.Width / 2, sngTopBoundary)
                    pntTextBottomLeft.X -= (szText.Width / 2) 'Now I need to adjust for the centering of the text.

                    If Me.CEngineRef.AllText_On_UpperSurfaceLayer_On = True Then
                        Me.CEngineRef.Generate_User_Defined_Text_Top_Layer(pntTextBottomLeft, intStructureIndex)
                    End If

                    If Me.CEngineRef.AllText_On_LowerSurfaceLayer_On = True Then
                        Me.CEngineRef.Generate_User_Defined_Text_Bottom_Layer(pntTextBottomLeft, intStructureIndex)
                    End If

                    If Me.CEngineRef.CopperThievingOn = True Then
                        ' Thieving is given the same rectangle as the outline: left 0, this
                        ' coupon's bottom and top, and the full coupon width.
                        Me.CEngineRef.Generate_Copper_Thieving_For_Layers_Style1M_Only(0, sngBottomBoundary, sngRightBoundary, sngTopBoundary, intStructureIndex)
                    End If

                    'Increment the start point to the next structure.
                    'Increment the Y-position to the next structure.
                    sngLastCoupon_YExtent = sngTopBoundary + _CEngineRef.STYLE1M_SpaceBetweenCoupons
                    pntStructures_StartPosition = New PointF(Me.CEngineRef.STYLE1M_FirstStructureOffset.X, sngLastCoupon_YExtent + Me.CEngineRef.STYLE1M_FirstStructureOffset.Y)

                End If
            Next



            ' Runs once, after every enabled structure has been laid out.
            Me.Generate_CouponSize()

            ' Anti-traces are sorted by layer in ascending order only after all geometry for every
            ' coupon has been added.
            Me._CEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)

            'Report any problems
            If Me._blnImpTextOutOfCouponBoundary = True Then
                Me._blnImpTextOutOfCouponBoundary = True

                Select Case Me._CEngineRef.Units

                    Case Metrics.CUnits.eUNITS.MILS

                    Case Metrics.CUnits.eUNITS.MM


                    Case Metrics.CUnits.eUNITS.INCH

                    Case Metrics.CUnits.eUNITS.UNKNOWN

                End Select
            End If

            ' These checks use only the STYLE1M size settings, not any structure's own data, so
            ' they give the same result for every coupon in the run.
            If Me.CEngineRef.STYLE1M_Via_Hole_Size > Me.CEngineRef.STYLE1M_Signal_Pad_Size Then
                Me._blnViaHolesLargerThanSignalPads = True
            Else
                Me._blnViaHolesLargerThanSignalPads = False
            End If

            If Me.CEngineRef.STYLE1M_Via_Hole_Size > Me.CEngineRef.STYLE1M_Ground_Pad_Size Then
                Me._blnViaHolesLargerThanGroundPads = True
            Else
                Me._blnViaHolesLargerThanGroundPads = False
            End If

            ' Publishes the widest ground pad centre X so the engine can use it after generation.
            Me.CEngineRef.STYLE1M_StructuresRight_Extent = _sngStructuresRightExtent
        Catch ex As Exception
            Dim strDisplayClassName As String = Me.GetType().Name
            Dim strDisplayMethodName As String = System.Reflection.MethodBase.GetCurrentMethod().Name
            MsgBox($"{strDisplayClassName}.{strDisplayMethodName}() : {ex.TargetSite.ToString},{ex.Message}")
        End Try
    End Sub

    ''' <summary>
    ''' Adds plane fills for one coupon. Every PLANE layer gets a fill. A mixed layer gets one only
    ''' if it is this structure's reference plane, or if the structure is any coplanar waveguide and
    ''' the layer is one of its signal layers.
    ''' </summary>
    Private Sub Generate_Solid_Plane_Layers(ByVal coupon_boundary As (pntCouponBoundaryOrigin As PointF, sngCouponWidth As Single, sngCouponHeight As Single), pintStructIndex As Integer)
        Dim eMainStructType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructIndex).Structure_MainType
        Dim intSignalLayer1 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructIndex).SignalLayer1
        Dim intSignalLayer2 As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructIndex).SignalLayer2
        Dim intRefPlaneLayerUpper As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructIndex).RefPlaneLayerUpper
        Dim intRefPlaneLayerLower As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructIndex).RefPlaneLayerLower

        ' This is the plane's thickness across the coupon: the height minus one
        ' cutback at each side. The plane is drawn as a thick line on the coupon's horizontal
        ' centre line. With a height of 400 and a cutback of 20, it is 360 thick and centred 200
        ' above the coupon's bottom.
        Dim sngPlaneHeight As Single = (coupon_boundary.sngCouponHeight - (CEngineRef.PowerPlane_Edge_Cutback * 2))

        For Each oLayer As StackLayerData.CLayer In CEngineRef.StackupRef.LayersList
            If oLayer.LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE Then
                ' The fill runs horizontally from the cutback to the coupon width minus twice the
                ' cutback. With a width of 1000 and a cutback of 20, it spans X 20 to 960.
                ' PointARightX always works out equal to PointB.X.
                Dim PointA As New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, coupon_boundary.pntCouponBoundaryOrigin.Y + coupon_boundary.sngCouponHeight / 2)
                Dim PointB As New PointF(coupon_boundary.sngCouponWidth - (CEngineRef.PowerPlane_Edge_Cutback * 2), coupon_boundary.pntCouponBoundaryOrigin.Y + coupon_boundary.sngCouponHeight / 2)
                Dim PointARightX As Single = PointA.X + (PointB.X - PointA.X)
                CEngineRef.AddPlane(PointA, PointB, sngPlaneHeight, PointARightX, oLayer.LayerNumber)
            Else 'Else if it's a signal or ref-plane layer.
                If Me.CEngineRef.IsMixedlayer(oLayer.LayerNumber) = True Then
                    ' The coplanar-waveguide test widens the rule so that a structure's own signal
                    ' layer also gets a fill when it is mixed.
                    If Me._CEngineRef.LayerIsStructureRefPlane(oLayer.LayerNumber, pintStructIndex) OrElse (ControlledImpedanceStructures.CStructuresMain.IsTypeAnyCoplanarWaveguide(eMainStructType) AndAlso Me._CEngineRef.LayerIsStructureSignalLayer(oLayer.LayerNumber, pintStructIndex)) Then
                        Dim PointA As New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, coupon_boundary.pntCouponBoundaryOrigin.Y + coupon_boundary.sngCouponHeight / 2)
                        Dim PointB As New PointF(coupon_boundary.sngCouponWidth - (CEngineRef.PowerPlane_Edge_Cutback * 2), coupon_boundary.pntCouponBoundaryOrigin.Y + coupon_boundary.sngCouponHeight / 2)
                        Dim PointARightX As Single = PointA.X + (PointB.X - PointA.X)
                        CEngineRef.AddPlane(PointA, PointB, sngPlaneHeight, PointARightX, oLayer.LayerNumber)
                    End If
                End If
            End If
        Next
    End Sub

    Private Function IsFirstStructureToBeGenerated(a_intStructureIndex As Integer) As Boolean
        'Find the first structure that is enabled that exists in the coupon.
        'Is the current structure the first one?
        For intStructureIndex As Integer = 0 To Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1 Step 1
            If Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).ToBeGenerated = True Then
                Dim intStructureID As Integer = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(intStructureIndex).Structure_ID
            End If
        Next

    End Function

    ''' <summary>
    ''' Lays out one single-ended structure on one layer. A signal pad sits at the start and another
    ''' one trace length to the right, each paired with a square ground pad offset by the probe
    ''' footprint's pin 1. A trace, antipads, holes and impedance text are added only where the
    ''' layer qualifies. The start point is a PointF passed ByVal, so the shift below changes only
    ''' this call's copy; every layer starts from the caller's same point.
    ''' </summary>
    Private Sub Generate_SingleEndedStructure(ByVal pintSignalID As Integer, ByVal pintGroundID As Integer, ByVal pintStructureIndex As Integer, ByVal ppntSignalPadPosition As PointF, ByVal pLayer As StackLayerData.CLayer)
        Dim sngUnitsConversionFactor As Single = Me._CEngineRef.GetCurrentUnitsConversionFactor()

        Dim sng_Ground_Pad_Start As Single = 0
        Dim intTopSurfaceLayer As Integer = Me._CEngineRef.StackupRef.LayersList(0).LayerNumber
        Dim eLayerType As StackLayerData.CConstants.eLAYERTYPE = pLayer.LayerType
        Dim intLayerNumber As Integer = pLayer.LayerNumber

        'Displace the  signal pad position by the second pad's y-position; leaving the x-value as-is.
        'This places the signal pad closer to its' corresponding ground pads.
        ppntSignalPadPosition.Y = ppntSignalPadPosition.Y + Math.Abs(Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * sngUnitsConversionFactor)

        Dim pntPadSpacing As New PointF(Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.X * sngUnitsConversionFactor, Me.CEngineRef.Probe.ProbeFootPrintArray_SingleEnded(1).Position.Y * sngUnitsConversionFactor)
        Dim pntGroundPad1Position As New PointF(ppntSignalPadPosition.X + pntPadSpacing.X, ppntSignalPadPosition.Y + pntPadSpacing.Y)

        'The line width is the same as the initial line width.
        Dim sngStructureWidth As Single = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_W1

        'Check if the way the end point and start point through vias. 
        Dim udtDrillHole_StartEnd_Layer As MConstants_MISC.structHOLELAYER_DATA = Me.Get_DrillHole_StartEnd_Layer()

        Dim intStructureID As Integer
        ' Pads on the structure's first signal layer carry its real ID. Pads on every other layer
        ' get −1000 minus the ID instead, so ID 7 becomes −1007.
        If Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).SignalLayer1 = intLayerNumber Then
            intStructureID = Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        Else
            intStructureID = -1000 - Me.CEngineRef.ImpStructuresRef.StructuresUsedList.Item(pintStructureIndex).Structure_ID
        End If

        Dim pntStartPoint_Left As PointF = New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y) 'The bottom-left signal pad center.
        Dim pntStartPoint_Right As PointF = New PointF(pntGroundPad1Position.X, pntGroundPad1Position.Y) 'The bottom right-ground pad center.
        Dim pntEndPoint_Left As PointF = New PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1M_TraceLength, ppntSignalPadPosition.Y)
        ' Math.Abs keeps the end ground pad to the right of its signal pad even when the pad
        ' spacing X is negative. The start ground pad uses the signed spacing.
        Dim pntEndPoint_Right As PointF = New PointF(ppntSignalPadPosition.X + Me.CEngineRef.STYLE1M_TraceLength + Math.Abs(pntPadSpacing.X), ppntSignalPadPosition.Y + pntPadSpacing.Y)

        ' Only ground pad centres are compared, so pad widths are not included in the right
        ' extent.
        If pntStartPoint_Right.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntStartPoint_Right.X
        If pntEndPoint_Right.X >= _sngStructuresRightExtent Then _sngStructuresRightExtent = pntEndPoint_Right.X

        ' Left edge of the square start ground pad, used by the text generators as the X limit. A
        ' centre of 600 with a pad size of 60 gives 570.
        sng_Ground_Pad_Start = pntStartPoint_Right.X - CEngineRef.STYLE1M_Ground_Pad_Size / 2

        'Add the pins and holes.
        If eLayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse (eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED AndAlso Me.CEngineRef.LayerIsStructureRefPlane(intLayerNumber, pintStructureIndex)) Then
            ' Antipads appear only on plane layers and on mixed layers serving as this structure's
            ' reference plane. They are sized as the signal pad plus the anti-pad addition and
            ' reuse the two signal pad IDs.
            Me.CEngineRef.Add_AntiPad(pntStartPoint_Left, eSHAPE.ROUND, pintSignalID, Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
            Me.CEngineRef.Add_AntiPad(pntEndPoint_Left, eSHAPE.ROUND, pintSignalID + 1, Me.CEngineRef.STYLE1M_Signal_Pad_Size + Me.CEngineRef.STYLE1M_Anti_Pad_Addition_Size, intLayerNumber)
        End If

        Dim szSignalPad As SizeF = New SizeF(Me.CEngineRef.STYLE1M_Signal_Pad_Size, Me.CEngineRef.STYLE1M_Signal_Pad_Size)

        'Add the signal pad to the coupon structure list.
        Dim oCouponSigPad As New CCouponPad_Signal(intStructureID, pintSignalID, pntStartPoint_Left, eSHAPE.ROUND, ePADTYPE.SIGNAL, szSignalPad, intLayerNumber)

        ' Signal and ground pads are added on every layer, whatever its type.
        Me.CEngineRef.AddPad_Signal(intStructureID, pintSignalID, pntStartPoint_Left, eSHAPE.ROUND, Me.CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        'Add the grounded pads to the coupon structure list.
        Dim oCoupon_GroundPad1 As New CCouponPad_Ground(pintGroundID, pntStartPoint_Right, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        Me.CEngineRef.AddPad_Ground(oCoupon_GroundPad1)

        ' Holes are added only while processing the top surface layer, so each via is created once
        ' per structure and spans the layers given by Get_DrillHole_StartEnd_Layer.
        If intLayerNumber = intTopSurfaceLayer Then
            Me.CEngineRef.AddHole(pntStartPoint_Left, Me.CEngineRef.STYLE1M_Via_Hole_Size, udtDrillHole_StartEnd_Layer.StartLayer, udtDrillHole_StartEnd_Layer.EndLayer, eHOLE_TYPE.NORMAL)
            Me.CEngineRef.AddHole(pntStartPoint_Right, Me.CEngineRef.STYLE1M_Via_Hole_Size, udtDrillHole_StartEnd_Layer.StartLayer, udtDrillHole_StartEnd_Layer.EndLayer, eHOLE_TYPE.NORMAL)
        End If

        ' A trace requires both conditions: the layer is one of this structure's signal layers,
        ' and its type is SIGNAL or MIXED. A PLANE layer never receives a trace.
        If Me.CEngineRef.LayerIsStructureSignalLayer(intLayerNumber, pintStructureIndex) = True Then
            'Add traces if there are any.
            If eLayerType = StackLayerData.CConstants.eLAYERTYPE.SIGNAL OrElse eLayerType = StackLayerData.CConstants.eLAYERTYPE.MIXED Then
                Me.CEngineRef.AddTrace(intStructureID, pntStartPoint_Left, pntEndPoint_Left, sngStructureWidth, intLayerNumber, eTRACETYPE.STRUCTURE_TRACK)
            End If
        End If

        'Add the signal pad to the coupon structure list.
        Me.CEngineRef.AddPad_Signal(intStructureID, pintSignalID + 1, pntEndPoint_Left, eSHAPE.ROUND, Me.CEngineRef.STYLE1M_Signal_Pad_Size, intLayerNumber)

        'Add the ground pad to the coupon structure list.
        Dim oCoupon_GroundPad2 As New CCouponPad_Ground(pintGroundID + 1, pntEndPoint_Right, eSHAPE.SQUARE, ePADTYPE.GROUND, New SizeF(Me.CEngineRef.STYLE1M_Ground_Pad_Size, Me.CEngineRef.STYLE1M_Ground_Pad_Size), intLayerNumber)
        Me.CEngineRef.AddPad_Ground(oCoupon_GroundPad2)

        If intLayerNumber = intTopSurfaceLayer Then
            Me.CEngineRef.AddHole(pntEndPoint_Left, Me.CEngineRef.STYLE1M_Via_Hole_Size, udtDrillHole_StartEnd_Layer.StartLayer, udtDrillHole_StartEnd_Layer.EndLayer, eHOLE_TYPE.NORMAL)
            Me.CEngineRef.AddHole(pntEndPoint_Right, Me.CEngineRef.STYLE1M_Via_Hole_Size, udtDrillHole_StartEnd_Layer.StartLayer, udtDrillHole_StartEnd_Layer.EndLayer, eHOLE_TYPE.NORMAL)
        End If

        If Me.CEngineRef.AllText_On_UpperSurfaceLayer_On = True AndAlso intLayerNumber = Me.CEngineRef.StackupRef.FirstLayerNumber Then
            'Add impedance text if there are any.
            Dim strImpedanceString As String = Me.GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0) 'intLayer = the first signal layer.
            ' The return value is the X where the text ended; the arrow is drawn starting there,
            ' on the same baseline as the signal pad.
            Dim sngNewRightExtent As Single = Me.GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceString, intStructureID, sng_Ground_Pad_Start, intLayerNumber)

            'Add the arrow-symbol
            Dim strArrowString As String = "->"
            Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngNewRightExtent, ppntSignalPadPosition.Y), strArrowString, intStructureID, sng_Ground_Pad_Start, intLayerNumber)
        End If

        If Me.CEngineRef.AllText_On_LowerSurfaceLayer_On = True AndAlso intLayerNumber = Me.CEngineRef.StackupRef.LastLayerNumber Then
            'Add impedance text if there are any.
            Dim strImpedanceString As String = Me.GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0) 'intLayer = the first signal layer.
            ' The bottom layer uses the reversed text generator, which takes no layer number. The
            ' arrow that follows still uses the normal generator with the layer number.
            Dim sngNewRightExtent As Single = Me.GenerateGerberStringLines_Reversed(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceString, intStructureID, sng_Ground_Pad_Start)

            'Add the arrow-symbol
            Dim strArrowString As String = "->"
            Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngNewRightExtent, ppntSignalPadPosition.Y), strArrowString, intStructureID, sng_Ground_Pad_Start, intLayerNumber)
        End If

        ' Inner-layer text is gated here by the master setting and again inside the helper by
        ' layer position and the relevant-structures option.
        If Me.CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers = True Then
            Me.GenerateText_ImpedanceStrings_InnerLayer(intLayerNumber, pintStructureIndex, ppntSignalPadPosition, intStructureID, sng_Ground_Pad_Start)
        End If

        ' For this one probe name, the extent is raised by twice the signal-to-ground Y gap. For
        ' example, a signal pad at Y 500 and a ground pad at Y 100 give 100 + 800 = 900; any other
        ' probe gives 100. Every layer call computes the same value, since all layers share one
        ' start point.
        If Me.CEngineRef.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.14""" Then
            _sngLastStructureYExtent = pntStartPoint_Right.Y + ((pntStartPoint_Left.Y - pntStartPoint_Right.Y) * 2)
        Else
            _sngLastStructureYExtent = pntStartPoint_Right.Y
        End If
    End Sub

    ''' <summary>
    ''' Adds the same impedance string and arrow used on the surface layers to an inner layer,
    ''' bounded on the right by the ground pad's left edge. Outer layers are never touched here.
    ''' </summary>
    Private Sub GenerateText_ImpedanceStrings_InnerLayer(ByVal intLayerNum As Integer, ByVal pintStructureIndex As Integer, ByVal ppntSignalPadPosition As PointF, ByVal StructureID As Integer, ByVal sngStructureLeftExtent_X As Single)
        Dim blnAddImpedanceTextToLayer As Boolean = False

        If Me._CEngineRef.IsInnerLayer(intLayerNum) = True Then
            ' With the relevant-only option set, only inner layers that are this structure's
            ' signal layers get text. Otherwise every inner layer does.
            If Me._CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = True Then
                If Me._CEngineRef.LayerIsStructureSignalLayer(intLayerNum, pintStructureIndex) = True Then
                    blnAddImpedanceTextToLayer = True
                End If
            ElseIf Me._CEngineRef.STYLE1M_ShowImpedanceTextOnInnerLayers_RelevantStructsOnly = False Then
                blnAddImpedanceTextToLayer = True
            End If
        End If

        If blnAddImpedanceTextToLayer = True Then
            Dim strImpedanceString As String = Me.GenerateImpedanceString(pintStructureIndex, Me.CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, 0) 'intLayer = the first signal layer.
            Dim sngNewRightExtent As Single = Me.GenerateGerberStringLines(New PointF(ppntSignalPadPosition.X, ppntSignalPadPosition.Y), strImpedanceString, StructureID, sngStructureLeftExtent_X, intLayerNum)

            'Add the arrow-symbol
            Dim strArrowString As String = "->"
            Me.GenerateGerberStringLines_ArrowSymbol(New PointF(sngNewRightExtent, ppntSignalPadPosition.Y), strArrowString, StructureID, sngStructureLeftExtent_X, intLayerNum)
        End If
    End Sub

End Class
