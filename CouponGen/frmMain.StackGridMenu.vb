' Drives the stackup grid on the main form: context-menu commands change the selected layer's
' type, insert a layer above or below it, remove it, or open structure selection, while paint,
' mouse and key handlers keep the grid's look and selection in step. The selected layer number
' lives in _intCurrentSelectedStackLayer. It is written by the selection-changed, mouse-down and
' double-click handlers and read by the layer-editing commands, so a command acts on whatever
' layer the last selection left there. A layer edit changes _stackUpData and renumbers the layers,
' reloads dgvStack and reselects a row, then brings impedance structure layer or ID numbers in
' line, marks _CEngineRef.DataHasChanged and calls ReGenerate. Layer rows, whose first cell holds
' a layer number, alternate with rows whose first cell is empty, so moving by one layer means
' moving two grid rows.
Option Explicit On
Option Strict On

Imports System.Drawing.Drawing2D
Imports System.Runtime.CompilerServices
Imports ApplicationSettings
Imports ControlledImpedanceStructures
Imports CouponEngine.MConstants_MISC
Imports StackLayerData
Imports StringTools
Imports CouponEngine
Imports StackLayerData.CConstants


Imports SI_ImageControl_DLL


Partial Public Class frmMain
    Inherits System.Windows.Forms.Form


#Region "stackup Grid reference sub procedures"

    ''' <summary>
    ''' Structure IDs are renumbered before the grid reloads so the grid shows the new numbering;
    ''' the engine is then flagged changed ahead of ReGenerate, and the drawing surface is
    ''' invalidated last so it repaints from the regenerated data.
    ''' </summary>
    Private Sub StructuresGrid_ApplyUpdateChanges(intRowToBeHighlighted As Integer)
        _impedanceStructures.ReAssign_Structure_ID_Numbers()
        RefreshStructuresGrid(intRowToBeHighlighted)
        _CEngineRef.DataHasChanged = True
        ReGenerate()
        InvalidateGraphics()
    End Sub

    ''' <summary>
    ''' Does the same renumbering and grid refresh but leaves DataHasChanged, generation and the
    ''' drawing surface untouched.
    ''' </summary>
    Private Sub StructuresGrid_ApplyUpdateChanges_NoGeneration(intRowToBeHighlighted As Integer)
        _impedanceStructures.ReAssign_Structure_ID_Numbers()
        RefreshStructuresGrid(intRowToBeHighlighted)
    End Sub

#End Region


#Region "Context menu item events"

    ''' <summary>
    ''' Switches the selected layer to Signal. In the Delta-L 4 style the request is
    ''' refused with a fading message at the cursor.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_SwitchLayerTo_Signal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_SwitchLayerTo_Signal.Click
        ' The refusal exits before anything is read or changed, and the message is placed at the
        ' current screen cursor position.
        If _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
            Display_FadeMessageBox(_locStringResource.GetString("STR_MIXED_LAYERS_ONLY_DELTAL4"), Cursor.Position.X, Cursor.Position.Y, True)
            Exit Sub
        End If

        Dim eCurrentLayerType As CConstants.eLAYERTYPE
        Dim eTargetLayerType As CConstants.eLAYERTYPE

        eCurrentLayerType = _stackUpData.GetLayerType_ByNumber(_intCurrentSelectedStackLayer)
        eTargetLayerType = CConstants.eLAYERTYPE.SIGNAL

        ' Choosing Signal on a layer that is already Signal does nothing at all, not even a grid
        ' reload.
        If eCurrentLayerType <> eTargetLayerType Then

            Dim blnStructuresOnLayer As Boolean
            Dim arrStructures As ArrayList
            Dim strMessage As String
            Dim messageBox As CustomMessageBox
            Dim mSelectedRowIndex As Integer

            blnStructuresOnLayer = False
            arrStructures = _impedanceStructures.GetStructuresOnLayer(_intCurrentSelectedStackLayer)

            If arrStructures.Count > 0 Then blnStructuresOnLayer = True

            strMessage = GetLayerSwitching_MessageString(peCurrentLayerType:=eCurrentLayerType, peTargetLayerType:=eTargetLayerType)

            ' Confirmation is asked only when the layer holds structures and the transition has
            ' warning text. Plane to Signal has a warning, but Mixed to Signal gets an empty
            ' string, so a Mixed layer switches at once and its structures keep their generation
            ' flags.
            If blnStructuresOnLayer AndAlso strMessage <> "" Then
                messageBox = New CustomMessageBox(strMessage, MessageBoxButtons.YesNo)
                ' On Yes the structures stay in the list but are flagged not to be generated, and
                ' only then does the type change. On No neither the layer nor the structures
                ' change, yet the grid reload and ReGenerate below still run.
                If messageBox.ShowDialog() = DialogResult.Yes Then
                    For Each mStructure As ControlledImpedanceStructures.CStructure In arrStructures
                        mStructure.ToBeGenerated = False
                    Next
                    _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, CConstants.eMixedLayerProcessing.NotMixedLayer)
                End If
            Else
                _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, CConstants.eMixedLayerProcessing.NotMixedLayer)
            End If

            ' The row index is taken before LoadStackInDataGrid rebuilds the rows and is
            ' reselected afterwards, so the highlight stays at the same grid position.
            ' SelectedRows(0) requires a selected row when the menu item is used.
            mSelectedRowIndex = dgvStack.SelectedRows(0).Index

            LoadStackInDataGrid()
            dgvStack.Rows(mSelectedRowIndex).Selected = True

            _CEngineRef.DataHasChanged = True
            ReGenerate()
            ' Runs last, after the stack and the regenerated data both reflect the new layer type.
            CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(False)
        End If
    End Sub

    ''' <summary>
    ''' Same flow as the Signal switch but with no coupon-style restriction. Signal to Plane warns
    ''' when structures exist, Mixed to Plane uses the separate mixed warning text, and on Yes the
    ''' structures are flagged not to be generated rather than removed.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_SwitchLayerTo_Plane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_SwitchLayerTo_Plane.Click
        Dim eCurrentLayerType As CConstants.eLAYERTYPE
        Dim eTargetLayerType As CConstants.eLAYERTYPE

        eCurrentLayerType = _stackUpData.GetLayerType_ByNumber(_intCurrentSelectedStackLayer)
        eTargetLayerType = CConstants.eLAYERTYPE.PLANE

        If eCurrentLayerType <> eTargetLayerType Then
            Dim blnStructuresOnLayer As Boolean
            Dim arrStructures As ArrayList
            Dim strMessage As String
            Dim messageBox As CustomMessageBox
            Dim mSelectedRowIndex As Integer

            blnStructuresOnLayer = False
            arrStructures = _impedanceStructures.GetStructuresOnLayer(_intCurrentSelectedStackLayer)

            If arrStructures.Count > 0 Then blnStructuresOnLayer = True

            strMessage = GetLayerSwitching_MessageString(peCurrentLayerType:=eCurrentLayerType, peTargetLayerType:=eTargetLayerType)

            If blnStructuresOnLayer AndAlso strMessage <> "" Then
                messageBox = New CustomMessageBox(strMessage, MessageBoxButtons.YesNo)

                If messageBox.ShowDialog() = DialogResult.Yes Then
                    For Each mStructure As ControlledImpedanceStructures.CStructure In arrStructures
                        mStructure.ToBeGenerated = False
                    Next
                    _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, CConstants.eMixedLayerProcessing.NotMixedLayer)
                End If
            Else
                _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, CConstants.eMixedLayerProcessing.NotMixedLayer)
            End If

            mSelectedRowIndex = dgvStack.SelectedRows(0).Index

            LoadStackInDataGrid()
            dgvStack.Rows(mSelectedRowIndex).Selected = True
            _CEngineRef.DataHasChanged = True
            ReGenerate()
            CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(False)
        End If
    End Sub


    ''' <summary>
    ''' Converts every layer through the stackup in one call; unlike the single-layer switches it
    ''' reloads no grid and does not regenerate, leaving both to the caller.
    ''' </summary>
    Private Sub SwitchAllLayersToMixed_Style1M_and_DeltaL4()
        _stackUpData.ChangeAllLayersToMixed()
    End Sub

    ''' <summary>
    ''' Also runs when the layer is already Mixed but with the other processing mode, so
    ''' Mixed-as-Signal can become Mixed-as-Plane; only an identical type and mode is skipped.
    ''' </summary>
    Private Sub SwitchSelected_LayerTo_Mixed(peTargetMixedMode As CConstants.eMixedLayerProcessing)
        '01/10/2014 ADD mixed processing as either signal or plane
        Dim eCurrentLayerType As CConstants.eLAYERTYPE
        Dim eTargetLayerType As CConstants.eLAYERTYPE

        eCurrentLayerType = _stackUpData.GetLayerType_ByNumber(_intCurrentSelectedStackLayer)
        eTargetLayerType = CConstants.eLAYERTYPE.MIXED

        If eCurrentLayerType <> eTargetLayerType OrElse
            (eCurrentLayerType = CConstants.eLAYERTYPE.MIXED AndAlso
             _stackUpData.GetLayer_MixedProcessingMode_ByNumber(_intCurrentSelectedStackLayer) <> peTargetMixedMode) _
            Then

            Dim blnStructuresOnLayer As Boolean
            Dim arrStructures As ArrayList
            Dim strMessage As String
            Dim messageBox As CustomMessageBox
            Dim mSelectedRowIndex As Integer

            blnStructuresOnLayer = False
            arrStructures = _impedanceStructures.GetStructuresOnLayer(_intCurrentSelectedStackLayer)

            If arrStructures.Count > 0 Then blnStructuresOnLayer = True

            ' GetLayerSwitching_MessageString returns an empty string for every transition whose
            ' target is MIXED, Mixed to Mixed included, so the change takes the Else branch below
            ' and the structures on the layer are left as they are.
            strMessage = GetLayerSwitching_MessageString(peCurrentLayerType:=eCurrentLayerType, peTargetLayerType:=eTargetLayerType)
            If blnStructuresOnLayer AndAlso strMessage <> "" Then
                messageBox = New CustomMessageBox(strMessage, MessageBoxButtons.YesNo)
                If messageBox.ShowDialog() = DialogResult.Yes Then
                    For Each mStructure As ControlledImpedanceStructures.CStructure In arrStructures
                        _impedanceStructures.StructuresUsedList.Remove(mStructure)
                    Next
                    ' peTargetMixedMode is passed through so the stackup records whether the mixed
                    ' layer is processed as signal or as plane.
                    _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, peTargetMixedMode)
                End If
            Else
                _stackUpData.ChangeLayerType(_intCurrentSelectedStackLayer, eTargetLayerType, peTargetMixedMode)
            End If

            mSelectedRowIndex = dgvStack.SelectedRows(0).Index

            LoadStackInDataGrid()
            dgvStack.Rows(mSelectedRowIndex).Selected = True
            _CEngineRef.DataHasChanged = True
            ReGenerate()
            CheckAndReportForValidReferencePlanesForAllStructures_All_Other_Styles(False)
        End If
    End Sub

    ''' <summary>
    ''' Only styles 1M and Delta-L 4 respond to this item, and both use signal
    ''' processing. In any other style the click does nothing.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_SwitchLayerTo_Mixed_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_SwitchLayerTo_Mixed.Click
        If _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE1M Then
            SwitchSelected_LayerTo_Mixed(peTargetMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsSignal)
            ZoomExtents()
        ElseIf _CEngineRef.Current_Coupon_Style_Used = MConstants_MISC.eCOUPONSTYLE.STYLE_ATLAS_DELTA_L4_FINAL Then
            SwitchSelected_LayerTo_Mixed(peTargetMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsSignal)
            ZoomExtents()
        End If

    End Sub

    ''' <summary>
    ''' These two items set the mode explicitly and, unlike the plain Mixed item, do not check the
    ''' coupon style.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsSignal.Click
        SwitchSelected_LayerTo_Mixed(peTargetMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsSignal)
        ZoomExtents()
    End Sub

    Private Sub ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_SwitchLayerTo_Mixed_ProcessedAsPlane.Click
        SwitchSelected_LayerTo_Mixed(peTargetMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsPlane)
        ZoomExtents()
    End Sub

    ''' <summary>
    ''' The stack is changed and the grid reloaded inside InsertLayer_Into_Stack_Above. Only after
    ''' the OK-only notice closes are structure layer numbers shifted, the structures grid refreshed
    ''' and the coupon regenerated.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Signal.Click
        Dim intNewLayer As Integer
        Dim CustMessBox As CustomMessageBox

        intNewLayer = InsertLayer_Into_Stack_Above(CConstants.eLAYERTYPE.SIGNAL)
        CustMessBox = New CustomMessageBox(_locStringResource.GetString("STR_ALTERING_STACK_INVALIDATE_STRUCTURES"), MessageBoxButtons.OK)
        CustMessBox.ShowDialog()
        ' intNewLayer is the number returned for the inserted layer, used so structure layer
        ' numbers can be shifted to match the renumbered stack; the structures grid then reloads
        ' with row 0 highlighted.
        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewLayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    Private Sub ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Plane.Click
        Dim intNewLayer As Integer
        Dim CustMessBox As CustomMessageBox

        intNewLayer = InsertLayer_Into_Stack_Above(CConstants.eLAYERTYPE.PLANE)
        CustMessBox = New CustomMessageBox(_locStringResource.GetString("STR_ALTERING_STACK_INVALIDATE_STRUCTURES"), MessageBoxButtons.OK)
        CustMessBox.ShowDialog()
        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewLayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    ''' <summary>
    ''' For Mixed layers the notice appears before the insert, whereas the Signal and Plane
    ''' above-inserts show it after; the below-inserts show no notice.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsSignal.Click
        Dim CustMessBox As CustomMessageBox

        CustMessBox = New CustomMessageBox(_locStringResource.GetString("STR_ALTERING_STACK_INVALIDATE_STRUCTURES"), MessageBoxButtons.OK)
        CustMessBox.ShowDialog()
        InsertMixedLayer_Above(peMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsSignal)
    End Sub
    Private Sub ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_AboveCurrentLayer_Mixed_ProcessedAsPlane.Click
        Dim CustMessBox As CustomMessageBox

        CustMessBox = New CustomMessageBox(_locStringResource.GetString("STR_ALTERING_STACK_INVALIDATE_STRUCTURES"), MessageBoxButtons.OK)
        CustMessBox.ShowDialog()
        InsertMixedLayer_Above(peMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsPlane)
    End Sub

    ''' <summary>
    ''' Shared tail of both Mixed above-inserts. peMixedMode is passed through so the new layer is
    ''' created as ProcessAsSignal or ProcessAsPlane, then structure layer numbers follow the
    ''' insert.
    ''' </summary>
    Private Sub InsertMixedLayer_Above(peMixedMode As CConstants.eMixedLayerProcessing)
        Dim intNewLayer As Integer
        intNewLayer = InsertLayer_Into_Stack_Above(peLayerType:=CConstants.eLAYERTYPE.MIXED, peMixedMode:=peMixedMode)

        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewLayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    ''' <summary>
    ''' Below-inserts go straight from the stack change to shifting structure layer numbers and
    ''' regenerating, with no notice.
    ''' </summary>
    Private Sub ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Signal.Click
        Dim intNewLayer As Integer

        intNewLayer = InsertLayer_Into_Stack_Below(CConstants.eLAYERTYPE.SIGNAL)
        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewLayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    Private Sub ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Plane.Click
        Dim intNewLayer As Integer

        intNewLayer = InsertLayer_Into_Stack_Below(CConstants.eLAYERTYPE.PLANE)
        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewLayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    Private Sub ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsSignal.Click
        InsertMixedLayer_Below(peMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsSignal)
    End Sub
    Private Sub ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_InsertLayer_BelowCurrentLayer_Mixed_ProcessedAsPlane.Click
        InsertMixedLayer_Below(peMixedMode:=CConstants.eMixedLayerProcessing.ProcessAsPlane)
    End Sub

    ''' <summary>
    ''' Shared tail of both Mixed below-inserts, mirroring InsertMixedLayer_Above with the new layer
    ''' placed after the selected one.
    ''' </summary>
    Private Sub InsertMixedLayer_Below(peMixedMode As CConstants.eMixedLayerProcessing)
        Dim intNewlayer As Integer
        intNewlayer = InsertLayer_Into_Stack_Below(peLayerType:=CConstants.eLAYERTYPE.MIXED, peMixedMode:=peMixedMode)

        _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Add(intNewlayer)
        RefreshStructuresGrid(0)
        ReGenerate()
    End Sub

    Private Sub ContextMenuStrip_Stack_RemoveLayer_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_RemoveLayer.Click
        Dim intOldIndexRow As Integer
        Dim intLayerNumberDeleted As Integer

        ' Captured before removal because Remove_Selected_Layer reloads the grid and moves the
        ' selection.
        intOldIndexRow = dgvStack.SelectedRows(0).Index
        intLayerNumberDeleted = Remove_Selected_Layer()

        ' Remove_Selected_Layer leaves through Exit Function on Cancel without assigning a result,
        ' so it returns 0 and nothing below runs; only a completed removal reaches the
        ' renumbering.
        If intLayerNumberDeleted > 0 Then

            ' Structure layer numbers are shifted for the deleted layer before IDs are renumbered,
            ' so the structures grid refreshed below reflects the stack after the delete.
            _impedanceStructures.ReAssign_Structure_Layer_Numbers_After_Layer_Delete(intLayerNumberDeleted)
            _impedanceStructures.ReAssign_Structure_ID_Numbers()
            LoadStackInDataGrid()
            ' Selects the row two above the old one, the previous layer row. When the removed
            ' layer was on row 0, the selection set by Remove_Selected_Layer is kept.
            If intOldIndexRow > 0 Then dgvStack.Rows(intOldIndexRow - 2).Selected = True

            RefreshStructuresGrid(0)
            _CEngineRef.DataHasChanged = True
            ReGenerate()
            _graphicsSurface.Invalidate()
        End If
    End Sub

    Private Sub ContextMenuStrip_Stack_AddImpedanceStructure_Click(sender As Object, e As EventArgs) Handles ContextMenuStrip_Stack_AddImpedanceStructure.Click
        ' Opens the same structure selection form that a double-click opens on a Signal or Mixed
        ' row.
        Display_Impedance_Structures_Selection_Form()
    End Sub

    ''' <summary>
    ''' Maps a current/target layer-type pair to the confirmation text shown when structures sit on
    ''' the layer, where an empty result means switch without asking. Signal to Plane and Plane to
    ''' Signal both return the STR_STRUCTURES_EXIST_ON_LAYER_WARNING_SIG_TO_PLANE text, and Mixed to
    ''' Plane returns the MIXED_TO_ANY text. Any pair ending in Mixed, Mixed to Signal and any
    ''' same-type pair return an empty string.
    ''' </summary>
    Private Function GetLayerSwitching_MessageString(peCurrentLayerType As CConstants.eLAYERTYPE,
                                                     peTargetLayerType As CConstants.eLAYERTYPE) As String
        Dim strMessage As String

        strMessage = ""

        Select Case peCurrentLayerType
            Case CConstants.eLAYERTYPE.SIGNAL
                Select Case peTargetLayerType
                    Case CConstants.eLAYERTYPE.PLANE
                        strMessage = _locStringResource.GetString("STR_STRUCTURES_EXIST_ON_LAYER_WARNING_SIG_TO_PLANE")
                    Case CConstants.eLAYERTYPE.MIXED
                        strMessage = ""
                End Select
            Case CConstants.eLAYERTYPE.PLANE
                Select Case peTargetLayerType
                    Case CConstants.eLAYERTYPE.SIGNAL
                        strMessage = _locStringResource.GetString("STR_STRUCTURES_EXIST_ON_LAYER_WARNING_SIG_TO_PLANE")
                    Case CConstants.eLAYERTYPE.MIXED
                        strMessage = ""
                End Select
            Case CConstants.eLAYERTYPE.MIXED
                Select Case peTargetLayerType
                    Case CConstants.eLAYERTYPE.SIGNAL
                        strMessage = ""
                    Case CConstants.eLAYERTYPE.PLANE
                        strMessage = _locStringResource.GetString("STR_STRUCTURES_EXIST_ON_LAYER_WARNING_MIXED_TO_ANY")
                End Select
        End Select

        Return strMessage
    End Function

    ''' <summary>
    ''' Inserts a new layer directly above the selected one and returns its number. peMixedMode must
    ''' be NotMixedLayer for Signal and Plane, and ProcessAsSignal or ProcessAsPlane for Mixed. The
    ''' new CLayer takes the selected layer's number and is inserted at the selected layer's list
    ''' index, pushing that layer one place down.
    ''' </summary>
    Private Function InsertLayer_Into_Stack_Above(peLayerType As CConstants.eLAYERTYPE,
                                                  Optional peMixedMode As CConstants.eMixedLayerProcessing =
                                                      CConstants.eMixedLayerProcessing.NotMixedLayer) As Integer

        'peMixedMode must be NotMixedLayer if adding a layer that is not Mixed,
        'AND peMixedMode must be ProcessAsSignal OR ProcessAsPlane IF peLayerType=Mixed

        Dim intCurrentIndex As Integer
        Dim intLowestLayerNumber As Integer
        Dim mLayerToInsert As CLayer
        Dim intNewLayerIndex As Integer
        Dim iInsertedLayerNumber As Integer

        intCurrentIndex = -1
        intNewLayerIndex = -1

        ' Finds the selected layer by its number rather than by grid row, so the number in
        ' _intCurrentSelectedStackLayer must be present in LayersList.
        For J = 0 To _stackUpData.LayersList.Count - 1
            If _stackUpData.LayersList(J).LayerNumber = _intCurrentSelectedStackLayer Then
                intCurrentIndex = J
                Exit For
            End If
        Next

        intNewLayerIndex = intCurrentIndex

        ' Read before the insert, so UpdateLayerNumbers gets the stack's original starting number
        ' even when the new layer goes in at index 0.
        intLowestLayerNumber = _stackUpData.LayersList(0).LayerNumber

        mLayerToInsert = New CLayer(_intCurrentSelectedStackLayer, peLayerType, peMixedMode, False)
        ' Read before renumbering, so the result equals the selected number. Example: selecting
        ' layer 3 at list index 2 inserts at index 2 and returns 3.
        iInsertedLayerNumber = mLayerToInsert.LayerNumber

        _stackUpData.LayersList.Insert(intNewLayerIndex, mLayerToInsert)

        ''Increment the layer numbers
        _stackUpData.UpdateLayerNumbers(intLowestLayerNumber)
        ' The insert handlers do not set DataHasChanged themselves, so it is set here.
        _CEngineRef.DataHasChanged = True
        Dim mSelectedRowIndex As Integer
        mSelectedRowIndex = dgvStack.SelectedRows(0).Index

        LoadStackInDataGrid()
        ' Reselecting the same index after the reload keeps the highlight at the same grid
        ' position.
        dgvStack.Rows(mSelectedRowIndex).Selected = True
        Return iInsertedLayerNumber
    End Function

    ''' <summary>
    ''' Works like InsertLayer_Into_Stack_Above but inserts at the next list index, so the new layer
    ''' follows the selected one.
    ''' </summary>
    Private Function InsertLayer_Into_Stack_Below(peLayerType As CConstants.eLAYERTYPE,
                                                  Optional peMixedMode As CConstants.eMixedLayerProcessing = CConstants.eMixedLayerProcessing.NotMixedLayer) As Integer

        'peMixedMode must be NotMixedLayer if adding a layer that is not Mixed,
        'AND peMixedMode must be ProcessAsSignal OR ProcessAsPlane IF peLayerType=Mixed

        Dim intCurrentIndex As Integer
        Dim intLowestLayerNumber As Integer
        Dim mLayerToInsert As CLayer
        Dim intNewLayerIndex As Integer
        Dim iInsertedLayerNumber As Integer

        intCurrentIndex = -1
        intNewLayerIndex = -1

        For J = 0 To _stackUpData.LayersList.Count - 1
            If _stackUpData.LayersList(J).LayerNumber = _intCurrentSelectedStackLayer Then
                intCurrentIndex = J
                Exit For
            End If
        Next

        intNewLayerIndex = intCurrentIndex + 1
        intLowestLayerNumber = _stackUpData.LayersList(0).LayerNumber

        mLayerToInsert = New CLayer(_intCurrentSelectedStackLayer, peLayerType, peMixedMode, False)
        ' The selected number plus one, taken before renumbering. Example: selecting layer 3 at
        ' index 2 inserts at index 3 and returns 4.
        iInsertedLayerNumber = mLayerToInsert.LayerNumber + 1
        _stackUpData.LayersList.Insert(intNewLayerIndex, mLayerToInsert)

        ''Increment the layer numbers
        _stackUpData.UpdateLayerNumbers(intLowestLayerNumber)
        _CEngineRef.DataHasChanged = True
        Dim mSelectedRowIndex As Integer
        mSelectedRowIndex = dgvStack.SelectedRows(0).Index

        LoadStackInDataGrid()
        ' Adding 2 moves the highlight one layer row down, onto the inserted layer, because layer
        ' rows are two grid rows apart.
        dgvStack.Rows(mSelectedRowIndex + 2).Selected = True

        Return iInsertedLayerNumber
    End Function

    ''' <summary>
    ''' Removes the selected layer and the structures on it and returns the layer's number from
    ''' before renumbering, or 0 when the user cancels the warning. Whether the warning appears
    ''' depends on the application setting read below.
    ''' </summary>
    Private Function Remove_Selected_Layer() As Integer
        Dim intCurrentCurrentLayerNumber As Integer
        Dim blnCancel As Boolean

        Dim intCurrentIndex As Integer
        Dim intLowestLayerNumber As Integer

        intCurrentCurrentLayerNumber = _intCurrentSelectedStackLayer
        blnCancel = False

        intCurrentIndex = -1

        For J = 0 To _stackUpData.LayersList.Count - 1
            If _stackUpData.LayersList(J).LayerNumber = _intCurrentSelectedStackLayer Then
                intCurrentIndex = J
                Exit For
            End If
        Next

        Dim arrStructuresOnLayer As ArrayList

        arrStructuresOnLayer = _impedanceStructures.GetStructuresOnLayer(_intCurrentSelectedStackLayer)
        If arrStructuresOnLayer.Count > 0 Then

            Dim strDisplayDeleteWarning As String
            strDisplayDeleteWarning = _regApplicationSettings.GetAppSettingValue("Display_Structure_Delete_Warning_On_Layer_Delete")

            strDisplayDeleteWarning = strDisplayDeleteWarning.ToUpper

            Dim blnDisplayDeleteWarning As Boolean
            blnDisplayDeleteWarning = True

            ' Only the exact texts TRUE or FALSE, in any letter case, are honoured; any other
            ' value leaves the warning on, so the user is asked first.
            If strDisplayDeleteWarning = "FALSE" OrElse strDisplayDeleteWarning = "TRUE" Then
                blnDisplayDeleteWarning = CBool(strDisplayDeleteWarning)
            End If

            If blnDisplayDeleteWarning = True Then
                Dim mCustMsgBox As frmMsgBoxCheck
                Dim dResults As DialogResult
                mCustMsgBox = New frmMsgBoxCheck(_locStringResource.GetString("STR_STACK_DELETING_LAYER_WILL_DELETE_STRUCTURES"), frmMsgBoxCheck.eMESSAGE_TYPE.STRUCTURES_WILL_BE_DELETED_ON_LAYER_DELETE)
                dResults = mCustMsgBox.ShowDialog

                ' OK and Yes remove the layer's structures from StructuresUsedList. Cancel leaves
                ' before anything changes, with the result still 0. Any other result removes the
                ' layer but keeps its structures in the list.
                Select Case dResults
                    Case DialogResult.OK, DialogResult.Yes
                        For Each mStructure As ControlledImpedanceStructures.CStructure In arrStructuresOnLayer
                            _impedanceStructures.StructuresUsedList.Remove(mStructure)
                        Next
                    Case DialogResult.Cancel
                        blnCancel = True
                        Exit Function
                End Select

            Else
                ' With the warning turned off, the structures on the layer are removed without
                ' asking.
                For Each mStructure As ControlledImpedanceStructures.CStructure In arrStructuresOnLayer
                    _impedanceStructures.StructuresUsedList.Remove(mStructure)
                Next
            End If
        End If

        If blnCancel = False Then
            ' Read before removal, so renumbering keeps the stack's starting number even when the
            ' removed layer was the first one.
            intLowestLayerNumber = _stackUpData.LayersList(0).LayerNumber

            _stackUpData.LayersList.RemoveAt(intCurrentIndex)

            ' Renumbering and the grid reload happen only while layers remain; removing the only
            ' layer leaves the grid as it was.
            If _stackUpData.LayersList.Count > 0 Then

                'Increment the layer numbers
                _stackUpData.UpdateLayerNumbers(intLowestLayerNumber)

                Dim mSelectedRowIndex As Integer
                Dim intHighestRowIndex As Integer

                mSelectedRowIndex = dgvStack.SelectedRows(0).Index

                LoadStackInDataGrid()

                intHighestRowIndex = dgvStack.Rows.Count - 1
                ' The old index can lie past the end after the bottom layer goes, so it is clamped
                ' to the last row. Example: with 9 rows left and old index 10, row 8 is selected.
                If mSelectedRowIndex > intHighestRowIndex Then mSelectedRowIndex = intHighestRowIndex
                dgvStack.Rows(mSelectedRowIndex).Selected = True
            Else
                Dim intCount As Integer
                intCount = _stackUpData.LayersList.Count
            End If


        End If

        ' This is the number captured on entry, from before renumbering, which callers use to
        ' shift structure layer numbers.
        Return intCurrentCurrentLayerNumber


    End Function

    ''' <summary>
    ''' Custom painting happens only while some row is selected, because the highlight test reads
    ''' SelectedRows(0). Column 1 of a layer row gets a copper signal, plane or mixed bitmap, with
    ''' the highlight version for the selected row, and rows whose first cell is empty get the
    ''' prepreg bitmap.
    ''' </summary>
    Private Sub dgvStack_CellPainting(sender As Object, e As DataGridViewCellPaintingEventArgs) Handles dgvStack.CellPainting
        If dgvStack.SelectedRows.Count <> 0 Then
            ' Every cell is first cleared to the window colour; cells not marked Handled are then
            ' drawn over by the grid's default painting.
            e.Graphics.FillRectangle(SystemBrushes.Window, e.CellBounds)
            ' The image rectangle starts one pixel below the cell top and is one pixel shorter,
            ' leaving a one-pixel strip of window colour above each image.
            Dim rec As New Rectangle(e.CellBounds.Left, e.CellBounds.Top + 1, e.CellBounds.Width, e.CellBounds.Height - 1)
            ' Header cells have RowIndex -1 and keep their default painting.
            If e.RowIndex >= 0 Then
                Dim strLayerNumber As String = dgvStack.Rows(e.RowIndex).Cells(0).Value.ToString
                If String.IsNullOrEmpty(strLayerNumber) = False Then
                    Dim iLayerNumber As Integer = CInt(strLayerNumber)
                    ' The first cell's layer number is used to look up the layer type from the
                    ' engine's stackup.
                    Dim eCurrentLayerType As CConstants.eLAYERTYPE = _CEngineRef.StackupRef.GetLayerType_ByNumber(iLayerNumber)
                    If e.ColumnIndex = 1 Then
                        Select Case eCurrentLayerType
                            Case CConstants.eLAYERTYPE.SIGNAL

                                e.Graphics.FillRectangle(SystemBrushes.Window, e.CellBounds)
                                If e.RowIndex = dgvStack.SelectedRows(0).Index Then
                                    e.Graphics.DrawImage(_materialBitmaps.CopperSignal_Highlight, rec)
                                Else
                                    e.Graphics.DrawImage(_materialBitmaps.CopperSignal, rec)
                                End If

                            Case CConstants.eLAYERTYPE.PLANE
                                e.Graphics.FillRectangle(SystemBrushes.Window, e.CellBounds)
                                If e.RowIndex = dgvStack.SelectedRows(0).Index Then
                                    e.Graphics.DrawImage(_materialBitmaps.CopperPlane_Highlight, rec)
                                Else
                                    e.Graphics.DrawImage(_materialBitmaps.CopperPlane, rec)
                                End If

                            Case CConstants.eLAYERTYPE.MIXED
                                e.Graphics.FillRectangle(SystemBrushes.Window, e.CellBounds)
                                If e.RowIndex = dgvStack.SelectedRows(0).Index Then
                                    e.Graphics.DrawImage(_materialBitmaps.CopperMixed_Highlight, rec)
                                Else
                                    e.Graphics.DrawImage(_materialBitmaps.CopperMixed, rec)
                                End If

                        End Select
                        ' Marked Handled only for column 1 of a layer row; the other columns of
                        ' layer rows keep their default painting.
                        e.Handled = True
                        Exit Sub
                    End If
                Else
                    If e.ColumnIndex = 1 Then
                        e.Graphics.FillRectangle(SystemBrushes.Window, e.CellBounds)
                        e.Graphics.DrawImage(_materialBitmaps.Prepreg, rec)
                    End If
                    ' For rows without a layer number every column is marked Handled, so columns
                    ' other than 1 show only the window-colour fill.
                    e.Handled = True
                End If
            End If
        End If
    End Sub

    ''' <summary>
    ''' Selects the clicked row and enables context-menu items to suit the layer under it. Nothing
    ''' happens while _blnStackGridCTRLIsDown is True.
    ''' </summary>
    Private Sub dgvStack_MouseDown(sender As Object, e As MouseEventArgs) Handles dgvStack.MouseDown
        If _blnStackGridCTRLIsDown = False Then
            If dgvStack.RowCount = 0 Then
                ' An empty grid disables the whole menu.
                ContextMenuStrip_Stack.Enabled = False
            Else
                ContextMenuStrip_Stack.Enabled = True
                Dim mCellInfo As DataGridView.HitTestInfo
                mCellInfo = dgvStack.HitTest(e.X, e.Y)

                If mCellInfo.Type = DataGridViewHitTestType.Cell Then
                    ' The clicked row is selected only when a row is already selected; otherwise
                    ' the item states are left as they were.
                    If dgvStack.SelectedRows.Count > 0 Then
                        dgvStack.ClearSelection()

                        dgvStack.Rows(mCellInfo.RowIndex).Selected = True      'This will fire off the selection changed event


                        Dim mSelectedRowIndex As Integer
                        Dim intLayerNumber As Integer

                        mSelectedRowIndex = dgvStack.SelectedRows(0).Index
                        If IsNumeric(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value) = True Then

                            intLayerNumber = CInt(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value)

                            ' Signal layers and mixed layers processed as signal become the
                            ' current layer and allow adding impedance structures. Plane layers
                            ' allow insert, switch and remove but not structures, and their
                            ' current layer comes from the SelectionChanged event fired above. A
                            ' layer that passes neither test keeps the item states from the
                            ' previous click.
                            If _CEngineRef.IsSignalLayer(intLayerNumber) = True OrElse
                            _CEngineRef.IsMixedLayerProcessedAsSignal(intLayerNumber) = True Then
                                _intCurrentSelectedStackLayer = CInt(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value)
                                _CEngineRef.CurrentLayerOnView = _intCurrentSelectedStackLayer
                                _graphicsSurface.CurrentLayerOnView = _intCurrentSelectedStackLayer
                                ContextMenuStrip_Stack_InsertLayer.Enabled = True
                                ContextMenuStrip_Stack_SwitchLayerTo.Enabled = True
                                ContextMenuStrip_Stack_RemoveLayer.Enabled = True
                                ContextMenuStrip_Stack_AddImpedanceStructure.Enabled = True
                                ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Enabled = True
                            ElseIf _CEngineRef.IsPlaneLayer(intLayerNumber) = True Then
                                ContextMenuStrip_Stack_InsertLayer.Enabled = True
                                ContextMenuStrip_Stack_SwitchLayerTo.Enabled = True
                                ContextMenuStrip_Stack_RemoveLayer.Enabled = True
                                ContextMenuStrip_Stack_AddImpedanceStructure.Enabled = False
                                ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Enabled = False
                            End If

                            ' The outermost layers, 1 and NumberOfLayers, cannot have their text
                            ' inverted.
                            If intLayerNumber = 1 OrElse intLayerNumber = _CEngineRef.NumberOfLayers Then
                                ContextMenuStrip_Stack_InvertThisLayersText.Enabled = False
                            Else
                                ContextMenuStrip_Stack_InvertThisLayersText.Enabled = True
                            End If
                        Else
                            ' A row without a numeric layer number, one of the rows between
                            ' layers, disables the layer commands.
                            ContextMenuStrip_Stack_InsertLayer.Enabled = False
                            ContextMenuStrip_Stack_SwitchLayerTo.Enabled = False
                            ContextMenuStrip_Stack_RemoveLayer.Enabled = False
                            ContextMenuStrip_Stack_AddImpedanceStructure.Enabled = False
                            ContextMenuStrip_Stack_AddImpedanceStructure_FromSi.Enabled = False
                        End If
                    End If
                End If
            End If
        End If
    End Sub

    Private Sub dgvStack_MouseDoubleClick(sender As Object, e As MouseEventArgs) Handles dgvStack.MouseDoubleClick
        If dgvStack.SelectedRows.Count >= 1 Then
            Dim mSelectedRowIndex As Integer
            mSelectedRowIndex = dgvStack.SelectedRows(0).Index
            ' Reset to 0 first, so double-clicking a row without a layer number leaves 0 as the
            ' current layer.
            _intCurrentSelectedStackLayer = 0
            If IsNumeric(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value) = True Then
                _intCurrentSelectedStackLayer = CInt(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value)
                _CEngineRef.CurrentLayerOnView = _intCurrentSelectedStackLayer
                _graphicsSurface.CurrentLayerOnView = _intCurrentSelectedStackLayer
            End If

            Dim eLayerType As CConstants.eLAYERTYPE
            eLayerType = _CEngineRef.StackupRef.GetLayerType_ByNumber(_intCurrentSelectedStackLayer)

            ' AndAlso binds tighter than Or, so this reads SIGNAL Or (MIXED AndAlso number > 0),
            ' and the greater-than-zero check applies only to the Mixed test.
            If eLayerType = CConstants.eLAYERTYPE.SIGNAL Or eLayerType = CConstants.eLAYERTYPE.MIXED AndAlso _intCurrentSelectedStackLayer > 0 Then
                Display_Impedance_Structures_Selection_Form()
            End If
        End If
    End Sub

    Private Sub dgvStack_SelectionChanged(sender As Object, e As EventArgs) Handles dgvStack.SelectionChanged
        Dim strModule As String = Me.GetType().Name
        Dim strProc As String = System.Reflection.MethodBase.GetCurrentMethod().Name

        ' Selection changes are ignored while _blnStackDataGridInitialising is True.
        If _blnStackDataGridInitialising = False Then

            If dgvStack.SelectedRows.Count >= 1 Then
                Dim mSelectedRowIndex As Integer
                mSelectedRowIndex = dgvStack.SelectedRows(0).Index
                ' A row without a numeric layer number sets the current layer to 0 but leaves
                ' CurrentLayerOnView unchanged on the engine and the drawing surface.
                _intCurrentSelectedStackLayer = 0

                If IsNumeric(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value) = True Then
                    _intCurrentSelectedStackLayer = CInt(dgvStack.Rows(mSelectedRowIndex).Cells(0).Value)
                    _CEngineRef.CurrentLayerOnView = _intCurrentSelectedStackLayer
                    _graphicsSurface.CurrentLayerOnView = _intCurrentSelectedStackLayer
                End If

                Dim strStructureCount As String = dgvStack.Rows(mSelectedRowIndex).Cells(2).Value.ToString
                ' The structures grid reloads with row 0 highlighted, and the surface repaints for
                ' the layer now in view.
                RefreshStructuresGrid(0)
                _graphicsSurface.Invalidate()
            End If
        End If
    End Sub

    Private Sub dgvStack_KeyDown(sender As Object, e As KeyEventArgs) Handles dgvStack.KeyDown
        ' Up and Down move the current cell two rows, from one layer row to the next, keeping the
        ' column, and a move that would leave the grid is dropped. Example: with rows 0 to 6, Down
        ' from row 4 goes to 6 because 4 < 5, Down from 6 is ignored, Up from 1 is ignored and Up
        ' from 2 goes to 0.
        Select Case e.KeyCode
            Case Keys.Up
                e.Handled = True
                If dgvStack.CurrentRow.Index > 1 Then dgvStack.CurrentCell = dgvStack.Rows(dgvStack.CurrentRow.Index - 2).Cells(dgvStack.CurrentCell.ColumnIndex)
            Case Keys.Down
                e.Handled = True
                If dgvStack.CurrentRow.Index < dgvStack.Rows.Count - 2 Then dgvStack.CurrentCell = dgvStack.Rows(dgvStack.CurrentRow.Index + 2).Cells(dgvStack.CurrentCell.ColumnIndex)
            Case Keys.Left
                ' Left and Right are swallowed, so the current column does not change from the
                ' keyboard.
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.Right
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.ControlKey
                ' Ctrl is handed to ControlKeyDown and not passed on to the grid; Shift has an
                ' empty case and gets no special handling.
                ControlKeyDown()
                e.Handled = True
                e.SuppressKeyPress = True
            Case Keys.ShiftKey

        End Select

    End Sub

#End Region

End Class
