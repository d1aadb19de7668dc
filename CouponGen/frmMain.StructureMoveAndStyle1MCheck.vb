' Part of the main form that handles actions on the structures grid: moving selected structures
' one place up or down within their signal layer in the used-structure list, opening the parameter
' editor for the selected structure, and building the colour-coded Style 1M validation report.
' Grid rows are linked to structures through the Structure_ID in cell 3, which is looked up in
' _impedanceStructures, and after each change the grid is refreshed with a row index. The
' validation function walks the used-structure list in order and checks only the structures marked
' to be generated, against the layer kinds that _CEngineRef reports. It appends lines to the
' shared report dialog's rich text box, sets the dialog title, and returns whether every checked
' structure passed.
Option Strict Off
Option Explicit On

Imports CouponEngine
Imports ControlledImpedanceStructures


' ReSharper disable once CheckNamespace
Partial Public Class frmMain
    Inherits System.Windows.Forms.Form

#Region "Class global declarations"

    '____________________________________________________________________________________________________________ 

    'Access to the main coupon engine "BEHIND-the-form"

#End Region

#Region "Menu - Structures -> EDIT CIT Test data"


    ''' <summary>
    ''' Context-menu entry that only forwards to EditSelectedStructure_CITs_Test_Data; the editing
    ''' work happens there.
    ''' </summary>
    Private Sub ContextMenuStrip_Structures_EditCITsTestData_Click(sender As Object, e As EventArgs) _
        Handles ContextMenuStrip_Structures_EditCITSTestData.Click

        EditSelectedStructure_CITs_Test_Data()
    End Sub
#End Region


#Region "*** Structures: DataGridView control: D. Move Structure UP / DOWN "

    'Handles clicks by D. Move UP clicks
    Private Sub StructuresGrid_MoveStructureUpOne()

        ' Each selected grid row is handled in turn. Its structure ID is mapped to a position in
        ' StructuresUsedList, and the structure is swapped with the list entry directly above it
        ' unless it is already the first structure on its SignalLayer1.
        Dim RowCounter As Integer
        Dim StructureID_TobeMoved As Integer
        Dim IndexTobeMoved As Integer
        Dim IndexOnSelectedLayer As Integer
        Dim SelectedOnLayer As Integer

        For RowCounter = 0 To dgvStructures.SelectedRows.Count - 1

            ' Cell 3 of the grid row carries the Structure_ID that links the row to its entry in
            ' the used-structure list.
            StructureID_TobeMoved = CInt(dgvStructures.SelectedRows(RowCounter).Cells(3).Value)
            IndexTobeMoved = _impedanceStructures.GetUsedStructureIndex_By_StructureID(StructureID_TobeMoved)
            SelectedOnLayer = _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved).SignalLayer1
            ' The upper bound for the move is the first list index used by the same signal layer,
            ' so a structure never moves to an index before the first structure of its layer.
            IndexOnSelectedLayer = _impedanceStructures.GetFirstStructureIndexOnCurrentLayer(SelectedOnLayer)

            ' Proceeds only when the structure sits after that first index. The top structure of a
            ' layer is left where it is, and the loop goes on to the next selected row.
            If Not IndexOnSelectedLayer = IndexTobeMoved AndAlso IndexTobeMoved > IndexOnSelectedLayer Then

                Dim StartSelectedIndex As Integer = dgvStructures.SelectedRows(RowCounter).Index
                Dim IndexOneAbove As Integer = IndexTobeMoved - 1

                Dim StructureObject_IndexOnSelected As CStructure = _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved)
                Dim StructureObject_IndexOneAbove As CStructure = _impedanceStructures.StructuresUsedList.Item(IndexOneAbove)

                ' Both IDs are read before the swap so they can be written back to their original
                ' slots afterwards.
                Dim IndexOnSelected_StructureID As Integer = StructureObject_IndexOnSelected.Structure_ID
                Dim IndexOnAbove_StructureID As Integer = StructureObject_IndexOneAbove.Structure_ID

                _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved) = StructureObject_IndexOneAbove
                _impedanceStructures.StructuresUsedList.Item(IndexOneAbove) = StructureObject_IndexOnSelected

                ' After the objects trade slots, the saved IDs are written back by position.
                ' Example: A (ID 5) at index 3 and B (ID 6) at index 4, moving B up, leaves B at
                ' index 3 with ID 5 and A at index 4 with ID 6.
                _impedanceStructures.StructuresUsedList(IndexTobeMoved).Structure_ID = IndexOnSelected_StructureID
                _impedanceStructures.StructuresUsedList(IndexOneAbove).Structure_ID = IndexOnAbove_StructureID

                ' The moved row's grid index minus one, its new place one row higher, is handed to
                ' StructuresGrid_ApplyUpdateChanges.
                StructuresGrid_ApplyUpdateChanges(StartSelectedIndex - 1)

            End If

        Next
    End Sub

    'Handles clicks by D. Move down 
    Private Sub StructuresGrid_MoveStructureDownOne()

        ' Mirror of the upward move. The bound is the last list index on the structure's
        ' SignalLayer1, and the swap partner is the entry directly below.
        Dim RowCounter As Integer
        Dim StructureID_TobeMoved As Integer
        Dim IndexTobeMoved As Integer
        Dim IndexOnSelectedLayer As Integer
        Dim SelectedOnLayer As Integer

        For RowCounter = 0 To dgvStructures.SelectedRows.Count - 1

            StructureID_TobeMoved = CInt(dgvStructures.SelectedRows(RowCounter).Cells(3).Value)
            IndexTobeMoved = _impedanceStructures.GetUsedStructureIndex_By_StructureID(StructureID_TobeMoved)
            SelectedOnLayer = _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved).SignalLayer1
            ' The last index used by the structure's signal layer limits the move, so the last
            ' structure on a layer is never moved past it.
            IndexOnSelectedLayer = _impedanceStructures.GetLastStructureIndexOnCurrentLayer(SelectedOnLayer)

            ' Proceeds only when the structure lies before that last index; otherwise this
            ' selected row is skipped.
            If Not IndexOnSelectedLayer = IndexTobeMoved AndAlso IndexTobeMoved < IndexOnSelectedLayer Then


                Dim StartSelectedIndex As Integer = dgvStructures.SelectedRows(RowCounter).Index


                Dim IndexOneBelow As Integer = IndexTobeMoved + 1

                ' Both objects and their IDs are captured before either slot is overwritten.
                ' Reading them after the first assignment would return the wrong object.
                Dim StructureObject_Move As CStructure = _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved)
                Dim StructureObject_Below As CStructure = _impedanceStructures.StructuresUsedList.Item(IndexOneBelow)

                Dim IndexOnSelected_StructureID As Integer = StructureObject_Move.Structure_ID
                Dim IndexOneBelow_StructureID As Integer = StructureObject_Below.Structure_ID

                _impedanceStructures.StructuresUsedList.Item(IndexTobeMoved) = StructureObject_Below
                _impedanceStructures.StructuresUsedList.Item(IndexOneBelow) = StructureObject_Move

                ' The swap keeps IDs with positions here too. IndexOneBelow_StructureID holds the
                ' ID of the structure below, which now passes to the slot one lower.
                _impedanceStructures.StructuresUsedList(IndexTobeMoved).Structure_ID = IndexOnSelected_StructureID
                _impedanceStructures.StructuresUsedList(IndexOneBelow).Structure_ID = IndexOneBelow_StructureID

                ' The grid index plus one, the row the moved structure now occupies, is passed to
                ' StructuresGrid_ApplyUpdateChanges.
                StructuresGrid_ApplyUpdateChanges(StartSelectedIndex + 1)

            End If

        Next


    End Sub

#End Region

#Region "Edit selected structure: Basic parameters "

    ''' <summary>
    ''' Opens the basic-parameter editor for the first selected grid row as a modal dialog, then
    ''' refreshes the view and the grid.
    ''' </summary>
    Private Sub EditSelectedStructureParams()

        ' SelectedRows.Item(0) needs at least one selected row; with none selected the collection
        ' indexer throws.
        Dim selectedGridRowIdx = dgvStructures.SelectedRows.Item(0).Index
        Dim selectedStructureID As Integer =
                CType(dgvStructures.Rows(selectedGridRowIdx).Cells(3).Value, Integer)

        ' The result is tested for Nothing below, so an ID with no matching used structure skips
        ' the dialog.
        Dim selectedStructure As CStructure =
                _impedanceStructures.GetUsedStructureObject_By_StructureID(selectedStructureID)


        If selectedStructure IsNot Nothing Then

            ' The editor receives this form, the engine, the structure object itself and the layer
            ' currently shown by the engine.
            Dim frmEditParams As New frmEditImpedanceStructure_Params(Me, _CEngineRef, selectedStructure, _CEngineRef.CurrentLayerOnView) _
                With {
                    .TopMost = False,
                    .StartPosition = FormStartPosition.CenterParent
                }

            ' ShowDialog blocks until the editor closes, so the refresh steps below run after any
            ' edits are made.
            frmEditParams.ShowDialog()

        End If

        ' These steps run even when no structure was found or the dialog was closed without
        ' changes. The data is flagged as changed, the drawing surface is repainted, ReGenerate is
        ' called and the grid is reloaded with the same row index.
        _CEngineRef.DataHasChanged = True
        _graphicsSurface.Refresh()
        ReGenerate()
        RefreshStructuresGrid(selectedGridRowIdx)

    End Sub

#End Region


#Region "Analysis report & validate structures: Style 1m specific "

    ''' <summary>
    ''' Check and report for valid Reference planes for all structures (RefPlaneOutMost, RefPlaneOutMirror)
    ''' and ONLY for TO-BE-GENERATED structures. 
    ''' </summary>
    ''' <param name="blnForceOpen">Do force open the dialog?</param>
    ''' <returns>Returns true if everything is ok and false otherwise</returns>
    Private Function CheckAndReportForValidReferencePlanesForAllStructures_Style_1M(blnForceOpen As Boolean) As Boolean

        ' With nothing to check, the report dialog is initialised, shows the passing title and the
        ' flash timer is stopped before returning.
        If _impedanceStructures.StructuresUsedList.Count = 0 OrElse _
            _impedanceStructures.ToBeGeneratedCount = 0 Then
            Initialise_validation_structures_report_dialog_form()
            ShowValidationPassed()
            ' The report dialog is not shown on this path, even when blnForceOpen is True.
            Return True
        End If

        ' Overall result returned to the caller; it starts True.
        Dim blnValid As Boolean = True

        ' Each tuple is one report line, holding its text and the colour it is written in. Lines
        ' whose text stays empty are not written.
        Dim titleLineMessage As (String, Color) = ("", Color.Black)
        Dim titleLineLayerMessage As (String, Color) = ("", Color.Black)
        Dim signalLayerMessage As (String, Color) = ("", Color.Black)
        Dim signalLayer2Message As (String, Color) = ("", Color.Black)
        Dim refPlaneLayerUpper As (String, Color) = ("", Color.Black)
        Dim refPlaneLayerLower As (String, Color) = ("", Color.Black)

        ' Orange-brown colour for reference planes that are the right kind of layer but lie
        ' outside the structure's layers of influence.
        Dim outOfScopeColor As Color = Color.FromArgb(209, 96, 4)

        Initialise_validation_structures_report_dialog_form()

        ' The loop index is passed to Get_Layers_Of_Influence_Style1M_Only, so the influence
        ' lookup follows the order of StructuresUsedList.
        For intIndex As Integer = 0 To _impedanceStructures.StructuresUsedList.Count - 1

            Dim selectedStructure As CStructure = _impedanceStructures.StructuresUsedList.Item(intIndex)
            Dim blnValidForStructure As Boolean = True

            ' Structures not marked ToBeGenerated produce no report lines and cannot fail the
            ' check.
            If selectedStructure.ToBeGenerated Then

                ' Only the coupled-pair case and the two-plane case fill these two lines. They are
                ' cleared here so a previous structure's text is not written again; the other four
                ' lines are overwritten on every pass.
                signalLayer2Message = ("", Color.Black)
                refPlaneLayerLower = ("", Color.Black)

                ' Counts the positive plane layer numbers. Example: Upper 2 and Lower 0 gives 1;
                ' Upper 2 and Lower 5 gives 2. Zero or negative values count as absent, and if
                ' both are negative no branch matches, so the count stays 0.
                Dim intNumberOfRefPlanes As Integer = 0
                If selectedStructure.RefPlaneLayerUpper > 0 AndAlso _
                    selectedStructure.RefPlaneLayerLower > 0 Then

                    intNumberOfRefPlanes = 2

                ElseIf selectedStructure.RefPlaneLayerUpper > 0 OrElse
                        selectedStructure.RefPlaneLayerLower > 0 Then

                    intNumberOfRefPlanes = 1

                ElseIf selectedStructure.RefPlaneLayerUpper = 0 AndAlso
                        selectedStructure.RefPlaneLayerLower = 0 Then

                    intNumberOfRefPlanes = 0

                End If


                Dim blnIsCoupledPair As Boolean = False

                ' Only BroadsideCoupled can count as a coupled pair, and only when both signal layers
                ' are above 0. For other types SignalLayer2 is ignored here.
                If selectedStructure.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled Then
                    If selectedStructure.SignalLayer1 > 0 AndAlso selectedStructure.SignalLayer2 > 0 Then
                        blnIsCoupledPair = True
                    ElseIf selectedStructure.SignalLayer1 > 0 AndAlso selectedStructure.SignalLayer2 = 0 Then
                        blnIsCoupledPair = False
                    End If
                End If

                'Report: structure name/caption and system id (+ structure number)
                titleLineMessage.Item1 = String.Format("{0} : {1}",
                   _locStringResource.GetString("STR_STRUCTURE_ID"), selectedStructure.Structure_ID.ToString)

                ' The second report line is the structure name. Both title lines get their colour
                ' only after all checks have run.
                titleLineLayerMessage.Item1 = $"{selectedStructure.Structure_Name.ToString}"
                'Report: structure Signal layer(s) if you dare.. 
                If Not blnIsCoupledPair Then
                    ' A structure that is not a coupled pair reports one signal layer. Coplanar
                    ' waveguide types pass only on a mixed layer; every other type passes on a
                    ' signal or a mixed layer.
                    signalLayerMessage.Item1 = String.Format("{0} : {1} : ",
                           _locStringResource.GetString("STR_STRUCTURE_SIG_LAYER"), selectedStructure.SignalLayer1.ToString)

                    If CStructuresMain.IsTypeAnyCoplanarWaveguide(selectedStructure.Structure_MainType) Then
                        If _CEngineRef.IsMixedlayer(selectedStructure.SignalLayer1) Then
                            signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                            signalLayerMessage.Item2 = Color.Green
                        Else 'Coplanar not allowed 
                            signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_WAVEGUIDES_ON_STYLE1M")}"
                            signalLayerMessage.Item2 = Color.Red
                            blnValidForStructure = False
                        End If
                    Else
                        If _CEngineRef.IsSignalLayer(selectedStructure.SignalLayer1) OrElse
                                _CEngineRef.IsMixedlayer(selectedStructure.SignalLayer1) Then

                            signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                            signalLayerMessage.Item2 = Color.Green
                        Else
                            signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER")}"
                            signalLayerMessage.Item2 = Color.Red
                            blnValidForStructure = False
                        End If
                    End If

                ElseIf blnIsCoupledPair Then

                    ' Coupled pairs report both signal layers, and each must be a signal or mixed
                    ' layer. A failure on either one marks the structure invalid.
                    signalLayerMessage.Item1 = String.Format("{0} : {1} : ",
                                               _locStringResource.GetString("STR_STRUCTURE_1ST_SIG_LAYER"), selectedStructure.SignalLayer1.ToString)

                    If _CEngineRef.IsSignalLayer(selectedStructure.SignalLayer1) OrElse
                            _CEngineRef.IsMixedlayer(selectedStructure.SignalLayer1) Then

                        signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        signalLayerMessage.Item2 = Color.Green
                    Else
                        signalLayerMessage.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER_STYLE1M_ONLY")}"
                        signalLayerMessage.Item2 = Color.Red
                        blnValidForStructure = False
                    End If

                    signalLayer2Message.Item1 = String.Format("{0} : {1} :",
                                            _locStringResource.GetString("STR_STRUCTURE_2ND_SIG_LAYER"), selectedStructure.SignalLayer2.ToString)

                    If _CEngineRef.IsSignalLayer(selectedStructure.SignalLayer2) OrElse
                        _CEngineRef.IsMixedlayer(selectedStructure.SignalLayer2) Then

                        signalLayer2Message.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        signalLayer2Message.Item2 = Color.Green
                    Else
                        signalLayer2Message.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_SIGNAL_LAYER_STYLE1M_ONLY")}"
                        signalLayer2Message.Item2 = Color.Red
                        blnValidForStructure = False
                    End If

                End If

                'Layers of influence: 
                Dim lstInfluenceLayers = _CEngineRef.Get_Layers_Of_Influence_Style1M_Only(intIndex, True)

                '3. Report reference planes  
                'For every coupon stackup, we need to take dif. action depending on coupon type. 
                '4. There are usually 2 reference planes possible. 
                '4.1 If you remove any of the 2 we will have issues 
                '4.2 If you remove the lower plane SL3 for instance then we will have trouble 
                '4.3 No reference planes 
                If intNumberOfRefPlanes = 0 Then
                    ' With no reference planes the line is still green, and validity is not
                    ' affected.
                    refPlaneLayerUpper.Item1 = String.Format("{0} : {1}", _locStringResource.GetString("STR_STRUCTURE_REF_PLANE"),
                                                _locStringResource.GetString("STR_STRUCTURE_NO_PLANES_GROUNDLESS"))
                    refPlaneLayerUpper.Item2 = Color.Green

                ElseIf intNumberOfRefPlanes = 1 Then

                    ' The one positive plane is reported on the upper-plane line, whichever side
                    ' it comes from. It passes only if it is a plane or mixed layer and also
                    ' appears in the layers of influence. The right kind outside that list is
                    ' shown in outOfScopeColor; the wrong kind is shown in red.
                    Dim intSingleRefPlane As Integer = If(selectedStructure.RefPlaneLayerUpper > 0, selectedStructure.RefPlaneLayerUpper, selectedStructure.RefPlaneLayerLower)
                    refPlaneLayerUpper.Item1 = String.Format("{0} : {1} : ",
                                            _locStringResource.GetString("STR_STRUCTURE_REF_PLANE"), intSingleRefPlane.ToString)

                    If _CEngineRef.IsPlaneLayer(intSingleRefPlane) OrElse
                        _CEngineRef.IsMixedlayer(intSingleRefPlane) Then
                        If lstInfluenceLayers.Contains(intSingleRefPlane) Then
                            refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                            refPlaneLayerUpper.Item2 = Color.Green
                        Else
                            refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE")}"
                            refPlaneLayerUpper.Item2 = outOfScopeColor
                            blnValidForStructure = False
                        End If

                    Else 'NOT valid for Style_1m

                        refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY")}"
                        refPlaneLayerUpper.Item2 = Color.Red
                        blnValidForStructure = False

                    End If 'Single valid reference layer end 

                ElseIf intNumberOfRefPlanes = 2 Then

                    ' With two planes, the upper one gets the same kind-and-scope check as a
                    ' single plane.
                    refPlaneLayerUpper.Item1 = String.Format("{0} : {1} : ",
                                               _locStringResource.GetString("STR_STRUCTURE_1ST_REF_PLANE"), selectedStructure.RefPlaneLayerUpper.ToString)

                    If _CEngineRef.IsPlaneLayer(selectedStructure.RefPlaneLayerUpper) OrElse
                        _CEngineRef.IsMixedlayer(selectedStructure.RefPlaneLayerUpper) Then
                        If lstInfluenceLayers.Contains(selectedStructure.RefPlaneLayerUpper) Then
                            refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                            refPlaneLayerUpper.Item2 = Color.Green
                        Else 'not valid for current coupon type
                            refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE")}"
                            refPlaneLayerUpper.Item2 = outOfScopeColor
                            blnValidForStructure = False
                        End If

                    Else 'NOT valid for Style_1m

                        refPlaneLayerUpper.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY")}"
                        refPlaneLayerUpper.Item2 = Color.Red
                        blnValidForStructure = False

                    End If 'Dual valid reference layer 1 end 

                    'Allows more then ADT coupon style. Report still flags an error though! 
                    refPlaneLayerLower.Item1 = String.Format("{0} : {1} : ",
                                               _locStringResource.GetString("STR_STRUCTURE_2ND_REF_PLANE"), selectedStructure.RefPlaneLayerLower.ToString)

                    ' BroadsideCoupled needs the lower plane to have a higher layer number than the
                    ' second signal layer before its kind and scope are checked. If SignalLayer2 is 0,
                    ' any positive lower plane passes that test. Other types check only that the
                    ' lower plane is a plane or mixed layer; the influence list is not consulted
                    ' for them.
                    If selectedStructure.Structure_MainType = eSTRUCTURE_MAINTYPE.BroadsideCoupled Then

                        ' Example: with SignalLayer2 at 4, a lower plane of 6 goes on to the kind
                        ' check, while a lower plane of 3 or 4 fails with the broadside message.
                        If selectedStructure.RefPlaneLayerLower > selectedStructure.SignalLayer2 Then

                            If _CEngineRef.IsPlaneLayer(selectedStructure.RefPlaneLayerLower) OrElse
                        _CEngineRef.IsMixedlayer(selectedStructure.RefPlaneLayerLower) Then
                                If lstInfluenceLayers.Contains(selectedStructure.RefPlaneLayerLower) Then
                                    refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                                    refPlaneLayerLower.Item2 = Color.Green
                                Else 'Not valid for current coupon type
                                    refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_OUT_OF_SCOPE")}"
                                    refPlaneLayerLower.Item2 = outOfScopeColor
                                    blnValidForStructure = False
                                End If
                            Else 'Not valid for Style_1m
                                refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY")}"
                                refPlaneLayerLower.Item2 = Color.Red
                                blnValidForStructure = False
                            End If

                        Else 'Lower reference plane not below the second signal layer

                            refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_BROADSIDE_LOWER_REF_PLANE")}"
                            refPlaneLayerLower.Item2 = Color.Red
                            blnValidForStructure = False
                        End If


                    ElseIf _CEngineRef.IsPlaneLayer(selectedStructure.RefPlaneLayerLower) OrElse
                        _CEngineRef.IsMixedlayer(selectedStructure.RefPlaneLayerLower) Then

                        refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_VALID_OK")}"
                        refPlaneLayerLower.Item2 = Color.Green
                    Else

                        refPlaneLayerLower.Item1 += $"{_locStringResource.GetString("STR_STRUCTURE_NOT_VALID_REFERENCE_LAYER_STYLE1M_ONLY")}"
                        refPlaneLayerLower.Item2 = Color.Red
                        blnValidForStructure = False
                    End If

                End If

                'Add the passing or failing mark to the test description text which already has the coupon layer id header string. 
                If blnValidForStructure Then
                    ' U+FE0E is the text variation selector. It asks for the check or cross mark
                    ' to be drawn as a plain glyph rather than an emoji, so the mark takes the
                    ' line colour.
                    titleLineMessage.Item1 = titleLineMessage.Item1.Insert(0, "✔" & ChrW(&HFE0E))
                Else
                    titleLineMessage.Item1 = titleLineMessage.Item1.Insert(0, "✖" & ChrW(&HFE0E))
                    ' Assigned only on failure, so blnValid can change from True to False but
                    ' never back.
                    blnValid = blnValidForStructure
                End If

                ' Both title lines share the structure's pass or fail colour; the detail lines
                ' keep the colours set during their own checks.
                If blnValidForStructure Then
                    titleLineMessage.Item2 = Color.Green
                    titleLineLayerMessage.Item2 = Color.Green
                Else
                    titleLineMessage.Item2 = Color.Red
                    titleLineLayerMessage.Item2 = Color.Red
                End If

                ' The report lines always follow this order: ID, name, first signal layer, second
                ' signal layer, upper plane, lower plane.
                Dim structureRowLines As New List(Of (String, Color))
                structureRowLines.Add(titleLineMessage)
                structureRowLines.Add(titleLineLayerMessage)
                structureRowLines.Add(signalLayerMessage)
                structureRowLines.Add(signalLayer2Message)
                structureRowLines.Add(refPlaneLayerUpper)
                structureRowLines.Add(refPlaneLayerLower)

                'Do write to the form 
                For Each structureLine In structureRowLines

                    With structureLine
                        ' Empty lines are skipped. This is how the unused second-signal and
                        ' lower-plane lines drop out of the report.
                        If Not structureLine.Item1 = "" Then

                            ' The caret is placed at the end with a zero-length selection and
                            ' SelectionColor is set before AppendText, so the appended text takes
                            ' that colour in the RichTextBox.
                            _frmValidateStructuresReportDialog.rtxtReport.
                                SelectionStart = _frmValidateStructuresReportDialog.rtxtReport.TextLength
                            _frmValidateStructuresReportDialog.rtxtReport.SelectionLength = 0
                            _frmValidateStructuresReportDialog.rtxtReport.SelectionColor = structureLine.Item2
                            'Message & CR 
                            _frmValidateStructuresReportDialog.rtxtReport.
                                AppendText(structureLine.Item1 & vbCrLf)

                        End If
                    End With
                Next structureLine

                'Do write underline to the form 
                _frmValidateStructuresReportDialog.rtxtReport.
                    AppendText($"_______________________________________________________________________________________________________{vbCrLf}")
            End If

        Next intIndex

        'Do we have any errors to report or is everything ok with the current coupon 
        If blnValid Then
            ' With no failures the passing state is shown. Otherwise the title label gets the
            ' cross mark and the Style 1M failure text in red, and StartFlashTimer is called.
            ShowValidationPassed()
        Else
            _frmValidateStructuresReportDialog.lblTitle.Text = "✖" & ChrW(&HFE0E) & " " & _locStringResource.GetString("STR_VALIDATION_ALL_STRUCTURES_NOT_OK_STYLE_1M")
            _frmValidateStructuresReportDialog.lblTitle.ForeColor = Color.Red
            StartFlashTimer()
        End If

        'Do we force an open of the form (after clicking final OK to set attributes) 
        If blnForceOpen Then
            ' A forced open places the dialog at the point from
            ' GetPositionForManualCenterParentForm and shows it modeless, so this method returns
            ' while the dialog is open. Without the flag the report is only filled in.
            _frmValidateStructuresReportDialog.StartPosition = FormStartPosition.Manual
            _frmValidateStructuresReportDialog.Location = GetPositionForManualCenterParentForm()
            _frmValidateStructuresReportDialog.Show()
        End If

        ' True only when every to-be-generated structure passed all of its checks, or when there
        ' was nothing to check.
        Return blnValid

    End Function

#End Region

End Class
