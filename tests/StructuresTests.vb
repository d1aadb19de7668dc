Imports System.IO
Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics.CUnits

''' <summary>
''' The impedance structures (ControlledImpedanceStructures): the master catalogue that InitialiseAll builds, the structure
''' parameter file, unit conversion of the collections and the CITS test defaults. Both files live
''' in the user data folder, so each test moves the user's copy aside and puts it back after.
''' </summary>
Public Class StructuresTests

    ''' <summary>
    ''' The user's file is held in memory, or Nothing if absent, and deleted so every test starts
    ''' without one; Finally runs even when the test fails, writing the bytes back, or deleting
    ''' whatever the test created when there was no file. The path is folder plus name, which relies
    ''' on the folder constant ending in a separator.
    ''' </summary>
    Private Shared Sub WithUserDataFile(ByVal a_strFileName As String, ByVal a_Test As Action(Of String))
        Dim strPath As String = ApplicationSettings.MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH & a_strFileName
        Dim bytUserCopy As Byte() = If(File.Exists(strPath), File.ReadAllBytes(strPath), Nothing)
        Try
            File.Delete(strPath)
            a_Test(strPath)
        Finally
            If bytUserCopy Is Nothing Then File.Delete(strPath) Else File.WriteAllBytes(strPath, bytUserCopy)
        End Try
    End Sub

    <Fact>
    Public Sub InitialiseAll_FillsMasterCollection_EveryKindOnce_WithDefaultsInCurrentUnits()
        WithUserDataFile(_strDEFAULTSTRUCTURE_PARAM_FILENAME,
            Sub(strPath)
                ' Building CStructuresMain fills the master collection in mils; with the file
                ' removed beforehand, the values come from the built-in defaults.
                Dim oMain As New CStructuresMain(eUNITS.MILS)
                Dim lstMaster As List(Of CStructure) = oMain.StructuresMasterColl

                ' One master entry per eSTRUCTURE member, with no repeated number or name, so the
                ' lookups by number and by name below each hit a single structure.
                Assert.Equal([Enum].GetValues(GetType(eSTRUCTURE)).Length, lstMaster.Count)
                Assert.Equal(lstMaster.Count, lstMaster.Select(Function(s) s.Structure_Number).Distinct().Count())
                Assert.Equal(lstMaster.Count, lstMaster.Select(Function(s) s.Structure_Name).Distinct().Count())
                For Each oStruct As CStructure In lstMaster
                    ' Assert.Same requires every lookup to return the stored instance itself, not
                    ' an equal copy.
                    Assert.Same(oStruct, oMain.GetStructureByNumber_FromMasterColl(oStruct.Structure_Number))
                    Assert.Equal(oStruct.Structure_Number, oMain.GetStructureNumberByName(oStruct.Structure_Name))
                    Assert.Same(oStruct, oMain.GetStructureByName(oStruct.Structure_Name))
                    Assert.Equal(oStruct.Structure_MainType, oMain.GetStructureGroupByNumber(oStruct.Structure_Number))
                    Assert.NotEqual(eSTRUCTURE_MAINTYPE.None, oStruct.Structure_MainType)
                    Assert.NotEqual(eSTRUCTURE_DISPLAY_TYPE.All, oStruct.Structure_DisplayType)
                    Assert.Same(oStruct.Structure_Image, oMain.GetStructureImageByNumber(oStruct.Structure_Number))
                Next
                Assert.Empty(oMain.StructuresUsedList)
                ' The missing parameter file is written from the defaults.
                Assert.True(File.Exists(strPath))

                ' Defaults are inches converted to mils; a dimension a kind lacks stays 0.
                With oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.SurfaceMicrostrip1B)
                    ' The tolerance of 0.001 allows for the Single rounding of the converted 7
                    ' mils.
                    Assert.Equal(7.0, .Structure_W1, 0.001)
                    Assert.Equal(0.0F, .Structure_S1)
                    Assert.Equal(20.0, .Loss_Structure_Signal_Pad_Size, 0.001)
                End With
                ' Spacing, gap, D1 and O1 defaults are checked on kinds that use them, set against
                ' G1 of 0 on the coplanar waveguide, which lacks a G1 default.
                Assert.Equal(8.0, oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B).Structure_S1, 0.001)
                Assert.Equal(101.0, oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.SurfaceCoplanarStrips1B).Structure_G1, 0.001)
                Assert.Equal(0.0F, oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.SurfaceCoplanarWaveguide1B).Structure_G1)
                Assert.Equal(8.0, oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.SurfaceCoplanarWaveguide1B).Structure_D1, 0.001)
                Assert.Equal(6.0, oMain.GetStructureByNumber_FromMasterColl(eSTRUCTURE.BroadsideStripline2S).Structure_O1, 0.001)

                ' A second InitialiseAll rebuilds the catalogue instead of adding to it.
                oMain.InitialiseAll(eUNITS.MILS)
                ' The count is read from the list reference obtained before the second
                ' InitialiseAll, and it still matches the enum size rather than doubling.
                Assert.Equal([Enum].GetValues(GetType(eSTRUCTURE)).Length, lstMaster.Count)
            End Sub)
    End Sub

    <Fact>
    Public Sub StructureParamFile_SavedInMils_ReadsBackTheSameInMicrons()
        WithUserDataFile(_strDEFAULTSTRUCTURE_PARAM_FILENAME,
            Sub(strPath)
                ' The master structure is edited in mils and then saved, so the file holds these
                ' values in mils.
                Dim oSaved As New CStructuresMain(eUNITS.MILS)
                With oSaved.GetStructureByNumber_FromMasterColl(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B)
                    .Structure_W1 = 5.5F
                    .Structure_S1 = 6.25F
                    .TargetImpedance = 100.0F
                    .TargetTolerance = 10.0F
                    .Loss_Structure_Via_Hole_Size = 12.0F
                End With
                oSaved.SaveStructureParamFile(strPath, eUNITS.MILS)

                ' This new instance finds the file written above and reads it into microns.
                Dim oRead As New CStructuresMain(eUNITS.MICRONS)
                With oRead.GetStructureByNumber_FromMasterColl(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B)
                    Assert.Equal("Edge Coupled Surface Microstrip 1B", .Structure_Name)
                    ' Worked numbers: lengths are multiplied by 25.4, so 5.5 mils reads back as
                    ' 139.7 microns and 12 mils as 304.8.
                    Assert.Equal(5.5 * 25.4, .Structure_W1, 0.01)
                    Assert.Equal(6.25 * 25.4, .Structure_S1, 0.01)
                    ' Impedance and tolerance are not lengths and read back unchanged.
                    Assert.Equal(100.0F, .TargetImpedance)
                    Assert.Equal(10.0F, .TargetTolerance)
                    Assert.Equal(12.0 * 25.4, .Loss_Structure_Via_Hole_Size, 0.01)
                End With
                ' An unchanged structure reads back its default, 7 mils.
                Assert.Equal(7.0 * 25.4, oRead.GetStructureByNumber_FromMasterColl(eSTRUCTURE.SurfaceMicrostrip1B).Structure_W1, 0.01)
            End Sub)
    End Sub

    <Fact>
    Public Sub StructureParamFile_SavedUnderACommaDecimalCulture_ReadsBackTheSame()
        ' The thread culture is saved and restored in Finally, so later code on this thread does
        ' not run under the comma-decimal culture.
        Dim oCulture As Globalization.CultureInfo = Threading.Thread.CurrentThread.CurrentCulture
        Try
            Threading.Thread.CurrentThread.CurrentCulture = New Globalization.CultureInfo("de-DE")
            WithUserDataFile(_strDEFAULTSTRUCTURE_PARAM_FILENAME,
                Sub(strPath)
                    Dim oSaved As New CStructuresMain(eUNITS.MILS)
                    oSaved.GetStructureByNumber_FromMasterColl(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B).Structure_W1 = 5.5F
                    ' The save runs under de-DE, whose decimal separator is a comma, and the read
                    ' below runs under the same culture; 5.5 must come back intact.
                    oSaved.SaveStructureParamFile(strPath, eUNITS.MILS)

                    Dim oRead As New CStructuresMain(eUNITS.MILS)
                    Assert.Equal(5.5, oRead.GetStructureByNumber_FromMasterColl(eSTRUCTURE.EdgeCoupledSurfaceMicrostrip1B).Structure_W1, 0.001)
                End Sub)
        Finally
            Threading.Thread.CurrentThread.CurrentCulture = oCulture
        End Try
    End Sub

    <Fact>
    Public Sub StructureParamFile_WithAStructureNumberNotInTheCatalogue_LeavesTheCatalogueAlone()
        WithUserDataFile(_strDEFAULTSTRUCTURE_PARAM_FILENAME,
            Sub(strPath)
                ' Building the instance writes the missing file from defaults; the lines below
                ' then insert an extra structure with number 9999 before the closing tag.
                Dim oFirst As CStructure = New CStructuresMain(eUNITS.MILS).StructuresMasterColl(0)
                ' A structure this version doesn't know, e.g. one saved by a later version
                File.WriteAllText(strPath, File.ReadAllText(strPath).Replace("</STRUCTURE_PARAM_FILE>",
                    "<STRUCTURE><STRUCTURE_NAME>Later Structure</STRUCTURE_NAME><STRUCTURE_NUMBER>9999</STRUCTURE_NUMBER>" &
                    "<PARAM_W1>0.1</PARAM_W1></STRUCTURE></STRUCTURE_PARAM_FILE>"))

                Dim oRead As New CStructuresMain(eUNITS.MILS)
                ' The unknown entry is ignored: the first master structure keeps its name, number
                ' and W1.
                Assert.Equal(oFirst.Structure_Name, oRead.StructuresMasterColl(0).Structure_Name)
                Assert.Equal(oFirst.Structure_Number, oRead.StructuresMasterColl(0).Structure_Number)
                Assert.Equal(oFirst.Structure_W1, oRead.StructuresMasterColl(0).Structure_W1, 0.001)
            End Sub)
    End Sub

    <Fact>
    Public Sub ConvertUnits_ScalesTheLengthsOfItsOwnCollectionOnly()
        WithUserDataFile(_strDEFAULTSTRUCTURE_PARAM_FILENAME,
            Sub(strPath)
                Dim oMain As New CStructuresMain(eUNITS.MILS)
                Dim oUsed As New CStructure With {.Structure_W1 = 5.0F, .Structure_D1 = 10.0F, .TargetImpedance = 50.0F,
                                                  .Loss_Structure_Signal_Pad_Size = 20.0F}
                oMain.StructuresUsedList.Add(oUsed)
                Dim oMaster As CStructure = oMain.StructuresMasterColl(0)
                Dim sngMasterW1 As Single = oMaster.Structure_W1

                oMain.ConvertUnits_UserSelectedStructures(eUNITS.MILS, eUNITS.MM)
                ' Worked numbers: a mil is 0.0254 mm, so W1 of 5 gives 0.127, D1 of 10 gives 0.254
                ' and the pad of 20 gives 0.508.
                Assert.Equal(0.127, oUsed.Structure_W1, 0.00001)
                Assert.Equal(0.254, oUsed.Structure_D1, 0.00001)
                Assert.Equal(0.508, oUsed.Loss_Structure_Signal_Pad_Size, 0.00001)
                Assert.Equal(50.0F, oUsed.TargetImpedance)
                ' Converting the used list leaves the master structure's W1 as it was.
                Assert.Equal(sngMasterW1, oMaster.Structure_W1)

                oMain.ConvertUnits_MasterCollectionStructures(eUNITS.MILS, eUNITS.INCH)
                ' Mils to inches divides by 1000, and the used structure keeps its millimetre
                ' value of 0.127.
                Assert.Equal(sngMasterW1 / 1000.0, oMaster.Structure_W1, 0.000001)
                Assert.Equal(0.127, oUsed.Structure_W1, 0.00001)
            End Sub)
    End Sub

    <Fact>
    Public Sub CITS_DefaultSettings_SavedAndReadBack()
        WithUserDataFile(_strCITS_DEF_FILENAME,
            Sub(strPath)
                ' With no file yet, reading writes the defaults.
                Dim oDefaults As New CCITS_GlobalSettings()
                ' Reading when no file exists writes the defaults to disk.
                oDefaults.ReadCITS_Settings_File()
                Assert.True(File.Exists(strPath))

                Dim oSaved As New CCITS_GlobalSettings With {
                    .Horizontal_Units = eCITS_HORIZONTAL_UNITS.MILLIMETER, .Horizontal_TestFrom = 1.5F, .Horizontal_TestTo = 3.25F,
                    .Horizontal_TestMethod = eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE, .Vertical_OhmsPerDivision = 5,
                    .ToleranceLocked = True, .ToleranceMode = eCITS_TOLERANCE_MODE.OHMS, .Tolerance_Plus = 7.5F,
                    .Tolerance_Minus = 2.5F, .UnbalancedWarningLimit = 4.5F, .ProbeTestType = eCITS_PROBE_TEST_TYPE.DIFFERENTIAL,
                    .ProbeChannelSelection_SingleEnded = eCITS_PROBE_CHANNEL_SELECTION.CH3,
                    .ProbeChannelSelection_Differential = eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4}
                oSaved.SaveCITS_DefaultSettings_File()

                Dim oRead As New CCITS_GlobalSettings()
                oRead.ReadCITS_Settings_File()
                For Each oProperty As Reflection.PropertyInfo In GetType(CCITS_GlobalSettings).GetProperties()
                    ' Every public property must differ from its default, so each one is proven to
                    ' round-trip rather than merely matching its default; the read value must then
                    ' equal the saved one.
                    Assert.NotEqual(oProperty.GetValue(oDefaults), oProperty.GetValue(oSaved))
                    Assert.Equal(oProperty.GetValue(oSaved), oProperty.GetValue(oRead))
                Next
            End Sub)
    End Sub

End Class
