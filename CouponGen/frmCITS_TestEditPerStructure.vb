' Edits the test settings of one CStructure in a dialog. The constructor stores the structure.
' Load fills the combo boxes with fixed items, then copies each CITSTEST_ property into a control,
' mapping enum values and ohms-per-division numbers to list positions. OK checks five numeric text
' boxes, maps the list positions back to the same values and writes the fields into the stored
' structure before closing. Cancel closes after a Yes/No prompt without writing. The item order in
' the Populate methods and the index tables in Load_CITS_Test_Data and btnOK_Click must stay in
' step.
Imports ControlledImpedanceStructures

''' <summary>
''' Combo items and messages come from the MainFormStrings resources in the LocalizationResource
''' assembly. That assembly is loaded while the form's fields are initialised, so if it is missing,
''' constructing the form throws.
''' </summary>
Public Class frmCITS_TestEditPerStructure
    '--------------------------------------------------------------
    'Variable declarations
    '--------------------------------------------------------------
    '*********Localization************
    ' Get a reference to the current assembly..
    Private _myResources As reflection.Assembly = reflection.Assembly.Load("LocalizationResource")

    ' And pass that to the ResourceManager ctor. 
    Private _locStringResource As Resources.ResourceManager = _
    New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)
    '___________________________________________________________________

    Private _structBeingEdited As CStructure
    '================================================================================================================================================
    '--------------------------------------------------------------
    'Constructors
    '--------------------------------------------------------------
    Public Sub New(ByRef pStruct As CStructure)
        InitializeComponent()
        ' The structure is kept for the form's whole life: Load reads from it and btnOK_Click
        ' writes into it, so it must be set before the form is shown.
        _structBeingEdited = pStruct
    End Sub
    '================================================================================================================================================
    '--------------------------------------------------------------
    'Form Events
    '--------------------------------------------------------------
    Private Sub frmCITS_TestEditPerStructure_Load(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles MyBase.Load
        Load_CITS_Test_Data()
        ' Passing False leaves the minus tolerance box editable and skips copying the plus value,
        ' so the minus value just loaded from the structure stays as stored.
        LockToleranceFields(False)
    End Sub
    '================================================================================================================================================
    '--------------------------------------------------------------
    'Private Methods
    '--------------------------------------------------------------
    Private Sub Load_CITS_Test_Data()
        ' Both channel combos sit at the same left position, and the probe radio button handlers
        ' show one and hide the other, so they share one spot on the form.
        ComboBoxProbeChannelSelect_Differential.Left = ComboBoxProbeChannelSelect_SingleEnded.Left
        ' Each list must be filled before its SelectedIndex is set below, because a WinForms
        ' ComboBox throws when given an index past the end of its items.
        PopulateChannelsComboBox_SE()
        PopulateChannelsComboBox_DIFF()
        ' The units and ohms lists are added to without being cleared first, so these calls rely
        ' on Load running once per form.
        PopulateUnitsComboBox()
        PopulateOhmsPerDivisionComboBox()

        ' Impedance and signal layer are shown but disabled, and btnOK_Click never writes them
        ' back.
        txtStructureDescription.Text = _structBeingEdited.CITSTEST_StructureDescription.ToString
        txtStructureImpedance.Text = _structBeingEdited.CITSTEST_Impedance.ToString
        txtStructureImpedance.Enabled = False
        txtStructureSignalLayer.Text = _structBeingEdited.CITSTEST_SignalLayer.ToString
        txtStructureSignalLayer.Enabled = False

        ' The case order follows the item order in PopulateUnitsComboBox. A unit not listed here
        ' leaves SelectedIndex at -1, and btnOK_Click then matches no case and keeps the
        ' structure's unit as it was.
        Select Case _structBeingEdited.CITSTEST_Horizontal_Units
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Feet
                ComboBox_Units.SelectedIndex = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Inch
                ComboBox_Units.SelectedIndex = 1
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Metre
                ComboBox_Units.SelectedIndex = 2
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
                ComboBox_Units.SelectedIndex = 3
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
                ComboBox_Units.SelectedIndex = 4
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
                ComboBox_Units.SelectedIndex = 5
        End Select
        ' From and To are shown as stored; btnOK_Click reads them back as Single values.
        txtTestFrom.Text = _structBeingEdited.CITSTEST_Horizontal_TestFrom.ToString
        txtTestTo.Text = _structBeingEdited.CITSTEST_Horizontal_TestTo.ToString
        ' For a method other than Average or Absolute this code checks neither button, and unless
        ' one is already checked, OK leaves the stored method unchanged.
        Select Case _structBeingEdited.CITSTEST_Horizontal_TestMethod
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.Average
                RadioButton_TestMethod_Average.Checked = True
            Case ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.Absolute
                RadioButton_TestMethod_Absolute.Checked = True
        End Select

        ' Matches the stored value against the six scale values in
        ' PopulateOhmsPerDivisionComboBox: for example, 10 gives index 2, which OK turns back into
        ' 10. Any other value, such as 25, keeps the index 0 set during population, and OK would
        ' then store 50.
        Select Case _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision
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

        ' Setting Checked to True fires that button's CheckedChanged handler when the value
        ' changes. The handler shows the matching channel combo and picks an index from the stored
        ' channel, and the Select Case below then sets the same index again. A probe type other
        ' than Single_Ended or Differential checks neither button and selects no channel.
        If _structBeingEdited.CITSTEST_ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.Single_Ended Then
            RadioButton_ProbeChannelSelect_SE.Checked = True
            Select Case _structBeingEdited.CITSTEST_ProbeChannelSelection
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch1
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 0
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch2
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 1
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch3
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 2
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch4
                    ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = 3
            End Select
        ElseIf _structBeingEdited.CITSTEST_ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.Differential Then
            RadioButton_ProbeChannelSelect_Diff.Checked = True
            Select Case _structBeingEdited.CITSTEST_ProbeChannelSelection
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                    ComboBoxProbeChannelSelect_Differential.SelectedIndex = 0
                Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                    ComboBoxProbeChannelSelect_Differential.SelectedIndex = 1
            End Select
        End If
        ' The probe type cannot be changed here, since btnOK_Click chooses which channel list to
        ' read from the stored CITSTEST_ProbeTestType, not from these buttons.
        RadioButton_ProbeChannelSelect_SE.Enabled = False
        RadioButton_ProbeChannelSelect_Diff.Enabled = False
        ' This writes to the structure during loading, so the flag is already set even if the user
        ' then cancels.
        _structBeingEdited.CITSTEST_ToleranceLocked = True

        ' Checking a tolerance button fires its handler, which sets both unit labels to % or Ω.
        Select Case _structBeingEdited.CITSTEST_ToleranceMode
            Case ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.PERCENTAGE
                RadioButton_Tolerance_Percent.Checked = True
            Case ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.Ohms
                RadioButton_Tolerance_Ohms.Checked = True
        End Select

        txtTolerancePlus.Text = _structBeingEdited.CITSTEST_Tolerance_Plus.ToString
        txtToleranceMinus.Text = _structBeingEdited.CITSTEST_Tolerance_Minus.ToString
        txtUnbalancedWarningLimit.Text = _structBeingEdited.CITSTEST_UnbalancedWarningLimit.ToString
    End Sub
    ''' <summary>
    ''' Items are added in the order used by the cases in Load_CITS_Test_Data and btnOK_Click, from
    ''' index 0 for Feet to index 5 for PICO_SECOND.
    ''' </summary>
    Private Sub PopulateUnitsComboBox()
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_FEET"))
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_INCH"))
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_METRE"))
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_MILLIMETER"))
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_NANO_SECOND"))
        ComboBox_Units.Items.Add(_locStringResource.GetString("STR_UNIT_PICO_SECOND"))
    End Sub
    ''' <summary>
    ''' The items are text, but the values stored and read are the integers matched to these
    ''' positions in Load_CITS_Test_Data and btnOK_Click. Selecting index 0 here makes 50 the
    ''' default when the stored value matches no item.
    ''' </summary>
    Private Sub PopulateOhmsPerDivisionComboBox()
        ComboBox_OhmsPerDivision.Items.Add("50")
        ComboBox_OhmsPerDivision.Items.Add("20")
        ComboBox_OhmsPerDivision.Items.Add("10")
        ComboBox_OhmsPerDivision.Items.Add("5")
        ComboBox_OhmsPerDivision.Items.Add("2")
        ComboBox_OhmsPerDivision.Items.Add("1")
        ComboBox_OhmsPerDivision.SelectedIndex = 0
    End Sub
    ''' <summary>
    ''' Clearing first means a repeat call won't duplicate the list. Positions 0 to 3 map to Ch1 to
    ''' Ch4.
    ''' </summary>
    Private Sub PopulateChannelsComboBox_SE()
        ComboBoxProbeChannelSelect_SingleEnded.Items.Clear()
        ComboBoxProbeChannelSelect_SingleEnded.Items.Add("Ch1")
        ComboBoxProbeChannelSelect_SingleEnded.Items.Add("Ch2")
        ComboBoxProbeChannelSelect_SingleEnded.Items.Add("Ch3")
        ComboBoxProbeChannelSelect_SingleEnded.Items.Add("Ch4")
    End Sub
    ''' <summary>
    ''' Positions 0 and 1 map to CH1_AND_CH2 and CH3_AND_CH4 in Load_CITS_Test_Data, btnOK_Click and
    ''' the differential radio handler.
    ''' </summary>
    Private Sub PopulateChannelsComboBox_DIFF()
        ComboBoxProbeChannelSelect_Differential.Items.Clear()
        ComboBoxProbeChannelSelect_Differential.Items.Add("Ch1 & Ch2")
        ComboBoxProbeChannelSelect_Differential.Items.Add("Ch3 & Ch4")
    End Sub
    '================================================================================================================================================
    '--------------------------------------------------------------
    'Button Clicks
    '--------------------------------------------------------------
    Private Sub btnCancel_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnCancel.Click
        Dim result As MsgBoxResult
        ' Choosing No returns to the form with its contents untouched. Neither answer writes
        ' anything to the structure.
        result = MsgBox("Any changes you have made here will not be saved.  Is this okay?", MsgBoxStyle.YesNo)
        If result = MsgBoxResult.Yes Then
            Me.Close()
        Else
            Exit Sub
        End If
    End Sub
    Private Sub btnOK_Click(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles btnOK.Click
        ' ValidateNumericFields returns True when a field fails the check, so True here means the
        ' input is refused and the form stays open with nothing written.
        If ValidateNumericFields() Then
            MsgBox(_locStringResource.GetString("STR_INVALID_NUMERIC_FIELDS"))
            Exit Sub
        End If
        ' The description is copied exactly as typed, with no check on its content.
        _structBeingEdited.CITSTEST_StructureDescription = txtStructureDescription.Text

        ' Reverses the mapping in Load_CITS_Test_Data. An index of -1, meaning no selection,
        ' matches no case and leaves the unit unchanged.
        Select Case ComboBox_Units.SelectedIndex
            Case 0
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Feet
            Case 1
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Inch
            Case 2
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.Metre
            Case 3
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.MILLIMETER
            Case 4
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.NANO_SECOND
            Case 5
                _structBeingEdited.CITSTEST_Horizontal_Units = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_UNITS.PICO_SECOND
        End Select

        ' CSng parses the text using the current culture, so "12.5" is stored as the Single 12.5
        ' where the period is the decimal separator.
        If txtTestFrom.Text.Length = 0 Then txtTestFrom.Text = "0"
        _structBeingEdited.CITSTEST_Horizontal_TestFrom = CSng(txtTestFrom.Text)

        If txtTestTo.Text.Length = 0 Then txtTestTo.Text = "0"
        _structBeingEdited.CITSTEST_Horizontal_TestTo = CSng(txtTestTo.Text)

        ' When neither test method button is checked, the stored method stays as it was.
        If RadioButton_TestMethod_Absolute.Checked Then
            _structBeingEdited.CITSTEST_Horizontal_TestMethod = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.Absolute
        ElseIf RadioButton_TestMethod_Average.Checked Then
            _structBeingEdited.CITSTEST_Horizontal_TestMethod = ControlledImpedanceStructures.MConstants.eCITS_HORIZONTAL_TEST_METHOD.Average
        End If

        ' Turns the list position back into ohms; for example, index 3 stores 5.
        Select Case ComboBox_OhmsPerDivision.SelectedIndex
            Case 0
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 50
            Case 1
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 20
            Case 2
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 10
            Case 3
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 5
            Case 4
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 2
            Case 5
                _structBeingEdited.CITSTEST_Vertical_OhmsPerDivision = 1
        End Select

        ' The branch follows the stored probe type, so only the channel list shown for that type
        ' is read. For a differential structure, index 1 stores CH3_AND_CH4, and an index of -1
        ' leaves the channel unchanged.
        If _structBeingEdited.CITSTEST_ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.Single_Ended Then
            Select Case ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex
                Case 0
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch1
                Case 1
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch2
                Case 2
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch3
                Case 3
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch4
            End Select
        ElseIf _structBeingEdited.CITSTEST_ProbeTestType = ControlledImpedanceStructures.MConstants.eCITS_PROBE_TEST_TYPE.Differential Then
            Select Case ComboBoxProbeChannelSelect_Differential.SelectedIndex
                Case 0
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                Case 1
                    _structBeingEdited.CITSTEST_ProbeChannelSelection = ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
            End Select
        End If

        ' The lock flag is set to True on every OK as well as at load.
        _structBeingEdited.CITSTEST_ToleranceLocked = True
        If RadioButton_Tolerance_Percent.Checked Then
            _structBeingEdited.CITSTEST_ToleranceMode = ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.PERCENTAGE
        ElseIf RadioButton_Tolerance_Ohms.Checked Then
            _structBeingEdited.CITSTEST_ToleranceMode = ControlledImpedanceStructures.MConstants.eCITS_TOLERANCE_MODE.Ohms
        End If

        ' Plus and minus are stored separately; nothing here makes them equal, since the minus box
        ' stays editable after loading.
        If txtTolerancePlus.Text.Length = 0 Then txtTolerancePlus.Text = "0"
        _structBeingEdited.CITSTEST_Tolerance_Plus = CSng(txtTolerancePlus.Text)

        If txtToleranceMinus.Text.Length = 0 Then txtToleranceMinus.Text = "0"
        _structBeingEdited.CITSTEST_Tolerance_Minus = CSng(txtToleranceMinus.Text)

        If txtUnbalancedWarningLimit.Text.Length = 0 Then txtUnbalancedWarningLimit.Text = "0"
        _structBeingEdited.CITSTEST_UnbalancedWarningLimit = CSng(txtUnbalancedWarningLimit.Text)

        Me.Close()
    End Sub
    ''' <summary>
    ''' Returns True when any of the five boxes fails IsNumeric, so True signals invalid input.
    ''' Every box is checked rather than stopping at the first failure, but only the combined result
    ''' is reported. Empty text fails IsNumeric, so a blank box also gives True.
    ''' </summary>
    Private Function ValidateNumericFields() As Boolean
        ' Starts as valid; each failing box sets it to True and nothing sets it back.
        ValidateNumericFields = False
        If Not IsNumeric(txtTestFrom.Text) Then
            ValidateNumericFields = True
        End If
        If Not IsNumeric(txtTestTo.Text) Then
            ValidateNumericFields = True
        End If
        If Not IsNumeric(txtTolerancePlus.Text) Then
            ValidateNumericFields = True
        End If
        If Not IsNumeric(txtToleranceMinus.Text) Then
            ValidateNumericFields = True
        End If
        If Not IsNumeric(txtUnbalancedWarningLimit.Text) Then
            ValidateNumericFields = True
        End If
    End Function
    ''' <summary>
    ''' True makes the minus box read-only and copies the plus value into it, so the two match.
    ''' False only makes the box editable again and leaves its text as it was.
    ''' </summary>
    Private Sub LockToleranceFields(ByVal blnLocked As Boolean)
        If blnLocked Then
            txtToleranceMinus.ReadOnly = True
            MirrorLockedToleranceValues()
        Else
            txtToleranceMinus.ReadOnly = False
        End If
    End Sub
    ''' <summary>
    ''' Copies the text rather than a number, so the minus box gets exactly what was typed in the
    ''' plus box.
    ''' </summary>
    Private Sub MirrorLockedToleranceValues()
        txtToleranceMinus.Text = txtTolerancePlus.Text
    End Sub
    '================================================================================================================================================
    '--------------------------------------------------------------
    'Radio Buttons
    '--------------------------------------------------------------
    Private Sub RadioButton_ProbeChannelSelect_SE_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_ProbeChannelSelect_SE.CheckedChanged
        ' CheckedChanged fires on unchecking as well as checking, and this handler doesn't test
        ' Checked. It picks the entry from the stored channel rather than the current selection,
        ' so any earlier choice in the list is replaced.
        ComboBoxProbeChannelSelect_SingleEnded.Visible = True
        ComboBoxProbeChannelSelect_Differential.Visible = False
        Dim intIndex As Integer
        Select Case _structBeingEdited.CITSTEST_ProbeChannelSelection
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch1
                intIndex = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch2
                intIndex = 1
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch3
                intIndex = 2
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.Ch4
                intIndex = 3
        End Select
        ' A channel that is not single-ended, e.g. CH1_AND_CH2, leaves intIndex at 0 and selects Ch1.
        ComboBoxProbeChannelSelect_SingleEnded.SelectedIndex = intIndex
    End Sub
    ''' <summary>
    ''' Follows the single-ended handler. A single-ended channel such as Ch3 matches no case here,
    ''' leaving intIndex at 0, so "Ch1 &amp; Ch2" is selected.
    ''' </summary>
    Private Sub RadioButton_ProbeChannelSelect_Diff_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_ProbeChannelSelect_Diff.CheckedChanged
        ComboBoxProbeChannelSelect_SingleEnded.Visible = False
        ComboBoxProbeChannelSelect_Differential.Visible = True
        Dim intIndex As Integer
        Select Case _structBeingEdited.CITSTEST_ProbeChannelSelection
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH1_AND_CH2
                intIndex = 0
            Case ControlledImpedanceStructures.MConstants.eCITS_PROBE_CHANNEL_SELECTION.CH3_AND_CH4
                intIndex = 1
        End Select
        ComboBoxProbeChannelSelect_Differential.SelectedIndex = intIndex
    End Sub
    '================================================================================================================================================
    Private Sub RadioButton_Tolerance_Percent_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Tolerance_Percent.CheckedChanged
        ' Both labels beside the tolerance boxes show the chosen unit.
        lblTolUnit1.Text = "%"
        lblTolUnit2.Text = "%"
    End Sub
    '================================================================================================================================================
    Private Sub RadioButton_Tolerance_Ohms_CheckedChanged(ByVal sender As System.Object, ByVal e As System.EventArgs) Handles RadioButton_Tolerance_Ohms.CheckedChanged
        ' Only the labels change: the tolerance numbers are not converted, so 10 stays 10 whether
        ' it is read as percent or ohms.
        lblTolUnit1.Text = "Ω"
        lblTolUnit2.Text = "Ω"
    End Sub

End Class
