Imports ControlledImpedanceStructures

''' <summary>
''' Edits the basic parameters (target impedance and tolerance, dimensions, reference planes) of
''' one structure already on the stack. Values are written back to the structure only on OK; the
''' main form regenerates the coupon after the dialog closes.
''' </summary>
Public Class frmEditImpedanceStructure_Params
    '*********Localization************
    Private _myResources As Reflection.Assembly = Reflection.Assembly.Load("LocalizationResource")
    ''' <summary>
    ''' The strings for this dialog's labels and its invalid-input message are looked up by key in
    ''' this resource set, for the current UI culture.
    ''' </summary>
    Private _locStringResource As Resources.ResourceManager = _
        New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)
    '___________________________________________________________________

    Private _CEngineRef As CouponEngine.CCouponEngine
    ''' <summary>
    ''' Load fills the text boxes from this structure and OK writes the edited values back into it.
    ''' </summary>
    Private _structBeingEdited As CStructure
    ''' <summary>
    ''' The layer on view, which is the structure's signal layer: its reference planes are listed.
    ''' </summary>
    Private _intLayer As Integer

    ''' <summary>
    ''' The main form argument is not kept; only the engine, the structure and the layer are stored
    ''' for Load and OK.
    ''' </summary>
    Public Sub New(ByRef a_frmMain As frmMain, ByRef a_CouponEngine As CouponEngine.CCouponEngine, _
                   ByRef a_Structure As CStructure, ByVal a_intLayer As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _CEngineRef = a_CouponEngine
        _structBeingEdited = a_Structure
        _intLayer = a_intLayer
    End Sub

    Private Sub frmEditImpedanceStructure_Params_Load(sender As Object, e As EventArgs) Handles MyBase.Load

        lblZoZDiff.Text = _locStringResource.GetString("STR_TARGETIMPEDANCE")
        lblTargetTolerance.Text = _locStringResource.GetString("STR_TARGETTOLERANCE")
        lblW1.Text = _locStringResource.GetString("STR_W1")
        lblS1.Text = _locStringResource.GetString("STR_S1")
        lblG1.Text = _locStringResource.GetString("STR_G1")
        lblD1.Text = _locStringResource.GetString("STR_D1")
        lblO1.Text = _locStringResource.GetString("STR_O1")
        lbl_RefPlaneUpper.Text = _locStringResource.GetString("STR_UPPER_REF_PLANE_LAYER")
        lbl_RefPlaneLower.Text = _locStringResource.GetString("STR_LOWER_REF_PLANE_LAYER")

        ' Each value is shown with ToString, so the text uses the current culture's number format.
        With _structBeingEdited
            lblStructureName.Text = .Structure_Name
            txtZoZDiff.Text = .TargetImpedance.ToString
            txtTargetTolerance.Text = .TargetTolerance.ToString
            txtW1.Text = .Structure_W1.ToString
            txtS1.Text = .Structure_S1.ToString
            txtG1.Text = .Structure_G1.ToString
            txtD1.Text = .Structure_D1.ToString
            txtO1.Text = .Structure_O1.ToString

            ' Which of the S1, G1, D1 and O1 boxes are enabled depends on the structure's main
            ' type, and OK writes only the enabled ones.
            frmImpedanceProperties.Enable_ParameterFields(.Structure_MainType, lblS1, txtS1, lblG1, txtG1, lblD1, txtD1, lblO1, txtO1)
            ' Both reference plane lists are built from the structure's signal layer and its
            ' second signal layer, starting from its current upper and lower planes.
            frmImpedanceProperties.Fill_RefPlane_ComboBoxes(_CEngineRef, _CEngineRef.ImpStructuresRef, .Structure_MainType, _intLayer, .SignalLayer2, _
                                                            cbo_RefPlaneUpper, cbo_RefPlaneLower, lbl_RefPlaneUpper, lbl_RefPlaneLower, _
                                                            .RefPlaneLayerUpper, .RefPlaneLayerLower)
        End With

    End Sub

    ''' <summary>
    ''' When ValidateNumericFields returns True, a field is not numeric, so the message is shown and
    ''' the dialog stays open with the structure untouched.
    ''' </summary>
    Private Sub btnOK_Click(sender As Object, e As EventArgs) Handles btnOK.Click
        ' Nothing is written while any field is not numeric.
        If frmImpedanceProperties.ValidateNumericFields(txtZoZDiff, txtTargetTolerance, txtW1, txtS1, txtG1, txtD1, txtO1) Then
            MsgBox(_locStringResource.GetString("STR_INVALID_NUMERIC_FIELDS"))
            Exit Sub
        End If

        ' CSng reads each box with the current culture's decimal separator, matching how Load
        ' wrote the values.
        With _structBeingEdited
            .TargetImpedance = CSng(txtZoZDiff.Text)
            .TargetTolerance = CSng(txtTargetTolerance.Text)
            .Structure_W1 = CSng(txtW1.Text)
            ' A disabled box keeps the structure's previous value rather than the text shown in
            ' it.
            If txtS1.Enabled Then .Structure_S1 = CSng(txtS1.Text)
            If txtG1.Enabled Then .Structure_G1 = CSng(txtG1.Text)
            If txtD1.Enabled Then .Structure_D1 = CSng(txtD1.Text)
            If txtO1.Enabled Then .Structure_O1 = CSng(txtO1.Text)
            .RefPlaneLayerUpper = frmImpedanceProperties.SelectedPlane(cbo_RefPlaneUpper)
            .RefPlaneLayerLower = frmImpedanceProperties.SelectedPlane(cbo_RefPlaneLower)
        End With

        ' The caller checks for OK before regenerating the coupon.
        Me.DialogResult = DialogResult.OK
        Me.Close()
    End Sub

    ''' <summary>
    ''' A modal form closed without setting DialogResult returns Cancel, so the caller skips
    ''' regeneration.
    ''' </summary>
    Private Sub btnCancel_Click(sender As Object, e As EventArgs) Handles btnCancel.Click
        Me.Close()
    End Sub

End Class
