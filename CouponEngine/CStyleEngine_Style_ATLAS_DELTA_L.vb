' Lays out a delta-L test coupon on the shared CCouponEngine. For each enabled differential
' edge-coupled microstrip structure it draws one long line and one medium line, plus a short line
' when the engine is set to three lines. Each line has a forward probe launch, a test trace and a
' mirrored reverse launch. After the lines it sizes the coupon and adds planes, outline, text,
' thieving and sorted anti-traces. Generate must run before CheckForErrors, CouponTooShort or the
' extent properties are read, because sizing sets the too-short flag from extents that the
' line-drawing steps gather in private fields. Within one line, the test trace methods store both
' trace ends in fields that the reverse launch then reads, so that order is fixed.
Option Compare Text

Imports System.Drawing
Imports System.Drawing.PointF
Imports System.Math
Imports System.Text
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics
Imports Metrics.CUnits
Imports StackLayerData.CConstants
Imports StringTools
Imports CouponEngine.MConstants_MISC

Partial Public NotInheritable Class CStyleEngine_Style_ATLAS_DELTA_L
    ''' <summary>
    ''' Engine that receives every pad, hole, trace, plane and string this class makes. Its settings
    ''' (units factor, offsets, coupon size, stub mode) drive the whole layout.
    ''' </summary>
    Private ReadOnly _cEngineRef As CCouponEngine
    ''' <summary>
    ''' Largest Y of the forward A2 index hole over the lines drawn since Generate reset it.
    ''' Generate_CouponSize and Get_AutoWidth_Size add the first-structure Y offset to it to get the
    ''' auto coupon width.
    ''' </summary>
    Private _sngMostRecentStructureTop_Extent As Single = 0
    ''' <summary>
    ''' Right edge of the piece drawn last, not a maximum. Each test trace method sets it to trace
    ''' 1's end X. Add_Test_LaunchPads_Reverse then overwrites it with its A1 hole's right edge.
    ''' CalculateStartPositionFor2InchTest reads it to place the short line.
    ''' </summary>
    Private _sngMostRecentStructureRight_Extent As Single
    ''' <summary>
    ''' Running maximum of reverse-launch right edges within one Generate. Generate_CouponSize
    ''' compares it with the configured coupon length.
    ''' </summary>
    Private _sngCouponRight_Extent As Single
    ''' <summary>
    ''' End points of traces 1 and 2 from the latest Add_Test_Trace_* call. The reverse launch draws
    ''' its lead-in traces from these points, so they must be set for the same line before it runs.
    ''' </summary>
    Private _pntTestTrace1End_ForDualLaunch As PointF
    Private _pntTestTrace2End_ForDualLaunch As PointF
    ''' <summary>
    ''' Set only by Generate_CouponSize, so it stays False until the first Generate.
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False
    ''' <summary>
    ''' One collection per instance. CheckForErrors clears and refills it and returns it, so a
    ''' result held from an earlier call changes on the next call.
    ''' </summary>
    Private ReadOnly _ErrorColl As New CCouponError_Collection

    ''' <summary>
    ''' Loaded once per instance at construction. Assembly.Load throws if the LocalizationResource
    ''' assembly cannot be found, so construction fails instead of a later message lookup.
    ''' </summary>
    Private ReadOnly _myResources As System.Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' Two managers over the same assembly: general strings for the incompatibility message, and
    ''' error and solution strings for CheckForErrors.
    ''' </summary>
    Private ReadOnly _locStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
    Private ReadOnly _locErrorStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

#Region "ENUMS"
    ''' <summary>
    ''' Picks the test trace scale factor in Generate_Differential_DELTA_L_Structure: 10, 5 or 2
    ''' times the unit conversion factor for long, medium and short lines.
    ''' </summary>
    Public Enum eDELTA_L_LINE_TYPE
        Long_Line
        Medium_Line
        Short_Line
    End Enum

#End Region

    ''' <summary>
    ''' Meaningful only after Generate has run Generate_CouponSize. True when some reverse launch
    ''' reaches past the configured coupon length.
    ''' </summary>
    Public ReadOnly Property CouponTooShort() As Boolean
        Get
            Return _blnCouponTooShort
        End Get
    End Property
    ''' <summary>
    ''' Latest right edge, not the furthest one on the coupon. The furthest is kept privately for
    ''' the too-short check.
    ''' </summary>
    Public ReadOnly Property StructuresRightExtent() As Single
        Get
            Return _sngMostRecentStructureRight_Extent
        End Get
    End Property
    Public ReadOnly Property CEngineRef() As CCouponEngine
        Get
            Return _cEngineRef
        End Get
    End Property
    ''' <summary>
    ''' Declared without a type, so callers receive the Single field as Object.
    ''' </summary>
    Public ReadOnly Property StructuresTopExtent()
        Get
            Return _sngMostRecentStructureTop_Extent
        End Get
    End Property
    ''' <summary>
    ''' Only stores the engine reference and builds nothing. The reference is kept, so later changes
    ''' to engine settings affect later Generate calls.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        _cEngineRef = a_CEngRef
    End Sub

    ''' <summary>
    ''' Looks only at structures marked ToBeGenerated and stops at the first one whose main type is
    ''' neither broadside-coupled ground-referenced nor edge-coupled microstrip. At most one message
    ''' box appears however many such structures exist. Nothing is removed here; Generate reports
    ''' unsupported structures on its own.
    ''' </summary>
    Public Sub Check_For_Incompatible_Structures()
        Dim blnFoundIncompatWarning As Boolean = False

        For intStructCnt = 0 To CEngineRef.ImpedanceStructuresRef.StructuresUsedColl.Count - 1
            If CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructCnt).ToBeGenerated Then
                Select Case CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructCnt).Structure_MainType
                    Case eSTRUCTURE_MAINTYPE.DIFFERENTIAL_BROADSIDE_COUPLED_GROUND_REF, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_MICROSTRIP
                    Case Else
                        blnFoundIncompatWarning = True
                        Exit For
                End Select

            End If
        Next

        ' The resource text is split at every full stop, and each phrase is trimmed and given its
        ' own line. For text such as "A. B." the message becomes "A", "B" and one empty last line,
        ' because Split returns an empty final element after the trailing stop.
        If blnFoundIncompatWarning Then
            'Generate warning here

            Dim astrResdictPhrases() As String = Split(_locStringResource.GetString("STR_INCOMPATIBLE_STRUCTURE_FOR_COUPON_STYLE_GGB_SET2DIL"), ".")
            Dim strMsg = ""
            For Each instrPhrase In astrResdictPhrases
                strMsg &= Trim(instrPhrase) & Chr(13) & Chr(10)
            Next
            MsgBox(strMsg, MsgBoxStyle.Information)
        End If

    End Sub

    ''' <summary>
    ''' Runs the layout in a fixed order: probe footprint, lines per structure, coupon size, planes,
    ''' outline, text, thieving, then the anti-trace sort. Sizing must come before planes, outline
    ''' and text because all three read CouponSize. Returns the structures skipped as unsupported.
    ''' Broadside-coupled ground-referenced structures are neither drawn nor listed.
    ''' </summary>
    Public Function Generate() As CUnGeneratedStructure_Collection

        CEngineRef.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_DELTA_L
        Dim UnGeneratedStructureColl As New CUnGeneratedStructure_Collection

        ' Reset on every run because the line-drawing steps only ever raise these values. Without
        ' the reset, extents from an earlier Generate on this instance would carry into sizing.
        _sngMostRecentStructureTop_Extent = 0
        _sngMostRecentStructureRight_Extent = 0
        _sngCouponRight_Extent = 0

        ' Generate Probe
        CEngineRef.Probe.Generate_ATLAS_DELTA_L_ProbeFootprint()

        Dim eStruct_MainType As eSTRUCTURE_MAINTYPE
        Dim intSignalID As Integer = 1

        ' Generate Launches

        'First Structure A1 Drawing Vector
        Dim pntIndexHoleA1 As New PointF(CEngineRef.STYLE_ATLAS_DELTA_L_FirstStructureOffset.X, CEngineRef.STYLE_ATLAS_DELTA_L_FirstStructureOffset.Y)

        ' Passed ByRef down to the reverse launch, so signal pad numbering continues across every
        ' line and structure in this run.
        Dim intTestSignal1ID As Integer = 1
        Dim intTestSignal2ID As Integer = 1

        ' pntIndexHoleA1 goes ByRef to the line generator, which moves it down past the rows it
        ' drew. Each structure therefore starts below the previous one, back at the
        ' first-structure X offset.
        For intStructureIndex = 0 To CEngineRef.ImpedanceStructuresRef.StructuresUsedColl.Count - 1
            If CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).ToBeGenerated Then
                eStruct_MainType = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_MainType
                Dim nStructLayerFirst = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_Layer_First
                Dim intLaunchLayer = GetStructure_LaunchLayer(nStructLayerFirst)
                Select Case eStruct_MainType

                    Case eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_MICROSTRIP

                        ' On the first or last layer the structure is drawn only when that layer
                        ' is a signal layer or a mixed layer treated as signal. Otherwise it is
                        ' skipped without being added to the ungenerated list. Inner-layer
                        ' structures are always drawn.
                        If nStructLayerFirst = _cEngineRef.StackupRef.FirstLayerNumber OrElse nStructLayerFirst = _cEngineRef.StackupRef.LastLayerNumber Then
                            If _cEngineRef.IsSignalLayer(nStructLayerFirst) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal_By_LayerNum(nStructLayerFirst) Then
                                Generate_Differential_DELTA_L_Structures_2_OR_3_Line(intTestSignal1ID, intStructureIndex, pntIndexHoleA1, nStructLayerFirst)
                            End If
                        Else
                            Generate_Differential_DELTA_L_Structures_2_OR_3_Line(intTestSignal1ID, intStructureIndex, pntIndexHoleA1, nStructLayerFirst)
                        End If

                    ' Accepted by Check_For_Incompatible_Structures, but nothing is drawn for it
                    ' here and it is not reported as ungenerated.
                    Case eSTRUCTURE_MAINTYPE.DIFFERENTIAL_BROADSIDE_COUPLED_GROUND_REF

                    Case Else
                        ' Recorded by its index in StructuresUsedColl, not by its structure ID.
                        UnGeneratedStructureColl.Add(New CUnGeneratedStructure(intStructureIndex, CUnGeneratedStructure.eUnGeneratedReasonCode.StructureUnsupportedForStyle))
                End Select

            End If
        Next

        ' Must follow the structure loop. It reads the extents the lines left behind and sets
        ' CouponSize, which the plane, outline and text steps depend on.
        Generate_CouponSize()

        ' Generate Powerplanes
        For intLayerCount = 0 To CEngineRef.StackupRef.LayersCollection.Count - 1
            ' A plane goes on every plane layer and every mixed layer treated as plane. It spans
            ' the coupon height minus PowerPlane_Edge_Cutback at the top and bottom.
            If CEngineRef.StackupRef.LayersCollection(intLayerCount).LayerType = eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane_By_LayerNum(CEngineRef.StackupRef.LayersCollection(intLayerCount).LayerNumber) Then

                ' Example: a coupon height of 1.0 and a cutback of 0.05 give a plane height of
                ' 0.9, centred at Y 0.5.
                Dim sngPlaneACRectHeight = CEngineRef.CouponSize.Height - CEngineRef.PowerPlane_Edge_Cutback * 2
                Dim PlaneACPoint_1, PlaneACPoint_2 As PointF
                Dim sngPlaneACTrace1Width As Single
                ' In trace mode the plane is a thick line. Its left end is inset by half the plane
                ' height plus the cutback, and its right end by half the height plus twice the
                ' cutback. With width 4.0, height 0.9 and cutback 0.05, point 1 is at X 0.5 and
                ' point 2 at 4.0 − 0.45 − 0.1 = 3.45. Any other draw mode adds no plane.
                If CEngineRef.PlaneDrawMode = ePLANE_DRAW_MODE.AS_TRACE Then
                    PlaneACPoint_1 = New PointF((0) + sngPlaneACRectHeight / 2 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                    PlaneACPoint_2 = New PointF(CEngineRef.CouponSize.Width - sngPlaneACRectHeight / 2 - CEngineRef.PowerPlane_Edge_Cutback * 2, CEngineRef.CouponSize.Height / 2)
                    ' This works out to PlaneACPoint_2.X.
                    sngPlaneACTrace1Width = PlaneACPoint_1.X + (PlaneACPoint_2.X - PlaneACPoint_1.X)
                    CEngineRef.AddPlane(PlaneACPoint_1, PlaneACPoint_2, sngPlaneACRectHeight, sngPlaneACTrace1Width, CEngineRef.StackupRef.LayersCollection(intLayerCount).LayerNumber)
                ElseIf CEngineRef.PlaneDrawMode = ePLANE_DRAW_MODE.AS_FLASH_PAD Then

                    ' In flash-pad mode there is no half-height inset: the points sit the cutback
                    ' in from the left and twice the cutback in from the right.
                    PlaneACPoint_1 = New PointF((0) + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                    PlaneACPoint_2 = New PointF(CEngineRef.CouponSize.Width - CEngineRef.PowerPlane_Edge_Cutback * 2, CEngineRef.CouponSize.Height / 2)
                    sngPlaneACTrace1Width = PlaneACPoint_1.X + (PlaneACPoint_2.X - PlaneACPoint_1.X)
                    CEngineRef.AddPlane(PlaneACPoint_1, PlaneACPoint_2, sngPlaneACRectHeight, sngPlaneACTrace1Width, CEngineRef.StackupRef.LayersCollection(intLayerCount).LayerNumber)

                End If

            End If
        Next

        ' Draws its rectangle from CouponSize, so it must come after Generate_CouponSize.
        Generate_Coupon_Outline()

        Dim pntOrigin As PointF
        ' The text is measured first so it can be centred. The origin starts at the middle of the
        ' top edge and moves left by half the text width.
        Dim sizUserText = CEngineRef.GetGerberStringSize_UserDefinedText
        'originates at bottom left of first letter


        pntOrigin = New PointF(CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height)
        ' Example: a coupon width of 4.0 and text width of 1.2 give an origin X of 2.0 − 0.6 =
        ' 1.4, with Y equal to the coupon height.
        pntOrigin.X -= sizUserText.Width / 2

        ' The same origin serves both surfaces; each surface whose text flag is set gets a copy.
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Top_Layer(pntOrigin)
        End If

        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
            CEngineRef.Generate_User_Defined_Text_Bottom_Layer(pntOrigin)
        End If

        ' Thieving runs after planes, outline and text exist. It covers either every layer or only
        ' the two surface layers.
        If CEngineRef.CopperThievingOn Then
            If CEngineRef.CopperThievingApply_On_All_Layers Then
                CEngineRef.Generate_Copper_Thieving_All_Layers()
            Else
                CEngineRef.Generate_Copper_Thieving_Surface_Layers_Only()
            End If

        End If

        ' Sorting comes last so that anti-traces added by every earlier step, thieving included,
        ' end up in ascending layer order.
        _cEngineRef.Shell_Sort_AntiTraces_By_Layer(eSORT_ORDER.ASCENDING)

        Return UnGeneratedStructureColl
    End Function

    ''' <summary>
    ''' Picks the launch layer for a structure layer. A structure on the first or last layer
    ''' launches from that same layer in both stub modes. Inner layers are split at half the last
    ''' layer number, a floating-point half: MIN_LENGTH_STUB picks the opposite surface and
    ''' MAX_LENGTH_STUB the nearer one. Example with layers 1 to 8: layer 3 is at or below 4, so MIN
    ''' gives 8 and MAX gives 1; layer 5 gives 1 and 8. With 9 layers the split is 4.5. OFF always
    ''' gives the first layer, and any other mode returns 0.
    ''' </summary>
    Private Function GetStructure_LaunchLayer(ByVal pintStructureLayer As Integer) As Integer

        Dim intLastLayer_Num As Integer
        Dim intFirstLayer_Num As Integer
        Dim intLaunchLayer_Num As Integer

        intFirstLayer_Num = CEngineRef.StackupRef.FirstLayerNumber
        intLastLayer_Num = CEngineRef.StackupRef.LastLayerNumber

        Select Case _cEngineRef.STYLE_ATLAS_DELTA_L_ViaStubMode
            Case eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB
                If pintStructureLayer = intFirstLayer_Num Then
                    intLaunchLayer_Num = intFirstLayer_Num
                ElseIf pintStructureLayer = intLastLayer_Num Then
                    intLaunchLayer_Num = intLastLayer_Num
                ElseIf pintStructureLayer <= ((intLastLayer_Num) / 2) Then
                    intLaunchLayer_Num = intLastLayer_Num
                ElseIf pintStructureLayer > ((intLastLayer_Num) / 2) Then
                    intLaunchLayer_Num = intFirstLayer_Num
                End If

            Case eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB
                If pintStructureLayer = intFirstLayer_Num Then
                    intLaunchLayer_Num = intFirstLayer_Num
                ElseIf pintStructureLayer = intLastLayer_Num Then
                    intLaunchLayer_Num = intLastLayer_Num
                ElseIf pintStructureLayer <= ((intLastLayer_Num) / 2) Then
                    intLaunchLayer_Num = intFirstLayer_Num
                ElseIf pintStructureLayer > ((intLastLayer_Num) / 2) Then
                    intLaunchLayer_Num = intLastLayer_Num
                End If

            Case eLOSS_VIA_STUB_MODE.OFF
                intLaunchLayer_Num = intFirstLayer_Num
        End Select


        Return intLaunchLayer_Num
    End Function

    ''' <summary>
    ''' Draws the long and medium lines of one structure, and the short line when the engine setting
    ''' is 3. ppntFirstIndexHole is moved ByRef so the caller's next structure starts below these
    ''' rows. Each row step is 0.1 + 2 × 0.0497 = 0.1994 times the unit factor.
    ''' </summary>
    Private Sub Generate_Differential_DELTA_L_Structures_2_OR_3_Line(ByRef pintSignalID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstIndexHole As PointF, ByRef pintStructureLayer As Integer)
        'Set Coupon Component Data
        Dim sngUnit As Single = _cEngineRef.GetUnitsConversionFactor

        Generate_Differential_DELTA_L_Structure(eDELTA_L_LINE_TYPE.Long_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)
        ' The medium line goes one row below the long line at the same X.
        ppntFirstIndexHole = New PointF(ppntFirstIndexHole.X, ppntFirstIndexHole.Y + 0.1 * sngUnit + 0.0497F * sngUnit * 2)

        Generate_Differential_DELTA_L_Structure(eDELTA_L_LINE_TYPE.Medium_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)
        ' The short line shares the medium line's row but starts to its right, at an X found from
        ' the outer stitching holes already placed; only that point's X is used. Any setting other
        ' than 3 gives two lines.
        If _cEngineRef.STYLE_ATLAS_DELTA_L_2_OR_3_Line = 3 Then
            Dim pntProbeTestStart_2_Inch_Line = CalculateStartPositionFor2InchTest()
            ppntFirstIndexHole = New PointF(pntProbeTestStart_2_Inch_Line.X, ppntFirstIndexHole.Y)

            Generate_Differential_DELTA_L_Structure(eDELTA_L_LINE_TYPE.Short_Line, pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)
        End If
        ' After the rows, X returns to the first-structure offset and Y drops one more row, ready
        ' for the next structure.
        ppntFirstIndexHole = New PointF(CEngineRef.STYLE_ATLAS_DELTA_L_FirstStructureOffset.X, ppntFirstIndexHole.Y + 0.1 * sngUnit + 0.0497F * sngUnit * 2)
    End Sub

    ''' <summary>
    ''' Lays out one line from the probe footprint. Each footprint position is scaled by the unit
    ''' factor and offset from ppntFirstIndexHole to give the forward launch's index, stitching,
    ''' signal, via and outer stitching points. The forward launch and test trace come first. A
    ''' reverse launch is then placed past the trace end with its X offsets mirrored, outer
    ''' stitching vias fill the span between the two A1 holes, and the top extent is raised if this
    ''' line reaches higher. The footprint array must hold at least 17 entries.
    ''' </summary>
    Private Sub Generate_Differential_DELTA_L_Structure(ByVal peLineType As eDELTA_L_LINE_TYPE, ByRef pintSignalID As Integer, ByRef pintStructureIndex As Integer, ByRef ppntFirstIndexHole As PointF, ByRef pintStructureLayer As Integer)
        'Set Coupon Component Data
        Dim sngUnit As Single = _cEngineRef.GetUnitsConversionFactor

        Dim sngTrackScaleFactor As Single = 0

        ' Example: with a unit factor of 1000, the long, medium and short lines get scale factors
        ' of 10000, 5000 and 2000.
        Select Case peLineType
            Case eDELTA_L_LINE_TYPE.Long_Line
                sngTrackScaleFactor = 10 * sngUnit
            Case eDELTA_L_LINE_TYPE.Medium_Line
                sngTrackScaleFactor = 5 * sngUnit
            Case eDELTA_L_LINE_TYPE.Short_Line
                sngTrackScaleFactor = 2 * sngUnit
        End Select


        ' Forward points add both footprint offsets. Entries 0 to 3 become the A index holes, 4 to
        ' 8 the B stitching holes, 9 and 10 the signal pads, 11 and 12 the D lead-in vias, and 13
        ' to 16 the outer stitching holes.
        Dim pntIndexHoleA1_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(0).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(0).Position.Y * sngUnit)
        Dim pntIndexHoleA2_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(1).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(1).Position.Y * sngUnit)
        Dim pntIndexHoleA3_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(2).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(2).Position.Y * sngUnit)
        Dim pntIndexHoleA4_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(3).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(3).Position.Y * sngUnit)

        Dim pntStitchingHole_B1_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(4).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(4).Position.Y * sngUnit)
        Dim pntStitchingHole_B2_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(5).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(5).Position.Y * sngUnit)
        Dim pntStitchingHole_B3_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(6).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(6).Position.Y * sngUnit)
        Dim pntStitchingHole_B4_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(7).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(7).Position.Y * sngUnit)
        Dim pntStitchingHole_B5_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(8).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(8).Position.Y * sngUnit)

        Dim pntSig1_Test_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(9).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(9).Position.Y * sngUnit)
        Dim pntSig2_Test_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(10).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(10).Position.Y * sngUnit)

        Dim pntProbeExit_LeadIn_Via_D1_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(11).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(11).Position.Y * sngUnit)
        Dim pntProbeExit_LeadIn_Via_D2_1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(12).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(12).Position.Y * sngUnit)

        Dim pntOuterStitchingHole_Lower_E1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(13).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(13).Position.Y * sngUnit)
        Dim pntOuterStitchingHole_Lower_E2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(14).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(14).Position.Y * sngUnit)

        Dim pntOuterStitchingHole_Upper_F1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(15).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(15).Position.Y * sngUnit)
        Dim pntOuterStitchingHole_Upper_F2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(16).Position.X * sngUnit, ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(16).Position.Y * sngUnit)

        ' W1 and S1 come from the structure at pintStructureIndex and go to both launches.
        Dim sngW1 As Single = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Structure_W1
        Dim sngS1 As Single = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Structure_S1
        Dim intStructureID = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Structure_ID

        Dim sizeUnused As SizeF = Nothing
        ' The reverse reference below reads _pntTestTrace1End_ForDualLaunch, which the
        ' Add_Test_Trace_* methods set, so this launch-and-trace step must come first. sizeUnused
        ' is passed empty.
        Add_Test_LaunchPads_And_Traces(False, intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, pntSig1_Test_1, pntSig2_Test_1, pntIndexHoleA1_1, pntIndexHoleA2_1, pntIndexHoleA3_1, pntIndexHoleA4_1, pntStitchingHole_B1_1, pntStitchingHole_B2_1, pntStitchingHole_B3_1, pntStitchingHole_B4_1, pntStitchingHole_B5_1, pntProbeExit_LeadIn_Via_D1_1, pntProbeExit_LeadIn_Via_D2_1, sngW1, sngS1, sngTrackScaleFactor, sizeUnused, peLineType)

        Dim sngSectionE_Second_Line_Y_Offset = 0.058F * sngUnit

        Dim sngSig1_Test_As_Reference_X_Offset = CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(9).Position.X * sngUnit

        ' The reverse launch is mirrored about this reference point. Its X is trace 1's end plus
        ' the gap plus signal pad 1's forward X offset. Because reverse points subtract their X
        ' offsets, reverse signal pad 1 lands exactly 0.058 units (times the factor) past trace
        ' 1's end. Its Y is the forward A1 hole's Y, not ppntFirstIndexHole's Y.
        Dim pntReverseLaunchReference As New PointF(_pntTestTrace1End_ForDualLaunch.X + sngSectionE_Second_Line_Y_Offset + sngSig1_Test_As_Reference_X_Offset, pntIndexHoleA1_1.Y)

        ' Reverse points subtract the footprint X offset and add the Y offset, so left and right
        ' swap while heights are kept.
        Dim pntIndexHoleA1_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(0).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(0).Position.Y * sngUnit)
        Dim pntIndexHoleA2_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(1).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(1).Position.Y * sngUnit)
        Dim pntIndexHoleA3_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(2).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(2).Position.Y * sngUnit)
        Dim pntIndexHoleA4_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(3).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(3).Position.Y * sngUnit)

        Dim pntStitchingHole_B1_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(4).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(4).Position.Y * sngUnit)
        Dim pntStitchingHole_B2_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(5).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(5).Position.Y * sngUnit)
        Dim pntStitchingHole_B3_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(6).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(6).Position.Y * sngUnit)
        Dim pntStitchingHole_B4_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(7).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(7).Position.Y * sngUnit)
        Dim pntStitchingHole_B5_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(8).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(8).Position.Y * sngUnit)

        Dim pntSig1_Test_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(9).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(9).Position.Y * sngUnit)
        Dim pntSig2_Test_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(10).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(10).Position.Y * sngUnit)

        Dim pntProbeExit_LeadIn_Via_D1_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(11).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(11).Position.Y * sngUnit)
        Dim pntProbeExit_LeadIn_Via_D2_2 As New PointF(pntReverseLaunchReference.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(12).Position.X * sngUnit, pntReverseLaunchReference.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L(12).Position.Y * sngUnit)

        ' Runs after the forward launch because it joins lead-in traces to the stored trace end
        ' points. It also moves the right extent to its own A1 hole's right edge.
        Add_Test_LaunchPads_Reverse(False, intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, pntSig1_Test_2, pntSig2_Test_2, pntIndexHoleA1_2, pntIndexHoleA2_2, pntIndexHoleA3_2, pntIndexHoleA4_2, pntStitchingHole_B1_2, pntStitchingHole_B2_2, pntStitchingHole_B3_2, pntStitchingHole_B4_2, pntStitchingHole_B5_2, pntProbeExit_LeadIn_Via_D1_2, pntProbeExit_LeadIn_Via_D2_2, sngW1, sngS1)

        ' Needs both A1 holes: the stitching rows start at the E1 and F1 footprint points and run
        ' right until they pass the reverse A1 hole's X.
        Add_OuterStichingVias(pntIndexHoleA1_1, pntIndexHoleA1_2, pntOuterStitchingHole_Lower_E1, pntOuterStitchingHole_Upper_F1)

        ' Only the forward A2 hole's Y is tracked as the top extent, and it feeds the auto coupon
        ' width.
        If pntIndexHoleA2_1.Y > _sngMostRecentStructureTop_Extent Then
            _sngMostRecentStructureTop_Extent = pntIndexHoleA2_1.Y
        End If

    End Sub

    ''' <summary>
    ''' Walks the engine's holes in collection order. It takes the first outer stitching hole whose
    ''' centre lies right of the current right extent and whose X, shifted 0.00898 units left,
    ''' clears that extent by more than 0.041 units; both constants are scaled by the unit factor.
    ''' The returned X comes from the hole forty entries further on in the collection, shifted the
    ''' same way, and Y is a fixed 0.0497 units. It depends on outer stitching holes already added
    ''' for earlier lines. If no hole qualifies, the default point (0, 0) is returned.
    ''' </summary>
    Private Function CalculateStartPositionFor2InchTest() As PointF

        'This function calculates the location of the second Index Hole to the right of the last outer index hole on the right hand side of the coupon
        Dim sngUnit As Single = _cEngineRef.GetUnitsConversionFactor
        Dim sngCurrentStructureRight_X_Extent = Me._sngMostRecentStructureRight_Extent
        Dim pntIndexHole_2 As PointF

        For intHoleCount = 0 To _cEngineRef.HoleCollection.Count - 1
            If _cEngineRef.HoleCollection(intHoleCount).HoleType = eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then
                If _cEngineRef.HoleCollection(intHoleCount).HoleCenterPoint.X > (_sngMostRecentStructureRight_Extent) Then
                    Dim pntPoint = New PointF(_cEngineRef.HoleCollection(intHoleCount).HoleCenterPoint.X - 0.00898F * sngUnit, 0.0497F * sngUnit)
                    If pntPoint.X - 0.041F * sngUnit > _sngMostRecentStructureRight_Extent Then
                        pntPoint = New PointF(_cEngineRef.HoleCollection(intHoleCount + 40).HoleCenterPoint.X - 0.00898F * sngUnit, 0.0497F * sngUnit)
                        pntIndexHole_2 = pntPoint
                        Exit For
                    End If
                End If
            End If
        Next
        Return pntIndexHole_2

    End Function

    ''' <summary>
    ''' Gives the first and last entries of the stack's layer collection as a full-stack span. Every
    ''' index, stitching and outer stitching hole in this class uses it. The values follow
    ''' collection order, not FirstLayerNumber and LastLayerNumber.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As structHOLELAYER_DATA
        Dim LayerData As New structHOLELAYER_DATA
        Dim intDefault As Integer = _cEngineRef.StackupRef.LayersCollection(0).LayerNumber
        LayerData.StartLayer = intDefault
        LayerData.EndLayer = intDefault

        If CEngineRef.StackupRef.LayersCollection.Count > 0 Then
            LayerData.StartLayer = CEngineRef.StackupRef.LayersCollection(0).LayerNumber
            LayerData.EndLayer = CEngineRef.StackupRef.LayersCollection(CEngineRef.StackupRef.LayersCollection.Count - 1).LayerNumber
        End If


        Return LayerData
    End Function

    ''' <summary>
    ''' Builds a one-line label: layer, target impedance, W1, S1 for the three listed types, O1 for
    ''' edge-coupled ground-referenced structures, then the trace length. The spaces before the
    ''' impedance shrink as the value grows (three below 10, two below 100, one from 100 up) so
    ''' labels line up. Example in INCH units with layer 12, 100 Ω, W1 4.5, S1 6 on an edge-coupled
    ''' microstrip and a length of 254: "L12: 100Ω (W1=4.5 S1=6)  10 INCH".
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer, ByVal intStructLayerNum As Integer, ByVal psngTraceLength As Single) As String
        Dim MainType As eSTRUCTURE_MAINTYPE = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_MainType
        Dim sngImpedance As Single
        sngImpedance = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_TargetImpedance

        Dim sngW1 As Single = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_W1
        Dim sngS1 As Single = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_S1
        Dim sngO1 As Single = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(intStructureIndex).Structure_O1


        Dim strBuilder As StringBuilder = New StringBuilder(String.Empty)

        Dim sngLengthFinal As Single = 0
        Dim strFormatString = ""
        ' Each unit setting picks the decimal places used for W1, S1 and O1 and a divisor for the
        ' length. A unit not listed leaves the length at 0.
        Select Case CEngineRef.Units
            Case eUNITS.MILS
                strFormatString = "##0.####"
                sngLengthFinal = psngTraceLength
            Case eUNITS.CENTIMETRES
                strFormatString = "##0.#"
                sngLengthFinal = psngTraceLength / 25400
            Case eUNITS.INCH
                strFormatString = "##0.##"
                sngLengthFinal = psngTraceLength / 25.4
            Case eUNITS.MM
                strFormatString = "##0.#"
                sngLengthFinal = psngTraceLength / 1000
        End Select
        strBuilder.Append("L")
        If intStructLayerNum < 10 Then
            strBuilder.Append(intStructLayerNum & ":")
        ElseIf (intStructLayerNum >= 10) Then
            strBuilder.Append(intStructLayerNum & ":")
        End If

        If sngImpedance < 10 Then
            strBuilder.Append("   " & sngImpedance.ToString & "Ω")
            strBuilder.Append(" (")
            strBuilder.Append("W1=" & Format(sngW1, strFormatString))

            Select Case MainType
                Case eSTRUCTURE_MAINTYPE.SINGLE_SIDED_EMBEDDED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_ASYMMETRIC_BROADSIDE_COUPLED_EDGEGND_REF
                    strBuilder.Append(" S1=" & Format(sngS1, strFormatString))
                Case Else
                    'Do Nothing
            End Select

            If MainType = eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_GROUND_REF Then
                strBuilder.Append(" O1=" & Format(sngO1, strFormatString))
            End If


            strBuilder.Append(")")

        ElseIf sngImpedance >= 10 AndAlso sngImpedance < 100 Then
            strBuilder.Append("  " & sngImpedance.ToString & "Ω")
            strBuilder.Append(" (")
            strBuilder.Append("W1=" & Format(sngW1, strFormatString))

            Select Case MainType
                Case eSTRUCTURE_MAINTYPE.SINGLE_SIDED_EMBEDDED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_ASYMMETRIC_BROADSIDE_COUPLED_EDGEGND_REF
                    strBuilder.Append(" S1=" & Format(sngS1, strFormatString))
                Case Else
                    'Do Nothing
            End Select


            If MainType = eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_GROUND_REF Then
                strBuilder.Append(" O1=" & Format(sngO1, strFormatString))
            End If

            strBuilder.Append(")")

        ElseIf sngImpedance >= 100 Then
            strBuilder.Append(" " & sngImpedance.ToString & "Ω")
            strBuilder.Append(" (")
            strBuilder.Append("W1=" & Format(sngW1, strFormatString))

            Select Case MainType
                Case eSTRUCTURE_MAINTYPE.SINGLE_SIDED_EMBEDDED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_MICROSTRIP, eSTRUCTURE_MAINTYPE.DIFFERENTIAL_ASYMMETRIC_BROADSIDE_COUPLED_EDGEGND_REF
                    strBuilder.Append(" S1=" & Format(sngS1, strFormatString))
                Case Else
                    'Do Nothing
            End Select


            If MainType = eSTRUCTURE_MAINTYPE.DIFFERENTIAL_EDGE_COUPLED_GROUND_REF Then
                strBuilder.Append(" O1=" & Format(sngO1, strFormatString))
            End If

            strBuilder.Append(")")
        End If


        strBuilder.Append("  " & (sngLengthFinal) & " INCH")

        Return strBuilder.ToString

    End Function

    ''' <summary>
    ''' Turns text into stroked line segments on the first layer of the stack. Each character's font
    ''' strokes are scaled by the text size over 25. They are shifted right by the character's index
    ''' times (text size + extra spacing), then moved to ppntOrigin. Example: text size 50 and extra
    ''' spacing 5 give a scale of 2, and the third character (index 2) moves 110 to the right. All
    ''' strokes become one CCouponGerberString.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)

        Dim intLayerNum = _cEngineRef.StackupRef.LayersCollection(0).LayerNumber
        Dim GerberStrokeColl As New ArrayList
        Dim tmpGerberStrokeColl As New ArrayList
        Dim arrChars() As Char
        Dim szTextOutput As String

        Dim sngScaleFactor As Single = CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextSize / 25


        Dim sngXTranslate_Back As Single
        Dim sngYTranslate_Back As Single
        Dim sngXTranslate_Forward As Single
        Dim sngYTranslate_Forward As Single
        Dim sngEndPointTranslate_X As Single
        Dim sngEndPointTranslate_Y As Single
        Dim sngStartPointTranslate_X As Single
        Dim sngStartPointTranslate_Y As Single
        Dim sngAdditionalCharSpace As Single


        arrChars = pstrText.ToCharArray
        sngAdditionalCharSpace = 0
        ' The object ID is the string count taken before this string is added, plus one.
        Dim intObjectID As Integer = _cEngineRef.GerberStringCollection.Count + 1

        For intCharCnt = 0 To arrChars.Length - 1
            szTextOutput = arrChars(intCharCnt)
            tmpGerberStrokeColl.Clear()
            tmpGerberStrokeColl = _cEngineRef.CouponFont.Generate_Lines_For_Character(szTextOutput)

            sngAdditionalCharSpace = (CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextAdditionalCharSpacing) * intCharCnt

            For Each GerberLineSegment As CGerberCharFontLine In tmpGerberStrokeColl

                'Rotate/Scale Font to get the correct measurement
                'Perform Scale Here
                sngStartPointTranslate_X = GerberLineSegment.StartPoint.X * sngScaleFactor
                sngStartPointTranslate_Y = GerberLineSegment.StartPoint.Y * sngScaleFactor
                sngEndPointTranslate_X = GerberLineSegment.EndPoint.X * sngScaleFactor
                sngEndPointTranslate_Y = GerberLineSegment.EndPoint.Y * sngScaleFactor
                GerberLineSegment.StartPoint = New PointF(sngStartPointTranslate_X, sngStartPointTranslate_Y)
                GerberLineSegment.EndPoint = New PointF(sngEndPointTranslate_X, sngEndPointTranslate_Y)

                ' Scaling happens before translation, so the origin and character spacing stay in
                ' coupon units rather than font units.
                sngXTranslate_Forward = GerberLineSegment.StartPoint.X + ppntOrigin.X + sngAdditionalCharSpace
                sngYTranslate_Forward = GerberLineSegment.StartPoint.Y + ppntOrigin.Y
                sngXTranslate_Back = GerberLineSegment.EndPoint.X + ppntOrigin.X + sngAdditionalCharSpace
                sngYTranslate_Back = GerberLineSegment.EndPoint.Y + ppntOrigin.Y

                'Perform Translate Here
                GerberLineSegment.StartPoint = New PointF(sngXTranslate_Forward, sngYTranslate_Forward)
                GerberLineSegment.EndPoint = New PointF(sngXTranslate_Back, sngYTranslate_Back)

                GerberStrokeColl.Add(GerberLineSegment)

            Next
        Next

        Dim NewGerberString As New CCouponGerberString(pstrText, intObjectID, pintStructureID, peTextType, GerberStrokeColl, CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextStrokeSize, intLayerNum)
        CEngineRef.AddGerberString_And_Lines(NewGerberString)

    End Sub

    ''' <summary>
    ''' Mirror of GenerateGerberStringLines for the last layer of the stack. The text is reversed
    ''' first, and each stroke's X becomes 24 − X in font units before the same scale, spacing and
    ''' origin shift. Example: a point at font X 4 becomes 20, which at scale 2 sits 40 right of its
    ''' character's start. The reversed text is what gets stored.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF, ByVal pstrText As String, ByVal pintStructureID As Integer, ByVal peTextType As eTEXTTYPE)

        Dim intFinalLayer_Num = _cEngineRef.StackupRef.LayersCollection(_cEngineRef.StackupRef.LayersCollection.Count - 1).LayerNumber

        pstrText = CStringFunctions.Reverse(pstrText)

        Dim GerberStrokeColl As New ArrayList
        Dim tmpGerberStrokeColl As New ArrayList
        Dim arrChars() As Char
        Dim szTextOutput As String

        Dim sngScaleFactor As Single = CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextSize / 25


        Dim sngXTranslate_Back As Single
        Dim sngYTranslate_Back As Single
        Dim sngXTranslate_Forward As Single
        Dim sngYTranslate_Forward As Single
        Dim sngEndPointTranslate_X As Single
        Dim sngEndPointTranslate_Y As Single
        Dim sngStartPointTranslate_X As Single
        Dim sngStartPointTranslate_Y As Single
        Dim sngAdditionalCharSpace As Single


        arrChars = pstrText.ToCharArray
        sngAdditionalCharSpace = 0
        Dim intObjectID As Integer = _cEngineRef.GerberStringCollection.Count + 1

        For intCharCnt = 0 To arrChars.Length - 1
            szTextOutput = arrChars(intCharCnt)
            tmpGerberStrokeColl.Clear()
            tmpGerberStrokeColl = _cEngineRef.CouponFont.Generate_Lines_For_Character(szTextOutput)

            sngAdditionalCharSpace = (CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextAdditionalCharSpacing) * intCharCnt

            For Each GerberLineSegment As CGerberCharFontLine In tmpGerberStrokeColl

                ' 24 − X mirrors each glyph about font X 12, so coordinates from 0 to 24 stay
                ' within 0 to 24.
                GerberLineSegment.StartPoint = New Point(-GerberLineSegment.StartPoint.X + 24, GerberLineSegment.StartPoint.Y)
                GerberLineSegment.EndPoint = New Point(-GerberLineSegment.EndPoint.X + 24, GerberLineSegment.EndPoint.Y)

                'Rotate/Scale Font to get the correct measurement
                'Perform Scale Here
                sngStartPointTranslate_X = GerberLineSegment.StartPoint.X * sngScaleFactor
                sngStartPointTranslate_Y = GerberLineSegment.StartPoint.Y * sngScaleFactor
                sngEndPointTranslate_X = GerberLineSegment.EndPoint.X * sngScaleFactor
                sngEndPointTranslate_Y = GerberLineSegment.EndPoint.Y * sngScaleFactor
                GerberLineSegment.StartPoint = New PointF(sngStartPointTranslate_X, sngStartPointTranslate_Y)
                GerberLineSegment.EndPoint = New PointF(sngEndPointTranslate_X, sngEndPointTranslate_Y)

                sngXTranslate_Forward = GerberLineSegment.StartPoint.X + ppntOrigin.X + sngAdditionalCharSpace
                sngYTranslate_Forward = GerberLineSegment.StartPoint.Y + ppntOrigin.Y
                sngXTranslate_Back = GerberLineSegment.EndPoint.X + ppntOrigin.X + sngAdditionalCharSpace
                sngYTranslate_Back = GerberLineSegment.EndPoint.Y + ppntOrigin.Y

                'Perform Translate Here
                GerberLineSegment.StartPoint = New PointF(sngXTranslate_Forward, sngYTranslate_Forward)
                GerberLineSegment.EndPoint = New PointF(sngXTranslate_Back, sngYTranslate_Back)

                GerberStrokeColl.Add(GerberLineSegment)

            Next
        Next

        ' The reversed text, not the caller's text, is stored with the strokes.
        Dim NewGerberString As New CCouponGerberString(pstrText, intObjectID, pintStructureID, peTextType, GerberStrokeColl, CEngineRef.STYLE_ATLAS_DELTA_L_ImpedanceTextStrokeSize, intFinalLayer_Num)
        CEngineRef.AddGerberString_And_Lines(NewGerberString)

    End Sub

    ''' <summary>
    ''' Builds the forward launch's ground area on the launch layer as three rectangular pads around
    ''' index hole 1. It also adds the five launch stitching holes when called for the top layer.
    ''' Positions are fixed offsets from index hole 1 scaled by the unit factor. Each pad is given
    ''' by its centre, found by adding half its size to its lower-left corner. A call for any other
    ''' layer adds nothing, and pass mode adds nothing at all.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles(ByVal pblnSimulationMode As Boolean, ByVal pntIndexHole1 As PointF, _
                                                    ByVal pntIndexHole2 As PointF, ByVal pntIndexHole3 As PointF, _
                                                    ByVal pntIndexHole4 As PointF, ByVal pntStitchingHole_1 As PointF, _
                                                     ByVal pntStitchingHole_2 As PointF, _
                                                     ByVal pntStitchingHole_3 As PointF, _
                                                     ByVal pntStitchingHole_4 As PointF, _
                                                     ByVal pntStitchingHole_5 As PointF, _
                                                     ByVal pintCurrentLayer As Integer, ByVal pintStructureLayer As Integer)


        Dim intLayerNum_FirstSignal As Integer = pintCurrentLayer

        Dim intLayer_LaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        'Ground Contact Area
        Dim sngIndexHoleSize As Single = 0.026F * _cEngineRef.GetUnitsConversionFactor

        ' Stitching holes use this drill size and, like every hole in this class, span the full
        ' stack.
        Dim sngDrillHoleSize As Single = 0.016F * _cEngineRef.GetUnitsConversionFactor
        Dim Hole_Start_End_Layers = Get_DrillHole_StartEnd_Layer()

        If pintCurrentLayer = intLayer_LaunchLayer Then
            Dim Ground_1 As CCouponGroundContactPad
            Dim Ground_2 As CCouponGroundContactPad
            Dim Ground_3 As CCouponGroundContactPad
            Dim pntPad_1, pntPad_2, pntPad_3 As PointF
            Dim sngPad_1_Y_Pos As Single
            Dim sngPad_1_X_Pos As Single
            Dim sng_HorizontalLine_1_Width As Single = 0.04075F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_HorizontalLine_2_Width As Single = 0.117F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_HorizontalLine_2_Y_Pos As Single
            Dim sng_HorizontalLine_2_Height As Single = sng_HorizontalLine_1_Width
            Dim sng_HorizontalLine_2_X_Pos As Single
            Dim sng_VerticalLine_Y_Pos As Single
            Dim sng_VerticalLine_Height As Single = 0.167F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_VerticalLine_X_Pos As Single
            Dim sng_VerticalLine_Width As Single = 0.077F * _cEngineRef.GetUnitsConversionFactor

            'Determine Pad_1 Position
            'HARD CODED
            sngPad_1_X_Pos = pntIndexHole1.X + 0.05379F * _cEngineRef.GetUnitsConversionFactor

            sngPad_1_Y_Pos = pntIndexHole1.Y - 0.03329F * _cEngineRef.GetUnitsConversionFactor
            ' Worked spans relative to index hole 1, in units of the factor. The lower bar covers
            ' Y −0.03329 to 0.00746 and the upper bar 0.09296 to 0.13371. The vertical bar covers
            ' −0.03329 to 0.13371, so its ends meet the outer edges of both bars. All three start
            ' at the same left X, 0.05379 right of the hole.
            pntPad_1 = New PointF(sngPad_1_X_Pos + sng_HorizontalLine_2_Width / 2, sngPad_1_Y_Pos + sng_HorizontalLine_1_Width / 2)

            sng_HorizontalLine_2_X_Pos = sngPad_1_X_Pos
            sng_HorizontalLine_2_Y_Pos = pntIndexHole1.Y + 0.09296F * _cEngineRef.GetUnitsConversionFactor
            pntPad_2 = New PointF(sng_HorizontalLine_2_X_Pos + sng_HorizontalLine_2_Width / 2, sng_HorizontalLine_2_Y_Pos + sng_HorizontalLine_2_Height / 2)

            'Determine Pad_3 Position
            sng_VerticalLine_X_Pos = sngPad_1_X_Pos
            sng_VerticalLine_Y_Pos = sngPad_1_Y_Pos

            pntPad_3 = New PointF(sng_VerticalLine_X_Pos + sng_VerticalLine_Width / 2, sng_VerticalLine_Y_Pos + sng_VerticalLine_Height / 2)
            Ground_1 = New CCouponGroundContactPad(0, pntPad_1, eSHAPE.RECTANGLE, New SizeF(sng_HorizontalLine_2_Width, sng_HorizontalLine_1_Width), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Ground_2 = New CCouponGroundContactPad(0, pntPad_2, eSHAPE.RECTANGLE, New SizeF(sng_HorizontalLine_2_Width, sng_HorizontalLine_2_Height), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Ground_3 = New CCouponGroundContactPad(0, pntPad_3, eSHAPE.RECTANGLE, New SizeF(sng_VerticalLine_Width, sng_VerticalLine_Height), pintCurrentLayer, eORIENTATION.VERTICAL)

            If Not pblnSimulationMode Then
                CEngineRef.AddGroundContactPad(Ground_1)
                CEngineRef.AddGroundContactPad(Ground_2)
                CEngineRef.AddGroundContactPad(Ground_3)
            End If

        End If

        'Add Index Holes To Top Layer

        Dim intTopLayer = _cEngineRef.StackupRef.FirstLayerNumber
        ' These holes go through every layer, so they are added only on the top-layer call; adding
        ' them on each layer would drill the same holes again.
        If pintCurrentLayer = intTopLayer AndAlso Not pblnSimulationMode Then

            ' Add  Launch Stitching Holes
            CEngineRef.AddHole(pntStitchingHole_1, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_2, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_3, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_4, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_5, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)

        End If

    End Sub


    ''' <summary>
    ''' Places one via at ppntPosition. It adds a round signal pad with ID 0 on every layer from the
    ''' start layer to the end layer, in whichever direction they run. Each plane or plane-treated
    ''' mixed layer in that span also gets an anti-pad, and a single drill hole is added. Pass mode
    ''' adds nothing.
    ''' </summary>
    Private Sub Add_Lead_In_Signal_And_Via_Holes(ByVal pblnSimulateMode As Boolean, ByVal ppntPosition As PointF, ByVal pintCurrentLayer As Integer, ByVal pintStructureID As Integer, ByVal pHole_Start_End_Layers As structHOLELAYER_DATA, ByVal sngLoss_SignalPadSize As Single, ByVal sngLoss_AntiPadAdditionalSize As Single, ByVal sngLoss_ViaHoleSize As Single)


        Dim intStartLayer As Integer = pHole_Start_End_Layers.StartLayer
        Dim intEndLayer As Integer = pHole_Start_End_Layers.EndLayer
        Dim blnTopToBottom As Boolean = False

        ' Equal start and end layers leave the direction False, so the step is −1, and the loop
        ' still runs once for that single layer.
        If intStartLayer < intEndLayer Then
            blnTopToBottom = True
        ElseIf intStartLayer > intEndLayer Then
            blnTopToBottom = False
        End If

        Dim intIncrement As Integer
        If blnTopToBottom Then
            intIncrement = 1
        Else
            intIncrement = -1
        End If

        'Add Signal & Antipads
        For intLayerCnt = intStartLayer To intEndLayer Step intIncrement
            If Not pblnSimulateMode Then
                CEngineRef.AddPad_Signal(pintStructureID, 0, ppntPosition, eSHAPE.ROUND, sngLoss_SignalPadSize, intLayerCnt)
                If CEngineRef.IsPlaneLayer(intLayerCnt) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane_By_LayerNum(intLayerCnt) Then
                    ' The anti-pad is the signal pad size plus the extra clearance, so on plane
                    ' layers it is always larger than the pad it surrounds.
                    CEngineRef.AddPad_AntiPad(ppntPosition, eSHAPE.ROUND, 0, sngLoss_SignalPadSize + sngLoss_AntiPadAdditionalSize, intLayerCnt)
                End If
            End If
        Next

        'Add Drill Holes
        Dim intTopLayer As Integer
        Dim intBottomLayer As Integer

        ' AddHole always gets the smaller layer number first, whichever order the span was given
        ' in.
        If pHole_Start_End_Layers.StartLayer > pHole_Start_End_Layers.EndLayer Then
            intTopLayer = pHole_Start_End_Layers.EndLayer
            intBottomLayer = pHole_Start_End_Layers.StartLayer
        Else
            intTopLayer = pHole_Start_End_Layers.StartLayer
            intBottomLayer = pHole_Start_End_Layers.EndLayer
        End If

        If Not pblnSimulateMode Then
            CEngineRef.AddHole(ppntPosition, sngLoss_ViaHoleSize, intTopLayer, intBottomLayer, eHOLE_TYPE.NORMAL)
        End If

    End Sub

    ''' <summary>
    ''' Lays two rows of outer stitching holes, the lower starting at E1 and the upper at F1. Both
    ''' rows step right by 0.0393 units (times the factor) while the lower row's X is at or below
    ''' the right-hand A1 hole's X; the upper row uses the same stopping test. A hole is skipped
    ''' when an outer stitching hole already sits at that exact point. Example with a factor of 1:
    ''' E1 at X 0.5 and the right A1 at 0.6 give holes at 0.5, 0.5393 and 0.5786, and 0.6179 ends
    ''' the loop.
    ''' </summary>
    Private Sub Add_OuterStichingVias(ByVal pntIndexHoleA1_LeftSide As PointF, ByVal pntIndexHoleA1_RightSide As PointF, ByVal pntOuterStichingHole_Lower_E1 As PointF, ByVal pntOuterStichingHole_Upper_F1 As PointF)
        Dim sngUnit As Single = _cEngineRef.GetUnitsConversionFactor

        Dim pblnCont As Boolean
        Dim pntStitchingHole_E As PointF
        Dim pntStitchingHole_F As PointF
        Dim sngStitchingCenterToCenter_Increment As Single
        Dim sngStitchHoleSize As Single
        Dim Hole_Start_End_Layers = Get_DrillHole_StartEnd_Layer()
        sngStitchHoleSize = 0.016F * sngUnit

        sngStitchingCenterToCenter_Increment = 0.0393F * sngUnit

        pntStitchingHole_E = pntOuterStichingHole_Lower_E1
        pntStitchingHole_F = pntOuterStichingHole_Upper_F1

        'Add first two holes
        ' Add  Launch Stitching Holes
        If Not StichingHoleAlreadyExists(pntStitchingHole_E) Then
            CEngineRef.AddHole(pntStitchingHole_E, sngStitchHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
        End If

        If Not StichingHoleAlreadyExists(pntStitchingHole_F) Then
            CEngineRef.AddHole(pntStitchingHole_F, sngStitchHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
        End If

        ' The first pair is already placed, so the loop begins one step to the right.
        pntStitchingHole_E.X = pntStitchingHole_E.X + sngStitchingCenterToCenter_Increment
        pntStitchingHole_F.X = pntStitchingHole_F.X + sngStitchingCenterToCenter_Increment

        pblnCont = True
        While pblnCont = True

            If pntStitchingHole_E.X <= pntIndexHoleA1_RightSide.X Then
                If Not StichingHoleAlreadyExists(pntStitchingHole_E) Then
                    CEngineRef.AddHole(pntStitchingHole_E, sngStitchHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                End If
                If Not StichingHoleAlreadyExists(pntStitchingHole_F) Then
                    CEngineRef.AddHole(pntStitchingHole_F, sngStitchHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                End If
                pntStitchingHole_E.X = pntStitchingHole_E.X + sngStitchingCenterToCenter_Increment
                pntStitchingHole_F.X = pntStitchingHole_F.X + sngStitchingCenterToCenter_Increment
            Else
                pblnCont = False
            End If

        End While

    End Sub

    ''' <summary>
    ''' Scans every hole in the engine. A match needs the exact same centre (PointF equality, no
    ''' tolerance) and the outer stitching type, so a launch or index hole at that point does not
    ''' count. The cost grows with the total hole count and is paid once per candidate hole.
    ''' </summary>
    Private Function StichingHoleAlreadyExists(ByVal ppntStitchingHolePosition As PointF) As Boolean
        Dim blnAlreadyExists As Boolean = False

        For intHoleCount = 0 To CEngineRef.HoleCollection.Count - 1
            If CEngineRef.HoleCollection(intHoleCount).HoleCenterPoint = ppntStitchingHolePosition Then
                If CEngineRef.HoleCollection(intHoleCount).HoleType = eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then
                    blnAlreadyExists = True
                    Exit For
                End If
            End If
        Next

        Return blnAlreadyExists
    End Function

    ''' <summary>
    ''' Start point for one trace of the pair. X is 0.058 units (times the factor) right of the
    ''' signal pad. Y sits half a spacing plus half a width either side of the pair's centre line.
    ''' Example: centre 10, S1 4 and W1 6 give Y 5 for trace 1 and Y 15 for trace 2, so the trace
    ''' edges are S1 apart. Any other whichTrace leaves Y at 0.
    ''' </summary>
    Private Function GetTestTraceStartPosition(ByVal ppntSignalPad As PointF, ByVal pS1 As Single, ByVal pW1 As Single, ByVal psngCentreOfDiffPairY As Single, ByVal whichTrace As Integer) As PointF

        Dim sngX, sngY As Single
        Dim pntReturn As PointF

        sngX = ppntSignalPad.X + (0.058F * _cEngineRef.GetUnitsConversionFactor)

        If whichTrace = 1 Then
            sngY = psngCentreOfDiffPairY - pS1 / 2 - pW1 / 2
        ElseIf whichTrace = 2 Then
            sngY = psngCentreOfDiffPairY + pS1 / 2 + pW1 / 2
        End If

        pntReturn = New PointF(sngX, sngY)
        Return pntReturn

    End Function


    ''' <summary>
    ''' Draws both traces as stem chains. Trace 1 has a horizontal run to index hole A3's right
    ''' edge, then pintNumberOfAngledStems angled stems alternating down and up, then a closing run
    ''' as long as the first. The stems share what is left of psngTraceLength after the two runs,
    ''' each being that remainder divided by the stem count. Trace 2 gets its own first run and stem
    ''' corrections, computed from W1 + S1 and the stem angle. Both end points and the right extent
    ''' are stored for the reverse launch.
    ''' </summary>
    Private Sub Add_Test_Trace_FibreWeaveMode(ByVal pblnSimulateMode As Boolean, ByVal psngTraceLength As Single, ByVal pintStructureID As Integer, ByVal pntIndexHoleA3 As PointF, ByVal psngIndexHoleSize As Single, ByVal pnt_LeadIn_AngledTrace1_End As PointF, ByVal pnt_LeadIn_AngledTrace2_End As PointF, ByVal pintCurrentLayerNum As Integer, ByVal psngW1 As Single, ByVal psngS1 As Single, ByVal psngTrackStemAngle As Single, ByVal pintNumberOfAngledStems As Integer)

        '
        '                PointA1->                     15th_Diagonal
        '                 Horiz_Trace_Half_1____________/\___________⋀_____  <-PointB
        '               |                                      N_O_1  |    ^
        '               |                                             |    |
        '   -Starting   |               E______________  _____        |    | -Finishing
        '    Offset     |                                      W_1____|    | -Offset
        '    to Launch  |   1st_Diagonal                             |    |  From
        '               |_____/\________________________________     |    v   Launch
        '                                                       N_S_1|
        '                                                N_O_1       |
        '                                                 ___________|
        '

        ''Generate N_Daisy Chain Cells along the test trace
        'Stem is a line segment drawn from top left corner to the right. To make the stem, you start at top left
        'and draw a line at X degrees to the right.

        Dim pntStemStart As System.Drawing.PointF
        Dim pntStemEnd As System.Drawing.PointF


        Dim pntLastDiagonalFinishOffset As System.Drawing.PointF
        Dim pntStemEndFinal As System.Drawing.PointF
        Dim pntFirstStemStartingOffset As System.Drawing.PointF

        Dim sngX_OffsetSecondDiagonal As Single
        Dim sngY_OffsetSecondDiagonal As Single

        Dim sngHorizontalTrace_Before_DaisyChain As Single
        Dim sngLastHorizontalTraceX_End As Single
        Dim sngDaisyChainXOffset_After As Single
        Dim sngTestTrace_X_Extent As Single
        Dim sngTestTrace_Y_Extent As Single
        Dim sngTrackLength As Single
        Dim sngFirstHorizTrackLength As Single
        Dim pntFirstHorizTraceStemEnd As PointF

        Dim pntFinish As PointF

        Dim pntFirstHorizTraceFinish_Track2 As PointF

        sngTrackLength = psngTraceLength
        Dim sngThirdDiagonalHorizLineLength As Single
        sngHorizontalTrace_Before_DaisyChain = 0
        Dim sngHorizontalTrace_After_DaisyChain_Track2 As Single = 0


        ' The first run ends at the right edge of index hole A3, half the hole size past its
        ' centre.
        sngLastHorizontalTraceX_End = pntIndexHoleA3.X + psngIndexHoleSize / 2

        Dim intLastStem = 1

        pntFirstHorizTraceStemEnd = New PointF(sngLastHorizontalTraceX_End, pnt_LeadIn_AngledTrace1_End.Y)

        ' In pass mode every AddTrace is skipped, but all points and lengths are still computed.
        If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End, pntFirstHorizTraceStemEnd, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngFirstHorizTrackLength = pntFirstHorizTraceStemEnd.X - pnt_LeadIn_AngledTrace1_End.X
        sngHorizontalTrace_Before_DaisyChain += sngFirstHorizTrackLength

        ' Example: a length of 10 with a first run of 1 leaves 8; with 4 stems each is 2 long, and
        ' Calculate_Angled_Stem_Offets splits that into X and Y steps for the angle.
        Dim sngRemainingTestTraceLength = sngTrackLength - (sngFirstHorizTrackLength * 2)

        sngTestTrace_Y_Extent = sngRemainingTestTraceLength / pintNumberOfAngledStems


        Dim sizeAngleInfo As SizeF
        sizeAngleInfo = Calculate_Angled_Stem_Offets(psngTrackStemAngle, sngTestTrace_Y_Extent)

        sngDaisyChainXOffset_After = sizeAngleInfo.Width
        Dim sngDaisyChainYOffset_After As Single = sizeAngleInfo.Height

        pntFirstStemStartingOffset = pntFirstHorizTraceStemEnd

        intLastStem = 0

        ' intLastStem flips on every stem, so the first stem steps down in Y, the next steps up,
        ' and so on. With an even stem count trace 1 ends back at its starting Y; with an odd
        ' count it ends one step lower.
        For intCount = 0 To pintNumberOfAngledStems - 1

            If intLastStem = 0 Then
                sngDaisyChainYOffset_After = -(sngDaisyChainYOffset_After)
            Else
                sngDaisyChainYOffset_After = Abs(sngDaisyChainYOffset_After)
            End If

            If intCount = pintNumberOfAngledStems - 1 Then
                pntStemEnd = New PointF(pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After, pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After)
            Else
                pntStemEnd = New PointF(pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After, pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After)
            End If

            If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pntFirstStemStartingOffset, pntStemEnd, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
            sngHorizontalTrace_Before_DaisyChain += GetLengthOfAngledTraceStem(pntFirstStemStartingOffset, pntStemEnd)
            pntFirstStemStartingOffset = pntStemEnd

            If intLastStem = 0 Then
                intLastStem = 1
            Else
                intLastStem = 0
            End If
        Next

        ' The closing run reuses the first run's length, so trace 1's horizontal parts match on
        ' both sides of the stems.
        pntStemEndFinal = New PointF(pntFirstStemStartingOffset.X + sngFirstHorizTrackLength, pntFirstStemStartingOffset.Y)
        If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pntFirstStemStartingOffset, pntStemEndFinal, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngTestTrace_X_Extent = pntStemEndFinal.X - pntFirstStemStartingOffset.X
        sngHorizontalTrace_Before_DaisyChain += (pntStemEndFinal.X - pntFirstStemStartingOffset.X)

        pntLastDiagonalFinishOffset = pntFirstStemStartingOffset

        '----------Track 2 Calcs-----------
        pntStemStart = pntStemEnd

        '**Calculate 2nd Track End Position

        'Get Horizontal length
        sizeAngleInfo = Calculate_First_Horiz_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)

        ' Trace 2's first run ends past trace 1's by side A of a triangle built from half the stem
        ' angle and the pair pitch W1 + S1. Its length is then measured from trace 2's own lead-in
        ' end, and that length is reused for trace 2's closing run.
        pntFirstHorizTraceFinish_Track2 = New PointF(pntFirstHorizTraceStemEnd.X + sizeAngleInfo.Width, pnt_LeadIn_AngledTrace2_End.Y)
        sngFirstHorizTrackLength = pntFirstHorizTraceFinish_Track2.X - pnt_LeadIn_AngledTrace2_End.X

        If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End, pntFirstHorizTraceFinish_Track2, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngHorizontalTrace_After_DaisyChain_Track2 += sngFirstHorizTrackLength

        pntFirstStemStartingOffset = pntFirstHorizTraceFinish_Track2


        ' Made positive again so the sign flip in the loop gives trace 2 the same down-first
        ' pattern as trace 1.
        sngDaisyChainYOffset_After = Abs(sngDaisyChainYOffset_After)

        intLastStem = 0

        'AFTER DAISY CHAIN
        For intCount = 0 To pintNumberOfAngledStems - 1

            If intLastStem = 0 Then
                sngDaisyChainYOffset_After = -(sngDaisyChainYOffset_After)
            Else
                sngDaisyChainYOffset_After = Abs(sngDaisyChainYOffset_After)
            End If

            sngThirdDiagonalHorizLineLength = 0

            ' The first stem's end is moved left by side B and shifted in Y by side A of a
            ' triangle. That triangle uses the full stem angle and trace 2's first-run X offset as
            ' its adjacent side.
            If intCount = 0 Then

                sizeAngleInfo = Calculate_First_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle, sizeAngleInfo.Width)
                sngX_OffsetSecondDiagonal = sizeAngleInfo.Width
                sngY_OffsetSecondDiagonal = sizeAngleInfo.Height

                pntStemEnd = New PointF(pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After - sngX_OffsetSecondDiagonal, pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After + sngY_OffsetSecondDiagonal)

                Dim sngLengthOfAngleLineOpp_X = pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After - sngX_OffsetSecondDiagonal - pntFirstStemStartingOffset.X

                Dim sngLengthOfAngleLineAdj_Y = pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After + sngY_OffsetSecondDiagonal - pntFirstStemStartingOffset.Y

                sngThirdDiagonalHorizLineLength = GetAngledStemLength(sngLengthOfAngleLineOpp_X, sngLengthOfAngleLineAdj_Y)

            ElseIf intCount = pintNumberOfAngledStems - 1 Then

                'Calc 15th_07mil_Line_Start
                'NOTE: These 2 values are derived in relation to_04mil_Line_End - NOT NORMAL_Line_End

                sizeAngleInfo = Calculate_Last_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
                ' The last stem ends relative to trace 1's last stem start rather than trace 2's
                ' previous point. It is pulled left by side A and shifted in Y by side B, negated
                ' when this stem steps down. This ties trace 2's end to trace 1's geometry.
                sngX_OffsetSecondDiagonal = sizeAngleInfo.Width
                sngY_OffsetSecondDiagonal = sizeAngleInfo.Height

                If intLastStem = 0 Then
                    sngY_OffsetSecondDiagonal = -(sngY_OffsetSecondDiagonal)
                End If

                pntStemEnd = New PointF(pntLastDiagonalFinishOffset.X - sngX_OffsetSecondDiagonal, pntLastDiagonalFinishOffset.Y + sngY_OffsetSecondDiagonal)
                sngThirdDiagonalHorizLineLength = GetAngledStemLength(pntStemEnd.X - pntFirstStemStartingOffset.X, pntStemEnd.Y - pntFirstStemStartingOffset.Y)

            Else
                ' Middle stems reuse trace 1's X and Y steps, so they run parallel to trace 1's
                ' stems.
                pntStemEnd = New PointF(pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After, pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After)
                sngThirdDiagonalHorizLineLength = GetAngledStemLength(pntFirstStemStartingOffset.X + sngDaisyChainXOffset_After - pntFirstStemStartingOffset.X, pntFirstStemStartingOffset.Y + sngDaisyChainYOffset_After - pntFirstStemStartingOffset.Y)
            End If

            If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pntFirstStemStartingOffset, pntStemEnd, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

            sngHorizontalTrace_After_DaisyChain_Track2 += GetLengthOfAngledTraceStem(pntFirstStemStartingOffset, pntStemEnd)
            pntFirstStemStartingOffset = pntStemEnd
            If intLastStem = 0 Then
                intLastStem = 1
            Else
                intLastStem = 0
            End If
        Next

        ' Trace 2's closing run uses trace 2's own first-run length.
        pntFinish = New PointF(pntFirstStemStartingOffset.X + sngFirstHorizTrackLength, pntFirstStemStartingOffset.Y)
        If Not pblnSimulateMode Then CEngineRef.AddTrace(pintStructureID, pntFirstStemStartingOffset, pntFinish, psngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)

        sngTestTrace_X_Extent = pntFinish.X - pntFirstStemStartingOffset.X
        sngHorizontalTrace_After_DaisyChain_Track2 += sngTestTrace_X_Extent
        pntFirstStemStartingOffset = pntStemEnd

        ' Stored even in pass mode, so the reverse launch still finds the end points. The right
        ' extent follows trace 1 only.
        _pntTestTrace1End_ForDualLaunch = pntStemEndFinal
        _pntTestTrace2End_ForDualLaunch = pntFinish
        _sngMostRecentStructureRight_Extent = pntStemEndFinal.X

    End Sub


    ''' <summary>
    ''' Straight form: both traces run psngTraceLength to the right from their lead-in ends on the
    ''' current layer, with no stems. Example: lead-in ends at X 2 and a length of 5 give ends at X
    ''' 7. The ends are stored, even in pass mode, and the right extent becomes trace 1's end X.
    ''' </summary>
    Private Sub Add_Test_Trace_NonFibreWeaveMode(ByVal pblnSimulateMode As Boolean, ByVal psngTraceLength As Single, ByVal pintStructureID As Integer, ByVal pintCurrentLayerNum As Integer, ByVal sngW1 As Single, _
                                                 ByVal pnt_LeadIn_AngledTrace1_End As PointF, _
                                                 ByVal pnt_LeadIn_AngledTrace2_End As PointF)

        Dim pnt_NormalTrace1_End, pnt_NormalTrace2_End As PointF


        Dim pnt_LeadIn_AngledTrace1_End_Date As PointF = pnt_LeadIn_AngledTrace1_End
        Dim pnt_LeadIn_AngledTrace2_End_Date As PointF = pnt_LeadIn_AngledTrace2_End

        pnt_NormalTrace1_End = New PointF(pnt_LeadIn_AngledTrace1_End_Date.X + psngTraceLength, pnt_LeadIn_AngledTrace1_End_Date.Y)
        pnt_NormalTrace2_End = New PointF(pnt_LeadIn_AngledTrace2_End_Date.X + psngTraceLength, pnt_LeadIn_AngledTrace2_End_Date.Y)

        If Not pblnSimulateMode Then
            CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End_Date, pnt_NormalTrace1_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End_Date, pnt_NormalTrace2_End, sngW1, pintCurrentLayerNum, eTRACETYPE.STRUCTURE_TRACK)
        End If


        _pntTestTrace1End_ForDualLaunch = pnt_NormalTrace1_End
        _pntTestTrace2End_ForDualLaunch = pnt_NormalTrace2_End
        _sngMostRecentStructureRight_Extent = pnt_NormalTrace1_End.X

    End Sub


    ''' <summary>
    ''' Builds the reverse launch in two passes over the layers, from the first layer number to the
    ''' last. Pass one adds the four index holes once on the top layer, anti-pads around them on
    ''' plane layers, ground and stitching per layer, and the two signal pads on the launch layer.
    ''' Pass two works only on the structure's own layer and links the pads to the test trace ends:
    ''' through vias when that layer is inner, directly when it is a surface layer. The right
    ''' extents are updated last.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_Reverse(ByVal pblnSimulateMode As Boolean, ByVal pintStructureID As Integer, ByVal pintStructureIndex As Integer, ByRef pintSignalID As Integer, ByVal pintStructureLayer As Integer, _
                                            ByVal pntSig1_Test_Reverse As PointF, _
                                            ByVal pntSig2_Test_Reverse As PointF, _
                                            ByVal pntIndexHoleA1_Reverse As PointF, _
                                            ByVal pntIndexHoleA2_Reverse As PointF, _
                                            ByVal pntIndexHoleA3_Reverse As PointF, _
                                            ByVal pntIndexHoleA4_Reverse As PointF, ByVal pntStitchingHole_B1_Reverse As PointF, _
                                            ByVal pntStitchingHole_B2_Reverse As PointF, ByVal pntStitchingHole_B3_Reverse As PointF, _
                                            ByVal pntStitchingHole_B4_Reverse As PointF, ByVal pntStitchingHole_B5_Reverse As PointF, _
                                            ByVal pntProbeExit_LeadIn_Via_D1_Reverse As PointF, ByVal pntProbeExit_LeadIn_Via_D2_Reverse As PointF, _
                                            ByVal sngW1 As Single, ByVal sngS1 As Single)

        Dim Hole_Start_End_Layers As structHOLELAYER_DATA
        Dim intTopSignalLayer_Num, intBottomSignalLayer_Num, intLaunchLayer_Num As Integer
        Dim sngLoss_Prb_ExitTraceWidth As Single
        Dim sngLoss_Prb_LeadInTraceWidth As Single
        Dim sngLoss_Test_SignalPadSize As Single
        Dim sngLoss_Test_AntiPadAdditionalSize As Single
        Dim sngLoss_Test_LeadIn_ViaHoleSize As Single
        Dim sngLoss_Test_LeadIn_ViaHoleLayerStart As Single
        Dim sngLoss_Test_LeadIn_ViaHoleLayerEnd As Single
        Dim newHole_Start_End_Layers As structHOLELAYER_DATA
        Dim sngUnitConversionFactor As Single = _cEngineRef.GetUnitsConversionFactor

        Dim intCurrentLayer As Integer
        Dim intCurrentLayer_Anti As Integer
        Dim sngIndexHoleSize As Single

        intTopSignalLayer_Num = _cEngineRef.StackupRef.FirstLayerNumber
        intBottomSignalLayer_Num = _cEngineRef.StackupRef.LastLayerNumber
        ' Uses the same launch-layer rule as the ground-area helpers, so the signal pads and
        ' ground pads land on the same layer.
        intLaunchLayer_Num = GetStructure_LaunchLayer(pintStructureLayer)

        'Loss
        sngLoss_Prb_ExitTraceWidth = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        ' Loss settings are read per structure, so each structure has its own trace widths, pad
        ' size, anti-pad clearance and via span.
        sngLoss_Prb_LeadInTraceWidth = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In
        sngLoss_Test_SignalPadSize = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        sngLoss_Test_AntiPadAdditionalSize = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        sngLoss_Test_LeadIn_ViaHoleSize = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Via_Hole_Size
        sngLoss_Test_LeadIn_ViaHoleLayerStart = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        sngLoss_Test_LeadIn_ViaHoleLayerEnd = CEngineRef.ImpedanceStructuresRef.StructuresUsedColl(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        Hole_Start_End_Layers = Get_DrillHole_StartEnd_Layer()

        ' Generate  Index Holes
        sngIndexHoleSize = 0.041F * sngUnitConversionFactor
        ' Both passes run only when the structure layer is a signal layer or a mixed layer treated
        ' as signal. Otherwise nothing is drawn, but the extents at the end are still updated.
        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal_By_LayerNum(pintStructureLayer) Then

            ' Walks every layer number from the first to the last, so each layer gets one
            ' ground-area call.
            For intLayerCount = intTopSignalLayer_Num To intBottomSignalLayer_Num
                intCurrentLayer = intLayerCount

                If intCurrentLayer = intTopSignalLayer_Num Then
                    If Not pblnSimulateMode Then
                        ' Index Holes
                        CEngineRef.AddHole(pntIndexHoleA1_Reverse, sngIndexHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                        CEngineRef.AddHole(pntIndexHoleA2_Reverse, sngIndexHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                        CEngineRef.AddHole(pntIndexHoleA3_Reverse, sngIndexHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                        CEngineRef.AddHole(pntIndexHoleA4_Reverse, sngIndexHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    End If
                End If

                Dim sngIndexHoleSizeCutout As Single
                ' Example: an index hole of 0.041 units gets a cutout of 0.041 × 1.1 = 0.0451, and
                ' the style's extra anti-pad size is added on top.
                sngIndexHoleSizeCutout = sngIndexHoleSize + sngIndexHoleSize * 0.1

                intCurrentLayer_Anti = intCurrentLayer
                ' Plane and plane-treated mixed layers get a round clearance around each index
                ' hole on that layer.
                If CEngineRef.IsPlaneLayer(intCurrentLayer_Anti) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane_By_LayerNum(intCurrentLayer_Anti) Then
                    'Add pads

                    Dim sngAdditionalAntipadSize_Outer_Layers As Single = CEngineRef.STYLE_ATLAS_DELTA_L_Anti_Pad_Additional_Size

                    If Not pblnSimulateMode Then
                        CEngineRef.AddPad_AntiPad(pntIndexHoleA1_Reverse, eSHAPE.ROUND, 0, sngIndexHoleSizeCutout + sngAdditionalAntipadSize_Outer_Layers, intCurrentLayer_Anti)
                        CEngineRef.AddPad_AntiPad(pntIndexHoleA2_Reverse, eSHAPE.ROUND, 0, sngIndexHoleSizeCutout + sngAdditionalAntipadSize_Outer_Layers, intCurrentLayer_Anti)
                        CEngineRef.AddPad_AntiPad(pntIndexHoleA3_Reverse, eSHAPE.ROUND, 0, sngIndexHoleSizeCutout + sngAdditionalAntipadSize_Outer_Layers, intCurrentLayer_Anti)
                        CEngineRef.AddPad_AntiPad(pntIndexHoleA4_Reverse, eSHAPE.ROUND, 0, sngIndexHoleSizeCutout + sngAdditionalAntipadSize_Outer_Layers, intCurrentLayer_Anti)
                    End If
                End If


                ' Generate Ground Contact Area & Test Trace
                GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(pblnSimulateMode, pntIndexHoleA1_Reverse, pntIndexHoleA2_Reverse, pntIndexHoleA3_Reverse, pntIndexHoleA4_Reverse, pntStitchingHole_B1_Reverse, pntStitchingHole_B2_Reverse, pntStitchingHole_B3_Reverse, pntStitchingHole_B4_Reverse, pntStitchingHole_B5_Reverse, intCurrentLayer, pintStructureLayer)

                Dim sngSignalPadSize As Single = 0.026F * sngUnitConversionFactor
                ' Generate  Signals
                If intLaunchLayer_Num = intCurrentLayer Then
                    If Not pblnSimulateMode Then
                        CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSig1_Test_Reverse, eSHAPE.ROUND, sngSignalPadSize, intLaunchLayer_Num)
                        ' pintSignalID is ByRef, so the two pads get consecutive IDs and the new
                        ' value carries back to the caller's next line.
                        pintSignalID += 1
                        CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSig2_Test_Reverse, eSHAPE.ROUND, sngSignalPadSize, intLaunchLayer_Num)
                        If CEngineRef.StackupRef.GetLayerType_ByNumber(intLaunchLayer_Num) = eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane_By_LayerNum(intLaunchLayer_Num) Then
                            CEngineRef.AddPad_AntiPad(pntSig1_Test_Reverse, eSHAPE.RECTANGLE, pintSignalID, sngSignalPadSize, intLaunchLayer_Num)
                            CEngineRef.AddPad_AntiPad(pntSig2_Test_Reverse, eSHAPE.RECTANGLE, pintSignalID + 1, sngSignalPadSize, intLaunchLayer_Num)
                        End If
                    End If

                End If

            Next intLayerCount
        End If

        ' Generate Coupon Lead-ins
        Dim pntProbeExit_LeadIn_Via_D1 As PointF
        Dim pntProbeExit_LeadIn_Via_D2 As PointF
        Dim pntTraceOneEnd As PointF
        Dim pntTraceTwoEnd As PointF

        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal_By_LayerNum(pintStructureLayer) Then
            For intLayerCount = intTopSignalLayer_Num To intBottomSignalLayer_Num
                intCurrentLayer = intLayerCount

                If pintStructureLayer = intCurrentLayer Then
                    ' An inner structure layer needs vias at D1 and D2 over the structure's own
                    ' via layer range. Probe exit traces then run on the launch layer from the
                    ' signal pads to the vias. Lead-in traces run on the structure layer from the
                    ' stored test trace ends to the same vias.
                    If intCurrentLayer > intTopSignalLayer_Num AndAlso intCurrentLayer < intBottomSignalLayer_Num Then
                        newHole_Start_End_Layers.StartLayer = sngLoss_Test_LeadIn_ViaHoleLayerStart
                        newHole_Start_End_Layers.EndLayer = sngLoss_Test_LeadIn_ViaHoleLayerEnd
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D1_Reverse, pintStructureLayer, pintStructureID, newHole_Start_End_Layers, sngLoss_Test_SignalPadSize, sngLoss_Test_AntiPadAdditionalSize, sngLoss_Test_LeadIn_ViaHoleSize)
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D2_Reverse, pintStructureLayer, pintStructureID, newHole_Start_End_Layers, sngLoss_Test_SignalPadSize, sngLoss_Test_AntiPadAdditionalSize, sngLoss_Test_LeadIn_ViaHoleSize)

                        pntProbeExit_LeadIn_Via_D1 = New PointF(pntProbeExit_LeadIn_Via_D1_Reverse.X, pntProbeExit_LeadIn_Via_D1_Reverse.Y)
                        pntProbeExit_LeadIn_Via_D2 = New PointF(pntProbeExit_LeadIn_Via_D2_Reverse.X, pntProbeExit_LeadIn_Via_D2_Reverse.Y)

                        If Not pblnSimulateMode Then
                            'Add from index hole to ProbeTrace
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Reverse, pntProbeExit_LeadIn_Via_D1, sngLoss_Prb_ExitTraceWidth, intLaunchLayer_Num, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Reverse, pntProbeExit_LeadIn_Via_D2, sngLoss_Prb_ExitTraceWidth, intLaunchLayer_Num, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        pntTraceOneEnd = New PointF(pntProbeExit_LeadIn_Via_D1_Reverse.X, pntProbeExit_LeadIn_Via_D1_Reverse.Y)
                        pntTraceTwoEnd = New PointF(pntProbeExit_LeadIn_Via_D2_Reverse.X, pntProbeExit_LeadIn_Via_D2_Reverse.Y)

                        If Not pblnSimulateMode Then
                            'Add from probe exit to end of lead_in
                            CEngineRef.AddTrace(pintStructureID, _pntTestTrace1End_ForDualLaunch, pntTraceOneEnd, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, _pntTestTrace2End_ForDualLaunch, pntTraceTwoEnd, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If


                        ' When the launch layer is a plane, two rectangular anti-pads are cut side
                        ' by side, the second one a full width to the left. In units of the factor
                        ' the size is 0.117 − 0.077 = 0.04 wide and 0.167 − 2 × 0.04075 = 0.0855
                        ' high. The first is centred 0.0197 above signal pad 1.
                        If CEngineRef.IsPlaneLayer(intLaunchLayer_Num) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane_By_LayerNum(intLaunchLayer_Num) Then

                            Dim sng_HorizontalLine_1_Height As Single = 0.04075F * _cEngineRef.GetUnitsConversionFactor
                            Dim sng_HorizontalLine_2_Width As Single = 0.117F * _cEngineRef.GetUnitsConversionFactor
                            Dim sng_VerticalLine_Width As Single = 0.167F * _cEngineRef.GetUnitsConversionFactor
                            Dim sng_VerticalLine_Height As Single = 0.077F * _cEngineRef.GetUnitsConversionFactor

                            Dim sng_AntiPadWidth As Single
                            sng_AntiPadWidth = sng_HorizontalLine_2_Width - sng_VerticalLine_Height
                            Dim sng_AntiPadHeight As Single
                            sng_AntiPadHeight = sng_VerticalLine_Width - sng_HorizontalLine_1_Height * 2

                            Dim pntAntiPadLocation As New PointF(pntSig1_Test_Reverse.X, pntSig1_Test_Reverse.Y + 0.0394 * sngUnitConversionFactor / 2)

                            If Not pblnSimulateMode Then
                                'Go from trace 1 to trace 2, using trace 1 location as starting point
                                CEngineRef.AddPad_AntiPad(pntAntiPadLocation, eSHAPE.RECTANGLE, pintSignalID, New SizeF(sng_AntiPadWidth, sng_AntiPadHeight), intLaunchLayer_Num)
                                pntAntiPadLocation.X = pntAntiPadLocation.X - sng_AntiPadWidth
                                CEngineRef.AddPad_AntiPad(pntAntiPadLocation, eSHAPE.RECTANGLE, pintSignalID, New SizeF(sng_AntiPadWidth, sng_AntiPadHeight), intLaunchLayer_Num)
                            End If

                        End If
                    ElseIf pintStructureLayer = intTopSignalLayer_Num OrElse pintStructureLayer = intBottomSignalLayer_Num Then

                        ' On a surface structure layer no via is needed. The pad-to-D segments and
                        ' the D-to-trace-end segments are all drawn on that layer with the lead-in
                        ' width.
                        Dim pntProbeExitTraceProbeExitEnd_12mils_1 As PointF
                        Dim pntProbeExitTraceProbeExitEnd_12mils_2 As PointF

                        pntProbeExitTraceProbeExitEnd_12mils_1 = pntProbeExit_LeadIn_Via_D1_Reverse
                        pntProbeExitTraceProbeExitEnd_12mils_2 = pntProbeExit_LeadIn_Via_D2_Reverse

                        If Not pblnSimulateMode Then
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Reverse, pntProbeExitTraceProbeExitEnd_12mils_1, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Reverse, pntProbeExitTraceProbeExitEnd_12mils_2, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If


                        Dim sngAvg_Signal_Y_Value As Single
                        sngAvg_Signal_Y_Value = pntSig1_Test_Reverse.Y + (pntSig2_Test_Reverse.Y - pntSig1_Test_Reverse.Y) / 2

                        Dim sngToBeGeneratedPadHeight As Single = sngW1 + sngS1
                        Dim pntTrace1End As PointF
                        Dim pntTrace2End As PointF

                        pntTrace1End = _pntTestTrace1End_ForDualLaunch
                        pntTrace2End = _pntTestTrace2End_ForDualLaunch

                        If Not pblnSimulateMode Then
                            'Add Trace to probe exit from the left
                            CEngineRef.AddTrace(pintStructureID, pntProbeExitTraceProbeExitEnd_12mils_1, pntTrace1End, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntProbeExitTraceProbeExitEnd_12mils_2, pntTrace2End, sngLoss_Prb_LeadInTraceWidth, intCurrentLayer, eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                    End If
                End If

            Next intLayerCount
        End If

        ' The reverse A1 hole's right edge becomes the latest right extent, which
        ' CalculateStartPositionFor2InchTest reads when placing the short line.
        _sngMostRecentStructureRight_Extent = pntIndexHoleA1_Reverse.X + (sngIndexHoleSize / 2)
        ' This extent only grows, so after the run it holds the furthest reverse launch edge.
        If _sngMostRecentStructureRight_Extent >= _sngCouponRight_Extent Then _sngCouponRight_Extent = _sngMostRecentStructureRight_Extent

    End Sub

    ''' <summary>
    ''' Mirror of the forward ground-area helper for the reverse launch. The same three bars are
    ''' placed 0.170791 units (times the factor) left of index hole 1, with the vertical bar at the
    ''' right end of the horizontal bars instead of the left. Stitching holes are again added only
    ''' for the top layer and pads only for the launch layer. Pass mode adds nothing.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(ByVal pblnSimulateMode As Boolean, ByVal pntIndexHole1 As PointF, ByVal pntIndexHole2 As PointF, ByVal pntIndexHole3 As PointF, ByVal pntIndexHole4 As PointF, ByVal pntStitchingHole_1 As PointF, ByVal pntStitchingHole_2 As PointF, ByVal pntStitchingHole_3 As PointF, ByVal pntStitchingHole_4 As PointF, ByVal pntStitchingHole_5 As PointF, ByVal pintCurrentLayer As Integer, ByVal pintStructureLayer As Integer)


        Dim intLayerNum_FirstSignal As Integer = pintCurrentLayer

        Dim intLayer_LaunchLayer As Integer = GetStructure_LaunchLayer(pintStructureLayer)

        'Ground Contact Area

        Dim sngDrillHoleSize As Single = 0.016F * _cEngineRef.GetUnitsConversionFactor
        Dim Hole_Start_End_Layers = Get_DrillHole_StartEnd_Layer()

        If pintCurrentLayer = intLayer_LaunchLayer Then
            Dim Ground_1 As CCouponGroundContactPad
            Dim Ground_2 As CCouponGroundContactPad
            Dim Ground_3 As CCouponGroundContactPad
            Dim pntPad_1, pntPad_2, pntPad_3 As PointF
            Dim sngPad_1_Y_Pos As Single
            Dim sngPad_1_X_Pos As Single
            Dim sng_HorizontalLine_1_Width As Single = 0.04075F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_HorizontalLine_2_Width As Single = 0.117F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_HorizontalLine_2_Y_Pos As Single
            Dim sng_HorizontalLine_2_Height As Single = sng_HorizontalLine_1_Width
            Dim sng_HorizontalLine_2_X_Pos As Single
            Dim sng_VerticalLine_Y_Pos As Single
            Dim sng_VerticalLine_Height As Single = 0.167F * _cEngineRef.GetUnitsConversionFactor
            Dim sng_VerticalLine_X_Pos As Single
            Dim sng_VerticalLine_Width As Single = 0.077F * _cEngineRef.GetUnitsConversionFactor

            'Determine Pad_1 Position
            'HARD CODED
            sngPad_1_X_Pos = pntIndexHole1.X - ((0.170791F * _cEngineRef.GetUnitsConversionFactor))
            sng_HorizontalLine_2_X_Pos = sngPad_1_X_Pos
            ' Worked X relative to the bars' left edge: the horizontal bars span 0 to 0.117, and
            ' the vertical bar starts at 0.117 − 0.077 = 0.04, so all three end at 0.117.
            sng_VerticalLine_X_Pos = (sngPad_1_X_Pos + ((0.117F * _cEngineRef.GetUnitsConversionFactor) - (0.077F * _cEngineRef.GetUnitsConversionFactor)))
            sngPad_1_Y_Pos = pntIndexHole1.Y - 0.03329F * _cEngineRef.GetUnitsConversionFactor
            ' The centres use the literal sizes, which equal the sizes declared above.
            pntPad_1 = New PointF(sngPad_1_X_Pos + (0.117F * _cEngineRef.GetUnitsConversionFactor) / 2, sngPad_1_Y_Pos + (0.04075F * _cEngineRef.GetUnitsConversionFactor) / 2)
            sng_HorizontalLine_2_Y_Pos = pntIndexHole1.Y + 0.09296F * _cEngineRef.GetUnitsConversionFactor
            pntPad_2 = New PointF(sng_HorizontalLine_2_X_Pos + (0.117F * _cEngineRef.GetUnitsConversionFactor) / 2, sng_HorizontalLine_2_Y_Pos + (0.04075F * _cEngineRef.GetUnitsConversionFactor) / 2)

            sng_VerticalLine_Y_Pos = sngPad_1_Y_Pos
            pntPad_3 = New PointF(sng_VerticalLine_X_Pos + (0.077F * _cEngineRef.GetUnitsConversionFactor) / 2, sng_VerticalLine_Y_Pos + (0.167F * _cEngineRef.GetUnitsConversionFactor) / 2)
            Ground_1 = New CCouponGroundContactPad(0, pntPad_1, eSHAPE.RECTANGLE, New SizeF(sng_HorizontalLine_2_Width, sng_HorizontalLine_1_Width), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Ground_2 = New CCouponGroundContactPad(0, pntPad_2, eSHAPE.RECTANGLE, New SizeF(sng_HorizontalLine_2_Width, sng_HorizontalLine_2_Height), pintCurrentLayer, eORIENTATION.HORIZONTAL)
            Ground_3 = New CCouponGroundContactPad(0, pntPad_3, eSHAPE.RECTANGLE, New SizeF(sng_VerticalLine_Width, sng_VerticalLine_Height), pintCurrentLayer, eORIENTATION.VERTICAL)

            If Not pblnSimulateMode Then
                CEngineRef.AddGroundContactPad(Ground_1)
                CEngineRef.AddGroundContactPad(Ground_2)
                CEngineRef.AddGroundContactPad(Ground_3)
            End If


        End If

        'Add Index Holes To Top Layer

        Dim intTopLayer = _cEngineRef.StackupRef.FirstLayerNumber
        If pintCurrentLayer = intTopLayer AndAlso Not pblnSimulateMode Then

            ' Add  Launch Stitching Holes
            CEngineRef.AddHole(pntStitchingHole_1, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_2, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_3, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_4, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_5, sngDrillHoleSize, Hole_Start_End_Layers.StartLayer, Hole_Start_End_Layers.EndLayer, eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)

        End If

    End Sub

    'Angles And Offset Calculations
    Private Function Calculate_Angled_Stem_Offets(ByVal psngAngle As Single, ByVal psngAngledStemLength As Single) As SizeF
        '       ^y_axis
        '       | _____ psngAngledStemLength for psngAngle
        '       |/    |
        '       /-----
        '      /
        ' x_axis
        'NOTE: Need to manually specify the angle from the 7th to the 1st
        '      digit, as ther can be myltiple possibles solutions.
        '      i.e. a 1 degree angle can have a 45 degree angle opposite
        '           side or an 89 degree angle solution
        '       If for example you specifiy an 80 degree angle, only a solution of 1 degree can exist
        Dim sizeReturn As SizeF
        Dim objTrig2 As New CTrig2


        ' Solves a right triangle from angle A and hypotenuse. Width takes side B and Height takes
        ' side A; the stem code uses Width as the X step and Height as the Y step.
        objTrig2.Calc_Triangle_With_AngleA_HypSideC(psngAngle, psngAngledStemLength)
        sizeReturn.Width = objTrig2.Get_SideB
        sizeReturn.Height = objTrig2.Get_SideA

        Return sizeReturn

    End Function


    ''' <summary>
    ''' Length of a drawn segment, taken as the hypotenuse of its X difference and absolute Y
    ''' difference. The X difference is used as it stands. Example: from (0, 0) to (3, −4) the sides
    ''' are 4 and 3, giving a length of 5.
    ''' </summary>
    Private Function GetLengthOfAngledTraceStem(ByVal pntStart As PointF, ByVal pntEnd As PointF) As Single
        Dim sngAdjacent As Single
        Dim sngOpposite As Single
        Dim sngHypoteneuse As Single
        Dim objTrig2 As New CTrig2

        sngAdjacent = (pntEnd.X - pntStart.X)
        sngOpposite = Abs(pntEnd.Y - pntStart.Y)
        ' NOTE: function get_sides returns a SINGLE
        objTrig2.Calc_Triangle_With_a_And_b_Sides(sngOpposite, sngAdjacent)
        sngHypoteneuse = objTrig2.Get_SideC_Hypotenuse
        Return sngHypoteneuse

    End Function

    ''' <summary>
    ''' Solves a right triangle from angle A and adjacent side B, returning side A as Width and side
    ''' B as Height. Trace 2's first run uses only Width, with half the stem angle and W1 + S1 as
    ''' side B.
    ''' </summary>
    Private Function Calculate_First_Horiz_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF
        '                ^y_axis
        '                |           /  W1_1st_Normal_Line_Start + S1_04mil_Line_End_Y
        '                |          /-| psngAngle
        '  _1st_18th_End/_______\_/__| psngAdjacent
        ' J_NORMAL_Line / psngAngle
        '              / /
        '         x_axis
        ' NOTE: Need to manually specify the angle from the 7th to the 1st
        '      digit, as ther can be myltiple possibles solutions.
        '      i.e. a 1 degree angle can have a 45 degree angle opposite
        '           side or an 89 degree angle solution
        '       If for example you specifiy an 80 degree angle, only a solution of 1 degree can exist
        Dim sizeReturn As SizeF
        Dim objTrig2 As New CTrig2

        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        sizeReturn.Width = objTrig2.Get_SideA
        sizeReturn.Height = objTrig2.Get_SideB

        Return sizeReturn

    End Function

    ''' <summary>
    ''' Same solve and mapping as Calculate_First_Horiz_Stem_End_Offsets_Track2. The trace code uses
    ''' Width to pull trace 2's last stem end left and Height for its Y shift.
    ''' </summary>
    Private Function Calculate_Last_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF
        '                ^y_axis
        '                |           /  W1_1st_Normal_Line_Start + S1_04mil_Line_End_Y
        '            _____||          /"
        '                ||         /
        '                ||  15th_/07mil
        '                || Line_/ Start_X_Offset
        '                ||       /| psngAngle
        '  _1st_18th_End/_______\_/__| psngAdjacent
        ' J_NORMAL_Line / psngAngle
        '              / /
        '         x_axis
        ' NOTE: Need to manually specify the angle from the 7th to the 1st
        '      digit, as ther can be myltiple possibles solutions.
        '      i.e. a 1 degree angle can have a 45 degree angle opposite
        '           side or an 89 degree angle solution
        '       If for example you specifiy an 80 degree angle, only a solution of 1 degree can exist
        Dim sizeReturn As SizeF
        Dim objTrig2 As New CTrig2

        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        sizeReturn.Width = objTrig2.Get_SideA
        sizeReturn.Height = objTrig2.Get_SideB

        Return sizeReturn

    End Function

    ''' <summary>
    ''' Same angle-and-adjacent solve, but Width is side B and Height is side A. These give the X
    ''' and Y corrections for trace 2's first stem.
    ''' </summary>
    Private Function Calculate_First_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single, ByVal psngAdjacent As Single) As SizeF
        '                ^y_axis
        '                |           /  W1_1st_Normal_Line_Start + S1_04mil_Line_End_Y
        '            _____||          /|
        '                ||   ^ 15th_/07mil_____
        '                || 15th__x /
        '                || offset1/
        '                ||       /| psngAngle
        '  _1st_18th_End/_______\_/  ___ <- psngAdjacent
        ' J_NORMAL_Line / psngAngle
        '              / /
        '         x_axis
        ' NOTE: Need to manually specify the angle from the 7th to the 1st
        '      digit, as ther can be myltiple possibles solutions.
        '      i.e. a 1 degree angle can have a 45 degree angle opposite
        '           side or an 89 degree angle solution
        '       If for example you specifiy an 80 degree angle, only a solution of 1 degree can exist
        Dim sizeReturn As SizeF
        Dim objTrig2 As New CTrig2

        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        sizeReturn.Width = objTrig2.Get_SideB
        sizeReturn.Height = objTrig2.Get_SideA

        Return sizeReturn

    End Function

    ''' <summary>
    ''' Hypotenuse from the X side as passed and the absolute Y side. It is called only while
    ''' measuring trace 2's stems.
    ''' </summary>
    Private Function GetAngledStemLength(ByVal psngOpposite_X As Single, ByVal psngAdjacent_Y As Single) As Single

        Dim objTrig2 As New CTrig2


        objTrig2.Calc_Triangle_With_a_And_b_Sides(psngOpposite_X, Abs(psngAdjacent_Y))
        Return objTrig2.Get_SideC_Hypotenuse

    End Function

    ''' <summary>
    ''' Closes the boundary with four segments, from (0, 0) to (width, 0) to (width, height) to (0,
    ''' height) and back, all read from CouponSize. Call it only after Generate_CouponSize.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        CEngineRef.AddCouponOutline(New PointF(0, 0), New PointF(CEngineRef.CouponSize.Width, 0))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(0, CEngineRef.CouponSize.Height), New PointF(0, 0))

    End Sub

    ''' <summary>
    ''' Sets CouponSize and decides CouponTooShort. With auto width off, the configured length and
    ''' width are used as given. With it on, the width becomes the top extent plus the
    ''' first-structure Y offset and is also written back to the engine's style width. Example: a
    ''' top extent of 1.2 and an offset of 0.3 give a width of 1.5. Either way the coupon is too
    ''' short when the furthest reverse launch edge passes the configured length.
    ''' </summary>
    Private Sub Generate_CouponSize()

        Dim sngBackBoard_Height As Single
        Dim sngMostRecentStructureTop_Extent_By_Offset As Single

        sngMostRecentStructureTop_Extent_By_Offset = _sngMostRecentStructureTop_Extent + CEngineRef.STYLE_ATLAS_DELTA_L_FirstStructureOffset.Y

        ' In the SizeF the configured length is X and the configured width is Y.
        If CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_AutoWidth = False Then
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length, CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Width)

            If _sngCouponRight_Extent > CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If
        ElseIf CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_AutoWidth = True Then
            CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length = CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length
            CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Width = sngMostRecentStructureTop_Extent_By_Offset
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length, CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Width)

            If _sngCouponRight_Extent > CEngineRef.STYLE_ATLAS_DELTA_L_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If

        End If


    End Sub

    ''' <summary>
    ''' Reports only the too-short condition decided by the last Generate; before any Generate the
    ''' list comes back empty. The returned collection is this instance's own, cleared on each call.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection

        Dim blnErrorFound As Boolean = False

        _ErrorColl.Clear()

        ' Error Type 1 : Coupon too short
        If _blnCouponTooShort Then
            Dim objError As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(objError)
        End If

        Return _ErrorColl

    End Function

    ''' <summary>
    ''' Adds the first-structure Y offset to the top extent, as Generate_CouponSize does for auto width.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single

        ' Reads the top extent left by the latest Generate and changes no state. Before any
        ' Generate it returns just the offset.
        Return _sngMostRecentStructureTop_Extent + CEngineRef.STYLE_ATLAS_DELTA_L_FirstStructureOffset.Y

    End Function


End Class
