' Lays out the geometry of an ATLAS DELTA L4 test coupon on the shared CCouponEngine. For each
' regular differential structure that is to be generated on a mixed layer, it places a left probe
' launch from the probe footprint, two parallel test traces whose length depends on the line type,
' and a mirrored right launch at the far end of the traces. It then adds antipads and antitraces
' on every layer and rows of outer stitching holes. Generate drives the whole sequence, then sizes
' the coupon from the extents the structures recorded and adds planes, outline and text. The left
' launch must run before the right one, because the right side reads the trace end points that the
' left side stores in fields; the short third line is placed from outer stitching holes already in
' the engine's hole list.
Imports ControlledImpedanceStructures.MConstants
Imports StackLayerData.CConstants
Imports System.Reflection
Imports System.Resources
Imports Metrics
Imports StringTools

''' <summary>
''' Builds the DELTA L4 coupon into the engine given to the constructor. Its fields carry layout
''' extents and test trace end points between the private steps of a Generate call.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_ATLAS_DELTA_L4_FINAL

#Region "Constructor..."

    ''' <summary>
    ''' Keeps the engine reference. Every later call reads settings, stackup, structures and the
    ''' probe footprint from it, and adds geometry back to it.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        _cEngineRef = a_CEngRef
    End Sub

#End Region 'Constructor...

    ''' <summary>
    ''' Chooses which of the engine's three test trace lengths a structure row uses. Short_Line is
    ''' drawn only when the style is set to three lines.
    ''' </summary>
    Public Enum eDELTA_L_LINE_TYPE
        Long_Line
        Medium_Line
        Short_Line
    End Enum

#Region "RegionsVariableDeclarations"

    Private ReadOnly _cEngineRef As CCouponEngine

    ''' <summary>
    ''' Raised to pntIndexHole_A02.Y of each structure when that is higher, and reset to 0 by
    ''' Generate. Generate_CouponSize and Get_AutoWidth_Size add the first-structure Y offset to it
    ''' to get the auto width.
    ''' </summary>
    Private _sngLastAddedStructureTop_Extent As Single = 0.0! 'The highest point of the last thing on the coupon...for height calc

    ''' <summary>
    ''' Right edge of the most recent drawing step: the test trace end X after the left side, then
    ''' the right-side A01 index hole X after the right launch. CalculateStartPositionForShortTest
    ''' reads it to place the short line.
    ''' </summary>
    Private _sngLastAddedStructureRight_Extent As Single
    ''' <summary>
    ''' Largest right-side A01 X seen so far in this Generate call; reset to 0 at the start of the
    ''' call.
    ''' </summary>
    Private _sngStructureWithMostRight_Extent As Single
    ''' <summary>
    ''' Copied from the running maximum at the end of every right launch; Generate_CouponSize
    ''' compares it with the coupon length.
    ''' </summary>
    Private _sngCouponRight_Extent As Single 'for autosize

    'Used to centre the DualLaunch Test Traces.
    Private _pntTestTrace1End_ForDualLaunch As PointF
    ''' <summary>
    ''' Both ends are written by Add_Test_Trace_NonFibreWeaveMode and read by
    ''' Add_Test_LaunchPads_Reverse, which joins the right launch to them. Each structure's left
    ''' side must therefore be drawn before its right side.
    ''' </summary>
    Private _pntTestTrace2End_ForDualLaunch As PointF

    Private _blnCouponTooShort As Boolean = False

    ''' <summary>
    ''' Reused by CheckForErrors, which clears it on each call, so a collection returned earlier is
    ''' emptied and refilled by the next call.
    ''' </summary>
    Private ReadOnly _ErrorColl As New CCouponError_Collection
    ''' <summary>
    ''' Loaded once per instance when the object is built. Assembly.Load throws if the assembly
    ''' cannot be found, so construction fails in that case.
    ''' </summary>
    Private ReadOnly _myResources As Assembly = Assembly.Load("LocalizationResource")
    Private ReadOnly _locStringResource As New ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
    ''' <summary>
    ''' Source of the error and solution texts that CheckForErrors puts into each CCouponError.
    ''' </summary>
    Private ReadOnly _locErrorStringResource As New ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)
#End Region 'Region RegionRegionsVariableDeclarations

    Public ReadOnly Property CEngineRef As CCouponEngine
        Get
            Return _cEngineRef
        End Get
    End Property

    Public ReadOnly Property CouponTooShort As Boolean
        Get
            Return _blnCouponTooShort
        End Get
    End Property

    ''' <summary>
    ''' Order matters here. The probe footprint must exist before structures read it, and structures
    ''' must record their extents before Generate_CouponSize runs. Planes, outline and text all read
    ''' CouponSize afterwards. A regular differential structure on a non-mixed layer is neither
    ''' drawn nor added to the incompatible list.
    ''' </summary>
    Public Sub Generate()

        CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL
        ' The three extents are reset so that one run's structures do not widen or lengthen the
        ' next run's coupon.
        _sngLastAddedStructureTop_Extent = 0.0
        _sngLastAddedStructureRight_Extent = 0.0
        _sngStructureWithMostRight_Extent = 0.0

        ' Fills ProbeFootPrintArray_ATLAS_DELTA_L4, whose element positions every structure below
        ' scales and offsets.
        CEngineRef.Probe.Generate_ATLAS_DELTA_L4_ProbeFootprint()

        Dim intSignalID As Integer = 1
        ' A copy of the configured offset. It is passed ByRef down the call chain, so each
        ' structure advances it and the next structure starts where the last one left off.
        Dim pfirstStructureHole As New PointF(CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X, CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y)

        intSignalID = 1
        'Loop thru and draw structures Here...
        For intStructCount As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            Dim aStructure As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructCount)

            ' Structures switched off in the used list are skipped without being reported.
            If aStructure.ToBeGenerated = True Then

                Dim eMainType As eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructCount).Structure_MainType
                Dim intLaunchLayer As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructCount).SignalLayer1

                ' Item1 of the returned tuple is the yes/no answer. Any other structure type goes
                ' to the engine's incompatible list below and is disabled at the end of Generate.
                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eMainType).Item1 Then
                    ' A regular differential pair is drawn only when its first signal layer is a
                    ' mixed layer.
                    If _cEngineRef.IsMixedlayer(intLaunchLayer) Then
                        Generate_Differential_DELTA_L4_Structures_2_OR_3_Line(intSignalID, intStructCount, pfirstStructureHole, intLaunchLayer)
                    End If
                Else
                    _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intStructCount,
                                                                                         aStructure.Structure_ID,
                                                                                         aStructure.Structure_Name,
                                                                                         aStructure.SignalLayer1,
                                                                                         CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_Diff_StructuresForThisStyle))
                End If

            End If

        Next

        ' Must follow the structure loop, since it sizes the coupon from the extents the
        ' structures recorded. Must precede the planes and outline, which read CouponSize.
        Generate_CouponSize()

        For intLayerCnt As Integer = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            With CEngineRef.StackupRef.LayersList(intLayerCnt)
                'ONLY Add Planes in ground layers of stackup...
                If (Not .LayerType = eLAYERTYPE.PLANE) AndAlso Not _cEngineRef.IsMixedlayer(.LayerNumber) Then
                    'Not a plane layer...skip layer
                    Continue For
                End If


                ' Every plane or mixed layer gets one plane inset by PowerPlane_Edge_Cutback. With
                ' a 6 by 2 coupon and a cutback of 0.05, the plane is 1.9 high and runs along Y =
                ' 1 from X 0.05 to X 5.9.
                Dim sngPowerPlaneHeight As Single = CEngineRef.CouponSize.Height - CEngineRef.PowerPlane_Edge_Cutback * 2
                Dim pntPowerPlaneStart As New PointF(0 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                Dim pntPowerPlaneStop As New PointF(CEngineRef.CouponSize.Width - CEngineRef.PowerPlane_Edge_Cutback * 2, CEngineRef.CouponSize.Height / 2)
                Dim sngPowerPlaneLength As Single = pntPowerPlaneStart.X + (pntPowerPlaneStop.X - pntPowerPlaneStart.X)
                CEngineRef.AddPlane(pntPowerPlaneStart, pntPowerPlaneStop, sngPowerPlaneHeight, sngPowerPlaneLength, .LayerNumber)

            End With
        Next

        ' Drawn after Generate_CouponSize so that the four edges use the final size.
        Generate_Coupon_Outline()

        Dim sizeUserDefinedTextString As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()
        ' The text origin sits on the coupon's top edge (Y = height) and is centred in X. A 6-wide
        ' coupon and a 2-wide string give X = 3 - 1 = 2.
        Dim pointStringOrigin As New PointF(
            CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height)
        pointStringOrigin.X -= sizeUserDefinedTextString.Width / 2

        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(pointStringOrigin, -1)
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(pointStringOrigin, -1)
        End If

        ' Antitraces from every structure are sorted by layer once, after all of them have been
        ' added.
        _cEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)
        ' Runs last, so structures reported as incompatible during the loop are disabled in one
        ' pass.
        _cEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Picks which surface layer a structure is probed from. It compares the signal layer with the
    ''' first and last layer numbers under the configured via stub mode. In both stub modes, a
    ''' structure already on a surface layer launches from that surface.
    ''' </summary>
    Private Function GetStructure_LaunchLayer(pintStructureLayer As Integer) As Integer

        Dim intFirstLayerNumber As Integer = CEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayerNumber As Integer = CEngineRef.StackupRef.LastLayerNumber()
        Dim pintStructureLaunchLayer As Integer

        If _cEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB Then

            ' MIN_LENGTH_STUB launches an inner signal layer from the surface farther from it.
            ' With layers 1 to 8, layer 3 (at most 4) launches from 8, and layer 6 launches from
            ' 1.
            If pintStructureLayer = intFirstLayerNumber Then
                pintStructureLaunchLayer = intFirstLayerNumber
            ElseIf pintStructureLayer = intLastLayerNumber Then
                pintStructureLaunchLayer = intLastLayerNumber
            ElseIf pintStructureLayer <= intLastLayerNumber / 2 Then
                pintStructureLaunchLayer = intLastLayerNumber
            ElseIf pintStructureLayer > intLastLayerNumber / 2 Then
                pintStructureLaunchLayer = intFirstLayerNumber
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB Then

            ' MAX_LENGTH_STUB makes the opposite choice, the nearer surface. With layers 1 to 8,
            ' layer 3 launches from 1 and layer 6 from 8.
            If pintStructureLayer = intFirstLayerNumber Then
                pintStructureLaunchLayer = intFirstLayerNumber
            ElseIf pintStructureLayer = intLastLayerNumber Then
                pintStructureLaunchLayer = intLastLayerNumber
            ElseIf pintStructureLayer <= intLastLayerNumber / 2 Then
                pintStructureLaunchLayer = intFirstLayerNumber
            ElseIf pintStructureLayer > intLastLayerNumber / 2 Then
                pintStructureLaunchLayer = intLastLayerNumber
            End If

        ElseIf _cEngineRef.STYLE_ATLAS_DELTA_L4_ViaStubMode = eLOSS_VIA_STUB_MODE.OFF Then

            ' With the stub mode OFF, every structure, whether surface or inner, launches from the
            ' first layer.
            pintStructureLaunchLayer = intFirstLayerNumber

        End If

        ' If the mode matches none of the three branches, the result stays at the Integer default
        ' of 0.
        Return pintStructureLaunchLayer

    End Function

    ''' <summary>
    ''' Draws one structure as two or three rows of launch pairs and test traces, using the long,
    ''' medium and optional short lengths. It leaves ppntFirstIndexHole at the start of the next
    ''' structure's row, and because the point is ByRef, Generate's loop position advances with it.
    ''' </summary>
    Private Sub Generate_Differential_DELTA_L4_Structures_2_OR_3_Line(
                                                                      ByRef pintSignalID As Integer,
                                                                      ByRef pintStructureIndex As Integer,
                                                                      ByRef ppntFirstIndexHole As PointF,
                                                                      ByRef pintStructureLayer As Integer)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Generate_Differential_DELTA_L4_Structure(eDELTA_L_LINE_TYPE.Long_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)

        ' Each row step is 0.1 + 0.05 × 2 = 0.2 times the conversion factor, so the medium line is
        ' drawn one step above the long one.
        ppntFirstIndexHole.Y += 0.1 * sngConversionFactor + _
                                0.05! * sngConversionFactor * 2

        Generate_Differential_DELTA_L4_Structure(eDELTA_L_LINE_TYPE.Medium_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)

        ' With three lines, the short line shares the medium line's Y but moves in X. Its start is
        ' found from the outer stitching holes already placed, so it must come after the medium
        ' line's holes exist.
        If _cEngineRef.STYLE_ATLAS_DELTA_L4__2OR3_Line = 3 Then

            Dim pntStartPosForShortTest As PointF = CalculateStartPositionForShortTest()
            ppntFirstIndexHole.X = pntStartPosForShortTest.X

            Generate_Differential_DELTA_L4_Structure(eDELTA_L_LINE_TYPE.Short_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)

        End If

        ' X returns to the configured offset and Y moves one more 0.2 step. With a factor of 1,
        ' the next structure's long line starts 0.4 above this structure's long line.
        ppntFirstIndexHole.X = CEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X
        ppntFirstIndexHole.Y += 0.1 * sngConversionFactor + _
                               0.05! * sngConversionFactor * 2

    End Sub

    ''' <summary>
    ''' Draws one complete measurement row. It computes absolute positions for every footprint
    ''' element, draws the left launch and test traces, then a mirrored right launch, antipads and
    ''' antitraces on all layers, and outer stitching holes. The start point is taken by value, so
    ''' the caller's copy is not moved here.
    ''' </summary>
    Private Sub Generate_Differential_DELTA_L4_Structure(
                                                         peLineType As eDELTA_L_LINE_TYPE,
                                                         pintSignalID As Integer,
                                                         pintStructureIndex As Integer,
                                                         ppntFirstIndexHole As PointF,
                                                         pintStructureLayer As Integer)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()


#Region "NewContents"
        ' Zero is kept only if the line type matches none of the three cases.
        Dim sngTestTraceLength As Single = 0.0!

        Select Case peLineType
            Case eDELTA_L_LINE_TYPE.Long_Line

                sngTestTraceLength = _cEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Long

            Case eDELTA_L_LINE_TYPE.Medium_Line

                sngTestTraceLength = _cEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Medium

            Case eDELTA_L_LINE_TYPE.Short_Line

                sngTestTraceLength = _cEngineRef.STYLE_ATLAS_DELTA_L4_TestTraceLength_Short

        End Select

#Region "INDEX & STITCHING HOLES"

#Region "TOP BRICK PATTERN"

        'These two pads are here for height calculations
        Dim pntIndexHole_A01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(0).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(0).Position.Y) * sngConversionFactor)
        ' Like A01 above, every point is the row start plus the footprint element's position times
        ' the conversion factor. Elements 0 to 3 are index holes A01 to A04. A start X of 2 with a
        ' footprint X of 0.1 and a factor of 1 lands at 2.1.
        Dim pntIndexHole_A02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(1).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(1).Position.Y) * sngConversionFactor)
        Dim pntIndexHole_A03 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(2).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(2).Position.Y) * sngConversionFactor)
        Dim pntIndexHole_A04 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(3).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(3).Position.Y) * sngConversionFactor)

        ' Elements 4 to 18 are the fifteen stitching holes B01 to B15, placed by the ground
        ' contact area routines.
        Dim pntStitchingHole_B01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(4).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(4).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(5).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(5).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B03 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(6).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(6).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B04 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(7).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(7).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B05 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(8).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(8).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B06 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(9).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(9).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B07 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(10).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(10).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B08 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(11).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(11).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B09 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(12).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(12).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B10 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(13).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(13).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B11 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(14).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(14).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B12 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(15).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(15).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B13 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(16).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(16).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B14 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(17).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(17).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_B15 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(18).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(18).Position.Y) * sngConversionFactor)

#End Region '"TOP BRICK PATTERN"

#Region "BOTTOM BRICK PATTERN"

        '2ND ROW CURVED BLOCK
        Dim pntStitchingHole_C01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(19).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(19).Position.Y) * sngConversionFactor)
        ' Elements 19 to 24 give C01 to C06, which are drilled and padded only when the structure
        ' is not launched on its own surface layer.
        Dim pntStitchingHole_C02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(20).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(20).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_C03 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(21).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(21).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_C04 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(22).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(22).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_C05 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(23).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(23).Position.Y) * sngConversionFactor)
        Dim pntStitchingHole_C06 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(24).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(24).Position.Y) * sngConversionFactor)

        '1ST ROW CURVED BLOCK
        Dim pntOuterStichingHole_D01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(25).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(25).Position.Y) * sngConversionFactor)
        ' Elements 25 to 32 give D01 to D08, which are used only when the structure is launched on
        ' its own surface layer.
        Dim pntOuterStichingHole_D02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(26).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(26).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D03 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(27).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(27).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D04 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(28).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(28).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D05 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(29).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(29).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D06 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(30).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(30).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D07 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(31).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(31).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_D08 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(32).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(32).Position.Y) * sngConversionFactor)

        ' Elements 33 and 34 are the two signal pads of the pair.
        Dim pntSignalPad_S01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(33).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(33).Position.Y) * sngConversionFactor)
        Dim pntSignalPad_S02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(34).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(34).Position.Y) * sngConversionFactor)

        ' Elements 35 and 36 are the lead-in via positions used when the signal layer is not the
        ' launch surface. They also anchor antitraces and shield pads.
        Dim pntProbeExit_LeadIn_Via_V01 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(35).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(35).Position.Y) * sngConversionFactor)
        Dim pntProbeExit_LeadIn_Via_V02 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(36).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(36).Position.Y) * sngConversionFactor)

        ' E1 (element 37) and F1 (element 39) start the lower and upper rows of outer stitching
        ' holes.
        Dim pntOuterStichingHole_Lower_E1 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(37).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(37).Position.Y) * sngConversionFactor)
        Dim pntOuterStichingHole_Upper_F1 As New PointF(ppntFirstIndexHole.X + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(39).Position.X) * sngConversionFactor, ppntFirstIndexHole.Y + (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(39).Position.Y) * sngConversionFactor)

#End Region '"BOTTOM BRICK PATTERN"

#End Region 'Region "INDEX & STITCHING HOLES"

        ' W1 sets each test trace width, and W1 together with S1 sets the pair spacing.
        Dim sngW1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        Dim sngS1 As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        Dim intStructureID As Integer = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID

#Region "Calls to generators..."

        ' Filled ByRef by the left side with the X distance from A01 to the first test trace
        ' start. If no branch sets it, the right launch is anchored at the trace end itself.
        Dim szeTestTrace_To_IndexHoleA01_Delta As New SizeF(0.0!, 0.0!)

        'LEFT SIDE
        Add_Test_LaunchPads_And_Traces(intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer,
                                         pntIndexHole_A01, pntIndexHole_A02, pntIndexHole_A03, pntIndexHole_A04,
                                         pntStitchingHole_B01, pntStitchingHole_B02, pntStitchingHole_B03, pntStitchingHole_B04,
                                         pntStitchingHole_B05, pntStitchingHole_B06, pntStitchingHole_B07,
                                         pntStitchingHole_B08, pntStitchingHole_B09, pntStitchingHole_B10,
                                         pntStitchingHole_B11, pntStitchingHole_B12, pntStitchingHole_B13,
                                         pntStitchingHole_B14, pntStitchingHole_B15,
                                         pntStitchingHole_C01, pntStitchingHole_C02, pntStitchingHole_C03,
                                         pntStitchingHole_C04, pntStitchingHole_C05, pntStitchingHole_C06,
                                         pntOuterStichingHole_D01, pntOuterStichingHole_D02, pntOuterStichingHole_D03,
                                         pntOuterStichingHole_D04, pntOuterStichingHole_D05, pntOuterStichingHole_D06,
                                         pntOuterStichingHole_D07, pntOuterStichingHole_D08,
                                         pntSignalPad_S01, pntSignalPad_S02,
                                         pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02,
                                         sngW1, sngS1, sngTestTraceLength, szeTestTrace_To_IndexHoleA01_Delta, peLineType)

        'RIGHT SIDE
        Dim pntIndexHole_A01_Reverse As New PointF(_pntTestTrace1End_ForDualLaunch.X + szeTestTrace_To_IndexHoleA01_Delta.Width, pntIndexHole_A01.Y)


#Region "CalculateReverseLaunchPositions..."
        ' The right launch anchor is the first test trace's end plus the same X distance the left
        ' trace start sits from A01. Every right-side point then subtracts the footprint X and
        ' adds the footprint Y, mirroring the footprint about that anchor. This needs the trace
        ' end the left side has just stored in a field.
        Dim pntIndexHole_A01_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(0).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(0).Position.Y * sngConversionFactor)
        Dim pntIndexHole_A02_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(1).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(1).Position.Y * sngConversionFactor)
        Dim pntIndexHole_A03_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(2).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(2).Position.Y * sngConversionFactor)
        Dim pntIndexHole_A04_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(3).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(3).Position.Y * sngConversionFactor)

        Dim pntStitchingHole_B01_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(4).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(4).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B02_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(5).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(5).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B03_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(6).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(6).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B04_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(7).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(7).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B05_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(8).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(8).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B06_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(9).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(9).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B07_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(10).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(10).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B08_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(11).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(11).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B09_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(12).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(12).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B10_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(13).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(13).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B11_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(14).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(14).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B12_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(15).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(15).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B13_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(16).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(16).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B14_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(17).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(17).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_B15_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(18).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(18).Position.Y * sngConversionFactor)

        Dim pntStitchingHole_C01_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(19).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(19).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_C02_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(20).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(20).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_C03_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(21).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(21).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_C04_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(22).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(22).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_C05_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(23).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(23).Position.Y * sngConversionFactor)
        Dim pntStitchingHole_C06_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(24).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(24).Position.Y * sngConversionFactor)

        ' The D, C, S and V points follow the same mirror rule, so the right-side signal pads face
        ' the trace ends from the other direction.
        Dim pntOuterStichingHole_D01_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(25).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(25).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D02_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(26).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(26).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D03_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(27).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(27).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D04_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(28).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(28).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D05_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(29).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(29).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D06_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(30).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(30).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D07_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(31).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(31).Position.Y * sngConversionFactor)
        Dim pntOuterStichingHole_D08_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(32).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(32).Position.Y * sngConversionFactor)

        Dim pntSignalPad_S01_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(33).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(33).Position.Y * sngConversionFactor)
        Dim pntSignalPad_S02_rev As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(34).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(34).Position.Y * sngConversionFactor)

        Dim pntProbeExit_LeadIn_Via_V01_Reverse As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(35).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(35).Position.Y * sngConversionFactor)
        ' After these positions, the right launch is drawn, then the antipads and antitraces,
        ' which need both sides' points. Next come the outer stitching rows, which run from E1 and
        ' F1 up to the right-side A01 X. Finally, the top extent is raised to A02's Y if that is
        ' higher.
        Dim pntProbeExit_LeadIn_Via_V02_Reverse As New System.Drawing.PointF(pntIndexHole_A01_Reverse.X - (CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(36).Position.X * sngConversionFactor), pntIndexHole_A01_Reverse.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L4(36).Position.Y * sngConversionFactor)

#End Region 'CalculateReverseLaunchPositions...

        'Call to create the test traces and structures...on the right side
        Add_Test_LaunchPads_Reverse(
            intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer,
            pntIndexHole_A01_rev, pntIndexHole_A02_rev, pntIndexHole_A03_rev, pntIndexHole_A04_rev,
            pntStitchingHole_B01_rev, pntStitchingHole_B02_rev, pntStitchingHole_B03_rev, pntStitchingHole_B04_rev,
            pntStitchingHole_B05_rev, pntStitchingHole_B06_rev, pntStitchingHole_B07_rev,
            pntStitchingHole_B08_rev, pntStitchingHole_B09_rev, pntStitchingHole_B10_rev,
            pntStitchingHole_B11_rev, pntStitchingHole_B12_rev, pntStitchingHole_B13_rev,
            pntStitchingHole_B14_rev, pntStitchingHole_B15_rev,
            pntStitchingHole_C01_rev, pntStitchingHole_C02_rev, pntStitchingHole_C03_rev,
            pntStitchingHole_C04_rev, pntStitchingHole_C05_rev, pntStitchingHole_C06_rev,
            pntOuterStichingHole_D01_rev, pntOuterStichingHole_D02_rev, pntOuterStichingHole_D03_rev,
            pntOuterStichingHole_D04_rev, pntOuterStichingHole_D05_rev, pntOuterStichingHole_D06_rev,
            pntOuterStichingHole_D07_rev, pntOuterStichingHole_D08_rev,
            pntSignalPad_S01_rev, pntSignalPad_S02_rev,
            pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse,
            sngW1, sngS1, peLineType)

#Region "CalculateAntipadPositions..."

        'Antipads....
        Add_Antipads_AntiTraces_For_Structure(intStructureID,
                                              pintStructureIndex,
                                              pintStructureLayer,
                                              pntSignalPad_S01, pntSignalPad_S02,
                                              pntSignalPad_S01_rev, pntSignalPad_S02_rev,
                                              pntIndexHole_A01, pntIndexHole_A01_rev,
                                              pntIndexHole_A04, pntIndexHole_A04_rev,
                                              pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02,
                                              pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse)

        'Outer stitching holes
        Add_OuterStichingHoles_And_AnnularRings(pntIndexHole_A01_rev, pntOuterStichingHole_Lower_E1, pntOuterStichingHole_Upper_F1)

#End Region 'Region CalculateAntipadPositions...

#End Region

        'Set the top most extent for autosize
        If pntIndexHole_A02.Y > _sngLastAddedStructureTop_Extent Then _sngLastAddedStructureTop_Extent = pntIndexHole_A02.Y

#End Region 'Region "NewContents"

    End Sub

    ''' <summary>
    ''' Walks every layer from first to last and sends each one to one of three antipad builders:
    ''' the surface layer the structure launches from, any other surface layer, or an inner layer. A
    ''' layer that is neither surface nor inner gets nothing.
    ''' </summary>
    Private Sub Add_Antipads_AntiTraces_For_Structure(pintStructID As Integer, pintStructureIndex As Integer, pintStructureSignalLayer As Integer, _
                                                      pntSignalPad_S01 As PointF, pntSignalPad_S02 As PointF, _
                                                      pntSignalPad_S01_Reverse As PointF, pntSignalPad_S02_Reverse As PointF, _
                                                      pntIndexHole_A01 As PointF, pntIndexHole_A01_Reverse As PointF, _
                                                      pntIndexHole_A04 As PointF, pntIndexHole_A04_Reverse As PointF, _
                                                      pntProbeExit_LeadIn_Via_V01 As PointF, pntProbeExit_LeadIn_Via_V02 As PointF, _
                                                      pntProbeExit_LeadIn_Via_V01_Reverse As PointF, pntProbeExit_LeadIn_Via_V02_Reverse As PointF)

        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayerNumber As Integer = _cEngineRef.StackupRef.LastLayerNumber()
        ' Computed once here and passed on, so all three builders agree on which surface is the
        ' launch.
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureSignalLayer)

        'Add antipads
        For intLayerNum As Integer = intFirstLayerNumber To intLastLayerNumber

            If _cEngineRef.IsSurfaceLayer(intLayerNum) Then

                If intLayerNum = intStructureLaunchLayer Then

                    Add_LaunchLayer_Antis(intLayerNum, pintStructID, pintStructureIndex, pintStructureSignalLayer, intStructureLaunchLayer,
                                          pntSignalPad_S01, pntSignalPad_S02,
                                          pntSignalPad_S01_Reverse, pntSignalPad_S02_Reverse,
                                          pntIndexHole_A01, pntIndexHole_A01_Reverse,
                                          pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02,
                                          pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse)

                ElseIf Not intLayerNum = intStructureLaunchLayer Then

                    Add_SurfaceNonLaunchLayer_Antis(intLayerNum, pintStructID, pintStructureIndex, pintStructureSignalLayer,
                                                    pntSignalPad_S01, pntSignalPad_S02,
                                                    pntSignalPad_S01_Reverse, pntSignalPad_S02_Reverse,
                                                    pntIndexHole_A01, pntIndexHole_A01_Reverse,
                                                    pntIndexHole_A04, pntIndexHole_A04_Reverse,
                                                    pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02,
                                                    pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse)

                End If

            ElseIf _cEngineRef.IsInnerLayer(intLayerNum) Then

                Add_InnerLayer_Antis(intLayerNum, pintStructID, pintStructureSignalLayer, intStructureLaunchLayer, pntIndexHole_A01, pntIndexHole_A01_Reverse, pntIndexHole_A04, pntIndexHole_A04_Reverse, pntSignalPad_S01, pntSignalPad_S02, pntSignalPad_S01_Reverse, pntSignalPad_S02_Reverse, pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02, pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse)

            End If

        Next

    End Sub

    ''' <summary>
    ''' Clears the launch surface around both signal pad pairs. If the test traces run on this
    ''' surface, it then opens a wide channel for them. If they run on another layer, it clears only
    ''' around the lead-in vias and adds small notches beside each cutout.
    ''' </summary>
    Private Sub Add_LaunchLayer_Antis(intCurrentLayerNum As Integer, pintStructID As Integer, pintStructureIndex As Integer, pintStructureSignalLayer As Integer, pintStructureLaunchLayer As Integer, pntSignalPad_S01 As PointF, pntSignalPad_S02 As PointF, pntSignalPad_S01_Reverse As PointF, pntSignalPad_S02_Reverse As PointF, pntIndexHole_A01 As PointF, pntIndexHole_A01_Reverse As PointF, pntProbeExit_LeadIn_Via_V01 As PointF, pntProbeExit_LeadIn_Via_V02 As PointF, pntProbeExit_LeadIn_Via_V01_Reverse As PointF, pntProbeExit_LeadIn_Via_V02_Reverse As PointF)

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        ' With a factor of 1, the left cutout is 0.030 by 0.0472, centred 0.143 right of A01 and
        ' 0.05 above it.
        Dim tblSignalPadCutoutInfo_LeftSide As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01, False)
        Dim pnt_LeftSideCutOutCentre As New PointF(tblSignalPadCutoutInfo_LeftSide.sngCutoutCentreX, tblSignalPadCutoutInfo_LeftSide.sngCutoutCentreY)
        Dim sze_LeftSideCutOutSize As New SizeF(tblSignalPadCutoutInfo_LeftSide.sngCutOutWidth, tblSignalPadCutoutInfo_LeftSide.sngCutOutHeight)

        'Add squarish antipads....on the launch layer ONLY...
        _cEngineRef.Add_AntiPad(pnt_LeftSideCutOutCentre, eSHAPE.RECTANGLE, pintStructID, sze_LeftSideCutOutSize, intCurrentLayerNum)

        ' The right cutout mirrors the left one: it is centred 0.143 left of the right-side A01.
        Dim tblSignalPadCutoutInfo_RightSide As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01_Reverse, True)
        Dim pnt_RightSideCutOutCentre As New PointF(tblSignalPadCutoutInfo_RightSide.sngCutoutCentreX, tblSignalPadCutoutInfo_RightSide.sngCutoutCentreY)
        Dim sze_RightSideCutOutSize As New SizeF(tblSignalPadCutoutInfo_RightSide.sngCutOutWidth, tblSignalPadCutoutInfo_RightSide.sngCutOutHeight)

        'Add squarish antipads....on the launch layer ONLY...
        _cEngineRef.Add_AntiPad(pnt_RightSideCutOutCentre, eSHAPE.RECTANGLE, pintStructID, sze_RightSideCutOutSize, intCurrentLayerNum)

        ' True when the structure is launched on its own signal layer, so its test traces run on
        ' this surface.
        If intCurrentLayerNum = pintStructureSignalLayer Then
            'Add the antitrace on the signallayer...

            Dim sngExtraHeight As Single = 0.175! * sngConversionFactor

            ' With a factor of 1, start from the cutout centre at A01.X + 0.143, subtract 0.002,
            ' and add half the 0.030 width and half the 0.175 antitrace width. That puts this end
            ' at A01.X + 0.2435, which is 0.0875 beyond the cutout's unwidened right edge. The
            ' right end mirrors it from the right-side A01.
            Dim pntAntitrace_01 As New PointF(pnt_LeftSideCutOutCentre.X - tblSignalPadCutoutInfo_LeftSide.sngGlobalAddedWidth + tblSignalPadCutoutInfo_LeftSide.sngCutOutWidth / 2 + sngExtraHeight / 2, pnt_LeftSideCutOutCentre.Y)
            Dim pntAntitrace_02 As New PointF(pnt_RightSideCutOutCentre.X + tblSignalPadCutoutInfo_LeftSide.sngGlobalAddedWidth - tblSignalPadCutoutInfo_RightSide.sngCutOutWidth / 2 - sngExtraHeight / 2, pnt_RightSideCutOutCentre.Y)

            _cEngineRef.AddAntiTrace(pntAntitrace_01, pntAntitrace_02, sngExtraHeight, pintStructureSignalLayer, eTRACE_PEN_SHAPE.SQUARE, False)
        Else

            ' The traces run on a different layer, so this surface only needs round clearances
            ' 0.05 wide joining each side's two lead-in vias.
            Dim sngAntiTraceWidth As Single = 0.05! * sngConversionFactor
            _cEngineRef.AddAntiTrace(pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02, sngAntiTraceWidth, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, True)
            _cEngineRef.AddAntiTrace(pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse, sngAntiTraceWidth, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, True)

            Dim ppntCut_Position As New PointF(0.0#, 0.0#)
            ' A 0.013 by 0.065 notch is added just outside each cutout.
            Dim sngCutOutWidth As Single = 0.013 * sngConversionFactor
            Dim sngCutOutHeight As Single = 0.065 * sngConversionFactor
            ' With a factor of 1, the notch centre is A01.X + 0.143 - 0.002 + 0.015 + 0.0065 =
            ' A01.X + 0.1625. The notch therefore spans from the cutout's unwidened edge at 0.156
            ' to 0.169.
            ppntCut_Position.X = pnt_LeftSideCutOutCentre.X - tblSignalPadCutoutInfo_LeftSide.sngGlobalAddedWidth + tblSignalPadCutoutInfo_LeftSide.sngCutOutWidth / 2 + sngCutOutWidth / 2
            ppntCut_Position.Y = pnt_LeftSideCutOutCentre.Y
            _cEngineRef.Add_AntiPad(ppntCut_Position, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngCutOutWidth, sngCutOutHeight), intCurrentLayerNum)

            ' Mirror of the left notch, measured leftward from the right cutout centre.
            ppntCut_Position.X = pnt_RightSideCutOutCentre.X + tblSignalPadCutoutInfo_RightSide.sngGlobalAddedWidth - tblSignalPadCutoutInfo_RightSide.sngCutOutWidth / 2 - sngCutOutWidth / 2
            ppntCut_Position.Y = pnt_RightSideCutOutCentre.Y
            _cEngineRef.Add_AntiPad(ppntCut_Position, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngCutOutWidth, sngCutOutHeight), intCurrentLayerNum)

        End If

    End Sub

    ''' <summary>
    ''' Acts only on a surface layer that is not the launch surface, and only when the structure's
    ''' signal layer is a surface and this layer is that signal layer. In that case it clears one
    ''' wide band along the whole test trace run.
    ''' </summary>
    Private Sub Add_SurfaceNonLaunchLayer_Antis(intCurrentLayerNum As Integer, pintStructID As Integer, pintStructureIndex As Integer, pintStructureSignalLayer As Integer, pntSignalPad_S01 As PointF, pntSignalPad_S02 As PointF, pntSignalPad_S01_Reverse As PointF, pntSignalPad_S02_Reverse As PointF, pntIndexHole_A01 As PointF, pntIndexHole_A01_Reverse As PointF, pntIndexHole_A04 As PointF, pntIndexHole_A04_Reverse As PointF, pntProbeExit_LeadIn_Via_V01 As PointF, pntProbeExit_LeadIn_Via_V02 As PointF, pntProbeExit_LeadIn_Via_V01_Reverse As PointF, pntProbeExit_LeadIn_Via_V02_Reverse As PointF)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim tblSignalPadCutoutInfo_LeftSide As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01, False)
        Dim pnt_LeftSideCutOutCentre As New PointF(tblSignalPadCutoutInfo_LeftSide.sngCutoutCentreX, tblSignalPadCutoutInfo_LeftSide.sngCutoutCentreY)
        Dim sze_LeftSideCutOutSize As New SizeF(tblSignalPadCutoutInfo_LeftSide.sngCutOutWidth, tblSignalPadCutoutInfo_LeftSide.sngCutOutHeight)

        Dim tblSignalPadCutoutInfo_RightSide As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01_Reverse, True)
        Dim pnt_RightSideCutOutCentre As New PointF(tblSignalPadCutoutInfo_RightSide.sngCutoutCentreX, tblSignalPadCutoutInfo_RightSide.sngCutoutCentreY)
        Dim sze_RightSideCutOutSize As New SizeF(tblSignalPadCutoutInfo_RightSide.sngCutOutWidth, tblSignalPadCutoutInfo_RightSide.sngCutOutHeight)

        If _cEngineRef.IsSurfaceLayer(pintStructureSignalLayer) AndAlso _cEngineRef.LayerIsStructureSignalLayer(intCurrentLayerNum, pintStructureIndex) Then

            ' Half of 0.041, the size passed for the index holes. The band reaches from that far
            ' left of A04 to that far right of the right-side A04.
            Dim sngAdditionaHalfWidthForSignalPad As Single = 0.041! * sngConversionFactor / 2
            Dim sngExtraHeight As Single = 0.175! * sngConversionFactor
            ' Midway between the two lead-in vias, which is the pair's centreline; 0.175 is the
            ' band width.
            Dim sngCentreY As Single = pntProbeExit_LeadIn_Via_V01.Y + (pntProbeExit_LeadIn_Via_V02.Y - pntProbeExit_LeadIn_Via_V01.Y) / 2
            Dim pntAntitrace_01 As New PointF(pntIndexHole_A04.X - sngAdditionaHalfWidthForSignalPad, sngCentreY)
            Dim pntAntitrace_02 As New PointF(pntIndexHole_A04_Reverse.X + sngAdditionaHalfWidthForSignalPad, sngCentreY)

            _cEngineRef.AddAntiTrace(pntAntitrace_01, pntAntitrace_02, sngExtraHeight, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, False)

        End If

    End Sub

#Region "InnerLayerPadsCentreToCentre" 'ADDED > v2.0.26 -> InnerLayers should have the SMALLER dimensions for the SIGNAL PADS compared to the GROUND PADS

    ''' <summary>
    ''' Runs only when the pair's test traces are not on the launch surface. On layers listed as
    ''' layers of influence, it clears a full-length band. On other layers, it clears around the
    ''' lead-in vias and adds shield pads. On the layer next to the launch surface, it also cuts
    ''' small holes for the four signal pads.
    ''' </summary>
    Private Sub Add_InnerLayer_Antis(intCurrentLayerNum As Integer, pintStructID As Integer, pintStructureSignalLayer As Integer, pintStructureLaunchLayer As Integer, _
                                     pntIndexHole_A01 As PointF, pntIndexHole_A01_Reverse As PointF,
                                     pntIndexHole_A04 As PointF, pntIndexHole_A04_Reverse As PointF,
                                     pntSignalPad_S01 As PointF, pntSignalPad_S02 As PointF,
                                     pntSignalPad_S01_Reverse As PointF, pntSignalPad_S02_Reverse As PointF,
                                     pntProbeExit_LeadIn_Via_V01 As PointF, pntProbeExit_LeadIn_Via_V02 As PointF,
                                     pntProbeExit_LeadIn_Via_V01_Reverse As PointF, pntProbeExit_LeadIn_Via_V02_Reverse As PointF)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        ' With a factor of 1, these give a 0.05 antitrace width and a 0.02 by 0.012 size for the
        ' signal pad holes below. That is the same size the launch routines give the signal pads.
        Dim sngAntiTraceWidth As Single = 0.05! * sngConversionFactor
        Dim sngDeFeatureRadius As Single = 0.02! * sngConversionFactor
        Dim sngCentreToCentreGap As Single = 0.012! * sngConversionFactor
        Dim sngStitchingHoleCentreX As Single = pntProbeExit_LeadIn_Via_V01.X

        Dim sngSignalPadCentreX As Single = pntSignalPad_S01.X


        Dim intStructureIndex As Integer = _cEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructID)
        ' The list comes from the engine for this structure's used index, which is found again
        ' from its ID.
        Dim Layers_of_Influence As List(Of Integer) = _cEngineRef.Get_Layers_Of_Influence_Style_DeltaL4_Only(intStructureIndex)

        If _cEngineRef.IsInnerLayer(pintStructureSignalLayer) OrElse
            (_cEngineRef.IsSurfaceLayer(pintStructureSignalLayer) AndAlso pintStructureSignalLayer <> pintStructureLaunchLayer) Then

            ' Same band as on a non-launch surface: from half of 0.041 left of A04 to half of
            ' 0.041 right of the right-side A04, 0.175 wide, on the vias' centreline.
            If Layers_of_Influence.Contains(intCurrentLayerNum) Then
                'Add antitrace across the whole structure...
                Dim sngAdditionaHalfWidthForSignalPad As Single = 0.041! * sngConversionFactor / 2
                Dim sngExtraHeight As Single = 0.175! * sngConversionFactor
                Dim sngCentreY As Single = pntProbeExit_LeadIn_Via_V01.Y + (pntProbeExit_LeadIn_Via_V02.Y - pntProbeExit_LeadIn_Via_V01.Y) / 2
                Dim pntAntitrace_01 As New PointF(pntIndexHole_A04.X - sngAdditionaHalfWidthForSignalPad, sngCentreY)
                Dim pntAntitrace_02 As New PointF(pntIndexHole_A04_Reverse.X + sngAdditionaHalfWidthForSignalPad, sngCentreY)

                _cEngineRef.AddAntiTrace(pntAntitrace_01, pntAntitrace_02, sngExtraHeight, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, False)
            Else
                'Add antitrace...
                _cEngineRef.AddAntiTrace(pntProbeExit_LeadIn_Via_V01, pntProbeExit_LeadIn_Via_V02, sngAntiTraceWidth, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, True)
                _cEngineRef.AddAntiTrace(pntProbeExit_LeadIn_Via_V01_Reverse, pntProbeExit_LeadIn_Via_V02_Reverse, sngAntiTraceWidth, intCurrentLayerNum, eTRACE_PEN_SHAPE.ROUND, True)

                ' Only the layer directly under a first-layer launch, or directly over a
                ' last-layer launch, gets the stub shield pads.
                If IsLayerInnerLayerSubLaunch(intCurrentLayerNum, pintStructureLaunchLayer) Then
                    ProcessShieldPad_ForStubTraces(pntIndexHole_A01, intCurrentLayerNum)
                    ProcessShieldPad_ForStubTraces(pntIndexHole_A01_Reverse, intCurrentLayerNum, True)
                End If

                ' Adds a ground strip beside each lead-in via, but only when the signal layer is a
                ' neighbour of this layer.
                ProcessShield_LeadInTrace(intCurrentLayerNum, pintStructureSignalLayer, pntProbeExit_LeadIn_Via_V01, pntIndexHole_A01)
                ProcessShield_LeadInTrace(intCurrentLayerNum, pintStructureSignalLayer, pntProbeExit_LeadIn_Via_V01_Reverse, pntIndexHole_A01_Reverse, True)
            End If


            ' Runs after both branches above, so the sub-launch layer always gets the four signal
            ' pad holes when the pair is not surface-launched.
            If IsLayerInnerLayerSubLaunch(intCurrentLayerNum, pintStructureLaunchLayer) Then
                'Add all the Signal Pad Antipads...to punch a hole for the SIGNAL PAD...ONLY....
                _cEngineRef.Add_AntiPad(pntSignalPad_S01, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngDeFeatureRadius, sngCentreToCentreGap), intCurrentLayerNum)
                _cEngineRef.Add_AntiPad(pntSignalPad_S02, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngDeFeatureRadius, sngCentreToCentreGap), intCurrentLayerNum)
                _cEngineRef.Add_AntiPad(pntSignalPad_S01_Reverse, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngDeFeatureRadius, sngCentreToCentreGap), intCurrentLayerNum)
                _cEngineRef.Add_AntiPad(pntSignalPad_S02_Reverse, eSHAPE.RECTANGLE, pintStructID, New SizeF(sngDeFeatureRadius, sngCentreToCentreGap), intCurrentLayerNum)
            End If

        End If

    End Sub

    ''' <summary>
    ''' Places a narrow rectangular ground pad beside one side's lead-in via on this layer. This
    ''' happens when the structure's signal layer is directly above or below this layer and that
    ''' neighbour is not the first or last layer. The pad's height and Y come from the signal pad
    ''' cutout computed without the added width.
    ''' </summary>
    Private Sub ProcessShield_LeadInTrace(intCurrentLayerNum As Integer, pintStructureSignalLayer As Integer, pntProbeExit_LeadIn_Via_V01 As PointF, pntIndexHole_A01 As PointF, Optional blnReverse As Boolean = False)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sizSignalPadSize As New SizeF(0.02! * sngConversionFactor, 0.012! * sngConversionFactor)
        Dim sngAntiTraceWidth As Single = 0.05! * sngConversionFactor

        Dim tblSignalPadCutoutInfo As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01, blnReverse, False)

        ' Set by either neighbour test. Both tests use strict comparisons, so a signal layer that
        ' is the first or last layer never triggers it. With layers 1 to 8, layer 4 with signal
        ' layer 3 triggers it; layer 2 with signal layer 1 does not.
        Dim blnAddSquareStubPad As Boolean = False
        'Launch geometry ONLY....the launch geometry is usually taller than high.
        'Add a GROUND pad NEXT to the stitching hole....

        If intCurrentLayerNum - 1 > _cEngineRef.StackupRef.FirstLayerNumber AndAlso pintStructureSignalLayer = intCurrentLayerNum - 1 Then
            blnAddSquareStubPad = True
        End If
        If intCurrentLayerNum + 1 < _cEngineRef.StackupRef.LastLayerNumber AndAlso pintStructureSignalLayer = intCurrentLayerNum + 1 Then
            blnAddSquareStubPad = True
        End If

        'Normally antipads added to power plane...this bit is to create a tiny pad in the pad layer...copper on inner pad 
        'layers are square...not transparent.
        If blnAddSquareStubPad Then
            ' The pad is 0.012 wide. Its height is the cutout height, 0.0472 with a factor of 1,
            ' held in sngStubPadSurroundPadYCentre.
            Dim sngStubPadSurroundPadWidth As Single = 0.012 * sngConversionFactor


            Dim sngStubPadSurroundPadXCentre As Single
            Dim sngStubPadSurroundPadYCentre As Single

            Dim sngStubPadSurroundPadHeight As Single = tblSignalPadCutoutInfo.sngCutOutHeight
            sngStubPadSurroundPadYCentre = tblSignalPadCutoutInfo.sngCutOutHeight

            If blnReverse = False Then
                ' With a factor of 1, the centre is V01.X + 0.025 - 0.012 / 2.2, about V01.X +
                ' 0.0195. Its outer edge therefore lies about 0.0255 from the via centre, just
                ' past the 0.025 half width of the antitrace around the vias.
                sngStubPadSurroundPadXCentre = (pntProbeExit_LeadIn_Via_V01.X) + sngAntiTraceWidth / 2 - sngStubPadSurroundPadWidth / 2.2
            Else
                ' The reverse side mirrors it to the left of the right-side via.
                sngStubPadSurroundPadXCentre = (pntProbeExit_LeadIn_Via_V01.X) - sngAntiTraceWidth / 2 + sngStubPadSurroundPadWidth / 2.2
            End If

            'Add the stub pad to the NEXT LAYER down...until we get to the stitching hole again...
            Dim pad_to_add As New CCouponPad_Ground(-1, New PointF(sngStubPadSurroundPadXCentre, tblSignalPadCutoutInfo.sngCutoutCentreY), eSHAPE.RECTANGLE, ePADTYPE.GROUND, New SizeF(sngStubPadSurroundPadWidth, sngStubPadSurroundPadYCentre), intCurrentLayerNum)

            _cEngineRef.AddPad_Ground(pad_to_add)
        End If

    End Sub

    ''' <summary>
    ''' Places a 0.015-wide ground pad against the outer edge of one side's signal pad cutout,
    ''' computed without the added width. The pad is the full cutout height and sits on the given
    ''' layer.
    ''' </summary>
    Private Sub ProcessShieldPad_ForStubTraces(pntIndexHole_A01 As PointF, intCurrentLayerNum As Integer, Optional blnReverse As Boolean = False)

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sizSignalPadSize As New SizeF(0.02! * sngConversionFactor, 0.012! * sngConversionFactor)

        Dim tblSignalPadCutoutInfo As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single) = GetSignalPadsCutOutArea(pntIndexHole_A01, blnReverse, False)

        Dim sngStubPadSurroundPadWidth As Single = 0.015 * sngConversionFactor

        Dim sngStubPadSurroundPadXCentre As Single

        Dim sngStubPadSurroundPadHeight As Single = tblSignalPadCutoutInfo.sngCutOutHeight

        If Not blnReverse Then
            ' With a factor of 1, the cutout is centred at A01.X + 0.142 and is 0.028 wide, so the
            ' pad centre is 0.142 + 0.014 + 0.015 / 2.2, about A01.X + 0.1628. Halving by 2.2
            ' rather than 2 lets the pad reach about 0.0007 inside the cutout edge at 0.156.
            sngStubPadSurroundPadXCentre = tblSignalPadCutoutInfo.sngCutoutCentreX + tblSignalPadCutoutInfo.sngCutOutWidth / 2 + sngStubPadSurroundPadWidth / 2.2
        Else
            ' Mirrored leftward from the right-side cutout.
            sngStubPadSurroundPadXCentre = tblSignalPadCutoutInfo.sngCutoutCentreX - tblSignalPadCutoutInfo.sngCutOutWidth / 2 - sngStubPadSurroundPadWidth / 2.2
        End If

        Dim pad_to_add As New CCouponPad_Ground(-1, New PointF(sngStubPadSurroundPadXCentre, tblSignalPadCutoutInfo.sngCutoutCentreY), eSHAPE.RECTANGLE, ePADTYPE.GROUND, New SizeF(sngStubPadSurroundPadWidth, sngStubPadSurroundPadHeight), intCurrentLayerNum)

        _cEngineRef.AddPad_Ground(pad_to_add)


    End Sub

    Private Function LayersAreAdjacent(currentLayer As Integer, structureLaunchLayer As Integer) As Boolean
        Dim blnAdjacent As Boolean
        If Math.Abs(currentLayer - structureLaunchLayer) = 1 Then
            blnAdjacent = True
        Else
            blnAdjacent = False
        End If
        Return blnAdjacent
    End Function

#End Region 'Region InnerLayerPadsCentreToCentre

    ''' <summary>
    ''' Drills two rows of outer stitching holes, starting at E1 and F1 and stepping right by 0.0393
    ''' until either row passes the right-side A01 X. Positions that already hold an outer stitching
    ''' hole are skipped.
    ''' </summary>
    Private Sub Add_OuterStichingHoles_And_AnnularRings(pntIndexHole_A01_RightSide As PointF, pntOuterStichingHole_Lower_E1 As PointF, pntOuterStichingHole_Upper_F1 As PointF)

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngHoleRad As Single = 0.012! * sngConversionFactor

        Dim sngStichinghole_XDispacement As Single = 0.0393! * sngConversionFactor

        Dim tblDrillStartEndLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim plistHolePositions As New List(Of PointF)
        Dim plistHolePositions_UpperRow As New List(Of PointF)

        Dim pntBottomRowHolePos As New PointF(pntOuterStichingHole_Lower_E1.X, pntOuterStichingHole_Lower_E1.Y)
        Dim pntUpperRowHolePos As New PointF(pntOuterStichingHole_Upper_F1.X, pntOuterStichingHole_Upper_F1.Y)

        Dim blnContinueLoopingRight As Boolean = True
        ' The body runs at least once, so each row gets its start hole even when E1 is already
        ' beyond the right-side A01. With a factor of 1, E1.X 0.5 and a right A01 of 0.6 give
        ' holes at 0.5, 0.5393 and 0.5786; the next step, 0.6179, ends the loop.
        Do
            ' A position is skipped only when an existing outer stitching hole has exactly the
            ' same coordinates, so holes from another row that land on the same point are not
            ' doubled.
            If Not StichingHoleAlreadyExists(pntBottomRowHolePos) Then
                _cEngineRef.AddHole(pntBottomRowHolePos, sngHoleRad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                plistHolePositions.Add(pntBottomRowHolePos)
            End If

            If Not StichingHoleAlreadyExists(pntUpperRowHolePos) Then
                _cEngineRef.AddHole(pntUpperRowHolePos, sngHoleRad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                plistHolePositions_UpperRow.Add(pntUpperRowHolePos)
            End If

            pntBottomRowHolePos.X += sngStichinghole_XDispacement
            pntUpperRowHolePos.X += sngStichinghole_XDispacement

            ' Both rows advance together, and the loop stops as soon as either one passes the
            ' limit.
            blnContinueLoopingRight = pntBottomRowHolePos.X <= pntIndexHole_A01_RightSide.X And pntUpperRowHolePos.X <= pntIndexHole_A01_RightSide.X
        Loop While blnContinueLoopingRight

    End Sub

    ''' <summary>
    ''' Linear scan of the engine's hole list. A match needs exact PointF equality and the outer
    ''' stitching hole type, so a hole of another type, or one off by rounding, does not count.
    ''' </summary>
    Private Function StichingHoleAlreadyExists(ppntStitchingHolePosition As PointF) As Boolean
        Dim blnStitchingHoleExists As Boolean = False

        For intHoleInListsCnt As Integer = 0 To CEngineRef.HoleList.Count - 1

            If CEngineRef.HoleList(intHoleInListsCnt).HoleCenterPoint = ppntStitchingHolePosition AndAlso
                CEngineRef.HoleList(intHoleInListsCnt).HoleType = eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then

                blnStitchingHoleExists = True
                Exit For
            End If

        Next

        Return blnStitchingHoleExists
    End Function

    ''' <summary>
    ''' Finds an X start for the short line by scanning the outer stitching holes in list order for
    ''' one to the right of the last recorded right extent, which at this point is the medium line's
    ''' right-side A01. The caller uses only X. If no hole qualifies, the result is PointF zero.
    ''' </summary>
    Private Function CalculateStartPositionForShortTest() As PointF

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim pntStartPositionTest3 As PointF

        For intHoleInListsCnt As Integer = 0 To CEngineRef.HoleList.Count - 1

            If CEngineRef.HoleList(intHoleInListsCnt).HoleType = eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then

                If CEngineRef.HoleList(intHoleInListsCnt).HoleCenterPoint.X > _sngLastAddedStructureRight_Extent Then

                    ' The candidate start is 0.131 left of the hole, with Y fixed at 0.05 (with a
                    ' factor of 1).
                    Dim pntNewStartPos As New PointF(CEngineRef.HoleList(intHoleInListsCnt).HoleCenterPoint.X - (0.131! * sngConversionFactor), 0.05! * sngConversionFactor)

                    ' The candidate is accepted only if 0.041 further left is still beyond the
                    ' extent. The start is then taken from the hole ten entries later in the list,
                    ' again 0.131 to its left.
                    If pntNewStartPos.X - (0.041! * sngConversionFactor) > _sngLastAddedStructureRight_Extent Then

                        pntNewStartPos = New PointF(CEngineRef.HoleList(intHoleInListsCnt + (10)).HoleCenterPoint.X - (0.131! * sngConversionFactor), 0.05! * sngConversionFactor)
                        pntStartPositionTest3 = pntNewStartPos

                        Exit For
                    End If
                End If
            End If

        Next

        Return pntStartPositionTest3
    End Function

#Region "LeftSide"

    ''' <summary>
    ''' Draws the left launch on every layer and, on the structure's own layer, the lead-in routing
    ''' and the two test traces. Through ByRef parameters it reports back the next signal pad ID and
    ''' the X distance from A01 to the first test trace start; the right launch uses that distance
    ''' for its anchor. Nothing is drawn unless the structure layer is a signal or mixed layer.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_And_Traces(pintStructureID As Integer, pintStructureIndex As Integer,
                                               ByRef pintSignalID As Integer, pintStructureLayer As Integer,
                                         pntIndexHole_A01 As PointF, pntIndexHole_A02 As PointF, pntIndexHole_A03 As PointF, pntIndexHole_A04 As PointF,
                                         pntStitchingHole_B01 As PointF, pntStitchingHole_B02 As PointF, pntStitchingHole_B03 As PointF, pntStitchingHole_B04 As PointF, pntStitchingHole_B05 As PointF, pntStitchingHole_B06 As PointF, pntStitchingHole_B07 As PointF,
                                         pntStitchingHole_B08 As PointF, pntStitchingHole_B09 As PointF, pntStitchingHole_B10 As PointF, pntStitchingHole_B11 As PointF, pntStitchingHole_B12 As PointF, pntStitchingHole_B13 As PointF, pntStitchingHole_B14 As PointF, pntStitchingHole_B15 As PointF,
                                         pntStitchingHole_C01 As PointF, pntStitchingHole_C02 As PointF, pntStitchingHole_C03 As PointF, pntStitchingHole_C04 As PointF, pntStitchingHole_C05 As PointF, pntStitchingHole_C06 As PointF,
                                         pntStitchingHole_D01 As PointF, pntStitchingHole_D02 As PointF, pntStitchingHole_D03 As PointF, pntStitchingHole_D04 As PointF, pntStitchingHole_D05 As PointF, pntStitchingHole_D06 As PointF, pntStitchingHole_D07 As PointF, pntStitchingHole_D08 As PointF,
                                         pntSignalPad_S01 As PointF, pntSignalPad_S02 As PointF,
                                         pntProbeExit_LeadIn_Via_V01 As PointF, pntProbeExit_LeadIn_Via_V02 As PointF,
                                         sngW1 As Single, sngS1 As Single, psngTraceLength As Single,
                                         ByRef pszeTestTrace_To_IndexHoleA01_Delta As SizeF, peLineType As eDELTA_L_LINE_TYPE)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayerNumber As Integer = _cEngineRef.StackupRef.LastLayerNumber()
        ' Decides which layer gets the signal pads and the ground contact pads.
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        ' Through-holes span the first to the last entries of the stackup's layer list.
        Dim tblDrillStartEndLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        'Get structure info....
        Dim sngLoss_StructureTraceSize_ProbeExit As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        ' Widths, pad and via sizes, and via layers come from the structure's own loss settings,
        ' so the lead-in routing can differ from one structure to the next.
        Dim sngLoss_StructureTraceSize_LeadIn As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In
        Dim sngLoss_StructureSignalPadSize As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngLoss_StructureViaHoleSize As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngLoss_StructureViaHoleLayer_Start As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngLoss_StructureViaHoleLayer_End As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        ' Index holes are drilled at 0.041 but padded at 0.05 on every layer.
        Dim sngIndexHoleSize As Single = 0.041! * sngConversionFactor
        Dim sngStitchingHoleSize As Single = 0.05! * sngConversionFactor

        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedlayer(pintStructureLayer) Then

            For intLayer As Integer = intFirstLayerNumber To intLastLayerNumber
                Dim intLayerNum As Integer = intLayer

                If intLayerNum = intFirstLayerNumber Then
                    Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, psngTraceLength)
                    ' Text is placed once, during the first-layer pass, just right of A03: with a
                    ' factor of 1, at A03.X + 0.041 and A03.Y - 0.0205.
                    Dim pntOrigin As New PointF(pntIndexHole_A03.X + sngIndexHoleSize, pntIndexHole_A03.Y - (sngIndexHoleSize / 2))

                    If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
                        GenerateGerberStringLines_TopLayer(pntOrigin, strImpedanceText, pintStructureID, pintStructureLayer, eTEXTTYPE.IMPEDANCE_TEXT)
                    End If

                    If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
                        GenerateGerberStringLines_BottomLayer_Reversed(pntOrigin, strImpedanceText, pintStructureID, pintStructureLayer, eTEXTTYPE.IMPEDANCE_TEXT)
                    End If

                End If

                'Add The Four Index Holes...Same on every surface layer...inner layers just have copper on the grounded pads...

                If intLayerNum = intFirstLayerNumber Then
                    ' Holes are added only on the first-layer pass because each one is drilled
                    ' through the whole stack. The pads below are added for every layer.
                    _cEngineRef.AddHole(pntIndexHole_A01, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A02, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A03, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A04, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                End If

                Dim pad_IndexHoleA01 As New CCouponPad_Ground(0, pntIndexHole_A01, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA02 As New CCouponPad_Ground(0, pntIndexHole_A02, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA03 As New CCouponPad_Ground(0, pntIndexHole_A03, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA04 As New CCouponPad_Ground(0, pntIndexHole_A04, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)

                _cEngineRef.AddPad_Ground(pad_IndexHoleA01)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA02)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA03)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA04)


                ' Called on every layer pass. Inside it, ground contact pads go only on the launch
                ' layer, and B stitching holes only on the first layer.
                GenerateGroundContactArea_And_StitchingHoles(pntIndexHole_A01, pntIndexHole_A02, pntIndexHole_A03, pntIndexHole_A04,
                                                            pntStitchingHole_B01, pntStitchingHole_B02, pntStitchingHole_B03, pntStitchingHole_B04, pntStitchingHole_B05, pntStitchingHole_B06, pntStitchingHole_B07,
                                                            pntStitchingHole_B08, pntStitchingHole_B09, pntStitchingHole_B10, pntStitchingHole_B11, pntStitchingHole_B12, pntStitchingHole_B13, pntStitchingHole_B14, pntStitchingHole_B15,
                                                            intLayerNum, pintStructureLayer)

                'Add the SignalPads...
                Dim sizSignalPadSize As New SizeF(0.02! * sngConversionFactor, 0.012! * sngConversionFactor)
                ' Signal pads exist only on the launch surface. The ID is advanced between the two
                ' pads and, being ByRef, the advanced value carries into the right launch.
                If intStructureLaunchLayer = intLayerNum Then
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSignalPad_S01, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize, intStructureLaunchLayer)
                    pintSignalID += 1
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSignalPad_S02, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize, intStructureLaunchLayer)
                End If

                ' A surface launch on its own signal layer uses the eight 0.012 D holes with 0.022
                ' pads. Any other case uses the six 0.01 C holes with 0.012 pads. The holes are
                ' added once, but the pads on every layer.
                If _cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer = intStructureLaunchLayer Then

                    If intLayerNum = intFirstLayerNumber Then
                        'Add the DELTA L stitching holes only on the launch layer....
                        Dim sngStitchingHoleSizeDeltaL As Single = 0.012! * sngConversionFactor
                        Dim tblDrillStartEndLayersDeltaL As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

                        _cEngineRef.AddHole(pntStitchingHole_D01, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D02, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D03, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D04, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D05, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D06, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D07, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D08, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                    End If

                    'Add the copper around the DELTA L STITCH HOLES
                    Dim sngCopperRadAroundStitchingHole_DeltaL As Single = 0.022! * sngConversionFactor
                    Dim pad_StitchingHoleD01 As New CCouponPad_Ground(0, pntStitchingHole_D01, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD02 As New CCouponPad_Ground(0, pntStitchingHole_D02, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD03 As New CCouponPad_Ground(0, pntStitchingHole_D03, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD04 As New CCouponPad_Ground(0, pntStitchingHole_D04, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD05 As New CCouponPad_Ground(0, pntStitchingHole_D05, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD06 As New CCouponPad_Ground(0, pntStitchingHole_D06, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD07 As New CCouponPad_Ground(0, pntStitchingHole_D07, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD08 As New CCouponPad_Ground(0, pntStitchingHole_D08, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)

                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD01)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD02)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD03)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD04)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD05)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD06)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD07)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD08)


                ElseIf (_cEngineRef.IsInnerLayer(pintStructureLayer) OrElse
                        (_cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer <> intStructureLaunchLayer)) Then
                    'Below signal layer(s)...

                    If intLayerNum = intFirstLayerNumber Then
                        'Add the DELTA L stitching holes only on the launch layer....
                        Dim sngStitchingHoleSize_C01 As Single = 0.01! * sngConversionFactor
                        Dim tblDrillStartEndLayersDeltaL As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
                        _cEngineRef.AddHole(pntStitchingHole_C01, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C02, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C03, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C04, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C05, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C06, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                    End If

                    'Add the copper around the DELTA L STITCH HOLES
                    Dim sngCopperRadAroundStitchingHole_DeltaL As Single = 0.012! * sngConversionFactor
                    Dim pad_StitchingHoleC01 As New CCouponPad_Ground(0, pntStitchingHole_C01, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC02 As New CCouponPad_Ground(0, pntStitchingHole_C02, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC03 As New CCouponPad_Ground(0, pntStitchingHole_C03, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC04 As New CCouponPad_Ground(0, pntStitchingHole_C04, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC05 As New CCouponPad_Ground(0, pntStitchingHole_C05, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC06 As New CCouponPad_Ground(0, pntStitchingHole_C06, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)

                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC01)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC02)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC03)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC04)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC05)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC06)

                End If


                ' Routing and test traces are drawn only on the pass for the structure's own
                ' layer.
                If intLayerNum = pintStructureLayer Then

                    ' Traces run on an inner layer, or on the surface opposite the launch. The
                    ' signal drops from the launch pads through lead-in vias to this layer.
                    If (_cEngineRef.IsInnerLayer(intLayerNum)) OrElse ((_cEngineRef.IsSurfaceLayer(intLayerNum)) AndAlso pintStructureLayer <> intStructureLaunchLayer) Then
                        'Add Probe Overlay Lead-In Vias here...
                        Dim tblHole_Start_End_Layers As structHOLELAYER_DATA
                        ' The via pads and hole run between the structure's own via start and end
                        ' layers, not the full stack.
                        tblHole_Start_End_Layers.StartLayer = sngLoss_StructureViaHoleLayer_Start
                        tblHole_Start_End_Layers.EndLayer = sngLoss_StructureViaHoleLayer_End

                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via_V01, pintStructureLayer, pintStructureID, tblHole_Start_End_Layers, sngLoss_StructureSignalPadSize, sngLoss_StructureViaHoleSize)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via_V02, pintStructureLayer, pintStructureID, tblHole_Start_End_Layers, sngLoss_StructureSignalPadSize, sngLoss_StructureViaHoleSize)

                        '.................................................................................................
                        'Add the two lead in traces created by the lead in vias...(Connecting pntSignalPad_S01...to the leadinvia)..upper and lower
                        '.................................................................................................

                        Dim pntLeadInPadUpper As New PointF(pntProbeExit_LeadIn_Via_V01.X, pntSignalPad_S01.Y)
                        Dim pntLeadInPadLower As New PointF(pntProbeExit_LeadIn_Via_V02.X, pntSignalPad_S02.Y)

                        ' These probe-exit traces stay on the launch surface. Each runs from a
                        ' signal pad straight across to the point above its lead-in via, at the
                        ' via's X and the pad's Y.
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S01, pntLeadInPadUpper, sngLoss_StructureTraceSize_ProbeExit, intStructureLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S02, pntLeadInPadLower, sngLoss_StructureTraceSize_ProbeExit, intStructureLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'Add traces that connect the upper and lower Lead-In vias to the test traces...(direct connection).
                        Dim sngCentreY As Single = pntSignalPad_S01.Y + (pntSignalPad_S02.Y - pntSignalPad_S01.Y) / 2

                        ' PointF is a value type, so this copy can be moved 0.015 right without
                        ' moving the via point itself.
                        Dim pntLeadInViaUpper As PointF = pntProbeExit_LeadIn_Via_V01
                        pntLeadInViaUpper.X = pntLeadInViaUpper.X + 0.015! * sngConversionFactor

                        Dim pntLeadInViaLower As PointF = pntProbeExit_LeadIn_Via_V02
                        pntLeadInViaLower.X = pntLeadInViaLower.X + 0.015! * sngConversionFactor

                        ' Short 0.015 stubs on the signal layer from each via.
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_V01, pntLeadInViaUpper, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_V02, pntLeadInViaLower, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' With a factor of 1, each test trace starts 0.0245 beyond the stub end,
                        ' which is 0.0395 right of the via. It sits at its pair position around
                        ' the vias' centreline.
                        Dim pnt_LeadInViaUpper_And_Test1_Line As PointF = GetTestTraceStartPosition_InnerStruct(pntLeadInViaUpper, sngS1, sngW1, sngCentreY, 1)
                        Dim pnt_LeadInViaLower_And_Test2_Line As PointF = GetTestTraceStartPosition_InnerStruct(pntLeadInViaLower, sngS1, sngW1, sngCentreY, 2)

                        'Lead In Via To Test Trace End connections...
                        _cEngineRef.AddTrace(pintStructureID, pntLeadInViaUpper, pnt_LeadInViaUpper_And_Test1_Line, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntLeadInViaLower, pnt_LeadInViaLower_And_Test2_Line, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' The right launch uses only Width. It is an absolute X distance, so it is
                        ' the same whichever side of A01 the trace start falls on.
                        pszeTestTrace_To_IndexHoleA01_Delta = New SizeF(Math.Abs(pnt_LeadInViaUpper_And_Test1_Line.X - pntIndexHole_A01.X), pnt_LeadInViaUpper_And_Test1_Line.Y - pntIndexHole_A01.Y)

                        'CUT SHAPE FOR PLANE LAYER...(2)
                        If _cEngineRef.IsPlaneLayer(intStructureLaunchLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLaunchLayer) Then

                            ' Used when the launch surface is a plane, or a mixed layer processed
                            ' as a plane. Two 0.028 by 0.0472 rectangles (with a factor of 1) are
                            ' cut side by side: the first is centred on S01's X and 0.00984 above
                            ' S01, and the second is 0.028 further right. These are the same sizes
                            ' as the unwidened signal pad cutout.
                            Dim sngAntiPadCutoutWidth As Single = 0.0544! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngAntiPadCutoutHeight As Single = 0.085! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngAntiPadCutoutRadius As Single = 0.156! * _cEngineRef.GetCurrentUnitsConversionFactor()

                            'Cutout Position
                            Dim sngWidth As Single = 0.057! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngHeight As Single = sngAntiPadCutoutHeight - sngWidth
                            Dim sngDeFeatureCutOutWidth As Single = sngAntiPadCutoutRadius - sngAntiPadCutoutWidth * 2
                            Dim sngDeFeatureCutOutCentreY As Single = pntSignalPad_S01.Y + 0.00984 * 2 * sngConversionFactor / 2
                            Dim sngDeFeatureCutOutCentreX As Single = pntSignalPad_S01.X
                            Dim pntConformalCutOutPos As New PointF(sngDeFeatureCutOutCentreX, sngDeFeatureCutOutCentreY)
                            _cEngineRef.Add_AntiPad(pntConformalCutOutPos, eSHAPE.RECTANGLE, pintSignalID,
                                                          New SizeF(sngHeight, sngDeFeatureCutOutWidth), intStructureLaunchLayer)
                            pntConformalCutOutPos.X += sngHeight
                            _cEngineRef.Add_AntiPad(pntConformalCutOutPos, eSHAPE.RECTANGLE, pintSignalID,
                                                          New SizeF(sngHeight, sngDeFeatureCutOutWidth), intStructureLaunchLayer)

                        End If

                        ' The test traces start at the two points just computed, so the lead-in
                        ' stubs and the test traces meet.
                        Add_Test_Trace_NonFibreWeaveMode(psngTraceLength, pintStructureID, intLayerNum, sngW1, pnt_LeadInViaUpper_And_Test1_Line, pnt_LeadInViaLower_And_Test2_Line)

                    ElseIf (_cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer = intStructureLaunchLayer) Then
                        'On surface launch...Test Traces are attached to the signal surface pads..

                        'Add lead-in traces...
                        Dim pntProbeExit_LeadIn_Trace_End_1 As PointF = pntSignalPad_S01
                        ' A surface launch on its own layer has no vias, only 0.015 stubs running
                        ' right from each signal pad.
                        pntProbeExit_LeadIn_Trace_End_1.X = pntProbeExit_LeadIn_Trace_End_1.X + 0.015! * sngConversionFactor
                        Dim pntProbeExit_LeadIn_Trace_End_2 As PointF = pntSignalPad_S02
                        pntProbeExit_LeadIn_Trace_End_2.X = pntProbeExit_LeadIn_Trace_End_2.X + 0.015! * sngConversionFactor

                        'Add traces that connect the pads to the test traces...(direct connection).
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S01, pntProbeExit_LeadIn_Trace_End_1, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S02, pntProbeExit_LeadIn_Trace_End_2, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        '.................................................................................
                        'The test line start positions are referenced from the surface pads...
                        Dim sngCentreY As Single = pntSignalPad_S01.Y + (pntSignalPad_S02.Y - pntSignalPad_S01.Y) / 2
                        ' Here the trace start is 0.02 right of the pad centre, which is 0.005
                        ' past the stub end. Another lead-in trace joins the stub end to it.
                        Dim pnt_LeftSide_And_Test1_Line As PointF = GetTestTraceStartPosition_SurfaceStruct(pntSignalPad_S01, sngS1, sngW1, sngCentreY, 1)
                        Dim pnt_LeftSide_And_Test2_Line As PointF = GetTestTraceStartPosition_SurfaceStruct(pntSignalPad_S02, sngS1, sngW1, sngCentreY, 2)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Trace_End_1, pnt_LeftSide_And_Test1_Line, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Trace_End_2, pnt_LeftSide_And_Test2_Line, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' Same distance as in the via branch, measured from this branch's trace
                        ' start.
                        pszeTestTrace_To_IndexHoleA01_Delta = New SizeF(Math.Abs(pnt_LeftSide_And_Test1_Line.X - pntIndexHole_A01.X), pnt_LeftSide_And_Test1_Line.Y - pntIndexHole_A01.Y)

                        Add_Test_Trace_NonFibreWeaveMode(psngTraceLength, pintStructureID, intLayerNum, sngW1, pnt_LeftSide_And_Test1_Line, pnt_LeftSide_And_Test2_Line)

                    End If
                End If

            Next

        End If

    End Sub

    Private Sub Add_Test_Trace_FibreWeaveMode(psngTraceLength As Single, pintStructureID As Integer, pntIndexHoleA3 As PointF, psngIndexHoleSize As Single, pnt_LeadIn_AngledTrace1_End As PointF, pnt_LeadIn_AngledTrace2_End As PointF, pintCurrentLayerNum As Integer, psngW1 As Single, psngS1 As Single, psngTrackStemAngle As Single, pintNumberOfAngledStems As Integer)
        Dim sngTestTraceLengthRemaining As Single = psngTraceLength
        Dim sngRollingTrackRun1_Length As Single = 0.0!
        Dim sngRollingTrackRun2_Length As Single = 0.0!

        'Angled traces part... and first trace run...>>>>>>>>>>TRACK1<<<<<<<<<<<<<<<<<<<<<<
        Dim sngFirstRunEnd_X As Single = pntIndexHoleA3.X + psngIndexHoleSize / 2

        Dim pnt_Run1_End As New PointF(sngFirstRunEnd_X, pnt_LeadIn_AngledTrace1_End.Y)

        'Add Horizontal structure centreline FIRST RUN section......
        _cEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End, pnt_Run1_End, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        Dim sngFirstRunLength As Single = pnt_Run1_End.X - pnt_LeadIn_AngledTrace1_End.X
        sngRollingTrackRun1_Length = sngRollingTrackRun1_Length + sngFirstRunLength

        'Add the angled run stem...total length = OVERALL TEST TRACE LENGTH LESS TWICE(OUTER HORIZONTAL TRACKS) DIVIDED BY THE NUMBER OF STEMS
        Dim sngAngledStemLength As Single = (sngTestTraceLengthRemaining - (sngFirstRunLength * 2)) / pintNumberOfAngledStems
        'Returns the offset from the START to the END of the angled stem.
        Dim sze_Angle_Stem_End_Offsets As SizeF = Calculate_Angled_Stem_Offets(psngTrackStemAngle, sngAngledStemLength)
        Dim sngX_Angle_Stem_End_Offset As Single = sze_Angle_Stem_End_Offsets.Width
        Dim sngY_Angle_Stem_End_Offset As Single = sze_Angle_Stem_End_Offsets.Height


        Dim pntAngleStartPos As PointF = pnt_Run1_End
        Dim pntAngle_End As PointF
        Dim intDirectionUpState As Integer = 0
        For intStemCount As Integer = 0 To pintNumberOfAngledStems - 1

            If intDirectionUpState = 0 Then
                sngY_Angle_Stem_End_Offset = -sngY_Angle_Stem_End_Offset
            Else
                sngY_Angle_Stem_End_Offset = Math.Abs(sngY_Angle_Stem_End_Offset)
            End If

            If intStemCount = pintNumberOfAngledStems - 1 Then
                pntAngle_End = New PointF(pntAngleStartPos.X + sngX_Angle_Stem_End_Offset, pntAngleStartPos.Y + sngY_Angle_Stem_End_Offset)
            Else
                pntAngle_End = New PointF(pntAngleStartPos.X + sngX_Angle_Stem_End_Offset, pntAngleStartPos.Y + sngY_Angle_Stem_End_Offset)
            End If

            _cEngineRef.AddTrace(pintStructureID, pntAngleStartPos, pntAngle_End, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

            sngRollingTrackRun1_Length = sngRollingTrackRun1_Length + GetLengthOfAngledTraceStem(pntAngleStartPos, pntAngle_End)
            pntAngleStartPos = pntAngle_End

            If intDirectionUpState = 0 Then
                intDirectionUpState = 1
            Else
                intDirectionUpState = 0
            End If
        Next

        'Last run back to index...
        Dim pnt_Run1_End_ned As New PointF(pntAngleStartPos.X + sngFirstRunLength, pntAngleStartPos.Y)
        _cEngineRef.AddTrace(pintStructureID, pntAngleStartPos, pnt_Run1_End_ned, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        Dim sngLastHorizontalStem_XLength As Single = (pnt_Run1_End_ned.X - pntAngleStartPos.X)
        sngRollingTrackRun1_Length = sngRollingTrackRun1_Length + (pnt_Run1_End_ned.X - pntAngleStartPos.X)

        'The last angled stem end of track 1 is used to mirror the last stem of track 2
        Dim pntTest_Track1_Start As PointF = pntAngleStartPos

        Dim pntAngleStartPos2 As PointF
        Dim pntAngleEndPos2 As PointF
        'Get the FIRST Y Offset...which happens to be the same as that for the angled stem above line 1
        'Straight at first here on the second line...mirror in from 1st line....then continues on
        Dim szeFirst_AngleStem_EndOffsets2 As SizeF = Calculate_First_Horiz_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
        Dim sngX_First_Angle_Stem_End_Offset As Single = szeFirst_AngleStem_EndOffsets2.Width

        Dim pnt_Run2_End_ned As New PointF(pnt_Run1_End.X + sngX_First_Angle_Stem_End_Offset, pnt_LeadIn_AngledTrace2_End.Y)
        Dim sngFirstRunLength_Track2_ned As Single = pnt_Run2_End_ned.X - pnt_LeadIn_AngledTrace2_End.X
        _cEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End, pnt_Run2_End_ned, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngRollingTrackRun2_Length = sngRollingTrackRun2_Length + sngFirstRunLength_Track2_ned

        pntAngleStartPos2 = pnt_Run2_End_ned

        Dim sngY_Angle_Stem_End_Offset2 As Single = Math.Abs(sngY_Angle_Stem_End_Offset)
        intDirectionUpState = 0
        For intStemCount As Integer = 0 To pintNumberOfAngledStems - 1

            If intDirectionUpState = 0 Then
                sngY_Angle_Stem_End_Offset2 = -sngY_Angle_Stem_End_Offset2
            Else
                sngY_Angle_Stem_End_Offset2 = Math.Abs(sngY_Angle_Stem_End_Offset2)
            End If

            '1. FIRST STEM IN TRACK A CONNECTS TO FIRST STEM IN TRACK B
            '2. FIRST STEM IN TRACK A IS DIFFERENT OFFSET FROM TRACK A FIRST STEM.....
            If intStemCount = 0 Then
                Dim objTrackStem_EndOffsets_Track2 As SizeF = Calculate_First_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle, szeFirst_AngleStem_EndOffsets2.Width)

                Dim sngSubsequent_X_Angle_Stem_End_Offset2 As Single = objTrackStem_EndOffsets_Track2.Width
                Dim sngSubsequent_Y_Angle_Stem_End_Offset2 As Single = objTrackStem_EndOffsets_Track2.Height

                pntAngleEndPos2 = New PointF(pntAngleStartPos2.X + sngX_Angle_Stem_End_Offset - sngSubsequent_X_Angle_Stem_End_Offset2 _
                                             , pntAngleStartPos2.Y + sngY_Angle_Stem_End_Offset2 + sngSubsequent_Y_Angle_Stem_End_Offset2)

                Dim sngCurrentStemLength_Track2 As Single = GetAngledStemLength(pntAngleEndPos2.X - pntAngleStartPos2.X, pntAngleEndPos2.Y - pntAngleStartPos2.Y)

            ElseIf intStemCount = pintNumberOfAngledStems - 1 Then
                'The last stem joins to the horizontal and not to the angled stem....which is first in track A....
                Dim objNewOffset2 As Object = Calculate_Last_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
                Dim sngfirsthorzNewOffsetX As Single = objNewOffset2.Width
                Dim sngfirsthorzNewOffsetY As Single = objNewOffset2.Height
                If intDirectionUpState = 0 Then
                    sngfirsthorzNewOffsetY = -sngfirsthorzNewOffsetY
                End If

                pntAngleEndPos2 = New PointF(pntTest_Track1_Start.X - sngfirsthorzNewOffsetX, pntTest_Track1_Start.Y + sngfirsthorzNewOffsetY)

                Dim sngCurrentStemLength_Track2 As Single = GetAngledStemLength(pntAngleEndPos2.X - pntAngleStartPos2.X, pntAngleEndPos2.Y - pntAngleStartPos2.Y)

            Else
                pntAngleEndPos2 = New PointF(pntAngleStartPos2.X + sngX_Angle_Stem_End_Offset, pntAngleStartPos2.Y + sngY_Angle_Stem_End_Offset2)

                Dim sngCurrentStemLength_Track2 As Single = GetAngledStemLength(pntAngleEndPos2.X - pntAngleStartPos2.X, pntAngleEndPos2.Y - pntAngleStartPos2.Y)

            End If

            _cEngineRef.AddTrace(pintStructureID, pntAngleStartPos2, pntAngleEndPos2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

            sngRollingTrackRun2_Length = sngRollingTrackRun2_Length + GetLengthOfAngledTraceStem(pntAngleStartPos2, pntAngleEndPos2)

            pntAngleStartPos2 = pntAngleEndPos2
            If intDirectionUpState = 0 Then
                intDirectionUpState = 1
            Else
                intDirectionUpState = 0
            End If
        Next

        'Last run back to index...
        Dim pnt_Run2_End_ned2 As New PointF(pntAngleStartPos2.X + sngFirstRunLength_Track2_ned, pntAngleStartPos2.Y)
        _cEngineRef.AddTrace(pintStructureID, pntAngleStartPos2, pnt_Run2_End_ned2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngLastHorizontalStem_XLength = pnt_Run2_End_ned2.X - pntAngleStartPos2.X
        sngRollingTrackRun2_Length = sngRollingTrackRun2_Length + sngLastHorizontalStem_XLength
        pntAngleStartPos2 = pntAngleEndPos2

        'Finally, the test portion is defined...

        _pntTestTrace1End_ForDualLaunch = pnt_Run1_End_ned
        _pntTestTrace2End_ForDualLaunch = pnt_Run2_End_ned2

        _sngLastAddedStructureRight_Extent = pnt_Run1_End_ned.X

    End Sub

    ''' <summary>
    ''' Draws the two test traces as straight lines of the requested length and W1 width, starting
    ''' at the given points. It records their ends for the right launch and for the right extent.
    ''' For example, traces starting at X 1.0 with length 3.0 end at X 4.0.
    ''' </summary>
    Private Sub Add_Test_Trace_NonFibreWeaveMode(psngTraceLength As Single, pintStructureID As Integer, pintCurrentLayerNum As Integer, sngW1 As Single,
                                                 pnt_LeadIn_AngledTrace1_End As PointF, pnt_LeadIn_AngledTrace2_End As PointF)

        Dim pntA1 As PointF = pnt_LeadIn_AngledTrace1_End
        Dim pntA2 As PointF = pnt_LeadIn_AngledTrace2_End

        Dim pntB1 As New PointF(pntA1.X + psngTraceLength, pntA1.Y)
        Dim pntB2 As New PointF(pntA2.X + psngTraceLength, pntA2.Y)

        _cEngineRef.AddTrace(pintStructureID, pntA1, pntB1, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        _cEngineRef.AddTrace(pintStructureID, pntA2, pntB2, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        'Finally, the test portion is defined...
        _pntTestTrace1End_ForDualLaunch = pntB1
        _pntTestTrace2End_ForDualLaunch = pntB2
        ' The right launch later overwrites this extent with its own A01 X.
        _sngLastAddedStructureRight_Extent = pntB1.X

    End Sub

    Private Function Calculate_Angled_Stem_Offets(psngAngle As Single, psngAngledStemLength As Single) As SizeF
        Dim returnSizeValue As New SizeF
        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_AngleA_HypSideC(psngAngle, psngAngledStemLength)
        returnSizeValue.Width = objTrig.Get_SideB
        returnSizeValue.Height = objTrig.Get_SideA

        Return returnSizeValue
    End Function

    Private Function GetLengthOfAngledTraceStem(pntStart As PointF, pntEnd As PointF) As Single

        Dim sngDeltaX As Object = pntEnd.X - pntStart.X
        Dim sngDeltaY As Object = Math.Abs(pntEnd.Y - pntStart.Y)

        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_a_And_b_Sides(CSng(sngDeltaY), CSng(sngDeltaX))

        Return objTrig.Get_SideC_Hypotenuse

    End Function

    Private Function Calculate_First_Horiz_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim returnSizeValue As New SizeF
        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        returnSizeValue.Width = objTrig.Get_SideA
        returnSizeValue.Height = objTrig.Get_SideB
        Return returnSizeValue
    End Function

    Private Function Calculate_Last_Angled_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim returnSizeValue As New SizeF
        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        returnSizeValue.Width = objTrig.Get_SideA
        returnSizeValue.Height = objTrig.Get_SideB
        Return returnSizeValue
    End Function

    Private Function Calculate_First_Angled_Stem_End_Offsets_Track2(psngAngle As Single, psngAdjacent As Single) As SizeF
        Dim returnSizeValue As New SizeF
        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        returnSizeValue.Width = objTrig.Get_SideB
        returnSizeValue.Height = objTrig.Get_SideA
        Return returnSizeValue
    End Function

    Private Function GetAngledStemLength(psngOpposite_X As Single, psngAdjacent_Y As Single) As Single

        Dim objTrig As New CTrig2
        objTrig.Calc_Triangle_With_a_And_b_Sides(psngOpposite_X, Math.Abs(psngAdjacent_Y))

        Return objTrig.Get_SideC_Hypotenuse

    End Function

    ''' <summary>
    ''' Returns the size and centre of the clear area beside one launch's signal pads, measured from
    ''' that side's A01. With blnIncludeAdditionalWidth, 0.002 is added to the width and reported
    ''' back, so callers can find the unwidened edge.
    ''' </summary>
    Private Function GetSignalPadsCutOutArea(pntIndexHole_A01 As PointF, blnReverseSide As Boolean, Optional blnIncludeAdditionalWidth As Boolean = True _
                                             ) As (sngCutOutWidth As Single, sngCutOutHeight As Single, sngCutoutCentreX As Single, sngCutoutCentreY As Single, sngGlobalAddedWidth As Single)

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim sngAntiPadCutoutWidth As Single = 0.0544! * sngConversionFactor
        Dim sngAntiPadCutoutHeight As Single = 0.085! * sngConversionFactor
        Dim sngAntiPadCutoutRadius As Single = 0.156! * sngConversionFactor
        Dim sngGroundPadWidth As Single = 0.057! * sngConversionFactor

        ' With a factor of 1, the width is 0.085 - 0.057 = 0.028 and the height is 0.156 - 2 ×
        ' 0.0544 = 0.0472. That is the gap left between the three ground contact pads of
        ' GenerateGroundContactArea_And_StitchingHoles.
        Dim sngCutOutWidth As Single = sngAntiPadCutoutHeight - sngGroundPadWidth
        Dim sngCutOutHeight As Single = sngAntiPadCutoutRadius - sngAntiPadCutoutWidth * 2

        Dim sngGlobalAddedWidth As Single = 0.0!

        If blnIncludeAdditionalWidth Then
            'Take the conformal GLOBAL widthingIncrement into account........
            sngGlobalAddedWidth = 0.002 * sngConversionFactor
            ' The centre is computed after this and shifts by half the extra width, so only the
            ' outer edge moves: from A01.X + 0.156 to 0.158 with a factor of 1.
            sngCutOutWidth += sngGlobalAddedWidth
        End If

        Dim sngCutoutCentreX As Single
        Dim sngCutoutCentreY As Single

        If Not blnReverseSide Then
            'Cutout Position
            Dim sngIndexA01_X As Single = 0.0!
            sngIndexA01_X = pntIndexHole_A01.X + 0.071! * sngConversionFactor
            Dim sngIndexA01_Y As Single = pntIndexHole_A01.Y + -0.028! * sngConversionFactor

            ' On the left side with a factor of 1, the area starts 0.071 + 0.057 = 0.128 right of
            ' A01. Its centre is 0.05 above A01 (-0.028 + 0.0544 + 0.0236).
            sngCutoutCentreX = sngIndexA01_X + sngGroundPadWidth + sngCutOutWidth / 2
            sngCutoutCentreY = sngIndexA01_Y + sngAntiPadCutoutWidth + sngCutOutHeight / 2

        ElseIf blnReverseSide Then
            'Cutout Position
            Dim sngIndexA01_X As Single = 0.0!
            sngIndexA01_X = pntIndexHole_A01.X - 0.071! * sngConversionFactor
            Dim sngIndexA01_Y As Single = pntIndexHole_A01.Y + -0.028! * sngConversionFactor

            ' The right side mirrors this in X: the centre is 0.128 plus half the width to the
            ' left of the right-side A01.
            sngCutoutCentreX = sngIndexA01_X - sngGroundPadWidth - sngCutOutWidth / 2
            sngCutoutCentreY = sngIndexA01_Y + sngAntiPadCutoutWidth + sngCutOutHeight / 2

        End If

        Return (sngCutOutWidth, sngCutOutHeight, sngCutoutCentreX, sngCutoutCentreY, sngGlobalAddedWidth)
    End Function

    ''' <summary>
    ''' True only for the layer adjacent to a launch on the first or last layer. With layers 1 to 8,
    ''' that is layer 2 for a launch on 1 and layer 7 for a launch on 8. Any other launch layer
    ''' leaves the Boolean default, False.
    ''' </summary>
    Private Function IsLayerInnerLayerSubLaunch(intCurrentLayerNum As Integer, intStructureLaunchLayer As Integer) As Boolean

        Dim blnIsSubLaunch As Boolean
        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayerNumber As Integer = _cEngineRef.StackupRef.LastLayerNumber()

        If intStructureLaunchLayer = intFirstLayerNumber Then
            If intCurrentLayerNum = intStructureLaunchLayer + 1 Then
                blnIsSubLaunch = True
            Else
                blnIsSubLaunch = False
            End If
        ElseIf intStructureLaunchLayer = intLastLayerNumber Then
            If intCurrentLayerNum = intStructureLaunchLayer - 1 Then
                blnIsSubLaunch = True
            Else
                blnIsSubLaunch = False
            End If
        End If

        Return blnIsSubLaunch

    End Function

#End Region 'Region "LeftSide"

#Region "RightSide"

    ''' <summary>
    ''' Mirror of the left launch, for the far end of the test traces. It draws holes, ground pads,
    ''' contact pads, signal pads, and the routing that joins the right launch to the trace ends the
    ''' left side stored. It draws no test traces or text. At the end it records this launch's A01
    ''' as the right extent, used for coupon sizing and the short-line start.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_Reverse(pintStructureID As Integer, pintStructureIndex As Integer, ByRef pintSignalID As Integer, _
                                        pintStructureLayer As Integer, pntIndexHole_A01_Reverse As PointF, pntIndexHole_A02_Reverse As PointF, _
                                        pntIndexHole_A03_Reverse As PointF, pntIndexHole_A04_Reverse As PointF, pntStitchingHole_B01_Reverse As PointF, _
                                        pntStitchingHole_B02_Reverse As PointF, pntStitchingHole_B03_Reverse As PointF, pntStitchingHole_B04_Reverse As PointF, _
                                        pntStitchingHole_B05_Reverse As PointF, pntStitchingHole_B06_Reverse As PointF, pntStitchingHole_B07_Reverse As PointF, _
                                        pntStitchingHole_B08_Reverse As PointF, pntStitchingHole_B09_Reverse As PointF, pntStitchingHole_B10_Reverse As PointF, _
                                        pntStitchingHole_B11_Reverse As PointF, pntStitchingHole_B12_Reverse As PointF, pntStitchingHole_B13_Reverse As PointF, _
                                        pntStitchingHole_B14_Reverse As PointF, pntStitchingHole_B15_Reverse As PointF, _
                                        pntStitchingHole_C01_Reverse As PointF, pntStitchingHole_C02_Reverse As PointF, pntStitchingHole_C03_Reverse As PointF, _
                                        pntStitchingHole_C04_Reverse As PointF, pntStitchingHole_C05_Reverse As PointF, pntStitchingHole_C06_Reverse As PointF, _
                                        pntStitchingHole_D01_Reverse As PointF, pntStitchingHole_D02_Reverse As PointF, pntStitchingHole_D03_Reverse As PointF, _
                                        pntStitchingHole_D04_Reverse As PointF, pntStitchingHole_D05_Reverse As PointF, pntStitchingHole_D06_Reverse As PointF, _
                                        pntStitchingHole_D07_Reverse As PointF, pntStitchingHole_D08_Reverse As PointF, _
                                        pntSignalPad_S01_Reverse As PointF, pntSignalPad_S02_Reverse As PointF, _
                                        pntProbeExit_LeadIn_Via_V01_Reverse As PointF, pntProbeExit_LeadIn_Via_V02_Reverse As PointF, _
                                        sngW1 As Single, sngS1 As Single, peLineType As eDELTA_L_LINE_TYPE)

        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber()
        Dim intLastLayerNumber As Integer = _cEngineRef.StackupRef.LastLayerNumber()
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        Dim tblDrillStartEndLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        'Get structure info....
        Dim sngLoss_StructureTraceSize_ProbeExit As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        Dim sngLoss_StructureTraceSize_LeadIn As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In
        Dim sngLoss_StructureSignalPadSize As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngLoss_StructureAntiPadAdditionalSize As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        Dim sngLoss_StructureViaHoleSize As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngLoss_StructureViaHoleLayer_Start As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngLoss_StructureViaHoleLayer_End As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        Dim sngIndexHoleSize As Single = 0.041! * sngConversionFactor
        Dim sngStitchingHoleSize As Single = 0.05! * sngConversionFactor

        ' The same test as the left side: any mixed layer counts, however it is processed.
        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = eLAYERTYPE.SIGNAL OrElse
                CEngineRef.IsMixedlayer(pintStructureLayer) Then


            For intLayer As Integer = intFirstLayerNumber To intLastLayerNumber
                Dim intLayerNum As Integer = intLayer

                'Add The Four Index Holes...Same on every surface layer...inner layers just have copper on the grounded pads...
                If intLayerNum = intFirstLayerNumber Then
                    _cEngineRef.AddHole(pntIndexHole_A01_Reverse, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A02_Reverse, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A03_Reverse, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    _cEngineRef.AddHole(pntIndexHole_A04_Reverse, sngIndexHoleSize, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)

                End If

                Dim pad_IndexHoleA01_Reverse As New CCouponPad_Ground(0, pntIndexHole_A01_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA02_Reverse As New CCouponPad_Ground(0, pntIndexHole_A02_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA03_Reverse As New CCouponPad_Ground(0, pntIndexHole_A03_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)
                Dim pad_IndexHoleA04_Reverse As New CCouponPad_Ground(0, pntIndexHole_A04_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngStitchingHoleSize, sngStitchingHoleSize), intLayerNum)

                _cEngineRef.AddPad_Ground(pad_IndexHoleA01_Reverse)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA02_Reverse)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA03_Reverse)
                _cEngineRef.AddPad_Ground(pad_IndexHoleA04_Reverse)


                ' Uses the mirrored ground contact layout.
                GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(pntIndexHole_A01_Reverse, pntIndexHole_A02_Reverse, pntIndexHole_A03_Reverse, pntIndexHole_A04_Reverse, pntStitchingHole_B01_Reverse, pntStitchingHole_B02_Reverse, pntStitchingHole_B03_Reverse, pntStitchingHole_B04_Reverse, pntStitchingHole_B05_Reverse, pntStitchingHole_B06_Reverse, pntStitchingHole_B07_Reverse,
                                                            pntStitchingHole_B08_Reverse, pntStitchingHole_B09_Reverse, pntStitchingHole_B10_Reverse, pntStitchingHole_B11_Reverse, pntStitchingHole_B12_Reverse, pntStitchingHole_B13_Reverse, pntStitchingHole_B14_Reverse, pntStitchingHole_B15_Reverse,
                                                            intLayerNum, pintStructureLayer)

                'Add the SignalPads...
                Dim sizSignalPadSize As New SizeF(0.02! * sngConversionFactor, 0.012! * sngConversionFactor)
                ' Signal pads go only on the launch surface, as on the left.
                If intStructureLaunchLayer = intLayerNum Then
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSignalPad_S01_Reverse, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize, intStructureLaunchLayer)
                    pintSignalID += 1
                    _cEngineRef.AddPad_Signal_Rect(pintStructureID, pntSignalPad_S02_Reverse, eSHAPE.RECTANGLE, pintSignalID, sizSignalPadSize, intStructureLaunchLayer)

                End If

                ' Same choice of D holes or C holes as the left launch, at mirrored positions.
                If _cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer = intStructureLaunchLayer Then

                    If intLayerNum = intFirstLayerNumber Then
                        'Add the DELTA L stitching holes only on the launch layer....
                        Dim sngStitchingHoleSizeDeltaL As Single = 0.012! * sngConversionFactor

                        Dim tblDrillStartEndLayersDeltaL As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
                        _cEngineRef.AddHole(pntStitchingHole_D01_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D02_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D03_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D04_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D05_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D06_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D07_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_D08_Reverse, sngStitchingHoleSizeDeltaL, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                    End If

                    'Add the copper around the DELTA L STITCH HOLES
                    Dim sngCopperRadAroundStitchingHole_DeltaL As Single = 0.022! * sngConversionFactor
                    Dim pad_StitchingHoleD01 As New CCouponPad_Ground(0, pntStitchingHole_D01_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD02 As New CCouponPad_Ground(0, pntStitchingHole_D02_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD03 As New CCouponPad_Ground(0, pntStitchingHole_D03_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD04 As New CCouponPad_Ground(0, pntStitchingHole_D04_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD05 As New CCouponPad_Ground(0, pntStitchingHole_D05_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD06 As New CCouponPad_Ground(0, pntStitchingHole_D06_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD07 As New CCouponPad_Ground(0, pntStitchingHole_D07_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleD08 As New CCouponPad_Ground(0, pntStitchingHole_D08_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)

                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD01)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD02)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD03)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD04)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD05)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD06)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD07)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleD08)

                ElseIf (_cEngineRef.IsInnerLayer(pintStructureLayer) OrElse
                        (_cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer <> intStructureLaunchLayer)) Then
                    'Below signal layer(s)...

                    If intLayerNum = intFirstLayerNumber Then
                        'Add the DELTA L stitching holes only on the launch layer....
                        Dim sngStitchingHoleSize_C01 As Single = 0.01! * sngConversionFactor

                        Dim tblDrillStartEndLayersDeltaL As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
                        _cEngineRef.AddHole(pntStitchingHole_C01_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C02_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C03_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C04_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C05_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                        _cEngineRef.AddHole(pntStitchingHole_C06_Reverse, sngStitchingHoleSize_C01, tblDrillStartEndLayersDeltaL.StartLayer, tblDrillStartEndLayersDeltaL.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
                    End If

                    'Add the copper around the DELTA L STITCH HOLES
                    Dim sngCopperRadAroundStitchingHole_DeltaL As Single = 0.012! * sngConversionFactor
                    Dim pad_StitchingHoleC01_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C01_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC02_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C02_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC03_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C03_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC04_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C04_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC05_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C05_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)
                    Dim pad_StitchingHoleC06_Reverse As New CCouponPad_Ground(0, pntStitchingHole_C06_Reverse, eSHAPE.ROUND, ePADTYPE.GROUND, New SizeF(sngCopperRadAroundStitchingHole_DeltaL, sngCopperRadAroundStitchingHole_DeltaL), intLayerNum)

                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC01_Reverse)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC02_Reverse)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC03_Reverse)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC04_Reverse)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC05_Reverse)
                    _cEngineRef.AddPad_Ground(pad_StitchingHoleC06_Reverse)

                End If

                ' Only the structure's own layer gets the right-side routing; the traces
                ' themselves were drawn by the left side.
                If intLayerNum = pintStructureLayer Then

                    'Add just lead-in signal and vias here...copper is already added elsewhere.....
                    If (_cEngineRef.IsInnerLayer(intLayerNum)) OrElse
                        (_cEngineRef.IsSurfaceLayer(intLayerNum) AndAlso pintStructureLayer <> intStructureLaunchLayer) Then
                        'Add Probe Overlay Lead-In Vias here...
                        Dim tblHole_Start_End_Layers As structHOLELAYER_DATA
                        tblHole_Start_End_Layers.StartLayer = sngLoss_StructureViaHoleLayer_Start
                        tblHole_Start_End_Layers.EndLayer = sngLoss_StructureViaHoleLayer_End


                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via_V01_Reverse, pintStructureLayer, pintStructureID, tblHole_Start_End_Layers, sngLoss_StructureSignalPadSize, sngLoss_StructureViaHoleSize)
                        Add_Lead_In_Signal_And_Via_Holes(pntProbeExit_LeadIn_Via_V02_Reverse, pintStructureLayer, pintStructureID, tblHole_Start_End_Layers, sngLoss_StructureSignalPadSize, sngLoss_StructureViaHoleSize)

                        '.................................................................................................
                        'Add the two lead in traces created by the lead in vias...(Connecting pntSignalPad_S01...to the leadinvia)..upper and lower
                        Dim pntLeadInPadUpper_Reverse As New PointF(pntProbeExit_LeadIn_Via_V01_Reverse.X, pntSignalPad_S01_Reverse.Y)
                        Dim pntLeadInPadLower_Reverse As New PointF(pntProbeExit_LeadIn_Via_V02_Reverse.X, pntSignalPad_S02_Reverse.Y)

                        ' Probe-exit traces on the launch surface, from the right pads to the
                        ' points above the right vias.
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S01_Reverse, pntLeadInPadUpper_Reverse, sngLoss_StructureTraceSize_ProbeExit, intStructureLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S02_Reverse, pntLeadInPadLower_Reverse, sngLoss_StructureTraceSize_ProbeExit, intStructureLaunchLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'Add traces that connect the upper and lower Lead-In vias to the test traces...(direct connection).
                        Dim pntLeadInViaUpper_Reverse As PointF = pntProbeExit_LeadIn_Via_V01_Reverse
                        ' Stubs run 0.015 leftward, toward the trace ends, mirroring the left
                        ' side's +0.015.
                        pntLeadInViaUpper_Reverse.X = pntLeadInViaUpper_Reverse.X - (0.015! * sngConversionFactor)

                        Dim pntLeadInViaLower_Reverse As PointF = pntProbeExit_LeadIn_Via_V02_Reverse
                        pntLeadInViaLower_Reverse.X = pntLeadInViaLower_Reverse.X - (0.015! * sngConversionFactor)

                        ' After the stubs, lead-in traces join each stub end to the stored test
                        ' trace ends, closing each line from the left launch to the right launch.
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_V01_Reverse, pntLeadInViaUpper_Reverse, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_V02_Reverse, pntLeadInViaLower_Reverse, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        'Connect the Lead in Vias to the ends of the test traces...
                        _cEngineRef.AddTrace(pintStructureID, pntLeadInViaUpper_Reverse, _pntTestTrace1End_ForDualLaunch, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntLeadInViaLower_Reverse, _pntTestTrace2End_ForDualLaunch, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        ' Mirrored plane cutouts, centred 0.00984 below S02 and stepping left
                        ' instead of right.
                        If _cEngineRef.IsPlaneLayer(intStructureLaunchLayer) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intStructureLaunchLayer) Then

                            Dim sngAntiPadCutoutWidth As Single = 0.0544! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngAntiPadCutoutHeight As Single = 0.085! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngAntiPadCutoutRadius As Single = 0.156! * _cEngineRef.GetCurrentUnitsConversionFactor()

                            'Cutout Position
                            Dim sngWidth As Single = 0.057! * _cEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngHeight As Single = sngAntiPadCutoutHeight - sngWidth
                            Dim sngDeFeatureCutOutWidth As Single = sngAntiPadCutoutRadius - sngAntiPadCutoutWidth * 2
                            Dim sngDeFeatureCutOutCentreY As Single = pntSignalPad_S02_Reverse.Y - 0.00984 * 2 * sngConversionFactor / 2
                            Dim sngDeFeatureCutOutCentreX As Single = pntSignalPad_S01_Reverse.X
                            Dim pntConformalCutOutPos As New PointF(sngDeFeatureCutOutCentreX, sngDeFeatureCutOutCentreY)
                            _cEngineRef.Add_AntiPad(pntConformalCutOutPos, eSHAPE.RECTANGLE, pintSignalID,
                                                          New SizeF(sngHeight, sngDeFeatureCutOutWidth), intStructureLaunchLayer)
                            pntConformalCutOutPos.X -= sngHeight
                            _cEngineRef.Add_AntiPad(pntConformalCutOutPos, eSHAPE.RECTANGLE, pintSignalID,
                                                          New SizeF(sngHeight, sngDeFeatureCutOutWidth), intStructureLaunchLayer)

                        End If

                        'Test traces are currently attached to the Lead In Vias...

                    ElseIf (_cEngineRef.IsSurfaceLayer(pintStructureLayer) AndAlso pintStructureLayer = intStructureLaunchLayer) Then
                        'The test lines are referenced from the surface pads...

                        Dim pntProbeExit_LeadIn_Trace_End_1_Reverse As PointF = pntSignalPad_S01_Reverse
                        ' On a surface launch, stubs run 0.015 left from each right-side pad, and
                        ' the following traces join them to the stored test trace ends.
                        pntProbeExit_LeadIn_Trace_End_1_Reverse.X = pntProbeExit_LeadIn_Trace_End_1_Reverse.X - 0.015! * sngConversionFactor
                        Dim pntProbeExit_LeadIn_Trace_End_2_Reverse As PointF = pntSignalPad_S02_Reverse
                        pntProbeExit_LeadIn_Trace_End_2_Reverse.X = pntProbeExit_LeadIn_Trace_End_2_Reverse.X - 0.015! * sngConversionFactor


                        'Add traces that connect the pads to the test traces...(direct connection).
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S01_Reverse, pntProbeExit_LeadIn_Trace_End_1_Reverse, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntSignalPad_S02_Reverse, pntProbeExit_LeadIn_Trace_End_2_Reverse, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                        '.................................................................................
                        Dim sngCentreY As Single = pntSignalPad_S01_Reverse.Y + (pntSignalPad_S02_Reverse.Y - pntSignalPad_S01_Reverse.Y) / 2

                        'Traces terminate at the ends of the test traces...
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Trace_End_1_Reverse, _pntTestTrace1End_ForDualLaunch, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        _cEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Trace_End_2_Reverse, _pntTestTrace2End_ForDualLaunch, sngLoss_StructureTraceSize_LeadIn, intLayerNum, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)

                    End If
                End If
            Next

        End If

        ' The right extent becomes this launch's A01 X, and the coupon-sizing maximum is raised if
        ' needed.
        _sngLastAddedStructureRight_Extent = pntIndexHole_A01_Reverse.X
        If _sngLastAddedStructureRight_Extent > _sngStructureWithMostRight_Extent Then
            _sngStructureWithMostRight_Extent = _sngLastAddedStructureRight_Extent
        End If
        _sngCouponRight_Extent = _sngStructureWithMostRight_Extent

    End Sub

#End Region 'Region "RightSide"

#Region "GMSL_OR_ATLAS_COMMON_FUNCTIONS"

#Region "AutoSize"

    ''' <summary>
    ''' Draws the outline as four edges, counter-clockwise from the origin, using the final
    ''' CouponSize.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        'bottom line
        _cEngineRef.AddCouponOutline(New PointF(0.0, 0.0), New PointF(CEngineRef.CouponSize.Width, 0.0))
        'Right line
        _cEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0.0), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        'top line
        _cEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0.0, CEngineRef.CouponSize.Height))
        'Left line
        _cEngineRef.AddCouponOutline(New PointF(0.0, CEngineRef.CouponSize.Height), New PointF(0.0, 0.0))

    End Sub

    ''' <summary>
    ''' When auto width is on, sets the coupon width from the top extent. Then, whenever the current
    ''' length differs from the right extent plus the first-structure X offset on either side, sets
    ''' the length to that sum. Finally stores the size in the engine.
    ''' </summary>
    Private Sub Generate_CouponSize()

        If _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth AndAlso _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_AutoWidth Then
            _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Width = _sngLastAddedStructureTop_Extent + _cEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y 'Take into account margin size...for now...
        End If

        ' With an X offset of 0.5 and a right extent of 6.0, a length of 5.0 (6.5 > 5.0) or 8.0
        ' (6.0 < 7.5) becomes 6.5. Only a length of exactly 6.5 is left as it is.
        If _sngCouponRight_Extent + _cEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X > _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length OrElse _
                _sngCouponRight_Extent < _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length - _cEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X Then

            _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length = _sngCouponRight_Extent + _cEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.X
            _blnCouponTooShort = False

        End If
        _cEngineRef.CouponSize = New SizeF(_cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Length, _cEngineRef.STYLE_ATLAS_DELTA_L4_Coupon_Width)

    End Sub

#End Region 'Region "AutoSize"

    ''' <summary>
    ''' Rebuilds the error list from the current state; only the coupon-too-short flag is checked.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection

        _ErrorColl.Clear()

        'Error 1
        If _blnCouponTooShort Then
            Dim objError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _
                                             _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(objError)
        End If

        Return _ErrorColl

    End Function

    ''' <summary>
    ''' Returns the top extent plus the first-structure Y offset, the width Generate_CouponSize sets
    ''' in auto width mode.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single
        Return _sngLastAddedStructureTop_Extent + _cEngineRef.STYLE_ATLAS_DELTA_L4_FirstStructureOffset.Y
    End Function

#Region "GET_MAX_LAYER_AS_STARTWITHINNER_IF_NECESSARY"

    ''' <summary>
    ''' Gives the layer numbers of the first and last entries of the stackup's layer list, in list
    ''' order. Through-holes in this style use it for their span.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As structHOLELAYER_DATA
        Dim tblDrillStartEndLayers As structHOLELAYER_DATA
        Dim intOuterLayerNum As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        tblDrillStartEndLayers.StartLayer = intOuterLayerNum
        tblDrillStartEndLayers.EndLayer = intOuterLayerNum
        If CEngineRef.StackupRef.LayersList.Count > 0 Then
            tblDrillStartEndLayers.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
            tblDrillStartEndLayers.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If
        Return tblDrillStartEndLayers

    End Function

#End Region 'Region "GET_MAX_LAYER_AS_STARTWITHINNER_IF_NECESSARY"

#Region "Generate_Impedance_Gerber_String"

    ''' <summary>
    ''' Builds the impedance label printed beside each structure: layer, target impedance padded by
    ''' its digit count, W1, S1 for regular differential types, O1 for offset types, optional
    ''' tolerance and the converted length.
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, intStructLayerNum As Integer, psngTraceLength As Single) As String
        Dim eMainType As eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType

        Dim sngZo As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance

        Dim sngW1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        Dim sngS1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        Dim sngO1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
        Dim sngTOLPercent As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance

        Dim strImpedanceLine As New System.Text.StringBuilder(String.Empty)

        'Get length vars......set the format and convert them...
        Dim strLengthFormatString As String = ""
        Dim sngConvertedLength As Single = 0.0
        ' Each unit sets the number format used for W1, S1 and O1 and the divisor applied to the
        ' length. INCH uses no divisor, MILS 25400, MM 25.4 and CENTIMETRES 1000. Any other unit
        ' leaves an empty format and a length of 0.
        Select Case CEngineRef.Units
            Case CUnits.eUNITS.INCH
                strLengthFormatString = "##0.####"
                sngConvertedLength = psngTraceLength
            Case CUnits.eUNITS.MILS
                strLengthFormatString = "##0.#"
                sngConvertedLength = psngTraceLength / 25400.0!
            Case CUnits.eUNITS.MM
                strLengthFormatString = "##0.##"
                sngConvertedLength = psngTraceLength / 25.4
            Case CUnits.eUNITS.CENTIMETRES
                strLengthFormatString = "##0.#"
                sngConvertedLength = psngTraceLength / 1000.0!
        End Select

        With strImpedanceLine

            ' With INCH units, layer 3, Zo 50, W1 0.005, S1 0.007, a shown tolerance of 10 and a
            ' length of 3 give "L3:  50Ω (W1=0.005 S1=0.007) Tol:10%  3 INCH".
            .Append("L")

            'Add the Layer number...
            If intStructLayerNum < 10 Then
                .Append(intStructLayerNum & ":")
            ElseIf intStructLayerNum >= 10 Then
                .Append(intStructLayerNum & ":")
            End If

            'Add the Impedance...
            'single digit impedance...needs three spaces on the left before ohms.
            If sngZo < 10 Then
                .Append("   " & sngZo.ToString & "Ω")
                .Append(" (")
                .Append("W1=" & Format(sngW1, strLengthFormatString))
                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eMainType).Item1 Then
                    .Append(" S1=" & Format(sngS1, strLengthFormatString))
                End If
                If ControlledImpedanceStructures.CStructuresMain.IsTypeAnyOffset(eMainType) Then
                    .Append(" O1=" & Format(sngO1, strLengthFormatString))
                End If
                .Append(")")
                'Two digit impedance...needs two spaces on the left before ohms.
            ElseIf sngZo >= 10 AndAlso sngZo < 100 Then
                .Append("  " & sngZo.ToString & "Ω")
                .Append(" (")


                .Append("W1=" & Format(sngW1, strLengthFormatString))
                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eMainType).Item1 Then
                    .Append(" S1=" & Format(sngS1, strLengthFormatString))
                End If
                If ControlledImpedanceStructures.CStructuresMain.IsTypeAnyOffset(eMainType) Then
                    .Append(" O1=" & Format(sngO1, strLengthFormatString))
                End If
                .Append(")")
                'Three digit impedance...needs 1 space on the left before ohms.
            ElseIf sngZo >= 100 Then
                .Append(" " & sngZo.ToString & "Ω")
                .Append(" (")
                .Append("W1=" & Format(sngW1, strLengthFormatString))
                If ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(eMainType).Item1 Then
                    .Append(" S1=" & Format(sngS1, strLengthFormatString))
                End If
                If ControlledImpedanceStructures.CStructuresMain.IsTypeAnyOffset(eMainType) Then
                    .Append(" O1=" & Format(sngO1, strLengthFormatString))
                End If
                .Append(")")
            End If

            If _cEngineRef.DisplayImpedanceTolerance Then .Append(" Tol:" & sngTOLPercent & "%")

            .Append("  " & sngConvertedLength & " INCH")
        End With

        Return strImpedanceLine.ToString
    End Function

#End Region 'Region "Generate_Impedance_Gerber_String"

#Region "Generate_Odd_Coupon_Text"

    ''' <summary>
    ''' Turns a string into stroked font lines on the first layer. Each character's font lines are
    ''' scaled by text size / 25, then shifted right by one character pitch per position and by the
    ''' origin. The whole set is added to the engine as one Gerber string.
    ''' </summary>
    Public Sub GenerateGerberStringLines_TopLayer(ppntOrigin As PointF, pstrText As String, pintStructureID As Integer, pintStructureLayer As Integer, peTextType As eTEXTTYPE)

        Dim intFirstLayer As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        Dim arryResultLines As New ArrayList()
        Dim arryCharacterLines As New ArrayList()
        ' A text size of 0.05 gives a scale of 0.002. With 0.01 extra spacing, the fourth
        ' character (index 3) is shifted 0.18 right.
        Dim sngScale As Single = CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize / 25

        Dim arryUserString As Char() = pstrText.ToCharArray()
        Dim sngCharacterOffset As Single = 0.0

        ' The new string's index is one past the current count of the engine's string list.
        Dim intGerberStringListIndex As Integer = CEngineRef.GerberStringList.Count + 1

        For intStringIndex As Integer = 0 To arryUserString.Length - 1

            Dim strCharacter As String = CStr(arryUserString(intStringIndex))

            arryCharacterLines.Clear()
            ' The line objects returned for a character are rewritten in place below before being
            ' collected.
            arryCharacterLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strCharacter)

            sngCharacterOffset = (CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing) * intStringIndex

            For Each aCharLine As CGerberCharFontLine In arryCharacterLines

                'Scale the start and end points
                Dim sngStartX As Single = aCharLine.StartPoint.X * sngScale
                Dim sngStartY As Single = aCharLine.StartPoint.Y * sngScale
                Dim sngEndX As Single = aCharLine.EndPoint.X * sngScale
                Dim sngEndY As Single = aCharLine.EndPoint.Y * sngScale
                'set the scaled values...
                aCharLine.StartPoint = New PointF(sngStartX, sngStartY)
                aCharLine.EndPoint = New PointF(sngEndX, sngEndY)


                'Start point X Y are the sum of the value and the global offsets
                Dim sngStartPointX As Single = aCharLine.StartPoint.X + ppntOrigin.X + sngCharacterOffset
                Dim sngStartPointY As Single = aCharLine.StartPoint.Y + ppntOrigin.Y
                'End point X Y are the sum of the value and the global offsets
                Dim sngEndPointX As Single = aCharLine.EndPoint.X + ppntOrigin.X + sngCharacterOffset
                Dim sngEndPointY As Single = aCharLine.EndPoint.Y + ppntOrigin.Y

                aCharLine.StartPoint = New PointF(sngStartPointX, sngStartPointY)
                aCharLine.EndPoint = New PointF(sngEndPointX, sngEndPointY)
                arryResultLines.Add(aCharLine)
            Next

        Next

        Dim intUsedStructureIndex As Integer = _cEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructureID)

        Dim eTextMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE

        ' A plane first layer takes the text as negative. A mixed first layer takes it as positive
        ' only when it is this structure's signal layer, and as negative otherwise. Any other
        ' layer keeps positive.
        If _cEngineRef.IsPlaneLayer(intFirstLayer) Then
            eTextMode = eTEXT_DRAW_MODE.NEGATIVE
        ElseIf _cEngineRef.IsMixedlayer(intFirstLayer) Then
            If _cEngineRef.LayerIsStructureSignalLayer(intFirstLayer, intUsedStructureIndex) Then
                eTextMode = eTEXT_DRAW_MODE.POSITIVE
            Else
                eTextMode = eTEXT_DRAW_MODE.NEGATIVE
            End If
        End If

        Dim aCouponGerberString As New CCouponGerberString(pstrText, _
                                                            intGerberStringListIndex, pintStructureID, peTextType, arryResultLines, CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize, intFirstLayer, eTextMode)
        CEngineRef.AddGerberString_And_Lines(aCouponGerberString)
    End Sub

    ''' <summary>
    ''' Bottom-layer version. It reverses the string and flips each glyph about X = 24 in font units
    ''' before scaling, so the result is the mirror image of the whole string, placed on the last
    ''' layer.
    ''' </summary>
    Public Sub GenerateGerberStringLines_BottomLayer_Reversed(ppntOrigin As PointF, pstrText As String, pintStructureID As Integer, pintStructureLayer As Integer, peTextType As eTEXTTYPE)
        Dim intLastLayer As Integer = _cEngineRef.StackupRef.LayersList(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber

        pstrText = CStringFunctions.Reverse(pstrText)

        Dim arryResultLines As New ArrayList()
        Dim arryCharacterLines As New ArrayList()
        Dim sngScale As Single = CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize / 25


        Dim arryUserString As Char() = pstrText.ToCharArray()
        Dim sngCharacterOffset As Single = 0.0

        Dim intGerberStringListIndex As Integer = CEngineRef.GerberStringList.Count + 1

        For intStringIndex As Integer = 0 To arryUserString.Length - 1

            Dim strCharacter As String = CStr(arryUserString(intStringIndex))

            arryCharacterLines.Clear()
            arryCharacterLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strCharacter)
            sngCharacterOffset = (CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextAdditionalCharSpacing) * intStringIndex

            For Each aCharLine As CGerberCharFontLine In arryCharacterLines

                'Do mirror...relative to the width of the text...
                '24 is width in the font file...would need to be adjusted for any other font used.
                aCharLine.StartPoint = New Point(CInt(-aCharLine.StartPoint.X + 24), CInt(aCharLine.StartPoint.Y))

                ' As part of the flip, CInt rounds each font coordinate to the nearest whole unit
                ' (ties to even), so fractional font coordinates do not survive here.
                aCharLine.EndPoint = New Point(CInt(-aCharLine.EndPoint.X + 24), CInt(aCharLine.EndPoint.Y))

                'Scale the start and end points
                Dim sngStartX As Single = aCharLine.StartPoint.X * sngScale
                Dim sngStartY As Single = aCharLine.StartPoint.Y * sngScale
                Dim sngEndX As Single = aCharLine.EndPoint.X * sngScale
                Dim sngEndY As Single = aCharLine.EndPoint.Y * sngScale
                'set the scaled values...
                aCharLine.StartPoint = New PointF(sngStartX, sngStartY)
                aCharLine.EndPoint = New PointF(sngEndX, sngEndY)


                'Start point X Y are the sum of the value and the global offsets
                Dim sngStartPointX As Single = aCharLine.StartPoint.X + ppntOrigin.X + sngCharacterOffset
                Dim sngStartPointY As Single = aCharLine.StartPoint.Y + ppntOrigin.Y
                'End point X Y are the sum of the value and the global offsets
                Dim sngEndPointX As Single = aCharLine.EndPoint.X + ppntOrigin.X + sngCharacterOffset
                Dim sngEndPointY As Single = aCharLine.EndPoint.Y + ppntOrigin.Y

                aCharLine.StartPoint = New PointF(sngStartPointX, sngStartPointY)
                aCharLine.EndPoint = New PointF(sngEndPointX, sngEndPointY)
                arryResultLines.Add(aCharLine)
            Next

        Next

        Dim intUsedStructureIndex As Integer = _cEngineRef.ImpStructuresRef.GetUsedStructureIndex_By_StructureID(pintStructureID)

        Dim eTextMode As eTEXT_DRAW_MODE = eTEXT_DRAW_MODE.POSITIVE
        ' A plane last layer gives negative text. A mixed last layer gives negative if it is this
        ' structure's reference plane, positive if it is its signal layer, and otherwise stays
        ' positive.
        If _cEngineRef.IsPlaneLayer(intLastLayer) Then
            eTextMode = eTEXT_DRAW_MODE.NEGATIVE
        ElseIf _cEngineRef.IsMixedlayer(intLastLayer) Then
            If _cEngineRef.LayerIsStructureRefPlane(intLastLayer, intUsedStructureIndex) Then
                eTextMode = eTEXT_DRAW_MODE.NEGATIVE
            ElseIf _cEngineRef.LayerIsStructureSignalLayer(intLastLayer, intUsedStructureIndex) Then
                eTextMode = eTEXT_DRAW_MODE.POSITIVE
            End If
        End If

        Dim aCouponGerberString As New CCouponGerberString(pstrText, _
                                                            intGerberStringListIndex, pintStructureID, peTextType, arryResultLines, CEngineRef.STYLE_ATLAS_DELTA_L4_ImpedanceTextStrokeSize, intLastLayer, eTextMode)
        CEngineRef.AddGerberString_And_Lines(aCouponGerberString)
    End Sub

#End Region 'Region "Generate_Odd_Coupon_Text"

#Region "AntiPadTraceAndPad"

#Region "RegularPadTrace"

    ''' <summary>
    ''' Adds a round signal pad at one via position on every layer from the start layer to the end
    ''' layer inclusive, in whichever direction they run. It then adds one NORMAL hole spanning the
    ''' lower to the higher layer. Start 6 and end 3 give pads on 6, 5, 4 and 3 and a hole from 3 to
    ''' 6; equal layers give one pad.
    ''' </summary>
    Private Sub Add_Lead_In_Signal_And_Via_Holes(ppntPosition As PointF, pintCurrentLayer As Integer, pintStructureID As Integer, _
                                                 pHole_Start_End_Layers As structHOLELAYER_DATA, sngLoss_SignalPadSize As Single, sngLoss_ViaHoleSize As Single)


        Dim intStartLayer As Integer = pHole_Start_End_Layers.StartLayer
        Dim intEndLayer As Integer = pHole_Start_End_Layers.EndLayer

        Dim blnUp As Boolean = False
        If intStartLayer < intEndLayer Then
            blnUp = True
        ElseIf intStartLayer > intEndLayer Then
            blnUp = False
        End If
        Dim intStep As Integer
        If blnUp Then
            intStep = 1
        Else
            intStep = -1
        End If
        For intLayerNum As Integer = intStartLayer To intEndLayer Step intStep
            _cEngineRef.AddPad_Signal(pintStructureID, 0, ppntPosition, eSHAPE.ROUND, sngLoss_SignalPadSize, intLayerNum)
        Next

        Dim intStart As Integer
        Dim intEnd As Integer

        If pHole_Start_End_Layers.StartLayer > pHole_Start_End_Layers.EndLayer Then
            intStart = pHole_Start_End_Layers.EndLayer
            intEnd = pHole_Start_End_Layers.StartLayer
        Else
            intStart = pHole_Start_End_Layers.StartLayer
            intEnd = pHole_Start_End_Layers.EndLayer
        End If

        _cEngineRef.AddHole(ppntPosition, sngLoss_ViaHoleSize, intStart, intEnd, eHOLE_TYPE.NORMAL)
    End Sub

    ''' <summary>
    ''' Places the three rectangular ground contact pads around one left launch's signal pad area on
    ''' the launch layer. Drills stitching holes B01 to B15 on the first-layer pass only.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles(pntIndexHole_A01 As PointF, pntIndexHole_A02 As PointF, pntIndexHole_A03 As PointF, pntIndexHole_A04 As PointF, _
                                                             pntStitchingHole_B01 As PointF, pntStitchingHole_B02 As PointF, pntStitchingHole_B03 As PointF, pntStitchingHole_B04 As PointF, pntStitchingHole_B05 As PointF, pntStitchingHole_B06 As PointF, pntStitchingHole_B07 As PointF, _
                                                             pntStitchingHole_B08 As PointF, pntStitchingHole_B09 As PointF, pntStitchingHole_B10 As PointF, pntStitchingHole_B11 As PointF, pntStitchingHole_B12 As PointF, pntStitchingHole_B13 As PointF, pntStitchingHole_B14 As PointF, pntStitchingHole_B15 As PointF, _
                                                             pintCurrentLayer As Integer, pintStructureLayer As Integer)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        Dim sizSignalPadSize As New SizeF(0.02! * sngConversionFactor, 0.012! * sngConversionFactor)

        Dim sngStitchingHole_Rad As Single = 0.01! * sngConversionFactor

        Dim tblDrillStartEndLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        'Add the ground contact pads under the test pads...
        If pintCurrentLayer = intStructureLaunchLayer Then
            Dim sngGroundPad_01_Width As Single = 0.0544! * sngConversionFactor
            Dim sngGroundPad_01_Height_LR As Single = 0.085! * sngConversionFactor
            Dim sngGroundPad_01_Width_UD As Single = sngGroundPad_01_Width
            Dim sngGroundPad_01_Height_UD As Single = sngGroundPad_01_Height_LR

            Dim sngGroundPad_01_Width_A01_A04 As Single = 0.156! * sngConversionFactor
            Dim sngGroundPad_01_Height_A01_A04 As Single = 0.057! * sngConversionFactor

            'Corner positions of the pads...
            Dim psngGroundPad_01_X As Single = pntIndexHole_A01.X + 0.071! * sngConversionFactor
            Dim psngGroundPad_01_Y As Single = pntIndexHole_A01.Y + -0.028! * sngConversionFactor
            ' With a factor of 1 and A01 at (x, y), this pad is 0.085 by 0.0544, centred at (x +
            ' 0.1135, y - 0.0008). The next is the same size, centred at (x + 0.1135, y + 0.1008).
            ' The third is vertical, 0.057 by 0.156, centred at (x + 0.0995, y + 0.05). Together
            ' they leave a 0.028 by 0.0472 gap centred at (x + 0.142, y + 0.05), which is the
            ' signal pad cutout.
            Dim pntGroundPad_01_LeftRight As New PointF(psngGroundPad_01_X + sngGroundPad_01_Height_LR / 2, psngGroundPad_01_Y + sngGroundPad_01_Width / 2)

            Dim psngGroundPad_02_X As Single = psngGroundPad_01_X
            Dim psngGroundPad_02_Y As Single = pntIndexHole_A01.Y + 0.0736! * sngConversionFactor
            Dim pntGroundPad_01_UpDown As New PointF(psngGroundPad_02_X + sngGroundPad_01_Height_UD / 2, psngGroundPad_02_Y + sngGroundPad_01_Width_UD / 2)

            Dim psngGroundPad_03_X As Single = psngGroundPad_01_X
            Dim psngGroundPad_03_Y As Single = psngGroundPad_01_Y
            Dim pntGroundPad_01_A01_A04 As New PointF(psngGroundPad_03_X + sngGroundPad_01_Height_A01_A04 / 2, psngGroundPad_03_Y + sngGroundPad_01_Width_A01_A04 / 2) 'A01...A04

            'Add the ground contact pads...
            Dim gcp_01 As New CCouponGroundContactPad(0, pntGroundPad_01_LeftRight, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_LR, sngGroundPad_01_Width), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim gcp_02 As New CCouponGroundContactPad(0, pntGroundPad_01_UpDown, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_UD, sngGroundPad_01_Width_UD), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim gcp_03 As New CCouponGroundContactPad(0, pntGroundPad_01_A01_A04, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_A01_A04, sngGroundPad_01_Width_A01_A04), pintCurrentLayer, eORIENTATION.VERTICAL)

            _cEngineRef.AddGroundContactPad(gcp_01)
            _cEngineRef.AddGroundContactPad(gcp_02)
            _cEngineRef.AddGroundContactPad(gcp_03)

        End If

        'Add stitching holes only in first layer..
        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber

        ' Through-holes are added once, on the first-layer pass.
        If pintCurrentLayer = intFirstLayerNumber Then
            _cEngineRef.AddHole(pntStitchingHole_B01, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B02, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B03, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B04, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B05, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B06, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B07, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B08, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B09, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B10, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B11, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B12, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B13, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B14, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B15, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
        End If

    End Sub

    ''' <summary>
    ''' Mirror of the left routine, for the right launch.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(pntIndexHole_A01_Reverse As PointF, pntIndexHole_A02_Reverse As PointF, _
                                                                           pntIndexHole_A03_Reverse As PointF, pntIndexHole_A04_Reverse As PointF, _
                                                                           pntStitchingHole_B01_Reverse As PointF, pntStitchingHole_B02_Reverse As PointF, _
                                                                           pntStitchingHole_B03_Reverse As PointF, pntStitchingHole_B04_Reverse As PointF, _
                                                                           pntStitchingHole_B05_Reverse As PointF, pntStitchingHole_B06_Reverse As PointF, _
                                                                           pntStitchingHole_B07_Reverse As PointF, pntStitchingHole_B08_Reverse As PointF, _
                                                                           pntStitchingHole_B09_Reverse As PointF, pntStitchingHole_B10_Reverse As PointF, _
                                                                           pntStitchingHole_B11_Reverse As PointF, pntStitchingHole_B12_Reverse As PointF, _
                                                                           pntStitchingHole_B13_Reverse As PointF, pntStitchingHole_B14_Reverse As PointF, _
                                                                           pntStitchingHole_B15_Reverse As PointF, pintCurrentLayer As Integer, pintStructureLayer As Integer)
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        Dim intStructureLaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        Dim sngStitchingHole_Rad As Single = 0.01! * sngConversionFactor

        Dim tblDrillStartEndLayers As structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()
        'Add the ground contact pads under the test pads...
        If pintCurrentLayer = intStructureLaunchLayer Then
            Dim sngGroundPad_01_Width As Single = 0.0544! * sngConversionFactor
            Dim sngGroundPad_01_Height_LR As Single = 0.085! * sngConversionFactor
            Dim sngGroundPad_01_Width_UD As Single = sngGroundPad_01_Width
            Dim sngGroundPad_01_Height_UD As Single = sngGroundPad_01_Height_LR

            Dim sngGroundPad_01_Width_A01_A04 As Single = 0.156! * sngConversionFactor
            Dim sngGroundPad_01_Height_A01_A04 As Single = 0.057! * sngConversionFactor

            'Corner positions of the pads...
            Dim psngGroundPad_01_X As Single = pntIndexHole_A01_Reverse.X - 0.156! * sngConversionFactor
            ' Corners are measured leftward. With a factor of 1, the first corner is 0.156 left of
            ' the right-side A01, which puts the horizontal pads' centres 0.1135 left of it,
            ' mirroring the left side.
            Dim psngGroundPad_01_Y As Single = pntIndexHole_A01_Reverse.Y + -0.028! * sngConversionFactor
            Dim pntGroundPad_01_LeftRight As New PointF(psngGroundPad_01_X + sngGroundPad_01_Height_LR / 2, psngGroundPad_01_Y + sngGroundPad_01_Width / 2)

            Dim psngGroundPad_02_X As Single = psngGroundPad_01_X
            Dim psngGroundPad_02_Y As Single = pntIndexHole_A01_Reverse.Y + 0.0736! * sngConversionFactor
            Dim pntGroundPad_01_UpDown As New PointF(psngGroundPad_02_X + sngGroundPad_01_Height_UD / 2, psngGroundPad_02_Y + sngGroundPad_01_Width_UD / 2)

            ' Shifting by 0.085 - 0.057 = 0.028 lines the vertical pad up with the right edge of
            ' the horizontal pads, centring it 0.0995 left of the right-side A01.
            Dim psngGroundPad_03_X As Single = psngGroundPad_01_X + (sngGroundPad_01_Height_LR - sngGroundPad_01_Height_A01_A04)
            Dim psngGroundPad_03_Y As Single = psngGroundPad_01_Y
            Dim pntGroundPad_01_A01_A04 As New PointF(psngGroundPad_03_X + sngGroundPad_01_Height_A01_A04 / 2, psngGroundPad_03_Y + sngGroundPad_01_Width_A01_A04 / 2) 'A01...A04

            'Add the ground contact pads...
            Dim gcp_01 As New CCouponGroundContactPad(0, pntGroundPad_01_LeftRight, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_LR, sngGroundPad_01_Width), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim gcp_02 As New CCouponGroundContactPad(0, pntGroundPad_01_UpDown, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_UD, sngGroundPad_01_Width_UD), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Dim gcp_03 As New CCouponGroundContactPad(0, pntGroundPad_01_A01_A04, eSHAPE.RECTANGLE, New SizeF(sngGroundPad_01_Height_A01_A04, sngGroundPad_01_Width_A01_A04), pintCurrentLayer, eORIENTATION.VERTICAL)

            _cEngineRef.AddGroundContactPad(gcp_01)
            _cEngineRef.AddGroundContactPad(gcp_02)
            _cEngineRef.AddGroundContactPad(gcp_03)

        End If

        'Add stitching holes only in first layer..
        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber

        If pintCurrentLayer = intFirstLayerNumber Then

            _cEngineRef.AddHole(pntStitchingHole_B01_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B02_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B03_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B04_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B05_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B06_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B07_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B08_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B09_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B10_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B11_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B12_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B13_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B14_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            _cEngineRef.AddHole(pntStitchingHole_B15_Reverse, sngStitchingHole_Rad, tblDrillStartEndLayers.StartLayer, tblDrillStartEndLayers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
        End If

    End Sub

#End Region 'Region "RegularPadTrace"

#Region "CommonTest_Trace_Functions"

    ''' <summary>
    ''' Returns a test trace start 0.0245 right of the given point (with a factor of 1), offset from
    ''' the pair centreline by S1/2 + W1/2. With W1 0.005 and S1 0.007, trace 1 sits at the centre
    ''' minus 0.006 and trace 2 at the centre plus 0.006, leaving an edge gap of 0.007, which equals
    ''' S1. Any other whichTrace value gives Y 0.
    ''' </summary>
    Private Function GetTestTraceStartPosition_InnerStruct(ppntSignalVia As PointF, pS1 As Single, pW1 As Single, psngCentreOfDiffPairY As Single, whichTrace As Integer) As PointF
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        'Start of the test trace which defines the Z0 measurement...

        Dim xPos As Single = ppntSignalVia.X + 0.0245! * sngConversionFactor
        Dim yPos As Single = 0
        If whichTrace = 1 Then
            yPos = psngCentreOfDiffPairY - pS1 / 2 - pW1 / 2
        ElseIf whichTrace = 2 Then
            yPos = psngCentreOfDiffPairY + pS1 / 2 + pW1 / 2
        End If

        Dim pntPointH As New PointF(xPos, yPos)

        Return pntPointH

    End Function

    ''' <summary>
    ''' Same Y rule as the inner version, but measured 0.02 from the signal pad centre.
    ''' </summary>
    Private Function GetTestTraceStartPosition_SurfaceStruct(ppntSignalPad As PointF, pS1 As Single, pW1 As Single, psngCentreOfDiffPairY As Single, whichTrace As Integer) As PointF
        Dim sngConversionFactor As Single = _cEngineRef.GetCurrentUnitsConversionFactor()
        'Start of the test trace which defines the Z0 measurement...

        Dim xPos As Single = ppntSignalPad.X + 0.02! * sngConversionFactor
        Dim yPos As Single = 0
        If whichTrace = 1 Then
            yPos = psngCentreOfDiffPairY - pS1 / 2 - pW1 / 2
        ElseIf whichTrace = 2 Then
            yPos = psngCentreOfDiffPairY + pS1 / 2 + pW1 / 2
        End If

        Dim pntPointH As New PointF(xPos, yPos)

        Return pntPointH

    End Function

#End Region 'Region "CommonTest_Trace_Functions"

#End Region 'Region "AntiPadTraceAndPad"

    ''' <summary>
    ''' Unlike Generate, lists every used structure whose type is not regular differential, whether
    ''' or not it is set to be generated and whatever its layer.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)

        Dim lstUnGeneratedStructure As New List(Of CUnGeneratedStructure)
        For intStructCount As Integer = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1

            Dim aStructure As ControlledImpedanceStructures.CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructCount)

            If Not ControlledImpedanceStructures.CStructuresMain.IsTypeOnlyRegularDifferential(aStructure.Structure_MainType).Item1 Then
                lstUnGeneratedStructure.Add(New CUnGeneratedStructure(intStructCount,
                                                aStructure.Structure_ID,
                                                aStructure.Structure_Name,
                                                aStructure.SignalLayer1,
                                                CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_Diff_StructuresForThisStyle))
            End If

        Next

        Return lstUnGeneratedStructure
    End Function

#End Region 'Region "GMSL_OR_ATLAS_COMMON_FUNCTIONS"

End Class
