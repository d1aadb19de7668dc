''' <summary>
''' Edits a shared CCITS_GlobalSettings object through a dialog: the constructor keeps the passed
''' settings and calls ReadCITS_Settings_File, Load copies the settings into the controls, and from
''' then on each combo box and radio-button handler writes its choice straight back into that
''' object. The five numeric text boxes are the exception, because they are copied into the settings
''' only by SaveCITS_NumericValues. btnOK_Click calls that method after ValidateNumericFields
''' passes, and FormClosing calls it again on every close before SaveCITS_DefaultSettings_File. Enum
''' choices are tied to fixed list positions, so the item order in each Populate method must match
''' both its Select block in Load and its SelectedIndexChanged handler.
''' </summary>
Public Class frmCITS_TestProperties
    ''' <summary>
    ''' Every selection handler writes into the settings held here, and FormClosing saves them, so
    ''' choices made in the combo boxes and radio buttons are kept even when the dialog is closed
    ''' without OK.
    ''' </summary>
    Private _CITS_Global_SettingsRef As ControlledImpedanceStructures.CCITS_GlobalSettings
    ''' <summary>
    ''' Assembly found by the name "LocalizationResource"; _locStringResource looks up its localized
    ''' strings.
    ''' </summary>
    Private _myResources As Reflection.Assembly
    Private _locStringResource As Resources.ResourceManager

    Public Sub New(ByRef cs As ControlledImpedanceStructures.CCITS_GlobalSettings)
        ' The resources are loaded before InitializeComponent, so they are ready before any
        ' control event can need a string; Assembly.Load throws if that assembly cannot be found.
        _myResources = Reflection.Assembly.Load("LocalizationResource")
        _locStringResource = New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' This call is required by the designer.
        InitializeComponent()
        ' Add any initialization after the InitializeComponent() call.
        _CITS_Global_SettingsRef = cs
        ' The file is read after the controls exist but before Load runs, so Load shows the values
        ' read from the file.
        _CITS_Global_SettingsRef.ReadCITS_Settings_File()
    End Sub

    ''' <summary>
    ''' This runs on every close path, including the title-bar close button, so typed values reach
    ''' the settings object and the file even when OK was never pressed, as far as they can be parsed.
    ''' </summary>
    Private Sub frmCITS_TestProperties_FormClosing(sender As Object, e As System.Windows.Forms.FormClosingEventArgs) Handles Me.FormClosing
        Try
            ' CSng throws InvalidCastException on text it cannot convert; fields assigned before
            ' the failing one are already stored, the later ones keep their old values, and the
            ' file is still saved below.
            SaveCITS_NumericValues()
        Catch ex As InvalidCastException
        End Try
        ' On the OK path the numeric values were already stored once, so the second
        ' SaveCITS_NumericValues call only rewrites the same numbers before this save.
        _CITS_Global_SettingsRef.SaveCITS_DefaultSettings_File()
    End Sub

    Private Sub frmCITS_TestProperties_Load(sender As Object, e As EventArgs) Handles Me.Load

        ' Both channel combos sit at the same position, and the probe radio handlers make only one
        ' of them visible at a time.
        ComboBoxProbeChannelSelect_Differential.Left = ComboBoxProbeChannelSelect_SingleEnded.Left

        ' Every combo must be filled before a SelectedIndex is assigned, because an index past the
        ' item count throws ArgumentOutOfRangeException.
        PopulateChannelsComboBox_SE()
        PopulateChannelsComboBox_DIFF()

        PopulateUnitsComboBox()
        PopulateOhmsPerDivisionComboBox()

        ' Each SelectedIndex assignment raises ComboBox_Units_SelectedIndexChanged, which writes
        ' the same enum back, so loading leaves the setting unchanged; a value with no case leaves
        ' the combo at -1 with nothing selected.
        Select Case _CITS_Global_SettingsRef.Horizontal_Units
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.FEET
                ComboBox_Units.SelectedIndex = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.INCH
                ComboBox_Units.SelectedIndex = 1
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.METRE
                ComboBox_Units.SelectedIndex = 2
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
                ComboBox_Units.SelectedIndex = 3
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
                ComboBox_Units.SelectedIndex = 4
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
                ComboBox_Units.SelectedIndex = 5
        End Select

        ' ToString and the later CSng both use the current culture, so the text round-trips on the
        ' same machine.
        txtTestFrom.Text = _CITS_Global_SettingsRef.Horizontal_TestFrom.ToString
        txtTestTo.Text = _CITS_Global_SettingsRef.Horizontal_TestTo.ToString

        Select Case _CITS_Global_SettingsRef.Horizontal_TestMethod
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.AVERAGE
                RadioButton_TestMethod_Average.Checked = True
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE
                RadioButton_TestMethod_Absolute.Checked = True
        End Select

        ' Example: a stored 10 selects index 2, whose item text is "10"; a value not in the list,
        ' such as 25, leaves the combo blank and the setting untouched.
        Select Case _CITS_Global_SettingsRef.Vertical_OhmsPerDivision
            Case 50
                ComboBox_OhmsPerDivision.SelectedIndex = 0
            Case 20
                ComboBox_OhmsPerDivision.SelectedIndex = 1
            Case 10
                ComboBox_OhmsPerDivision.SelectedIndex = 2
            Case 5
                ComboBox_OhmsPerDivision.SelectedIndex = 3
            Case 2
                ComboBox_OhmsPerDivision.SelectedIndex = 4
            Case 1
                ComboBox_OhmsPerDivision.SelectedIndex = 5
        End Select

        ' Checking a radio button raises its CheckedChanged handler, which already shows the
        ' matching combo and sets its index; the Select below assigns that same index again. If
        ' the type is neither value, no radio is checked and the combos keep their designer
        ' visibility.
        If (_CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.SINGLE_ENDED) Then
            RadioButton_ProbeChannelSelect_SE.Checked = True
            Select Case _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 0
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH2
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 1
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 2
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH4
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 3
            End Select
        ElseIf (_CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.DIFFERENTIAL) Then
            RadioButtonProbeChannelSelect_Diff.Checked = True
            Select Case _CITS_Global_SettingsRef.ProbeChannelSelection_Differential
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                    ComboBoxProbeChannelSelect_Differential.SelectedIndex = 0
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                    ComboBoxProbeChannelSelect_Differential.SelectedIndex = 1
            End Select
        End If

        ' Checking either button also runs RadioButton_Tolerance_Percent_Ohms_CheckedChanged,
        ' which sets the % or Ω unit labels.
        Select Case _CITS_Global_SettingsRef.ToleranceMode
            Case ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.PERCENTAGE
                RadioButton_Tolerance_Percent.Checked = True
            Case ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.OHMS
                RadioButton_Tolerance_Ohms.Checked = True
        End Select
        txtTolerancePlus.Text = _CITS_Global_SettingsRef.Tolerance_Plus.ToString
        txtToleranceMinus.Text = _CITS_Global_SettingsRef.Tolerance_Minus.ToString

        txtUnbalancedWarningLimit.Text = _CITS_Global_SettingsRef.UnbalancedWarningLimit.ToString

    End Sub

    ''' <summary>
    ''' The item order matches the eCITS_HORIZONTAL_UNITS mapping in Load and in
    ''' ComboBox_Units_SelectedIndexChanged. Items are appended without Clear, so this method relies
    ''' on being called once per form.
    ''' </summary>
    Private Sub PopulateUnitsComboBox()
        With ComboBox_Units
            .Items.Add(_locStringResource.GetString("STR_UNIT_FEET"))
            .Items.Add(_locStringResource.GetString("STR_UNIT_INCH"))
            .Items.Add(_locStringResource.GetString("STR_UNIT_METRE"))
            .Items.Add(_locStringResource.GetString("STR_UNIT_MILLIMETER"))
            .Items.Add(_locStringResource.GetString("STR_UNIT_NANO_SECOND"))
            .Items.Add(_locStringResource.GetString("STR_UNIT_PICO_SECOND"))
        End With
    End Sub

    ''' <summary>
    ''' The item text equals the ohms value that the index maps to in
    ''' ComboBox_OhmsPerDivision_SelectedIndexChanged.
    ''' </summary>
    Private Sub PopulateOhmsPerDivisionComboBox()
        With ComboBox_OhmsPerDivision
            .Items.Add("50")
            .Items.Add("20")
            .Items.Add("10")
            .Items.Add("5")
            .Items.Add("2")
            .Items.Add("1")
        End With
    End Sub

    ''' <summary>
    ''' Clear comes first, so calling this method again cannot duplicate the channels.
    ''' </summary>
    Private Sub PopulateChannelsComboBox_SE()
        With ComboBoxProbeChannelSelect_SingleEnded
            .Items.Clear()
            .Items.Add("Ch1")
            .Items.Add("Ch2")
            .Items.Add("Ch3")
            .Items.Add("Ch4")
        End With
    End Sub

    Private Sub PopulateChannelsComboBox_DIFF()

        With ComboBoxProbeChannelSelect_Differential
            .Items.Clear()
            .Items.Add("Ch1 & Ch2")
            .Items.Add("Ch3 & Ch4")
        End With
    End Sub

    ''' <summary>
    ''' Runs both when this button becomes checked and when it becomes unchecked. Visibility and the
    ''' combo index are set either way. If the stored channel matches no case, idx stays 0 and Ch1
    ''' is shown.
    ''' </summary>
    Private Sub RadioButton_ProbeChannelSelect_SE_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_ProbeChannelSelect_SE.CheckedChanged
        ComboBoxProbeChannelSelect_SingleEnded.Visible = True
        ComboBoxProbeChannelSelect_Differential.Visible = False
        Dim idx As Integer
        Select Case _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1
                idx = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH2
                idx = 1
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3
                idx = 2
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH4
                idx = 3
        End Select
        ' ProbeTestType is also set here, because the combo SelectedIndexChanged handlers run only
        ' when the index actually changes.
        If RadioButton_ProbeChannelSelect_SE.Checked Then
            _CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.SINGLE_ENDED
        End If
        ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = idx
    End Sub

    ''' <summary>
    ''' Mirror of the single-ended handler; an unmatched differential selection leaves idx at 0,
    ''' which shows "Ch1 &amp; Ch2".
    ''' </summary>
    Private Sub RadioButtonProbeChannelSelect_Diff_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButtonProbeChannelSelect_Diff.CheckedChanged
        ComboBoxProbeChannelSelect_SingleEnded.Visible = False
        ComboBoxProbeChannelSelect_Differential.Visible = True
        Dim idx As Integer
        Select Case _CITS_Global_SettingsRef.ProbeChannelSelection_Differential
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                idx = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                idx = 1
        End Select
        ' Without this test, the event raised when this button is unchecked would overwrite the
        ' type just chosen by the other button.
        If RadioButtonProbeChannelSelect_Diff.Checked Then
            _CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.DIFFERENTIAL
        End If
        ComboBoxProbeChannelSelect_Differential.SelectedIndex = idx
    End Sub

    ''' <summary>
    ''' A True result means some field is invalid, so the message is shown and the form stays open.
    ''' Otherwise the values are stored and Close runs FormClosing.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        If ValidateNumericFields() Then
            MsgBox(_locStringResource.GetString("STR_INVALID_NUMERIC_FIELDS"))
            Exit Sub
        End If
        SaveCITS_NumericValues()
        Me.Close()
    End Sub

    ''' <summary>
    ''' An empty box is replaced by "0" in the control itself, so the user sees the zero; CSng on an
    ''' empty string would throw InvalidCastException.
    ''' </summary>
    Private Sub SaveCITS_NumericValues()
        If txtTestFrom.Text.Length = 0 Then
            txtTestFrom.Text = "0"
        End If
        If txtTestTo.Text.Length = 0 Then
            txtTestTo.Text = "0"
        End If
        If txtTolerancePlus.Text.Length = 0 Then
            txtTolerancePlus.Text = "0"
        End If
        If txtToleranceMinus.Text.Length = 0 Then
            txtToleranceMinus.Text = "0"
        End If
        If txtUnbalancedWarningLimit.Text.Length = 0 Then
            txtUnbalancedWarningLimit.Text = "0"
        End If

        ' Fields are converted in this order and an exception stops at the first bad one, which is
        ' why FormClosing can store only some of them.
        _CITS_Global_SettingsRef.Horizontal_TestFrom = CSng(txtTestFrom.Text)
        _CITS_Global_SettingsRef.Horizontal_TestTo = CSng(txtTestTo.Text)
        _CITS_Global_SettingsRef.Tolerance_Plus = CSng(txtTolerancePlus.Text)
        _CITS_Global_SettingsRef.Tolerance_Minus = CSng(txtToleranceMinus.Text)

        _CITS_Global_SettingsRef.UnbalancedWarningLimit = CSng(txtUnbalancedWarningLimit.Text)
    End Sub

    ''' <summary>
    ''' Inverse of the Select block in Load; an index of -1 matches no case and leaves the setting
    ''' as it was.
    ''' </summary>
    Private Sub ComboBox_Units_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_Units.SelectedIndexChanged
        Select Case ComboBox_Units.SelectedIndex
            Case 0
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.FEET
            Case 1
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.INCH
            Case 2
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.METRE
            Case 3
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
            Case 4
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
            Case 5
                _CITS_Global_SettingsRef.Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
        End Select
    End Sub

    ''' <summary>
    ''' Shared by both test-method radios, so it runs once for the button that is unchecked and once
    ''' for the button that is checked. Absolute is tested first, so it wins if both read as
    ''' checked.
    ''' </summary>
    Private Sub RadioButton_TestMethod_Average_Absolute_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_TestMethod_Average.CheckedChanged, RadioButton_TestMethod_Absolute.CheckedChanged
        If (RadioButton_TestMethod_Absolute.Checked) Then
            _CITS_Global_SettingsRef.Horizontal_TestMethod = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.ABSOLUTE
        ElseIf (RadioButton_TestMethod_Average.Checked) Then
            _CITS_Global_SettingsRef.Horizontal_TestMethod = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.AVERAGE
        End If
    End Sub

    ''' <summary>
    ''' Example: index 3 stores 5, the inverse of the Load mapping; -1 stores nothing.
    ''' </summary>
    Private Sub ComboBox_OhmsPerDivision_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBox_OhmsPerDivision.SelectedIndexChanged
        Select Case ComboBox_OhmsPerDivision.SelectedIndex
            Case 0
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 50
            Case 1
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 20
            Case 2
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 10
            Case 3
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 5
            Case 4
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 2
            Case 5
                _CITS_Global_SettingsRef.Vertical_OhmsPerDivision = 1
        End Select
    End Sub

    ''' <summary>
    ''' Choosing a single-ended channel also forces the probe test type to SINGLE_ENDED, so the type
    ''' follows whichever combo last changed.
    ''' </summary>
    Private Sub ComboBoxProbeChannelSelect_SE_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxProbeChannelSelect_SingleEnded.SelectedIndexChanged
        _CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.SINGLE_ENDED
        Select Case ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex
            Case 0
                _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1
            Case 1
                _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH2
            Case 2
                _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3
            Case 3
                _CITS_Global_SettingsRef.ProbeChannelSelection_SingleEnded = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH4
        End Select
    End Sub

    ''' <summary>
    ''' Choosing a differential pair likewise forces the type to DIFFERENTIAL; index 1 stores
    ''' CH3_AND_CH4.
    ''' </summary>
    Private Sub ComboBoxProbeChannelSelect_DIFF_SelectedIndexChanged(sender As Object, e As EventArgs) Handles ComboBoxProbeChannelSelect_Differential.SelectedIndexChanged
        _CITS_Global_SettingsRef.ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.DIFFERENTIAL
        Select Case ComboBoxProbeChannelSelect_Differential.SelectedIndex
            Case 0
                _CITS_Global_SettingsRef.ProbeChannelSelection_Differential = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
            Case 1
                _CITS_Global_SettingsRef.ProbeChannelSelection_Differential = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
        End Select
    End Sub

    Private Sub CheckBox_Tolerance_Locked_CheckedChanged(sender As Object, e As EventArgs)
    End Sub

    ''' <summary>
    ''' When locked, the minus field becomes read-only and receives the plus text, so both bounds
    ''' match; for example, a plus value of 10 gives a minus value of 10. Unlocking restores editing
    ''' but keeps the copied text.
    ''' </summary>
    Private Sub LockToleranceFields(ByVal blnLocked As Boolean)
        If (blnLocked = True) Then
            txtToleranceMinus.ReadOnly = True
            Me.MirrorLockedToleranceValues()
        Else
            txtToleranceMinus.ReadOnly = False
        End If
    End Sub

    ''' <summary>
    ''' Runs for both buttons on every switch. Each call reads the current Checked state, so the
    ''' mode and both unit labels always follow the checked button.
    ''' </summary>
    Private Sub RadioButton_Tolerance_Percent_Ohms_CheckedChanged(sender As Object, e As EventArgs) Handles RadioButton_Tolerance_Percent.CheckedChanged, RadioButton_Tolerance_Ohms.CheckedChanged
        If (RadioButton_Tolerance_Percent.Checked) Then
            _CITS_Global_SettingsRef.ToleranceMode = ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.PERCENTAGE
            lblTolUnit1.Text = "%"
            lblTolUnit2.Text = "%"
        ElseIf (RadioButton_Tolerance_Ohms.Checked) Then
            _CITS_Global_SettingsRef.ToleranceMode = ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.OHMS
            lblTolUnit1.Text = "Ω"
            lblTolUnit2.Text = "Ω"
        End If
    End Sub

    ''' <summary>
    ''' One handler serves all five numeric boxes; setting e.Handled to True stops the typed
    ''' character from reaching the box.
    ''' </summary>
    Private Sub txt_KeyPressTrap(ByVal sender As Object, ByVal e As System.Windows.Forms.KeyPressEventArgs) Handles txtTestTo.KeyPress, txtTestFrom.KeyPress, txtTolerancePlus.KeyPress, txtToleranceMinus.KeyPress, txtUnbalancedWarningLimit.KeyPress
        e.Handled = TrapKey(AscW(e.KeyChar))
    End Sub

    'Allows only digits, comma, period, backspace and Ctrl+C, Ctrl+V, Ctrl+Z to be entered
    Private Function TrapKey(ByVal a_CharCode As Integer) As Boolean
        ' A True result means reject, because it is assigned directly to e.Handled.
        Dim blnRetVal As Boolean = False

        ' Example: "5" is 53 and is accepted, while "-" (45) and letters return True and are
        ' dropped, so negative values cannot be typed. Pasted text does not pass through KeyPress,
        ' so it reaches ValidateNumericFields and CSng unfiltered.
        If (((a_CharCode >= 48) And (a_CharCode <= 57)) Or (a_CharCode = 8) Or (a_CharCode = 44) Or (a_CharCode = 46) _
                 Or (a_CharCode = 3) Or (a_CharCode = 22) Or (a_CharCode = 26)) Then
            blnRetVal = False
        Else
            blnRetVal = True
        End If

        Return blnRetVal
    End Function

    ''' <summary>
    ''' Copies the text as typed, without parsing it.
    ''' </summary>
    Private Sub MirrorLockedToleranceValues()
        txtToleranceMinus.Text = txtTolerancePlus.Text
    End Sub


    ''' <summary>
    ''' Returns True when a field is invalid, not when all are valid. An empty field fails IsNumeric
    ''' and blocks OK. The tolerance fields are checked here too.
    ''' </summary>
    Private Function ValidateNumericFields() As Boolean
        ' Every field is checked with no early exit, so one bad field is enough to make the result
        ' True.
        Dim blnReturnValue As Boolean = False
        If Not IsNumeric(txtTestFrom.Text) Then
            blnReturnValue = True
        End If
        If Not IsNumeric(txtTestTo.Text) Then
            blnReturnValue = True
        End If
        If Not IsNumeric(txtUnbalancedWarningLimit.Text) Then
            blnReturnValue = True
        End If
        If Not IsNumeric(txtTolerancePlus.Text) Then
            blnReturnValue = True
        End If
        If Not IsNumeric(txtToleranceMinus.Text) Then
            blnReturnValue = True
        End If
        Return blnReturnValue
    End Function

    Private Sub txtTolerancePlus_TextChanged(sender As Object, e As EventArgs) Handles txtTolerancePlus.TextChanged
    End Sub
End Class
