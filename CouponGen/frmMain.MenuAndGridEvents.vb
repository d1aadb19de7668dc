Imports ControlledImpedanceStructures
Imports CouponEngine
Imports StackLayerData

''' <summary>
''' Handlers of menu, toolbar and grid events.
''' </summary>
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "File menu"

    ''' <summary>
    ''' "Open most recent file" has something to open only once a file is on the recent list.
    ''' </summary>
    Private Sub MenuItem_File_Click(sender As Object, e As EventArgs) Handles MenuItem_File.Click
        OpenMostrecentFileToolStripMenuItem.Enabled = (_regMRU_List.GetMostRecentFile() <> "")
    End Sub

    Private Sub OpenMostrecentFileToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles OpenMostrecentFileToolStripMenuItem.Click
        Dim strFile As String = _regMRU_List.GetMostRecentFile()
        If strFile <> "" Then OpenFile_From_MRUList(strFile)
    End Sub

    ''' <summary>
    ''' Like the SpeedStack paste, the stack and structures are replaced by those read from the file
    ''' (*.stkx) the importer asks for.
    ''' </summary>
    Private Sub MenuItem_File_Import_SpeedStack_XML_File_Click(sender As Object, e As EventArgs) Handles MenuItem_File_Import_SpeedStack_XML_File.Click
        If Licence_Authorised() = True Then
            If CheckDataIsDirty_And_Save() = False Then
                InitialiseNewProject()

                Dim objImporter As New CPolarSpeedstackXML_Importer(_CITS_DefaultGlobalSettings)
                objImporter.SetMainFormReference(Me)
                objImporter.SetStackupReference(_stackUpData)
                objImporter.SetStructuresReference(_impedanceStructures)
                objImporter.SetCouponEngineReference(_CEngineRef)
                objImporter.SetGraphicsSurfaceReference(_graphicsSurface)
                objImporter.Import_Speedstack_XML()

                LoadStackInDataGrid()
                ValidateStructuresAndLayers(False)
                RefreshStructuresGrid(0)
                _graphicsSurface.SetPageUnitFromCurrentUnit()
                _CEngineRef.DataHasChanged = False
            End If
        End If
        _graphicsSurface.ResetCTRLState()
    End Sub

    Private Sub MenuItem_File_Export_CITS_File_Click(sender As Object, e As EventArgs) Handles MenuItem_File_Export_CITS_File.Click
        Dim dlg As New frmCITS_Export(_CITS_DefaultGlobalSettings, _impedanceStructures.StructuresUsedList, _CEngineRef)
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

#End Region

#Region "View, tools and help menus"

    Private Sub MenuItem_CouponView_RefreshCurrentStyle_Click(sender As Object, e As EventArgs) Handles MenuItem_CouponView_RefreshCurrentStyle.Click
        ReGenerate()
    End Sub

    ''' <summary>
    ''' CheckOnClick: the button's state is the engine's transparency draw mode.
    ''' </summary>
    Private Sub ToolStripButton_ToggleDrawMode_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ToggleDrawMode.Click
        _CEngineRef.TransparancyDrawMode = ToolStripButton_ToggleDrawMode.Checked
        _graphicsSurface.Invalidate()
    End Sub

    ''' <summary>
    ''' The CITS test editor of each structure in turn, in the order of the structures grid.
    ''' </summary>
    Private Sub MenuItem_Tools_ChangeCITSTestStructureDescriptioms_Click(sender As Object, e As EventArgs) Handles MenuItem_Tools_ChangeCITSTestStructureDescriptioms.Click
        For Each objStructure As CStructure In _impedanceStructures.StructuresUsedList
            Dim frm As New frmCITS_TestEditPerStructure(objStructure)
            frm.StartPosition = FormStartPosition.CenterParent
            frm.ShowDialog()
            ' As EditSelectedStructure_CITs_Test_Data: changed however the editor was closed.
            _CEngineRef.DataHasChanged = True
        Next
    End Sub

    Private Sub ToolStripButton_ValidateStructures_Click(sender As Object, e As EventArgs) Handles ToolStripButton_ValidateStructures.Click, ValidateStructuresToolStripMenuItem.Click
        ValidateStructuresAndLayers(True)
    End Sub

    Private Sub MenuItem_Help_LicenseAgreement_Click(sender As Object, e As EventArgs) Handles MenuItem_Help_LicenseAgreement.Click
        Dim dlg As New frmLicenseAgreement
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    Private Sub MenuItem_Help_MixedLayersInfo_Click(sender As Object, e As EventArgs) Handles MenuItem_Help_MixedLayersInfo.Click
        Dim dlg As New frmMixedLayersMessage
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    ''' <summary>
    ''' Licences are looked for in the default places again at the next claim.
    ''' </summary>
    Private Sub MenuItem_Help_ResetLicenceSettings_Click(sender As Object, e As EventArgs) Handles MenuItem_Help_ResetLicenceSettings.Click
        CPSec.FLXResetFlexLicenceSearchPathList()
    End Sub

#End Region

#Region "DEBUG menu"

    Private Sub MenuItem_DEBUG_OutputCoplanarGroundPads_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_OutputCoplanarGroundPads.Click
        Display_DebugList(_CEngineRef.CoplanarGroundPadList)
    End Sub

    ''' <summary>
    ''' CCouponHole has no ToString, so each hole's line is built here as the pads' ToString builds theirs.
    ''' </summary>
    Private Sub MenuItem_DEBUG_OutputHolesData_Click(sender As Object, e As EventArgs) Handles MenuItem_DEBUG_OutputHolesData.Click
        Display_DebugList(_CEngineRef.HoleList.Select(Function(objHole) "Structure_ID=" & objHole.StructureID & " | HoleType=" & objHole.HoleType.ToString &
                                                          " | Layers=" & objHole.StartLayer & "-" & objHole.EndLayer & " | Position=" & objHole.HoleCenterPoint.ToString &
                                                          " | Shape=" & objHole.HoleShape.ToString & " | Size=" & objHole.HoleSize.ToString & " | Style=" & objHole.Style.ToString).ToList())
    End Sub

    ''' <summary>
    ''' The three scratch items dump the engine lists that have a ToString but no item of their own:
    ''' anti-pads, ground contact pads and SPP ground contact traces.
    ''' </summary>
    Private Sub TempToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles TempToolStripMenuItem.Click
        Display_DebugList(_CEngineRef.AntiPadList)
    End Sub

    Private Sub Temp2ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Temp2ToolStripMenuItem.Click
        Display_DebugList(_CEngineRef.GroundContactPadList)
    End Sub

    Private Sub Temp3ToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles Temp3ToolStripMenuItem.Click
        Display_DebugList(_CEngineRef.SPP_GroundContactTraceList)
    End Sub

    ''' <summary>
    ''' One line per item of the engine list, as its ToString gives it.
    ''' </summary>
    Private Sub Display_DebugList(ByVal a_lstItems As IList)
        Dim DisplayData As String = ""
        For Each objItem As Object In a_lstItems
            DisplayData = DisplayData & objItem.ToString() & ControlChars.NewLine
        Next

        Dim dlg As New dlgDebug()
        dlg.txtDebug.Text = DisplayData
        dlg.ShowInTaskbar = False
        dlg.StartPosition = FormStartPosition.CenterParent
        dlg.ShowDialog()
    End Sub

    Private Sub ShowUngeneratedStructuresToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowUngeneratedStructuresToolStripMenuItem.Click
        Produce_UnGeneratedStructures_Message()
    End Sub

    Private Sub ShowCustomMessageBoxToolStripMenuItem_Click(sender As Object, e As EventArgs) Handles ShowCustomMessageBoxToolStripMenuItem.Click
        Dim dlg As New CustomMessageBox(_locStringResource.GetString("STR_LANG_TEST_STRING"), MessageBoxButtons.YesNoCancel)
        dlg.ShowDialog()
    End Sub

#End Region

#Region "Stack grid"

    ''' <summary>
    ''' The layer of the selected stack grid row; Nothing on a prepreg row.
    ''' </summary>
    Private Function GetSelectedStackLayer() As CLayer
        If dgvStack.SelectedRows.Count > 0 AndAlso IsNumeric(dgvStack.SelectedRows(0).Cells(0).Value) Then
            Dim intLayerNumber As Integer = CInt(dgvStack.SelectedRows(0).Cells(0).Value)
            Return _stackUpData.LayersList.Find(Function(objLayer) objLayer.LayerNumber = intLayerNumber)
        End If
        Return Nothing
    End Function

    ''' <summary>
    ''' The "Invert this layer's text" item shows the selected layer's setting.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_Stack.Opening
        Dim objLayer As CLayer = GetSelectedStackLayer()
        ContextMenuStrip_Stack_InvertThisLayersText.Checked = (objLayer IsNot Nothing AndAlso objLayer.InvertText)
    End Sub

    ''' <summary>
    ''' Text on an inner layer can be mirrored, as read from the other side of the board; the coupon
    ''' is rebuilt with it.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_InvertThisLayersText_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InvertThisLayersText.Click
        Dim objLayer As CLayer = GetSelectedStackLayer()
        If objLayer IsNot Nothing Then
            objLayer.InvertText = Not objLayer.InvertText
            _CEngineRef.DataHasChanged = True
            ReGenerate()
        End If
    End Sub

    ''' <summary>
    ''' A Ctrl key released while a grid had no focus never reaches dgvStack_KeyUp, so leaving a
    ''' grid ends the Ctrl multi-select.
    ''' </summary>
    Private Sub dgvStack_LostFocus(sender As Object, e As EventArgs) Handles dgvStack.LostFocus, dgvStructures.LostFocus
        ControlKeyUp()
    End Sub

    ''' <summary>
    ''' A dragged splitter keeps the focus, so the Ctrl of a Ctrl-click on a grid row arrives here.
    ''' </summary>
    Private Sub SplitContainer_KeyDown(sender As Object, e As KeyEventArgs) Handles SplitContainerMain.KeyDown, SplitContainerLeftPanel.KeyDown
        If e.KeyCode = Keys.ControlKey Then ControlKeyDown()
    End Sub

    ''' <summary>
    ''' A Ctrl pressed and released while another control had the focus is over once a grid is
    ''' entered without it.
    ''' </summary>
    Private Sub dgvStack_GotFocus(sender As Object, e As EventArgs) Handles dgvStack.GotFocus, dgvStructures.GotFocus
        If (Control.ModifierKeys And Keys.Control) = Keys.None Then ControlKeyUp()
    End Sub

#End Region

#Region "Structures grid"

    Private Sub ContextMenuStrip_Structures_Duplicate_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_Duplicate.Click
        StructureesGrid_DuplicateSelectedStructure()
    End Sub

    Private Sub ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_RemoveAllStructuresFrom_AllLayers.Click
        _impedanceStructures.StructuresUsedList.Clear()
        StructuresGrid_ApplyUpdateChanges(0)
        _graphicsSurface.ZoomExtents()
    End Sub

    Private Sub ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Structures_RemoveAllStructuresFrom_CurrentLayerOnly.Click
        _impedanceStructures.StructuresUsedList.RemoveAll(Function(objStructure) objStructure.SignalLayer1 = _intCurrentSelectedStackLayer)
        StructuresGrid_ApplyUpdateChanges(0)
        _graphicsSurface.ZoomExtents()
    End Sub

    ''' <summary>
    ''' The column items show the saved column settings.
    ''' </summary>
    Private Sub ContextMenuStrip_StructuresColumns_Header_Only_Opening(sender As Object, e As System.ComponentModel.CancelEventArgs) Handles ContextMenuStrip_StructuresColumns_Header_Only.Opening
        LoadApplicationSetting_StructureGridColumns()
    End Sub

    ''' <summary>
    ''' While the validation flag flashes, the structures box opens the validation report as the flag does.
    ''' </summary>
    Private Sub gboxStructures_Click(sender As Object, e As EventArgs) Handles gboxStructures.Click
        If flashTimer.Enabled Then _flashingStructuresLabel_Click(sender, e)
    End Sub

    ''' <summary>
    ''' Stays open while columns are ticked, so several can be changed at once.
    ''' </summary>
    Private Sub ContextMenuStrip_StructuresColumns_Header_Only_Closing(sender As Object, e As ToolStripDropDownClosingEventArgs) Handles ContextMenuStrip_StructuresColumns_Header_Only.Closing
        If e.CloseReason = ToolStripDropDownCloseReason.ItemClicked Then e.Cancel = True
    End Sub

    ''' <summary>
    ''' The items check on click; the setting follows the tick and the grid is rebuilt with it.
    ''' </summary>
    Private Sub ToolStripMenuItem_StructureGridColumn_Click(sender As Object, e As EventArgs) Handles ToolStripMenuItem_TargetImpedance.Click, ToolStripMenuItem_TargetTolerance.Click,
        ToolStripMenuItem_W1.Click, ToolStripMenuItem_S1.Click, ToolStripMenuItem_G1.Click, ToolStripMenuItem_D1.Click, ToolStripMenuItem_O1.Click,
        ToolStripMenuItem_SignalLayer.Click, ToolStripMenuItem_RefLayer1.Click, ToolStripMenuItem_RefLayer2.Click

        Dim objItem As ToolStripMenuItem = CType(sender, ToolStripMenuItem)
        Dim strColumn As String = ""
        Select Case True
            Case objItem Is ToolStripMenuItem_TargetImpedance : strColumn = "TargetImp"
            Case objItem Is ToolStripMenuItem_TargetTolerance : strColumn = "TargetTol"
            Case objItem Is ToolStripMenuItem_W1 : strColumn = "W1"
            Case objItem Is ToolStripMenuItem_S1 : strColumn = "S1"
            Case objItem Is ToolStripMenuItem_G1 : strColumn = "G1"
            Case objItem Is ToolStripMenuItem_D1 : strColumn = "D1"
            Case objItem Is ToolStripMenuItem_O1 : strColumn = "O1"
            Case objItem Is ToolStripMenuItem_SignalLayer : strColumn = "SignalLayer"
            Case objItem Is ToolStripMenuItem_RefLayer1 : strColumn = "RefLayer1"
            Case objItem Is ToolStripMenuItem_RefLayer2 : strColumn = "RefLayer2"
        End Select
        _regApplicationSettings.SetAppSettingValue("dvgStruct_Column_Enabled_" & strColumn, objItem.Checked.ToString())
        RefreshStructuresGrid(0)
    End Sub

#End Region

End Class
