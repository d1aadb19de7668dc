' Builds the layout of one delta-L impedance test coupon in the coupon engine. Generate walks the
' engine's structure list and, for each regular differential pair marked for generation, stacks
' two or three test lines (10, 5 and optionally 2 length units) down the coupon. Each line has a
' probe launch, the differential test traces, a mirrored reverse launch and two rows of outer
' stitching holes. The coupon is then sized from the extents those lines recorded, and planes,
' outline, user text, thieving and antitrace sorting are added. Private fields carry trace end
' points and extents from one step to the next, so the call order inside Generate matters, and
' CheckForErrors is only meaningful after Generate has run.
Imports ControlledImpedanceStructures
Imports StackLayerData
Imports StringTools
Imports System.Math
''' <summary>
''' The class keeps no geometry of its own. Every pad, hole, trace, antipad, string and outline it
''' creates is handed to the engine behind CEngineRef. Its fields only link one generation step to
''' the next, for example the trace ends that the reverse launch connects to.
''' </summary>
Public NotInheritable Class CStyleEngine_Style_ATLAS_DELTA_L_3

    ''' <summary>
    ''' Set once by the constructor and read by nearly every method. A Nothing engine makes Generate
    ''' fail on its first member access with a NullReferenceException.
    ''' </summary>
    Private ReadOnly _cEngineRef As CCouponEngine

    ''' <summary>
    ''' Grows to the largest Y of index hole A2 seen across the lines of a run. Generate_CouponSize
    ''' and Get_AutoWidth_Size add the first-structure Y offset to it to get the automatic coupon
    ''' width.
    ''' </summary>
    Private _sngMostRecentStructureTop_Extent As Single = 0.0 'Only used in determining coupon size
    ''' <summary>
    ''' This is overwritten, not maximised. The trace methods set it to the X where trace 1 ends,
    ''' then the reverse launch sets it to the right edge of its A1 hole.
    ''' CalculateStartPositionFor2InchTest reads it straight after the medium line, so at that
    ''' moment it holds the medium line's reverse-launch edge.
    ''' </summary>
    Private _sngMostRecentStructureRight_Extent As Single
    ''' <summary>
    ''' This field is cleared at the start of Generate, so it keeps the largest right extent of the
    ''' current run only.
    ''' </summary>
    Private _sngCouponRight_Extent As Single 'this will not change unless the rightmost extent of a structure is larger than previous right most extents 
    ''' <summary>
    ''' Written by whichever trace method drew the current line and read by
    ''' Add_Test_LaunchPads_Reverse. The traces must therefore be drawn before the reverse launch of
    ''' the same line. If no trace was drawn, the reverse launch connects to the ends left by the
    ''' previous line, or to (0,0) on the first.
    ''' </summary>
    Private _pntTestTrace1End_ForDualLaunch As PointF
    Private _pntTestTrace2End_ForDualLaunch As PointF
    ''' <summary>
    ''' Set only by Generate_CouponSize. Until Generate has run it keeps its initial False, so
    ''' CheckForErrors reports nothing.
    ''' </summary>
    Private _blnCouponTooShort As Boolean = False

    ''' <summary>
    ''' One instance is reused. CheckForErrors clears and refills it, so a caller holding an earlier
    ''' result sees it change on the next call.
    ''' </summary>
    Private ReadOnly _ErrorColl As New CCouponError_Collection 'An error list that will be filled (returned) by this class when the 'CheckForErrors' function is run

    ''' <summary>
    ''' Assembly.Load runs when the object is constructed. If the named assembly cannot be located,
    ''' construction itself fails with a FileNotFoundException rather than the later string lookups.
    ''' </summary>
    Private ReadOnly _myResources As Reflection.Assembly = System.Reflection.Assembly.Load("LocalizationResource")
    Private ReadOnly _locStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponEngineStrings", _myResources)
    ''' <summary>
    ''' CheckForErrors looks up both the problem text and the suggested solution text in this
    ''' resource by key.
    ''' </summary>
    Private ReadOnly _locErrorStringResource As New System.Resources.ResourceManager("LocalizationResource.CouponErrorStrings", _myResources)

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
    ''' Returns the last value written, not the largest. After a full Generate it is the right edge
    ''' of the final line's reverse launch.
    ''' </summary>
    Public ReadOnly Property StructuresRightExtent As Single
        Get
            Return _sngMostRecentStructureRight_Extent
        End Get
    End Property

    ''' <summary>
    ''' No type is declared, so the property is typed Object and returns the Single boxed.
    ''' </summary>
    Public ReadOnly Property StructuresTopExtent
        Get
            Return _sngMostRecentStructureTop_Extent
        End Get
    End Property

    ''' <summary>
    ''' Selects the track length (10, 5 or 2 times the units factor) in
    ''' Generate_Differential_DELTA_L3_Structure. It also selects which fibre-weave angle and
    ''' segment-count settings Add_Test_LaunchPads_And_Traces reads.
    ''' </summary>
    Public Enum eDELTA_L_LINE_TYPE As Integer
        Long_Line = 0
        Medium_Line = 1
        Short_Line = 2
    End Enum

    ''' <summary>
    ''' ByRef on a class-typed parameter only allows the callee to replace the caller's variable.
    ''' The constructor just stores the reference, so it behaves as a normal by-value reference.
    ''' </summary>
    Public Sub New(ByRef a_CEngRef As CCouponEngine)
        'Overclass reference
        _cEngineRef = a_CEngRef
    End Sub

    ''' <summary>
    ''' The order of steps is required. The probe footprint must exist before structures read its
    ''' offsets. Structures must be generated before Generate_CouponSize, which reads the extents
    ''' they leave. CouponSize must be set before planes, outline and text, which are placed from
    ''' it. Sorting and disabling incompatible structures come last.
    ''' </summary>
    Public Sub Generate()

        'Set the Current Style
        CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L

        'Generate the ATLAS_DELTA_L3 2 or 3 Line Style

        'First clear the most recent structure top extent to zero
        _sngMostRecentStructureTop_Extent = 0.0
        ' The top, most recent right and coupon right extents are all reset here, so
        ' CouponTooShort reflects only the structures of this run.
        _sngMostRecentStructureRight_Extent = 0.0
        _sngCouponRight_Extent = 0.0

        'Generate the ATLAS_DELTA_L3 Probe Footprint for this coupon
        CEngineRef.Probe.Generate_ATLAS_DELTA_L3_ProbeFootprint()

        ' The running signal ID is passed ByRef through every line and launch. Each launch raises
        ' it, so IDs continue across lines and structures from a start of 1.
        Dim intStructureCount As Integer = 1
        ' This point acts as the layout cursor. It is passed ByRef down to the line generators,
        ' which move it down one row per line and reset X after the structure, so successive
        ' structures stack downward.
        Dim pntFirstStructureOffset As New PointF(CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X, CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y)

        intStructureCount = 1

        '--------------------------------------------------------------------------------------------
        'Structure_2_Differential
        '--------------------------------------------------------------------------------------------

        For intCount = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            ' The loop index doubles as the structure index. The nested methods read Structure_W1,
            ' Structure_S1, the loss settings and the ID from StructuresUsedList at this same
            ' position.
            Dim objStruct As CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(intCount)
            If CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).ToBeGenerated Then
                Dim eStructureType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).Structure_MainType
                Dim intSingleLayerNumber As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(intCount).SignalLayer1
                Dim intHorizSectionLayerNum As Object = GetStructure_LaunchLayer(intSingleLayerNumber)
                '--------------------------------------------------------------------------------------------
                'Structure_2_Differential
                '--------------------------------------------------------------------------------------------
                If CStructuresMain.IsTypeOnlyRegularDifferential(eStructureType).Item1 Then
                    'A differential structure on the first or last layer is only generated
                    'when that layer is a signal layer (or a mixed layer processed as signal)
                    '-----------------------------------------------------------------------------------------
                    If intSingleLayerNumber = _cEngineRef.StackupRef.FirstLayerNumber OrElse intSingleLayerNumber = _cEngineRef.StackupRef.LastLayerNumber Then
                        ' A differential pair on a surface layer that is neither a signal layer
                        ' nor a mixed layer treated as signal is skipped here. It is also not
                        ' added to the incompatible list.
                        If _cEngineRef.IsSignalLayer(intSingleLayerNumber) OrElse _cEngineRef.IsMixedLayerProcessedAsSignal(intSingleLayerNumber) Then
                            Generate_Differential_DELTA_L_Structures_2_OR_3_Line(intStructureCount, intCount, pntFirstStructureOffset, intSingleLayerNumber)
                            '-----------------------------------------------------------------------------------------
                        End If
                    Else
                        ' Inner-layer pairs are passed on without a layer-type test here.
                        ' Add_Test_LaunchPads_And_Traces and Add_Test_LaunchPads_Reverse check for
                        ' a signal layer themselves. The outer stitching holes are still added,
                        ' because Generate_Differential_DELTA_L3_Structure does not test the
                        ' layer.
                        Generate_Differential_DELTA_L_Structures_2_OR_3_Line(intStructureCount, intCount, pntFirstStructureOffset, intSingleLayerNumber)
                    End If
                Else
                    'It is not a regular Differential structure
                    _cEngineRef.IncompatibleStructuresList.Add(New CUnGeneratedStructure(intCount,
                            objStruct.Structure_ID,
                            objStruct.Structure_Name,
                            objStruct.SignalLayer1,
                            CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_Diff_StructuresForThisStyle))
                End If
            End If
        Next

        ' Must run after the structure loop, because it reads the top and right extents that loop
        ' recorded. It must also run before the plane loop and the outline, which take their
        ' dimensions from CouponSize.
        Generate_CouponSize()
        '-------------------------

        'Add planes
        For intCount = 0 To CEngineRef.StackupRef.LayersList.Count - 1
            If CEngineRef.StackupRef.LayersList(intCount).LayerType = CConstants.eLAYERTYPE.PLANE OrElse
                CEngineRef.IsMixedLayerProcessedAsPlane(CEngineRef.StackupRef.LayersList(intCount).LayerNumber) = True Then
                ' The plane height is the coupon height minus the cutback on both edges, centred
                ' vertically. For example, height 1.0 and cutback 0.02 give a 0.96-high plane
                ' centred at Y 0.5.
                Dim Plane_Height As Single = CEngineRef.CouponSize.Height - CEngineRef.PowerPlane_Edge_Cutback * 2
                Dim pnt_Outline_Left As New PointF(0.0 + CEngineRef.PowerPlane_Edge_Cutback, CEngineRef.CouponSize.Height / 2)
                ' The right reference sits two cutbacks in from the coupon width, e.g. width 12
                ' and cutback 0.02 give X 11.96.
                Dim pnt_Outline_Right As New PointF(CEngineRef.CouponSize.Width - (CEngineRef.PowerPlane_Edge_Cutback * 2), CEngineRef.CouponSize.Height / 2)
                ' The expression left.X + (right.X - left.X) reduces to right.X. With the numbers
                ' above the length passed to AddPlane is 11.96.
                Dim sngPlaneLength As Single = (pnt_Outline_Left.X + (pnt_Outline_Right.X - pnt_Outline_Left.X))
                CEngineRef.AddPlane(pnt_Outline_Left, pnt_Outline_Right, Plane_Height, sngPlaneLength, CEngineRef.StackupRef.LayersList(intCount).LayerNumber)
            End If
        Next

        Generate_Coupon_Outline()
        ' The text is measured before it is placed so that it can be centred horizontally on the
        ' coupon.
        Dim szegerberstringTotalSize As SizeF = CEngineRef.GetGerberStringSize_UserDefinedText()

        'This is for all rows 
        Dim ppntOrigin As New PointF(CEngineRef.CouponSize.Width / 2, CEngineRef.CouponSize.Height)

        ' The origin starts at the horizontal centre of the coupon's bottom edge (Y = Height) and
        ' moves left by half the text width. For example, coupon width 12 and text width 3 give a
        ' start X of 4.5.
        Dim sngTextWidth As Single = szegerberstringTotalSize.Width

        'Move the text start point back 1/2 text width
        ppntOrigin.X -= sngTextWidth / 2

        'Generate the User Defined Text on the Top and Bottom surface layers
        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then CEngineRef.Generate_User_Defined_Text_Top_Layer(ppntOrigin, -1) 'IT reversed left to right depending on surface
        ' Both surfaces receive the same origin. The bottom-layer routine is the one responsible
        ' for any mirroring.
        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then CEngineRef.Generate_User_Defined_Text_Bottom_Layer(ppntOrigin, -1) 'IT reversed left to right depending on surface

        'Copper Thieving
        '----------------
        If (CEngineRef.CopperThievingOn) Then
            CEngineRef.Generate_Copper_Thieving_For_Layers()
        End If

        'Shell_Sort_AntiTraces_By_Layer must ALWAYS be run the end of a GENERATE method (to arrange antitraces in layer order as required by the laser
        CEngineRef.Shell_Sort_AntiTraces_By_Layer(MConstants_MISC.eSORT_ORDER.ASCENDING)

        'Finally disable any structures on the incompatible list
        CEngineRef.DisableStructuresOnIncompatibleList()

    End Sub

    ''' <summary>
    ''' Chooses the layer that carries the probe pads for a structure layer. With stub mode 0, inner
    ''' layers in the upper half launch from the bottom surface and the rest from the top.
    ''' MAX_LENGTH_STUB swaps those two choices. In both of those modes a surface layer launches
    ''' from itself. OFF launches everything from the top. A mode matching none of the branches
    ''' returns 0.
    ''' </summary>
    Private Function GetStructure_LaunchLayer(ByVal pintStructureLayer As Integer) As Integer

        Dim intTopLayerNum As Integer = CEngineRef.StackupRef.FirstLayerNumber
        Dim intBotLayerNum As Integer = CEngineRef.StackupRef.LastLayerNumber
        Dim intLayerNum As Integer

        If CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = 0 Then
            If pintStructureLayer = intTopLayerNum Then
                intLayerNum = intTopLayerNum
            ElseIf pintStructureLayer = intBotLayerNum Then
                intLayerNum = intBotLayerNum
            ElseIf pintStructureLayer <= intBotLayerNum / 2 Then
                intLayerNum = intBotLayerNum
            ElseIf pintStructureLayer > intBotLayerNum / 2 Then

                intLayerNum = intTopLayerNum
            End If
        ElseIf CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB Then
            If pintStructureLayer = intTopLayerNum Then
                intLayerNum = intTopLayerNum
            ElseIf pintStructureLayer = intBotLayerNum Then
                intLayerNum = intBotLayerNum
            ElseIf pintStructureLayer <= intBotLayerNum / 2 Then
                intLayerNum = intTopLayerNum
            ElseIf pintStructureLayer > intBotLayerNum / 2 Then
                intLayerNum = intBotLayerNum
            End If
        ElseIf CEngineRef.STYLE_ATLAS_DELTA_L3_ViaStubMode = MConstants_MISC.eLOSS_VIA_STUB_MODE.OFF Then
            ' Every structure, including one on the bottom layer, launches from the top in this
            ' mode. That is why Add_Test_LaunchPads_And_Traces routes bottom-layer structures
            ' through lead-in vias when this mode is set.
            intLayerNum = intTopLayerNum
        End If

        Return intLayerNum

    End Function


    '------------------------------------------------------------------------------------------------------------------------------------------------------
    'This is the main Generation sub that generates the Long and Medium lines (and the Short line for the 3 line style)

    Private Sub Generate_Differential_DELTA_L_Structures_2_OR_3_Line(ByRef pintSignalID As Integer,
                                                ByRef pintStructureIndex As Integer,
                                                  ByRef ppntFirstIndexHole As PointF,
                                                  ByRef pintStructureLayer As Integer
                                                  )

        ' Draws the long line and then the medium line one row lower. The row step is 0.1 plus
        ' twice 0.0497, scaled, i.e. 0.1994 at a factor of 1. A 3-line coupon adds the short line
        ' on the medium line's row, moved only in X. The cursor is then returned to the
        ' first-structure X and stepped down once more, so the next structure begins on a fresh
        ' row.
        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        '--------------------------------------------------------------------------------------------------------------------------------------------------------

        'Generate LONG line
        '------------------
        Generate_Differential_DELTA_L3_Structure(eDELTA_L_LINE_TYPE.Long_Line,
                                                 pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)
        'Move Down 
        ppntFirstIndexHole.Y = CSng(ppntFirstIndexHole.Y + (0.1 * sngUnitsConvFactor + 0.0497F * sngUnitsConvFactor * 2))
        'Generate MEDIUM Line
        '------------------
        Generate_Differential_DELTA_L3_Structure(eDELTA_L_LINE_TYPE.Medium_Line,
                                                 pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)

        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        'End of Medium Line Generation
        If CEngineRef.STYLE_ATLAS_DELTA_L3__2OR3_Line = 3 Then
            'Move the X position to the start position of the short line
            Dim pnt2Inch_FirstIndexHole As PointF = CalculateStartPositionFor2InchTest()
            ' Only X is taken from the computed point, so the short line keeps the medium line's
            ' Y. If no qualifying stitching hole was found, the returned point is the default
            ' (0,0) and X becomes 0.
            ppntFirstIndexHole.X = pnt2Inch_FirstIndexHole.X

            'Generate SHORT Line
            '------------------
            Generate_Differential_DELTA_L3_Structure(eDELTA_L_LINE_TYPE.Short_Line,
                           pintSignalID, pintStructureIndex, ppntFirstIndexHole, pintStructureLayer)

        End If

        ' The X reset and Y step write back through ByRef into Generate's cursor. This is what
        ' separates consecutive structures.
        ppntFirstIndexHole.X = CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.X
        ppntFirstIndexHole.Y = CSng(ppntFirstIndexHole.Y + (0.1 * sngUnitsConvFactor + 0.0497F * sngUnitsConvFactor * 2))


    End Sub

    'Generate Style Differential DELTA_L3 Structure
    '----------------------------------------------
    Private Sub Generate_Differential_DELTA_L3_Structure(ByVal peLineType As eDELTA_L_LINE_TYPE,
                                              ByRef pintSignalID As Integer,
                                              ByRef pintStructureIndex As Integer,
                                              ByRef ppntFirstIndexHole As PointF,
                                              ByRef pintStructureLayer As Integer
                                             )

        ' Places one test line. It computes every footprint point from the cursor, then runs three
        ' steps in order: the forward launch and traces, a mirrored reverse launch just past the
        ' trace ends, and the outer stitching rows between the two launches. Finally it records
        ' the line's lowest A2 Y.
        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngTrackLength As Single = 0.0

        '--------------------------------------------------------------------------------------------------------------------------------------------------------
        Select Case peLineType
            Case eDELTA_L_LINE_TYPE.Long_Line
                ' With a units factor of 1 these are 10, 5 and 2. The same value is later printed
                ' in the impedance text and used as the total trace length.
                sngTrackLength = 10 * sngUnitsConvFactor
            Case eDELTA_L_LINE_TYPE.Medium_Line
                sngTrackLength = 5 * sngUnitsConvFactor
            Case eDELTA_L_LINE_TYPE.Short_Line
                sngTrackLength = 2 * sngUnitsConvFactor
        End Select

        'Index Holes
        Dim pntIndexHolePad_A1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(0).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(0).Position.Y * sngUnitsConvFactor)

        ' Each footprint entry is an offset that is scaled by the units factor and added to the
        ' cursor. Entries 0 to 3 are index holes A1 to A4, 4 to 8 launch stitching holes, 9 and 10
        ' signal contacts, 11 and 12 lead-in via points, and 13 to 16 outer stitching starts. The
        ' array must hold at least 17 entries.
        Dim pntIndexHolePad_A2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(1).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(1).Position.Y * sngUnitsConvFactor)

        Dim pntIndexHolePad_A3 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(2).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(2).Position.Y * sngUnitsConvFactor)

        Dim pntIndexHolePad_A4 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(3).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(3).Position.Y * sngUnitsConvFactor)

        'Launch Stitching Holes
        Dim pntStitchingHole_B1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(4).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(4).Position.Y * sngUnitsConvFactor)

        Dim pntStitchingHole_B2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(5).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(5).Position.Y * sngUnitsConvFactor)

        Dim pntStitchingHole_B3 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(6).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(6).Position.Y * sngUnitsConvFactor)

        Dim pntStitchingHole_B4 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(7).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(7).Position.Y * sngUnitsConvFactor)

        Dim pntStitchingHole_B5 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(8).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(8).Position.Y * sngUnitsConvFactor)

        'Signal Pads for Test Traces
        Dim pntSignalContact_C1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position.Y * sngUnitsConvFactor)

        Dim pntSignalContact_C2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(10).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(10).Position.Y * sngUnitsConvFactor)

        'Probe Exit / Lead In vias for test traces
        Dim pntProbeExit_LeadIn_Via_D1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(11).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(11).Position.Y * sngUnitsConvFactor)

        Dim pntProbeExit_LeadIn_Via_D2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(12).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(12).Position.Y * sngUnitsConvFactor)

        'Outer Stitching Holes
        Dim pntOuterStitchingHole_E1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(13).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(13).Position.Y * sngUnitsConvFactor)

        Dim pntOuterStitchingHole_E2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(14).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(14).Position.Y * sngUnitsConvFactor)

        Dim pntOuterStitchingHole_F1 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(15).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(15).Position.Y * sngUnitsConvFactor)

        Dim pntOuterStitchingHole_F2 As New PointF(ppntFirstIndexHole.X + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(16).Position.X * sngUnitsConvFactor,
                                                ppntFirstIndexHole.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(16).Position.Y * sngUnitsConvFactor)

        '----------------------------------------------------------------------------------
        Dim sngW1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_W1
        ' W1 is the trace width and S1 the edge-to-edge gap of the pair. Both go to the trace
        ' placement and to the fibre-weave geometry.
        Dim sngS1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_S1
        '----------------------------------------------------------------------------------

        Dim intStructureID As Integer = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Structure_ID
        Dim pszeTraceTo_IndexHoleA4_Delta As New SizeF

        ' This call must come before the reverse-launch points are computed, because it stores the
        ' trace end points and the right extent that those points depend on.
        Add_Test_LaunchPads_And_Traces(False, intStructureID, pintStructureIndex, pintSignalID, pintStructureLayer, pntSignalContact_C1, pntSignalContact_C2, pntIndexHolePad_A1, pntIndexHolePad_A2, pntIndexHolePad_A3, pntIndexHolePad_A4, pntStitchingHole_B1, pntStitchingHole_B2, pntStitchingHole_B3, pntStitchingHole_B4, pntStitchingHole_B5, pntProbeExit_LeadIn_Via_D1, pntProbeExit_LeadIn_Via_D2, sngW1, sngS1, sngTrackLength, pszeTraceTo_IndexHoleA4_Delta, peLineType)

        'Now add the reverse launch at the end of the test traces
        Dim sngInterStructure_X_Gap As Single = 0.058 * sngUnitsConvFactor
        ' The reverse origin sits at trace-1 end X plus a 0.058 gap plus C1's X offset. Because C1
        ' is then placed at origin minus that offset, the reverse C1 pad lands exactly 0.058 past
        ' the trace end. For example, an end of 10.5 with offset 0.2 gives origin 10.758 and
        ' reverse C1 at 10.558.
        Dim sngSignalContactC1_X_Offset As Single = CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position.X * sngUnitsConvFactor
        ' The reverse origin's Y is A1's absolute Y, not the cursor Y. Each reverse point's Y is
        ' therefore A1.Y plus that entry's footprint Y offset.
        Dim pntStartFor_Differentail As New PointF(_pntTestTrace1End_ForDualLaunch.X + sngInterStructure_X_Gap + sngSignalContactC1_X_Offset, pntIndexHolePad_A1.Y)
        ' X offsets are subtracted and Y offsets added, giving a left-to-right mirror of the
        ' forward footprint. This way the reverse contacts face back toward the traces.
        Dim pntIndexHolePad_A1_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(0).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(0).Position.Y * sngUnitsConvFactor)
        Dim pntIndexHolePad_A2_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(1).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(1).Position.Y * sngUnitsConvFactor)
        Dim pntIndexHolePad_A3_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(2).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(2).Position.Y * sngUnitsConvFactor)
        Dim pntIndexHolePad_A4_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(3).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(3).Position.Y * sngUnitsConvFactor)
        Dim pntStitchingHole_B1_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(4).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(4).Position.Y * sngUnitsConvFactor)
        Dim pntStitchingHole_B2_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(5).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(5).Position.Y * sngUnitsConvFactor)
        Dim pntStitchingHole_B3_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(6).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(6).Position.Y * sngUnitsConvFactor)
        Dim pntStitchingHole_B4_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(7).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(7).Position.Y * sngUnitsConvFactor)
        Dim pntStitchingHole_B5_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(8).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(8).Position.Y * sngUnitsConvFactor)
        Dim pntSignalContact_C1_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(9).Position.Y * sngUnitsConvFactor)
        Dim pntSignalContact_C2_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(10).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(10).Position.Y * sngUnitsConvFactor)
        Dim pntProbeExit_LeadIn_Via_D1_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(11).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(11).Position.Y * sngUnitsConvFactor)
        Dim pntProbeExit_LeadIn_Via_D2_StartFor_Differentail_Reversed As New PointF(pntStartFor_Differentail.X - CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(12).Position.X * sngUnitsConvFactor, pntStartFor_Differentail.Y + CEngineRef.Probe.ProbeFootPrintArray_ATLAS_DELTA_L3(12).Position.Y * sngUnitsConvFactor)

        ' The signal ID is passed ByRef again, so the reverse pads continue numbering from where
        ' the forward launch left it.
        Add_Test_LaunchPads_Reverse(False, intStructureID, pintStructureIndex, pintSignalID,
                    pintStructureLayer, pntSignalContact_C1_StartFor_Differentail_Reversed,
                    pntSignalContact_C2_StartFor_Differentail_Reversed,
                    pntIndexHolePad_A1_StartFor_Differentail_Reversed,
                    pntIndexHolePad_A2_StartFor_Differentail_Reversed,
                    pntIndexHolePad_A3_StartFor_Differentail_Reversed,
                    pntIndexHolePad_A4_StartFor_Differentail_Reversed,
                    pntStitchingHole_B1_StartFor_Differentail_Reversed,
                    pntStitchingHole_B2_StartFor_Differentail_Reversed,
                    pntStitchingHole_B3_StartFor_Differentail_Reversed,
                    pntStitchingHole_B4_StartFor_Differentail_Reversed,
                    pntStitchingHole_B5_StartFor_Differentail_Reversed,
                    pntProbeExit_LeadIn_Via_D1_StartFor_Differentail_Reversed,
                    pntProbeExit_LeadIn_Via_D2_StartFor_Differentail_Reversed,
                    sngW1, sngS1)

        'Now create the Outer Stitching via holes from A1 to the reverse launch A1
        Add_OuterStichingVias(pntIndexHolePad_A1, pntIndexHolePad_A1_StartFor_Differentail_Reversed,
                              pntOuterStitchingHole_E1, pntOuterStitchingHole_F1)

        ' Y grows downward in this layout, so keeping the largest A2 Y tracks the lowest point
        ' used. Only A2 is compared, not the other footprint points.
        If pntIndexHolePad_A2.Y > _sngMostRecentStructureTop_Extent Then
            _sngMostRecentStructureTop_Extent = pntIndexHolePad_A2.Y
        End If

    End Sub

    ''' <summary>
    ''' Finds an X for the short line to the right of the medium line. It scans the engine's hole
    ''' list in stored order for outer stitching holes lying right of the recorded extent. The first
    ''' candidate that clears the extent by more than 0.041 decides. The returned Y is the fixed
    ''' 0.0497 scaled, but the caller uses only X. With no match, (0,0) is returned.
    ''' </summary>
    Private Function CalculateStartPositionFor2InchTest() As PointF
        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngMostRight_StitchingHoleExtent As Single = _sngMostRecentStructureRight_Extent
        Dim pnt2InchStartPosition As New PointF
        For intCount1 As Integer = 0 To CEngineRef.HoleList.Count - 1
            If CEngineRef.HoleList(intCount1).HoleType = MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then
                If CEngineRef.HoleList(intCount1).HoleCenterPoint.X > _sngMostRecentStructureRight_Extent Then
                    'Get the first hole encountered that is to the right of the most recent structure extent
                    Dim pntProbeExit_2_leftPosition As New PointF(CEngineRef.HoleList(intCount1).HoleCenterPoint.X - (0.00898 * sngUnitsConvFactor), (0.0497 * sngUnitsConvFactor))
                    ' Example at a factor of 1, with extent 5.9. A hole at 6.0 gives 6.0 - 0.00898
                    ' - 0.041 = 5.95002, which is past 5.9, so it qualifies. A hole at 5.92 gives
                    ' 5.87002, which does not, and the scan continues.
                    If pntProbeExit_2_leftPosition.X - (0.041 * sngUnitsConvFactor) > _sngMostRecentStructureRight_Extent Then
                        ' The X is taken from the hole 40 entries further on in the list.
                        ' Add_OuterStichingVias appends an E hole and an F hole for each gap step.
                        ' When both were appended, that entry lies 20 steps right, i.e. 20 ×
                        ' 0.0393 = 0.786 at a factor of 1.
                        pntProbeExit_2_leftPosition = New PointF(CEngineRef.HoleList(intCount1 + 40).HoleCenterPoint.X - (0.00898 * sngUnitsConvFactor), (0.0497 * sngUnitsConvFactor))
                        pnt2InchStartPosition = pntProbeExit_2_leftPosition
                        Exit For
                    End If
                End If
            End If
        Next
        Return pnt2InchStartPosition
    End Function

    ''' <summary>
    ''' Walks every layer from top to bottom, adding only what belongs on that layer. The first
    ''' layer gets the impedance text and the index holes. Plane layers get index antipads. The
    ''' launch layer gets the ground contact and signal pads. The structure layer gets lead-ins and
    ''' the test traces. Nothing is added unless the structure layer is a signal layer or a mixed
    ''' layer treated as signal. In simulate mode nothing reaches the engine, but the trace-end
    ''' fields are still updated.
    ''' </summary>
    Private Sub Add_Test_LaunchPads_And_Traces(ByVal pblnSimulateMode As Boolean,
                                ByVal pintStructureID As Integer,
                                ByVal pintStructureIndex As Integer,
                                ByRef pintSignalID As Integer,
                                ByVal pintStructureLayer As Integer,
                                ByVal pntSigC1_Test As PointF,
                                ByVal pntSigC2_Test As PointF,
                                ByVal pntIndexHoleA1_Test As PointF,
                                ByVal pntIndexHoleA2_Test As PointF,
                                ByVal pntIndexHoleA3_Test As PointF,
                                ByVal pntIndexHoleA4_Test As PointF,
                                ByVal pntStitchingHole_B1_Test As PointF,
                                ByVal pntStitchingHole_B2_Test As PointF,
                                ByVal pntStitchingHole_B3_Test As PointF,
                                ByVal pntStitchingHole_B4_Test As PointF,
                                ByVal pntStitchingHole_B5_Test As PointF,
                                ByVal pntProbeExit_LeadIn_Via_D1 As PointF,
                                ByVal pntProbeExit_LeadIn_Via_D2 As PointF,
                                ByVal sngW1 As Single,
                                ByVal sngS1 As Single,
                                ByVal psngTraceLength As Single,
                                ByRef pszeTestTrace_To_IndexHoleA4_Delta As SizeF,
                                ByVal peLineType As eDELTA_L_LINE_TYPE
                                )

        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()

        Dim intFirstLayerNumber As Integer = CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayerNumber As Integer = CEngineRef.StackupRef.LastLayerNumber
        Dim intLaunchLayerNum As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        ' Index holes and launch stitching holes are drilled through the whole stackup, from the
        ' first to the last entry of LayersList.
        Dim hlStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim sngStructure_TrackW1_Loss As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        Dim sngStructure_Lead_In_TrackW1_Loss As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In
        Dim sngStructure_Round_PadWidth_Loss As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngStructure_Round_AntiPad_Loss As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        Dim sngStructure_ViaHoleSize_Loss As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        ' The loss via start and end layers are held as Single and converted with CType. VB rounds
        ' such conversions to the nearest integer, with halves going to the even integer.
        Dim sngLoss_LeadIn_ViaHoleLayers_Start As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngLoss_LeadIn_ViaHoleLayers_End As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End

        '=====================================================================================================
        Dim sngHoleSize As Single = 0.041 * sngUnitsConvFactor

        ' A structure on a plane layer produces no pads, holes or traces here. The trace-end
        ' fields then keep the previous line's values.
        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            '-------------------------------------------------------------------
            For intplaneLayer = intFirstLayerNumber To intLastLayerNumber
                Dim intCurrentLayerNumber As Integer = intplaneLayer

                'Add the impedance text next to index hole A3 (once per structure)
                If intCurrentLayerNumber = intFirstLayerNumber Then
                    ' The text is built only on the first-layer pass, so it appears once per line.
                    ' It includes the line's track length.
                    Dim strImpedanceText As String = GenerateImpedanceString(pintStructureIndex, CEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).SignalLayer1, psngTraceLength)
                    ' The text starts one hole diameter right of A3 and half a diameter above it.
                    ' With a factor of 1, A3 at (1.0, 2.0) gives (1.041, 1.9795).
                    Dim pntImpedanceText As New PointF(pntIndexHoleA3_Test.X + sngHoleSize, pntIndexHoleA3_Test.Y - sngHoleSize / 2)
                    If Not pblnSimulateMode Then
                        If CEngineRef.AllText_On_UpperSurfaceLayer_On Then
                            ' The top-surface text goes on the first stackup layer. The reversed
                            ' routine writes a mirrored copy onto the last layer.
                            GenerateGerberStringLines(pntImpedanceText, strImpedanceText, pintStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
                        End If
                        If CEngineRef.AllText_On_LowerSurfaceLayer_On Then
                            GenerateGerberStringLines_Reversed(pntImpedanceText, strImpedanceText, pintStructureID, MConstants_MISC.eTEXTTYPE.IMPEDANCE_TEXT)
                        End If
                    End If
                End If

                'The Index holes are drilled once from the start layer of the coupon (top layer) to the end layer (bottom layer)
                If intCurrentLayerNumber = intFirstLayerNumber AndAlso
                    pblnSimulateMode = False Then

                    ' These holes are added on the first-layer pass only, which stops the layer
                    ' loop from duplicating them. Each hole still spans the full drill range.
                    CEngineRef.AddHole(pntIndexHoleA1_Test, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA2_Test, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA3_Test, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA4_Test, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)

                End If
                ' The antipad base is 1.1 times the hole size, 0.0451 at a factor of 1. The
                ' style's additional size is added on top, e.g. +0.01 gives a 0.0551 clearance.
                Dim sngSignalPadOverLap As Single = CType(sngHoleSize + (sngHoleSize * 0.1), Single)

                'Add AntiPads to All Index holes on Planes
                If CEngineRef.IsPlaneLayer(intCurrentLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayerNumber) Then
                    If Not pblnSimulateMode Then
                        Dim sngAntiPadAdditionale As Single = CEngineRef.STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size
                        CEngineRef.Add_AntiPad(pntIndexHoleA1_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngAntiPadAdditionale, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA2_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngAntiPadAdditionale, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA3_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngAntiPadAdditionale, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA4_Test, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngAntiPadAdditionale, intCurrentLayerNumber)
                    End If
                End If
                ' This is called on every layer pass. The routine decides for itself that ground
                ' contact goes only on the launch layer and that stitching holes are drilled only
                ' on the first pass.
                GenerateGroundContactArea_And_StitchingHoles(pblnSimulateMode, pntIndexHoleA1_Test, pntIndexHoleA2_Test, pntIndexHoleA3_Test, pntIndexHoleA4_Test, pntStitchingHole_B1_Test, pntStitchingHole_B2_Test, pntStitchingHole_B3_Test, pntStitchingHole_B4_Test, pntStitchingHole_B5_Test, intCurrentLayerNumber, pintStructureLayer)
                '=====================================================================================================
                'Add the Signal Launch Pads
                '=====================================================================================================

                Dim sngPadSize As Single = 0.026 * sngUnitsConvFactor

                'Only add the Launchpads to the Launch layer (same as the structure layer or the reverse of the structure layer
                'dependant on the via stub mode)
                If intLaunchLayerNum = intCurrentLayerNumber AndAlso Not pblnSimulateMode Then
                    ' The ID is raised once between the two pads, so C2's ID is C1's plus one.
                    ' Because the parameter is ByRef, the raised value is what the reverse launch
                    ' and the next line start from.
                    CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSigC1_Test, MConstants_MISC.eSHAPE.ROUND, sngPadSize, intLaunchLayerNum)
                    pintSignalID += 1
                    CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSigC2_Test, MConstants_MISC.eSHAPE.ROUND, sngPadSize, intLaunchLayerNum)
                    If CEngineRef.StackupRef.GetLayerType_ByNumber(intLaunchLayerNum) = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLaunchLayerNum) Then
                        'Added Antipad to every launchpad on Plane layers Layers
                        CEngineRef.Add_AntiPad(pntSigC1_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, sngPadSize, intLaunchLayerNum)
                        CEngineRef.Add_AntiPad(pntSigC2_Test, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, sngPadSize, intLaunchLayerNum)
                    End If
                End If

                'Now generate the lead in and test traces on the structure layer
                If pintStructureLayer = intCurrentLayerNumber Then
                    ' Inner-layer structures, and a bottom-layer structure launched from another
                    ' layer (via stub mode OFF), take this branch with lead-in vias. The ElseIf
                    ' below handles a surface structure launched from its own layer.
                    If intCurrentLayerNumber > intFirstLayerNumber AndAlso intCurrentLayerNumber <= intLastLayerNumber AndAlso intLaunchLayerNum <> intCurrentLayerNumber Then
                        'Inner structure layer: add the lead in vias from the launch layer to the structure layer
                        Dim hLStartAndEndHoleLayers As New MConstants_MISC.structHOLELAYER_DATA With {
                            .StartLayer = CType(sngLoss_LeadIn_ViaHoleLayers_Start, Integer),
                            .EndLayer = CType(sngLoss_LeadIn_ViaHoleLayers_End, Integer)
                        }
                        ' One call per pair member. Each places a pad (plus an antipad on planes)
                        ' on every layer of the loss via span and drills that via. This carries
                        ' the signal from the launch layer down or up to the structure layer.
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D1, pintStructureLayer, pintStructureID, hLStartAndEndHoleLayers, sngStructure_Round_PadWidth_Loss, sngStructure_Round_AntiPad_Loss, sngStructure_ViaHoleSize_Loss)
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D2, pintStructureLayer, pintStructureID, hLStartAndEndHoleLayers, sngStructure_Round_PadWidth_Loss, sngStructure_Round_AntiPad_Loss, sngStructure_ViaHoleSize_Loss)

                        'Probe Exit traces from the signal pads to the lead in vias on the launch layer
                        Dim pntProbeExit_Track1_End As PointF = pntProbeExit_LeadIn_Via_D1
                        Dim pntProbeExit_Track2_End As PointF = pntProbeExit_LeadIn_Via_D2
                        If Not pblnSimulateMode Then
                            ' These traces run on the launch layer with the probe-exit width. The
                            ' continuation to the test traces at 529 uses the lead-in width on the
                            ' structure layer.
                            CEngineRef.AddTrace(pintStructureID, pntSigC1_Test, pntProbeExit_Track1_End, sngStructure_TrackW1_Loss, intLaunchLayerNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSigC2_Test, pntProbeExit_Track2_End, sngStructure_TrackW1_Loss, intLaunchLayerNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        'Y reference for the differential pair Trace centre
                        Dim sngCentre_DiffPair_TraceCentre As Single = pntSigC1_Test.Y + ((pntSigC2_Test.Y - pntSigC1_Test.Y) / 2)
                        ' Worked example: C1.Y 1.0 and C2.Y 1.04 give a centre of 1.02. With S1
                        ' 0.006 and W1 0.005, trace 1 sits at 1.0145 and trace 2 at 1.0255. Their
                        ' centres are S1 + W1 = 0.011 apart, leaving a 0.006 edge gap.
                        Dim pntStartPosition_DiffTrace1 As PointF = GetTestTraceStartPosition(pntSigC1_Test, sngS1, sngW1, sngCentre_DiffPair_TraceCentre, 1)
                        Dim pntStartPosition_DiffTrace2 As PointF = GetTestTraceStartPosition(pntSigC2_Test, sngS1, sngW1, sngCentre_DiffPair_TraceCentre, 2)

                        Dim pnt_PE_LEADIN_DifTrace1_Start As PointF = pntStartPosition_DiffTrace1
                        Dim pnt_PE_LEADIN_DifTrace2_Start As PointF = pntStartPosition_DiffTrace2
                        If Not pblnSimulateMode Then
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_D1, pnt_PE_LEADIN_DifTrace1_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_LeadIn_Via_D2, pnt_PE_LEADIN_DifTrace2_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        pszeTestTrace_To_IndexHoleA4_Delta = New SizeF(pntStartPosition_DiffTrace1.X - pntIndexHoleA4_Test.X, pntStartPosition_DiffTrace1.Y - pntIndexHoleA4_Test.Y)

                        If CEngineRef.IsPlaneLayer(intLaunchLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLaunchLayerNum) Then
                            ' The antipad is the space left inside the ground contact shape. Its
                            ' width is 0.117 - 0.077 = 0.04 and its length is 0.167 - 2 × 0.04075
                            ' = 0.0855 (factor 1). It is centred 0.0197 below C1.
                            Dim sngRectangularAntiPadLength As Single = 0.04075 * CEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngRectangularAntiPadWidth As Single = 0.117 * CEngineRef.GetCurrentUnitsConversionFactor()
                            Dim sngRectangularAntiPadLength2 As Single = CType(0.167 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngRectangularAntiPadWidth2 As Single = CType(0.077 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngAntiPadWidth As Single = sngRectangularAntiPadWidth - sngRectangularAntiPadWidth2
                            Dim sngAntiPadLength As Single = sngRectangularAntiPadLength2 - (sngRectangularAntiPadLength * 2)
                            Dim pntAntiPad As New PointF(pntSigC1_Test.X, CType(pntSigC1_Test.Y + ((0.0394 * sngUnitsConvFactor) / 2.0), Single))
                            If Not pblnSimulateMode Then
                                CEngineRef.Add_AntiPad(pntAntiPad, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(sngAntiPadWidth, sngAntiPadLength), intLaunchLayerNum)
                                ' The second antipad is placed one antipad width further right.
                                ' The reverse launch shifts left instead.
                                pntAntiPad.X = (pntAntiPad.X + sngAntiPadWidth)
                                CEngineRef.Add_AntiPad(pntAntiPad, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(sngAntiPadWidth, sngAntiPadLength), intLaunchLayerNum)
                            End If
                        End If

                        '=================================================================================================================
                        'Get the Trace Angle and number of angled stems for this line type
                        '=================================================================================================================
                        Dim sngTrackStemAngle As Single = 0.0
                        Dim intNumberOfAngledStems As Integer = 0
                        ' The angle and segment count come from separate engine settings for each
                        ' line type. This lets the long, medium and short lines weave differently.
                        Select Case peLineType
                            Case eDELTA_L_LINE_TYPE.Long_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long
                            Case eDELTA_L_LINE_TYPE.Medium_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium
                            Case eDELTA_L_LINE_TYPE.Short_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short
                        End Select

                        ' A positive angle gives the zig-zag traces and exactly zero gives
                        ' straight ones. A negative angle draws no test traces and leaves the
                        ' trace-end fields from the previous line.
                        If sngTrackStemAngle > 0.0 Then
                            Add_Test_Trace_FibreWeaveMode(pblnSimulateMode, psngTraceLength, pintStructureID, pntIndexHoleA3_Test, sngHoleSize, pnt_PE_LEADIN_DifTrace1_Start, pnt_PE_LEADIN_DifTrace2_Start, intCurrentLayerNumber, sngW1, sngS1, sngTrackStemAngle, intNumberOfAngledStems)
                        ElseIf sngTrackStemAngle = 0 Then
                            Add_Test_Trace_NonFibreWeaveMode(pblnSimulateMode, psngTraceLength, pintStructureID, intCurrentLayerNumber, sngW1, pnt_PE_LEADIN_DifTrace1_Start, pnt_PE_LEADIN_DifTrace2_Start)
                        End If

                    ElseIf pintStructureLayer = intFirstLayerNumber OrElse pintStructureLayer = intLastLayerNumber Then
                        'Surface structure layer: the traces run directly from the signal pads
                        Dim pntProbeExit_Track1_End As PointF = pntProbeExit_LeadIn_Via_D1
                        Dim pntProbeExit_Track2_End As PointF = pntProbeExit_LeadIn_Via_D2
                        If Not pblnSimulateMode Then
                            ' On a surface structure no via is drilled. D1 and D2 are used only as
                            ' bend points, and both segments use the lead-in width on the
                            ' structure layer itself.
                            CEngineRef.AddTrace(pintStructureID, pntSigC1_Test, pntProbeExit_Track1_End, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSigC2_Test, pntProbeExit_Track2_End, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        Dim sngCentre_DiffPair_TraceCentre As Single = pntSigC1_Test.Y + ((pntSigC2_Test.Y - pntSigC1_Test.Y) / 2)
                        Dim pntStartPosition_DiffTrace1 As PointF = GetTestTraceStartPosition(pntSigC1_Test, sngS1, sngW1, sngCentre_DiffPair_TraceCentre, 1)
                        Dim pntStartPosition_DiffTrace2 As PointF = GetTestTraceStartPosition(pntSigC2_Test, sngS1, sngW1, sngCentre_DiffPair_TraceCentre, 2)

                        Dim pnt_PE_LEADIN_DifTrace1_Start As PointF = pntStartPosition_DiffTrace1
                        Dim pnt_PE_LEADIN_DifTrace2_Start As PointF = pntStartPosition_DiffTrace2
                        If Not pblnSimulateMode Then
                            ' This second segment bends from the D point to the offset trace start
                            ' computed from S1 and W1. It joins the surface pads to the pair
                            ' spacing.
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_Track1_End, pnt_PE_LEADIN_DifTrace1_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_Track2_End, pnt_PE_LEADIN_DifTrace2_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        pszeTestTrace_To_IndexHoleA4_Delta = New SizeF(pntStartPosition_DiffTrace1.X - pntIndexHoleA4_Test.X, pntStartPosition_DiffTrace1.Y - pntIndexHoleA4_Test.Y)

                        Dim sngTrackStemAngle As Single = 0.0
                        Dim intNumberOfAngledStems As Integer = 0
                        Select Case peLineType
                            Case eDELTA_L_LINE_TYPE.Long_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Long
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Long
                            Case eDELTA_L_LINE_TYPE.Medium_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Medium
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Medium
                            Case eDELTA_L_LINE_TYPE.Short_Line
                                sngTrackStemAngle = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_TraceAngle_Short
                                intNumberOfAngledStems = CEngineRef.STYLE_ATLAS_DELTA_L3_FibreWeave_Segments_Short
                        End Select

                        If sngTrackStemAngle > 0.0 Then
                            ' This is the same dispatch as the inner-layer branch. It receives the
                            ' surface-layer trace starts.
                            Add_Test_Trace_FibreWeaveMode(pblnSimulateMode, psngTraceLength, pintStructureID, pntIndexHoleA3_Test, sngHoleSize, pnt_PE_LEADIN_DifTrace1_Start, pnt_PE_LEADIN_DifTrace2_Start, intCurrentLayerNumber, sngW1, sngS1, sngTrackStemAngle, intNumberOfAngledStems)
                        ElseIf sngTrackStemAngle = 0 Then
                            Add_Test_Trace_NonFibreWeaveMode(pblnSimulateMode, psngTraceLength, pintStructureID, intCurrentLayerNumber, sngW1, pnt_PE_LEADIN_DifTrace1_Start, pnt_PE_LEADIN_DifTrace2_Start)
                        End If
                    End If
                End If

            Next
        End If

    End Sub

    ''' <summary>
    ''' Returns the numbers of the first and last entries of LayersList, in list order, as the drill
    ''' start and end. These can differ from the FirstLayerNumber and LastLayerNumber properties if
    ''' the list is not ordered by number.
    ''' </summary>
    Private Function Get_DrillHole_StartEnd_Layer() As MConstants_MISC.structHOLELAYER_DATA

        Dim structHoleLayers As MConstants_MISC.structHOLELAYER_DATA
        Dim intLayerNum As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber
        structHoleLayers.StartLayer = intLayerNum
        structHoleLayers.EndLayer = intLayerNum

        If CEngineRef.StackupRef.LayersList.Count > 0 Then
            structHoleLayers.StartLayer = CEngineRef.StackupRef.LayersList(0).LayerNumber
            structHoleLayers.EndLayer = CEngineRef.StackupRef.LayersList(CEngineRef.StackupRef.LayersList.Count - 1).LayerNumber
        End If

        Return structHoleLayers

    End Function

    ''' <summary>
    ''' Builds the label printed beside each line. The format is "L", the layer number and a colon,
    ''' padding that narrows as the impedance grows, then the impedance with Ω, the widths in
    ''' brackets, an optional tolerance, and the length in inches. For example, layer 3, 85 Ω, W1
    ''' .005, S1 .006, inch units and length 10 give "L3:  85Ω (W1=0.005 S1=0.006)  10 INCH".
    ''' </summary>
    Private Function GenerateImpedanceString(ByRef intStructureIndex As Integer,
                                             intStructLayerNum As Integer,
                                             ByVal psngTraceLength As Single) As String

        Dim eStructType As ControlledImpedanceStructures.MConstants.eSTRUCTURE_MAINTYPE = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_MainType
        Dim sngTargetImedance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetImpedance
        Dim sngW1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_W1
        Dim sngS1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_S1
        Dim sngO1 As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).Structure_O1
        Dim sngTolerance As Single = CEngineRef.ImpStructuresRef.StructuresUsedList(intStructureIndex).TargetTolerance

        Dim sbImpedance As New System.Text.StringBuilder(String.Empty)
        Dim strFormat As String = ""

        Dim sngUnitsFactor As Single = 0.0

        'The trace length is always displayed in inches
        Select Case CEngineRef.Units
            ' The length is divided down to inches for display. For example, 254000 microns become
            ' 10 and 10000 mils become 10, while the widths keep the current units with a format
            ' per unit.
            Case Metrics.CUnits.eUNITS.INCH
                strFormat = "##0.####"
                sngUnitsFactor = psngTraceLength
            Case Metrics.CUnits.eUNITS.MICRONS
                strFormat = "##0.#"
                sngUnitsFactor = psngTraceLength / 25400
            Case Metrics.CUnits.eUNITS.MM
                strFormat = "##0.##"
                sngUnitsFactor = CType((psngTraceLength / 25.4), Single)
            Case Metrics.CUnits.eUNITS.MILS
                strFormat = "##0.#"
                sngUnitsFactor = psngTraceLength / 1000
        End Select

        sbImpedance.Append("L")
        If intStructLayerNum < 10 Then
            sbImpedance.Append(intStructLayerNum & ":")
        ElseIf intStructLayerNum >= 10 Then
            sbImpedance.Append(intStructLayerNum & ":")
        End If

        'sngTargetImp
        If sngTargetImedance < 10 Then
            ' Three spaces before a one-digit value, two before two digits and one before three
            ' digits. This keeps the impedance figures right-aligned. A negative or NaN impedance
            ' matches no branch and prints no impedance or widths.
            sbImpedance.Append("   " & sngTargetImedance.ToString & "Ω")
            sbImpedance.Append(" (")
            sbImpedance.Append("W1=" & Format(sngW1, strFormat))
            ' S1 is printed only for regular differential types and O1 only for offset types, so a
            ' single label can carry one, both or neither.
            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructType).Item1 Then
                sbImpedance.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeAnyOffset(eStructType) Then
                sbImpedance.Append(" O1=" & Format(sngO1, strFormat))
            End If
            sbImpedance.Append(")")
        ElseIf sngTargetImedance >= 10 AndAlso sngTargetImedance < 100 Then
            sbImpedance.Append("  " & sngTargetImedance.ToString & "Ω")
            sbImpedance.Append(" (")
            sbImpedance.Append("W1=" & Format(sngW1, strFormat))
            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructType).Item1 Then
                sbImpedance.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeAnyOffset(eStructType) Then
                sbImpedance.Append(" O1=" & Format(sngO1, strFormat))
            End If
            sbImpedance.Append(")")
        ElseIf sngTargetImedance >= 100 Then
            sbImpedance.Append(" " & sngTargetImedance.ToString & "Ω")
            sbImpedance.Append(" (")
            sbImpedance.Append("W1=" & Format(sngW1, strFormat))
            If CStructuresMain.IsTypeOnlyRegularDifferential(eStructType).Item1 Then
                sbImpedance.Append(" S1=" & Format(sngS1, strFormat))
            End If
            If CStructuresMain.IsTypeAnyOffset(eStructType) Then
                sbImpedance.Append(" O1=" & Format(sngO1, strFormat))
            End If
            sbImpedance.Append(")")
        End If

        If _cEngineRef.DisplayImpedanceTolerance = True Then
            ' The tolerance uses the Single's default ToString, so 10 prints as "Tol:10%" with no
            ' fixed decimals.
            sbImpedance.Append(" Tol:" & sngTolerance & "%")
        End If

        sbImpedance.Append("  " & sngUnitsFactor & " INCH")

        Return sbImpedance.ToString

    End Function

    ''' <summary>
    ''' Turns a string into stroke lines on the first layer in LayersList. Each glyph's font lines
    ''' are scaled by text size / 25 and shifted right by (size + extra spacing) × character index.
    ''' For example, size 0.05 and spacing 0.01 give scale 0.002, so the third character sits 0.12
    ''' right. A font point (24, 10) becomes (0.048, 0.02) before the origin is added.
    ''' </summary>
    Public Sub GenerateGerberStringLines(ByVal ppntOrigin As PointF,
                                          ByVal pstrText As String,
                                           ByVal pintStructureID As Integer,
                                            ByVal peTextType As MConstants_MISC.eTEXTTYPE)


        'Only generate on the Top layer
        Dim intStructureLayerNum As Integer = _cEngineRef.StackupRef.LayersList(0).LayerNumber

        Dim arrAllLines As New ArrayList
        Dim arrCharLines As New ArrayList

        Dim peTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE

        Dim sngTextScale As Single = CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray

        Dim sngStartPoint_X As Single
        Dim sngStartPoint_Y As Single
        Dim sngEndPoint_X As Single
        Dim sngEndPoint_Y As Single

        Dim sngCharOffsetX As Single = 0.0
        ' The index is computed before the new string is added, so the first string gets 1, the
        ' next 2, and so on.
        Dim intStringIndex As Integer = CEngineRef.GerberStringList.Count + 1 'Count + 1 because we want an index that starts at 1.0 for the first string
        For intCount = 0 To chrText.Length - 1
            Dim strChar As String = chrText(intCount)
            '----------------------------------------------------
            arrCharLines.Clear()
            arrCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            sngCharOffsetX = (CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing) * intCount 'Get text offset (per char) by adding the character width and the current gap between chars

            '-----------------------------------------------------
            For Each objChar As CGerberCharFontLine In arrCharLines
                ' Scaling happens before translation, so the origin and character offset are
                ' applied in coupon units and are not multiplied by the scale.
                sngStartPoint_X = (objChar.StartPoint.X) * sngTextScale
                sngStartPoint_Y = (objChar.StartPoint.Y) * sngTextScale
                sngEndPoint_X = (objChar.EndPoint.X) * sngTextScale
                sngEndPoint_Y = (objChar.EndPoint.Y) * sngTextScale
                'The line data is loaded in as 2 sets of (x,y) pairs. First set = first coordinate (Start point) and second set = second coordinate 
                'Now scale the data coordinates by multiplying them by the scale factor
                objChar.StartPoint = New PointF(sngStartPoint_X, sngStartPoint_Y)
                objChar.EndPoint = New PointF(sngEndPoint_X, sngEndPoint_Y)

                Dim sngFinalStartPoint_X As Single = (objChar.StartPoint.X + ppntOrigin.X) + sngCharOffsetX
                Dim sngFinalStartPoint_Y As Single = (objChar.StartPoint.Y + ppntOrigin.Y)
                Dim sngFinalEndPoint_X As Single = (objChar.EndPoint.X + ppntOrigin.X) + sngCharOffsetX
                Dim sngFinalEndPoint_Y As Single = (objChar.EndPoint.Y + ppntOrigin.Y)

                'Add the scaled coordinates to the supplied origin
                objChar.StartPoint = New PointF(sngFinalStartPoint_X, sngFinalStartPoint_Y)
                objChar.EndPoint = New PointF(sngFinalEndPoint_X, sngFinalEndPoint_Y)
                arrAllLines.Add(objChar)
            Next objChar
        Next

        '-----------------------------------------------------------------------------------------------
        'Text is drawn positive on signal layers and negative on plane layers
        peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ' If the layer is neither signal nor plane, the mode stays positive from the line above.
        If CEngineRef.IsSignalLayer(intStructureLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf CEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        '-----------------------------------------------------------------------------------------------
        'Now create a temporary instance of a CCouponGerberString object with all of the Coupon
        'Gerber string data including structure ID and draw mode
        Dim objBestCouponGerberString As New CCouponGerberString(pstrText, intStringIndex,
                                                       pintStructureID,
                                                       peTextType,
                                                       arrAllLines,
                                                       CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize,
                                                       intStructureLayerNum,
                                                       peTextDrawMode)
        '-----------------------------------------------------------------------------------------------
        'Then add this to the main coupon gerberstring collection
        '-----------------------------------------------------------------------------------------------

        CEngineRef.AddGerberString_And_Lines(objBestCouponGerberString)

    End Sub


    ''' <summary>
    ''' Produces the bottom-surface copy. The string is reversed, and each glyph is mirrored within
    ''' its 24-unit cell by x → 24 - x (x 4 becomes 20). The result reads correctly when viewed from
    ''' the underside. It is placed on the last entry of LayersList, and scaling, spacing and draw
    ''' mode follow the unmirrored routine.
    ''' </summary>
    Public Sub GenerateGerberStringLines_Reversed(ByVal ppntOrigin As PointF,
                                                       ByVal pstrText As String,
                                                        ByVal pintStructureID As Integer,
                                                         ByVal peTextType As MConstants_MISC.eTEXTTYPE)


        'Only generate on the Bottom layer
        Dim intStructureLayerNum As Integer = _cEngineRef.StackupRef.LayersList(_cEngineRef.StackupRef.LayersList.Count - 1).LayerNumber


        ' Reversing first means character index 0 is the last original character. With the
        ' per-character offset, the original first character ends up rightmost, as a mirror image
        ' requires.
        pstrText = CStringFunctions.Reverse(pstrText)

        Dim arrAllLines As New ArrayList
        Dim arrCharLines As New ArrayList

        Dim peTextDrawMode As MConstants_MISC.eTEXT_DRAW_MODE

        Dim sngTextScale As Single = CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize / 25
        Dim chrText() As Char = pstrText.ToCharArray

        Dim sngStartPoint_X As Single
        Dim sngStartPoint_Y As Single
        Dim sngEndPoint_X As Single
        Dim sngEndPoint_Y As Single

        Dim sngCharOffsetX As Single = 0.0
        Dim intStringIndex As Integer = CEngineRef.GerberStringList.Count + 1 'Count + 1 because we want an index that starts at 1.0 for the first string
        For intCount = 0 To chrText.Length - 1
            Dim strChar As String = chrText(intCount)
            '----------------------------------------------------
            arrCharLines.Clear()
            arrCharLines = CEngineRef.CouponFont.Generate_Lines_For_Character(strChar)
            sngCharOffsetX = (CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextSize + CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextAdditionalCharSpacing) * intCount 'Get text offset (per char) by adding the character width and the current gap between chars

            '-----------------------------------------------------
            For Each objChar As CGerberCharFontLine In arrCharLines
                'Mirror the character left to right
                objChar.StartPoint = New Point(-objChar.StartPoint.X + 24, objChar.StartPoint.Y)
                objChar.EndPoint = New Point(-objChar.EndPoint.X + 24, objChar.EndPoint.Y)

                sngStartPoint_X = (objChar.StartPoint.X) * sngTextScale
                sngStartPoint_Y = (objChar.StartPoint.Y) * sngTextScale
                sngEndPoint_X = (objChar.EndPoint.X) * sngTextScale
                sngEndPoint_Y = (objChar.EndPoint.Y) * sngTextScale
                'The line data is loaded in as 2 sets of (x,y) pairs. First set = first coordinate (Start point) and second set = second coordinate 
                'Now scale the data coordinates by multiplying them by the scale factor
                objChar.StartPoint = New PointF(sngStartPoint_X, sngStartPoint_Y)
                objChar.EndPoint = New PointF(sngEndPoint_X, sngEndPoint_Y)

                Dim sngFinalStartPoint_X As Single = (objChar.StartPoint.X + ppntOrigin.X) + sngCharOffsetX
                Dim sngFinalStartPoint_Y As Single = (objChar.StartPoint.Y + ppntOrigin.Y)
                Dim sngFinalEndPoint_X As Single = (objChar.EndPoint.X + ppntOrigin.X) + sngCharOffsetX
                Dim sngFinalEndPoint_Y As Single = (objChar.EndPoint.Y + ppntOrigin.Y)

                'Add the scaled coordinates to the supplied origin
                objChar.StartPoint = New PointF(sngFinalStartPoint_X, sngFinalStartPoint_Y)
                objChar.EndPoint = New PointF(sngFinalEndPoint_X, sngFinalEndPoint_Y)

                arrAllLines.Add(objChar)
            Next objChar
        Next

        '-----------------------------------------------------------------------------------------------
        'Text is drawn positive on signal layers and negative on plane layers
        peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        If CEngineRef.IsSignalLayer(intStructureLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsSignal(intStructureLayerNum) Then
            peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.POSITIVE
        ElseIf CEngineRef.IsPlaneLayer(intStructureLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intStructureLayerNum) Then
            peTextDrawMode = MConstants_MISC.eTEXT_DRAW_MODE.NEGATIVE
        End If

        '-----------------------------------------------------------------------------------------------
        'Now create a temporary instance of a CCouponGerberString object with all of the Coupon
        'Gerber string data including structure ID and draw mode
        Dim objBestCouponGerberString As New CCouponGerberString(pstrText, intStringIndex,
                                                       pintStructureID,
                                                        peTextType,
                                                       arrAllLines,
                                                       CEngineRef.STYLE_ATLAS_DELTA_L3_ImpedanceTextStrokeSize,
                                                       intStructureLayerNum,
                                                       peTextDrawMode)
        '-----------------------------------------------------------------------------------------------
        'Then add this to the main coupon gerberstring collection
        '-----------------------------------------------------------------------------------------------

        CEngineRef.AddGerberString_And_Lines(objBestCouponGerberString)

    End Sub

    ''' <summary>
    ''' Builds the ground contact for a forward launch. Three rectangles are drawn on the launch
    ''' layer from A1: a lower bar, an upper bar and a vertical bar at their left end. The five
    ''' launch stitching holes are drilled once, on the first layer pass. Rectangle positions are
    ''' centres: the corner coordinates plus half the size.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles(ByVal pblnSimulationMode As Boolean,
                                                             ByVal pntIndexHole1 As PointF,
                                                              ByVal pntIndexHole2 As PointF,
                                                               ByVal pntIndexHole3 As PointF,
                                                                ByVal pntIndexHole4 As PointF,
                                                                 ByVal pntStitchingHole_1 As PointF,
                                                                  ByVal pntStitchingHole_2 As PointF,
                                                                   ByVal pntStitchingHole_3 As PointF,
                                                                    ByVal pntStitchingHole_4 As PointF,
                                                                     ByVal pntStitchingHole_5 As PointF,
                                                                     ByVal pintCurrentLayer As Integer,
                                                                     ByVal pintStructureLayer As Integer)
        '=====================================================================================================
        'Ground contact area
        '=====================================================================================================
        Dim intLaunchLayerNum As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim sngUnitsCOnvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        Dim sngStitchingHole_Size As Single = 0.016 * CEngineRef.GetCurrentUnitsConversionFactor()
        Dim hlStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        If pintCurrentLayer = intLaunchLayerNum Then
            Dim sngTrace1_TotalLineWidth As Single = 0.04075 * CEngineRef.GetCurrentUnitsConversionFactor()
            Dim sngPerpendicularTraceWidth As Single = 0.117 * CEngineRef.GetCurrentUnitsConversionFactor()
            Dim sngAntiPadWidth As Single = sngTrace1_TotalLineWidth
            Dim sngAntiPadLength As Single = sngPerpendicularTraceWidth

            Dim sngTrace2_TotalLineWidth As Single = CType(0.167 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
            Dim sngPerpendicularTraceWidth2 As Single = CType(0.077 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
            ' Worked example at a factor of 1 with A1 at (0,0). The corner is (0.05379, -0.03329).
            ' The lower bar is 0.117 × 0.04075 centred at (0.11229, -0.012915). The upper bar
            ' starts at Y 0.09296. The vertical bar is 0.077 × 0.167 centred at (0.09229,
            ' 0.05021), and its 0.167 height spans from the lower bar's bottom to the upper bar's
            ' top exactly.
            Dim sngLine_1_Trace_X As Single = CType(pntIndexHole1.X + (0.05379 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim sngLine_1_Trace_Y As Single = CType(pntIndexHole1.Y - (0.03329 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim pntTrace1Point1 As New PointF(sngLine_1_Trace_X + (sngPerpendicularTraceWidth / 2), sngLine_1_Trace_Y + (sngTrace1_TotalLineWidth / 2))
            Dim sngLine_2_Trace_X As Single = sngLine_1_Trace_X
            Dim sngLine_2_Trace_Y As Single = CType(pntIndexHole1.Y + (0.09296 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim pntTrace2Point1 As New PointF(sngLine_2_Trace_X + (sngAntiPadLength / 2), sngLine_2_Trace_Y + (sngAntiPadWidth / 2))
            Dim sngLine_3_Trace_X As Single = sngLine_1_Trace_X
            Dim sngLine_3_Trace_Y As Single = sngLine_1_Trace_Y
            Dim pntTrace3Point1 As New PointF(sngLine_3_Trace_X + (sngPerpendicularTraceWidth2 / 2), sngLine_3_Trace_Y + (sngTrace2_TotalLineWidth / 2))

            'Lower Track
            Dim objGroundContactLine1 As New CCouponGroundContactPad(0, pntTrace1Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngPerpendicularTraceWidth, sngTrace1_TotalLineWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            'Upper Track
            Dim objGroundContactLine2 As New CCouponGroundContactPad(0, pntTrace2Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngAntiPadLength, sngAntiPadWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            'Vertical track joining the upper and lower tracks
            Dim objGroundContactLine3 As New CCouponGroundContactPad(0, pntTrace3Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngPerpendicularTraceWidth2, sngTrace2_TotalLineWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.VERTICAL)
            If Not pblnSimulationMode Then
                CEngineRef.AddGroundContactPad(objGroundContactLine1)
                CEngineRef.AddGroundContactPad(objGroundContactLine2)
                CEngineRef.AddGroundContactPad(objGroundContactLine3)
            End If
        End If


        Dim intFirstLayerNumber As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        If pintCurrentLayer = intFirstLayerNumber AndAlso
            pblnSimulationMode = False Then

            ' These holes are added only while the first layer is processed, so the caller's layer
            ' loop does not repeat them. Each is 0.016 scaled and spans the full drill range.
            CEngineRef.AddHole(pntStitchingHole_1, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_2, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_3, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_4, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_5, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)

        End If
    End Sub

    ''' <summary>
    ''' Builds one lead-in via. A round pad, plus a clearance antipad on plane layers, is added on
    ''' every layer from the start to the end layer in that direction. One hole is drilled from the
    ''' smaller to the larger layer number. For example, start 4 and end 1 give pads on 4, 3, 2, 1
    ''' and a hole from 1 to 4.
    ''' </summary>
    Private Sub Add_Lead_In_Signal_And_Via_Holes(ByVal pblnSimulateMode As Boolean,
                                                 ByVal ppntPosition As PointF,
                                                 ByVal pintCurrentLayer As Integer,
                                                 ByVal pintStructureID As Integer,
                                                 ByVal pHole_Start_End_Layers As MConstants_MISC.structHOLELAYER_DATA,
                                                 ByVal sngLoss_SignalPadSize As Single,
                                                 ByVal sngLoss_AntiPadAdditionalSize As Single,
                                                 ByVal sngLoss_ViaHoleSize As Single)

        Dim intStartLayer As Integer = pHole_Start_End_Layers.StartLayer
        Dim intEndLayer As Integer = pHole_Start_End_Layers.EndLayer


        Dim blnIsDownwards As Boolean = False
        If intStartLayer < intEndLayer Then
            blnIsDownwards = True
        ElseIf intStartLayer > intEndLayer Then
            blnIsDownwards = False

        End If
        Dim intLayerIncrement As Integer
        ' When start equals end, neither branch above sets the flag, so the step is -1. The loop
        ' then still runs once, on that single layer.
        If blnIsDownwards = True Then
            intLayerIncrement = 1
        Else
            intLayerIncrement = -1
        End If

        For intLayerCount = intStartLayer To intEndLayer Step intLayerIncrement
            If Not pblnSimulateMode Then
                CEngineRef.AddPad_Signal(pintStructureID, 0, ppntPosition, MConstants_MISC.eSHAPE.ROUND, sngLoss_SignalPadSize, intLayerCount)
                'Antipad if the layer is a plane
                If CEngineRef.IsPlaneLayer(intLayerCount) OrElse _cEngineRef.IsMixedLayerProcessedAsPlane(intLayerCount) Then
                    CEngineRef.Add_AntiPad(ppntPosition, MConstants_MISC.eSHAPE.ROUND, 0, sngLoss_SignalPadSize + sngLoss_AntiPadAdditionalSize, intLayerCount)
                End If
            End If
        Next

        Dim intP_HoleTopLayerNumber As Integer
        Dim intP_HoleBottomLayerNumber As Integer

        'Compare start and end layers (the smaller becomes the Top layer number)
        'Holes are added from Top to bottom
        If pHole_Start_End_Layers.StartLayer > pHole_Start_End_Layers.EndLayer Then
            intP_HoleTopLayerNumber = pHole_Start_End_Layers.EndLayer
            intP_HoleBottomLayerNumber = pHole_Start_End_Layers.StartLayer
        Else
            intP_HoleTopLayerNumber = pHole_Start_End_Layers.StartLayer
            intP_HoleBottomLayerNumber = pHole_Start_End_Layers.EndLayer
        End If
        If Not pblnSimulateMode Then CEngineRef.AddHole(ppntPosition, sngLoss_ViaHoleSize, intP_HoleTopLayerNumber, intP_HoleBottomLayerNumber, MConstants_MISC.eHOLE_TYPE.NORMAL)

    End Sub

    ''' <summary>
    ''' Lays two rows of outer stitching holes, one from E1 and one from F1. The rows step right by
    ''' 0.0393 until they pass the reverse launch's A1 X. Example at a factor of 1: E1 at 1.0 with
    ''' A1 at 1.2 gives holes at 1.0, 1.0393, 1.0786, 1.1179, 1.1572 and 1.1965. The next step,
    ''' 1.2358, stops the loop.
    ''' </summary>
    Private Sub Add_OuterStichingVias(pntIndexHoleA1_LeftSide As PointF,
                                        pntIndexHoleA1_RightSide As PointF,
                                         pntOuterStichingHole_Lower_E1 As PointF,
                                         pntOuterStichingHole_Upper_F1 As PointF)

        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        Dim hlStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        'Outer rows of Stitching holes 
        Dim sngStitchingHoleDiameter As Single = CType(0.016 * sngUnitsConvFactor, Single)
        Dim sngStitchingHole_X_Gap As Single = CType(0.0393 * sngUnitsConvFactor, Single)

        'Stitching Holes starting at the lower (E1) and upper (F1) outer stitching hole positions
        Dim pntStitchingHole_E2 As PointF = pntOuterStichingHole_Lower_E1
        Dim pntStitchingHole_F2 As PointF = pntOuterStichingHole_Upper_F1
        ' A hole is skipped when an outer stitching hole already sits at exactly the same point.
        ' Rows from neighbouring lines that coincide are therefore drilled once.
        If StichingHoleAlreadyExists(pntStitchingHole_E2) = False Then CEngineRef.AddHole(pntStitchingHole_E2, sngStitchingHoleDiameter, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
        If StichingHoleAlreadyExists(pntStitchingHole_F2) = False Then CEngineRef.AddHole(pntStitchingHole_F2, sngStitchingHoleDiameter, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)

        'Reposition the Start point to the right of these holes just loaded
        '------------------------------------------------------------------
        'Now increment the X dimension and repeat until the holes reach the reverse launch index hole A1
        pntStitchingHole_E2.X = pntStitchingHole_E2.X + sngStitchingHole_X_Gap
        pntStitchingHole_F2.X = pntStitchingHole_F2.X + sngStitchingHole_X_Gap
        Dim blnHoleInArea As Boolean = True
        ' The loop ends on the first step past the reverse A1 X. A start already beyond it still
        ' gets its first E and F holes from the two lines above.
        While blnHoleInArea = True
            If pntStitchingHole_E2.X <= pntIndexHoleA1_RightSide.X Then
                If StichingHoleAlreadyExists(pntStitchingHole_E2) = False Then CEngineRef.AddHole(pntStitchingHole_E2, sngStitchingHoleDiameter, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                If StichingHoleAlreadyExists(pntStitchingHole_F2) = False Then CEngineRef.AddHole(pntStitchingHole_F2, sngStitchingHoleDiameter, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE)
                pntStitchingHole_E2.X = pntStitchingHole_E2.X + sngStitchingHole_X_Gap
                pntStitchingHole_F2.X = pntStitchingHole_F2.X + sngStitchingHole_X_Gap
            Else
                blnHoleInArea = False
            End If
        End While
    End Sub

    ''' <summary>
    ''' This is a linear scan of the whole hole list with exact PointF equality. Only bit-identical
    ''' coordinates count as a match, and the matching hole must also be of the outer stitching
    ''' type.
    ''' </summary>
    Private Function StichingHoleAlreadyExists(ByVal ppntStitchingHolePosition As PointF) As Boolean
        Dim blnHoleAlreadyExists As Boolean = False
        For intCount1 As Integer = 0 To CEngineRef.HoleList.Count - 1
            If CEngineRef.HoleList(intCount1).HoleCenterPoint = ppntStitchingHolePosition Then
                If CEngineRef.HoleList(intCount1).HoleType = MConstants_MISC.eHOLE_TYPE.ATLAS_DELTA_L_OUTER_STITCHING_HOLE Then
                    blnHoleAlreadyExists = True
                    Exit For
                End If
            End If
        Next
        Return blnHoleAlreadyExists
    End Function

    '------------------------------------------------------------------------------------------------------------------------------------------------------

    '------------------------------------------------------------------------------------------------------------------
    'This function calculates the StartPositionPoint of a linetrace based on X (and Y Position) either above or below the differential
    'pair centre. This is based on the differential trackwidth and the Differential trace separation
    '------------------------------------------------------------------------------------------------------------------
    Private Function GetTestTraceStartPosition(ByVal ppntSignalPad As PointF,
                                               ByVal pS1 As Single,
                                               ByVal pW1 As Single,
                                               ByVal psngCentreOfDiffPairY As Single,
                                               ByVal whichTrace As Integer) As PointF

        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        ' Trace starts lie 0.058 scaled right of their signal pad. A whichTrace value other than 1
        ' or 2 leaves Y at 0.
        Dim sngTraceX As Single = ppntSignalPad.X + (0.058 * sngUnitsConvFactor)
        Dim sngTraceY As Single = 0.0
        If whichTrace = 1 Then
            sngTraceY = psngCentreOfDiffPairY - (pS1 / 2) - (pW1 / 2)
        ElseIf whichTrace = 2 Then
            sngTraceY = psngCentreOfDiffPairY + (pS1 / 2) + (pW1 / 2)
        End If

        Return New PointF(sngTraceX, sngTraceY)

    End Function
    '------------------------------------------------------------------------------------------------------------------

    'The number of angled stems and the stem angle are set by the style settings sent to this sub
    Private Sub Add_Test_Trace_FibreWeaveMode(ByVal pblnSimulateMode As Boolean,
                                              ByVal psngTraceLength As Single,
                                              ByVal pintStructureID As Integer,
                                              ByVal pntIndexHoleA3 As PointF,
                                              ByVal psngIndexHoleSize As Single,
                                              ByVal pnt_LeadIn_AngledTrace1_End As PointF,
                                              ByVal pnt_LeadIn_AngledTrace2_End As PointF,
                                              ByVal pintCurrentLayerNum As Integer,
                                              ByVal psngW1 As Single,
                                              ByVal psngS1 As Single,
                                              ByVal psngTrackStemAngle As Single,
                                              ByVal pintNumberOfAngledStems As Integer)

        ' Draws both traces of the pair as zig-zags. Trace 1 gets a horizontal lead to just past
        ' A3, then N angled stems, then a horizontal tail of the same length. Trace 2 is built to
        ' stay parallel, with its first and last stems adjusted so its bends nest inside trace
        ' 1's. The end points are stored for the reverse launch.
        Dim sngMyTotalStemLength As Single = psngTraceLength
        Dim sngTotalLength_Acummulating_Trace1 As Single = 0.0
        Dim sngTotalLength_Acummulating_Trace2 As Single = 0.0
        'The first and last sections of each trace are Horizontal
        Dim sngBaseline_HorizSection_TraceStartPoint_X As Single = pntIndexHoleA3.X + (psngIndexHoleSize / 2)
        Dim pntBaselineTrace_Horiz_Track1_Start As New PointF(sngBaseline_HorizSection_TraceStartPoint_X, pnt_LeadIn_AngledTrace1_End.Y)

        'First add the first horizontal section of Trace 1
        '---------------------------------------------------------------------------------------------------------------------------------------
        If pblnSimulateMode = False Then CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace1_End, pntBaselineTrace_Horiz_Track1_Start, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)

        Dim sngHorizTrace1Length As Single = pntBaselineTrace_Horiz_Track1_Start.X - pnt_LeadIn_AngledTrace1_End.X
        sngTotalLength_Acummulating_Trace1 = sngTotalLength_Acummulating_Trace1 + sngHorizTrace1Length

        'Now create the angled stems from the end of the first horizontal section
        '================================================================================
        Dim sngTotalOuterTrace1StubLength As Single = (sngMyTotalStemLength - (sngHorizTrace1Length * 2)) / pintNumberOfAngledStems
        Dim szeAngledStemOffsets_Track1 As SizeF = Calculate_Angled_Stem_Offets(psngTrackStemAngle, sngTotalOuterTrace1StubLength)
        Dim sngAngledStemLength_Tk1_XOffset As Single = szeAngledStemOffsets_Track1.Width
        Dim sngAngledStemLength_Tk1_YOffset As Single = szeAngledStemOffsets_Track1.Height
        Dim pntStartPoint As PointF = pntBaselineTrace_Horiz_Track1_Start
        Dim pnt_EndPoint As PointF
        Dim intReverseTrace As Integer = 0
        For intTraceAngledStems As Integer = 0 To pintNumberOfAngledStems - 1
            'The direction (+ or -) of the stem angle alternates with each stem
            If intReverseTrace = 0 Then
                ' The trig Y offset is negated on the first stem and made positive on the next,
                ' alternating from there. An even stem count returns to the start Y, and an odd
                ' count ends one stem height away.
                sngAngledStemLength_Tk1_YOffset = -sngAngledStemLength_Tk1_YOffset
            Else
                sngAngledStemLength_Tk1_YOffset = Math.Abs(sngAngledStemLength_Tk1_YOffset)
            End If

            If (intTraceAngledStems = pintNumberOfAngledStems - 1) Then
                pnt_EndPoint = New PointF(pntStartPoint.X + sngAngledStemLength_Tk1_XOffset, pntStartPoint.Y + sngAngledStemLength_Tk1_YOffset)
            Else
                pnt_EndPoint = New PointF(pntStartPoint.X + sngAngledStemLength_Tk1_XOffset, pntStartPoint.Y + sngAngledStemLength_Tk1_YOffset)
            End If
            If pblnSimulateMode = False Then CEngineRef.AddTrace(pintStructureID, pntStartPoint, pnt_EndPoint, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalLength_Acummulating_Trace1 = sngTotalLength_Acummulating_Trace1 + GetLengthOfAngledTraceStem(pntStartPoint, pnt_EndPoint)
            pntStartPoint = pnt_EndPoint
            If (intReverseTrace = 0) Then
                intReverseTrace = 1
            Else
                intReverseTrace = 0
            End If
        Next

        'Now add the last horizontal section of Trace 1
        '----------------------------------------------------------
        Dim pntEndpointBaselineTrace_Horiz_Track1 As New PointF(pntStartPoint.X + sngHorizTrace1Length, pntStartPoint.Y)
        If pblnSimulateMode = False Then CEngineRef.AddTrace(pintStructureID, pntStartPoint, pntEndpointBaselineTrace_Horiz_Track1, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        Dim sngHorizTrace1SectionLength As Single = pntEndpointBaselineTrace_Horiz_Track1.X - pntStartPoint.X
        sngTotalLength_Acummulating_Trace1 = sngTotalLength_Acummulating_Trace1 + (pntEndpointBaselineTrace_Horiz_Track1.X - pntStartPoint.X)
        ' Trace 1's last stem end is kept here. Trace 2's last stem is aimed relative to this
        ' point.
        Dim pntStartPoint_Track2 As PointF = pntStartPoint
        pntStartPoint = pnt_EndPoint
        '================================================================================================================================================================================================================================================================================
        'Now for Track 2
        'Create first horiz length
        Dim szeFirstHorizEndOffset_Track2 As SizeF = Calculate_First_Horiz_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
        Dim pntBaselineTrace_Horiz_Track2_Start As New PointF(pntBaselineTrace_Horiz_Track1_Start.X + szeFirstHorizEndOffset_Track2.Width, pnt_LeadIn_AngledTrace2_End.Y)

        Dim sngHorizTrace2Length As Single = (pntBaselineTrace_Horiz_Track2_Start.X) - (pnt_LeadIn_AngledTrace2_End.X)
        '======================

        If pblnSimulateMode = False Then CEngineRef.AddTrace(pintStructureID, pnt_LeadIn_AngledTrace2_End, pntBaselineTrace_Horiz_Track2_Start, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        sngTotalLength_Acummulating_Trace2 = sngTotalLength_Acummulating_Trace2 + sngHorizTrace2Length
        'The angled stems of track 2 start at the end of its first horizontal section
        Dim pntCurrent_Outer_Track2Start As PointF = pntBaselineTrace_Horiz_Track2_Start
        Dim pnt_Secondary_EndPoint As PointF

        '===========================================================================================================================================================
        sngAngledStemLength_Tk1_YOffset = Math.Abs(sngAngledStemLength_Tk1_YOffset)
        intReverseTrace = 0 'Put back to original state
        For intTraceAngledStems As Integer = 0 To pintNumberOfAngledStems - 1
            'The direction (+ or -) of the stem angle alternates with each stem
            '-----------------------------------------------------------------------------------------------------------
            If intReverseTrace = 0 Then
                sngAngledStemLength_Tk1_YOffset = -sngAngledStemLength_Tk1_YOffset
            Else
                sngAngledStemLength_Tk1_YOffset = Math.Abs(sngAngledStemLength_Tk1_YOffset)
            End If

            ' With a single stem this first-stem branch is taken and the last-stem branch is not,
            ' because the first test wins.
            If (intTraceAngledStems = 0) Then
                'First angled stem on track 2
                Dim szeFirstStemOffsets_Track2 As SizeF = Calculate_First_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle, szeFirstHorizEndOffset_Track2.Width)
                Dim sngFirstStemWidth_Track2 As Single = szeFirstStemOffsets_Track2.Width
                Dim sngFirstStemHeight_Track2 As Single = szeFirstStemOffsets_Track2.Height
                ' The first stem of trace 2 is shortened by offsets solved from the full angle.
                ' This pulls its end in so that it lines up with trace 1's first bend.
                pnt_Secondary_EndPoint = New PointF(pntCurrent_Outer_Track2Start.X + (sngAngledStemLength_Tk1_XOffset) - sngFirstStemWidth_Track2, pntCurrent_Outer_Track2Start.Y + sngAngledStemLength_Tk1_YOffset + sngFirstStemHeight_Track2)
                Dim sngFirstStemLength_Tk2 As Single = GetAngledStemLength(pntCurrent_Outer_Track2Start.X + (sngAngledStemLength_Tk1_XOffset) - sngFirstStemWidth_Track2 - pntCurrent_Outer_Track2Start.X, pntCurrent_Outer_Track2Start.Y + sngAngledStemLength_Tk1_YOffset + sngFirstStemHeight_Track2 - pntCurrent_Outer_Track2Start.Y)
            ElseIf (intTraceAngledStems = pintNumberOfAngledStems - 1) Then
                'Last angled stem on track 2 ends opposite the end of the last angled stem on track 1
                Dim szeFirstStemOffsets_Track2 = Calculate_Last_Angled_Stem_End_Offsets_Track2(psngTrackStemAngle / 2, psngW1 + psngS1)
                Dim sngFirstStemWidth_Track2 As Single = szeFirstStemOffsets_Track2.Width
                Dim sngFirstStemHeight_Track2 As Single = szeFirstStemOffsets_Track2.Height
                If intReverseTrace = 0 Then sngFirstStemHeight_Track2 = -(sngFirstStemHeight_Track2)
                ' The last stem ends relative to trace 1's last stem end, shifted left and up or
                ' down by the half-angle offsets. The sign follows the current alternation.
                pnt_Secondary_EndPoint = New PointF(pntStartPoint_Track2.X - sngFirstStemWidth_Track2, pntStartPoint_Track2.Y + sngFirstStemHeight_Track2)
                Dim sngFirstStemLength_Tk2 As Single = GetAngledStemLength(pnt_Secondary_EndPoint.X - pntCurrent_Outer_Track2Start.X, pnt_Secondary_EndPoint.Y - pntCurrent_Outer_Track2Start.Y)
            Else
                pnt_Secondary_EndPoint = New PointF(pntCurrent_Outer_Track2Start.X + (sngAngledStemLength_Tk1_XOffset), pntCurrent_Outer_Track2Start.Y + sngAngledStemLength_Tk1_YOffset)
                Dim sngTotalLengthLength_Tk2 As Single = GetAngledStemLength(pntCurrent_Outer_Track2Start.X + (sngAngledStemLength_Tk1_XOffset) - pntCurrent_Outer_Track2Start.X, pntCurrent_Outer_Track2Start.Y + sngAngledStemLength_Tk1_YOffset - pntCurrent_Outer_Track2Start.Y)
            End If

            If pblnSimulateMode = False Then CEngineRef.AddTrace(pintStructureID, pntCurrent_Outer_Track2Start, pnt_Secondary_EndPoint, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            sngTotalLength_Acummulating_Trace2 = sngTotalLength_Acummulating_Trace2 + GetLengthOfAngledTraceStem(pntCurrent_Outer_Track2Start, pnt_Secondary_EndPoint)
            pntCurrent_Outer_Track2Start = pnt_Secondary_EndPoint
            If intReverseTrace = 0 Then
                intReverseTrace = 1
            Else
                intReverseTrace = 0
            End If
        Next

        ' The closing horizontal of trace 2 has the same length as its opening one.
        Dim pntFinal_Horiz_EndPoint_Track2 As New PointF(pntCurrent_Outer_Track2Start.X + sngHorizTrace2Length, pntCurrent_Outer_Track2Start.Y)

        If pblnSimulateMode = False Then
            CEngineRef.AddTrace(pintStructureID, pntCurrent_Outer_Track2Start, pntFinal_Horiz_EndPoint_Track2, psngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        End If
        sngHorizTrace1SectionLength = pntFinal_Horiz_EndPoint_Track2.X - pntCurrent_Outer_Track2Start.X
        sngTotalLength_Acummulating_Trace2 = sngTotalLength_Acummulating_Trace2 + (sngHorizTrace1SectionLength)
        pntCurrent_Outer_Track2Start = pnt_Secondary_EndPoint
        '====================================================================================================================

        'Store the trace end points so that the reverse launch can be connected to them
        _pntTestTrace1End_ForDualLaunch = pntEndpointBaselineTrace_Horiz_Track1
        _pntTestTrace2End_ForDualLaunch = pntFinal_Horiz_EndPoint_Track2
        ' Trace 1's end X becomes the most recent right extent. The reverse launch later replaces
        ' it with its own edge.
        _sngMostRecentStructureRight_Extent = pntEndpointBaselineTrace_Horiz_Track1.X

    End Sub

    ''' <summary>
    ''' Draws both traces straight and horizontal, each psngTraceLength long from its own start.
    ''' Both starts share the same X, so the ends line up. For example, a start X of 1.058 and
    ''' length 10 end at 11.058.
    ''' </summary>
    Private Sub Add_Test_Trace_NonFibreWeaveMode(ByVal pblnSimulateMode As Boolean,
                                                 ByVal psngTraceLength As Single,
                                                 ByVal pintStructureID As Integer,
                                                ByVal pintCurrentLayerNum As Integer,
                                                ByVal sngW1 As Single,
                                                ByVal pnt_LeadIn_AngledTrace1_End As PointF,
                                                ByVal pnt_LeadIn_AngledTrace2_End As PointF)

        Dim pntStartPoint_Trace_1 As PointF = pnt_LeadIn_AngledTrace1_End
        Dim pntStartPoint_Trace_2 As PointF = pnt_LeadIn_AngledTrace2_End
        Dim sngEndPosition_X1 As Single = pntStartPoint_Trace_1.X + psngTraceLength
        Dim sngEndPosition_X2 As Single = pntStartPoint_Trace_2.X + psngTraceLength

        Dim pntEndPosition_Trace_1 As New PointF(sngEndPosition_X1, pntStartPoint_Trace_1.Y)
        Dim pntEndPosition_Trace_2 As New PointF(sngEndPosition_X2, pntStartPoint_Trace_2.Y)
        If Not pblnSimulateMode Then
            CEngineRef.AddTrace(pintStructureID, pntStartPoint_Trace_1, pntEndPosition_Trace_1, sngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
            CEngineRef.AddTrace(pintStructureID, pntStartPoint_Trace_2, pntEndPosition_Trace_2, sngW1, pintCurrentLayerNum, MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
        End If
        _pntTestTrace1End_ForDualLaunch = pntEndPosition_Trace_1
        _pntTestTrace2End_ForDualLaunch = pntEndPosition_Trace_2
        _sngMostRecentStructureRight_Extent = pntEndPosition_Trace_1.X

    End Sub

    '------------------------------------------------------------------------------------------------------------------
    'This sub generates the test launchpads for reverse launch coupon
    Private Sub Add_Test_LaunchPads_Reverse(ByVal pblnSimulateMode As Boolean,
                                ByVal pintStructureID As Integer,
                                ByVal pintStructureIndex As Integer,
                                ByRef pintSignalID As Integer,
                                ByVal pintStructureLayer As Integer,
                                ByVal pntSig1_Test_Reverse As PointF,
                                ByVal pntSig2_Test_Reverse As PointF,
                                ByVal pntIndexHoleA1_Reverse As PointF,
                                ByVal pntIndexHoleA2_Reverse As PointF,
                                ByVal pntIndexHoleA3_Reverse As PointF,
                                ByVal pntIndexHoleA4_Reverse As PointF,
                                ByVal pntStitchingHole_B1_Reverse As PointF,
                                ByVal pntStitchingHole_B2_Reverse As PointF,
                                ByVal pntStitchingHole_B3_Reverse As PointF,
                                ByVal pntStitchingHole_B4_Reverse As PointF,
                                ByVal pntStitchingHole_B5_Reverse As PointF,
                                ByVal pntProbeExit_LeadIn_Via_D1_Reverse As PointF,
                                ByVal pntProbeExit_LeadIn_Via_D2_Reverse As PointF,
                                ByVal sngW1 As Single,
                                ByVal sngS1 As Single)

        ' Mirrors the forward launch at the trace ends in two passes over the layers. The first
        ' pass adds index holes, plane antipads, ground contact and signal pads. The second adds
        ' lead-in vias and joins the stored trace ends to the reverse pads. Afterwards it updates
        ' the line's right extent and the running coupon extent.
        Dim sngUnitsConvFactor As Single = CEngineRef.GetCurrentUnitsConversionFactor()
        Dim intFirstLayerNumber As Integer = CEngineRef.StackupRef.FirstLayerNumber
        Dim intLastLayerNumber As Integer = CEngineRef.StackupRef.LastLayerNumber
        Dim intLaunchLayerNum As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim hlStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        Dim sngStructure_TrackW1_Loss As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Probe_Exit
        Dim sngStructure_Lead_In_TrackW1_Loss As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Trace_Width_Lead_In
        Dim sngStructure_Round_PadWidth_Loss As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Signal_Pad_Size
        Dim sngStructure_Round_AntiPad_AddLoss As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_AntiPad_Additional_Size
        Dim sngStructure_ViaHoleSize_Loss As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Size
        Dim sngLoss_LeadIn_ViaHoleLayers_Start As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_Start
        Dim sngLoss_LeadIn_ViaHoleLayers_End As Single = _cEngineRef.ImpStructuresRef.StructuresUsedList(pintStructureIndex).Loss_Structure_Via_Hole_Layer_End
        Dim hlStartEndLayer_Lossviahole As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()


        'The reverse launch pads mirror the launch pads of the test traces and connect to the end of the test traces
        '=====================================================================================================
        Dim sngHoleSize As Single = 0.041 * sngUnitsConvFactor

        ' As in the forward launch, nothing is placed unless the structure layer is a signal layer
        ' or a mixed layer treated as signal.
        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then
            '-------------------------------------------------------------------
            For intplaneLayer = intFirstLayerNumber To intLastLayerNumber
                Dim intCurrentLayerNumber As Integer = intplaneLayer
                'The Index holes are drilled once from the start layer of the coupon (top layer) to the end layer (bottom layer)
                If intCurrentLayerNumber = intFirstLayerNumber AndAlso
                    pblnSimulateMode = False Then

                    ' These holes are added once, on the first layer pass, and are drilled through
                    ' the full stackup.
                    CEngineRef.AddHole(pntIndexHoleA1_Reverse, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA2_Reverse, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA3_Reverse, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)
                    CEngineRef.AddHole(pntIndexHoleA4_Reverse, sngHoleSize, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_INDEX_HOLE)

                End If
                Dim sngSignalPadOverLap As Single = CType(sngHoleSize + (sngHoleSize * 0.1), Single)
                'Add AntiPads to All Index holes on Planes
                If CEngineRef.IsPlaneLayer(intCurrentLayerNumber) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intCurrentLayerNumber) Then
                    Dim sngSecondPadAdditionalSize As Single = CEngineRef.STYLE_ATLAS_DELTA_L3_Anti_Pad_Additional_Size
                    If Not pblnSimulateMode Then
                        CEngineRef.Add_AntiPad(pntIndexHoleA1_Reverse, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngSecondPadAdditionalSize, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA2_Reverse, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngSecondPadAdditionalSize, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA3_Reverse, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngSecondPadAdditionalSize, intCurrentLayerNumber)
                        CEngineRef.Add_AntiPad(pntIndexHoleA4_Reverse, MConstants_MISC.eSHAPE.ROUND, 0, sngSignalPadOverLap + sngSecondPadAdditionalSize, intCurrentLayerNumber)
                    End If
                End If
                '=====================================================================================================
                GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(pblnSimulateMode, pntIndexHoleA1_Reverse, pntIndexHoleA2_Reverse, pntIndexHoleA3_Reverse, pntIndexHoleA4_Reverse, pntStitchingHole_B1_Reverse, pntStitchingHole_B2_Reverse, pntStitchingHole_B3_Reverse, pntStitchingHole_B4_Reverse, pntStitchingHole_B5_Reverse, intCurrentLayerNumber, pintStructureLayer)

                Dim sngPadSize As Single = 0.026 * sngUnitsConvFactor

                'Only add the Launchpads to the Launch layer (same as the structure layer or the reverse of the structure layer
                'dependant on the via stub mode)
                If intLaunchLayerNum = intCurrentLayerNumber AndAlso Not pblnSimulateMode Then
                    CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSig1_Test_Reverse, MConstants_MISC.eSHAPE.ROUND, sngPadSize, intLaunchLayerNum)
                    ' The ID continues from the forward launch and is raised once between the two
                    ' reverse pads. The raised value returns to the caller through ByRef.
                    pintSignalID += 1
                    CEngineRef.AddPad_Signal(pintStructureID, pintSignalID, pntSig2_Test_Reverse, MConstants_MISC.eSHAPE.ROUND, sngPadSize, intLaunchLayerNum)
                    If CEngineRef.StackupRef.GetLayerType_ByNumber(intLaunchLayerNum) = CConstants.eLAYERTYPE.PLANE OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLaunchLayerNum) Then
                        'Added Antipad to every launchpad on Plane layers Layers
                        CEngineRef.Add_AntiPad(pntSig1_Test_Reverse, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, sngPadSize, intLaunchLayerNum)
                        CEngineRef.Add_AntiPad(pntSig2_Test_Reverse, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID + 1, sngPadSize, intLaunchLayerNum)
                    End If
                End If


            Next
        End If


        'Add Leadin Vias and connect the Probe Exit tracks to the end of the test traces
        If CEngineRef.StackupRef.GetLayerType_ByNumber(pintStructureLayer) = CConstants.eLAYERTYPE.SIGNAL OrElse CEngineRef.IsMixedLayerProcessedAsSignal(pintStructureLayer) Then

            For intPlaneLayer = intFirstLayerNumber To intLastLayerNumber

                Dim intCurrentLayerNumber As Integer = intPlaneLayer

                If pintStructureLayer = intCurrentLayerNumber Then
                    ' This uses the same test as the forward launch. An inner structure, or a
                    ' bottom structure launched from another layer, gets lead-in vias at D1 and
                    ' D2.
                    If intCurrentLayerNumber > intFirstLayerNumber AndAlso intCurrentLayerNumber <= intLastLayerNumber AndAlso intLaunchLayerNum <> intCurrentLayerNumber Then
                        Dim hLStartAndEndHoleLayers As New MConstants_MISC.structHOLELAYER_DATA With {
                            .StartLayer = CType(sngLoss_LeadIn_ViaHoleLayers_Start, Integer),
                            .EndLayer = CType(sngLoss_LeadIn_ViaHoleLayers_End, Integer)
                        }
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D1_Reverse, pintStructureLayer, pintStructureID, hLStartAndEndHoleLayers, sngStructure_Round_PadWidth_Loss, sngStructure_Round_AntiPad_AddLoss, sngStructure_ViaHoleSize_Loss)
                        Add_Lead_In_Signal_And_Via_Holes(pblnSimulateMode, pntProbeExit_LeadIn_Via_D2_Reverse, pintStructureLayer, pintStructureID, hLStartAndEndHoleLayers, sngStructure_Round_PadWidth_Loss, sngStructure_Round_AntiPad_AddLoss, sngStructure_ViaHoleSize_Loss)

                        'Probe Exit traces from the signal pads to the lead in vias on the launch layer
                        Dim pntProbeExit_Track1_Start As PointF = pntProbeExit_LeadIn_Via_D1_Reverse
                        Dim pntProbeExit_Track2_Start As PointF = pntProbeExit_LeadIn_Via_D2_Reverse

                        If Not pblnSimulateMode Then
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Reverse, pntProbeExit_Track1_Start, sngStructure_TrackW1_Loss, intLaunchLayerNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Reverse, pntProbeExit_Track2_Start, sngStructure_TrackW1_Loss, intLaunchLayerNum, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        Dim pnt_PE_LEADIN_DifTrace1_Start As PointF = pntProbeExit_LeadIn_Via_D1_Reverse
                        Dim pnt_PE_LEADIN_DifTrace2_Start As PointF = pntProbeExit_LeadIn_Via_D2_Reverse
                        'Connect the end of the test traces to the lead in vias on the structure layer
                        If Not pblnSimulateMode Then
                            ' These traces join the stored test-trace ends to the reverse via
                            ' points on the structure layer. They close the path between the
                            ' forward and reverse probes.
                            CEngineRef.AddTrace(pintStructureID, _pntTestTrace1End_ForDualLaunch, pnt_PE_LEADIN_DifTrace1_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, _pntTestTrace2End_ForDualLaunch, pnt_PE_LEADIN_DifTrace2_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If


                        If CEngineRef.IsPlaneLayer(intLaunchLayerNum) OrElse CEngineRef.IsMixedLayerProcessedAsPlane(intLaunchLayerNum) Then
                            Dim sngRectangularAntiPadLength As Single = CType(0.04075 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngRectangularAntiPadWidth As Single = CType(0.117 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngRectangularAntiPadLength2 As Single = CType(0.167 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngRectangularAntiPadWidth2 As Single = CType(0.077 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
                            Dim sngAntiPadWidth As Single = sngRectangularAntiPadWidth - sngRectangularAntiPadWidth2
                            Dim sngAntiPadLength As Single = sngRectangularAntiPadLength2 - (sngRectangularAntiPadLength * 2)
                            Dim pntAntiPad As New PointF(pntSig1_Test_Reverse.X, CType(pntSig1_Test_Reverse.Y + ((0.0394 * sngUnitsConvFactor) / 2.0), Single))
                            If Not pblnSimulateMode Then
                                CEngineRef.Add_AntiPad(pntAntiPad, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(sngAntiPadWidth, sngAntiPadLength), intLaunchLayerNum)
                                ' The second antipad is shifted left, opposite to the forward
                                ' launch, which keeps the mirrored layout.
                                pntAntiPad.X = (pntAntiPad.X - sngAntiPadWidth)
                                CEngineRef.Add_AntiPad(pntAntiPad, MConstants_MISC.eSHAPE.RECTANGLE, pintSignalID, New SizeF(sngAntiPadWidth, sngAntiPadLength), intLaunchLayerNum)
                            End If
                        End If

                    ElseIf pintStructureLayer = intFirstLayerNumber OrElse pintStructureLayer = intLastLayerNumber Then
                        'Surface structure layer: the traces run directly from the signal pads
                        Dim pntProbeExit_Track1_Start As PointF = pntProbeExit_LeadIn_Via_D1_Reverse
                        Dim pntProbeExit_Track2_Start As PointF = pntProbeExit_LeadIn_Via_D2_Reverse

                        If Not pblnSimulateMode Then
                            ' For a surface structure, the pads connect to the D points and then
                            ' straight to the stored trace ends, with no vias.
                            CEngineRef.AddTrace(pintStructureID, pntSig1_Test_Reverse, pntProbeExit_Track1_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntSig2_Test_Reverse, pntProbeExit_Track2_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If

                        Dim sngTrace_Y1 As Single = pntSig1_Test_Reverse.Y
                        Dim sngHalfTrackOffset As Single = (pntSig2_Test_Reverse.Y - pntSig1_Test_Reverse.Y) / 2

                        'Connect the probe exit traces to the end of the test traces
                        Dim pnt_PE_LEADIN_DifTrace1_Start As PointF = _pntTestTrace1End_ForDualLaunch
                        Dim pnt_PE_LEADIN_DifTrace2_Start As PointF = _pntTestTrace2End_ForDualLaunch

                        If Not pblnSimulateMode Then
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_Track1_Start, pnt_PE_LEADIN_DifTrace1_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                            CEngineRef.AddTrace(pintStructureID, pntProbeExit_Track2_Start, pnt_PE_LEADIN_DifTrace2_Start, sngStructure_Lead_In_TrackW1_Loss, intCurrentLayerNumber, MConstants_MISC.eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK)
                        End If
                    End If
                End If
            Next
        End If

        ' The right extent is the right edge of the reverse A1 hole. For example, A1 at 11.5 with
        ' hole 0.041 gives 11.5205.
        _sngMostRecentStructureRight_Extent = pntIndexHoleA1_Reverse.X + (sngHoleSize / 2)

        'THIS COMPARES THE RIGHT SIDE OF PAD 1 with the Right hand Extent of the coupon
        If _sngMostRecentStructureRight_Extent >= _sngCouponRight_Extent Then
            ' The coupon extent only grows within a run.
            _sngCouponRight_Extent = _sngMostRecentStructureRight_Extent
        End If

    End Sub


    ''' <summary>
    ''' This is the mirror of the forward ground contact on the launch layer. The bars start
    ''' 0.170791 left of A1, which is 0.05379 + 0.117 plus 0.000001. The vertical bar moves to the
    ''' right end by 0.117 - 0.077 = 0.04. The five stitching holes are drilled on the first layer
    ''' pass.
    ''' </summary>
    Private Sub GenerateGroundContactArea_And_StitchingHoles_ReverseLaunch(ByVal pblnSimulateMode As Boolean,
                                                             ByVal pntIndexHole1 As PointF,
                                                              ByVal pntIndexHole2 As PointF,
                                                               ByVal pntIndexHole3 As PointF,
                                                                ByVal pntIndexHole4 As PointF,
                                                                 ByVal pntStitchingHole_1 As PointF,
                                                                  ByVal pntStitchingHole_2 As PointF,
                                                                   ByVal pntStitchingHole_3 As PointF,
                                                                    ByVal pntStitchingHole_4 As PointF,
                                                                     ByVal pntStitchingHole_5 As PointF,
                                                                     ByVal pintCurrentLayer As Integer,
                                                                     ByVal pintStructureLayer As Integer)
        '=====================================================================================================
        'Ground contact area
        '=====================================================================================================
        Dim intLaunchLayerNum As Integer = GetStructure_LaunchLayer(pintStructureLayer)
        Dim sngStitchingHole_Size As Single = 0.016 * _cEngineRef.GetCurrentUnitsConversionFactor()

        Dim hlStartEndLayer As MConstants_MISC.structHOLELAYER_DATA = Get_DrillHole_StartEnd_Layer()

        If pintCurrentLayer = intLaunchLayerNum Then
            Dim sngTrace1_TotalLineWidth As Single = 0.04075 * CEngineRef.GetCurrentUnitsConversionFactor()
            Dim sngPerpendicularTraceWidth As Single = 0.117 * CEngineRef.GetCurrentUnitsConversionFactor()
            Dim sngAntiPadWidth As Single = sngTrace1_TotalLineWidth
            Dim sngAntiPadLength As Single = sngPerpendicularTraceWidth

            Dim sngTrace2_TotalLineWidth As Single = CType(0.167 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
            Dim sngPerpendicularTraceWidth2 As Single = CType(0.077 * CEngineRef.GetCurrentUnitsConversionFactor(), Single)
            Dim sngLine_1_Trace_X As Single = CType(pntIndexHole1.X - (0.170791 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim sngLine_1_Trace_Y As Single = CType(pntIndexHole1.Y - (0.03329 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim pnt_GroundContact_Line1_Point1 As New PointF(sngLine_1_Trace_X + (sngPerpendicularTraceWidth / 2), sngLine_1_Trace_Y + (sngTrace1_TotalLineWidth / 2))
            Dim sngLine_2_Trace_X As Single = sngLine_1_Trace_X
            Dim sngLine_2_Trace_Y As Single = CType(pntIndexHole1.Y + (0.09296 * CEngineRef.GetCurrentUnitsConversionFactor()), Single)
            Dim pnt_GroundContact_Line2_Point1 As New PointF(sngLine_2_Trace_X + (sngAntiPadLength / 2), sngLine_2_Trace_Y + (sngAntiPadWidth / 2))
            ' The vertical bar sits at the right end of the lower bar, so the open side of the
            ' contact faces left, toward the reversed probe.
            Dim sngLine_3_Trace_X As Single = sngLine_1_Trace_X + (sngPerpendicularTraceWidth - sngPerpendicularTraceWidth2)
            Dim sngLine_3_Trace_Y As Single = sngLine_1_Trace_Y
            Dim pnt_GroundContact_Line3_Point1 As New PointF(sngLine_3_Trace_X + (sngPerpendicularTraceWidth2 / 2), sngLine_3_Trace_Y + (sngTrace2_TotalLineWidth / 2))

            'Lower Track, Upper Track and the Vertical track joining them
            Dim objGroundContactLine1 As New CCouponGroundContactPad(0, pnt_GroundContact_Line1_Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngPerpendicularTraceWidth, sngTrace1_TotalLineWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            Dim objGroundContactLine2 As New CCouponGroundContactPad(0, pnt_GroundContact_Line2_Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngAntiPadLength, sngAntiPadWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.HORIZONTAL)
            Dim objGroundContactLine3 As New CCouponGroundContactPad(0, pnt_GroundContact_Line3_Point1, MConstants_MISC.eSHAPE.RECTANGLE, New SizeF(sngPerpendicularTraceWidth2, sngTrace2_TotalLineWidth), pintCurrentLayer, MConstants_MISC.eORIENTATION.VERTICAL)
            If Not pblnSimulateMode Then
                CEngineRef.AddGroundContactPad(objGroundContactLine1)
                CEngineRef.AddGroundContactPad(objGroundContactLine2)
                CEngineRef.AddGroundContactPad(objGroundContactLine3)
            End If
        End If

        Dim intplaneLayer As Integer = _cEngineRef.StackupRef.FirstLayerNumber
        If pintCurrentLayer = intplaneLayer AndAlso
            pblnSimulateMode = False Then


            CEngineRef.AddHole(pntStitchingHole_1, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_2, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_3, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_4, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)
            CEngineRef.AddHole(pntStitchingHole_5, sngStitchingHole_Size, hlStartEndLayer.StartLayer, hlStartEndLayer.EndLayer, MConstants_MISC.eHOLE_TYPE.ATLAS_LAUNCH_STITCHING_HOLE)

        End If
        '=====================================================================================================
    End Sub

    ''' <summary>
    ''' Uses CTrig2 solved from an angle and a hypotenuse. Side B becomes the X step (Width) and
    ''' side A the Y step (Height) of one stem.
    ''' </summary>
    Private Function Calculate_Angled_Stem_Offets(ByVal psngAngle As Single,
                                                  ByVal psngAngledStemLength As Single) As SizeF

        'Calculate sizes of Horizontal Adjacent and vertical Opposite lengths of the angled stem

        Dim szeOppAdjLengths As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_HypSideC(psngAngle, psngAngledStemLength)
        szeOppAdjLengths.Width = objTrig2.Get_SideB
        szeOppAdjLengths.Height = objTrig2.Get_SideA
        Return szeOppAdjLengths
    End Function

    ''' <summary>
    ''' Gives the hypotenuse of a stem from its X difference and absolute Y difference. The
    ''' accumulated trace lengths come from this.
    ''' </summary>
    Private Function GetLengthOfAngledTraceStem(ByVal pntStart As PointF,
                                                ByVal pntEnd As PointF) As Single

        Dim sngOppLength As Single = pntEnd.X - pntStart.X
        Dim sngAdjLength As Single = Abs(pntEnd.Y - pntStart.Y)

        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_a_And_b_Sides(sngAdjLength, sngOppLength)
        Return objTrig2.Get_SideC_Hypotenuse


    End Function

    ''' <summary>
    ''' Solves from an angle and the adjacent side. Side A goes to Width and side B to Height, the
    ''' same mapping as the last-stem routine below.
    ''' </summary>
    Private Function Calculate_First_Horiz_Stem_End_Offsets_Track2(ByVal psngAngle As Single,
                                                        ByVal psngAdjacent As Single) As SizeF

        'Calculates the Opposite (SideA) and Adjacent (SideB) lengths for the given angle and adjacent side
        Dim szeOppAdjLengths As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        szeOppAdjLengths.Width = objTrig2.Get_SideA
        szeOppAdjLengths.Height = objTrig2.Get_SideB
        Return szeOppAdjLengths
    End Function

    Private Function Calculate_Last_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single,
                                                        ByVal psngAdjacent As Single) As SizeF
        Dim szeOppAdjLengths As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        szeOppAdjLengths.Width = objTrig2.Get_SideA
        szeOppAdjLengths.Height = objTrig2.Get_SideB

        Return szeOppAdjLengths
    End Function

    ''' <summary>
    ''' Solves the same way as the two routines above, but with the sides swapped: side B becomes
    ''' Width and side A becomes Height.
    ''' </summary>
    Private Function Calculate_First_Angled_Stem_End_Offsets_Track2(ByVal psngAngle As Single,
                                                        ByVal psngAdjacent As Single) As SizeF
        Dim szeOppAdjLengths As New SizeF
        Dim objTrig2 As New CTrig2
        objTrig2.Calc_Triangle_With_AngleA_AdjSideB(psngAngle, psngAdjacent)
        szeOppAdjLengths.Width = objTrig2.Get_SideB
        szeOppAdjLengths.Height = objTrig2.Get_SideA

        Return szeOppAdjLengths
    End Function

    Private Function GetAngledStemLength(ByVal psngOpposite_X As Single,
                                        ByVal psngAdjacent_Y As Single) As Single


        'Calculate Stem Length
        Dim objTrig2 As New CTrig2
        ' The Y difference is made positive, so upward and downward stems of the same size give
        ' the same length.
        objTrig2.Calc_Triangle_With_a_And_b_Sides(psngOpposite_X, Abs(psngAdjacent_Y))

        Return objTrig2.Get_SideC_Hypotenuse

    End Function

    ''' <summary>
    ''' The four edges run clockwise from (0,0) and end back at (0,0), forming a closed rectangle of
    ''' CouponSize.
    ''' </summary>
    Private Sub Generate_Coupon_Outline()

        CEngineRef.AddCouponOutline(New PointF(0.0, 0.0), New PointF(CEngineRef.CouponSize.Width, 0.0))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, 0.0), New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(CEngineRef.CouponSize.Width, CEngineRef.CouponSize.Height), New PointF(0.0, CEngineRef.CouponSize.Height))
        CEngineRef.AddCouponOutline(New PointF(0.0, CEngineRef.CouponSize.Height), New PointF(0.0, 0.0))

    End Sub

    ''' <summary>
    ''' With auto width off, the size comes from the style settings. With it on, the width setting
    ''' is first overwritten with the top extent plus the first-structure Y offset, e.g. 1.5 + 0.3 =
    ''' 1.8. In both cases the coupon is too short when this run's rightmost reverse-launch edge
    ''' exceeds the length, e.g. 11.5205 against 12 fits.
    ''' </summary>
    Private Sub Generate_CouponSize()
        'The coupon width is the top extent of the structures plus the first structure offset when auto width is selected
        Dim sngBottomMostStructure_Y_Value As Single = _sngMostRecentStructureTop_Extent + CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y
        If CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth = False Then
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length, CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width)
            ' Too short means the rightmost reverse launch edge of this run passes the
            ' coupon length. Equality still counts as fitting.
            If _sngCouponRight_Extent > CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If
            Exit Sub
        ElseIf CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_AutoWidth = True Then
            CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length = CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length
            CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width = sngBottomMostStructure_Y_Value
            CEngineRef.CouponSize = New SizeF(CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length, CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Width)
            If _sngCouponRight_Extent > CEngineRef.STYLE_ATLAS_DELTA_L3_Coupon_Length Then
                _blnCouponTooShort = True
            Else
                _blnCouponTooShort = False
            End If
        End If

    End Sub

    ''' <summary>
    ''' Reports on the most recent Generate only. The collection holds at most one error, the
    ''' too-short coupon, with its problem and solution text taken from the error resource.
    ''' </summary>
    Public Function CheckForErrors() As CCouponError_Collection

        _ErrorColl.Clear()

        If _blnCouponTooShort = True Then
            Dim objErr_001 As New CCouponError(_locErrorStringResource.GetString("STR_ERR_001_COUPON_TOO_SHORT"), _locErrorStringResource.GetString("STR_SOL_001_COUPON_TOO_SHORT"))
            _ErrorColl.Add(objErr_001)
        End If

        Return _ErrorColl
    End Function

    ''' <summary>
    ''' Uses the same formula as the auto-width branch of Generate_CouponSize. Before any Generate
    ''' it returns the first-structure Y offset alone, because the top extent starts at 0.
    ''' </summary>
    Public Function Get_AutoWidth_Size() As Single

        Return _sngMostRecentStructureTop_Extent + CEngineRef.STYLE_ATLAS_DELTA_L3_FirstStructureOffset.Y

    End Function

    ''' <summary>
    ''' Lists every structure that is not a regular differential pair, whether or not it is marked
    ''' ToBeGenerated. It builds a fresh list and does not touch the engine's incompatible list.
    ''' </summary>
    Public Function GetListOfIncompatibleStructures() As List(Of CUnGeneratedStructure)

        Dim returnColl As New List(Of CUnGeneratedStructure)
        For intIndex = 0 To CEngineRef.ImpStructuresRef.StructuresUsedList.Count - 1
            Dim objStruct As CStructure = CEngineRef.ImpStructuresRef.StructuresUsedList(intIndex)
            If CStructuresMain.IsTypeOnlyRegularDifferential(objStruct.Structure_MainType).Item1 = False Then
                returnColl.Add(New CUnGeneratedStructure(intIndex, objStruct.Structure_ID, objStruct.Structure_Name, objStruct.SignalLayer1, CUnGeneratedStructure.eUnGeneratedReasonCode.OnlyStandard_Diff_StructuresForThisStyle))
            End If
        Next
        Return returnColl

    End Function

End Class
