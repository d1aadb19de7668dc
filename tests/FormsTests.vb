Imports System.Windows.Forms
Imports CouponEngine
Imports CouponGen
Imports ControlledImpedanceStructures
Imports StackLayerData

''' <summary>
''' Every form of the program comes up from its .resx: created with the arguments the program
''' passes (and the references it hands over before showing them), shown with its controls laid
''' out side by side, and closed. Dialogs a form opens by itself while it loads are closed by a
''' timer.
''' </summary>
Public Class FormsTests

    Private Shared _frmMain As frmMain

    ''' <summary>
    ''' Each form as the program creates it, over an engine wired to a four-layer stack and the
    ''' structure catalogue as frmMain wires its own. The forms that call back into the main window
    ''' get a real one, made on first use while the dialog closer runs.
    ''' </summary>
    Public Shared Iterator Function Forms() As IEnumerable(Of Object())
        Dim oStack As CStackup = NewStack(CConstants.eLAYERTYPE.SIGNAL, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.PLANE, CConstants.eLAYERTYPE.SIGNAL)
        Dim CEngine As New CCouponEngine()
        Dim oStructures As New CStructuresMain(CEngine.Units)
        CEngine.SetStackupObjRef(oStack)
        CEngine.SetStructuresObjRef(oStructures)
        Dim oCITS As New CCITS_GlobalSettings()
        Dim oStructure As CStructure = oStructures.StructuresMasterColl(0)
        oStructure.Assign_CITs_Test_Settings_From_Global_Defaults(oCITS, 0)
        Dim gfxSurface As New CMainGraphicsSurface()
        gfxSurface.SetCouponEngineReference(CEngine)
        Dim lstCreators As New List(Of Func(Of Form)) From {
            Function() New frmMain(),
            Function() New frmAppEnvironmentOptions(CEngine),
            Function() New frmCITS_Export(oCITS, oStructures.StructuresUsedList, CEngine),
            Function() New frmCITS_TestEditPerStructure(oStructure),
            Function() New frmCITS_TestProperties(oCITS),
            Function() New frmCheckUpdate(),
            Function() New frmCouponProperties(MainWindow(), gfxSurface, CEngine, oStructures),
            Function() New frmCouponProperties_TabSwitched(),
            Function()
                Dim frm As New frmEditPlanePolarity()
                frm.SetCouponEngineRef(CEngine)
                Return frm
            End Function,
            Function() New frmFadeMsgBox("Message"),
            Function()
                Dim frm As New frmGerberExport_A()
                frm.SetCouponEngineReference(CEngine)
                Return frm
            End Function,
            Function()
                Dim frm As New frmGerberExport_B()
                frm.SetCouponEngineReference(CEngine)
                Return frm
            End Function,
            Function() New frmImageDialog(""),
            Function() New frmImpedanceProperties(CEngine, oStructures, oCITS, 1),
            Function() New frmLicenceDaysRemaining(),
            Function() New frmLicenceInformation(),
            Function() New frmLicenseAgreement(),
            Function() New frmLicenseOptions(),
            Function() New frmLossCouponsWarningMessage(),
            Function() New frmMixedLayersMessage(),
            Function() New frmMsgBoxCheck("Message", frmMsgBoxCheck.eMESSAGE_TYPE.STRUCTURES_WILL_BE_DELETED_ON_LAYER_DELETE),
            Function()
                Dim frm As New frmNCDrillExport()
                frm.SetCouponEngineReference(CEngine)
                Return frm
            End Function,
            Function() New frmNewCouponProperties(MainWindow(), CEngine, oStack),
            Function() New frmReferenceLayersMessage(),
            Function() New frmRotateAbitrary(),
            Function() New frmScrubberHelpMessage(CEngine),
            Function() New frmSplashScreen(),
            Function() New frmStructureInfoBox(),
            Function()
                Dim frm As New frmStructureNameBrowser_InStack(MainWindow())
                frm.SetStructuresRef(oStructures)
                Return frm
            End Function,
            Function() New frmStructurePatternInfo(),
            Function() New frmUngeneratedStructures_MsgBox(New List(Of CUnGeneratedStructure), CEngine),
            Function() New frmValidateStructuresReport(),
            Function() New frmZoomTo(gfxSurface)}
        For Each fnCreate As Func(Of Form) In lstCreators
            Yield New Object() {fnCreate}
        Next
    End Function

    Private Shared Function MainWindow() As frmMain
        If _frmMain Is Nothing Then _frmMain = New frmMain()
        Return _frmMain
    End Function

    ''' <summary>
    ''' Two visible controls side by side in one container may touch but not overlap (docked
    ''' ones take their places from the dock). Mono rounds a scaled bound by up to 2 px.
    ''' </summary>
    Private Shared Sub AssertNoOverlaps(ByVal a_ctlParent As Control)
        Dim lstPlaced As List(Of Control) = a_ctlParent.Controls.Cast(Of Control).Where(Function(c) c.Visible AndAlso c.Dock = DockStyle.None).ToList()
        For i As Integer = 0 To lstPlaced.Count - 1
            For j As Integer = i + 1 To lstPlaced.Count - 1
                Dim rctOverlap As Rectangle = Rectangle.Intersect(lstPlaced(i).Bounds, lstPlaced(j).Bounds)
                Assert.False(rctOverlap.Width > 2 AndAlso rctOverlap.Height > 2, a_ctlParent.Name & ": " & lstPlaced(i).Name & " overlaps " & lstPlaced(j).Name)
            Next
        Next
        For Each ctlChild As Control In a_ctlParent.Controls
            AssertNoOverlaps(ctlChild)
        Next
    End Sub

    <Theory>
    <MemberData(NameOf(Forms))>
    Public Sub Form_Opens_Laid_Out_And_Closes(ByVal a_fnCreate As Func(Of Form))
        AnsweringDialogs(Sub()
                             Using frm As Form = a_fnCreate()
                                 frm.Show()
                                 Application.DoEvents()
                                 Assert.True(frm.Visible, frm.Name)
                                 AssertNoOverlaps(frm)
                                 frm.Close()
                                 Assert.False(frm.Visible, frm.Name)
                             End Using
                         End Sub)
    End Sub

End Class
