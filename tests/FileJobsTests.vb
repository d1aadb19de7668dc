Imports System.Collections.ObjectModel
Imports System.IO
Imports System.Reflection
Imports System.Resources
Imports System.Windows.Forms
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports CouponEngine
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports StackLayerData.CConstants

''' <summary>
''' The file jobs of the main window as it runs them once the licence check has passed (the
''' refusing stand-in stops the menu handlers at Licence_Authorised, so the tests call the code
''' behind it): the .cxf file, the InStack and SpeedStack XML imports, the SpeedStack clipboard
''' paste, and files that are refused.
''' </summary>
Public Class FileJobsTests

    ''' <summary>
    ''' Layer number, type and mixed processing (as numbers: the enums have several names a value);
    ''' structure name, layers, W1, S1 and target.
    ''' </summary>
    Private Shared Function Layers(ByVal a_oEngine As CCouponEngine) As String()
        Return a_oEngine.StackupRef.LayersList.Select(Function(l) $"{l.LayerNumber} {CInt(l.LayerType)} {CInt(l.MixedLayerProcessing)}").ToArray()
    End Function

    Private Shared Function Structures(ByVal a_oEngine As CCouponEngine) As String()
        Return a_oEngine.ImpStructuresRef.StructuresUsedList.Select(Function(s) $"{s.Structure_Name} L{s.SignalLayer1} {s.RefPlaneLayerUpper}/{s.RefPlaneLayerLower} W1={s.Structure_W1} S1={s.Structure_S1} Zo={s.TargetImpedance}").ToArray()
    End Function

    <Fact>
    Public Sub Saved_Coupon_File_Opens_Back_With_Its_Stack_Structures_Probes_And_Settings()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "FileJobsTests.cxf")
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim oEngine As CCouponEngine = Engine(frm)
            oEngine.StackupRef.LayersList.Add(New CLayer(1, eLAYERTYPE.SIGNAL, eMixedLayerProcessing.NotMixedLayer, False))
            oEngine.StackupRef.LayersList.Add(New CLayer(2, eLAYERTYPE.PLANE, eMixedLayerProcessing.NotMixedLayer, False))
            oEngine.StackupRef.LayersList.Add(New CLayer(3, eLAYERTYPE.MIXED, eMixedLayerProcessing.ProcessAsPlane, True))
            oEngine.ImpStructuresRef.StructuresUsedList.Add(New CStructure With {.Structure_ID = 1, .Structure_Name = "Surface Microstrip 1B",
                .Structure_Number = eSTRUCTURE.SurfaceMicrostrip1B, .SignalLayer1 = 1, .RefPlaneLayerLower = 2, .Structure_W1 = 5.5F,
                .TargetImpedance = 50, .ToBeGenerated = True, .CITSTEST_StructureDescription = "SE 50"})
            oEngine.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.14"""
            oEngine.Probe.CurrentSelected_DifferentialProbe = "ACC270 (IPD-100 /Standard)"
            oEngine.STYLE1_Coupon_Length = 1234.5F
            Dim strLayers() As String = Layers(oEngine)
            Dim strStructures() As String = Structures(oEngine)

            AnsweringDialogs(Sub()
                                 frm.SaveCouponFile(strFile)
                                 frm.InitialiseNewProject()
                                 oEngine.Probe.CurrentSelected_SingleEndedProbe = "IP-XX /0.1"""
                                 oEngine.STYLE1_Coupon_Length = 1
                                 frm.OpenCouponFile(strFile)
                             End Sub)

            Assert.Equal(strLayers, Layers(oEngine))
            Assert.True(oEngine.StackupRef.LayersList(2).InvertText)
            Assert.Equal(strStructures, Structures(oEngine))
            Assert.Equal("SE 50", oEngine.ImpStructuresRef.StructuresUsedList(0).CITSTEST_StructureDescription)
            Assert.Equal("IP-XX /0.14""", oEngine.Probe.CurrentSelected_SingleEndedProbe)
            Assert.Equal("ACC270 (IPD-100 /Standard)", oEngine.Probe.CurrentSelected_DifferentialProbe)
            Assert.Equal(1234.5F, oEngine.STYLE1_Coupon_Length)
            Assert.Equal(strFile, frm.CurrentOpenedFile)
            Assert.False(oEngine.DataHasChanged)
        Finally
            frm.Dispose()
            File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>
    ''' A coupon file from before version 2.0 holds one width and one auto-width setting for all
    ''' styles; every style opens with both.
    ''' </summary>
    <Theory>
    <InlineData(False)>
    <InlineData(True)>
    Public Sub Pre_2_0_Coupon_File_Gives_Every_Style_Its_Width_And_Auto_Width(ByVal a_blnAutoWidth As Boolean)
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim oEngine As CCouponEngine = Engine(frm)
            Dim xmlReader As New Xml.XmlTextReader(New StringReader("<COUPON_PROPERTIES><COUPON_SIZE_USER_DEFINIED_WIDTH>500</COUPON_SIZE_USER_DEFINIED_WIDTH>" &
                $"<COUPON_SIZE_USER_AUTO_WIDTH>{a_blnAutoWidth.ToString().ToLower()}</COUPON_SIZE_USER_AUTO_WIDTH></COUPON_PROPERTIES>"))
            CallPrivate(frm, "ReadCouponFile_Config_Section", xmlReader, New Version(1, 9), eCOUPONSTYLE.STYLE1)

            Assert.Equal(500.0F, oEngine.STYLE1_Coupon_Width)
            Assert.Equal(500.0F, oEngine.STYLE_RIE_Coupon_Width)
            Assert.Equal(a_blnAutoWidth, oEngine.STYLE1_Coupon_AutoWidth)
            Assert.Equal(a_blnAutoWidth, oEngine.STYLE_RIE_Coupon_AutoWidth)
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' New coupon on a changed project asks first: Cancel keeps the project, Yes saves it to its
    ''' file before the wizard starts the new one.
    ''' </summary>
    <Fact>
    Public Sub Changed_Project_Is_Kept_Or_Saved_At_The_Prompt_Before_A_New_One()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "FileJobsTests_prompt.cxf")
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim oEngine As CCouponEngine = Engine(frm)
            oEngine.StackupRef.LayersList.Add(New CLayer(1, eLAYERTYPE.SIGNAL, eMixedLayerProcessing.NotMixedLayer, False))
            frm.SaveCouponFile(strFile)
            oEngine.UserCouponText = "CHANGED"

            Dim strPrompt As String = "CustomMessageBox: " & New ResourceManager("LocalizationResource.MainFormStrings", Assembly.Load("LocalizationResource")).GetString("STR_DATA_MODIFIED_SAVE_CURRENT_PROJECT")
            Assert.Equal({strPrompt}, AnsweringDialogs(Sub() frm.NewCouponProject(), "Cancel"))
            Assert.Equal("CHANGED", oEngine.UserCouponText)

            Assert.Equal({strPrompt, "frmNewCouponProperties"}, AnsweringDialogs(Sub() frm.NewCouponProject(), "Yes"))
            Assert.Contains("CHANGED", File.ReadAllText(strFile))
            Assert.Equal("", frm.CurrentOpenedFile)
        Finally
            frm.Dispose()
            File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>
    ''' In the new coupon wizard, choosing a layer in the layer list only shows its type: with symmetry
    ''' on, the mirrored layer keeps its type and a mixed layer keeps its processing.
    ''' </summary>
    <Fact>
    Public Sub New_Coupon_Wizard_Keeps_The_Layer_Types_When_A_Layer_Is_Only_Chosen()
        Dim frm As CouponGen.frmMain = Nothing
        AnsweringDialogs(Sub() frm = New CouponGen.frmMain())
        Dim oStack As New CStackup()
        Dim frmWizard As New CouponGen.frmNewCouponProperties(frm, Engine(frm), oStack)
        Try
            frmWizard.Show()
            frmWizard.chkSymmetry.Checked = False
            frmWizard.cboLayerCount.SelectedItem = "4"
            frmWizard.RadioButton_Plane.Checked = True
            frmWizard.cboLayerType_Number.SelectedIndex = 1
            frmWizard.RadioButton_Mixed.Checked = True
            frmWizard.RadioButton_ProcessMixedAsPlane.Checked = True
            frmWizard.cboLayerType_Number.SelectedIndex = 2
            frmWizard.RadioButton_Mixed.Checked = True
            frmWizard.RadioButton_ProcessMixedAsSignal.Checked = True
            frmWizard.chkSymmetry.Checked = True

            frmWizard.cboLayerType_Number.SelectedIndex = 3
            frmWizard.cboLayerType_Number.SelectedIndex = 1

            Assert.Equal({"1 2 0", "2 3 2", "3 3 1", "4 1 0"}, oStack.LayersList.Select(Function(l) $"{l.LayerNumber} {CInt(l.LayerType)} {CInt(l.MixedLayerProcessing)}"))
        Finally
            frmWizard.Dispose()
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' As the File > Import > InStack menu item runs it: copper layers by their DESIGN_LAYER_INDEX
    ''' and type, each constraint as a structure on the layer its TRACE_LAYER names; a model name
    ''' that matches no structure is asked for in the structure browser.
    ''' </summary>
    <Fact>
    Public Sub InStack_File_Imports_Its_Layers_And_Constraints_Asking_For_An_Unknown_Name()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "FileJobsTests_InStack.xml")
        File.WriteAllText(strFile, "<INSTACK><COPPER_LAYERS>" &
            "<COPPER_LAYER NAME=""TOP"" COPPER_TYPE=""Signal"" DESIGN_LAYER_INDEX=""1""/>" &
            "<COPPER_LAYER NAME=""GND"" COPPER_TYPE=""Power / Ground"" DESIGN_LAYER_INDEX=""2""/>" &
            "<COPPER_LAYER NAME=""MID"" COPPER_TYPE=""Split"" DESIGN_LAYER_INDEX=""3""/>" &
            "</COPPER_LAYERS><IMPEDANCE_CONSTRAINTS>" &
            "<IMPEDANCE_CONSTRAINT MODEL_NAME=""surface_microstrip_1b"" TRACE_LAYER=""TOP"" CALCULATED_IMPEDANCE=""50.5""><PARAMS>" &
            "<IMPEDANCE_CONSTRAINT_PARAMETER NAME=""W1"" DOUBLE_VALUE=""5.25""/></PARAMS></IMPEDANCE_CONSTRAINT>" &
            "<IMPEDANCE_CONSTRAINT MODEL_NAME=""some_other_model"" TRACE_LAYER=""MID"" CALCULATED_IMPEDANCE=""100""><PARAMS>" &
            "<IMPEDANCE_CONSTRAINT_PARAMETER NAME=""S1"" DOUBLE_VALUE=""8""/></PARAMS></IMPEDANCE_CONSTRAINT>" &
            "</IMPEDANCE_CONSTRAINTS></INSTACK>")
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim lstDialogs As List(Of String) = AnsweringDialogs(Sub() CallPrivate(frm, "ImportInStackFile", strFile), "Edge Coupled Surface Microstrip 1B")

            Assert.Equal({"CustomMessageBox", "frmStructureNameBrowser_InStack"}, lstDialogs.Select(Function(s) s.Split(":"c)(0)))
            Dim oEngine As CCouponEngine = Engine(frm)
            Assert.Equal(Metrics.CUnits.eUNITS.MILS, oEngine.Units)
            Assert.Equal({"1 1 0", "2 2 0", "3 3 1"}, Layers(oEngine))
            Assert.Equal({"Surface Microstrip 1B L1 0/0 W1=5.25 S1=0 Zo=50.5", "Edge Coupled Surface Microstrip 1B L3 0/0 W1=0 S1=8 Zo=100"}, Structures(oEngine))
            Assert.Equal(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B, CType(oEngine.ImpStructuresRef.StructuresUsedList(1).Structure_Number, eSTRUCTURE))
            ' The import leaves the file closed, free to be written again.
            File.Open(strFile, FileMode.Open, FileAccess.ReadWrite, FileShare.None).Dispose()
        Finally
            frm.Dispose()
            File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>
    ''' As File > Import > SpeedStack XML runs it after the file dialog: the units, the copper of foils
    ''' and cores by electrical layer (a power plane flagged as such), and the structures by name with
    ''' their layers and values.
    ''' </summary>
    <Fact>
    Public Sub SpeedStack_XML_File_Imports_Its_Units_Copper_Layers_And_Structures()
        Dim strFile As String = Path.Combine(Path.GetTempPath(), "FileJobsTests.stkx")
        File.WriteAllText(strFile, "<Stack><Version>1</Version><Units>5</Units><StackCollection>" &
            "<Foil><Copper><LayerType>3</LayerType><ElectricalLayer>1</ElectricalLayer></Copper></Foil>" &
            "<Core><CopperPresent><TopCopperPresent>True</TopCopperPresent><BottomCopperPresent>True</BottomCopperPresent></CopperPresent>" &
            "<UpperCopper><LayerType>2</LayerType><ElectricalLayer>2</ElectricalLayer></UpperCopper>" &
            "<LowerCopper><LayerType>0</LayerType><ElectricalLayer>3</ElectricalLayer></LowerCopper></Core>" &
            "</StackCollection><StructureCollection>" &
            "<Structure><StructureName>Edge Coupled Surface Microstrip 1B</StructureName><UpperSignalLayer>1</UpperSignalLayer>" &
            "<LowerSignalLayer>1</LowerSignalLayer><UpperPlane>0</UpperPlane><LowerPlane>2</LowerPlane><W1>0.125</W1><S1>0.25</S1>" &
            "<TargetImpedance>100</TargetImpedance><Tolerance>10</Tolerance></Structure>" &
            "</StructureCollection></Stack>")
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim oEngine As CCouponEngine = Engine(frm)
            AnsweringDialogs(Sub()
                                 frm.InitialiseNewProject()
                                 Dim objImporter As New CouponGen.CPolarSpeedstackXML_Importer(New CCITS_GlobalSettings())
                                 objImporter.SetMainFormReference(frm)
                                 objImporter.SetStackupReference(oEngine.StackupRef)
                                 objImporter.SetStructuresReference(oEngine.ImpStructuresRef)
                                 objImporter.SetCouponEngineReference(oEngine)
                                 objImporter.SetGraphicsSurfaceReference(frm._graphicsSurface)
                                 objImporter.CheckSpeedstackXMLFile_ForCrossHatchLayers(strFile)
                                 CallPrivate(objImporter, "OpenAndReadSpeedstackXMLFile", strFile)
                             End Sub)

            Assert.Equal(Metrics.CUnits.eUNITS.MM, oEngine.Units)
            Assert.Equal({"1 1 0", "2 2 2", "3 1 0"}, Layers(oEngine))
            Assert.Equal({"Edge Coupled Surface Microstrip 1B L1 0/2 W1=0.125 S1=0.25 Zo=100"}, Structures(oEngine))
            Assert.Equal(10.0F, oEngine.ImpStructuresRef.StructuresUsedList(0).TargetTolerance)
        Finally
            frm.Dispose()
            File.Delete(strFile)
        End Try
    End Sub

    ''' <summary>
    ''' File > Import > SpeedStack data reads the stack the other program put on the clipboard;
    ''' only the V10_01 header is taken, older ones and other text are refused by the version check.
    ''' </summary>
    <Fact>
    Public Sub SpeedStack_Clipboard_Text_Pastes_Its_Layers_And_Structures()
        Dim frm As CouponGen.frmMain = NewMainWindow()
        Try
            Dim oEngine As CCouponEngine = Engine(frm)
            Dim objClipboard As New CouponGen.CPolarInterAppClipboard(New CCITS_GlobalSettings())
            objClipboard.SetMainFormReference(frm)
            objClipboard.SetStackupReference(oEngine.StackupRef)
            objClipboard.SetStructuresReference(oEngine.ImpStructuresRef)
            objClipboard.SetCouponEngineReference(oEngine)
            objClipboard.SetGraphicsSurfaceReference(frm._graphicsSurface)

            Clipboard.SetText("POLAR_SPEEDSTACK_COUPONGEN_V3_2*LAYER|SIGNAL|1")
            Assert.Equal(eSPEEDSTACK_IMPORT_ERROR.OLDER_FORMAT, objClipboard.SpeedstackClipboard_Version_PreCheck())
            Clipboard.SetText("some other text")
            Assert.Equal(eSPEEDSTACK_IMPORT_ERROR.UNRECOGNISED_FORMAT, objClipboard.SpeedstackClipboard_Version_PreCheck())

            Clipboard.SetText("POLAR_SPEEDSTACK_COUPONGEN_V10_01*UNITS|MILS*LAYER|SOLDERMASK|0*LAYER|SIGNAL|1*LAYER|PLANE|2*LAYER|MIXED|3*" &
                              "STRUCTURE|3|3|2|0|11|4,5|0|0|0|0|0|3.5|1.2|50|10")
            Assert.Equal(eSPEEDSTACK_IMPORT_ERROR.NO_ERROR, objClipboard.SpeedstackClipboard_Version_PreCheck())
            AnsweringDialogs(Sub()
                                 frm.InitialiseNewProject()
                                 objClipboard.PasteFromSpeedstackClipboard()
                             End Sub)

            Assert.Equal({"1 1 0", "2 2 0", "3 3 1"}, Layers(oEngine))
            Assert.Equal({"Surface Microstrip 1B L3 2/0 W1=4.5 S1=0 Zo=50"}, Structures(oEngine))
        Finally
            frm.Dispose()
        End Try
    End Sub

    ''' <summary>
    ''' File > Export > CITS as the program runs it: the board record and the records of the
    ''' structures to generate go to the text file, and the converter beside the program (the
    ''' stand-in here) makes the .cif of the chosen name from it. An INGUN coupon writes its records
    ''' in launch-pad order, in the same form.
    ''' </summary>
    <Theory>
    <InlineData(eCOUPONSTYLE.STYLE2)> <InlineData(eCOUPONSTYLE.STYLE_INGUN)>
    Public Sub Cits_Export_Writes_The_Cif_File_With_The_Board_And_Generated_Structures(ByVal eStyle As eCOUPONSTYLE)
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "FileJobsTests_CITS")
        If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
        Directory.CreateDirectory(strDir)
        ' The job starts the converter from the program's folder, which here is the test runner's.
        Dim strConverter As String = Path.Combine(Application.StartupPath, "CreateCitsFile.exe")
        Dim blnCopied As Boolean = Not File.Exists(strConverter)
        If blnCopied Then File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CouponGen.frmMain).Assembly.Location), "CreateCitsFile.exe"), strConverter)
        Dim lstStructures As New List(Of CStructure) From {
            New CStructure With {.Structure_ID = 3, .Structure_MainType = eSTRUCTURE_MAINTYPE.SingleEnded_Surf, .ToBeGenerated = True,
                .CITSTEST_StructureDescription = "SE 50", .CITSTEST_ProbeChannelSelection = eCITS_PROBE_CHANNEL_SELECTION.CH2},
            New CStructure With {.Structure_ID = 4, .ToBeGenerated = False, .CITSTEST_StructureDescription = "Not generated"}}
        Dim oEngine As CCouponEngine = NewEngine(Metrics.CUnits.eUNITS.INCH, eLAYERTYPE.SIGNAL)
        oEngine.Current_Coupon_Style_Used = eStyle
        oEngine.ImpStructuresRef.StructuresUsedList.AddRange(lstStructures)
        oEngine.AddPad_Signal(3, 1, New Drawing.PointF(0, 0), eSHAPE.ROUND, 0.05F, 1)
        Try
            Using dlg As New CouponGen.frmCITS_Export(New CCITS_GlobalSettings(), lstStructures, oEngine)
                dlg.Show()
                dlg.txtCustomer.Text = "ACME"
                AnsweringDialogs(Sub() dlg.btnOk.PerformClick(), Path.Combine(strDir, "Board.cif"))
            End Using

            Dim strCif() As String = File.ReadAllLines(Path.Combine(strDir, "Board.cif"))
            Assert.Contains("<Customer> ACME", strCif)
            Assert.Equal({"<Description>SE 50  (3)", "<Test Type> Single Ended", "<Channel Setup> 2", "<Commit Test> "},
                         strCif.Where(Function(s) {"<Description>", "<Test Type>", "<Channel Setup>", "<Commit Test>"}.Any(Function(t) s.StartsWith(t))))
        Finally
            If blnCopied Then File.Delete(strConverter)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' A structure record that can't be written (here one with no CITS description) ends the CITS
    ''' export with a message, and the text file is released.
    ''' </summary>
    <Fact>
    Public Sub Cits_Export_That_Fails_Releases_The_Text_File()
        Dim strDir As String = Path.Combine(Path.GetTempPath(), "FileJobsTests_CITS_Fail")
        If Directory.Exists(strDir) Then Directory.Delete(strDir, True)
        Directory.CreateDirectory(strDir)
        Dim strConverter As String = Path.Combine(Application.StartupPath, "CreateCitsFile.exe")
        Dim blnCopied As Boolean = Not File.Exists(strConverter)
        If blnCopied Then File.Copy(Path.Combine(Path.GetDirectoryName(GetType(CouponGen.frmMain).Assembly.Location), "CreateCitsFile.exe"), strConverter)
        Try
            Using dlg As New CouponGen.frmCITS_Export(New CCITS_GlobalSettings(), New List(Of CStructure) From {New CStructure With {.Structure_ID = 3, .ToBeGenerated = True}}, New CCouponEngine())
                dlg.Show()
                Assert.Contains("MessageBoxForm", AnsweringDialogs(Sub() dlg.btnOk.PerformClick(), Path.Combine(strDir, "Board.cif")))
            End Using
            Using fs As New FileStream(Path.Combine(strDir, "Board.txt.cif"), FileMode.Open, FileAccess.ReadWrite, FileShare.None)
            End Using
        Finally
            If blnCopied Then File.Delete(strConverter)
            Directory.Delete(strDir, True)
        End Try
    End Sub

    ''' <summary>
    ''' A missing coupon or InStack file is refused with the file-does-not-exist message. A second
    ''' launch hands its first argument over only when it is a .cxf file, and then only behind the
    ''' licence check, which the stand-in refuses.
    ''' </summary>
    <Fact>
    Public Sub Missing_Or_Foreign_Files_Are_Refused()
        Dim strMissing As String = Path.Combine(Path.GetTempPath(), "FileJobsTests_missing.cxf")
        Dim strNotExist As String = New ResourceManager("LocalizationResource.MainFormStrings", Assembly.Load("LocalizationResource")).GetString("STR_FILE_DOES_NOT_EXIST")
        Dim frm As CouponGen.frmMain = Nothing
        Try
            AnsweringDialogs(Sub()
                                 frm = CouponGen.My.MyProject.Forms.frmMain
                                 frm.Show()
                             End Sub)
            Engine(frm).StackupRef.LayersList.Add(New CLayer(1, eLAYERTYPE.SIGNAL, eMixedLayerProcessing.NotMixedLayer, False))

            frm.OpenCouponFile(strMissing)
            Assert.Contains(Application.OpenForms.OfType(Of CouponGen.frmFadeMsgBox), Function(f) f.Label1.Text = strNotExist)
            Assert.Single(Engine(frm).StackupRef.LayersList)

            Assert.Equal({"CustomMessageBox: " & strNotExist}, AnsweringDialogs(Sub() CallPrivate(frm, "ImportInStackFile", Path.ChangeExtension(strMissing, "xml"))))

            Dim StartupNextInstance = Sub(a_strArg As String) CouponGen.My.MyProject.Application.Me_StartupNextInstance(Nothing,
                New ApplicationServices.StartupNextInstanceEventArgs(New ReadOnlyCollection(Of String)({a_strArg}), True))
            Assert.Empty(AnsweringDialogs(Sub() StartupNextInstance(Path.ChangeExtension(strMissing, "txt"))))
            Assert.Equal({"frmNotActivated"}, AnsweringDialogs(Sub() StartupNextInstance(strMissing)))
        Finally
            frm.Dispose()
        End Try
    End Sub

End Class
