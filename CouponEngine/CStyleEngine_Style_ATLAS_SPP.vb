' Lays out an impedance test coupon in the ATLAS SPP style. Generate walks the engine's structure
' list and draws a reference copy and a test copy of each inner-layer regular single-ended or
' differential structure, then sizes the coupon and adds plane fills, the outline, user text and
' optional copper thieving, and finally sorts anti-traces and disables incompatible structures.
' Every copy is built from CSPP_Launch footprints whose drills, pads and anti-pads are emitted
' layer by layer by Generate_SPP_LaunchElements, with traces between launch points computed from
' CTrig2 triangle legs. Successive structures share one X and are spaced along Y: fields keep the
' previous structure's type and its top-most launch centre, which choose and anchor the next
' offset. A signal ID passed ByRef through every builder rises by one per launch, and
' CheckForErrors relies on the flag that Generate_CouponSize sets during Generate.
Imports System.Drawing
Imports System.Drawing.Imaging
Imports Metrics

Imports StringTools
Imports ControlledImpedanceStructures
Imports System.Math
Public NotInheritable Class CStyleEngine_Style_ATLAS_SPP
    ''' <summary>
    ''' Engine that receives every trace, hole, pad, plane, outline and string this class produces,
    ''' and supplies the stackup, the structure list, unit scaling and all style settings. It is set
    ''' once in the constructor and never replaced.
    ''' </summary>
    Private ReadOnly _cEngineRef As CCouponEngine
    ''' <summary>
    ''' Set by Generate_CouponSize when the right-most structure point plus half of 0.15
    ''' (unit-scaled) passes the coupon length; read only by CheckForErrors, so it reflects the last
    ''' Generate run.
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False
    ''' <summary>
    ''' Reset to the first-structure offset at the start of Generate, then replaced after each
    ''' reference and test copy with an index-hole centre of that copy's last launch. Its Y seeds
    ''' the first structure's launch position.
    ''' </summary>
    Private _pntCurrentStructureTopExtents As PointF
    ''' <summary>
    ''' Follows the same point as the top extents; Generate_CouponSize compares its X with the
    ''' coupon length to decide whether the coupon is too short.
    ''' </summary>
    Private _pntCurrentStructureRightExtents As PointF
    ''' <summary>
    ''' Main type of the last structure generated, which picks the spacing function for the next
    ''' one. In VB, Nothing here is the enum's zero value, so each "= Nothing" check treats a
    ''' zero-valued type the same as no earlier structure.
    ''' </summary>
    Private _ePreviousGeneratedStructureType As MConstants.eSTRUCTURE_MAINTYPE = Nothing
    ''' <summary>
    ''' Body centre whose Y is the base for the next structure's spacing and for the auto coupon
    ''' width. Differential reference and test copies both update it; single-ended structures update
    ''' it only in the reference copy.
    ''' </summary>
    Private _pntPreviousStructureTopMostLaunchCentre As PointF

    ''' <summary>
    ''' Field initialisers run during construction, so the resource assembly is loaded when the
    ''' class is created, and a failure to load it makes construction throw.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private ReadOnly _locStringResource As System.Resources.ResourceManager = New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
    ''' <summary>
    ''' Supplies both the message and the suggested solution text for the coupon-too-short error
    ''' built in CheckForErrors.
    ''' </summary>
    Private ReadOnly _locErrorStringResource As System.Resources.ResourceManager = New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)


    'Holds the errors that can popup in the Coupon Engine.
    Private ReadOnly _ErrorColl As New CCouponError_Collection

    ''' <summary>
    ''' After Generate this holds an index-hole centre of the last launch drawn, which is also what
    ''' Get_AutoWidth_Size reads.
    ''' </summary>
    Public ReadOnly Property CurrentStructureTopExtents As PointF
        Get
            Return _pntCurrentStructureTopExtents
        End Get
    End Property

    Public ReadOnly Property CurrentStructureRightExtents As PointF
        Get
            Return _pntCurrentStructureRightExtents
        End Get
    End Property

    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            Return _cEngineRef
        End Get
    End Property

    ''' <summary>
    ''' ByRef only affects the caller's variable; the engine reference is copied into a ReadOnly
    ''' field and used for the life of the object.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)

        _cEngineRef = a_CEngRef

    End Sub

    ''' <summary>
    ''' True only for a layer strictly between the first and last layer numbers with a regular
    ''' single-ended or differential main type. A surface layer is rejected whatever its type.
    ''' </summary>
    Private Function IsTypeSPPSupportedStructure(ByVal eType As MConstants.eSTRUCTURE_MAINTYPE, ByVal layer As Integer) As Boolean
        ' The starting True is always overwritten by one of the branches below, so the result
        ' depends only on the layer range and the type test.
        Dim blnGood As Boolean = True

        If layer > _cEngineRef.StackupRef.FirstLayerNumber() AndAlso layer < _cEngineRef.StackupRef.LastLayerNumber() Then
            blnGood = True
            If CStructuresMain.IsTypeOnlyRegularSingleEnded(eType).Item1 OrElse CStructuresMain.IsTypeOnlyRegularDifferential(eType).Item1 Then
                blnGood = True
            Else
                blnGood = False
            End If

        Else
            blnGood = False
        End If

        Return blnGood

    End Function


    ''' <summary>
    ''' Must run before CheckForErrors, since the too-short flag is only set here through
    ''' Generate_CouponSize. The order of the stages matters: structures are drawn first so the
    ''' extents and top-most launch centre exist, the coupon is sized from them, and only then can
    ''' plane fills, the outline and centred text use CouponSize.
    ''' </summary>
    Public Sub Generate()
        CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_SPP

        Dim FirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        Dim LastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber

        ' SizeF converts to PointF with Width becoming X and Height becoming Y, so both extents
        ' start at the configured first-structure offset before any structure is drawn.
        _pntCurrentStructureTopExtents = CType(New SizeF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.Y), PointF)
        _pntCurrentStructureRightExtents = CType(New SizeF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.Y), PointF)
        ' Clearing the previous type makes the first structure take FirstStructureOffset directly
        ' rather than going through a spacing function.
        _ePreviousGeneratedStructureType = Nothing


        ' The probe footprint is generated once per coupon, before any structure geometry.
        CEngineRef.Probe.Generate_ATLAS_SPP_ProbeFootprint()

        ' Signal IDs start at 1 and are passed ByRef down to each launch, which takes the next
        ' number. A differential structure uses eight IDs (four launches in its reference copy and
        ' four in its test copy) and a single-ended structure uses four.
        Dim intSignalID As Integer = 1
        ' The loop index is passed on as the structure index and stored in CUnGeneratedStructure,
        ' so it must index StructuresUsedList directly.
        For intCount As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).ToBeGenerated = True Then
                ' Only the main type and first signal layer decide how, or whether, the structure
                ' is drawn.
                Dim eStructureType As MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_MainType
                Dim intStructureLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).SignalLayer1

                'GENERATE A SINGLE ENDED STRUCTURE 
                If (_cEngineRef.IsSignalLayer(intStructureLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayer)) Then
                    If CStructuresMain.IsTypeOnlyRegularSingleEnded(eStructureType).Item1 Then
                        ' Only inner layers are drawn; a surface-layer structure is recorded as
                        ' incompatible with the surface reason code and draws nothing.
                        If _cEngineRef.IsInnerLayer(intStructureLayer) Then
                            Generate_SingleEnded_Structure(intSignalID, intCount, intStructureLayer)
                        Else
                            _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intCount, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_ID, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_Name, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.SurfaceStructureNotSupportedForStyle))
                        End If

                        'GENERATE A DIFFERENTIAL STRUCTURE
                    ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(eStructureType).Item1 Then
                        ' Differential structures follow the same inner-layer rule as single-ended
                        ' ones, with the same surface reason code on rejection.
                        If _cEngineRef.IsInnerLayer(intStructureLayer) Then
                            Generate_Differential_Structure(intSignalID, intCount, intStructureLayer)
                        Else
                            _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intCount, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_ID, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_Name, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.SurfaceStructureNotSupportedForStyle))
                        End If
                    Else
                        ' Any main type that is neither a regular single-ended nor a regular
                        ' differential type is recorded with the reason that this style takes only
                        ' standard SE and differential structures.
                        _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intCount, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_ID, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_Name, CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
                    End If
                End If
            End If
        Next intCount

        ' Sizing must come after the structure loop because it reads the extents and the top-most
        ' launch centre those builders leave behind.
        Generate_CouponSize()


        ' Each plane layer, or mixed layer handled as plane, gets one fill covering the coupon
        ' minus the edge cutback.
        For intLayerListCount As Integer = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            If CEngineRef.StackupRef.LayersList.Item(intLayerListCount).LayerType = StackLayerData.CConstants.eLAYERTYPE.PLANE OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList.Item(intLayerListCount).LayerNumber) Then
                ' The fill's width runs across the coupon's Y size. Example: a coupon 10 long and
                ' 2 wide with cutback 0.1 gives width 1.8, start (0.1, 1) and end (9.8, 1), since
                ' the end X subtracts the cutback twice.
                Dim tmpWidth As Single = (CEngineRef.CouponSize.Height) - (CEngineRef.PowerPlane_Edge_Cutback * 2)
                Dim pntStart As New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                Dim pntEnd As New PointF(CEngineRef.CouponSize.Width - (CEngineRef.PowerPlane_Edge_Cutback * 2), CEngineRef.CouponSize.Height / 2)
                ' The sum reduces to pntEnd.X; with the numbers above the length passed is 9.8.
                Dim tmpPlaneLength As Single = pntStart.X + (pntEnd.X - pntStart.X)
                CEngineRef.AddPlane(pntStart, pntEnd, tmpWidth, tmpPlaneLength, CEngineRef.StackupRef.LayersList.Item(intLayerListCount).LayerNumber)
            End If
        Next intLayerListCount


        ' Drawn after sizing so its four edges use the final CouponSize.
        Generate_Coupon_Outline()


        ' Centre the user defined text along the coupon.
        Dim sizUserDefinedText As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()
        ' The text sits at Y equal to the coupon's Height and is moved left by half its measured
        ' width so it is centred on the coupon's mid-length. Example: length 10 and text width 3
        ' give X = 5 − 1.5 = 3.5.
        Dim ptCouponCentreUserDefText As New PointF(CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height)
        ptCouponCentreUserDefText.X = ptCouponCentreUserDefText.X - sizUserDefinedText.Width / 2
        'Generate Coupon Name on the upper surface layer
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(ptCouponCentreUserDefText, -1)
        End If

        'Generate Coupon Name on the lower surface layer
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(ptCouponCentreUserDefText, -1)
        End If


        'Generate copper thieving on the layers
        If CEngineRef.CopperThievingOn Then

            CEngineRef.Generate_Copper_Thieving_For_Layers()
        End If

        ' Anti-traces are sorted by layer in ascending order only after every structure and plane
        ' has been added.
        _cEngineRef.Shell_Sort_AntiTraces_By_Layer(MConstants_MISC.eSORT_ORDER.ASCENDING)

        ' Runs last so that every entry added to the incompatible list during the structure loop
        ' is applied to the structures.
        _cEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Places one differential structure as a reference copy followed by a test copy to its right.
    ''' The first launch's position comes from the first-structure offset or from a spacing function
    ''' chosen by the previous type; the reference builder returns its two right-hand launches,
    ''' which fix where the test copy starts. Recording the main type at the end lets the next
    ''' structure choose its spacing.
    ''' </summary>
    Private Sub Generate_Differential_Structure(ByRef pintSignalID As Integer, ByVal pintStructureIndex As Integer, ByVal pintStructureLayer As Integer)
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()


        Dim pntRefStructuresSpacingLeftSideLaunchOffset As PointF
        Dim pRefLaunch_LowerLeft As CSPP_Launch

        'Set the location of the left side reference strcture.
        If _ePreviousGeneratedStructureType = Nothing Then
            ' For the first structure X is the configured offset and Y is the current top extents,
            ' which Generate has just set to the same offset.
            pntRefStructuresSpacingLeftSideLaunchOffset = New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntCurrentStructureTopExtents.Y)

        ElseIf CStructuresMain.IsTypeOnlyRegularSingleEnded(_ePreviousGeneratedStructureType).Item1 Then
            ' After a single-ended structure the SE-to-diff gap applies, after a differential one
            ' the diff-to-diff gap; both measure from the previous top-most launch centre.
            pntRefStructuresSpacingLeftSideLaunchOffset = GetOffset_For_SingleEnded_To_Diff_StructureSpacing()
        ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(_ePreviousGeneratedStructureType).Item1 Then
            pntRefStructuresSpacingLeftSideLaunchOffset = GetOffset_For_Diff_To_Diff_StructureSpacing()
        End If


        ' Left-hand launches of a pair are built with angle 5 and the mirrored right-hand ones
        ' with -5.
        pRefLaunch_LowerLeft = New CSPP_Launch(_cEngineRef, pntRefStructuresSpacingLeftSideLaunchOffset, 5)
        Dim RefLaunch_Right As ArrayList = Generate_Differential_ReferenceStructure(pintStructureIndex, pintSignalID, pRefLaunch_LowerLeft)
        ' The list must hold the lower right-hand launch at index 0 and the upper one at index 1,
        ' the order the spacing function reads them in.
        Dim pntTestStructureSpacingLeftSideLaunchOffset As PointF = GetOffset_For_Differential_Ref_To_Test_Spacing(RefLaunch_Right)
        Dim pTestLaunch_LowerLeft As New CSPP_Launch(_cEngineRef, pntTestStructureSpacingLeftSideLaunchOffset, 5)
        Generate_Differential_TestStructure(pintStructureIndex, pintSignalID, pTestLaunch_LowerLeft)

        ' Stored only after both copies are drawn, so the spacing of the next structure depends on
        ' this structure's type.
        _ePreviousGeneratedStructureType = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_MainType
    End Sub


    ''' <summary>
    ''' Draws the reference copy of a differential pair: four launches and two lines, each line made
    ''' of a short segment A, a bend B and a long segment D from a launch, joined to a mirrored set
    ''' from a second launch. Segments A, B and D of the first line add up to half the reference
    ''' length, and its right launch is mirrored about the end point. The second line is offset by
    ''' the pair pitch, and its long segment is stretched by the X gap to the first line's end.
    ''' </summary>
    Private Function Generate_Differential_ReferenceStructure(ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByRef pRefLaunch_LowerLeft As CSPP_Launch) As ArrayList
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim intStructureLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        ' The launch layer is worked out per the via-stub mode and passed to every launch of this
        ' copy.
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(intStructureLayer)
        Generate_SPP_LaunchElements(pRefLaunch_LowerLeft, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngTraceSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        Dim clsTrig As New CTrig2
        ' Segment A is 0.24 scaled by the unit factor; from the launch, side A of its angle-5
        ' triangle is subtracted from X and side B added to Y.
        Dim sngSegmentA_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentA_Length)
        Dim LowerLeftPadCentre As PointF = pRefLaunch_LowerLeft.GroundContactBodyCenter
        Dim pnt1 As New PointF(LowerLeftPadCentre.X - clsTrig.Get_SideA, LowerLeftPadCentre.Y + clsTrig.Get_SideB)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, LowerLeftPadCentre, pnt1, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ' Segment B is 0.016 scaled; it is laid out at angle 50 with side B added to X and side A
        ' to Y.
        Dim sngSegmentB_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegmentB_Length)
        Dim pnt3 As New PointF(pnt1.X + clsTrig.Get_SideB, pnt1.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt1, pnt3, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ' D takes what remains of half the reference length after A and B. Example with factor 1
        ' and reference length 4: D = 2 − 0.24 − 0.016 = 1.744.
        Dim sngSegmentD_Length As Single = (_cEngineRef.STYLE_ATLAS_SPP_DIFF_Reference_TraceLength / 2) - sngSegmentA_Length - sngSegmentB_Length
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentD_Length)


        Dim pnt5 As New PointF(pnt3.X + clsTrig.Get_SideB, pnt3.Y + clsTrig.Get_SideA)
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt3, pnt5, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        'The right side launch will be mirrored onto the left side launch.
        Dim sngHoleXDistanceCentreToCentreVar As Single = (pnt5.X - pRefLaunch_LowerLeft.GroundContactBodyCenter.X)
        ' The right launch is placed at twice the X distance from the left pad to pnt5, which
        ' mirrors it about pnt5.X, at the left pad's Y. Example: left pad X 1.0 and pnt5.X 2.9
        ' give right pad X 4.8.
        Dim pntLowerRightPadCentre As New PointF(pRefLaunch_LowerLeft.GroundContactBodyCenter.X + (sngHoleXDistanceCentreToCentreVar * 2), pRefLaunch_LowerLeft.GroundContactBodyCenter.Y)
        Dim pRefLaunch_LowerRight As New CSPP_Launch(_cEngineRef, pntLowerRightPadCentre, -5)
        Generate_SPP_LaunchElements(pRefLaunch_LowerRight, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)


        ' The same A, B and D lengths are drawn from the right launch with the X legs applied the
        ' other way, so this half mirrors the first and meets it near pnt5.
        Dim sngSegment0a_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegment0a_Length)
        Dim LowerLeftPad As PointF = pRefLaunch_LowerRight.GroundContactBodyCenter
        Dim pnt0a As New PointF(LowerLeftPad.X + clsTrig.Get_SideA, LowerLeftPad.Y + clsTrig.Get_SideB)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, LowerLeftPad, pnt0a, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        Dim sngSegment0b_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegment0b_Length)
        Dim pnt0b As New PointF(pnt0a.X - clsTrig.Get_SideB, pnt0a.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt0a, pnt0b, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim sngSegment0c_Length As Single = sngSegmentD_Length
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegment0c_Length)

        Dim pnt0c As New PointF(pnt0b.X - clsTrig.Get_SideB, pnt0b.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt0b, pnt0c, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ' Centre-to-centre pitch of the pair is spacing plus width. Example: W 0.005 and S 0.007
        ' give 0.012, which is stepped off from pnt3 as the legs of an angle-5 triangle to start
        ' the second line.
        Dim sngSpacingBetweenTraces As Single = sngTraceSpacing + sngTraceWidth

        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSpacingBetweenTraces)
        Dim pnt2a As New PointF(pnt3.X - clsTrig.Get_SideA, pnt3.Y + clsTrig.Get_SideB)

        'Generate Segment 2b 
        Dim sngSegment2b_Length As Single = sngSegmentB_Length
        ' Segments 2b and 2c repeat B and A outward from the offset point, so the second line's
        ' outer end is pnt2c, where its own launch is placed.
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegment2b_Length)
        Dim pnt2b As New PointF(pnt2a.X - clsTrig.Get_SideA, pnt2a.Y + clsTrig.Get_SideB)
        'ADD IMPEDANCE TRACE
        CEngineRef.AddTrace(intStructureID, pnt2b, pnt2a, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentA_Length)
        Dim pnt2c As New PointF(pnt2b.X - clsTrig.Get_SideA, pnt2b.Y + clsTrig.Get_SideB)
        ' The trace runs from the new outer point back to pnt2b, completing the second line's
        ' launch end.
        CEngineRef.AddTrace(intStructureID, pnt2c, pnt2b, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ''GENERATE SEGMENT 2g (the vertical, horizontal segment)----------------------------------------------------------
        Dim sngSegmentHorizontal_Length As Single = sngSegmentD_Length
        ' The second line's long segment starts as D; it is then extended along angle 5 by a
        ' triangle whose adjacent side is the X gap between pnt5 and the first end point, and that
        ' hypotenuse is added to the length so the mirrored half reuses the stretched value.
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentHorizontal_Length)
        Dim pnt2g As PointF = pnt2a
        Dim pnt2h As New PointF(pnt2g.X + clsTrig.Get_SideB, pnt2g.Y + clsTrig.Get_SideA)
        Dim sngHorizontalLength As Single = System.Math.Abs(pnt5.X - pnt2h.X)
        clsTrig.Calc_Triangle_With_AngleA_AdjSideB(5, sngHorizontalLength)
        pnt2h.X = pnt2h.X + clsTrig.Get_SideB
        pnt2h.Y = pnt2h.Y + clsTrig.Get_SideA
        sngSegmentHorizontal_Length = sngSegmentHorizontal_Length + clsTrig.Get_SideC_Hypotenuse
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt2g, pnt2h, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ' The upper launch is placed exactly at pnt2c, the outer end of the second line.
        Dim pRefLaunch_LowerRight2 As New CSPP_Launch(_cEngineRef, pnt2c, 5)
        Generate_SPP_LaunchElements(pRefLaunch_LowerRight2, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        ''-----------------------------------------------------------------------------------------------------------------

        Dim sngHoleXDistanceCentreToCentreVar_LowerRightPad2 As Single = (pnt2h.X - pRefLaunch_LowerRight2.GroundContactBodyCenter.X)
        ' Mirror of the upper launch about pnt2h.X: X = pnt2h.X + (pnt2h.X − launch X), at the
        ' launch's Y.
        Dim pntLowerRightPadCentre2 As New PointF(pnt2h.X + sngHoleXDistanceCentreToCentreVar_LowerRightPad2, pRefLaunch_LowerRight2.GroundContactBodyCenter.Y)
        Dim pRefLaunch_LowerRight3 As New CSPP_Launch(_cEngineRef, pntLowerRightPadCentre2, -5)
        Generate_SPP_LaunchElements(pRefLaunch_LowerRight3, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        ''-----------------------------------------------------------------------------------------------------------------

        Dim sngSegment00a_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegment00a_Length)
        ' The mirrored half of the second line runs from the new launch with both legs of segment
        ' A subtracted.
        Dim pnt00a As New PointF(pRefLaunch_LowerRight3.GroundContactBodyCenter.X - clsTrig.Get_SideA, pRefLaunch_LowerRight3.GroundContactBodyCenter.Y - clsTrig.Get_SideB)
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pRefLaunch_LowerRight3.GroundContactBodyCenter, pnt00a, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim sngSegment00b_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        ' This bend is computed at angle 40, with side B taken from X and side A taken from Y.
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(40, sngSegment00b_Length)
        Dim pnt00b As New PointF(pnt00a.X - clsTrig.Get_SideB, pnt00a.Y - clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt00a, pnt00b, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        ' Reuses the stretched long-segment length so the mirrored long segment matches the one
        ' drawn from pnt2g.
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentHorizontal_Length)
        Dim pnt00c As New PointF(pnt00b.X - clsTrig.Get_SideB, pnt00b.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt00b, pnt00c, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        ' The label is centred on pnt5.X at pnt1's Y; its width is measured with the user coupon
        ' text size and spacing.
        Dim pntUpperLeftGerberTextOrigin As New PointF(pnt5.X, pnt1.Y)
        ' Differential labels are prefixed with "DIF " and quote the reference trace length.
        Dim strString As String = "DIF " & GenerateImpedanceString(CEngineRef.STYLE_ATLAS_SPP_DIFF_Reference_TraceLength, pintStructureIndex, intStructureLayer)
        Dim sizString As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strString, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        Dim pntNewTextStart As New PointF((pntUpperLeftGerberTextOrigin.X - (sizString.Width / 2)), pntUpperLeftGerberTextOrigin.Y)

        ' Upper-surface text uses the normal writer; lower-surface text uses the mirrored writer
        ' at the same start point.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            GenerateGerberStringLines(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            GenerateGerberStringLines_Reversed(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

        ' The upper-right launch's left index hole becomes the current extents that the test copy
        ' and coupon sizing read.
        _pntCurrentStructureTopExtents = pRefLaunch_LowerRight3.GroundContactIndexHole_Left
        _pntCurrentStructureRightExtents = pRefLaunch_LowerRight3.GroundContactIndexHole_Left

        ' The top-most centre combines the first launch's X with the upper launch's Y; the next
        ' structure's spacing is added to this Y.
        _pntPreviousStructureTopMostLaunchCentre = New PointF(pRefLaunch_LowerLeft.GroundContactBodyCenter.X, pRefLaunch_LowerRight2.GroundContactBodyCenter.Y)


        ' Index 0 is the lower-right launch and index 1 the upper-right launch, the order the
        ' ref-to-test spacing function expects.
        Return New ArrayList() From {pRefLaunch_LowerRight, pRefLaunch_LowerRight3}

    End Function


    ''' <summary>
    ''' Turns a string into stroked lines on the first LayersList entry. Each font line is scaled by
    ''' impedance text size over 25 and moved to the origin, and character i is shifted by i times
    ''' the text size plus extra spacing. Example: size 0.05 and spacing 0.01 give scale 0.002, and
    ''' the fourth character (i = 3) shifts by 0.18. The new string's ID is one more than the number
    ''' of Gerber strings already held.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As MConstants_MISC.eTEXTTYPE)
        Dim intLayerNum As Integer = _cEngineRef.StackupRef.LayersList.Item(0).LayerNumber

        Dim colOverallLineArray As New ArrayList
        Dim colStringCharArray As New ArrayList
        ' Dividing by 25 maps font coordinates to the impedance text size: a font coordinate of 25
        ' becomes exactly the text size.
        Dim sngScaleFactor As Single = CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray()
        Dim sngAnotherYOffset As Single = 0.0F
        Dim intStructureStringID As Integer = CEngineRef.GerberStringList.Count + 1
        For i As Integer = 0 To chrText.Length - 1
            Dim strLetter As String = CStr(chrText(i))
            colStringCharArray.Clear()
            colStringCharArray = CEngineRef.CouponFont.Generate_Lines_For_Character(strLetter)

            ' This offset is added to X coordinates, so characters advance along X.
            sngAnotherYOffset = (CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing) * i

            For Each ffLine As CGerberCharFontLine In colStringCharArray
                Dim start_X As Single = ffLine.StartPoint.X * sngScaleFactor
                Dim start_Y As Single = ffLine.StartPoint.Y * sngScaleFactor
                Dim end_X As Single = ffLine.EndPoint.X * sngScaleFactor
                Dim end_Y As Single = ffLine.EndPoint.Y * sngScaleFactor
                ffLine.StartPoint = New PointF(start_X, start_Y)
                ffLine.EndPoint = New PointF(end_X, end_Y)
                Dim pntNewStartPoint As New PointF(ffLine.StartPoint.X + ppntOrigin.X + sngAnotherYOffset, ffLine.StartPoint.Y + ppntOrigin.Y)
                Dim pntNewEndPoint As New PointF(ffLine.EndPoint.X + ppntOrigin.X + sngAnotherYOffset, ffLine.EndPoint.Y + ppntOrigin.Y)
                ffLine.StartPoint = pntNewStartPoint
                ffLine.EndPoint = pntNewEndPoint
                colOverallLineArray.Add(ffLine)
            Next
        Next i

        ' Draw mode follows the target layer: signal or mixed-as-signal draws positive, plane or
        ' mixed-as-plane negative, and any other layer keeps the positive default.
        Dim eTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If _cEngineRef.IsSignalLayer(intLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intLayerNum) Then
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intLayerNum) Then
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        ' Stroke width comes from the style's impedance text stroke size; every caller in this
        ' class passes 0 as the structure ID.
        Dim objGerberString As New CCouponGerberString(pstrText, intStructureStringID, pintStructureID, peTextType, colOverallLineArray, CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextStrokeSize, intLayerNum, eTextDrawMode)

        CEngineRef.AddGerberString_And_Lines(objGerberString)
    End Sub
    ''' <summary>
    ''' Mirror-image text for the bottom surface, placed on the last LayersList entry. The string is
    ''' reversed first and each glyph's X is flipped as 24 − x and rounded to whole font units
    ''' before the same scaling and shifting as the normal writer. Example: "DIF" is written as
    ''' "FID", and a font point at x 3 moves to x 21.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As MConstants_MISC.eTEXTTYPE)
        Dim intLayerNum As Integer = _cEngineRef.StackupRef.LayersList.Item(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        pstrText = CStringFunctions.Reverse(pstrText)
        Dim colOverallLineArray As New ArrayList
        Dim colStringCharArray As New ArrayList
        Dim sngScaleFactor As Single = CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray()
        Dim sngAnotherYOffset As Single = 0.0F
        Dim intStructureStringID As Integer = CEngineRef.GerberStringList.Count + 1
        For i As Integer = 0 To chrText.Length - 1
            Dim strLetter As String = CStr(chrText(i))
            colStringCharArray.Clear()
            colStringCharArray = CEngineRef.CouponFont.Generate_Lines_For_Character(strLetter)

            sngAnotherYOffset = (CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextAdditionalCharSpacing) * i

            For Each ffLine As CGerberCharFontLine In colStringCharArray
                ' CInt rounds to the nearest whole number, with halves going to the even number,
                ' so fractional font coordinates snap before scaling.
                ffLine.StartPoint = New PointF(CInt(-ffLine.StartPoint.X + 24), CInt(ffLine.StartPoint.Y))
                ffLine.EndPoint = New PointF(CInt(-ffLine.EndPoint.X + 24), CInt(ffLine.EndPoint.Y))

                Dim start_X As Single = ffLine.StartPoint.X * sngScaleFactor
                Dim start_Y As Single = ffLine.StartPoint.Y * sngScaleFactor
                Dim end_X As Single = ffLine.EndPoint.X * sngScaleFactor
                Dim end_Y As Single = ffLine.EndPoint.Y * sngScaleFactor
                ffLine.StartPoint = New PointF(start_X, start_Y)
                ffLine.EndPoint = New PointF(end_X, end_Y)
                Dim pntNewStartPoint As New PointF((ffLine.StartPoint.X + ppntOrigin.X) + sngAnotherYOffset, ffLine.StartPoint.Y + ppntOrigin.Y)
                Dim pntNewEndPoint As New PointF(ffLine.EndPoint.X + ppntOrigin.X + sngAnotherYOffset, ffLine.EndPoint.Y + ppntOrigin.Y)
                ffLine.StartPoint = pntNewStartPoint
                ffLine.EndPoint = pntNewEndPoint
                colOverallLineArray.Add(ffLine)
            Next
        Next i

        Dim eTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If _cEngineRef.IsSignalLayer(intLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intLayerNum) Then
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf _cEngineRef.IsPlaneLayer(intLayerNum) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intLayerNum) Then
            eTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        ' The reversed string is what gets stored as the Gerber string's text.
        Dim objGerberString As New CCouponGerberString(pstrText, intStructureStringID, pintStructureID, peTextType, colOverallLineArray, CEngineRef.STYLE_ATLAS_SPP_ImpedanceTextStrokeSize, intLayerNum, eTextDrawMode)

        CEngineRef.AddGerberString_And_Lines(objGerberString)
    End Sub

    ''' <summary>
    ''' Builds "L&lt;layer&gt;: &lt;impedance&gt;Ω &lt;length&gt;&lt;unit&gt;" with an optional
    ''' tolerance suffix. The three impedance branches append identical text, so the range of the
    ''' target does not change the result; a NaN target matches none of them and adds no impedance
    ''' or length. Example: layer 3, 50 ohms, 2.5 inches gives "L3: 50Ω 2.5"" and, with tolerance
    ''' shown at 10, " Tol:10%" appended.
    ''' </summary>
    Private Function GenerateImpedanceString(ByVal sngTraceLength As Single, ByRef intStructureIndex As Integer, ByVal intStructLayerNum As Integer) As String
        Dim eStructureType As MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType
        Dim sngTargetImpedance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        Dim sngStructureWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        Dim sngStructureSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        Dim sngStructureOffset As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
        Dim sngTargetTolerance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance


        Dim strImpedance As New System.Text.StringBuilder(String.Empty)

        ' The length pattern depends on units: four decimals for inches, two for millimetres, one
        ' for microns and mils; any other unit leaves the pattern empty.
        Dim strTraceLengthFormatFormat As String = ""
        Select Case CEngineRef.Units
            Case Is = CUnits.eUNITS.INCH
                strTraceLengthFormatFormat = "##0.####"
            Case Is = CUnits.eUNITS.MICRONS
                strTraceLengthFormatFormat = "##0.#"
            Case Is = CUnits.eUNITS.MM
                strTraceLengthFormatFormat = "##0.##"
            Case Is = CUnits.eUNITS.MILS
                strTraceLengthFormatFormat = "##0.#"
        End Select


        'Add the layer number to the structure name string
        strImpedance.Append("L")
        ' Both branches append the same text, so any layer number is written as the number
        ' followed by a colon.
        If intStructLayerNum < 10 Then
            strImpedance.Append(intStructLayerNum & ":")
        ElseIf intStructLayerNum >= 10 Then
            strImpedance.Append(intStructLayerNum & ":")
        End If

        Dim strTraceLength As String
        If CEngineRef.Units = CUnits.eUNITS.MM Then
            strTraceLength = "mm"
        ElseIf CEngineRef.Units = CUnits.eUNITS.MICRONS Then
            strTraceLength = "µm"
        ElseIf CEngineRef.Units = CUnits.eUNITS.INCH Then
            strTraceLength = """"
        ElseIf CEngineRef.Units = CUnits.eUNITS.MILS Then
            strTraceLength = "thou"
        Else
            ' Units outside the four listed fall back to a space followed by the enum member's
            ' name.
            strTraceLength = " " & CEngineRef.Units.ToString()
        End If


        If sngTargetImpedance < 10 Then
            strImpedance.Append(" " & sngTargetImpedance.ToString() & "Ω")
            strImpedance.Append(" ")
            strImpedance.Append(CStr(Format(sngTraceLength, strTraceLengthFormatFormat)) & strTraceLength)

        ElseIf sngTargetImpedance >= 10 AndAlso sngTargetImpedance < 100 Then
            strImpedance.Append(" " & sngTargetImpedance.ToString() & "Ω")
            strImpedance.Append(" ")
            strImpedance.Append(CStr(Format(sngTraceLength, strTraceLengthFormatFormat)) & strTraceLength)

        ElseIf sngTargetImpedance >= 100 Then
            strImpedance.Append(" " & sngTargetImpedance.ToString() & "Ω")
            strImpedance.Append(" ")
            strImpedance.Append(CStr(Format(sngTraceLength, strTraceLengthFormatFormat)) & strTraceLength)
        End If

        ' The tolerance is appended as its default string form followed by a percent sign.
        If _cEngineRef.DisplayImpedanceTolerance = True Then
            strImpedance.Append(" " & "Tol:" & sngTargetTolerance & "%")
        End If

        Return strImpedance.ToString()

    End Function

    ''' <summary>
    ''' Builds the test copy of a differential pair with the same geometry as the reference builder
    ''' but the test trace length. Its upper right-hand launch is mirrored by adding twice the gap
    ''' to the upper launch's own X, which gives the same point as mirroring about pnt2h.X. It
    ''' returns the lower and upper right-hand launches in that order.
    ''' </summary>
    Private Function Generate_Differential_TestStructure(ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByRef pTestLaunch_LowerLeft As CSPP_Launch) As ArrayList
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim intStructureLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(intStructureLayer)
        ' The test length drives segment D, so the reference and test copies differ in their long
        ' segments and in where they start.
        Dim sngOverallTraceLength As Single = _cEngineRef.STYLE_ATLAS_SPP_DIFF_TestTraceLength
        Generate_SPP_LaunchElements(pTestLaunch_LowerLeft, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngTraceSpacing As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1

        Dim clsTrig As New CTrig2
        Dim sngSegmentA_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentA_Length)
        Dim LowerLeftPadCentre As PointF = pTestLaunch_LowerLeft.GroundContactBodyCenter
        Dim pnt1 As New PointF(LowerLeftPadCentre.X - clsTrig.Get_SideA, LowerLeftPadCentre.Y + clsTrig.Get_SideB)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, LowerLeftPadCentre, pnt1, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        Dim sngSegmentB_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegmentB_Length)
        Dim pnt3 As New PointF(pnt1.X + clsTrig.Get_SideB, pnt1.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt1, pnt3, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ' Example with test length 6 and factor 1: D = 3 − 0.24 − 0.016 = 2.744.
        Dim sngSegmentD_Length As Single = (sngOverallTraceLength / 2) - sngSegmentA_Length - sngSegmentB_Length
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentD_Length)


        Dim pnt5 As New PointF(pnt3.X + clsTrig.Get_SideB, pnt3.Y + clsTrig.Get_SideA)
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt3, pnt5, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        'The right side launch will be mirrored onto the left side launch.
        Dim sngHoleXDistanceCentreToCentreVar As Single = (pnt5.X - pTestLaunch_LowerLeft.GroundContactBodyCenter.X)
        Dim pntLowerRightPadCentre As New PointF(pTestLaunch_LowerLeft.GroundContactBodyCenter.X + (sngHoleXDistanceCentreToCentreVar * 2), pTestLaunch_LowerLeft.GroundContactBodyCenter.Y)
        Dim pTestLaunch_LowerRight As New CSPP_Launch(_cEngineRef, pntLowerRightPadCentre, -5)
        Generate_SPP_LaunchElements(pTestLaunch_LowerRight, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)


        Dim sngSegmentRightA_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentRightA_Length)
        Dim LowerLeftPad As PointF = pTestLaunch_LowerRight.GroundContactBodyCenter
        Dim pnta As New PointF(LowerLeftPad.X + clsTrig.Get_SideA, LowerLeftPad.Y + clsTrig.Get_SideB)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, LowerLeftPad, pnta, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        Dim sngSegmentB1_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegmentB1_Length)
        Dim pntB1 As New PointF(pnta.X - clsTrig.Get_SideB, pnta.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnta, pntB1, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentD_Length)

        Dim pntC1 As New PointF(pntB1.X - clsTrig.Get_SideB, pntB1.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pntB1, pntC1, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        Dim sngSpacingBetweenTraces As Single = sngTraceSpacing + sngTraceWidth

        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSpacingBetweenTraces)
        Dim pnt2a As New PointF(pnt3.X - clsTrig.Get_SideA, pnt3.Y + clsTrig.Get_SideB)

        'Generate Segment 2b 
        Dim sngSegment2b_Length As Single = sngSegmentB_Length
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(50, sngSegment2b_Length)
        Dim pnt2b As New PointF(pnt2a.X - clsTrig.Get_SideA, pnt2a.Y + clsTrig.Get_SideB)
        'ADD IMPEDANCE TRACE
        CEngineRef.AddTrace(intStructureID, pnt2b, pnt2a, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentA_Length)
        Dim pnt2c As New PointF(pnt2b.X - clsTrig.Get_SideA, pnt2b.Y + clsTrig.Get_SideB)
        CEngineRef.AddTrace(intStructureID, pnt2c, pnt2b, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        ''GENERATE SEGMENT 2g (the vertical, horizontal segment)----------------------------------------------------------
        Dim sngSegmentHorizontal_Length As Single = sngSegmentD_Length
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentHorizontal_Length)
        Dim pnt2g As PointF = pnt2a
        Dim pnt2h As New PointF(pnt2g.X + clsTrig.Get_SideB, pnt2g.Y + clsTrig.Get_SideA)
        Dim sngHorizontalLength As Single = System.Math.Abs(pnt5.X - pnt2h.X)
        clsTrig.Calc_Triangle_With_AngleA_AdjSideB(5, sngHorizontalLength)
        pnt2h.X = pnt2h.X + clsTrig.Get_SideB
        pnt2h.Y = pnt2h.Y + clsTrig.Get_SideA
        sngSegmentHorizontal_Length = sngSegmentHorizontal_Length + clsTrig.Get_SideC_Hypotenuse
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt2g, pnt2h, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim pTestLaunch_LowerLeft2 As New CSPP_Launch(_cEngineRef, pnt2c, 5)
        Generate_SPP_LaunchElements(pTestLaunch_LowerLeft2, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        ''-----------------------------------------------------------------------------------------------------------------

        Dim sngHoleXDistanceCentreToCentreVar_LowerRightPad2 As Single = (pnt2h.X - pTestLaunch_LowerLeft2.GroundContactBodyCenter.X)
        ' Same point as mirroring about pnt2h.X: launch X + 2 × (pnt2h.X − launch X).
        Dim pntLowerRightPadCentre2 As New PointF(pTestLaunch_LowerLeft2.GroundContactBodyCenter.X + (sngHoleXDistanceCentreToCentreVar_LowerRightPad2 * 2), pTestLaunch_LowerLeft2.GroundContactBodyCenter.Y)
        Dim pTestLaunch_LowerRight2 As New CSPP_Launch(_cEngineRef, pntLowerRightPadCentre2, -5)
        Generate_SPP_LaunchElements(pTestLaunch_LowerRight2, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        ''-----------------------------------------------------------------------------------------------------------------

        Dim sngSegment20a_Length As Single = 0.24 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegment20a_Length)
        Dim pnt20a As New PointF(pTestLaunch_LowerRight2.GroundContactBodyCenter.X - clsTrig.Get_SideA, pTestLaunch_LowerRight2.GroundContactBodyCenter.Y - clsTrig.Get_SideB)
        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pTestLaunch_LowerRight2.GroundContactBodyCenter, pnt20a, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim sngSegment20b_Length As Single = 0.016 * sngCurrentUnitsConversionFactor
        clsTrig.Calc_Triangle_With_AngleA_HypSideC(40, sngSegment20b_Length)
        Dim pnt20b As New PointF(pnt20a.X - clsTrig.Get_SideB, pnt20a.Y - clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt20a, pnt20b, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        clsTrig.Calc_Triangle_With_AngleA_HypSideC(5, sngSegmentHorizontal_Length)
        Dim pnt00c As New PointF(pnt20b.X - clsTrig.Get_SideB, pnt20b.Y + clsTrig.Get_SideA)

        'ADD TRACE
        CEngineRef.AddTrace(intStructureID, pnt20b, pnt00c, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim pntUpperLeftGerberTextOrigin As New PointF(pnt5.X, pnt1.Y)
        ' The test label quotes the test trace length.
        Dim strString As String = "DIF " & GenerateImpedanceString(CEngineRef.STYLE_ATLAS_SPP_DIFF_TestTraceLength, pintStructureIndex, intStructureLayer)
        Dim sizString As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strString, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        Dim pntNewTextStart As New PointF((pntUpperLeftGerberTextOrigin.X - (sizString.Width / 2)), pntUpperLeftGerberTextOrigin.Y)

        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            GenerateGerberStringLines(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            GenerateGerberStringLines_Reversed(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

        ' The upper-right launch's left index hole becomes the current extents, which coupon
        ' sizing reads if this is the last structure.
        _pntCurrentStructureTopExtents = pTestLaunch_LowerRight2.GroundContactIndexHole_Left
        _pntCurrentStructureRightExtents = pTestLaunch_LowerRight2.GroundContactIndexHole_Left

        ' Updated from the test copy, so the next structure is spaced from this copy's upper
        ' launch Y.
        _pntPreviousStructureTopMostLaunchCentre = New PointF(pTestLaunch_LowerLeft.GroundContactBodyCenter.X, pTestLaunch_LowerLeft2.GroundContactBodyCenter.Y)


        Return New ArrayList() From {pTestLaunch_LowerRight, pTestLaunch_LowerRight2}


    End Function

    ''' <summary>
    ''' Emits one launch across every integer layer number from first to last. Drills are added
    ''' once, in the first-layer pass, each spanning the drill start to end layers. Surface layers
    ''' get the ground contact body, its two round pads, a 0.084 anti-pad and a 0.026 launch pad;
    ''' inner plane layers get an anti-pad sized by whether the structure references that plane; the
    ''' structure's own inner layer gets a 0.02 stub pad. All sizes are scaled by the unit factor,
    ''' and the signal ID rises by one per call.
    ''' </summary>
    Private Sub Generate_SPP_LaunchElements(ByRef pRefLaunch_LowerLeft As CSPP_Launch, ByVal intStructureID As Integer, ByVal intStructureLayer As Integer, ByVal intStructureLaunchLayer As Integer, ByRef pintSignalID As Integer)
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim DrillHole_StartEnd_Layer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        ' 0.065 is the diameter passed for both index holes, 0.012 for each stitching hole and
        ' 0.01 for the centre signal hole.
        Dim sngInnerAntiPadDiameter As Single = 0.065 * sngCurrentUnitsConversionFactor

        Dim sngIndexHoleDiameter As Single = 0.012 * sngCurrentUnitsConversionFactor
        Dim launchPadSize As New SizeF(0.026 * sngCurrentUnitsConversionFactor, 0.026 * sngCurrentUnitsConversionFactor)
        Dim stubPadSize As New SizeF(0.02 * sngCurrentUnitsConversionFactor, 0.02 * sngCurrentUnitsConversionFactor)
        Dim sngHoleDiameter As Single = 0.01 * sngCurrentUnitsConversionFactor

        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LastLayerNumber()
        For intLayerCount = intFirstLayer To intLastLayer
            Dim intCurrentPlaneLayer As Integer = intLayerCount

            ' Holes span all drill layers, so adding them in this single pass keeps them from
            ' being added once per layer.
            If (intCurrentPlaneLayer = intFirstLayer) Then

                'GENERATING INDEX HOLES------------------------------------------------------------------
                'Index Hole Left
                CEngineRef.AddHole(pRefLaunch_LowerLeft.GroundContactIndexHole_Left, sngInnerAntiPadDiameter, DrillHole_StartEnd_Layer.StartLayer, DrillHole_StartEnd_Layer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)

                'Index Hole Right
                CEngineRef.AddHole(pRefLaunch_LowerLeft.GroundContactIndexHole_Right, sngInnerAntiPadDiameter, DrillHole_StartEnd_Layer.StartLayer, DrillHole_StartEnd_Layer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                'Generate Stitching Holes
                For Each pntCurrentStitchHole As PointF In pRefLaunch_LowerLeft.StitchingHoleArrayList

                    CEngineRef.AddHole(pntCurrentStitchHole, sngIndexHoleDiameter, DrillHole_StartEnd_Layer.StartLayer, DrillHole_StartEnd_Layer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)

                Next
                'GENERATING CENTER SIGNAL HOLE-----------------------------------------------------------
                CEngineRef.AddHole(pRefLaunch_LowerLeft.Center_SignalHole, sngHoleDiameter, DrillHole_StartEnd_Layer.StartLayer, DrillHole_StartEnd_Layer.EndLayer, MConstants_MISC.eHOLE_TYPE.NORMAL)
            End If


            ' Surface layers carry the ground contact body trace, 0.15 wide from body start to
            ' body end, plus a 0.15 round pad at each end.
            If (intCurrentPlaneLayer = intFirstLayer Or intCurrentPlaneLayer = intLastLayer) Then
                Dim sngSoldermaskAntiPadSize As Single = 0.15 * sngCurrentUnitsConversionFactor
                'GENERATING GROUND CONTACT BODY AND PADS---------------------------------------------------
                CEngineRef.AddGroundContactTrace(New CCouponGroundContactTrace(0, pRefLaunch_LowerLeft.GroundContactBodyStart, pRefLaunch_LowerLeft.GroundContactBodyEnd, sngSoldermaskAntiPadSize, intCurrentPlaneLayer, MConstants_MISC.eTRACETYPE.ATLAS_SPP_GND_CONTACT_BODY))


                Dim sizGroundContactPad As New SizeF(0.15 * sngCurrentUnitsConversionFactor, 0.15 * sngCurrentUnitsConversionFactor)
                Dim pGroundContactPad_1 As New CCouponGroundContactPad(0, pRefLaunch_LowerLeft.GroundContactBodyStart, MConstants_MISC.eSHAPE.ROUND, sizGroundContactPad, intCurrentPlaneLayer, MConstants_MISC.eORIENTATION.NONE)
                Dim pGroundContactPad_2 As New CCouponGroundContactPad(0, pRefLaunch_LowerLeft.GroundContactBodyEnd, MConstants_MISC.eSHAPE.ROUND, sizGroundContactPad, intCurrentPlaneLayer, MConstants_MISC.eORIENTATION.NONE)

                CEngineRef.AddGroundContactPad(pGroundContactPad_1)
                CEngineRef.AddGroundContactPad(pGroundContactPad_2)
            End If

            'GENERATE ANTI-PAD~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~~
            If (intCurrentPlaneLayer = intFirstLayer Or intCurrentPlaneLayer = intLastLayer) Then
                ' The launch anti-pad on both surface layers is 0.084 across, centred on the
                ' launch's anti-pad point.
                Dim sngLaunchAntiPadDiameter As Single = 0.084 * sngCurrentUnitsConversionFactor
                CEngineRef.Add_AntiPad(pRefLaunch_LowerLeft.Center_AntiPad, MConstants_MISC.eSHAPE.ROUND, 0, sngLaunchAntiPadDiameter, intCurrentPlaneLayer)

            ElseIf _cEngineRef.IsPlaneLayer(intCurrentPlaneLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intCurrentPlaneLayer) Then
                ' A plane layer named as the structure's upper or lower reference plane gets a
                ' 0.05 anti-pad.
                If IsLayerReferencedByStructure(intCurrentPlaneLayer, intStructureID) Then
                    'GENERATING REFERENCED ANTI-PAD-----------------------------------------------------------
                    Dim sngAntiPadDiameter As Single = 0.05 * sngCurrentUnitsConversionFactor
                    CEngineRef.Add_AntiPad(pRefLaunch_LowerLeft.Center_AntiPad, MConstants_MISC.eSHAPE.ROUND, 0, sngAntiPadDiameter, intCurrentPlaneLayer)
                Else
                    'GENERATING UN-REFERENCED ANTI-PAD-------------------------------------------------------
                    'If the layer is not referenced, then make the plane anti-pads bigger.
                    Dim sngAntiPadDiameter As Single = 0.07 * sngCurrentUnitsConversionFactor
                    CEngineRef.Add_AntiPad(pRefLaunch_LowerLeft.Center_AntiPad, MConstants_MISC.eSHAPE.ROUND, 0, sngAntiPadDiameter, intCurrentPlaneLayer)
                End If
            End If

            'GENERATING SIGNAL PAD-------------------------------------------------------------------
            If (intCurrentPlaneLayer = intFirstLayer OrElse intCurrentPlaneLayer = intLastLayer) Then
                ' Surface layers are checked first and get the 0.026 launch pad; only the
                ' structure's own inner layer gets the 0.02 stub pad, and other inner layers get
                ' none.
                CEngineRef.AddPad_Signal_Rect(intStructureID, pRefLaunch_LowerLeft.Center_SignalPad, MConstants_MISC.eSHAPE.ROUND, pintSignalID, launchPadSize, intCurrentPlaneLayer)

            ElseIf intCurrentPlaneLayer = intStructureLayer Then
                'GENERATING STUB PADS-------------------------------------------------------------------
                CEngineRef.AddPad_Signal_Rect(intStructureID, pRefLaunch_LowerLeft.Center_SignalPad, MConstants_MISC.eSHAPE.ROUND, pintSignalID, stubPadSize, intCurrentPlaneLayer)
            End If
        Next
        ' Each launch consumes one signal ID; the ByRef parameter carries the count back through
        ' the builders to Generate.
        pintSignalID += 1
    End Sub

    ''' <summary>
    ''' Finds the first structure with the given ID and reports whether its upper or lower reference
    ''' plane is the layer. The loop exits at that first match whatever the answer, so later entries
    ''' with the same ID are not checked; no match returns False.
    ''' </summary>
    Private Function IsLayerReferencedByStructure(ByVal pintLayerNum As Integer, ByVal pintStructureID As Integer) As Boolean

        Dim blnGood As Boolean = False
        For intCount As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            If CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_ID = pintStructureID Then

                If CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).RefPlaneLayerUpper = pintLayerNum Then
                    blnGood = True
                    Exit For

                ElseIf CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).RefPlaneLayerLower = pintLayerNum Then
                    blnGood = True
                    Exit For

                Else
                    Exit For

                End If
            End If
        Next intCount
        Return blnGood
    End Function


    ''' <summary>
    ''' Places a single-ended reference copy and then a test copy. Each copy has a left launch at
    ''' angle -85 and a right launch at 85 whose X is twice the horizontal leg of a half-length
    ''' triangle from the left launch's body centre, at the same Y. The test copy's left launch is
    ''' positioned from the reference copy's right launch.
    ''' </summary>
    Private Sub Generate_SingleEnded_Structure(ByRef pintSignalID As Integer, ByVal pintStructureIndex As Integer, ByVal pintStructureLayer As Integer)
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()


        Dim pntRefStructuresSpacing_RightSideLaunchOffset As PointF
        Dim pRefLaunch_Left As CSPP_Launch
        Dim pRefLaunch_Right As CSPP_Launch

        'Set the location of the left side reference strcture.
        If _ePreviousGeneratedStructureType = Nothing Then
            pntRefStructuresSpacing_RightSideLaunchOffset = New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntCurrentStructureTopExtents.Y)

        ElseIf CStructuresMain.IsTypeOnlyRegularSingleEnded(_ePreviousGeneratedStructureType).Item1 Then
            ' After a single-ended structure the SE-to-SE gap applies; after a differential one
            ' the SE-to-diff gap is used, the same function the differential path calls after a
            ' single-ended structure.
            pntRefStructuresSpacing_RightSideLaunchOffset = GetOffset_For_SingleEnded_To_SingleEnded_StructureSpacing()
        ElseIf CStructuresMain.IsTypeOnlyRegularDifferential(_ePreviousGeneratedStructureType).Item1 Then
            pntRefStructuresSpacing_RightSideLaunchOffset = GetOffset_For_SingleEnded_To_Diff_StructureSpacing()
        End If


        pRefLaunch_Left = New CSPP_Launch(_cEngineRef, pntRefStructuresSpacing_RightSideLaunchOffset, -85)
        ' Example: a reference length of 4 gives a half-length hypotenuse of 2, and the right
        ' launch sits at the left body centre X plus twice that triangle's side B.
        Dim pntLeftSideLaunchOffset As PointF = GetOffset_For_SingleEnded_RightSideLaunch(pRefLaunch_Left.GroundContactBodyCenter, CEngineRef.STYLE_ATLAS_SPP_SE_Reference_TraceLength)
        pRefLaunch_Right = New CSPP_Launch(_cEngineRef, pntLeftSideLaunchOffset, 85)
        Generate_SingleEnded_ReferenceStructure(pintStructureIndex, pintSignalID, pRefLaunch_Left, pRefLaunch_Right)

        Dim pntTestStructureSpacing_LeftSideLaunchOffset As PointF = GetOffset_For_SingleEnded_Ref_To_Test_Spacing(pRefLaunch_Right)
        Dim pTestLaunch_Left As New CSPP_Launch(_cEngineRef, pntTestStructureSpacing_LeftSideLaunchOffset, -85)
        Dim pntRightSideLaunchOffset As PointF = GetOffset_For_SingleEnded_RightSideLaunch(pTestLaunch_Left.GroundContactBodyCenter, CEngineRef.STYLE_ATLAS_SPP_SE_TestTraceLength)
        Dim pTestLaunch_Right As New CSPP_Launch(_cEngineRef, pntRightSideLaunchOffset, 85)
        Generate_SingleEnded_TestStructure(pintStructureIndex, pintSignalID, pTestLaunch_Left, pTestLaunch_Right)

        ' Stored after both copies so the next structure's spacing depends on this type.
        _ePreviousGeneratedStructureType = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_MainType
    End Sub

    ''' <summary>
    ''' Emits both launches, then a two-part trace from the left signal pad to the point half the
    ''' reference length away at angle 5 and on to the right signal pad. The extents then move to
    ''' the right launch's right index hole, and the top-most centre to the left launch's body
    ''' centre.
    ''' </summary>
    Private Sub Generate_SingleEnded_ReferenceStructure(ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByRef pRefLaunch_Left As CSPP_Launch, ByRef pRefLaunch_Right As CSPP_Launch)
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim intStructureLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(intStructureLayer)

        Generate_SPP_LaunchElements(pRefLaunch_Left, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        Generate_SPP_LaunchElements(pRefLaunch_Right, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)

        Dim pnt_HalfTraceLength As PointF = pRefLaunch_Left.Center_SignalPad
        Dim pnt_EndOfTrace As PointF = GetOffset_For_SingleEnded_EndOfTrace_Segment1(pnt_HalfTraceLength, CEngineRef.STYLE_ATLAS_SPP_SE_Reference_TraceLength)
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1

        'Add trace structure
        CEngineRef.AddTrace(intStructureID, pnt_HalfTraceLength, pnt_EndOfTrace, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddTrace(intStructureID, pnt_EndOfTrace, pRefLaunch_Right.Center_SignalPad, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim pntUpperLeftGerberTextOrigin As New PointF(pnt_EndOfTrace.X, pnt_HalfTraceLength.Y)
        Dim strString As String = GenerateImpedanceString(CEngineRef.STYLE_ATLAS_SPP_SE_Reference_TraceLength, pintStructureIndex, intStructureLayer)
        Dim sizString As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strString, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        ' The reference label is shifted left by width / 2.25 while the test label uses width / 2;
        ' example: width 1.8 gives a shift of 0.8 against 0.9.
        Dim pntNewTextStart As New PointF((pntUpperLeftGerberTextOrigin.X - (sizString.Width / 2.25)), pntUpperLeftGerberTextOrigin.Y)

        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            GenerateGerberStringLines(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            GenerateGerberStringLines_Reversed(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

        _pntCurrentStructureTopExtents = pRefLaunch_Right.GroundContactIndexHole_Right
        _pntCurrentStructureRightExtents = pRefLaunch_Right.GroundContactIndexHole_Right

        ' Only the reference copy sets the top-most centre, so the next structure's spacing is
        ' measured from this launch rather than from the test copy.
        _pntPreviousStructureTopMostLaunchCentre = pRefLaunch_Left.GroundContactBodyCenter
    End Sub

    ''' <summary>
    ''' Same construction as the reference builder with the test trace length; it moves the extents
    ''' but leaves the top-most centre alone.
    ''' </summary>
    Private Sub Generate_SingleEnded_TestStructure(ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByRef pTestLaunch_Left As CSPP_Launch, ByRef pTestLaunch_Right As CSPP_Launch)
        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim intStructureLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(intStructureLayer)

        Generate_SPP_LaunchElements(pTestLaunch_Left, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        Generate_SPP_LaunchElements(pTestLaunch_Right, intStructureID, intStructureLayer, intStructureLaunchLayer, pintSignalID)
        Dim pnt_HalfTraceLength As PointF = pTestLaunch_Left.Center_SignalPad
        Dim pnt_EndOfTrace As PointF = GetOffset_For_SingleEnded_EndOfTrace_Segment1(pnt_HalfTraceLength, CEngineRef.STYLE_ATLAS_SPP_SE_TestTraceLength)
        Dim sngTraceWidth As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1


        'Add trace structure
        CEngineRef.AddTrace(intStructureID, pnt_HalfTraceLength, pnt_EndOfTrace, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        CEngineRef.AddTrace(intStructureID, pnt_EndOfTrace, pTestLaunch_Right.Center_SignalPad, sngTraceWidth, intStructureLayer, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)


        Dim pntUpperLeftGerberTextOrigin As New PointF(pnt_EndOfTrace.X, pnt_HalfTraceLength.Y)
        Dim strString As String = GenerateImpedanceString(CEngineRef.STYLE_ATLAS_SPP_SE_TestTraceLength, pintStructureIndex, intStructureLayer)
        Dim sizString As SizeF = CEngineRef.CouponFont.Get_Gerber_String_Size(strString, CEngineRef.UserCouponTextSize, CEngineRef.UserCouponTextAdditionalCharacterSpacing)
        Dim pntNewTextStart As New PointF((pntUpperLeftGerberTextOrigin.X - (sizString.Width / 2)), pntUpperLeftGerberTextOrigin.Y)

        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            GenerateGerberStringLines(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            GenerateGerberStringLines_Reversed(pntNewTextStart, strString, 0, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
        End If

        ' These extents are what coupon sizing checks against the coupon length if this is the
        ' last structure.
        _pntCurrentStructureTopExtents = pTestLaunch_Right.GroundContactIndexHole_Right
        _pntCurrentStructureRightExtents = pTestLaunch_Right.GroundContactIndexHole_Right

    End Sub

    ''' <summary>
    ''' Starts at the reference right launch's right index hole, moves right by the 0.15 mask
    ''' diameter plus the configured ref-to-test gap, then steps by the legs of a triangle with
    ''' hypotenuse 0.141 (half of 0.282) at the global launch angle. Example with factor 1 and gap
    ''' 0.1: the hole point first moves 0.25 in X.
    ''' </summary>
    Private Function GetOffset_For_SingleEnded_Ref_To_Test_Spacing(ByRef RefLaunch_Right As CSPP_Launch) As PointF
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngRadiusOfSolderMask As Single = (sngSolderMaskStratumDiameter / 2)

        Dim pntRightSideHoleCentre As New PointF(RefLaunch_Right.GroundContactIndexHole_Right.X + (sngRadiusOfSolderMask * 2) + CEngineRef.STYLE_ATLAS_SPP_Reference_To_Test_Spacing, RefLaunch_Right.GroundContactIndexHole_Right.Y)
        ' Declared as Object, so the CTrig2 calls below are bound at run time.
        Dim cTrigRectangle As Object = New CTrig2
        Dim sngHypotenuse As Single = sngAreaInCircle
        cTrigRectangle.Calc_Triangle_With_AngleA_HypSideC(MConstants_MISC.eSPP_LAUNCH_ANGLE_ORIENTATION._GLOBAL_ANGLE, sngHypotenuse)

        Return New PointF(pntRightSideHoleCentre.X + cTrigRectangle.Get_SideA, pntRightSideHoleCentre.Y - cTrigRectangle.Get_SideB)
    End Function

    ''' <summary>
    ''' Takes index 0 as lowerleftLaunch and index 1 as lowerRightLaunch and uses their body-centre
    ''' Y gap. The new position starts at index 1's right index hole moved by the 0.15 mask diameter
    ''' plus the ref-to-test gap, steps by the legs of a 0.141-hypotenuse triangle at angle 5, then
    ''' by a triangle whose adjacent side is the Y gap.
    ''' </summary>
    Private Function GetOffset_For_Differential_Ref_To_Test_Spacing(ByRef pRefRightSideLaunchArrLst As ArrayList) As PointF
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngSolderMaskRadius As Single = (sngSolderMaskStratumDiameter / 2)

        Dim lowerleftLaunch As CSPP_Launch = CType(pRefRightSideLaunchArrLst(0), CSPP_Launch)
        Dim lowerRightLaunch As CSPP_Launch = CType(pRefRightSideLaunchArrLst(1), CSPP_Launch)

        Dim sngYdelta As Single = lowerRightLaunch.GroundContactBodyCenter.Y - lowerleftLaunch.GroundContactBodyCenter.Y


        Dim pntNewRightSideLeftHoleCentre As New PointF(lowerRightLaunch.GroundContactIndexHole_Right.X + (sngSolderMaskRadius * 2) + _cEngineRef.STYLE_ATLAS_SPP_Reference_To_Test_Spacing, lowerRightLaunch.GroundContactIndexHole_Right.Y)

        Dim cTrigRectangle As New CTrig2
        cTrigRectangle.Calc_Triangle_With_AngleA_HypSideC(5, sngAreaInCircle)

        Dim pntLowerLeftCoord As New PointF(pntNewRightSideLeftHoleCentre.X + cTrigRectangle.Get_SideB, pntNewRightSideLeftHoleCentre.Y + cTrigRectangle.Get_SideA)

        cTrigRectangle.Calc_Triangle_With_AngleA_AdjSideB(5, sngYdelta)

        Return New PointF(pntLowerLeftCoord.X + cTrigRectangle.Get_SideA, pntLowerLeftCoord.Y - cTrigRectangle.Get_SideB)

    End Function

    ''' <summary>
    ''' X is always the first-structure offset, so structures are spaced only in Y. Y = previous
    ''' top-most centre Y + side B of an angle-5 triangle with hypotenuse C + side A of a triangle
    ''' whose adjacent side is that triangle's side A. Here C = 2 × (0.141 + 0.075) + gap; example
    ''' with factor 1 and gap 0.05: C = 0.482.
    ''' </summary>
    Private Function GetOffset_For_SingleEnded_To_SingleEnded_StructureSpacing() As PointF
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngRadiusOfSolderMask As Single = (sngSolderMaskStratumDiameter / 2)

        'Distance from top of half circle to middle of the circle
        Dim crTrigCircleRadius As New CTrig2
        Dim sngPythaginusConstantC As Single = ((sngAreaInCircle + sngRadiusOfSolderMask) * 2) + CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures
        crTrigCircleRadius.Calc_Triangle_With_AngleA_HypSideC(5, sngPythaginusConstantC)

        Dim crTrigRectangle As New CTrig2
        Dim sngYdelta As Single = crTrigCircleRadius.Get_SideA
        crTrigRectangle.Calc_Triangle_With_AngleA_AdjSideB(5, sngYdelta)


        Return New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntPreviousStructureTopMostLaunchCentre.Y + crTrigCircleRadius.Get_SideB + crTrigRectangle.Get_SideA)
    End Function

    ''' <summary>
    ''' Same construction with C = 0.141 + 0.15 + gap; example with factor 1 and gap 0.05: C =
    ''' 0.341.
    ''' </summary>
    Private Function GetOffset_For_SingleEnded_To_Diff_StructureSpacing() As PointF
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngRadiusOfSolderMask As Single = (sngSolderMaskStratumDiameter / 2)

        'Distance from top of half circle to middle of the circle
        Dim crTrigCircleRadius As New CTrig2
        Dim sngPythaginusConstantC As Single = (sngAreaInCircle + (sngRadiusOfSolderMask * 2)) + CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures
        crTrigCircleRadius.Calc_Triangle_With_AngleA_HypSideC(5, sngPythaginusConstantC)

        Dim crTrigRectangle As New CTrig2
        Dim sngYdelta As Single = crTrigCircleRadius.Get_SideA
        crTrigRectangle.Calc_Triangle_With_AngleA_AdjSideB(5, sngYdelta)


        Return New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntPreviousStructureTopMostLaunchCentre.Y + crTrigCircleRadius.Get_SideB + crTrigRectangle.Get_SideA)
    End Function

    ''' <summary>
    ''' Same construction with only the mask diameter and gap: C = 0.15 + gap, so 0.2 with factor 1
    ''' and gap 0.05.
    ''' </summary>
    Private Function GetOffset_For_Diff_To_Diff_StructureSpacing() As PointF
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngRadiusOfSolderMask As Single = (sngSolderMaskStratumDiameter / 2)

        'Distance from top of half circle to middle of the circle
        Dim crTrigCircleRadius As New CTrig2
        Dim sngPythaginusConstantC As Single = ((sngRadiusOfSolderMask * 2)) + CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures
        crTrigCircleRadius.Calc_Triangle_With_AngleA_HypSideC(5, sngPythaginusConstantC)

        Dim crTrigRectangle As New CTrig2
        Dim sngYdelta As Single = crTrigCircleRadius.Get_SideA
        crTrigRectangle.Calc_Triangle_With_AngleA_AdjSideB(5, sngYdelta)


        Return New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntPreviousStructureTopMostLaunchCentre.Y + crTrigCircleRadius.Get_SideB + crTrigRectangle.Get_SideA)
    End Function
    ''' <summary>
    ''' Computes the same C as the SE-to-diff function, 0.141 + 0.15 + gap, and the same
    ''' two-triangle Y step.
    ''' </summary>
    Private Function GetOffset_For_Diff_To_SingleEnded_StructureSpacing()
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSolderMaskDiameter As Single = 0.282 * sngUnitConversionFactor
        Dim sngSolderMaskStratumDiameter As Single = 0.15 * sngUnitConversionFactor
        Dim sngAreaInCircle As Single = (sngSolderMaskDiameter / 2)
        Dim sngRadiusOfSolderMask As Single = (sngSolderMaskStratumDiameter / 2)

        'Distance from top of half circle to middle of the circle
        Dim crTrigCircleRadius As New CTrig2
        Dim sngPythaginusConstantC As Single = (sngAreaInCircle + (sngRadiusOfSolderMask * 2)) + CEngineRef.STYLE_ATLAS_SPP_SpaceBetweenStructures
        crTrigCircleRadius.Calc_Triangle_With_AngleA_HypSideC(5, sngPythaginusConstantC)

        Dim crTrigRectangle As New CTrig2
        Dim sngYdelta As Single = crTrigCircleRadius.Get_SideA
        crTrigRectangle.Calc_Triangle_With_AngleA_AdjSideB(5, sngYdelta)


        Return New PointF(CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.X, _pntPreviousStructureTopMostLaunchCentre.Y + crTrigCircleRadius.Get_SideB + crTrigRectangle.Get_SideA)
    End Function
    ''' <summary>
    ''' Point half the trace length from the start along angle 5: start plus side B in X and side A
    ''' in Y of a triangle with that hypotenuse. The ByRef point is only read.
    ''' </summary>
    Private Function GetOffset_For_SingleEnded_EndOfTrace_Segment1(ByRef ppntLeftSideLaunch As PointF, ByVal psngOverallTraceLength As Single) As PointF
        Dim trigTriangle As New CTrig2
        trigTriangle.Calc_Triangle_With_AngleA_HypSideC(5, psngOverallTraceLength / 2)
        Return New PointF(ppntLeftSideLaunch.X + trigTriangle.Get_SideB, ppntLeftSideLaunch.Y + trigTriangle.Get_SideA)

    End Function

    ''' <summary>
    ''' Twice the horizontal leg of the half-length triangle at unchanged Y, so both launches share
    ''' a Y while the trace bends at its midpoint.
    ''' </summary>
    Private Function GetOffset_For_SingleEnded_RightSideLaunch(ByVal ppntLeftSideLaunch As PointF, ByVal psngOverallTraceLength As Single) As PointF
        Dim trigTriangle As New CTrig2
        trigTriangle.Calc_Triangle_With_AngleA_HypSideC(5, psngOverallTraceLength / 2)
        Return New PointF(ppntLeftSideLaunch.X + (trigTriangle.Get_SideB * 2), ppntLeftSideLaunch.Y)

    End Function

    ''' <summary>
    ''' Start is the first LayersList entry's layer number and end the last entry's; with a single
    ''' layer both are the same.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA
        Dim FLDrillHole_StartEnd_Layer As MConstants_MISC.structHOLELAYER_DATA
        Dim Layer As Integer = _cEngineRef.StackupRef.LayersList.Item(0).LayerNumber
        FLDrillHole_StartEnd_Layer.StartLayer = Layer
        FLDrillHole_StartEnd_Layer.EndLayer = Layer

        If CEngineRef.StackupRef.LayersList.Count > 0 Then
            FLDrillHole_StartEnd_Layer.StartLayer = CEngineRef.StackupRef.LayersList.Item(0).LayerNumber
            FLDrillHole_StartEnd_Layer.EndLayer = CEngineRef.StackupRef.LayersList.Item(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return FLDrillHole_StartEnd_Layer

    End Function

    ''' <summary>
    ''' A layer counts as surface when it equals the stackup's first or last layer number.
    ''' </summary>
    Private Function IsSurfaceStructure(ByVal pintStructureLayer As Integer) As Boolean
        Dim blnGood As Boolean
        If ((pintStructureLayer = _cEngineRef.StackupRef.FirstLayerNumber()) OrElse pintStructureLayer = _cEngineRef.StackupRef.LastLayerNumber()) Then
            blnGood = True

        Else
            blnGood = False
        End If

        Return blnGood
    End Function

    ''' <summary>
    ''' Last extents Y plus the first-structure Y offset; Generate_CouponSize computes its auto
    ''' width from the top-most launch centre instead.
    ''' </summary>
    Function Get_AutoWidth_Size() As Single
        Return (_pntCurrentStructureTopExtents.Y + CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.Y)
    End Function


    ''' <summary>
    ''' Surface structures launch from the opposite surface. For inner layers the split is at
    ''' half the last layer number, using floating division: with 9 as the last layer, layer 4
    ''' is at or below 4.5 and layer 5 is above it. MIN_LENGTH_STUB sends layers at or below the half to
    ''' the last layer and the rest to the first layer; MAX_LENGTH_STUB does the reverse. If no
    ''' branch matches, 0 is returned.
    ''' </summary>
    Private Function GetStructure_LaunchLayer(ByVal pintStructureLayer As Integer) As Integer
        Dim intFirstLayer As Integer = CEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayer As Integer = CEngineRef.StackupRef.LastLayerNumber()
        Dim intLaunchLayer As Integer

        If IsSurfaceStructure(pintStructureLayer) Then
            If pintStructureLayer = intFirstLayer Then
                intLaunchLayer = intLastLayer
            ElseIf pintStructureLayer = intLastLayer Then
                intLaunchLayer = intFirstLayer
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB Then
            If pintStructureLayer <= intLastLayer / 2 Then
                intLaunchLayer = intLastLayer
            ElseIf pintStructureLayer > intLastLayer / 2 Then
                intLaunchLayer = intFirstLayer
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB Then
            If pintStructureLayer <= intLastLayer / 2 Then
                intLaunchLayer = intFirstLayer
            ElseIf pintStructureLayer > intLastLayer / 2 Then
                intLaunchLayer = intLastLayer
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_SPP_Via_Stub_Mode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF Then
            ' With stub mode OFF every inner layer launches from the first layer.
            intLaunchLayer = intFirstLayer

        End If

        Return intLaunchLayer
    End Function

    ''' <summary>
    ''' Fixed mode sets the size from the configured length and width; auto mode keeps the length
    ''' and replaces the width with the top-most launch centre Y plus the first-structure Y offset.
    ''' In both modes the coupon is too short when the right extents X plus half of 0.15
    ''' (unit-scaled) passes the length. CouponSize holds length as Width (X) and coupon width as
    ''' Height (Y). Example: extents X 9.95, factor 1, length 10: 9.95 + 0.075 = 10.025 &gt; 10, so
    ''' too short.
    ''' </summary>
    Private Sub Generate_CouponSize()

        Dim sngCurrentUnitsConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngSignalPadDiameterDivBy2 As Single = 0.15 * sngCurrentUnitsConversionFactor / 2
        Dim sngAutoCouponHeight As Single = _pntPreviousStructureTopMostLaunchCentre.Y + CEngineRef.STYLE_ATLAS_SPP_FirstStructureOffset.Y

        If CEngineRef.STYLE_ATLAS_SPP_Coupon_AutoWidth = False Then
            'Calculate Coupon Size.
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_SPP_Coupon_Length, CEngineRef.STYLE_ATLAS_SPP_Coupon_Width)

            If _pntCurrentStructureRightExtents.X + sngSignalPadDiameterDivBy2 > CEngineRef.STYLE_ATLAS_SPP_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If


        ElseIf CEngineRef.STYLE_ATLAS_SPP_Coupon_AutoWidth = True Then
            CEngineRef.STYLE_ATLAS_SPP_Coupon_Length = CEngineRef.STYLE_ATLAS_SPP_Coupon_Length
            CEngineRef.STYLE_ATLAS_SPP_Coupon_Width = sngAutoCouponHeight
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_SPP_Coupon_Length, CEngineRef.STYLE_ATLAS_SPP_Coupon_Width)

            If _pntCurrentStructureRightExtents.X + sngSignalPadDiameterDivBy2 > CEngineRef.STYLE_ATLAS_SPP_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If
        End If
    End Sub

    ''' <summary>
    ''' Adds the coupon outline to the collection object.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        'Generate 1st line for coupon outline
        CEngineRef.AddCouponOutline(New PointF(0.0F, 0.0F), New PointF(CEngineRef.CouponSize.Width, 0.0F))
        'Generate 2nd line for coupon outline
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0.0F), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        'Generate 3rd line for coupon outline
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0.0F, CEngineRef.CouponSize.Height))
        'Generate 4th line for coupon outline
        CEngineRef.AddCouponOutline(New PointF(0.0F, CEngineRef.CouponSize.Height), New PointF(0.0F, 0.0F))

    End Sub

    ''' <summary>
    ''' Clears and refills the same collection on each call, so an earlier result held by a caller
    ''' changes too. The only condition reported is the too-short flag from the last Generate.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection

        _ErrorColl.Clear()

        'Check whether the structures extend past the coupon length.
        If _blnCouponTooShort Then
            ' Both texts come from the error resource set, one as the message and one as the
            ' suggested solution.
            Dim TmpErrorNew As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(TmpErrorNew)
        End If

        Return _ErrorColl

    End Function

    ''' <summary>
    ''' Recomputes incompatibility over every entry of StructuresUsedList without the ToBeGenerated
    ''' or signal-layer checks Generate applies, so it can list structures Generate skipped. The
    ''' reason codes and their tests match those used in Generate.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)
        Dim colStructures As New List(Of CUnGeneratedStructure)
        For intStructureIndex As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim cStruct As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex)
            If CStructuresMain.IsTypeOnlyRegularSingleEnded(cStruct.Structure_MainType).Item1 OrElse CStructuresMain.IsTypeOnlyRegularDifferential(cStruct.Structure_MainType).Item1 Then
                If Not _cEngineRef.IsInnerLayer(cStruct.SignalLayer1) Then
                    colStructures.Add(New CUnGeneratedStructure(intStructureIndex, cStruct.Structure_ID, cStruct.Structure_Name, cStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.SurfaceStructureNotSupportedForStyle))
                End If
            Else
                colStructures.Add(New CUnGeneratedStructure(intStructureIndex, cStruct.Structure_ID, cStruct.Structure_Name, cStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_SE_and_Diff_StructuresForThisStyle))
            End If
        Next
        Return colStructures
    End Function


End Class
