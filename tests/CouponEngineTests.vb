Imports System.Drawing
Imports System.IO
Imports System.Text.RegularExpressions
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports Metrics.CUnits

''' <summary>
''' The coupon engine (CouponEngine) driven the way frmMain drives it once the licence check has passed:
''' ResetEngine, CouponSize, NumberOfLayers, the probe footprints and Generate_STYLE..., then the
''' Gerber and NC-drill exports and the coupon properties file.
''' </summary>
Public Class CouponEngineTests

    ''' <summary>
    ''' An engine with the default coupon settings, as Licence_Model_Startup leaves it after granted
    ''' CGEN_SI and CGEN_ITF claims, over a 7-layer signal/plane stack (all mixed for Delta-L 4) with
    ''' a single-ended structure on layer 1 and on layer 3 and a differential one on layer 5.
    ''' </summary>
    Private Shared Function MakeEngine(ByVal eUnits As eUNITS, Optional ByVal blnMixedLayers As Boolean = False) As CCouponEngine
        Dim oEngine As CCouponEngine = NewEngine(eUnits, CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL,
                                                 CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
        oEngine.LossCouponsEnabled = True
        oEngine.IngunCouponEnabled = True
        If blnMixedLayers Then oEngine.StackupRef.ChangeAllLayersToMixed()

        Dim sngPerMil As Single = oEngine.GetUnitsConversionFactor(eUnits) / 1000
        Dim oStructures As CStructuresMain = oEngine.ImpStructuresRef
        For Each oDef In {(eSTRUCTURE_MAINTYPE.SingleEnded_Surf, 1), (eSTRUCTURE_MAINTYPE.SingleEnded_Embedded, 3), (eSTRUCTURE_MAINTYPE.Differential_Embedded, 5)}
            oStructures.StructuresUsedList.Add(New CStructure With {
                .Structure_ID = oStructures.StructuresUsedList.Count + 1, .Structure_Name = oDef.Item1.ToString, .Structure_MainType = oDef.Item1,
                .SignalLayer1 = oDef.Item2, .RefPlaneLayerUpper = oDef.Item2 - 1, .RefPlaneLayerLower = oDef.Item2 + 1,
                .Structure_W1 = 5 * sngPerMil, .Structure_S1 = 7 * sngPerMil, .TargetImpedance = 50, .ToBeGenerated = True})
        Next
        Return oEngine
    End Function

    ''' <summary>
    ''' Generates one style as frmMain's Generate_Coupon_Style_... does (the loss styles with the
    ''' loss parameters its tool-button handler sets first) and returns that style's errors.
    ''' </summary>
    Private Shared Function Generate(ByVal oEngine As CCouponEngine, ByVal strStyle As String) As CCouponError_Collection
        With oEngine
            Dim sngUnitsPerInch As Single = .GetUnitsConversionFactor(.Units)
            Select Case strStyle
                Case "STYLE1", "STYLE1M"
                Case "STYLE2" : Assert.True(.Check_And_Accept_Style2_Probe_Pair())
                Case "STYLE3" : Assert.True(.Check_And_Accept_Style3_Probe_Pair())
                Case "SMA2" : Assert.True(.Check_And_Accept_Other_ProbeSelection("SMA"))
                Case "RIE" : Assert.True(.Check_And_Accept_Other_ProbeSelection("RIE ACC379"))
                Case "GGB", "GGB_INLINE"
                    Assert.True(.Check_And_Accept_Other_ProbeSelection("ATLAS GGB SET2DIL"))
                    .ImpStructuresRef.Set_SET2DIL_LossParam_Defaults_ForCurrentlyUsedStructures(sngUnitsPerInch)
                    .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Mode_Inline = (strStyle = "GGB_INLINE")
                Case "SPP"
                    Assert.True(.Check_And_Accept_Other_ProbeSelection("ATLAS SPP"))
                    .ImpStructuresRef.Set_SET2DIL_LossParam_Defaults_ForCurrentlyUsedStructures(sngUnitsPerInch)
                Case "DL3", "DL4"
                    Assert.True(.Check_And_Accept_Other_ProbeSelection(If(strStyle = "DL3", "ATLAS DELTA-L 3", "ATLAS DELTA-L 4")))
                    .ImpStructuresRef.Set_DELTA_L_LossParam_Defaults_ForCurrentlyUsedStructures(sngUnitsPerInch)
            End Select

            .ResetEngine()
            Select Case strStyle
                Case "STYLE1" : .CouponSize = New SizeF(.STYLE1_Coupon_Length, .STYLE1_Coupon_Width)
                Case "STYLE1M" : .CouponSize = New SizeF(.STYLE1M_Coupon_Length, .StyleEngine_01M.Get_AutoWidth_Size())
                Case "STYLE2", "STYLE3" : .CouponSize = New SizeF(.STYLE2_3_Coupon_Length, .STYLE2_3_Coupon_Width)
                Case "SMA2" : .CouponSize = New SizeF(.STYLE_SMA2_Coupon_Length, .STYLE_SMA2_Coupon_Width)
                Case "RIE" : .CouponSize = New SizeF(.STYLE_RIE_Coupon_Length, .STYLE_RIE_Coupon_Width)
                Case "INGUN" : .CouponSize = New SizeF(.STYLE_INGUN_Coupon_Length, .STYLE_INGUN_Coupon_Width)
                Case "GGB", "GGB_INLINE" : .CouponSize = New SizeF(.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Length, .STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_Coupon_Width)
                Case "SPP" : .CouponSize = New SizeF(.STYLE_ATLAS_SPP_Coupon_Length, .STYLE_ATLAS_SPP_Coupon_Width)
                Case "DL3" : .CouponSize = New SizeF(.STYLE_ATLAS_DELTA_L3_Coupon_Length, .STYLE_ATLAS_DELTA_L3_Coupon_Width)
                Case "DL4" : .CouponSize = New SizeF(.STYLE_ATLAS_DELTA_L4_Coupon_Length, .STYLE_ATLAS_DELTA_L4_Coupon_Width)
            End Select
            .NumberOfLayers = .StackupRef.LayersList.Count

            Select Case strStyle
                Case "STYLE1", "STYLE1M"
                    .Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
                    .Probe.Generate_Differential_ProbeFootprint_Style1()
                    If strStyle = "STYLE1" Then .Generate_STYLE1() : Return .StyleEngine_01.CheckForErrors()
                    .Generate_STYLE1M() : Return .StyleEngine_01M.CheckForErrors()
                Case "STYLE2" : .Generate_STYLE2() : Return .StyleEngine_02_03.CheckForErrors()
                Case "STYLE3" : .Generate_STYLE3() : Return .StyleEngine_02_03.CheckForErrors()
                Case "SMA2" : .Generate_STYLE_SMA2() : Return .StyleEngine_SMA_02.CheckForErrors()
                Case "RIE" : .Generate_STYLE_RIE() : Return .StyleEngine_RIE.CheckForErrors()
                Case "INGUN" : .Generate_STYLE_INGUN() : Return New CCouponError_Collection
                Case "GGB" : .Generate_STYLE_ATLAS_GGB_SET2DIL_REV3() : Return .StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3.CheckForErrors()
                Case "GGB_INLINE" : .Generate_STYLE_ATLAS_GGB_SET2DIL_REV3() : Return .StyleEngine_ATLAS_GGB_SET2DIL_SET2SEIL_REV3_INLINE.CheckForErrors()
                Case "SPP" : .Generate_STYLE_ATLAS_SPP() : Return .StyleEngine_ATLAS_SPP.CheckForErrors()
                Case "DL3" : .Generate_STYLE_ATLAS_DELTA_L3() : Return .StyleEngine_ATLAS_DELTA_L3.CheckForErrors()
                Case Else : .Generate_STYLE_ATLAS_DELTA_L4_FINAL() : Return .StyleEngine_ATLAS_DELTA_L4_FINAL.CheckForErrors()
            End Select
        End With
    End Function

    ''' <summary>
    ''' Every style lays out signal pads and a trace on its layer for each structure it supports,
    ''' with the impedance text, inside a coupon outline and without a coupon error. The
    ''' others go to the incompatible list: the surface structure for SPP, the single-ended ones for
    ''' the Delta-L styles and the differential one for RIE. The copper thieving (on by default;
    ''' Delta-L 4 lays none) keeps CopperThievingMinClearance from the signal pads and, across the
    ''' trace, from the traces, diagonal ones included, to within the thou the keep-outs are tested
    ''' in; in mils and in millimetres.
    ''' </summary>
    <Theory>
    <InlineData("STYLE1")> <InlineData("STYLE1M")> <InlineData("STYLE2")> <InlineData("STYLE3")>
    <InlineData("SMA2")> <InlineData("RIE")> <InlineData("INGUN")> <InlineData("GGB")> <InlineData("GGB_INLINE")>
    <InlineData("SPP")> <InlineData("DL3")> <InlineData("DL4")>
    Public Sub Generate_EachStyle_PadsTracesAndText_ForEveryStructure_WithoutErrors(ByVal strStyle As String)
        For Each eCouponUnits As eUNITS In {eUNITS.MILS, eUNITS.MM}
            Dim oEngine As CCouponEngine = MakeEngine(eCouponUnits, strStyle = "DL4")
            Dim colErrors As CCouponError_Collection = Generate(oEngine, strStyle)

            Assert.Equal(0, colErrors.Count)
            Assert.NotEmpty(oEngine.CouponOutlineList)
            Assert.Contains(oEngine.GerberStringList, Function(s) s.TextType = eTEXTTYPE.IMPEDANCE_TEXT)
            Dim lstSkipped As List(Of Integer) = oEngine.IncompatibleStructuresList.Select(Function(u) u.StructureIndex).ToList()
            Dim lstExpectedSkipped As Integer() = If(strStyle.StartsWith("DL"), {0, 1}, If(strStyle = "SPP", {0}, If(strStyle = "RIE", {2}, {})))
            Assert.Equal(lstExpectedSkipped, lstSkipped.Distinct().OrderBy(Function(i) i))

            For Each oStruct As CStructure In oEngine.ImpStructuresRef.StructuresUsedList.Where(Function(s, i) Not lstSkipped.Contains(i))
                Dim intLayer As Integer = oStruct.SignalLayer1
                Assert.Contains(oEngine.TraceList, Function(t) t.StructureID = CStr(oStruct.Structure_ID) AndAlso t.Layer = intLayer)
                Assert.Contains(oEngine.SignalPadList, Function(p) p.StructureID = oStruct.Structure_ID)
            Next
            Assert.NotEmpty(oEngine.HoleList)
            If strStyle = "STYLE2" OrElse strStyle = "STYLE3" Then Assert.Contains(oEngine.GerberStringList, Function(s) s.TextType = eTEXTTYPE.IMPEDANCE_INDEX_TEXT)

            ' Copper thieving keeps the clearance from the signal pads and from the traces on every
            ' layer, less the one thou that a keep-out test in thou scale may round away.
            Dim sngClearance As Single = oEngine.CopperThievingMinClearance - oEngine.GetUnitsConversionFactor(eCouponUnits) / 1000
            If strStyle <> "DL4" Then Assert.NotEmpty(oEngine.ThievingPadList)
            Assert.DoesNotContain(oEngine.ThievingPadList, Function(t) oEngine.SignalPadList.Any(Function(p) p.PadLayer = t.PadLayer AndAlso
                Math.Abs(p.PadCenterPoint.X - t.PadCenterPoint.X) < (p.PadSize.Width + t.PadSize.Width) / 2 + sngClearance AndAlso
                Math.Abs(p.PadCenterPoint.Y - t.PadCenterPoint.Y) < (p.PadSize.Height + t.PadSize.Height) / 2 + sngClearance))
            Assert.DoesNotContain(oEngine.ThievingPadList, Function(t) oEngine.TraceList.Any(Function(r) r.Layer = t.PadLayer AndAlso
                RectangleOverlapsBand(New RectangleF(t.PadCenterPoint.X - t.PadSize.Width / 2, t.PadCenterPoint.Y - t.PadSize.Height / 2, t.PadSize.Width, t.PadSize.Height),
                    r.StartPoint, r.EndPoint, r.TraceWidth / 2 + sngClearance)))
        Next
    End Sub

    ''' <summary>
    ''' The copper thieving keep-out overlay, once shown, tints a diagonal trace of a style 2 coupon
    ''' in mils when drawn combined at 20 % opacity (frmMain's defaults for the two).
    ''' </summary>
    <Fact>
    Public Sub KeepOutOverlay_CombinedDraw_TintsADiagonalTrace_InMils()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        Generate(oEngine, "STYLE2")
        oEngine.CopperThievingDisplay_Exclusion_Overlay = True
        oEngine.CopperThieving_Exclusion_Overlay_DrawMode = eCu_Thieving_Exclusion_Zone_Draw_Modes.Combined_Bitmap
        oEngine.CopperThievingExclusion_Overlay_Opacity = 0.2F
        Dim oTrace As CCouponTrace = oEngine.TraceList.First(Function(t) t.StartPoint.X <> t.EndPoint.X AndAlso t.StartPoint.Y <> t.EndPoint.Y)
        Using bmp As New Bitmap(100, 100), gfx As Graphics = Graphics.FromImage(bmp)
            ' 10 mils a pixel, the middle of the trace at the centre of the bitmap.
            gfx.Clear(Color.White)
            gfx.TranslateTransform(50, 50)
            gfx.ScaleTransform(0.1F, 0.1F)
            gfx.TranslateTransform(-(oTrace.StartPoint.X + oTrace.EndPoint.X) / 2, -(oTrace.StartPoint.Y + oTrace.EndPoint.Y) / 2)
            oEngine.DrawCopperThieving_KeepOut_Regions(oTrace.Layer, gfx, oEngine.CopperThieving_Exclusion_Overlay_DrawMode)
            Assert.True(bmp.GetPixel(50, 50).G < 255 AndAlso bmp.GetPixel(50, 50).R = 255)
        End Using
    End Sub

    ''' <summary>
    ''' Copper thieving keep-outs in mils: an index hole drilled from layer 1 to layer 3 keeps out
    ''' pads on signal layers 1 and 3 only, and a diagonal ground contact trace 60 wide from
    ''' (1000, 300) to (1400, 600), a 3-4-5 run, gets a band square to it reaching 30 + 20 of
    ''' clearance either side: corners (-30, 40) and (30, -40) off each end.
    ''' </summary>
    <Fact>
    Public Sub CopperThievingKeepOuts_PartSpanHole_OnItsLayersOnly_DiagonalGroundContactTrace_SquareToIt()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        oEngine.Current_Coupon_Style_Used = eCOUPONSTYLE.STYLE_ATLAS_GGB_SET2DIL_SET2SEIL_REV3
        oEngine.CouponSize = New SizeF(2000, 1000)
        oEngine.CopperThievingMinClearance = 20
        oEngine.AddHole(New PointF(200, 500), 12, 1, 3, eHOLE_TYPE.ATLAS_INDEX_HOLE)
        oEngine.AddGroundContactTrace(New CCouponGroundContactTrace(0, New PointF(1000, 300), New PointF(1400, 600), 60, 1, eTRACETYPE.ATLAS_SPP_GND_CONTACT_BODY))
        oEngine.Generate_Copper_Thieving_For_Layers()

        Assert.Equal({1, 3}, oEngine.CopperThievingKeepOut_RegionMasterList.Where(Function(k) k.RegionType = eREGIONTYPE.VIAHOLE).Select(Function(k) k.LayerNumber))
        Using bmp As New Bitmap(1, 1), gfx As Graphics = Graphics.FromImage(bmp)
            Dim oTraceKeepOut As CCouponCopperThieving_Keepout = oEngine.CopperThievingKeepOut_RegionMasterList.Single(Function(k) k.RegionType = eREGIONTYPE.SPP_GROUND_CONTACT_TRACE)
            Assert.Equal(New Rectangle(970, 260, 460, 380), Rectangle.Round(oTraceKeepOut.KeepOutRegion.GetBounds(gfx)))
        End Using
    End Sub

    ''' <summary>
    ''' Styles 2 and 3 count a mixed layer processed as a plane as influenced and walk on past it,
    ''' upward as downward: from layer 3 or layer 5, either side of such a layer 4, the walk takes
    ''' layers 3 to 5, between the planes on layers 2 and 6.
    ''' </summary>
    <Fact>
    Public Sub LayersOfInfluence_Style2And3_WalkPastAMixedPlane_UpwardAsDownward()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        oEngine.StackupRef.ChangeLayerType(4, CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsPlane)
        For Each eStyle As eCOUPONSTYLE In {eCOUPONSTYLE.STYLE2, eCOUPONSTYLE.STYLE3}
            oEngine.Current_Coupon_Style_Used = eStyle
            Assert.Equal({3, 4, 5}, oEngine.Get_Layers_Of_Influence_All_Other_Styles(3))
            Assert.Equal({3, 4, 5}, oEngine.Get_Layers_Of_Influence_All_Other_Styles(5))
        Next
    End Sub

    ''' <summary>
    ''' Whether the rectangle overlaps the band that reaches sngHalfWidth either side of the segment
    ''' from a to b, between its ends (no separating axis among x, y, along and across the segment).
    ''' </summary>
    Private Shared Function RectangleOverlapsBand(ByVal rect As RectangleF, ByVal pntA As PointF, ByVal pntB As PointF, ByVal sngHalfWidth As Single) As Boolean
        Dim dblLength As Double = Math.Sqrt((pntB.X - pntA.X) ^ 2 + (pntB.Y - pntA.Y) ^ 2)
        Dim dblUx As Double = (pntB.X - pntA.X) / dblLength, dblUy As Double = (pntB.Y - pntA.Y) / dblLength
        Dim arrRect As PointF() = {New PointF(rect.Left, rect.Top), New PointF(rect.Right, rect.Top), New PointF(rect.Left, rect.Bottom), New PointF(rect.Right, rect.Bottom)}
        Dim arrBand As PointF() = {pntA, pntB}.SelectMany(Function(p) {New PointF(CSng(p.X - dblUy * sngHalfWidth), CSng(p.Y + dblUx * sngHalfWidth)),
                                                                       New PointF(CSng(p.X + dblUy * sngHalfWidth), CSng(p.Y - dblUx * sngHalfWidth))}).ToArray()
        For Each oAxis In {(1.0, 0.0), (0.0, 1.0), (dblUx, dblUy), (-dblUy, dblUx)}
            Dim lstRect As IEnumerable(Of Double) = arrRect.Select(Function(p) p.X * oAxis.Item1 + p.Y * oAxis.Item2)
            Dim lstBand As IEnumerable(Of Double) = arrBand.Select(Function(p) p.X * oAxis.Item1 + p.Y * oAxis.Item2)
            If lstRect.Max() <= lstBand.Min() OrElse lstBand.Max() <= lstRect.Min() Then Return False
        Next
        Return True
    End Function

    ''' <summary>
    ''' Style 2 keys each structure it lays out by its Structure_ID, which the CITS export looks the
    ''' grouped list up by and the pad labels show, also where the IDs are not the list positions.
    ''' </summary>
    <Fact>
    Public Sub Style2_GroupedListAndPadLabels_UseTheStructureIDs()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        For Each oStruct As CStructure In oEngine.ImpStructuresRef.StructuresUsedList
            oStruct.Structure_ID += 10
        Next
        Generate(oEngine, "STYLE2")
        Assert.Equal({11, 12, 13}, oEngine.Style2_3_GroupedStructureTypesList.OrderBy(Function(i) i))
        Assert.All(oEngine.SignalPadList.Where(Function(p) p.LabelingID > 0 AndAlso p.StructureID > 0), Sub(p) Assert.Equal(p.StructureID, p.LabelingID))
    End Sub

    ''' <summary>
    ''' A string is measured to the widest stroke of its last glyph at the glyph's pitch, also where
    ''' that stroke's widest point is its start (the foot of an L), so text centred by it stays centred.
    ''' </summary>
    <Fact>
    Public Sub GerberStringSize_ReachesTheLastGlyph_AtItsPitch()
        Dim oFont As New CGerberCharFont()
        Assert.Equal(25.0F + 10.0F + oFont.Get_Gerber_String_Size("L", 25, 10).Width, oFont.Get_Gerber_String_Size("IL", 25, 10).Width, 3)
    End Sub

    ''' <summary>
    ''' The loss styles are generated only behind the CGEN_SI claim: without it the engine lays out
    ''' nothing for them.
    ''' </summary>
    <Fact>
    Public Sub LossStyles_WithoutTheLossCouponLicence_GenerateNothing()
        For Each strStyle As String In {"GGB", "SPP", "DL3", "DL4"}
            Dim oEngine As CCouponEngine = MakeEngine(eUNITS.INCH, strStyle = "DL4")
            oEngine.LossCouponsEnabled = False
            Generate(oEngine, strStyle)
            Assert.Empty(oEngine.SignalPadList)
            Assert.Empty(oEngine.TraceList)
            Assert.Empty(oEngine.HoleList)
        Next
    End Sub

    ''' <summary>
    ''' Coplanar variants: style 1M runs a G1 wide ground strip D1 outside each trace of a
    ''' differential coplanar-strips pair, and SMA 2 cuts each leg of a differential coplanar
    ''' waveguide out of the plane copper of its mixed layer, W1 + 2 x D1 wide.
    ''' </summary>
    <Fact>
    Public Sub CoplanarStructures_Style1M_StripsBesideThePair_SMA2_PlaneClearedAlongBothLegs()
        For Each strStyle As String In {"STYLE1M", "SMA2"}
            Dim oEngine As CCouponEngine = MakeEngine(eUNITS.INCH)
            oEngine.CopperThievingOn = False
            oEngine.StackupRef.ChangeLayerType(3, CConstants.eLAYERTYPE.MIXED, CConstants.eMixedLayerProcessing.ProcessAsPlane)
            Dim oStruct As CStructure = oEngine.ImpStructuresRef.StructuresUsedList(0)
            oEngine.ImpStructuresRef.StructuresUsedList.Clear()
            oEngine.ImpStructuresRef.StructuresUsedList.Add(oStruct)
            With oStruct
                .Structure_MainType = If(strStyle = "SMA2", eSTRUCTURE_MAINTYPE.DifferentialCoplanarWaveguide_Embedded, eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf)
                .SignalLayer1 = If(strStyle = "SMA2", 3, 1)
                .Structure_D1 = 0.004F : .Structure_G1 = 0.01F
            End With
            Generate(oEngine, strStyle)

            If strStyle = "STYLE1M" Then
                Dim lstPairY = oEngine.TraceList.Where(Function(t) t.TraceType = eTRACETYPE.STRUCTURE_TRACK AndAlso t.StartPoint.Y = t.EndPoint.Y).Select(Function(t) t.StartPoint.Y).ToList()
                Dim lstStripY = oEngine.TraceList.Where(Function(t) t.TraceType = eTRACETYPE.COPLANAR_STRIP_WG_SQUARED AndAlso t.TraceWidth = 0.01F).Select(Function(t) t.StartPoint.Y).OrderBy(Function(y) y).ToList()
                Assert.Equal(2, lstStripY.Count)
                Assert.Equal(lstPairY.Min() - (0.0025 + 0.004 + 0.005), lstStripY(0), 5)
                Assert.Equal(lstPairY.Max() + (0.0025 + 0.004 + 0.005), lstStripY(1), 5)
            Else
                Dim lstLegs = oEngine.TraceList.Where(Function(t) t.Layer = 3 AndAlso t.TraceType = eTRACETYPE.STRUCTURE_TRACK).ToList()
                Assert.Equal(2, lstLegs.Count)
                For Each oLeg As CCouponTrace In lstLegs
                    Assert.Contains(oEngine.AntiTraceList, Function(a) a.Layer = 3 AndAlso a.StartPoint = oLeg.StartPoint AndAlso a.EndPoint = oLeg.EndPoint AndAlso Math.Abs(a.AntiTraceWidth - 0.013) < 0.00001)
                Next
            End If
        Next
    End Sub

    ''' <summary>
    ''' Style 1 with a three-pin differential probe: a differential coplanar-strips pair on a signal
    ''' layer gets its six trace segments and two ground strips there, and the anti-pads round its
    ''' signal pads go on the plane layers only.
    ''' </summary>
    <Fact>
    Public Sub CoplanarStrips_Style1_ThreePinProbe_PairAndStripsOnTheSignalLayer_AntiPadsOnPlanes()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.INCH)
        oEngine.CopperThievingOn = False
        oEngine.Probe.CurrentSelected_DifferentialProbe = "ACC272 (IPD-100 /0.1"" 3PIN)"
        Dim oStruct As CStructure = oEngine.ImpStructuresRef.StructuresUsedList(0)
        oEngine.ImpStructuresRef.StructuresUsedList.Clear()
        oEngine.ImpStructuresRef.StructuresUsedList.Add(oStruct)
        With oStruct
            .Structure_MainType = eSTRUCTURE_MAINTYPE.DifferentialCoplanarStrips_Surf
            .Structure_D1 = 0.004F : .Structure_G1 = 0.04F
        End With
        Generate(oEngine, "STYLE1")

        Assert.Equal(6, oEngine.TraceList.Where(Function(t) t.Layer = 1 AndAlso t.TraceType = eTRACETYPE.STRUCTURE_TRACK).Count())
        Assert.Equal(2, oEngine.TraceList.Where(Function(t) t.Layer = 1 AndAlso t.TraceType = eTRACETYPE.COPLANAR_STRIP_WG_SQUARED).Count())
        Assert.NotEmpty(oEngine.AntiPadList)
        Assert.All(oEngine.AntiPadList, Sub(a) Assert.True(oEngine.IsPlaneLayer(a.PadLayer)))
    End Sub

    ''' <summary>
    ''' Plane layers get one plane from one edge cutback past the left edge to one edge cutback short
    ''' of the right edge.
    ''' </summary>
    <Theory>
    <InlineData("STYLE2")> <InlineData("GGB")> <InlineData("INGUN")>
    Public Sub Planes_CutBackByTheEdgeCutbackAtBothEnds(ByVal strStyle As String)
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        Generate(oEngine, strStyle)
        Assert.Equal({2, 4, 6}, oEngine.PlaneList.Select(Function(p) p.Layer).OrderBy(Function(i) i))
        For Each oPlane As CCouponPlane In oEngine.PlaneList
            Assert.Equal(oEngine.PowerPlane_Edge_Cutback, oPlane.CenterPoint.X - oPlane.PlaneLength / 2, 2)
            Assert.Equal(oEngine.CouponSize.Width - oEngine.PowerPlane_Edge_Cutback, oPlane.CenterPoint.X + oPlane.PlaneLength / 2, 2)
        Next
    End Sub

    ''' <summary>
    ''' GGB SET2DIL in-line: the same coupon in inches and in mils puts every drill hole, the lead-in
    ''' and ground-return vias of the inner-layer structures included, at the same place.
    ''' </summary>
    <Fact>
    Public Sub GgbInline_HolePositions_SameInInchesAndInMils()
        Dim lstHoles As New List(Of List(Of PointF))
        For Each eCouponUnits As eUNITS In {eUNITS.INCH, eUNITS.MILS}
            Dim oEngine As CCouponEngine = MakeEngine(eCouponUnits)
            Generate(oEngine, "GGB_INLINE")
            Dim sngMilsPerUnit As Single = 1000 / oEngine.GetUnitsConversionFactor(eCouponUnits)
            lstHoles.Add(oEngine.HoleList.Select(Function(h) New PointF(h.HoleCenterPoint.X * sngMilsPerUnit, h.HoleCenterPoint.Y * sngMilsPerUnit)).ToList())
        Next
        Assert.Equal(lstHoles(1).Count, lstHoles(0).Count)
        For i As Integer = 0 To lstHoles(0).Count - 1
            Assert.Equal(lstHoles(1)(i).X, lstHoles(0)(i).X, 1)
            Assert.Equal(lstHoles(1)(i).Y, lstHoles(0)(i).Y, 1)
        Next
    End Sub

    ''' <summary>
    ''' Delta-L 3, a differential structure on the bottom layer: launched from the top layer (via
    ''' stub mode off) it is joined to its launch pads by lead-in vias; launched from its own layer
    ''' it needs none.
    ''' </summary>
    <Theory>
    <InlineData(eLOSS_VIA_STUB_MODE.OFF)> <InlineData(eLOSS_VIA_STUB_MODE.MIN_LENGTH_STUB)> <InlineData(eLOSS_VIA_STUB_MODE.MAX_LENGTH_STUB)>
    Public Sub DeltaL3_BottomLayerStructure_LeadInViasOnlyWhenLaunchedFromTheTop(ByVal eMode As eLOSS_VIA_STUB_MODE)
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.INCH)
        With oEngine.ImpStructuresRef.StructuresUsedList(2)
            .Structure_MainType = eSTRUCTURE_MAINTYPE.Differential_Surf
            .SignalLayer1 = 7 : .RefPlaneLayerUpper = 6 : .RefPlaneLayerLower = 0
        End With
        oEngine.STYLE_ATLAS_DELTA_L3_ViaStubMode = eMode
        Generate(oEngine, "DL3")

        Assert.Contains(oEngine.TraceList, Function(t) t.Layer = 7 AndAlso t.TraceType = eTRACETYPE.STRUCTURE_TRACK)
        Dim lstLeadInVias As List(Of CCouponHole) = oEngine.HoleList.Where(Function(h) h.HoleType = eHOLE_TYPE.NORMAL).ToList()
        If eMode = eLOSS_VIA_STUB_MODE.OFF Then
            Assert.NotEmpty(lstLeadInVias)
        Else
            Assert.Empty(lstLeadInVias)
        End If
    End Sub

    ''' <summary>
    ''' Delta-L 4, the differential structure on a mixed layer processed as a plane: the right
    ''' launch gets its holes, pads and lead-in traces as the left one does, the same as on a mixed
    ''' layer processed as signal.
    ''' </summary>
    <Fact>
    Public Sub DeltaL4_StructureOnAMixedPlane_BothLaunchesBuilt()
        Dim lstCounts As New List(Of String)
        For Each eProcessing As CConstants.eMixedLayerProcessing In {CConstants.eMixedLayerProcessing.ProcessAsSignal, CConstants.eMixedLayerProcessing.ProcessAsPlane}
            Dim oEngine As CCouponEngine = MakeEngine(eUNITS.INCH, True)
            oEngine.StackupRef.ChangeLayerType(5, CConstants.eLAYERTYPE.MIXED, eProcessing)
            Generate(oEngine, "DL4")
            lstCounts.Add(oEngine.HoleList.Count & " " & oEngine.SignalPadList.Count & " " & oEngine.TraceList.Where(Function(t) t.TraceType = eTRACETYPE.ATLAS_PROBE_EXIT_OR_LEADIN_TRACK).Count())
        Next
        Assert.Equal(lstCounts(0), lstCounts(1))
    End Sub

    ''' <summary>
    ''' The operations of an RS-274X file as "aperture@x,y,Dnn", with the aperture as defined in
    ''' its %ADD% line (such as "C,1.5240") and coordinates in the 4.4 millimetre format.
    ''' </summary>
    Private Shared Function GerberOperations(ByVal strFile As String) As List(Of String)
        Dim dicApertures As New Dictionary(Of String, String)
        Dim lstOperations As New List(Of String)
        Dim strAperture As String = ""
        For Each strLine As String In File.ReadAllLines(strFile)
            Dim mDefinition As Match = Regex.Match(strLine, "^%ADD(\d+)(\w),([\d.X]+)\*%")
            Dim mSelect As Match = Regex.Match(strLine, "^G54D(\d+)\*")
            Dim mOperation As Match = Regex.Match(strLine, "^X(-?\d+)Y(-?\d+)(D0[123])\*")
            If mDefinition.Success Then dicApertures(mDefinition.Groups(1).Value) = mDefinition.Groups(2).Value & "," & mDefinition.Groups(3).Value
            If mSelect.Success Then strAperture = dicApertures(mSelect.Groups(1).Value)
            If mOperation.Success Then lstOperations.Add(strAperture & "@" & CInt(mOperation.Groups(1).Value) & "," & CInt(mOperation.Groups(2).Value) & "," & mOperation.Groups(3).Value)
        Next
        Return lstOperations
    End Function

    ''' <summary>
    ''' Coupon lengths as written in the files: millimetres in the 4.4 format.
    ''' </summary>
    Private Shared Function ToFile(ByVal sngLength As Single, ByVal sngMillimetresPerUnit As Single) As Integer
        Return CInt(Math.Round(sngLength * sngMillimetresPerUnit * 10000))
    End Function

    Private Shared Function Operation(ByVal sngDiameter As Single, ByVal pntAt As PointF, ByVal strDCode As String, ByVal sngMillimetresPerUnit As Single) As String
        Return "C," & (sngDiameter * sngMillimetresPerUnit).ToString("0.0000", Globalization.CultureInfo.InvariantCulture) & "@" &
            ToFile(pntAt.X, sngMillimetresPerUnit) & "," & ToFile(pntAt.Y, sngMillimetresPerUnit) & "," & strDCode
    End Function

    ''' <summary>
    ''' A style 2 coupon in each unit: both Gerber exports flash every top-layer signal pad at its
    ''' centre with an aperture of its size and draw every top-layer trace with one of its width, and
    ''' the NC-drill file and Gerber A's drill layer hit every hole with its diameter, all scaled to
    ''' millimetres.
    ''' </summary>
    <Theory>
    <InlineData(eUNITS.INCH)> <InlineData(eUNITS.MILS)> <InlineData(eUNITS.MM)>
    Public Sub Exports_GerberA_GerberB_NCDrill_MatchTheGeneratedCoupon(ByVal eUnits As eUNITS)
        Dim oEngine As CCouponEngine = MakeEngine(eUnits)
        Generate(oEngine, "STYLE2")
        Dim sngMillimetresPerUnit As Single = 25.4F / oEngine.GetUnitsConversionFactor(eUnits)
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "CouponEngineTests_" & Guid.NewGuid().ToString("N"))
        Directory.CreateDirectory(strDir)
        Try
            oEngine.Export_To_Gerber_A(strDir & "\cpn", eCOATING_TYPE.SOLDERMASK, True, False)
            oEngine.Export_To_Gerber_B(strDir, False, eCOATING_TYPE.SOLDERMASK)
            oEngine.Export_To_NCDrill(strDir & "\drill")

            For Each strTopLayer As String In {"cpn" & oEngine.GerberExport_A_Layer_Suffix & "1" & oEngine.GerberExport_A_FileExtension, oEngine.GerberExport_B_TopLayer_Filename & If(oEngine.GerberExport_B_UseFileExension, "." & oEngine.GerberExport_B_FileExtension, "")}
                Dim lstOperations As List(Of String) = GerberOperations(Path.Combine(strDir, strTopLayer))
                For Each oPad As CCouponPad_Signal In oEngine.SignalPadList.Where(Function(p) p.PadLayer = 1)
                    Assert.Contains(Operation(oPad.PadSize.Width, oPad.PadCenterPoint, "D03", sngMillimetresPerUnit), lstOperations)
                Next
                For Each oTrace As CCouponTrace In oEngine.TraceList.Where(Function(t) t.Layer = 1)
                    Assert.Contains(Operation(oTrace.TraceWidth, oTrace.StartPoint, "D02", sngMillimetresPerUnit), lstOperations)
                    Assert.Contains(Operation(oTrace.TraceWidth, oTrace.EndPoint, "D01", sngMillimetresPerUnit), lstOperations)
                Next
            Next

            Dim lstHoles As List(Of String) = oEngine.HoleList.Select(Function(h) Operation(h.HoleSize.Width, h.HoleCenterPoint, "D03", sngMillimetresPerUnit)).OrderBy(Function(s) s).ToList()
            Dim strDrillGerber As String = "cpn" & oEngine.GerberExport_A_Drills_Suffix & oEngine.GerberExport_A_FileExtension
            Assert.Equal(lstHoles, GerberOperations(Path.Combine(strDir, strDrillGerber)).OrderBy(Function(s) s))

            Dim dicTools As New Dictionary(Of String, String)
            Dim strTool As String = ""
            Dim lstHits As New List(Of String)
            For Each strLine As String In File.ReadAllLines(Path.Combine(strDir, "drill.NC"))
                Dim mTool As Match = Regex.Match(strLine, "^(T\d+)C([\d.]+)$")
                If mTool.Success Then dicTools(mTool.Groups(1).Value) = mTool.Groups(2).Value
                If dicTools.ContainsKey(strLine) Then strTool = dicTools(strLine)
                Dim mHit As Match = Regex.Match(strLine, "^X(-?\d+)Y(-?\d+)$")
                If mHit.Success Then lstHits.Add("C," & strTool & "@" & CInt(mHit.Groups(1).Value) & "," & CInt(mHit.Groups(2).Value) & ",D03")
            Next
            Assert.Equal(lstHoles, lstHits.OrderBy(Function(s) s))
        Finally
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' The Gerber A and B dialogs refuse a pad oversize that is not a number: OK leaves them open
    ''' and the engine's oversize as it was.
    ''' </summary>
    <Fact>
    Public Sub Gerber_Export_Dialogs_Refuse_A_Pad_Oversize_That_Is_Not_A_Number()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        oEngine.Soldermask_Pad_Oversize = 2
        Using frm As New CouponGen.frmGerberExport_A()
            frm.SetCouponEngineReference(oEngine)
            frm.Show()
            frm.txtBaseFilename.Text = "cpn"
            frm.txtSoldermask_Coverlay_Pad_Oversize.Text = "."
            Assert.Empty(AnsweringDialogs(Sub() frm.OK_Button.PerformClick()))
            Assert.True(frm.Visible)
        End Using
        Using frm As New CouponGen.frmGerberExport_B()
            frm.SetCouponEngineReference(oEngine)
            frm.Show()
            frm.txtSoldermask_Coverlay_Pad_Oversize.Text = "."
            Assert.Empty(AnsweringDialogs(Sub() frm.OK_Button.PerformClick()))
            Assert.True(frm.Visible)
        End Using
        Assert.Equal(2.0F, oEngine.Soldermask_Pad_Oversize)
    End Sub

    ''' <summary>
    ''' The coupon properties file keeps the settings and their units: after the engine has been
    ''' switched from mils to millimetres (every length converted), reading the file back restores
    ''' mils and the saved values.
    ''' </summary>
    <Fact>
    Public Sub SaveConfigProperties_ReadConfigPropertiesFile_RoundTrip_AcrossAChangeOfUnits()
        Dim oEngine As CCouponEngine = MakeEngine(eUNITS.MILS)
        oEngine.STYLE1_Coupon_Length = 7000
        oEngine.STYLE2_3_SpaceBetweenStructures = 123
        oEngine.CopperThievingOn = False
        oEngine.UserCouponText = "ROUND TRIP"
        Dim strFile As String = Path.GetTempFileName()
        Try
            oEngine.SaveConfigProperties(strFile)

            oEngine.Units = eUNITS.MM
            oEngine.ConvertPropertyUnits(eUNITS.MILS, eUNITS.MM)
            Assert.Equal(177.8, oEngine.STYLE1_Coupon_Length, 3)
            Assert.Equal(1.524, oEngine.UserCouponTextSize, 4)
            oEngine.CopperThievingOn = True
            oEngine.UserCouponText = "CHANGED"

            Assert.Equal(eUNITS.MILS, oEngine.CheckConfigPropertiesFile_Units(strFile))
            oEngine.ReadConfigPropertiesFile(strFile)
            Assert.Equal(eUNITS.MILS, oEngine.Units)
            Assert.Equal(7000.0F, oEngine.STYLE1_Coupon_Length)
            Assert.Equal(123.0F, oEngine.STYLE2_3_SpaceBetweenStructures)
            Assert.Equal(60.0, oEngine.UserCouponTextSize, 3)
            Assert.False(oEngine.CopperThievingOn)
            Assert.Equal("ROUND TRIP", oEngine.UserCouponText)
        Finally
            File.Delete(strFile)
        End Try
    End Sub

End Class
