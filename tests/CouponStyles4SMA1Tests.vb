Imports System.Drawing
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponEngine
Imports StackLayerData
Imports Metrics.CUnits

''' <summary>
''' Coupon styles 4 and SMA 1 (CouponEngine), generated through CCouponEngine.Generate_STYLE4 and
''' Generate_STYLE_SMA1 as the main form does once the licence check has passed.
''' </summary>
Public Class CouponStyles4SMA1Tests

    ''' <summary>
    ''' An engine in mils with the default coupon settings (copper thieving on), a
    ''' signal/plane/signal/signal stack and three structures: single-ended on layer 1, differential
    ''' on layer 3, broadside on 3 and 4.
    ''' </summary>
    Private Shared Function MakeEngine() As CCouponEngine
        Dim oEngine As CCouponEngine = NewEngine(eUNITS.MILS, CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.SIGNAL)
        For Each oDef In {(eSTRUCTURE_MAINTYPE.SingleEnded_Surf, 1, 0), (eSTRUCTURE_MAINTYPE.Differential_Embedded, 3, 0), (eSTRUCTURE_MAINTYPE.BroadsideCoupled, 3, 4)}
            oEngine.ImpStructuresRef.StructuresUsedList.Add(New CStructure With {
                .Structure_ID = oEngine.ImpStructuresRef.StructuresUsedList.Count + 1, .Structure_Name = oDef.Item1.ToString, .Structure_MainType = oDef.Item1,
                .SignalLayer1 = oDef.Item2, .SignalLayer2 = oDef.Item3, .Structure_W1 = 5, .Structure_S1 = 7, .Structure_O1 = 6,
                .TargetImpedance = 50, .ToBeGenerated = True})
        Next
        Return oEngine
    End Function

    ''' <summary>
    ''' Every structure has its signal pads at both ends on its own layer (one per trace and end),
    ''' traces on each of its layers, and its traces run from its leftmost to its rightmost pad.
    ''' </summary>
    Private Shared Sub AssertLaunchesAndTracesOnTheirLayers(ByVal oEngine As CCouponEngine)
        For Each oStruct As CStructure In oEngine.ImpStructuresRef.StructuresUsedList
            Assert.True(oStruct.ToBeGenerated)
            Dim intID As Integer = oStruct.Structure_ID
            Dim lstPads = oEngine.SignalPadList.Where(Function(p) p.StructureID = intID AndAlso p.PadLayer = oStruct.SignalLayer1).ToList()
            Assert.Equal(If(CStructuresMain.IsTypeAnySingleEnded(oStruct.Structure_MainType), 2, 4), lstPads.Count)

            Dim lstTraces = oEngine.TraceList.Where(Function(t) t.StructureID = CStr(intID) AndAlso t.TraceType = MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK).ToList()
            Assert.Contains(lstTraces, Function(t) t.Layer = oStruct.SignalLayer1)
            If oStruct.SignalLayer2 > 0 Then Assert.Contains(lstTraces, Function(t) t.Layer = oStruct.SignalLayer2)
            Assert.Equal(lstPads.Min(Function(p) p.PadCenterPoint.X), lstTraces.Min(Function(t) Math.Min(t.StartPoint.X, t.EndPoint.X)), 3)
            Assert.Equal(lstPads.Max(Function(p) p.PadCenterPoint.X), lstTraces.Max(Function(t) Math.Max(t.StartPoint.X, t.EndPoint.X)), 3)
        Next
    End Sub

    ''' <summary>
    ''' Generates again on a cleared engine, as the main form does, and returns the coupon size.
    ''' </summary>
    Private Shared Function Regenerate(ByVal oEngine As CCouponEngine, ByVal aGenerate As Action) As SizeF
        oEngine.ResetEngine()
        aGenerate()
        Return oEngine.CouponSize
    End Function

    <Fact>
    Public Sub Style4_LaunchesAndTracesEveryStructure_AutoWidthFollowsTheRowSpacing()
        Dim oEngine As CCouponEngine = MakeEngine()
        Assert.True(oEngine.Check_And_Accept_Style4_ProbePair())
        oEngine.Generate_STYLE4()

        AssertLaunchesAndTracesOnTheirLayers(oEngine)
        ' Each row has a guard rail either side.
        Assert.Equal(6, oEngine.TraceList.Where(Function(t) t.TraceType = MConstants_MISC.eTRACETYPE.GUARD_RAIL).Count)
        Assert.Equal(New SizeF(8000, oEngine.StyleEngine_04.Get_AutoWidth_Size()), oEngine.CouponSize)
        Assert.Equal(oEngine.CouponSize.Height, oEngine.STYLE4_Coupon_Width)
        ' Rows stand SpaceBetweenStructures (300 mils) apart, the stack centred on the coupon.
        Dim PadY = Function(intID As Integer) oEngine.SignalPadList.Where(Function(p) p.StructureID = intID).Select(Function(p) p.PadCenterPoint.Y)
        Assert.Equal(300, PadY(1).Max() - PadY(2).Max(), 2)
        Assert.Equal(PadY(1).Max(), -PadY(3).Min(), 2)

        ' Three rows have two gaps, so 100 mils more spacing widens the coupon by 200 mils.
        Dim sngWidth As Single = oEngine.CouponSize.Height
        oEngine.STYLE4_SpaceBetweenStructures += 100
        Assert.Equal(sngWidth + 200, Regenerate(oEngine, AddressOf oEngine.Generate_STYLE4).Height, 2)
    End Sub

    <Fact>
    Public Sub StyleSMA1_ConnectorsAndTracesEveryStructure_SharedGrounds_AutoWidthFollowsTheLaneOffset()
        Dim oEngine As CCouponEngine = MakeEngine()
        oEngine.Generate_STYLE_SMA1()

        AssertLaunchesAndTracesOnTheirLayers(oEngine)
        ' Five connectors at each end; with intermediate pads each adds its two outer grounds and
        ' the innermost all four.
        Assert.Equal(2 * (5 * 2 + 2), oEngine.GroundPadList.Where(Function(p) p.PadLayer = 1).Count)
        ' Structures take turns above and below the connector row.
        Dim TraceYs = Function(strID As String) oEngine.TraceList.Where(Function(t) t.StructureID = strID).SelectMany(Function(t) {t.StartPoint.Y, t.EndPoint.Y})
        Assert.True(TraceYs("1").All(Function(y) y >= 0) AndAlso TraceYs("2").All(Function(y) y <= 0) AndAlso TraceYs("3").All(Function(y) y >= 0))
        ' The plane layer gets an anti-pad at every signal pad.
        Assert.Equal(10, oEngine.AntiPadList.Where(Function(p) p.PadLayer = 2).Count)
        Assert.Equal(New SizeF(8000, oEngine.StyleEngine_SMA_01.Get_AutoWidth_Size()), oEngine.CouponSize)

        ' The lanes above and below the connector row move out together.
        Dim sngWidth As Single = oEngine.CouponSize.Height
        oEngine.STYLE_SMA1_AdditionalStructureYOffset += 50
        Assert.Equal(sngWidth + 100, Regenerate(oEngine, AddressOf oEngine.Generate_STYLE_SMA1).Height, 2)
    End Sub

    <Fact>
    Public Sub CheckForErrors_ReportsViaHolesLargerThanPads_And_FixedWidthTooNarrow()
        Dim oEngine As CCouponEngine = MakeEngine()
        oEngine.Check_And_Accept_Style4_ProbePair()
        oEngine.Generate_STYLE4()
        Assert.Equal(0, oEngine.StyleEngine_04.CheckForErrors().Count)

        ' Larger than both the signal and the ground pads (60 mils each).
        oEngine.STYLE4_Via_Hole_Size = 70
        Regenerate(oEngine, AddressOf oEngine.Generate_STYLE4)
        Assert.Equal(2, oEngine.StyleEngine_04.CheckForErrors().Count)

        oEngine.STYLE_SMA1_Coupon_AutoWidth = False
        oEngine.STYLE_SMA1_Coupon_Width = 100
        Assert.Equal(100.0F, Regenerate(oEngine, AddressOf oEngine.Generate_STYLE_SMA1).Height)
        Assert.Equal(1, oEngine.StyleEngine_SMA_01.CheckForErrors().Count)
    End Sub

End Class
