Imports Metrics
Imports StringTools
Imports ApplicationSettings

''' <summary>
''' The helper libraries: units (Metrics), file-name helpers (StringTools) and the per-user settings (ApplicationSettings).
''' </summary>
Public Class LibrariesTests

    <Fact>
    Public Sub GetUnitEnum_MapsTheUnitsComboIndexes()
        ' frmMain's units combo box lists mil, mm, um, inch.
        Assert.Equal({CUnits.eUNITS.MILS, CUnits.eUNITS.MM, CUnits.eUNITS.MICRONS, CUnits.eUNITS.INCH, CUnits.eUNITS.UNKNOWN},
                     {0, 1, 2, 3, 4}.Select(Function(i) CUnits.GetUnitEnum(i)).ToArray())
    End Sub

    <Fact>
    Public Sub Units_WriteTheirOwnNames()
        ' structures.svf is written with INCH.ToString and read back by the literal "INCH".
        Assert.Equal("INCH", CUnits.eUNITS.INCH.ToString())
        Assert.Equal("MILS", CUnits.eUNITS.MILS.ToString())
    End Sub

    <Theory>
    <InlineData("C:\dir.v2\coupon.cif", "C:\dir.v2\coupon", "cif", "coupon.cif")>
    <InlineData("/home/u/dir.v2/Project.CXF", "/home/u/dir.v2/Project", "CXF", "Project.CXF")>
    <InlineData("C:\dir.v2\noext", "C:\dir.v2\noext", "", "noext")>
    Public Sub FileNameHelpers_SplitOnTheLastPeriodOfTheFileName(ByVal a_strPath As String, ByVal a_strNoExt As String, ByVal a_strExt As String, ByVal a_strName As String)
        Assert.Equal(a_strNoExt, CStringFunctions.RemoveFileExtension(a_strPath))
        Assert.Equal(a_strExt, CStringFunctions.GetExtension_No_Period(a_strPath))
        Assert.Equal(a_strName, CStringFunctions.GetFileName_And_Ext_Only(a_strPath))
    End Sub

    <Fact>
    Public Sub Reverse_MirrorsTheCharacterOrder()
        Assert.Equal("05 Z", CStringFunctions.Reverse("Z 50"))
    End Sub

    <Fact>
    Public Sub AppSetting_IsWrittenAndReadBack_AndAnUnsetOneIsEmpty()
        Dim objSettings As New CApplicationSettings()
        Dim strValue As String = Date.Now.Ticks.ToString()
        objSettings.SetAppSettingValue("Tests_Setting", strValue)
        Assert.Equal(strValue, New CApplicationSettings().GetAppSettingValue("Tests_Setting"))
        Assert.True(String.IsNullOrEmpty(objSettings.GetAppSettingValue("Tests_Setting_Never_Written")))
        ' File names are appended straight to the folder.
        Assert.EndsWith(IO.Path.DirectorySeparatorChar.ToString(), MConstants._strUSER_APPDATA_ROAMING_CGEN_PATH)
    End Sub

End Class
