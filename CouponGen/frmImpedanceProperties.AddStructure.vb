Imports ControlledImpedanceStructures
Imports ControlledImpedanceStructures.MConstants
Imports Metrics

''' <summary>
''' The "Add impedance structure" dialog. It lists the structures of the master collection, draws
''' the selected one in SIC, and adds a copy with the entered parameters to the layer shown in the
''' main view. The values entered are also kept on the master structure, so the next pick of the
''' same structure starts from them (they are saved with the structure parameter file).
''' </summary>
Partial Public Class frmImpedanceProperties

    ''' <summary>
    ''' Saved place of one parameter row: its label and its text box.
    ''' </summary>
    Private Structure structPARAMETER_FIELD_POSITION
        Dim LabelLocation As Point
        Dim TextBoxLocation As Point
    End Structure

    ' Structure grid columns: the hidden number column identifies the master structure; column 1
    ' holds its picture.
    Private Const _intCOLUMN_STRUCTURE_NUMBER As Integer = 0
    Private Const _intCOLUMN_STRUCTURE_NAME As Integer = 2

#Region "Constructor"

    ''' <summary>
    ''' The engine, the structures and the CITS defaults are the main form's own objects;
    ''' a_intSignalLayer is the stack layer the structures are added to.
    ''' </summary>
    Public Sub New(ByRef a_CouponEngine As CouponEngine.CCouponEngine, ByRef a_impStructures As CStructuresMain, _
                   ByRef a_CITS_DefaultGlobalSettings As CCITS_GlobalSettings, ByVal a_intSignalLayer As Integer)
        ' This call is required by the Windows Form Designer.
        InitializeComponent()

        _CEngineRef = a_CouponEngine
        _structuresRef = a_impStructures
        _CITS_DefaultGlobalSettingsRef = a_CITS_DefaultGlobalSettings

        _myResources = Reflection.Assembly.Load("LocalizationResource")
        _locStringResource = New Resources.ResourceManager("LocalizationResource.MainFormStrings", _myResources)

        ' Layer data of the current stack.
        _intSigLayer = a_intSignalLayer
        _intTopLayer = _CEngineRef.StackupRef.FirstLayerNumber
        _intBottomLayer = _CEngineRef.StackupRef.LastLayerNumber
        _intTotalLayers = _CEngineRef.StackupRef.LayersList.Count

        ' Broadside partner: a signal or mixed layer below this one. Via layers: every layer.
        cboBroadside2ndLayer.Items.Clear()
        ComboBox_Loss_ViaHole_StartLayer.Items.Clear()
        ComboBox_Loss_ViaHole_EndLayer.Items.Clear()
        For Each objLayer As StackLayerData.CLayer In _CEngineRef.StackupRef.LayersList
            If objLayer.LayerNumber > _intSigLayer AndAlso _
                (_CEngineRef.IsSignalLayer(objLayer.LayerNumber) OrElse _CEngineRef.IsMixedlayer(objLayer.LayerNumber)) Then
                cboBroadside2ndLayer.Items.Add(objLayer.LayerNumber)
            End If
            ComboBox_Loss_ViaHole_StartLayer.Items.Add(objLayer.LayerNumber)
            ComboBox_Loss_ViaHole_EndLayer.Items.Add(objLayer.LayerNumber)
        Next

        ' Loss parameters only matter for the loss coupon styles, which need their licence.
        GroupBox_Loss_Params_SET2DIL_SET2SEIL.Enabled = _CEngineRef.LossCouponsEnabled

        Update_StatusStrip()

        ' The category list holds All, Single-ended and Differential, in the order of the first
        ' three eSTRUCTURE_DISPLAY_TYPE values. Selecting one loads the structure grid.
        MenuItem_cbo_StructureCategoryList.SelectedIndex = eSTRUCTURE_DISPLAY_TYPE.All

    End Sub

#End Region

#Region "Structure list"

    ''' <summary>
    ''' Fills the grid with the master structures of the chosen category (All, SingleEnded,
    ''' Differential). With the filter on, a surface layer lists only surface and coated structures
    ''' and an inner layer only the others.
    ''' </summary>
    Private Sub Load_StructuresGrid()

        _blnDataGridViewInitialising = True

        dgvStructures.Columns.Clear()
        dgvStructures.Rows.Clear()
        dgvStructures.RowHeadersVisible = False
        dgvStructures.MultiSelect = False

        Dim columnNumber As New DataGridViewTextBoxColumn
        columnNumber.Name = "Number"
        columnNumber.Visible = False
        dgvStructures.Columns.Add(columnNumber)

        Dim columnImage As New DataGridViewImageColumn
        columnImage.Name = "Structure Image"
        columnImage.HeaderText = ""
        columnImage.AutoSizeMode = DataGridViewAutoSizeColumnMode.AllCells
        dgvStructures.Columns.Add(columnImage)

        Dim columnName As New DataGridViewTextBoxColumn
        columnName.Name = "Name"
        columnName.HeaderText = _locStringResource.GetString("STR_NAME")
        columnName.AutoSizeMode = DataGridViewAutoSizeColumnMode.Fill
        dgvStructures.Columns.Add(columnName)

        Dim eCategory As eSTRUCTURE_DISPLAY_TYPE = CType(Math.Max(MenuItem_cbo_StructureCategoryList.SelectedIndex, 0), eSTRUCTURE_DISPLAY_TYPE)

        For Each oStruct As CStructure In _structuresRef.StructuresMasterColl
            If IsStructureInCategory(oStruct.Structure_MainType, eCategory) AndAlso _
                (chkFilterStructures.Checked = False OrElse IsStructureForLayer(oStruct)) Then
                dgvStructures.Rows.Add(oStruct.Structure_Number, oStruct.Structure_Image, oStruct.Structure_Name)
            End If
        Next

        If dgvStructures.Rows.Count > 0 Then
            Select_GridRow(dgvStructures.Rows(0))
        End If

        _blnDataGridViewInitialising = False
        Display_SelectedStructure()

    End Sub

    Private Function IsStructureInCategory(ByVal eType As eSTRUCTURE_MAINTYPE, ByVal eCategory As eSTRUCTURE_DISPLAY_TYPE) As Boolean
        Select Case eCategory
            Case eSTRUCTURE_DISPLAY_TYPE.SingleEnded
                Return CStructuresMain.IsTypeAnySingleEnded(eType)
            Case eSTRUCTURE_DISPLAY_TYPE.Differential
                Return CStructuresMain.IsTypeAnyDifferential(eType) OrElse CStructuresMain.IsTypeOnlyBroadside(eType)
            Case Else
                Return True
        End Select
    End Function

    ''' <summary>
    ''' Surface and coated structures belong on the first and last layers, all others on inner
    ''' layers.
    ''' </summary>
    Private Function IsStructureForLayer(ByVal oStruct As CStructure) As Boolean
        Dim blnSurfaceStructure As Boolean = _
            oStruct.Structure_DisplayType >= eSTRUCTURE_DISPLAY_TYPE.Surface AndAlso _
            oStruct.Structure_DisplayType <= eSTRUCTURE_DISPLAY_TYPE.Coated_Coplanar_WG_With_Gnd
        Return blnSurfaceStructure = _CEngineRef.IsSurfaceLayer(_intSigLayer)
    End Function

    ''' <summary>
    ''' Loads the structure of the selected grid row: its values into the fields, the fields it
    ''' uses enabled, and its picture into SIC. With no row selected nothing is selected.
    ''' </summary>
    Private Sub Display_SelectedStructure()

        _currentSelectedStructure = Nothing
        btnAdd.Enabled = False
        If dgvStructures.SelectedRows.Count = 0 Then
            SIC.RemoveStructureGraphics()
            Exit Sub
        End If

        _intStructureNumber = CInt(dgvStructures.SelectedRows(0).Cells(_intCOLUMN_STRUCTURE_NUMBER).Value)
        _currentSelectedStructure = _structuresRef.GetStructureByNumber_FromMasterColl(_intStructureNumber)
        btnAdd.Enabled = True

        With _currentSelectedStructure
            _strStructureName = .Structure_Name
            _eSelectedStructureType = .Structure_MainType

            txtZoZDiff.Text = .TargetImpedance.ToString
            txtTargetTolerance.Text = .TargetTolerance.ToString
            txtW1.Text = .Structure_W1.ToString
            txtS1.Text = .Structure_S1.ToString
            txtG1.Text = .Structure_G1.ToString
            txtD1.Text = .Structure_D1.ToString
            txtO1.Text = .Structure_O1.ToString

            txtLoss_TraceWidth_ProbeExit.Text = .Loss_Structure_Trace_Width_Probe_Exit.ToString
            txtLoss_TraceWidth_LeadIn.Text = .Loss_Structure_Trace_Width_Lead_In.ToString
            txtLoss_SignalPad_Size.Text = .Loss_Structure_Signal_Pad_Size.ToString
            txtLoss_AntiPad_Additional.Text = .Loss_Structure_AntiPad_Additional_Size.ToString
            txtLoss_ViaHole_Size.Text = .Loss_Structure_Via_Hole_Size.ToString
            txtLoss_SET2SEIL_TraceSeparation.Text = .Loss_Structure_SET2SEIL_Trace_Separation.ToString
        End With

        Enable_ParameterFields(_eSelectedStructureType, lblS1, txtS1, lblG1, txtG1, lblD1, txtD1, lblO1, txtO1)

        ' Broadside pairs need a second signal layer; other structures use only the current layer.
        Dim blnBroadside As Boolean = CStructuresMain.IsTypeOnlyBroadside(_eSelectedStructureType)
        lblBroadside2ndLayer.Enabled = blnBroadside
        cboBroadside2ndLayer.Enabled = blnBroadside
        _intSigLayer2_broadside = 0
        If blnBroadside AndAlso cboBroadside2ndLayer.Items.Count > 0 Then
            If cboBroadside2ndLayer.SelectedIndex < 0 Then cboBroadside2ndLayer.SelectedIndex = 0
            _intSigLayer2_broadside = CInt(cboBroadside2ndLayer.SelectedItem)
        End If

        Load_RefPlanes()
        Load_LossViaLayers()

        Draw_SelectedStructure()

    End Sub

    ''' <summary>
    ''' SIC is drawn by its own name for the structure number, which it also uses to redraw itself
    ''' after a resize.
    ''' </summary>
    Private Sub Draw_SelectedStructure()
        If _currentSelectedStructure Is Nothing Then Exit Sub
        For Each siStructure As SI_ImageControl_DLL.MConstants.StructureNameNumber In SIC.StructuresMasterArrayList
            If siStructure.Number = _intStructureNumber Then
                SIC.CreateStructure_ByName(siStructure.Name, False, False, False)
                Exit Sub
            End If
        Next
        SIC.RemoveStructureGraphics()
    End Sub

    Private Sub Load_RefPlanes()
        Fill_RefPlane_ComboBoxes(_CEngineRef, _structuresRef, _eSelectedStructureType, _intSigLayer, _intSigLayer2_broadside, _
                                 cbo_RefPlaneUpper, cbo_RefPlaneLower, lbl_RefPlaneUpper, lbl_RefPlaneLower, 0, 0)
    End Sub

    ''' <summary>
    ''' The via of a loss structure runs from the signal layer's far half of the stack to its near
    ''' half: a layer in the upper half starts at the last layer and ends at the first.
    ''' </summary>
    Private Sub Load_LossViaLayers()
        If _intTotalLayers = 0 Then Exit Sub
        If _CEngineRef.LayerOnTopOrBottomHalfOfStack(_intSigLayer) = CouponEngine.MConstants_MISC.eLAYER_WHICH_HALF.TOP_HALF Then
            _intLoss_ViaHole_StartLayer = _intBottomLayer
            _intLoss_ViaHole_EndLayer = _intTopLayer
        Else
            _intLoss_ViaHole_StartLayer = _intTopLayer
            _intLoss_ViaHole_EndLayer = _intBottomLayer
        End If
        ComboBox_Loss_ViaHole_StartLayer.SelectedItem = _intLoss_ViaHole_StartLayer
        ComboBox_Loss_ViaHole_EndLayer.SelectedItem = _intLoss_ViaHole_EndLayer
    End Sub

    Private Sub Update_StatusStrip()
        ToolStripStatusLabel_LayerVal.Text = _intSigLayer.ToString
        ToolStripStatusLabel_StructsOnCurrentLayerVal.Text = _structuresRef.GetStructuresOnLayer(_intSigLayer).Count.ToString
        Select Case _CEngineRef.Units
            Case CUnits.eUNITS.MILS
                ToolStripStatusLabel_UnitsVal.Text = _locStringResource.GetString("STR_UNIT_THOU")
            Case CUnits.eUNITS.MM
                ToolStripStatusLabel_UnitsVal.Text = _locStringResource.GetString("STR_UNIT_MILLIMETER")
            Case CUnits.eUNITS.MICRONS
                ToolStripStatusLabel_UnitsVal.Text = _locStringResource.GetString("STR_UNIT_MICRON")
            Case CUnits.eUNITS.INCH
                ToolStripStatusLabel_UnitsVal.Text = _locStringResource.GetString("STR_UNIT_INCH")
        End Select
    End Sub

#End Region

#Region "Parameter fields shared with frmEditImpedanceStructure_Params"

    ''' <summary>
    ''' W1, target impedance and tolerance apply to every structure. S1 applies to differential
    ''' structures, G1 to coplanar strips, D1 to coplanar strips and waveguides and O1 to broadside
    ''' pairs, as in the master collection defaults.
    ''' </summary>
    Friend Shared Sub Enable_ParameterFields(ByVal eType As eSTRUCTURE_MAINTYPE, _
                                             lblS1 As Label, txtS1 As TextBox, lblG1 As Label, txtG1 As TextBox, _
                                             lblD1 As Label, txtD1 As TextBox, lblO1 As Label, txtO1 As TextBox)
        Dim blnS1 As Boolean = CStructuresMain.IsTypeAnyDifferential(eType)
        Dim blnG1 As Boolean = CStructuresMain.IsTypeAnyCoplanarStrips(eType)
        Dim blnD1 As Boolean = blnG1 OrElse CStructuresMain.IsTypeAnyCoplanarWaveguide(eType)
        Dim blnO1 As Boolean = CStructuresMain.IsTypeOnlyBroadside(eType)
        lblS1.Enabled = blnS1 : txtS1.Enabled = blnS1
        lblG1.Enabled = blnG1 : txtG1.Enabled = blnG1
        lblD1.Enabled = blnD1 : txtD1.Enabled = blnD1
        lblO1.Enabled = blnO1 : txtO1.Enabled = blnO1
    End Sub

    ''' <summary>
    ''' Groundless structures have no reference plane, offset striplines and broadside pairs have
    ''' one above (upper) and one below (lower), and all others have one, stored as the upper
    ''' plane whichever side it is on. The lists hold the engine's reference planes of the signal
    ''' layer; the nearest plane is preselected unless a_intUpper/a_intLower name one.
    ''' </summary>
    Friend Shared Sub Fill_RefPlane_ComboBoxes(ByVal a_CEngine As CouponEngine.CCouponEngine, ByVal a_structures As CStructuresMain, _
                                               ByVal eType As eSTRUCTURE_MAINTYPE, ByVal a_intSigLayer As Integer, ByVal a_intSigLayer2 As Integer, _
                                               cboUpper As ComboBox, cboLower As ComboBox, lblUpper As Label, lblLower As Label, _
                                               ByVal a_intUpper As Integer, ByVal a_intLower As Integer)
        Dim intPlanes As Integer = 1
        If a_structures.IsTypeGroundless(eType) Then
            intPlanes = 0
        ElseIf CStructuresMain.IsTypeAnyOffset(eType) OrElse CStructuresMain.IsTypeOnlyBroadside(eType) Then
            intPlanes = 2
        End If

        ' A broadside pair lies between the planes of both its layers.
        Dim lstPlanes As List(Of Integer) = a_CEngine.GetRefPlaneLayersList(a_intSigLayer)
        If a_intSigLayer2 > 0 Then
            lstPlanes = lstPlanes.Union(a_CEngine.GetRefPlaneLayersList(a_intSigLayer2)).OrderBy(Function(n) n).ToList()
        End If

        Dim intLowestSigLayer As Integer = Math.Max(a_intSigLayer, a_intSigLayer2)
        cboUpper.Items.Clear()
        cboLower.Items.Clear()
        For Each intPlane As Integer In lstPlanes
            If intPlanes = 1 OrElse (intPlanes = 2 AndAlso intPlane < a_intSigLayer) Then cboUpper.Items.Add(intPlane)
            If intPlanes = 2 AndAlso intPlane > intLowestSigLayer Then cboLower.Items.Add(intPlane)
        Next

        ' Nearest plane: the list is sorted, so the last one above or the first one below.
        If cboUpper.Items.Count > 0 Then
            If cboUpper.Items.Contains(a_intUpper) Then
                cboUpper.SelectedItem = a_intUpper
            ElseIf intPlanes = 2 Then
                cboUpper.SelectedIndex = cboUpper.Items.Count - 1
            Else
                Dim intNearest As Integer = CInt(cboUpper.Items(0))
                For Each intPlane As Integer In cboUpper.Items
                    If Math.Abs(intPlane - a_intSigLayer) < Math.Abs(intNearest - a_intSigLayer) Then intNearest = intPlane
                Next
                cboUpper.SelectedItem = intNearest
            End If
        End If
        If cboLower.Items.Count > 0 Then
            If cboLower.Items.Contains(a_intLower) Then cboLower.SelectedItem = a_intLower Else cboLower.SelectedIndex = 0
        End If

        lblUpper.Enabled = intPlanes > 0 : cboUpper.Enabled = intPlanes > 0
        lblLower.Enabled = intPlanes = 2 : cboLower.Enabled = intPlanes = 2
    End Sub

    ''' <summary>
    ''' 0 for a list with nothing selected (no plane).
    ''' </summary>
    Friend Shared Function SelectedPlane(ByVal cbo As ComboBox) As Integer
        If cbo.Enabled AndAlso cbo.SelectedItem IsNot Nothing Then Return CInt(cbo.SelectedItem)
        Return 0
    End Function

    ''' <summary>
    ''' True when any enabled text box in the list is not numeric (the same sense as the other
    ''' dialogs' ValidateNumericFields).
    ''' </summary>
    Friend Shared Function ValidateNumericFields(ByVal ParamArray a_textBoxes() As TextBox) As Boolean
        ValidateNumericFields = False
        For Each txt As TextBox In a_textBoxes
            If txt.Enabled AndAlso Not IsNumeric(txt.Text) Then
                ValidateNumericFields = True
            End If
        Next
    End Function

#End Region

#Region "Add structure"

    ''' <summary>
    ''' Adds a copy of the selected master structure with the entered values to the current layer,
    ''' after the structures already on it, and keeps the values on the master structure.
    ''' </summary>
    Private Sub Add_SelectedStructure_To_CurrentLayer()

        If _currentSelectedStructure Is Nothing Then Exit Sub

        Dim blnLossFields As Boolean = GroupBox_Loss_Params_SET2DIL_SET2SEIL.Enabled
        If ValidateNumericFields(txtZoZDiff, txtTargetTolerance, txtW1, txtS1, txtG1, txtD1, txtO1) OrElse _
            (blnLossFields AndAlso ValidateNumericFields(txtLoss_TraceWidth_ProbeExit, txtLoss_TraceWidth_LeadIn, txtLoss_SignalPad_Size, _
                                                        txtLoss_AntiPad_Additional, txtLoss_ViaHole_Size, txtLoss_SET2SEIL_TraceSeparation)) Then
            MsgBox(_locStringResource.GetString("STR_INVALID_NUMERIC_FIELDS"))
            Exit Sub
        End If

        _sngTargetImpedance = CSng(txtZoZDiff.Text)
        _sngTargetTolerance = CSng(txtTargetTolerance.Text)
        _sngW1 = CSng(txtW1.Text)
        If txtS1.Enabled Then _sngS1 = CSng(txtS1.Text) Else _sngS1 = _currentSelectedStructure.Structure_S1
        If txtG1.Enabled Then _sngG1 = CSng(txtG1.Text) Else _sngG1 = _currentSelectedStructure.Structure_G1
        If txtD1.Enabled Then _sngD1 = CSng(txtD1.Text) Else _sngD1 = _currentSelectedStructure.Structure_D1
        If txtO1.Enabled Then _sngO1 = CSng(txtO1.Text) Else _sngO1 = _currentSelectedStructure.Structure_O1
        _intUpperPlane = SelectedPlane(cbo_RefPlaneUpper)
        _intLowerPlane = SelectedPlane(cbo_RefPlaneLower)

        With _currentSelectedStructure
            ' Kept on the master structure as the starting values of the next pick.
            .TargetImpedance = _sngTargetImpedance
            .TargetTolerance = _sngTargetTolerance
            .Structure_W1 = _sngW1
            .Structure_S1 = _sngS1
            .Structure_G1 = _sngG1
            .Structure_D1 = _sngD1
            .Structure_O1 = _sngO1
            If blnLossFields Then
                .Loss_Structure_Trace_Width_Probe_Exit = CSng(txtLoss_TraceWidth_ProbeExit.Text)
                .Loss_Structure_Trace_Width_Lead_In = CSng(txtLoss_TraceWidth_LeadIn.Text)
                .Loss_Structure_Signal_Pad_Size = CSng(txtLoss_SignalPad_Size.Text)
                .Loss_Structure_AntiPad_Additional_Size = CSng(txtLoss_AntiPad_Additional.Text)
                .Loss_Structure_Via_Hole_Size = CSng(txtLoss_ViaHole_Size.Text)
                .Loss_Structure_SET2SEIL_Trace_Separation = CSng(txtLoss_SET2SEIL_TraceSeparation.Text)
            End If
        End With
        If ComboBox_Loss_ViaHole_StartLayer.SelectedItem IsNot Nothing Then _intLoss_ViaHole_StartLayer = CInt(ComboBox_Loss_ViaHole_StartLayer.SelectedItem)
        If ComboBox_Loss_ViaHole_EndLayer.SelectedItem IsNot Nothing Then _intLoss_ViaHole_EndLayer = CInt(ComboBox_Loss_ViaHole_EndLayer.SelectedItem)

        Dim newStructure As New CStructure
        With newStructure
            ' Count + 1 is a free ID while inserting; ReAssign_Structure_ID_Numbers renumbers after.
            .Structure_ID = _structuresRef.StructuresUsedList.Count + 1
            .Structure_Image = _currentSelectedStructure.Structure_Image
            .Structure_Name = _strStructureName
            .Structure_Number = _intStructureNumber
            .Structure_MainType = _eSelectedStructureType
            .Structure_DisplayType = _currentSelectedStructure.Structure_DisplayType
            If CStructuresMain.IsTypeAnySingleEnded(_eSelectedStructureType) Then
                .Structure_SortType = eSTRUCTURE_SORT_TYPE.SingleEnded
            Else
                .Structure_SortType = eSTRUCTURE_SORT_TYPE.Differential
            End If
            .SignalLayer1 = _intSigLayer
            .SignalLayer2 = _intSigLayer2_broadside
            .RefPlaneLayerUpper = _intUpperPlane
            .RefPlaneLayerLower = _intLowerPlane
            .TargetImpedance = _sngTargetImpedance
            .TargetTolerance = _sngTargetTolerance
            .Structure_W1 = _sngW1
            .Structure_W2 = _currentSelectedStructure.Structure_W2
            .Structure_S1 = _sngS1
            .Structure_G1 = _sngG1
            .Structure_G2 = _currentSelectedStructure.Structure_G2
            .Structure_D1 = _sngD1
            .Structure_T1 = _currentSelectedStructure.Structure_T1
            .Structure_O1 = _sngO1
            .Loss_Structure_Trace_Width_Probe_Exit = _currentSelectedStructure.Loss_Structure_Trace_Width_Probe_Exit
            .Loss_Structure_Trace_Width_Lead_In = _currentSelectedStructure.Loss_Structure_Trace_Width_Lead_In
            .Loss_Structure_Signal_Pad_Size = _currentSelectedStructure.Loss_Structure_Signal_Pad_Size
            .Loss_Structure_AntiPad_Additional_Size = _currentSelectedStructure.Loss_Structure_AntiPad_Additional_Size
            .Loss_Structure_Via_Hole_Size = _currentSelectedStructure.Loss_Structure_Via_Hole_Size
            .Loss_Structure_Via_Hole_Layer_Start = _intLoss_ViaHole_StartLayer
            .Loss_Structure_Via_Hole_Layer_End = _intLoss_ViaHole_EndLayer
            .Loss_Structure_SET2SEIL_Trace_Separation = _currentSelectedStructure.Loss_Structure_SET2SEIL_Trace_Separation

            ' Single-ended structures take the single-ended CITS probe settings, all others the
            ' differential ones.
            .Assign_CITs_Test_Settings_From_Global_Defaults(_CITS_DefaultGlobalSettingsRef, _
                If(CStructuresMain.IsTypeAnySingleEnded(_eSelectedStructureType), 0, 1))
        End With

        Dim intInsertionIndex As Integer = _structuresRef.GetStructureInsertionIndex(_intSigLayer, _intTopLayer, _intBottomLayer)
        _structuresRef.StructuresUsedList.Insert(intInsertionIndex, newStructure)
        _structuresRef.ReAssign_Structure_ID_Numbers()
        _CEngineRef.DataHasChanged = True

        Update_StatusStrip()

    End Sub

#End Region

#Region "Import from Si8000/Si9000"

    ''' <summary>
    ''' Takes a structure copied to the clipboard by the field solver: selects the same structure
    ''' in the list and fills in its dimensions (converted to the current units) and impedance.
    ''' </summary>
    Friend Sub Import_Structure_From_Si_Clipboard()

        Dim objClipboard As New CPolarInterAppClipboard(_CITS_DefaultGlobalSettingsRef)
        Dim siData As CPolarInterAppClipboard._strSi_ImpedanceData = objClipboard.PasteFromSi8000_Si9000Clipboard()

        If siData.HP_U <> 0 OrElse siData.HP_L <> 0 Then
            MsgBox(_locStringResource.GetString("STR_STRUCTURE_HAS_HATCHED_PLANES_NO_IMPORT_ALLOWED"))
            Exit Sub
        End If
        If _structuresRef.GetStructureByNumber_FromMasterColl(siData.StructureNumber).Structure_Number = 0 Then
            MsgBox(_locStringResource.GetString("STR_STRUCTURE_IMPORTED_NOT_APPLICABLE"))
            Exit Sub
        End If

        ' The structure must be in the list: show all categories and layers if it is not.
        If Select_StructureRow(siData.StructureNumber) = False Then
            chkFilterStructures.Checked = False
            MenuItem_cbo_StructureCategoryList.SelectedIndex = eSTRUCTURE_DISPLAY_TYPE.All
            Select_StructureRow(siData.StructureNumber)
        End If

        Dim eUnitsTo As CUnits.eUNITS = _CEngineRef.Units
        txtW1.Text = _structuresRef.ConvertValueUnits(siData.W1, siData.Unit, eUnitsTo).ToString
        txtS1.Text = _structuresRef.ConvertValueUnits(siData.S1, siData.Unit, eUnitsTo).ToString
        txtG1.Text = _structuresRef.ConvertValueUnits(siData.G1, siData.Unit, eUnitsTo).ToString
        txtD1.Text = _structuresRef.ConvertValueUnits(siData.D1, siData.Unit, eUnitsTo).ToString
        txtO1.Text = _structuresRef.ConvertValueUnits(siData.O1, siData.Unit, eUnitsTo).ToString
        txtZoZDiff.Text = siData.ZO.ToString

    End Sub

    Private Function Select_StructureRow(ByVal a_intStructureNumber As Integer) As Boolean
        For Each row As DataGridViewRow In dgvStructures.Rows
            If CInt(row.Cells(_intCOLUMN_STRUCTURE_NUMBER).Value) = a_intStructureNumber Then
                Select_GridRow(row)
                Return True
            End If
        Next
        Return False
    End Function

    Private Sub Select_GridRow(ByVal row As DataGridViewRow)
        dgvStructures.ClearSelection()
        dgvStructures.CurrentCell = row.Cells(_intCOLUMN_STRUCTURE_NAME)
        row.Selected = True
    End Sub

#End Region

#Region "Event handlers"

    Private Sub MenuItem_cbo_StructureCategoryList_Click(sender As Object, e As EventArgs) Handles MenuItem_cbo_StructureCategoryList.Click
        MenuItem_cbo_StructureCategoryList.DroppedDown = True
    End Sub

    Private Sub MenuItem_cbo_StructureCategoryList_SelectedIndexChanged(sender As Object, e As EventArgs) Handles MenuItem_cbo_StructureCategoryList.SelectedIndexChanged
        Load_StructuresGrid()
    End Sub

    Private Sub chkFilterStructures_CheckedChanged(sender As Object, e As EventArgs) Handles chkFilterStructures.CheckedChanged
        ' The constructor selects the category, which loads the grid the first time.
        If _structuresRef IsNot Nothing Then Load_StructuresGrid()
    End Sub

    Private Sub dgvStructures_SelectionChanged(sender As Object, e As EventArgs) Handles dgvStructures.SelectionChanged
        If _blnDataGridViewInitialising = False Then
            Display_SelectedStructure()
        End If
    End Sub

    ''' <summary>
    ''' A right click selects the row under the mouse too.
    ''' </summary>
    Private Sub dgvStructures_MouseClick(sender As Object, e As MouseEventArgs) Handles dgvStructures.MouseClick
        If e.Button = MouseButtons.Right Then
            Dim hti As DataGridView.HitTestInfo = dgvStructures.HitTest(e.X, e.Y)
            If hti.Type = DataGridViewHitTestType.Cell Then
                Select_GridRow(dgvStructures.Rows(hti.RowIndex))
            End If
        End If
    End Sub

    ''' <summary>
    ''' Clicking a structure's picture or name moves on to its target impedance.
    ''' </summary>
    Private Sub dgvStructures_CellContentClick(sender As Object, e As DataGridViewCellEventArgs) Handles dgvStructures.CellContentClick
        If e.RowIndex >= 0 Then
            txtZoZDiff.Focus()
            txtZoZDiff.SelectAll()
        End If
    End Sub

    Private Sub SIC_Load(sender As Object, e As EventArgs) Handles SIC.Load
        Draw_SelectedStructure()
    End Sub

    ''' <summary>
    ''' Clicking a dimension on the picture highlights it and moves to its text box.
    ''' </summary>
    Private Sub SIC_MouseClick(sender As Object, e As MouseEventArgs) Handles SIC.MouseClick
        Dim txtParameter As TextBox = Nothing
        Select Case SIC.HighlightParameterUnderMouse(e.Location)
            Case "W1" : txtParameter = txtW1
            Case "S1" : txtParameter = txtS1
            Case "G1" : txtParameter = txtG1
            Case "D1" : txtParameter = txtD1
            Case "O1" : txtParameter = txtO1
        End Select
        If txtParameter IsNot Nothing AndAlso txtParameter.Enabled Then
            txtParameter.Focus()
            txtParameter.SelectAll()
        End If
    End Sub

    Private Sub cboBroadside2ndLayer_SelectedIndexChanged(sender As Object, e As EventArgs) Handles cboBroadside2ndLayer.SelectedIndexChanged
        If cboBroadside2ndLayer.Enabled AndAlso cboBroadside2ndLayer.SelectedItem IsNot Nothing Then
            _intSigLayer2_broadside = CInt(cboBroadside2ndLayer.SelectedItem)
            ' The lower plane must lie below the second signal layer.
            Load_RefPlanes()
        End If
    End Sub

    ''' <summary>
    ''' The chain link between the two trace widths shows while they are equal.
    ''' </summary>
    Private Sub txtLoss_TraceWidth_LeadIn_TextChanged(sender As Object, e As EventArgs) Handles txtLoss_TraceWidth_LeadIn.TextChanged
        If IsNumeric(txtLoss_TraceWidth_LeadIn.Text) Then _sngLoss_Tracewidth_LeadIn = CSng(txtLoss_TraceWidth_LeadIn.Text)
        PictureBox_ChainLink.Visible = (_sngLoss_Tracewidth_LeadIn = _sngLoss_Tracewidth_ProbeExit)
    End Sub

    Private Sub txtLoss_TraceWidth_ProbeExit_TextChanged(sender As Object, e As EventArgs) Handles txtLoss_TraceWidth_ProbeExit.TextChanged
        If IsNumeric(txtLoss_TraceWidth_ProbeExit.Text) Then _sngLoss_Tracewidth_ProbeExit = CSng(txtLoss_TraceWidth_ProbeExit.Text)
        PictureBox_ChainLink.Visible = (_sngLoss_Tracewidth_LeadIn = _sngLoss_Tracewidth_ProbeExit)
    End Sub

    Private Sub btnAdd_Click(sender As Object, e As EventArgs) Handles btnAdd.Click
        Add_SelectedStructure_To_CurrentLayer()
    End Sub

    Private Sub btnImportStructureFromSiApp_Click(sender As Object, e As EventArgs) Handles btnImportStructureFromSiApp.Click, ImportStructureSi8000Si9000ToolStripMenuItem.Click
        Import_Structure_From_Si_Clipboard()
    End Sub

    ''' <summary>
    ''' The master structures' parameters go back to their defaults in the current units; the
    ''' selected one is shown with them.
    ''' </summary>
    Private Sub ResetAllStructureParametersToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ResetAllStructureParametersToolStripMenuItem.Click
        _CEngineRef.SetDefaultStructureParameters()
        Display_SelectedStructure()
    End Sub

    ''' <summary>
    ''' Fills the loss fields with the selected structure's defaults for the style family, in the
    ''' current units; Delta-L has no trace separation, so that field keeps its value.
    ''' </summary>
    Private Sub btnSET2DILDefaults_Click(sender As Object, e As EventArgs) Handles btnSET2DILDefaults.Click
        If _currentSelectedStructure Is Nothing Then Exit Sub
        Dim tplDefaults As (Single, Single, Single, Single, Single, Single) = _currentSelectedStructure.Get_SET2DIL_LossParam_Defaults(_CEngineRef.GetUnitsConversionFactor(_CEngineRef.Units))
        txtLoss_TraceWidth_ProbeExit.Text = tplDefaults.Item1.ToString
        txtLoss_TraceWidth_LeadIn.Text = tplDefaults.Item2.ToString
        txtLoss_SignalPad_Size.Text = tplDefaults.Item3.ToString
        txtLoss_AntiPad_Additional.Text = tplDefaults.Item4.ToString
        txtLoss_ViaHole_Size.Text = tplDefaults.Item5.ToString
        txtLoss_SET2SEIL_TraceSeparation.Text = tplDefaults.Item6.ToString
    End Sub

    Private Sub btnDELTALDefaults_Click(sender As Object, e As EventArgs) Handles btnDELTALDefaults.Click
        If _currentSelectedStructure Is Nothing Then Exit Sub
        Dim tplDefaults As (Single, Single, Single, Single, Single) = _currentSelectedStructure.Get_DELTA_L_LossParam_Defaults(_CEngineRef.GetUnitsConversionFactor(_CEngineRef.Units))
        txtLoss_TraceWidth_ProbeExit.Text = tplDefaults.Item1.ToString
        txtLoss_TraceWidth_LeadIn.Text = tplDefaults.Item2.ToString
        txtLoss_SignalPad_Size.Text = tplDefaults.Item3.ToString
        txtLoss_AntiPad_Additional.Text = tplDefaults.Item4.ToString
        txtLoss_ViaHole_Size.Text = tplDefaults.Item5.ToString
    End Sub

    ''' <summary>
    ''' The information button of each loss parameter group shows the pictures of its parameters.
    ''' </summary>
    Private Sub Panel_LossParamInfo_Click(sender As Object, e As EventArgs) Handles Panel1.Click, Panel2.Click, Panel3.Click, Panel4.Click
        Dim dlg As New frmImageDialog("")
        Select Case True
            Case sender Is Panel1 : dlg.DisplayProbeExit_And_LeadIn_Trace()
            Case sender Is Panel2 : dlg.DisplayViaSignalPad_And_Antipad_Size()
            Case sender Is Panel3 : dlg.DisplayViaHole_Size_And_Layers()
            Case sender Is Panel4 : dlg.DisplaySET2SEIL_Trace_Separation()
        End Select
        dlg.ShowDialog(Me)
        dlg.Dispose()
    End Sub

    Private Sub btnClose_Click(sender As Object, e As EventArgs) Handles btnClose.Click
        Me.Close()
    End Sub

#End Region

End Class
