Imports System.Drawing
Imports System.Windows.Forms
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponEngine
Imports StackLayerData
Imports Metrics.CUnits

''' <summary>
''' The structure and probe dialogs of CouponGen (frmImpedanceProperties, frmEditImpedanceStructure_Params,
''' frmProbes), driven through their controls as a user would, on an engine set up as the main form
''' sets it up.
''' </summary>
Public Class StructureDialogsTests

    ''' <summary>
    ''' Mils; stack 1 signal, 2 plane, 3 signal, 4 signal, 5 plane, 6 signal.
    ''' </summary>
    Private Shared Function MakeEngine() As CCouponEngine
        ' Planes at 2 and 5 give each inner signal layer, 3 and 4, one plane above and one below,
        ' while surface layers 1 and 6 each have a single plane, which is what the reference-plane
        ' assertions in these tests rely on.
        Return NewEngine(eUNITS.MILS, CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL,
                         CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
    End Function

    Private Shared Function OpenStructuresDialog(ByVal oEngine As CCouponEngine, ByVal intLayer As Integer) As CouponGen.frmImpedanceProperties
        ' The dialog is built for one layer number with the engine's structures collection and a
        ' fresh CITS settings object; Show rather than ShowDialog keeps it non-modal, so the test
        ' can go on setting its controls and clicking its buttons.
        Dim frm As New CouponGen.frmImpedanceProperties(oEngine, oEngine.ImpStructuresRef, New CCITS_GlobalSettings, intLayer)
        frm.Show()
        Return frm
    End Function

    Private Shared Function ListedNumbers(ByVal frm As CouponGen.frmImpedanceProperties) As List(Of Integer)
        ' Column 0 of the grid holds the structure number; each row's value is converted to an
        ' integer so it compares with eSTRUCTURE members.
        Return frm.dgvStructures.Rows.Cast(Of DataGridViewRow).Select(Function(r) CInt(r.Cells(0).Value)).ToList()
    End Function

    Private Shared Sub SelectStructure(ByVal frm As CouponGen.frmImpedanceProperties, ByVal eNumber As eSTRUCTURE)
        Dim row As DataGridViewRow = frm.dgvStructures.Rows.Cast(Of DataGridViewRow).First(Function(r) CInt(r.Cells(0).Value) = eNumber)
        ' Moving CurrentCell into the row selects that structure as a user click would; the
        ' enabled state of the input boxes checked next follows that selection.
        frm.dgvStructures.CurrentCell = row.Cells(2)
    End Sub

    <Fact>
    Public Sub AddStructure_OffsetStripline_GoesOnTheLayerWithBothPlanes_AndIsGenerated()
        Dim oEngine As CCouponEngine = MakeEngine()
        Using frm = OpenStructuresDialog(oEngine, 3)
            SelectStructure(frm, eSTRUCTURE.OffsetStripline1B1A)
            ' Offset stripline has no spacing, so its S1 box is disabled.
            Assert.False(frm.txtS1.Enabled)
            frm.txtW1.Text = "5.5"
            frm.txtZoZDiff.Text = "50"
            frm.btnAdd.PerformClick()
            ' The status label counts the structures now on layer 3: the one just added.
            Assert.Equal("1", frm.ToolStripStatusLabel_StructsOnCurrentLayerVal.Text)
        End Using

        Dim oAdded As CStructure = oEngine.ImpStructuresRef.StructuresUsedList.Single()
        ' Layer 3 lies between planes 2 and 5, so the upper plane is 2 and the lower 5;
        ' SignalLayer2 stays 0 for a single-layer structure, and the first structure added gets ID
        ' 1.
        Assert.Equal(New Integer() {eSTRUCTURE.OffsetStripline1B1A, 3, 0, 2, 5, 1},
                     {oAdded.Structure_Number, oAdded.SignalLayer1, oAdded.SignalLayer2, oAdded.RefPlaneLayerUpper, oAdded.RefPlaneLayerLower, oAdded.Structure_ID})
        Assert.Equal(50.0F, oAdded.TargetImpedance)
        ' The entered values are the master structure's starting values for the next pick.
        Assert.Equal(5.5F, oEngine.ImpStructuresRef.GetStructureByNumber_FromMasterColl(eSTRUCTURE.OffsetStripline1B1A).Structure_W1)

        ' Generate_STYLE4 runs only after the probe pair is accepted; the structure then appears
        ' as a STRUCTURE_TRACK on layer 3 with the entered width 5.5.
        Assert.True(oEngine.Check_And_Accept_Style4_ProbePair())
        oEngine.Generate_STYLE4()
        Assert.Contains(oEngine.TraceList, Function(t) t.Layer = 3 AndAlso t.TraceWidth = 5.5F AndAlso t.TraceType = MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
    End Sub

    <Fact>
    Public Sub StructureList_FilterSplitsSurfaceFromInnerLayers_CategoryNarrowsIt()
        Dim oEngine As CCouponEngine = MakeEngine()
        Dim lstMaster As List(Of CStructure) = oEngine.ImpStructuresRef.StructuresMasterColl
        Dim lstInner As List(Of Integer)
        Using frm = OpenStructuresDialog(oEngine, 3)
            lstInner = ListedNumbers(frm)
        End Using
        Using frm = OpenStructuresDialog(oEngine, 1)
            Dim lstSurface As List(Of Integer) = ListedNumbers(frm)
            Assert.Contains(eSTRUCTURE.SurfaceMicrostrip1B, lstSurface)
            Assert.Contains(eSTRUCTURE.OffsetStripline1B1A, lstInner)
            ' The surface and inner lists share no number and their sizes sum to the master count,
            ' so with filtering on, each structure is offered on exactly one of the two layer
            ' kinds.
            Assert.Empty(lstSurface.Intersect(lstInner))
            Assert.Equal(lstMaster.Count, lstSurface.Count + lstInner.Count)

            frm.MenuItem_cbo_StructureCategoryList.SelectedIndex = eSTRUCTURE_DISPLAY_TYPE.SingleEnded
            Assert.All(ListedNumbers(frm), Sub(n) Assert.True(CStructuresMain.IsTypeAnySingleEnded(oEngine.ImpStructuresRef.GetStructureGroupByNumber(n))))
            ' The SingleEnded list on the top layer is a subset of the unnarrowed surface list:
            ' the category only removes rows.
            Assert.Subset(lstSurface.ToHashSet, ListedNumbers(frm).ToHashSet)

            frm.MenuItem_cbo_StructureCategoryList.SelectedIndex = eSTRUCTURE_DISPLAY_TYPE.All
            ' With category All and the layer filter cleared, every master structure is listed,
            ' whatever the layer.
            frm.chkFilterStructures.Checked = False
            Assert.Equal(lstMaster.Count, frm.dgvStructures.Rows.Count)
        End Using
    End Sub

    <Fact>
    Public Sub Broadside_SecondLayerSetsSignalLayer2_AndTheLowerPlaneBelowIt()
        Dim oEngine As CCouponEngine = MakeEngine()
        Using frm = OpenStructuresDialog(oEngine, 3)
            SelectStructure(frm, eSTRUCTURE.BroadsideStripline2S)
            Assert.True(frm.txtO1.Enabled)
            frm.cboBroadside2ndLayer.SelectedItem = 4
            ' Once layer 4 is chosen as the second broadside layer, plane 5, the one below it, is
            ' the only lower-plane choice left.
            Assert.Equal(New Object() {5}, frm.cbo_RefPlaneLower.Items.Cast(Of Object).ToArray())
            frm.btnAdd.PerformClick()
        End Using
        With oEngine.ImpStructuresRef.StructuresUsedList.Single()
            ' The upper plane is the one above layer 3 and the lower the one below layer 4, so the
            ' pair spans both signal layers.
            Assert.Equal(New Integer() {3, 4, 2, 5}, {.SignalLayer1, .SignalLayer2, .RefPlaneLayerUpper, .RefPlaneLayerLower})
        End With
    End Sub

    <Fact>
    Public Sub ImportFromSi_SelectsTheStructure_AndTakesItsValuesInCurrentUnits()
        Dim oEngine As CCouponEngine = MakeEngine()
        Using frm = OpenStructuresDialog(oEngine, 1)
            ' Other text on the clipboard is no Si structure.
            Clipboard.SetText("some other text")
            ' The only dialog raised by importing non-Si text is one message box.
            Assert.Equal({"MessageBoxForm"}, AnsweringDialogs(Sub() frm.btnImportStructureFromSiApp.PerformClick()))
            ' Inches on the clipboard (units code 6), mils in the dialog; the structure is not on
            ' the filtered list of the top layer.
            Clipboard.SetText("POLAR SISTRUCTURE=1|STRUCTURE NUMBER=32|CURRENT UNITS=6|W1=0.005|ZO=48")
            frm.btnImportStructureFromSiApp.PerformClick()
            ' Import selects the structure even though it is absent from the filtered list of
            ' layer 1.
            Assert.Equal(eSTRUCTURE.OffsetStripline1B1A, CInt(frm.dgvStructures.SelectedRows(0).Cells(0).Value))
            ' Worked number: 0.005 inch times 1000 gives 5 mils, compared to three decimal places
            ' because the text is a converted Single.
            Assert.Equal(5.0, CDbl(frm.txtW1.Text), 3)
            Assert.Equal("48", frm.txtZoZDiff.Text)
        End Using
    End Sub

    <Fact>
    Public Sub EditParams_OkWritesOnlyTheStructuresFields_AndTheNextCouponUsesThem()
        Dim oEngine As CCouponEngine = MakeEngine()
        Dim oStruct As New CStructure With {.Structure_ID = 1, .Structure_Name = "Surface Microstrip 1B", .Structure_Number = eSTRUCTURE.SurfaceMicrostrip1B,
            .Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Surf, .SignalLayer1 = 1, .Structure_W1 = 5, .Structure_S1 = 3, .TargetImpedance = 50}
        oEngine.ImpStructuresRef.StructuresUsedList.Add(oStruct)

        Using frm As New CouponGen.frmEditImpedanceStructure_Params(Nothing, oEngine, oStruct, 1)
            frm.Show()
            Assert.False(frm.txtS1.Enabled)
            frm.txtW1.Text = "8"
            frm.txtS1.Text = "9"
            frm.btnCancel.PerformClick()
        End Using
        ' Cancel writes nothing back, so W1 keeps its starting 5 despite the typed 8.
        Assert.Equal(5.0F, oStruct.Structure_W1)

        Using frm As New CouponGen.frmEditImpedanceStructure_Params(Nothing, oEngine, oStruct, 1)
            frm.Show()
            frm.txtW1.Text = "8"
            frm.txtS1.Text = "9"
            frm.btnOK.PerformClick()
            Assert.Equal(DialogResult.OK, frm.DialogResult)
        End Using
        ' OK writes W1 as 8, while S1 keeps 3 because its box is disabled for a structure without
        ' spacing and the typed 9 is not taken.
        Assert.Equal(New Single() {8, 3}, {oStruct.Structure_W1, oStruct.Structure_S1})
        ' A surface structure has its one plane, the nearest, as the upper plane.
        Assert.Equal(New Integer() {2, 0}, {oStruct.RefPlaneLayerUpper, oStruct.RefPlaneLayerLower})

        ' Generating again after the edit shows that the next coupon draws the layer-1 track at
        ' the new width of 8.
        Assert.True(oEngine.Check_And_Accept_Style4_ProbePair())
        oEngine.Generate_STYLE4()
        Assert.Contains(oEngine.TraceList, Function(t) t.Layer = 1 AndAlso t.TraceWidth = 8.0F AndAlso t.TraceType = MConstants_MISC.eTRACETYPE.STRUCTURE_TRACK)
    End Sub

    <Fact>
    Public Sub Probes_OkSetsTheEnginesProbe_CancelKeepsIt()
        Dim oEngine As CCouponEngine = MakeEngine()
        ' The engine's current single-ended probe is captured before any dialog opens, so it can
        ' be compared after Cancel.
        Dim strDefault As String = oEngine.Probe.CurrentSelected_SingleEndedProbe

        Using frm As New CouponGen.frmProbes(oEngine)
            frm.Show()
            ' The dialog opens with the engine's current probe preselected.
            Assert.Equal(strDefault, frm.cboSingleEndedProbe.SelectedItem)
            frm.cboSingleEndedProbe.SelectedItem = "IP-XX /0.14"""
            frm.btnCancel.PerformClick()
        End Using
        Assert.Equal(strDefault, oEngine.Probe.CurrentSelected_SingleEndedProbe)

        Using frm As New CouponGen.frmProbes(oEngine)
            frm.Show()
            frm.cboSingleEndedProbe.SelectedItem = "IP-XX /0.14"""
            frm.cboDifferentialProbe.SelectedItem = "ACC272 (IPD-100 /0.1"" 3PIN)"
            frm.btnOK.PerformClick()
        End Using
        ' Only OK copies both combo selections into the engine's probe settings.
        Assert.Equal("IP-XX /0.14""", oEngine.Probe.CurrentSelected_SingleEndedProbe)
        Assert.Equal("ACC272 (IPD-100 /0.1"" 3PIN)", oEngine.Probe.CurrentSelected_DifferentialProbe)

        ' Style 1 builds its launch from the chosen probe: the 0.14" ground pin sits diagonally.
        oEngine.Probe.Generate_SingleEnded_ProbeFootPrint_Style1()
        ' Element 1 of the single-ended footprint sits at (-0.1, -0.1), offset equally in X and Y.
        Assert.Equal(New PointF(-0.1F, -0.1F), oEngine.Probe.ProbeFootPrintArray_SingleEnded(1).Position)
    End Sub

End Class
