Imports System.IO
Imports System.Xml.Linq
Imports ApplicationSettings

''' <summary>
''' The CITS test defaults that each new structure copies through
''' CStructure.Assign_CITs_Test_Settings_From_Global_Defaults. They are kept in the file that
''' _strCITS_DEF_FILENAME names in the user data folder, one element per property. Enums are
''' stored as their numbers, because several member names share one value.
''' </summary>
Public Class CCITS_GlobalSettings

#Region "Public Properties"
    Public Property Horizontal_Units As MConstants.eCITS_HORIZONTAL_UNITS
    Public Property Horizontal_TestFrom As Single
    Public Property Horizontal_TestTo As Single
    Public Property Horizontal_TestMethod As MConstants.eCITS_HORIZONTAL_TEST_METHOD

    ''' <summary>
    ''' One of 50, 20, 10, 5, 2 or 1, the choices of frmCITS_TestProperties. The first is the
    ''' default.
    ''' </summary>
    Public Property Vertical_OhmsPerDivision As Integer = 50

    Public Property ToleranceLocked As Boolean
    Public Property ToleranceMode As MConstants.eCITS_TOLERANCE_MODE
    Public Property Tolerance_Plus As Single
    Public Property Tolerance_Minus As Single
    Public Property UnbalancedWarningLimit As Single

    Public Property ProbeTestType As MConstants.eCITS_PROBE_TEST_TYPE
    Public Property ProbeChannelSelection_SingleEnded As MConstants.eCITS_PROBE_CHANNEL_SELECTION = MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1
    Public Property ProbeChannelSelection_Differential As MConstants.eCITS_PROBE_CHANNEL_SELECTION = MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
#End Region

#Region "Public Methods"
    ''' <summary>
    ''' A missing file is first written from the current values, as ReadStructureParamFile does.
    ''' A read error keeps the values read before it.
    ''' </summary>
    Public Sub ReadCITS_Settings_File()
        Dim strFilename As String = _strUSER_APPDATA_ROAMING_CGEN_PATH & _strCITS_DEF_FILENAME

        If File.Exists(strFilename) = False Then
            SaveCITS_DefaultSettings_File()
        End If

        Try
            Dim xSettings As XElement = XElement.Load(strFilename)
            Horizontal_Units = CInt(xSettings.Element("Horizontal_Units"))
            Horizontal_TestFrom = CSng(xSettings.Element("Horizontal_TestFrom"))
            Horizontal_TestTo = CSng(xSettings.Element("Horizontal_TestTo"))
            Horizontal_TestMethod = CInt(xSettings.Element("Horizontal_TestMethod"))
            Vertical_OhmsPerDivision = CInt(xSettings.Element("Vertical_OhmsPerDivision"))
            ToleranceLocked = CBool(xSettings.Element("ToleranceLocked"))
            ToleranceMode = CInt(xSettings.Element("ToleranceMode"))
            Tolerance_Plus = CSng(xSettings.Element("Tolerance_Plus"))
            Tolerance_Minus = CSng(xSettings.Element("Tolerance_Minus"))
            UnbalancedWarningLimit = CSng(xSettings.Element("UnbalancedWarningLimit"))
            ProbeTestType = CInt(xSettings.Element("ProbeTestType"))
            ProbeChannelSelection_SingleEnded = CInt(xSettings.Element("ProbeChannelSelection_SingleEnded"))
            ProbeChannelSelection_Differential = CInt(xSettings.Element("ProbeChannelSelection_Differential"))
        Catch err As Exception
        End Try
    End Sub

    ''' <summary>
    ''' Numbers are written by XElement in the invariant culture, so the file reads back the same
    ''' under any regional setting.
    ''' </summary>
    Public Sub SaveCITS_DefaultSettings_File()
        Dim xSettings As New XElement("CITS_DEFAULT_SETTINGS",
            New XElement("Horizontal_Units", CInt(Horizontal_Units)),
            New XElement("Horizontal_TestFrom", Horizontal_TestFrom),
            New XElement("Horizontal_TestTo", Horizontal_TestTo),
            New XElement("Horizontal_TestMethod", CInt(Horizontal_TestMethod)),
            New XElement("Vertical_OhmsPerDivision", Vertical_OhmsPerDivision),
            New XElement("ToleranceLocked", ToleranceLocked),
            New XElement("ToleranceMode", CInt(ToleranceMode)),
            New XElement("Tolerance_Plus", Tolerance_Plus),
            New XElement("Tolerance_Minus", Tolerance_Minus),
            New XElement("UnbalancedWarningLimit", UnbalancedWarningLimit),
            New XElement("ProbeTestType", CInt(ProbeTestType)),
            New XElement("ProbeChannelSelection_SingleEnded", CInt(ProbeChannelSelection_SingleEnded)),
            New XElement("ProbeChannelSelection_Differential", CInt(ProbeChannelSelection_Differential)))

        Try
            xSettings.Save(_strUSER_APPDATA_ROAMING_CGEN_PATH & _strCITS_DEF_FILENAME)
        Catch err As Exception
        End Try
    End Sub
#End Region

End Class
