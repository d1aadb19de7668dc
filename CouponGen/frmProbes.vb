''' <summary>
''' The Define Probes dialog: picks the single-ended, differential and other probe of the engine's
''' CProbe from its name lists, showing each probe's pin layout and footprint. The selection is
''' written to the engine only on OK; the main form regenerates the coupon afterwards.
''' </summary>
Public Class frmProbes
    '*********Localization************
    Private _myResources As Reflection.Assembly = Reflection.Assembly.Load("LocalizationResource")
    Private _locStringResource As Resources.ResourceManager = _
        New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)
    '___________________________________________________________________

    Private _CEngineRef As CouponEngine.CCouponEngine
    Private _probeBitmaps As CProbeBitmaps

    Public Sub New(ByRef a_CouponEngine As CouponEngine.CCouponEngine)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _CEngineRef = a_CouponEngine
        _probeBitmaps = New CProbeBitmaps()
    End Sub

    ''' <summary>
    ''' A current selection that is not in a list (such as an "other" probe set by a loss coupon
    ''' style) leaves that list unselected, and OK then keeps it.
    ''' </summary>
    Private Sub frmProbes_Load(sender As Object, e As EventArgs) Handles MyBase.Load
        lblSingleEndedNote.Text = _locStringResource.GetString("STR_SE_PROBE_NOTE")

        With _CEngineRef.Probe
            cboSingleEndedProbe.Items.AddRange(.SingleEnded2PinProbeNames)
            cboSingleEndedProbe.Items.AddRange(.SingleEnded3PinProbeNames)
            cboDifferentialProbe.Items.AddRange(.Differential3PinProbeNames)
            cboDifferentialProbe.Items.AddRange(.Differential4PinProbeNames)
            cboOtherProbe.Items.AddRange(.OtherProbeNames)

            cboSingleEndedProbe.SelectedItem = .CurrentSelected_SingleEndedProbe
            cboDifferentialProbe.SelectedItem = .CurrentSelected_DifferentialProbe
            cboOtherProbe.SelectedItem = .CurrentSelected_OtherProbe
        End With
        Display_ProbePictures()
    End Sub

    ''' <summary>
    ''' The pin layout of the chosen probe is shown normal, the other layout of its kind greyed out.
    ''' </summary>
    Private Sub Display_ProbePictures()
        Dim strSE As String = CStr(cboSingleEndedProbe.SelectedItem)
        Dim strDiff As String = CStr(cboDifferentialProbe.SelectedItem)

        With _CEngineRef.Probe
            PictureBox_SE_2Pin.Image = If(.SingleEnded2PinProbeNames.Contains(strSE), _probeBitmaps.BmpSingleEnded_2_Pin, _probeBitmaps.BmpSingleEnded_2_Pin_Disabled)
            PictureBox_SE_3Pin.Image = If(.SingleEnded3PinProbeNames.Contains(strSE), _probeBitmaps.BmpSingleEnded_3_Pin, _probeBitmaps.BmpSingleEnded_3_Pin_Disabled)
            PictureBox_Diff_3Pin.Image = If(.Differential3PinProbeNames.Contains(strDiff), _probeBitmaps.BmpDifferential_3_Pin, _probeBitmaps.BmpDifferential_3_Pin_Disabled)
            PictureBox_Diff_4Pin.Image = If(.Differential4PinProbeNames.Contains(strDiff), _probeBitmaps.BmpDifferential_4_Pin, _probeBitmaps.BmpDifferential_4_Pin_Disabled)
        End With

        PictureBox_SE_Footprint.Image = GetFootprintBitmap(strSE)
        PictureBox_Diff_Footprint.Image = GetFootprintBitmap(strDiff)
        PictureBox_Other_Footprint.Image = GetFootprintBitmap(CStr(cboOtherProbe.SelectedItem))
    End Sub

    ''' <summary>
    ''' The labels are CProbe's probe names, character for character. Nothing for no probe.
    ''' </summary>
    Private Function GetFootprintBitmap(ByVal strProbeName As String) As Bitmap
        Select Case strProbeName
            Case "IP-XX /0.05""" : Return _probeBitmaps.BmpFootprint_IPXX_0_05
            Case "IP-XX /0.1""" : Return _probeBitmaps.BmpFootprint_IPXX_0_1
            Case "IP-XX /0.14""" : Return _probeBitmaps.BmpFootprint_IPXX_1_4
            Case "ACC272 (IPD-100 /0.1"" 3PIN)" : Return _probeBitmaps.BmpFootprint_ACC272_IPD100_0_1_3PIN
            Case "ACC273 (IPD-100 /0.2"" 3PIN)" : Return _probeBitmaps.BmpFootprint_ACC273_IPD100_0_2_3PIN
            Case "ACC270 (IPD-100 /Standard)" : Return _probeBitmaps.BmpFootprint_ACC270_IPD100_STANDARD_4PIN
            Case "ACC274 (IPD-100 /0.1"", 4 pin Square)" : Return _probeBitmaps.BmpFootprint_ACC274_IPD100_0_1_4PIN_SQUARE
            Case "ACC275 (IPD-100 /0.2"", 4 pin)" : Return _probeBitmaps.BmpFootprint_ACC275_IPD100_0_2_4PIN
            Case "ACC364 (IPD-100 /0.3""X0.1"")" : Return _probeBitmaps.BmpFootprint_ACC364_IPD100_0_3_x_0_1
            Case "RIE ACC379" : Return _probeBitmaps.BmpFootprint_RIE
            Case "SMA" : Return _probeBitmaps.BmpFootprint_SMA
            Case Else : Return Nothing
        End Select
    End Function

    Private Sub cboProbe_SelectedIndexChanged(sender As Object, e As EventArgs) _
        Handles cboSingleEndedProbe.SelectedIndexChanged, cboDifferentialProbe.SelectedIndexChanged, cboOtherProbe.SelectedIndexChanged
        Display_ProbePictures()
    End Sub

    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        With _CEngineRef.Probe
            If cboSingleEndedProbe.SelectedItem IsNot Nothing Then .CurrentSelected_SingleEndedProbe = CStr(cboSingleEndedProbe.SelectedItem)
            If cboDifferentialProbe.SelectedItem IsNot Nothing Then .CurrentSelected_DifferentialProbe = CStr(cboDifferentialProbe.SelectedItem)
            If cboOtherProbe.SelectedItem IsNot Nothing Then .CurrentSelected_OtherProbe = CStr(cboOtherProbe.SelectedItem)
        End With
        _CEngineRef.DataHasChanged = True

        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
